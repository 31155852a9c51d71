' Prints address labels on an A4 sheet of 12 tack labels, in two columns and six rows, for the
' rows of 取引先Array whose printFlag is "*". The load handler fills the count boxes and the
' start-slot list, and the Print menu item asks for confirmation, builds a PrintDocument in
' intPrint and calls Print. Each PrintPage event points prtObj at the page's Graphics and calls
' printMei or printMei差出人, which draw up to 12 labels through prtProc and prtLine. The index-pair
' fields and first-page flags carry the position from one page to the next, so the print functions
' must only be driven by consecutive PrintPage events of one job.
Imports System.Drawing.Printing

Public Class frmLabelPrint
    Dim prtDoc As PrintDocument     'PrintDocumentオブジェクト
    Dim prtFont As Font             '印刷フォント
    Dim prtView As PrintPreviewDialog   '印刷プレビューウィンドウ
    Dim toolStripItemPrint As New ToolStripMenuItem    '印刷メニューのアイコン
    Dim toolStripSep As New ToolStripSeparator         '区切り線
    Dim toolStripItemEnd As New ToolStripButton        '終了ボタンのアイコン
    Dim prtObj As Graphics
    ''' <summary>
    ''' Slot i (1 to 12) uses index i-1 in intTopLoc and intSideLoc: the row is counted in font line
    ''' heights and the column is an x position, so odd slots fall in the left column (100) and even
    ''' slots in the right column (440), with label rows 10 lines apart.
    ''' </summary>
    Dim intTopLoc() As Integer = {6, 6, 16, 16, 26, 26, 36, 36, 46, 46, 56, 56}
    Dim intSideLoc() As Integer = {100, 440, 100, 440, 100, 440, 100, 440, 100, 440, 100, 440}
    ''' <summary>
    ''' Index 0 serves the left column and index 1 the right; the honorific x in intKeiLoc is always
    ''' 10 units past the matching name x.
    ''' </summary>
    Dim intNameLoc() As Integer = {330, 670}
    Dim intKeiLoc() As Integer = {340, 680}
    ''' <summary>
    ''' lastPintNo is the loop variable over 取引先Array; lastPintNo2 holds the index where the next
    ''' page resumes, and the 差出人 pair does the same for the sender-label layout.
    ''' </summary>
    Dim lastPintNo As Integer
    Dim lastPintNo差出人 As Integer
    ''' <summary>
    ''' False means the next page is the first of a job and starts at the slot chosen in cmbStart;
    ''' once set to True, later pages start at slot 1.
    ''' </summary>
    Dim fstSkipPrintFlg As Boolean
    Dim fstLabelPrintFlg As Boolean
    Dim lastPintNo2 As Integer
    Dim lastPintNo差出人2 As Integer

    ''' <summary>
    '''帳票作成ファンクション
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmLabelPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim I As Integer = 0
        Dim FC00 As FETCHCLS.FC00TYPE = New FETCHCLS.FC00TYPE

        Try
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            'データ総件数、印刷対象データをセット
            If frmLabel.tkTab.SelectedIndex = 0 Then
                Me.txtデータ総件数.Text = frmLabel.tkView.Items.Count
            Else
                Me.txtデータ総件数.Text = frmLabel.shiView.Items.Count
            End If

            ' When nothing is checked the whole list counts as the print target, otherwise only
            ' the checked items.
            If frmLabel.tkTab.SelectedIndex = 0 Then
                If frmLabel.tkView.CheckedItems.Count = 0 Then
                    Me.txt印刷対象.Text = frmLabel.tkView.Items.Count
                Else
                    Me.txt印刷対象.Text = frmLabel.tkView.CheckedItems.Count
                End If
            Else
                If frmLabel.shiView.CheckedItems.Count = 0 Then
                    Me.txt印刷対象.Text = frmLabel.shiView.Items.Count
                Else
                    Me.txt印刷対象.Text = frmLabel.shiView.CheckedItems.Count
                End If
            End If


            With cmbPaperName
                .Items.Clear()
                .Items.Add("GB861-A4タックシール 12面")
                .SelectedIndex = 0
            End With

            ' The start slot lets a partly used sheet be reused: choosing 5 leaves slots 1 to 4
            ' blank on the first page only.
            With cmbStart
                .Items.Clear()
                For I = 1 To 12
                    .Items.Add(I)
                Next
                .SelectedIndex = 0
            End With

            '差出人情報が設定されていない場合
            FETCHCLS.fetchFC00(FC00)
            ' The sender checkbox stays enabled only when none of the four FC00 fields is a single
            ' space.
            If FC00.FC00070R = " " Or _
               FC00.FC00080R = " " Or _
               FC00.FC00090R = " " Or _
               FC00.FC00100R = " " Then
                '差出人印刷の無効化
                chk差出人.Enabled = False
            End If
            ' The menu items and their click handlers are attached here, so printing and closing
            ' are unavailable until load has run.
            toolStripMenuSet(ToolStrip)

        Catch ex As Exception
            errProc("frmLabelPrint_Load", ex.ToString)
        End Try
    End Sub


    ''' <summary>
    '''印刷イベント呼び出し関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolstripItemPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim firstMessage As String = Nothing
        Dim val As String = Nothing

        Try
            If chk差出人.Checked Then
                firstMessage = "宛名ラベル印刷（差出人付）を開始します"
            Else
                firstMessage = "宛名ラベル印刷を開始します"
            End If
            Me.ToolStripStatusLabelInfo.Text = "プリンタの用紙【" & _
                                                    Me.cmbPaperName.Text & "】セットを確認して下さい"
            ' Nothing is printed unless the user answers Yes.
            val = MsgBox(firstMessage & vbCrLf & "用紙セットを確認して下さい。", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "宛名ラベル印刷")
            If val = vbYes Then
                ' intPrint builds a new PrintDocument for each job; Print then raises PrintPage
                ' repeatedly until a handler sets HasMorePages to False.
                If intPrint() Then
                    Me.prtDoc.DocumentName = "宛名ラベル"
                    Me.prtDoc.Print()
                Else
                    errProc("frmLabelPrint-toolstripItemPrintyubin_Click,", "印刷初期設定に失敗しました")
                End If
            End If

        Catch ex As Exception
            errProc("frmLabelPrint-toolstripItemPrintyubin_Click", ex.ToString)
        End Try


    End Sub


    ''' <summary>
    '''終了イベント呼び出し関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub toolstripEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            'ShowDialogを終了してから破棄する(破棄だけでは呼び出し元が無効のまま残る)
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            errProc("frmLabelPrint-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 宛先リスト印刷ファンクション（差出人なし）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function printMei() As Boolean
        Dim chkFalg As Boolean
        Dim i As Integer = 1
        Dim ipd As PrintDocument
        ipd = New PrintDocument
        Dim pName As String = ipd.PrinterSettings.PrinterName
        Dim strPrnNm As String = Nothing
        Dim strYubin As String = Nothing
        Dim secondRow As Single

        Try
            Me.ToolStripStatusLabelInfo.Text = "プリンタ(" & pName & ")にデータを送信中です"
            Application.DoEvents()

            Cursor.Current = Cursors.WaitCursor

            ' Example: with cmbStart at 11 on the first page, slots 11 and 12 are filled, i
            ' reaches 13, and the next page resumes at slot 1 from the saved index.
            If fstSkipPrintFlg = False Then
                i = CInt(Me.cmbStart.Text)
                fstSkipPrintFlg = True
            Else
                i = 1
            End If
            ' The loop resumes at lastPintNo2, skipping rows already printed on earlier pages;
            ' rows whose printFlag is not "*" use no slot.
            For Me.lastPintNo = lastPintNo2 To 取引先Array.Count - 1
                If 取引先Array.Item(Me.lastPintNo).printFlag = "*" Then
                    ' The current row has not been printed yet, so its index is saved as the
                    ' resume point and the result of the last nextDataCheck tells PrintPage
                    ' whether another page is needed.
                    If i > 12 Then
                        lastPintNo2 = Me.lastPintNo
                        If chkFalg = False Then
                            lastPintNo2 = 0
                            fstSkipPrintFlg = False
                            toolBarClr()
                        End If
                        Return chkFalg
                    End If
                    strYubin = 取引先Array.Item(Me.lastPintNo).郵便番号
                    ' A blank postal code is printed as "〒 " with nothing after it.
                    If strYubin <> Nothing And _
                        strYubin <> " " Then
                        ' A code without a hyphen is split after three characters, e.g. "1234567"
                        ' becomes "123-4567"; a code already holding a hyphen is left unchanged.
                        If strYubin.IndexOf("-") < 0 Then
                            strYubin = Strings.Left(strYubin, 3) & "-" & Mid(strYubin, 4, 4)
                        End If
                    End If
                    '郵便番号
                    prtProc(Me.intTopLoc(i - 1), Me.intSideLoc(i - 1), "〒 " & strYubin)
                    '住所１
                    prtProc(Me.intTopLoc(i - 1) + 2, Me.intSideLoc(i - 1) + 20, 取引先Array.Item(Me.lastPintNo).住所１)
                    '住所２
                    prtProc(Me.intTopLoc(i - 1) + 3, Me.intSideLoc(i - 1) + 20, 取引先Array.Item(Me.lastPintNo).住所２)
                    '宛名
                    strPrnNm = Strings.Left(取引先Array.Item(Me.lastPintNo).取引先名, 15)
                    ' Odd slots give j = 0 and even slots j = 1, choosing the name and honorific
                    ' positions of the left or right column; for slot 4, 4 Mod 2 = 0, so j = 1 and
                    ' the name goes at 670.
                    secondRow = i Mod 2
                    Dim j As Integer = 0
                    If secondRow = 0 Then
                        j = 1
                    Else
                        j = 0
                    End If

                    ' Within a label the postal line is at row offset 0, the two address lines at
                    ' 2 and 3, and the name line at 5; the name is cut to 15 characters and drawn
                    ' with the right-to-left flag at intNameLoc(j).
                    prtProc(Me.intTopLoc(i - 1) + 5, Me.intNameLoc(j), strPrnNm, True)
                    prtProc(Me.intTopLoc(i - 1) + 5, Me.intKeiLoc(j), 敬称Set("様"), False)
                    ' A False result from nextDataCheck ends the job: the resume index and
                    ' first-page flag are reset so the next print starts over from the first row
                    ' and the chosen slot.
                    chkFalg = nextDataCheck(Me.lastPintNo, 取引先Array)

                    If chkFalg = False Then
                        Me.lastPintNo2 = 0
                        Me.fstSkipPrintFlg = False
                        toolBarClr()
                        '印刷対象が残り１つの場合
                        Return chkFalg
                    End If
                    i += 1
                End If
            Next

            Cursor.Current = Cursors.Default

            ' Reaching the end of the array also ends the job, returning False so no further page
            ' is requested.
            Me.lastPintNo2 = 0

            toolBarClr()
            Cursor.Current = Cursors.Default
            Return False
        Catch

            Throw

        End Try
    End Function

    ''' <summary>
    ''' 宛先リスト印刷ファンクション（差出人付き）
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function printMei差出人() As Boolean
        Dim FC00TYPE As FETCHCLS.FC00TYPE = New FETCHCLS.FC00TYPE
        Dim chkFalg As Boolean
        Dim i As Integer = 1
        Dim ipd As PrintDocument
        ipd = New PrintDocument
        Dim pName As String = ipd.PrinterSettings.PrinterName
        Dim strPrnNm As String = Nothing
        Dim secondRow As Single
        Dim j As Integer
        Dim str郵便番号Rec As String
        Dim str郵便番号取先 As String

        Try
            ' The sender text comes from the FC00 record fetched here for each page; if the fetch
            ' fails, the error is reported and the function ends with the default False, stopping
            ' the job.
            If FETCHCLS.fetchFC00(FC00TYPE) Then
                Me.ToolStripStatusLabelInfo.Text = "プリンタ(" & pName & ")にデータを送信中です"
                Application.DoEvents()

                Cursor.Current = Cursors.WaitCursor

                ' Uses its own first-page flag and resume index, so this layout keeps its paging
                ' state apart from printMei.
                If fstLabelPrintFlg = False Then
                    i = CInt(Me.cmbStart.Text)
                    fstLabelPrintFlg = True
                Else
                    i = 1
                End If
                ' Paging works as in printMei; the layout is shifted up one line so the sender
                ' block fits below the addressee inside the same label.
                For Me.lastPintNo差出人 = lastPintNo差出人2 To 取引先Array.Count - 1
                    If 取引先Array.Item(Me.lastPintNo差出人).printFlag = "*" Then
                        If i > 12 Then
                            lastPintNo差出人2 = Me.lastPintNo差出人
                            If chkFalg = False Then
                                lastPintNo差出人2 = 0
                                fstLabelPrintFlg = False
                                toolBarClr()
                            End If
                            Return chkFalg
                        End If
                        '取引先郵便番号のセット 
                        str郵便番号取先 = 取引先Array.Item(Me.lastPintNo差出人).郵便番号
                        If str郵便番号取先 <> Nothing And _
                            str郵便番号取先 <> " " Then
                            If str郵便番号取先.IndexOf("-") < 0 Then
                                str郵便番号取先 = Strings.Left(str郵便番号取先, 3) & "-" & Mid(str郵便番号取先, 4, 4)
                            End If
                        End If
                        '郵便番号
                        prtProc(Me.intTopLoc(i - 1) - 1, Me.intSideLoc(i - 1), "〒 " & str郵便番号取先)
                        '住所１
                        prtProc(Me.intTopLoc(i - 1) - 1 + 2, Me.intSideLoc(i - 1) + 20, 取引先Array.Item(Me.lastPintNo差出人).住所１)
                        '住所２
                        prtProc(Me.intTopLoc(i - 1) - 1 + 3, Me.intSideLoc(i - 1) + 20, 取引先Array.Item(Me.lastPintNo差出人).住所２)
                        '宛名
                        strPrnNm = Strings.Left(取引先Array.Item(Me.lastPintNo差出人).取引先名, 15)
                        ' j picks the left or right name and honorific positions in the same way
                        ' as printMei, from the parity of the slot.
                        secondRow = i Mod 2
                        j = 0
                        If secondRow = 0 Then
                            j = 1
                        Else
                            j = 0
                        End If

                        ' The addressee name and honorific sit at row offset +3 from the slot top,
                        ' two lines above the ruled line.
                        prtProc(Me.intTopLoc(i - 1) - 1 + 4, Me.intNameLoc(j), strPrnNm, True)
                        prtProc(Me.intTopLoc(i - 1) - 1 + 4, Me.intKeiLoc(j), 敬称Set("様"), False)
                        '２行目 
                        '郵便番号の成形
                        str郵便番号Rec = FC00TYPE.FC00070R
                        ' FC00070R gets the same hyphen formatting as the addressee postal code
                        ' before it is printed.
                        If Not str郵便番号Rec = Nothing And _
                            Not str郵便番号Rec = " " Then
                            If str郵便番号Rec.IndexOf("-") < 0 Then
                                str郵便番号Rec = Strings.Left(str郵便番号Rec, 3) & "-" & Mid(str郵便番号Rec, 4, 4)
                            End If
                        End If
                        ' A gray rule is drawn from the label's left edge to 20 units past the
                        ' honorific, separating the addressee from the sender lines that follow.
                        prtLine(Me.intTopLoc(i - 1) - 1 + 5, Me.intSideLoc(i - 1), Me.intKeiLoc(j) + 20)
                        Dim str差出人 As String = "〒 " & str郵便番号Rec & FC00TYPE.FC00090R
                        prtProc(Me.intTopLoc(i - 1) - 1 + 5, Me.intSideLoc(i - 1), str差出人)
                        prtProc(Me.intTopLoc(i - 1) - 1 + 6, Me.intSideLoc(i - 1) + 91, FC00TYPE.FC00100R)
                        prtProc(Me.intTopLoc(i - 1) - 1 + 7, Me.intNameLoc(j), FC00TYPE.FC00080R, True)
                        ' The resume and reset logic below mirrors printMei but acts on the 差出人
                        ' fields.
                        chkFalg = nextDataCheck(Me.lastPintNo差出人, 取引先Array)

                        If chkFalg = False Then
                            Me.lastPintNo差出人2 = 0
                            Me.fstLabelPrintFlg = False
                            toolBarClr()
                            '印刷対象が残り１つの場合
                            Return chkFalg
                        End If
                        i += 1
                    End If
                Next

                Cursor.Current = Cursors.Default

                Me.lastPintNo差出人2 = 0

                toolBarClr()
                Cursor.Current = Cursors.Default
                Return False
            Else
                ' Execution falls through to the end of the function, so the return value is
                ' False.
                errProc("基本設定データ獲得に失敗しました", "frmLabelPrint-printMei差出人")
            End If
        Catch
        Throw

        End Try
    End Function

    ''' <summary>
    ''' 印刷初期設定
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function intPrint() As Boolean
        Dim pSize As PaperSize
        Try
            ' A new document and a new PrintPage handler are created on each call, so state from
            ' an earlier job's document is not reused.
            prtDoc = New Printing.PrintDocument()

            pSize = Nothing

            ' The first printer paper size whose name contains "A4" is used. If none matches, the
            ' printer's default paper size is kept.
            For Each tes In prtDoc.PrinterSettings.PaperSizes
                If tes.PaperName Like "*A4*" Then
                    pSize = tes
                    Exit For
                End If
            Next
            If pSize IsNot Nothing Then prtDoc.DefaultPageSettings.PaperSize = pSize

            ' prtProc and prtLine use this font's line height as the unit for row positions, so
            ' changing the size moves every label line.
            prtFont = New Font("ＭＳ Ｐゴシック", 12)   '印刷フォントオブジェクト作成
            prtDoc.DefaultPageSettings.Landscape = False     '縦方向に設定する
            ' StandardPrintController sends pages without the default printing status dialog.
            prtDoc.PrintController = New StandardPrintController()

            '印刷ドキュメントの印刷イベントにイベントハンドラprtDoc_PrintPage()を追加する
            AddHandler prtDoc.PrintPage, AddressOf prtDoc_PrintPage

            '印刷プレビューダイアログのインスタンスを生成する
            prtView = New PrintPreviewDialog()
            'コントロールエディタで表示している場合、デフォルトの表示領域小さいので
            'オプションとプロパティで大きさを調整しておく
            prtView.Document = prtDoc
            ' The preview dialog is sized, centered and zoomed to half scale for display.
            prtView.StartPosition = FormStartPosition.CenterScreen
            prtView.Width = 800
            prtView.Height = 600

            'プレビュー縮小表示
            prtView.PrintPreviewControl.Zoom = 0.5

            Return True
        Catch
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 印刷処理
    ''' </summary>
    ''' <param name="Row"></param>
    ''' <param name="Col"></param>
    ''' <param name="printStr"></param>
    ''' <param name="printFalg"></param>
    ''' <remarks></remarks>
    Private Sub prtProc(ByVal Row As Integer, _
    ByVal Col As Integer, _
    ByVal printStr As String, _
    Optional ByVal printFalg As Boolean = False)
        Dim shiftRow As Integer = 0
        Dim sf As New System.Drawing.StringFormat
        Try
            ' The row index times the font's line height on the current page Graphics gives the y
            ' position; the result is truncated to an Integer.
            shiftRow = CSng(Row * prtFont.GetHeight(prtObj))
            ' With printFalg set, the string is laid out right to left from the given x, which is
            ' how names are drawn in both layouts.
            If printFalg Then
                sf.FormatFlags = StringFormatFlags.DirectionRightToLeft
                prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, shiftRow, sf)
            Else
                prtObj.DrawString(printStr, prtFont, Brushes.Black, Col, shiftRow)
            End If
        Catch ex As Exception

            Throw
        End Try
    End Sub

    Private Sub prtLine(ByVal Row As Integer, ByVal startCol As Integer, ByVal endCol As Integer)
        Dim shiftRow As Integer = 0

        ' Rows are converted to y positions exactly as in prtProc, so a line drawn at row r lines
        ' up with text drawn at row r.
        shiftRow = CSng(Row * prtFont.GetHeight(prtObj))
        prtLineDraw(prtObj, System.Drawing.Pens.Gray, startCol, shiftRow, endCol, shiftRow)

    End Sub

    ''' <summary>
    ''' 印刷イベント設定関数
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub prtDoc_PrintPage(ByVal sender As System.Object, _
                                 ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' prtObj is assigned on every page because the Graphics object belongs to the current page
        ' only; prtProc and prtLine draw through it.
        prtScaleSet(sender, e.Graphics)
        Try
            ' HasMorePages takes the print function's result, so True makes the framework raise
            ' PrintPage again for the next sheet.
            prtObj = e.Graphics

            If chk差出人.Checked = False Then
                '差出人なしの場合（差出人印刷されたレコードが取得できない場合含め）    
                e.HasMorePages = printMei()
            Else
                '差出人ありの場合
                e.HasMorePages = printMei差出人()
            End If

        Catch
            Throw

        End Try


    End Sub

    ''' <summary>
    ''' ツールストリップメニューアイテムセット
    ''' </summary>
    ''' <param name="toolStripName"></param>
    ''' <remarks></remarks>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)
        Dim ex As Exception
        Try
            '印刷クリックとアイコンのセット
            With toolStripItemPrint
                .Text = "印刷(&P)"
                ' Icons are loaded from the icons folder under the application path; a missing
                ' file raises an exception that is reported through errProc.
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_print.gif")
            End With
            toolStripName.Items.Add(toolStripItemPrint)

            '区切り線の追加
            toolStripName.Items.Add(toolStripSep)

            '終了クリックとアイコンのセット
            With toolStripItemEnd
                .Text = "閉じる(&E)"
                .Image = New Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' Handlers are attached after the items are added, and this runs once from the load
            ' handler.
            AddHandler toolStripItemPrint.Click, AddressOf toolstripItemPrint_Click
            AddHandler toolStripItemEnd.Click, AddressOf toolstripEnd_Click
        Catch ex
            errProc("frmLabelPrint-toolStripMenuSet", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 敬称設定関数
    ''' </summary>
    ''' <param name="str敬称"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function 敬称Set(ByVal str敬称 As String) As String
        Dim i As Integer = Nothing
        敬称Set = Nothing
        Dim arr敬称() As String = New String() {"様", "御中", "先生", "殿"}
        i = 0
        Try
            ' The given title is returned only if it is one of the four listed; any other value,
            ' e.g. "様方", falls back to "様".
            For i = LBound(arr敬称) To UBound(arr敬称)
                If str敬称 = arr敬称(i) Then
                    敬称Set = arr敬称(i)
                    Exit For
                End If
            Next
            If 敬称Set = Nothing Then
                敬称Set = "様"
            End If
            Return 敬称Set
        Catch
            Throw
        End Try
    End Function
    ''' <summary>
    ''' ステータスバー初期化関数
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub toolBarClr()
        Try
            Me.ToolStripStatusLabelInfo.Text = Nothing
            ' DoEvents lets the cleared status label repaint while printing is still going on.
            Application.DoEvents()
        Catch
            Throw
        End Try
    End Sub

End Class
