' Prints two paged monitor reports, one for sales slips and one for receipt slips, by walking the
' rows of FS50Edit and placing each field at a fixed x position through prtProc. Each print
' function is called once per page. On each call it loads the customer master (and, for sales, the
' staff master), prints the page header through its matching head routine and fills up to 51
' detail lines. When rows remain, it saves the next row index in a Static variable and returns
' True. A later call resumes from that index; after the last row the Static index and page counter
' are reset and False is returned, so the next run starts again at page 1.
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    '売上明細ＴＢ編集
    Private Function uriPrintMei() As Boolean

        'モニタ用データ

        Static intListNo As Integer = 0    '配列位置 List, Array
        ' Keeps its value between calls: the FS50Edit index where the next page resumes; it goes
        ' back to 0 only after the last row is printed.
        Static intListNo41 As Integer = 0  '配列位置 List, Array

        Dim lngPgLine As Long = 4          '行数カウント
        ' Static so that page numbers keep counting across the per-page calls.
        Static intPageNo As Integer = 0    'ページ№カウント

        Static lngTotal As Long = 0        '合計

        Static lngUriage As Long = 0       '粗利益

        '再検索用退避場所 wrkFT10
        Static kenCount As Long = 0        '検索件数
        Static lngPrtLine As Long = 0      '印字すべき行数

        Static lngWkPrtLine As Long = 0    '印刷実行行 wklngZenKai

        Dim SQL As String = Nothing

        Dim FT10List As New ArrayList
        Dim myList As New ArrayList     '取引先
        Dim tantoCord As Long = 0

        Dim FT41List As New ArrayList
        Dim tantoList As New ArrayList
        Dim tantoCord41 As Long = 0

        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            SQL = "select * from FT10 order by FT10010"

            ' The master lists are rebuilt on every call, that is, once per page.
            If FETCHCLS.fetchFT10(SQL, FT10List) = True Then

                'FT10Listの取引先Codeを myList に移す
                For intListNo = 0 To FT10List.Count - 1
                    ' myList holds the codes in the same order as FT10List, so IndexOf on myList
                    ' gives the position of the full record in FT10List.
                    myList.Add(FT10List(intListNo).FT10010R)

                Next
            End If

            SQL = Nothing
            SQL = "select * from FS41 order by FS41010"

            If FETCHCLS.fetchFS41(SQL, FT41List) = True Then

                'FT41Listの担当者Codeを tantoList に移す
                For intListNo = 0 To FT41List.Count - 1
                    ' Same parallel layout for staff: a position in tantoList is the same position
                    ' in FT41List.
                    tantoList.Add(FT41List(intListNo).FS41010R)

                Next

            End If


            For intListNo = intListNo41 To FS50Edit.Count - 1
                If lngPgLine = 4 Then
                    intPageNo = intPageNo + 1
                    uriheadPrint(intPageNo)
                    lngPgLine = 4
                End If
                If lngPgLine > 54 Then
                    intListNo41 = intListNo
                    uriPrintMei = True
                    Exit Function
                End If
                lngPgLine = lngPgLine + 1
                ' Rows with an empty FS50010R go to the Else branch as a bracketed line. In this
                ' branch, quantity, amount and gross profit are multiplied by cmpMark of the row's
                ' two classification codes before formatting.
                If FS50Edit(intListNo).FS50010R <> Nothing Then
                    ' Slip-level fields print on the slip's first line (FS50060R = 1) and also on
                    ' the first detail line of every page, so a slip that runs onto a new page
                    ' still shows its date, customer and slip number.
                    If FS50Edit(intListNo).FS50060R = 1 Or lngPgLine = 5 Then
                        ' FC00040Z = "1" moves the date 10 units left, from x 30 to x 20.
                        If FC00040Z = "1" Then
                            '伝票日付
                            prtProc(lngPgLine, 20, FS50Edit(intListNo).FS50030R)
                        Else
                            '伝票日付
                            prtProc(lngPgLine, 30, FS50Edit(intListNo).FS50030R)
                        End If
                        '売上先Ｃｏｄｅ
                        tantoCord = myList.IndexOf(FS50Edit(intListNo).FS50070R)
                        tantoCord41 = tantoList.IndexOf(FS50Edit(intListNo).FS50080R)

                        ' IndexOf gives -1 for a code that is not in the master, and the names are
                        ' then left blank instead of raising an error. The staff name sits inside
                        ' the customer check, so it prints only when both codes are found.
                        If tantoCord <> -1 Then

                            '売上先名
                            prtProc(lngPgLine, 130, COMMONMDL.cvCharByte(FT10List(tantoCord).FT10060R, 1, 10))

                            '課税区分名
                            prtProc(lngPgLine, 240, COMMONMDL.cvCharByte(COMMONMDL.zeiName(FT10List(tantoCord).FT10160R, False), 1, 2))

                            '担当者名
                            If tantoCord41 <> -1 Then

                                prtProc(lngPgLine, 270, COMMONMDL.cvCharByte(FT41List(tantoCord41).FS41030R, 1, 6))


                            End If

                        End If



                        '伝票No
                        prtProc(lngPgLine, 320, String.Format("{0,9:########0}", FS50Edit(intListNo).FS50050R))
                    End If

                    '行№
                    prtProc(lngPgLine, 420, String.Format("{0,2:#0}", FS50Edit(intListNo).FS50060R))

                    '区分
                    prtProc(lngPgLine, 450, COMMONMDL.cvCharByte(COMMONMDL.kName(FS50Edit(intListNo).FS50010R, FS50Edit(intListNo).FS50020R), 1, 4))
                    '商品Ｃｏｄｅ
                    prtProc(lngPgLine, 500, FS50Edit(intListNo).FS50120R)

                    '商品名
                    prtProc(lngPgLine, 640, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50140R, 1, 26))
                    '数量
                    prtProc(lngPgLine, 850, String.Format("{0,7:" & COMMONMDL.editSu(0) & "}", COMMONMDL.cmpMark(FS50Edit(intListNo).FS50010R, FS50Edit(intListNo).FS50020R) * FS50Edit(intListNo).FS50180R))
                    '単位
                    prtProc(lngPgLine, 930, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50160R, 1, 4))
                    '単価
                    prtProc(lngPgLine, 990, String.Format("{0,9:#####0.00}", FS50Edit(intListNo).FS50190R))
                    '金額
                    prtProc(lngPgLine, 1090, String.Format("{0,11:###,###,##0}", COMMONMDL.cmpMark(FS50Edit(intListNo).FS50010R, FS50Edit(intListNo).FS50020R) * FS50Edit(intListNo).FS50200R))
                    '粗利
                    prtProc(lngPgLine, 1210, String.Format("{0,10:##,###,##0}", COMMONMDL.cmpMark(FS50Edit(intListNo).FS50010R, FS50Edit(intListNo).FS50020R) * FS50Edit(intListNo).FS50220R))
                    '課税区分
                    prtProc(lngPgLine, 1310, COMMONMDL.cvCharByte(COMMONMDL.SyzeiName(FS50Edit(intListNo).FS50170R), 1, 2))
                    '締区分
                    prtProc(lngPgLine, 1340, FS50Edit(intListNo).FS50250R)

                Else
                    '商品名
                    prtProc(lngPgLine, 640, COMMONMDL.cvCharByte("(" & FS50Edit(intListNo).FS50140R, 1, 20))
                    ' A nonzero FS50180R puts "税" in the unit column of the bracketed line.
                    If FS50Edit(intListNo).FS50180R <> 0 Then
                        '課税区分
                        prtProc(lngPgLine, 930, "税")
                    End If

                    ' The same value, converted to Long, goes in the unit-price column with
                    ' separators: 12345 prints as "   12,345". Zero prints as blanks because the
                    ' pattern has no 0 digit.
                    prtProc(lngPgLine, 990, String.Format("{0,9:#,###,###}", CLng(FS50Edit(intListNo).FS50180R)))

                    '金額
                    prtProc(lngPgLine, 1090, String.Format("{0,11:###,###,##0}", FS50Edit(intListNo).FS50200R))

                    ' The ")" closes the "(" opened before the product name. In this branch the
                    ' amounts are printed without the cmpMark factor.
                    prtProc(lngPgLine, 1210, String.Format("{0,10:##,###,##0}", FS50Edit(intListNo).FS50220R) & ")")
                End If

            Next

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

            ' Reaching this point means every row is printed; clearing the Static index and page
            ' counter lets the next report start at row 0, page 1.
            intListNo41 = 0

            intPageNo = 0

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' False tells the caller that no further page follows.
            uriPrintMei = False

        Catch ex As Exception
            ' Rethrows with the original stack trace, so the caller deals with the failure.
            Throw
        End Try

    End Function

    Private Sub uriheadPrint(ByVal intPageNo As Integer)

        Try


            ' The period uses the year, month, start day and end day combos as selected on the
            ' form.
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日～" & cmbtoDay.Text & "日迄")
            '表題
            prtProc(2, 410, "≪　売上伝票モニタ　≫")

            ' "{0,2:#0}" right-aligns the number in two characters, so page 3 prints as "Page.
            ' 3".
            prtProc(2, 1290, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Today & "作成")

            prtProc(4, 20, "伝票日付")
            prtProc(4, 130, "得意先名")
            prtProc(4, 240, "税")
            prtProc(4, 270, "担当")
            prtProc(4, 350, "伝票No")
            prtProc(4, 420, "行")
            prtProc(4, 450, "区分")
            prtProc(4, 500, "商品ｺｰﾄﾞ")
            prtProc(4, 640, "商　品　名")
            prtProc(4, 880, "数量")
            prtProc(4, 930, "単位")
            prtProc(4, 1030, "単価")
            prtProc(4, 1150, "金額")
            prtProc(4, 1260, "粗利")
            prtProc(4, 1310, "課")
            prtProc(4, 1340, "締")


            ' Rule from x 20 to x 1360, the full width of the sales columns.
            prtLine(5, 20, 1360)

        Catch ex As Exception
            Throw
        End Try


    End Sub

    ''' <summary>
    ''' Receipt version of uriPrintMei with the same per-page paging, page-break rule and Static
    ''' resume index. It loads only the customer master and prints receipt fields: note, amount,
    ''' note due date, note number and bank name.
    ''' </summary>
    Private Function nyuPrintMei() As Boolean

        'モニタ用データ

        Static intListNo As Integer = 0    '配列位置 List, Array
        Static intListNo41 As Integer = 0  '配列位置 List, Array

        Dim lngPgLine As Long = 4          '行数カウント
        Static intPageNo As Integer = 0    'ページ№カウント

        Dim SQL As String = Nothing
        Dim FT10List As New ArrayList


        Dim myList As New ArrayList


        Dim tantoCord As Long = 0


        Try

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


            SQL = "select * from FT10 order by FT10010"

            If FETCHCLS.fetchFT10(SQL, FT10List) = True Then

                'FT10Listの取引先Codeを myList に移す
                For intListNo = 0 To FT10List.Count - 1
                    myList.Add(FT10List(intListNo).FT10010R)

                Next
            End If



            ' nyuMoDataEdit runs on every call, before any row is printed. If it does not return
            ' True, the function leaves the Try and returns the default False without printing.
            If nyuMoDataEdit() = True Then

                For intListNo = intListNo41 To FS50Edit.Count - 1
                    If lngPgLine = 4 Then
                        intPageNo = intPageNo + 1
                        nyuheadPrint(intPageNo)
                        lngPgLine = 4
                    End If
                    ' Same limit as the sales report: 51 rows per page, and the first unprinted
                    ' index is kept for the next call.
                    If lngPgLine > 54 Then
                        intListNo41 = intListNo
                        nyuPrintMei = True
                        Exit Function
                    End If
                    lngPgLine = lngPgLine + 1
                    ' Rows with an empty FS50010R print only a note taken from FS50140R and the
                    ' amount.
                    If FS50Edit(intListNo).FS50010R <> Nothing Then
                        ' As in the sales report, slip-level fields repeat on the first line of
                        ' each page.
                        If FS50Edit(intListNo).FS50060R = 1 Or lngPgLine = 5 Then
                            If FC00040Z = "1" Then
                                '伝票日付
                                prtProc(lngPgLine, 20, FS50Edit(intListNo).FS50030R)
                            Else
                                '伝票日付
                                prtProc(lngPgLine, 30, FS50Edit(intListNo).FS50030R)
                            End If
                            '売上先Ｃｏｄｅ
                            tantoCord = myList.IndexOf(FS50Edit(intListNo).FS50070R)

                            ' An unmatched customer code leaves the name blank; here the name is
                            ' cut to 20 bytes, not 10 as in the sales report.
                            If tantoCord <> -1 Then

                                prtProc(lngPgLine, 130, COMMONMDL.cvCharByte(FT10List(tantoCord).FT10060R, 1, 20))

                            End If


                            '伝票No
                            prtProc(lngPgLine, 340, String.Format("{0,9:########0}", FS50Edit(intListNo).FS50050R))
                        End If

                        '行№
                        prtProc(lngPgLine, 440, String.Format("{0,2:#0}", FS50Edit(intListNo).FS50060R))
                        '区分
                        prtProc(lngPgLine, 470, COMMONMDL.cvCharByte(COMMONMDL.hName(FS50Edit(intListNo).FS50020R), 1, 6))
                        '備考
                        prtProc(lngPgLine, 540, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50230R, 1, 20))
                        '金額
                        prtProc(lngPgLine, 760, String.Format("{0,11:###,###,##0}", FS50Edit(intListNo).FS50200R))
                        '手形期日
                        prtProc(lngPgLine, 870, FS50Edit(intListNo).FS50240R)
                        '手形No
                        prtProc(lngPgLine, 980, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50120R, 1, 10))
                        '銀行名
                        prtProc(lngPgLine, 1080, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50140R, 1, 20))
                    Else
                        '備考
                        prtProc(lngPgLine, 540, COMMONMDL.cvCharByte(FS50Edit(intListNo).FS50140R, 1, 20))
                        '金額
                        prtProc(lngPgLine, 760, String.Format("{0,11:###,###,##0}", FS50Edit(intListNo).FS50200R))
                    End If

                Next

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                ' Resetting here, inside the success branch, lets a new receipt report start from
                ' row 0 and page 1.
                intListNo41 = 0


                intPageNo = 0

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                nyuPrintMei = False
                Exit Function
            End If

        Catch ex As Exception
            Throw
        End Try

    End Function
    Private Sub nyuheadPrint(ByVal intPageNo As Integer)

        Try


            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月" & cmbDay.Text & "日～" & cmbtoDay.Text & "日迄")
            '表題
            prtProc(2, 410, "≪　入金伝票モニタ　≫")

            ' The page number sits at x 1180, matching this report's narrower width.
            prtProc(2, 1180, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Today & "作成")

            prtProc(4, 40, "伝票日付")
            prtProc(4, 130, "得意先名")
            prtProc(4, 370, "伝票No")
            prtProc(4, 440, "行")
            prtProc(4, 470, "区分")
            prtProc(4, 540, "備　考")
            prtProc(4, 820, "金額")
            prtProc(4, 870, "手形期日")
            prtProc(4, 980, "手形No")
            prtProc(4, 1080, "銀行名")


            ' Rule from x 20 to x 1280, the width of the receipt columns.
            prtLine(5, 20, 1280)

        Catch ex As Exception
            Throw
        End Try

    End Sub

End Class
