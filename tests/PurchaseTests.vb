Option Strict Off

''' <summary>
''' Purchasing jobs (買掛管理表, 仕入先元帳, 支払予定表, 商品仕入管理表, 手形期日入力, 手形一覧表) on one database:
''' two suppliers, two products and two months (2026/10, 2026/11) of purchase and payment slips, one paid by a note.
''' </summary>
<TestFixture>
Public Class PurchaseTests

    ''' <summary>
    ''' S001 山田商事: opening balance 100,000; 10/05 purchase 10,000 + tax 1,000; 10/25 cash payment 50,000;
    ''' 11/10 purchase 10,000 + tax 1,000; 11/20 note payment 30,000 due 2026/12/25.
    ''' S002 鈴木工業: 11/15 purchase 3,000 + tax 300.
    ''' </summary>
    Private Shared Sub Seed()
        TestDb.Fresh()
        Supplier("S001", "山田商事", 100000)
        Supplier("S002", "鈴木工業", 0)
        Product("P001", "ボルト", 1000)
        Product("P002", "ナット", 2000)
        Purchase(1, "2026/10/05", "S001", "P001", "ボルト", 10, 1000, 1000)
        Payment(2, "2026/10/25", "S001", "1", 50000, " ", " ")
        Purchase(3, "2026/11/10", "S001", "P002", "ナット", 5, 2000, 1000)
        Purchase(5, "2026/11/15", "S002", "P001", "ボルト", 3, 1000, 300)
        Payment(4, "2026/11/20", "S001", "5", 30000, "T001", "2026/12/25")
    End Sub

    Private Shared Sub Supplier(ByVal code As String, ByVal name As String, ByVal zan As Long)
        ' 140 closing day 末, 150 terms 翌月末 (131), 160 tax 伝票 ('1'), 170 opening balance
        TestDb.Exec("insert into FS10 values('" & code & "','001','000','000','000','" & name & "','ｶﾅ','100-0001'," &
                    "'東京都','千代田区',' ',' ',' ','31','131','1'," & zan & ")")
    End Sub

    Private Shared Sub Product(ByVal code As String, ByVal name As String, ByVal price As Single)
        TestDb.Exec("insert into FS30 values('" & code & "','001','" & name & "','ｶﾅ',' ','個'," & price * 2 & "," & price & ",0,'1',' ','1',' ')")
    End Sub

    Private Shared Function Row(ByVal kind As String, ByVal sub_ As String, ByVal d As String, ByVal no As Long, ByVal line As Integer,
                                ByVal tr As String, ByVal c120 As String, ByVal c140 As String, ByVal c170 As String,
                                ByVal qty As Long, ByVal price As Single, ByVal amount As Long, ByVal c230 As String, ByVal c240 As String) As String
        Return "insert into FS50 values('" & kind & "','" & sub_ & "','" & d & "','" & d & "'," & no & "," & line & ",'" & tr &
               "','000','000','000','000','" & c120 & "','001','" & c140 & "',' ','個','" & c170 & "'," & qty & "," & price & "," &
               amount & ",0,0,'" & c230 & "','" & c240 & "','31','0','2026/12/01')"
    End Function

    ''' <summary>A purchase slip as insSQL writes it for a supplier with slip tax: the line, the tax line, the total row 99.</summary>
    Private Shared Sub Purchase(ByVal no As Long, ByVal d As String, ByVal tr As String, ByVal sy As String, ByVal name As String,
                                ByVal qty As Long, ByVal price As Long, ByVal tax As Long)
        TestDb.Exec(Row("3", "1", d, no, 1, tr, sy, name, "1", qty, price, qty * price, " ", "  "))
        TestDb.Exec(Row("3", "1", d, no, 2, tr, "zeicode", "消費税", "1", 0, 0, tax, " ", "  "))
        TestDb.Exec(Row("3", "1", d, no, 99, tr, "合計", " ", "1", 0, 0, qty * price + tax, " ", " "))
    End Sub

    ''' <summary>A payment slip: one line of the given kind (5 = note, with its number and due date), then the total row.</summary>
    Private Shared Sub Payment(ByVal no As Long, ByVal d As String, ByVal tr As String, ByVal kind As String, ByVal amount As Long,
                               ByVal tgNo As String, ByVal tgDate As String)
        TestDb.Exec(Row("4", kind, d, no, 1, tr, tgNo, "みずほ銀行", "0", 0, 0, amount, " ", tgDate))
        TestDb.Exec(Row("4", kind, d, no, 99, tr, " ", " ", "0", 0, 0, amount, " ", " "))
    End Sub

    ''' <summary>Opens a form as the menu does: a child of the main window.</summary>
    Private Shared Function Open(Of T As Form)(ByVal f As T) As T
        App.Forms.MellaVex.Show()
        f.MdiParent = App.Forms.MellaVex
        f.Show()
        Ui.Pump(100)
        Return f
    End Function

    Private Shared Sub Pick(ByVal cmb As ComboBox, ByVal text As String)
        cmb.SelectedIndex = cmb.Items.IndexOf(text)
        Assert.That(cmb.Text, [Is].EqualTo(text))
    End Sub

    ''' <summary>A toolbar button or, before it, an item of a toolbar drop-down (印刷 > 印刷 / プレビュー).</summary>
    Private Shared Function Tool(ByVal bar As ToolStrip, ByVal text As String) As ToolStripItem
        Dim items = bar.Items.OfType(Of ToolStripDropDownItem)().SelectMany(Function(d) d.DropDownItems.Cast(Of ToolStripItem)()).
                    Concat(bar.Items.Cast(Of ToolStripItem)().Where(Function(i) Not TypeOf i Is ToolStripDropDownItem))
        Return items.First(Function(i) i.Text.StartsWith(text))
    End Function

    Private Shared Function Rows(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Function Preview() As String
        Return App.Forms.frmkanriPrint.管理表AxFBRX.PreviewText
    End Function

    ''' <summary>The text of the files of this kind that a stand-in wrote into output/ since the given time, joined.</summary>
    Private Shared Function Output(ByVal ext As String, ByVal since As DateTime) As String
        Dim fs = New DirectoryInfo(OutputFolder.Folder).GetFiles("*" & ext).Where(Function(x) x.LastWriteTime >= since.AddSeconds(-1)).OrderBy(Function(x) x.Name).ToArray()
        Assert.That(fs, [Is].Not.Empty, "no " & ext & " in output/")
        Return String.Join(vbLf, fs.Select(Function(x) File.ReadAllText(x.FullName)))
    End Function

    ''' <summary>The text of the PDF (cups-pdf) printed since the given time that holds the marker, waiting for it a little.</summary>
    Private Shared Function Pdf(ByVal since As DateTime, ByVal marker As String) As String
        Dim dirs = {"/var/spool/cups-pdf/ANONYMOUS", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")}
        For n = 1 To 150
            For Each d In dirs.Where(Function(x) Directory.Exists(x))
                For Each f In New DirectoryInfo(d).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= since.AddSeconds(-1) AndAlso x.Length > 0)
                    Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & f.FullName & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    Dim text = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If text.Contains(marker) Then Return text
                Next
            Next
            Ui.Pump(100)
        Next
        Assert.Fail("no PDF printed with " & marker)
        Return Nothing
    End Function

    <TearDown>
    Public Sub CloseForms()
        For Each f In App.Forms.MellaVex.MdiChildren
            f.Dispose()
        Next
        For Each f In App.Forms.MellaVex.Controls.OfType(Of Form)().ToList()
            f.Dispose()
        Next
    End Sub

    ''' <summary>Later fixtures start the main window afresh.</summary>
    <OneTimeTearDown>
    Public Sub CloseMainWindow()
        App.Forms.MellaVex = Nothing
    End Sub

    <Test>
    Public Sub KaikakeListsEachSupplierBalanceAndPreviewsThem()
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            App.Forms.MellaVex.Show()
            Ui.MenuItem(App.Forms.MellaVex.MenuStrip.Items, "仕入管理", "買掛管理表").PerformClick()
            Ui.Pump(100)
            Dim f = App.Forms.frmKaikake
            Assert.That(f.MdiParent, [Is].SameAs(App.Forms.MellaVex))
            Pick(f.cmbNen, "2026")
            Pick(f.cmbMonth, "11")
            Tool(f.ToolStrip, "検索").PerformClick()
            ' previous balance, payments, carried, purchases, tax, month-end balance, terms, tax kind
            Assert.That(Rows(f.kaiView), [Is].EqualTo(New String() {
                "S001|山田商事|61,000|30,000|31,000|10,000|1,000|42,000|翌月末|伝",
                "S002|鈴木工業|0|0|0|3,000|300|3,300|翌月末|伝",
                "|◆◇　合計　◇◆|61,000|30,000|31,000|13,000|1,300|45,300| |"}))
            Tool(f.ToolStrip, "プレビュー").PerformClick()
            Ui.Pump(100)
            Assert.That(Preview(), Does.Contain("KAIKAKE.fbd"))
            Assert.That(Preview(), Does.Contain("仕入先名=山田商事" & vbTab & "前月繰越額=61,000" & vbTab & "支払額=30,000"))
            Assert.That(Preview(), Does.Contain("当月残高=42,000" & vbTab & "手形残=30,000" & vbTab & "債務総額=72,000"))
            Assert.That(App.Forms.frmkanriPrint.Text, [Is].EqualTo("買掛管理表"))
            Dim t = DateTime.Now
            Tool(f.ToolStrip, "エクセル").PerformClick()
            Dim xl = Output(".tsv", t)
            Assert.That(xl, Does.Contain("コード" & vbTab & "仕入先名" & vbTab & "前月残高"))
            Assert.That(xl, Does.Contain("S001" & vbTab & "山田商事" & vbTab & "61,000" & vbTab & "30,000" & vbTab & "31,000" & vbTab & "10,000" & vbTab & "1,000" & vbTab & "42,000" & vbTab & "30,000" & vbTab & "72,000"))
            Assert.That(dlg.Shown.Count, [Is].EqualTo(2))
        End Using
    End Sub

    <Test>
    Public Sub ShMotoListsTheLedgerWithEachMonthsTaxOverAPeriod()
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(App.Forms.frmshMoto)
            f.chkKikan.Checked = True
            Pick(f.cmbNen, "2026")
            Pick(f.cmbMonth, "10")
            Pick(f.cmbtoNen, "2026")
            Pick(f.cmbtoMonth, "11")
            Tool(f.ToolStrip, "検索").PerformClick()
            Assert.That(Rows(f.shi_header)(0), [Is].EqualTo("S001|山田商事|100,000|80,000|20,000|20,000|2,000|42,000|翌月末|伝"))
            f.shi_header.Items(0).Selected = True
            f.shi_header.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.shi_header, New Object() {EventArgs.Empty})
            ' each month's slip tax closes that month, and the running balance carries through both
            Assert.That(Rows(f.shi_meisai).Select(Function(r) r.Substring(r.LastIndexOf("|"c) + 1)),
                        [Is].EqualTo(New String() {"100,000", "110,000", "60,000", "61,000", "71,000", "41,000", "42,000"}))
            Assert.That(Rows(f.shi_meisai)(3), Does.EndWith("|1,000|||61,000"))
            Tool(f.ToolStrip, "プレビュー").PerformClick()
            Ui.Pump(100)
            Assert.That(Preview(), Does.Contain("KAIMOTO.fbd"))
            Assert.That(Preview(), Does.Contain("金額=      1,000" & vbTab & "差引金額=     61,000"))
            Assert.That(Preview(), Does.Contain("金額=        300" & vbTab & "差引金額=      3,300"))
            Dim t = DateTime.Now
            Tool(f.ToolStrip, "エクセル").PerformClick()
            Assert.That(Output(".tsv", t), Does.Contain("1,000" & vbTab & vbTab & vbTab & "61,000"))
        End Using
    End Sub

    <Test>
    Public Sub ShiharaiListsWhatIsDueForTheClosingDay()
        Seed()
        TestDb.Exec("insert into FS42 values('31')")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim f = Open(App.Forms.frmShiharai)
            Pick(f.cmbNen, "2026")
            Pick(f.cmbMonth, "11")
            Pick(f.cmbDay, "末")
            Tool(f.ToolStrip, "検索").PerformClick()
            ' terms, carried, purchases, tax, to pay, pay date (翌月末), balance
            Assert.That(Rows(f.shiView), [Is].EqualTo(New String() {
                "S001|山田商事|翌月末|31,000|10,000|1,000|11,000|2026/12/31|42,000",
                "S002|鈴木工業|翌月末|0|3,000|300|3,300|2026/12/31|3,300",
                "|◆◇　合計　◇◆||31,000|13,000|1,300|14,300||45,300"}))
            Dim t = DateTime.Now
            Tool(f.ToolStrip, "エクセル").PerformClick()
            Assert.That(Output(".tsv", t), Does.Contain("S001" & vbTab & "山田商事" & vbTab & "翌月末" & vbTab & "31,000" & vbTab & "10,000" & vbTab & "1,000" & vbTab & "11,000" & vbTab & "2026/12/31" & vbTab & "42,000"))
        End Using
    End Sub

    <Test>
    Public Sub SettlingANoteInTegINPMovesItToTheSettledTabOfTegPRT()
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim inp = Open(App.Forms.frmTegINP)
            inp.opShi.Checked = True
            Pick(inp.cmbNen, "2026")
            Pick(inp.cmbMonth, "12")
            Pick(inp.cmbDay, "25")
            Tool(inp.ToolStrip, "検索").PerformClick()
            ' due date, note no, supplier, amount, bank
            Assert.That(Rows(inp.tegView), [Is].EqualTo(New String() {"2026/12/25|T001|山田商事|30,000|みずほ銀行| "}))
            Tool(inp.ToolStrip, "更新").PerformClick()
            Assert.That(inp.tegView.Items.Count, [Is].EqualTo(0))

            Dim prt = Open(App.Forms.frmTegPRT)
            Pick(prt.cmbTeg, "支払手形")
            Tool(prt.ToolStrip, "検索").PerformClick()
            Assert.That(prt.mkView.Items.Count, [Is].EqualTo(0), "nothing left unsettled")
            prt.tgTab.SelectedIndex = 1
            Tool(prt.ToolStrip, "検索").PerformClick()
            ' due date, slip date, slip no, supplier, note no, amount, bank
            Assert.That(Rows(prt.ksView), [Is].EqualTo(New String() {"2026/12/25|2026/11/20|4|山田商事|T001|30,000|みずほ銀行| "}))
            Dim t = DateTime.Now
            Tool(prt.ToolStrip, "印刷").PerformClick()
            Dim printed = Pdf(t, "T001")
            Assert.That(printed, Does.Contain("期日別決済手形一覧表"))
            Assert.That(printed, Does.Match("山田商事\s+T001\s+30,000\s+みずほ銀行"))
            ' the header rule (prtLine(5, 20, 1180), 1/100 inch) runs from 0.2 to 11.8 inches, as the text beside it does
            Assert.That(LongestRule(t), [Is].EqualTo({14, 850}).Within(3))
        End Using
    End Sub

    ''' <summary>
    ''' Where the longest horizontal line of the newest PDF printed since a time runs: its left and right ends in
    ''' points, from page 1 rendered at 72 dpi by pdftoppm.
    ''' </summary>
    Private Shared Function LongestRule(ByVal since As DateTime) As Integer()
        Dim dirs = {"/var/spool/cups-pdf/ANONYMOUS", Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")}
        Dim pdf = dirs.Where(Function(x) Directory.Exists(x)).SelectMany(Function(x) New DirectoryInfo(x).GetFiles("*.pdf")).
            Where(Function(x) x.LastWriteTime >= since.AddSeconds(-1)).OrderBy(Function(x) x.LastWriteTime).Last()
        Dim pgm = Path.Combine(Path.GetTempPath(), "artemis_rule_" & Guid.NewGuid().ToString("N"))
        Process.Start(New ProcessStartInfo("pdftoppm", "-r 72 -gray -f 1 -l 1 -singlefile """ & pdf.FullName & """ " & pgm) With {.UseShellExecute = False, .RedirectStandardError = True}).WaitForExit()
        Dim bytes = File.ReadAllBytes(pgm & ".pgm")
        Dim head = Text.Encoding.ASCII.GetString(bytes, 0, 20).Split({" "c, vbLf(0)}, StringSplitOptions.RemoveEmptyEntries)
        Dim w = CInt(head(1)), h = CInt(head(2))
        Dim start = bytes.Length - w * h
        Dim best = {0, -1}
        For y = 0 To h - 1
            Dim x0 = -1
            For x = 0 To w
                Dim dark = x < w AndAlso bytes(start + y * w + x) < 128
                If dark AndAlso x0 < 0 Then x0 = x
                If Not dark AndAlso x0 >= 0 Then
                    If x - 1 - x0 > best(1) - best(0) Then best = {x0, x - 1}
                    x0 = -1
                End If
            Next
        Next
        Return best
    End Function

    <Test>
    Public Sub ShSyohinTotalsPurchasesPerProductForTheMonthAndTheYear()
        Seed()
        TestDb.Exec("insert into FS40 values('001','ネジ類')")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim f = Open(App.Forms.frmshSyohin)
            Pick(f.cmbNen, "2026")
            Pick(f.cmbMonth, "11")
            Tool(f.ToolStrip, "検索").PerformClick()
            ' month qty/amount, cumulated from the fiscal year's start (April) qty/amount; category and grand totals
            Assert.That(Rows(f.syView), [Is].EqualTo(New String() {
                "P001|ボルト|3|3,000|13|13,000",
                "P002|ナット|5|10,000|5|10,000",
                "|(001ネジ類)||13,000||23,000",
                "|◆◇　合計　◇◆||13,000||23,000"}))
            Dim t = DateTime.Now
            Tool(f.ToolStrip, "印刷").PerformClick()
            Assert.That(Pdf(t, "商品仕入管理表"), Does.Match("P002\s+ナット\s+5\s+10,000\s+5\s+10,000"))
        End Using
    End Sub

    <Test>
    Public Sub PayableBalanceNetsReturnsAndDropsSettledNotes()
        Seed()
        ' S002 returns one bolt (kind 2, with its slip tax), and the note of S001 is settled
        TestDb.Exec(Row("3", "2", "2026/11/16", 6, 1, "S002", "P001", "ボルト", "1", 1, 1000, 1000, " ", "  "))
        TestDb.Exec(Row("3", "2", "2026/11/16", 6, 2, "S002", "zeicode", "消費税", "1", 0, 0, 100, " ", "  "))
        TestDb.Exec("update FS50 set FS50260 = '1' where FS50010 = '4' and FS50020 = '5'")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim f = Open(App.Forms.frmKaikake)
            Pick(f.cmbNen, "2026")
            Pick(f.cmbMonth, "11")
            Tool(f.ToolStrip, "検索").PerformClick()
            Assert.That(Rows(f.kaiView)(1), [Is].EqualTo("S002|鈴木工業|0|0|0|2,000|200|2,200|翌月末|伝"))
            Tool(f.ToolStrip, "プレビュー").PerformClick()
            ' a settled note is still a payment but no longer an open note
            Assert.That(Preview(), Does.Contain("当月残高=42,000" & vbTab & "手形残=0" & vbTab & "債務総額=42,000"))
        End Using
    End Sub

    <Test>
    Public Sub DueDatesFollowTheTermsAndTheNoteDueDay()
        ' terms: first digit months ahead, then the day (31 = month end, February of a leap year too)
        Assert.That(dateNyu("2026", "11", "131"), [Is].EqualTo("2026/12/31"))
        Assert.That(dateNyu("2026", "11", "020"), [Is].EqualTo("2026/11/20"))
        Assert.That(dateNyu("2027", "12", "210"), [Is].EqualTo("2028/02/10"))
        Assert.That(dateNyu("2028", "01", "131"), [Is].EqualTo("2028/02/29"))
        ' only the notes due on the chosen day are settled
        Seed()
        Payment(7, "2026/11/21", "S002", "5", 5000, "T002", "2026/12/26")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim inp = Open(App.Forms.frmTegINP)
            inp.opShi.Checked = True
            Pick(inp.cmbNen, "2026")
            Pick(inp.cmbMonth, "12")
            Pick(inp.cmbDay, "25")
            Tool(inp.ToolStrip, "検索").PerformClick()
            Tool(inp.ToolStrip, "更新").PerformClick()
            Dim prt = Open(App.Forms.frmTegPRT)
            Pick(prt.cmbTeg, "支払手形")
            Tool(prt.ToolStrip, "検索").PerformClick()
            Assert.That(Rows(prt.mkView), [Is].EqualTo(New String() {"2026/12/26|2026/11/21|7|鈴木工業|T002|5,000|みずほ銀行| "}))
        End Using
    End Sub

End Class
