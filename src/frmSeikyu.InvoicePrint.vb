' Produces the billing form's printed output in two ways. The first is a page-by-page billing list
' drawn through a PrintPage handler. The second is per-customer billing statements filled into a
' report layout file and then printed or previewed. The PrintPage handler picks the list by the
' selected tab and relies on seiMeiPrint keeping its position in Static variables between calls,
' so each call draws one page and reports whether another follows. seiMeiPrint calls seiheadPrint
' at the top of each page, while SeikyuPrint walks the customer list and the detail rows in
' FS50ArrayList, breaking pages every 20 lines.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

#Region "メンバー変数の宣言"
    'フレックススキャン用配列

    ''印刷オブジェクト

#End Region
#Region "フォーム固有コントロール処理を呼び出す"

    ''' <summary>
    ''' Called once per page, and the value left in e.HasMorePages decides whether it is called
    ''' again. Only tab indexes 0 and 2 draw anything; for 1 and 3 HasMorePages keeps its default of
    ''' False, which ends the job.
    ''' </summary>
    Private Sub prtDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        prtScaleSet(sender, e.Graphics)
        Dim sts As Boolean

        ''表示データ取得チェック
        sts = GetDispData()

        Try
            ' Stores this page's Graphics in prtObj before the page routines run, since they take
            ' no Graphics argument of their own.
            prtObj = e.Graphics

            If seiPage.SelectedIndex = 0 Then
                e.HasMorePages = seiMeiPrint()
            ElseIf seiPage.SelectedIndex = 1 Then
            ElseIf seiPage.SelectedIndex = 2 Then
                e.HasMorePages = nyuMeiPrint()
            ElseIf seiPage.SelectedIndex = 3 Then
            End If

        Catch ex As Exception
            Throw '呼び出し元にエラーを通知する。
        End Try
    End Sub
    ''' <summary>
    ''' Draws one page of the billing list and returns True while records remain. The Static start
    ''' index and page number survive between PrintPage calls, so the next call resumes at the first
    ''' record that did not fit.
    ''' </summary>
    Private Function seiMeiPrint() As Boolean
        Static intPageNo As Integer = 0
        Static intStartNo As Integer
        Static intRecNo As Integer

        ' Row cursor for prtProc; 4 means the page has not started yet, and after the header it
        ' moves to 5, the first detail row.
        Dim lngTabXB As Long = 4
        Dim sKak As Integer

        Dim lngKaisei As Long

        sKak = 54
        lngKaisei = 0

        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' Each record takes two rows, so rows 5, 7, ..., 53 hold 25 records, and the 26th
            ' would land on 55, which exceeds sKak (54). With 60 records the pages hold records
            ' 0-24, 25-49 and 50-59.
            For intRecNo = intStartNo To FT10ArrayList.Count - 1
                '初期表示
                If lngTabXB = 4 Then '見出し表示
                    intPageNo = intPageNo + 1
                    seiheadPrint(intPageNo)
                    lngTabXB = 5
                End If

                '締印刷
                If lngTabXB > sKak Then
                    ' Remembers the record that did not fit so the next call begins its page with
                    ' it; returning True becomes HasMorePages.
                    intStartNo = intRecNo
                    Return True
                End If

                prtProc(lngTabXB, 20, FT10ArrayList(intRecNo).uriCode)

                '名称
                prtProc(lngTabXB, 160, cvCharByte(FT10ArrayList(intRecNo).uriName, 1, 20))
                ' Amounts are right-aligned in 11 characters with thousands separators, and a zero
                ' amount prints as "0" because of the final 0 placeholder.
                prtProc(lngTabXB, 380, String.Format("{0,11:###,###,##0}", FT10ArrayList(intRecNo).urizZan))
                prtProc(lngTabXB, 510, String.Format("{0,11:###,###,##0}", FT10ArrayList(intRecNo).uriNyu))
                prtProc(lngTabXB, 620, String.Format("{0,11:###,###,##0}", FT10ArrayList(intRecNo).urizZan - FT10ArrayList(intRecNo).uriNyu))
                prtProc(lngTabXB, 750, String.Format("{0,11:###,###,##0}", FT10ArrayList(intRecNo).uriUri))
                prtProc(lngTabXB, 870, String.Format("{0,11:###,###,##0}", FT10ArrayList(intRecNo).uriZei))
                ' Current billing is the previous billing minus receipts plus sales and tax, e.g.
                ' 100,000 - 80,000 + 50,000 + 5,000 = 75,000.
                lngKaisei = FT10ArrayList(intRecNo).urizZan - FT10ArrayList(intRecNo).uriNyu + FT10ArrayList(intRecNo).uriUri + FT10ArrayList(intRecNo).uriZei
                prtProc(lngTabXB, 980, String.Format("{0,11:###,###,##0}", lngKaisei))
                '約定
                prtProc(lngTabXB, 1100, cvCharByte(FT10ArrayList(intRecNo).uriYaku, 1, 10))

                '税通知区分
                prtProc(lngTabXB, 1230, zeiName(FT10ArrayList(intRecNo).urizeiKub, False))

                lngTabXB = lngTabXB + 2

            Next
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Reached only after the last record is drawn, and clearing the Static state here lets
            ' a later print job start again from record 0 and page 1.
            intStartNo = 0
            intPageNo = 0
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            Return False

        Catch ex As Exception
            Throw '呼び出し元にエラーを通知する。
        End Try
    End Function
    ''' <summary>
    ''' Draws the title block on rows 2-3, the column captions on row 4 and a rule on row 5, using
    ''' the same x positions as the detail columns.
    ''' </summary>
    Private Sub seiheadPrint(ByVal intPageNo As Integer)
        '明細ヘッド表示
        Try
            ' Builds the closing-date caption from the three combo box texts as they stand.
            prtProc(2, 20, cmbNen.Text + "年" + cmbMonth.Text + "月" + cmbDay.Text + "日締")
            prtProc(2, 310, "≪　請求一覧表　≫")
            ' The page number is padded to two characters, so page 3 prints as "Page.  3".
            prtProc(2, 1190, "Page. " + String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Date.Today & "作成")

            prtProc(4, 20, "ｺｰﾄﾞ")
            prtProc(4, 160, "得意先名")
            prtProc(4, 410, "前回請求")
            prtProc(4, 550, "入金額")
            prtProc(4, 650, "差引金額")
            prtProc(4, 790, "売上額")
            prtProc(4, 910, "消費税")
            prtProc(4, 1010, "今回請求")
            prtProc(4, 1100, "約定")
            prtProc(4, 1230, "税通知")

            prtLine(5, 20, 1290)
        Catch ex As Exception
            Throw '呼び出し元にエラーを通知する。
        End Try
    End Sub

