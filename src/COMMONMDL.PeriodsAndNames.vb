' Builds the date ranges that extraction uses and turns short codes into display labels. The
' period functions fromToSet, fromToEnd and 元帳startEnd split sMark-delimited year/month/day
' strings and then take one of two paths. If the closing-day setting FC00280Z equals lastDay, each
' period is a whole calendar month, with February's length taken from leapyear. Otherwise a period
' runs from the day after the previous month's closing day to this month's closing day. fromToEnd
' also uses keiM and the closing month FC00240K to step back to the first month of the fiscal
' year. The other functions fill arrays and combo boxes and map codes to names; every one rethrows
' exceptions except tanSet, which reports failure as False.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Data.OleDb
Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Partial Module COMMONMDL

    '----------------------------------------------------------------------
    '機能：日付期間計算処理
    '引数：IN  inpDate  -> 起算日
    '　　：OUT ftoDay   -> 年月+日付
    '戻値：True  ---> 正常
    '　　：False ---> 日付期間の取得に失敗
    '備考：使用抽出期間を取得
    '----------------------------------------------------------------------
    Public Function fromToSet(ByVal inpDate As String, ByRef ftoDay As fromToDate) As Boolean
        ' tLDAY holds each month's length, indexed by month minus one. Its February slot is
        ' overwritten with the leapyear result before any lookup.
        Dim tIDAY(), tLDAY(), sGetYear As String
        Dim tLDAY2() As String

        Try
            '基準年月分解
            tIDAY = Split(inpDate, sMark)
            tLDAY = {}
            sGetYear = Nothing

            ' Month-end closing covers the whole calendar month of the input: 2024/02/xx gives
            ' 2024/02/01 to 2024/02/29, with 29 from leapyear(2024). The table keeps lastDay in
            ' the slots for January, March, May, July, August, October and December, and 30 in the
            ' others.
            If COMMONMDL.FC00280Z = COMMONMDL.lastDay Then
                '------------------------
                '月末区切りの場合
                '------------------------
                tLDAY = {COMMONMDL.lastDay, "29", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay}
                '基準年分解
                tLDAY(1) = leapyear(CInt(tIDAY(0)))

                'from日付
                ftoDay.startDay = tIDAY(0) & sMark
                ftoDay.startDay = ftoDay.startDay & tIDAY(1) & sMark
                ftoDay.startDay = ftoDay.startDay & "01"

                'to日付
                ftoDay.endDay = tIDAY(0) & sMark
                ftoDay.endDay = ftoDay.endDay & tIDAY(1) & sMark
                ' The index is the month number minus one, so the month part must be 1 to 12 or
                ' the lookup throws and the error is rethrown.
                ftoDay.endDay = ftoDay.endDay & tLDAY(CInt(tIDAY(1)) - 1)
            Else
                '------------------------
                '日付指定の場合
                '------------------------
                sGetYear = tIDAY(0) & sMark & tIDAY(1) & sMark & COMMONMDL.FC00280Z
                'スタートデータの基準日が存在しているか
                If UBound(tIDAY) = 2 Then
                    ' A day on or before the closing day belongs to the period that ends in this
                    ' month, so the base steps back one month. With closing day 20, input
                    ' 2024/05/10 gives base 2024/04/20, start 2024/04/21 and end 2024/05/20.
                    If tIDAY(2) <= COMMONMDL.FC00280Z Then
                        sGetYear = DateAdd("m", -1, sGetYear)
                    End If
                Else
                    ' With only a year and month given, the period taken is the one that ends in
                    ' that month.
                    sGetYear = DateAdd("m", -1, sGetYear)
                End If

                'スタート日付
                ftoDay.startDay = DateAdd("d", 1, sGetYear)

                'エンドデータの基準日が存在しているか
                If UBound(tIDAY) = 2 Then
                    ' A day after the closing day belongs to the next period. With closing day 20,
                    ' input 2024/05/25 gives start 2024/05/21 and end 2024/06/20.
                    If tIDAY(2) > COMMONMDL.FC00280Z Then
                        ftoDay.endDay = DateAdd("m", 1, tIDAY(0) & sMark & tIDAY(1) & sMark & COMMONMDL.FC00280Z)
                    Else
                        ftoDay.endDay = tIDAY(0) & sMark & tIDAY(1) & sMark & COMMONMDL.FC00280Z
                    End If
                Else
                    ftoDay.endDay = tIDAY(0) & sMark & tIDAY(1) & sMark & COMMONMDL.FC00280Z
                End If
            End If

            ' Failures are rethrown rather than reported as False, so callers need their own
            ' exception handling.
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：日付期間計算処理
    '引数：IN  inpDate  -> 起算日
    '　　：OUT ftoDay   -> 年月+日付
    '戻値：True  ---> 正常
    '　　：False ---> 日付期間の取得に失敗
    '備考：使用抽出期間を取得
    '----------------------------------------------------------------------
    Public Function fromToEnd(ByVal inpDate As String, ByRef ftoDay As fromToDate, Optional ByVal soFlag As Boolean = False) As Boolean
        ' soFlag chooses the end date. False ends at the input month; True ends at the last month
        ' of the fiscal year that begins at the computed start.
        Dim tIDAY(), tLDAY() As String, wSD As String, wBeforeDay As String = Nothing
        Dim tLDAY2(), wSII As String, wSR() As String

        tLDAY = {COMMONMDL.lastDay, "29", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay}
        tIDAY = {}
        wSD = Nothing
        wSII = Nothing
        wSR = {}
        Try
            tIDAY = Split(inpDate, sMark)
            '基準年分解
            tLDAY(1) = leapyear(CInt(tIDAY(0)))
            If COMMONMDL.FC00280Z = COMMONMDL.lastDay Then
                '------------------------
                '月末区切りの場合
                '------------------------
                'from日付(初日からの決算月を探し、それをfrom月とする)
                ftoDay.startDay = tIDAY(0) & sMark
                ftoDay.startDay = ftoDay.startDay & tIDAY(1) & sMark
                ftoDay.startDay = ftoDay.startDay & "01"
                ' keiM gives the input month's position in the fiscal year, so stepping back that
                ' many months minus one lands on the fiscal year's first month. With closing month
                ' 3 and input 2024/05, keiM is 2 and the start becomes 2024/04/01.
                ftoDay.startDay = DateAdd("m", -(keiM(tIDAY(1)) - 1), ftoDay.startDay)
                If Not soFlag Then
                    'to日付
                    ftoDay.endDay = tIDAY(0) & sMark
                    ftoDay.endDay = ftoDay.endDay & tIDAY(1) & sMark
                    ftoDay.endDay = ftoDay.endDay & tLDAY(CInt(tIDAY(1)) - 1)
                Else
                    ' Eleven months after the first month is the last month of the fiscal year, so
                    ' 2024/04/01 gives 2025/03. February's length is recomputed for that year
                    ' because it can differ from the input year.
                    wSD = DateAdd("m", 11, ftoDay.startDay)         '初日より前の末日を取得する
                    wSR = Split(wSD, sMark)               '値を分解する
                    tLDAY(1) = leapyear(CInt(wSR(0)))
                    'to日付
                    ftoDay.endDay = wSR(0) & sMark
                    ftoDay.endDay = ftoDay.endDay & wSR(1) & sMark
                    ftoDay.endDay = ftoDay.endDay & tLDAY(CInt(wSR(1)) - 1)
                End If
            Else
                '------------------------
                '日付指定の場合
                '------------------------
                'オペレータ入力の基準月決算月より前の月だった時
                If UBound(tIDAY) = 1 Then
                    wBeforeDay = inpDate & sMark & COMMONMDL.FC00280Z
                    wBeforeDay = DateAdd("m", -1, wBeforeDay)
                Else
                    wBeforeDay = tIDAY(0) & sMark & tIDAY(1) & sMark & COMMONMDL.FC00280Z
                    wBeforeDay = DateAdd("m", -1, wBeforeDay)
                End If

                'from日付(初日からの決算月を探し、それをfrom月とする)
                ftoDay.startDay = DateAdd("m", -(keiM(tIDAY(1)) - 1), wBeforeDay)

                '初日の一日前が決算月にあたる
                ftoDay.startDay = DateAdd("d", 1, ftoDay.startDay)

                If Not soFlag Then
                    'to日付
                    ftoDay.endDay = tIDAY(0) & sMark
                    ftoDay.endDay = ftoDay.endDay & tIDAY(1) & sMark
                    ftoDay.endDay = ftoDay.endDay & COMMONMDL.FC00280Z
                Else
                    ' Twelve months after the start lands in the month whose closing day ends the
                    ' fiscal year. A start of 2024/03/21 gives 2025/03, so the end is 2025/03 with
                    ' the closing day.
                    wSD = DateAdd("m", 12, ftoDay.startDay)         '初日より前の末日を取得する
                    wSR = Split(wSD, sMark)                         '値を分解する
                    'to日付
                    ftoDay.endDay = wSR(0) & sMark
                    ftoDay.endDay = ftoDay.endDay & wSR(1) & sMark
                    ftoDay.endDay = ftoDay.endDay & COMMONMDL.FC00280Z
                End If
            End If
            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：日付期間計算処理
    '引数：IN  fromNen, fromMonth -> 開始年月
    '　　：IN  toNen, toMonth     -> 終了年月
    '　　：OUT ftoDate  -> 年月+日付
    '戻値：True  ---> 正常
    '　　：False ---> 日付期間の取得に失敗
    '備考：使用抽出期間を取得
    '----------------------------------------------------------------------
    Public Function 元帳startEnd(ByVal fromNen As String, ByVal fromMonth As String, ByVal toNen As String, ByVal toMonth As String, ByRef ftoDate As fromToDate) As Boolean
        Dim wYearMonth(1) As String
        Dim tLDAY() As String
        Dim tLDAY2() As String

        tLDAY = {COMMONMDL.lastDay, "29", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay}
        tLDAY2 = {}
        Try
            ' Both year/month pairs go through cnvSeireki before any date is built. The leap-year
            ' check uses the year of the converted end pair.
            wYearMonth(0) = cnvSeireki(fromNen & sMark & fromMonth)
            wYearMonth(1) = cnvSeireki(toNen & sMark & toMonth)

            ' This split uses a literal slash rather than sMark, so the converted string must
            ' contain slashes.
            tLDAY2 = Split(wYearMonth(1), "/")
            '基準年分解
            tLDAY(1) = leapyear(tLDAY2(0))

            If COMMONMDL.FC00280Z = COMMONMDL.lastDay Then

                ftoDate.startDay = wYearMonth(0) & sMark & "01"
                ' The end day is looked up with the raw toMonth argument, which must be 1 to 12.
                ftoDate.endDay = wYearMonth(1) & sMark & tLDAY(CInt(toMonth) - 1)
            Else

                ' In closing-day mode, from 2024/04 to 2024/06 with closing day 20 gives
                ' 2024/03/21 to 2024/06/20.
                ftoDate.startDay = DateAdd("m", -1, wYearMonth(0) & sMark & COMMONMDL.FC00280Z)
                ftoDate.startDay = DateAdd("d", 1, ftoDate.startDay)

                ftoDate.endDay = wYearMonth(1) & sMark & COMMONMDL.FC00280Z

            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：期間を計算する関数
    '引数：IN  m  -> 月
    '戻値：期間
    '----------------------------------------------------------------------
    Public Function keiM(ByVal m As String) As Integer
        Try
            ' Returns the 1-based position of month m in a fiscal year that ends with closing
            ' month FC00240K. With closing month 3, April gives 1, December 9, January 10 and
            ' March 12. Months after the closing month are found by direct subtraction; the others
            ' wrap around by adding 12.
            If CInt(COMMONMDL.FC00240K) < CInt(m) Then
                keiM = m - COMMONMDL.FC00240K

                If keiM = 0 Then keiM = 1
            Else
                keiM = m - COMMONMDL.FC00240K + 12
            End If
            Return keiM

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Applies the Gregorian rule to return February's day count: 2000 gives 29, 1900 gives 28,
    ''' 2024 gives 29 and 2023 gives 28. The callers store the result in slot 1 of their
    ''' month-length tables.
    ''' </summary>
    Public Function leapyear(ByVal yearInt As Integer) As Integer
        Try
            If yearInt Mod 400 = 0 Then
                leapyear = 29
            ElseIf yearInt Mod 100 = 0 Then
                leapyear = 28
            ElseIf yearInt Mod 4 = 0 Then
                leapyear = 29
            Else
                leapyear = 28
            End If

            Return leapyear
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function cvR(ByVal oldDate As String) As String
        Dim wSD() As String, wSR As String = Nothing

        Try
            ' When reKi() is True the input is returned unchanged. Otherwise the input must have
            ' three sMark-separated parts; only the year is rewritten, and month and day pass
            ' through.
            If reKi() = False Then
                wSD = Split(oldDate, sMark)

                wSR = Nothing
                ' Subtraction binds tighter than &, so the numeric year minus rCnv() is computed
                ' first and then appended to genGo().
                wSR = genGo() & CDbl(wSD(0)) - rCnv()
                wSR = wSR & sMark & wSD(1)
                wSR = wSR & sMark & wSD(2)
            Else
                wSR = oldDate
            End If

            cvR = wSR

            Return cvR
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：年始計算
    '引数：なし
    '　　：OUT setYear  -> 設定年
    '戻値：年をコンボボックスへセット
    '----------------------------------------------------------------------
    Public Function yearStart(ByRef setYear() As String) As Boolean
        Dim sw1 As Boolean = Nothing
        Dim tLDAY2() As String
        Dim wYearMonth As String = Nothing, tmpDate As String = Nothing
        Dim i As Integer = Nothing
        Dim sDate As String = Nothing

        Try
            sw1 = True

            'オペレータ入力希望年月がある場合
            If FETCHCLS.FS50FirstDate <> vbNullString Then
                sDate = FETCHCLS.FS50FirstDate
            Else
                ' Date.Today is implicitly converted to a string here, so the split below depends
                ' on the culture's date format using sMark as its separator.
                sDate = Date.Today
            End If

            ' setYear must hold at least ten elements. Slots 0 to 9 receive the base year and the
            ' nine years after it, so a base in 2024 gives 2024 to 2033.
            For i = 0 To 9
                wYearMonth = DateAdd("yyyy", i, sDate)

                tLDAY2 = Split(wYearMonth, sMark)
                setYear(i) = tLDAY2(0)
            Next
            sw1 = True

            Return sw1
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：from月の日付設定
    '引数：IN  setCmb   -> 日付コンボボックス
    '　　：IN  nowDate  -> 基準日（省略可）
    '戻値：日をコンボボックスへセット
    '----------------------------------------------------------------------
    Public Function setDay(ByVal setCmb As ComboBox, Optional ByVal nowDate As String = Nothing) As Boolean
        Dim tIDAY() As String, tLDAY() As String, tLDAY2() As String
        Dim i As Integer, sel As Integer

        Try
            '基準年月分解
            tLDAY = {COMMONMDL.lastDay, "29", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay, COMMONMDL.lastDay, "30", COMMONMDL.lastDay, "30", COMMONMDL.lastDay}
            ' tLDAY2 holds day labels for positions 0 to 30, the last being lastDay. Adding the
            ' first n entries therefore lists days 1 to n for a month of length n.
            tLDAY2 = {"01", "02", "03", "04", "05", "06", "07", "08", "09", "10", "11", "12", "13", "14", "15", "16", "17", "18", "19", "20", "21", "22", "23", "24", "25", "26", "27", "28", "29", "30", COMMONMDL.lastDay}
            'オペレータ入力希望年月がある場合
            If nowDate <> vbNullString Then
                ' A supplied nowDate goes through cnvSeireki and must yield a year, month and day,
                ' because the day part is read when choosing the selection.
                tIDAY = Split(cnvSeireki(nowDate), sMark)
            Else
                tIDAY = Split(Date.Today, sMark)
            End If

            tLDAY(1) = leapyear(tIDAY(0))

            With setCmb
                .BeginUpdate()
                .Items.Clear()

                ' For a 30-day month this loop adds 30 items. sel records the index of the day
                ' that matches the base day; it stays 0 when nothing matches, so the first day is
                ' selected.
                For i = 0 To tLDAY(CInt(tIDAY(1)) - 1) - 1
                    .Items.Add(tLDAY2(i))
                    If tLDAY2(i) = tIDAY(2) Then
                        sel = CInt(tLDAY2(i)) - 1
                    End If
                Next

                .EndUpdate()
                .SelectedIndex = sel
            End With

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：日付関連の取得
    '    '引数：なし
    '    '戻値：基本情報FC00240Kの作成
    '    '----------------------------------------------------------------------
    Public Function 決算月作成() As String
        Try
            決算月作成 = Nothing

            ' Pads a one-character closing month with a leading zero, so 3 becomes 03;
            ' two-character values pass through unchanged.
            If Len(FC00240K) = 1 Then
                決算月作成 = "0" & FC00240K
            Else
                決算月作成 = FC00240K
            End If
            Return 決算月作成
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：符号チェック
    '    '引数：denK, toriK  -> 区分
    '    '戻値：符号付き数値データ
    '    '----------------------------------------------------------------------
    Public Function cmpMark(ByVal denK As String, ByVal toriK As String) As Long
        Try
            ' Gives the sign to apply to an amount. With denK 1 or 3, toriK 1 gives +1 and toriK 2
            ' or 3 gives -1. Any other combination matches no case and returns the Long default of
            ' 0.
            Select Case denK
                Case "1"
                    Select Case toriK
                        Case "1"
                            cmpMark = 1
                        Case "2"
                            cmpMark = -1
                        Case "3"
                            cmpMark = -1
                    End Select
                Case "3"
                    Select Case toriK
                        Case "1"
                            cmpMark = 1
                        Case "2"
                            cmpMark = -1
                        Case "3"
                            cmpMark = -1
                    End Select
            End Select

            Return cmpMark
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：数値のゼロセット
    '    '引数：なし
    '    '戻値：ゼロセット（なければ０を入れる）
    '    '----------------------------------------------------------------------
    Public Function zeroSet(ByVal inpVal As Long) As Long
        Try
            If Len(inpVal) = 0 Then
                zeroSet = 0
            Else
                zeroSet = inpVal
            End If
            Return zeroSet
        Catch ex As Exception
            Throw
        End Try
    End Function

    Public Function SngzeroSet(ByVal inpVal As String) As Single
        Try
            ' Blank or non-numeric text gives 0 instead of a conversion error, so 1.5 gives 1.5
            ' and abc gives 0.
            If Len(inpVal) = 0 Or IsNumeric(inpVal) = False Then
                SngzeroSet = 0
            Else
                SngzeroSet = CSng(inpVal)
            End If

            Return SngzeroSet
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：振替先担当者コンボセット
    '    '引数：なし
    '    '戻値：tan名セット
    '    '----------------------------------------------------------------------
    Public Function tanSet(ByVal cmbName As System.Windows.Forms.ComboBox, ByRef FS41Array As Collections.ArrayList, ByVal tancode As String) As Boolean
        Dim tarray As New ArrayList      'tan名ArrayList
        Dim itmNo As Long = 0    'tarray検索用ポインタ
        Dim i As Integer = 0
        Try
            tanSet = True

            With cmbName
                .Items.Clear()
                .BeginUpdate()
                For i = 0 To FS41Array.Count - 1
                    ' Each entry's code is collected into tarray so that IndexOf can find the
                    ' requested code's position. The array elements are accessed late-bound.
                    tarray.Add(FS41Array(i).FS41010R)
                Next

                ' IndexOf returns the first match or -1. With duplicate codes, only the first
                ' matching entry's name is shown at the top.
                itmNo = tarray.IndexOf(Trim(tancode))

                If itmNo <> -1 Then
                    ' The matching entry is added first so that SelectedIndex 0 below preselects
                    ' it. Each item is the code padded to three characters, a space, and up to
                    ' eight characters of the name.
                    .Items.Add(tancode.PadRight(3) & " " & Left(FS41Array(itmNo).FS41030R, 8))
                End If

                For i = 0 To FS41Array.Count - 1
                    ' Every entry whose code differs from the trimmed tancode follows in array
                    ' order, so the matched code never appears twice.
                    If FS41Array(i).FS41010R <> Trim(tancode) Then
                        .Items.Add(FS41Array(i).FS41010R.PadRight(3) & " " & Left(FS41Array(i).FS41030R, 8))
                    End If
                Next

                .EndUpdate()
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            ' Unlike the other helpers in this module, this one catches failures and reports them
            ' as False.
            tanSet = False
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：振込先略称の整形
    '    '引数：strの値
    '    '戻値：振込先略称
    '    '----------------------------------------------------------------------
    Public Function strYaku(ByVal yaku As String) As String
        Dim wstr As String = Nothing, wstr2 As String = Nothing
        Dim wstrR As String = Nothing

        Try
            If yaku <> " " Then
                ' The first character picks the month label and the rest is the closing day, so
                ' 120 gives 翌月20; a rest equal to lastDay is shown as 末. A first character outside
                ' 0 to 3, including an empty input, returns Nothing, and a single space also gives
                ' Nothing.
                Select Case Left(yaku, 1)
                    Case "0"
                        wstr = "当月"
                    Case "1"
                        wstr = "翌月"
                    Case "2"
                        wstr = "翌々"
                    Case "3"
                        wstr = "90日"
                    Case Else
                        Return wstrR
                End Select
                wstr2 = shimeChar(Right(yaku, Len(yaku) - 1))
                wstr = wstr & wstr2
            Else
                wstr = Nothing
            End If

            Return wstr
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：締め日の文字表記
    '    '引数：shimeData  -> 締め日
    '    '戻値：締日末なら末、それ以外は数値データ
    '    '----------------------------------------------------------------------
    Public Function shimeChar(ByVal shimeData As String) As String
        Try
            If shimeData = COMMONMDL.lastDay Then
                Return "末"
            Else
                Return shimeData
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：締め日の文字表記
    '    '引数：shimeData  -> 締め日
    '    '戻値：締日末なら末、それ以外は数値データ
    '    '----------------------------------------------------------------------
    Public Function shimeInt(ByVal shimeData As String) As String
        Try
            ' Reverses shimeChar, so a value converts back and forth between lastDay and 末.
            If shimeData = "末" Then
                Return COMMONMDL.lastDay
            Else
                Return shimeData
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

    '    '----------------------------------------------------------------------
    '    '機能：税区分の名称を返す
    '    '引数：zeiKub  -> 税区分（数字）
    '    '　　：zeiDefult  -> True 基本情報の税区分をセットする（省略可）
    '    '　　：zeiDefult  -> False基本情報の税区分をセットしない（省略可）
    '    '戻値：税区分名
    '    '----------------------------------------------------------------------
    Public Function zeiName(ByVal zeiKub As String, Optional ByVal zeiDefult As Boolean = False) As String
        Try
            zeiName = Nothing
            'スペースかつ基本情報の税区分をセットする の場合
            If Not zeiDefult AndAlso zeiKub = " " Then
                zeiKub = COMMONMDL.FC00180Z
            End If

            If zeiKub = "1" Then
                zeiName = "伝票"
            ElseIf zeiKub = "2" Then
                zeiName = "請求"
            ElseIf zeiKub = "3" Then
                zeiName = "非課税"
            End If

            Return zeiName
        Catch ex As Exception
            Throw
        End Try
    End Function

    ''-------------------------------------------------------------------------------
    ''機能：課税区分の名称を返す
    ''引数：zeiKub  -> 課税区分（数字）
    ''戻値：課税区分名
    ''-------------------------------------------------------------------------------
    Public Function SyzeiName(ByVal zeiKub As String) As String
        Try
            SyzeiName = Nothing
            ' Codes outside 1 to 4 return Nothing.
            If zeiKub = "1" Then
                SyzeiName = "外税"
            ElseIf zeiKub = "2" Then
                SyzeiName = "内税"
            ElseIf zeiKub = "3" Then
                SyzeiName = "軽減"
            ElseIf zeiKub = "4" Then
                SyzeiName = "非課税"
            End If

            Return SyzeiName
        Catch ex As Exception
            Throw
        End Try
    End Function


    '----------------------------------------------------------------------
    '機能：端数区分の名称を返す
    '引数：hkub  -> 端数区分（数字）
    '戻値：端数区分名
    '----------------------------------------------------------------------
    Public Function hData(ByVal hKub As String) As String
        Dim hName As String = Nothing

        Try
            hData = Nothing
            ' Codes outside 1 to 3 leave hName as Nothing, and that is what is returned.
            If hKub = "1" Then
                hName = "四捨五入"
            ElseIf hKub = "2" Then
                hName = "切捨て"
            ElseIf hKub = "3" Then
                hName = "切上げ"
            End If

            hData = hName

            Return hData
        Catch ex As Exception
            Throw
        End Try
    End Function


    '----------------------------------------------------------------------
    '機能：項目がスペース設定の場合の処理
    '引数：inpData  -> 比較項目
    '戻値：項目名  スペース
    '----------------------------------------------------------------------
    Public Function spaceSet(ByVal inpData As String) As String
        Dim wstr As String = Nothing
        Try
            ' VB string equality treats Nothing and the empty string alike, so both, as well as
            ' the placeholder --, become a single space.
            If inpData = vbNullString Or inpData = "--" Then
                wstr = " "
            Else
                wstr = inpData
            End If
            spaceSet = wstr
            Return spaceSet
        Catch ex As Exception
            Throw
        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：締め日の文字表記
    '引数：sight  -> 何ヶ月後か
    '戻値：見合い月
    '----------------------------------------------------------------------
    Public Function sightName(ByVal sight As String) As String
        Dim sightmonth() As String = {}
        Dim i As Integer = 0
        Dim sightstr As String = Nothing
        Try
            If sight <> " " Then
                sightmonth = {"当月", "翌月", "翌々", "3ケ月", "4ケ月"}
                For i = LBound(sightmonth) To UBound(sightmonth)
                    ' The loop matches the numeric value of sight against positions 0 to 4, so 2
                    ' gives 翌々. Values outside that range return Nothing, and non-numeric text
                    ' makes CInt throw, which is rethrown.
                    If CInt(sight) = i Then
                        sightstr = sightmonth(i)
                    End If
                Next
            Else
                sightstr = " "
            End If
            sightName = sightstr
            Return sightName
        Catch ex As Exception
            Throw

        End Try
    End Function

    '----------------------------------------------------------------------
    '機能：汎用の所で使用するセーブ用変数をフレッシュする
    '引数：なし
    '戻値：なし
    '----------------------------------------------------------------------
    Public Function clrSaveData() As Boolean
        Dim i As Integer = Nothing, j As Integer = Nothing
        Try

            '伝票入力には該当しないため末
            If frmInpDen.DenTab.SelectedIndex = 0 Or
            frmInpDen.DenTab.SelectedIndex = 2 Then

                ' The save arrays are cleared only while frmInpDen's DenTab shows tab 0 or 2; on
                ' any other tab their values are kept. Each array is addressed as 2 by 10, and
                ' every slot in that range is reset to Nothing.
                For i = 0 To 1
                    For j = 0 To 9
                        '伝票用
                        SaveSyCode(i, j) = Nothing '商品コード

                        SaveSu(i, j) = Nothing '数量
                        SaveTanka(i, j) = Nothing '単価
                        SaveGenka(i, j) = Nothing '原価
                        SaveKin(i, j) = Nothing '金額
                    Next j
                Next i
            End If

            Return True
        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
