' Writes a product ABC analysis report into a new Excel workbook through late-bound COM
' automation, which Option Strict Off permits on Object values. abcExcel starts Excel and has
' abcFormat and abcHeader prepare Sheet1. It then writes ranked rows from row 4 up to the count
' chosen in cmbLimit, followed by two summary rows taken from the last two list entries. Finally
' it applies page setup and hands the visible workbook to the user. Helper failures are reported
' through errProc, and progress is reported through barDisp.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form
#Region "EXCEL商品ABC分析表出力"
    ''' <summary>
    ''' Returns True whenever no exception occurs, even if a helper failed and errProc was called.
    ''' The list must hold at least two entries, because the summary rows read Count-2 and Count-1.
    ''' </summary>
    Private Function abcExcel(ByRef bunSkData As System.Collections.ArrayList) As Boolean

        ' If CreateObject throws, exApp stays a plain Object, so IsComObject in Finally is False
        ' and no release is attempted.
        Dim exApp As New Object
        Dim wkSheet1 As Object

        ' i indexes the list and j counts written data rows for the limit check; j starts at 0.
        Dim i, j As Integer
        Dim wkRow As Long

        Dim Kdou As Single = 0


        Try
            'MOUSEﾎﾟｲﾝﾀを砂時計にする
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            exApp = CreateObject("Excel.Application")
            With exApp
                '新しいWorkBookを開く
                .Workbooks.Add()
                'ｼｰﾄの指定
                wkSheet1 = .Worksheets("Sheet1")
                '既に存在しているシートを選択している
                wkSheet1.Select()

                If Not abcFormat(exApp.Worksheets("Sheet1")) Then
                    errProc("frmUriBunseki-abcExcel", "ｼｰﾄ定義に失敗しました。")
                Else
                    If Not abcHeader(exApp.Worksheets("Sheet1")) Then
                        errProc("frmUriBunseki-abcExcel", "見出し作成に失敗しました。")
                    Else
                        'データ出力
                        wkRow = 4
                        For i = 0 To bunSkData.Count - 1
                            ' The limit counts rows written, not list indexes; with cmbLimit "20",
                            ' j may reach 19, so rows 4 to 23 are filled. Non-numeric text makes
                            ' CInt throw, and that exception is rethrown.
                            If Not j <= (CInt(Me.cmbLimit.Text) - 1) Then
                                Exit For
                            Else
                                ' The first entry without a buncode ends the ranked section, even
                                ' if the limit has not been reached.
                                If bunSkData.Item(i).buncode <> Nothing Then
                                    wkSheet1.Cells(wkRow, 1).Value = bunSkData.Item(i).bunNo
                                Else
                                    Exit For
                                End If
                                wkSheet1.Cells(wkRow, 2).Value = bunSkData.Item(i).bunname
                                If bunSkData.Item(i).buncode <> Nothing Then
                                    wkSheet1.Cells(wkRow, 3).Value = Format(bunSkData.Item(i).bunSu, "####0")
                                End If
                                wkSheet1.Cells(wkRow, 4).Value = Format(bunSkData.Item(i).bunUkin, "#,##0")
                                wkSheet1.Cells(wkRow, 5).Value = Format(bunSkData.Item(i).bunAkin, "#,##0")
                                wkSheet1.Cells(wkRow, 6).Value = Format(bunSkData.Item(i).bunAritu, "###0.00") & "%"
                                wkSheet1.Cells(wkRow, 7).Value = Format(bunSkData.Item(i).bunKosei, "###0.00") & "%"
                                wkSheet1.Cells(wkRow, 8).Value = Format(bunSkData.Item(i).bunRkousei, "###0.00") & "%"
                                ' -4108 is Excel's xlCenter, which centers the rank cell.
                                wkSheet1.Range(wkSheet1.Cells(wkRow, 9), wkSheet1.Cells(wkRow, 9)).HorizontalAlignment = -4108 '中央
                                wkSheet1.Cells(wkRow, 9).Value = bunSkData.Item(i).bunRank
                                wkSheet1.Cells(wkRow, 10).Value = Format(bunSkData.Item(i).bunKoseiSub, "###0.00") & "%"
                                wkRow = wkRow + 1
                                j = j + 1
                            End If
                            '進行状況表示
                            Call barDisp("商品ＡＢＣ分析表", i, CInt(cmbLimit.Text))
                        Next

                        '合計の表示
                        i = bunSkData.Count - 2
                        ' The total row goes directly below the last ranked row and comes from the
                        ' second-to-last entry; with 50 entries that is index 48, whatever index
                        ' the loop stopped at.
                        wkSheet1.Cells(wkRow, 2).Value = bunSkData.Item(i).bunname
                        wkSheet1.Cells(wkRow, 4).Value = Format(bunSkData.Item(i).bunUkin, "#,##0")
                        wkSheet1.Cells(wkRow, 5).Value = Format(bunSkData.Item(i).bunAkin, "#,##0")
                        wkSheet1.Cells(wkRow, 6).Value = Format(bunSkData.Item(i).bunAritu, "###0.00") & "%"
                        wkSheet1.Cells(wkRow, 7).Value = Format(bunSkData.Item(i).bunKosei, "###0.00") & "%"
                        wkSheet1.Cells(wkRow, 8).Value = Format(bunSkData.Item(i).bunRkousei, "###0.00") & "%"
                        wkSheet1.Cells(wkRow, 10).Value = Format(bunSkData.Item(i).bunKoseiSub, "###0.00") & "%"
                        'その他の計
                        i = bunSkData.Count - 1
                        ' The second summary row sits one row lower; border 8 (top edge) and
                        ' border 9 (bottom edge), with LineStyle 1, frame it across columns 1 to
                        ' 10.
                        wkRow = wkRow + 1
                        wkSheet1.Range(wkSheet1.Cells(wkRow, 1), wkSheet1.Cells(wkRow, 10)).Borders(8).LineStyle = 1
                        wkSheet1.Cells(wkRow, 2).Value = bunSkData.Item(i).bunname
                        wkSheet1.Cells(wkRow, 4).Value = Format(bunSkData.Item(i).bunUkin, "#,##0")
                        wkSheet1.Cells(wkRow, 5).Value = Format(bunSkData.Item(i).bunAkin, "#,##0")
                        wkSheet1.Cells(wkRow, 6).Value = Format(bunSkData.Item(i).bunAritu, "###0.00") & "%"
                        wkSheet1.Range(wkSheet1.Cells(wkRow, 1), wkSheet1.Cells(wkRow, 10)).Borders(9).LineStyle = 1

                        ' "$1:$2" makes rows 1 and 2 repeat as print titles on every page. A
                        ' failure here is only logged, and the sheet is still shown.
                        If Not printSetup(exApp.Worksheets("Sheet1"), "$1:$2", 0, 0) Then
                            errProc("frmUriBunseki-abcExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        'フォントサイズを10に設定
                        wkSheet1.UsedRange.Font.Size = 10
                        wkSheet1.Cells(3, 1).Select()
                        Call barDisp(, , , "商品ＡＢＣ分析表")
                    End If
                End If

                wkSheet1 = Nothing
                'MOUSEﾎﾟｲﾝﾀを元に戻す
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                'Excelアプリケーション表示
                .Visible = True
            End With

            abcExcel = True

        Catch ex As Exception
            ' Rethrows with the original stack, and Finally still runs.
            Throw
        Finally
            'WorkSheetの解放
            If System.Runtime.InteropServices.Marshal.IsComObject(exApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(exApp)
            exApp = Nothing
            System.GC.Collect()
        End Try

    End Function
#End Region
End Class
