' Decides which list rows are printed and sends each printed page to the routine for the selected
' tab. Two filter functions each test one row index. With no header rows checked, either the all
' checkbox admits every row with a nonzero data count, or a code range from the two combo boxes
' bounds the rows. Otherwise only checked rows that have data pass. The PrintPage handler scales
' the graphics, stores it in prtObj and keeps printing while the chosen routine returns True.
Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form

    '整売上商品
#Region "刷込制限（特売仕入）"
    Private Function xyLafTkPrt(ByRef FT10ArrayList As ArrayList, ByVal i As Integer) As Boolean
        Dim rtn As Boolean
        Try
            ' With no checked items, selection falls back to the all checkbox or the code range.
            If tk_header.CheckedItems.Count = 0 Then
                If chkAll.Checked = True Then
                    If FT10ArrayList(i).tkDataCnt <> 0 Then
                        rtn = True
                    End If
                Else
                    ' Both bounds are inclusive and come from the first 13 characters of each
                    ' combo text, with spaces trimmed.
                    If FT10ArrayList(i).tkCode >= Trim(Strings.Left(cmbScode.Text, 13)) And FT10ArrayList(i).tkCode <= Trim(Strings.Left(cmbEcode.Text, 13)) And FT10ArrayList(i).tkDataCnt Then
                        rtn = True
                    End If
                End If
            Else
                ' The checked state is read at the same index i as the array row, so the list
                ' items and the array entries must stay in the same order.
                If tk_header.Items(i).Checked = True And FT10ArrayList(i).tkDataCnt <> 0 Then
                    rtn = True
                End If
            End If
            Return rtn
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "刷込制限（精肉商品）"
    Private Function xyLafSyPrt(ByRef FT10ArrayList As ArrayList, ByVal i As Integer) As Boolean
        Dim rtn As Boolean
        Try
            If sy_header.CheckedItems.Count = 0 Then
                If chkAll.Checked = True Then
                    If FS30ArrayList(i).syDataCnt <> 0 Then
                        rtn = True
                    End If
                Else
                    If FS30ArrayList(i).syCode >= Trim(Strings.Left(cmbScode.Text, 13)) And FS30ArrayList(i).syCode <= Trim(Strings.Left(cmbEcode.Text, 13)) And FS30ArrayList(i).syDataCnt <> 0 Then
                        rtn = True
                    End If
                End If
            Else
                ' The same index pairing applies here between sy_header and FS30ArrayList.
                If sy_header.Items(i).Checked = True And FS30ArrayList(i).syDataCnt <> 0 Then
                    rtn = True
                End If
            End If
            Return rtn
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "印刷処理実行イベント"
    Private Sub prtDoc_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' Scaling is set on the page graphics before any drawing routine runs.
        prtScaleSet(sender, e.Graphics)
        Try
            '印刷実行
            prtObj = e.Graphics
            ' If the tab index is not 0, 1 or 2, HasMorePages stays False and printing ends after
            ' this page.
            If uriSyPage.SelectedIndex = 0 Then '精算書
                e.HasMorePages = syMeiPrint()
            ElseIf uriSyPage.SelectedIndex = 1 Then '特売
                e.HasMorePages = xyLafTkPrint()
            ElseIf uriSyPage.SelectedIndex = 2 Then '精肉
                e.HasMorePages = xyLafSyPrint()
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
#End Region
End Class
