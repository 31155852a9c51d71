' Stand-in for Excel (a host program), found by CreateObject("Excel.Application") through its ProgId.
' It holds the members the program calls late-bound and keeps every value written.
' When Excel is made visible, each sheet is written as a tab-separated UTF-8 text file named after the sheet
' into the output folder (OutputFolder.Folder, see README.md); PrintPreview writes the previewed sheet so.
Option Strict Off

Imports System.Collections.Generic
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text

Namespace Microsoft.Office.Interop.Excel
    Public Enum Constants
        xlCenter = -4108
    End Enum
    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
    End Enum
    Public Enum XlLineStyle
        xlContinuous = 1
    End Enum
End Namespace

<ProgId("Excel.Application")>
Public Class ExcelApplication
    Friend Sheets As New ExcelSheets(Me)

    Public ReadOnly Property Workbooks As New ExcelWorkbooks(Me)
    Public Property ActiveSheet As ExcelWorksheet
    Public Property DisplayAlerts As Object = True

    Public ReadOnly Property Application As ExcelApplication
        Get
            Return Me
        End Get
    End Property

    ''' <summary>The sheets of the book: by name or 1-based index, or the collection with no argument.</summary>
    Public Function Worksheets(Optional ByVal index As Object = Nothing) As Object
        If index Is Nothing Then Return Sheets
        Return Sheets(index)
    End Function

    Public WriteOnly Property Visible As Object
        Set(ByVal value As Object)
            If CBool(value) Then
                For Each ws In Sheets
                    ws.WriteOut()
                Next
            End If
        End Set
    End Property
End Class

Public Class ExcelWorkbooks
    Private ReadOnly app As ExcelApplication
    Friend Sub New(ByVal app As ExcelApplication)
        Me.app = app
    End Sub

    ''' <summary>A new book: Sheet1 to Sheet3, Sheet1 active.</summary>
    Public Sub Add()
        ' Unlike Excel, where Workbooks.Add opens another book beside the open ones, this replaces
        ' the whole sheet collection, so earlier sheets are dropped and names start again at
        ' Sheet1.
        app.Sheets = New ExcelSheets(app)
        For i = 1 To 3
            app.Sheets.AddSheet(0)
        Next
        app.ActiveSheet = app.Sheets(1)
    End Sub
End Class

