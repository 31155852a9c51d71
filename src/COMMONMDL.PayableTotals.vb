' Totals amounts per account code. For every FS10 entry it seeds the opening balance from the
' trZan balance table (rows with trKub '2'). It then walks the FS50 rows carrying that entry's
' code and adds each row's FS50200R amount into FS10 fields, chosen by whether its FS50040R date
' falls before ftoDate.startDay, by its tax flags and by its FS50010R/FS50020R codes. beforeTax
' and afterTax fill the nyu and uri lists, which selTax and seiZei then read for tax figures,
' while progress shows on the MellaVex status strip. Option Strict Off lets the Object elements of
' the ArrayLists be read and written through late binding.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text 'CSV エンコード
Imports System.IO  'CSV エンコード

Partial Module COMMONMDL

    ''' <summary>
    ''' Returns True once every FS10 entry is processed and False as soon as a selTax call fails;
    ''' exceptions are rethrown. FS50ArrayList is ByRef because the Finally block replaces the
    ''' caller's variable on every exit path.
    ''' </summary>
    Public Function kaiDataSyu(ByRef ftoDate As fromToDate, ByRef FS10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean

        Dim i, j As Long, bitKai As Boolean, tmpDateArray() As Long, tmpEndDateArray() As Long
        Dim nyu As New ArrayList, uri As New ArrayList
        Dim k As Long, l As Long, m As Long, m2 As Long
        Dim f2 As Boolean
        Dim nuki2 As String
        Try
            Cursor.Current = Cursors.WaitCursor
            Dim DataArrayList1 As New ArrayList
            Dim DataArrayList2 As New ArrayList

            ' tmpFS10Array(0) buffers signed taxed amounts dated before the period start and
            ' tmpFS10Array(1) those on or after it; both are zeroed at the start of each FS10
            ' entry.
            Dim tmpFS10Array(1) As Long

            m = 0
            ' Slot 0 holds the start/end indexes into nyu and slot 1 those into uri, recomputed on
            ' the first matched FS50 row of each FS10 entry.
            tmpEndDateArray = New Long() {0, 0}
            tmpDateArray = New Long() {0, 0}

            nuki2 = Nothing
            Dim trLoop As Long

            Dim i10Loop As Integer

            Try
                'データ集計対象範囲の設定
                For i10Loop = 0 To FS10ArrayList.Count - 1
                    ' DataArrayList1 mirrors the FS10 codes by position, so IndexOf on it gives
                    ' the FS10 index to update for an FS50 code; DataArrayList2 mirrors each FS50
                    ' row's FS50070R the same way.
                    DataArrayList1.Add(FS10ArrayList(i10Loop).kaiCode)
                Next
                For i10Loop = 0 To FS50ArrayList.Count - 1
                    DataArrayList2.Add(FS50ArrayList(i10Loop).FS50070R)
                Next
                'プログレスバーの設定
                With MellaVex.ToolStripPrgBar
                    .Visible = True
                    ' Maximum equals the FS10 count so that the value i + 1 set below reaches it
                    ' on the last entry.
                    .Maximum = FS10ArrayList.Count
                End With


                '====　残高レコードの作成 start ====
                Dim trZanArray As New ArrayList
                Dim trZanFlg As Boolean
                Dim trNo As Integer
                Dim trCodeArray As New ArrayList

                '残高管理テーブルを一括取得
                nuki2 = "select * from trZan where trKub = '2'"
                ' When fetchtrZan returns False no balances are looked up, and each kaizZan keeps
                ' the value its FS10 entry already had.
                trZanFlg = fetchtrZan(nuki2, trZanArray)

                If trZanFlg = True Then
                    For trLoop = 0 To trZanArray.Count - 1
                        ' trCodeArray keeps trZanArray's order, so an index found in it addresses
                        ' the matching balance row.
                        trCodeArray.Add(trZanArray(trLoop).trCode)
                    Next
                End If

                'FS10レコード数分
                For i = 0 To FS10ArrayList.Count - 1

                    f2 = False
                    tmpFS10Array(0) = 0
                    tmpFS10Array(1) = 0

                    If trZanFlg = True Then
                        ' IndexOf returns the first match, so if several trZan rows share a code
                        ' only the first balance is used.
                        trNo = trCodeArray.IndexOf(FS10ArrayList(i).kaiCode)
                        If trNo <> -1 Then
                            FS10ArrayList(i).kaizZan = trZanArray(trNo).trZan
                        End If
                    End If
                    'FS50の配列内を検索して、科目の開始・終了インデックスを取得
                    m = DataArrayList2.IndexOf(FS10ArrayList(i).kaiCode)
                    ' m..m2 spans from the first to the last FS50 row with this code, which covers
                    ' only that code's rows when FS50 is grouped by FS50070R. IndexOf and
                    ' LastIndexOf are both -1 when no row has the code.
                    m2 = DataArrayList2.LastIndexOf(FS10ArrayList(i).kaiCode)

                    '該当する科目がある場合、各項目を集計
                    If m <> -1 And m2 <> -1 Then
                        For j = m To m2
                            '集計先のFS10インデックスを取得
                            k = DataArrayList1.IndexOf(FS50ArrayList(j).FS50070R)
                            If k <> -1 Then
                                If f2 = False Then
                                    ' Runs once per FS10 entry, keyed on the date of its first
                                    ' matched row. bitKai is overwritten by afterTax on the next
                                    ' line, so only that result gates the rows below.
                                    bitKai = beforeTax(FC00280Z, FS50ArrayList(j).FS50040R, ftoDate, nyu, False)

                                    bitKai = afterTax(FC00280Z, ftoDate, FS50ArrayList(j).FS50040R, uri)

                                    '該当内訳科目コードの分割配列の開始インデックスを
                                    '取得する
                                    tmpDateArray(0) = arrayStartIndex(FS50ArrayList, nyu, m)
                                    ' arrayStartIndex and arrayEndIndex work from FS50ArrayList,
                                    ' the nyu or uri list and m or m2; their results bound the
                                    ' part of each list later handed to selTax.
                                    tmpEndDateArray(0) = arrayEndIndex(FS50ArrayList, nyu, m2)
                                    tmpDateArray(1) = arrayStartIndex(FS50ArrayList, uri, m)
                                    tmpEndDateArray(1) = arrayEndIndex(FS50ArrayList, uri, m2)

                                    f2 = True
                                End If

                                If bitKai Then
                                    '比較項目が科目で、第６レベルが無指定なら(新規追加項目に対応)
                                    If FS50ArrayList(CInt(j)).FS50010R = "4" AndAlso _
                                       FS50ArrayList(CInt(j)).FS50020R = "5" AndAlso _
                                       FS50ArrayList(CInt(j)).FS50260R <> "1" Then
                                        ' Rows with FS50010R '4', FS50020R '5' and FS50260R other
                                        ' than '1' add to kaiTeg whatever their date.
                                        FS10ArrayList(CInt(k)).kaiTeg = FS10ArrayList(CInt(k)).kaiTeg + FS50ArrayList(CInt(j)).FS50200R
                                    End If

                                    '期間検索の範囲が開始日付より小さい場合
                                    If FS50ArrayList(CInt(j)).FS50040R < ftoDate.startDay Then
                                        ' isZei on FS50120R splits the rows. Taxed rows are not
                                        ' posted directly but summed, signed by cmpMark, into
                                        ' tmpFS10Array(0), which is applied after the loop.
                                        If isZei(FS50ArrayList(CInt(j)).FS50120R) = False Then
                                            ' Only FS50170R values '1' and '3' run selTax. A False
                                            ' from it makes the function return False at once,
                                            ' leaving later entries unprocessed, though the
                                            ' Finally block still runs.
                                            If FS50ArrayList(CInt(j)).FS50170R = "1" Or _
                                               FS50ArrayList(CInt(j)).FS50170R = "3" Then
                                                If m <> -1 And m2 <> -1 Then
                                                    '税区分により更新項目が異なる
                                                    If selTax(FS10ArrayList(CInt(k)).kaiZeiKub, _
                                                              FS50ArrayList(CInt(j)).FS50040R, _
                                                              FS50ArrayList(CInt(j)).FS50010R, _
                                                              FS50ArrayList(CInt(j)).FS50020R, _
                                                              FS50ArrayList(CInt(j)).FS50200R, _
                                                              FS50ArrayList(CInt(j)).FS50170R, _
                                                              nyu, False, _
                                                              tmpDateArray(0), _
                                                              tmpEndDateArray(0), False) = False Then Exit Function
                                                Else
                                                    Exit Function
                                                End If
                                            End If
                                            ' Example: a row with FS50010R '3', FS50020R '1' and
                                            ' FS50200R 500 raises kaizZan by 500. With FS50020R
                                            ' '2' or '3', or with FS50010R '4', it lowers kaizZan
                                            ' by 500, and other FS50010R values leave kaizZan
                                            ' unchanged.
                                            Select Case FS50ArrayList(CInt(j)).FS50010R
                                                Case "3"
                                                    Select Case FS50ArrayList(CInt(j)).FS50020R
                                                        Case "1"
                                                            '+
                                                            FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan + FS50ArrayList(CInt(j)).FS50200R
                                                        Case "2"
                                                            '-
                                                            FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan - FS50ArrayList(CInt(j)).FS50200R
                                                        Case "3"
                                                            '=
                                                            FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan - FS50ArrayList(CInt(j)).FS50200R
                                                    End Select
                                                Case "4"
                                                    FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan - FS50ArrayList(CInt(j)).FS50200R
                                            End Select
                                        Else
                                            '税有期首残部分
                                            tmpFS10Array(0) = tmpFS10Array(0) + (FS50ArrayList(CInt(j)).FS50200R * cmpMark(FS50ArrayList(CInt(j)).FS50010R, FS50ArrayList(CInt(j)).FS50020R))
                                        End If
                                    Else
                                        ' In-period rows use the same split: taxed amounts go,
                                        ' signed by cmpMark, into tmpFS10Array(1), which later
                                        ' becomes kaiZei. kaiDataCnt is raised once for every
                                        ' in-period row, taxed or not, while pre-period rows are
                                        ' not counted.
                                        If isZei(FS50ArrayList(CInt(j)).FS50120R) = False Then
                                            '確定項目更新可能条件によって項目に加算
                                            If FS50ArrayList(CInt(j)).FS50170R = "1" Or _
                                               FS50ArrayList(CInt(j)).FS50170R = "3" Then
                                                ' The in-period selTax call works on the uri indexes
                                                ' and passes True as its last argument, unlike the
                                                ' pre-period call on nyu, which passes False.
                                                If selTax(FS10ArrayList(CInt(k)).kaiZeiKub, _
                                                          FS50ArrayList(CInt(j)).FS50040R, _
                                                          FS50ArrayList(CInt(j)).FS50010R, _
                                                          FS50ArrayList(CInt(j)).FS50020R, _
                                                          FS50ArrayList(CInt(j)).FS50200R, _
                                                          FS50ArrayList(CInt(j)).FS50170R, _
                                                          uri, False, _
                                                          tmpDateArray(1), _
                                                          tmpEndDateArray(1), True) = False Then Exit Function
                                                ' kaiUriZei collects the same amount multiplied by
                                                ' cmpMark for the row's FS50010R/FS50020R pair.
                                                FS10ArrayList(CInt(k)).kaiUriZei = FS10ArrayList(CInt(k)).kaiUriZei + (cmpMark(FS50ArrayList(CInt(j)).FS50010R,
                                                FS50ArrayList(CInt(j)).FS50020R) * FS50ArrayList(CInt(j)).FS50200R)
                                            End If

                                            ' In period, FS50010R '3' moves kaiUri (up for
                                            ' FS50020R '1', down for '2' and '3'), while FS50010R
                                            ' '4' raises kaiNyu, the opposite sign to its
                                            ' pre-period effect on kaizZan.
                                            Select Case FS50ArrayList(CInt(j)).FS50010R
                                                Case "3"
                                                    Select Case FS50ArrayList(CInt(j)).FS50020R
                                                        Case "1"
                                                            FS10ArrayList(CInt(k)).kaiUri = FS10ArrayList(CInt(k)).kaiUri + FS50ArrayList(CInt(j)).FS50200R
                                                        Case "2"
                                                            FS10ArrayList(CInt(k)).kaiUri = FS10ArrayList(CInt(k)).kaiUri - FS50ArrayList(CInt(j)).FS50200R
                                                        Case "3"
                                                            '=の場合は-
                                                            FS10ArrayList(CInt(k)).kaiUri = FS10ArrayList(CInt(k)).kaiUri - FS50ArrayList(CInt(j)).FS50200R
                                                    End Select
                                                Case "4"
                                                    FS10ArrayList(CInt(k)).kaiNyu = FS10ArrayList(CInt(k)).kaiNyu + FS50ArrayList(CInt(j)).FS50200R
                                            End Select
                                        Else
                                            '税有部分
                                            tmpFS10Array(1) = tmpFS10Array(1) + (FS50ArrayList(CInt(j)).FS50200R * cmpMark(FS50ArrayList(CInt(j)).FS50010R, FS50ArrayList(CInt(j)).FS50020R))
                                        End If

                                        'データ項目件数のカウント(FS10新項目)
                                        FS10ArrayList(CInt(k)).kaiDataCnt = FS10ArrayList(CInt(k)).kaiDataCnt + 1
                                    End If
                                End If
                            End If
                        Next
                    End If


                    ' m and m2 are -1 together, so this runs whenever the code had FS50 rows. k
                    ' still holds the FS10 index found for the last row of the range, and that
                    ' entry receives these totals.
                    If m <> -1 Or m2 <> -1 Then
                        ' For an entry whose tax class blnZei accepts, the buffered taxed sums are
                        ' applied: tmpFS10Array(0) adds to kaizZan and tmpFS10Array(1) replaces
                        ' kaiZei.
                        If blnZei(FS10ArrayList(CInt(k)).kaiZeikub) = True Then

                            FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan + tmpFS10Array(0)
                            FS10ArrayList(CInt(k)).kaiZei = tmpFS10Array(1)

                            '初期値再代入に伴うエラーを避けるため
                            tmpFS10Array(0) = 0
                            tmpFS10Array(1) = 0
                        ElseIf nyu.Count >= 1 Then
                            '税無しならば期首残と期首税額を
                            If nyu.Count > 1 Then
                                ' Otherwise tax comes from seiZei over nyu and uri with the
                                ' entry's kaiZh. The nyu loop starts at index 1 while the uri loop
                                ' starts at 0, so a single-element nyu adds nothing.
                                For l = 1 To nyu.Count - 1
                                    FS10ArrayList(CInt(k)).kaizZan = FS10ArrayList(CInt(k)).kaizZan + seiZei(nyu, l, FS10ArrayList(CInt(k)).kaiZh)
                                Next
                            End If

                            If uri.Count <> 0 Then
                                For l = 0 To uri.Count - 1
                                    FS10ArrayList(CInt(k)).kaiZei = FS10ArrayList(CInt(k)).kaiZei + seiZei(uri, l, FS10ArrayList(CInt(k)).kaiZh)
                                Next
                            End If

                        End If


                    End If


                    'ProgressBar の更新と表示
                    If (i + 1) Mod 10 = 0 Or (i + 1) = FS10ArrayList.Count Then
                        ' The strip refreshes on every tenth entry and on the last; with 25
                        ' entries the label shows 10, 20 and 25. DoEvents lets the status strip
                        ' repaint during the long loop.
                        MellaVex.ToolStripStatusLabelCnt.Text = CStr(i + 1) & "件処理中です…"
                        MellaVex.ToolStripPrgBar.Value = CInt(i + 1)
                        System.Windows.Forms.Application.DoEvents()

                    End If

                Next i

                ' Reached only after the loop completes; the early False returns do not pass
                ' through this reset of the bar, label and cursor.
                MellaVex.ToolStripPrgBar.Visible = False

                MellaVex.ToolStripStatusLabelCnt.Text = Nothing
                Cursor.Current = Cursors.Default
                Return True
            Catch ex As Exception
                ' Throw without an argument keeps the original stack trace, and the outer Finally
                ' still runs.
                Throw
            End Try
        Finally
            ' Replaces the caller's FS50 list with a new empty one on success, failure or
            ' exception, so callers see an empty list after this call; the old list object itself
            ' is not cleared.
            FS50ArrayList = New ArrayList

        End Try
    End Function

End Module
