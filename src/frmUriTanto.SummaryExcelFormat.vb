' Sets fixed widths for columns A through M on a worksheet object passed in by the caller,
' narrower widths alternating with wider ones after a wide column B.
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

#Region "Funzioni Excel"
    ''' <summary>
    ''' wsName has no declared type, so it is an Object and each member call on it is late-bound,
    ''' resolved at runtime against whatever sheet the caller passes.
    ''' </summary>
    Private Function tanFormat(ByVal wsName) As Boolean
        Try

            With wsName
                .Columns("A").ColumnWidth = 12
                .Columns("B").ColumnWidth = 32
                .Columns("C").ColumnWidth = 6
                .Columns("D").ColumnWidth = 9
                .Columns("E").ColumnWidth = 9
                .Columns("F").ColumnWidth = 6
                .Columns("G").ColumnWidth = 9
                .Columns("H").ColumnWidth = 9
                .Columns("I").ColumnWidth = 6
                .Columns("J").ColumnWidth = 9
                .Columns("K").ColumnWidth = 6
                .Columns("L").ColumnWidth = 9
                .Columns("M").ColumnWidth = 6
            End With
            Return True
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, so callers get either True or an
            ' exception, never False.
            Throw
        End Try
    End Function
#End Region


End Class
