Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 6
Partial Public Class frmNpShiire
    Private Function GetDispData() As Boolean
    End Function
    Private Function intFunc(ByVal b As Boolean) As Boolean
    End Function
    Private Function cmbDaySet(ByVal a As ComboBox, ByVal b As ComboBox, ByVal c As ComboBox) As Boolean
    End Function
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub toolstripPrintPut_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub toolstripPrintPreView_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub toolstripExcel_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
    Private Sub toolstripEnd_Click(ByVal sender As Object, ByVal e As EventArgs)
    End Sub
End Class
