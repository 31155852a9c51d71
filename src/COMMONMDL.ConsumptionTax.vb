' Helpers for consumption tax: they find the tax period a record's date falls in, total the tax on
' one period's amounts, and choose a tax bucket and rate for a slip date. arrayStartIndex and
' arrayEndIndex turn the records at caller-given positions of FS50ArrayList into indexes into the
' zeiAreaR period list. seiZei then totals the tax for one period index. zeiIndex and syouhiZei
' run the same date tests in the same order, so a bucket name from one agrees with the rate from
' the other. List items are reached by late binding, which depends on Option Strict Off.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Module COMMONMDL
    '******************************************************
    '*      重複した変数             *
    '******************************************************
    '   消費税関連
    '----------------------------------------------------------------------------
    '   関数 :   Integer arrayStartIndex(ByRef FS50ArrayList As ArrayList,
    '                                     ByRef zeiAreaR      As ArrayList,
    '                                     ByVal lngStartIndex As long)
    '   処理 : 開始インデックス
    '----------------------------------------------------------------------------
    Public Function arrayStartIndex(ByRef FS50ArrayList As ArrayList, _
                                    ByRef zeiAreaR As ArrayList, ByVal lngStartIndex As Long) As Integer
        Dim intI As Integer = 0

        Try
            ' Scans from the last period backwards, so where ranges overlap the later entry in
            ' zeiAreaR wins. If no range contains the date, the loop ends without Return and the
            ' function yields Integer's default of 0.
            For intI = zeiAreaR.Count - 1 To 0 Step -1
                ' Both bounds are inclusive, so a date equal to zeiStart or zeiEnd belongs to that
                ' period.
                If FS50ArrayList.Item(lngStartIndex).FS50040R >= zeiAreaR.Item(intI).zeiStart And _
                   FS50ArrayList.Item(lngStartIndex).FS50040R <= zeiAreaR.Item(intI).zeiEnd Then

                    Return intI
                End If
            Next
        Catch ex As Exception
            ' Throw with no argument rethrows the same exception with its stack trace intact, so
            ' callers see the original failure.
            Throw
        End Try
    End Function
    '----------------------------------------------------------------------------
    '   関数 :   Integer arrayEndIndex(ByRef FS50ArrayList As ArrayList,
    '                                   ByRef zeiAreaR     As ArrayList,
    '                                        ByVal lngEndIndex  As long)
    '   処理 : 終了インデックス
    '----------------------------------------------------------------------------
    Public Function arrayEndIndex(ByRef FS50ArrayList As ArrayList, _
                            ByRef zeiAreaR As ArrayList, ByVal lngEndIndex As Long) As Integer
        Dim intI As Integer = 0

        Try
            ' Same backward search with inclusive bounds as arrayStartIndex, applied to the record
            ' at lngEndIndex; no match yields 0.
            For intI = zeiAreaR.Count - 1 To 0 Step -1
                If FS50ArrayList.Item(lngEndIndex).FS50040R >= zeiAreaR.Item(intI).zeiStart And _
                   FS50ArrayList.Item(lngEndIndex).FS50040R <= zeiAreaR.Item(intI).zeiEnd Then

                    Return intI
                End If
            Next
        Catch ex As Exception
            Throw
        End Try
    End Function
    '----------------------------------------------------------------------------
    '   関数 :   Function seiZei(ByRef zeiAreaR As ArrayList,
    '                          ByVal i As Integer,
    '                                ByVal tkZh As string)
    '                               Long
    '   処理 : 消費税額
    '----------------------------------------------------------------------------
    Public Function seiZei(ByRef zeiAreaR As ArrayList, ByVal i As Integer, _
                               ByVal tkZh As String) As Long
        Dim tkZ1 As String = Nothing
        Dim parN1 As Single
        Dim parK1 As Single
        Dim TaxOld As Single
        Dim kmTax As Single
        Dim TaxNorm As Single
        Dim TaxLight As Single
        Dim TaxWork As Long

        ' The 5% and 8% buckets use fixed rates, while the other four read percentage rates from
        ' the FC settings, so a setting of 0 makes that bucket's tax 0.
        parN1 = 5
        parK1 = 8
        TaxOld = FC00220Z
        kmTax = FC00230Z
        TaxNorm = FC00260Z
        TaxLight = FC00270Z

        ' seiZei serves as scratch for each bucket's tax, and TaxWork, which starts at 0, keeps
        ' the running total that is returned at the end.
        seiZei = 0

        Try
            ' "000" means the caller has no mode of its own, so the setting FC00200Z supplies it.
            If tkZh = "000" Then
                tkZ1 = FC00200Z
            Else
                tkZ1 = tkZh
            End If

            ' Mode 1 rounds half away from zero: it adds 0.5 (or subtracts it for negatives) and
            ' then Fix truncates toward zero. For example, 1001 at 5% is 50.05, which becomes
            ' 50.55 and then 50, while 1010 at 5% is 50.5, which becomes 51.0 and then 51. A zero
            ' amount takes the Else branch, and Fix(-0.5) is 0.
            If tkZ1 = "1" Then
                '請求時
                '税率(5%)
                If zeiAreaR.Item(i).zei5Par > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei5Par * (parN1 / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei5Par * (parN1 / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei
                '税率(8%)
                If zeiAreaR.Item(i).zei8Par > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei8Par * (parK1 / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei8Par * (parK1 / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei
                '旧税率（標準・軽減）
                If zeiAreaR.Item(i).zei10ParNorm > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParNorm * (TaxOld / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParNorm * (TaxOld / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei
                If zeiAreaR.Item(i).zei10ParRight > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParRight * (kmTax / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParRight * (kmTax / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei
                '新税率（標準・軽減）
                If zeiAreaR.Item(i).zeiNextNorm > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextNorm * (TaxNorm / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextNorm * (TaxNorm / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei
                If zeiAreaR.Item(i).zeiNextRight > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextRight * (TaxLight / 100) + 0.5)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextRight * (TaxLight / 100) - 0.5)
                End If
                TaxWork = TaxWork + seiZei

            ElseIf tkZ1 = "2" Then
                '仕入時
                '税率(5%)
                seiZei = Fix(zeiAreaR.Item(i).zei5Par * (parN1 / 100))
                ' Mode 2 truncates each bucket's tax toward zero with Fix alone, whatever the
                ' sign: 1234 at 8% is 98.72 and gives 98, and -1234 gives -98.
                TaxWork = TaxWork + seiZei
                '税率(8%)
                seiZei = Fix(zeiAreaR.Item(i).zei8Par * (parK1 / 100))
                TaxWork = TaxWork + seiZei
                '旧税率（標準・軽減）
                seiZei = Fix(zeiAreaR.Item(i).zei10ParNorm * (TaxOld / 100))
                TaxWork = TaxWork + seiZei
                seiZei = Fix(zeiAreaR.Item(i).zei10ParRight * (kmTax / 100))
                TaxWork = TaxWork + seiZei
                '新税率（標準・軽減）
                seiZei = Fix(zeiAreaR.Item(i).zeiNextNorm * (TaxNorm / 100))
                TaxWork = TaxWork + seiZei
                seiZei = Fix(zeiAreaR.Item(i).zeiNextRight * (TaxLight / 100))
                TaxWork = TaxWork + seiZei

            ElseIf tkZ1 = "3" Then
                '売上時
                '税率(5%)
                If zeiAreaR.Item(i).zei5Par > 0 Then
                    ' Mode 3 adds 0.99 before Fix, so any fraction above 0.01 rounds away from
                    ' zero. For example, 1001 at 5% is 50.05, which becomes 51.04 and then 51
                    ' (mode 1 gives 50), but 50.005 becomes 50.995 and stays 50. Zero gives
                    ' Fix(-0.99), which is 0.
                    seiZei = Fix(zeiAreaR.Item(i).zei5Par * (parN1 / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei5Par * (parN1 / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei
                '税率(8%)
                If zeiAreaR.Item(i).zei8Par > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei8Par * (parK1 / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei8Par * (parK1 / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei
                '旧税率（標準・軽減）
                If zeiAreaR.Item(i).zei10ParNorm > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParNorm * (TaxOld / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParNorm * (TaxOld / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei
                If zeiAreaR.Item(i).zei10ParRight > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParRight * (kmTax / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zei10ParRight * (kmTax / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei
                '新税率（標準・軽減）
                If zeiAreaR.Item(i).zeiNextNorm > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextNorm * (TaxNorm / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextNorm * (TaxNorm / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei
                If zeiAreaR.Item(i).zeiNextRight > 0 Then
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextRight * (TaxLight / 100) + 0.99)
                Else
                    seiZei = Fix(zeiAreaR.Item(i).zeiNextRight * (TaxLight / 100) - 0.99)
                End If
                TaxWork = TaxWork + seiZei

            End If

            ' Each bucket is rounded before the sum, so the total can differ from rounding the
            ' summed tax once; a mode other than "1", "2" or "3" leaves the total at 0.
            seiZei = TaxWork

        Catch ex As Exception
            Throw
        End Try
    End Function
    '----------------------------------------------------------------------------
    '   関数 :   Function zeiIndex(ByVal strDenDate As string,
    '                             ByVal str課税区分 As string) As string
    '   処理 : 税区分
    '----------------------------------------------------------------------------
    Public Function zeiIndex(ByVal strDenDate As String, _
                             ByVal str課税区分 As String) As String
        zeiIndex = Nothing

        Try
            ' The newest period is tested first. The FC00250Z switch date counts only when it
            ' parses as a date and its standard rate FC00260Z is non-zero; otherwise the FC00210Z
            ' period is tried, and after that the fixed cut-over. These are string comparisons, so
            ' they follow date order only when strDenDate and the setting dates share the
            ' fixed-width, year-first layout of the literal below.
            If IsDate(FC00250Z) And FC00260Z <> 0 And strDenDate >= FC00250Z Then
                ' Only "3" selects the standard bucket; any other value, including an empty
                ' string, selects the reduced one.
                If str課税区分 = "3" Then
                    zeiIndex = "Next"
                Else
                    zeiIndex = "Next軽減"
                End If
            ElseIf IsDate(FC00210Z) And FC00220Z <> 0 And strDenDate >= FC00210Z Then
                If str課税区分 = "3" Then
                    zeiIndex = "10"
                Else
                    zeiIndex = "10軽減"
                End If
            ElseIf strDenDate >= "2014/04/01" Then
                zeiIndex = "8"
            Else
                zeiIndex = "5"
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    '----------------------------------------------------------------------------
    '   関数 :   Function syouhiZei(ByVal strDenDate As string,
    '                              Optional ByVal str課税区分 As Boolean) As float
    '   処理 : 消費税率
    '----------------------------------------------------------------------------
    Public Function syouhiZei(ByVal strDenDate As String, _
                              Optional ByVal str課税区分 As Boolean = False) As Single

        Try
            ' Uses the same date tests, in the same order, as zeiIndex, but returns the rate as a
            ' fraction: a stored percentage of 10 gives 0.1. False picks the standard rate and
            ' True picks the reduced rate.
            If IsDate(FC00250Z) And FC00260Z <> 0 And strDenDate >= FC00250Z Then
                If str課税区分 = False Then
                    syouhiZei = FC00260Z / 100
                Else
                    syouhiZei = FC00270Z / 100
                End If
            ElseIf IsDate(FC00210Z) And FC00220Z <> 0 And strDenDate >= FC00210Z Then
                If str課税区分 = False Then
                    syouhiZei = FC00220Z / 100
                Else
                    syouhiZei = FC00230Z / 100
                End If
            ElseIf strDenDate >= "2014/04/01" Then
                ' Before either FC period applies, fixed rates are used: 8% from the literal
                ' cut-over date and 5% before it, the same figures as seiZei's fixed parN1 and
                ' parK1.
                syouhiZei = 0.08
            Else
                syouhiZei = 0.05
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function
    '----------------------------------------------------------------------------
    '   Function blnZei(ByVal toriZei As string) As Boolean
    '                For Officeで使用
    '   処理 : 税区分のチェック
    '   　　　　　TRUE:税込み   FALSE  : 税抜き
    '----------------------------------------------------------------------------
    Public Function blnZei(ByVal toriZei As String) As Boolean

        Try
            ' And binds tighter than Or, so this reads toriZei = "2" Or (toriZei = " " And
            ' FC00180Z = "2"). A single-space code therefore falls back to the FC00180Z setting,
            ' and every other code, including an empty string, returns True.
            If toriZei = "2" Or toriZei = " " And FC00180Z = "2" Then
                blnZei = False
            Else
                blnZei = True
            End If

        Catch ex As Exception
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Reports whether the closing data holds anything to print: it stops at the first record where
    ''' any of the five checked fields is non-zero.
    ''' </summary>
    Public Function blnShimePrt(ByRef shimeDataR As ArrayList) As Boolean
        Dim i As Integer = 0
        Dim intLoop As Integer = 0

        Try
            intLoop = shimeDataR.Count - 1
            ' An empty list returns False here. A non-empty list whose records are all zero also
            ' returns False, because the result keeps its Boolean default when the loop finishes
            ' without a hit.
            If intLoop >= 0 Then
                For i = 0 To shimeDataR.Count - 1
                    If shimeDataR.Item(i).urizZan <> 0 Or shimeDataR.Item(i).uriNyu <> 0 Or shimeDataR.Item(i).uriUri <> 0 Or _
                       shimeDataR.Item(i).uriZei <> 0 Or shimeDataR.Item(i).uriDataCnt <> 0 Then
                        blnShimePrt = True '出力有り
                        Exit For
                    End If
                Next
            Else
                blnShimePrt = False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function

End Module
