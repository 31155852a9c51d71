Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 7
Partial Public Class frmUriSyohin
    Private Function syMeiPrint() As Boolean
    End Function
End Class
