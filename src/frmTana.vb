Option Strict Off
Option Explicit On

Public Class frmTana

    'Fetch用変数
    Dim zaikoArrayList As ArrayList = New ArrayList
    'FZ60
    Dim FZ60ArrayList As ArrayList = New ArrayList

    ''' <summary>
    ''' 棚卸データを作成する
    ''' </summary>
    Private toolStripItemCreate As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' 検索を行う
    ''' </summary>
    Private toolStripItemSearch As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' 実棚数を更新する
    ''' </summary>
    Private toolStripItemUpdate As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' セパレータ
    ''' </summary>
    Private toolStripSep As ToolStripSeparator = New ToolStripSeparator

    ''' <summary>
    ''' 閉じるを行う
    ''' </summary>
    Private toolStripItemEnd As ToolStripButton = New ToolStripButton

    Private Sub frmTana_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' The form is disposed while its close is still in progress. An error here goes to
            ' errProc and does not leave the event.
            Dispose()
        Catch ex As Exception
            Call errProc("frmTana-FormClosing", ex.ToString)
        End Try
    End Sub

    Private Sub frmTana_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '画面のプロパティを設定
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            'ツールストリップの文字設定
            Call toolStripMenuSet(Me.ToolStrip)

            '画面のタイトル
            Me.Text = "棚卸処理"

            '年と月に現在の年と日付を設定
            If setNen(Me.cmbNen, Nothing, False, False) = False Then
                ' Because of the ElseIf, a failed year setup leaves the month combo unfilled, and
                ' only the year error is reported.
                Call errProc("frmTana-Load", "年度の設定に失敗しました。")
            ElseIf setMdate(Me.cmbMonth, Nothing, False) = False Then
                Call errProc("frmTana-Load", "月の設定に失敗しました。")
            End If

            'コード順
            Me.opCode.Checked = True
            ' Setting opCode.Checked in code does not raise Click, so rangeSet is called directly
            ' to fill the range combos for code order. viewInit then builds the columns, and no
            ' rows appear until Create or Search runs.
            Call rangeSet()
            Call viewInit()

        Catch ex As Exception
            Call errProc("frmTana-Load", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    '   機能：　範囲指定のコンボボックスを選択中の順で設定する
    '----------------------------------------------------------------------------------
    Private Function rangeSet() As Boolean
        ' wList receives late-bound rows from the FETCHCLS fetches. With Option Strict Off,
        ' members such as FS40010R are resolved by name at run time.
        Dim wList As New ArrayList
        Dim i As Integer

        Try
            Me.cmbStart.Items.Clear()
            Me.cmbEnd.Items.Clear()

            ' opBun and opTana are tested first, so the Else branch covers code order. rangeSet
            ' returns whatever the chosen fetch returns.
            If opBun.Checked Then
                '分類
                rangeSet = FETCHCLS.fetchFS40("select * from FS40 order by FS40010", wList)
                For i = 0 To wList.Count - 1
                    ' Each item is the code padded to 3 characters plus the first 8 characters of
                    ' the name, and tanaDisp takes the left 3 characters back. For example, code
                    ' "5" and name "ABCDEFGHIJ" give "5  ABCDEFGH", which Left(3) and Trim turn
                    ' back into "5". PadRight does not shorten a code longer than 3.
                    Me.cmbStart.Items.Add(wList(i).FS40010R.PadRight(3) & Strings.Left(wList(i).FS40020R, 8))
                Next
            ElseIf opTana.Checked Then
                '棚番
                rangeSet = FETCHCLS.fetchTana("select * from FS49 order by FS49010", wList)
                For i = 0 To wList.Count - 1
                    ' Shelf items are the bare FS49010R. tanaDisp reads up to 50 characters from
                    ' them, which takes the whole text of any shorter item.
                    Me.cmbStart.Items.Add(wList(i).FS49010R)
                Next
            Else
                '商品
                rangeSet = FETCHCLS.fetchFS30("select * from FS30 where FS30120 = '1' order by FS30010", wList)
                For i = 0 To wList.Count - 1
                    ' The product code is padded to 13 characters and followed by 10 characters of
                    ' the name. tanaDisp's Left(13) recovers the code.
                    Me.cmbStart.Items.Add(wList(i).FS30010R.PadRight(13) & Strings.Left(wList(i).FS30030R, 10))
                Next
            End If

            ' cmbEnd gets the same items in the same order, so index 0 is the first entry in both
            ' combos.
            For i = 0 To Me.cmbStart.Items.Count - 1
                Me.cmbEnd.Items.Add(Me.cmbStart.Items(i))
            Next
            ' Index 0 is selected only when the fetch reported success. On an empty combo, setting
            ' SelectedIndex to 0 raises ArgumentOutOfRangeException.
            If rangeSet Then
                Me.cmbStart.SelectedIndex = 0
                Me.cmbEnd.SelectedIndex = 0
            End If

            '全てをオン
            Me.chkAll.Checked = True
            Me.chkAll.Enabled = rangeSet
            Me.cmbStart.Enabled = False
            Me.cmbEnd.Enabled = False

        Catch ex As Exception
            ' Exceptions go back to the caller. opCode_Click and frmTana_Load catch them and pass
            ' them to errProc.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' One handler serves all three order buttons. Each click refetches the range lists from
    ''' scratch and turns "all" back on.
    ''' </summary>
    Private Sub opCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCode.Click, opBun.Click, opTana.Click
        Try
            Call rangeSet()
        Catch ex As Exception
            Call errProc("frmTana-opCode_Click", ex.ToString)
        End Try
    End Sub

    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' With "all" checked, both combos return to their first entry. tanaDisp reads only the
            ' combo texts, not chkAll.
            If Me.chkAll.Checked Then
                Me.cmbStart.SelectedIndex = 0
                Me.cmbEnd.SelectedIndex = 0
            End If
            ' Unchecking "all" is the only way to enable the range combos.
            Me.cmbStart.Enabled = Not Me.chkAll.Checked
            Me.cmbEnd.Enabled = Not Me.chkAll.Checked
        Catch ex As Exception
            Call errProc("frmTana-chkAll_Click", ex.ToString)
        End Try
    End Sub

    Private Function selDate() As String
        ' The year and month texts are joined with sMark and passed to cnvSeireki. The result is
        ' the FZ60010 key and the month given to cmpZaiko. The combos are read afresh on each
        ' call, so changing them between Search and Update changes which month's rows are written.
        selDate = cnvSeireki(cmbNen.Text & sMark & cmbMonth.Text)
    End Function

    ''' <summary>
    ''' 作成ボタン押下イベントです。(選択月の棚卸データを作成)
    ''' </summary>
    Private Sub toolstripCreate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strErr As String = Nothing
        Try
            ' Any answer other than Yes cancels before FZ60INS runs.
            If MsgBox(cmbNen.Text & "年" & cmbMonth.Text & "月の棚卸データを作成します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "棚卸処理") <> vbYes Then
                Exit Sub
            End If

            ' FZ60INS signals success by returning Nothing, and then the new month is displayed.
            ' Any other return value is shown as the message text.
            strErr = FZ60INS(selDate())
            If strErr = Nothing Then
                Call tanaDisp()
            Else
                MsgBox(strErr, MsgBoxStyle.Exclamation, "棚卸処理")
            End If

        Catch ex As Exception
            Call errProc("frmTana-toolstripCreate_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 検索ボタン押下イベントです。
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Call tanaDisp()
        Catch ex As Exception
            Call errProc("frmTana-toolstripSearch_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 更新ボタン押下イベントです。(選択行の実棚数と単価をFZ60へ書込む)
    ''' </summary>
    Private Sub toolstripUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim strSQL As String = Nothing
        Try
            ' Update works on the first selected row. MultiSelect is off, so there is at most one.
            If tanaView.SelectedItems.Count = 0 Then
                MsgBox("商品を選択してください", MsgBoxStyle.Exclamation, "棚卸処理")
                Exit Sub
            End If
            ' Or evaluates both checks, and either non-numeric box stops the update.
            If Not IsNumeric(txtJitsu.Text) Or Not IsNumeric(txtTanka.Text) Then
                MsgBox("実棚数と単価は数値で入力してください", MsgBoxStyle.Exclamation, "棚卸処理")
                Exit Sub
            End If

            ' The numbers are appended unquoted. For example, "12" and "150.5" give "update FZ60
            ' set FZ60050 = 12,FZ60060 = 150.5".
            strSQL = "update FZ60 set FZ60050 = " & CSng(txtJitsu.Text)
            strSQL = strSQL & ",FZ60060 = " & CSng(txtTanka.Text)
            ' The row is keyed by month (FZ60010) and product code (FZ60020, from the first list
            ' column). Single quotes are doubled so the text cannot close the literal early.
            strSQL = strSQL & " where FZ60010 = '" & Replace(selDate(), "'", "''") & "'"
            strSQL = strSQL & " and FZ60020 = '" & Replace(tanaView.SelectedItems(0).Text, "'", "''") & "'"

            ' A failed update is reported and the list is left as it was.
            If Not FETCHCLS.exeSQL(strSQL, Nothing, Nothing) Then
                Call errProc("frmTana-toolstripUpdate_Click", "棚卸データの更新に失敗しました")
                Exit Sub
            End If

            ' The list is reloaded from FZ60, so it shows the stored values, and the input boxes
            ' are cleared.
            Call tanaDisp()

        Catch ex As Exception
            Call errProc("frmTana-toolstripUpdate_Click", ex.ToString)
        End Try
    End Sub

    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Dispose()
        Catch ex As Exception
            Call errProc("frmTana-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 選択した商品の実棚数と単価を入力欄に表示する
    ''' </summary>
    Private Sub tanaView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tanaView.Click
        Try
            ' The sub-item indexes follow viewInit's column order: 1 is the name, 4 the actual
            ' count and 5 the unit price. The boxes receive the formatted text shown in the list.
            If tanaView.SelectedItems.Count > 0 Then
                With tanaView.SelectedItems(0)
                    lbCode.Text = .Text & " " & .SubItems(1).Text
                    txtJitsu.Text = .SubItems(4).Text
                    txtTanka.Text = .SubItems(5).Text
                End With
                txtJitsu.Focus()
            End If
        Catch ex As Exception
            Call errProc("frmTana-tanaView_Click", ex.ToString)
        End Try
    End Sub

    Private Function viewInit() As Boolean
        Try
            With tanaView
                ' Columns are cleared first, so repeated calls do not stack headers. tanaDisp adds
                ' sub-items in this same six-column order.
                .Columns.Clear()
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .MultiSelect = False
                .FullRowSelect = True
                .GridLines = True
                'ヘッダー設定
                .Columns.Add("コード", 100, HorizontalAlignment.Left)
                .Columns.Add("商品名", 240, HorizontalAlignment.Left)
                .Columns.Add("棚番", 100, HorizontalAlignment.Left)
                .Columns.Add("帳簿在庫", 100, HorizontalAlignment.Right)
                .Columns.Add("実棚数", 100, HorizontalAlignment.Right)
                .Columns.Add("単価", 100, HorizontalAlignment.Right)
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' 選択月の棚卸データと帳簿在庫を表示する
    ''' </summary>
    Private Function tanaDisp() As Boolean
        Dim strStart As String = Nothing
        Dim strEnd As String = Nothing
        Dim intLen As Integer
        Dim selOrder As String = Nothing
        Dim FZ60CodeArray As New ArrayList
        Dim i As Integer
        Dim idx As Integer

        Try
            ' Clearing the view and input boxes first means that an early Return False leaves an
            ' empty screen rather than the previous month's rows.
            tanaView.Items.Clear()
            lbCode.Text = Nothing
            txtJitsu.Text = Nothing
            txtTanka.Text = Nothing
            lbCnt.Text = Nothing

            '選択月の棚卸データ
            If Not FETCHCLS.fetchFZ60("select * from FZ60 where FZ60010 = '" & Replace(selDate(), "'", "''") & "'", FZ60ArrayList) Then
                MsgBox("棚卸データがありません。作成してください", MsgBoxStyle.Information, "棚卸処理")
                Return False
            End If
            ' FZ60CodeArray keeps the codes in the same order as FZ60ArrayList, so an index found
            ' in one addresses the matching row in the other.
            For i = 0 To FZ60ArrayList.Count - 1
                FZ60CodeArray.Add(FZ60ArrayList(i).FZ60020R)
            Next

            '並び順(1:棚番 2:分類 3:コード)と範囲
            If opTana.Checked Then
                selOrder = "1"
                intLen = 50
            ElseIf opBun.Checked Then
                selOrder = "2"
                intLen = 3
            Else
                selOrder = "3"
                intLen = 13
            End If
            ' Taking the left intLen characters and trimming drops the padding and the name. A
            ' product item "A001" + 9 spaces + name yields "A001".
            strStart = Trim(Strings.Left(cmbStart.Text, intLen))
            strEnd = Trim(Strings.Left(cmbEnd.Text, intLen))

            '帳簿在庫の計算
            If Not cmpZaiko(selDate(), strStart, strEnd, selOrder, zaikoArrayList) Then
                MsgBox("商品データがありません", MsgBoxStyle.Information, "棚卸処理")
                Return False
            End If

            For i = 0 To zaikoArrayList.Count - 1
                ' Only products that have an FZ60 row for the month are shown, and IndexOf takes
                ' the first match. The total set after the loop comes from FZ60CNT over the whole
                ' FZ60ArrayList, not only the rows shown.
                idx = FZ60CodeArray.IndexOf(zaikoArrayList(i).zaiCode)
                If idx <> -1 Then
                    Dim lsvi As New ListViewItem(CStr(zaikoArrayList(i).zaiCode))
                    lsvi.SubItems.Add(zaikoArrayList(i).zaiName)
                    lsvi.SubItems.Add(FZ60ArrayList(idx).FZ60040R)
                    ' Book stock is zaiTasu + zaiKuri + zaiNyu - zaiSyu. For example, 10 + 5 + 3 -
                    ' 4 = 14.
                    lsvi.SubItems.Add(Format(zaikoArrayList(i).zaiTasu + zaikoArrayList(i).zaiKuri _
                                             + zaikoArrayList(i).zaiNyu - zaikoArrayList(i).zaiSyu, editSu(0)))
                    lsvi.SubItems.Add(Format(FZ60ArrayList(idx).FZ60050R, editSu(0)))
                    lsvi.SubItems.Add(Format(FZ60ArrayList(idx).FZ60060R, "###0.00"))
                    tanaView.Items.Add(lsvi)
                End If
            Next

            '実棚数合計
            lbCnt.Text = "実棚数合計 " & Format(FZ60CNT(FZ60ArrayList), editSu(0))

            Return True
        Catch ex As Exception
            ' Exceptions go to the click handlers, which report them through errProc.
            Throw
        End Try
    End Function

#Region "toolStrip"
    ''' <summary>
    ''' This adds the buttons and attaches handlers, so it must run once per form. A second call
    ''' would add the buttons again and attach each handler twice.
    ''' </summary>
    Private Sub toolStripMenuSet(ByVal toolStripName As ToolStrip)

        Try
            '作成
            With toolStripItemCreate
                .Text = "作成"
                ' The icons are loaded from the icons folder under FETCHCLS.GetAppPath(). If a
                ' file is missing, the Bitmap constructor throws, and the catch below skips the
                ' remaining buttons.
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_refresh.gif")
            End With
            toolStripName.Items.Add(toolStripItemCreate)

            '検索
            With toolStripItemSearch
                .Text = "検索"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/page_find.gif")
            End With
            toolStripName.Items.Add(toolStripItemSearch)

            '更新
            With toolStripItemUpdate
                .Text = "更新"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_save.gif")
            End With
            toolStripName.Items.Add(toolStripItemUpdate)

            toolStripName.Items.Add(toolStripSep)

            ' 閉じる
            With toolStripItemEnd
                .Text = "閉じる"
                .Image = New System.Drawing.Bitmap(FETCHCLS.GetAppPath() & "/icons/action_stop.gif")
            End With
            toolStripName.Items.Add(toolStripItemEnd)

            ' Handlers are attached only after every button is added. An earlier exception leaves
            ' all the buttons unwired.
            AddHandler toolStripItemCreate.Click, AddressOf Me.toolstripCreate_Click
            AddHandler toolStripItemSearch.Click, AddressOf Me.toolstripSearch_Click
            AddHandler toolStripItemUpdate.Click, AddressOf Me.toolstripUpdate_Click
            AddHandler toolStripItemEnd.Click, AddressOf Me.toolstripEnd_Click

        Catch ex As Exception
            errProc("frmTana-toolStripMenuSet", ex.ToString)
        End Try

    End Sub
#End Region

End Class
