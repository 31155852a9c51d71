' Shared helpers that turn stored settings (FC00240K, FC00280Z and FC00290Z to FC00320Z) into
' rounding codes, number formats and fiscal values, and that read or fill controls on frmInpDen.
' The blnXxxPrt functions decide whether a list of report rows holds anything worth printing.
' syuDateCheck builds the closing periods for a closing day through strShimeDay, fromToShime and
' calAdd, and returns a warning text when a date falls in an older period. gk1Syu totals one kind
' of FS50 row for a day and for its period into two arrays owned by the caller. Every Try block
' rethrows unchanged, and two date failures are reported through errProc instead.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL

    ''' <summary>
    ''' Maps a customer's tax rounding code to a one-letter code: "1" gives "R", "2" gives "C", and
    ''' anything else, including an empty string, gives "U".
    ''' </summary>
    Public Function 取引先税端数処理(ByVal str税端数 As String) As String
        Dim str処理 As String
        取引先税端数処理 = Nothing

        Try

            ' A single space or "000" means the customer has no own setting, so the general amount
            ' rounding setting FC00290Z is used instead.
            If str税端数 = " " Or str税端数 = "000" Then
                str処理 = FC00290Z
            Else
                str処理 = str税端数
            End If

            If str処理 = "1" Then
                取引先税端数処理 = "R"
            ElseIf str処理 = "2" Then
                取引先税端数処理 = "C"
            Else
                取引先税端数処理 = "U"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns FC00290Z unchanged; 取引先税端数処理 uses the same setting as its fallback.
    ''' </summary>
    Public Function 金額端数() As String
        金額端数 = Nothing
        Try
            金額端数 = FC00290Z
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the stock rounding setting FC00300Z as stored.
    ''' </summary>
    Public Function 在庫端数() As String
        在庫端数 = Nothing

        Try
            在庫端数 = FC00300Z
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the stock valuation setting FC00310Z as stored.
    ''' </summary>
    Public Function 在庫評価() As String
        在庫評価 = Nothing

        Try
            在庫評価 = FC00310Z
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns True as soon as one row has a nonzero tkRuri, tkRara or tkDataCnt, and False for an
    ''' empty list or when every row is all zero; the fields are read late-bound, so each item must
    ''' expose them.
    ''' </summary>
    Public Function blnTkPrt(ByRef tkDataR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim intCnt As Integer = 0

        Try
            intCnt = tkDataR.Count - 1

            ' An empty list is answered before the loop, because there is nothing to print.
            If intCnt < 0 Then
                blnTkPrt = False
                Exit Function
            End If

            ' The first nonzero row ends the scan; when no row matches, the function keeps its
            ' default False.
            For i = 0 To tkDataR.Count - 1
                If tkDataR(i).tkRuri <> 0 Or _
                   tkDataR(i).tkRara <> 0 Or _
                   tkDataR(i).tkDataCnt <> 0 Then
                    blnTkPrt = True
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same test as blnTkPrt, over syRuri, syRara and syDataCnt.
    ''' </summary>
    Public Function blnSyPrt(ByRef syDataR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim intCnt As Integer = 0

        Try

            intCnt = syDataR.Count - 1

            If intCnt < 0 Then
                blnSyPrt = False
                Exit Function
            End If

            For i = 0 To syDataR.Count - 1
                If syDataR(i).syRuri <> 0 Or _
                   syDataR(i).syRara <> 0 Or _
                   syDataR(i).syDataCnt <> 0 Then
                    blnSyPrt = True
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same test as blnTkPrt, over five fields: kaizZan, kaiNyu, kaiUri, kaiZei and kaiDataCnt; any
    ''' one of them being nonzero is enough.
    ''' </summary>
    Public Function blnKaiPrt(ByRef shimeDataR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim intCnt As Integer = 0

        Try

            intCnt = shimeDataR.Count - 1

            If intCnt < 0 Then
                blnKaiPrt = False
                Exit Function
            End If

            For i = 0 To shimeDataR.Count - 1
                If shimeDataR(i).kaizZan <> 0 Or _
                   shimeDataR(i).kaiNyu <> 0 Or _
                   shimeDataR(i).kaiUri <> 0 Or _
                   shimeDataR(i).kaiZei <> 0 Or _
                   shimeDataR(i).kaiDataCnt <> 0 Then
                    blnKaiPrt = True
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Same test as blnTkPrt, over tanRuri, tanRara and tanDataCnt.
    ''' </summary>
    Public Function blnTanPrt(ByRef tanDataR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim intCnt As Integer = 0

        Try
            intCnt = tanDataR.Count - 1

            If intCnt < 0 Then
                blnTanPrt = False
                Exit Function
            End If

            For i = 0 To tanDataR.Count - 1
                If tanDataR(i).tanRuri <> 0 Or _
                   tanDataR(i).tanRara <> 0 Or _
                   tanDataR(i).tanDataCnt <> 0 Then
                    blnTanPrt = True
                    Exit For
                End If
            Next i

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Returns the fiscal-month setting FC00240K; the local fetCls plays no part in the result.
    ''' </summary>
    Public Function 決算月() As String
        Dim fetCls As New FETCHCLS.FC00TYPE

        決算月 = Nothing

        Try
            決算月 = FC00240K

        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns the fiscal-day setting FC00280Z as stored.
    ''' </summary>
    Public Function 決算日() As String
        Dim fetCls As New FETCHCLS.FC00TYPE       '取得クラス

        決算日 = Nothing

        Try
            決算日 = FC00280Z
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function blnKei(ByVal intPageNo As Integer) As Boolean
        Dim i As Integer = 0

        Try
            ' Page 0 checks the sales tab, any other value the purchase tab. Rows 1 to slipRowMax
            ' are scanned.
            If intPageNo = 0 Then
                For i = 1 To slipRowMax
                    ' Comparing Text with Nothing in VB treats Nothing as an empty string, so any
                    ' non-empty code in a row makes the result True.
                    If frmInpDen.uriPage.Controls("uriSyCode" & i).Text <> Nothing Then
                        blnKei = True
                        Exit Function
                    End If
                Next i
            Else
                For i = 1 To slipRowMax
                    If frmInpDen.shiPage.Controls("shiSyCode" & i).Text <> Nothing Then
                        blnKei = True
                        Exit For
                    End If
                Next i
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Builds a numeric format string for quantities whose decimal places come from FC00320Z ("0"
    ''' to "3"); a value outside that range yields Nothing.
    ''' </summary>
    Public Function editSu(Optional ByVal intLen As Integer = 0) As String
        Dim str数量 As String = Nothing
        Dim intCnt As Integer = 0
        Dim intNum As Integer = 0

        Try
            ' With no width given, a fixed seven-character pattern is used, for example "##0.000"
            ' for three decimals.
            If intLen = 0 Then
                Select Case FC00320Z
                    Case "0"
                        str数量 = "######0"
                    Case "1"
                        str数量 = "####0.0"
                    Case "2"
                        str数量 = "###0.00"
                    Case "3"
                        str数量 = "##0.000"
                End Select

            Else
                ' With a width, the "#" count is the width minus the characters taken by the
                ' mandatory part ("0", or "0." plus the decimals).
                If FC00320Z = "0" Then
                    intNum = intLen - 1
                Else
                    ' Example: intLen 8 and FC00320Z "2" give 8 - (2 + 2) = 4, so the result is
                    ' "####0.00", eight characters; a non-numeric setting makes CDbl throw.
                    intNum = intLen - (CDbl(FC00320Z) + 2)
                End If

                For intCnt = 1 To intNum
                    str数量 &= "#"
                Next intCnt

                Select Case FC00320Z
                    Case "0"
                        str数量 &= "0"
                    Case "1"
                        str数量 &= "0.0"
                    Case "2"
                        str数量 &= "0.00"
                    Case "3"
                        str数量 &= "0.000"
                End Select
            End If

            editSu = str数量

        Catch ex As Exception
            Throw
        End Try

    End Function

    '仕入締めデータの日付チェック 
    Public Function syuDateCheck(ByVal strShime As String, ByVal strDate As String) As String
        Dim sqlStr As String = Nothing
        Dim dckAry() As dateCheck
        Dim dckAryLst As New ArrayList
        Dim strEndDay As String = Nothing
        Dim endDay As String = Nothing
        Dim stFrDay As New fromToDate
        Dim intPeriod As Integer = 0
        Dim intCnt As Integer = 0
        Dim siCnt As Integer = 0
        Dim intMonthBack As Integer = 0
        Dim startDay As String = Nothing

        Try
            Dim msg As String = Nothing
            ' Two statements go in one command: rows for this closing day with FS50010 up to "2",
            ' newest FS50040 first, then all rows for the closing day, oldest first.
            sqlStr = "select * from FS50 where FS50250 = '" & Replace(strShime, "'", "''") & "'"
            sqlStr &= " and FS50010 <= '2'"
            sqlStr &= " order by FS50040 DESC;"
            sqlStr &= "select * from FS50 where FS50250 = '" & Replace(strShime, "'", "''") & "'"
            sqlStr &= " order by FS50040"

            ' When the fetch reports nothing, no warning is given. Otherwise startDay and endDay
            ' are read afterwards as the two dates the call obtained.
            If FETCHCLS.fetchMeiFromTo(sqlStr, startDay, endDay) Then
                strEndDay = startDay
                sqlStr = Nothing
                ' Only a numeric closing day gets period checking; for any other value the result
                ' stays Nothing.
                If IsNumeric(strShime) Then
                    ' Moves startDay onto the closing day of its own or the following month, which
                    ' gives the last closing date.
                    strEndDay = strShimeDay(strEndDay, strShime)
                    If fromToShime(strEndDay, stFrDay) Then
                        ' intPeriod counts whole months from endDay back to the current period
                        ' start, plus one when endDay's day part is earlier than the start's, so
                        ' that the oldest partial period is covered too.
                        intPeriod = DateDiff("m", endDay, stFrDay.startDay)
                        If Right(endDay, 2) < Right(stFrDay.startDay, 2) Then
                            intPeriod = intPeriod + 1
                        End If

                        ' dckAry(0) is the current period and dckAry(k) the period k months
                        ' earlier, so the array holds intPeriod + 1 periods.
                        ReDim dckAry(intPeriod)
                        dckAry(0).startDate = stFrDay.startDay
                        dckAry(0).endDate = stFrDay.endDay
                        If intPeriod > 0 Then
                            For intCnt = 1 To intPeriod
                                intMonthBack = intCnt * -1
                                dckAry(intCnt).startDate = DateAdd("m", intMonthBack, stFrDay.startDay)
                                dckAry(intCnt).endDate = DateAdd("m", intMonthBack, stFrDay.endDay)
                                ' Each earlier end date is passed through calAdd together with the
                                ' current end date, so that the end day can differ from a plain
                                ' month shift.
                                dckAry(intCnt).endDate = calAdd(strShime, stFrDay.endDay, dckAry(intCnt).endDate)
                            Next intCnt

                            ' Only dates on or before the start of the previous period are
                            ' searched; later dates count as index 0, which is never warned about.
                            If strDate <= dckAry(1).startDate Then
                                ' If no period contains strDate, the loop ends with siCnt at
                                ' UBound + 1, which also leads to the warning.
                                For siCnt = 1 To UBound(dckAry)
                                    If strDate >= dckAry(siCnt).startDate _
                                            And strDate <= dckAry(siCnt).endDate Then
                                        Exit For
                                    End If
                                Next siCnt
                            Else
                                siCnt = 0
                            End If

                            ' Dates in the current or the previous period pass; index 2 or more,
                            ' or none found, means an already invoiced period.
                            If siCnt <= LBound(dckAry) + 1 Then
                                msg = Nothing
                            Else
                                ' The text says the slip is already invoiced, that changing slips
                                ' in this period would make the invoice balance disagree, and that
                                ' "Yes" forces the change at the user's own risk.
                                msg = _
                                        "請求書発行済み伝票です、この期間に伝票の追加・修正・" & vbCrLf & _
                                        "削除を行うと請求書の残高が不一致になる為書換できません。" & vbCrLf & _
                                        "「はい」で強制書換を行います、自己責任で行って下さい"
                            End If
                        End If
                    Else
                        errProc("COMMONMDL-syuDateCheck", "締日範囲取得に失敗しました。")
                    End If
                End If
            Else
                msg = Nothing
            End If

            ' Nothing means the date may be edited freely; intPeriod 0 also leaves msg as Nothing.
            syuDateCheck = msg
        Catch ex As Exception
            Throw
        End Try
    End Function

    '締め日から最終伝票の年月を求める関数
    Private Function strShimeDay(ByVal strEndDay As String, ByVal strShime As String) As String
        Dim Spl() As String
        Dim str As String = Nothing

        strShimeDay = Nothing
        Try
            ' The date is split on sMark into year, month and day parts.
            Spl = Split(strEndDay, sMark)
            ' This compares strings: when the closing day is before the date's day, the closing
            ' falls in the next month, so the month is moved forward one before rebuilding.
            If strShime < Spl(2) Then
                strEndDay = DateAdd("m", 1, strEndDay)
                Spl = Split(strEndDay, sMark)
            End If

            ' Example: a date whose day part is "25" with closing day "20" gives the following
            ' month's year and month joined to "20" with sMark.
            str = Spl(0) & sMark
            str = str & Spl(1) & sMark
            str = str & strShime

            strShimeDay = str

        Catch ex As Exception
            Throw
        End Try
    End Function

    '取引先検索時住所表示
    Public Sub tkAdrEdit(ByVal strTkAdr As String)
        Dim strAdr As String = Nothing
        ' Static, so one ToolTip instance is kept and reused across calls rather than a new one
        ' being created each time.
        Static tpToolTip As New System.Windows.Forms.ToolTip
        Dim intCnt As Integer = 0

        Try
            ' Length is measured in Shift_JIS bytes (code page 932), where full-width characters
            ' count as two.
            intCnt = System.Text.Encoding.GetEncoding(932).GetByteCount(strTkAdr)
            If intCnt <= 52 Then
                strAdr = strTkAdr
            Else
                ' A long address is cut to its first 30 characters; the full text stays reachable
                ' through the tooltip.
                strAdr = Left(strTkAdr, 30)
            End If

            frmInpDen.txtTrAdr.Text = strAdr
            tpToolTip.ToolTipTitle = "住所"
            tpToolTip.ToolTipIcon = System.Windows.Forms.ToolTipIcon.Info
            tpToolTip.SetToolTip(frmInpDen.txtTrAdr, strTkAdr)

        Catch ex As Exception
            Throw
        End Try

    End Sub

    '取引区分の設定
    Public Sub trKubSet(ByVal strKub As String)

        Try
            ' "1" selects opUri and "2" selects opHen; any other value, including empty, selects
            ' opNebiki.
            If strKub = "1" Then
                frmInpDen.opUri.Checked = True
            ElseIf strKub = "2" Then
                frmInpDen.opHen.Checked = True
            Else
                frmInpDen.opNebiki.Checked = True
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Names a transaction: kind "1" gives 売上 for denKub "1" and 仕入 otherwise, "2" gives 返品 and "3"
    ''' gives 値引; any other kind returns Nothing.
    ''' </summary>
    Public Function kName(ByVal denKub As String, ByVal trKub As String) As String
        Dim str区分 As String = Nothing

        Try
            If trKub = "1" Then
                If denKub = "1" Then
                    str区分 = "売上"
                Else
                    str区分 = "仕入"
                End If
            ElseIf trKub = "2" Then
                str区分 = "返品"
            ElseIf trKub = "3" Then
                str区分 = "値引"
            End If

            kName = str区分
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function hName(ByVal trKub As String) As String
        Dim str区分 As String = Nothing

        hName = Nothing
        Try

            ' Payment kinds "1" to "8" map to labels padded with an ideographic space to three
            ' full-width characters, so that columns line up; unknown codes return Nothing.
            Select Case trKub
                Case "1"
                    str区分 = "現金　"
                Case "2"
                    str区分 = "小切手"
                Case "3"
                    str区分 = "振込　"
                Case "4"
                    str区分 = "手数料"
                Case "5"
                    str区分 = "手形　"
                Case "6"
                    str区分 = "相殺　"
                Case "7"
                    str区分 = "値引　"
                Case "8"
                    str区分 = "調整　"
            End Select

            hName = str区分
        Catch ex As Exception
            Throw
        End Try
    End Function

    '86用売上データ集計
    Public Function gk1Syu(ByVal denKub As String, ByVal fromDate As String, _
                            ByRef in1Dtb() As Long, ByRef in1Mtb() As Long) As Boolean
        Dim syuuA As New ArrayList
        Dim strFrom As String = Nothing
        Dim idx As Long = 0
        Dim stFrDay As New fromToDate

        Try
            '日付の取得
            If fromToSet(fromDate, stFrDay) = False Then
                errProc("COMMONMDL-gk1Syu", "日付の取得に失敗しました。")
            Else

                ' Slots 0 to 4 are cleared first, so both arrays need at least five elements and
                ' never carry totals over from an earlier call.
                For idx = 0 To 4
                    in1Dtb(idx) = 0
                    in1Mtb(idx) = 0
                Next idx
                ' Selects this slip kind from the period start up to fromDate, leaving out FS50060
                ' 99 rows and rows whose FS50260 is "*".
                strFrom = "select * from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                strFrom &= " and FS50040 between '" & stFrDay.startDay & "'"
                strFrom &= " and '" & Replace(fromDate, "'", "''") & "'"
                strFrom &= " and FS50060 <> " & 99                'この日付の月計にならない請求をカウントする為
                strFrom &= " and FS50260 <> '*'"

                If FETCHCLS.fetchMei(strFrom, syuuA) Then
                    For idx = 0 To syuuA.Count - 1
                        ' Non-tax rows add FS50200R into the slot given by FS50020R minus one; the
                        ' monthly slot always gets it, the daily slot only when the row's date
                        ' equals fromDate.
                        If Not isZei(syuuA.Item(idx).FS50120R) Then
                            If fromDate = syuuA.Item(idx).FS50040R Then
                                in1Dtb(CInt(syuuA.Item(idx).FS50020R) - 1) += syuuA.Item(idx).FS50200R
                            End If
                            in1Mtb(CInt(syuuA.Item(idx).FS50020R) - 1) += syuuA.Item(idx).FS50200R
                        Else
                            ' Tax rows go to slot 3, with their sign flipped unless FS50020R is
                            ' "1"; the flip is written back into the fetched row item.
                            If syuuA.Item(idx).FS50020R <> "1" Then
                                syuuA.Item(idx).FS50200R = syuuA.Item(idx).FS50200R * -1
                            End If
                            If fromDate = syuuA.Item(idx).FS50040R Then
                                in1Dtb(3) += syuuA.Item(idx).FS50200R
                            End If
                            in1Mtb(3) += syuuA.Item(idx).FS50200R
                        End If
                    Next idx

                    strFrom = Nothing
                    strFrom = "select distinct FS50050 from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                    strFrom &= " and FS50040 = '" & Replace(fromDate, "'", "''") & "'"
                    strFrom &= " and FS50060 = " & 99
                    ' Slot 4 holds counts rather than amounts: distinct FS50050 values among
                    ' FS50060 99 rows on fromDate.
                    in1Dtb(4) = FETCHCLS.tbDataCnt(strFrom)

                    strFrom = Nothing
                    ' The monthly count runs to the period end, not to fromDate, unlike the amount
                    ' query above.
                    strFrom = "select distinct FS50050 from FS50 where FS50010 = '" & Replace(denKub, "'", "''") & "'"
                    strFrom &= " and FS50040 between '" & stFrDay.startDay & "'"
                    strFrom &= " and '" & stFrDay.endDay & "'"
                    strFrom &= " and FS50060 = " & 99
                    in1Mtb(4) = FETCHCLS.tbDataCnt(strFrom)

                End If
            End If

            ' True is returned even after errProc has reported a date failure, and also when the
            ' fetch finds nothing, with the arrays left unchanged in those cases.
            gk1Syu = True
        Catch ex As Exception
            Throw

        End Try
    End Function

End Module
