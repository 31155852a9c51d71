Partial Public Class frmDenPrint


    Private Sub frmDenPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A fixed single border keeps the form from being resized by the user.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle

        Catch ex As System.Exception
            errProc("frmDenPrint-Load", ex.ToString)

        End Try

    End Sub

    Private Sub btnCan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCan.Click
        '[閉じる]押下時処理：伝票入力の中に表示されているので、ボタンで閉じる
        Try
            Me.Close()

        Catch ex As Exception
            errProc("frmDenPrint-btnCan_Click", ex.ToString)
        End Try
    End Sub

    Private Sub frmDenPrint_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Try
            ' Runs for every close, from the button or otherwise, so the form is disposed here
            ' before frmInpDen is activated.
            Me.Dispose()
            ' 納品書を閉じたら伝票入力へ戻る
            frmInpDen.Activate()

        Catch ex As Exception
            errProc("frmDenPrint-FormClosed", ex.ToString)
        End Try
    End Sub

End Class
