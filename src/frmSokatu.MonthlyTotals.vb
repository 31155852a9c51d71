' Builds twelve-month target and sales totals for the frmSokatu summary form. setMkArray and
' hikakuArray each append twelve month slots, starting the month after 決算月作成, for the year
' strCnvNen derives. tMokSet and sMokSet sum FS411 target rows by month, either into the slot
' intMonthVal finds or into one Sokatu total. monthDataSyu adds or subtracts FS50 rows in every
' hikakuArray slot whose date range holds the row's date. 月別データSet runs them in order: clear the
' lists, build and fill the target slots, then build and total the previous-year and current-year
' slots. Helper failures only go to errProc, and exceptions are rethrown.
Option Strict Off
Option Explicit On

Imports Artemis.FETCHCLS
Imports VB = Microsoft.VisualBasic

Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

#Region "変数定義"

#End Region

#Region "目標月別集計処理"
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　目標月別データSet
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function sMokSet(ByVal inpDate As String, _
                             ByRef sokatuR As FETCHCLS.Sokatu) As Boolean
        Const THIS_METHOD_NAME As String = "frmSokatu-sMokSet"
        Dim fromToD As New COMMONMDL.fromToDate
        Dim strEndDate As String = vbNullString
        Dim cntS As Integer
        Dim cntT As Integer
        Dim strSQL As String = vbNullString
        Dim strStart() As String = New String() {}
        Dim strEnd() As String = New String() {}
        Dim sqlDataR As New ArrayList

        Try
            cntS = 0
            cntT = 0
            ' fromToEnd fills fromToD from inpDate, with True here where tMokSet passes False. If
            ' it returns False, nothing is summed, errProc reports it, and the method still
            ' returns True.
            If COMMONMDL.fromToEnd(inpDate, _
                       fromToD, _
                       True) = True Then
                '期間集計FS411リードSQL
                If FC00280Z = "31" Then
                    ' When FC00280Z is "31", the range starts at startDay's own month; otherwise
                    ' it starts at the month after startDay. Either way the end is the year and
                    ' month from the combo boxes, replacing the endDay fromToEnd set.
                    strStart = Split(fromToD.startDay, sMark)
                    fromToD.endDay = Me.cmbNen.Text & sMark & _
                                     Me.cmbMonth.Text
                    strEnd = Split(fromToD.endDay, sMark)
                Else
                    ' DateAdd returns a Date, and its string form is split on sMark, so element 1
                    ' is taken as the month part.
                    strEndDate = DateAdd("m", 1, fromToD.startDay)
                    strStart = Split(strEndDate, sMark)
                    fromToD.endDay = Me.cmbNen.Text & sMark & _
                                     Me.cmbMonth.Text
                    strEnd = Split(fromToD.endDay, sMark)
                End If

                ' Every FS411 row is read, and the month filtering happens in the loop below
                ' rather than in SQL.
                strSQL = "select * from FS411"

                If fetchFS411(strSQL, _
                              sqlDataR) Then
                    ' Item returns Object, so FS411030R, FS411040R and FS411050R are late-bound,
                    ' which relies on Option Strict Off. Amounts are added onto the existing mkUri
                    ' and mkAra of sokatuR, so whatever the caller put there is accumulated, not
                    ' reset.
                    For cntS = 0 To sqlDataR.Count - 1
                        '目標月別データset
                        If strEnd(1) >= strStart(1) Then
                            ' When the end month is not below the start month, only months between
                            ' them inclusive count. For example, start "04" and end "09" take rows
                            ' for 04 through 09.
                            If sqlDataR.Item(cntS).FS411030R >= strStart(1) And _
                               sqlDataR.Item(cntS).FS411030R <= strEnd(1) Then
                                sokatuR.mkUri = sokatuR.mkUri + _
                                                sqlDataR.Item(cntS).FS411040R
                                sokatuR.mkAra = sokatuR.mkAra + _
                                                sqlDataR.Item(cntS).FS411050R
                            End If
                        ElseIf sqlDataR.Item(cntS).FS411030R >= strStart(1) Or _
                               sqlDataR.Item(cntS).FS411030R <= strEnd(1) Then
                            ' Otherwise the range crosses the year end. For example, start "10"
                            ' and end "03" take months "10" and later plus "03" and earlier, that
                            ' is 10, 11, 12, 01, 02 and 03.
                            sokatuR.mkUri = sokatuR.mkUri + _
                                            sqlDataR.Item(cntS).FS411040R
                            sokatuR.mkAra = sokatuR.mkAra + _
                                            sqlDataR.Item(cntS).FS411050R
                        End If
                    Next
                End If
            Else
                errProc(THIS_METHOD_NAME, "目標日付取得に失敗しました。")
            End If
            ' Reached on every path without an exception, so True does not mean any rows matched.
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　目標月別データSet
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Public Function tMokSet(ByVal inpDate As String, _
                            ByRef tMokuR As ArrayList) As Boolean
        Const THIS_METHOD_NAME As String = "frmSokatu-tMokSet"
        Dim fromToD As New COMMONMDL.fromToDate
        Dim strEndDate As String = vbNullString
        Dim cntS As Integer
        Dim cntT As Integer
        Dim tMon As Integer
        Dim strSQL As String = vbNullString
        Dim strStart() As String = New String() {}
        Dim strEnd() As String = New String() {}
        Dim sqlDataR As New ArrayList

        Try
            cntS = 0
            cntT = 0
            tMon = 0
            ' Same range logic as sMokSet, but fromToEnd gets False and its endDay is kept instead
            ' of being replaced by the combo boxes.
            If COMMONMDL.fromToEnd(inpDate, _
                           fromToD, _
                           False) = True Then
                '期間集計FS411リードSQL
                If FC00280Z = "31" Then
                    strStart = Split(fromToD.startDay, sMark)
                    strEnd = Split(fromToD.endDay, sMark)
                Else
                    ' Without FC00280Z = "31", the first month counted is the one after startDay.
                    strEndDate = DateAdd("m", 1, fromToD.startDay)
                    strStart = Split(strEndDate, sMark)
                    strEnd = Split(fromToD.endDay, sMark)
                End If

                strSQL = "select * from FS411"

                If fetchFS411(strSQL, _
                              sqlDataR) Then
                    ' Each matching row's amounts go to the tMokuR slot for that row's month
                    ' rather than into a single total.
                    For cntS = 0 To sqlDataR.Count - 1
                        '目標月別データset
                        If strEnd(1) >= strStart(1) Then
                            If sqlDataR.Item(cntS).FS411030R >= strStart(1) And _
                               sqlDataR.Item(cntS).FS411030R <= strEnd(1) Then
                                ' intMonthVal needs the slots already in tMokuR, as setMkArray
                                ' creates them. A month with no slot gives index 0, so its amounts
                                ' land in the first slot.
                                tMon = intMonthVal(sqlDataR.Item(cntS).FS411030R, tMokuR)
                                tMokuR.Item(tMon).tMkuri = tMokuR.Item(tMon).tMkuri + _
                                                           sqlDataR.Item(cntS).FS411040R
                                tMokuR.Item(tMon).tMkAra = tMokuR.Item(tMon).tMkAra + _
                                                           sqlDataR.Item(cntS).FS411050R

                            End If
                        ElseIf sqlDataR.Item(cntS).FS411030R >= strStart(1) Or _
                               sqlDataR.Item(cntS).FS411030R <= strEnd(1) Then
                            ' Wrapped range across the year end, handled as in sMokSet.
                            tMon = intMonthVal(sqlDataR.Item(cntS).FS411030R, tMokuR)
                            tMokuR.Item(tMon).tMkuri = tMokuR.Item(tMon).tMkuri + _
                                                       sqlDataR.Item(cntS).FS411040R
                            tMokuR.Item(tMon).tMkAra = tMokuR.Item(tMon).tMkAra + _
                                                       sqlDataR.Item(cntS).FS411050R
                        End If

                    Next
                End If
            Else
                errProc(THIS_METHOD_NAME, "目標日付取得に失敗しました。")
            End If
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function

    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　intMonthVal関数
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function intMonthVal(ByVal m As String, _
                                 ByRef tMokuR As ArrayList) As Integer
        Dim intCnt As Integer = 0
        Dim retVal As Integer

        ' Linear scan where the first slot whose tMonth equals m wins. retVal stays 0 when nothing
        ' matches or the list is empty.
        For intCnt = 0 To tMokuR.Count - 1
            If m = tMokuR.Item(intCnt).tMonth Then
                retVal = intCnt
                Exit For
            End If
        Next
        Return retVal
    End Function
