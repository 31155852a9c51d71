' Fills the shi_meisai list with a running-balance ledger for the row selected in shi_header.
' motoMeisaiDispFunc first calls shMeiSet(True, -1), and only when that returns True does it read
' the opening balance from FS10ArrayList and walk FS50ArrayList in order. FS10ArrayList is read at
' the selected row's index, so its order must match shi_header's rows. Each record that is shown
' becomes one row whose last column holds the balance after that record.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True or rethrows; no shown path returns False. When shMeiSet fails, the list is only
    ''' cleared.
    ''' </summary>
    Private Function motoMeisaiDispFunc() As Boolean
        '明細データ表示処理
        Dim meisai As Integer = 0
        Dim i As Integer = 0

        ' Running balance. It starts from the selected header's kaizZan and is changed by each row
        ' that is shown.
        Dim kingaku As Long = 0
        ' Counts the rows that have been added. It is used to yield to the message loop during
        ' long fills.
        Dim ctr As Long = 0
        Dim mark As Single

        Try
            '仕訳明細表示
            If shMeiSet(True, -1) = True Then
                Dim lst As System.Windows.Forms.ListViewItem
                ' Needs a selected row in shi_header; otherwise SelectedItems(0) throws, and the
                ' Catch rethrows that error.
                lst = shi_header.SelectedItems(0)

                kingaku = FS10ArrayList(lst.Index).kaizZan   '金額取得（貸方）
                With shi_meisai
                    .BeginUpdate()
                    .Items.Clear()

                    lst = New System.Windows.Forms.ListViewItem

                    lst.Text = ""
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("【前月繰越】")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add("")
                    lst.SubItems.Add(VB.Format(kingaku, "#,##0"))
                    .Items.Add(lst)

                    For i = 0 To FS50ArrayList.Count - 1

                        ' Records for which isZei returns True are skipped entirely: they get no
                        ' row, no balance change, and are not counted.
                        If isZei(FS50ArrayList(i).FS50120R) = False Then

                            lst = New System.Windows.Forms.ListViewItem
                            ' A value of 98 selects the AliceBlue row built in the Else branch.
                            ' Every other value gets a full detail row.
                            If FS50ArrayList(i).FS50060R <> 98 Then

                                If FS50ArrayList(i).FS50060R = 1 Then   '消込なし
                                    lst.Text = FS50ArrayList(i).FS50030R
                                    lst.SubItems.Add(FS50ArrayList(i).FS50050R)
                                Else
                                    lst.Text = ""
                                    lst.SubItems.Add("")
                                End If

                                If FS50ArrayList(i).FS50010R = "3" Then
                                    lst.SubItems.Add(kName(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R))
                                Else
                                    lst.SubItems.Add(hName(FS50ArrayList(i).FS50020R))
                                End If

                                ' Rows with FS50010R = "3" put the signed amount in subitem 7 and
                                ' add it to the balance. All other rows put the raw amount in
                                ' subitem 9 and subtract it. For example, an opening balance of
                                ' 10,000, then a "3" row of 2,000 where cmpMark returns 1, then
                                ' another row of 500, shows balances of 12,000 and then 11,500.
                                If FS50ArrayList(i).FS50010R = "3" Then
                                    lst.SubItems.Add(FS50ArrayList(i).FS50140R)
                                    lst.SubItems.Add(VB.Format((FS50ArrayList(i).FS50180R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R)), editSu(0)))
                                    lst.SubItems.Add(FS50ArrayList(i).FS50160R)
                                    lst.SubItems.Add(VB.Format(FS50ArrayList(i).FS50190R, "#####0.00"))
                                    lst.SubItems.Add(VB.Format((FS50ArrayList(i).FS50200R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R)), "#,##0"))
                                    ' Only the first character of the SyzeiName result is shown.
                                    lst.SubItems.Add(VB.Left(SyzeiName(FS50ArrayList(i).FS50170R), 1))
                                    lst.SubItems.Add("")

                                    kingaku = kingaku + (FS50ArrayList(i).FS50200R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R))
                                Else
                                    lst.SubItems.Add(FS50ArrayList(i).FS50230R)
                                    lst.SubItems.Add("")
                                    lst.SubItems.Add("")
                                    If FS50ArrayList(i).FS50020R = "5" Then
                                        ' A single space in FS50120R or FS50240R is shown as an
                                        ' empty cell.
                                        If FS50ArrayList(i).FS50120R <> " " Then
                                            lst.SubItems.Add(FS50ArrayList(i).FS50120R)
                                        Else
                                            lst.SubItems.Add("")
                                        End If
                                        If FS50ArrayList(i).FS50240R <> " " Then
                                            lst.SubItems.Add(FS50ArrayList(i).FS50240R)
                                        Else
                                            lst.SubItems.Add("")
                                        End If
                                    Else
                                        lst.SubItems.Add("")
                                        lst.SubItems.Add("")
                                    End If
                                    lst.SubItems.Add("")
                                    lst.SubItems.Add(VB.Format(FS50ArrayList(i).FS50200R, "#,##0"))
                                    ' Without this line, WinForms ignores subitem colours and the
                                    ' blue amount in subitem 9 would not appear.
                                    lst.UseItemStyleForSubItems = False
                                    lst.SubItems.Item(9).ForeColor = System.Drawing.Color.Blue

                                    kingaku = kingaku - FS50ArrayList(i).FS50200R
                                End If
                            Else
                                ' These rows put the amount in subitem 7 and always add it
                                ' unsigned, without cmpMark.
                                lst.Text = ""
                                lst.SubItems.Add("")
                                lst.SubItems.Add("")
                                lst.SubItems.Add(FS50ArrayList(i).FS50140R)
                                lst.SubItems.Add("")
                                lst.SubItems.Add("")
                                lst.SubItems.Add("")
                                lst.SubItems.Add(VB.Format(FS50ArrayList(i).FS50200R, "#,##0"))
                                lst.SubItems.Add("")
                                lst.SubItems.Add("")

                                kingaku = kingaku + (FS50ArrayList(i).FS50200R)
                                lst.BackColor = System.Drawing.Color.AliceBlue
                            End If
                            lst.SubItems.Add(VB.Format(kingaku, "#,##0"))

                            .Items.Add(lst)

                            meisai = meisai + 1
                            ctr += 1
                            ' On every 300th row (300, 600, and so on), DoEvents lets the UI
                            ' process messages and the wait cursor is reset while the list is
                            ' still in BeginUpdate.
                            If ctr >= 300 Then
                                mark = ctr Mod 300
                                If mark = 0 Then
                                    System.Windows.Forms.Application.DoEvents()
                                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                                End If
                            End If
                        End If

                    Next i
                    .EndUpdate()
                End With

                ' The width depends only on how many detail rows were added, not counting the
                ' carried-forward row: 14 or more rows give 759, fewer give 745.
                If meisai >= 14 Then
                    shi_meisai.Width = 759
                Else
                    shi_meisai.Width = 745
                End If

            Else
                shi_meisai.Items.Clear()
            End If


            motoMeisaiDispFunc = True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
