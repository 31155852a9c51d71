' Builds consumption-tax totals for slips. kazeiKin sums taxable row amounts from the slip form by
' tax marker. beforeTax and afterTax split a date range into month-long tax periods, held as
' FETCHCLS.zeiArea entries in an ArrayList the caller owns. selTax adds one transaction's amount,
' scaled by cmpMark, into the rate bucket of the period that holds its date, so the list must be
' filled by beforeTax or afterTax first. beforeTax puts the current period at index 0 with earlier
' months after it, while afterTax lists periods forward from the start month; each public function
' rethrows any exception and otherwise returns True.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module COMMONMDL

    ''' <summary>
    ''' The number of rows on a slip page (rows 1 to 10).
    ''' </summary>
    Public Const slipRowMax As Integer = 10
    ''' <summary>
    ''' The length of a date written as yyyy/mm/dd.
    ''' </summary>
    Public Const dateLength As Integer = 10
    ''' <summary>
    ''' Closing-day code compared with strShime and FC00280Z; in beforeTax a match makes the period
    ''' end on the calendar month's last day instead of one day before the same date next month.
    ''' </summary>
    Public Const lastDay As String = "31"

    '消費税金額作成
    Public Function kazeiKin(ByRef cmpKin() As Long, ByVal intPageNo As Integer, ByVal denDate As String) As Boolean
        Dim siireNo As Long

        Try
            ' Page 0 reads the uri rows and any other page number reads the shi rows; a row counts
            ' only if its code box is filled and its amount text is numeric.
            If intPageNo = 0 Then
                For siireNo = 1 To 10
                    If frmInpDen.uriPage.Controls("uriSyCode" & siireNo).Text <> vbNullString Then
                        If IsNumeric(frmInpDen.uriPage.Controls("uriKin" & siireNo).Text) = True Then
                            If frmInpDen.uriPage.Controls("uriZei" & siireNo).Text = "外" Then
                                ' Amounts add onto what cmpKin already holds, so the caller zeroes
                                ' both elements first; 外 rows go to element 0, 軽 rows to element
                                ' 1, and any other marker is skipped. Option Strict Off lets the
                                ' text convert to Long here.
                                cmpKin(0) += frmInpDen.uriPage.Controls("uriKin" & siireNo).Text
                            ElseIf frmInpDen.uriPage.Controls("uriZei" & siireNo).Text = "軽" Then
                                cmpKin(1) += frmInpDen.uriPage.Controls("uriKin" & siireNo).Text
                            End If
                        End If
                    End If
                Next
            Else
                ' Same rules as the uri branch, applied to the shi controls.
                For siireNo = 1 To 10
                    If frmInpDen.shiPage.Controls("shiSyCode" & siireNo).Text <> vbNullString Then
                        If IsNumeric(frmInpDen.shiPage.Controls("shiKin" & siireNo).Text) = True Then
                            If frmInpDen.shiPage.Controls("shiZei" & siireNo).Text = "外" Then
                                cmpKin(0) += frmInpDen.shiPage.Controls("shiKin" & siireNo).Text
                            ElseIf frmInpDen.shiPage.Controls("shiZei" & siireNo).Text = "軽" Then
                                cmpKin(1) += frmInpDen.shiPage.Controls("shiKin" & siireNo).Text
                            End If
                        End If
                    End If
                Next
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    '課税計算・前期の判定
    Public Function beforeTax(ByVal strShime As String, ByVal startKey As String, _
                              ByRef ftoDate As fromToDate, ByRef zeiAreaR As ArrayList, Optional ByVal shimeSyuFalg As Boolean = False) As Boolean
        Dim intMonthCnt, tcnt1, tcnt2 As Integer
        Dim zeiArea2 As FETCHCLS.zeiArea
        Dim strTaxEnd As String = Nothing

        Try
            ' When startDay is not a date the list is left untouched and True is still returned.
            If IsDate(ftoDate.startDay) Then
                zeiAreaR.Clear()
                ' Months from startKey to startDay, plus one when startKey's last two characters
                ' sort below startDay's; startKey 2023/04/10 and startDay 2023/06/15 give 2 + 1 =
                ' 3, so four periods are built.
                intMonthCnt = DateDiff("m", startKey, ftoDate.startDay)
                If Right(startKey, 2) < Right(ftoDate.startDay, 2) Then
                    intMonthCnt += 1
                End If
                If intMonthCnt < 0 Then
                    intMonthCnt = 0
                End If
                If shimeSyuFalg = False Then
                    ' Month-end closing ends the period on the last day of startDay's month: for
                    ' 2024/02/01, DateSerial(2024, 3, 1) minus one day gives 2024/02/29.
                    If strShime = lastDay Then
                        strTaxEnd = DateAdd("d", -1, DateSerial(Left(ftoDate.startDay, 4), CDbl(Mid(ftoDate.startDay, 6, 2)) + 1, 1))
                    Else
                        strTaxEnd = changeDay(ftoDate.startDay)
                    End If
                Else
                    ' For closing totals the caller's endDay is taken as the period end without
                    ' change.
                    strTaxEnd = ftoDate.endDay
                End If
                If intMonthCnt >= 0 Then
                    '後の仮受消費税集計表示
                    Dim zeiArea As New FETCHCLS.zeiArea
                    ' tcnt2 is still 0 here, so index 0 is the period that starts on startDay
                    ' itself.
                    zeiArea.zeiStart = DateAdd("m", tcnt2, ftoDate.startDay)
                    zeiArea.zeiEnd = DateAdd("m", tcnt2, strTaxEnd)
                    ' calAdd receives the closing day, the unshifted end and the shifted end, and
                    ' its result replaces the shifted end.
                    zeiArea.zeiEnd = calAdd(shimeInt(strShime), strTaxEnd, zeiArea.zeiEnd)
                    zeiAreaR.Add(zeiArea)
                    If intMonthCnt > 0 Then
                        '前の仮受消費税集計表示
                        For tcnt1 = 1 To intMonthCnt
                            zeiArea2 = New FETCHCLS.zeiArea
                            tcnt2 = tcnt1 * -1
                            zeiArea2.zeiStart = DateAdd("m", tcnt2, ftoDate.startDay)
                            zeiArea2.zeiEnd = DateAdd("m", tcnt2, strTaxEnd)
                            zeiArea2.zeiEnd = calAdd(shimeInt(strShime), strTaxEnd, zeiArea2.zeiEnd)
                            zeiAreaR.Add(zeiArea2)
                        Next
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    '課税計算・後期の判定
    Public Function afterTax(ByVal strShime As String, _
                             ByRef ftoDate As fromToDate, ByVal strEndDate As String, ByRef zeiAreaR As ArrayList) As Boolean
        Dim zeiArea2 As FETCHCLS.zeiArea
        Dim intMonthCnt, intCnt1, intCnt2 As Integer
        Dim strTaxDay As String
        Dim ftoDate2 As New fromToDate
        Dim i As Integer = 0

        Try
            ' Both ends must be dates, otherwise the list keeps its earlier contents.
            If IsDate(ftoDate.startDay) = True Then
                If IsDate(ftoDate.endDay) = True Then
                    '後の仮受消費税集計表示
                    zeiAreaR.Clear()
                    ' A valid strEndDate takes the place of endDay as the last month counted.
                    If IsDate(strEndDate) = True Then
                        intMonthCnt = DateDiff("m", ftoDate.startDay, strEndDate)
                    Else
                        intMonthCnt = DateDiff("m", ftoDate.startDay, ftoDate.endDay)
                    End If
                    If intMonthCnt < 0 Then
                        intMonthCnt = 0
                    End If
                    ' i is 0, so the loop builds intMonthCnt + 1 periods in forward order, with
                    ' the start month at index 0.
                    For intCnt1 = i To intMonthCnt
                        Dim zeiArea As New FETCHCLS.zeiArea
                        intCnt2 = intCnt1
                        ' A single-month range keeps the caller's start and end exactly, adjusting
                        ' the end only for month-end closing.
                        If intMonthCnt = 0 Then
                            zeiArea.zeiStart = DateAdd("m", intCnt2, ftoDate.startDay)
                            zeiArea.zeiEnd = DateAdd("m", intCnt2, ftoDate.endDay)
                            If FC00280Z = lastDay Then
                                zeiArea.zeiEnd = calAdd(shimeInt(strShime), ftoDate.endDay, zeiArea.zeiEnd)
                            End If
                        Else
                            ' Longer ranges shift startDay by k months and let fromToSet derive
                            ' that month's period; if it returns False the entry is still added
                            ' with its dates unset.
                            strTaxDay = DateAdd("m", intCnt2, ftoDate.startDay)
                            ' Cleared on every pass so no earlier month's dates carry into this
                            ' one.
                            ftoDate2.startDay = Nothing
                            ftoDate2.endDay = Nothing
                            If fromToSet(strTaxDay, ftoDate2) Then
                                zeiArea.zeiStart = ftoDate2.startDay
                                zeiArea.zeiEnd = ftoDate2.endDay
                                If FC00280Z = lastDay Then
                                    zeiArea.zeiEnd = calAdd(shimeInt(strShime), ftoDate2.endDay, zeiArea.zeiEnd)
                                End If
                            End If
                        End If
                        ' When the start date is not ten characters long, both ends of each period
                        ' go through cnvReki.
                        If Len(ftoDate.startDay) <> dateLength Then
                            zeiArea.zeiStart = cnvReki(zeiArea.zeiStart)
                            zeiArea.zeiEnd = cnvReki(zeiArea.zeiEnd)
                        End If
                        zeiAreaR.Add(zeiArea)
                    Next
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' Returns startDay plus one month minus one day; DateAdd clamps to the month's end, so
    ''' 2024/01/31 gives 2024/02/29 then 2024/02/28, and 2024/01/15 gives 2024/02/14.
    ''' </summary>
    Private Function changeDay(ByVal startDay As String) As String
        Dim strTaxEnd As String = Nothing
        Dim ex As Exception
        Try
            strTaxEnd = DateAdd("m", 1, startDay)
            strTaxEnd = DateAdd("d", -1, strTaxEnd)
            Return strTaxEnd
        Catch ex
            Throw
        End Try
    End Function

    '消費税計算２
    Public Function selTax(ByVal toriZei As String, ByVal toriDate As String, _
                           ByVal denKub As String, ByVal toriKub As String, _
                           ByVal tKin As Long, ByVal str課税区分 As String, _
                           ByRef zeiAreaR As ArrayList, Optional ByVal syuFalg As Boolean = False, _
                           Optional ByVal intStartKey As Integer = 0, Optional ByVal intEndKey As Integer = 0, _
                           Optional ByVal afterFalg As Boolean = False) As Boolean
        Dim cnt1 As Integer = 0
        Dim retNo As String = Nothing
        Dim i As Integer = 0
        Try
            ' Only slip kinds 1 and 3 with tax code 2, or a blank tax code while FC00180Z is 2,
            ' are added; all others return True with no change.
            If denKub = "1" Or denKub = "3" Then
                If toriZei = "2" Or (toriZei = " " And FC00180Z = "2") Then
                    If syuFalg = False Then
                        If afterFalg = True Then
                            i = intStartKey - 1
                        Else
                            i = intStartKey
                        End If
                        ' Without afterFalg the areas are searched downward from the start index
                        ' to intEndKey; with it the whole list is searched from index 0. Either
                        ' way only the first area whose start and end enclose toriDate is updated.
                        If afterFalg = False Then
                            For cnt1 = i To intEndKey Step -1
                                If toriDate >= zeiAreaR(cnt1).zeiStart And toriDate <= zeiAreaR(cnt1).zeiEnd Then
                                    ' zeiIndex picks the bucket: 5 and 8 have their own totals,
                                    ' anything starting with 10 goes to the 10 totals and anything
                                    ' else to the Next totals; for those two, 課税区分 1 selects Norm
                                    ' and any other value Right.
                                    retNo = zeiIndex(toriDate, str課税区分)
                                    If retNo = "5" Then
                                        ' The added value is tKin times cmpMark(denKub, toriKub);
                                        ' tKin 1000 with a cmpMark of 1 adds 1000.
                                        zeiAreaR(cnt1).zei5Par += tKin * cmpMark(denKub, toriKub)
                                    ElseIf retNo = "8" Then
                                        zeiAreaR(cnt1).zei8Par += tKin * cmpMark(denKub, toriKub)
                                    ElseIf Left(retNo, 2) = "10" Then
                                        If str課税区分 = "1" Then
                                            zeiAreaR(cnt1).zei10ParNorm += tKin * cmpMark(denKub, toriKub)
                                        Else
                                            zeiAreaR(cnt1).zei10ParRight += tKin * cmpMark(denKub, toriKub)
                                        End If
                                    Else
                                        If str課税区分 = "1" Then
                                            zeiAreaR(cnt1).zeiNextNorm += tKin * cmpMark(denKub, toriKub)
                                        Else
                                            zeiAreaR(cnt1).zeiNextRight += tKin * cmpMark(denKub, toriKub)
                                        End If
                                    End If
                                    ' Leaving at the first match means overlapping areas never
                                    ' both receive the same amount.
                                    Exit For
                                End If
                            Next
                        Else
                            ' Ascending scan suits afterTax's forward-ordered list.
                            For cnt1 = 0 To zeiAreaR.Count - 1
                                If toriDate >= zeiAreaR(cnt1).zeiStart And toriDate <= zeiAreaR(cnt1).zeiEnd Then
                                    retNo = zeiIndex(toriDate, str課税区分)
                                    If retNo = "5" Then
                                        zeiAreaR(cnt1).zei5Par += tKin * cmpMark(denKub, toriKub)
                                    ElseIf retNo = "8" Then
                                        zeiAreaR(cnt1).zei8Par += tKin * cmpMark(denKub, toriKub)
                                    ElseIf Left(retNo, 2) = "10" Then
                                        If str課税区分 = "1" Then
                                            zeiAreaR(cnt1).zei10ParNorm += tKin * cmpMark(denKub, toriKub)
                                        Else
                                            zeiAreaR(cnt1).zei10ParRight += tKin * cmpMark(denKub, toriKub)
                                        End If
                                    Else
                                        If str課税区分 = "1" Then
                                            zeiAreaR(cnt1).zeiNextNorm += tKin * cmpMark(denKub, toriKub)
                                        Else
                                            zeiAreaR(cnt1).zeiNextRight += tKin * cmpMark(denKub, toriKub)
                                        End If
                                    End If
                                    Exit For
                                End If
                            Next
                        End If
                    Else
                        ' Closing totals test only index 0, and cnt1 is still 0 so that entry
                        ' receives the amount; an empty list makes this index throw, which is
                        ' rethrown.
                        If toriDate >= zeiAreaR(0).zeiStart And toriDate <= zeiAreaR(0).zeiEnd Then
                            retNo = zeiIndex(toriDate, str課税区分)
                            If retNo = "5" Then
                                zeiAreaR(cnt1).zei5Par += tKin * cmpMark(denKub, toriKub)
                            ElseIf retNo = "8" Then
                                zeiAreaR(cnt1).zei8Par += tKin * cmpMark(denKub, toriKub)
                            ElseIf Left(retNo, 2) = "10" Then
                                If str課税区分 = "1" Then
                                    zeiAreaR(cnt1).zei10parNorm += tKin * cmpMark(denKub, toriKub)
                                Else
                                    zeiAreaR(cnt1).zei10ParRight += tKin * cmpMark(denKub, toriKub)
                                End If
                            Else
                                If str課税区分 = "1" Then
                                    zeiAreaR(cnt1).zeiNextNorm += tKin * cmpMark(denKub, toriKub)
                                Else
                                    zeiAreaR(cnt1).zeiNextRight += tKin * cmpMark(denKub, toriKub)
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
