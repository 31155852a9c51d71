' Sets up the salesperson summary ListViews and prints the salesperson sales management sheet page
' by page through the form's prtProc and prtLine helpers. viewInt clears and rebuilds the columns
' of five ListViews, two of which carry check boxes that tanPrtOk reads to decide which
' salespeople to print. tanMeiPrint walks FS41ArrayList and calls tanheadPrint at the top of each
' page. It writes two lines per salesperson, one for the month and one cumulative. Static locals
' keep the page number and resume index between calls, so it must be called repeatedly until it
' returns False.
Partial Public Class frmUriTanto
    Inherits System.Windows.Forms.Form

    Private Function viewInt() As Boolean

        Try

            ' tanView gets eleven columns, including an unlabeled centered third column, followed
            ' by actual sales, profit and rate, target sales, profit and rate, and the sales and
            ' profit gaps.
            With tanView
                ' Columns are cleared first, so calling viewInt again rebuilds each list instead
                ' of appending a second set of columns.
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Right)
                .Columns.Add("担当者", 70, HorizontalAlignment.Left)
                .Columns.Add("", 40, HorizontalAlignment.Center)
                .Columns.Add("実績売上", 80, HorizontalAlignment.Right)
                .Columns.Add("実績粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 50, HorizontalAlignment.Right)
                .Columns.Add("目標売上", 80, HorizontalAlignment.Right)
                .Columns.Add("目標粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 50, HorizontalAlignment.Right)
                .Columns.Add("売上差額", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利差額", 80, HorizontalAlignment.Right)
            End With

            With tk_header
                ' Check boxes let the user tick individual salespeople; tanPrtOk reads the ticked
                ' state by row index when deciding what to print.
                .CheckBoxes = True
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Right)
                .Columns.Add("担当者名", 150, HorizontalAlignment.Left)
                .Columns.Add("当月売上", 80, HorizontalAlignment.Right)
                .Columns.Add("当月粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("累計売上", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売構成", 50, HorizontalAlignment.Right)
                .Columns.Add("粗構成", 50, HorizontalAlignment.Right)
            End With
            '*****得意先別
            With tanTkView
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Right)
                .Columns.Add("得意先名", 150, HorizontalAlignment.Left)
                .Columns.Add("当月売上", 80, HorizontalAlignment.Right)
                .Columns.Add("当月粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("累計売上", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売構成", 50, HorizontalAlignment.Right)
                .Columns.Add("粗構成", 50, HorizontalAlignment.Right)
            End With
            '*****商品別
            With sy_header
                .CheckBoxes = True
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Right)
                .Columns.Add("担当者名", 150, HorizontalAlignment.Left)
                .Columns.Add("当月売上", 80, HorizontalAlignment.Right)
                .Columns.Add("当月粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("累計売上", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売構成", 50, HorizontalAlignment.Right)
                .Columns.Add("粗構成", 50, HorizontalAlignment.Right)
            End With

            ' The per-product list repeats that ten-column layout, with the product name in the
            ' second column.
            With tanSyView
                .Columns.Clear()
                .Width = 735
                .View = View.Details
                .LabelEdit = False
                .HideSelection = False
                .AllowColumnReorder = True
                .FullRowSelect = True
                .GridLines = True
                .Columns.Add("ｺｰﾄﾞ", 40, HorizontalAlignment.Right)
                .Columns.Add("商品名", 150, HorizontalAlignment.Left)
                .Columns.Add("当月売上", 80, HorizontalAlignment.Right)
                .Columns.Add("当月粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("累計売上", 80, HorizontalAlignment.Right)
                .Columns.Add("累計粗利", 80, HorizontalAlignment.Right)
                .Columns.Add("粗利率", 60, HorizontalAlignment.Right)
                .Columns.Add("売構成", 50, HorizontalAlignment.Right)
                .Columns.Add("粗構成", 50, HorizontalAlignment.Right)
            End With

            ' Returns True whenever setup finishes; any exception is rethrown to the caller
            ' unchanged.
            viewInt = True

        Catch objException As System.Exception
            Throw
        End Try

    End Function

    Private Function tanMeiPrint() As Boolean

        ' Static locals survive between calls. pageNo counts printed pages, and n1 holds the index
        ' of the first record not yet printed, so each call resumes where the previous page
        ' stopped.
        Static pageNo As Integer = 0      '頁数
        ' gyoNo is not static, so every call starts at row 4, which makes the check below print a
        ' header at the top of each page.
        Dim gyoNo As Long = 4     '行番号
        Dim setGyo As Integer
        Dim wRit As Single
        Dim mRui As Long

        Static i As Integer
        Static n1 As Integer

        ' Last usable row. Each record takes two rows starting at row 5, so records begin on rows
        ' 5, 7, …, 53; the next would begin at 55, which is greater than 54, so a page holds 25
        ' records.
        setGyo = 54

        wRit = 0
        mRui = 0
        '計算書処理
        Try
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            For i = n1 To FS41ArrayList.Count - 1
                If gyoNo = 4 Then
                    pageNo = pageNo + 1
                    Call tanheadPrint(pageNo)
                    gyoNo = 5
                End If

                ' Page full: save i so the next call starts with this unprinted record, and return
                ' True to signal that more pages remain.
                If gyoNo > setGyo Then
                    n1 = i
                    Return True
                End If

                prtProc(gyoNo, 20, FS41ArrayList(i).tancode)
                prtProc(gyoNo, 60, COMMONMDL.cvCharByte(FS41ArrayList(i).tanname, 1, 20))
                prtProc(gyoNo, 270, "月間")
                ' X positions match the column labels tanheadPrint writes on row 4; amounts are
                ' right-aligned in 11 characters with thousands separators.
                prtProc(gyoNo, 320, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanMuri))
                prtProc(gyoNo, 440, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanMara))
                ' Gross margin rate is profit / sales * 100, so 250,000 profit on 1,000,000 sales
                ' prints 25.00. If either field is zero, 0 is printed instead of dividing.
                If FS41ArrayList(i).tanMuri <> 0 And FS41ArrayList(i).tanMara <> 0 Then
                    wRit = (FS41ArrayList(i).tanMara / FS41ArrayList(i).tanMuri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo, 560, String.Format("{0,7:###0.00}", wRit))
                ' The 640–880 columns print the month's target figures under the 目標 heading, with
                ' the same rate rule as the actuals.
                prtProc(gyoNo, 640, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanMmuri))
                prtProc(gyoNo, 760, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanMmara))
                If FS41ArrayList(i).tanMmuri <> 0 And FS41ArrayList(i).tanMmara <> 0 Then
                    wRit = (FS41ArrayList(i).tanMmara / FS41ArrayList(i).tanMmuri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo, 880, String.Format("{0,7:###0.00}", wRit))
                ' The sales gap is actual minus target and is negative when the salesperson falls
                ' short; 900,000 actual against a 1,000,000 target prints -100,000.
                mRui = FS41ArrayList(i).tanMuri - FS41ArrayList(i).tanMmuri
                prtProc(gyoNo, 960, String.Format("{0,11:###,###,##0}", mRui))
                If FS41ArrayList(i).tanMuri <> 0 And FS41ArrayList(i).tanMmuri <> 0 Then
                    ' The achievement rate is actual / target * 100, so 900,000 against 1,000,000
                    ' prints 90.00; a zero on either side prints 0.
                    wRit = (FS41ArrayList(i).tanMuri / FS41ArrayList(i).tanMmuri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo, 1080, String.Format("{0,7:###0.00}", wRit))
                ' The profit gap and its achievement rate follow the same pattern, using the
                ' actual and target gross profit.
                mRui = FS41ArrayList(i).tanMara - FS41ArrayList(i).tanMmara
                prtProc(gyoNo, 1160, String.Format("{0,11:###,###,##0}", mRui))
                If FS41ArrayList(i).tanMara <> 0 And FS41ArrayList(i).tanMmara <> 0 Then
                    wRit = (FS41ArrayList(i).tanMara / FS41ArrayList(i).tanMmara) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo, 1280, String.Format("{0,7:###0.00}", wRit))

                ' The record's second line, on row gyoNo + 1, repeats every calculation above
                ' using the cumulative fields in place of the monthly ones.
                prtProc(gyoNo + 1, 270, "累計")
                prtProc(gyoNo + 1, 320, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanRuri))
                prtProc(gyoNo + 1, 440, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanRara))
                If FS41ArrayList(i).tanRuri <> 0 And FS41ArrayList(i).tanRara <> 0 Then
                    wRit = (FS41ArrayList(i).tanRara / FS41ArrayList(i).tanRuri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo + 1, 560, String.Format("{0,7:###0.00}", wRit))
                prtProc(gyoNo + 1, 640, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanRruri))
                prtProc(gyoNo + 1, 760, String.Format("{0,11:###,###,##0}", FS41ArrayList(i).tanRrara))
                If FS41ArrayList(i).tanRruri <> 0 And FS41ArrayList(i).tanRrara <> 0 Then
                    wRit = (FS41ArrayList(i).tanRrara / FS41ArrayList(i).tanRruri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo + 1, 880, String.Format("{0,7:###0.00}", wRit))

                mRui = FS41ArrayList(i).tanRuri - FS41ArrayList(i).tanRruri
                prtProc(gyoNo + 1, 960, String.Format("{0,11:###,###,##0}", mRui))
                If FS41ArrayList(i).tanRuri <> 0 And FS41ArrayList(i).tanRruri <> 0 Then
                    wRit = (FS41ArrayList(i).tanRuri / FS41ArrayList(i).tanRruri) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo + 1, 1080, String.Format("{0,7:###0.00}", wRit))

                mRui = FS41ArrayList(i).tanRara - FS41ArrayList(i).tanRrara
                prtProc(gyoNo + 1, 1160, String.Format("{0,11:###,###,##0}", mRui))
                If FS41ArrayList(i).tanRara <> 0 And FS41ArrayList(i).tanRrara <> 0 Then
                    wRit = (FS41ArrayList(i).tanRara / FS41ArrayList(i).tanRrara) * 100
                Else
                    wRit = 0
                End If
                prtProc(gyoNo + 1, 1280, String.Format("{0,7:###0.00}", wRit))

                ' Advance by two rows because each record occupies a month line and a cumulative
                ' line.
                gyoNo = gyoNo + 2

            Next

            System.Windows.Forms.Cursor.Current = Cursors.Default
            ' All records are printed, so reset the static state; the next print job then starts
            ' from record 0 on page 1, and False tells the caller printing is finished.
            n1 = 0
            pageNo = 0
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Return False

        Catch objException As System.Exception
            Throw
        End Try

    End Function

    Private Sub tanheadPrint(ByVal intPageNo As Integer)

        Try

            ' Row 2 shows the year and month from the combo boxes, the report title, a
            ' months-from-period-start label built from keiM for the selected month, and a
            ' two-wide page number.
            prtProc(2, 20, cmbNen.Text & "年" & cmbMonth.Text & "月度分")
            prtProc(2, 410, "≪　担当者売上管理表　≫")
            prtProc(2, 710, "(期首より" & keiM(cmbMonth.Text) & "ケ月)")
            prtProc(2, 1270, "Page. " & String.Format("{0,2:#0}", intPageNo))
            prtProc(3, 20, Date.Today & "作成")
            ' The row 3 arrows bracket the actual, target, sales-gap and profit-gap groups at the
            ' same X positions the detail lines use.
            prtProc(3, 320, "<------------")
            prtProc(3, 450, "実 績")
            prtProc(3, 500, "------------>")
            prtProc(3, 640, "<------------")
            prtProc(3, 770, "目 標")
            prtProc(3, 820, "------------>")
            prtProc(3, 960, "<------")
            prtProc(3, 1030, "売 上")
            prtProc(3, 1080, "------>")
            prtProc(3, 1160, "<------")
            prtProc(3, 1230, "粗 利")
            prtProc(3, 1280, "------>")
            ' The row 4 column captions line up with the X positions tanMeiPrint uses for each
            ' value.
            prtProc(4, 10, "ｺｰﾄﾞ")
            prtProc(4, 60, "担当者名")
            prtProc(4, 350, "売上金額")
            prtProc(4, 490, "粗利額")
            prtProc(4, 570, "粗利率")
            prtProc(4, 640, "売上金額")
            prtProc(4, 810, "粗利額")
            prtProc(4, 890, "粗利率")
            prtProc(4, 1030, "差額")
            prtProc(4, 1090, "達成率")
            prtProc(4, 1230, "差額")
            prtProc(4, 1290, "達成率")
            ' Draws a rule on row 5 from x 10 to 1340; tanMeiPrint places its first record on that
            ' same row after calling this header.
            prtLine(5, 10, 1340)

        Catch e As Exception
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Decides whether record i is printed. The list is passed ByRef under the same name as the
    ''' form's list, and only its tanDataCnt is read.
    ''' </summary>
    Private Function tanPrtOk(ByRef FS41ArrayList As ArrayList, ByVal i As Integer) As Boolean

        Try
            '印刷チェック
            If tanPage.SelectedIndex = 1 Then
                ' When nothing is ticked, every salesperson with a nonzero tanDataCnt is printed
                ' and the rest are skipped.
                If tk_header.CheckedItems.Count = 0 Then
                    If FS41ArrayList(i).tanDataCnt <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ' When something is ticked, only ticked rows print. i indexes both the array
                    ' and the header's Items, so the header rows must be in the same order as the
                    ' list.
                    If tk_header.Items.Item(i).Checked = True Then
                        Return True
                    End If
                End If
            Else
                If sy_header.CheckedItems.Count = 0 Then
                    If FS41ArrayList(i).tanDataCnt <> 0 Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    If sy_header.Items.Item(i).Checked = True Then
                        Return True
                    End If
                End If
            End If
            ' Reached when ticks exist but record i is not one of the ticked rows.
            Return False
        Catch objException As System.Exception
            Throw
        End Try

    End Function

End Class
