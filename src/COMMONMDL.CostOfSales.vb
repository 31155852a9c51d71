' Computes a cost-of-sales figure for the stock item zaikoR(i) over a period built from inpDate
' and the cutoff day FC00280Z. When SyuSw is "Before", the opening quantity and amount come from
' zaiTasu and zaiTgTanka and the period starts one month earlier; for any other value they come
' from zaiTasu plus zaiKuri at zaiIdoTanka. Both paths load movement records through FS50データ抽出
' into a local list and walk them in list order. Kind "3" records raise or lower the running
' quantity and amount, while every other record is priced by cmp売上原価 at the running state and
' added to the sold totals. The result is the absolute value of a final cmp売上原価 call, or -999999
' when FETCHCLS.zaikoSyu rejects the date found.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Module COMMONMDL

    ''' <summary>
    ''' inpDate must hold a year and a month separated by sMark, because it is split and only parts
    ''' 0 and 1 are used, with a day appended. i indexes zaikoR, and the FS50 lists are only handed
    ''' on to FS50データ抽出.
    ''' </summary>
    Function 在庫管理売上原価(ByVal SyuSw As String, ByRef zaikoR As System.Collections.ArrayList, ByRef zaikoIndexArray As System.Collections.ArrayList, ByRef FZ60SearchArray As System.Collections.ArrayList, ByRef FZ60SearchIndexArray As System.Collections.ArrayList, ByVal i As Long, ByVal inpDate As String, ByRef FS50ArrayList As System.Collections.ArrayList, ByRef FS50IndexArray As System.Collections.ArrayList) As Single

        Dim inpTable() As String = {}
        Dim zaiDate As String = Nothing
        Dim StartDate() As String = {}
        Dim WkDate As String = Nothing
        Dim EndDate As String = Nothing
        Dim monArray() As String = {}
        Dim payment As String = Nothing
        Dim WkS50 As Long = 0
        Dim FS50recArray As System.Collections.ArrayList = New System.Collections.ArrayList
        Dim WkZ60 As Long = 0
        Dim WkFS50Index1 As Long = 0

        Dim DataFlg As Boolean
        Dim UriageFlg As Boolean
        Dim searchResult As Long
        Dim wkSaichaku As Long
        Dim wkGokei, wkGokei2 As Single
        Dim wkUriTasu As Single
        Dim WkTasu As Single
        Dim wkTanka As Single
        Dim DATAset As Boolean

        Try
            '年と月の分離
            inpTable = Split(inpDate, sMark)
            ' Entries are indexed by month minus one, so month "02" picks "29", months 04, 06, 09
            ' and 11 pick "30", and the rest use lastDay.
            monArray = New String() {lastDay, "29", lastDay, "30", lastDay, "30", lastDay, lastDay, "30", lastDay, "30", lastDay}

            If SyuSw = "Before" Then
                If FC00280Z = lastDay Then
                    ' When the cutoff is month-end, the period starts on day 01 of the previous
                    ' month.
                    zaiDate = DateAdd("m", -1, inpDate & sMark & "01")
                    StartDate = Split(zaiDate, sMark)
                Else
                    ' With a numeric cutoff, the start is the day after the cutoff in the previous
                    ' month, so day 20 gives the 21st.
                    zaiDate = DateAdd("m", -1, inpDate & sMark & FC00280Z)
                    zaiDate = DateAdd("d", 1, zaiDate)
                    StartDate = Split(zaiDate, sMark)
                End If

                '対象の在庫データの検索
                DataFlg = False
                searchResult = 0
                wkSaichaku = 0

                ' Scanning from the first to the last match assumes entries for one code are
                ' contiguous and that FZ60SearchIndexArray runs parallel to FZ60SearchArray.
                searchResult = FZ60SearchIndexArray.IndexOf(zaikoR(i).zaiCode)
                wkSaichaku = FZ60SearchIndexArray.LastIndexOf(zaikoR(i).zaiCode)

                If searchResult <> -1 And wkSaichaku <> -1 Then
                    For WkZ60 = searchResult To wkSaichaku Step 1
                        ' Only the first record in that range with a nonzero FZ60050R supplies
                        ' WkDate; later ones are ignored.
                        If FZ60SearchArray(WkZ60).FZ60050R <> 0 Then
                            WkDate = FZ60SearchArray(WkZ60).FZ60010R
                            DataFlg = True
                            Exit For
                        End If
                    Next
                End If

                If DataFlg Then
                    ' A False result skips all movement processing and ends the function through
                    ' the sentinel below.
                    If FETCHCLS.zaikoSyu(inpDate, WkDate) = True Then
                        If FC00280Z = lastDay Then
                            EndDate = DateAdd("m", 1, WkDate)
                            payment = StartDate(0) & sMark & StartDate(1) & sMark & monArray(CInt(StartDate(1)) - 1)
                        Else
                            EndDate = DateAdd("d", 1, WkDate & sMark & FC00280Z)
                            payment = StartDate(0) & sMark & StartDate(1) & sMark & FC00280Z
                        End If
                    Else
                        ' Callers must test for this negative sentinel before using the value,
                        ' since normal results pass through Math.Abs.
                        Return -999999
                    End If

                    DATAset = FS50データ抽出(zaikoR(i).zaiCode, FS50ArrayList, FS50recArray, FS50IndexArray, payment, EndDate)
                Else
                    If FC00280Z = lastDay Then
                        payment = StartDate(0) & sMark & StartDate(1) & sMark & monArray(CInt(StartDate(1)) - 1)
                    Else
                        payment = StartDate(0) & sMark & StartDate(1) & sMark & FC00280Z
                    End If

                    ' Without a stock date, Nothing is passed as the end bound.
                    DATAset = FS50データ抽出(zaikoR(i).zaiCode, FS50ArrayList, FS50recArray, FS50IndexArray, payment, Nothing)
                End If

                WkTasu = zaikoR(i).zaiTasu
                wkGokei2 = cmpDec((zaikoR(i).zaiTasu), (zaikoR(i).zaiTgTanka))
                If DATAset Then
                    For WkS50 = 0 To FS50recArray.Count - 1 Step 1
                        ' Records whose FS50120R is absent from zaikoIndexArray are skipped
                        ' entirely and affect no total.
                        WkFS50Index1 = zaikoIndexArray.IndexOf(FS50recArray(WkS50).FS50120R)
                        If WkFS50Index1 <> -1 Then
                            ' Kind "3" records change the pool that sales are priced from:
                            ' FS50020R "1" adds the quantity and tax-excluded amount, and any
                            ' other value subtracts them.
                            If FS50recArray(WkS50).FS50010R = "3" Then
                                If FS50recArray(WkS50).FS50020R = "1" Then
                                    WkTasu += FS50recArray(WkS50).FS50180R
                                    wkGokei2 += 税抜金額計算(FS50recArray(WkS50).FS50040R, FS50recArray(WkS50).FS50170R, FS50recArray(WkS50).FS50200R)
                                Else
                                    WkTasu -= FS50recArray(WkS50).FS50180R
                                    wkGokei2 -= 税抜金額計算(FS50recArray(WkS50).FS50040R, FS50recArray(WkS50).FS50170R, FS50recArray(WkS50).FS50200R)
                                End If
                            Else
                                ' The unit price is computed before this record's quantity is
                                ' added, so each sale is priced from all earlier records;
                                ' reordering FS50recArray changes the result.
                                wkTanka = cmp売上原価(wkGokei2, wkGokei, WkTasu, wkUriTasu, True)
                                wkUriTasu += FS50recArray(WkS50).FS50180R
                                wkGokei += cmpDec((FS50recArray(WkS50).FS50180R), wkTanka)
                                UriageFlg = True
                            End If
                        End If
                    Next
                End If
            Else
                ' The current-month path uses the same two cutoff rules, but measured on the month
                ' of inpDate itself.
                If FC00280Z = lastDay Then
                    EndDate = inpTable(0) & sMark & inpTable(1) & sMark & "01"
                    payment = inpTable(0) & sMark & inpTable(1) & sMark & monArray(CInt(inpTable(1)) - 1)
                Else
                    EndDate = DateAdd("m", -1, inpTable(0) & sMark & inpTable(1) & sMark & FC00280Z)
                    EndDate = DateAdd("d", 1, EndDate)
                    payment = inpTable(0) & sMark & inpTable(1) & sMark & FC00280Z
                End If
                DATAset = FS50データ抽出(zaikoR(i).zaiCode, FS50ArrayList, FS50recArray, FS50IndexArray, payment, EndDate)
                ' The carried quantity zaiKuri joins the opening quantity here, unlike the
                ' "Before" path.
                WkTasu = zaikoR(i).zaiTasu + zaikoR(i).zaiKuri
                wkGokei2 = cmpDec(WkTasu, zaikoR(i).zaiIdoTanka)

                If DATAset Then
                    For WkS50 = 0 To FS50recArray.Count - 1
                        WkFS50Index1 = zaikoIndexArray.IndexOf(FS50recArray(WkS50).FS50120R)

                        If WkFS50Index1 <> -1 Then
                            If FS50recArray(WkS50).FS50010R = "3" Then
                                If FS50recArray(WkS50).FS50020R = "1" Then
                                    WkTasu += FS50recArray(WkS50).FS50180R
                                    wkGokei2 += 税抜金額計算(FS50recArray(WkS50).FS50040R, FS50recArray(WkS50).FS50170R, FS50recArray(WkS50).FS50200R)
                                Else
                                    WkTasu -= FS50recArray(WkS50).FS50180R
                                    wkGokei2 -= 税抜金額計算(FS50recArray(WkS50).FS50040R, FS50recArray(WkS50).FS50170R, FS50recArray(WkS50).FS50200R)
                                End If
                            Else
                                wkTanka = cmp売上原価(wkGokei2, wkGokei, WkTasu, wkUriTasu, True)
                                wkUriTasu += FS50recArray(WkS50).FS50180R
                                wkGokei += cmpDec((FS50recArray(WkS50).FS50180R), wkTanka)
                                UriageFlg = True
                            End If
                        End If
                    Next
                End If
            End If

            ' If no sale record was seen, UriageFlg stays False and wkGokei and wkUriTasu are
            ' still zero when they reach cmp売上原価.
            Return Math.Abs(cmp売上原価(wkGokei2, wkGokei, WkTasu, wkUriTasu, UriageFlg))
        Catch ex As Exception
            ' The exception is rethrown unchanged, so callers see the original error and stack.
            Throw
        End Try
    End Function

End Module
