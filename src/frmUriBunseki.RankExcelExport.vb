' Builds a ranked report in a new Excel workbook through late-bound COM automation, which needs
' Option Strict Off, and then hands the visible workbook to the user. jyuniExcel first calls
' jyuniFormat and then jyuniHeader on Sheet1, writes the ranked entries from row 4 on, and adds
' the list's last two entries as trailing rows. It then calls printSetup. Excel errors go back to
' the caller, and the application reference is released in Finally either way.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.FileIO
Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form

    Private Function jyuniExcel(ByRef bunSkDataTk As ArrayList) As Boolean
        'Byrefに変更
        Dim i As Integer, j As Integer, k As Integer
        Dim cnt As Long
        Dim objExcelSheet As Object
        ' The variable starts as a plain Object, so if CreateObject fails, IsComObject in Finally
        ' is false and nothing is released.
        Dim objExcelApp As New Object

        i = 0
        cnt = 0
        j = 0
        Dim tmpVal As Single = 0.0F

        Try

            Cursor.Current = Cursors.WaitCursor

            '23/11/21 Excelプロセスが起動されたままになる件の対策
            objExcelApp = CreateObject("Excel.Application")

            With objExcelApp
                .Workbooks.Add()
                objExcelSheet = .Worksheets("Sheet1")   'シート選択
                objExcelSheet.Select()

                ' A format or header failure is only reported through errProc, and the data rows
                ' are then skipped.
                If Not jyuniFormat(objExcelApp.Worksheets("Sheet1")) Then
                    errProc("frmUriBunseki-jyuniExcel", "ｼｰﾄ定義に失敗しました。")
                Else

                    'タイトル等作成
                    If Not jyuniHeader(objExcelApp.Worksheets("Sheet1")) Then
                        errProc("frmUriBunseki-jyuniExcel", "見出し作成に失敗しました。")
                    Else

                        'データ取得用CNT
                        cnt = 4

                        ' Rows 1 to 3 belong to the header, so data starts at row 4. For example,
                        ' a cmbLimit of "10" allows at most ten rows, 4 through 13. The loop ends
                        ' early at the first entry whose bunNo is 0.
                        For i = 0 To bunSkDataTk.Count - 1
                            ' CType throws if cmbLimit holds no number, and that exception is
                            ' rethrown to the caller.
                            If j > CType(cmbLimit.Text, Integer) - 1 Then
                                Exit For
                            End If

                            If bunSkDataTk(i).bunNo <> 0 Then
                                With objExcelSheet
                                    .Cells(cnt, 1).Value = bunSkDataTk(i).bunNo
                                    .Cells(cnt, 2).Value = bunSkDataTk(i).bunname
                                    ' Cells get preformatted strings, not numbers: 1234567 becomes
                                    ' "1,234,567", and a ratio of 12.5 becomes "12.50%".
                                    .Cells(cnt, 3).Value = Format(bunSkDataTk(i).bunUkin, "#,##0")
                                    .Cells(cnt, 4).Value = Format(bunSkDataTk(i).bunAkin, "#,##0")
                                    .Cells(cnt, 5).Value = Format(bunSkDataTk(i).bunAritu, "###0.00") & "%"
                                    .Cells(cnt, 6).Value = Format(bunSkDataTk(i).bunKosei, "###0.00") & "%"
                                    .Cells(cnt, 7).Value = Format(bunSkDataTk(i).bunKoseiSub, "###0.00") & "%"

                                    j = j + 1

                                End With

                                cnt = cnt + 1
                                barDisp("得意先順位表", i, CType(cmbLimit.Text, Integer), Nothing)
                            Else
                                Exit For
                            End If
                        Next

                        '<<23/11/08 Excelを縦長にする際、その他売上の際にmin値を一旦ずらす
                        i = bunSkDataTk.Count() - 2
                        ' The second-to-last entry goes on the row just after the last ranked row,
                        ' with column 1 left blank. The list needs at least two entries, or these
                        ' indexes fail.
                        With objExcelSheet
                            .Cells(cnt, 2).Value = bunSkDataTk(i).bunname
                            .Cells(cnt, 3).Value = Format(bunSkDataTk(i).bunUkin, "#,##0")
                            .Cells(cnt, 4).Value = Format(bunSkDataTk(i).bunAkin, "#,##0")
                            .Cells(cnt, 5).Value = Format(bunSkDataTk(i).bunAritu, "###0.00") & "%"
                            .Cells(cnt, 6).Value = Format(bunSkDataTk(i).bunKosei, "###0.00") & "%"
                            .Cells(cnt, 7).Value = Format(bunSkDataTk(i).bunKoseiSub, "###0.00") & "%"
                        End With

                        ' The last entry goes one row lower. Borders(8) and Borders(9) are the top
                        ' and bottom edges, and LineStyle 1 draws a continuous line that frames
                        ' columns 1 to 7. Only columns 2 to 5 are filled on this row.
                        i = bunSkDataTk.Count() - 1
                        cnt = cnt + 1

                        With objExcelSheet
                            '罫線を引く
                            .Range(.Cells(cnt, 1), .Cells(cnt, 7)).Borders(8).LineStyle = 1
                            .Cells(cnt, 2).Value = bunSkDataTk(i).bunname
                            .Cells(cnt, 3).Value = Format(bunSkDataTk(i).bunUkin, "#,##0")
                            .Cells(cnt, 4).Value = Format(bunSkDataTk(i).bunAkin, "#,##0")
                            .Cells(cnt, 5).Value = Format(bunSkDataTk(i).bunAritu, "###0.00") & "%"
                            .Range(.Cells(cnt, 1), .Cells(cnt, 7)).Borders(9).LineStyle = 1
                            '>>

                        End With

                        '2020/11/11
                        If Not printSetup(objExcelApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                            ' A page-setup failure is only reported, and the font change and
                            ' display still run.
                            errProc("frmUriBunseki-yuniExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        ' The font size is set after all writes, so UsedRange covers every filled
                        ' cell.
                        objExcelSheet.UsedRange.Font.Size = 10
                        objExcelSheet.Cells(3, 1).select
                        barDisp(Nothing, 0, 0, "得意先順位表")

                    End If
                End If

                objExcelSheet = Nothing

                Cursor.Current = Cursors.Default
                ' Excel stays open and visible, so the user owns the workbook; only this code's
                ' reference is released.
                .Visible = True
            End With
            Return True

        Catch ex As Exception

            Throw

        Finally
            '23/11/21
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcelApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcelApp)
            objExcelApp = Nothing

            ' A forced collection clears leftover COM wrappers that were never released one by
            ' one, such as the ones from Worksheets and Workbooks.
            GC.Collect()

        End Try
    End Function

End Class