#End Region
#Region "入出金明細表を印刷する"

    ''' <summary>
    ''' Fills the report layout with one statement per customer, returning False as soon as any
    ''' report call gives a nonzero status and True once every copy pass is printed or previewed.
    ''' The ByRef parameter shadows any class-level FT10ArrayList inside this method.
    ''' </summary>
    Private Function SeikyuPrint(ByRef FT10ArrayList As System.Collections.ArrayList, Optional ByVal blnPreview As Boolean = False) As Boolean
        Dim fdate As New fromToDate
        Dim seiCnt As Integer, lineCnt As Integer, RecCnt As Long
        Dim rowCnt As Integer
        Dim CopyCnt As Integer
        Dim seiPrt As Integer
        Dim FBSts As Integer
        Dim intPageNo As Integer
        Dim sts As Boolean
        Dim suryou As Single = 0
        Dim simeTotal As Long = 0
        Dim simeTankaTotal As Long = 0
        Dim kingaku As Long = 0
        Dim edtSu As String
        Dim CopyEnd As Integer

        CopyEnd = 0
        ' When the copy checkbox is ticked, a second pass uses the SEIMEI_HIKAE layout instead of
        ' SEIMEI, so each statement is produced once per layout.
        If chkCopy.Checked = True Then CopyEnd = 1

        Try
            For CopyCnt = 0 To CopyEnd
                frmSeikyuPrint.Text = "請求明細書"

                With frmSeikyuPrint.請求AxFBRX.FbReports()

                    'オープンチェック
                    If CopyCnt = 0 Then
                        .FileName = FETCHCLS.GetAppPath() & "\FBD\" & "SEIMEI.fbd"
                    Else
                        .FileName = FETCHCLS.GetAppPath() & "\FBD\" & "SEIMEI_HIKAE.fbd"
                    End If
                    .Title = "請求明細書プリンタ出力"
                    .PaperName = "A4"
                    ' With Option Strict Off the integer status converts to Boolean, so any
                    ' nonzero status counts as failure and ends the whole run.
                    FBSts = .BeginDoc
                    If FBSts Then
                        Return False
                    End If
                    'データの設定
                    For seiCnt = 0 To FT10ArrayList.Count - 1
                        ' Customers with no code, or for which seiPrint returns False, get no page
                        ' but still advance the progress display below.
                        If FT10ArrayList(seiCnt).uriCode <> Nothing AndAlso seiPrint(FT10ArrayList, seiCnt, False) = True Then
                            FBSts = .NewPage
                            If FBSts Then
                                Return False
                            End If
                            ' Page numbering restarts at 1 for each customer's statement.
                            intPageNo = 1
                            'ヘッダーのセット
                            sts = SeikyuHeader(FT10ArrayList, seiCnt, intPageNo)
                            If sts = False Then
                                Return False
                            End If
                            'uriMei照会！
                            sts = uriMeiSet(True, seiCnt)
                            ' If uriMeiSet returns False, no detail rows are read and the page is
                            ' drawn with only its header.
                            If sts = True Then
                                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                                lineCnt = 0

                                For RecCnt = 0 To FS50ArrayList.Count - 1
                                    'データが存在 print行  20/ページ
                                    If isZei(FS50ArrayList(RecCnt).FS50120R) = False Then
                                        ' Twenty lines fit on a page. Before the 21st, the current
                                        ' page is drawn and a new one is opened with the next page
                                        ' number and its header. For 45 printable rows the
                                        ' statement uses pages 1 to 3 with 20, 20 and 5 lines.
                                        If lineCnt > 19 Then
                                            FBSts = .DrawForm
                                            If FBSts Then
                                                Return False
                                            End If
                                            FBSts = .NewPage
                                            If FBSts Then
                                                Return False
                                            End If
                                            intPageNo = intPageNo + 1
                                            lineCnt = 0
                                            'ヘッダーのセット
                                            sts = SeikyuHeader(FT10ArrayList, seiCnt, intPageNo)
                                            If sts = False Then
                                                Return False
                                            End If
                                        End If

                                        lineCnt = lineCnt + 1
                                        FBSts = .setFieldText("伝票日付" & lineCnt, FS50ArrayList(RecCnt).FS50030R)
                                        FBSts = .setFieldText("伝票No" & lineCnt, FS50ArrayList(RecCnt).FS50050R)
                                        ' Type "1" records with FS50040R set print a full goods
                                        ' line, with quantity and amount multiplied by the factor
                                        ' cmpMark returns for the record's two type fields.
                                        If FS50ArrayList(RecCnt).FS50010R = "1" Then
                                            If FS50ArrayList(RecCnt).FS50040R <> Nothing Then
                                                FBSts = .setFieldText("取引区分" & lineCnt, kName(FS50ArrayList(CType(RecCnt, Integer)).FS50010R, FS50ArrayList(CType(RecCnt, Integer)).FS50020R))
                                                FBSts = .setFieldText("商品名" & lineCnt, cvCharByte(FS50ArrayList(RecCnt).FS50140R, 1, 46))
                                                FBSts = .setFieldText("規格" & lineCnt, cvCharByte(FS50ArrayList(RecCnt).FS50150R, 1, 20))
                                                suryou = FS50ArrayList(CType(RecCnt, Integer)).FS50180R * cmpMark(FS50ArrayList(CType(RecCnt, Integer)).FS50010R, FS50ArrayList(CType(RecCnt, Integer)).FS50020R)
                                                FBSts = .setFieldText("数量" & lineCnt, Format(suryou, editSu(7)))
                                                FBSts = .setFieldText("単位" & lineCnt, cvCharByte(FS50ArrayList(RecCnt).FS50160R, 1, 6))
                                                FBSts = .setFieldText("単価" & lineCnt, FS50ArrayList(RecCnt).FS50190R)
                                                simeTankaTotal = FS50ArrayList(CType(RecCnt, Integer)).FS50200R * cmpMark(FS50ArrayList(CType(RecCnt, Integer)).FS50010R, FS50ArrayList(CType(RecCnt, Integer)).FS50020R)
                                                FBSts = .setFieldText("金額" & lineCnt, simeTankaTotal)
                                            ElseIf (FS50ArrayList(RecCnt).FS50200R <> 0) Then
                                                FBSts = .setFieldText("商品名" & lineCnt, cvCharByte(FS50ArrayList(RecCnt).FS50120R & FS50ArrayList(RecCnt).FS50140R, 1, 40))
                                                simeTankaTotal = FS50ArrayList(CType(RecCnt, Integer)).FS50200R * cmpMark(FS50ArrayList(CType(RecCnt, Integer)).FS50010R, FS50ArrayList(CType(RecCnt, Integer)).FS50020R)
                                                FBSts = .setFieldText("金額" & lineCnt, simeTankaTotal)
                                            End If
                                        Else
                                            ' Other record types print the hName text, the
                                            ' FS50230R text and FS50200R without the cmpMark
                                            ' factor.
                                            FBSts = .setFieldText("取引区分" & lineCnt, hName(FS50ArrayList(RecCnt).FS50020R))
                                            FBSts = .setFieldText("商品名" & lineCnt, cvCharByte(FS50ArrayList(RecCnt).FS50230R, 1, 40))
                                            FBSts = .setFieldText("金額" & lineCnt, FS50ArrayList(RecCnt).FS50200R)
                                        End If
                                    End If
                                Next
                            End If
                            ' Each customer's last page is drawn here, even when uriMeiSet
                            ' returned False.
                            FBSts = .DrawForm
                            If FBSts Then
                                Return False
                            End If
                        End If

                        barDisp("請求書", seiCnt, FT10ArrayList.Count, Nothing)
                    Next

                    '印刷処理を実行する
                    FBSts = .EndDoc
                    If FBSts Then
                        Return False
                    End If
                    barDisp(Nothing, 0, 0, "請求書")
                    ' Preview shows the report and then hosts frmSeikyuPrint inside MellaVex.
                    ' TopLevel must be False first, because WinForms refuses to add a top-level
                    ' form to another control's Controls collection.
                    If blnPreview Then
                        .Preview()
                        With frmSeikyuPrint
                            .TopLevel = False
                            .Location = New System.Drawing.Point(30, 30)
                            MellaVex.Controls.Add(frmSeikyuPrint)
                            .Show()
                            .BringToFront()
                        End With
                    Else
                        ' Otherwise the output goes straight to the printer, once per copy pass.
                        .Print()
                    End If

                End With

            Next
            Return True

        Catch ex As Exception
            Throw '呼び出し元にエラーを通知する。
        End Try
    End Function

#End Region

End Class
