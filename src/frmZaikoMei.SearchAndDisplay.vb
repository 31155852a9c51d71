' Fills the range combo boxes from one of three lookup tables, reloads the stock list and its
' movement detail list, and drives printing, preview and Excel export from the loaded stock data.
' A search or refresh resets both ListViews, then GetDispData builds the product query from the
' range controls, works out the transaction date window and fills the shared zaikoArrayList.
' zaikoDisp then draws that list into zaiView. daiPrint uses the list, the check boxes and the
' range combos to decide which rows to output, matching zaiData(i) to zaiView.Items(i) by index.
' The FC00310Z setting chooses between the printMei and printMei_Ido paths and the two Excel
' paths.
Option Strict Off
Option Explicit On
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reloads the screen each time the all-data check box is clicked, so its new state reaches
    ''' 在庫管理表データEdit through GetDispData.
    ''' </summary>
    Private Sub chkAllData_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkAllData.Click

        Try

            ' viewDisp reports its own failures through errProc and still returns True, so this
            ' message appears only when viewDisp reaches its end without a Return.
            If Not viewDisp() Then
                Call errProc("frmZaikoMei-chkAllData_Click", "リストビュー設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-chkAllData_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Loads the FS40 rows into both range combos as "code padded to 3 + first 8 characters of the
    ''' name", then sets the all-range state by default.
    ''' </summary>
    Private Function bunSet() As Boolean

        Dim strSql As String = Nothing

        Dim wTana As New ArrayList

        Dim wCnt As Integer = 0

        Try

            ' Both combos are cleared first so that switching between the bunSet, codeSet and
            ' tanaSet lists never mixes entries.
            Me.cmbStart.Items.Clear()
            Me.cmbEnd.Items.Clear()

            strSql = "select * from FS40 order by FS40010"

            ' When the fetch fails the combos stay empty, and chkAll is locked on so that no range
            ' has to be read from them.
            If Not FETCHCLS.fetchFS40(strSql, wTana) Then
                Me.cmbStart.Enabled = False
                Me.cmbEnd.Enabled = False

                With Me.chkAll
                    .Checked = True
                    .Enabled = False
                End With

            Else

                For wCnt = 0 To wTana.Count - 1
                    ' Padding the code to a fixed width keeps the name part starting in the same
                    ' column, so a fixed Left count on the combo text gives back the code.
                    Me.cmbStart.Items.Add(wTana(wCnt).FS40010R.PadRight(3) & Strings.Left(wTana(wCnt).FS40020R, 8))
                    Me.cmbEnd.Items.Add(wTana(wCnt).FS40010R.PadRight(3) & Strings.Left(wTana(wCnt).FS40020R, 8))
                Next

                ' SelectedIndex 0 needs at least one item; with an empty fetch result and a True
                ' return this line would throw, and the Catch passes that to the caller.
                With Me.cmbStart
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.cmbEnd
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.chkAll
                    .Checked = True
                    .Enabled = True
                End With

            End If


            Return True

        Catch ex As Exception
            Throw


        End Try

    End Function

    ''' <summary>
    ''' Same pattern as bunSet, but for FS30 rows, with the code padded to 13 and the name cut to 10
    ''' characters.
    ''' </summary>
    Private Function codeSet() As Boolean

        Dim strSql As String = Nothing

        Dim wCode As New ArrayList

        Dim wCnt As Integer = 0

        Try

            Me.cmbStart.Items.Clear()
            Me.cmbEnd.Items.Clear()

            strSql = "select * from FS30 order by FS30010"

            If Not FETCHCLS.fetchFS30(strSql, wCode) Then
                Me.cmbStart.Enabled = False
                Me.cmbEnd.Enabled = False

                With Me.chkAll
                    .Checked = True
                    .Enabled = False
                End With

                codeSet = False

            Else

                For wCnt = 0 To wCode.Count - 1
                    ' The 13-character code width matches daiPrint, which reads Trim(Left(text,
                    ' 13)) back as the code; a code "A1" becomes "A1" plus 11 spaces plus the
                    ' name, and trimming the first 13 characters gives "A1" again.
                    Me.cmbStart.Items.Add(wCode(wCnt).FS30010R.PaDRight(13) & Strings.Left(wCode(wCnt).FS30030R, 10))
                    Me.cmbEnd.Items.Add(wCode(wCnt).FS30010R.PaDRight(13) & Strings.Left(wCode(wCnt).FS30030R, 10))
                Next

                With Me.cmbStart
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.cmbEnd
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.chkAll
                    .Checked = True
                    .Enabled = True
                End With

            End If


            Return True

        Catch ex As Exception
            Throw


        End Try

    End Function


    ''' <summary>
    ''' Same pattern for FS49, but the combos show only the FS49010R value, with no name appended.
    ''' </summary>
    Private Function tanaSet(Optional ByVal blnSw As Boolean = False) As Boolean

        '棚クラス
        Dim wTana As New ArrayList

        Dim strSql As String = Nothing

        Dim lngCnt1 As Long = 0

        Try

            Me.cmbStart.Items.Clear()
            Me.cmbEnd.Items.Clear()

            strSql = "select * from FS49 order by FS49010"

            '棚データ取得
            If Not FETCHCLS.fetchTana(strSql, wTana) Then
                Me.cmbStart.Enabled = False
                Me.cmbEnd.Enabled = False

                With Me.chkAll
                    .Checked = True
                    .Enabled = False
                End With

            Else

                For lngCnt1 = 0 To wTana.Count - 1
                    ' lngCnt1 is a Long used as an ArrayList index, which Option Strict Off allows
                    ' through an implicit conversion.
                    Me.cmbStart.Items.Add(wTana(lngCnt1).FS49010R)
                    Me.cmbEnd.Items.Add(wTana(lngCnt1).FS49010R)
                Next

                With Me.cmbStart
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.cmbEnd
                    .SelectedIndex = 0
                    .Enabled = False
                End With

                With Me.chkAll
                    .Checked = True
                    .Enabled = True
                End With

            End If


            Return True

        Catch ex As Exception
            Throw


        End Try


    End Function

    ''' <summary>
    ''' 検索ボタン押下イベントです。
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strErr As String = Nothing

        Try

            ' Both ListViews are rebuilt (columns cleared and added again) before the data load,
            ' so the layout is always reset on search.
            If Not zaiviewInit() Then
                Call errProc("frmZaikoMei-toolstripSearch_Click", "リストビュー設定に失敗しました")
                Exit Sub
            End If


            If Not meiviewInit() Then
                Call errProc("frmZaikoMei-toolstripSearch_Click", "リストビュー設定に失敗しました")
                Exit Sub
            End If

            ' Focus moves to the stock list before the data load so the user can work in it
            ' straight after.
            zaiView.Focus()

            'テーブルからデータを取得してリストビューに設定する
            strErr = GetDispData()

            ' GetDispData returns Nothing on success and a message text otherwise, so Nothing
            ' means "draw the list".
            If strErr = Nothing Then

                If Not zaikoDisp() Then
                    Call errProc("frmZaikoMei-toolstripSearch_Click", "在庫データ表示に失敗しました")
                    Exit Sub
                End If

            Else
                ' After a range or empty-data message, print and Excel stay disabled until a later
                ' load enables them again.
                MsgBox(strErr, MsgBoxStyle.Exclamation, "入出庫台帳")
                '印刷系メニューを使えなくする
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-toolstripSearch_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation, then prints; False is passed here and True in the preview handler, so
    ''' that flag selects preview.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strYN As String = Nothing

        Try

            ' MsgBox's result is stored in a String under Option Strict Off and compared with
            ' vbYes; any answer other than Yes leaves the handler.
            strYN = MsgBox("入出庫台帳印刷を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "入出庫台帳")

            If strYN <> vbYes Then
                Exit Sub
            End If

            ' FC00310Z = "1" selects printMei, and any other value selects printMei_Ido; the same
            ' switch appears in the preview and Excel handlers.
            If FC00310Z = "1" Then
                If Not printMei(False) Then
                    Call errProc("frmZaikoMei-toolstripPrintPut_Click", "データ印刷に失敗しました")
                    Exit Sub
                End If
            Else
                If Not printMei_Ido(False) Then
                    Call errProc("frmZaikoMei-toolstripPrintPut_Click", "データ印刷に失敗しました")
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            Call errProc("frmZaikoMei-toolstripPrintPut_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Same flow as toolstripPrintPut_Click, but it passes True to the print routines.
    ''' </summary>
    Private Sub toolstripPrintPreView_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strYN As String = Nothing

        Try

            strYN = MsgBox("入出庫台帳プレビューを開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "入出庫台帳")

            If strYN <> vbYes Then
                Exit Sub
            End If

            ' Preview follows the same FC00310Z switch as the print handler, so both outputs
            ' always come from the same routine family.
            If FC00310Z = "1" Then
                If Not printMei(True) Then
                    Call errProc("frmZaikoMei-toolstripPrintPreView_Click", "印刷プレビューに失敗しました")
                    Exit Sub
                End If
            Else
                If Not printMei_Ido(True) Then
                    Call errProc("frmZaikoMei-toolstripPrintPreView_Click", "印刷プレビューに失敗しました")
                    Exit Sub
                End If
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-toolstripPrintPreView_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' エクセル出力メニュー押下イベントです。
    ''' </summary>
    Private Sub toolstripExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim strYN As String = Nothing

        Dim strErr As String = Nothing

        Try

            '作業続行の問い合わせ
            strYN = MsgBox("入出庫台帳エクセル出力を開始します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "入出庫台帳")

            If strYN <> vbYes Then
                Exit Sub
            End If


            ' Reads the data again with the current settings and redraws the screen list, so the
            ' file and the rows on screen both follow those settings; ticked rows stay ticked.
            Dim chkCodes As New ArrayList
            For Each lvItem As ListViewItem In zaiView.CheckedItems
                chkCodes.Add(lvItem.Text)
            Next
            strErr = GetDispData()


            If strErr = Nothing Then

                If Not zaikoDisp() Then
                    Call errProc("frmZaikoMei-toolstripExcel_Click", "在庫データ表示に失敗しました")
                    Exit Sub
                End If
                ' Checks are restored by matching the code column text, so rows whose codes are no
                ' longer in the reloaded list just lose their check.
                For Each lvItem As ListViewItem In zaiView.Items
                    If chkCodes.Contains(lvItem.Text) Then lvItem.Checked = True
                Next

                ' The export gets selDate() and the reloaded zaikoArrayList, so it matches the
                ' rows just drawn.
                If FC00310Z = "1" Then
                    If Not zaikoMeiExcel(selDate(), zaikoArrayList) Then
                        Call errProc("frmZaikoMei-toolstripExcel_Click", "入出庫台帳Excel出力に失敗しました")
                        Exit Sub
                    End If
                Else
                    If Not zaikoMeiExcel_Ido(selDate(), zaikoArrayList) Then
                        Call errProc("frmZaikoMei-toolstripExcel_Click", "入出庫台帳Excel出力に失敗しました")
                        Exit Sub
                    End If

                End If
            Else
                MsgBox(strErr, MsgBoxStyle.Information, "入出庫台帳")
                toolStripDropDownPrint.Enabled = False
                toolStripItemExcel.Enabled = False
            End If


        Catch ex As Exception
            Call errProc("frmZaikoMei-toolstripExcel_Click", ex.ToString)
        End Try

    End Sub


    ''' <summary>
    ''' Disposing the form closes it and frees its controls; nothing after this should touch the
    ''' form.
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        Try

            Me.Dispose()

        Catch ex As Exception
            Call errProc("frmZaikoMei-toolstripEnd_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' リストビューのアイテムをクリック時にアイテムの詳細情報を表示する
    ''' </summary>
    Private Sub zaiView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles zaiView.Click

        Dim lstItem As New ListViewItem '対象リストビューアイテムコレクション

        Try

            ' Clicks that leave nothing selected are ignored, and only the first selected row is
            ' used even with multiple selection.
            If zaiView.SelectedItems.Count > 0 Then

                lstItem = zaiView.SelectedItems(0)
                ' The row's Text is the first column, the code, and GetDispMei uses it to fill the
                ' detail list.
                If Not GetDispMei(lstItem.Text) Then
                    Call errProc("frmZaikoMei-zaiView_Click", "入出庫データ取得に失敗しました")
                    Exit Sub
                End If
            End If


        Catch ex As Exception
            Call errProc("frmZaikoMei-zaiView_Click", ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' 表示されているデータをクリアし新しく表示する
    ''' </summary>
    Private Function viewDisp() As Boolean

        ' Reinitialises both lists, reloads the data and redraws the stock list, in the same order
        ' as the search handler.
        Dim strErr As String = Nothing

        Try

            ' The ElseIf chain stops at the first failed init, so no data is loaded into a list
            ' whose columns were not set up.
            If Not zaiviewInit() Then
                Call errProc("frmZaikoMei-viewDisp", "リストビュー設定に失敗しました")
            ElseIf Not meiviewInit() Then
                Call errProc("frmZaikoMei-viewDisp", "リストビュー設定に失敗しました")
            Else

                'テーブルからデータを取得してリストビューに設定する
                strErr = GetDispData()

                If strErr = Nothing Then

                    If Not zaikoDisp() Then
                        Call errProc("frmZaikoMei-viewDisp", "在庫データ表示に失敗しました")
                    End If

                Else

                    MsgBox(strErr, MsgBoxStyle.Information, "入出庫台帳")
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False

                End If

            End If


            ' Problems in the steps above go to errProc or a message box and still end here with
            ' True.
            Return True

        Catch ex As Exception
            Call errProc("frmZaikoMei-viewDisp", ex.ToString)
        End Try

    End Function
    ''' <summary>
    ''' リストビューのデータを印刷する処理(True:印刷対象データである)
    ''' </summary>
    Private Function daiPrint(ByRef zaiData As ArrayList, ByVal i As Integer) As Boolean

        ' Decides whether data row i goes to output; the index must refer to the same row in
        ' zaiData and in zaiView.Items, so both must come from the same load.
        Try

            ' With no rows checked, the range or all setting decides; once any row is checked,
            ' only checked rows count.
            If zaiView.CheckedItems.Count = 0 Then
                If chkAll.Checked Then
                    ' Under the all setting, a row is output only when its in or out quantity is
                    ' non-zero.
                    If zaiData(i).zaiNyu <> 0 Or zaiData(i).zaiSyu <> 0 Then
                        Return True
                    End If
                Else
                    ' Range test on the code part of each combo text (the first 13 characters,
                    ' trimmed), compared as strings, plus the same non-zero movement test.
                    If zaiData(i).zaiCode >= Trim(Strings.Left(cmbStart.Text, 13)) And _
                       zaiData(i).zaiCode <= Trim(Strings.Left(cmbEnd.Text, 13)) And _
                       (zaiData(i).zaiNyu <> 0 Or zaiData(i).zaiSyu <> 0) Then
                        Return True
                    End If
                End If
            Else
                ' A checked row is output when its zaiDataCnt is not zero, whatever the range
                ' combos show.
                If zaiView.Items(i).Checked And zaiData(i).zaiDataCnt <> 0 Then
                    Return True
                End If
            End If


        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets up the stock list with check boxes and nine columns; column 0 holds the code, which the
    ''' Excel handler and zaiView_Click read through Item.Text.
    ''' </summary>
    Private Function zaiviewInit() As Boolean

        'リストビュー設定
        Try

            With zaiView
                .CheckBoxes = True
                ' Clearing the columns first lets this run on every search without adding headers
                ' again.
                .Columns.Clear()
                .Width = 765
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                'ヘッダー設定
                .Columns.Add("コード", 80, HorizontalAlignment.Right)
                .Columns.Add("商品名", 200, HorizontalAlignment.Left)
                .Columns.Add("繰越数", 60, HorizontalAlignment.Right)
                .Columns.Add("繰越金額", 80, HorizontalAlignment.Right)
                .Columns.Add("入庫数", 60, HorizontalAlignment.Right)
                .Columns.Add("出庫数", 60, HorizontalAlignment.Right)
                .Columns.Add("在庫数", 60, HorizontalAlignment.Right)
                .Columns.Add("評価単価", 80, HorizontalAlignment.Right)
                .Columns.Add("在庫金額", 80, HorizontalAlignment.Right)

            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same setup for the detail list, with eight columns and no check boxes.
    ''' </summary>
    Private Function meiviewInit() As Boolean

        'リストビュー設定
        Try

            With meiView

                .Columns.Clear()
                .Width = 765
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                'ヘッダー設定
                .Columns.Add("伝票日付", 80, HorizontalAlignment.Right)
                .Columns.Add("伝票No", 60, HorizontalAlignment.Right)
                .Columns.Add("区分", 40, HorizontalAlignment.Left)
                .Columns.Add("取引先", 200, HorizontalAlignment.Left)
                .Columns.Add("入庫", 60, HorizontalAlignment.Right)
                .Columns.Add("出庫", 60, HorizontalAlignment.Right)
                .Columns.Add("差引数", 60, HorizontalAlignment.Right)
                .Columns.Add("備考;在庫金額", 200, HorizontalAlignment.Left)

            End With

            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Builds the product and transaction queries, fills zaikoArrayList through the load steps, and
    ''' returns Nothing on success or a message text for the caller to show.
    ''' </summary>
    Private Function GetDispData(Optional ByVal prtFlag As Boolean = False) As String

        Dim intErr As Boolean = Nothing

        Dim strFrom As String = Nothing
        Dim strTo As String = Nothing
        Dim strErr As String = Nothing
        Dim strwhere As String = Nothing
        Dim strTranFrom As String = Nothing
        Dim strTranTo As String = Nothing

        Dim strSplit() As String = {}
        Dim strDaysIn() As String = {}

        Dim strSQL As String = Nothing
        Dim strSelDate2 As String = Nothing
        Dim lngItem As Integer = Nothing

        Try

            ' Passing True leaves the screen lists as they are while zaikoArrayList is
            ' rebuilt.
            If Not prtFlag Then
                Call Me.zaiView.Items.Clear()
                Call Me.meiView.Items.Clear()
            End If

            ' limitSet must succeed and supply strFrom, strTo and the column name in strwhere
            ' before any query is built; otherwise the range error text is returned.
            If limitSet(strFrom, strTo, strwhere) Then

                Cursor.Current = Cursors.WaitCursor
                ' Days per month indexed by month minus 1, with February given as 29; a month part
                ' of "02" picks index 1, which gives "29".
                strDaysIn = "31.29.31.30.31.30.31.31.30.31.30.31".Split(".")

                strSQL = "select * from FS30"

                '商品テーブル条件
                If Not chkAll.Checked Then
                    ' Single quotes in the range values are doubled so they stay inside the SQL
                    ' string literals.
                    strSQL = strSQL & " where " & strwhere & " between '" & Replace(strFrom, "'", "''") & "'"
                    strSQL = strSQL & " and '" & Replace(strTo, "'", "''") & "'"
                End If

                '廃番データをのぞく
                If Not chkAll.Checked Then
                    ' The FS30120 = '1' filter is added with "and" after a range clause or with
                    ' "where" under the all setting, so the statement is valid either way.
                    strSQL = strSQL & " and FS30120 = '1'"
                Else
                    strSQL = strSQL & " where FS30120 = '1'"
                End If

                ' Rows are sorted by the range column, and also by FS30010 unless opCode is
                ' checked.
                strSQL = strSQL & " order by " & strwhere

                If Not opCode.Checked Then
                    strSQL = strSQL & ",FS30010"
                End If

                ' zaikoSet fills zaikoArrayList from the product query; a False result gives the
                ' no-product-data message.
                If FETCHCLS.zaikoSet(strSQL, zaikoArrayList) Then

                    ' strSplit(1) is the month part of selDate() split on sMark, and it indexes
                    ' strDaysIn below.
                    strSplit = Split(selDate(), sMark)

                    ' When FZ60Set succeeds it returns strSelDate2, and the transaction window
                    ' starts after that date; otherwise the window has no lower bound.
                    If FETCHCLS.FZ60Set(selDate(), zaikoArrayList, strSelDate2) Then

                        If FETCHCLS.zaikoSyu(selDate(), strSelDate2) Then
                            ' With FC00280Z "31" the window runs from one month after the
                            ' converted strSelDate2 to the table's last day of the selected month;
                            ' otherwise it runs from the day after strSelDate2 plus FC00280Z to
                            ' selDate() plus FC00280Z.
                            If FC00280Z = "31" Then
                                strTranFrom = DateAdd("m", 1, cnvSeireki(CStr(strSelDate2)))
                                strTranTo = selDate() & sMark & strDaysIn(CInt(strSplit(1)) - 1)
                            Else
                                strTranFrom = strSelDate2 & sMark & FC00280Z
                                strTranFrom = DateAdd("d", 1, strTranFrom)
                                strTranTo = selDate() & sMark & FC00280Z
                            End If
                        Else
                            ' This branch builds the same window as the one above, so the outcome
                            ' of zaikoSyu does not change the dates.
                            If FC00280Z = "31" Then
                                strTranFrom = DateAdd("m", 1, cnvSeireki(CStr(strSelDate2)))
                                strTranTo = selDate() & sMark & strDaysIn(CInt(strSplit(1)) - 1)
                            Else
                                strTranFrom = strSelDate2 & sMark & FC00280Z
                                strTranFrom = DateAdd("d", 1, strTranFrom)
                                strTranTo = selDate() & sMark & FC00280Z
                            End If
                        End If

                        'トラン検索条件
                        strSQL = Nothing
                        strSQL = "select * from FS50"
                        strSQL = strSQL & " where FS50040 between '"
                        strSQL = strSQL & strTranFrom & "'"
                        strSQL = strSQL & " and '" & strTranTo & "'"
                        ' Rows with FS50060 = 99 are left out, and the sort order gives the
                        ' sequence in which zaikoDataSyu receives the transactions.
                        strSQL = strSQL & " and FS50060 <> " & CStr(99)
                        strSQL = strSQL & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"

                    Else
                        '選択月末から検索するため"m","d"設定なし
                        If FC00280Z = "31" Then
                            ' Here only an upper bound is set, so every transaction up to the end
                            ' of the selected period is read.
                            strTranTo = selDate() & sMark & strDaysIn(CInt(strSplit(1)) - 1)
                        Else
                            strTranTo = selDate() & sMark & FC00280Z
                        End If

                        'トラン検索条件
                        strSQL = "select * from FS50"
                        strSQL = strSQL & " where FS50060 <> " & CStr(99)
                        strSQL = strSQL & " and FS50040 <= '"
                        strSQL = strSQL & strTranTo & "'"
                        strSQL = strSQL & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"

                    End If

                    'FS60(在庫テーブル)準備

                    If zaikoDataSyu(selDate(), strSQL, zaikoArrayList, intErr) Then

                        '在庫データ設定
                        If 在庫管理表データEdit(zaikoArrayList, chkAllData.Checked) Then

                            If tankaSet(zaikoArrayList, intErr) Then
                                toolStripDropDownPrint.Enabled = True
                                toolStripItemExcel.Enabled = True
                            End If

                        Else
                            ' 在庫管理表データEdit returning False is reported as "no output data" through
                            ' the return value.
                            strErr = "出力データがありません"
                        End If

                    Else
                        ' A failed aggregation is reported here rather than returned, so strErr
                        ' stays Nothing on this path.
                        Call errProc("frmZaikoMei-GetDispData", "在庫データ集計に失敗しました")
                    End If

                Else
                    strErr = "商品データがありません"
                End If

            Else
                strErr = "範囲指定に誤りがあります"

            End If

            ' The cursor is reset only on a normal exit; the Catch rethrows without restoring it.
            Cursor.Current = Cursors.Default

            Return strErr

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Sets each entry's zaiTanka from zaikoTanka, which gets the index and the whole list.
    ''' </summary>
    Private Function tankaSet(ByRef zaikoArrayList As ArrayList, ByVal blntana As Boolean) As Boolean


        Dim lngcnt As Long = 0

        Try

            For lngcnt = 0 To zaikoArrayList.Count - 1

                ' The Long counter is converted to Integer for zaikoTanka, and the result is
                ' written back into the entry at that same index.
                zaikoArrayList(lngcnt).zaiTanka = zaikoTanka(CInt(lngcnt), zaikoArrayList)

            Next


            Return True

        Catch ex As Exception
            Throw
        End Try

    End Function


End Class
