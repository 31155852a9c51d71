' Writes the header block of one item's inventory ledger worksheet: a title and period row, an
' item identification row, bordered column headings in row 3, and a row-4 opening carry-forward
' line with quantity and amount. The caller passes the worksheet, the item list, the item's index
' and its opening quantity. Option Strict Off lets the Object worksheet and list items be late
' bound. The function returns True or rethrows.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Collections
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form
    '在庫明細作成。期首在庫を求める

    Private Function hedFunc_Ido(ByVal wsName As Object, ByRef zaikoArrayList As ArrayList, ByVal i As Integer, ByVal zanSu As Long) As Boolean
        Dim zenZanKin As Single = 0    'GOUKEIKIN 前残高計金額
        '期首在庫（前月繰越）の処理
        Dim j As Long = 0
        Try
            'タイトル
            With wsName.Range(wsName.Cells(1, 4), wsName.Cells(1, 6))
                .MergeCells = True
                ' -4108 is Excel's xlCenter constant; the title spans merged columns 4 to 6.
                .HorizontalAlignment = -4108
                .Value = "入出庫台帳"
            End With
            With wsName.Range(wsName.Cells(1, 10), wsName.Cells(1, 10))
                .HorizontalAlignment = -4108
                .Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"
            End With
            With wsName.Range(wsName.Cells(1, 12), wsName.Cells(1, 12))
                .HorizontalAlignment = -4108
                .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
            End With
            wsName.Cells(1, 1).Value = Today
            With wsName.Range(wsName.Cells(2, 1), wsName.Cells(2, 1))
                ' In VB, a string compared with Nothing also matches "", so an empty or
                ' single-space shelf drops the ";<shelf>" suffix; the code is padded to 13
                ' characters, so "A1" gains 11 spaces.
                If zaikoArrayList(i).zaiTana = Nothing Or zaikoArrayList(i).zaiTana = " " Then
                    .Value = "(" & zaikoArrayList(i).zaiCode.PadRight(13) & ")" & zaikoArrayList(i).zaiName
                Else
                    .Value = "(" & zaikoArrayList(i).zaiCode.PadRight(13) & ")" & zaikoArrayList(i).zaiName & ";<" & zaikoArrayList(i).zaiTana & ">"
                End If
            End With
            '罫線を引く
            With wsName.Range(wsName.Cells(3, 1), wsName.Cells(3, 12))
                .HorizontalAlignment = -4108
                ' Borders 8 and 9 are Excel's top and bottom edges, framing the heading row across
                ' columns 1 to 12.
                .Borders(8).LineStyle = 1
                .Borders(9).LineStyle = 1
            End With
            '見出の作成
            wsName.Cells(3, 1).Value = "伝票日付"
            wsName.Cells(3, 2).Value = "伝票No"
            wsName.Cells(3, 3).Value = "区分"
            wsName.Cells(3, 4).Value = "備考"
            wsName.Cells(3, 5).Value = "入庫数"
            wsName.Cells(3, 6).Value = "単価"
            wsName.Cells(3, 7).Value = "金額"
            wsName.Cells(3, 8).Value = "出庫数"
            wsName.Cells(3, 9).Value = "原単価"
            wsName.Cells(3, 10).Value = "原価金額"
            wsName.Cells(3, 11).Value = "差引数"
            wsName.Cells(3, 12).Value = "取引先;在庫金額"
            '期首在庫明細の書込（期首在庫数と１行目の前月繰越を書き込む）
            wsName.Cells(4, 4).Value = "【前月繰越】(評価単価:" & Format(zaikoArrayList(i).zaiIdoTanka, "#####0.00") & ")"
            wsName.Cells(4, 11).Value = Format(zanSu, "###,##0")
            ' The carry-forward amount comes from cmpDec of the opening quantity and valuation
            ' unit price, held in the Long j, so it shows as a whole number.
            j = cmpDec(zanSu, zaikoArrayList(i).zaiIdoTanka)
            wsName.Cells(4, 12).Value = "(繰越金額;" & Format(j, "###,##0") & ")"
            hedFunc_Ido = True
        Catch ex As Exception
            ' A bare Throw passes the original exception and stack trace to the caller.
            Throw
        End Try
    End Function
End Class
