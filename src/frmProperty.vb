' Lets the user view and change the application's settings, which are kept in artemis_sys.ini in
' the application folder. On load it reads each saved setting into a check box or combo box, and
' shows database properties when hk.mdb exists in the folder named by PATH. Check box changes and
' the DELMAX combo box write to the ini file at once. The other combo box values are written when
' the form closes or the end button is pressed. sysEnvSet copies the DELMAX count to frmsysEnv
' whenever that form is visible.
Option Explicit

Public Class frmProperty

    ''' <summary>
    ''' フォーム終了処理:フォームを閉じます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmProperty_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            'ini書込み
            IniFileWrite("Artemis", "DELMAX", CStr(CLng(cmbMax.Text)), FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            IniFileWrite("Artemis", "OPENTAB", cmbKensaku.Text, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            IniFileWrite("Artemis", "BACKADR", cmbBack.Text, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            sysEnvSet()
            Me.Dispose()
        Catch ex As Exception
            errProc("frmProperty-FormClosing", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' フォーム終了処理:フォームを閉じます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnEnd_Click( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs) Handles btnEnd.Click

        Try
            'ini書込み
            IniFileWrite("Artemis", "DELMAX", CStr(CLng(cmbMax.Text)), FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            IniFileWrite("Artemis", "OPENTAB", cmbKensaku.Text, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            IniFileWrite("Artemis", "BACKADR", cmbBack.Text, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            ' Runs after the DELMAX write so that frmsysEnv shows the value just saved.
            sysEnvSet()

            Me.Dispose()

        Catch ex As Exception
            errProc("frmProperty-btnEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード:フォームがロードされる時に実行されます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim cmbValue As Long()
        Dim tips As New ToolTip       'ツールチップ用オブジェクト
        Dim sysPath As String = Nothing '最終更新dbパス
        Dim buf As String = Nothing
        Dim ls As String = Nothing
        Dim ky As String = Nothing
        Dim fk() As String = Nothing
        Dim cnt As Integer = Nothing
        Try
            FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            linkErr.Enabled = False
            tips.SetToolTip(linkErr, "システムエラー情報を表示します")
            ' PATH is the folder holding hk.mdb, not the file itself.
            sysPath = IniFileRead("ARTeMiS", "PATH", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            Dim dbPath As String = Nothing
            '最終更新ﾃﾞｰﾀﾍﾞｰｽのファイルパスを割り出します
            If Microsoft.VisualBasic.Right(sysPath, 1) = "\" Then
                dbPath = sysPath & "hk.mdb"
            Else
                dbPath = sysPath & "\" & "hk.mdb"
            End If
            '最終更新ﾃﾞｰﾀﾍﾞｰｽファイル存在チェック
            If System.IO.File.Exists(dbPath) = True Then
                ' A False result is reported through errProc, and loading still goes on.
                If FETCHCLS.propertySet(dbPath) = False Then
                    errProc("frmProperty_Load", "プロパティ表示に失敗しました")
                End If
            Else
                Me.Text = Me.Text & "(DB未作成)"
            End If
            buf = IniFileRead("ARTeMiS", "Confirm", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            ' Only the exact string "On" checks the box, so a missing or unknown value leaves it
            ' unchecked. Checking it here raises CheckedChanged, which writes the value back to
            ' the ini file.
            If buf = "On" Then
                chkMsg.Checked = True
            Else
                chkMsg.Checked = False
            End If
            buf = IniFileRead("ARTeMiS", "Save", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            If buf = "On" Then
                chkSave.Checked = True
            Else
                chkSave.Checked = False
            End If
            buf = IniFileRead("ARTeMiS", "NAVI", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            ' When NAVI is On, the CheckedChanged handler runs during load and shows frmMenu.
            If buf = "On" Then
                chkMenu.Checked = True
            Else
                chkMenu.Checked = False
            End If
            'データ選択
            ls = IniFileRead("ARTeMiS", "OPENTAB", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            Dim strKey(3) As String
            strKey(0) = "コード順"
            strKey(1) = "カナ順"
            strKey(2) = "分類順"
            strKey(3) = "取引先順"
            fk = strKey
            cnt = 0
            With cmbKensaku
                .Items.Clear()
                '最初に読み込んだ項目を登録する
                If ls <> Nothing Then
                    .Items.Add(ls)
                End If

                ' Skips the default that matches the saved value, so it is not listed twice. If ls
                ' is カナ順, the list is カナ順, コード順, 分類順, 取引先順. A saved value that is not one of the
                ' four gives five items.
                For cnt = 0 To 3
                    If ls <> fk(cnt) Then
                        .Items.Add(fk(cnt))
                    End If
                Next
                .SelectedIndex = 0
            End With
            '戻りﾓｰﾄﾞ選択
            ky = IniFileRead("ARTeMiS", "BACKADR", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            Dim Ty(1) As String
            Ty(0) = "商品コード"
            Ty(1) = "取引先コード"
            fk = Ty
            cnt = 0
            With cmbBack
                .Items.Clear()
                '最初に読み込んだ項目を登録する
                If ky <> Nothing Then
                    .Items.Add(ky)
                End If
                For cnt = 0 To 1
                    If ky <> fk(cnt) Then
                        .Items.Add(fk(cnt))
                    End If
                Next
                .SelectedIndex = 0
            End With
            '圧縮件数
            buf = IniFileRead("ARTeMiS", "DELMAX", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            cmbValue = {10000, 20000, 30000, 40000, 50000, 60000, 70000, 80000, 90000, 100000, 110000, 120000, 130000, 140000, 150000}
            Dim index As Long = 0
            ' With no saved DELMAX, 30000 is used. The list then starts with 30000 and holds 15
            ' entries.
            If buf = Nothing Then buf = CStr(30000)
            cmbMax.Items.Add(CLng(buf))
            For index = LBound(cmbValue) To UBound(cmbValue)
                ' A saved value outside the list, such as 25000, is kept in first place, which
                ' gives 16 entries. Non-numeric ini text makes CLng throw, and the rest of loading
                ' is skipped.
                If cmbValue(index) <> CLng(buf) Then
                    cmbMax.Items.Add(cmbValue(index))
                End If
            Next
            ' Raises SelectedIndexChanged, which writes DELMAX back and refreshes frmsysEnv during
            ' load.
            Me.cmbMax.SelectedIndex = 0

        Catch ex As Exception
            errProc("frmProperty-Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' メッセージチェックボックス:メッセージチェックボックスのチェック状態が切り替わった時に実行されます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkMsg_CheckedChanged( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                ) Handles chkMsg.CheckedChanged

        Dim sysPath As String = Nothing

        Try
            ' The value reaches the ini file only through this handler. Setting Checked in code
            ' therefore also writes it.
            If chkMsg.Checked = True Then
                sysPath = "On"
            Else
                sysPath = "Off"
            End If
            IniFileWrite("Artemis", "Confirm", sysPath, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
        Catch ex As Exception
            errProc("frmProperty-chkMsg_CheckedChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ESCキー終了保存チェックボックス:ESCキー終了保存チェックボックスのチェック状態が切り替わった時に実行されます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkSave_CheckedChanged( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                ) Handles chkSave.CheckedChanged

        Dim stmp As String = Nothing

        Try
            If chkSave.Checked = True Then
                stmp = "On"
            Else
                stmp = "Off"
            End If
            IniFileWrite("Artemis", "Save", stmp, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
        Catch ex As Exception
            errProc("frmProperty-chkSave_CheckedChanged", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 起動時業務naviチェックボックス:起動時業務naviチェックボックスのチェック状態が切り替わった時に実行されます
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub chkMenu_CheckedChanged( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                ) Handles chkMenu.CheckedChanged

        Dim stmp As String = Nothing

        Try
            If chkMenu.Checked = True Then
                stmp = "On"
                ' Shows the menu as an MDI child of MellaVex. Unchecking disposes it, so the next
                ' check works on a new default instance.
                With frmMenu
                    .MdiParent = MellaVex
                    .Show()
                End With

            Else
                stmp = "Off"
                frmMenu.Dispose()
            End If
            IniFileWrite("Artemis", "NAVI", stmp, FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
        Catch ex As Exception
            errProc("frmProperty-chkMenu_CheckedChanged", ex.ToString)
        End Try
    End Sub

    Private Sub cmbMax_SelectedIndexChanged( _
                ByVal sender As System.Object, _
                ByVal e As System.EventArgs _
            ) Handles cmbMax.SelectedIndexChanged
        Try
            ' Saves at once, unlike OPENTAB and BACKADR, which are saved only on close.
            IniFileWrite("Artemis", "DELMAX", CStr(CLng(cmbMax.Text)), FETCHCLS.GetAppPath & "\" & "artemis_sys.ini")
            sysEnvSet()

        Catch ex As Exception
            errProc("frmProperty-cmbMax_SelectedIndexChanged", ex.ToString)
        End Try
    End Sub

    Private Sub linkErr_Click( _
                    ByVal sender As System.Object, _
                    ByVal e As System.EventArgs _
                ) Handles linkErr.Click

        Try
            With frmSysErr
                .Owner = Me
                ' A form must stop being top-level before it can be added to another control's
                ' Controls collection. Otherwise adding it throws.
                .TopLevel = False
                .Location = New Point(300, 200)
                MellaVex.Controls.Add(frmSysErr)
                .Show()
                .BringToFront()
            End With

        Catch ex As Exception
            errProc("frmProperty-linkErr_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 動作環境再設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sysEnvSet()

        Try
            ' Updates the count label only while frmsysEnv is open, and applies the "#,##0"
            ' pattern to the combo text.
            If frmsysEnv.Visible = True Then
                frmsysEnv.lbCnt.Text = Format(cmbMax.Text, "#,##0")
            End If
        Catch ex As Exception
            ' Rethrows so that each caller's errProc reports the failure under its own handler
            ' name.
            Throw
        End Try
    End Sub
End Class
