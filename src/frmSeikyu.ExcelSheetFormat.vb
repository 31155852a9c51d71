' Lays out Excel worksheets for the billing list and a second sheet, using a worksheet passed in
' as a late-bound Object so each member call is resolved at run time. seiFormat sets the widths of
' columns A–J, and seiHeader fills rows 1–2 across those same ten columns; nyuFormat sets the
' widths of columns A–I. Each returns True on success and rethrows any error, so none ever returns
' False.
Imports Microsoft.Office.Interop

Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

#Region "Excel関連"
    ''' <summary>
    ''' Widths are in Excel character units; B is widest because seiHeader puts the customer name in
    ''' column B.
    ''' </summary>
    Private Function seiFormat(ByVal wsName As Object) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 10
                .Columns("B").ColumnWidth = 24
                .Columns("C").ColumnWidth = 10
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 10
                .Columns("G").ColumnWidth = 10
                .Columns("H").ColumnWidth = 10
                .Columns("I").ColumnWidth = 8
                .Columns("J").ColumnWidth = 8
            End With
            Return True
        Catch ex As Exception
            ' A plain Throw keeps the original stack trace, so the caller has to handle COM or
            ' late-binding failures.
            Throw
        End Try

    End Function
    Private Function seiHeader(ByVal wsName As Object) As Boolean

        Try
            With wsName
                ' Concatenating a Date turns it into text in the current culture's date format,
                ' then appends the "created" suffix.
                .Cells(1, 1).Value = Date.Today & "作成"
            End With
            'タイトル部分
            With wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 4))

                ' Merging C1:D1 before centering places the title in the middle of both columns.
                .MergeCells = True                       ' セル結合
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                .Value = "請求一覧表"
            End With
            With wsName.Range(wsName.Cells(1, 7), wsName.Cells(1, 7))
                ' G1 gets the selected year, month and closing-day text joined with sMark.
                .Value = cmbNen.Text & sMark & cmbMonth.Text & sMark & shimeChar(cmbDay.Text) & "締"
            End With
            '罫線を引く
            With wsName.Range(wsName.Cells(2, 1), wsName.Cells(2, 10))
                .HorizontalAlignment = Microsoft.Office.Interop.Excel.Constants.xlCenter
                ' A LineStyle of 1 is xlContinuous, which draws a solid line under the heading
                ' row.
                .Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = 1
            End With

            With wsName
                .Cells(2, 1).Value = "コード"
                .Cells(2, 2).Value = "得意先名"
                .Cells(2, 3).Value = "前回請求額"
                .Cells(2, 4).Value = "入金額"
                .Cells(2, 5).Value = "繰越額"
                .Cells(2, 6).Value = "売上額"
                .Cells(2, 7).Value = "消費税"
                .Cells(2, 8).Value = "今回請求額"
                .Cells(2, 9).Value = "約定"
                .Cells(2, 10).Value = "税通知"
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
    ''' <summary>
    ''' Sets nine columns, A–I, with C narrower at 8.
    ''' </summary>
    Private Function nyuFormat(ByVal wsName As Object) As Boolean
        Try
            With wsName
                .Columns("A").ColumnWidth = 10
                .Columns("B").ColumnWidth = 24
                .Columns("C").ColumnWidth = 8
                .Columns("D").ColumnWidth = 10
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 10
                .Columns("G").ColumnWidth = 10
                .Columns("H").ColumnWidth = 10
                .Columns("I").ColumnWidth = 10
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function
#End Region


End Class
