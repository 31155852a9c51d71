' Builds the three heading rows of a category report worksheet through late-bound Excel calls. Row
' 1 holds today's date, the title and the selected year and month, row 2 holds merged group
' captions, and row 3 holds bordered column captions. Row 2's groups sit over row 3's columns: 3–5
' monthly, 6–8 cumulative and 9–10 composition ratio.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

#Region "共通シート"
    ''' <summary>
    ''' wsName is typed Object, so every Range, Cells and property call is bound at runtime, and a
    ''' wrong argument fails only when a member is first reached.
    ''' </summary>
    Private Function bunHeader(ByVal wsName As Object) As Boolean
        Try
            ' タイトル
            wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).MergeCells = True
            wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).HorizontalAlignment = -4108 '左右中央
            wsName.Range(wsName.Cells(1, 3), wsName.Cells(1, 5)).Value = "分類管理表"

            wsName.Range(wsName.Cells(1, 7), wsName.Cells(1, 7)).HorizontalAlignment = -4108 '左右中央
            ' The combo boxes' text is joined as it is, so with nothing selected the cell shows
            ' only the literal suffixes.
            wsName.Range(wsName.Cells(1, 7), wsName.Cells(1, 7)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"

            '当月は
            wsName.Range(wsName.Cells(1, 10), wsName.Cells(1, 10)).HorizontalAlignment = -4108 '左右中央
            wsName.Range(wsName.Cells(1, 10), wsName.Cells(1, 10)).Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"

            '上段のBOXは"月間"、"累計"と"構成比" を設置
            wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 5)).MergeCells = True
            wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 5)).HorizontalAlignment = -4108 '左右中央
            wsName.Range(wsName.Cells(2, 3), wsName.Cells(2, 5)).Value = "月間"

            wsName.Range(wsName.Cells(2, 6), wsName.Cells(2, 8)).MergeCells = True
            wsName.Range(wsName.Cells(2, 6), wsName.Cells(2, 8)).HorizontalAlignment = -4108 '左右中央
            wsName.Range(wsName.Cells(2, 6), wsName.Cells(2, 8)).Value = "累計"

            wsName.Range(wsName.Cells(2, 9), wsName.Cells(2, 10)).MergeCells = True
            wsName.Range(wsName.Cells(2, 9), wsName.Cells(2, 10)).HorizontalAlignment = -4108 '左右中央
            wsName.Range(wsName.Cells(2, 9), wsName.Cells(2, 10)).Value = "構成比"

            '作成日の設定
            wsName.Cells(1, 1).Value = Date.Today

            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).HorizontalAlignment = -4108 '左右中央
            ' Borders indexes 8 and 9 are Excel's top and bottom edges, and LineStyle 1 is a
            ' continuous line, so the caption row is ruled above and below.
            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).Borders(8).LineStyle = 1
            wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 10)).Borders(9).LineStyle = 1

            '＊＊＊　見出し ＊＊＊
            wsName.Cells(3, 1).Value = "コード"
            wsName.Cells(3, 2).Value = "分類名"

            '月間
            wsName.Cells(3, 3).Value = "売上金額"
            wsName.Cells(3, 4).Value = "粗利"
            wsName.Cells(3, 5).Value = "粗利率"

            '累計
            wsName.Cells(3, 6).Value = "売上金額"
            wsName.Cells(3, 7).Value = "粗利"
            wsName.Cells(3, 8).Value = "粗利率"

            '構成比
            wsName.Cells(3, 9).Value = "売上"
            wsName.Cells(3, 10).Value = "粗利"

            ' The handler only rethrows, so this returns True or passes the Excel error on, and it
            ' never returns False.
            Return True
        Catch ex As Exception

            Throw
        End Try
    End Function
#End Region

End Class
