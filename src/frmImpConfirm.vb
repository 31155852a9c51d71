Public Class frmImpConfirm
    Private Sub frmImportImpConfirm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Fixed border stops resizing, so the hand-placed labels and value boxes keep their
            ' positions in the 269x313 client area.
            FormBorderStyle = FormBorderStyle.FixedSingle

        Catch ex As Exception
            errProc("frmImpConfirm_Load", ex.ToString)
        End Try
    End Sub
    '↓追加(2011/08/29)
    ''' <summary>
    ''' 値の更新
    ''' </summary>
    Private Sub toolstripUpd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolstripUpd.Click
        Try
            ' frmImportFS30 imports only when the dialog ends with OK; the close button disposes it.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            errProc("frmImpConfirm-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolstripEnd.Click
        Try
            ' Close ends the modal dialog without OK; disposing it there would leave the main window
            ' disabled under Mono.
            Me.Close()

        Catch ex As Exception
            errProc("frmImportFS30-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
    '↑追加(2011/08/29)
End Class
