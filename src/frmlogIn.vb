''' <summary>
''' ログイン(使用期限切れの後、登録ユーザーIDを確認する)
''' </summary>
Public Class frmlogIn

    Private Sub frmlogIn_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle stops the user from resizing the dialog.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Catch ex As Exception
            errProc("frmlogIn_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' ログイン:登録ユーザー一覧を取得先(artemis_sys.ini [ARTeMiS] LOGIN_URL)から取得してユーザーIDと照合する。
    ''' 照合できれば伝票入力メニューを使用可能にして閉じる。
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim csvData() As String = New String() {}
        Dim url As String = Nothing
        Try
            ' With an empty default, a missing or blank LOGIN_URL setting stops the click at the
            ' check below with a message.
            url = IniFileRead("ARTeMiS", "LOGIN_URL", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
            If url = "" Then
                MsgBox("ユーザー一覧の取得先が設定されていません。", MsgBoxStyle.Exclamation, "ログイン")
                Exit Sub
            End If
            ' This inner Try gives a failed download or conversion its own message instead of the
            ' generic errProc report.
            Try
                Call cvByteToString(GetWebFile(url), csvData)
            Catch ex As Exception
                MsgBox("ユーザー一覧を取得できませんでした。", MsgBoxStyle.Exclamation, "ログイン")
                Exit Sub
            End Try
            If loginDataCheck(txtUsrId.Text, csvData) Then
                ' The main form's second menu item is enabled only when loginDataCheck accepts the
                ' typed ID. A rejected ID leaves the dialog open so the user can try again.
                MellaVex.MenuStrip.Items(1).Enabled = True
                Me.Close()
            Else
                MsgBox("ユーザーIDを確認できませんでした。", MsgBoxStyle.Exclamation, "ログイン")
            End If
        Catch ex As Exception
            errProc("frmlogIn-btnOk_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            Me.Dispose()
        Catch ex As Exception
            errProc("frmlogIn-btnEnd_Click", ex.ToString)
        End Try
    End Sub

End Class
