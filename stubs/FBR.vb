' Stand-in for the report component (FBR.FbReports and its ActiveX host AxFBR.AxFBRX), a renderer that this
' machine lacks. It keeps the fields set on each page; Preview shows the pages' text in the control, and Print
' writes them as a text file into the output folder (OutputFolder.Folder, see README.md).
Option Strict Off

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports System.Windows.Forms

''' <summary>The folder where the stand-ins leave what a user would have seen printed or shown by an outside program.</summary>
Public NotInheritable Class OutputFolder
    Public Shared ReadOnly Property Folder As String
        Get
            Dim p = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "output")
            Directory.CreateDirectory(p)
            Return p
        End Get
    End Property

    ''' <summary>A new file name in the output folder: the name, then the time, then the extension.</summary>
    Public Shared Function NewFile(ByVal name As String, ByVal ext As String) As String
        For Each c In IO.Path.GetInvalidFileNameChars()
            name = name.Replace(c, "_"c)
        Next
        Dim baseName = IO.Path.Combine(Folder, name & "_" & DateTime.Now.ToString("yyyyMMdd_HHmmss_fff"))
        Dim f = baseName & ext
        Dim n = 1
        While File.Exists(f)
            n += 1
            f = baseName & "_" & n & ext
        End While
        Return f
    End Function
End Class

Namespace FBR

    ''' <summary>One page of a report: its single fields and its numbered lines.</summary>
    Public Class FbPage
        Public ReadOnly Property Fields As New List(Of KeyValuePair(Of String, String))
        Public ReadOnly Property Lines As New SortedDictionary(Of Integer, List(Of KeyValuePair(Of String, String)))
    End Class

    Public Class FbReports
        Public Property FileName As String
        Public Property Title As String
        Public Property PaperName As String
        Public ReadOnly Property Pages As New List(Of FbPage)
        Friend Host As AxFBR.AxFBRX

        Private ReadOnly Property Current As FbPage
            Get
                If Pages.Count = 0 Then Pages.Add(New FbPage)
                Return Pages(Pages.Count - 1)
            End Get
        End Property

        Public Function BeginDoc() As Integer
            Pages.Clear()
            Return 0
        End Function

        Public Function NewPage() As Integer
            Pages.Add(New FbPage)
            Return 0
        End Function

        Public Function setFieldText(ByVal name As String, ByVal value As Object) As Integer
            Current.Fields.Add(New KeyValuePair(Of String, String)(name, Convert.ToString(value)))
            Return 0
        End Function

        Public Function setFieldLines(ByVal line As Integer, ByVal name As String, ByVal value As Object) As Integer
            If Not Current.Lines.ContainsKey(line) Then Current.Lines(line) = New List(Of KeyValuePair(Of String, String))
            Current.Lines(line).Add(New KeyValuePair(Of String, String)(name, Convert.ToString(value)))
            Return 0
        End Function

        Public Function DrawForm() As Integer
            Return 0
        End Function

        Public Function EndDoc() As Integer
            Return 0
        End Function

        ''' <summary>The document as text: the layout and title, then each page's fields and lines.</summary>
        Public Function Text() As String
            Dim sb As New StringBuilder
            sb.AppendLine(Title & " [" & IO.Path.GetFileName(If(FileName, "").Replace("\"c, "/"c)) & "] " & PaperName)
            For i = 0 To Pages.Count - 1
                sb.AppendLine("---- " & (i + 1) & " / " & Pages.Count & " ----")
                For Each f In Pages(i).Fields
                    sb.AppendLine(f.Key & ": " & f.Value)
                Next
                For Each l In Pages(i).Lines
                    sb.AppendLine(l.Key & vbTab & String.Join(vbTab, l.Value.ConvertAll(Function(f) f.Key & "=" & f.Value)))
                Next
            Next
            Return sb.ToString()
        End Function

        Public Sub Preview()
            If Host IsNot Nothing Then Host.ShowText(Text())
        End Sub

        ''' <summary>Writes the document's text into the output folder; returns the file written.</summary>
        Public Function Print() As String
            Dim f = OutputFolder.NewFile(If(Title, "report"), ".txt")
            File.WriteAllText(f, Text(), Encoding.UTF8)
            Return f
        End Function
    End Class

End Namespace

Namespace AxFBR

    ''' <summary>The report component's control: a plain control (an AxHost cannot be shown on Mono) that previews as text.</summary>
    Public Class AxFBRX
        Inherits UserControl
        Implements ISupportInitialize

        Private ReadOnly view As New TextBox With {.Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both,
                                                   .WordWrap = False, .Dock = DockStyle.Fill}
        Private ReadOnly reports As New FBR.FbReports

        Public Sub New()
            Controls.Add(view)
            reports.Host = Me
        End Sub

        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As AxHost.State

        Public ReadOnly Property FbReports As FBR.FbReports
            Get
                Return reports
            End Get
        End Property

        Friend Sub ShowText(ByVal s As String)
            view.Text = s.Replace(vbLf, vbCrLf).Replace(vbCr & vbCrLf, vbCrLf)
        End Sub

        Public ReadOnly Property PreviewText As String
            Get
                Return view.Text
            End Get
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

End Namespace
