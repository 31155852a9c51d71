Option Strict Off

Imports System.Diagnostics
Imports System.Reflection

''' <summary>
''' 日報: 売上日報 (frmNpUriage), 仕入日報 (frmNpShiire) and 出荷指示書 (frmPick) on a database holding sales,
''' receipt, purchase and payment slips over several days of March of this year.
''' </summary>
<TestFixture>
Public Class DailyTests

    ''' <summary>
    ''' This is the year of today's date as text. Every seeded slip date and every SetDate choice is
    ''' in March of this year, so the seeded slips and the chosen dates agree whatever year the
    ''' tests run in.
    ''' </summary>
    Private Shared ReadOnly Y As String = CStr(Date.Today.Year)

    ''' <summary>
    ''' This builds the date text with a two-digit day; D(10) gives Y &amp; "/03/10". The expected
    ''' list and sheet rows begin with exactly this text.
    ''' </summary>
    Private Shared Function D(ByVal day As Integer) As String
        Return Y & "/03/" & day.ToString("00")
    End Function

    ''' <summary>One FS50 row as frmInpDen's insSQL writes it (kind 1 売上, 2 入金, 3 仕入, 4 支払; line 99 = the slip's total row).</summary>
    Private Shared Sub Row(ByVal kind As String, ByVal kub As String, ByVal day As Integer, ByVal den As Integer, ByVal line As Integer,
                           ByVal tori As String, ByVal item As String, ByVal name As String, ByVal kin As Long,
                           Optional ByVal su As Long = 0, Optional ByVal tanka As Single = 0, Optional ByVal ara As Long = 0,
                           Optional ByVal tanto As String = "000", Optional ByVal cat As String = "000",
                           Optional ByVal biko As String = " ", Optional ByVal tg As String = " ", Optional ByVal tana As String = "000")
        ' Arguments are spliced into the SQL text without escaping, so none may hold a single
        ' quote. Placeholder {2}, the date, fills three columns, the unit is always 個, and the
        ' fixed '31' is what the monitor rows show in their last column. kin is passed positive
        ' even for 返品 and 値引 slips; the expected rows show those figures negated.
        TestDb.Exec(String.Format("insert into FS50 values('{0}','{1}','{2}','{2}',{3},{4},'{5}','{6}','000','000','{7}','{8}','{9}','{10}',' ','個','1',{11},{12},{13},0,{14},'{15}','{16}','31','0','{2}')",
                                  kind, kub, D(day), den, line, tori, tanto, tana, item, cat, name, su, tanka, kin, ara, biko, tg))
    End Sub

    ''' <summary>Masters, and the slips of 10 to 12 March: 3 sales, 1 receipt, 2 purchases, 2 payments.</summary>
    Private Shared Sub Seed()
        ' Each test calls Seed first and then checks exact rows and totals, so every master and
        ' slip is rebuilt here from the same fixed set.
        TestDb.Fresh()
        ' Each entry is split on the bar into code and name. The name goes into the sixth column,
        ' which the lists show next to the code.
        For Each c In {"C01|得意先A", "C02|得意先B"}
            Dim p = c.Split("|"c)
            TestDb.Exec("insert into FT10 values('" & p(0) & "','000','000','000','000','" & p(1) & "',' ',' ',' ',' ',' ',' ',' ',' ','0','1',0)")
        Next
        For Each c In {"S01|仕入先A", "S02|仕入先B"}
            Dim p = c.Split("|"c)
            TestDb.Exec("insert into FS10 values('" & p(0) & "','000','000','000','000','" & p(1) & "',' ',' ',' ',' ',' ',' ',' ',' ','0','1',0)")
        Next
        ' There are two products and two categories. The per-category report names codes 001 and
        ' 002 through the FS40 rows that follow.
        TestDb.Exec("insert into FS30 values('P01','001','商品1',' ',' ',' ',0,0,0,'1',' ',' ',' ')")
        TestDb.Exec("insert into FS30 values('P02','002','商品2',' ',' ',' ',0,0,0,'1',' ',' ',' ')")
        TestDb.Exec("insert into FS40 values('001','分類1')")
        TestDb.Exec("insert into FS40 values('002','分類2')")
        ' There are two staff, each with one row per month 01 to 12 holding 10000 and 3000. The
        ' per-staff report shows these as 目標 10,000 and 3,000 for each, and 20,000 and 6,000 over
        ' both.
        For Each t In {"001|担当A", "002|担当B"}
            Dim p = t.Split("|"c)
            TestDb.Exec("insert into FS41 values('" & p(0) & "','1','" & p(1) & "')")
            For m = 1 To 12
                TestDb.Exec("insert into FS411 values('" & p(0) & "','0','" & m.ToString("00") & "',10000,3000)")
            Next
        Next
        ' 売上: No.1 (10日, 得意先A, 担当A) 2 lines + tax; No.2 (11日, 得意先B, 担当B) 返品; No.3 (12日, 得意先A, 担当A)
        Row("1", "1", 10, 1, 1, "C01", "P01", "商品1", 1000, su:=2, tanka:=500, ara:=300, tanto:="001", cat:="001", biko:="午前着", tana:="A1")
        ' Slip 1 has lines of 1,000 and 2,000 with gross 300 and 500, so its subtotal row reads
        ' 3,000 plus tax 300 = 3,300 with gross 800. The shelves A1 and B2 and the remark 午前着 come
        ' back in the 出荷指示書 rows.
        Row("1", "1", 10, 1, 2, "C01", "P02", "商品2", 2000, su:=1, tanka:=2000, ara:=500, tanto:="001", cat:="002", tana:="B2")
        ' The tax line has item code zeicode. The sales monitor does not list it as a line but
        ' shows it as the 税 300 of the slip subtotal, and the 出荷指示書 leaves it out.
        Row("1", "1", 10, 1, 3, "C01", "zeicode", "消費税", 300, tanto:="001")
        Row("1", "1", 10, 1, 99, "C01", " ", " ", 3300)
        ' kub 2 makes slip 2 a 返品. It is stored as +1, +500 and gross +150, but listed as -1, -500
        ' and -150, and it subtracts in the month totals: 5,000 - 500 + 300 = 4,800.
        Row("1", "2", 11, 2, 1, "C02", "P01", "商品1", 500, su:=1, tanka:=500, ara:=150, tanto:="002", cat:="001")
        Row("1", "2", 11, 2, 99, "C02", " ", " ", 500)
        ' Slip 3 is the only sale on the 12th. The day columns of the totals, per-category and
        ' per-staff tabs therefore come from it alone: 2,000 with gross 600, which is 30.00%.
        Row("1", "1", 12, 3, 1, "C01", "P01", "商品1", 2000, su:=4, tanka:=500, ara:=600, tanto:="001", cat:="001")
        Row("1", "1", 12, 3, 99, "C01", " ", " ", 2000)
        ' 入金: No.1 (11日, 得意先A) 現金 1000 + 振込 2000
        Row("2", "1", 11, 1, 1, "C01", " ", " ", 1000)
        ' kub 1 is listed as 現金 and kub 3 as 振込. The total row holds 1,000 + 2,000 = 3,000, the
        ' month's only receipt slip.
        Row("2", "3", 11, 1, 2, "C01", " ", " ", 2000)
        Row("2", "1", 11, 1, 99, "C01", " ", " ", 3000)
        ' 仕入: No.1 (10日, 仕入先A) 2 lines + tax; No.2 (12日, 仕入先B) 値引
        Row("3", "1", 10, 1, 1, "S01", "P01", "商品1", 3000, su:=10, tanka:=300)
        Row("3", "1", 10, 1, 2, "S01", "P02", "商品2", 2000, su:=2, tanka:=1000)
        ' The purchase tax of 500 shows as 税 500 in the slip subtotal of 5,500. The per-supplier
        ' and per-product reports leave it out, counting slip 1 as 3,000 + 2,000 = 5,000.
        Row("3", "1", 10, 1, 3, "S01", "zeicode", "消費税", 500)
        Row("3", "1", 10, 1, 99, "S01", " ", " ", 5500)
        ' kub 3 on a purchase is a 値引, listed as -1 and -400. The range total is therefore 5,500 -
        ' 400 = 5,100, and 仕入先B's day and month are both -400.
        Row("3", "3", 12, 2, 1, "S02", "P01", "商品1", 400, su:=1, tanka:=400)
        Row("3", "3", 12, 2, 99, "S02", " ", " ", 400)
        ' 支払: No.1 (11日, 仕入先A) 現金 2500 + 手形 1000; No.2 (12日, 仕入先B) 振込 800
        Row("4", "1", 11, 1, 1, "S01", " ", " ", 2500)
        ' kub 5 is a 手形. item and name carry its number T001 and bank みずほ, tg carries its due
        ' date, and the payment list shows these in three extra columns.
        Row("4", "5", 11, 1, 2, "S01", "T001", "みずほ", 1000, tg:=Y & "/04/30")
        Row("4", "1", 11, 1, 99, "S01", " ", " ", 3500)
        ' This is the only payment on the 12th, so the day column of the payment totals is 振込 800.
        ' The month adds 2,500 + 1,000 + 800 = 4,300 over 2 slips.
        Row("4", "3", 12, 2, 1, "S02", " ", " ", 800)
        Row("4", "3", 12, 2, 99, "S02", " ", " ", 800)
    End Sub

    ' ---- 仕入日報 ----

    <Test>
    Public Sub ShiireMonitorsListThePurchaseAndPaymentSlipsOfTheRange()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            ClickTab(f.NpPage, 1)
            Assert.That(f.cmbtoDay.Enabled, [Is].True, "the monitors take a range")
            ' The end date is chosen only after the tab click, because that click is what enables
            ' the end-date combos.
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            ' Rows are the subitems joined by bars. The first line of a slip carries the date and
            ' supplier, later lines leave them empty, and only slip 1, with two lines and tax,
            ' gets a (伝票No.1計 row. The total row is 5,500 - 400 = 5,100 with 税 500.
            Assert.That(Rows(f.shiView), [Is].EqualTo({
                D(10) & "|仕入先A|伝|1|仕入|商品1|10|個|300.00|3,000|外|31",
                "|||1|仕入|商品2|2|個|1000.00|2,000|外|31",
                "|||||(伝票No.1計||税|500|5,500)",
                D(12) & "|仕入先B|伝|2|値引|商品1|-1|個|400.00|-400|外|31",
                "|||||(◆◇ 合計 ◇◆||税|500|5,100)"}))
            ' The dates stay as set, so tab 2 lists the payment slips of the same 10 to 12 range.
            ClickTab(f.NpPage, 2)
            Tool(f.ToolStrip, "検索")
            Assert.That(Rows(f.harView), [Is].EqualTo({
                D(11) & "|仕入先A|1|現金　| |2,500| | | ",
                "||1|手形　| |1,000|" & Y & "/04/30|T001|みずほ",
                D(12) & "|仕入先B|2|振込　| |800| | | ",
                "|◆◇ 合計 ◇◆||||4,300"}))
            Assert.That(dlg.Shown, [Is].Empty)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ShiireTotalsAndPerSupplierAndPerProductReportsAddUpTheDayAndTheMonth()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            ClickTab(f.NpPage, 0)
            Tool(f.ToolStrip, "検索")
            ' 仕入: 日 = 値引 400; 月 = 仕入 5,000 - 値引 400 + 税 500
            Assert.That({f.txtNps1.Text, f.txtNps3.Text, f.txtNps7.Text, f.txtNps8.Text, f.txtNps9.Text}, [Is].EqualTo({"0", "400", "0", "-400", "1"}))
            Assert.That({f.txtMps1.Text, f.txtMps3.Text, f.txtMps7.Text, f.txtMps8.Text, f.txtMps9.Text}, [Is].EqualTo({"5,000", "400", "500", "5,100", "2"}))
            ' 支払: 日 = 振込 800; 月 = 現金 2,500 + 振込 800 + 手形 1,000
            Assert.That({f.txtNph1.Text, f.txtNph3.Text, f.txtNph5.Text, f.txtNph9.Text, f.txtNph10.Text}, [Is].EqualTo({"0", "800", "0", "800", "1"}))
            Assert.That({f.txtMph1.Text, f.txtMph3.Text, f.txtMph5.Text, f.txtMph9.Text, f.txtMph10.Text}, [Is].EqualTo({"2,500", "800", "1,000", "4,300", "2"}))
            Assert.That(f.cmbtoDay.Enabled, [Is].False, "the totals take one day")
            ClickTab(f.NpPage, 3)
            Tool(f.ToolStrip, "検索")
            ' S01 bought nothing on the 12th (0) but 5,000 in the month, tax excluded. S02's -400
            ' is both its day and its month. The total row sums the columns: -400 and 5,000 - 400
            ' = 4,600.
            Assert.That(Rows(f.NpShiView), [Is].EqualTo({"S01|仕入先A|0|5,000", "S02|仕入先B|-400|-400", "|◆◇　合計　◇◆|-400|4,600"}))
            ClickTab(f.NpPage, 4)
            Tool(f.ToolStrip, "検索")
            ' By product, P01's month is 3,000 - 400 = 2,600 and P02's is 2,000. The totals match
            ' the per-supplier tab.
            Assert.That(Rows(f.NpSyShiView), [Is].EqualTo({"P01|商品1|-400|2,600", "P02|商品2|0|2,000", "|◆◇　合計　◇◆|-400|4,600"}))
            Assert.That(dlg.Shown, [Is].Empty)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ShiireExcelWritesEachTabsFigures()
        Seed()
        ' Row t holds two tab-separated fragments that the sheet exported from tab t must contain.
        Dim expected = {
            {"【合計】" & vbTab & "-400" & vbTab & "5,100" & vbTab & vbTab & "800" & vbTab & "4,300", "(伝票枚数)" & vbTab & "1" & vbTab & "2" & vbTab & vbTab & "1" & vbTab & "2"},
            {D(10) & vbTab & "S01" & vbTab & "仕入先A" & vbTab & "伝票" & vbTab & "1" & vbTab & "1" & vbTab & "仕入" & vbTab & "P01" & vbTab & "商品1" & vbTab & "10" & vbTab & "個" & vbTab & "300.00" & vbTab & "3,000", "(◆◇　合計　◇◆" & vbTab & vbTab & "税" & vbTab & "500" & vbTab & "5,100"},
            {"手形　" & vbTab & " " & vbTab & "1,000" & vbTab & Y & "/04/30" & vbTab & "T001" & vbTab & "みずほ", D(12) & vbTab & "S02" & vbTab & "仕入先B" & vbTab & "2" & vbTab & "1" & vbTab & "振込　" & vbTab & " " & vbTab & "800"},
            {"S02" & vbTab & "仕入先B" & vbTab & "-400" & vbTab & "-400", "◆◇　合計　◇◆" & vbTab & "-400" & vbTab & "4,600"},
            {"P01" & vbTab & "商品1" & vbTab & "-400" & vbTab & "2,600", "◆◇　合計　◇◆" & vbTab & "-400" & vbTab & "4,600"}}
        ' Five Yes answers are queued, one per tab's export. The final count expects exactly five
        ' dialogs, one per export.
        Using dlg As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 5).ToArray())
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            For t = 0 To 4
                ClickTab(f.NpPage, t)
                ' In a single-line If, both colon-separated statements belong to Then, so tab 1
                ' alone widens the range to 10 to 12.
                If t = 1 Then SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10) : SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
                ' Tabs 3 and 4 take one day, but tab 1 moved the start to the 10th, so it goes
                ' back to the 12th. Tab 2 keeps tab 1's range.
                If t = 3 Then SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
                Tool(f.ToolStrip, "検索")
                ' The time is taken just before the export, so Sheet skips sheets written for
                ' earlier tabs.
                Dim since = DateTime.Now
                Tool(f.ToolStrip, "エクセル")
                Dim tsv = Sheet(since)
                Assert.That(tsv, Does.Contain(expected(t, 0)).And.Contain(expected(t, 1)), "tab " & t)
            Next
            Assert.That(dlg.Shown.Count, [Is].EqualTo(5))
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ShiirePrintAndPreviewOfThePerSupplierReport()
        Seed()
        ' Two Yes answers are queued, one for the print confirmation and one for the preview.
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            ClickTab(f.NpPage, 3)
            Tool(f.ToolStrip, "検索")
            Dim since = DateTime.Now
            Tool(f.ToolStrip, "印刷")
            Assert.That(Pdf(since), Does.Match("Pages: +1\b").And.Match("Page size: +999 x 707 pts"), "one B4 landscape page")
            App.Forms.MellaVex.WindowState = FormWindowState.Maximized     ' see UriagePrintOfTheMonitorAndPreviewOfTheCategoryReport
            Tool(f.ToolStrip, "プレビュー")
            ' The pump gives the preview time to open as a child of the main window. Single fails
            ' if no preview is open or if several are.
            Ui.Pump(500)
            Dim pv = App.Forms.MellaVex.MdiChildren.OfType(Of PrintPreviewDialog)().Single()
            ' The document name follows the tab. The per-supplier tab prints as 仕入日報, while the
            ' sales monitor tab in UriagePrint... prints as 売上モニタ.
            Assert.That(pv.Document.DocumentName, [Is].EqualTo("仕入日報"))
            Assert.That(dlg.Text, Does.Contain("仕入日報印刷を開始します").And.Contain("仕入日報プレビュー開始します"))
            pv.Close()
            f.Close()
            ' The main window goes back to Normal so later tests do not start with it maximized.
            App.Forms.MellaVex.WindowState = FormWindowState.Normal
        End Using
    End Sub

    ' ---- 売上日報 ----

    <Test>
    Public Sub UriageMonitorsListTheSalesAndReceiptSlipsOfTheRange()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            ClickTab(f.NpPage, 1)
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            ' Sales rows add staff and gross columns. The total row is 1,000 + 2,000 - 500 + 2,000
            ' = 4,500 plus tax 300 = 4,800. The gross is 300 + 500 - 150 + 600 = 1,250.
            Assert.That(Rows(f.uriView), [Is].EqualTo({
                D(10) & "|得意先A|伝|担当A|1|売上|商品1|2|個|500.00|1,000|300|外|31",
                "||||1|売上|商品2|1|個|2000.00|2,000|500|外|31",
                "||||||(伝票No.1計||税|300|3,300|800)",
                D(11) & "|得意先B|伝|担当B|2|返品|商品1|-1|個|500.00|-500|-150|外|31",
                D(12) & "|得意先A|伝|担当A|3|売上|商品1|4|個|500.00|2,000|600|外|31",
                "||||||(◆◇ 合計 ◇◆||税|300|4,800|1,250)"}))
            ClickTab(f.NpPage, 2)
            Tool(f.ToolStrip, "検索")
            ' The receipt list shows the one slip of the range, dated the 11th, with its two lines
            ' and a total of 3,000.
            Assert.That(Rows(f.nyuView), [Is].EqualTo({D(11) & "|得意先A|1|現金　| |1,000| | | ", "||1|振込　| |2,000| | | ", "|◆◇ 合計 ◇◆||||3,000"}))
            Assert.That(dlg.Shown, [Is].Empty)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub UriageTotalsAndPerCategoryAndPerStaffReportsAddUpTheDayAndTheMonth()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            ClickTab(f.NpPage, 0)
            Tool(f.ToolStrip, "検索")
            ' 売上: 日 = 売上 2,000; 月 = 売上 5,000 - 返品 500 + 税 300
            Assert.That({f.txtNps1.Text, f.txtNps2.Text, f.txtNps7.Text, f.txtNps8.Text, f.txtNps9.Text}, [Is].EqualTo({"2,000", "0", "0", "2,000", "1"}))
            Assert.That({f.txtMps1.Text, f.txtMps2.Text, f.txtMps7.Text, f.txtMps8.Text, f.txtMps9.Text}, [Is].EqualTo({"5,000", "500", "300", "4,800", "3"}))
            ' 入金: 日 = なし; 月 = 現金 1,000 + 振込 2,000
            Assert.That({f.txtNph1.Text, f.txtNph3.Text, f.txtNph9.Text, f.txtNph10.Text}, [Is].EqualTo({"0", "0", "0", "0"}))
            Assert.That({f.txtMph1.Text, f.txtMph3.Text, f.txtMph9.Text, f.txtMph10.Text}, [Is].EqualTo({"1,000", "2,000", "3,000", "1"}))
            ClickTab(f.NpPage, 3)
            Tool(f.ToolStrip, "検索")
            ' 分類1's month is 1,000 - 500 + 2,000 = 2,500 with gross 300 - 150 + 600 = 750, which
            ' is 30.00%. 分類2 is 2,000 and 500, which is 25.00%. The total is 4,500 and 1,250, and
            ' 1,250 / 4,500 = 27.78%.
            Assert.That(Rows(f.bunView), [Is].EqualTo({"001|分類1|2,000|600|30.00|2,500|750|30.00", "002|分類2|0|0|0.00|2,000|500|25.00", "|◆◇　合計　◇◆|2,000|600|30.00|4,500|1,250|27.78"}))
            ClickTab(f.NpPage, 4)
            Tool(f.ToolStrip, "検索")
            ' For 担当A, the month is 1,000 + 2,000 + 2,000 = 5,000 with gross 1,400. The
            ' differences from target are -5,000 and -1,600, and the rates are 5,000 / 10,000 =
            ' 50.00% and 1,400 / 3,000 = 46.67%. For 担当B, -500 / 10,000 gives -5.00%. For the
            ' total, 4,500 / 20,000 = 22.50%.
            Assert.That(Rows(f.tanView), [Is].EqualTo({
                "001|担当A|日報|2,000|600|30.00%|目標|10,000|3,000|30.00%", "||月報|5,000|1,400|28.00%|差額|-5,000|-1,600||50.00%|46.67%",
                "002|担当B|日報|0|0|0.00%|目標|10,000|3,000|30.00%", "||月報|-500|-150|30.00%|差額|-10,500|-3,150||-5.00%|-5.00%",
                "|◆合計◆|日報|2,000|600|30.00%|目標|20,000|6,000|30.00%", "||月報|4,500|1,250|27.78%|差額|-15,500|-4,750||22.50%|20.83%"}))
            Assert.That(dlg.Shown, [Is].Empty)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub UriageExcelWritesEachTabsFigures()
        Seed()
        Dim expected = {
            {"売上" & vbTab & "2,000" & vbTab & "5,000" & vbTab & "現金" & vbTab & "0" & vbTab & "1,000", "【合計】" & vbTab & "2,000" & vbTab & "4,800" & vbTab & "" & vbTab & "0" & vbTab & "3,000"},
            {D(10) & "" & vbTab & "C01" & vbTab & "得意先A" & vbTab & "伝票" & vbTab & "001" & vbTab & "担当A" & vbTab & "1" & vbTab & "1" & vbTab & "売上" & vbTab & "P01" & vbTab & "商品1" & vbTab & "2" & vbTab & "個" & vbTab & "500.00" & vbTab & "1,000" & vbTab & "300", "(◆◇　合計　◇◆" & vbTab & "税" & vbTab & "300" & vbTab & "" & vbTab & "4,800" & vbTab & "1,250"},
            {D(11) & "" & vbTab & "C01" & vbTab & "得意先A" & vbTab & "1" & vbTab & "1" & vbTab & "現金　" & vbTab & " " & vbTab & "1,000", "2" & vbTab & "振込　" & vbTab & " " & vbTab & "2,000"},
            {"001" & vbTab & "分類1" & vbTab & "2,000" & vbTab & "600" & vbTab & "30.00%" & vbTab & "2,500" & vbTab & "750" & vbTab & "30.00%", "◆◇　合計　◇◆" & vbTab & "2,000" & vbTab & "600" & vbTab & "30.00%" & vbTab & "4,500" & vbTab & "1,250" & vbTab & "27.78%"},
            {"" & vbTab & "【月報】" & vbTab & "5,000" & vbTab & "1,400" & vbTab & "28.00%" & vbTab & "【差額】" & vbTab & "-5,000" & vbTab & "-1,600" & vbTab & "" & vbTab & "50.00%" & vbTab & "46.67%", "【合計】" & vbTab & "【日報】" & vbTab & "2,000" & vbTab & "600" & vbTab & "30.00%" & vbTab & "【目標】" & vbTab & "20,000" & vbTab & "6,000" & vbTab & "30.00%"}}
        Using dlg As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 5).ToArray())
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            ' The loop starts on the 12th. Tab 1 widens the range to 10 to 12, and tab 3 sets the
            ' single day back to the 12th, as in ShiireExcelWritesEachTabsFigures.
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            For t = 0 To 4
                ClickTab(f.NpPage, t)
                If t = 1 Then SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10) : SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
                If t = 3 Then SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
                Tool(f.ToolStrip, "検索")
                Dim since = DateTime.Now
                Tool(f.ToolStrip, "エクセル")
                Assert.That(Sheet(since), Does.Contain(expected(t, 0)).And.Contain(expected(t, 1)), "tab " & t)
            Next
            Assert.That(dlg.Shown.Count, [Is].EqualTo(5))
            f.Close()
        End Using
    End Sub

    ''' <summary>売上伝票 Excel: a 返品 slip's tax comes off its subtotal, as its lines do.</summary>
    <Test>
    Public Sub UriageSlipExcelTakesAReturnSlipsTaxOff()
        Seed()
        ' This adds a 50 tax line to the 返品 slip 2. Its line-99 row still holds 500, yet the
        ' expected subtotal is -500 - 50 = -550 with gross -150.
        Row("1", "2", 11, 2, 2, "C02", "zeicode", "消費税", 50, tanto:="002")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            ClickTab(f.NpPage, 1)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10) : SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            Dim since = DateTime.Now
            Tool(f.ToolStrip, "エクセル")
            Assert.That(Sheet(since), Does.Contain("(伝票No2計" & vbTab & "税" & vbTab & "-50" & vbTab & vbTab & "-550" & vbTab & "-150"))
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub UriagePrintOfTheMonitorAndPreviewOfTheCategoryReport()
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            ClickTab(f.NpPage, 1)
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            Dim since = DateTime.Now
            Tool(f.ToolStrip, "印刷")
            ' The monitor tab prints too. The regexes demand a single page and the page size.
            Assert.That(Pdf(since), Does.Match("Pages: +1\b").And.Match("Page size: +999 x 707 pts"))
            ' the preview (800x600) is shown in a maximized main window: with a child larger than the window's
            ' client area, Mono's MdiClient can size its scroll bars without end (stack overflow)
            App.Forms.MellaVex.WindowState = FormWindowState.Maximized
            Tool(f.ToolStrip, "プレビュー")
            Ui.Pump(500)
            Dim pv = App.Forms.MellaVex.MdiChildren.OfType(Of PrintPreviewDialog)().Single()
            Assert.That(pv.Document.DocumentName, [Is].EqualTo("売上モニタ"))
            ' the previewed page is the landscape B4 page that is printed
            Dim pages = CType(GetType(PrintPreviewControl).GetField("page_infos", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(pv.PrintPreviewControl), Drawing.Printing.PreviewPageInfo())
            ' A width greater than height means a landscape page.
            Assert.That(pages(0).Image.Width, [Is].GreaterThan(pages(0).Image.Height))
            Assert.That(dlg.Text, Does.Contain("売上モニタ印刷を開始します").And.Contain("売上モニタプレビュー開始します"))
            pv.Close()
            f.Close()
            App.Forms.MellaVex.WindowState = FormWindowState.Normal
        End Using
    End Sub

    <Test>
    Public Sub DoubleClickOnASlipRowOpensTheSlip()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("売上日報", Function() App.Forms.frmNpUriage)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            ClickTab(f.NpPage, 1)
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            ' Selecting the first row makes the double click refer to slip 1.
            f.uriView.Items(0).Selected = True      ' the first line of slip No.1
            ' OnDoubleClick is protected, so it is invoked by reflection to raise DoubleClick as a
            ' user's double click would.
            GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.uriView, {EventArgs.Empty})
            Ui.Pump(300)
            Dim den = App.Forms.frmInpDen
            ' CLng compares the slip number numerically, so the padding in the text box does not
            ' matter.
            Assert.That({den.Visible, CLng(den.txtDenNo.Text), den.DenTab.SelectedIndex, den.txtTrCode.Text}, [Is].EqualTo({True, 1L, 0, "C01"}), "sales slip No.1 of 得意先A")
            ' These differ from the seeded tax line (300) and total row (3,300): 240 is 8% of
            ' 3,000.
            Assert.That({den.uriSkei.Text, den.uriZei.Text, den.uriGkei.Text}, [Is].EqualTo({"3,000", "240", "3,240"}), "its tax and total, as the slip form itself shows them")
            Assert.That(dlg.Shown, [Is].Empty)
            den.Close()
            f.Close()
        End Using
    End Sub

    ' ---- 出荷指示書 ----

    <Test>
    Public Sub PickListsTheSalesLinesOfOneDayByCustomerAndRefusesAReversedRange()
        Seed()
        ' Slip 4 for 得意先B on the 10th gives the list two customers to group.
        Row("1", "1", 10, 4, 1, "C02", "P02", "商品2", 6000, su:=3, tanka:=2000, tana:="B2")
        Row("1", "1", 10, 4, 99, "C02", " ", " ", 6000)
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("出荷指示書", Function() App.Forms.frmPick)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            Tool(f.ToolStrip, "検索")
            ' The list holds only the 10th's product lines, grouped by customer. The tax line and
            ' the slips of other days are absent, and the customer cells stay empty on later lines
            ' of the same customer.
            Assert.That(Rows(f.pickView), [Is].EqualTo({"C01|得意先A|P01|商品1|2|個|A1|午前着", "||P02|商品2|1|個|B2", "C02|得意先B|P02|商品2|3|個|B2| "}))
            Assert.That(dlg.Shown, [Is].Empty)
            ' The query is lazy, so each call reads the print and Excel items' Enabled state
            ' afresh.
            Dim outputs = Function() f.ToolStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Text.StartsWith("印刷") Or i.Text.StartsWith("エクセル")).Select(Function(i) i.Enabled)
            ' a day without sales after one with sales: nothing listed or put out
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 13)
            Tool(f.ToolStrip, "検索")
            Assert.That(f.pickView.Items.Count, [Is].EqualTo(0))
            Assert.That(outputs(), [Is].All.False)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            Tool(f.ToolStrip, "検索")
            ' a reversed customer range: the message, and nothing listed or put out
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.chkAll, {EventArgs.Empty})
            ' A start index after the end index makes the customer range reversed.
            f.cmbStart.SelectedIndex = 1
            f.cmbEnd.SelectedIndex = 0
            Tool(f.ToolStrip, "検索")
            Assert.That(dlg.Text, Does.Contain("開始・終了コード選択に誤りがあります"))
            Assert.That(f.pickView.Items.Count, [Is].EqualTo(0))
            Assert.That(outputs(), [Is].All.False)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub PickExcelAndPrintGiveTheDaysLines()
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = OpenFromMenu("出荷指示書", Function() App.Forms.frmPick)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            Tool(f.ToolStrip, "検索")
            Dim since = DateTime.Now
            Tool(f.ToolStrip, "エクセル")
            ' Rows end with vbLf. The second row begins with two tabs for the empty customer cells
            ' and ends with a tab for the empty remark.
            Assert.That(Sheet(since), Does.Contain("C01" & vbTab & "得意先A" & vbTab & "P01" & vbTab & "商品1" & vbTab & "2" & vbTab & "個" & vbTab & "A1" & vbTab & "午前着" & vbLf &
                                                   vbTab & vbTab & "P02" & vbTab & "商品2" & vbTab & "1" & vbTab & "個" & vbTab & "B2" & vbTab & vbLf))
            ' The time is reset so the PDF check ignores the earlier export's moment.
            since = DateTime.Now
            Tool(f.ToolStrip, "印刷")
            Assert.That(Pdf(since), Does.Match("Pages: +1\b"))
            Assert.That(dlg.Text, Does.Contain("出荷指示書Excel出力を開始します").And.Contain("出荷指示書印刷を開始します"))
            f.Close()
        End Using
    End Sub

    ' ---- rules the reports rest on ----

    <Test>
    Public Sub AReversedRangeGivesTheMessageAndAnEmptyRangeClearsTheList()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            ClickTab(f.NpPage, 1)
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 10)
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 12)
            Tool(f.ToolStrip, "検索")
            ' These are the five rows of ShiireMonitorsListThePurchaseAndPaymentSlipsOfTheRange.
            Assert.That(f.shiView.Items.Count, [Is].EqualTo(5))
            ' A start of the 13th after an end of the 12th makes the range reversed.
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 13)
            Tool(f.ToolStrip, "検索")
            Assert.That(dlg.Text, [Is].EqualTo("仕入日報|日付範囲指定に誤りがあります||"))
            ' 13 to 20 is a valid range that holds no slips, so the list empties and the outputs
            ' turn off.
            SetDate(f.cmbToNen, f.cmbToMonth, f.cmbtoDay, 20)
            Tool(f.ToolStrip, "検索")
            Assert.That(f.shiView.Items.Count, [Is].EqualTo(0))
            Assert.That(f.ToolStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Text.StartsWith("印刷") Or i.Text.StartsWith("エクセル")).Select(Function(i) i.Enabled), [Is].All.False)
            ' Exactly one dialog appears, the one for the reversed range; the empty range gives
            ' none.
            Assert.That(dlg.Shown.Count, [Is].EqualTo(1))
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ShiireTabClickSetsTheRangeAndTheOutputsAndTheDayListFollowsTheMonth()
        Seed()
        Using dlg As New Dialogs()
            Dim f = OpenFromMenu("仕入日報", Function() App.Forms.frmNpShiire)
            Dim outputs = Function() f.ToolStrip.Items.Cast(Of ToolStripItem).Where(Function(i) i.Text.StartsWith("印刷") Or i.Text.StartsWith("エクセル")).Select(Function(i) i.Enabled).ToArray()
            SetDate(f.cmbNen, f.cmbMonth, f.cmbDay, 12)
            ClickTab(f.NpPage, 3)
            Tool(f.ToolStrip, "検索")
            ' After a search on tab 3 the print and Excel items are enabled.
            Assert.That(outputs(), [Is].All.True)
            ClickTab(f.NpPage, 1)
            Assert.That(outputs(), [Is].All.False, "nothing listed on this tab yet")
            Assert.That({f.cmbToNen.Enabled, f.cmbToMonth.Enabled, f.cmbtoDay.Enabled}, [Is].All.True)
            ' Going back to tab 3 enables the outputs again without a new search, and disables the
            ' end day.
            ClickTab(f.NpPage, 3)
            Assert.That(outputs(), [Is].All.True)
            Assert.That(f.cmbtoDay.Enabled, [Is].False)
            f.cmbMonth.SelectedItem = "02"
            ' The day list follows the month: February has 28 or 29 entries depending on the year.
            Assert.That(f.cmbDay.Items.Count, [Is].EqualTo(If(Date.IsLeapYear(CInt(Y)), 29, 28)))
            f.cmbToMonth.SelectedItem = "04"
            ' April has 30.
            Assert.That(f.cmbtoDay.Items.Count, [Is].EqualTo(30))
            f.cmbToMonth.SelectedItem = "12"
            ' Items(30) is the 31st entry, counting from zero.
            Assert.That(f.cmbtoDay.Items(30), [Is].EqualTo("31"))
            Assert.That(dlg.Shown, [Is].Empty)
            f.Close()
        End Using
    End Sub

    ' ---- helpers ----

    ''' <summary>Opens a 日報 form from the main window's menu, as a user does.</summary>
    Private Shared Function OpenFromMenu(Of T As Form)(ByVal item As String, ByVal form As Func(Of T)) As T
        ' The form is fetched through the lambda only after the menu click, and the pump lets it
        ' finish showing first.
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.MenuItem(main.MenuStrip.Items, "日報", item).PerformClick()
        Ui.Pump(100)
        Assert.That(form().Visible, [Is].True)
        Return form()
    End Function

    Private Shared Function Open(ByVal f As Form) As Form
        App.Forms.MellaVex.Show()
        f.MdiParent = App.Forms.MellaVex
        f.Show()
        Ui.Pump(100)
        Return f
    End Function

    ''' <summary>
    ''' The date is always March of year Y. Items are chosen by their text, with the day given two
    ''' digits.
    ''' </summary>
    Private Shared Sub SetDate(ByVal nen As ComboBox, ByVal mon As ComboBox, ByVal day As ComboBox, ByVal d As Integer)
        nen.SelectedItem = Y
        mon.SelectedItem = "03"
        day.SelectedItem = d.ToString("00")
    End Sub

    ''' <summary>Chooses a tab as a click on it does (the TabControl's Click).</summary>
    Private Shared Sub ClickTab(ByVal tabs As TabControl, ByVal index As Integer)
        ' Setting SelectedIndex does not raise Click, and OnClick is protected, so it is invoked
        ' by reflection after the index is set.
        tabs.SelectedIndex = index
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(tabs, {EventArgs.Empty})
    End Sub

    ''' <summary>Clicks a toolbar button (検索, エクセル, 閉じる) or an item of the 印刷 drop-down (印刷, プレビュー).</summary>
    Private Shared Sub Tool(ByVal bar As ToolStrip, ByVal text As String)
        ' The first item whose text starts with the given text is clicked. Drop-down buttons are
        ' never clicked themselves but are searched through their items, so 印刷 reaches the
        ' drop-down's 印刷 item. The test fails if nothing matches.
        For Each it As ToolStripItem In bar.Items
            If it.Text.StartsWith(text) AndAlso Not TypeOf it Is ToolStripDropDownButton Then it.PerformClick() : Ui.Pump(50) : Return
            If TypeOf it Is ToolStripDropDownButton Then
                For Each sub1 As ToolStripItem In CType(it, ToolStripDropDownButton).DropDownItems
                    If sub1.Text.StartsWith(text) Then sub1.PerformClick() : Ui.Pump(50) : Return
                Next
            End If
        Next
        Assert.Fail("no tool " & text)
    End Sub

    ''' <summary>The Excel sheet the program last made visible (the stand-in's TSV in output/), written since a time.</summary>
    Private Shared Function Sheet(ByVal since As DateTime) As String
        ' Of the Sheet1_*.tsv files in the output folder written at or after since, the latest is
        ' read. The test fails if there is none.
        Dim f = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("Sheet1_*.tsv").Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
        Assert.That(f, [Is].Not.Null, "no sheet written")
        Return File.ReadAllText(f.FullName)
    End Function

    ''' <summary>
    ''' What pdfinfo says of the PDF that cups-pdf made of the printout sent since a time (in ~/PDF or its
    ''' ANONYMOUS spool folder). The text of these PDFs cannot be read back reliably (some glyphs come out as
    ''' Type 3 fonts without a Unicode map), so the figures are checked on screen and in the Excel sheet.
    ''' </summary>
    Private Shared Function Pdf(ByVal since As DateTime) As String
        ' Both folders are polled for up to 30 seconds, pumping 300 ms between passes. pdfinfo
        ' runs on each new PDF, and its output is returned at the first zero exit code; a file
        ' pdfinfo rejects is retried on the next pass.
        Dim dirs = {Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"), "/var/spool/cups-pdf/ANONYMOUS"}
        Dim deadline = DateTime.Now.AddSeconds(30)
        Do
            For Each folder In dirs.Where(AddressOf Directory.Exists)
                For Each f In New DirectoryInfo(folder).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= since)
                    Dim p = Process.Start(New ProcessStartInfo("pdfinfo", """" & f.FullName & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    Dim info = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If p.ExitCode = 0 Then Return info
                Next
            Next
            Ui.Pump(300)
        Loop While DateTime.Now < deadline
        Assert.Fail("no PDF printed")
        Return Nothing
    End Function

    Private Shared Function Rows(ByVal v As ListView) As String()
        ' The text of every subitem, the item's own text first, is joined with bars into one
        ' string per row.
        Return v.Items.Cast(Of ListViewItem).Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem).Select(Function(s) s.Text))).ToArray()
    End Function

End Class
