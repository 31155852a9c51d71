' Builds a payment-schedule worksheet in a new Excel instance from a list of sales records, and
' holds the helpers the form uses around it. nyuSort reorders that list in place by the date
' dateNyu derives from the year and month combos and each record's uriYaku, so when it runs first
' NyukinExcel writes rows in that order. shimeDaySet fills cmbDay, which selDate then reads back
' through shimeInt. The three date helpers join combo text with sMark and pass the result to
' cnvSeireki, and uriMeiGkAdd appends a tax line to a detail list.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Data rows start at row 3 because rows 1 and 2 hold the headings, which printSetup repeats on
    ''' each page as "$1:$2". Records whose uriName is Nothing are skipped without using up a row.
    ''' Format errors and heading errors go to errProc, and the function still makes the workbook
    ''' visible and returns True.
    ''' </summary>
    Private Function NyukinExcel(ByRef FT10ArrayList As ArrayList) As Boolean

        Dim lc As Integer = 0
        Dim i As Long = 0
        Dim j As Long = 0
        Dim objApp As Object = New Object
        Dim objBook As Object
        Dim objSheet As Object

        Try
            Cursor.Current = Cursors.WaitCursor

            'エクセルへ転送
            objApp = VB.CreateObject("Excel.Application")
            ' objBook holds the application object itself, so Workbooks and Worksheets resolve
            ' against the application's active workbook.
            objBook = objApp
            objBook.Workbooks.Add()
            objSheet = objBook.Worksheets("Sheet1")
            objSheet.Select()

            If nyuFormat(objApp.Worksheets("Sheet1")) = False Then
                Call errProc("frmSeikyu-NyukinExcel", "ｼｰﾄ定義に失敗しました。")
            ElseIf nyuHeader(objApp.Worksheets("Sheet1")) = False Then
                Call errProc("frmSeikyu-NyukinExcel", "見出し作成に失敗しました。")
            Else
                i = 3
                For lc = 0 To FT10ArrayList.Count - 1
                    If FT10ArrayList(lc).uriName <> Nothing Then
                        ' Text format keeps codes such as leading-zero numbers exactly as stored.
                        objSheet.Cells(i, 1).NumberFormat = "@"
                        objSheet.Cells(i, 1).Value = FT10ArrayList(lc).uriCode
                        objSheet.Cells(i, 2).Value = FT10ArrayList(lc).uriName
                        objSheet.Cells(i, 3).Value = strYaku(FT10ArrayList(lc).uriYaku)
                        ' Each amount is written as formatted text, not as a number. Column 9 is
                        ' column 4 plus column 7: with urizZan 10000, uriNyu 4000, uriUri 2000 and
                        ' uriZei 200, the cells read 6,000, 2,200 and 8,200.
                        objSheet.Cells(i, 4).Value = Format(FT10ArrayList(lc).urizZan - FT10ArrayList(lc).uriNyu, "#,##0")
                        objSheet.Cells(i, 5).Value = Format(FT10ArrayList(lc).uriUri, "#,##0")
                        objSheet.Cells(i, 6).Value = Format(FT10ArrayList(lc).uriZei, "#,##0")
                        objSheet.Cells(i, 7).Value = Format(FT10ArrayList(lc).uriUri + FT10ArrayList(lc).uriZei, "#,##0")
                        If FT10ArrayList(lc).uriCode <> Nothing Then
                            ' The date column is filled only for rows that have a code. Column 9
                            ' is still computed for the other rows.
                            objSheet.Cells(i, 8).Value = dateNyu(cmbNen.Text, cmbMonth.Text, FT10ArrayList(lc).uriYaku)
                        End If
                        j = FT10ArrayList(lc).urizZan - FT10ArrayList(lc).uriNyu + FT10ArrayList(lc).uriUri + FT10ArrayList(lc).uriZei
                        objSheet.Cells(i, 9).Value = Format(j, "#,##0")
                        i = i + 1
                    End If
                    ' Progress advances for every record, including the skipped ones, so the bar
                    ' reaches Count.
                    Call barDisp("入金予定表", lc, FT10ArrayList.Count)
                Next

                'ページ設定
                If printSetup(objApp.Worksheets("Sheet1"), "$1:$2", 0, 0) = False Then
                    Call errProc("frmNpShiire-harExcel", "ﾍﾟｰｼﾞ設定に失敗しました。")
                End If

                objSheet.UsedRange.Font.Size = 10
                objSheet.Cells(3, 1).Select()

                Call barDisp(, 0, 0, "入金予定表")
            End If

            objSheet = Nothing
            Cursor.Current = Cursors.Default

            ' Once visible, the instance belongs to the user. For that reason the Catch block
            ' quits Excel only when it has not been shown yet.
            objBook.Visible = True
            objBook = Nothing

            Return True

        Catch ex As Exception
            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) AndAlso Not objApp.Visible Then
                objApp.Quit()
            End If
            Throw

        Finally
            '後処理

            If System.Runtime.InteropServices.Marshal.IsComObject(objApp) Then System.Runtime.InteropServices.Marshal.ReleaseComObject(objApp)
            objApp = Nothing
            ' Releasing the runtime wrapper and forcing a collection drops this program's hold on
            ' Excel, so the process can end when the user closes it.
            GC.Collect()
        End Try

    End Function

    Private Function shimeDaySet() As Boolean

        Dim strSQL As String = Nothing

        Dim FS42ArrayList As New ArrayList
        Dim lc As Integer = 0

        Try

            ' The combo lists entries in FS42010 order. If FS42 has no rows, setting SelectedIndex
            ' to 0 raises an exception, which is rethrown.
            strSQL = "select * from FS42 order by FS42010"

            If FETCHCLS.fetchFS42(strSQL, FS42ArrayList) = False Then
                Return False
            Else
                For lc = 0 To FS42ArrayList.Count - 1
                    cmbDay.Items.Add(shimeChar(FS42ArrayList(lc).FS42010R))
                Next
                cmbDay.SelectedIndex = 0
                Return True
            End If

        Catch ex As Exception
            Throw
        Finally
            '後処理
        End Try

    End Function

    Private Function selDate() As String
        ' Joins year, month and the day converted back by shimeInt, separated by sMark, and then
        ' converts the result with cnvSeireki.
        selDate = cmbNen.Text + sMark
        selDate = selDate + cmbMonth.Text + sMark
        selDate = selDate + shimeInt(cmbDay.Text)
        selDate = cnvSeireki(selDate)
    End Function

    Private Function selRDate() As String
        ' Same pattern as selDate, except that the day text is taken as it stands.
        selRDate = cmbRNen.Text + sMark
        selRDate = selRDate + cmbRMonth.Text + sMark
        selRDate = selRDate + cmbRDay.Text
        selRDate = cnvSeireki(selRDate)
    End Function

    Private Function selRtoDate() As String
        selRtoDate = cmbRtoNen.Text + sMark
        selRtoDate = selRtoDate + cmbRtoMonth.Text + sMark
        selRtoDate = selRtoDate + cmbRtoDay.Text
        selRtoDate = cnvSeireki(selRtoDate)
    End Function

    Private Function nyuSort(ByRef FT10ArrayList As ArrayList) As Boolean
        'FT10の発生日でソートする

        'ソート用に抽出
        Dim lc As Integer = 0
        ' The arrays start empty. sortStr grows by one entry per record so that it lines up with
        ' the list positions.
        Dim sortStr(-1) As String
        Dim Index(-1) As Long

        Try

            'ソートデータの作成
            For lc = 0 To FT10ArrayList.Count - 1
                ReDim Preserve sortStr(lc)
                sortStr(lc) = dateNyu(cmbNen.Text, cmbMonth.Text, FT10ArrayList(lc).uriYaku)
            Next

            ' comSortAsc fills Index with original positions in ascending key order. For keys B,
            ' A, C, Index becomes 1, 0, 2.
            If comSortAsc(sortStr, Index) = False Then
                Return False
            End If

            Dim FT10ArrayListKari As New ArrayList

            Dim dataKari As FETCHCLS.uriData

            ' Copying fields into fresh uriData objects builds the sorted order apart from the
            ' list being rearranged.
            For lc = 0 To FT10ArrayList.Count - 1
                dataKari = New FETCHCLS.uriData
                dataKari.uriCode = FT10ArrayList(Index(lc)).uriCode
                dataKari.uriName = FT10ArrayList(Index(lc)).uriName
                dataKari.urizZan = FT10ArrayList(Index(lc)).urizZan
                dataKari.uriNyu = FT10ArrayList(Index(lc)).uriNyu
                dataKari.uriUri = FT10ArrayList(Index(lc)).uriUri
                dataKari.uriZei = FT10ArrayList(Index(lc)).uriZei
                dataKari.uriYaku = FT10ArrayList(Index(lc)).uriYaku
                dataKari.uriZeikub = FT10ArrayList(Index(lc)).uriZeikub
                FT10ArrayListKari.Add(dataKari)
            Next

            ' The caller's list object is cleared and refilled rather than replaced, so every
            ' holder of that list sees the new order.
            FT10ArrayList.Clear()

            For lc = 0 To FT10ArrayListKari.Count - 1
                dataKari = New FETCHCLS.uriData
                dataKari.uriCode = FT10ArrayListKari(lc).uriCode
                dataKari.uriName = FT10ArrayListKari(lc).uriName
                dataKari.urizZan = FT10ArrayListKari(lc).urizZan
                dataKari.uriNyu = FT10ArrayListKari(lc).uriNyu
                dataKari.uriUri = FT10ArrayListKari(lc).uriUri
                dataKari.uriZei = FT10ArrayListKari(lc).uriZei
                dataKari.uriYaku = FT10ArrayListKari(lc).uriYaku
                dataKari.uriZeikub = FT10ArrayListKari(lc).uriZeikub
                FT10ArrayList.Add(dataKari)
            Next

            Return True

        Catch ex As Exception
            Throw
        Finally
            '後処理
        End Try

    End Function

    Private Sub uriMeiGkAdd(ByRef FT10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList, ByVal j As Integer)

        Dim lc As Long = 0
        Dim s As Single

        Try
            lc = FS50ArrayList.Count + 1

            '消費税を明細に追加
            Dim v As New FETCHCLS.FS50TYPE
            ' The rate is scaled by 100 for display, so a value of 0.1 prints as 10%.
            s = syouhiZei(selRDate, False) * 100

            v.FS50010R = "1"   '非表示
            v.FS50020R = "1"   '非表示
            ' The description combines record j's uriZeiKub name, the rate and its taxable base
            ' uriUriZei. The amount column carries uriZei.
            v.FS50140R = zeiName(FT10ArrayList(j).uriZeiKub, False) + "形式;適用税率" + CStr(s) + "%(課税対象" + Format(FT10ArrayList(j).uriUriZei, "#,##0") + ")"
            v.FS50150R = "消費税"
            v.FS50160R = " "
            v.FS50200R = Format(FT10ArrayList(j).uriZei, "#,##0")
            FS50ArrayList.Add(v)

        Catch ex As Exception
            Throw
        Finally
            '後処理
        End Try

    End Sub
End Class
