' Builds the stock ledger screen's data: limitSet turns the range controls into a start code, end
' code and sort column, and selDate builds the selected year and month. GetDispMei loads one
' product's FS30 row, then FS50 movements up to the end of that month, and hands the list on
' through zaikoDataSyu, cmpKuri and meiDisp. cmpKuri walks the form's FS50ArrayList for the period
' from fromToSet and appends a closing carry-forward row. zaikoDisp fills zaiView with opening,
' in, out and closing quantities and amounts for every entry in zaikoArrayList. Flag FC00310Z
' decides which unit price the amounts use.
Imports Artemis.FETCHCLS
Imports Artemis.COMMONMDL

Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns False only when the end code sorts before the start code; the three output
    ''' parameters are left untouched in that case. The option buttons pick the sort column and the
    ''' code width: 3 characters for opBun, 13 for the other two. With chkAll ticked, the fixed
    ''' bounds " " and "ZZZ" or "FFFFFFFFFFFFF" are used instead, so the combos are ignored.
    ''' </summary>
    Private Function limitSet(ByRef StartCode As String, ByRef EndCode As String, ByRef sortKey As String) As Boolean
        Try
            limitSet = True
            If opBun.Checked = True Then
                sortKey = "FS30020"
                If chkAll.Checked = True Then
                    StartCode = " "
                    EndCode = "ZZZ"
                Else
                    ' Plain string comparison, so "B01" as end and "A99" as start passes, and "A"
                    ' as end with "B" as start fails.
                    If Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 3)) < Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 3)) Then
                        limitSet = False
                        Exit Function
                    End If
                    StartCode = Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 3))
                    EndCode = Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 3))
                End If
            ElseIf opCode.Checked = True Then
                sortKey = "FS30010"
                If chkAll.Checked = True Then
                    StartCode = " "
                    EndCode = "FFFFFFFFFFFFF"
                Else
                    If Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 13)) < Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 13)) Then
                        limitSet = False
                        Exit Function
                    End If
                    StartCode = Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 13))
                    EndCode = Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 13))
                End If
            Else
                ' Neither opBun nor opCode is checked, so FS30110 becomes the sort column with the
                ' same 13-character handling.
                sortKey = "FS30110"
                If chkAll.Checked = True Then
                    StartCode = " "
                    EndCode = "FFFFFFFFFFFFF"
                Else
                    If Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 13)) < Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 13)) Then
                        limitSet = False
                        Exit Function
                    End If
                    StartCode = Trim(Microsoft.VisualBasic.Left(cmbStart.Text, 13))
                    EndCode = Trim(Microsoft.VisualBasic.Left(cmbEnd.Text, 13))
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Joins the year and month combos with sMark and returns the result of cnvSeireki. GetDispMei
    ''' later splits this value on sMark and reads the month from the second element.
    ''' </summary>
    Private Function selDate() As String
        selDate = cmbNen.Text & sMark
        selDate = selDate & cmbMonth.Text
        selDate = cnvSeireki(selDate)
    End Function

    ''' <summary>
    ''' Returns True whenever no exception is thrown, including when the product is missing or a
    ''' later step fails. Those cases show up only as a message box or an emptied meiView with the
    ''' print and Excel items disabled.
    ''' </summary>
    Private Function GetDispMei(ByVal syCode As String) As Boolean
        Dim zaikoArrayList As New ArrayList
        Dim startDate As String, endDate As String
        Dim hizuke() As String
        Dim myMnArray() As String, FZ60Type As String
        Dim selectMySql As String, cntDisp As Long
        Dim KuriFlg As Boolean
        Dim initFlg As Boolean

        FZ60Type = Nothing
        startDate = Nothing
        endDate = Nothing
        hizuke = New String() {}
        myMnArray = New String() {}
        selectMySql = Nothing
        cntDisp = Nothing
        Try
            initFlg = meiviewInit()
            ' Days per month, indexed by month minus one. For example, month "02" reads index 1,
            ' which is "29". The value becomes the day part of the end date.
            myMnArray = New String() {"31", "29", "31", "30", "31", "30", "31", "31", "30", "31", "30", "31"}
            selectMySql = "select * from FS30"
            ' Single quotes are doubled so the code can sit inside the SQL literal.
            selectMySql = selectMySql & " where FS30010 = '" & Replace(Trim(syCode), "'", "''") & "'"
            ' zaikoSet fills the local zaikoArrayList. Every later step reads element 0 of that
            ' list.
            If zaikoSet(selectMySql, zaikoArrayList) = True Then
                hizuke = Split(selDate(), sMark)
                'Call FZ60取得
                If FZ60Set(selDate(), zaikoArrayList, FZ60Type) = True Then
                    ' When zaikoSyu returns True, the range starts the month after the month in
                    ' FZ60Type. Otherwise it starts on day 01 of the selected month. Both ranges
                    ' end on the last day of the selected month.
                    If zaikoSyu(selDate(), FZ60Type) = True Then
                        startDate = DateAdd("m", 1, cnvSeireki(FZ60Type))
                        endDate = selDate() & sMark & myMnArray(CInt(hizuke(1)) - 1)
                    Else
                        'Mst_Zaiko_Zenkei
                        startDate = selDate() & sMark & "01"
                        endDate = selDate() & sMark & myMnArray(CInt(hizuke(1)) - 1)
                    End If
                    selectMySql = Nothing
                    selectMySql = "select * from FS50"
                    selectMySql = selectMySql & " where FS50040 between '"
                    selectMySql = selectMySql & startDate & "'"
                    selectMySql = selectMySql & " and '" & endDate & "'"
                    selectMySql = selectMySql & " and FS50120 = '" & Replace(zaikoArrayList(0).zaiCode, "'", "''") & "'"
                    ' Rows with FS50060 = 99 are left out. That is the same value cmpKuri gives
                    ' its synthetic carry-forward row.
                    selectMySql = selectMySql & " and FS50060 <> " & 99
                    selectMySql = selectMySql & " order by FS50040,FS50010 DESC,FS50050,FS50060"
                Else
                    ' Without an FZ60 result there is no lower bound, so every movement up to the
                    ' end of the selected month is read.
                    selectMySql = "select * from FS50"
                    selectMySql = selectMySql & " where FS50060 <> " & 99
                    selectMySql = selectMySql & " and FS50040 <= '"
                    selectMySql = selectMySql & selDate() & sMark & myMnArray(CInt(hizuke(1)) - 1) & "'"
                    selectMySql = selectMySql & " and FS50120 = '" & Replace(zaikoArrayList(0).zaiCode, "'", "''") & "'"
                    selectMySql = selectMySql & " order by FS50040,FS50010 DESC,FS50050,FS50060"
                End If
                ' Order matters: zaikoDataSyu runs on the fetched movements first, then cmpKuri
                ' appends the carry-forward row, and only then does meiDisp render the list.
                If zaikoDataSyu(selDate(), selectMySql, zaikoArrayList, KuriFlg) = True Then
                    If cmpKuri(selDate(), syCode, zaikoArrayList, KuriFlg) = True Then
                        If meiDisp(zaikoArrayList) = True Then
                            toolStripDropDownPrint.Enabled = True
                            toolStripItemExcel.Enabled = True
                        Else
                            Call errProc("frmDispZikoMei-GetDispMei", "明細ﾃﾞｰﾀ表示に失敗しました。")
                        End If
                    Else
                        ' A failed step clears meiView and disables both output menu items, so a
                        ' previous product's rows cannot be printed or exported.
                        meiView.Items.Clear()
                        toolStripDropDownPrint.Enabled = False
                        toolStripItemExcel.Enabled = False
                    End If
                Else
                    meiView.Items.Clear()
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            Else
                MsgBox("商品データがありません。", MsgBoxStyle.Information, "入出庫台帳")
            End If
            GetDispMei = True
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns False when fromToSet or fetchMei fails. On fromToSet failure it also reports through
    ''' errProc. blnSw is not read. The query results go into FS50ArrayList, which is shared with
    ''' the rest of the form rather than with zaikoArrayList.
    ''' </summary>
    Private Function cmpKuri(ByVal inpDate As String, ByVal syCode As String, ByRef zaikoArrayList As ArrayList, ByVal blnSw As Boolean) As Boolean
        Dim selectMySql As String, fromToType As fromToDate
        Dim cnt As Integer, lastCnt As Integer
        Dim tasu As Single, ZaiTanka As Single
        Dim FS50data As FS50TYPE

        selectMySql = Nothing
        fromToType = Nothing
        cnt = Nothing : lastCnt = Nothing
        tasu = Nothing : ZaiTanka = Nothing
        Try
            'Call 明細ファイル数切り分け(06080710)
            If fromToSet(inpDate, fromToType) = False Then
                Call errProc("frmDispZaikoMei-cmpKuri", "明細の取得に失敗しました。")
                Exit Function

            End If
            '検索文の作成
            selectMySql = "select * from FS50 where FS50040 between "
            selectMySql = selectMySql & "'" & fromToType.startDay & "'"
            selectMySql = selectMySql & " and '" & fromToType.endDay & "'"
            selectMySql = selectMySql & " and FS50060 <> " & 99
            selectMySql = selectMySql & " and FS50120 = '" & Replace(Trim(syCode), "'", "''") & "'"
            ' The ordering puts movements by date, with FS50010 descending inside each day, so the
            ' running total below follows that sequence.
            selectMySql = selectMySql & " order by FS50120,FS50040,FS50010 DESC,FS50050,FS50060"
            'Call 明細ﾃﾞｰﾀ取得(06080730)
            If fetchMei(selectMySql, FS50ArrayList) = True Then
                ' The running quantity starts from the opening figure: zaiTasu plus zaiKuri of the
                ' first entry.
                tasu = zaikoArrayList(0).zaiTasu + zaikoArrayList(0).zaiKuri
                For cnt = 0 To FS50ArrayList.Count - 1
                    ' FS50010R and FS50020R together set the sign of FS50180R. Type "1" subtracts
                    ' for subtype "1" and adds for "2" and "3". Type "3" adds for "1" and
                    ' subtracts for "2" and "3". Type "5" adds for "1" and subtracts for "2". Any
                    ' other combination is skipped. For example, a start of 100, then 1/1 of 20,
                    ' then 3/1 of 5, gives 85.
                    Select Case FS50ArrayList(cnt).FS50010R
                        Case "1"
                            Select Case FS50ArrayList(cnt).FS50020R
                                Case "1"
                                    tasu = tasu - FS50ArrayList(cnt).FS50180R
                                Case "2"
                                    tasu = tasu + FS50ArrayList(cnt).FS50180R
                                Case "3"
                                    ' "+ +" is a unary plus, so this adds just like subtype "2".
                                    tasu = tasu + +FS50ArrayList(cnt).FS50180R '3/25
                            End Select
                        Case "3"
                            Select Case FS50ArrayList(cnt).FS50020R
                                Case "1"
                                    tasu = tasu + FS50ArrayList(cnt).FS50180R
                                Case "2"
                                    tasu = tasu - FS50ArrayList(cnt).FS50180R
                                Case "3"
                                    tasu = tasu - FS50ArrayList(cnt).FS50180R
                            End Select
                        Case "5"
                            Select Case FS50ArrayList(cnt).FS50020R
                                Case "1"
                                    tasu = tasu + FS50ArrayList(cnt).FS50180R
                                Case "2"
                                    tasu = tasu - FS50ArrayList(cnt).FS50180R
                            End Select
                    End Select
                Next
                'Call zaikoTanka(06120090)
                ZaiTanka = zaikoTanka(0, zaikoArrayList)
                ' FC00310Z = "1" stores the price from zaikoTanka. Any other value keeps
                ' zaiKuriTanka.
                If FC00310Z = "1" Then
                    zaikoArrayList(0).zaiTanka = ZaiTanka
                Else
                    zaikoArrayList(0).zaiTanka = zaikoArrayList(0).zaiKuriTanka
                End If

                lastCnt = FS50ArrayList.Count - 1

                FS50data = New FS50TYPE 'ZaikoUMEIKEI
                ' The appended row carries marker 99, the running quantity and the chosen unit
                ' price. Its text shows the price with two decimals, for example 123.4 shows as
                ' "123.40".
                FS50data.FS50060R = 99
                FS50data.FS50230R = "【次月繰越】;(評価単価:" & Format(zaikoArrayList(0).zaiTanka, "#####0.00") & ")"
                FS50data.FS50180R = tasu
                If FC00310Z = "1" Then
                    FS50data.FS50190R = ZaiTanka
                Else
                    FS50data.FS50190R = zaikoArrayList(0).zaiKuriTanka
                End If

                ' The row is added after all fetched movements, so it is always the last element.
                FS50ArrayList.Add(FS50data)
                cmpKuri = True
            Else
                cmpKuri = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    'ListView 在庫一覧表生成
    '---------------------------------------------------------------------
    Private Function zaikoDisp() As Boolean
        ' Uses the zaikoArrayList visible to the form, not the local list of the same name inside
        ' GetDispMei.
        Dim dispCnt As Integer = 0
        Dim syuTasu As Single
        Dim irisu As Long, tasu As Single
        Dim dispTanka As Single = 0
        Dim kei As Long = 0

        tasu = Nothing
        irisu = Nothing
        syuTasu = Nothing

        Try
            ' An empty list leaves zaiView's current rows as they are and still returns True.
            If zaikoArrayList.Count > 0 Then
                Cursor.Current = Cursors.WaitCursor
                With zaiView
                    ' The view is cleared first, so Items(dispCnt) below points at the row added
                    ' in the same pass.
                    .Items.Clear()
                    For dispCnt = 0 To zaikoArrayList.Count - 1
                        '計算書き込み
                        '-----------------------------------------------------------------------------
                        tasu = zaikoArrayList(dispCnt).zaiTasu + zaikoArrayList(dispCnt).zaiKuri

                        '単価取得
                        dispTanka = zaikoTanka(dispCnt, zaikoArrayList)

                        '-----------------------------------------------------------------------------
                        If FC00310Z = "1" Then
                            ' irisu is the opening amount. It uses zaiTanka when FC00310Z = "1"
                            ' and zaiIdoTanka otherwise.
                            irisu = cmpDec(tasu, zaikoArrayList(dispCnt).zaiTanka)
                        Else
                            irisu = cmpDec(tasu, zaikoArrayList(dispCnt).zaiIdoTanka)
                        End If

                        ' Closing quantity = opening + in - out. For example, 100 + 30 - 45 = 85.
                        syuTasu = tasu + zaikoArrayList(dispCnt).zaiNyu - zaikoArrayList(dispCnt).zaiSyu

                        If FC00310Z = "1" Then
                            ' The closing amount uses zaiTanka or zaiKuriTanka depending on
                            ' FC00310Z. In the non-"1" case this is a different price from the
                            ' opening amount.
                            kei = cmpDec(syuTasu, zaikoArrayList(dispCnt).zaiTanka)
                        Else
                            kei = cmpDec(syuTasu, zaikoArrayList(dispCnt).zaiKuriTanka)
                        End If

                        '-----------------------------------------------------------------------------
                        .Items.Add(CStr(zaikoArrayList(dispCnt).zaiCode), 0)
                        .Items(dispCnt).SubItems.Add(zaikoArrayList(dispCnt).zaiName)
                        .Items(dispCnt).SubItems.Add(Format(tasu, editSu(0)))
                        .Items(dispCnt).SubItems.Add(Format(irisu, "###,##0"))
                        .Items(dispCnt).SubItems.Add(Format(zaikoArrayList(dispCnt).zaiNyu, editSu(0)))
                        .Items(dispCnt).SubItems.Add(Format(zaikoArrayList(dispCnt).zaiSyu, editSu(0)))
                        .Items(dispCnt).SubItems.Add(Format(syuTasu, editSu(0)))
                        ' The price column shows the zaikoTanka result only when FC00310Z = "1".
                        ' That value is computed for every row but shown only in this case.
                        If FC00310Z = "1" Then
                            .Items(dispCnt).SubItems.Add(Format(dispTanka, "###0.00"))
                        Else
                            .Items(dispCnt).SubItems.Add(Format(zaikoArrayList(dispCnt).zaiKuriTanka, "###0.00"))
                        End If
                        .Items(dispCnt).SubItems.Add(Format(kei, "###,##0"))
                    Next
                    '-----------------------------------------------------------------------------
                    .Select()
                    ' At 5 or more rows the view is set to 779 wide, otherwise to 765.
                    If zaikoArrayList.Count >= 5 Then
                        zaiView.Width = 779
                    Else
                        zaiView.Width = 765
                    End If
                End With
            End If
            zaikoDisp = True
        Catch ex As Exception
            Throw
        Finally
            ' The wait cursor is reset here even when an exception is rethrown.
            Cursor.Current = Cursors.Default
        End Try

    End Function

End Class
