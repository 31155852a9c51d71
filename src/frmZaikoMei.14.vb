Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 9
Partial Public Class frmZaikoMei
    Private Function 入出庫明細売上原価取得(ByVal list As ArrayList, ByVal a As Object, ByVal b As Object, ByVal c As Object, ByVal d As Object) As Single
    End Function
    Private Function 入出庫明細売上原価添付(ByRef zaikoArrayList As ArrayList, ByVal s As String, ByRef list As ArrayList, ByVal index As Long) As Boolean
    End Function
    Private Function 最終売上原価取得(ByVal list As ArrayList) As Single
    End Function
End Class
