' Five private functions each take a worksheet object, set hard-coded widths on a contiguous run
' of columns starting at A, and return True. An error raised by the object is rethrown unchanged,
' so a caller never receives False. The functions share no state. Each one only overwrites widths,
' so they can run in any order or more than once.
Imports FBR.FbrReport
Imports FBR.FbrReportMgr
Imports System.Math
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form
#Region "Format"
    ''' <summary>
    ''' wsName has no declared type, so it is Object and every member below is resolved at run time.
    ''' Any object exposing Columns(letter).ColumnWidth works, and a wrong member name fails only
    ''' when the line executes.
    ''' </summary>
    Private Function gkFormat(ByVal wsName) As Boolean
        Try
            With wsName
                ' ColumnWidth is measured in characters of the workbook's standard font, not in
                ' points or pixels.
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 8.88
                .Columns("C").ColumnWidth = 8.88
                .Columns("D").ColumnWidth = 8.25
                .Columns("E").ColumnWidth = 8.88
                .Columns("F").ColumnWidth = 8.88
            End With
            Return True
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception and keeps its original stack
            ' trace, so this Try block changes nothing about how a failure reaches the caller.
            Throw
        End Try
    End Function 'gkFormat
    ''' <summary>
    ''' Sets eighteen columns, A through R, the widest layout here; C at 20 and K at 35 are the
    ''' broadest.
    ''' </summary>
    Private Function uriFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 11
                .Columns("B").ColumnWidth = 10
                .Columns("C").ColumnWidth = 20
                .Columns("D").ColumnWidth = 5
                .Columns("E").ColumnWidth = 4
                .Columns("F").ColumnWidth = 6
                .Columns("G").ColumnWidth = 6.88
                .Columns("H").ColumnWidth = 2.75
                .Columns("I").ColumnWidth = 5
                .Columns("J").ColumnWidth = 12
                .Columns("K").ColumnWidth = 35
                .Columns("L").ColumnWidth = 4.63
                .Columns("M").ColumnWidth = 6
                .Columns("N").ColumnWidth = 7.75
                .Columns("O").ColumnWidth = 8.63
                .Columns("P").ColumnWidth = 8.63
                .Columns("Q").ColumnWidth = 4.63
                .Columns("R").ColumnWidth = 4.75
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function 'uriFormat
    ''' <summary>
    ''' Sets eleven columns, A through K; columns after K keep whatever width the sheet already had.
    ''' </summary>
    Private Function nyuFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 11
                .Columns("B").ColumnWidth = 9.75
                .Columns("C").ColumnWidth = 20
                .Columns("D").ColumnWidth = 6.88
                .Columns("E").ColumnWidth = 2.75
                .Columns("F").ColumnWidth = 5
                .Columns("G").ColumnWidth = 24.63
                .Columns("H").ColumnWidth = 9.38
                .Columns("I").ColumnWidth = 8.38
                .Columns("J").ColumnWidth = 8.25
                .Columns("K").ColumnWidth = 13
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function 'nyuFormat
    ''' <summary>
    ''' Sets eight columns, A through H, with B at 20 as the only wide one.
    ''' </summary>
    Private Function bunFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 20
                .Columns("C").ColumnWidth = 10
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 6
                .Columns("F").ColumnWidth = 10
                .Columns("G").ColumnWidth = 10
                .Columns("H").ColumnWidth = 6
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function 'bunFormat
    ''' <summary>
    ''' Sets twelve columns, A through L.
    ''' </summary>
    Private Function tanFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 16
                .Columns("C").ColumnWidth = 6
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 8
                .Columns("G").ColumnWidth = 6
                .Columns("H").ColumnWidth = 10
                .Columns("I").ColumnWidth = 10
                .Columns("J").ColumnWidth = 8
                .Columns("K").ColumnWidth = 8.38
                .Columns("L").ColumnWidth = 8.38
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function 'tanFormat
#End Region

End Class 'frmNpUriage
