''' <summary>
''' メール問合せ(問合せ先はartemis_sys.iniのMAILADR、送信は既定のメールプログラムで行う)
''' </summary>
Public Class frmMailSend

    ''' <summary>
    ''' Load fills lbAdr from the MAILADR key, and btnSend_Click later reads lbAdr.Text as the mail
    ''' target, so this must run first.
    ''' </summary>
    Private Sub frmMailSend_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle stops the user from resizing the form by dragging its border.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            '問合せ先メールアドレス
            lbAdr.Text = IniFileRead("ARTeMiS", "MAILADR", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))
        Catch ex As Exception
            errProc("frmMailSend_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 送信:件名と内容を付けてメールプログラムを開く
    ''' </summary>
    Private Sub btnSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSend.Click
        Try
            ' In VB an empty string compares equal to Nothing, so a missing or blank MAILADR entry
            ' stops here.
            If lbAdr.Text = Nothing Then
                MsgBox("問合せ先メールアドレスが設定されていません", MsgBoxStyle.Exclamation, "メール問合せ")
                Exit Sub
            End If
            ' EscapeDataString percent-encodes the subject and body so that an ampersand or space
            ' cannot break the query string; for example, "a&b" becomes "a%26b".
            Call runMail(lbAdr.Text & "?subject=" & Uri.EscapeDataString(txtSubject.Text) & "&body=" & Uri.EscapeDataString(txtBody.Text))
        Catch ex As Exception
            errProc("frmMailSend-btnSend_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' Dispose closes the form and releases it.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMailSend-btnEnd_Click", ex.ToString)
        End Try
    End Sub

End Class
