' Sets fixed widths on columns A through M of a worksheet passed in as a late-bound object,
' returning True when done.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "列幅"

    ''' <summary>
    ''' Because wsName is typed Object, each call is resolved at run time, so an argument without
    ''' Columns fails at the first width.
    ''' </summary>
    Private Function syFormat(ByVal wsName As Object) As Boolean

        Try

            With wsName

                '列の幅を調整
                .Columns("A").ColumnWidth = 12
                .Columns("B").ColumnWidth = 32
                .Columns("C").ColumnWidth = 5
                .Columns("D").ColumnWidth = 9.5
                .Columns("E").ColumnWidth = 9.5
                .Columns("F").ColumnWidth = 6
                .Columns("G").ColumnWidth = 5
                .Columns("H").ColumnWidth = 9.5
                .Columns("I").ColumnWidth = 9.5
                .Columns("J").ColumnWidth = 6
                .Columns("K").ColumnWidth = 6
                .Columns("L").ColumnWidth = 6
                .Columns("M").ColumnWidth = 7

            End With


            ' Reached only after all thirteen widths are set.
            syFormat = True

        Catch ex As Exception
            ' Rethrows with the original stack trace, so the function never returns False.
            Throw
        End Try
    End Function
#End Region

End Class
