' Fills the jyuniView ListView with one row per entry of the passed list, showing number, name,
' sales, gross profit, profit rate and composition ratios. Entries are read by late binding, which
' Option Strict Off permits. A row whose name matches the total marker gets blank ratio columns
' and a tinted background. The view's width then depends on the row count.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Math

Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form

    '***********************************************************************************
    '* 順位表示関数　【jyuniDispFunc】
    '*----------------------------------------------------------------------------------
    '* 機能　÷　ＬｉｓｔＶｉｅｗに順位を表示する
    '*----------------------------------------------------------------------------------
    '* 返送値　÷　True:正常終了　
    '*----------------------------------------------------------------------------------
    '* 機能説明　÷　－－－－－－
    '*----------------------------------------------------------------------------------
    '* 備考　÷　－－－－－－
    '***********************************************************************************
    Private Function jyuniDispFunc(ByRef bunSkDataTk As ArrayList) As Boolean

        Const C_DEBUG As String = vbNullString

        Dim i As Integer        ''LOOPINDEX
        Dim ColumnHeader  As System.Windows.Forms.ColumnHeader    ''LISTVIEWのヘッダ項目NEW作成
        Dim Item As System.Windows.Forms.ListViewItem    ''LISTVIEWのITEM用のNEW作成
        Dim j As Long           ''LOOPINDEX小
        Dim m As Single

        j = 0
        m = 0
        Try
            '順位データがあるか判定

            If bunSkDataTk.Count <> 0 Then

                With jyuniView
                    ' Existing rows are cleared only when the list has entries, so an empty list
                    ' leaves the previous ranking on screen.
                    .Items.Clear()        '一旦、全データを削除
                    For i = 0 To bunSkDataTk.Count - 1

                        Item = New System.Windows.Forms.ListViewItem()

                        ' The number is shown only for entries that have a code, so entries
                        ' without one get a blank first column.
                        If bunSkDataTk(i).buncode <> Nothing Then
                            Item.Text = bunSkDataTk(i).bunNo                                '分類NO
                        Else
                            Item.Text = ""
                        End If
                        Item.SubItems.Add(bunSkDataTk(i).bunname)               '分類名
                        ' Amounts get thousands separators, e.g. 1234567 shows as 1,234,567.
                        Item.SubItems.Add(Format(bunSkDataTk(i).bunUkin, "#,##0"))          '売上金額
                        Item.SubItems.Add(Format(bunSkDataTk(i).bunAkin, "#,##0"))          '粗利金額
                        ' Two decimals plus a percent sign, e.g. 12.5 shows as 12.50%.
                        Item.SubItems.Add(Format(bunSkDataTk(i).bunAritu, "###0.00") & "%") '粗利率
                        '合計行でもないときは、構成比率も表示する
                        If bunSkDataTk(i).bunname <> "◆◇　合計　◇◆" Then
                            Item.SubItems.Add(Format(bunSkDataTk(i).bunKosei, "###0.00") & "%") '構成比
                            Item.SubItems.Add(Format(bunSkDataTk(i).bunKoseiSub, "###0.00") & "%")  '構成比累計
                        Else
                            ' Empty subitems keep the columns aligned for the total row, which has
                            ' no composition ratio.
                            Item.SubItems.Add("")
                            Item.SubItems.Add("")
                            Item.BackColor = Color.AliceBlue
                        End If
                        .Items.Add(Item)
                    Next i
                End With
                ' With more than 20 rows the view is 14 pixels wider (619 instead of 605).
                If bunSkDataTk.Count > 20 Then
                    jyuniView.Width = 619
                Else
                    jyuniView.Width = 605
                End If

            End If
            ' True is also returned when the list is empty.
            jyuniDispFunc = True

        Catch ex As System.Exception
            ' The exception goes unchanged to the caller, so no False result is ever returned.
            Throw
        End Try

    End Function

End Class
