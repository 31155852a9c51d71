' Builds per-group tax totals for one customer's detail rows and writes one total per group into
' lngZei. mZeiCmp first loads the customer record from FT10 through uriSet. It then walks
' FS50ArrayList in list order and closes a group when the grouping key changes. Each closed group
' gets either its summed tax-line amounts or the value seiZei returns for the matching zeiAreaR
' entry. When FC00280Z is "31", groups break on the second sMark-separated field of FS50040R;
' otherwise each group is one consecutive range of zeiAreaR.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Public Class frmtkMoto
    Inherits System.Windows.Forms.Form

#Region "税率別集計メソッド"

    ''' <summary>
    ''' lngZei is resized here with ReDim Preserve, so any slot that is never written keeps the
    ''' default 0. For non-tax rows whose FS50170R is "1", selTax is called over the whole zeiAreaR
    ''' range, and a False result stops the row loop early.
    ''' </summary>
    Private Function mZeiCmp(ByVal uriCode As String, _
                             ByRef FS50ArrayList As ArrayList, _
                             ByRef zeiAreaR As ArrayList, _
                             ByRef lngZei() As Long) As Boolean
        Dim n As Long = 0
        Dim p As Integer
        Dim q As Integer
        Dim zeiCnt As Integer = 0
        p = 0
        q = 0
        '--税込計算用変数--
        Dim lngZeiKomi As Long = 0 '税込集計用

        '--税別計算用変数--
        Dim dblZeiSum() As Long = {} '伝票毎の税別集計保存用

        Dim uriAr As ArrayList '取引先データ保存用
        Dim uriSQL As String '取引先用データ保存用
        Dim uriCmp As String = Nothing
        Dim zeiAreaTemp As String() = {}
        Dim zeidataTemp As String() = {}
        Dim zeiDatacnt As ArrayList
        Dim ZeiIn As FETCHCLS.zeiDataCnt
        Dim DataCnt As Integer


        ' Single quotes in uriCode are doubled so the code stays one SQL string literal.
        uriSQL = "select * from FT10 where FT10010 = '" & Replace(uriCode, "'", "''") & "'"
        uriAr = New ArrayList
        zeiDatacnt = New ArrayList

        Try
            ' uriSet fills uriAr, and only its first element is read afterwards, for uriZeikub and
            ' uriZh. If uriSet fails, lngZei is left as it was passed in.
            If uriSet(uriSQL, uriAr) Then
                If FC00280Z = "31" Then '税込計算なら
                    For n = 0 To FS50ArrayList.Count - 1
                        '伝票ブレーク処理
                        zeiAreaTemp = Split(FS50ArrayList(n).FS50040R, sMark)

                        ' The first row only records its key. Example: keys A, A, B close group A
                        ' at the third row as lngZei(0), and B is written after the loop.
                        If uriCmp = Nothing Then
                            uriCmp = zeiAreaTemp(1)
                        ElseIf uriCmp <> zeiAreaTemp(1) Then
                            ReDim Preserve lngZei(zeiCnt) '集計配列変数の要素数を再定義
                            If blnZei(uriAr(0).uriZeikub) Then
                                lngZei(zeiCnt) = lngZeiKomi
                            Else
                                ' The search starts at q, the last matched area, so the matching
                                ' areas are found only if they appear in zeiAreaR in group order.
                                For p = q To zeiAreaR.Count - 1
                                    zeidataTemp = Split(zeiAreaR(p).zeiStart, sMark)
                                    If uriCmp = zeidataTemp(1) Then
                                        lngZei(zeiCnt) = seiZei(zeiAreaR, p, uriAr(0).uriZh)
                                        q = p
                                        Exit For
                                    End If
                                Next
                            End If
                            zeiCnt = zeiCnt + 1
                            lngZeiKomi = 0
                            uriCmp = zeiAreaTemp(1)
                        End If

                        ' Rows that isZei rejects only go through selTax. Tax rows add FS50200R
                        ' times cmpMark(FS50010R, FS50020R) to the running group total.
                        If isZei(FS50ArrayList(n).FS50120R) = False Then '税区分でない行
                            If FS50ArrayList(n).FS50170R = "1" Then '税単位が明細ごと
                                If selTax(uriAr(0).uriZeikub, _
                                          FS50ArrayList(n).FS50040R, _
                                          FS50ArrayList(n).FS50010R, _
                                          FS50ArrayList(n).FS50020R, _
                                          FS50ArrayList(n).FS50200R, _
                                          FS50ArrayList(n).FS50170R, _
                                          zeiAreaR, False, 0, zeiAreaR.Count - 1, True) = False Then
                                    mZeiCmp = False
                                    Exit For
                                End If
                            End If

                        Else '明細の時
                            lngZeiKomi = lngZeiKomi + _
                            FS50ArrayList(n).FS50200R * _
                                    cmpMark(FS50ArrayList(n).FS50010R, _
                                            FS50ArrayList(n).FS50020R)

                        End If
                    Next
                    ' Writes the still-open last group. With an empty row list this still creates
                    ' lngZei(0).
                    ReDim Preserve lngZei(zeiCnt) '集計配列変数の要素数を再定義
                    If blnZei(uriAr(0).uriZeikub) Then
                        lngZei(zeiCnt) = lngZeiKomi
                    Else
                        For p = q To zeiAreaR.Count - 1
                            zeidataTemp = Split(zeiAreaR(p).zeiStart, sMark)
                            If uriCmp = zeidataTemp(1) Then
                                lngZei(zeiCnt) = seiZei(zeiAreaR, p, uriAr(0).uriZh)
                                Exit For
                            End If
                        Next
                    End If
                Else '税別
                    'Revise.1.02 INS
                    For n = 0 To zeiAreaR.Count - 1
                        ' zeiDatacnt mirrors zeiAreaR index for index so that each area can count
                        ' its rows.
                        ZeiIn = New FETCHCLS.zeiDataCnt
                        ZeiIn.zeiStart = zeiAreaR(n).zeiStart
                        ZeiIn.zeiEnd = zeiAreaR(n).zeiEnd
                        zeiDatacnt.Add(ZeiIn)
                    Next

                    ' dblZeiSum holds each area's tax-row total at the same index as zeiAreaR.
                    ReDim dblZeiSum(zeiAreaR.Count - 1)
                    'End_rev1.02

                    For n = 0 To FS50ArrayList.Count - 1 '--データエリア数分--
                        '伝票ブレーク処理

                        If uriCmp = Nothing Then
                            ' The first row sets the boundary to the end of area 0 without
                            ' comparing keys.
                            uriCmp = zeiAreaR(0).zeiEnd
                        ElseIf uriCmp < FS50ArrayList(n).FS50040R Then
                            ' A row whose FS50040R sorts after the current area end, by string
                            ' comparison, closes that area. An area that received no rows keeps 0.
                            ReDim Preserve lngZei(zeiCnt) '集計配列変数の要素数を再定義(明細都合上前置き)

                            If zeiDatacnt(zeiCnt).zeiDataCnt > 0 Then

                                If blnZei(uriAr(0).uriZeikub) Then
                                    lngZei(zeiCnt) = dblZeiSum(zeiCnt)


                                Else
                                    For p = 0 To zeiAreaR.Count - 1
                                        If uriCmp >= zeiAreaR(p).zeiStart And _
                                            uriCmp <= zeiAreaR(p).zeiEnd Then
                                            lngZei(zeiCnt) = seiZei(zeiAreaR, p, uriAr(0).uriZh)
                                            q = p
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                            zeiCnt = zeiCnt + 1
                            ' Each break advances exactly one area. Example: with ends "0005" and
                            ' "0010" and rows "0003" then "0007", the second row closes area 0 and
                            ' the boundary becomes "0010".
                            uriCmp = zeiAreaR(zeiCnt).zeiEnd
                        End If
                        'Start rev1.02
                        DataCnt = indexZei(zeiDatacnt, FS50ArrayList(n).FS50040R)
                        ' indexZei picks this row's area slot. That slot, not zeiCnt, receives the
                        ' row's amount below.
                        zeiDatacnt(DataCnt).zeiDataCnt += 1
                        'End rev 1.02

                        If isZei(FS50ArrayList(n).FS50120R) = False Then '税区分でない行
                            If FS50ArrayList(n).FS50170R = "1" Then '税単位が明細ごと
                                If selTax(uriAr(0).uriZeikub, _
                                            FS50ArrayList(n).FS50040R, _
                                            FS50ArrayList(n).FS50010R, _
                                            FS50ArrayList(n).FS50020R, _
                                            FS50ArrayList(n).FS50200R, _
                                            FS50ArrayList(n).FS50170R, _
                                            zeiAreaR, False, 0, zeiAreaR.Count - 1, True) = False Then
                                    mZeiCmp = False
                                    Exit For
                                End If
                            End If


                        Else
                            dblZeiSum(DataCnt) = dblZeiSum(DataCnt) + _
                            FS50ArrayList(n).FS50200R * _
                                    cmpMark(FS50ArrayList(n).FS50010R, _
                                            FS50ArrayList(n).FS50020R)

                        End If
                    Next
                    ' Closes the area the loop ended in, starting the search at q from the last
                    ' in-loop match.
                    ReDim Preserve lngZei(zeiCnt) '集計配列変数の要素数を再定義

                    If zeiDatacnt(zeiCnt).zeiDataCnt > 0 Then


                        If blnZei(uriAr(0).uriZeikub) Then
                            lngZei(zeiCnt) = dblZeiSum(zeiCnt)

                        Else
                            For p = q To zeiAreaR.Count - 1
                                If uriCmp >= zeiAreaR(p).zeiStart And _
                                    uriCmp <= zeiAreaR(p).zeiEnd Then
                                    lngZei(zeiCnt) = seiZei(zeiAreaR, p, uriAr(0).uriZh)
                                    Exit For
                                End If
                            Next
                        End If
                    End If

                End If
            End If
            mZeiCmp = True

        Catch ex As Exception
            ' Throw rethrows the original exception with its stack trace intact.
            Throw
        End Try

    End Function

#End Region


End Class
