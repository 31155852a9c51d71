' Builds the category sales report as a new Excel workbook through late-bound COM automation,
' without a type-library reference. NpBunExcel loads the FS40 records into two parallel lists,
' opens Excel, has bunFormat prepare the sheet, and writes the title and header rows. It then
' writes one row per npView entry with daily and monthly sales, margin and margin rate, while
' adding them into running totals. A totals row follows, and printSetup runs on the same sheet.
' The Finally block releases the Excel COM object whether the method returns or rethrows.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

#Region " 分類別売上日報 "
    ''' <summary>
    ''' 分類別売上日報 【Excel】
    ''' </summary>
    Private Function NpBunExcel(ByRef npView As ArrayList) As Boolean

        ' FS40Array holds the fetched records and FS40Mei holds only their FS40010R codes, added
        ' in the same order, so an index found in FS40Mei also points at the matching record in
        ' FS40Array.
        Dim FS40Array As ArrayList
        Dim FS40Mei As ArrayList
        Dim FS40idx As Long
        Dim WRetu As Integer
        ' Index 0 holds the summed daily sales and index 1 the summed daily margin; WGokei holds
        ' the same pair for the monthly figures.
        Dim Gokei(1) As Long
        Dim WGokei(1) As Long
        Dim dRitsu As Single
        Dim mRitsu As Single

        Const DefaultSheetName As String = "Sheet1"
        ' These are Excel's own enumeration values, declared by hand because the late-bound object
        ' has no named constants.
        Const xlCenter As Integer = -4108
        Const xlEdgeTop As Integer = 8
        Const xlEdgeBottom As Integer = 9
        Const xlContinuous As Integer = 1

        Dim xlApp As New Object  '「参照設定」を使わずに Excel を操作します

        Dim i As Integer = 0

        Dim sQuery As String = Nothing           'SQL

        FS40Array = New ArrayList
        FS40Mei = New ArrayList
        FS40idx = 0
        dRitsu = 0.0
        mRitsu = 0.0
        WRetu = 0
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            'フェッチ
            sQuery = "select * from FS40" &
                     " order by FS40010"

            '品群マスタフェッチ関数コール
            If (FETCHCLS.fetchFS40(sQuery, FS40Array)) Then
                ' If the fetch fails, both lists stay empty, so every name lookup below returns -1
                ' and the name column is left blank.
                For i = 0 To FS40Array.Count - 1
                    FS40Mei.Add(FS40Array(i).FS40010R)
                Next
            End If

            'インスタンス作成
            xlApp = CreateObject("Excel.Application")
            With xlApp
                '新しいブックを追加
                .Workbooks.Add()

                With .Worksheets(DefaultSheetName)
                    'カレントワークシートに設定(選択した状態にする)
                    .Select()

                    ' When sheet formatting fails, the error is reported and all content writing
                    ' is skipped, but Excel is still shown and the method still returns True.
                    If (bunFormat(xlApp.Worksheets(DefaultSheetName)) = False) Then
                        Call errProc("frmNpUriage-NpBunExcel", "ｼｰﾄ定義に失敗しました。")
                    Else
                        ' The period caption is built from the form's date combo boxes as they are
                        ' displayed, without any validation here.
                        .Cells(1, 1).Value = cmbNen.Text & "年" & cmbMonth.Text & "月" & _
                                             cmbDay.Text & "日～" & cmbtoDay.Text & "日迄"

                        .Cells(2, 1).Value = Date.Today & "作成"

                        'タイトル
                        'タイトル「分類別売上日報」
                        With .Range(.Cells(1, 3), .Cells(1, 5))
                            .MergeCells = True
                            .HorizontalAlignment = xlCenter
                        End With
                        .Cells(1, 3).Value = "分類別売上日報"

                        '日報
                        With .Range(.Cells(3, 3), .Cells(3, 5))
                            .MergeCells = True
                            .HorizontalAlignment = xlCenter
                        End With
                        .Cells(3, 3).Value = "日報"

                        '月報
                        With .Range(.Cells(3, 6), .Cells(3, 8))
                            .MergeCells = True
                            .HorizontalAlignment = xlCenter
                        End With
                        .Cells(3, 6).Value = "月報"

                        .Cells(4, 1).Value = "コード"
                        .Cells(4, 2).Value = "分類名"
                        .Cells(4, 3).Value = "売上"
                        .Cells(4, 4).Value = "粗利"
                        .Cells(4, 5).Value = "粗利率"
                        .Cells(4, 6).Value = "売上"
                        .Cells(4, 7).Value = "粗利"
                        .Cells(4, 8).Value = "粗利率"

                        'レイアウト整理
                        .Range(.Cells(4, 1), .Cells(4, 8)).HorizontalAlignment = xlCenter

                        '罫線設定
                        With .Range(.Cells(4, 1), .Cells(4, 8))
                            .HorizontalAlignment = xlCenter
                            .Borders(xlEdgeTop).LineStyle = xlContinuous
                            .Borders(xlEdgeBottom).LineStyle = xlContinuous
                        End With

                        ' Data starts below the four header rows and advances two rows per written
                        ' entry, so three entries land on rows 5, 7 and 9, and the totals row on
                        ' 11.
                        WRetu = 5    '分類別開始行

                        For i = 0 To npView.Count - 1
                            ' Entries whose code compares equal to Nothing are skipped, and so are
                            ' entries with zero monthly sales and zero monthly margin, even when
                            ' their daily figures are non-zero.
                            If npView(i).viewCode <> Nothing Then
                                If npView(i).viewmKin <> 0 Or npView(i).viewmAra <> 0 Then   '月報にデータがあれば出力

                                    ' Text format keeps codes with leading zeros from being turned
                                    ' into numbers.
                                    .Cells(WRetu, 1).NumberFormat = "@"     '文字列形式
                                    .Cells(WRetu, 1).Value = npView(i).viewCode
                                    FS40idx = FS40Mei.IndexOf(npView(i).viewCode)  'ビュー上の品群コードに該当するマスタを特定
                                    If FS40idx <> -1 Then   '該当品群コードによりマスタの品群名取得
                                        .Cells(WRetu, 2).Value() = FS40Array(FS40idx).FS40020R
                                    End If

                                    ' Values are written as formatted strings rather than numbers,
                                    ' so 1234567 arrives in the cell as the text "1,234,567".
                                    .Cells(WRetu, 3).Value = Format(npView(i).viewdKin, "###,##0")
                                    .Cells(WRetu, 4).Value = Format(npView(i).viewdAra, "###,##0")
                                    ' The rate is computed only when both figures are non-zero,
                                    ' which also avoids dividing by zero; 50000 margin on 200000
                                    ' sales gives 25.00%.
                                    If npView(i).viewdKin <> 0 And npView(i).viewdAra <> 0 Then '売上、粗利とも0でない場合
                                        dRitsu = (npView(i).viewdAra / npView(i).viewdKin) * 100
                                    Else
                                        dRitsu = 0.0
                                    End If

                                    .Cells(WRetu, 5).Value = Format(dRitsu, "##0.00") & "%"
                                    .Cells(WRetu, 6).Value = Format(npView(i).viewmKin, "###,##0")
                                    .Cells(WRetu, 7).Value = Format(npView(i).viewmAra, "###,##0")
                                    If npView(i).viewmKin <> 0 And npView(i).viewmAra <> 0 Then
                                        mRitsu = (npView(i).viewmAra / npView(i).viewmKin) * 100
                                    Else
                                        mRitsu = 0.0
                                    End If

                                    .Cells(WRetu, 8).Value = Format(mRitsu, "##0.00") & "%"

                                    WRetu += 2    '次のレコードは1行空ける

                                    ' Totals include only the entries actually written, so the
                                    ' totals row matches the visible rows.
                                    Gokei(0) += npView(i).viewdKin
                                    Gokei(1) += npView(i).viewdAra
                                    WGokei(0) += npView(i).viewmKin
                                    WGokei(1) += npView(i).viewmAra

                                End If
                            End If
                            ' Progress is reported for every entry, including the skipped ones, so
                            ' the bar advances over the whole list.
                            Call barDisp("分類別売上日報", i, npView.Count - 1, Nothing)
                        Next

                        '合計
                        .Range(.Cells(WRetu, 2), .Cells(WRetu, 2)).HorizontalAlignment = xlCenter

                        '罫線設定（上）
                        .Range(.Cells(WRetu, 1), .Cells(WRetu, 8)).Borders(xlEdgeTop).LineStyle = xlContinuous

                        'タイトル
                        .Cells(WRetu, 2).Value = "◆◇　合計　◇◆"

                        'Gokei
                        .Cells(WRetu, 3).Value = Format(Gokei(0), "###,##0")
                        ' The totals row sits at the row after the last entry's spacing, directly
                        ' under the final blank line.
                        .Cells(WRetu, 4).Value = Format(Gokei(1), "###,##0")

                        ' The totals rate uses the same rule as the rows: 0% unless both totals
                        ' are non-zero.
                        If Gokei(0) <> 0 And Gokei(1) <> 0 Then
                            dRitsu = (Gokei(1) / Gokei(0)) * 100
                        Else
                            dRitsu = 0.0
                        End If

                        .Cells(WRetu, 5).Value = Format(dRitsu, "###0.00") & "%"

                        'WGokei
                        .Cells(WRetu, 6).Value = Format(WGokei(0), "###,##0")
                        .Cells(WRetu, 7).Value = Format(WGokei(1), "###,##0")

                        If WGokei(0) <> 0 And WGokei(1) <> 0 Then
                            mRitsu = (WGokei(1) / WGokei(0)) * 100
                        Else
                            mRitsu = 0.0
                        End If

                        .Cells(WRetu, 8).Value = Format(mRitsu, "###0.00") & "%"

                        '罫線設定（下）
                        .Range(.Cells(WRetu, 1), .Cells(WRetu, 8)).Borders(xlEdgeBottom).LineStyle = xlContinuous

                        ' Rows 1 to 3 are passed to printSetup as a range reference, along with
                        ' two zero arguments.
                        If Not printSetup(xlApp.Worksheets(DefaultSheetName), "$1:$3", 0, 0) Then
                            Call errProc("frmNpUriage-NyuBunExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                        End If

                        'フォントサイズ変更
                        .UsedRange.Font.Size = 10

                        'アクティブセルを設定
                        .Cells(4, 1).Select()

                        ' After the loop, this call passes Nothing as the title and zero counts,
                        ' with the report name in the last argument.
                        Call barDisp(Nothing, 0, 0, "分類別売上日報")
                    End If
                End With
                System.Windows.Forms.Cursor.Current = Cursors.Default
                ' Excel is made visible only after all writing, so the user never sees the sheet
                ' half-built.
                .Visible = True  'Excelを表示
            End With
            Return True
        Catch ex As Exception
            ' The exception is rethrown unchanged, and the Finally block still runs.
            Throw
        Finally
            '後始末
            If System.Runtime.InteropServices.Marshal.IsComObject(xlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlApp)
            xlApp = Nothing
            ' A forced collection lets the runtime finalise any remaining COM wrappers, such as
            ' the workbooks and cells reached through the late-bound calls.
            GC.Collect() 'ガーベッジコレクションを実行
        End Try

    End Function
#End Region

End Class
