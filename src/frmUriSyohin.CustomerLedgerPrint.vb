Option Explicit On

Partial Public Class frmUriSyohin
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 総括表印刷処理
    ''' </summary>
    Private Sub syheadPrint(ByVal intPageNo As Integer)

        Try
            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            Call prtProc(2, 410, "≪　商品売上管理表　≫")
            Call prtProc(2, 910, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            Call prtProc(2, 1280, "Page. " & String.Format("{0,2:#0}", intPageNo))
            Call prtProc(3, 20, Date.Today & "作成")
            Call prtProc(3, 370, "<-----------------")
            Call prtProc(3, 530, "月間")
            Call prtProc(3, 570, "----------------->")
            Call prtProc(3, 740, "<-----------------")
            Call prtProc(3, 900, "累計")
            Call prtProc(3, 940, "----------------->")
            Call prtProc(4, 20, "商品ｺｰﾄﾞ")
            Call prtProc(4, 160, "商品名")
            Call prtProc(4, 370, "数量")
            Call prtProc(4, 470, "売上額")
            Call prtProc(4, 590, "粗利額")
            Call prtProc(4, 670, "粗利率")
            Call prtProc(4, 740, "数量")
            Call prtProc(4, 840, "売上額")
            Call prtProc(4, 960, "粗利額")
            Call prtProc(4, 1040, "粗利率")
            Call prtProc(4, 1120, "売構成")
            Call prtProc(4, 1200, "粗構成")
            Call prtProc(4, 1280, "平均単価")
            Call prtLine(5, 20, 1350)

        Catch ex As Exception
            ' Rethrows unchanged, so the caller decides how a print failure is handled.
            Throw
        End Try

    End Sub


    ''' <summary>
    ''' 総括表印刷処理
    ''' </summary>
    Private Sub bunheadPrint(ByVal intPageNo As Integer)

        ' Same pattern as syheadPrint, but for the classification sheet: it has fewer columns,
        ' puts the page number at 1030 and stops the rule at 1100.
        Try
            Call prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            Call prtProc(2, 310, "≪　分類別売上管理表　≫")
            Call prtProc(2, 1030, "Page. " & String.Format("{0,2:#0}", intPageNo))
            Call prtProc(3, 20, Date.Today & "作成")
            Call prtProc(4, 20, "ｺｰﾄﾞ")
            Call prtProc(4, 70, "分類名")
            Call prtProc(4, 310, "月間売上")
            Call prtProc(4, 430, "月間粗利")
            Call prtProc(4, 540, "粗利率")
            Call prtProc(4, 640, "累計売上")
            Call prtProc(4, 760, "累計粗利")
            Call prtProc(4, 870, "粗利率")
            Call prtProc(4, 940, "売上構成")
            Call prtProc(4, 1030, "粗利構成")
            Call prtLine(5, 20, 1100)
        Catch ex As Exception
            Throw
        End Try

    End Sub

    ''' <summary>
    ''' 得意先別商品台帳印刷処理
    ''' </summary>
    Private Function xyLafTkPrint() As Boolean

        ' Static locals survive between calls, so the customer index i, the resume row intIdx and
        ' the page count intPage carry a half-printed customer over to the next page call.
        ' intFS30Idx counts finished customers for the checked-list case.
        Static intFS30Idx As Integer = 0
        Static i As Integer
        Dim j As Integer = 54
        Static intPage As Integer = 0
        Dim intLine As Long = 5
        Dim fltRuwari As Single = 0
        Dim lngRuri As Long = 0
        Dim lngRara As Long = 0
        Static intIdx As Long
        Static cr As Long
        Static pblContinuFlg As Boolean
        Dim FS30ArrayList As ArrayList
        Dim strSQL As String = Nothing
        FS30ArrayList = New ArrayList()
        Dim FS30010 As New ArrayList

        Dim idx As Long = 0

        Try
            ' The product master is reloaded on every call. Its codes are copied into FS30010 in
            ' the same order, so an index found there also addresses FS30ArrayList for the product
            ' name.
            strSQL = "select * from FS30 order by FS30010"
            If fetchFS30(strSQL, FS30ArrayList) Then
                For l = 0 To FS30ArrayList.Count - 1
                    FS30010.Add(FS30ArrayList(l).FS30010R)
                Next
            End If

            ' Resumes from the static i. Customers rejected by xyLafTkPrt or xyLafSet are skipped
            ' by the increment at the bottom of the loop.
            While i < FT10ArrayList.Count
                If xyLafTkPrt(FT10ArrayList, i) = True Then

                    If xyLafSet(i) Then
                        Cursor.Current = Cursors.WaitCursor

                        intLine = 5

                        ' The customer's cumulative sales and gross profit become the denominators
                        ' of the two composition ratios further down.
                        lngRuri = FT10ArrayList(i).tkRuri()
                        lngRara = FT10ArrayList(i).tkRara()

                        ' Starts at intIdx, which is 0 for a new customer and the first unprinted
                        ' row when continuing one.
                        For cr = intIdx To FT47ArrayList.Count - 1

                            If intLine = 5 Then
                                intPage = intPage + 1
                                Call xyLafTkPrintHeader(FT10ArrayList, i, intPage)
                            End If

                            If intLine > j Then
                                intIdx = cr
                                pblContinuFlg = True
                                Return True
                            Else
                                Call prtProc(intLine, 20, FT47ArrayList(cr).xySyCode)
                            End If

                            ' The last FT47 row is treated as the total: it gets a fixed label,
                            ' and its quantity and average price columns stay blank. A product
                            ' code missing from the master leaves the name column blank.
                            If cr <> FT47ArrayList.Count - 1 Then
                                idx = FS30010.IndexOf(FT47ArrayList(cr).xySyCode)
                                If idx <> -1 Then
                                    Call prtProc(intLine, 160, cvCharByte(FS30ArrayList(idx).FS30030R, 1, 20))
                                End If
                            Else
                                Call prtProc(intLine, 160, cvCharByte("◆◇　合計　◇◆", 1, 20))
                            End If

                            If cr <> FT47ArrayList.Count - 1 Then
                                Call prtProc(intLine, 370, String.Format("{0,4:" & editSu(0) & "}", FT47ArrayList(cr).xyMsu()))
                            End If
                            Call prtProc(intLine, 430, String.Format("{0,11:###,###,##0}", FT47ArrayList(cr).xyMuri()))

                            Call prtProc(intLine, 550, String.Format("{0,11:###,###,##0}", FT47ArrayList(cr).xyMara()))

                            ' Gross margin ratio in percent: for example, profit 250 on sales 1000
                            ' gives 25.00. Zero sales or zero profit print 0.00, which also avoids
                            ' dividing by zero.
                            If FT47ArrayList(cr).xyMuri() <> 0 And FT47ArrayList(cr).xyMara() <> 0 Then
                                fltRuwari = (FT47ArrayList(cr).xyMara() / FT47ArrayList(cr).xyMuri()) * 100
                            Else
                                fltRuwari = 0
                            End If
                            Call prtProc(intLine, 660, String.Format("{0,7:###0.00}", fltRuwari))

                            If cr <> FT47ArrayList.Count - 1 Then
                                Call prtProc(intLine, 740, String.Format("{0,4:" & editSu(0) & "}", FT47ArrayList(cr).xyRsu()))
                            End If
                            Call prtProc(intLine, 800, String.Format("{0,11:###,###,##0}", FT47ArrayList(cr).xyRuri()))
                            Call prtProc(intLine, 920, String.Format("{0,11:###,###,##0}", FT47ArrayList(cr).xyRara()))
                            If FT47ArrayList(cr).xyRuri() <> 0 And FT47ArrayList(cr).xyRara() <> 0 Then
                                fltRuwari = (FT47ArrayList(cr).xyRara() / FT47ArrayList(cr).xyRuri()) * 100
                            Else
                                fltRuwari = 0
                            End If
                            Call prtProc(intLine, 1020, String.Format("{0,7:###0.00}", fltRuwari))
                            ' Share of the customer's cumulative sales: for example, 300 of 1200
                            ' prints 25.00. The next block does the same for gross profit against
                            ' lngRara.
                            If FT47ArrayList(cr).xyRuri() <> 0 And lngRuri <> 0 Then
                                fltRuwari = (FT47ArrayList(cr).xyRuri() / (lngRuri)) * 100
                            Else
                                fltRuwari = 0
                            End If
                            Call prtProc(intLine, 1110, String.Format("{0,7:###0.00}", fltRuwari))
                            If FT47ArrayList(cr).xyRara() <> 0 And lngRara <> 0 Then
                                fltRuwari = (FT47ArrayList(cr).xyRara() / (lngRara)) * 100
                            Else
                                fltRuwari = 0
                            End If
                            Call prtProc(intLine, 1190, String.Format("{0,7:###0.00}", fltRuwari))
                            If cr <> FT47ArrayList.Count - 1 Then
                                Call prtProc(intLine, 1270, String.Format("{0,9:#####0.00}", FT47ArrayList(cr).xyTanka()))
                            End If

                            intLine = intLine + 1
                        Next

                        ' Customer finished. The resume row and page count are reset so the next
                        ' customer starts on a new page numbered 1, and both counters advance.
                        intLine = intLine + 1
                        intIdx = 0
                        intPage = 0
                        pblContinuFlg = False
                        i += 1
                        intFS30Idx += 1

                        ' Decides whether another call is needed. With nothing checked, it
                        ' continues through all customers when chkAll is set, otherwise up to the
                        ' index selected in cmbEcode. With items checked, it continues until as
                        ' many customers as checked items are done. Returning False also resets i
                        ' and intFS30Idx.
                        If tk_header.CheckedItems.Count = 0 Then

                            If chkAll.Checked Then
                                If i < FT10ArrayList.Count Then
                                    Return True
                                Else
                                    i = 0
                                    intFS30Idx = 0
                                    Return False
                                End If
                            Else
                                If i <= cmbEcode.SelectedIndex Then
                                    Return True
                                Else
                                    i = 0
                                    intFS30Idx = 0
                                    Return False
                                End If
                            End If
                        Else
                            If intFS30Idx < tk_header.CheckedItems.Count Then
                                Return True
                            Else
                                i = 0
                                intFS30Idx = 0
                                Return False
                            End If
                        End If
                    End If
                End If
                i += 1
            End While
            ' Reached when no remaining customer passes the filters. The counters are reset so the
            ' next run starts from the first customer.
            Cursor.Current = Cursors.Default
            i = 0
            intFS30Idx = 0

            Return False
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    ''' 得意先別商品台帳ヘッダー作成処理 
    ''' </summary>
    Private Sub xyLafTkPrintHeader(ByRef FT10ArrayList As ArrayList, ByVal i As Integer, ByVal intPageNo As Integer)

        Try
            Call prtProc(2, 20, Date.Today & "作成")
            Call prtProc(2, 310, "≪　得意先別商品台帳　≫")
            Call prtProc(2, 610, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            Call prtProc(2, 810, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            Call prtProc(2, 1280, "Page. " & String.Format("{0,2:#0}", intPageNo))
            Call prtProc(3, 20, "(" & FT10ArrayList(i).tkCode().PadRight(13) & ")" & cvCharByte(FT10ArrayList(i).tkName(), 1, 24))
            Call prtProc(3, 370, "<---------------")
            Call prtProc(3, 520, " 月間 ")
            Call prtProc(3, 580, "--------------->")
            Call prtProc(3, 740, "<---------------")
            Call prtProc(3, 900, " 累計 ")
            Call prtProc(3, 950, "--------------->")
            Call prtProc(4, 20, "商品ｺｰﾄﾞ")
            Call prtProc(4, 160, "商品名")
            Call prtProc(4, 370, "数量")
            Call prtProc(4, 470, "売上額")
            Call prtProc(4, 590, "粗利額")
            Call prtProc(4, 670, "粗利率")
            Call prtProc(4, 740, "数量")
            Call prtProc(4, 840, "売上額")
            Call prtProc(4, 960, "粗利額")
            Call prtProc(4, 1030, "粗利率")
            Call prtProc(4, 1120, "売構成")
            Call prtProc(4, 1200, "粗構成")
            Call prtProc(4, 1280, "平均単価")
            Call prtLine(5, 20, 1350)

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
