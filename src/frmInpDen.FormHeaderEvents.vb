' Event handlers for the slip entry form's header area. Load calls intSet to wire shared TextBox
' handlers and, when the form is not opened from the search form, fill the year, month and day
' combos, show the slip number and clear saved data. Year, month, day and customer-code changes on
' tab 0 or tab 2 rerun totalCmp with denDate. The customer code box, double-click and F1/Down
' lookups read tkDataExist at intExistIndex, which Load resets to 0. Helper subforms are hosted as
' child controls, and closing asks for confirmation while a slip is half entered.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Runtime.InteropServices
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic
Imports Scripting
Imports AxFBRLib

Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    '==============================================================
    '
    '伝票入力フォーム
    '
    '==============================================================

    '伝票入力フォームアクティベート
    Private Sub frmInpDen_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        ' Runs on every activation, so the data-existence arrays later read through
        ' tkDataExist(intExistIndex) by the customer lookup handlers are checked again each time
        ' the form regains focus.
        Try

            If FETCHCLS.伝票入力データExist(tkDataExist, syDataExist, bkDataExist) = False Then

                '商品・得意先・銀行・期初マスタデータが0のばあい

            End If

        Catch ex As Exception
            ' Handlers report exceptions through errProc and do not rethrow them, so one failing
            ' event does not close the form.
            errProc("frmInpDen_Activate", ex.ToString)
        End Try


    End Sub

    ''' <summary>
    ''' A right-click on the form's own surface opens the calculator; clicks on child controls do
    ''' not raise this form-level event.
    ''' </summary>
    Private Sub frmInpDen_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        Try

            If e.Button = Windows.Forms.MouseButtons.Right Then

                With frmCalc

                    ' A form must stop being top-level before it can be added to another control's
                    ' Controls collection, or WinForms throws an ArgumentException.
                    .TopLevel = False

                    ' frmCalc centres itself as a dialog elsewhere; here it stays where it is put.
                    .StartPosition = FormStartPosition.Manual
                    ' The point is relative to this form's client area, because frmCalc is hosted
                    ' as a child control.
                    .Location = New System.Drawing.Point(250, 150)

                    ' After it is added, frmCalc moves with this form and is clipped to its
                    ' bounds.
                    Me.Controls.Add(frmCalc)

                    .Show()
                    ' Raises the calculator above the tab pages that were added to the form
                    ' earlier.
                    .BringToFront()

                End With

            End If

        Catch ex As Exception
            errProc("frmInpDen_MouseClick", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Asks for confirmation only when meiAllCheck and TranExist both return False; in every other
    ''' case the search form and this form are disposed without a prompt.
    ''' </summary>
    Private Sub frmInpDen_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim strAns As String = Nothing

        Try

            If meiAllCheck() = False Then

                If TranExist() = False Then

                    ' MsgBox returns a MsgBoxResult; storing it in a String and comparing it with
                    ' vbYes works through the implicit conversions allowed by Option Strict Off.
                    strAns = MsgBox("入力途中の伝票があります、このまま終了して宜しいですか", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ARTeMiS")

                    If strAns = vbYes Then

                        検索フォームDispose()

                        Me.Dispose()

                    Else

                        ' Cancelling keeps the form open with everything already entered left in
                        ' place.
                        e.Cancel = True

                    End If

                Else

                    'データが全部空ならそのまま戻る

                    検索フォームDispose()

                    Me.Dispose()

                End If

            Else

                検索フォームDispose()

                Me.Dispose()

            End If
        Catch ex As Exception
            errProc("frmInpDen_FormClosing", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' The initialisation order matters. blnSearchFlag is read here before intSet resets it to
    ''' False, and intColor and intExistIndex are set only after intSet returns True.
    ''' </summary>
    Private Sub frmInpDen_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try

            With Me

                ' A fixed single border stops the user from resizing the form's layout.
                .FormBorderStyle = FormBorderStyle.FixedSingle
                'ツールストリップボタンセット

                toolStripMenuSet(Me.ToolStrip)

                ' When the form is opened through the search form, the caption and the two
                ' tax-rate boxes are left as they are.
                If blnSearchFlag = False Then
                    .Text = "【売上伝票】"
                    .txt売上税率.Text = Nothing
                    .txt仕入税率.Text = Nothing

                End If

                ' Double buffering with AllPaintingInWmPaint draws the many tab-page controls
                ' off-screen, which cuts down flicker when the form repaints.
                .DoubleBuffered = True
                .SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
                .SetStyle(System.Windows.Forms.ControlStyles.AllPaintingInWmPaint, True)

            End With

            ' intSet rethrows its exceptions, so they reach the catch below rather than this If.
            If intSet() = True Then

                intColor()
                ' Resets the index that the customer lookup handlers use to read tkDataExist.
                intExistIndex = 0

            Else
                errProc("frmInpDen_Load", "初期設定に失敗しました。")
            End If

        Catch ex As Exception
            errProc("frmInpDen_Load", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' In February this path runs totalCmp twice, once inside cmbMonth_SelectedIndexChanged and
    ''' once below.
    ''' </summary>
    Public Sub cmbNen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbNen.SelectedIndexChanged

        Try

            '2月は閏年で日数が変わるので日リストを再作成
            If cmbMonth.Text = "02" Then
                cmbMonth_SelectedIndexChanged(sender, e)
            End If

            '期間内かをチェック
            If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then

                ' On success the whole customer code is selected and focused, so typing replaces
                ' it.
                If totalCmp(DenTab.SelectedIndex, denDate) Then

                    With Me.txtTrCode

                        .SelectionStart = 0
                        .SelectionLength = Len(Me.txtTrCode.Text)

                        .Focus()

                    End With

                Else

                    errProc("frmInpDen-cmbNen.SelectedIndexChanged", "合計再計算に失敗しました")
                End If

            End If

        Catch ex As Exception
            errProc("frmInpDen-cmbNen.SelectedIndexChanged", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the day list to fit the month, then selects today's day number. cmbDay's handler is
    ''' detached during the rebuild, so the repeated SelectedIndex changes made by daySet do not
    ''' each rerun totalCmp and move focus.
    ''' </summary>
    Public Sub cmbMonth_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged

        Dim k As String() = {}
        Dim i As Integer = 0

        Try

            '期間内かをチェック
            If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then

                If totalCmp(DenTab.SelectedIndex, denDate) Then

                    With Me.txtTrCode

                        .SelectionStart = 0
                        .SelectionLength = Len(Me.txtTrCode.Text)

                        .Focus()

                    End With

                Else

                    errProc("frmInpDen-cmbMonth.SelectedIndexChanged", "合計再計算に失敗しました")

                End If

            End If

            ' The item texts are two-digit strings, and daySet matches today's day field against
            ' them by text.
            k = {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", "31"}

            '一度クリアしてから
            cmbDay.Items.Clear()

            'イベントロック
            RemoveHandler cmbDay.SelectedIndexChanged, AddressOf cmbDay_SelectedIndexChanged

            '選択した月の日数をセット
            If cmbMonth.Text = "01" Or cmbMonth.Text = "03" Or cmbMonth.Text = "05" Or cmbMonth.Text = "07" Or cmbMonth.Text = "08" Or cmbMonth.Text = "10" Or cmbMonth.Text = "12" Then

                ' A 31-day month adds all entries, "01" to "31".
                For i = 0 To UBound(k)

                    cmbDay.Items.Add(k(i))

                Next

            ElseIf cmbMonth.Text = "02" Then

                ' leapyear returns the number of days in February for the year text. A result of
                ' 29 adds indices 0 to 28, giving "01" to "29"; any other result stops at "28".
                If leapyear(cmbNen.Text) = 29 Then

                    For i = 0 To 28

                        cmbDay.Items.Add(k(i))

                    Next


                Else

                    For i = 0 To 27

                        cmbDay.Items.Add(k(i))

                    Next


                End If

            Else

                ' The remaining months (April, June, September and November) add indices 0 to 29,
                ' giving "01" to "30".
                For i = 0 To 29

                    cmbDay.Items.Add(k(i))

                Next


            End If

            ' daySet picks today's day number whatever year and month are selected. If today is
            ' the 31st and the month is "04", there is no match, and the loop leaves the last
            ' item, "30", selected.
            If daySet() = False Then

                errProc("frmInpDen-cmbMonth_SelectedIndexChanged", "日付位置セットに失敗しました")
            End If

            '日付変更イベントアドレスセット(アンロック)
            AddHandler cmbDay.SelectedIndexChanged, AddressOf cmbDay_SelectedIndexChanged

        Catch ex As Exception
            errProc("frmInpDen-cmbMonth_SelectedIndexChanged", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the year and month handlers, this one focuses the customer code box even when
    ''' totalCmp fails.
    ''' </summary>
    Private Sub cmbDay_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDay.SelectedIndexChanged

        Try

            '期間内かをチェック
            If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then

                If totalCmp(DenTab.SelectedIndex, denDate) = False Then
                    '失敗のエラーメッセージはtotalCmpでするのでここでは警告表示のみ
                    errProc("frmInpDen-cmbDay.SelectedIndexChanged", "合計再計算に失敗しました")

                End If

            End If

            With Me.txtTrCode

                .SelectionStart = 0
                .SelectionLength = Len(Me.txtTrCode.Text)

                .Focus()

            End With

        Catch ex As Exception
            errProc("frmInpDen-cmbDay_SelectedIndexChanged", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Walks through cmbDay by setting SelectedIndex until the item text equals today's day field.
    ''' It returns True whether or not a match is found, and False only when an exception occurs.
    ''' </summary>
    Private Function daySet() As Boolean

        Dim i As Integer = 0, k As String() = Nothing

        Try

            daySet = True

            ' Date.Today is turned into a string implicitly and split on sMark. k(2) must be the
            ' day part in the same two-digit form as the list items.
            k = Split(Date.Today, sMark)

            '日付を本日の日付に
            For i = 0 To Me.cmbDay.Items.Count - 1

                ' Setting SelectedIndex raises cmbDay's SelectedIndexChanged event, which is why
                ' the month handler detaches cmbDay_SelectedIndexChanged before calling this
                ' function.
                Me.cmbDay.SelectedIndex = i

                If Me.cmbDay.Text = k(2) Then

                    Exit Function

                End If

            Next

        Catch ex As Exception
            daySet = False
        End Try

    End Function

    ''' <summary>
    ''' Wires shared handlers and, when the form is opened directly, fills the date combos in a
    ''' fixed chain. Each step runs only if the one before succeeded.
    ''' </summary>
    Private Function intSet() As Boolean

        Dim tb As TabPage

        Dim s As Object

        Try

            ' Giving a TextBox an empty ContextMenuStrip replaces the standard edit menu, so
            ' right-clicking these boxes shows no menu.
            txtTrCode.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtDenNo.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtTrName.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtTrShime.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtTrYaku.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtTrZei.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip
            txtTrAdr.ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip

            ' Only TextBoxes placed directly on a tab page are wired; boxes nested inside other
            ' containers on the page are skipped.
            For Each tb In DenTab.TabPages
                For Each s In tb.Controls
                    If TypeOf s Is TextBox Then
                        AddHandler DirectCast(s, System.Windows.Forms.TextBox).DoubleClick, AddressOf TextBox_DoubleClick

                        AddHandler DirectCast(s, System.Windows.Forms.TextBox).KeyDown, AddressOf TextBox_KeyDown
                        AddHandler DirectCast(s, System.Windows.Forms.TextBox).GotFocus, AddressOf TextBox_GotFocus
                        AddHandler DirectCast(s, System.Windows.Forms.TextBox).PreviewKeyDown, AddressOf TextBox_PreviewKeyDown
                        AddHandler DirectCast(s, System.Windows.Forms.TextBox).MouseDown, AddressOf TextBox_MouseDown
                        DirectCast(s, System.Windows.Forms.TextBox).ContextMenuStrip = New System.Windows.Forms.ContextMenuStrip

                    End If
                Next
            Next

            ' The chain order is required: the year combo is filled before the month, and the
            ' month before the day, and the slip number and saved-data reset come last.
            If blnSearchFlag = False Then
                '初期設定
                chkJyuryo.Enabled = False
                chkPreview.Enabled = False

                txtTrCode.Select()

                opUri.Checked = True

                If setNen(Me.cmbNen, Nothing, False, False) = True Then

                    If setMdate(Me.cmbMonth, Nothing, False) = True Then

                        If setDay(Me.cmbDay, Nothing) = True Then

                            If denNoDisp() Then

                                If clrSaveData() = False Then

                                    errProc("frmInpDen-intSet", "メモリ表示に失敗しました。")
                                End If

                            Else

                                errProc("frmInpDen-intSet", "伝票No表示に失敗しました。")

                            End If

                        Else

                            errProc("frmInpDen-intSet", "伝票日付設定に失敗しました。")

                        End If

                    Else

                        errProc("frmInpDen-intSet", "伝票日付設定に失敗しました。")

                    End If

                Else

                    errProc("frmInpDen-intSet", "伝票日付設定に失敗しました。")

                End If

            Else
                '検索フォーム経由

                blnSearchFlag = False

            End If

            ' A failure inside the chain is reported by errProc and does not change this True
            ' result; only an exception, rethrown below, leaves without it.
            intSet = True

        Catch ex As Exception
            Throw
        End Try


    End Function

    ''' <summary>
    ''' Shared by all three option buttons. Focus goes to the customer code box when it is empty, or
    ''' otherwise to the product code of the first row after the last filled row. For example, if
    ''' row 3 is the last filled row, focus goes to "uriSyCode4".
    ''' </summary>
    Private Sub opUri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opUri.Click, opNebiki.Click, opHen.Click

        Try

            If txtTrCode.Text = Nothing Then

                With Me.txtTrCode

                    .SelectionStart = 0
                    .SelectionLength = Len(Me.txtTrCode.Text)
                    .Focus()

                End With

            Else

                ' Tab 0 holds the uriPage rows and tab 2 the shiPage rows; on any other tab the
                ' focus does not move.
                If DenTab.SelectedIndex = 0 Then

                    Me.uriPage.Controls("uriSyCode" & CStr(getLastInpGyoNo() + 1)).Focus()

                ElseIf DenTab.SelectedIndex = 2 Then

                    Me.shiPage.Controls("shiSyCode" & CStr(getLastInpGyoNo() + 1)).Focus()


                End If

            End If

        Catch ex As Exception
            errProc("frmInpDen-opUri_Click", ex.ToString)
        End Try

    End Sub

    Private Sub txtTrCode_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTrCode.GotFocus

        Try

            ToolStripStatusLabelInfo.Text = "ダブルクリック又は「F1」「↓」キーで取引先検索フォームを表示します"

            ' Entering the header resets any row highlighting left over from the detail lines.
            gyoColorDefult()

        Catch ex As Exception
            errProc("frmInpDen-txtTrCode_GotFocus", ex.ToString)
        End Try

    End Sub

    Private Sub txtTrCode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTrCode.DoubleClick

        Try

            ' tkDataExist is indexed with intExistIndex, which Load sets to 0.
            If tkDataExist(intExistIndex) Then

                担当者データIndex作成()

                ' frmTkSelect is hosted as a child control in the same way as the calculator;
                ' Owner lets it refer back to this form.
                With frmTkSelect

                    .Owner = Me

                    .TopLevel = False

                    ' The selector is placed further left when frmDenSearch is not visible and at
                    ' 150,150 when it is.
                    If frmDenSearch.Visible = False Then

                        .Location = New System.Drawing.Point(250, 150)

                    Else

                        .Location = New System.Drawing.Point(150, 150)

                    End If

                    Me.Controls.Add(frmTkSelect)

                    .Show()
                    .BringToFront()

                End With

            Else
                ' When no customer data exists, the message is shown and the customer fields are
                ' cleared.
                MsgBox("取引先が未登録です", MsgBoxStyle.Exclamation, "ARTeMiS")
                取引先Clear()

            End If

        Catch ex As Exception
            errProc("frmInpDen-txtTrCode_DoubleClick", ex.ToString)
        End Try

    End Sub

    Private Sub txtTrCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTrCode.KeyDown

        Dim TkData As COMMONMDL.trInfo = Nothing
        Dim strSQL As String = Nothing
        Dim aryTkData As New ArrayList

        Try

            ' The Right arrow starts a lookup only when the caret is at the end of the text. For
            ' example, with "123" entered and SelectionStart at 3 the lookup runs; at 1 the arrow
            ' just moves the caret. Tab reaches this handler only because PreviewKeyDown marks it
            ' as an input key.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Or (e.KeyCode = Keys.Right And Len(Me.txtTrCode.Text) = Me.txtTrCode.SelectionStart) Then

                ' If fetchTkData finds no customer for the code, nothing further happens and focus
                ' stays in the box.
                If fetchTkData(txtTrCode.Text, TkData) = True Then

                    ' Every FS41 row, ordered by FS41010, is passed to tkDataSet together with the
                    ' customer record.
                    strSQL = "select * from FS41 order by FS41010"

                    If FETCHCLS.fetchFS41(strSQL, aryTkData) Then

                        If tkDataSet(TkData, aryTkData) = False Then

                            errProc("frmInpDen-txtTrCode_KeyDown", "データ表示に失敗しました")

                        End If

                    End If

                End If

            ElseIf e.KeyCode = Keys.F1 Or e.KeyCode = Keys.Down Then

                ' This path always places the selector at 250,150, without the frmDenSearch check
                ' used on double-click.
                If tkDataExist(intExistIndex) Then

                    担当者データIndex作成()

                    With frmTkSelect

                        .Owner = Me

                        .TopLevel = False

                        .Location = New System.Drawing.Point(250, 150)

                        Me.Controls.Add(frmTkSelect)

                        .Show()
                        .BringToFront()

                    End With

                Else
                    MsgBox("取引先が未登録です", MsgBoxStyle.Exclamation, "ARTeMiS")
                    取引先Clear()

                End If

            ElseIf e.KeyCode = Keys.F2 Then

                ' F2 moves the caret to the end of the code without selecting anything.
                txtTrCode.SelectionStart = txtTrCode.Text.Length

            End If

        Catch ex As Exception
            errProc("frmInpDen-txtTrCode_KeyDown", ex.ToString)
        End Try

    End Sub

    Private Sub txtTrCode_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles txtTrCode.PreviewKeyDown

        Try

            'Tabキーをテキスト入力に認識させる
            If e.KeyCode = Keys.Tab Then

                ' Without this line, Tab would move focus to the next control before KeyDown could
                ' use it to start the customer lookup.
                e.IsInputKey = True

            End If

        Catch ex As Exception
            errProc("frmInpDen-txtTrCode_PreviewKeyDown", ex.ToString)
        End Try

    End Sub

    Private Sub txtTrCode_TextChange(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtTrCode.TextChanged

        Try

            '売上検索フォームから 期間内かをチェック
            If DenTab.SelectedIndex = 0 Or DenTab.SelectedIndex = 2 Then

                ' This runs on every text change, including each typed character, whenever tab 0
                ' or tab 2 is selected.
                If totalCmp(DenTab.SelectedIndex, denDate) = False Then
                    '失敗のエラーメッセージはtotalCmpでするのでここでは警告表示のみ
                    errProc("frmInpDen-txtTrCode_Change", "合計再計算に失敗しました")

                End If

            End If

        Catch ex As Exception
            errProc("frmInpDen-txtTrCode_Change", ex.ToString)
        End Try

    End Sub

    Private Sub uriBikoh_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles uriBikoh.PreviewKeyDown


        Try

            'Tabキーをテキスト入力に認識させる
            If e.KeyCode = Keys.Tab Then

                ' Without this, Tab would leave the box and the KeyDown jump to btnSave would
                ' never run.
                e.IsInputKey = True

            End If

        Catch ex As Exception
            errProc("frmInpDen-uriBikoh_PreviewKeyDown", ex.ToString)
        End Try


    End Sub

    Private Sub uriBikoh_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles uriBikoh.KeyDown

        Try

            ' Right and Left move focus whatever the caret position, unlike in the customer code
            ' box.
            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Right Then

                btnSave.Focus()

            ElseIf e.KeyCode = Keys.F12 Or e.KeyCode = Keys.Left Then

                ' Goes back to the amount box of the last filled row with no +1, so if row 3 is
                ' the last filled row, focus goes to "uriKin3".
                Me.uriPage.Controls("uriKin" & CStr(getLastInpGyoNo)).Focus()

            End If

        Catch ex As Exception
            errProc("frmInpDen-uriBikoh_KeyDown", ex.ToString)
        End Try

    End Sub

    Private Sub shiBikoh_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PreviewKeyDownEventArgs) Handles shiBikoh.PreviewKeyDown

        Try

            'Tabキーをテキスト入力に認識させる
            If e.KeyCode = Keys.Tab Then

                e.IsInputKey = True

            End If

        Catch ex As Exception
            errProc("frmInpDen-shiBikoh_PreviewKeyDown", ex.ToString)
        End Try

    End Sub

    Private Sub shiBikoh_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles shiBikoh.KeyDown

        Try

            If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Tab Or e.KeyCode = Keys.Right Then

                btnSave.Focus()

            ElseIf e.KeyCode = Keys.F12 Or e.KeyCode = Keys.Left Then

                ' Mirrors the sales memo handler on shiPage: focus moves to "shiKin" plus the last
                ' filled row number.
                Me.shiPage.Controls("shiKin" & CStr(getLastInpGyoNo)).Focus()

            End If

        Catch ex As Exception
            errProc("frmInpDen-shiBikoh_KeyDown", ex.ToString)
        End Try

    End Sub

    Private Sub nyuTgDate_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nyuTgDate.GotFocus

        Try

            With Me.nyuTgDate

                ' Selecting the whole date means a new date typed in replaces the old one.
                .SelectionStart = 0
                .SelectionLength = Len(Me.nyuTgDate.Text)

                .Focus()

            End With

        Catch ex As Exception
            errProc("frmInpDen-nyuTgDate_GotFocus", ex.ToString)
        End Try

    End Sub

    Private Sub nyuTgDate_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles nyuTgDate.DoubleClick

        Dim strBsstat As String = Nothing

        Try

            ' inpStat returns Nothing when the entry state allows a bill date; otherwise it
            ' returns a message, which is shown before focus returns to the customer code box. An
            ' empty string also equals Nothing in this comparison.
            strBsstat = inpStat()

            If strBsstat = Nothing Then

                ' The fifth amount box on nyuPage, which the message below calls the bill amount,
                ' must be nonzero. CLng of blank or non-numeric text throws, and that exception is
                ' reported by errProc.
                If CLng(Me.nyuPage.Controls("nyuKin" & CStr(5)).Text) <> 0 Then

                    With frmTgDate

                        .Owner = Me

                        .TopLevel = False

                        .Location = New System.Drawing.Point(250, 150)

                        ' frmTgDate is hosted as a child control in the same way as the other
                        ' helper forms.
                        Me.Controls.Add(frmTgDate)

                        .Show()
                        .BringToFront()

                    End With

                Else
                    MsgBox("手形金額が入力されていません", MsgBoxStyle.Exclamation, "ARTeMiS")
                    Me.nyuPage.Controls("nyuKin" & CStr(5)).Focus()
                    Exit Sub

                End If

                ' Show does not wait for the user, so this checks the date text already present
                ' when the picker opens, and focuses the bill number box if it is a valid date.
                If IsDate(Me.nyuTgDate.Text) Then

                    With Me.nyuTgNo

                        .SelectionStart = 0
                        .SelectionLength = Len(Me.nyuTgNo.Text)

                        .Focus()

                    End With

                End If

            Else
                MsgBox(strBsstat, MsgBoxStyle.Exclamation, "ARTeMiS")
                txtTrCode.Focus()
                Exit Sub

            End If

        Catch ex As Exception
            errProc("frmInpDen-nyuTgDate_DoubleClick", ex.ToString)
        End Try

    End Sub

End Class
