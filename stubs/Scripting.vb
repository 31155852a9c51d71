' Stand-in for the Scripting runtime's FileSystemObject and TextStream (the called members only), over System.IO.
' Text is read and written in code page 932 (ANSI on a Japanese system), as TristateFalse means.
Option Strict Off

Imports System.IO
Imports System.Text

Namespace Scripting

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    Public Enum Tristate
        TristateUseDefault = -2
        TristateTrue = -1
        TristateFalse = 0
    End Enum

    Public Class FileSystemObject
        Friend Shared Function LocalPath(ByVal p As String) As String
            If Path.DirectorySeparatorChar <> "\"c Then p = p.Replace("\"c, Path.DirectorySeparatorChar)
            Return p
        End Function

        Public Function FileExists(ByVal FileSpec As String) As Boolean
            Return File.Exists(LocalPath(FileSpec))
        End Function

        ''' <summary>
        ''' Format is ignored here, so every stream uses code page 932. The Scripting runtime
        ''' instead reads and writes UTF-16 when Format is TristateTrue.
        ''' </summary>
        Public Function OpenTextFile(ByVal FileName As String, Optional ByVal IOMode As IOMode = IOMode.ForReading,
                                     Optional ByVal Create As Boolean = False, Optional ByVal Format As Tristate = Tristate.TristateFalse) As TextStream
            Dim p = LocalPath(FileName)
            If IOMode = IOMode.ForReading Then
                Return New TextStream(New StreamReader(p, TextStream.Ansi))
            End If
            If Not Create AndAlso Not File.Exists(p) Then Throw New FileNotFoundException("ファイルが見つかりません。", FileName)
            Return New TextStream(New StreamWriter(p, IOMode = IOMode.ForAppending, TextStream.Ansi))
        End Function

        Public Function CreateTextFile(ByVal FileName As String, Optional ByVal Overwrite As Boolean = True) As TextStream
            Dim p = LocalPath(FileName)
            If Not Overwrite AndAlso File.Exists(p) Then Throw New IOException("ファイルは既に存在します。")
            Return New TextStream(New StreamWriter(p, False, TextStream.Ansi))
        End Function
    End Class

    Public Class TextStream
        Friend Shared ReadOnly Property Ansi As Encoding
            Get
                Return Encoding.GetEncoding(932)
            End Get
        End Property

        Private reader As StreamReader
        Private writer As StreamWriter

        Friend Sub New(ByVal r As StreamReader)
            reader = r
        End Sub

        Friend Sub New(ByVal w As StreamWriter)
            writer = w
        End Sub

        Public ReadOnly Property AtEndOfStream As Boolean
            Get
                Return reader.Peek() < 0
            End Get
        End Property

        Public ReadOnly Property AtEndOfLine As Boolean
            Get
                Dim c = reader.Peek()
                Return c < 0 OrElse c = 13 OrElse c = 10
            End Get
        End Property

        Public Function ReadLine() As String
            If reader.Peek() < 0 Then Throw New EndOfStreamException("ファイルの終わりを越えて入力しようとしました。")
            Return reader.ReadLine()
        End Function

        Public Sub WriteLine(Optional ByVal Text As String = "")
            writer.Write(Text & vbCrLf)
        End Sub

        Public Sub Close()
            If reader IsNot Nothing Then reader.Dispose()
            If writer IsNot Nothing Then writer.Dispose()
            reader = Nothing
            writer = Nothing
        End Sub
    End Class

End Namespace
