' Writes the title block and the fifteen-column heading row of a purchase-slip monitor onto the
' worksheet object passed in. The sheet is used late-bound, and the period caption is built from
' the form's date combo boxes.
Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    ' 概要: Excel仕入伝票モニタタイトル
    Private Function shiHdFunc(ByVal wsName) As Boolean
        ' Any error is rethrown unchanged, so True is the only value ever returned and callers
        ' learn of failure only through the exception.
        Try
            With wsName
                ' The combo texts are joined as they stand, without validation, so a blank combo
                ' leaves a gap in the caption.
                .Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & _
                    cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"
                ' Concatenating Date.Today to a string formats it in the current culture's short
                ' date form.
                .Cells(2, 1).Value = Date.Today & "作成"
                With .Range(.Cells(1, 4), .Cells(1, 8))
                    .MergeCells = True
                    .HorizontalAlignment = -4108
                    .Value = "仕入伝票モニタ"
                End With
                ' This range covers exactly the 15 heading cells filled below, so adding a column
                ' means widening it too.
                With .Range(.Cells(3, 1), .Cells(3, 15))
                    .HorizontalAlignment = -4108
                    .Borders(8).LineStyle = 1
                    .Borders(9).LineStyle = 1
                End With
                .Cells(3, 1).Value = "伝票日付"
                .Cells(3, 2).Value = "ｺｰﾄﾞ"
                .Cells(3, 3).Value = "仕入先"
                .Cells(3, 4).Value = "税通知"
                .Cells(3, 5).Value = "伝票No"
                .Cells(3, 6).Value = "行"
                .Cells(3, 7).Value = "区分"
                .Cells(3, 8).Value = "ｺｰﾄﾞ"
                .Cells(3, 9).Value = "商品"
                .Cells(3, 10).Value = "数量"
                .Cells(3, 11).Value = "単位"
                .Cells(3, 12).Value = "単価"
                .Cells(3, 13).Value = "金額"
                .Cells(3, 14).Value = "課税"
                .Cells(3, 15).Value = "締日"
            End With
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Class
