' Rolls detail rows up into per-customer receivable totals: carried balance, period sales,
' receipts, bills and tax. For each customer record in FT10ArrayList it may first seed urizZan
' from the trZan table. It then walks the span of FS50ArrayList rows whose FS50070R matches the
' customer's uriCode. Rows dated before ftoDate.startDay go into the carried balance, and later
' rows go into the period totals. Tax is gathered per row through selTax or summed into arrayZei,
' then applied once per customer after the span, while the MellaVex status bar shows progress.
Option Strict Off
Option Explicit On

Partial Module COMMONMDL
    ''' <summary>
    ''' Returns True once every customer has been processed and False as soon as selTax fails;
    ''' exceptions are rethrown. Results are written into the FT10 items in place. FS50ArrayList
    ''' must keep each customer's rows together, because only the first and last match of a code are
    ''' searched.
    ''' </summary>
    Public Function uriDataSyu(ByRef ftoDate As fromToDate, ByRef FT10ArrayList As ArrayList, ByRef FS50ArrayList As ArrayList) As Boolean


        Dim succFlg As Boolean
        Dim FT10i As Long

        Dim TmpFS50Arrylist As ArrayList

        ' Index in FT10ArrayList of the customer that the current detail row belongs to, or -1
        ' when its code is not in the customer list.
        Dim uriCodeSyu As Long 'FT10の検索キー
        Dim i As Long
        ' First and last row of the customer's span in FS50ArrayList. These are narrowed by
        ' arrayStartIndex and arrayEndIndex and then handed to selTax.
        Dim uriSeihinGyousyu As Long 'FS50の最初の行  110430 INSERT
        Dim uriSeihinGyousyuEnd As Long 'FS50の最後の行  110430 INSERT
        ' Index 0 sums the signed amounts of isZei rows dated before the period, and index 1 sums
        ' those inside it. Both are reset for each customer.
        Dim arrayZei(1) As Long  ''免税・非課税を入れるための箱 1/6 INSERT
        Dim j As Long
        Dim strSQL As String
        Dim TmpArrayList As ArrayList  ''検索用
        Dim trCodeFrom As Long
        Dim trCodeTo As Long
        '(add)2011.03.31 Artemis用再構築
        Dim beforeTaxList As New ArrayList
        Dim afterTaxList As New ArrayList
        ' Becomes True once the tax lists are built for the current customer, so beforeTax and
        ' afterTax run only for its first matching row.
        Dim flg As Boolean
        Dim trZanFlg As Boolean
        Dim j10cnt As Long
        Dim trZanArray As ArrayList
        Dim trCodeArray As ArrayList

        TmpArrayList = New ArrayList
        uriCodeSyu = 0
        '検索にヒットしたレコードを取得
        TmpFS50Arrylist = New ArrayList

        uriSeihinGyousyu = 0
        uriSeihinGyousyuEnd = 0

        trCodeTo = 0
        trCodeFrom = 0

        strSQL = Nothing
        trZanFlg = False

        'trZan
        trZanArray = New ArrayList
        trCodeArray = New ArrayList
        j10cnt = 0

        Try

            Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            ' TmpArrayList holds uriCode in the same order as FT10ArrayList, so IndexOf on it
            ' yields the FT10 index directly.
            For FT10i = 0 To FT10ArrayList.Count - 1
                TmpArrayList.Add(FT10ArrayList.Item(FT10i).uriCode)
            Next
            ' Mirrors the FS50070R codes so that IndexOf and LastIndexOf can find a customer's
            ' span.
            For FT10i = 0 To FS50ArrayList.Count - 1
                TmpFS50Arrylist.Add(FS50ArrayList.Item(FT10i).FS50070R)
            Next

            'プログレスバーの表示
            With MellaVex.ToolStripPrgBar

                .Visible = True
                ' The maximum equals the customer count because Value is later set to the number
                ' of customers done.
                .Maximum = FT10ArrayList.Count
            End With

            'trZan
            strSQL = "select * from trZan where trKub = '1'"
            ' If the fetch fails, trZanFlg stays False and no opening balance is loaded.
            trZanFlg = FETCHCLS.fetchtrZan(strSQL, trZanArray)
            ' trCodeArray is kept parallel to trZanArray, so an index found in one addresses the
            ' other.
            If trZanFlg Then
                For FT10i = 0 To trZanArray.Count - 1
                    trCodeArray.Add(trZanArray.Item(FT10i).trCode)
                Next
            End If

            '住所取得
            For FT10i = 0 To FT10ArrayList.Count - 1
                'Artemis MellaVex 残高を取得
                flg = False
                arrayZei(0) = 0
                arrayZei(1) = 0
                If trZanFlg Then
                    j10cnt = trCodeArray.IndexOf(FT10ArrayList.Item(FT10i).uriCode)
                    If j10cnt <> -1 Then
                        ' The trZan balance replaces urizZan rather than adding to it. Rows before
                        ' startDay then adjust it.
                        FT10ArrayList.Item(FT10i).urizZan = trZanArray.Item(j10cnt).trZan
                    End If
                End If
                '住所の検索
                uriSeihinGyousyu = TmpFS50Arrylist.IndexOf(FT10ArrayList.Item(FT10i).uriCode)
                uriSeihinGyousyuEnd = TmpFS50Arrylist.LastIndexOf(FT10ArrayList.Item(FT10i).uriCode)

                If uriSeihinGyousyu <> -1 And uriSeihinGyousyuEnd <> -1 Then
                    ' The loop bounds are fixed when the For starts, so narrowing uriSeihinGyousyu
                    ' at the following steps does not change which rows are visited.
                    For i = uriSeihinGyousyu To uriSeihinGyousyuEnd

                        ' Each row in the span credits the customer found by its own code, using
                        ' the first match in TmpArrayList.
                        uriCodeSyu = TmpArrayList.IndexOf(FS50ArrayList.Item(i).FS50070R)

                        If uriCodeSyu <> -1 Then

                            If flg = False Then
                                ' succFlg is overwritten by the afterTax result, so only
                                ' afterTax's outcome gates the writes below. The date of the first
                                ' matching row is used to build both lists.
                                succFlg = beforeTax(FC00280Z, CStr(FS50ArrayList.Item(i).FS50040R), ftoDate, beforeTaxList, False)
                                succFlg = afterTax(FC00280Z, ftoDate, CStr(FS50ArrayList.Item(i).FS50040R), afterTaxList)

                                uriSeihinGyousyu = arrayStartIndex(FS50ArrayList, beforeTaxList, uriSeihinGyousyu)
                                uriSeihinGyousyuEnd = arrayEndIndex(FS50ArrayList, beforeTaxList, uriSeihinGyousyuEnd)
                                flg = True
                            End If

                            If succFlg = True Then

                                '書き込み
                                With FS50ArrayList
                                    ' The bill total uriTeg takes every 2/5 row whose FS50260R is
                                    ' not "1", whatever its date.
                                    If .Item(i).FS50010R = "2" AndAlso .Item(i).FS50020R = "5" Then
                                        If .Item(i).FS50260R <> "1" Then

                                            FT10ArrayList.Item(CInt(uriCodeSyu)).uriTeg = FT10ArrayList.Item(CInt(uriCodeSyu)).uriTeg + .Item(CInt(i)).FS50200R
                                        End If
                                    End If

                                    'Artemis MellaVex
                                    If .Item(i).FS50040R < ftoDate.startDay Then
                                        ' Rows before the period whose tax code is not isZei are
                                        ' checked with selTax against the pre-period list.
                                        If Not isZei(CStr(.Item(i).FS50120R)) Then
                                            If (.Item(i).FS50170R = "1") Or .Item(i).FS50170R = "3" Then
                                                If uriSeihinGyousyu <> -1 And uriSeihinGyousyuEnd <> -1 Then
                                                    ' A selTax failure ends the whole run with False.
                                                    ' The Finally block still empties FS50ArrayList.
                                                    If Not selTax( _
                                                                                CStr(FT10ArrayList.Item(CInt(uriCodeSyu)).uriZeiKub), _
                                                                                CStr(.Item(i).FS50040R), _
                                                                                CStr(.Item(i).FS50010R), _
                                                                                CStr(.Item(i).FS50020R), _
                                                                                CLng(.Item(i).FS50200R), _
                                                                                CStr(.Item(i).FS50170R), _
                                                                                beforeTaxList, _
                                                                                False, _
                                                                                uriSeihinGyousyu, _
                                                                                uriSeihinGyousyuEnd, _
                                                                                False) Then
                                                        uriDataSyu = False
                                                        Exit Function
                                                    Else
                                                        ' The label is the very next statement, so this jump
                                                        ' only skips the Else branch.
                                                        GoTo continue01 '続ける
                                                    End If
                                                Else
                                                    ' Reached only when a narrowed span index came back
                                                    ' as -1.
                                                    uriDataSyu = False
                                                    Exit Function
                                                End If


                                            End If

