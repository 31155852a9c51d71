''' <summary>
''' 起動画面(MellaVex_Loadが2秒間表示する)
''' </summary>
Public Class frmStart

    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The label shows Application.ProductVersion, taken from the running assembly's
            ' version information.
            lbVer.Text = "Version " & Application.ProductVersion
        Catch ex As Exception
            errProc("frmStart_Load", ex.ToString)
        End Try
    End Sub

End Class