#End Region

#Region "月別データSet(本格運用中は適用外の為コメント)"
    Private Function 月別データSet() As Boolean
        Const THIS_METHOD_NAME As String = "frmSokutu-月別データSet"
        Dim fromToD As New COMMONMDL.fromToDate
        Dim strSQL As String = vbNullString

        Try
            ' Clearing first matters because setMkArray and hikakuArray append twelve entries per
            ' call. A second run without it would double the slots, and intMonthVal would keep
            ' hitting the first copies.
            tMokuR.Clear()  'ｸﾘｱ
            zenDataR.Clear()
            konDataR.Clear()
            '目標・予算配列データ作成
            If setMkArray(Me.cmbNen.Text, _
                          Me.cmbMonth.Text, _
                          tMokuR) = True Then
                '目標データset
                If tMokSet(selDate, _
                           tMokuR) = True Then
                    '期間取得
                    If COMMONMDL.fromToEnd(zenDate(selDate), _
                                           fromToD, _
                                           False) = True Then
                        '集計用配列作成します。
                        If hikakuArray(yearLast(selDate), _
                                       Me.cmbMonth.Text, _
                                       zenDataR) = True Then
                            'インデックス前年データSQL文
                            strSQL = vbNullString
                            ' Previous-year pass: the period comes from fromToEnd on
                            ' zenDate(selDate), and the slots from hikakuArray for
                            ' yearLast(selDate). Rows must have FS50010 '1', FS50040 within the
                            ' period, FS50120 not 'zeicode' and FS50060 not 99. Quotes in the
                            ' dates are doubled by Replace so they stay inside the SQL literals.
                            strSQL = "select * from FS50"
                            strSQL = strSQL & " where FS50010 = '1'"    '売上データ
                            strSQL = strSQL & " and FS50040 between '" & Replace(fromToD.startDay, "'", "''") & "'"
                            strSQL = strSQL & " and '" & Replace(fromToD.endDay, "'", "''") & "'"
                            strSQL = strSQL & " and FS50120 <> 'zeicode'"
                            strSQL = strSQL & " and FS50060 <> " & CStr(99)

                            '集計します。
                            If monthDataSyu(strSQL, _
                                            zenDataR) = True Then
                                ' Current-year pass with the same filter, using selDate and the
                                ' combo-box year, into konDataR. Because of the nesting, it runs
                                ' only if every earlier step returned True.
                                If COMMONMDL.fromToEnd(selDate, _
                                                       fromToD, _
                                                       False) = True Then
                                    If hikakuArray(Me.cmbNen.Text, _
                                                   Me.cmbMonth.Text, _
                                                   konDataR) = True Then
                                        'インデックス当月データSQL文
                                        strSQL = vbNullString
                                        strSQL = "select * from FS50"
                                        strSQL = strSQL & " where FS50010 = '1'"    '売上データ
                                        strSQL = strSQL & " and FS50040 between '" & Replace(fromToD.startDay, "'", "''") & "'"
                                        strSQL = strSQL & " and '" & Replace(fromToD.endDay, "'", "''") & "'"
                                        strSQL = strSQL & " and FS50120 <> 'zeicode'"
                                        strSQL = strSQL & " and FS50060 <> " & CStr(99)
                                        '集計します。
                                        If monthDataSyu(strSQL, _
                                                        konDataR) <> True Then
                                            ' Each failed step is reported through errProc with
                                            ' its own message, and the later steps are skipped.
                                            errProc(THIS_METHOD_NAME, "当年ﾃﾞｰﾀ集計に失敗しました")
                                        End If
                                    Else
                                        errProc(THIS_METHOD_NAME, "集計配列作成に失敗しました")
                                    End If
                                Else
                                    errProc(THIS_METHOD_NAME, "集計期間取得に失敗しました")
                                End If
                            Else
                                errProc(THIS_METHOD_NAME, "ﾃﾞｰﾀ集計に失敗しました")
                            End If
                        Else
                            errProc(THIS_METHOD_NAME, "集計配列作成に失敗しました")
                        End If
                    Else
                        errProc(THIS_METHOD_NAME, "集計期間取得に失敗しました")
                    End If
                Else
                    errProc(THIS_METHOD_NAME, "目標ﾃﾞｰﾀ集計に失敗しました")
                End If
            Else
                errProc(THIS_METHOD_NAME, "目標集計ｴﾘｱ作成に失敗しました")
            End If
            ' True comes back even after an errProc report, so callers cannot tell a partial run
            ' from a full one.
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function
#End Region