<Reflection.DefaultMember("Item")>
Public Class ExcelSheets
    Implements IEnumerable(Of ExcelWorksheet)
    Private ReadOnly app As ExcelApplication
    Friend ReadOnly List As New List(Of ExcelWorksheet)
    Private made As Integer

    Friend Sub New(ByVal app As ExcelApplication)
        Me.app = app
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Object) As ExcelWorksheet
        Get
            If TypeOf index Is String Then
                Dim ws = List.Find(Function(s) String.Equals(s.Name, CStr(index), StringComparison.OrdinalIgnoreCase))
                If ws Is Nothing Then Throw New COMException("Subscript out of range", &H8002000B)
                Return ws
            End If
            ' A number past the sheet count raises ArgumentOutOfRangeException here, not the COM
            ' "Subscript out of range" error that Excel gives.
            Return List(CInt(index) - 1)
        End Get
    End Property

    Friend Function AddSheet(ByVal pos As Integer) As ExcelWorksheet
        made += 1
        Dim ws As New ExcelWorksheet(app, "Sheet" & made)
        List.Insert(If(pos = 0, List.Count, pos), ws)
        Return ws
    End Function

    ''' <summary>A new sheet after the given one; it becomes the active sheet.</summary>
    Public Function Add(Optional ByVal After As Object = Nothing) As ExcelWorksheet
        ' With no After, Excel inserts the new sheet before the active sheet; this stub appends it
        ' at the end, and does the same when After is not in the list (IndexOf gives -1, so the
        ' position is 0).
        Dim ws = AddSheet(If(After Is Nothing, 0, List.IndexOf(After) + 1))
        app.ActiveSheet = ws
        Return ws
    End Function

    ' A copy, so that a sheet can be deleted while the sheets are enumerated.
    Public Function GetEnumerator() As IEnumerator(Of ExcelWorksheet) Implements IEnumerable(Of ExcelWorksheet).GetEnumerator
        Return New List(Of ExcelWorksheet)(List).GetEnumerator()
    End Function
    Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
        Return GetEnumerator()
    End Function
End Class

Public Class ExcelWorksheet
    Private ReadOnly app As ExcelApplication
    Friend ReadOnly Values As New Dictionary(Of Long, Object)
    Friend ReadOnly Charts As New List(Of ExcelChartObject)

    Public Property Name As Object
    Public ReadOnly Property PageSetup As New ExcelPageSetup
    Public ReadOnly Property ChartObjects As New ExcelChartObjects(Me)

    Friend Sub New(ByVal app As ExcelApplication, ByVal name As String)
        Me.app = app
        Me.Name = name
    End Sub

    Public Function Cells(ByVal row As Object, ByVal col As Object) As ExcelRange
        Return New ExcelRange(Me, CInt(row), CInt(col), CInt(row), CInt(col))
    End Function

    Public Function Range(ByVal cell1 As ExcelRange, ByVal cell2 As ExcelRange) As ExcelRange
        Return New ExcelRange(Me, Math.Min(cell1.Row1, cell2.Row1), Math.Min(cell1.Col1, cell2.Col1),
                              Math.Max(cell1.Row2, cell2.Row2), Math.Max(cell1.Col2, cell2.Col2))
    End Function

    ''' <summary>Whole columns, e.g. "A" or "A:IV".</summary>
    Public Function Columns(ByVal letters As Object) As ExcelRange
        Dim p = CStr(letters).Split(":"c)
        Return New ExcelRange(Me, 1, ColumnNumber(p(0)), ExcelRange.MaxRow, ColumnNumber(p(p.Length - 1)))
    End Function

    Public Function Rows(ByVal row As Object) As ExcelRange
        Return New ExcelRange(Me, CInt(row), 1, CInt(row), ExcelRange.MaxCol)
    End Function

    ''' <summary>
    ''' Unlike Excel, this range always starts at A1 and covers at least one cell, even when the
    ''' first used cell lies further in or nothing was written.
    ''' </summary>
    Public ReadOnly Property UsedRange As ExcelRange
        Get
            Dim r = 1, c = 1
            For Each k In Values.Keys
                r = Math.Max(r, CInt(k \ ExcelRange.Key(1, 0)))
                c = Math.Max(c, CInt(k Mod ExcelRange.Key(1, 0)))
            Next
            Return New ExcelRange(Me, 1, 1, r, c)
        End Get
    End Property

    Public Sub [Select]()
        app.ActiveSheet = Me
    End Sub

    Public Sub Activate()
        app.ActiveSheet = Me
    End Sub

    ''' <summary>
    ''' Excel asks for confirmation unless DisplayAlerts is False and refuses to delete a book's
    ''' last sheet; this stub ignores DisplayAlerts and may remove every sheet, leaving ActiveSheet
    ''' Nothing.
    ''' </summary>
    Public Sub Delete()
        app.Sheets.List.Remove(Me)
        If app.ActiveSheet Is Me Then app.ActiveSheet = If(app.Sheets.List.Count > 0, app.Sheets.List(0), Nothing)
    End Sub

    Public Sub PrintPreview()
        WriteOut()
    End Sub

    Private Shared Function ColumnNumber(ByVal letters As String) As Integer
        Dim n = 0
        For Each ch In letters.Trim().ToUpperInvariant()
            n = n * 26 + (AscW(ch) - AscW("A"c) + 1)
        Next
        Return n
    End Function

    ''' <summary>The sheet as tab-separated text (then each chart's title and series) in the output folder.</summary>
    Friend Sub WriteOut()
        Dim used = UsedRange
        Dim sb As New StringBuilder
        For r = 1 To used.Row2
            Dim cols As New List(Of String)
            For c = 1 To used.Col2
                Dim v As Object = Nothing
                Values.TryGetValue(ExcelRange.Key(r, c), v)
                cols.Add(Text(v))
            Next
            sb.Append(String.Join(vbTab, cols)).Append(vbLf)
        Next
        For Each co In Charts
            With co.Chart
                sb.Append(vbLf).Append(Text(.ChartTitle.Text)).Append(vbLf)
                For Each s In .SeriesCollection.List
                    If s.XValues IsNot Nothing Then sb.Append(vbTab).Append(String.Join(vbTab, Array.ConvertAll(CType(s.XValues, Object()), AddressOf Text))).Append(vbLf)
                    sb.Append(Text(s.Name)).Append(vbTab).Append(String.Join(vbTab, Array.ConvertAll(CType(s.Values, Object()), AddressOf Text))).Append(vbLf)
                Next
            End With
        Next
        File.WriteAllText(OutputFolder.NewFile(CStr(Name), ".tsv"), sb.ToString(), New UTF8Encoding(False))
    End Sub

    Private Shared Function Text(ByVal v As Object) As String
        Return Convert.ToString(v).Replace(vbTab, " ").Replace(vbCr, " ").Replace(vbLf, " ")
    End Function
End Class

Public Class ExcelRange
    Friend Const MaxRow As Integer = 1048576
    Friend Const MaxCol As Integer = 16384
    Friend ReadOnly Sheet As ExcelWorksheet
    Friend ReadOnly Row1, Col1, Row2, Col2 As Integer

    Public Property NumberFormat As Object
    Public Property HorizontalAlignment As Object
    Public Property MergeCells As Object
    Public Property ColumnWidth As Object
    Public Property PageBreak As Object
    Public ReadOnly Property Font As New ExcelFont

    Friend Sub New(ByVal sheet As ExcelWorksheet, ByVal row1 As Integer, ByVal col1 As Integer, ByVal row2 As Integer, ByVal col2 As Integer)
        Me.Sheet = sheet
        Me.Row1 = row1 : Me.Col1 = col1 : Me.Row2 = row2 : Me.Col2 = col2
    End Sub

    Friend Shared Function Key(ByVal row As Integer, ByVal col As Integer) As Long
        Return CLng(row) * (MaxCol + 1) + col
    End Function

    ''' <summary>Setting a value writes it into every cell of the range.</summary>
    Public WriteOnly Property Value As Object
        Set(ByVal v As Object)
            ' Excel spreads an array over the cells; here the one object, array or not, is stored
            ' in every cell.
            For r = Row1 To Row2
                For c = Col1 To Col2
                    Sheet.Values(Key(r, c)) = v
                Next
            Next
        End Set
    End Property

    Public Function Borders(Optional ByVal index As Object = Nothing) As ExcelBorder
        Return New ExcelBorder
    End Function

    Public ReadOnly Property EntireColumn As ExcelRange
        Get
            Return New ExcelRange(Sheet, 1, Col1, MaxRow, Col2)
        End Get
    End Property

    Public ReadOnly Property Columns As ExcelRange
        Get
            Return Me
        End Get
    End Property

    ''' <summary>"$A$1:$C$10" (or "$A$1" for one cell).</summary>
    Public ReadOnly Property Address As String
        Get
            Dim a = "$" & Letters(Col1) & "$" & Row1
            If Row1 = Row2 AndAlso Col1 = Col2 Then Return a
            Return a & ":$" & Letters(Col2) & "$" & Row2
        End Get
    End Property

    Private Shared Function Letters(ByVal col As Integer) As String
        Dim s = ""
        While col > 0
            s = ChrW(AscW("A"c) + (col - 1) Mod 26) & s
            col = (col - 1) \ 26
        End While
        Return s
    End Function

    ' Column widths and the selection do not show in the text file.
    Public Sub AutoFit()
    End Sub

    Public Sub [Select]()
    End Sub
End Class

Public Class ExcelBorder
    Public Property LineStyle As Object
End Class

Public Class ExcelFont
    Public Property Size As Object
    Public Property ColorIndex As Object
End Class

Public Class ExcelPageSetup
    Public Property Orientation As Object
    Public Property Zoom As Object
    Public Property FitToPagesWide As Object
    Public Property FitToPagesTall As Object
    Public Property CenterFooter As Object
    Public Property PrintTitleRows As Object
    Public Property PrintTitleColumns As Object
    Public Property PrintArea As Object
End Class

Public Class ExcelChartObjects
    Private ReadOnly sheet As ExcelWorksheet
    Friend Sub New(ByVal sheet As ExcelWorksheet)
        Me.sheet = sheet
    End Sub

    ''' <summary>
    ''' The position and size arguments are ignored.
    ''' </summary>
    Public Function Add(ByVal left As Object, ByVal top As Object, ByVal width As Object, ByVal height As Object) As ExcelChartObject
        Dim co As New ExcelChartObject
        sheet.Charts.Add(co)
        Return co
    End Function
End Class

Public Class ExcelChartObject
    Public ReadOnly Property Chart As New ExcelChart
End Class

Public Class ExcelChart
    Public Property ChartType As Object
    Public Property HasLegend As Object
    Public Property HasTitle As Object
    Public ReadOnly Property ChartTitle As New ExcelChartTitle
    Public ReadOnly Property SeriesCollection As New ExcelSeriesCollection
End Class

Public Class ExcelChartTitle
    Public Property Text As Object
    Public ReadOnly Property Font As New ExcelFont
End Class

Public Class ExcelSeriesCollection
    Friend ReadOnly List As New List(Of ExcelSeries)
    Public Function NewSeries() As ExcelSeries
        Dim s As New ExcelSeries
        List.Add(s)
        Return s
    End Function
End Class

Public Class ExcelSeries
    Public Property Name As Object
    Public Property Values As Object
    Public Property XValues As Object
End Class
