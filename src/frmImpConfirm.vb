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
            ' Dispose closes the window and frees its controls; the close button ends it in
            ' exactly the same way.
            Me.Dispose()

        Catch ex As Exception
            errProc("frmImpConfirm-toolstripUpd_Click", ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs) Handles toolstripEnd.Click
        Try
            Me.Dispose()

        Catch ex As Exception
            errProc("frmImportFS30-toolstripEnd_Click", ex.ToString)
        End Try
    End Sub
    '↑追加(2011/08/29)
End Class
