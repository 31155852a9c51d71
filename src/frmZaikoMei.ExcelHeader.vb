' Writes the header block of one item's stock ledger sheet: the creation date and titles in row 1,
' the item's code, name and optional location in row 2, column captions in row 3, and the
' carried-over quantity and amount in row 4. The item is taken from zaikoArrayList at index i, and
' zanSu supplies the carried-over quantity.
Imports Artemis.COMMONMDL

Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form


    '***************************************************************************
    '機能：表ヘッドの作成
    '
    '***************************************************************************
    Private Function hedFunc(ByVal wsName As Object, ByRef zaikoArrayList As ArrayList, ByVal i As Integer, ByVal zanSu As Long) As Boolean
        Dim zenKuriko As Single = 0
        Dim SagasiSu As Long = 0

        Try

            With wsName

                .Cells(1, 1).Value = CStr(DateTime.Today) & "作成"

                'タイトルを作成
                With .Range(.Cells(1, 4), .Cells(1, 4))
                    ' -4108 is Excel's centre alignment constant, used to centre each title cell
                    ' and the caption row.
                    .HorizontalAlignment = -4108
                    .Value = "入出庫台帳"
                End With

                With .Range(.Cells(1, 6), .Cells(1, 6))
                    .HorizontalAlignment = -4108
                    '20年9月度分
                    .Value = cmbNen.Text & "年" & cmbMonth.Text & "月度分"
                End With

                With .Range(.Cells(1, 8), .Cells(1, 8))
                    .HorizontalAlignment = -4108
                    .Value = "(期首より" & keiM(cmbMonth.Text) & "ケ月)"
                End With

                'タイトルを作成
                With .Range(.Cells(2, 1), .Cells(2, 1))
                    ' When zaiTana is Nothing or a single space, the ";" separator and location
                    ' are left off.
                    If zaikoArrayList.Item(i).zaiTana = Nothing Or zaikoArrayList.Item(i).zaiTana = " " Then
                        ' PadRight(13) pads the code so that the names line up; for example, code
                        ' "AB" gives "(AB           )".
                        .Value = "(" & zaikoArrayList.Item(i).zaiCode.PadRight(13) & ")" & zaikoArrayList.Item(i).zaiName
                    Else
                        .Value = "(" & zaikoArrayList.Item(i).zaiCode.PadRight(13) & ")" & zaikoArrayList.Item(i).zaiName & ";" & zaikoArrayList.Item(i).zaiTana
                    End If
                End With

                With .Range(.Cells(3, 1), .Cells(3, 8))

                    .HorizontalAlignment = -4108
                    ' Borders 8 and 9 are the top and bottom edges, which frame the caption row
                    ' A3:H3.
                    .Borders(8).LineStyle = 1
                    .Borders(9).LineStyle = 1

                End With

                .Cells(3, 1).Value = "伝票日付"
                .Cells(3, 2).Value = "伝票No"
                .Cells(3, 3).Value = "区分"
                .Cells(3, 4).Value = "取引先"
                .Cells(3, 5).Value = "入庫数"
                .Cells(3, 6).Value = "出庫数"
                .Cells(3, 7).Value = "差引数"
                .Cells(3, 8).Value = "備考;在庫金額"

                zenKuriko = zaikoTanka(i, zaikoArrayList)

                With .Cells(4, 4)
                    .Value = "【前月繰越】"
                End With

                .Cells(4, 7).Value = Format(zanSu, "###,##0")

                SagasiSu = cmpDec(zanSu, zenKuriko)

                ' "@" sets the cell to text, so Excel keeps the label exactly as written.
                .Cells(4, 8).NumberFormat = "@"
                ' The {0,13:#,##0} format right-aligns the amount in 13 characters; for example,
                ' 1234567 becomes "    1,234,567".
                .Cells(4, 8).Value = "(繰越金額;" & String.Format("{0,13:#,##0}", SagasiSu) & ")"

            End With

            Return True
        Catch ex As Exception
            ' Errors are rethrown to the caller, so the function only ever returns True.
            Throw
        End Try
    End Function

End Class
