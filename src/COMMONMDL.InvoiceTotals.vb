' Totals one closing period's sales per customer. For every row in the sales list, it loads the
' carried-over balance from the trZan table. It then walks that customer's slip rows and splits
' them into pre-period balance changes and in-period sales, payments, tax and row counts. Option
' Strict Off allows late binding, so member names on ArrayList items are resolved at run time. For
' each customer the helpers beforeTax, arrayStartIndex, arrayEndIndex, selTax and seiZei share the
' fs50sBef list and the adjusted slip range.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL
    Private f As String

#Region "出力処理"




    ''' <summary>
    ''' Returns True once every sales row is processed, and False when selTax fails or a bound is
    ''' -1. FT10ArrayList rows are updated in place.
    ''' </summary>
    Public Function shimeUriDataSyu(ByVal strShime As String, ByRef ftoDate As COMMONMDL.fromToDate, ByRef FT10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean
        Dim i As Long = 0
        Dim kaishiKbn As Boolean
        Dim taxZei As Boolean
        Dim strKensakuKey As String
        Dim ft10Index As Long
        Dim fs50Index As Long
        Dim c As Long = 0
        Dim wTaxIndex1 As Long
        Dim wTaxIndex2 As Long
        Dim fs50Tax As Long
        Dim ZeiArr(1) As Long
        Dim fs50sBef As ArrayList
        Dim wfs50040r As ArrayList
        Dim wfs50040rRtn As ArrayList
        Dim trZanArr As ArrayList

        Dim trZanCode As ArrayList
        Dim fetch_trZanrtn As Boolean
        Dim trZanIdx As Long


        wfs50040rRtn = New ArrayList
        wfs50040r = New ArrayList

        fs50sBef = New ArrayList
        wTaxIndex1 = 0
        wTaxIndex2 = 0
        ft10Index = 0
        fs50Index = 0
        fs50Tax = 0
        strKensakuKey = Nothing
        fetch_trZanrtn = False

        trZanArr = New ArrayList
        trZanCode = New ArrayList
        trZanIdx = 0


        Try

            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' Parallel code lists let IndexOf find a row by customer code: an index in
            ' wfs50040rRtn matches FT10ArrayList, and an index in wfs50040r matches FS50ArrayList.
            For i = 0 To FT10ArrayList.Count - 1
                wfs50040rRtn.Add(FT10ArrayList.Item(i).uriCode)
            Next
            For i = 0 To FS50ArrayList.Count - 1
                wfs50040r.Add(FS50ArrayList.Item(i).FS50070R)
            Next

            ' The bar maximum equals the sales row count, so the Value set later (i + 1) never
            ' exceeds it.
            If FT10ArrayList.Count <> 0 Then
                '売上ファイルからプログレスバーの設定
                With MellaVex.ToolStripPrgBar
                    .Visible = True
                    .Maximum = FT10ArrayList.Count
                End With
            End If

            strKensakuKey = Nothing
            strKensakuKey = "select * from trZan where trKub = '1'"
            ' Single quotes in the closing code are doubled so the value stays inside the SQL
            ' literal; for example O'K becomes O''K.
            strKensakuKey = strKensakuKey & " and trShime = '" & Replace(Trim(strShime), "'", "''") & "'"

            fetch_trZanrtn = FETCHCLS.fetchtrZan(strKensakuKey, trZanArr)

            ' trZanCode mirrors trZanArr by index, so a customer code's balance row can be found
            ' with IndexOf. After a failed fetch, balances stay as they came in.
            If fetch_trZanrtn = True Then
                For i = 0 To trZanArr.Count - 1
                    trZanCode.Add(trZanArr.Item(i).trCode)
                Next
            End If

            For i = 0 To FT10ArrayList.Count - 1
                ' taxZei makes beforeTax run once per customer, on the first slip that matches a
                ' sales row.
                taxZei = False

                If fetch_trZanrtn = True Then
                    trZanIdx = trZanCode.IndexOf(FT10ArrayList.Item(i).uriCode)
                    If trZanIdx <> -1 Then
                        FT10ArrayList.Item(i).urizZan = trZanArr.Item(trZanIdx).trZan
                    End If
                End If

                ' These are the first and last slip positions for this customer. The loop covers
                ' every row between them, so a customer's slips must be contiguous in
                ' FS50ArrayList.
                fs50Index = wfs50040r.IndexOf(FT10ArrayList.Item(i).uriCode)
                fs50Tax = wfs50040r.LastIndexOf(FT10ArrayList.Item(i).uriCode)
                If fs50Index <> -1 And fs50Tax <> -1 Then
                    ' The For bounds are fixed when the loop starts. The values later set by
                    ' arrayStartIndex and arrayEndIndex only feed selTax and the check after the
                    ' loop.
                    For j As Long = fs50Index To fs50Tax
                        ft10Index = wfs50040rRtn.IndexOf(FS50ArrayList.Item(j).FS50070R)
                        If ft10Index <> -1 Then
                            If taxZei = False Then
                                ' beforeTax fills fs50sBef and sets kaishiKbn. While kaishiKbn is
                                ' False, the customer's slips are skipped entirely.
                                kaishiKbn = beforeTax(strShime, FS50ArrayList.Item(j).FS50040R, ftoDate, fs50sBef, True)
                                fs50Index = arrayStartIndex(FS50ArrayList, fs50sBef, fs50Index)
                                fs50Tax = arrayEndIndex(FS50ArrayList, fs50sBef, fs50Tax)
                                taxZei = True
                            End If

                            If kaishiKbn = True Then
                                ' Slips dated before the period start only move the carried-over
                                ' balance urizZan. Later slips feed the period totals in the Else
                                ' branch.
                                If FS50ArrayList.Item(j).FS50040R < ftoDate.startDay Then
                                    If isZei(FS50ArrayList.Item(j).FS50120R) = False Then
                                        ' Only tax kinds 1 and 3 go to selTax, here with the
                                        ' adjusted range. A -1 bound ends the whole run with
                                        ' False.
                                        If FS50ArrayList.Item(j).FS50170R = "1" Or FS50ArrayList.Item(j).FS50170R = "3" Then
                                            If fs50Index <> -1 And fs50Tax <> -1 Then
                                                If selTax(FT10ArrayList.Item(ft10Index).uriZeiKub, FS50ArrayList.Item(j).FS50040R, FS50ArrayList.Item(j).FS50010R, FS50ArrayList.Item(j).FS50020R, FS50ArrayList.Item(j).FS50200R, FS50ArrayList.Item(j).FS50170R, fs50sBef, False, fs50Index, fs50Tax, False) = False Then
                                                    shimeUriDataSyu = False
                                                    Exit Function
                                                End If
                                            Else
                                                shimeUriDataSyu = False
                                                Exit Function
                                            End If
                                        End If
                                        ' With FS50010R 1, subtype 1 raises the balance and
                                        ' subtypes 2 and 3 lower it; FS50010R 2 lowers it. For
                                        ' example, 1000 plus a 1/1 slip of 200 and a type 2 slip
                                        ' of 500 ends at 700.
                                        Select Case FS50ArrayList.Item(j).FS50010R
                                            Case "1"
                                                Select Case FS50ArrayList.Item(j).FS50020R
                                                    Case "1"
                                                        FT10ArrayList.Item(ft10Index).urizZan += FS50ArrayList.Item(j).FS50200R
                                                    Case "2"
                                                        FT10ArrayList.Item(ft10Index).urizZan -= FS50ArrayList.Item(j).FS50200R
                                                    Case "3"
                                                        FT10ArrayList.Item(ft10Index).urizZan -= FS50ArrayList.Item(j).FS50200R
                                                End Select

                                            Case "2"
                                                FT10ArrayList.Item(ft10Index).urizZan -= FS50ArrayList.Item(j).FS50200R
                                        End Select
                                    Else
                                        ' Tax rows before the period are summed into ZeiArr(0),
                                        ' scaled by cmpMark, and applied after the loop.
                                        ZeiArr(0) += FS50ArrayList.Item(j).FS50200R * cmpMark(FS50ArrayList.Item(j).FS50010R, FS50ArrayList.Item(j).FS50020R)
                                    End If
                                Else
                                    If isZei(FS50ArrayList.Item(j).FS50120R) = False Then
                                        If FS50ArrayList.Item(j).FS50170R = "1" Or FS50ArrayList.Item(j).FS50170R = "3" Then
                                            ' Inside the period, selTax gets True with a zero
                                            ' range instead of the adjusted indexes.
                                            If selTax(FT10ArrayList.Item(ft10Index).uriZeiKub, FS50ArrayList.Item(j).FS50040R, FS50ArrayList.Item(j).FS50010R, FS50ArrayList.Item(j).FS50020R, FS50ArrayList.Item(j).FS50200R, FS50ArrayList.Item(j).FS50170R, fs50sBef, True, 0, 0, False) = False Then
                                                shimeUriDataSyu = False
                                                Exit Function
                                            End If
                                            ' Only kinds 1 and 3 add to uriUriZei, as the amount
                                            ' times cmpMark.
                                            FT10ArrayList.Item(ft10Index).uriUriZei += cmpMark(FS50ArrayList.Item(j).FS50010R, FS50ArrayList.Item(j).FS50020R) * FS50ArrayList.Item(j).FS50200R
                                        End If

                                        ' Same sign rule as the balance branch, except that
                                        ' FS50010R 2 is added to uriNyu instead of being
                                        ' subtracted.
                                        Select Case FS50ArrayList.Item(j).FS50010R
                                            Case "1"
                                                Select Case FS50ArrayList.Item(j).FS50020R
                                                    Case "1"
                                                        FT10ArrayList.Item(ft10Index).uriUri += FS50ArrayList.Item(j).FS50200R
                                                    Case "2"
                                                        FT10ArrayList.Item(ft10Index).uriUri -= FS50ArrayList.Item(j).FS50200R
                                                    Case "3"
                                                        FT10ArrayList.Item(ft10Index).uriUri -= FS50ArrayList.Item(j).FS50200R
                                                End Select

                                            Case "2"
                                                FT10ArrayList.Item(ft10Index).uriNyu += FS50ArrayList.Item(j).FS50200R
                                        End Select
                                    Else
                                        ' In-period tax rows go to ZeiArr(1), which becomes uriZei
                                        ' after the loop when blnZei holds.
                                        ZeiArr(1) += FS50ArrayList.Item(j).FS50200R * cmpMark(FS50ArrayList.Item(j).FS50010R, FS50ArrayList.Item(j).FS50020R)
                                    End If
                                    ' Counts every in-period slip of a started customer, tax rows
                                    ' included.
                                    FT10ArrayList.Item(ft10Index).uriDataCnt += 1
                                End If
                            End If
                        End If
                    Next 'Tax
                End If

                ' ft10Index here is the value left by the last matched slip.
                If fs50Index <> -1 Or fs50Tax <> -1 Then
                    ' For this tax class, the totals from the tax slips are used as they stand.
                    If blnZei(FT10ArrayList.Item(ft10Index).uriZeikub) = True Then
                        ' The balance keeps its value and adds the pre-period tax, while uriZei is
                        ' overwritten.
                        FT10ArrayList.Item(ft10Index).urizZan += ZeiArr(0)
                        FT10ArrayList.Item(ft10Index).uriZei = ZeiArr(1)
                        ZeiArr(0) = 0
                        ZeiArr(1) = 0
                    Else
                        ' Otherwise seiZei works from fs50sBef and uriZh: entry 0 adds to period
                        ' tax, and entries 1 and later add to the balance. For example, three
                        ' entries give one uriZei addition and two urizZan additions.
                        If fs50sBef.Count >= 1 Then
                            FT10ArrayList.Item(ft10Index).uriZei += seiZei(fs50sBef, 0, FT10ArrayList.Item(ft10Index).uriZh)
                            If fs50sBef.Count > 1 Then
                                For c = 1 To fs50sBef.Count - 1
                                    FT10ArrayList.Item(ft10Index).urizZan += seiZei(fs50sBef, c, FT10ArrayList.Item(ft10Index).uriZh)
                                Next
                            End If
                        End If
                        ' ZeiArr is cleared in both branches so one customer's tax sums never
                        ' carry into the next.
                        ZeiArr(0) = 0
                        ZeiArr(1) = 0
                    End If
                End If
                ' UP is 0 on every tenth row. With 23 rows the status updates at rows 10, 20 and
                ' 23, and DoEvents lets the form repaint between batches.
                Dim UP As Single = (i + 1) Mod 10
                If UP = 0 Or i + 1 = FT10ArrayList.Count Then   '検索した件数が１０件毎か、明細の件数に達した場合
                    'ウェイト文
                    MellaVex.ToolStripStatusLabelCnt.Text = CStr(i + 1) & "件処理中です…"
                    'ツールバーのプログレスバーへの加算
                    MellaVex.ToolStripPrgBar.Value = i + 1
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
            ' The status strip and cursor are reset only on this path.
            MellaVex.ToolStripPrgBar.Visible = False
            MellaVex.ToolStripStatusLabelCnt.Text = Nothing
            Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            shimeUriDataSyu = True
        Catch ex As Exception
            ' Rethrowing keeps the original stack trace, and Finally still runs.
            Throw
        Finally
            ' FS50ArrayList is ByRef, so after the call the caller's variable holds a new empty
            ' list, whether the method returned True, returned False or threw.
            FS50ArrayList = New ArrayList
        End Try
    End Function


#End Region




End Module
