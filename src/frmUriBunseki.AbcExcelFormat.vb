' Sets fixed widths on worksheet columns A through J of a late-bound Excel sheet object.
Imports System.Data.OleDb

Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form

#Region "売上ファイル処理 送信データ作成/保存"

    ''' <summary>
    ''' Returns True once all ten widths are set. Any error, such as an object lacking Columns, is
    ''' rethrown, so the function never returns False.
    ''' </summary>
    Private Function abcFormat(ByVal wsName As Object) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 9
                .Columns("B").ColumnWidth = 32
                .Columns("C").ColumnWidth = 5
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 6
                .Columns("G").ColumnWidth = 8
                .Columns("H").ColumnWidth = 8
                .Columns("I").ColumnWidth = 4
                .Columns("J").ColumnWidth = 8
            End With

            Return True
        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw
        End Try
    End Function


#End Region

End Class
