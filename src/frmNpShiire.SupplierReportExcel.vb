' Builds a supplier daily report ("仕入日報") in a new Excel workbook through late-bound COM
' automation. It first loads FS10 rows so that codes can be matched to category names. It then
' writes title and header rows and one row for each qualifying npView entry, keeping running
' totals. It ends with a total row and page setup, then hands the visible workbook to the user.
' barDisp reports progress during the loop and is reset at the end, and the COM reference is
' released in Finally whatever the outcome.
Partial Public Class frmNpShiire
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' メイン処理(エクセル出力)
    ''' </summary>
    ''' <param name="npView">表示データ</param>
    ''' <returns>True:出力成功 False:出力失敗</returns>
    ''' <remarks></remarks>
    Private Function NpShiExcel(ByRef npView As ArrayList) As Boolean

        Dim objExcel As New Object
        Dim i As Integer
        Dim j As Long
        Dim arrFS10 As New ArrayList
        Dim arrFS10R As New ArrayList
        Dim strSQL As String = Nothing
        Dim shtUse As Integer
        Dim W_Bal As Single, W_Bal2 As Single

        Dim bTDK As Long        'BT当月残/循環器
        Dim bTFK As Long        'BT前月残/循環器

        Try
            '◆◆◆ 12/4 分類名取得のため追加 START ◆◆◆
            strSQL = "select * from FS10 order by FS10010"
            ' If fetchFS10 fails, arrFS10R stays empty, so every lookup at IndexOf returns -1 and
            ' the category-name column is left blank.
            If fetchFS10(strSQL, arrFS10) Then
                For i = 0 To arrFS10.Count - 1
                    arrFS10R.Add(arrFS10.Item(i).FS10010R)
                Next
            End If
            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            objExcel = CreateObject("Excel.Application")
            objExcel.Workbooks.Add()

            With objExcel.Worksheets("Sheet1")
                '○ 2012/07/19 エクセル2010対応 Start >>>>>
                'シートを選択した状態にしておく
                .Select()
                '○ 2012/07/19 エクセル2010対応 End <<<<<

                'ページの設定
                If Not NpShiFormat(objExcel.Worksheets("Sheet1")) Then
                    ' On a format failure nothing is written, but Excel is still shown and the
                    ' function still returns True.
                    errProc("frmNpShiire-NpShiExcel", "ｼｰﾄ定義に失敗しました。")
                Else

                    '2008/8/27 Add start
                    '見出し（出力年月日）の作成
                    .Cells(1, 1).Value = cmbNen.Text & "年" & _
                            cmbMonth.Text & "月" & _
                             cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"

                    'タイトル作成日付
                    .Cells(2, 1).Value = Date.Today & "作成"

                    '見出し（タイトル）の作成
                    .Cells(1, 2).Value = "仕入日報"

                    With .Range(.Cells(1, 2), .Cells(1, 3))
                        ' 開始行、列、終了行、列
                        .MergeCells = True
                        ' -4108 is Excel's centre alignment; Borders 8 and 9 are the top and
                        ' bottom edges, and LineStyle 1 is a continuous line.
                        .HorizontalAlignment = -4108
                    End With

                    'ページの設定
                    .Cells(3, 1).Value = "コード"
                    .Cells(3, 2).Value = "分類名"
                    .Cells(3, 3).Value = "日報"
                    .Cells(3, 4).Value = "月報"
                    With .Range(.Cells(3, 1), .Cells(3, 4))
                        .HorizontalAlignment = -4108
                        .Borders(8).LineStyle = 1
                        .Borders(9).LineStyle = 1
                    End With

                    ' Data starts under the three title and header rows.
                    shtUse = 4

                    For i = 0 To npView.Count - 1

                        '2008/08/20  Add Start Artemis5.0 項目追加のため
                        If npView(i).viewCode <> Nothing AndAlso _
                            npView(i).viewmKin <> 0 Then

                            ' Text format keeps codes exactly as given, such as leading zeros.
                            .Cells(shtUse, 1).NumberFormat = "@"            '書式設定（文字）
                            .Cells(shtUse, 1).Value = npView(i).viewCode

                            j = arrFS10R.IndexOf(npView(i).viewCode)

                            If j <> -1 Then
                                .Cells(shtUse, 2).Value = arrFS10.Item(CInt(j)).FS10060R
                            End If

                            ' Format turns the amounts into strings, so the cells hold text such
                            ' as "1,234" rather than numbers.
                            .Cells(shtUse, 3).Value = (Format(npView(i).viewdKin, "###,##0"))
                            .Cells(shtUse, 4).Value = (Format(npView(i).viewmKin, "###,##0"))

                            'BT循環器関連の処理 2007/3/16
                            shtUse = shtUse + 2

                            ' Only printed rows are summed, so an entry with a daily amount but a
                            ' zero monthly amount adds to neither total.
                            bTDK = bTDK + npView(i).viewdKin
                            bTFK = bTFK + npView(i).viewmKin


                            '2008/08/20  Add End  Artemis5.0 項目追加のため

                        End If

                        ' Progress advances for every input item, skipped ones included.
                        barDisp("仕入日報", i, npView.Count - 1, Nothing)
                    Next i

                    'BT合計
                    .Range(.Cells(shtUse, 2), .Cells(shtUse, 2)).HorizontalAlignment = -4108
                    ' The total row sits two rows below the last entry, or on row 4 when nothing
                    ' was printed.
                    .Range(.Cells(shtUse, 1), .Cells(shtUse, 4)).Borders(8).LineStyle = 1

                    .Cells(shtUse, 2).Value = "◆◇　合計　◇◆"

                    .Cells(shtUse, 3).Value = Format(bTDK, "###,##0")
                    .Cells(shtUse, 4).Value = Format(bTFK, "###,##0")

                    .Range(.Cells(shtUse, 1), .Cells(shtUse, 4)).Borders(9).LineStyle = 1

                    'ページの設定(高さ)
                    If Not printSetup(objExcel.Worksheets("Sheet1"), "$1:$3", 0, 0) Then
                        errProc("frmNpShiire-NyuBunExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                    End If
                    .UsedRange.Font.Size = 10
                    .Cells(4, 1).Select()

                    'プログレスバー初期化
                    Call barDisp(Nothing, 0, 0, "仕入日報")
                End If

            End With

            Cursor.Current = System.Windows.Forms.Cursors.Default
            ' Excel is left visible so the workbook stays open for the user after the reference is
            ' released.
            objExcel.Visible = True

            Return True

        Catch ex As Exception
            ' The exception is rethrown unchanged to the caller, and Finally still runs first.
            Throw
        Finally

            'ワークシートのクリーンアップ
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            objExcel = Nothing
            ' A forced collection lets the runtime finalise the remaining COM wrappers from the
            ' Worksheets, Range and Cells calls.
            GC.Collect()

        End Try

    End Function

End Class
