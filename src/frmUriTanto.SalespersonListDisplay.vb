' Fills two ListViews from the same ArrayList of per-salesperson sales and gross-margin records,
' whose fields are read by late binding. tanDispFunc writes two rows per record: the current month
' beside the same month a year earlier, then the cumulative figures beside the prior year's
' cumulative figures. Each row carries margin percentages and differences. tk_DispFunc writes one
' row per record with the month and cumulative figures, plus each record's share of the totals
' returned by 売上合計 and 粗利合計. Both functions rethrow any exception and otherwise return True.
Imports VB = Microsoft.VisualBasic

Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only the ListView is changed; the ArrayList is never modified even though it is passed
    ''' ByRef.
    ''' </summary>
    Private Function tanDispFunc(ByRef FS41ArrayList As ArrayList) As Boolean

        '表示関数
        Dim i As Integer
        Dim datas As Long = 0
        ' Reused by all four margin calculations in a record, so each branch below must set it
        ' before it is formatted.
        Dim ls_pz As Single = 0
        Dim view_item As ListViewItem

        Try
            '検索件数判断
            If FS41ArrayList.Count <> 0 Then

                '日報の内容を表示
                With tanView
                    ' Clearing first is what lets each call rebuild the view from scratch.
                    .Items.Clear()

                    For i = 0 To FS41ArrayList.Count - 1
                        view_item = New ListViewItem
                        view_item.Text = FS41ArrayList(i).tanCode
                        view_item.SubItems.Add(FS41ArrayList(i).tanName)
                        view_item.SubItems.Add("当月")

                        '売上当月
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanMuri, "#,##0"))
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanMara, "#,##0"))
                        ' The margin rate is margin / sales × 100, so 50000 / 200000 gives
                        ' "25.00". A zero in either field shows 0, which also keeps a zero sales
                        ' figure out of the division.
                        If (FS41ArrayList(i).tanMuri <> 0) And (FS41ArrayList(i).tanMara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanMara / FS41ArrayList(i).tanMuri) * 100
                        Else
                            ls_pz = 0
                        End If
                        view_item.SubItems.Add(Format(ls_pz, "###0.00"))

                        '前年当月
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanMmuri, "#,##0"))
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanMmara, "#,##0"))
                        If (FS41ArrayList(i).tanMmuri <> 0) And (FS41ArrayList(i).tanMmara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanMmara / FS41ArrayList(i).tanMmuri) * 100
                        Else
                            ls_pz = 0
                        End If
                        view_item.SubItems.Add(Format(ls_pz, "###0.00"))

                        '差異
                        datas = FS41ArrayList(i).tanMuri - FS41ArrayList(i).tanMmuri
                        view_item.SubItems.Add(Format(datas, "#,##0"))
                        datas = FS41ArrayList(i).tanMara - FS41ArrayList(i).tanMmara
                        view_item.SubItems.Add(Format(datas, "#,##0"))

                        '背景色の設定
                        If FS41ArrayList(i).tanCode = Nothing Then
                            view_item.BackColor = Color.AliceBlue
                        End If

                        .Items.Add(view_item)

                        ' The second row of a record leaves the code and name columns blank, so it
                        ' reads as a continuation of the row above.
                        view_item = New ListViewItem
                        view_item.Text = ""
                        view_item.SubItems.Add("")
                        view_item.SubItems.Add("累計")

                        '売上累計
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanRuri, "#,##0"))
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanRara, "#,##0"))
                        If (FS41ArrayList(i).tanRuri <> 0) And (FS41ArrayList(i).tanRara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanRara / FS41ArrayList(i).tanRuri) * 100
                        Else
                            ls_pz = 0
                        End If
                        view_item.SubItems.Add(Format(ls_pz, "###0.00"))

                        '前年累計
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanRruri, "#,##0"))
                        view_item.SubItems.Add(Format(FS41ArrayList(i).tanRrara, "#,##0"))
                        If (FS41ArrayList(i).tanRruri <> 0) And (FS41ArrayList(i).tanRrara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanRrara / FS41ArrayList(i).tanRruri) * 100
                        Else
                            ls_pz = 0
                        End If
                        view_item.SubItems.Add(Format(ls_pz, "###0.00"))

                        '差異
                        datas = FS41ArrayList(i).tanRuri - FS41ArrayList(i).tanRruri
                        view_item.SubItems.Add(Format(datas, "#,##0"))
                        datas = FS41ArrayList(i).tanRara - FS41ArrayList(i).tanRrara
                        view_item.SubItems.Add(Format(datas, "#,##0"))

                        '背景色の設定
                        If FS41ArrayList(i).tanCode = Nothing Then
                            view_item.BackColor = Color.AliceBlue
                        End If

                        .Items.Add(view_item)
                    Next

                    'リストビューの表示幅を再調整
                    If FS41ArrayList.Count > 10 Then
                        tanView.Width = 749
                    Else
                        tanView.Width = 735
                    End If

                End With
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function

    Private Function tk_DispFunc(ByRef FS41ArrayList As ArrayList) As Boolean

        '表示関数
        Dim i As Integer
        Dim ls_pz As Single = 0
        ' The totals are computed before the Try block over the same list, and they are the
        ' denominators for the share columns below.
        Dim TotalUri As Long = 売上合計(FS41ArrayList)
        Dim totalAr As Long = 粗利合計(FS41ArrayList)

        Try
            '検索件数判断
            If FS41ArrayList.Count <> 0 Then

                '日報の内容を表示
                With tk_header
                    .Items.Clear()

                    For i = 0 To FS41ArrayList.Count - 1
                        ' Items.Add(text, 0) sets image index 0. Because the list was just
                        ' cleared, the new row's index equals i, which the Items(i) calls that
                        ' follow rely on.
                        .Items.Add(CStr(FS41ArrayList(i).tanCode), 0)
                        .Items(i).SubItems.Add(FS41ArrayList(i).tanName)
                        .Items(i).SubItems.Add(Format(FS41ArrayList(i).tanMuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FS41ArrayList(i).tanMara, "#,##0"))

                        If (FS41ArrayList(i).tanMuri <> 0) And (FS41ArrayList(i).tanMara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanMara / FS41ArrayList(i).tanMuri) * 100
                        Else
                            ls_pz = 0
                        End If
                        .Items(i).SubItems.Add(Format(ls_pz, "###0.00"))
                        .Items(i).SubItems.Add(Format(FS41ArrayList(i).tanRuri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FS41ArrayList(i).tanRara, "#,##0"))

                        If (FS41ArrayList(i).tanRuri <> 0) And (FS41ArrayList(i).tanRara <> 0) Then
                            ls_pz = (FS41ArrayList(i).tanRara / FS41ArrayList(i).tanRuri) * 100
                        Else
                            ls_pz = 0
                        End If
                        .Items(i).SubItems.Add(Format(ls_pz, "###0.00"))

                        'A/Bの値
                        If (FS41ArrayList(i).tanRuri <> 0) And (Not (TotalUri = 0)) Then
                            ls_pz = (FS41ArrayList(i).tanRuri / TotalUri) * 100
                        Else
                            ls_pz = 0
                        End If
                        .Items(i).SubItems.Add(Format(ls_pz, "###0.00"))

                        'C/Dの値
                        If (FS41ArrayList(i).tanRara <> 0) And (Not (totalAr = 0)) Then
                            ls_pz = (FS41ArrayList(i).tanRara / totalAr) * 100
                        Else
                            ls_pz = 0
                        End If
                        .Items(i).SubItems.Add(Format(ls_pz, "###0.00"))


                        '背景色の設定
                        If (FS41ArrayList(i).tanCode = Nothing) And (Not (i = FS41ArrayList.Count - 1)) Then
                            .Items(i).BackColor = Color.AliceBlue
                        End If

                    Next

                    'リストビューの表示幅を再調整
                    If FS41ArrayList.Count >= 4 Then
                        tk_header.Width = 749
                    Else
                        tk_header.Width = 735
                    End If

                End With
            End If

            Return True

        Catch ex As Exception
            Throw
        End Try
    End Function
End Class
