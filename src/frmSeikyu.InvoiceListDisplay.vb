' Fills three list views on the invoice form: two summary lists built from a caller-supplied
' ArrayList, and a detail list built from FS50ArrayList once uriMeiSet reports success. List
' elements are read late-bound (for example Item(i).uriCode), which needs Option Strict Off. Each
' routine either returns True or rethrows whatever was caught, so callers never see False. After
' filling, each routine sets the list width to 709 or 695 depending on the row count.
Option Strict Off
Option Explicit On
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds seiView with one row per element: code, name, urizZan, uriNyu, their difference,
    ''' uriUri, uriZei, a running total, uriYaku, and a one-character tax label. An empty list skips
    ''' Clear, so the rows already shown stay.
    ''' </summary>
    Private Function seiDispFunc(ByRef FT10ArrayList As System.Collections.ArrayList) As Boolean
        Dim i As Integer
        Dim sum As Long

        Try
            ' The wait cursor is restored in Finally, so it is reset even when a row throws.
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If Not FT10ArrayList.Count = 0 Then
                With seiView
                    .Items.Clear()
                    For i = 0 To FT10ArrayList.Count - 1

                        Dim itm As ListViewItem
                        itm = New ListViewItem

                        'ListViewにコードと名称を登録
                        itm.Text = FT10ArrayList.Item(i).uriCode
                        itm.SubItems.Add(FT10ArrayList.Item(i).uriName)

                        '数値
                        itm.SubItems.Add(Format(FT10ArrayList.Item(i).urizZan, "#,##0"))
                        itm.SubItems.Add(Format(FT10ArrayList.Item(i).uriNyu, "#,##0"))
                        ' Difference column, e.g. urizZan 10,000 minus uriNyu 4,000 shows 6,000.
                        itm.SubItems.Add(Format(FT10ArrayList.Item(i).urizZan - FT10ArrayList.Item(i).uriNyu, "#,##0"))
                        itm.SubItems.Add(Format(FT10ArrayList.Item(i).uriUri, "#,##0"))
                        itm.SubItems.Add(Format(FT10ArrayList.Item(i).uriZei, "#,##0"))

                        ' Continuing the example, with uriUri 3,000 and uriZei 300 the total is
                        ' 6,000 + 3,000 + 300 = 9,300.
                        sum = FT10ArrayList.Item(i).urizZan - FT10ArrayList.Item(i).uriNyu + FT10ArrayList.Item(i).uriUri + FT10ArrayList.Item(i).uriZei
                        itm.SubItems.Add(Format(sum, "#,##0"))

                        If FT10ArrayList.Item(i).uriYaku <> Nothing Then
                            itm.SubItems.Add(FT10ArrayList.Item(i).uriYaku)
                        Else
                            ' A single space is added so the tax column that follows keeps its
                            ' position.
                            itm.SubItems.Add(" ")
                        End If
                        ' Only the first character of the text that zeiName returns is shown.
                        itm.SubItems.Add(Strings.Left(zeiName(FT10ArrayList.Item(i).uriZeiKub, False), 1))
                        ' Only the final row is tinted AliceBlue.
                        If i = FT10ArrayList.Count - 1 Then
                            itm.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(itm)
                    Next
                End With
                ' More than 20 rows gives the wider setting.
                If FT10ArrayList.Count > 20 Then
                    seiView.Width = 709
                Else
                    seiView.Width = 695
                End If
            End If
            Return True
        Catch ex As Exception
            ' Rethrows with the original stack, so Return True is reached only on success.
            Throw
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' Fills seikyu_header with the same columns and totals as seiDispFunc, but with no highlighted
    ''' row and no cursor change; an empty list likewise leaves existing rows untouched.
    ''' </summary>
    Private Function seikyuDispFunc(ByRef FT10ArrayList As System.Collections.ArrayList) As Boolean
        Dim i As Integer
        Dim sum As Long
        Try
            If Not FT10ArrayList.Count = 0 Then
                With seikyu_header
                    .Items.Clear()
                    For i = 0 To FT10ArrayList.Count - 1
                        'ListViewにコードと名称を登録
                        .Items.Add(FT10ArrayList.Item(i).uriCode, 0)
                        .Items(i).SubItems.Add(FT10ArrayList.Item(i).uriName)
                        '数値
                        .Items(i).SubItems.Add(Format(FT10ArrayList.Item(i).urizZan, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList.Item(i).uriNyu, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList.Item(i).urizZan - FT10ArrayList.Item(i).uriNyu, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList.Item(i).uriUri, "#,##0"))
                        .Items(i).SubItems.Add(Format(FT10ArrayList.Item(i).uriZei, "#,##0"))

                        sum = FT10ArrayList.Item(i).urizZan - FT10ArrayList.Item(i).uriNyu + FT10ArrayList.Item(i).uriUri + FT10ArrayList.Item(i).uriZei
                        .Items(i).SubItems.Add(Format(sum, "#,##0"))

                        If FT10ArrayList.Item(i).uriYaku <> Nothing Then
                            .Items(i).SubItems.Add(FT10ArrayList.Item(i).uriYaku)
                        Else
                            .Items(i).SubItems.Add(" ")
                        End If

                        .Items(i).SubItems.Add(Strings.Left(zeiName(FT10ArrayList.Item(i).uriZeiKub, False), 1))
                    Next
                End With
                ' Here the threshold is 5 or more rows.
                If FT10ArrayList.Count >= 5 Then
                    seikyu_header.Width = 709
                Else
                    seikyu_header.Width = 695
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Asks uriMeiSet(True, -1) whether detail data is ready, then lists FS50ArrayList in
    ''' seikyu_meisai; otherwise it only empties the list.
    ''' </summary>
    Private Function seikyuMeisaiDispFunc() As Boolean
        Dim i As Integer
        Dim sum As Long

        Try
            If uriMeiSet(True, -1) = True Then
                With seikyu_meisai
                    .Items.Clear()
                    For i = 0 To FS50ArrayList.Count - 1
                        Dim itm As ListViewItem
                        itm = New ListViewItem

                        ' Rows with FS50040R set get full detail columns; every other row shows
                        ' only joined text and FS50200R, tinted AliceBlue.
                        If FS50ArrayList.Item(i).FS50040R <> Nothing Then

                            itm.Text = FS50ArrayList.Item(i).FS50030R
                            itm.SubItems.Add(FS50ArrayList.Item(i).FS50050R)

                            ' When FS50010R is "1", the name comes from kName, and otherwise from
                            ' hName; the same flag picks FS50140R or FS50230R for the next column
                            ' and decides whether the quantity columns are filled.
                            If FS50ArrayList.Item(i).FS50010R = "1" Then
                                itm.SubItems.Add(kName(FS50ArrayList.Item(i).FS50010R, FS50ArrayList.Item(i).FS50020R))
                            Else
                                itm.SubItems.Add(hName(FS50ArrayList.Item(i).FS50020R))
                            End If

                            If FS50ArrayList.Item(i).FS50010R = "1" Then
                                itm.SubItems.Add(FS50ArrayList.Item(i).FS50140R)
                            Else
                                itm.SubItems.Add(FS50ArrayList.Item(i).FS50230R)
                            End If

                            If FS50ArrayList.Item(i).FS50010R = "1" Then
                                ' The quantity is multiplied by cmpMark's result before formatting
                                ' with editSu(0); if that result were -1, a quantity of 12 would
                                ' show as -12.
                                itm.SubItems.Add(Format((FS50ArrayList.Item(i).FS50180R * (cmpMark(FS50ArrayList.Item(i).FS50010R, FS50ArrayList.Item(i).FS50020R))), editSu(0)))
                                itm.SubItems.Add(FS50ArrayList.Item(i).FS50160R)
                                itm.SubItems.Add(Format(FS50ArrayList.Item(i).FS50190R, "#####0.00"))
                            Else
                                ' Three blanks keep the amount in the last column for non-"1"
                                ' rows.
                                itm.SubItems.Add("")
                                itm.SubItems.Add("")
                                itm.SubItems.Add("")
                            End If

                            If FS50ArrayList.Item(i).FS50010R = "1" Then
                                ' The amount gets the same cmpMark factor as the quantity; for
                                ' non-"1" rows it is shown unchanged.
                                itm.SubItems.Add(Format((FS50ArrayList.Item(i).FS50200R * cmpMark(FS50ArrayList.Item(i).FS50010R, FS50ArrayList.Item(i).FS50020R)), "#,##0"))
                            Else
                                itm.SubItems.Add(Format(FS50ArrayList.Item(i).FS50200R, "#,##0"))
                            End If
                        Else
                            itm.Text = ""
                            itm.SubItems.Add("")
                            itm.SubItems.Add("")
                            ' FS50120R and FS50140R are joined as plain text into the third
                            ' column.
                            itm.SubItems.Add(FS50ArrayList.Item(i).FS50120R & FS50ArrayList.Item(i).FS50140R)

                            itm.SubItems.Add("")
                            itm.SubItems.Add("")
                            itm.SubItems.Add("")
                            itm.SubItems.Add(Format(FS50ArrayList.Item(i).FS50200R, "#,##0"))
                            itm.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(itm)
                    Next
                End With
                ' 15 or more detail rows give the wider setting.
                If FS50ArrayList.Count >= 15 Then
                    seikyu_meisai.Width = 709
                Else
                    seikyu_meisai.Width = 695
                End If

            Else
                ' With no detail data, the list is emptied and the routine still returns True.
                seikyu_meisai.Items.Clear()

            End If
            Return True
        Catch ex As Exception
            Throw

        End Try

    End Function
End Class
