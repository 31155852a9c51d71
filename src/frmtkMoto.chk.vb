' Writes the header of one customer's ledger onto an Excel worksheet object: title, year and month
' in row 1, creation date and customer in row 2, column headings in row 3, and the carried-forward
' balance in row 4. The customer comes from entry i of the list, and the year and month come from
' the form's combo boxes.
Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

    Private Function uriMeiHeader(ByVal wsName As Object, ByRef FT10ArrayList As ArrayList, _
        ByVal i As Integer, ByVal lngKuri As Long) As Boolean

        Dim b_KIJTuki As String     '期首より

        Try
            With wsName
                'タイトル *********************************************************************
                With .Range(.Cells(1, 6), .Cells(1, 6))
                    .HorizontalAlignment = -4108
                    .Value = "得意先元帳"
                End With
                With .Range(.Cells(1, 9), .Cells(1, 9))
                    .HorizontalAlignment = -4108
                    .Value = cmbNen.Text & "年" _
                        & cmbMonth.Text & "月度"
                End With

                With .Range(.Cells(1, 13), .Cells(1, 13))
                    .HorizontalAlignment = -4108
                    ' The result of keiM for the selected month fills the "months since start of
                    ' term" caption.
                    b_KIJTuki = keiM(cmbMonth.Text)
                    .Value = "(期首より" & b_KIJTuki & "ケ月)"
                End With

                .Cells(1, 1).Value = Date.Today & "作成"
                ' Text format keeps Excel from reinterpreting the parenthesised code string.
                .Cells(2, 1).NumberFormat = "@"
                ' PadRight(13) aligns names after codes up to 13 characters, so "A1" gets 11
                ' trailing spaces; longer codes are not cut.
                .Cells(2, 1).Value = "(" & FT10ArrayList(i).uriCode.PadRight(13) & ")" & FT10ArrayList(i).uriName

                With .Range(.Cells(3, 1), .Cells(3, 14))
                    .HorizontalAlignment = -4108
                End With
                ' Borders reach column 15 for the remarks heading, although centring stops at 14.
                With .Range(.Cells(3, 1), .Cells(3, 15))
                    .Borders(8).LineStyle = 1
                    .Borders(9).LineStyle = 1
                End With

                .Cells(3, 1).Value = "伝票日付"
                .Cells(3, 2).Value = "伝票No"
                .Cells(3, 3).Value = "行"
                .Cells(3, 4).Value = "取引"
                .Cells(3, 5).Value = "商品コード"
                .Cells(3, 6).Value = "商品名"

                .Cells(3, 7).Value = "規格"
                .Cells(3, 8).Value = "数量"
                .Cells(3, 9).Value = "単位"
                .Cells(3, 10).Value = "単価"
                .Cells(3, 11).Value = "金額"
                .Cells(3, 12).Value = "税"
                .Cells(3, 13).Value = "入金額"
                .Cells(3, 14).Value = "差引金額"

                .Cells(3, 15).Value = "備考"
                .Cells(4, 6).Value = "【繰越残高】"

                ' A balance of 1234567 shows as "1,234,567" and zero shows as "0".
                .Cells(4, 14).Value = Format(lngKuri, "###,##0")
            End With

            uriMeiHeader = True
        Catch ex As Exception
            ' Rethrowing means the function never returns False, so callers must catch.
            Throw
        End Try

    End Function

End Class
