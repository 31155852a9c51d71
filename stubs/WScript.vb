' Stand-in for WScript.Shell (a Windows shell object), found by CreateObject("WScript.Shell") through its ProgId.
' Only CreateShortcut is called; the shortcut's Save writes its properties as text to the named file.
Option Strict Off

Imports System.IO
Imports System.Runtime.InteropServices

<ProgId("WScript.Shell")>
Public Class WshShell
    Public Function CreateShortcut(ByVal PathLink As String) As WshShortcut
        Return New WshShortcut(PathLink)
    End Function
End Class

Public Class WshShortcut
    Private ReadOnly fullName As String
    Public Property TargetPath As String
    Public Property Description As String
    Public Property IconLocation As String
    Public Property WorkingDirectory As String

    Public Sub New(ByVal pathLink As String)
        fullName = pathLink
    End Sub

    Public Sub Save()
        Dim p = fullName
        If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
        Directory.CreateDirectory(Path.GetDirectoryName(p))
        File.WriteAllText(p, "[Shortcut]" & vbCrLf &
                          "TargetPath=" & TargetPath & vbCrLf &
                          "Description=" & Description & vbCrLf &
                          "IconLocation=" & IconLocation & vbCrLf &
                          "WorkingDirectory=" & WorkingDirectory & vbCrLf)
    End Sub
End Class
