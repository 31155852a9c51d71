' Stand-in for the Windows INI API (kernel32 GetPrivateProfileString / WritePrivateProfileString), which Mono
' cannot call: a managed replacement with INI-file semantics, text in code page 932. Section and key names
' match without regard to case; the returned string is written into the caller's buffer, ended by a null
' character, as the API does.
Option Strict Off

Imports System.Collections.Generic
Imports System.IO
Imports System.Text

Public Module PrivateProfile

    Private ReadOnly Property Ansi As Encoding
        Get
            Return Encoding.GetEncoding(932)
        End Get
    End Property

    Private Function LocalPath(ByVal p As String) As String
        If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
        Return p
    End Function

    Private Function ReadLines(ByVal file As String) As List(Of String)
        Dim p = LocalPath(file)
        If Not IO.File.Exists(p) Then Return New List(Of String)
        Return New List(Of String)(IO.File.ReadAllLines(p, Ansi))
    End Function

    Private Function SectionOf(ByVal line As String) As String
        Dim t = line.Trim()
        If t.StartsWith("[") AndAlso t.EndsWith("]") Then Return t.Substring(1, t.Length - 2).Trim()
        Return Nothing
    End Function

    Private Function KeyOf(ByVal line As String) As String
        Dim i = line.IndexOf("="c)
        If i < 0 OrElse line.TrimStart().StartsWith(";") Then Return Nothing
        Return line.Substring(0, i).Trim()
    End Function

    ''' <summary>Finds the section's first and past-last line index; -1 when it is not there.</summary>
    Private Sub FindSection(ByVal lines As List(Of String), ByVal section As String, ByRef first As Integer, ByRef last As Integer)
        first = -1
        last = lines.Count
        For i = 0 To lines.Count - 1
            Dim s = SectionOf(lines(i))
            If s Is Nothing Then Continue For
            If first >= 0 Then
                last = i
                Exit For
            End If
            If String.Equals(s, section, StringComparison.OrdinalIgnoreCase) Then first = i
        Next
    End Sub

    ''' <summary>
    ''' A null section or key name does not make this stub return the list of section or key names,
    ''' as the Windows function does.
    ''' </summary>
    Public Function GetPrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String,
                                            ByRef lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
        Dim value As String = If(lpDefault, "")
        Dim lines = ReadLines(lpFileName)
        Dim first, last As Integer
        FindSection(lines, lpAppName, first, last)
        If first >= 0 Then
            For i = first + 1 To last - 1
                If String.Equals(KeyOf(lines(i)), lpKeyName, StringComparison.OrdinalIgnoreCase) Then
                    ' The value is kept with any enclosing quotes, which the Windows function
                    ' strips.
                    value = lines(i).Substring(lines(i).IndexOf("="c) + 1).Trim()
                    Exit For
                End If
            Next
        End If
        If nSize <= 0 Then Return 0
        If value.Length > nSize - 1 Then value = value.Substring(0, nSize - 1)
        lpReturnedString = value & vbNullChar & If(lpReturnedString IsNot Nothing AndAlso lpReturnedString.Length > value.Length + 1,
                                                    lpReturnedString.Substring(value.Length + 1), "")
        Return value.Length
    End Function

    Public Function WritePrivateProfileString(ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpString As String,
                                              ByVal lpFileName As String) As Integer
        Dim lines = ReadLines(lpFileName)
        Dim first, last As Integer
        FindSection(lines, lpAppName, first, last)
        If lpKeyName Is Nothing Then
            ' no key: the whole section goes
            If first >= 0 Then lines.RemoveRange(first, last - first)
        Else
            If first < 0 Then
                If lpString Is Nothing Then Return 1
                lines.Add("[" & lpAppName & "]")
                first = lines.Count - 1
                last = lines.Count
            End If
            Dim found = -1
            For i = first + 1 To last - 1
                If String.Equals(KeyOf(lines(i)), lpKeyName, StringComparison.OrdinalIgnoreCase) Then found = i : Exit For
            Next
            If lpString Is Nothing Then
                If found >= 0 Then lines.RemoveAt(found)
            ElseIf found >= 0 Then
                lines(found) = lpKeyName & "=" & lpString
            Else
                ' after the section's last non-blank line
                Dim at = last
                While at - 1 > first AndAlso lines(at - 1).Trim() = ""
                    at -= 1
                End While
                lines.Insert(at, lpKeyName & "=" & lpString)
            End If
        End If
        IO.File.WriteAllText(LocalPath(lpFileName), String.Join(vbCrLf, lines) & vbCrLf, Ansi)
        Return 1
    End Function

End Module
