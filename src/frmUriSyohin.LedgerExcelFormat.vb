' Sets fixed widths for columns A through M on the given worksheet, returning True when every
' width is set and passing any error back to the caller.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "表示フォーマット設定"

    ''' --------------------------------------------------
    ''' <summary>
    '''     表示フォーマット設定
    ''' </summary>
    ''' <param name="wsName">ワークシート名</param>
    ''' --------------------------------------------------
    Private Function xyLafFormat(ByVal wsName) As Boolean

        Try

            ' wsName has no declared type, so it is Object and Columns is resolved late-bound at
            ' run time.
            With wsName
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

            Return True

        Catch ex As Exception

            ' Rethrows the original exception unchanged, so the function never returns False and
            ' callers see a failure only as an exception.
            Throw

        End Try

    End Function

#End Region

End Class
