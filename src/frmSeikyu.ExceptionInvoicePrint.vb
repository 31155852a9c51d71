' Prints invoice detail statements for each customer row checked in sei_r_header, through the
' FbReports component on frmSeikyuPrint. SeikyuReiPrint opens one report document per pass. For
' each checked customer it starts a page and has SeikyuHeader fill the address, company and amount
' fields. It then queries that customer's FS50 detail lines and writes them twenty to a page,
' calling SeikyuHeader again on every new page. Row RecCnt of sei_r_header and entry RecCnt of
' FT10ArrayList are read as the same customer, and the seiPage tab with the optsudo/opkikan
' options decides both the query's date filter and which balances the header shows.
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

#Region "請求明細書"
#Region "請求明細書プリンタ出力"
    ''' <summary>請求明細書プリンタ出力</summary>
    Private Function SeikyuReiPrint(Optional ByVal blnPreview As Boolean = False) As Boolean

        Dim lRet As Integer
        Dim RecCnt As Integer
        Dim CSCnt As Long
        Dim PageCnt As Integer
        ' MaxPage keeps its default of 0 unless the copy option raises it, so the outer loop runs
        ' once or twice.
        Dim CCnt, MaxPage As Integer
        Dim gSQL As String = Nothing
        ' FY50 is the row slot on the current page, 1 to 20 once a line has been placed.
        Dim FY50 As Integer = 0
        Dim FY60 As Long = 0
        Dim gZan As Long = 0
        Dim gti As Long = 0
        Dim gto As Single = 0

        Try

            ' With chkCopy checked, the outer loop runs for CCnt 0 and 1, producing a full second
            ' document.
            If chkCopy.Checked Then
                MaxPage = 1
            End If

            For CCnt = 0 To MaxPage

                frmSeikyuPrint.Text = "請求明細書"
                With frmSeikyuPrint.請求AxFBRX.FbReports
                    '請求書フォームをセット
                    If CCnt = 0 Then
                        ' The first pass uses the main statement form and the second pass the copy
                        ' form; each pass is begun, filled and output on its own.
                        .FileName = FETCHCLS.GetAppPath() & "\FBD\SEIMEI.fbd"
                    Else
                        .FileName = FETCHCLS.GetAppPath() & "\FBD\SEIMEI_HIKAE.fbd"
                    End If
                    .Title = "請求明細書プリンタ出力"

                    .PaperName = "A4"
                    ' Any nonzero status from the report component ends the whole run with False;
                    ' the same check follows each page and document call below.
                    lRet = .BeginDoc()
                    If lRet <> 0 Then
                        Return False
                    End If
                    ' The same index RecCnt selects the list row and the FT10ArrayList entry, so
                    ' both must hold the customers in the same order.
                    For RecCnt = 0 To sei_r_header.Items.Count - 1

                        If sei_r_header.Items(RecCnt).Checked Then
                            lRet = .NewPage()
                            If lRet <> 0 Then
                                Return False
                            End If

                            ' Page numbers restart for each customer; SeikyuHeader writes the
                            ' totals only when it sees page 1.
                            PageCnt = 1

                            If Not SeikyuHeader(FT10ArrayList, RecCnt, PageCnt) Then
                                Return False
                            End If
                            gSQL = Nothing
                            gSQL = "select * from FS50"
                            ' With optsudo checked, only FS50010 = '1' rows on the single date
                            ' selRDate are taken; otherwise rows with FS50010 up to '2' from
                            ' selRDate to selRtoDate. Single quotes are doubled in every value
                            ' pasted into the SQL text.
                            If optsudo.Checked Then
                                gSQL = gSQL & " where FS50010 = '1'"
                                gSQL = gSQL & " and FS50040 = '" & Replace(selRDate(), "'", "''") & "'"
                            Else
                                gSQL = gSQL & " where FS50010 <= '2'"
                                gSQL = gSQL & " and FS50040 between '" & Replace(selRDate(), "'", "''") & "'"
                                gSQL = gSQL & " and '" & Replace(selRtoDate(), "'", "''") & "'"
                            End If
                            ' Rows with FS50060 = 99 or FS50120 = 'zeicode' are left out, the
                            ' customer is matched on its list row's first column, and the ordering
                            ' keeps each slip's lines together by date and slip number.
                            gSQL = gSQL & " and FS50060 <> " & 99
                            gSQL = gSQL & " and FS50070 = '" & Replace(sei_r_header.Items(RecCnt).SubItems(0).Text, "'", "''") & "'"
                            gSQL = gSQL & " and FS50120 <> 'zeicode'"
                            gSQL = gSQL & " order by FS50070,FS50040,FS50050,FS50060"
                            ' If fetchMei returns False no lines are written, but the page already
                            ' started is still drawn below, giving a header-only statement.
                            If FETCHCLS.fetchMei(gSQL, FS50ArrayList) Then

                                Cursor.Current = Cursors.WaitCursor
                                ' uriMeiGkAdd gets the fetched lines and the customer index before
                                ' any line is placed.
                                Call uriMeiGkAdd(FT10ArrayList, FS50ArrayList, RecCnt)


                                FY50 = 0
                                For CSCnt = 0 To FS50ArrayList.Count - 1
                                    ' Lines for which isZei is true are skipped and take no row
                                    ' slot.
                                    If Not isZei(FS50ArrayList(CSCnt).FS50120R) Then
                                        ' Once FY50 has reached 20, the full page is drawn, a new
                                        ' one begun and the header repeated with the next page
                                        ' number; for example, the 21st printed line goes to slot
                                        ' 1 of page 2.
                                        If FY50 > 19 Then
                                            lRet = .DrawForm()
                                            If lRet <> 0 Then
                                                Return False
                                            End If
                                            lRet = .NewPage()
                                            If lRet <> 0 Then
                                                Return False
                                            End If
                                            PageCnt = PageCnt + 1
                                            FY50 = 0

                                            If Not SeikyuHeader(FT10ArrayList, RecCnt, PageCnt) Then
                                                Return False
                                            End If
                                        End If
                                        ' FY50 is raised before the fields are set, so the field
                                        ' names run from suffix 1 to 20.
                                        FY50 = FY50 + 1
                                        lRet = .setFieldText("伝票日付" & FY50, FS50ArrayList(CSCnt).FS50030R)
                                        lRet = .setFieldText("伝票No" & FY50, FS50ArrayList(CSCnt).FS50050R)
                                        ' FS50010 '1' lines are priced lines. Any other value is
                                        ' shown with the hName label, the FS50230 text and the
                                        ' FS50200 amount with no sign applied.
                                        If FS50ArrayList(CSCnt).FS50010R = "1" Then
                                            ' A '1' line with no FS50040 and a zero FS50200 still
                                            ' uses a slot, showing only its date and slip number.
                                            If FS50ArrayList(CSCnt).FS50040R <> Nothing Then
                                                lRet = .setFieldText("取引区分" & FY50, kName(FS50ArrayList(CSCnt).FS50010R, FS50ArrayList(CSCnt).FS50020R))
                                                lRet = .setFieldText("商品名" & FY50, cvCharByte(FS50ArrayList(CSCnt).FS50140R, 1, 40))
                                                lRet = .setFieldText("規格" & FY50, cvCharByte(FS50ArrayList(CSCnt).FS50150R, 1, 20))
                                                ' Quantity and amount are both multiplied by cmpMark
                                                ' for the same FS50010/FS50020 pair, so they share a
                                                ' sign; if it gives -1, quantity 3 and amount 1500
                                                ' print as -3 and -1500.
                                                gto = FS50ArrayList(CSCnt).FS50180R * cmpMark(FS50ArrayList(CSCnt).FS50010R, FS50ArrayList(CSCnt).FS50020R)
                                                lRet = .setFieldText("数量" & FY50, gto)
                                                lRet = .setFieldText("単位" & FY50, cvCharByte(FS50ArrayList(CSCnt).FS50160R, 1, 6))
                                                lRet = .setFieldText("単価" & FY50, FS50ArrayList(CSCnt).FS50190R)
                                                '金額計
                                                gti = FS50ArrayList(CSCnt).FS50200R * cmpMark(FS50ArrayList(CSCnt).FS50010R, FS50ArrayList(CSCnt).FS50020R)
                                                lRet = .setFieldText("金額" & FY50, gti)

                                            ElseIf FS50ArrayList(CSCnt).FS50200R <> 0 Then
                                                ' Without FS50040, only the name and the signed
                                                ' amount are printed, and only for a nonzero amount.
                                                lRet = .setFieldText("商品名" & FY50, cvCharByte(FS50ArrayList(CSCnt).FS50140R, 1, 40))
                                                gti = FS50ArrayList(CSCnt).FS50200R * cmpMark(FS50ArrayList(CSCnt).FS50010R, FS50ArrayList(CSCnt).FS50020R)
                                                '金額計
                                                lRet = .setFieldText("金額" & FY50, gti)
                                            End If

                                        Else
                                            lRet = .setFieldText("取引区分" & FY50, hName(FS50ArrayList(CSCnt).FS50020R))
                                            lRet = .setFieldText("商品名" & FY50, cvCharByte(FS50ArrayList(CSCnt).FS50230R, 1, 40))
                                            lRet = .setFieldText("金額" & FY50, FS50ArrayList(CSCnt).FS50200R)
                                        End If
                                    End If
                                Next
                            End If
                            ' Draws the customer's last page whether or not any detail line was
                            ' placed on it.
                            lRet = .DrawForm()
                            If lRet <> 0 Then
                                Return False
                            End If
                        End If
                        ' Progress is reported for every list row, checked or not, against
                        ' FT10ArrayList.Count as the total.
                        barDisp("請求書", RecCnt, FT10ArrayList.Count, Nothing)
                    Next
                    lRet = .EndDoc()                                '印刷を終了
                    If lRet <> 0 Then
                        Return False
                    End If
                    ' Clears the progress display once the document is closed.
                    barDisp(Nothing, 0, 0, "請求書")

                    ' In preview mode the print form is shown as a child control of MellaVex at
                    ' (30, 30); TopLevel must be False before a form can be added to Controls.
                    ' With copies on, this happens on each pass.
                    If blnPreview = True Then
                        .Preview()                                      'Preview関数を実行
                        With frmSeikyuPrint
                            .TopLevel = False
                            .Location = New Point(30, 30)
                            MellaVex.Controls.Add(frmSeikyuPrint)
                            .Show()
                            .BringToFront()
                        End With
                    Else
                        .Print()                                            'Print関数を実行
                    End If
                End With
            Next

            ' True only after every pass has reached EndDoc and then Preview or Print.
            Return True

        Catch ex As Exception

            ' Exceptions go to the caller unchanged; only nonzero report statuses become False.
            Throw

        Finally

        End Try
    End Function
#End Region
#End Region

#Region "請求書見出"
    ''' <summary>
    ''' Fills the header fields for customer i on the current report page, with pCnt as the page
    ''' number within that customer's statement. Address, closing date, page number and company data
    ''' go on every page. The balance and total fields are written only when pCnt is 1.
    ''' </summary>
    Private Function SeikyuHeader(ByRef FT10ArrayList As ArrayList, ByVal i As Integer, ByVal pCnt As Integer) As Boolean

        Dim lRet As Integer
        Dim gAmt As Long = 0
        Dim pNo As Integer = 0

        Try

            With frmSeikyuPrint.請求AxFBRX.FbReports
                '郵便番号をセット
                lRet = .setFieldText("郵便番号", "〒" & FT10ArrayList(i).uriZipNo)

                ' Tab index 3 with optsudo takes the date from the cmbR combos as shown; every
                ' other case uses cmbNen and cmbMonth and passes the day through shimeInt.
                If seiPage.SelectedIndex = 3 And optsudo.Checked Then
                    lRet = .setFieldText("作成日", cmbRNen.Text & "年" & cmbRMonth.Text & "月" & cmbRDay.Text & "日締")
                Else
                    lRet = .setFieldText("作成日", cmbNen.Text & "年" & cmbMonth.Text & "月" & shimeInt(cmbDay.Text) & "日締")
                End If

                lRet = .setFieldText("ページＮｏ", pCnt)
                lRet = .setFieldText("住所１", FT10ArrayList(i).uriAdr1)
                lRet = .setFieldText("住所２", FT10ArrayList(i).uriAdr2)
                lRet = .setFieldText("得意先名", FT10ArrayList(i).uriName)
                lRet = .setFieldText("得意先コード", FT10ArrayList(i).uriCode)
                ' Company name, address, phone and bank fields come from the FC000 values, the
                ' same on every customer.
                lRet = .setFieldText("会社名", FC00080R)
                lRet = .setFieldText("会社郵便番号", "〒" & FC00070R)
                lRet = .setFieldText("会社住所１", FC00090R)
                lRet = .setFieldText("会社住所２", FC00100R)
                lRet = .setFieldText("会社電話番号", "電話" & FC00110R)
                lRet = .setFieldText("銀行名", FC00140R & FC00150R)
                lRet = .setFieldText("口座番号", FC00160R)

                ' The previous balance stays empty for tab 3 with optsudo; every other mode prints
                ' urizZan.
                If pCnt = 1 Then
                    If seiPage.SelectedIndex = 3 And optsudo.Checked Then
                    Else
                        lRet = .setFieldText("前回請求額", FT10ArrayList(i).urizZan)
                    End If
                End If

                If pCnt = 1 Then
                    ' Payment and carried-over balance appear only for tab 1 or for tab 3 with
                    ' opkikan; carried-over is urizZan minus uriNyu.
                    If seiPage.SelectedIndex = 1 Then
                        lRet = .setFieldText("ご入金額", FT10ArrayList(i).uriNyu)
                    ElseIf seiPage.SelectedIndex = 3 And opkikan.Checked Then
                        lRet = .setFieldText("ご入金額", FT10ArrayList(i).uriNyu)
                    End If
                End If

                If pCnt = 1 Then
                    If seiPage.SelectedIndex = 1 Then
                        lRet = .setFieldText("繰越額", FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu)
                    ElseIf seiPage.SelectedIndex = 3 And opkikan.Checked Then
                        lRet = .setFieldText("繰越額", FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu)
                    End If
                End If

                If pCnt = 1 Then
                    lRet = .setFieldText("御買上額", FT10ArrayList(i).uriUri)
                End If
                If pCnt = 1 Then
                    lRet = .setFieldText("消費税額", FT10ArrayList(i).uriZei)
                End If
                If pCnt = 1 Then
                    lRet = .setFieldText("税込合計額", FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei)
                End If
                ' The amount due includes the carried-over balance only in those same two modes.
                ' For example, urizZan 10000, uriNyu 8000, uriUri 5000 and uriZei 500 give 2000 +
                ' 5500 = 7500, while any other mode shows 5500. It is computed on every page but
                ' printed only on page 1.
                If seiPage.SelectedIndex = 1 Then
                    gAmt = FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu + FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei
                ElseIf seiPage.SelectedIndex = 3 And opkikan.Checked Then
                    gAmt = FT10ArrayList(i).urizZan - FT10ArrayList(i).uriNyu + FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei
                Else
                    gAmt = FT10ArrayList(i).uriUri + FT10ArrayList(i).uriZei
                End If
                If pCnt = 1 Then
                    lRet = .setFieldText("今回請求額", gAmt)
                End If
            End With

            Return True

        Catch ex As Exception

            ' Exceptions are rethrown unchanged, so SeikyuReiPrint's caller sees them.
            Throw

        Finally

        End Try

    End Function
#End Region
End Class
