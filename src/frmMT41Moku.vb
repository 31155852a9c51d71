''' <summary>
''' Fixes the window border when the form loads, and closes and disposes the form from the end
''' button, passing any exception text to errProc with a tag naming the handler.
''' </summary>
Public Class frmMT41Moku

    Private Sub cmdEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnd.Click
        Try
            'ShowDialogを終了してから破棄する(破棄だけでは呼び出し元が無効のまま残る)
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMT41_cmdEnd_Click", ex.ToString)
        End Try
    End Sub

    Private Sub frmMT14Moku_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle stops the user from resizing the window.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle
        Catch ex As Exception
            errProc("frmMT41Moku_Load", ex.ToString)
        End Try
    End Sub
End Class
