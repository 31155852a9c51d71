' Computes tax amounts per group of line items and writes them into the caller's lngZei array, one
' slot per group. It loads the customer row for kaiCode from FS10 and uses that row's kaiZeikub
' and kaiZh fields. FC00280Z chooses the grouping: either by the second sMark-separated part of
' FS50040R, or by the zeiStart/zeiEnd ranges in zeiAreaR. A group is closed as soon as its key
' changes or passes a range end, so FS50ArrayList must arrive ordered by FS50040R.
Option Strict Off
Option Explicit On
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    '***********************************************************************************
    '*    Module Name    : mZeiCmp
    '*    Date           :      /    /
    '*    Modify         :      /    /
    '*    Check          : 
    '*
    '*    Function       : 税を計算する (前回のzei1は廃止)
    '*
    '*    Called         : 
    '*    Parameter      : 
    '*
    '*    Return         : True/False
    '***********************************************************************************
    Private Function mZeiCmp(ByVal kaiCode As String, ByRef FS50ArrayList As Collections.ArrayList, ByRef zeiAreaR As Collections.ArrayList, ByRef lngZei() As Long) As Boolean
        '----------------------------
        '   変数定義
        '----------------------------
        Dim ii As Long
        Dim i As Integer
        Dim j As Integer
        Dim iCnt As Integer

        ' Declared but not used by the calculation below.
        Dim lngZeiSum As Long       '消費税合計 

        Dim lngZeiBks() As Long     '倍数の税
        ' Running amount of the group in progress when grouping by key; reset to 0 each time a
        ' group is closed.
        Dim lngNow As Long          '現在計算中のもの
        Dim strSQL As String        'SQL
        ' One zeiDataCnt per zeiAreaR range, counting how many FS50 rows fell into that range.
        Dim zeiSums As Collections.ArrayList     'FETCHCLS.zeiDataCnt
        Dim flgZei As Boolean

        '郵送代
        Dim zeiArea() As String
        Dim strHTi As String
        '入力値取得用
        Dim str() As String

        ' iCnt is the slot in lngZei for the group in progress; j is where the next area search
        ' starts.
        iCnt = 0
        i = 0
        j = 0

        ReDim lngZeiBks(1)

        lngNow = 0

        ' Leaves lngZeiBks as an empty array; the range branch sizes it to the number of ranges
        ' before use.
        ReDim lngZeiBks(-1)

        'ユーザ情報読込み用
        Dim dsUserRead As System.Collections.ArrayList
        '税計算用（ない場合は0を返す）
        strHTi = Nothing
        ' Starts empty; each row is later split into it, and index 1 must exist on every row.
        ReDim str(-1)

        ' Single quotes are doubled so that kaiCode is embedded as one SQL string literal.
        strSQL = "select * from FS10 where FS10010 = '" & Replace(kaiCode, "'", "''") & "'"

        dsUserRead = New System.Collections.ArrayList

        zeiSums = New System.Collections.ArrayList

        Try
            ' When kaiSet returns False, nothing is computed and lngZei is left as the caller
            ' passed it.
            If FETCHCLS.kaiSet(strSQL, dsUserRead) Then
                If FC00280Z = "31" Then
                    For ii = 0 To CLng(FS50ArrayList.Count - 1)
                        str = Split(CStr(FS50ArrayList.Item(ii).FS50040R), sMark)
                        If strHTi = Nothing Then
                            ' The first row only sets the key; no group has been closed yet.
                            strHTi = str(1)
                        ElseIf strHTi <> str(1) Then
                            ' ReDim Preserve grows the caller's ByRef array, and the new slot
                            ' starts at 0, so it stays 0 if no area matches below.
                            ReDim Preserve lngZei(iCnt)
                            'ヘッダー（１）にも税を載せる
                            If blnZei(dsUserRead(0).kaiZeikub) Then
                                lngZei(iCnt) = lngNow
                            Else
                                ' The search starts at the last matched area j, so an area for a
                                ' later group must not come before an earlier group's area in
                                ' zeiAreaR.
                                For i = j To zeiAreaR.Count - 1
                                    zeiArea = Split(zeiAreaR.Item(i).zeiStart, sMark)
                                    If strHTi = zeiArea(1) Then
                                        lngZei(iCnt) = seiZei(zeiAreaR, i, dsUserRead(0).kaiZh)
                                        j = i
                                        Exit For
                                    End If
                                Next
                            End If
                            iCnt += 1
                            lngNow = 0

                            strHTi = str(1)
                        End If

                        ' Only rows that isZei accepts add to the running amount; other rows call
                        ' selTax, and only when FS50170R is "1".
                        If Not isZei(CStr(FS50ArrayList.Item(ii).FS50120R)) Then
                            '連続区分 ＝　面単価　なら
                            If FS50ArrayList.Item(ii).FS50170R = "1" Then
                                If Not selTax(dsUserRead.Item(0).kaiZeikub, FS50ArrayList.Item(ii).FS50040R, FS50ArrayList.Item(ii).FS50010R, FS50ArrayList.Item(ii).FS50020R, FS50ArrayList.Item(ii).FS50200R, FS50ArrayList.Item(ii).FS50170R, zeiAreaR, False, 0, zeiAreaR.Count - 1, True) Then
                                    mZeiCmp = False
                                    Exit For
                                End If
                            End If

                        Else
                            ' Example: FS50200R 500 with cmpMark 2 adds 1000 to lngNow.
                            lngNow = lngNow + FS50ArrayList.Item(ii).FS50200R * cmpMark(FS50ArrayList.Item(ii).FS50010R, FS50ArrayList.Item(ii).FS50020R)
                        End If
                    Next
                    ' Closes the final group after the loop. Example: keys H1, H1, H2 give
                    ' lngZei(0) for H1 and lngZei(1) for H2.
                    ReDim Preserve lngZei(iCnt)
                    'ヘッダー（１）にも税を載せる
                    If blnZei(dsUserRead(0).kaiZeikub) Then
                        lngZei(iCnt) = lngNow
                    Else
                        For i = j To zeiAreaR.Count - 1
                            zeiArea = Split(zeiAreaR.Item(i).zeiStart, sMark)
                            If strHTi = zeiArea(1) Then
                                lngZei(iCnt) = seiZei(zeiAreaR, i, dsUserRead(0).kaiZh)
                                Exit For
                            End If
                        Next
                    End If
                Else
                    '全て入力区分による計算
                    For ii = 0 To CLng(zeiAreaR.Count - 1)
                        ' Copies only the range bounds; every count starts at zero.
                        Dim zeiData As New FETCHCLS.zeiDataCnt
                        zeiData.zeiStart = zeiAreaR(ii).zeiStart
                        zeiData.zeiEnd = zeiAreaR(ii).zeiEnd
                        zeiSums.Add(zeiData)
                    Next
                    ' One accumulator per range, indexed the same way as zeiSums.
                    ReDim lngZeiBks(zeiAreaR.Count - 1)

                    For ii = 0 To CLng(FS50ArrayList.Count - 1)
                        If strHTi = Nothing Then
                            ' The first group ends at the first range's zeiEnd.
                            strHTi = zeiAreaR(0).zeiEnd
                        ElseIf strHTi < FS50ArrayList.Item(ii).FS50040R Then
                            ReDim Preserve lngZei(iCnt)
                            'ヘッダー（１）にも税を載せる
                            If zeiSums.Item(iCnt).zeiDataCnt > 0 Then '入力区分が全てのときの商品があった場合
                                If blnZei(dsUserRead(0).kaiZeikub) Then
                                    lngZei(iCnt) = lngZeiBks(iCnt)
                                Else
                                    For i = 0 To zeiAreaR.Count - 1
                                        If strHTi >= zeiAreaR.Item(i).zeiStart And strHTi <= zeiAreaR.Item(i).zeiEnd Then
                                            lngZei(iCnt) = seiZei(zeiAreaR, i, dsUserRead(0).kaiZh)
                                            j = i
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If

                            ' Moves forward by one range only, to the next zeiEnd.
                            iCnt += 1
                            strHTi = zeiAreaR.Item(iCnt).zeiEnd
                        End If
                        'add 2002.11.25
                        Dim k As Integer
                        ' Every row is counted in its own range, found by indexZei, whether or not
                        ' it is taxable.
                        k = indexZei(zeiSums, FS50ArrayList.Item(ii).FS50040R)
                        zeiSums.Item(k).zeiDataCnt += 1
                        ' end

                        If Not isZei(CStr(FS50ArrayList.Item(ii).FS50120R)) Then
                            '連続区分 ＝　面単価　なら
                            If FS50ArrayList.Item(ii).FS50170R = "1" Then
                                If Not selTax(dsUserRead.Item(0).kaiZeikub, FS50ArrayList.Item(ii).FS50040R, FS50ArrayList.Item(ii).FS50010R, FS50ArrayList.Item(ii).FS50020R, FS50ArrayList.Item(ii).FS50200R, FS50ArrayList.Item(ii).FS50170R, zeiAreaR, False, 0, zeiAreaR.Count - 1, True) Then
                                    mZeiCmp = False
                                    Exit For
                                End If
                            End If
                        Else
                            ' Taxable amounts are accumulated in that row's range k, not in the
                            ' slot iCnt.
                            lngZeiBks(k) = lngZeiBks(k) + FS50ArrayList.Item(ii).FS50200R * cmpMark(FS50ArrayList.Item(ii).FS50010R, FS50ArrayList.Item(ii).FS50020R)
                        End If
                    Next
                    ' Closes the last range in use; the zeiDataCnt check keeps an empty range at
                    ' 0.
                    ReDim Preserve lngZei(iCnt)
                    'ヘッダー（１）にも税を載せる
                    If zeiSums.Item(iCnt).zeiDataCnt > 0 Then
                        If blnZei(dsUserRead(0).kaiZeikub) Then
                            lngZei(iCnt) = lngZeiBks(iCnt)
                        Else
                            For i = j To zeiAreaR.Count - 1
                                If strHTi >= zeiAreaR.Item(i).zeiStart And strHTi <= zeiAreaR.Item(i).zeiEnd Then
                                    lngZei(iCnt) = seiZei(zeiAreaR, i, dsUserRead(0).kaiZh)
                                    Exit For
                                End If
                            Next
                        End If
                    End If
                End If


            End If

            mZeiCmp = True
        Catch ex As Exception
            ' Rethrows unchanged, so the caller sees the original exception and stack.
            Throw
        End Try

    End Function
End Class
