' Applies a fixed set of column widths, A through O, to a worksheet object passed in by the
' caller.
Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The parameter has no type, so each property access below is resolved late, at run time, and
    ''' the object must expose Columns(letter).ColumnWidth.
    ''' </summary>
    Private Function uriMeiFormat(ByVal wsName) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 8.75
                .Columns("C").ColumnWidth = 2.5
                .Columns("D").ColumnWidth = 5
                .Columns("E").ColumnWidth = 12
                .Columns("F").ColumnWidth = 35
                .Columns("G").ColumnWidth = 15
                .Columns("H").ColumnWidth = 5
                .Columns("I").ColumnWidth = 6.25
                .Columns("J").ColumnWidth = 7.25
                .Columns("K").ColumnWidth = 10
                .Columns("L").ColumnWidth = 2.25
                .Columns("M").ColumnWidth = 10
                .Columns("N").ColumnWidth = 10
                .Columns("O").ColumnWidth = 12
            End With

            Return True
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, so callers get either True or the
            ' failure.
            Throw
        End Try
    End Function
End Class
