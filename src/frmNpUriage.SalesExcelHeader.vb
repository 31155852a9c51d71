' Writes the title block and the column header row of a sales ledger into an Excel worksheet. The
' sheet is passed in untyped, so every call on it is resolved at run time. The function returns
' True when done and rethrows any error.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

#Region "uriHdFunc 関数(売上元帳)"
    Private Function uriHdFunc(ByVal wsName) As Boolean

        Try

            ' タイトル情報
            wsName.Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"
            ' Date.Today is turned into text using the current culture, so its format can differ
            ' between machines.
            wsName.Cells(2, 1).Value = Date.Today & "作成"
            With wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 8)) '範囲
                .MergeCells = True
                ' -4108 is Excel's xlCenter.
                .HorizontalAlignment = -4108
                .Value = "売上伝票モニタ"
            End With

            ' ヘッダー行
            With wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 18))
                .HorizontalAlignment = -4108
                ' Borders 8 and 9 are the top and bottom edges, and LineStyle 1 is a continuous
                ' line, so row 3 is framed across columns 1 to 18.
                .Borders(8).LineStyle = 1
                .Borders(9).LineStyle = 1
            End With
            wsName.Cells(3, 1).Value = "伝票日付"
            ' Three columns are headed ｺｰﾄﾞ (2, 5 and 10), each placed just left of the customer,
            ' staff or product name column.
            wsName.Cells(3, 2).Value = "ｺｰﾄﾞ"
            wsName.Cells(3, 3).Value = "得意先"
            wsName.Cells(3, 4).Value = "税通知"
            wsName.Cells(3, 5).Value = "ｺｰﾄﾞ"
            wsName.Cells(3, 6).Value = "担当者"
            wsName.Cells(3, 7).Value = "伝票No"
            wsName.Cells(3, 8).Value = "行"
            wsName.Cells(3, 9).Value = "区分"
            wsName.Cells(3, 10).Value = "ｺｰﾄﾞ"
            wsName.Cells(3, 11).Value = "商品"
            wsName.Cells(3, 12).Value = "数量"
            wsName.Cells(3, 13).Value = "単位"
            wsName.Cells(3, 14).Value = "単価"
            wsName.Cells(3, 15).Value = "金額"
            wsName.Cells(3, 16).Value = "粗利"
            wsName.Cells(3, 17).Value = "課税"
            wsName.Cells(3, 18).Value = "締日"

            Return True

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace, so the function never returns False.
            Throw

        End Try

    End Function
#End Region

End Class
