' Exports the customer or supplier master list to a new Excel workbook for viewing, printing or
' preview. sheetPrint picks the table from the selected tab, builds a query ordered by
' sortKeySetMT10, and loads the rows into an ArrayList through fetchFT10 or fetchFS10. It writes a
' merged title in row 1, headings in row 2 and one record per row from row 3, turning coded fields
' into text with shimeChar, sightName, zeiName and hData and reporting progress with barDisp.
' printSetup must succeed before the final font and column-width formatting is applied; Excel is
' then shown and can open a print preview. Option Strict is off because the Excel object and the
' ArrayList items are used through late binding.
Option Strict Off
Option Explicit On

Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    'Excelﾃﾞｰﾀの書込み
    Private Function sheetPrint(Optional ByVal previewFlag As Boolean = False) As Boolean

        '変数の初期化
        Dim xlsApp As Object = New Object
        ' Holds the customer records from fetchFT10; its items are read by member name, which
        ' needs late binding.
        Dim rec10Arr As New ArrayList
        ' Holds the supplier records from fetchFS10, used only in the second branch.
        Dim rec20Arr As New ArrayList

        Dim i As Integer
        Dim sqlStr As String

        sqlStr = Nothing

        i = 0
        ' The Catch only rethrows, so any COM or database error reaches the caller with its stack
        ' intact.
        Try
            ' Tab index 0 exports customers (FT10, 16 columns including the person-in-charge
            ' column); any other index exports suppliers (FS10, 15 columns with no such column).
            If selTab.SelectedIndex = 0 Then
                '得意先

                '印刷ﾃﾞｰﾀの取得
                sqlStr = "select * from FT10"

                'Sort順
                sqlStr = sqlStr & " order by " & sortKeySetMT10()

                '仮想テーブルの作成
                If Not fetchFT10(sqlStr, rec10Arr) Then
                    ' When the fetch reports no rows, no Excel instance is started and the
                    ' function still falls through to Return True.
                    MsgBox("印刷データがありません", MsgBoxStyle.Exclamation, "取引先作成")
                Else
                    Cursor.Current = Cursors.WaitCursor

                    'ｴｸｾﾙｵﾌﾞｼﾞｪｸﾄｽﾀｰﾄ
                    xlsApp = CreateObject("Excel.Application")

                    '新しいworkbookを開く
                    With xlsApp
                        ' The new workbook must contain a sheet named "Sheet1", because every
                        ' later write addresses that name.
                        .Workbooks.Add()
                        With .Worksheets("Sheet1")
                            .Select()
                            ' -4108 is Excel's centre-alignment constant; it is passed as a number
                            ' because late binding has no access to the named enum.
                            With .Range(.Cells(1, 1), .Cells(1, 3))
                                .MergeCells = True        'ﾀｲﾄﾙ
                                .HorizontalAlignment = -4108          '中央寄せ
                                .Value = "得意先一覧"
                            End With
                            ' Columns 15 and 16 hold the two rounding fields, so one merged cell
                            ' above them groups their headings 金 and 税.
                            With .Range(.Cells(1, 15), .Cells(1, 16))
                                .MergeCells = True          '端数
                                .HorizontalAlignment = -4108          '中央寄せ
                                .Value = "端数"
                            End With
                            With .Range(.Cells(2, 1), .Cells(2, 16))
                                .HorizontalAlignment = -4108          '中央寄せ
                            End With

                            .Cells(2, 1).Value = "コード"
                            .Cells(2, 2).Value = "得意先名"
                            .Cells(2, 3).Value = "フリガナ"
                            .Cells(2, 4).Value = "担当者C"
                            .Cells(2, 5).Value = "郵便番号"
                            .Cells(2, 6).Value = "住所１"
                            .Cells(2, 7).Value = "住所２"
                            .Cells(2, 8).Value = "Tel"
                            .Cells(2, 9).Value = "Fax"
                            .Cells(2, 10).Value = "Mail"
                            .Cells(2, 11).Value = "締日"
                            .Cells(2, 12).Value = "約定"
                            .Cells(2, 13).Value = "税通知"
                            .Cells(2, 14).Value = "期首残高"
                            .Cells(2, 15).Value = "金"
                            .Cells(2, 16).Value = "税"

                            ' Row i + 3 skips the title row and the heading row, so record 0 lands
                            ' on row 3.
                            For i = 0 To rec10Arr.Count - 1
                                'コード
                                .Cells(i + 3, 1).NumberFormat = "@"
                                ' The cell is set to text format before the value is written, so a
                                ' code such as "00123" keeps its leading zeros.
                                .Cells(i + 3, 1).Value = rec10Arr(i).FT10010R
                                '得意先名
                                .Cells(i + 3, 2).Value = rec10Arr(i).FT10060R
                                'フリガナ
                                .Cells(i + 3, 3).Value = rec10Arr(i).FT10070R
                                '担当者C
                                sqlStr = Nothing
                                ' Reads the name of the person in charge from FS41 by matching the
                                ' record's FT10020R.
                                sqlStr = "select FS41030 as itemName from FS41 where FS41010 = '"

                                ' Each single quote is doubled so the value stays one SQL string
                                ' literal; for example O'K becomes O''K.
                                sqlStr &= Replace(CStr(rec10Arr(i).FT10020R), "'", "''") & "'"
                                ' The code and the looked-up name are joined with no separator.
                                .Cells(i + 3, 4).Value = rec10Arr(i).FT10020R & FETCHCLS.NameSet(sqlStr)
                                '郵便番号
                                .Cells(i + 3, 5).Value = rec10Arr(i).FT10080R
                                '住所１
                                .Cells(i + 3, 6).Value = rec10Arr(i).FT10090R
                                '住所２
                                .Cells(i + 3, 7).NumberFormat = "@"
                                ' Set to text format so Excel does not turn an address line into a
                                ' number or date.
                                .Cells(i + 3, 7).Value = rec10Arr(i).FT10100R
                                'Tel
                                .Cells(i + 3, 8).Value = rec10Arr(i).FT10110R
                                'Fax
                                .Cells(i + 3, 9).Value = rec10Arr(i).FT10120R
                                'Mail
                                .Cells(i + 3, 10).Value = rec10Arr(i).FT10130R
                                '締日
                                .Range(.Cells(i + 3, 11), .Cells(i + 3, 12)).HorizontalAlignment = -4152 '右寄せ
                                ' -4152 on the previous line is Excel's right-alignment constant,
                                ' applied to both the closing-day and terms cells.
                                .Cells(i + 3, 11).Value = shimeChar(rec10Arr(i).FT10140R)
                                '約定
                                .Cells(i + 3, 12).Value = sightName(Strings.Left(rec10Arr(i).FT10150R & Space(1), 1)) & _
                                                            shimeChar(Strings.Right(rec10Arr(i).FT10150R, Math.Max(Len(rec10Arr(i).FT10150R) - 1, 0)))
                                '税通知
                                .Cells(i + 3, 13).Value = zeiName(rec10Arr(i).FT10160R, False)
                                '期首残高
                                .Cells(i + 3, 14).Value = Format(rec10Arr(i).FT10170R, "###,##0")
                                '端数
                                .Cells(i + 3, 15).Value = hData(rec10Arr(i).FT10030R)
                                .Cells(i + 3, 16).Value = hData(rec10Arr(i).FT10040R)
                                ' 終了表示
                                barDisp("得意先一覧", i, rec10Arr.Count)
                            Next

                            ' Passes rows 1 and 2 as "$1:$2" with the same sheet. On failure the
                            ' error is reported, formatting and activation are skipped, but Excel
                            ' is still made visible below.
                            If printSetup(xlsApp.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                                errProc("frmMT10-sheetPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")
                            Else
                                ' Runs after all rows are written so AutoFit sizes each column to
                                ' its widest value.
                                With .UsedRange
                                    .Font.Size = 10
                                    .EntireColumn.AutoFit()
                                End With
                                ' Leaves the selection on the first data row.
                                .Cells(3, 1).Select()

                                'ｽﾃｰﾀｽﾊﾞｰの表示
                                barDisp(, , , "得意先一覧")

                                .Activate()
                            End If
                        End With

                        ' An Excel instance created with CreateObject starts hidden; it is shown
                        ' only after the sheet is filled.
                        .Visible = True

                        'ﾌﾟﾚﾋﾞｭｰ
                        If previewFlag Then .ActiveSheet.PrintPreview()
                    End With
                    Cursor.Current = Cursors.Default
                End If

            Else
                '仕入先

                '印刷ﾃﾞｰﾀの取得
                sqlStr = "select * from FS10"

                'Sort順
                sqlStr = sqlStr & " order by " & sortKeySetMT10()

                '仮想テーブルの作成
                If Not fetchFS10(sqlStr, rec20Arr) Then
                    ' Same no-data path as the customer branch: no Excel instance is started.
                    MsgBox("印刷データがありません", MsgBoxStyle.Information, "取引先作成")
                Else
                    Cursor.Current = Cursors.WaitCursor

                    'ｴｸｾﾙｵﾌﾞｼﾞｪｸﾄｽﾀｰﾄ
                    xlsApp = CreateObject("Excel.Application")

                    '新しいworkbookを開く
                    With xlsApp
                        .Workbooks.Add()
                        With .Worksheets("Sheet1")
                            .Select()
                            With .Range(.Cells(1, 1), .Cells(1, 3))
                                .MergeCells = True        'ﾀｲﾄﾙ
                                .HorizontalAlignment = -4108          '中央寄せ
                                .Value = "仕入先一覧"
                            End With
                            ' Suppliers have no person-in-charge column, so the rounding pair
                            ' moves one column left to 14 and 15.
                            With .Range(.Cells(1, 14), .Cells(1, 15))
                                .MergeCells = True          '端数
                                .HorizontalAlignment = -4108          '中央寄せ
                                .Value = "端数"
                            End With
                            With .Range(.Cells(2, 1), .Cells(2, 16))
                                .HorizontalAlignment = -4108          '中央寄せ
                            End With
                            .Cells(2, 1).Value = "コード"
                            .Cells(2, 2).Value = "仕入先名"
                            .Cells(2, 3).Value = "フリガナ"
                            .Cells(2, 4).Value = "郵便番号"
                            .Cells(2, 5).Value = "住所１"
                            .Cells(2, 6).Value = "住所２"
                            .Cells(2, 7).Value = "Tel"
                            .Cells(2, 8).Value = "Fax"
                            .Cells(2, 9).Value = "Mail"
                            .Cells(2, 10).Value = "締日"
                            .Cells(2, 11).Value = "約定"
                            .Cells(2, 12).Value = "税通知"
                            .Cells(2, 13).Value = "期首残高"
                            .Cells(2, 14).Value = "金"
                            .Cells(2, 15).Value = "税"

                            ' Same row layout as the customer loop, with each column shifted one
                            ' place left after フリガナ.
                            For i = 0 To rec20Arr.Count - 1
                                'コード
                                .Cells(i + 3, 1).NumberFormat = "@"
                                ' Text format keeps leading zeros in the supplier code.
                                .Cells(i + 3, 1).Value = rec20Arr(i).FS10010R
                                '仕入先名
                                .Cells(i + 3, 2).Value = rec20Arr(i).FS10060R
                                'フリガナ
                                .Cells(i + 3, 3).Value = rec20Arr(i).FS10070R
                                '郵便番号
                                .Cells(i + 3, 4).Value = rec20Arr(i).FS10080R
                                '住所１
                                .Cells(i + 3, 5).Value = rec20Arr(i).FS10090R
                                '住所２
                                .Cells(i + 3, 6).NumberFormat = "@"
                                .Cells(i + 3, 6).Value = rec20Arr(i).FS10100R
                                'Tel
                                .Cells(i + 3, 7).Value = rec20Arr(i).FS10110R
                                'Fax
                                .Cells(i + 3, 8).Value = rec20Arr(i).FS10120R
                                'Mail
                                .Cells(i + 3, 9).Value = rec20Arr(i).FS10130R
                                '締日
                                .Range(.Cells(i + 3, 10), .Cells(i + 3, 11)).HorizontalAlignment = -4152 '右寄せ
                                .Cells(i + 3, 10).Value = shimeChar(rec20Arr(i).FS10140R)
                                '約定
                                .Cells(i + 3, 11).Value = sightName(Strings.Left(rec20Arr(i).FS10150R & Space(1), 1)) & _
                                                            shimeChar(Strings.Right(rec20Arr(i).FS10150R, Math.Max(Len(rec20Arr(i).FS10150R) - 1, 0)))
                                '税通知
                                .Cells(i + 3, 12).Value = zeiName(rec20Arr(i).FS10160R, False)
                                '期首残高
                                .Cells(i + 3, 13).Value = Format(rec20Arr(i).FS10170R, "###,##0")
                                '端数
                                .Cells(i + 3, 14).Value = hData(rec20Arr(i).FS10030R)
                                .Cells(i + 3, 15).Value = hData(rec20Arr(i).FS10040R)
                                ' 終了表示
                                barDisp("仕入先一覧", i, rec20Arr.Count)
                            Next

                            ' Same page setup as for customers; on failure only the error is
                            ' reported.
                            If printSetup(xlsApp.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                                errProc("frmMT10-sheetPrint", "ﾍﾟｰｼﾞ設定に失敗しました。")
                            Else
                                With .UsedRange
                                    .Font.Size = 10
                                    .EntireColumn.AutoFit()
                                End With

                                .Cells(3, 1).Select()
                                'ｽﾃｰﾀｽﾊﾞｰの表示
                                barDisp(, , , "仕入先一覧")
                            End If
                        End With

                        ' Excel is shown even when page setup failed, so the user still gets the
                        ' data.
                        .Visible = True

                        'ﾌﾟﾚﾋﾞｭｰ
                        If previewFlag Then .ActiveSheet.PrintPreview()
                        Cursor.Current = Cursors.Default
                    End With

                    ' Releases the runtime wrapper around Excel so the process is no longer held
                    ' by this application once the user closes it. The IsComObject check guards
                    ' against xlsApp still being the plain Object set at declaration.
                    If System.Runtime.InteropServices.Marshal.IsComObject(xlsApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(xlsApp)
                    xlsApp = Nothing
                    ' Forces a collection so any remaining COM wrappers are finalised now instead
                    ' of at some later point.
                    GC.Collect()
                End If

            End If


            ' Reached on every path without an exception, including no data and page setup
            ' failure, so callers never receive False.
            Return True

        Catch ex As Exception
            ' Rethrow keeps the original exception and stack trace.
            Throw
        End Try
    End Function


End Class
