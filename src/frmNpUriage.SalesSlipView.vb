' Builds the sales slip list shown in uriView. uriMoDataEdit walks FS50ArrayList in order and
' passes each non-tax row to uriFT50Set with FS50Edit. It also appends one subtotal row per slip
' and one grand-total row to FS50Edit. uriDispFunc then turns an FS50Edit list into ListView rows,
' formatting detail rows and total rows differently. The two methods share a convention: a row
' whose FS50010R is left at Nothing is a total row, and the blue highlight relies on the grand
' total being the last entry.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    '明細格納用

    '売上データ表示
    Private Function uriDispFunc(ByRef FS50Edit As ArrayList, ByRef FT10ArrayList As ArrayList _
                                    , ByRef FT10IndexArray As ArrayList _
                                    , ByRef FS41ArrayList As ArrayList _
                                    , ByRef FS41IndexArray As ArrayList) As Boolean
        Dim FT10Index As Long = 0
        Dim i As Long = 0
        Dim z As Long = 0
        Dim s As Long = 0
        Dim wM As System.Windows.Forms.ListViewItem

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            With Me.uriView
                ' BeginUpdate and EndUpdate bracket the loop so the ListView does not repaint
                ' after every added item.
                .BeginUpdate()

                ' Clearing first means each call replaces the whole display rather than appending
                ' to it.
                .Items.Clear()
                s = 0
                For s = 0 To FS50Edit.Count - 1

                    wM = New System.Windows.Forms.ListViewItem

                    ' Rows built by uriMoDataEdit as subtotals or the grand total never set
                    ' FS50010R, so they take the Else branch below.
                    If FS50Edit(s).FS50010R <> Nothing Then
                        wM = New System.Windows.Forms.ListViewItem
                        If FS50Edit(s).FS50060R = 1 Then
                            wM.Text = FS50Edit(s).FS50030R

                            ' FT10IndexArray holds the lookup keys at the same positions as
                            ' FT10ArrayList, so the index found here is used on the other list. A
                            ' miss (-1) still adds blank columns so later columns stay aligned.
                            FT10Index = FT10IndexArray.IndexOf(FS50Edit(s).FS50070R)
                            If FT10Index <> -1 Then
                                wM.SubItems.Add(FT10ArrayList(FT10Index).FT10060R)
                                wM.SubItems.Add(Microsoft.VisualBasic.Left(zeiName(FT10ArrayList(FT10Index).FT10160R, False), 1))
                            Else
                                wM.SubItems.Add("")
                                wM.SubItems.Add("")
                            End If

                            Dim FS41Index As Long
                            FS41Index = FS41IndexArray.IndexOf(FS50Edit(s).FS50080R)
                            If FS41Index <> -1 Then
                                wM.SubItems.Add(FS41ArrayList(FS41Index).FS41030R)
                            Else
                                wM.SubItems.Add("")
                            End If
                        Else
                            wM.Text = ""
                            wM.SubItems.Add("")
                            wM.SubItems.Add("")
                            wM.SubItems.Add("")
                        End If

                        wM.SubItems.Add(FS50Edit(s).FS50050R)
                        wM.SubItems.Add(kName(FS50Edit(s).FS50010R, FS50Edit(s).FS50020R))
                        wM.SubItems.Add(FS50Edit(s).FS50140R)
                        ' Detail amounts are multiplied by cmpMark's result. Total rows skip this
                        ' because uriMoDataEdit already added or subtracted their values according
                        ' to FS50020R.
                        wM.SubItems.Add(Format(cmpMark(FS50Edit(s).FS50010R, FS50Edit(s).FS50020R) * FS50Edit(s).FS50180R, editSu(0)))
                        wM.SubItems.Add(FS50Edit(s).FS50160R)
                        wM.SubItems.Add(Format(FS50Edit(s).FS50190R, "#####0.00"))
                        wM.SubItems.Add(Format(cmpMark(FS50Edit(s).FS50010R, FS50Edit(s).FS50020R) * FS50Edit(s).FS50200R, "#,##0"))
                        wM.SubItems.Add(Format(cmpMark(FS50Edit(s).FS50010R, FS50Edit(s).FS50020R) * FS50Edit(s).FS50220R, "#,##0"))
                        wM.SubItems.Add(Microsoft.VisualBasic.Left(SyzeiName(FS50Edit(s).FS50170R), 1))
                        wM.SubItems.Add(FS50Edit(s).FS50250R)
                        .Items.Add(wM)

                    Else
                        ' Five blanks put the "(" label under the same column as a detail row's
                        ' FS50140R, and the trailing ")" closes it under the FS50220R column. This
                        ' makes the total read as one bracketed line.
                        wM.Text = ""
                        wM.SubItems.Add("")
                        wM.SubItems.Add("")
                        wM.SubItems.Add("")
                        wM.SubItems.Add("")
                        wM.SubItems.Add("")
                        wM.SubItems.Add("(" & FS50Edit(s).FS50140R)
                        wM.SubItems.Add("")

                        ' The tax sum is shown in the column that holds FS50190R for detail rows,
                        ' marked "税" only when it is nonzero.
                        If CLng(FS50Edit(s).FS50180R) <> 0 Then
                            wM.SubItems.Add("税")
                        Else
                            wM.SubItems.Add("")
                        End If

                        ' The "#,###" format prints nothing for zero, so a slip without tax shows
                        ' an empty tax cell.
                        wM.SubItems.Add(Format(CLng(FS50Edit(s).FS50180R), "#,###"))
                        wM.SubItems.Add(Format(FS50Edit(s).FS50200R, "#,##0"))
                        wM.SubItems.Add(Format(FS50Edit(s).FS50220R, "#,##0") & ")")

                        ' Only the last entry is coloured, which is the grand total when the list
                        ' came from uriMoDataEdit.
                        If s = FS50Edit.Count - 1 Then
                            wM.backColor = System.Drawing.Color.AliceBlue
                        End If

                        .Items.Add(wM)
                    End If
                Next
                ' With more than 20 entries the view is made 14 pixels wider.
                If FS50Edit.Count > 20 Then
                    .Width = 739
                Else
                    .Width = 725
                End If
                .EndUpdate()
                .Focus()
            End With
            ' The function either returns True or rethrows, so callers never see False; the
            ' Finally block restores the cursor in both cases.
            Return True

        Catch exp As Exception

            Throw

        Finally

            '変更を標準に戻す
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try

    End Function

    '明細データの編集
    Private Function uriMoDataEdit() As Boolean

        Dim s As Long = 0
        Dim dNo1 As Long = 0
        Dim yNo1 As Long = 0
        Dim k01 As Long = 0
        Dim K3 As Long = 0
        Dim cntR As Integer = 0

        Try

            Dim nFT50Mo As FETCHCLS.FS50TYPE
            Dim tFT50Mo As FETCHCLS.FS50TYPE

            Dim kmNo1 As Long
            Dim tkNo1, tmNo1 As Long

            ' An empty source list produces no rows at all, not even a grand total.
            If FS50ArrayList.Count <> 0 Then

                For s = 0 To FS50ArrayList.Count - 1

                    '伝票別合計

                    '伝票毎改行
                    If (dNo1 = 0) Then
                        ' A dNo1 of 0 means no slip has been seen yet, so the first row only
                        ' records its slip number. Rows must arrive grouped by FS50050R for the
                        ' per-slip totals to be correct.
                        dNo1 = FS50ArrayList(s).FS50050R
                    Else
                        If dNo1 <> FS50ArrayList(s).FS50050R Then

                            ' A subtotal is written only when the slip had more than one row,
                            ' counting tax rows, or carried tax. A slip with a single untaxed line
                            ' gets no subtotal.
                            If (cntR > 1 Or k01 <> 0) Then
                                nFT50Mo = New FETCHCLS.FS50TYPE
                                nFT50Mo.FS50140R = "伝票No." & dNo1 & "計"
                                nFT50Mo.FS50180R = k01
                                nFT50Mo.FS50200R = yNo1 + k01
                                nFT50Mo.FS50220R = kmNo1
                                FS50Edit.Add(nFT50Mo)
                            End If
                            dNo1 = FS50ArrayList(s).FS50050R

                            yNo1 = 0
                            k01 = 0
                            kmNo1 = 0
                            cntR = 0

                        End If
                    End If

                    ' Tax rows are not passed to uriFT50Set. They only feed the tax sums, which
                    ' appear in the subtotal and grand total.
                    If FS50ArrayList(s).FS50120R <> "zeicode" Then

                        uriFT50Set(s, FS50ArrayList, FS50Edit)

                        ' FS50020R "1" adds the amounts; any other value subtracts them. For
                        ' example, lines of 1000 ("1") and 300 ("2") give yNo1 = 700.
                        If FS50ArrayList(s).FS50020R = "1" Then
                            yNo1 = yNo1 + FS50ArrayList(s).FS50200R
                            tkNo1 = tkNo1 + FS50ArrayList(s).FS50200R
                            kmNo1 = kmNo1 + FS50ArrayList(s).FS50220R
                            tmNo1 = tmNo1 + FS50ArrayList(s).FS50220R

                        Else
                            yNo1 = yNo1 - FS50ArrayList(s).FS50200R
                            tkNo1 = tkNo1 - FS50ArrayList(s).FS50200R
                            kmNo1 = kmNo1 - FS50ArrayList(s).FS50220R
                            tmNo1 = tmNo1 - FS50ArrayList(s).FS50220R


                        End If

                    Else
                        If FS50ArrayList(s).FS50020R = "1" Then
                            ' k01 sums the tax rows of the same slip. K3 keeps the running sum
                            ' for the grand total.
                            k01 = k01 + FS50ArrayList(s).FS50200R
                            K3 = K3 + FS50ArrayList(s).FS50200R
                        Else
                            k01 = k01 - FS50ArrayList(s).FS50200R
                            K3 = K3 - FS50ArrayList(s).FS50200R
                        End If

                    End If

                    ' cntR counts every row of the slip, tax rows included, for the subtotal test
                    ' above.
                    cntR = cntR + 1

                Next

                ' The loop only flushes a slip when the next one starts, so the final slip's
                ' subtotal is written here. Example: one detail of 1000/300 plus a tax row of 100
                ' gives FS50180R 100, FS50200R 1100, FS50220R 300.
                If (cntR > 1 Or k01 <> 0) Then
                    nFT50Mo = New FETCHCLS.FS50TYPE
                    nFT50Mo.FS50140R = "伝票No." & dNo1 & "計"
                    nFT50Mo.FS50180R = k01
                    nFT50Mo.FS50200R = yNo1 + k01
                    nFT50Mo.FS50220R = kmNo1
                    FS50Edit.Add(nFT50Mo)
                End If

                '総計
                tFT50Mo = New FETCHCLS.FS50TYPE
                ' The grand total is appended last, after every subtotal. It sums all slips the
                ' same way: the amount plus tax, with FS50220R left without tax.
                tFT50Mo.FS50140R = "◆◇ 合計 ◇◆"
                tFT50Mo.FS50180R = K3
                tFT50Mo.FS50200R = tkNo1 + K3
                tFT50Mo.FS50220R = tmNo1
                FS50Edit.Add(tFT50Mo)

            End If

            ' Rows are only appended to FS50Edit; it is not cleared here.
            Return True

        Catch exp As Exception

            Throw

        End Try

    End Function

End Class
