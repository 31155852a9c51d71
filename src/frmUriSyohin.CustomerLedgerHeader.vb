' Writes the fixed three-row heading of one customer ledger sheet into an Excel worksheet. It
' fills in the title, the selected year and month, the months since period start from keiM,
' today's date, and the code and name of entry i of FT10ArrayList. Row 2 groups the columns into
' monthly (3–6), cumulative (7–10) and composition ratio (11–12), and row 3 labels each column.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.Office.Interop
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form
#Region "関数、サブルーチン"
    ''' <summary>
    ''' wsName and the list items are late-bound under Option Strict Off, so a wrong object or an
    ''' out-of-range i fails only at run time.
    ''' </summary>
    Private Function xyLafTkHeader(ByVal wsName As Object, ByRef FT10ArrayList As ArrayList, ByVal i As Integer) As Boolean
        Try
            Dim settingMonth As String
            With wsName
                'タイトル書き込み
                'メインタイトル
                .Range(.Cells(1, 4), .Cells(1, 6)).MergeCells = True
                .Range(.Cells(1, 4), .Cells(1, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                .Range(.Cells(1, 4), .Cells(1, 6)).Value = "得意先台帳"
                '年月度
                .Range(.Cells(1, 9), .Cells(1, 9)).HorizontalAlignment = Excel.Constants.xlCenter
                .Range(.Cells(1, 9), .Cells(1, 9)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度"
                '期首からの月数
                .Range(.Cells(1, 12), .Cells(1, 12)).HorizontalAlignment = Excel.Constants.xlCenter
                ' The keiM result is used only inside this label text.
                settingMonth = keiM(cmbMonth.Text)
                .Range(.Cells(1, 12), .Cells(1, 12)).Value = "(期首より" & settingMonth & "ケ月)"
                '日付と得意先コード、名前表示
                .Cells(1, 1).Value = Date.Today & "作成"
                ' Text format keeps the built string exactly as written instead of letting Excel
                ' convert it.
                .Cells(2, 1).NumberFormat = "@"
                ' The code is padded to 13 characters so names line up, e.g. "A1" gets 11 trailing
                ' spaces; longer codes are left whole.
                .Cells(2, 1).Value = "(" & FT10ArrayList(i).tkCode.PadRight(13) & ")" & FT10ArrayList(i).tkName
                'タイトル部分----罫線なし
                .Range(.Cells(2, 3), .Cells(2, 6)).MergeCells = True
                .Range(.Cells(2, 3), .Cells(2, 6)).HorizontalAlignment = Excel.Constants.xlCenter
                .Range(.Cells(2, 3), .Cells(2, 6)).Value = "月間"

                .Range(.Cells(2, 7), .Cells(2, 10)).MergeCells = True
                .Range(.Cells(2, 7), .Cells(2, 10)).HorizontalAlignment = Excel.Constants.xlCenter
                .Range(.Cells(2, 7), .Cells(2, 10)).Value = "累計"

                .Range(.Cells(2, 11), .Cells(2, 12)).MergeCells = True
                .Range(.Cells(2, 11), .Cells(2, 12)).HorizontalAlignment = Excel.Constants.xlCenter
                .Range(.Cells(2, 11), .Cells(2, 12)).Value = "構成比"

                .Range(.Cells(3, 1), .Cells(3, 14)).HorizontalAlignment = Excel.Constants.xlCenter
                ' The borders span columns 1–13, while the centring above reaches column 14.
                .Range(.Cells(3, 1), .Cells(3, 13)).Borders(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                .Range(.Cells(3, 1), .Cells(3, 13)).Borders(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                .Cells(3, 1).Value = "コード"
                ' Index 1 gives a customer-name column; every other tab gives a product-name
                ' column.
                If uriSyPage.SelectedIndex = 1 Then
                    .Cells(3, 2).Value = "得意先名"
                Else
                    .Cells(3, 2).Value = "商品名"
                End If

                .Range(.Cells(3, 3), .Cells(3, 13)).HorizontalAlignment = Excel.Constants.xlCenter
                .Cells(3, 3).Value = "数量"
                .Cells(3, 4).Value = "売上金額"
                .Cells(3, 5).Value = "粗利"
                .Cells(3, 6).Value = "粗利率"

                .Cells(3, 7).Value = "数量"
                .Cells(3, 8).Value = "売上金額"
                .Cells(3, 9).Value = "粗利"
                .Cells(3, 10).Value = "粗利率"

                .Cells(3, 11).Value = "売上"
                .Cells(3, 12).Value = "粗利"

                .Cells(3, 13).Value = "最終単価"

            End With
            xyLafTkHeader = True


        Catch ex As Exception
            ' The exception is rethrown unchanged, so the function returns True or throws, never
            ' False.
            Throw
        End Try
    End Function
#End Region
End Class
