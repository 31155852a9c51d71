' Fills the tanSyView list with one row per entry of tanMeiArrayList, but only after 内訳Set(-1)
' returns True. Each product name comes from the FS30 product master. Each row shows margin rates
' and its share of the last entry, which is treated as the grand total and highlighted. Two
' helpers sum the tanRuri and tanRara fields over any list passed to them.
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form


#Region " 商品名別売上データ取得・表示・計算・合計 "
    Private Function sy_meisai_DispFunc() As Boolean
        Dim i As Long = 0
        Dim ii As Long = 0
        Dim ssSQL As String = Nothing
        Dim itmArrayList As New ArrayList

        Dim jj As Integer
        Dim myCsmInfo As New ArrayList
        Dim sp As Single
        Dim k As Long

        Try
            If 内訳Set(-1) Then
                ' k points at the last entry, which is both the highlighted total row and the
                ' denominator for the two share columns.
                k = tanMeiArrayList.Count - 1

                '商品マスタ抽出-----------------------------------------------------
                ssSQL = "select * from FS30 order by FS30010"
                ' myCsmInfo keeps the FS30010R codes in the same order as itmArrayList, so an
                ' IndexOf position found there also indexes the matching master record.
                If FETCHCLS.fetchFS30(ssSQL, itmArrayList) = True Then
                    For i = 0 To itmArrayList.Count - 1
                        myCsmInfo.Add(itmArrayList(i).FS30010R)
                    Next
                End If

                '集計表示-----------------------------------------------------------
                If tanMeiArrayList.Count <> 0 Then
                    With tanSyView
                        .Items.Clear()
                        For jj = 0 To tanMeiArrayList.Count - 1
                            Dim LviQ As New ListViewItem

                            LviQ.Text = tanMeiArrayList(jj).tanMCode '商品CD
                            ii = myCsmInfo.IndexOf(tanMeiArrayList(jj).tanMCode)
                            ' A code with no master match, such as the total row's code, gets the
                            ' total label instead of a product name.
                            If ii <> -1 Then '商品名
                                LviQ.SubItems.Add(itmArrayList(ii).FS30030R)
                            Else
                                LviQ.SubItems.Add("◆◇　合計　◇◆")
                            End If
                            LviQ.SubItems.Add(Format(tanMeiArrayList(jj).tanMMuri, "#,##0"))    '仕入数量
                            LviQ.SubItems.Add(Format(tanMeiArrayList(jj).tanMMara, "#,##0"))    '仕入粗利
                            ' A zero in either value gives a rate of 0 and avoids division by
                            ' zero. For example, a margin of 2000 on 10000 shows as 20.00.
                            If tanMeiArrayList(jj).tanMMuri <> 0 And tanMeiArrayList(jj).tanMMara <> 0 Then
                                sp = tanMeiArrayList(jj).tanMMara / tanMeiArrayList(jj).tanMMuri * 100
                            Else
                                sp = 0
                            End If
                            LviQ.SubItems.Add(Format(sp, "###0.00"))    '仕入粗利率
                            LviQ.SubItems.Add(Format(tanMeiArrayList(jj).tanMRuri, "#,##0"))    '売上数量
                            LviQ.SubItems.Add(Format(tanMeiArrayList(jj).tanMRara, "#,##0"))    '売上粗利
                            If tanMeiArrayList(jj).tanMRuri <> 0 And tanMeiArrayList(jj).tanMRara <> 0 Then
                                sp = tanMeiArrayList(jj).tanMRara / tanMeiArrayList(jj).tanMRuri * 100
                            Else
                                sp = 0
                            End If
                            LviQ.SubItems.Add(Format(sp, "###0.00"))    '売上粗利率
                            ' This is the share of the total row's quantity. For example, 250 of
                            ' 1000 shows as 25.00, and the total row itself shows 100.00.
                            If tanMeiArrayList(jj).tanMRuri <> 0 And tanMeiArrayList(k).tanMRuri <> 0 Then
                                sp = tanMeiArrayList(jj).tanMRuri / tanMeiArrayList(k).tanMRuri * 100
                            Else
                                sp = 0
                            End If
                            LviQ.SubItems.Add(Format(sp, "###0.00"))    '売上比率(数量)
                            If tanMeiArrayList(jj).tanMRara <> 0 And tanMeiArrayList(k).tanMRara <> 0 Then
                                sp = tanMeiArrayList(jj).tanMRara / tanMeiArrayList(k).tanMRara * 100
                            Else
                                sp = 0
                            End If
                            LviQ.SubItems.Add(Format(sp, "###0.00"))    '比率(粗利)

                            '集計計の色設定-------------------------------------------------
                            If jj = tanMeiArrayList.Count - 1 Then
                                LviQ.BackColor = System.Drawing.Color.AliceBlue
                            End If

                            .Items.Add(LviQ)
                        Next
                    End With

                    ' The list width depends only on the row count: 749 for 12 or more rows, 735
                    ' otherwise.
                    If tanMeiArrayList.Count >= 12 Then
                        tanSyView.Width = 749
                    Else
                        tanSyView.Width = 735
                    End If
                End If
            End If
            ' True is also returned when 内訳Set fails or there are no rows. Exceptions are rethrown
            ' unchanged.
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function


    ''' <summary>
    ''' Adds tanRuri across the list into a Long. An empty list returns 0.
    ''' </summary>
    Private Function 売上合計(ByVal FS41ArrayList As ArrayList) As Long
        Dim i As Integer = 0
        Dim RealuriageKingaku As Long

        Try
            For i = 0 To FS41ArrayList.Count - 1
                RealuriageKingaku += FS41ArrayList(i).tanRuri
            Next i

            Return RealuriageKingaku

        Catch oExcept As Exception
            Throw

        End Try

    End Function

    ''' <summary>
    ''' Adds tanRara across the list in the same way as 売上合計. An empty list returns 0.
    ''' </summary>
    Private Function 粗利合計(ByVal FS41ArrayList As ArrayList) As Long
        Dim i As Integer = 0
        Dim Arara As Long

        Try
            For i = 0 To FS41ArrayList.Count - 1
                Arara += FS41ArrayList(i).tanRara
            Next i

            Return Arara

        Catch oExcept As Exception
            Throw

        End Try

    End Function

#End Region

End Class
