' Builds an Excel workbook through late-bound COM automation, with one worksheet for each entry of
' FS41ArrayList that passes tanPrtOk and 内訳Set, filled with the per-customer sales and
' gross-profit rows held in tanMeiArrayList. Customer names come from FT10 records: a parallel
' list of their codes is built in the same order, so a code's position found there indexes the
' matching record. Each sheet is formatted by tanFormat, headed by tanExcelHeader and page-set by
' printSetup. Afterwards, default sheets still named "Sheet…" are deleted and Excel is shown.
Option Strict Off
Option Explicit On

Partial Public Class frmUriTanto
	Inherits System.Windows.Forms.Form
	
    '/// <summary>
    '/// 担当得意先内訳表（ｴｸｾﾙ） V2.1.0
    '/// </summary>
    Private Function tanTkExcel(ByRef FS41ArrayList As ArrayList) As Boolean

        'Excel定義
        Dim XlApp As Object = New Object
        Dim XlBook As Object = New Object

        Dim i% = 0
        Dim k& = 0
        Dim m& = 1

        '          //ｶｳﾝﾄ
        Dim flag As Boolean = False
        ' Counts the sheets finished so far: the current sheet is Worksheets(sconut + 1), and
        ' Worksheets(sconut) is the last one completed.
        Dim sconut% = 0
        Dim druri As Long = 0
        Dim drara As Long = 0
        Dim uriMit As Single = 0
        Dim motoArrayList As New ArrayList
        Dim seleet As String = Nothing
        ' Holds only the FT10010R codes, in the same order as motoArrayList, so an IndexOf result
        ' n is also the index of that record in motoArrayList.
        Dim tanMOkArrayList As New ArrayList
        Dim n& = 0

        Try

            '//結果表示 2015.08.21
            seleet = "select * from FT10 order by FT10010"

            '//元の得意先順 2015.08.21
            If (FETCHCLS.fetchFT10(seleet, motoArrayList)) Then
                ' If fetchFT10 returns False, both lists stay empty, so every name lookup below
                ' gives -1 and column 2 is left blank.
                For i = 0 To motoArrayList.Count - 1

                    tanMOkArrayList.Add(motoArrayList(i).FT10010R)

                Next
            End If

            'Excel定義
            XlApp = CreateObject("Excel.Application")
            ' Alerts are off so that sheet.Delete at the end runs without a confirmation prompt.
            XlApp.Application.DisplayAlerts = False 'Excelの警告メッセージを非表示
            With XlApp
                .Workbooks.Add()

                For i = 0 To FS41ArrayList.Count - 1

                    'DispのFLGの確認
                    If (tanPrtOk(FS41ArrayList, i) = True) Then

                        '新しい内訳表か？ 1:新, 2:同
                        If (内訳Set(i)) Then

                            Cursor.Current = Cursors.WaitCursor

                            ' The first sheet reuses the default Sheet1 and renames it. Later
                            ' sheets are added after the last finished one; for example, with
                            ' sconut = 2 the new sheet follows Worksheets(2) and becomes
                            ' Worksheets(3).
                            Select Case sconut
                                ' //印刷種類が1件目の場合"Sheet"変更
                                Case 0
                                    .Worksheets("Sheet1").Name = FS41ArrayList(i).tanname
                                Case Else
                                    .Worksheets().Add(after:=.Worksheets(sconut))
                                    .ActiveSheet.Name = FS41ArrayList(i).tanname
                            End Select

                            'ヘッダー設定
                            If (tanFormat(XlApp.WorkSheets(sconut + 1)) = False) Then
                                errProc("frmUriTanto-tanTkExcel", "ｼｰﾄ定義に失敗しました。")
                            Else
                                ' Rows 1 to 3 are the header area (the same rows later passed as
                                ' print titles); m is raised before each write, so the first data
                                ' row is 4.
                                m = 3
                                '得意先累計
                                druri = CType(FS41ArrayList(CInt(i)).tanRuri, Long)
                                drara = CType(FS41ArrayList(CInt(i)).tanRara, Long)

                                'ヘッダー部分
                                With .WorkSheets(sconut + 1)

                                    '全部表示
                                    For k = 0 To tanMeiArrayList.Count - 1

                                        '値の設定
                                        If (m = 3) Then
                                            ' Runs only on the first pass, while m is still 3, so
                                            ' the header is written once; an empty tanMeiArrayList
                                            ' leaves the sheet without a header.
                                            If (tanExcelHeader(XlApp.WorkSheets(sconut + 1), FS41ArrayList, i) = False) Then
                                                errProc("frmUriTanto-tanTkExcel", "ヘッダー作成に失敗しました。")
                                            End If
                                        End If

                                        m = m + 1
                                        ' Text format keeps codes with leading zeros as typed.
                                        .Cells(m, 1).NumberFormat = "@"
                                        .Cells(m, 1).Value = tanMeiArrayList(k).tanMCode

                                        '//コードの比較
                                        If (tanMeiArrayList.Count - 1 <> k) Then
                                            n = tanMOkArrayList.IndexOf(tanMeiArrayList(k).tanMCode)
                                            If (n <> -1) Then
                                                .Cells(m, 2).Value = motoArrayList(n).FT10060R
                                            End If
                                        Else

                                            .Cells(m, 2).Value = "◆◇　合計　◇◆"

                                        End If

                                        .Cells(m, 3).Value = Format(tanMeiArrayList.Item(k).tanMMuri, "#,##0")
                                        .Cells(m, 4).Value = Format(tanMeiArrayList.Item(k).tanMMara, "#,##0")
                                        ' The ratio is 0 when either value is 0, which avoids
                                        ' dividing by zero. For example, sales 200,000 and gross
                                        ' 50,000 give 25.00%.
                                        If ((tanMeiArrayList(k).tanMMuri <> 0) And (tanMeiArrayList(k).tanMMara <> 0)) Then
                                            uriMit = ((tanMeiArrayList(k).tanMMara / tanMeiArrayList(k).tanMMuri) * 100)
                                        Else
                                            uriMit = 0
                                        End If
                                        .Cells(m, 5).Value = Format(uriMit, "###0.00") & "%"

                                        '得意先の売上・粗利を表示
                                        .Cells(m, 6).Value = Format(tanMeiArrayList.Item(k).tanMRuri, "###,##0")
                                        .Cells(m, 7).Value = Format(tanMeiArrayList.Item(k).tanMRara, "###,##0")

                                        If ((tanMeiArrayList(k).tanMRuri <> 0) And (tanMeiArrayList(k).tanMRara <> 0)) Then
                                            uriMit = ((tanMeiArrayList(k).tanMRara / tanMeiArrayList(k).tanMRuri) * 100)
                                        Else
                                            uriMit = 0
                                        End If
                                        .Cells(m, 8).Value = Format(uriMit, "###0.00") & "%"

                                        '構成比（売上）
                                        If ((tanMeiArrayList(k).tanMRuri <> 0) And (druri <> 0)) Then
                                            uriMit = ((tanMeiArrayList(k).tanMRuri / druri) * 100)
                                        Else
                                            uriMit = 0
                                        End If
                                        .Cells(m, 9).Value = Format(uriMit, "###0.00") & "%"

                                        '構成比（粗利）
                                        If ((tanMeiArrayList(k).tanMRara <> 0) And (drara <> 0)) Then
                                            uriMit = ((tanMeiArrayList(k).tanMRara / drara) * 100)
                                        Else
                                            uriMit = 0
                                        End If
                                        .Cells(m, 10).Value = Format(uriMit, "###0.00") & "%"

                                    Next

                                    ' //印刷設定
                                    If (printSetup(XlApp.WorkSheets(sconut + 1), "$1:$3", m, 10) = False) Then
                                        errProc("frmUriTanto-tanTkExcel", "ページ設定に失敗しました。")
                                    End If

                                    .Cells(2, 1).Select()
                                    .UsedRange.Font.Size = 10

                                    ' Raised only after a sheet is completed, which keeps the
                                    ' sheet index and the After: target in step.
                                    sconut = sconut + 1

                                End With

                            End If

                        End If

                    End If
                    ' Progress advances for every entry, including ones that produced no sheet.
                    Call barDisp("担当者得意先内訳表", i, FS41ArrayList.Count, Nothing)
                Next
            End With

            ' If no sheet was built, Excel is never made visible and alerts stay off.
            If sconut > 0 Then

                For Each sheet As Object In XlApp.Worksheets
                    ' Removes the default sheets left unused; a staff sheet whose tanname begins
                    ' with "Sheet" would be deleted too.
                    If (Strings.Left(sheet.Name, 5) = "Sheet") Then
                        sheet.Delete()
                    End If
                Next

                Call barDisp(Nothing, 0, 0, "担当者得意先内訳表")

                XlApp.Application.DisplayAlerts = True
                '最初のシートをセット
                XlApp.Worksheets(1).Select()
                XlApp.Visible = True

            End If

            Cursor.Current = Cursors.Default
            Return True

        Catch ex As Exception
            ' Rethrows with the original stack; the Finally block still runs.
            Throw
        Finally

            '解放
            If System.Runtime.InteropServices.Marshal.IsComObject(XlApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(XlApp)
            XlApp = Nothing

            '最後に
            GC.Collect()

        End Try
    End Function

End Class
