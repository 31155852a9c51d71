Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 7
Partial Public Class frmSeikyu
    Private Function shimeUriDataEdit(ByRef FT10ArrayList As ArrayList) As Boolean
    End Function
End Class
