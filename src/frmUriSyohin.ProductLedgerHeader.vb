Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriSyohin
	Inherits System.Windows.Forms.Form
    '========================================================================================
    '　機能：Excel書式設定(月移動・年移動)
    '　引数：ARG1 - ワークシートバインド変数
    '　　　：ARG2 - 商品リスト
    '　　　：ARG3 - 商品リストのインデックス
    '　説明：商品台帳用Excel書式設定処理
    '========================================================================================
    Private Function xyLafSyHeader(ByVal wsName As Object, ByRef FS30ArrayList As ArrayList, ByVal i As Integer) As Boolean

        ' Holds the text KeiM returns for the selected month, shown in L1 as the month count since
        ' the start of the period.
        Dim suu_String As String
        Try

            '商品台帳
            With wsName
                ' The title goes in D1:F1, merged. -4108 is Excel's xlCenter.
                .Range(.Cells(1, 4), .Cells(1, 6)).MergeCells = True
                .Range(.Cells(1, 4), .Cells(1, 6)).HorizontalAlignment = -4108
                .Range(.Cells(1, 4), .Cells(1, 6)).Value = "商品台帳"
            End With

            '対象年月
            With wsName
                ' G1:I1 shows the combo texts exactly as entered, joined with the year and month
                ' suffixes, so a blank combo leaves only the suffixes.
                .Range(.Cells(1, 7), .Cells(1, 9)).MergeCells = True
                .Range(.Cells(1, 7), .Cells(1, 9)).HorizontalAlignment = -4108
                .Range(.Cells(1, 7), .Cells(1, 9)).Value = cmbNen.Text & "年" & cmbMonth.Text & "月度"
            End With

            With wsName
                ' The range spans the single cell L1, so only that cell is centred and filled.
                .Range(.Cells(1, 12), .Cells(1, 12)).HorizontalAlignment = -4108

                suu_String = KeiM(cmbMonth.Text)
                .Range(.Cells(1, 12), .Cells(1, 12)).Value = "(期首より" & CStr(suu_String) & "ケ月)"
            End With
            ' Date.Today has no time part, so CStr gives the date alone in the current culture's
            ' short date format.
            With wsName
                '作成年月日
                .Cells(1, 1).Value = CStr(Date.Today) & "作成"
                'コード
                .Cells(2, 1).NumberFormat = "@"
                ' The items are late-bound under Option Strict Off. An index i outside the list
                ' throws.
                .Cells(2, 1).Value = "(" & FS30ArrayList.Item(i).syCode.PadRight(13) & ")" & (FS30ArrayList.Item(i).syName)
            End With

            '①
            With wsName
                ' The row-2 group headings cover C:F for the month, G:J for the running total and
                ' K:L for the share columns, matching the row-3 labels and the data columns
                ' xyLafSyExcel writes from row 4.
                .Range(.Cells(2, 3), .Cells(2, 6)).MergeCells = True
                .Range(.Cells(2, 3), .Cells(2, 6)).HorizontalAlignment = -4108
                .Range(.Cells(2, 3), .Cells(2, 6)).Value = "月間"
            End With
            '①
            With wsName
                .Range(.Cells(2, 7), .Cells(2, 10)).MergeCells = True
                .Range(.Cells(2, 7), .Cells(2, 10)).HorizontalAlignment = -4108
                .Range(.Cells(2, 7), .Cells(2, 10)).Value = "累計"
            End With
            '①
            With wsName
                .Range(.Cells(2, 11), .Cells(2, 12)).MergeCells = True
                .Range(.Cells(2, 11), .Cells(2, 12)).HorizontalAlignment = -4108
                .Range(.Cells(2, 11), .Cells(2, 12)).Value = "構成比"
            End With
            '②
            With wsName
                ' Centring reaches column 14, one past the borders and labels, so that extra cell
                ' is centred but stays empty.
                .Range(.Cells(3, 1), .Cells(3, 14)).HorizontalAlignment = -4108
                ' Borders 8 and 9 are the top and bottom edges, and LineStyle 1 is continuous.
                ' They cover columns 1 to 13 only.
                .Range(.Cells(3, 1), .Cells(3, 13)).Borders(8).LineStyle = 1
                .Range(.Cells(3, 1), .Cells(3, 13)).Borders(9).LineStyle = 1
                ' Column A takes the code and column B the name, the same order xyLafSyExcel uses
                ' for each data row.
                .Cells(3, 1).Value = "コード"

                ' Page index 1 lists customers, not products.
                If uriSyPage.SelectedIndex = 1 Then
                    .Cells(3, 2).Value = "得意先名"
                Else
                    .Cells(3, 2).Value = "商品名"
                End If
            End With
            '③
            With wsName
                ' Columns 3 to 6 and 7 to 10 repeat the same four labels, once under the month
                ' heading and once under the running-total heading.
                .Range(.Cells(3, 3), .Cells(3, 13)).HorizontalAlignment = -4108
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
                ' Column 13 sits outside every row-2 group, so its label appears only in row 3.
                .Cells(3, 13).Value = "最終単価"
            End With

            ' The function returns only True, because failures are rethrown.
            xyLafSyHeader = True
        Catch ex As Exception
            ' The exception reaches xyLafSyExcel, whose Finally block quits an Excel that was
            ' never shown and releases it.
            Throw
        End Try

    End Function
End Class
