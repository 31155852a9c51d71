' Sets fixed Excel column widths for columns A through H on a worksheet passed in by the
' frmZaikoMei form.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    Private Function sheetDefine(ByVal wsName) As Boolean

        Try
            ' The parameter is untyped and bound late under Option Strict Off, so a wrong object
            ' fails only at run time.
            With wsName
                .Columns("A").ColumnWidth = 9  'コード
                .Columns("B").ColumnWidth = 9  '系統区分
                .Columns("C").ColumnWidth = 4  '型式区分
                .Columns("D").ColumnWidth = 30.5  '商品名
                .Columns("E").ColumnWidth = 11  '荷降し場所（県）
                .Columns("F").ColumnWidth = 11 '荷降し場所（港）
                .Columns("G").ColumnWidth = 11  ' 原産地
                .Columns("H").ColumnWidth = 30   '在庫状況
            End With
            Return True

        Catch ex As Exception
            ' Errors are rethrown unchanged, so the caller gets either True or an exception, never
            ' False.
            Throw
        End Try
    End Function

End Class
