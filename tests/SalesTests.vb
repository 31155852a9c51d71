Option Strict Off

''' <summary>販売管理・締日処理: 売掛管理表, 得意先元帳, 総括表, 請求書, 商品/担当者売上管理表, 売上分析, 損益分岐点.</summary>
<TestFixture>
Public Class SalesTests

    ''' <summary>
    ''' Customers, staff with targets, products and sales/receipt slips of 2025/10 and 2025/11, written as
    ''' FETCHCLS.insSQL writes FS50 (lines 1.., total row 99).
    ''' C001 締日末, 請求(外税), 前月残 10,000; C002 締日20, 伝票(内税行あり).
    ''' </summary>
    Private Shared Sub Seed()
        ' Every test calls Seed first, so the figures it asserts come from the rows below plus
        ' whatever that test inserts itself.
        TestDb.Fresh()
        TestDb.Exec("insert into FS41 values('001','000','山田');insert into FS41 values('002','000','佐藤')")
        ' Each of the two staff gets the same targets in all twelve months, 100,000 sales and
        ' 30,000 gross. Counted from April to November that is eight months, e.g. 800,000
        ' cumulative for 001, or 1,600,000 for both.
        For m = 1 To 12
            For Each t In {"001", "002"}
                TestDb.Exec(String.Format("insert into FS411 values('{0}',' ','{1:00}',100000,30000)", t, m))
            Next
        Next
        TestDb.Exec("insert into FS40 values('01','食品')")
        ' Price and unit cost decide every gross figure in the tests: りんご earns 1000 - 600 = 400
        ' per piece and みかん earns 500 - 200 = 300.
        TestDb.Exec("insert into FS30 values('A001','01','りんご','ﾘﾝｺﾞ',' ','個',1000,600,0,'1',' ',' ','1')")
        TestDb.Exec("insert into FS30 values('A002','01','みかん','ﾐｶﾝ',' ','個',500,200,0,'1',' ',' ','1')")
        TestDb.Exec("insert into FS42 values('20');insert into FS42 values('31')")
        ' The two customers differ in the columns the tests depend on. The closing day is 31
        ' against 20. The payment code is 131 against 020, listed as 翌月末 and 当月20. The billing
        ' kind is 2 (請求) against 1 (伝票), and the opening balance is 10,000 against 0.
        TestDb.Exec("insert into FT10 values('C001','001','1','1','000','青山商店','ｱｵﾔﾏ','100-0001','東京都',' ',' ',' ',' ','31','131','2',10000)")
        TestDb.Exec("insert into FT10 values('C002','002','1','1','000','緑川商事','ﾐﾄﾞﾘｶﾜ','100-0002','大阪府',' ',' ',' ',' ','20','020','1',0)")
        ' C001: 10/05 りんご10個, 11/10 みかん20個 + りんご5個, 入金 11/15 10,000
        Sale(1, "2025/10/05", "C001", "001", "31", 0, {"A001", 10, 1000, 600})
        ' Slip 2 has two lines, 10,000 + 5,000 = 15,000, and no slip tax. The customer's 8% tax of
        ' 1,200 shows up only as the ledger's 請求形式 line.
        Sale(2, "2025/11/10", "C001", "001", "31", 0, {"A002", 20, 500, 200}, {"A001", 5, 1000, 600})
        Receipt(1, "2025/11/15", "C001", "001", "31", 10000)
        ' C002: 10/25 りんご3個 (伝票税 240), 11/05 みかん4個 (伝票税 160), 入金 11/20 3,240
        Sale(3, "2025/10/25", "C002", "002", "20", 240, {"A001", 3, 1000, 600})
        Sale(4, "2025/11/05", "C002", "002", "20", 160, {"A002", 4, 500, 200})
        ' 3,240 is exactly October's slip 3 (3,000 + 240 tax), so C002 carries 0 into November's
        ' own sales.
        Receipt(2, "2025/11/20", "C002", "002", "20", 3240)
        ' 得意先別の最終単価 (FT47), as saving the sales slips writes it
        For Each k In {"C001','A001','01',1000", "C001','A002','01',500", "C002','A001','01',1000", "C002','A002','01',500"}
            ' k holds the first four values with their inner quotes and the literal closes them,
            ' e.g. values('C001','A001','01',1000,'2025/11/10').
            TestDb.Exec("insert into FT47 values('" & k & ",'2025/11/10')")
        Next
    End Sub

    ''' <summary>
    ''' Writes one sales slip as detail rows numbered from 1, then an optional tax row, then a total
    ''' row numbered 99. Each entry of lines is {product code, quantity, unit price, unit cost}.
    ''' </summary>
    Private Shared Sub Sale(ByVal no As Long, ByVal d As String, ByVal tk As String, ByVal tan As String, ByVal shime As String,
                            ByVal zei As Long, ByVal ParamArray lines()() As Object)
        Dim total As Long = 0, n As Integer = 0
        For Each l In lines
            n += 1
            ' The amount is quantity x price, and the gross written below is amount - quantity x
            ' cost. For {"A001", 10, 1000, 600} that gives 10,000 and 10,000 - 6,000 = 4,000.
            Dim kin As Long = l(1) * l(2)
            TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},{2},'{3}','{4}','000','000',' ','{5}','01','{6}',' ','個','1',{7},{8},{9},{10},{11},' ','  ','{12}','0','{0}')",
                                      d, no, n, tk, tan, l(0), If(l(0) = "A001", "りんご", "みかん"), l(1), l(2), kin, l(3), kin - l(1) * l(3), shime))
            total += kin
        Next
        If zei <> 0 Then
            n += 1
            TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},{2},'{3}','{4}','000','000','000','zeicode','zec','消費税',' ',' ','1',0,0,{5},0,0,'  ','  ','{6}','0','{0}')", d, no, n, tk, tan, zei, shime))
        End If
        ' The total row holds total + zei in the amount column and the untaxed total further on.
        ' Its flag is 1 only when a tax row exists, e.g. slip 3 gives 3,240 and 3,000.
        TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},99,'{2}','000','000','000','000',' ','合計',' ',' ','{3}',' ',0,0,{4},0,{5},' ',' ',' ','0','{0}')", d, no, tk, If(zei <> 0, "1", "0"), total + zei, total))
    End Sub

    Private Shared Sub Receipt(ByVal no As Long, ByVal d As String, ByVal tk As String, ByVal tan As String, ByVal shime As String, ByVal kin As Long)
        TestDb.Exec(String.Format("insert into FS50 values('2','1','{0}','{0}',{1},1,'{2}','{3}','000','000','000',' ','000',' ','  ','  ','0',0,0,{4},0,0,'  ','  ','{5}','0','{0}')", d, no, tk, tan, kin, shime))
        TestDb.Exec(String.Format("insert into FS50 values('2','1','{0}','{0}',{1},99,'{2}','{3}','000','000','000',' ','000',' ','  ','  ','0',0,0,{4},0,0,'  ','  ','{5}','0','{0}')", d, no, tk, tan, kin, shime))
    End Sub

    ''' <summary>A toolbar item (or drop-down item) of a form by the start of its text.</summary>
    Private Shared Function Tool(ByVal f As Form, ByVal name As String) As ToolStripItem
        ' Gathers the items of every ToolStrip found at any depth of the form, in control order.
        Dim items = AllControls(f).OfType(Of ToolStrip)().SelectMany(Function(ts) ts.Items.Cast(Of ToolStripItem)()).ToList()
        ' A drop-down item that has children is replaced by those children, one level deep, so a
        ' menu entry is found through its sub-items and not through itself.
        items = items.SelectMany(Function(it) If(TypeOf it Is ToolStripDropDownItem AndAlso DirectCast(it, ToolStripDropDownItem).DropDownItems.Count > 0,
                                                  DirectCast(it, ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem)(), {it})).ToList()
        ' Matching is by prefix and the first hit in toolbar order wins. First throws when nothing
        ' matches, which fails the test at once.
        Return items.First(Function(it) it.Text.StartsWith(name))
    End Function

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        ' Depth-first with each parent before its children. The control passed in is not itself
        ' included.
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>Each test opens the main window afresh (Open); the next test class finds none.</summary>
    <TearDown>
    Public Sub CloseMainWindow()
        App.Forms.MellaVex = Nothing
    End Sub

    Private Shared Function Open(Of T As Form)(ByVal f As T) As T
        App.Forms.MellaVex.Show()
        ' The MDI parent is set before Show so the form opens inside the main window. The pump
        ' then lets its load-time work finish before the test reads it.
        f.MdiParent = App.Forms.MellaVex
        f.Show()
        Ui.Pump(100)
        Return f
    End Function

    ''' <summary>A mouse click on a control (its Click event).</summary>
    Private Shared Sub Click(ByVal c As Control)
        ' Control.OnClick is protected, so reflection raises the Click event the same way a user
        ' click would. Pumping lets the handlers' follow-up messages run.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        Ui.Pump(50)
    End Sub

    Private Shared Function Rows(ByVal lv As ListView) As String()
        ' All sub-items, the first column included, are joined with "|", so empty cells leave
        ' adjacent bars. The total rows therefore start with "|".
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    ''' <summary>The newest file of the output folder matching the pattern, as text.</summary>
    Private Shared Function Newest(ByVal pattern As String) As String
        ' Files are sorted by write time ascending, so the last one is the newest. With no match
        ' the result is "", and the Contains assertion then fails with a readable message instead
        ' of throwing.
        Dim fs = IO.Directory.GetFiles(OutputFolder.Folder, pattern).OrderBy(Function(x) IO.File.GetLastWriteTimeUtc(x)).ToArray()
        If fs.Length = 0 Then Return ""
        Return IO.File.ReadAllText(fs.Last())
    End Function

    Private Shared Function Pdfs() As String()
        ' Only the folders that exist are searched, and the result is a snapshot of every PDF in
        ' them at the moment of the call.
        Dim dirs = {"/var/spool/cups-pdf/ANONYMOUS", IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")}.Where(Function(x) IO.Directory.Exists(x)).ToArray()
        Return dirs.SelectMany(Function(x) IO.Directory.GetFiles(x, "*.pdf")).ToArray()
    End Function

    ''' <summary>The text of the first PDF written since 'before' that holds the marker (cups-pdf is shared, so others may print too).</summary>
    Private Shared Function NextPdf(ByVal before As String(), ByVal marker As String) As String
        For n = 1 To 150
            ' Any file absent from the snapshot is a candidate. Because before is never updated, a
            ' file read while still incomplete and lacking the marker is read again on the next
            ' round.
            For Each f In Pdfs().Except(before)
                Threading.Thread.Sleep(200)
                ' -layout keeps the printed columns aligned by spaces, which is what the " +"
                ' patterns in the assertions match; "-" sends the text to standard output.
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                ' The output is read to the end before WaitForExit, so a full pipe buffer cannot
                ' leave both processes waiting on each other.
                Dim t = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If t.Contains(marker) Then Return t
            Next
            ' Up to 150 rounds of at least 100 ms each, plus 200 ms per candidate file. If the
            ' marker never appears the result is "" and the later Match fails.
            Ui.Pump(100)
        Next
        Return ""
    End Function

    Private Shared Function YesToAll() As Dialogs
        ' Built from twenty DialogResult.Yes values. Each test holds it in a Using block around
        ' its whole body.
        Return New Dialogs(Enumerable.Repeat(DialogResult.Yes, 20).ToArray())
    End Function

    Private Shared Sub SetMonth(ByVal f As Form, ByVal m As Integer)
        Dim cmb = AllControls(f).OfType(Of ComboBox)()
        cmb.First(Function(c) c.Name = "cmbNen").Text = "2025"
        ' Assumes the months are listed January to December, so month 11 becomes index 10. First
        ' throws if the form has no combo of that name.
        cmb.First(Function(c) c.Name = "cmbMonth").SelectedIndex = m - 1
    End Sub

    ' ---- 売掛管理表 ----

    <Test>
    Public Sub Urikake_ListsEachCustomersMonth_PreviewsAndExports()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmUrikake)
            SetMonth(f, 11)
            ' For C001, 20,800 - 10,000 leaves 10,800, and 10,800 + 15,000 + 1,200 = 27,000. For
            ' C002, 3,240 - 3,240 = 0, then 0 + 2,000 + 160 = 2,160. The total row sums both
            ' columns, e.g. 27,000 + 2,160 = 29,160.
            Tool(f, "検索").PerformClick()
            ' 前月残 = 期首残 10,000 + 10月売上 10,000 + 税 800; 当月残 = 前月残 - 入金 + 売上 + 税
            Assert.That(Rows(f.uriView), [Is].EqualTo({
                "C001|青山商店|20,800|10,000|10,800|15,000|1,200|27,000|翌月末|請",
                "C002|緑川商事|3,240|3,240|0|2,000|160|2,160|当月20|伝",
                "|◆◇　合計　◇◆|24,040|13,240|10,800|17,000|1,360|29,160| |"}))
            Tool(f, "プレビュー").PerformClick()
            Ui.Pump(100)
            ' The preview text is tab-separated name=value pairs with the amounts formatted with
            ' thousands separators.
            Assert.That(App.Forms.frmkanriPrint.管理表AxFBRX.PreviewText, Does.Contain("コード=C001" & vbTab & "得意先名=青山商店" & vbTab & "前月繰越額=20,800" & vbTab & "入金額=10,000"))
            Assert.That(App.Forms.frmkanriPrint.Location, [Is].EqualTo(New Drawing.Point(30, 30)))
            ' the preview, shown inside the main window, closes with its own 閉じる and the report comes back
            App.Forms.frmkanriPrint.btnCan.PerformClick()
            ' Once closed, the preview is no longer among the main window's controls and focus
            ' returns to the report form.
            Assert.That(App.Forms.MellaVex.Controls.OfType(Of frmkanriPrint)(), [Is].Empty)
            Assert.That(App.Forms.MellaVex.ActiveMdiChild, [Is].SameAs(f))
            Tool(f, "エクセル").PerformClick()
            Assert.That(Newest("Sheet1_*.tsv"), Does.Contain("C002" & vbTab & "緑川商事" & vbTab & "3,240" & vbTab & "3,240" & vbTab & "0" & vbTab & "2,000" & vbTab & "160" & vbTab & "2,160"))
            ' a tax row on a slip of C001 (請求) stays out of the next customer's figures
            Sale(5, "2025/11/12", "C001", "001", "31", 80, {"A002", 2, 500, 200})
            Tool(f, "検索").PerformClick()
            ' Row 1 is still C002 with sales 2,000 and tax 160, so slip 5's 80 was not carried
            ' into it.
            Assert.That(Rows(f.uriView)(1), [Is].EqualTo("C002|緑川商事|3,240|3,240|0|2,000|160|2,160|当月20|伝"))
            f.Close()
        End Using
    End Sub

    ' ---- 得意先元帳 ----

    <Test>
    Public Sub Ledger_ListsTheCustomersLinesWithBalance_PreviewsAndExports()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmtkMoto)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            Assert.That(Rows(f.uri_header)(0), [Is].EqualTo("C001|青山商店|20,800|10,000|10,800|15,000|1,200|27,000|翌月末|請"))
            f.uri_header.Items(0).Selected = True
            ' Selecting the row is followed by Click because the detail list is asserted only
            ' after the click has been raised.
            Click(f.uri_header)
            ' The balance runs 20,800 + 10,000 = 30,800, + 5,000 = 35,800, - 10,000 = 25,800. The
            ' closing tax line then adds 8% of the 15,000 taxed sales, 1,200, for 27,000.
            Assert.That(Rows(f.uri_meisai), [Is].EqualTo({
                "|||【前月繰越】|||||||20,800",
                "2025/11/10|2|売上|みかん|20|個|500.00|10,000|外||30,800",
                "||売上|りんご|5|個|1000.00|5,000|外||35,800",
                "2025/11/15|1|現金　|  ||||||10,000|25,800",
                "|||請求形式;8%(課税対象15,000)||||1,200|||27,000"}))
            Tool(f, "プレビュー").PerformClick()
            Ui.Pump(100)
            Dim pv = App.Forms.frmkanriPrint.管理表AxFBRX.PreviewText
            Assert.That(pv, Does.Contain("得意先名: (C001         ) 青山商店"))
            ' In the ledger preview the amounts are right-aligned in fixed-width fields, hence the
            ' leading spaces.
            Assert.That(pv, Does.Contain("伝票日付=2025/11/15" & vbTab & "伝票番号=1" & vbTab & "取引=現金　" & vbTab & "商品名=  " & vbTab & "入出金=     10,000" & vbTab & "差引金額=     25,800"))
            App.Forms.frmkanriPrint.Close()
            Tool(f, "エクセル").PerformClick()
            ' The export file is named after the customer and lists each line with its line
            ' number, kind and product code.
            Assert.That(Newest("青山商店_*.tsv"), Does.Contain("2025/11/10" & vbTab & "2" & vbTab & "1" & vbTab & "売上" & vbTab & "A002" & vbTab & "みかん"))
            f.Close()
        End Using
    End Sub

    ''' <summary>Over a period (期間指定) each month ends with its own tax line (FS50Edit), which the balance takes in.</summary>
    <Test>
    Public Sub Ledger_OverAPeriod_AddsEachMonthsTaxLine()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmtkMoto)
            SetMonth(f, 10)
            f.chkKikan.Checked = True
            ' Index 10 is November, so the period runs from October to November.
            f.cmbtoNen.Text = "2025" : f.cmbtoMonth.SelectedIndex = 10
            Tool(f, "検索").PerformClick()
            f.uri_header.Items(0).Selected = True
            Click(f.uri_header)
            ' Only name, amount and balance are compared. 10,000 + 10,000 = 20,000, + 800 tax =
            ' 20,800 for October, then November runs 30,800, 35,800, 25,800 and, with the 1,200
            ' tax, 27,000.
            Assert.That(Rows(f.uri_meisai).Select(Function(r) r.Split("|"c)(3) & "|" & r.Split("|"c)(7) & "|" & r.Split("|"c).Last()), [Is].EqualTo({
                "【前月繰越】||10,000", "りんご|10,000|20,000", "請求形式;8%|800|20,800",
                "みかん|10,000|30,800", "りんご|5,000|35,800", "  ||25,800", "請求形式;8%|1,200|27,000"}))
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub Ledger_DoubleClickOnALine_OpensTheSlip()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmtkMoto)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            ' Row 1 is C002, and row 1 of its details, after the 前月繰越 row, is the line of slip 4
            ' dated 11/05.
            f.uri_header.Items(1).Selected = True
            Click(f.uri_header)
            f.uri_meisai.Items(1).Selected = True
            ' OnDoubleClick is protected too and is raised the same way as Click.
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.uri_meisai, {EventArgs.Empty})
            Ui.Pump(200)
            Dim den = App.Forms.frmInpDen
            Assert.That(den.Visible, [Is].True)
            ' The slip number appears zero-padded to ten digits.
            Assert.That({den.txtDenNo.Text, den.txtTrCode.Text}, [Is].EqualTo({"0000000004", "C002"}))
            den.Close()
            f.Close()
        End Using
    End Sub

    ' ---- 総括表 ----

    <Test>
    Public Sub Sokatu_SalesAndGrossAgainstTargets_Exports()
        Seed()
        ' a return (区分 2) on 11/12: みかん 1個 300, gross 120
        TestDb.Exec("insert into FS50 values('1','2','2025/11/12','2025/11/12',5,1,'C001','001','000','000',' ','A002','01','みかん',' ','個','1',1,300,300,180,120,' ','  ','31','0','2025/11/12')")
        TestDb.Exec("insert into FS50 values('1','2','2025/11/12','2025/11/12',5,99,'C001','000','000','000','000',' ','合計',' ',' ','0',' ',0,0,300,0,300,' ',' ',' ','0','2025/11/12')")
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmSokatu)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            ' 期首4月から11月まで8ケ月: 目標 2人 x 100,000 x 8, 実績 10月 13,000 + 11月 17,000 - 返品 300
            Assert.That(Rows(f.soView)(7), Does.StartWith("2025/11|200,000|60,000|2025/11|16,700|9,080|"))
            Assert.That({f.txt売上目標.Text, f.txt売上.Text, f.txt粗利.Text},
                        [Is].EqualTo({"1,600,000", "29,700", "14,280"}))
            Tool(f, "エクセル").PerformClick()
            Dim xl = Newest("Sheet1_*.tsv")
            ' Either arrangement of the unformatted target figures passes.
            Assert.That(xl, Does.Contain("実績" & vbTab & "200000" & vbTab & "200000").Or.Contain("目標" & vbTab & "200000"))
            Assert.That(xl, Does.Contain(vbTab & "29,700" & vbTab))
            f.Close()
        End Using
    End Sub

    ' ---- 請求書 ----

    ''' <summary>The closing day picks the customers and their period: 末 is the calendar month, 20 runs 10/21 to 11/20.</summary>
    <Test>
    Public Sub Seikyu_InvoicesPerClosingDay_PreviewsTheInvoice()
        Seed()
        TestDb.Exec("insert into FT10 values('C004','001','1','1','000','白石商店','ｼﾗｲｼ',' ',' ',' ',' ',' ',' ','31','131','2',0)")
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmSeikyu)
            SetMonth(f, 11)
            f.cmbDay.Text = "20"
            Tool(f, "検索").PerformClick()
            ' With closing day 20 the period 10/21 to 11/20 takes in both C002 slips. Sales are
            ' 3,000 + 2,000 = 5,000 and tax 240 + 160 = 400, so 0 - 3,240 + 5,000 + 400 = 2,160.
            Assert.That(Rows(f.seiView)(0), [Is].EqualTo("C002|緑川商事|0|3,240|-3,240|5,000|400|2,160|当月20|伝"))
            f.cmbDay.Text = "末"
            f.seiPage.SelectedIndex = 1
            Tool(f, "検索").PerformClick()
            ' C004 (no balance, no slips) is left out
            Assert.That(Rows(f.seikyu_header), [Is].EqualTo({"C001|青山商店|20,800|10,000|10,800|15,000|1,200|27,000|翌月末|請"}))
            Tool(f, "プレビュー").PerformClick()
            Ui.Pump(100)
            Dim pv = App.Forms.frmSeikyuPrint.請求AxFBRX.PreviewText
            ' The invoice preview lists unformatted amounts, one per line separated by CRLF.
            Assert.That(pv, Does.Contain("前回請求額: 20800" & vbCrLf & "ご入金額: 10000" & vbCrLf & "繰越額: 10800" & vbCrLf & "御買上額: 15000" & vbCrLf & "消費税額: 1200"))
            Assert.That(pv, Does.Contain("今回請求額: 27000"))
            Assert.That(App.Forms.frmSeikyuPrint.Location, [Is].EqualTo(New Drawing.Point(30, 30)))
            App.Forms.frmSeikyuPrint.btnCan.PerformClick()
            Assert.That(App.Forms.MellaVex.Controls.OfType(Of frmSeikyuPrint)(), [Is].Empty)
            f.Close()
        End Using
    End Sub

    ''' <summary>例外請求書: when the listed customers no longer bill per slip, Excel makes nothing and the program goes on.</summary>
    <Test>
    Public Sub Seikyu_ExceptionInvoiceExcelAfterTheCustomersChanged_MakesNothing()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmSeikyu)
            f.seiPage.SelectedIndex = 3
            ' 2025/11/05 is the date of C002's slip 4.
            f.cmbRNen.Text = "2025" : f.cmbRMonth.Text = "11" : f.cmbRDay.Text = "05"
            Tool(f, "検索").PerformClick()
            Assert.That(Rows(f.sei_r_header)(0), Does.StartWith("C002|緑川商事"))
            f.sei_r_header.Items(0).Checked = True
            ' 取引先設定 sets C002 to 請求 meanwhile
            TestDb.Exec("update FT10 set FT10160 = '2' where FT10010 = 'C002'")
            Dim since = DateTime.Now
            Tool(f, "エクセル").PerformClick()
            Ui.Pump(50)
            ' No TSV file is written at or after the moment the button was clicked.
            Assert.That(IO.Directory.GetFiles(OutputFolder.Folder, "*.tsv").Where(Function(x) IO.File.GetLastWriteTime(x) >= since), [Is].Empty)
            f.Close()
        End Using
    End Sub

    ''' <summary>入金予定表: 入金予定日順 puts the customers in the order of their payment dates.</summary>
    <Test>
    Public Sub Seikyu_ReceiptSchedule_SortsByPaymentDate()
        Seed()
        ' The payment code 015 gives 2025/11/15, while C001's 131 gives 2025/12/31, as the rows
        ' below show.
        TestDb.Exec("insert into FT10 values('C003','002','1','1','000','赤坂商会','ｱｶｻｶ',' ',' ',' ',' ',' ',' ','31','015','2',5000)")
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmSeikyu)
            SetMonth(f, 11)
            f.cmbDay.Text = "末"
            f.seiPage.SelectedIndex = 2
            Tool(f, "検索").PerformClick()
            ' Before sorting the customers come in code order, and the final row has empty
            ' columns. C002 closes on the 20th, so it is not listed under 末.
            Assert.That(Rows(f.nyuView).Select(Function(r) r.Split("|"c)(0) & "|" & r.Split("|"c)(7)), [Is].EqualTo({"C001|2025/12/31", "C003|2025/11/15", "|"}))
            Click(f.chkSort) ' 入金予定日順に並び替え (the click checks it)
            ' After sorting the dates run ascending, and the empty final row stays last.
            Assert.That(Rows(f.nyuView).Select(Function(r) r.Split("|"c)(0) & "|" & r.Split("|"c)(7)), [Is].EqualTo({"C003|2025/11/15", "C001|2025/12/31", "|"}))
            f.Close()
        End Using
    End Sub

    ' ---- 商品売上管理表 ----

    <Test>
    Public Sub UriSyohin_SalesPerProduct_PrintsWithTheCategorySheet()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmUriSyohin)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            ' The year columns add October. りんご has 10 + 5 + 3 = 18 pieces, 18,000 in sales and 18
            ' x 400 = 7,200 gross. All みかん sales fall in November, so its month and year columns
            ' match.
            Assert.That(Rows(f.syView), [Is].EqualTo({
                "A001|りんご|5|5,000|2,000|18|18,000|7,200",
                "A002|みかん|24|12,000|7,200|24|12,000|7,200",
                "|(01 食品)||17,000|9,200||30,000|14,400",
                "|◆◇　合計　◇◆||17,000|9,200||30,000|14,400"}))
            f.chkBun.Checked = True
            ' The snapshot is taken before printing so that NextPdf looks only at files created
            ' after it.
            Dim before = Pdfs()
            Tool(f, "印刷").PerformClick()
            Dim pdf = NextPdf(before, "商品売上管理表")
            ' 60.00 is the gross rate of みかん: 7,200 / 12,000.
            Assert.That(pdf, Does.Match("24 +12,000 +7,200 +60.00 +24 +12,000"))
            Assert.That(pdf, Does.Contain("分類別売上管理表"))
            ' 9,200 / 17,000 = 54.117..., shown as 54.12.
            Assert.That(pdf, Does.Match("01 +食品 +17,000 +9,200 +54.12"))
            f.Close()
        End Using
    End Sub

    ''' <summary>得意先別商品台帳: per customer its products, month and year to date, one sheet per customer.</summary>
    <Test>
    Public Sub UriSyohin_CustomerProductLedger_Exports()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmUriSyohin)
            SetMonth(f, 11)
            f.uriSyPage.SelectedIndex = 1
            ' Setting the tab index is followed by Click, and the search runs only after both.
            Click(f.uriSyPage)
            Tool(f, "検索").PerformClick()
            ' C001 sold 20 + 5 = 25 pieces in November, 15,000 in sales with 6,000 + 2,000 gross.
            ' For the year add October's 10 pieces, 10,000 and 4,000.
            Assert.That(Rows(f.tk_header)(0), [Is].EqualTo("C001|青山商店|25|15,000|8,000|35|25,000|12,000"))
            Tool(f, "エクセル").PerformClick()
            ' 40.00% is 2,000 / 5,000. The year columns give 15 pieces, 15,000 and 6,000.
            Assert.That(Newest("C001_*.tsv"), Does.Contain("A001" & vbTab & "りんご" & vbTab & "5" & vbTab & "5,000" & vbTab & "2,000" & vbTab & "40.00%" & vbTab & "15" & vbTab & "15,000" & vbTab & "6,000"))
            f.Close()
        End Using
    End Sub

    ' ---- 担当者売上管理表 ----

    <Test>
    Public Sub UriTanto_StaffSalesAgainstTargets_Exports()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmUriTanto)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            ' 53.33 = 8,000 / 15,000 and -85,000 = 15,000 - 100,000. Cumulatively, 48.00 = 12,000
            ' / 25,000 against 800,000 / 240,000 over eight months, giving -775,000 and -228,000.
            Assert.That(Rows(f.tanView).Take(2), [Is].EqualTo({
                "001|山田|当月|15,000|8,000|53.33|100,000|30,000|30.00|-85,000|-22,000",
                "||累計|25,000|12,000|48.00|800,000|240,000|30.00|-775,000|-228,000"}))
            Tool(f, "エクセル").PerformClick()
            Assert.That(Newest("Sheet1_*.tsv"), Does.Contain("山田").And.Contain("15,000").And.Contain("800,000"))
            f.Close()
        End Using
    End Sub

    ' ---- 売上分析表 ----

    <Test>
    Public Sub UriBunseki_RanksCustomersBySales()
        Seed()
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmUriBunseki)
            SetMonth(f, 11)
            f.uriBunPage.SelectedIndex = 1
            Click(f.uriBunPage)
            Tool(f, "検索").PerformClick()
            ' Customers are ranked by untaxed sales, 25,000 against 3,000 + 2,000. 83.33% = 25,000
            ' / 30,000 and 48.00% = 12,000 / 25,000.
            Assert.That(Rows(f.jyuniView), [Is].EqualTo({
                "1|青山商店|25,000|12,000|48.00%|83.33%|83.33%",
                "2|緑川商事|5,000|2,400|48.00%|16.67%|16.67%",
                "|(順位内)|30,000|14,400|48.00%|100.00%|100.00%",
                "|◆◇　合計　◇◆|30,000|14,400|48.00%||"}))
            f.Close()
        End Using
    End Sub

    ' ---- 損益分岐点計算 ----

    <Test>
    Public Sub SonekiBunki_BreakEvenFromTheMonthsSalesAndCosts()
        Seed()
        ' 11月の仕入 8,500 (明細行と合計行99)
        TestDb.Exec("insert into FS50 values('3','1','2025/11/02','2025/11/02',1,1,'S001','000','000','000',' ','A001','01','りんご',' ','個','1',17,500,8500,0,0,' ','  ','31','0','2025/11/02')")
        TestDb.Exec("insert into FS50 values('3','1','2025/11/02','2025/11/02',1,99,'S001','000','000','000','000',' ','合計',' ',' ','0',' ',0,0,8500,0,8500,' ',' ',' ','0','2025/11/02')")
        Using d = YesToAll()
            Dim f = Open(App.Forms.frmSonekiBunki)
            SetMonth(f, 11)
            Tool(f, "検索").PerformClick()
            ' 売上は税行と伝票合計行(99)を除く
            Assert.That({f.txt売上高.Text, f.txt変動費計算.Text}, [Is].EqualTo({"17,000", "8,500"}))
            f.txt固定費入力.Text = "5000"
            Tool(f, "計算").PerformClick()
            Assert.That({f.txt限界利益.Text, f.txt限界利益率.Text, f.txt損益分岐点売上高.Text, f.txt経常利益.Text},
                        [Is].EqualTo({"8,500", "50.00%", "10,000", "3,500"}))
            f.Close()
        End Using
    End Sub

    ' ---- 締日の期間 ----

    ''' <summary>The closing period of a closing day: 末 is the whole month (February by the leap year), a day runs from the day after last month's.</summary>
    <Test>
    Public Sub ClosingPeriods_MonthEndAndDay()
        Dim p As New fromToDate
        ' shimeInt("末") supplies the day for month end, and 2024 being a leap year ends February
        ' on the 29th.
        fromToShime("2024/02/" & shimeInt("末"), p)
        Assert.That({p.startDay, p.endDay}, [Is].EqualTo({"2024/02/01", "2024/02/29"}))
        ' The day 31 in February is read as month end, 2025/02/28.
        fromToShime("2025/02/31", p)
        Assert.That({p.startDay, p.endDay}, [Is].EqualTo({"2025/02/01", "2025/02/28"}))
        ' A numbered closing day runs from the day after last month's closing day, here 10/21 to
        ' 11/20.
        fromToShime("2025/11/20", p)
        Assert.That({p.startDay, p.endDay}, [Is].EqualTo({"2025/10/21", "2025/11/20"}))
    End Sub

End Class
