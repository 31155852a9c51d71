' Helper routines for the slip-entry and master-maintenance screens, nearly all working directly
' on controls of frmInpDen, frmMT10, frmMT30 and MellaVex. They copy slip detail rows, refill the
' unit-price column of the sales or purchase grid from fetched price tables, check whether a
' partner already has a slip in a closing period, build the slip date from the date combos,
' trigger database optimization, and pick sort-key column names. The refill routines run in a
' fixed order: fetch via FETCHCLS, write prices, then reCmp, then totalCmp with the date from
' denInpDate. Date text throughout is split and joined on the shared separator sMark.
Partial Module COMMONMDL



    '伝票明細再編成
    Public Function 伝票明細再編成(ByRef FS50ArrayList As ArrayList, ByRef FS50SearchArray As ArrayList) As Boolean
        ' Copies each row of FS50ArrayList whose FS50120R is not the literal "zeicode" into a new
        ' FS50TYPE and appends it to FS50SearchArray. The source list is left as is. The target is
        ' appended to, not cleared, so the caller passes an empty list to get only the filtered
        ' rows.
        Dim FS50Typedata As FETCHCLS.FS50TYPE
        Dim i As Integer = 0

        Try

            For i = 0 To FS50ArrayList.Count - 1

                ' Marker rows are dropped; for example, five rows with one "zeicode" row add four
                ' entries.
                If FS50ArrayList(i).FS50120R <> "zeicode" Then
                    ' The kept row is rebuilt field by field, copying all 27 fields from FS50010R
                    ' through FS50270R.
                    FS50Typedata = New FETCHCLS.FS50TYPE
                    FS50Typedata.FS50010R = FS50ArrayList(i).FS50010R
                    FS50Typedata.FS50020R = FS50ArrayList(i).FS50020R
                    FS50Typedata.FS50030R = FS50ArrayList(i).FS50030R
                    FS50Typedata.FS50040R = FS50ArrayList(i).FS50040R
                    FS50Typedata.FS50050R = FS50ArrayList(i).FS50050R
                    FS50Typedata.FS50060R = FS50ArrayList(i).FS50060R
                    FS50Typedata.FS50070R = FS50ArrayList(i).FS50070R
                    FS50Typedata.FS50080R = FS50ArrayList(i).FS50080R
                    FS50Typedata.FS50090R = FS50ArrayList(i).FS50090R
                    FS50Typedata.FS50100R = FS50ArrayList(i).FS50100R
                    FS50Typedata.FS50110R = FS50ArrayList(i).FS50110R
                    FS50Typedata.FS50120R = FS50ArrayList(i).FS50120R
                    FS50Typedata.FS50130R = FS50ArrayList(i).FS50130R
                    FS50Typedata.FS50140R = FS50ArrayList(i).FS50140R
                    FS50Typedata.FS50150R = FS50ArrayList(i).FS50150R
                    FS50Typedata.FS50160R = FS50ArrayList(i).FS50160R
                    FS50Typedata.FS50170R = FS50ArrayList(i).FS50170R
                    FS50Typedata.FS50180R = FS50ArrayList(i).FS50180R
                    FS50Typedata.FS50190R = FS50ArrayList(i).FS50190R
                    FS50Typedata.FS50200R = FS50ArrayList(i).FS50200R
                    FS50Typedata.FS50210R = FS50ArrayList(i).FS50210R
                    FS50Typedata.FS50220R = FS50ArrayList(i).FS50220R
                    FS50Typedata.FS50230R = FS50ArrayList(i).FS50230R
                    FS50Typedata.FS50240R = FS50ArrayList(i).FS50240R
                    FS50Typedata.FS50250R = FS50ArrayList(i).FS50250R
                    FS50Typedata.FS50260R = FS50ArrayList(i).FS50260R
                    FS50Typedata.FS50270R = FS50ArrayList(i).FS50270R
                    FS50SearchArray.Add(FS50Typedata)
                End If
            Next
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function


    '2005/05/01 経過月の取得

    Public Function 経過月(ByVal m As String) As String
        Dim sRtn As String = Nothing
        Try

            ' The month count comes from keiM for m, is turned into text with CStr, and is
            ' embedded between fixed label text.
            sRtn = "  【期首より" & CStr(keiM(m)) & "ケ月】"
            Return sRtn
        Catch ex As Exception
            Throw
        End Try

    End Function

    Public Function cvInpData(ByVal inpData As String) As String
        Dim sRtn As String = Nothing
        Try
            ' Replaces every semicolon with a colon, so "a;b;c" becomes "a:b:c".
            sRtn = Replace(inpData, ";", ":")
            Return sRtn
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2005/05/11 再表示用 売上風 2005/05/11
    Public Function reDispFT47(ByVal tkCode As String) As Boolean
        ' Refreshes the unit price on each filled row of the sales page (uriPage), then
        ' recalculates. Failures of fetch, reCmp or totalCmp are reported through errProc, and the
        ' function still returns True; only exceptions escape.
        Dim sSQL As String = Nothing
        Dim alFT47Data As New ArrayList
        Dim alFT47ZenData As New ArrayList
        Dim i As Long = 0
        Dim tCnt As Integer = 0
        Dim alSyData As New ArrayList
        Dim alSy As New ArrayList
        Dim l As Long = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            sSQL = "select * from FS30 order by FS30010"

            ' Loads all FS30 product rows ordered by code into alSyData, and the FT47 rows for
            ' tkCode and the selected tab into alFT47Data.
            If FETCHCLS.fetch商品データ(frmInpDen.DenTab.SelectedIndex, sSQL, alSyData, tkCode, alFT47Data) Then

                ' Builds lists holding only the codes, in the same order as the data lists, so an
                ' IndexOf position can index straight back into alSyData or alFT47Data.
                For tCnt = 0 To alSyData.Count - 1
                    alSy.Add(alSyData(tCnt).FS30010R)
                Next

                For tCnt = 0 To alFT47Data.Count - 1
                    alFT47ZenData.Add(alFT47Data(tCnt).FT47020R)
                Next

                With frmInpDen

                    ' Rows are addressed by control name, uriSyCode1..uriSyCodeN and
                    ' uriTanka1..uriTankaN with N = slipRowMax; rows with an empty code are left
                    ' untouched.
                    For tCnt = 1 To slipRowMax

                        If .uriPage.Controls("uriSyCode" & CStr(tCnt)).Text <> Nothing Then

                            i = alFT47ZenData.IndexOf(.uriPage.Controls("uriSyCode" & CStr(tCnt)).Text)

                            ' An FT47 price takes priority; the FS30070R product price is only a
                            ' fallback, and a code found in neither list keeps its current price
                            ' text. For example, a code at index 3 of the FT47 list takes FT47040R
                            ' of row 3, so 1200 shows as "1200.00".
                            If i <> -1 Then
                                .uriPage.Controls("uriTanka" & CStr(tCnt)).Text = Format(alFT47Data(i).FT47040R, "#####0.00")
                            Else
                                l = alSy.IndexOf(.uriPage.Controls("uriSyCode" & CStr(tCnt)).Text)
                                If l <> -1 Then
                                    .uriPage.Controls("uriTanka" & CStr(tCnt)).Text = Format(alSyData(l).FS30070R, "#####0.00")
                                End If
                            End If
                        End If
                    Next
                End With

                ' Totals are recomputed only after the row recalculation succeeds, using the
                ' current tab and the date built by denInpDate.
                If reCmp() Then
                    If totalCmp(frmInpDen.DenTab.SelectedIndex, denInpDate) = False Then
                        errProc("COMMONMDL-reDispFT47", "合計計算に失敗しました")
                    End If
                Else

                    errProc("COMMONMDL-reDispFT47", "再計算に失敗しました")
                End If
            Else

                errProc("COMMONMDL-reDispFT47", "商品データ取得に失敗しました")
            End If

            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2005/05/11 再表示用 仕入れ風
    Public Function reDispFS47(ByVal tkCode As String) As Boolean
        ' Mirror of reDispFT47 for the purchase page (shiPage). It uses FS47 rows first and the
        ' FS30080R product price as the fallback.
        Dim sSQL As String = Nothing
        Dim alFS47Data As New ArrayList
        Dim alFS47ZenData As New ArrayList
        Dim i As Long = 0
        Dim tCnt As Integer = 0
        Dim alSyData As New ArrayList
        Dim alSy As New ArrayList
        Dim l As Long = 0

        Try
            Cursor.Current = Cursors.WaitCursor

            sSQL = "select * from FS30 order by FS30010"

            If FETCHCLS.fetch商品データ(frmInpDen.DenTab.SelectedIndex, sSQL, alSyData, tkCode, alFS47Data) Then

                For tCnt = 0 To alSyData.Count - 1
                    alSy.Add(alSyData(tCnt).FS30010R)
                Next

                For tCnt = 0 To alFS47Data.Count - 1
                    alFS47ZenData.Add(alFS47Data(tCnt).FS47020R)
                Next

                With frmInpDen

                    For tCnt = 1 To slipRowMax

                        If .shiPage.Controls("shiSyCode" & CStr(tCnt)).Text <> Nothing Then

                            ' FS47020R holds the code matched here, and FS47040R the price written
                            ' when the code is found.
                            i = alFS47ZenData.IndexOf(.shiPage.Controls("shiSyCode" & CStr(tCnt)).Text)

                            If i <> -1 Then
                                .shiPage.Controls("shiTanka" & CStr(tCnt)).Text = Format(alFS47Data(i).FS47040R, "#####0.00")
                            Else
                                l = alSy.IndexOf(.shiPage.Controls("shiSyCode" & CStr(tCnt)).Text)
                                If l <> -1 Then
                                    .shiPage.Controls("shiTanka" & CStr(tCnt)).Text = Format(alSyData(l).FS30080R, "#####0.00")
                                End If
                            End If
                        End If
                    Next
                End With

                If reCmp() Then
                    If totalCmp(frmInpDen.DenTab.SelectedIndex, denInpDate) = False Then
                        errProc("COMMONMDL-reDispFS47", "合計計算に失敗しました")
                    End If
                Else

                    errProc("COMMONMDL-reDispFS47", "再計算に失敗しました")
                End If
            Else

                errProc("COMMONMDL-reDispFS47", "商品データ取得に失敗しました")
            End If

            Cursor.Current = Cursors.Default
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2005/06/27 伝票日付取得
    Public Function denInpDate() As String
        Dim sRtn As String = Nothing

        Try
            ' Joins the year, month and day combo texts as year & sMark & month & sMark & day,
            ' then passes the result through cnvSeireki.
            sRtn = frmInpDen.cmbNen.Text & sMark
            sRtn = sRtn & frmInpDen.cmbMonth.Text & sMark
            sRtn = sRtn & frmInpDen.cmbDay.Text
            sRtn = cnvSeireki(sRtn)

            Return sRtn
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function dbOpt() As Boolean
        ' Runs the database optimization on the path from FETCHCLS.GetPath. An mdbOpt failure is
        ' reported and still returns True. An exception is logged with its full text and the
        ' function then returns its default False. The Finally block restores the cursor on every
        ' path.
        Const fnc_nam As String = "COMMONMDL-dbOpt"
        Dim mdbPath As String = Nothing

        Try

            Cursor.Current = Cursors.WaitCursor

            mdbPath = FETCHCLS.GetPath()

            ' In VB, comparing a String with Nothing treats Nothing as empty, so both an empty
            ' path and a Nothing path skip optimization.
            If mdbPath <> Nothing Then

                If FETCHCLS.mdbOpt(mdbPath) = False Then
                    errProc("COMMONMDL-dbOp", "データベース最適化に失敗しました")
                End If
            End If

            Return True
        Catch ex As Exception
            errProc(fnc_nam, ex.ToString)
        Finally
            Cursor.Current = Cursors.Default
        End Try
    End Function

    '2005/09/30
    Public Function 取引先税通知Int() As String
        Dim sRtn As String = Nothing

        Try

            ' Maps the txtTrZei text to a code: 伝票 gives "1", 請求 gives "2", and anything else,
            ' including empty text, gives "3".
            If frmInpDen.txtTrZei.Text = "伝票" Then
                sRtn = "1"
            ElseIf frmInpDen.txtTrZei.Text = "請求" Then
                sRtn = "2"
            Else
                sRtn = "3"
            End If
            Return sRtn
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2005/12/21
    Public Function 締日選択(ByVal 取引先区分 As String, ByVal 取引先コード As String, ByVal strShime As String) As Boolean
        ' Returns True unless some FS50 row of the partner has an FS50040R date inside the closing
        ' period worked out below. The function name is assigned True first, so leaving through
        ' the failure branches keeps True.
        Dim sSQL As String = Nothing
        Dim alFS50 As New ArrayList
        Dim fromToDay As fromToDate
        Dim FullDayStr As String = Nothing
        Dim ShimeDateStr() As String = New String() {}
        Dim FromDay As String = Nothing
        Dim ToDay As String = Nothing

        締日選択 = True

        Try

            If 取引先区分 = "1" Then
                ' Partner kind "1" reads rows with FS50010 up to '2'; any other kind reads rows
                ' from '3' up. Single quotes in the code are doubled to keep the SQL literal
                ' intact, so A'B becomes A''B.
                sSQL = "select* from FS50 where FS50010 <= '2'"
                sSQL = sSQL & " and FS50070 = '" & Replace(取引先コード, "'", "''") & "'"
                sSQL = sSQL & " order by FS50070,FS50040"

                If FETCHCLS.fetchMei(sSQL, alFS50) Then

                    ' The rows are ordered by FS50040, so the last row holds the latest date. It
                    ' is split on sMark, and parts 0, 1 and 2 are used as year, month and day.
                    ShimeDateStr = Split(CStr(alFS50(alFS50.Count - 1).FS50040R), sMark)

                    FullDayStr = ShimeDateStr(0) & sMark
                    FullDayStr = FullDayStr & ShimeDateStr(1) & sMark
                    ' The day of the latest date is replaced with the closing day strShime before
                    ' the range is computed.
                    FullDayStr = FullDayStr & strShime

                    If fromToShime(FullDayStr, fromToDay) Then

                        If strShime <> lastDay Then
                            ' If the closing day is not lastDay and the latest date's day text
                            ' sorts after it, the range moves a month later. For example, day "25"
                            ' against strShime "20" shifts the range forward. This comparison is
                            ' done on text, not on numbers.
                            If ShimeDateStr(2) > strShime Then
                                fromToDay.startDay = DateAdd("m", 1, fromToDay.startDay)
                                fromToDay.endDay = DateAdd("m", 1, fromToDay.endDay)

                            End If
                        End If

                        ' Both ends are then moved back one month. With the shift above, the net
                        ' range is the one fromToShime returned; without it, the range lies a
                        ' month earlier.
                        FromDay = DateAdd("m", -1, fromToDay.startDay)
                        ToDay = DateAdd("m", -1, fromToDay.endDay)

                        ' The first row found inside the range makes the result False, and the
                        ' scan stops.
                        For i As Long = 0 To alFS50.Count - 1
                            If alFS50(i).FS50040R >= FromDay And alFS50(i).FS50040R <= ToDay Then
                                締日選択 = False
                                Exit For
                            End If
                        Next

                    Else
                        errProc("COMMONMDL-締日選択", "締日範囲取得に失敗しました")
                    End If
                End If
            Else
                sSQL = "select * from FS50 where FS50010 >= '3'"
                sSQL = sSQL & " and FS50070 = '" & Replace(取引先コード, "'", "''") & "'"
                sSQL = sSQL & " order by FS50070,FS50040"

                If FETCHCLS.fetchMei(sSQL, alFS50) Then

                    ShimeDateStr = Split(CStr(alFS50(alFS50.Count - 1).FS50040R), sMark)

                    ' In this branch the latest date is passed to fromToShime unchanged, not
                    ' rebuilt with strShime as the day.
                    If fromToShime(CStr(alFS50(alFS50.Count - 1).FS50040R), fromToDay) Then

                        If strShime <> lastDay Then
                            If ShimeDateStr(2) > strShime Then
                                fromToDay.startDay = DateAdd("m", 1, fromToDay.startDay)
                                fromToDay.endDay = DateAdd("m", 1, fromToDay.endDay)

                            End If
                        End If

                        FromDay = DateAdd("m", -1, fromToDay.startDay)
                        ToDay = DateAdd("m", -1, fromToDay.endDay)

                        For i As Long = 0 To alFS50.Count - 1
                            If alFS50(i).FS50040R >= FromDay And alFS50(i).FS50040R <= ToDay Then
                                締日選択 = False
                                Exit For
                            End If
                        Next

                    Else
                        errProc("COMMONMDL-締日選択", "締日範囲取得に失敗しました")
                    End If
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2006/03/10
    Public Function sortKeySetMT10() As String
        Dim strSortKey As String
        Dim TabNam() As String = New String() {}
        Try
            sortKeySetMT10 = Nothing
            ' The selected tab picks the table prefix: index 0 gives FT and index 1 gives FS.
            Dim setTab() As String = New String() {"FT", "FS"}
            TabNam = setTab

            ' The column suffix follows cmbJyo: コード gives 10010, フリガナ gives 10070 and 担当者 gives
            ' 10020. For example, tab 1 with フリガナ returns "FS10070".
            If frmMT10.cmbJyo.Text = "コード" Then
                strSortKey = TabNam(frmMT10.selTab.SelectedIndex) & "10010"
            ElseIf frmMT10.cmbJyo.Text = "フリガナ" Then
                strSortKey = TabNam(frmMT10.selTab.SelectedIndex) & "10070"
            ElseIf frmMT10.cmbJyo.Text = "担当者" Then
                strSortKey = TabNam(frmMT10.selTab.SelectedIndex) & "10020"
            End If
            Return strSortKey
        Catch ex As Exception
            Throw
        End Try
    End Function

    '2011/02/25

    Public Function sortKeySetMt30() As String

        Try
            sortKeySetMt30 = Nothing

            ' The tab index picks the FS30 ORDER BY text: 0 gives "FS30010", 1 gives "FS30040" and
            ' 2 gives the two-column "FS30020,FS30010". Any other index leaves the result Nothing.
            Select Case frmMT30.selTab.SelectedIndex
                Case 0
                    sortKeySetMt30 = "FS30010"
                    Exit Function
                Case 1
                    sortKeySetMt30 = "FS30040"
                Case 2
                    sortKeySetMt30 = "FS30020,FS30010"
                Case Else
            End Select
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Sub barDispPrinterMsg(ByVal DispSw As Boolean)
        Dim printDocument As New System.Drawing.Printing.PrintDocument
        Dim defaultPrinterName As String


        ' A new PrintDocument starts with the system default printer in its settings, so this
        ' reads that printer's name. It is read before the Try block.
        defaultPrinterName = printDocument.PrinterSettings.PrinterName

        Try

            ' When DispSw is True, the MellaVex status label shows a sending message naming the
            ' printer; otherwise the label is cleared.
            If DispSw Then
                MellaVex.ToolStripStatusLabelInfo.Text = "プリンタ(" & _
                                        defaultPrinterName & ")にデータを送信中です..."
            Else
                MellaVex.ToolStripStatusLabelInfo.Text = Nothing
            End If

        Catch ex As Exception
            Throw
        End Try
    End Sub

End Module