#Region "月別データSyuSet(本格運用中は適用外の為コメント)"
    Private Function monthDataSyu(ByVal strSQL As String, _
                                  ByRef syuDataR As ArrayList) As Boolean
        Dim sqlDataR As New ArrayList
        Dim CntS As Long = 0
        Dim cntD As Long = 0

        Try

            'ｶｰｿﾙ・砂時計
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            ' The status text is set before reading and cleared once the totals are done.
            MellaVex.ToolStripStatusLabelInfo.Text = "前年データ集計中です..."

            'インデックス家計分析レコードリード
            If fetchMei(strSQL, _
                       sqlDataR) = True Then
                ' Every fetched row is checked against every slot using <= on the date values, so
                ' the dates must sort in date order. A row inside several slots counts in each,
                ' and a row outside all slots is dropped.
                For CntS = 0 To sqlDataR.Count - 1
                    'インデックス家計分析期間内繰り返し
                    For cntD = 0 To syuDataR.Count - 1
                        If syuDataR.Item(cntD).strStartDate <= sqlDataR.Item(CntS).FS50040R And _
                           sqlDataR.Item(CntS).FS50040R <= syuDataR.Item(cntD).strEndDate Then
                            'インデックス対象期間前年データ
                            If sqlDataR.Item(CntS).FS50020R = "1" Then
                                ' An FS50020R of "1" adds FS50200R and FS50220R, and any other
                                ' value subtracts them. For example, a row worth 1000 adds 1000
                                ' with "1" and removes 1000 with "2".
                                syuDataR.Item(cntD).lngUri = syuDataR.Item(cntD).lngUri + _
                                                             sqlDataR.Item(CntS).FS50200R
                                syuDataR.Item(cntD).lngAra = syuDataR.Item(cntD).lngAra + _
                                                             sqlDataR.Item(CntS).FS50220R
                            Else
                                syuDataR.Item(cntD).lngUri = syuDataR.Item(cntD).lngUri - _
                                                             sqlDataR.Item(CntS).FS50200R
                                syuDataR.Item(cntD).lngAra = syuDataR.Item(cntD).lngAra - _
                                                             sqlDataR.Item(CntS).FS50220R
                            End If
                        End If
                    Next
                Next
            End If
            MellaVex.ToolStripStatusLabelInfo.Text = Nothing
            'ｶｰｿﾙ・砂時計
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function
#End Region

