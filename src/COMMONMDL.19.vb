Option Strict Off
Option Explicit On

' PLACEHOLDER: stock members (issue 9)
Partial Module COMMONMDL
    Public Enum ToriKubX
        denData = 99
    End Enum
    Public Function FS50データ抽出(ByVal syCode As String, ByRef FS50ArrayList As ArrayList, ByRef FS50recArray As ArrayList,
                                ByRef FS50IndexArray As ArrayList, ByVal payment As String, ByVal EndDate As String) As Boolean
    End Function
End Module
