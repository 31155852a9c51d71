''' <summary>
''' バージョン情報の表示
''' </summary>
Public Class frmVer

    ''' <summary>
    ''' On load the border is fixed so the dialog cannot be resized, and the label shows the
    ''' application's product version. Any failure is handed to errProc.
    ''' </summary>
    Private Sub frmVer_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            lbVer.Text = "Version " & Application.ProductVersion
        Catch ex As Exception
            errProc("frmVer_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 閉じる
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        Try
            ' Closing disposes the form directly, and a failure is reported through errProc.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmVer-btnEnd_Click", ex.ToString)
        End Try
    End Sub

End Class