#Region "集計期間日付Set"
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　月別配列定義set
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function setMkArray(ByVal strNen As String, _
                                ByVal strMonth As String, _
                                ByRef tMokuR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim strWork As String = vbNullString
        Dim strS() As String = New String() {}
        Dim fromToD As New COMMONMDL.fromToDate
        Dim strEnd As String = vbNullString

        Try
            ' strCnvNen moves the year back by one for months up to FC00240K, giving the year the
            ' twelve-month span starts from.
            strWork = strCnvNen(strNen, strMonth)
            ' The year, sMark and 決算月作成 are joined and passed through COMMONMDL.cnvSeireki. The
            ' loop then adds i + 1 months, so the slots are the twelve months after that one. For
            ' example, a base of year 2023 and month 3 gives 2023/04 through 2024/03.
            strEnd = COMMONMDL.cnvSeireki(strWork + COMMONMDL.sMark + 決算月作成)
            ' Entries are appended without clearing tMokuR, so the caller must empty it first.
            For i = 0 To 11
                Dim tMokuD As New FETCHCLS.tMoku
                strS = Split(DateAdd("m", i + 1, strEnd), sMark)  '+1ヶ月
                tMokuD.tNen = strS(0)
                tMokuD.tMonth = strS(1)
                '集計Array追加
                tMokuR.Add(tMokuD)
            Next
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function

    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　集計日付(SQL用)Set
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function strCnvNen(ByVal strNen As String, _
                               ByVal strMonth As String) As String
        Dim retNen As String = Nothing

        Try
            ' Example: if FC00240K is "3", month "2" of year "2024" returns "2023", while month
            ' "5" returns "2024" unchanged.
            If CInt(strMonth) <= CInt(FC00240K) Then
                ' When reKi() is False and the year is shorter than four characters, it is treated
                ' as prefixed by genGo(). The prefix is removed, the number is decremented, and
                ' the prefix is put back.
                If reKi() = False And Len(strNen) < 4 Then
                    retNen = CStr(CDbl(Replace(strNen, genGo(), "")) - 1)
                    retNen = genGo() & retNen
                Else
                    ' The numeric result is stored in a String through implicit conversion, which
                    ' Option Strict Off allows.
                    retNen = CDbl(strNen) - 1
                End If
            Else
                retNen = strNen
            End If

            Return retNen
        Catch oExcept As Exception
            Throw
        End Try
    End Function

#End Region

#Region "前年年月日付取得処理"
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　前年年月日付取得処理
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function zenDate(ByVal inpDate As String) As String
        Dim tmpDate As String = Nothing
        Dim tmpDateR() As String = New String() {}
        Dim retDate As String = Nothing

        Try
            ' Example: with a separator of "/", input "2024/05/10" becomes "2023/05", the year and
            ' month one year earlier.
            tmpDate = DateAdd("yyyy", -1, inpDate)
            tmpDateR = Split(tmpDate, sMark)
            retDate = tmpDateR(0) + sMark + tmpDateR(1)
            Return retDate
        Catch oExcept As Exception
            Throw
        End Try
    End Function
#End Region

#Region "集計期間Set(前年・本年)"
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　集計期間Set(前年・本年)
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function hikakuArray(ByVal strNen As String, _
                                 ByVal strMonth As String, _
                                 ByVal syuData As ArrayList) As Boolean
        Const THIS_METHOD_NAME As String = "frmSokatu-hikakuArray"
        Dim fromToD As New COMMONMDL.fromToDate
        Dim i As Integer = 0
        Dim tmpDateR() As String = New String() {}
        Dim As1 As String = vbNullString
        Dim strEnd As String = vbNullString
        Dim strWork As String = vbNullString

        Try
            '集計期間算出
            strWork = strCnvNen(strNen, strMonth)
            ' The base month is computed as in setMkArray, so both methods produce the same twelve
            ' year/month pairs for the same inputs.
            strEnd = COMMONMDL.cnvSeireki(strWork + COMMONMDL.sMark + 決算月作成)

            ' syuData is passed ByVal, but ArrayList is a reference type, so the Add calls change
            ' the caller's list.
            For i = 0 To 11
                Dim seikyuD As New FETCHCLS.Hikaku
                As1 = DateAdd("m", i + 1, strEnd)
                tmpDateR = Split(As1, sMark)
                ' fromToSet turns each year/month into start and end days. On False, that month is
                ' skipped after errProc, so the list can end up with fewer than twelve entries and
                ' the method still returns True.
                If fromToSet(tmpDateR(0) + sMark + tmpDateR(1), fromToD) = True Then
                    seikyuD.strNen = tmpDateR(0)
                    seikyuD.strMonth = tmpDateR(1)
                    seikyuD.strStartDate = fromToD.startDay
                    seikyuD.strEndDate = fromToD.endDay
                    '集計Array追加
                    syuData.Add(seikyuD)
                Else
                    errProc(THIS_METHOD_NAME, "集計日付取得に失敗しました")
                End If
            Next
            Return True
        Catch oExcept As Exception
            Throw
        End Try
    End Function
#End Region

#Region "昨年度末決算日取得処理"
    ''-----------------------------------------------------------------------------
    '''     <history>
    '''     </history>
    '''     <remarks>　昨年度末決算日取得処理
    ''' </remarks>
    ''-----------------------------------------------------------------------------
    Private Function yearLast(ByVal inpDate As String) As String
        Dim tmpDateString As String = vbNullString
        Dim tmpDateR() As String = New String() {}
        Try
            ' Example: with a separator of "/", "2024/05" returns "2023", only the year part one
            ' year earlier.
            tmpDateString = DateAdd("yyyy", -1, inpDate)
            tmpDateR = Split(tmpDateString, sMark)
            Return tmpDateR(0)
        Catch oExcept As Exception
            Throw
        End Try
    End Function
#End Region

End Class
