Option Strict Off
Option Explicit On

' PLACEHOLDER: stock members (issue 9)
Partial Public Class FETCHCLS
    Public Shared Function zaikoSet(ByVal strSQL As String, ByRef zaikoArrayList As ArrayList) As Boolean
    End Function
    Public Shared Function zaikoSyu(ByVal strDate As String, ByVal strDate2 As String) As Boolean
    End Function
    Public Shared Function chkSyCode() As Boolean
    End Function
End Class
