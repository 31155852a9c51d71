' Lays out an Excel worksheet as a due-date list of notes (手形). excelFormat sets the widths of
' columns A–H, and dayHeader writes the title row and the column-heading row. Both take the
' worksheet as a late-bound Object, return True on success and rethrow any error unchanged. The
' column widths follow opDay, and the title wording follows the tgTab tab.
Partial Public Class frmTegPRT
    Inherits System.Windows.Forms.Form

    '-----------------------------------------------------------------------------------
    'Excel書式
    '  引数  wsName    : ワークシート名
    '  返送  なし
    '  機能  カラム幅の設定
    '-----------------------------------------------------------------------------------
    Private Function excelFormat(ByVal wsName As Object) As Boolean


        Try
            With wsName
                ' When opDay is checked, the 26.5 width goes to column D, where dayHeader puts
                ' 取引先名. Otherwise column A gets 26.5 and the narrower widths move one column
                ' right.
                If opDay.Checked = True Then
                    .Columns("A").ColumnWidth = 9
                    .Columns("B").ColumnWidth = 9
                    .Columns("C").ColumnWidth = 8.75
                    .Columns("D").ColumnWidth = 26.5
                Else
                    .Columns("A").ColumnWidth = 26.5
                    .Columns("B").ColumnWidth = 9
                    .Columns("C").ColumnWidth = 9
                    .Columns("D").ColumnWidth = 8.75
                End If

                ' Columns E–H keep the same widths in both layouts.
                .Columns("E").ColumnWidth = 10
                .Columns("F").ColumnWidth = 12
                .Columns("G").ColumnWidth = 20
                .Columns("H").ColumnWidth = 20
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '-----------------------------------------------------------------------------------
    'シートヘッダーの出力
    '  引数  wsName    : ワークシート名
    '  返送  なし
    '  機能  ヘッダー部の出力
    '-----------------------------------------------------------------------------------
    Private Function dayHeader(ByVal wsName As Object) As Boolean

        Dim caption As String = Nothing

        Try
            With wsName
                '作表型名による行タイトルの設定
                If tgTab.SelectedIndex = 0 Then
                    ' Tab index 0 gives 未決済 and any other tab gives 決済, so the title reads, for
                    ' example, 期日別決済手形一覧表.
                    caption = "未決済"
                Else
                    caption = "決済"
                End If

                'ヘッダー表記
                With .Range(.Cells(1, 4), .Cells(1, 4))
                    ' The range is only D1, so the title is centred (-4108 is Excel's centre
                    ' alignment) within that single cell.
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "期日別" + caption + "手形一覧表"
                End With
                ' Today's date is turned into text in the current culture's format before 作成 is
                ' appended.
                .Cells(1, 1).Value = Date.Today & "作成"
                .Cells(1, 8).Value = "【" & cmbTeg.Text & "】"


                '見出し行を出力
                With .Range(.Cells(2, 1), .Cells(2, 8))
                    .HorizontalAlignment = -4108
                    ' Border index 9 is the bottom edge and line style 1 is a continuous line,
                    ' which underlines headings A2 to H2.
                    .Borders(9).LineStyle = 1

                End With
                .Cells(2, 1).Value = "手形期日"
                .Cells(2, 2).Value = "振出日"
                .Cells(2, 3).Value = "伝票No"
                .Cells(2, 4).Value = "取引先名"
                .Cells(2, 5).Value = "手形No"
                .Cells(2, 6).Value = "金額"
                .Cells(2, 7).Value = "銀行名"
                .Cells(2, 8).Value = "備考"

            End With

            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

End Class
