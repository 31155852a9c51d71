' Gives twelve columns of a worksheet, A through L, fixed widths for a sheet of movement records;
' Option Strict Off lets the Object parameter be called late-bound.
Option Strict Off
Option Explicit On

Imports FBR

Partial Public Class frmZaikoMei
    Inherits Form

#Region "書式関数"

    ''' <summary>
    ''' wsName must be a worksheet object that exposes Columns by letter; the caller gets True or an
    ''' exception, since the Catch rethrows.
    ''' </summary>
    Private Function sheetDefine_Ido(ByVal wsName As Object) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 9   '移動日付
                .Columns("B").ColumnWidth = 9   '処理日付
                .Columns("C").ColumnWidth = 4   '不要枝番
                .Columns("D").ColumnWidth = 30  '商品名(メーカー名)
                .Columns("E").ColumnWidth = 6   '保管場所
                .Columns("F").ColumnWidth = 10  '管理番号
                .Columns("G").ColumnWidth = 10  'ロット番号
                .Columns("H").ColumnWidth = 6   '移動区分
                .Columns("I").ColumnWidth = 10  '移動本数
                .Columns("J").ColumnWidth = 10  '移動畑
                .Columns("K").ColumnWidth = 10  '移動面数
                .Columns("L").ColumnWidth = 20  '摘要
            End With
            sheetDefine_Ido = True
        Catch ex As Exception
            Throw
        End Try
    End Function


#End Region

End Class
