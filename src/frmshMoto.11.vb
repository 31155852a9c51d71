Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 8
Partial Public Class frmshMoto
    Private Function FS50Edit(ByRef ZeiArray As ArrayList, ByVal kaiZeiKub As Object, ByRef w_ShArrayVal() As Long) As Boolean
    End Function
End Class