continue01:
                                            ' Before the period, a 1/1 row raises the carried
                                            ' balance, while 1/2, 1/3 and every type 2 row lower
                                            ' it. For example, a balance of 1000 with a 1/1 row of
                                            ' 300 and a 2 row of 500 ends at 800.
                                            Select Case .Item(i).FS50010R
                                                Case "1"
                                                    Select Case .Item(i).FS50020R
                                                        Case "1"

                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan = FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan + .Item(CInt(i)).FS50200R
                                                        Case "2"
                                                            '1/13 減算処理が抜けていたので追加(add)

                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan = FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan - .Item(CInt(i)).FS50200R
                                                        Case "3"
                                                            '運賃 1/6 INSERT
                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan = FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan - .Item(CInt(i)).FS50200R
                                                    End Select

                                                Case "2"
                                                    FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan = FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan - .Item(CInt(i)).FS50200R

                                            End Select
                                        Else
                                            ' isZei rows are kept out of the balance here and
                                            ' summed with the sign from cmpMark, to be applied
                                            ' after the span.
                                            arrayZei(0) += .Item(i).FS50200R * cmpMark(CStr(.Item(i).FS50010R), CStr(.Item(i).FS50020R))
                                        End If
                                    Else
                                        ' In-period rows follow the same tax split but use
                                        ' afterTaxList and pass True to selTax.
                                        If Not isZei(CStr(.Item(i).FS50120R)) Then
                                            If (.Item(i).FS50170R = "1") Or .Item(i).FS50170R = "3" Then
                                                If Not selTax( _
                                                                                CStr(FT10ArrayList.Item(CInt(uriCodeSyu)).uriZeiKub), _
                                                                                CStr(.Item(i).FS50040R), _
                                                                                CStr(.Item(i).FS50010R), _
                                                                                CStr(.Item(i).FS50020R), _
                                                                                CLng(.Item(i).FS50200R), _
                                                                                CStr(.Item(i).FS50170R), _
                                                                                afterTaxList, _
                                                                                False, _
                                                                                uriSeihinGyousyu, _
                                                                                uriSeihinGyousyuEnd, _
                                                                                True) Then
                                                    uriDataSyu = False
                                                    Exit Function
                                                Else

                                                    ' uriUriZei accumulates the cmpMark-signed amount of
                                                    ' taxable in-period rows only when selTax succeeds.
                                                    FT10ArrayList.Item(CInt(uriCodeSyu)).uriUriZei = FT10ArrayList.Item(CInt(uriCodeSyu)).uriUriZei + cmpMark(CStr(.Item(i).FS50010R), CStr(.Item(i).FS50020R)) * .Item(i).FS50200R
                                                End If

                                            End If

                                            ' In the period, a 1/1 row raises uriUri and a 1/2 or
                                            ' 1/3 row lowers it. Type 2 rows add to uriNyu as a
                                            ' positive receipt instead.
                                            Select Case .Item(i).FS50010R
                                                Case "1"
                                                    Select Case .Item(i).FS50020R
                                                        Case "1"

                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri = FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri + .Item(CInt(i)).FS50200R

                                                        Case "2"

                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri = FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri - .Item(CInt(i)).FS50200R
                                                        'ELSEIF ELSEIF INSERT テープ1/11
                                                        Case "3"

                                                            FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri = FT10ArrayList.Item(CInt(uriCodeSyu)).uriUri - .Item(CInt(i)).FS50200R
                                                    End Select

                                                Case "2"
                                                    FT10ArrayList.Item(CInt(uriCodeSyu)).uriNyu = FT10ArrayList.Item(CInt(uriCodeSyu)).uriNyu + .Item(CInt(i)).FS50200R

                                            End Select
                                        Else
                                            arrayZei(1) += .Item(i).FS50200R * cmpMark(CStr(.Item(i).FS50010R), CStr(.Item(i).FS50020R))
                                        End If

                                        ' Every in-period row is counted, including rows that
                                        ' matched no Case above.
                                        FT10ArrayList.Item(CInt(uriCodeSyu)).uriDataCnt = FT10ArrayList.Item(CInt(uriCodeSyu)).uriDataCnt + 1
                                    End If
                                End With


                            End If
                        End If
                    Next
                End If


                ' The customer is addressed through uriCodeSyu as it was left by the last row of
                ' the span.
                If uriSeihinGyousyu <> -1 Or uriSeihinGyousyuEnd <> -1 Then

                    ' When blnZei holds for the customer's tax code, the arrayZei sums are used.
                    ' The pre-period sum is added to urizZan and the in-period sum replaces
                    ' uriZei.
                    If blnZei(CStr(FT10ArrayList.Item(CInt(uriCodeSyu)).uriZeikub)) Then ''転記コード
                        FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan = FT10ArrayList.Item(CInt(uriCodeSyu)).urizZan + arrayZei(0) '1/6 INSERT
                        FT10ArrayList.Item(CInt(uriCodeSyu)).uriZei = CLng(arrayZei(1))
                        arrayZei(0) = 0
                        arrayZei(1) = 0

                    Else

                        ' Otherwise tax comes from the lists through seiZei. The pre-period list
                        ' is added from index 1, skipping index 0, while every after-tax entry is
                        ' added to uriZei.
                        If beforeTaxList.Count >= 1 Then

                            If beforeTaxList.Count > 1 Then

                                For j = 1 To beforeTaxList.Count - 1
                                    FT10ArrayList.Item(uriCodeSyu).urizZan = FT10ArrayList.Item(uriCodeSyu).urizZan + seiZei(beforeTaxList, j, CStr(FT10ArrayList.Item(uriCodeSyu).uriZh))
                                Next
                            End If

                            If afterTaxList.Count <> 0 Then

                                For j = 0 To afterTaxList.Count - 1
                                    FT10ArrayList.Item(uriCodeSyu).uriZei = FT10ArrayList.Item(uriCodeSyu).uriZei + seiZei(afterTaxList, j, CStr(FT10ArrayList.Item(uriCodeSyu).uriZh))
                                Next
                            End If
                        End If
                    End If

                End If

                ' The status is refreshed every tenth customer and on the last one. For 25
                ' customers that means at 10, 20 and 25. DoEvents lets the bar repaint during the
                ' loop.
                Dim pct As Single = (FT10i + 1) Mod 10
                If pct = 0 Or (FT10i + 1) = FT10ArrayList.Count Then
                    MellaVex.ToolStripStatusLabelCnt.Text = CStr(FT10i + 1) & "件処理中です…"
                    MellaVex.ToolStripPrgBar.Value = (FT10i + 1)
                    Application.DoEvents()
                End If
            Next

            ' The bar and label are cleared only on normal completion.
            MellaVex.ToolStripPrgBar.Visible = False
            MellaVex.ToolStripStatusLabelCnt.Text = Nothing

            Cursor.Current = System.Windows.Forms.Cursors.Default

            uriDataSyu = True

        Catch ex As Exception
            ' A bare Throw keeps the original stack trace for the caller.
            Throw

        Finally
            ' FS50ArrayList is passed ByRef, so on every exit, including False returns and
            ' exceptions, the caller's variable is replaced with a new empty list.
            FS50ArrayList = New ArrayList

        End Try

    End Function

End Module
