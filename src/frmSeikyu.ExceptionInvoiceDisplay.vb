' Fills two ListViews with per-code billing totals and the FS50 detail lines behind a selected
' total, and builds the queries that feed them. seikyuReiDispFunc writes one sei_r_header row per
' FT10ArrayList entry. seikyuReiMeisaiDispFunc reads the selected row's index back into
' FT10ArrayList, so the header must have been filled from that same list in the same order.
' seiMeiSQL assembles an FS50 query from the date combo boxes, or from a range the caller already
' set, and hands the range back through its ByRef argument. uriZanSet reloads FT10 figures for the
' code selected in seikyu_header and passes them to shimeUriData.
Option Strict Off
Option Explicit On
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds sei_r_header from the list, one row per entry in list order, and always returns
    ''' True. On an empty list the old rows are left in place and the width is not touched.
    ''' </summary>
    Private Function seikyuReiDispFunc(ByRef FT10ArrayList As ArrayList) As Boolean
        Dim i As Integer
        Dim totalGk As Long

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If FT10ArrayList.Count <> 0 Then
                With sei_r_header
                    .Items.Clear()
                    For i = 0 To FT10ArrayList.Count - 1
                        .Items.Add(FT10ArrayList(i).uriCode, 0)
                        .Items(i).SubItems.Add(FT10ArrayList(i).uriName)
                        ' Tab 3 with optsudo checked shows only this period's sales and tax: the
                        ' balance, payment and carry-over columns are filled with zero, so the
                        ' total is sales plus tax.
                        If seiPage.SelectedIndex = 3 And optsudo.Checked Then
                            .Items(i).SubItems.Add(Format(0, "#,###"))
                            .Items(i).SubItems.Add(Format(0, "#,###"))
                            .Items(i).SubItems.Add(Format(0, "#,###"))
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).uriUri, "#,###"))
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).uriZei, "#,###"))
                            totalGk = FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei
                        Else
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).urizZan, "#,##0"))
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).uriNyu, "#,##0"))
                            ' Carry-over is the previous balance minus payments. For example,
                            ' balance 1,000 and payment 400 give 600.
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu, "#,##0"))
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).uriUri, "#,##0"))
                            .Items(i).SubItems.Add(Format(FT10ArrayList(i).uriZei, "#,##0"))
                            ' The total adds this period's sales and tax to the carry-over.
                            ' Continuing the example, sales 500 and tax 50 give 600 + 500 + 50 =
                            ' 1,150.
                            totalGk = (FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu) + FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei
                        End If
                        .Items(i).SubItems.Add(Format(totalGk, "#,##0"))
                        ' When there is no value, a single space still adds the column, so the
                        ' tax-class column after it stays aligned.
                        If FT10ArrayList(i).uriYaku <> Nothing Then
                            .Items(i).SubItems.Add(FT10ArrayList(i).uriYaku)
                        Else
                            .Items(i).SubItems.Add(" ")
                        End If
                        ' Only the first character of the tax-class name is shown.
                        .Items(i).SubItems.Add(Microsoft.VisualBasic.Left(zeiName(FT10ArrayList(i).uriZeiKub, False), 1))
                    Next
                End With
                ' Five or more rows switch the list to the wider of its two fixed widths.
                If FT10ArrayList.Count >= 5 Then
                    sei_r_header.Width = 699
                Else
                    sei_r_header.Width = 685
                End If
            End If
            Return True
        Catch
            Throw
        Finally
            ' Runs on success and on a rethrown error, so the wait cursor never stays up.
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try
    End Function
    ''' <summary>
    ''' Shows the FS50 detail lines for the code in the selected sei_r_header row. SelectedItems(0)
    ''' throws when nothing is selected, and the error is rethrown to the caller.
    ''' </summary>
    Private Function seikyuReiMeisaiDispFunc() As Boolean
        Dim listItem As New System.Windows.Forms.ListViewItem
        Dim strSQL As String = Nothing
        Dim totalGK As Long = 0
        Dim strSuryo As String = Nothing
        Dim i As Integer

        Try
            listItem = sei_r_header.SelectedItems(0)
            strSQL = "select * from FS50"
            ' With optsudo checked, only kind '1' rows on the single date from selRDate are read.
            ' Otherwise kinds up to '2' are read across the selRDate to selRtoDate range.
            If optsudo.Checked Then
                strSQL = strSQL & " where FS50010 = '1'"
                strSQL = strSQL & " and FS50040 = '" & selRDate() & "'"
            Else
                strSQL = strSQL & " where FS50010 <= '2'"
                strSQL = strSQL & " and FS50040 between '" & selRDate() & "'"
                strSQL = strSQL & " and '" & selRtoDate() & "'"
            End If
            strSQL = strSQL & " and FS50060 <> " & 99
            ' The row index picks the code out of FT10ArrayList, and doubling any quote keeps the
            ' code inside the SQL literal.
            strSQL = strSQL & " and FS50070 = '" & Replace(CStr(FT10ArrayList(listItem.Index).uriCode), "'", "''") & "'"
            strSQL = strSQL & " and FS50120 <> '" & "zeicode" & "'"
            strSQL = strSQL & " order by FS50070,FS50040,FS50050,FS50060"

            If FETCHCLS.fetchMei(strSQL, FS50ArrayList) = True Then
                ' uriMeiGkAdd receives the fetched lines together with the header list and the row
                ' index before anything is displayed.
                uriMeiGkAdd(FT10ArrayList, FS50ArrayList, listItem.Index)
                With sei_r_meisai
                    .Items.Clear()
                    For i = 0 To FS50ArrayList.Count - 1
                        listItem = New System.Windows.Forms.ListViewItem
                        ' Lines with a date are shown as detail rows. Lines without one are shown
                        ' as shaded rows holding only FS50140R and the amount. Both kinds add
                        ' seven subitems, so the columns line up.
                        If FS50ArrayList(i).FS50040R <> Nothing Then
                            listItem.Text = FS50ArrayList(i).FS50030R
                            listItem.SubItems.Add(FS50ArrayList(i).FS50050R)
                            If FS50ArrayList(i).FS50010R = "1" Then
                                ' Kind '1' names are resolved with kName from kind and code. Other
                                ' kinds use hName from the code alone.
                                listItem.SubItems.Add(kName(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R))
                            Else
                                listItem.SubItems.Add(hName(FS50ArrayList(i).FS50020R))
                            End If
                            If FS50ArrayList(i).FS50010R = "1" Then
                                listItem.SubItems.Add(FS50ArrayList(i).FS50140R)
                            Else
                                listItem.SubItems.Add(FS50ArrayList(i).FS50140R)
                            End If

                            If FS50ArrayList(i).FS50010R = "1" Then
                                ' For kind '1', the quantity and, below, the amount are multiplied
                                ' by cmpMark for the line's kind and code before formatting.
                                listItem.SubItems.Add(Format(FS50ArrayList(i).FS50180R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R), editSu(0)))
                                listItem.SubItems.Add(FS50ArrayList(i).FS50160R)
                                listItem.SubItems.Add(Format(FS50ArrayList(i).FS50190R, "#####0.00"))
                            Else
                                listItem.SubItems.Add("")
                                listItem.SubItems.Add("")
                                listItem.SubItems.Add("")
                            End If

                            If FS50ArrayList(i).FS50010R = "1" Then
                                listItem.SubItems.Add(Format(FS50ArrayList(i).FS50200R * cmpMark(FS50ArrayList(i).FS50010R, FS50ArrayList(i).FS50020R), "#,##0"))
                            Else
                                listItem.SubItems.Add(Format(FS50ArrayList(i).FS50200R, "#,##0"))
                            End If
                        Else
                            listItem.Text = ""
                            listItem.SubItems.Add("")
                            listItem.SubItems.Add("")
                            listItem.SubItems.Add(FS50ArrayList(i).FS50140R)
                            listItem.SubItems.Add("")
                            listItem.SubItems.Add("")
                            listItem.SubItems.Add("")
                            listItem.SubItems.Add(Format(FS50ArrayList(i).FS50200R, "#,##0"))

                            listItem.BackColor = System.Drawing.Color.AliceBlue
                        End If
                        .Items.Add(listItem)
                    Next
                End With
                ' Thirteen or more detail rows select the wider of the two fixed widths.
                If FS50ArrayList.Count >= 13 Then
                    sei_r_meisai.Width = 699
                Else
                    sei_r_meisai.Width = 685
                End If
            Else
                ' When the fetch returns False, the detail list is emptied so no stale lines from
                ' an earlier selection remain.
                sei_r_meisai.Items.Clear()
            End If

            Return True
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Returns an FS50 query that excludes FS50060 = 99 and rows marked '*' in FS50260. On tab 3 it
    ''' also fills ftoDate from the combo boxes. On other tabs ftoDate must already hold the range
    ''' set by the caller.
    ''' </summary>
    Private Function seiMeiSQL(ByRef ftoDate As fromToDate, Optional ByVal blnMeifetch As Boolean = False, Optional ByVal tkCode As String = Nothing) As String
        Dim strSQL As String = Nothing
        Dim strFrDate As String = Nothing
        Dim strToDate As String = Nothing
        Try
            strSQL = "select * from FS50 where FS50010 <= '2'"
            If seiPage.SelectedIndex = 3 Then
                ' In single-day mode both ends of the range come from the same combo boxes, and
                ' kind '2' rows are dropped, leaving only kind '1' and below.
                If optsudo.Checked Then
                    strFrDate = cmbRNen.Text & sMark
                    strFrDate = strFrDate & cmbRMonth.Text & sMark
                    strFrDate = strFrDate & cmbRDay.Text
                    strToDate = cmbRNen.Text & sMark
                    strToDate = strToDate & cmbRMonth.Text & sMark
                    strToDate = strToDate & cmbRDay.Text
                    strSQL = strSQL & " and FS50010 <> '2'"
                Else
                    strFrDate = cmbRNen.Text & sMark
                    strFrDate = strFrDate & cmbRMonth.Text & sMark
                    strFrDate = strFrDate & cmbRDay.Text
                    strToDate = cmbRtoNen.Text & sMark
                    strToDate = strToDate & cmbRtoMonth.Text & sMark
                    strToDate = strToDate & cmbRtoDay.Text
                End If
                ftoDate.startDay = cnvSeireki(strFrDate)
                ftoDate.endDay = cnvSeireki(strToDate)
                If optsudo.Checked Then
                    strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
                    strSQL = strSQL & " and '" & ftoDate.endDay & "'"
                Else
                    ' Without a detail fetch, only the end date applies, so every row up to that
                    ' date is included.
                    If blnMeifetch Then
                        strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
                        strSQL = strSQL & " and '" & ftoDate.endDay & "'"
                        strSQL = strSQL & " and FS50120 <> '" & "zeicode" & "'"
                    Else
                        strSQL = strSQL & " and FS50040 <= '" & ftoDate.endDay & "'"
                    End If
                End If
            End If
            strSQL = strSQL & " and FS50060 <>" & 99
            ' Only off tab 3 is the query narrowed to tkCode, trimmed and with quotes doubled; on
            ' tab 3 tkCode is ignored.
            If seiPage.SelectedIndex <> 3 Then
                If blnMeifetch Then
                    strSQL = strSQL & " and FS50040 between '" & ftoDate.startDay & "'"
                    strSQL = strSQL & " and '" & ftoDate.endDay & "'"
                    strSQL = strSQL & " and FS50070 = '" & Replace(Trim(tkCode), "'", "''") & "'"
                    strSQL = strSQL & " and FS50120 <> '" & "zeicode" & "'"
                Else
                    strSQL = strSQL & " and FS50040 <= '" & ftoDate.endDay & "'"
                End If
            End If
            strSQL = strSQL & " and FS50260 <> '*'"
            strSQL = strSQL & " order by FS50070,FS50040"
            ' Detail fetches add kind, FS50050 and FS50060 to the sort, so lines within the same
            ' date keep a stable order.
            If blnMeifetch Then
                strSQL = strSQL & ",FS50010,FS50050,FS50060"
            End If
            Return strSQL
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' Reloads FT10 for the code selected in seikyu_header and the closing day picked in cmbDay,
    ''' then passes the rows to shimeUriData.
    ''' </summary>
    Private Function uriZanSet() As Boolean
        Dim strSQL As String = Nothing
        Dim listItem As System.Windows.Forms.ListViewItem
        Try
            listItem = seikyu_header.SelectedItems(0)
            strSQL = "select FT10010,"
            strSQL = strSQL & "FT10020,"
            strSQL = strSQL & "FT10060,"
            strSQL = strSQL & "FT10080,"
            strSQL = strSQL & "FT10090,"
            strSQL = strSQL & "FT10100,"
            strSQL = strSQL & "FT10150,"
            strSQL = strSQL & "FT10160,"
            strSQL = strSQL & "FT10170 from FT10"
            strSQL = strSQL & " where FT10140 = '" & shimeInt(cmbDay.Text) & "'"
            strSQL = strSQL & " and FT10010 = '" & Replace(Trim(listItem.Text), "'", "''") & "'"
            ' When the fetch returns False, the function still returns True. Only a failure from
            ' shimeUriData is reported through errProc and returns False.
            If FETCHCLS.uriShiemSet(strSQL, FT10ArrayList, False) = True Then
                If shimeUriData(FT10ArrayList) = False Then
                    errProc("frmSeikyu-uriZanSet", "残高集計に失敗しました")
                    Return False
                End If
            End If
            Return True
        Catch
            Throw
        End Try
    End Function
End Class
