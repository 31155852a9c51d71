Option Strict Off
Option Explicit On

' PLACEHOLDER: issue 7
Partial Public Class frmtkMoto
    Private Function FS50Edit(ByRef zeiArrayList As ArrayList, ByVal uriZeiKub As String, ByRef customZeiArray() As Long) As Boolean
    End Function
End Class
