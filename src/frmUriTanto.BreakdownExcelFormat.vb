' Sets fixed widths for columns A through J of a worksheet, giving column B the most room.
Imports System.Data.OleDb
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

#Region "funzioni Macro su EXCEL"

    ''' <summary>
    ''' The parameter has no type, so member calls resolve at run time and need an Excel-style
    ''' Columns object.
    ''' </summary>
    Private Function tanExcelFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 12
                .Columns("B").ColumnWidth = 32
                .Columns("C").ColumnWidth = 10
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 6
                .Columns("F").ColumnWidth = 10
                .Columns("G").ColumnWidth = 10
                .Columns("H").ColumnWidth = 6
                .Columns("I").ColumnWidth = 6
                .Columns("J").ColumnWidth = 6
            End With
            Return True
        Catch ex As Exception
            ' Errors are rethrown, so callers get True or an exception, never False.
            Throw
        End Try
    End Function

#End Region

End Class
