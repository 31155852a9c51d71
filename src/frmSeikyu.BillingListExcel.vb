' Builds a billing list spreadsheet in a new Excel instance, one row per customer record from the
' closing data. Option Strict Off is required because Excel is driven through late binding on an
' Object and the list items are read through late-bound properties. seiFormat lays out the sheet
' and seiHeader writes the headings before any data is written. After the rows, printSetup
' configures the page and the application is made visible. Once visible, the workbook is left open
' for the user.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb

Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

#Region "請求一覧表作成"
    ''' <summary>
    ''' Returns True whenever no exception escapes, including when seiFormat, seiHeader or
    ''' printSetup fail and only errProc is called.
    ''' </summary>
    Private Function seiExcel(ByRef shimeData As ArrayList) As Boolean
        Dim objExcel As Object
        Dim i As Integer
        Dim cnt As Integer
        Dim row As Long
        Dim totGaku As Long

        objExcel = New Object

        i = 0
        cnt = 0
        row = 0
        totGaku = 0

        Try
            Cursor.Current = Cursors.WaitCursor
            '見出し作成
            objExcel = CreateObject("Excel.Application")
            With objExcel
                .Workbooks.Add()              'ブックの追加
                With .Worksheets("Sheet1")    'ブック内のシート選択
                    .Select()                 'シートを選択状態にする
                    If seiFormat(objExcel.Worksheets("Sheet1")) = False Then
                        errProc("frmSeikyu-seiExcel", "ｼｰﾄ定義に失敗しました。")
                    Else
                        If seiHeader(objExcel.Worksheets("Sheet1")) = False Then
                            errProc("frmSekyu-seiExcel", "見出し作成に失敗しました。")
                        Else
                            '----データ書込
                            row = 1
                            For i = 0 To shimeData.Count - 1

                                ' Records whose carried balance, payment, sales and tax are all
                                ' zero produce no row.
                                If shimeData.Item(i).urizZan <> 0 Or _
                                shimeData.Item(i).uriNyu <> 0 Or _
                                shimeData.Item(i).uriUri <> 0 Or _
                                shimeData.Item(i).uriZei <> 0 Then

                                    ' Data starts at row 3 and skips one row between records.
                                    ' Headings occupy rows 1 and 2.
                                    row += 2

                                    '前回売上・前回入金・前回繰越
                                    .Cells(row, 1).NumberFormat = "@"
                                    ' The code cell was set to text format first, so codes with
                                    ' leading zeros keep them.
                                    .Cells(row, 1).Value = shimeData.Item(i).uriCode
                                    .Cells(row, 2).Value = shimeData.Item(i).uriName
                                    .Cells(row, 3).Value = Format(shimeData.Item(i).urizZan, "###,##0")         '前回繰り越し
                                    .Cells(row, 4).Value = Format(shimeData.Item(i).uriNyu, "###,##0")          '入金額
                                    ' Previous-period amount is carry-over minus payment, for
                                    ' example 10,000 minus 4,000 gives 6,000.
                                    .Cells(row, 5).Value = Format(shimeData.Item(i).urizZan - shimeData.Item(i).uriNyu, "###,##0")  '前回売上

                                    .Cells(row, 6).Value = Format(shimeData.Item(i).uriUri, "###,##0")        '売上額
                                    .Cells(row, 7).Value = Format(shimeData.Item(i).uriZei, "###,##0")        '売上消費税
                                    ' Billing total adds this period's sales and tax to the
                                    ' remaining balance, for example 10,000 minus 4,000 plus 3,000
                                    ' plus 300 gives 9,300.
                                    totGaku = shimeData.Item(i).urizZan - shimeData.Item(i).uriNyu + shimeData.Item(i).uriUri + shimeData.Item(i).uriZei
                                    .Cells(row, 8).Value = Format(totGaku, "###,##0")         '請求額

                                    .Cells(row, 9).Value = shimeData.Item(i).uriYaku

                                    .Cells(row, 10).Value = zeiName(CStr(shimeData.Item(i).uriZeikub), False)

                                    ' Top and bottom edge lines are drawn only when the final list
                                    ' entry itself produced a row.
                                    If i = shimeData.Count - 1 Then
                                        With .Range(.Cells(row, 1), .Cells(row, 10))
                                            .Borders(8).LineStyle = 1
                                            .Borders(9).LineStyle = 1
                                        End With
                                    End If
                                    cnt += 1
                                End If
                                barDisp("請求一覧表", i, shimeData.Count, Nothing)
                            Next

                            If printSetup(objExcel.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                                errProc("frmSeikyu-seiExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                            End If

                            .UsedRange.Font.Size = 10    '全体の文字サイズ
                            .Cells(3, 1).Select()
                            barDisp(Nothing, 0, 0, "請求一覧表")
                        End If
                    End If
                End With
                Cursor.Current = Cursors.Default
                ' Making Excel visible hands the workbook to the user. The Catch block relies on
                ' this flag.
                .Visible = True
            End With
            seiExcel = True
        Catch oExcept As Exception
            ' Excel is quit only while still hidden, so a window the user already sees is not
            ' closed. The exception is then rethrown.
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) AndAlso Not objExcel.Visible Then
                objExcel.Quit()
            End If
            Throw
        Finally
            '終了処理
            If System.Runtime.InteropServices.Marshal.IsComObject(objExcel) Then Call System.Runtime.InteropServices.Marshal.ReleaseComObject(objExcel)
            objExcel = Nothing
            ' Releasing the COM reference and forcing collection lets the Excel process exit once
            ' the user closes it.
            GC.Collect()
        End Try
    End Function
#End Region

End Class
