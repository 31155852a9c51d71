Option Strict Off

Imports System.Reflection

''' <summary>Slip entry (伝票入力): frmInpDen as the menu opens it, with its pickers, search, calendar, calculator and delivery note.</summary>
<TestFixture>
Public Class SlipTests

    ''' <summary>Yes to every question the program asks.</summary>
    Private Shared ReadOnly Yes() As DialogResult = Enumerable.Repeat(DialogResult.Yes, 30).ToArray()

    ''' <summary>Staff, a customer, a supplier, a category, two products, remarks of each slip kind and a bank, as the master forms store them.</summary>
    Private Shared Sub Masters()
        ' Every insert gives values for all of a table's columns in column order without naming
        ' them, so any change to a master table's columns must be mirrored here.
        TestDb.Exec("insert into FS41 values('001','001','担当一郎')")
        ' Customer T001 has '1' as its fourth value; the rounding test adds T002 and T003 with '2'
        ' and '3' there, and their results show this value picks half-up, truncation or rounding
        ' up of the tax.
        TestDb.Exec("insert into FT10 values('T001','001','1','1','000','山田商店','ﾔﾏﾀﾞｼｮｳﾃﾝ','100-0001','東京都千代田区','1-1','03-1111-1111','','','31','131','1',0)")
        TestDb.Exec("insert into FS10 values('S001','001','1','1','000','鈴木製作所','ｽｽﾞｷ','200-0002','横浜市','2-2','045-222-2222','','','20','120','1',0)")
        TestDb.Exec("insert into FS40 values('001','文具')")
        ' P001's 120 is the price a sales line takes when none is typed, as the sales totals below
        ' show; P002's 250 and 150 serve likewise as its sales and purchase prices.
        TestDb.Exec("insert into FS30 values('P001','001','ボールペン','ﾎﾞｰﾙﾍﾟﾝ','黒','本',120,70,0,'1','A-1','0','')")
        TestDb.Exec("insert into FS30 values('P002','001','ノート','ﾉｰﾄ','A4','冊',250,150,0,'1','A-2','0','')")
        TestDb.Exec("insert into FS48 values('1','毎度ありがとうございます')")
        TestDb.Exec("insert into FS48 values('2','11月分入金')")
        TestDb.Exec("insert into FS48 values('3','定期仕入')")
        TestDb.Exec("insert into FS48 values('4','11月分支払')")
        TestDb.Exec("insert into BANK values('001','みずほ銀行')")
    End Sub

    ''' <summary>Opens 伝票入力 from the main window's menu.</summary>
    Private Shared Function OpenSlips() As frmInpDen
        ' The main window is shown and its messages pumped before the menu click, so the slip form
        ' opens as a child of a live window.
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.Pump(50)
        Ui.MenuItem(main.MenuStrip.Items, "伝票入力").PerformClick()
        Ui.Pump(100)
        Return App.Forms.frmInpDen
    End Function

    ''' <summary>
    ''' The On* methods are protected, so reflection is the only way to raise them from outside the
    ''' control; a misspelt handler name makes GetMethod return Nothing and the Invoke call then
    ''' throws. The pump lets whatever the handler queued run before the test reads the form.
    ''' </summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal handler As String, ByVal e As EventArgs)
        GetType(Control).GetMethod(handler, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {e})
        Ui.Pump(30)
    End Sub

    ''' <summary>Presses a key in a control, as the user's keyboard does.</summary>
    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        ' Focus comes first so the form sees the key in the control that has focus; only KeyDown
        ' is raised, never KeyPress or KeyUp.
        c.Focus()
        Raise(c, "OnKeyDown", New KeyEventArgs(k))
    End Sub

    ''' <summary>Types a value into a text box of a slip page and confirms it with Enter.</summary>
    Private Shared Sub Enter(ByVal page As TabPage, ByVal name As String, ByVal value As String)
        ' Setting Text raises the box's own change handling before Enter is pressed, matching what
        ' typing followed by Enter does.
        page.Controls(name).Text = value
        Key(page.Controls(name), Keys.Enter)
    End Sub

    ''' <summary>Clicks a slip tab as the user does (the form acts on the tab's Click).</summary>
    Private Shared Sub Tab(ByVal f As frmInpDen, ByVal index As Integer)
        ' Changing SelectedIndex alone is not enough; the tab's Click must also be raised for the
        ' form to switch slip kind.
        f.DenTab.SelectedIndex = index
        Raise(f.DenTab, "OnClick", EventArgs.Empty)
    End Sub

    Private Shared Sub Partner(ByVal f As frmInpDen, ByVal code As String)
        ' Enter on the partner code makes the form look the partner up, filling txtTrName and
        ' enabling the lines.
        f.txtTrCode.Text = code
        Key(f.txtTrCode, Keys.Enter)
    End Sub

    ''' <summary>Enters a sales line: product code, quantity, then the price the product brings.</summary>
    Private Shared Sub SaleLine(ByVal f As frmInpDen, ByVal row As Integer, ByVal product As String, ByVal qty As String, Optional ByVal price As String = Nothing)
        Enter(f.uriPage, "uriSyCode" & row, product)
        Enter(f.uriPage, "uriSu" & row, qty)
        ' When no price is given, the product's own price stays in the box; Enter is pressed on
        ' the price box in both cases, and the line amount and totals checked after this call
        ' depend on it.
        If price IsNot Nothing Then f.uriPage.Controls("uriTanka" & row).Text = price
        Key(f.uriPage.Controls("uriTanka" & row), Keys.Enter)
    End Sub

    Private Shared Sub Save(ByVal f As frmInpDen)
        ' The save runs on the click, including its message boxes; the pump lets anything it
        ' queued finish before rows are read.
        f.btnSave.PerformClick()
        Ui.Pump(50)
    End Sub

    Private Shared Function Tool(ByVal f As frmInpDen, ByVal text As String) As ToolStripItem
        ' The match is a prefix of the item's text, and the first item in toolbar order wins;
        ' First throws when no item starts with the text.
        Return f.ToolStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith(text))
    End Function

    ''' <summary>The rows a query returns, each as its fields joined by "|".</summary>
    Private Shared Function Rows(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        ' Each call opens its own DAO connection to the program's database and closes it at the
        ' end, so rows written by the form are read without sharing its connection.
        Dim db = New DAO.DBEngine().OpenDatabase(FETCHCLS.DBNAME(), False, False, "")
        Dim rs = db.OpenRecordset(sql)
        Do While Not rs.EOF
            Dim parts As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                ' CStr turns each field into text, so numbers appear without separators, for
                ' example 2074, and blank fields come through as the spaces seen in the expected
                ' rows.
                parts.Add(CStr(rs.Fields(i).Value))
            Next
            list.Add(String.Join("|", parts))
            rs.MoveNext()
        Loop
        rs.Close()
        db.Close()
        Return list
    End Function

    ''' <summary>Answers a modal form (ShowDialog) with the given action once it is shown.</summary>
    Private Class Modal
        Implements IDisposable
        ''' <summary>
        ''' A forms timer ticks on the UI thread, and ShowDialog's modal loop keeps pumping
        ''' messages, so the tick can reach the dialog that blocks the test's call.
        ''' </summary>
        Private WithEvents tick As New Timer With {.Interval = 50}
        Private ReadOnly act As Action(Of Form)
        Private ReadOnly typeName As String
        Public Sub New(ByVal typeName As String, ByVal act As Action(Of Form))
            Me.typeName = typeName
            Me.act = act
            tick.Start()
        End Sub
        Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
            ' The open forms are copied to a list first, because the action may close a form and
            ' alter Application.OpenForms during the loop.
            For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                If f.GetType().Name = typeName AndAlso f.Visible AndAlso f.Modal Then
                    ' The timer stops before the action, so a dialog that stays open while the
                    ' action runs is not acted on a second time by the next tick.
                    tick.Stop()
                    act(f)
                End If
            Next
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Stopping before disposing keeps a late tick from running the action after the Using
            ' block ends.
            tick.Stop()
            tick.Dispose()
        End Sub
    End Class

    <TearDown>
    Public Sub CloseForms()
        ' MdiChildren returns an array, so disposing children inside the loop does not disturb it;
        ' only windows inside the main window are closed, not the main window itself.
        For Each f In App.Forms.MellaVex.MdiChildren
            f.Dispose()
        Next
        ' finalize the disposed forms' GDI+ objects now, while this thread waits (libgdiplus is not safe
        ' against a finalizer freeing fonts while the UI thread uses them)
        GC.Collect()
        GC.WaitForPendingFinalizers()
    End Sub

    ' ---- one test per job ----

    <Test>
    Public Sub SalesSlipWithTwoLinesIsSavedWithItsTotalsTaxAndLastPrices()
        TestDb.Fresh()
        Masters()
        ' Dialogs answers the program's message boxes from the given answers and records their
        ' texts, which dlg.Text and dlg.Shown read afterwards.
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Partner(f, "T001")
            Assert.That(f.txtTrName.Text, [Is].EqualTo("山田商店"))
            SaleLine(f, 1, "P001", "10")
            SaleLine(f, 2, "P002", "3", "240")
            Assert.That({f.uriSkei.Text, f.uriZei.Text, f.uriGkei.Text}, [Is].EqualTo({"1,920", "154", "2,074"}))
            Save(f)
            Assert.That(dlg.Text, Does.Contain("伝票書込みを実行します"))
            ' Besides the two product lines, the slip stores a third row whose amount is the tax
            ' 154 and a row numbered 99 that holds the total 2074.
            Assert.That(Rows("select FS50010,FS50050,FS50060,FS50070,FS50120,FS50180,FS50190,FS50200 from FS50 order by FS50060"), [Is].EqualTo({
                "1|1|1|T001|P001|10|120|1200", "1|1|2|T001|P002|3|240|720", "1|1|3|T001|zeicode|0|0|154", "1|1|99|T001| |0|0|2074"}))
            ' FT47 keeps the price last charged to this customer for each product: 240 for P002,
            ' not its list price 250.
            Assert.That(Rows("select FT47010,FT47020,FT47040 from FT47 order by FT47020"), [Is].EqualTo({"T001|P001|120", "T001|P002|240"}))
            ' the form is cleared for the next slip, which takes the next number
            Assert.That(f.uriPage.Controls("uriSyCode1").Text, [Is].Empty)
            ' After a save, the slip number moves to the next value from the counter, here 2.
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(2))
        End Using
    End Sub

    <Test>
    Public Sub ReceiptSlipWithANoteTakesRemarkDueDateAndBankFromThePickers()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 1)
            ' The tab's Click switches the form to the receipt kind, which the window title
            ' reflects.
            Assert.That(f.Text, [Is].EqualTo("【入金伝票】"))
            Partner(f, "T001")
            ' F1 on a remark box opens the remark picker; OK with its first selection puts in
            ' 11月分入金, the remark inserted under key '2', as the saved row shows.
            Key(f.nyuPage.Controls("nyuBikoh1"), Keys.F1)
            App.Forms.frmBikoSelect.btnOk.PerformClick()
            Enter(f.nyuPage, "nyuKin1", "10000")
            f.nyuPage.Controls("nyuKin5").Text = "50,000"
            ' Double-clicking the due date opens the date form, whose OK writes the picked date
            ' into the box as yyyy/MM/dd.
            Raise(f.nyuTgDate, "OnDoubleClick", EventArgs.Empty)
            App.Forms.frmTgDate.dtpTgDate.Value = New Date(2027, 3, 31)
            App.Forms.frmTgDate.btnOk.PerformClick()
            Assert.That(f.nyuTgDate.Text, [Is].EqualTo("2027/03/31"))
            f.nyuTgNo.Text = "A-123"
            Raise(f.nyuTgBkName, "OnDoubleClick", EventArgs.Empty)
            App.Forms.frmBankSelect.btnOk.PerformClick()
            Save(f)
            ' The total row numbered 99 holds 10000 + 50000 = 60000.
            Assert.That(Rows("select FS50010,FS50020,FS50060,FS50120,FS50140,FS50200,FS50230,FS50240 from FS50 order by FS50060"), [Is].EqualTo({
                "2|1|1| | |10000|11月分入金| ", "2|5|2|A-123|みずほ銀行|50000| |2027/03/31", "2|1|99| | |60000|  |  "}))
        End Using
    End Sub

    <Test>
    Public Sub PurchaseSlipTakesPartnerAndProductFromThePickers()
        TestDb.Fresh()
        Masters()
        ' A second supplier whose kana reading starts with ワ is added, so it appears under the
        ' last kana row of the picker.
        TestDb.Exec("insert into FS10 values('S002','001','1','1','000','渡辺商店','ワタナベ','','','','','','','20','120','1',0)")
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 2)
            Key(f.txtTrCode, Keys.F1)
            ' the last kana row, ワ～ン, lists the suppliers read from ワ
            App.Forms.frmTkSelect.tkTab.SelectedIndex = 1
            App.Forms.frmTkSelect.cmbKana.SelectedIndex = 10
            Assert.That(App.Forms.frmTkSelect.kanalist.Items.Cast(Of Object)().Select(Function(x) x.ToString()), Has.Some.Contains("渡辺商店"))
            App.Forms.frmTkSelect.tkTab.SelectedIndex = 0
            ' The first entry of the list page is S001, the only supplier before S002 in code
            ' order, and OK fills in its name.
            App.Forms.frmTkSelect.kenlist.SelectedIndex = 0
            App.Forms.frmTkSelect.btnOk.PerformClick()
            Assert.That(f.txtTrName.Text, [Is].EqualTo("鈴木製作所"))
            Key(f.shiPage.Controls("shiSyCode1"), Keys.F1)
            ' Index 1 in the product list is P002, so the line takes ノート.
            App.Forms.frmSySelect.kenlist.SelectedIndex = 1
            App.Forms.frmSySelect.btnOk.PerformClick()
            Assert.That(f.shiPage.Controls("shiSyName1").Text, [Is].EqualTo("ノート"))
            Enter(f.shiPage, "shiSu1", "20")
            ' Pressing Enter on the price without typing keeps P002's purchase price 150, so the
            ' line is 20 x 150 = 3000, the tax 8% of that is 240 and the total 3240.
            Key(f.shiPage.Controls("shiTanka1"), Keys.Enter)
            Save(f)
            Assert.That(Rows("select FS50010,FS50060,FS50070,FS50120,FS50180,FS50190,FS50200 from FS50 order by FS50060"), [Is].EqualTo({
                "3|1|S001|P002|20|150|3000", "3|2|S001|zeicode|0|0|240", "3|99|S001|合計|0|0|3240"}))
            ' FS47 keeps the last purchase price per supplier and product, the purchase-side
            ' counterpart of FT47.
            Assert.That(Rows("select FS47010,FS47020,FS47040 from FS47"), [Is].EqualTo({"S001|P002|150"}))
        End Using
    End Sub

    <Test>
    Public Sub PurchaseSlipWithATypedSupplierCodeGetsItsAmountTaxAndTotal()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 2)
            Partner(f, "S001")
            Enter(f.shiPage, "shiSyCode1", "P002")
            Enter(f.shiPage, "shiSu1", "20")
            Key(f.shiPage.Controls("shiTanka1"), Keys.Enter)
            ' The line amount is 20 x 150 = 3,000, the tax 240 and the total 3,240, shown with
            ' thousands separators on the form.
            Assert.That({f.shiPage.Controls("shiKin1").Text, f.shiSkei.Text, f.shiZei.Text, f.shiGkei.Text}, [Is].EqualTo({"3,000", "3,000", "240", "3,240"}))
            ' Typing the supplier code and the line raises no message box at all.
            Assert.That(dlg.Shown, [Is].Empty)
        End Using
    End Sub

    <Test>
    Public Sub PaymentSlipIsSaved()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 3)
            Partner(f, "S001")
            Enter(f.harPage, "harKin2", "30000")
            Save(f)
            Assert.That(Rows("select FS50010,FS50020,FS50060,FS50070,FS50200 from FS50 order by FS50060"), [Is].EqualTo({
                "4|2|1|S001|30000", "4|2|99|S001|30000"}))
        End Using
    End Sub

    <Test>
    Public Sub ToolbarMovesToThePreviousFirstNextAndLastSlip()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            ' Three sales slips, numbered 1 to 3, each with a single line whose quantity equals
            ' its number, so the quantity shows which slip is loaded.
            For Each q In {"1", "2", "3"}
                Partner(f, "T001")
                SaleLine(f, 1, "P001", q)
                Save(f)
            Next
            Dim shown = Function() CLng(f.txtDenNo.Text) & ":" & f.uriPage.Controls("uriSu1").Text
            ' After the last save the form shows the new number 4, so 前 loads slip 3.
            Tool(f, "前").PerformClick()
            Assert.That(shown(), [Is].EqualTo("3:3"))
            Tool(f, "先頭").PerformClick()
            Assert.That(shown(), [Is].EqualTo("1:1"))
            Tool(f, "次").PerformClick()
            Assert.That(shown(), [Is].EqualTo("2:2"))
            Tool(f, "最後").PerformClick()
            Assert.That(shown(), [Is].EqualTo("3:3"))
            Assert.That(dlg.Text, Does.Not.Contain("この方向にはデータがありません"))
            ' At the last slip, going forward finds no slip and shows the "no data in this
            ' direction" message instead.
            f.btnNext.PerformClick()
            Assert.That(dlg.Shown.Last(), Does.Contain("この方向にはデータがありません"))
        End Using
    End Sub

    <Test>
    Public Sub SearchListsTheSlipsFindsOneByNumberLoadsOneAndCopiesIt()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            Partner(f, "T001") : SaleLine(f, 1, "P002", "2") : Save(f)
            Tool(f, "検索").PerformClick()
            Ui.Pump(50)
            Dim s = App.Forms.frmDenSearch
            Assert.That(s.MdiParent, [Is].SameAs(App.Forms.MellaVex))
            ' Each entry is compared from its twelfth character on; 130 is 120 plus its tax 10,
            ' and 540 is 2 x 250 = 500 plus 40.
            Assert.That(s.dlist.Items.Cast(Of String).Select(Function(i) i.Substring(11)), [Is].EqualTo({"000001 売上        130 山田商店", "000002 売上        540 山田商店"}))
            ' by number: the slip, or a message when there is none
            s.txtDenNo.Text = "1"
            s.btnSearch.PerformClick()
            Ui.Pump(30)
            Assert.That(CLng(f.txtDenNo.Text) & ":" & f.uriPage.Controls("uriSyCode1").Text, [Is].EqualTo("1:P001"))
            ' tax at the slip's own date (8%), as the list shows it
            Assert.That(f.uriPage.Controls("uriZei").Text & ":" & f.uriPage.Controls("uriGkei").Text, [Is].EqualTo("10:130"))
            ' A number with no slip leaves the shown slip as it was and only shows the message.
            s.txtDenNo.Text = "9"
            s.btnSearch.PerformClick()
            Assert.That(dlg.Shown.Last(), Does.Contain("指定された伝票がありません"))
            ' Selecting a row in the list loads that slip into the slip form at once.
            s.dlist.SelectedIndex = 1
            Ui.Pump(30)
            Assert.That(CLng(f.txtDenNo.Text) & ":" & f.uriPage.Controls("uriSyCode1").Text, [Is].EqualTo("2:P002"))
            ' 伝票複写: the same slip under a new number, saved as a new slip
            Raise(s.chkCopy, "OnClick", EventArgs.Empty)
            ' With the copy box ticked, Enter on the list loads the selected slip 2 under the next
            ' free number, 3.
            Key(s.dlist, Keys.Enter)
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(3))
            Save(f)
            ' After the copy is saved, slips 1, 2 and 3 each have a first line, and slip 3 repeats
            ' slip 2's product and quantity.
            Assert.That(Rows("select FS50050,FS50120,FS50180 from FS50 where FS50060 = 1 order by FS50050"), [Is].EqualTo({"1|P001|1", "2|P002|2", "3|P002|2"}))
            ' 伝票複写 on the 取引先 page copies the row selected in that page's list
            Tool(f, "検索").PerformClick()
            Ui.Pump(50)
            s = App.Forms.frmDenSearch
            s.dlist.SelectedIndex = 2
            s.selPage.SelectedIndex = 1
            ' The partner page's first row is slip 1, so the copy shows P001 under the next free
            ' number, 4.
            s.tklist.SelectedIndex = 0
            Ui.Pump(30)
            Raise(s.chkCopy, "OnClick", EventArgs.Empty)
            Assert.That(CLng(f.txtDenNo.Text) & ":" & f.uriPage.Controls("uriSyCode1").Text, [Is].EqualTo("4:P001"))
            Key(s.tklist, Keys.Enter)
        End Using
    End Sub

    <Test>
    Public Sub ClearEmptiesTheSlip()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Partner(f, "T001")
            SaleLine(f, 1, "P001", "5")
            ' The clear confirmation is answered Yes, which empties the lines but keeps the slip
            ' number, since nothing was saved.
            f.btnClear.PerformClick()
            Assert.That(dlg.Text, Does.Contain("売上伝票をクリアします"))
            Assert.That(f.uriPage.Controls("uriSyCode1").Text, [Is].Empty)
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(1))
            ' Clearing writes nothing to FS50.
            Assert.That(Rows("select count(*) from FS50"), [Is].EqualTo({"0"}))
        End Using
    End Sub

    <Test>
    Public Sub DeleteRemovesTheShownSlip()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            Partner(f, "T001") : SaleLine(f, 1, "P002", "2") : Save(f)
            ' btnBackAll loads the first slip, number 1, which the delete then removes.
            f.btnBackAll.PerformClick()
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(1))
            Tool(f, "削除").PerformClick()
            Assert.That(dlg.Shown.Last(), Does.Contain("売上伝票を削除します"))
            ' Only slip 2's rows remain after the delete.
            Assert.That(Rows("select distinct FS50050 from FS50"), [Is].EqualTo({"2"}))
            ' the form shows the next new number, so the next save cannot overwrite slip 2
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(3))
        End Using
    End Sub

    <Test>
    Public Sub SavingWithoutAPartnerShowsTheMessageAndSavesNothing()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Save(f)
            ' The save stops at the partner check before any row is written.
            Assert.That(dlg.Text, Does.Contain("取引先コードが入力されていません。"))
            Assert.That(Rows("select count(*) from FS50"), [Is].EqualTo({"0"}))
            ' The counter in FD00020 stays at 0, so a refused save uses up no slip number.
            Assert.That(Rows("select FD00020 from FD00"), [Is].EqualTo({"0"}))
        End Using
    End Sub

    <Test>
    Public Sub RightClickOpensTheCalculatorInsideTheSlip()
        TestDb.Fresh()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            ' A right mouse click on the slip form opens the calculator as a child control of the
            ' form rather than as a separate window.
            Raise(f, "OnMouseClick", New MouseEventArgs(MouseButtons.Right, 1, 10, 10, 0))
            Dim c = App.Forms.frmCalc
            Assert.That(c.Parent, [Is].SameAs(f))
            Assert.That(c.Visible, [Is].True)
            c.cmd1.PerformClick() : c.cmd2.PerformClick() : c.cmdMul.PerformClick() : c.cmd3.PerformClick() : c.cmdEq.PerformClick()
            ' 12 x 3 = 36; only the start of the answer box is checked.
            Assert.That(c.txtAns.Text, Does.StartWith("36"))
            ' a digit after = starts a new calculation: 4 + 1 = 5
            c.cmd4.PerformClick() : c.cmdAdd.PerformClick() : c.cmd1.PerformClick() : c.cmdEq.PerformClick()
            Assert.That(c.txtAns.Text, [Is].EqualTo("5"))
        End Using
    End Sub

    <Test>
    Public Sub CalendarSetsTheSlipDate()
        TestDb.Fresh()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            ' The Modal helper answers the calendar's ShowDialog, which would otherwise block the
            ' toolbar click; leaving the Using block stops its timer.
            Using m As New Modal("frmCalend", Sub(c)
                                                  CType(c, frmCalend).dtpDenDate.Value = New Date(2026, 2, 14)
                                                  CType(c, frmCalend).btnOk.PerformClick()
                                              End Sub)
                Tool(f, "カレンダー").PerformClick()
            End Using
            Assert.That(f.cmbNen.Text & "/" & f.cmbMonth.Text & "/" & f.cmbDay.Text, [Is].EqualTo("2026/02/14"))
            ' February 2026 has 28 days, so the day box is refilled to match the picked month.
            Assert.That(f.cmbDay.Items.Count, [Is].EqualTo(28))
        End Using
    End Sub

    <Test>
    Public Sub DeliveryNotePreviewShowsTheSlipsLines()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            ' The print box is ticked through its Click, which the form acts on; the preview box
            ' only needs Checked.
            Raise(f.chkPrint, "OnClick", EventArgs.Empty)
            f.chkPreview.Checked = True
            Partner(f, "T001")
            SaleLine(f, 1, "P001", "10")
            SaleLine(f, 2, "P002", "3")
            Save(f)
            Dim p = App.Forms.frmDenPrint
            Assert.That(p.Parent, [Is].SameAs(f))
            ' The title carries the slip number padded to nine digits.
            Assert.That(p.Text, [Is].EqualTo("【納品書】No;000000001"))
            Dim text = p.納品AxFBRX.PreviewText
            Assert.That(text, Does.Contain("商品名1: ボールペン"))
            Assert.That(text, Does.Contain("商品名2: ノート"))
            Assert.That(text, Does.Contain("合計: 2106"))
            p.btnCan.PerformClick()
            ' Cancel closes the preview and disposes it.
            Assert.That(p.IsDisposed, [Is].True)
        End Using
    End Sub


    <Test>
    Public Sub DeliveryNoteAndReceiptArePrinted()
        TestDb.Fresh()
        Masters()
        ' The files already in the output folder are listed first, so only those written by this
        ' save are counted.
        Dim before = Directory.GetFiles(OutputFolder.Folder)
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Raise(f.chkPrint, "OnClick", EventArgs.Empty)
            f.chkJyuryo.Checked = True
            Partner(f, "T001")
            SaleLine(f, 1, "P001", "10")
            Save(f)
        End Using
        Dim printed = Directory.GetFiles(OutputFolder.Folder).Except(before).Select(Function(p) File.ReadAllText(p)).ToList()
        ' Ticking the receipt box makes the save print two documents, the delivery note and the
        ' goods receipt.
        Assert.That(printed.Count, [Is].EqualTo(2))
        Assert.That(printed.Single(Function(t) t.StartsWith("納品書プリンタ出力")), Does.Contain("商品名1: ボールペン"))
        Assert.That(printed.Single(Function(t) t.StartsWith("物品受領書プリンタ出力")), Does.Contain("得意先名: 山田商店"))
    End Sub

    ' ---- the rules the slips rest on ----

    <Test>
    Public Sub TaxIsRoundedAsThePartnersRoundingKindSays()
        TestDb.Fresh()
        Masters()
        TestDb.Exec("insert into FT10 values('T002','001','1','2','000','切捨商会','ｷﾘｽﾃ','','','','','','','31','131','1',0)")
        TestDb.Exec("insert into FT10 values('T003','001','1','3','000','切上商会','ｷﾘｱｹﾞ','','','','','','','31','131','1',0)")
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Dim taxFor = Function(code As String, price As String)
                             Partner(f, code)
                             SaleLine(f, 1, "P001", "1", price)
                             Return f.uriZei.Text
                         End Function
            ' 1,234 x 8% = 98.72 and 1,231 x 8% = 98.48
            Assert.That(taxFor("T001", "1234"), [Is].EqualTo("99"), "四捨五入")
            Assert.That(taxFor("T001", "1231"), [Is].EqualTo("98"), "四捨五入")
            Assert.That(taxFor("T002", "1234"), [Is].EqualTo("98"), "切捨")
            Assert.That(taxFor("T003", "1231"), [Is].EqualTo("99"), "切上")
            ' a returned item: -1 x 100 at 8% is exactly -8, which rounding up keeps
            SaleLine(f, 1, "P001", "-1", "100")
            ' -1 x 100 = -100, and 8% of it is exactly -8, so rounding up has nothing to change.
            Assert.That(f.uriZei.Text, [Is].EqualTo("-8"), "切上")
        End Using
    End Sub

    <Test>
    Public Sub EachSlipKindIsNumberedFromItsOwnCounter()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            Tab(f, 1)
            ' The receipt tab shows 1 although two sales slips exist, because each kind draws from
            ' its own counter.
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(1))
            Partner(f, "T001") : Enter(f.nyuPage, "nyuKin1", "100") : Save(f)
            ' After two sales and one receipt, FD00 holds 2 in the first counter, 1 in the second
            ' and 0 in the remaining two.
            Assert.That(Rows("select FD00020,FD00030,FD00040,FD00050 from FD00"), [Is].EqualTo({"2|1|0|0"}))
            Assert.That(Rows("select FS50010,FS50050 from FS50 where FS50060 = 99 order by FS50010,FS50050"), [Is].EqualTo({"1|1", "1|2", "2|1"}))
            ' saving a shown slip again rewrites it under its own number
            Tab(f, 0)
            ' The form shows the next new number, 3, so 前 loads slip 2, whose quantity is then
            ' changed to 4.
            Tool(f, "前").PerformClick()
            f.uriPage.Controls("uriSu1").Text = "4"
            Key(f.uriPage.Controls("uriSu1"), Keys.Enter)
            Key(f.uriPage.Controls("uriTanka1"), Keys.Enter)
            Save(f)
            Assert.That(dlg.Shown.Last(), Does.Contain("伝票上書き"))
            ' Slip 2 is rewritten in place with quantity 4, and slip 1 is untouched.
            Assert.That(Rows("select FS50050,FS50180 from FS50 where FS50010 = '1' and FS50060 = 1 order by FS50050"), [Is].EqualTo({"1|1", "2|4"}))
            ' Rewriting a slip leaves its counter at 2.
            Assert.That(Rows("select FD00020 from FD00"), [Is].EqualTo({"2"}))
        End Using
    End Sub

    <Test>
    Public Sub SlipsInAnInvoicedPeriodAreRefusedUnlessForced()
        TestDb.Fresh()
        Masters()
        ' the customer has sales five months back and today; the months in between are invoiced
        Dim first = Date.Today.AddMonths(-5).ToString("yyyy/MM/") & "10"
        Dim old = Date.Today.AddMonths(-4).ToString("yyyy/MM/") & "10"
        ' The year, month and day boxes are set one after another through the program's own
        ' helpers, as the slip date is kept in these three boxes.
        Dim setDate = Sub(f As frmInpDen, d As String)
                          setNen(f.cmbNen, d, True) : setMdate(f.cmbMonth, d, True) : setDay(f.cmbDay, d)
                      End Sub
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            setDate(f, first)
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            setDate(f, Date.Today.ToString("yyyy/MM/dd"))
            Partner(f, "T001") : SaleLine(f, 1, "P001", "1") : Save(f)
            Assert.That(dlg.Text, Does.Not.Contain("請求書発行済み伝票です"))
        End Using
        ' The first answer confirms the save; the second, No, declines the invoiced-period
        ' question, so nothing is written for the old date.
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.No)
            Dim f = App.Forms.frmInpDen
            setDate(f, old)
            Partner(f, "T001") : SaleLine(f, 1, "P002", "1") : Save(f)
            Assert.That(dlg.Shown.Last(), Does.Contain("請求書発行済み伝票です"))
            ' "old" has the yyyy/MM/dd form, the form in which FS50040 holds the slip date, so the
            ' count is 0 only if the refused save wrote nothing.
            Assert.That(Rows("select count(*) from FS50 where FS50040 = '" & old & "'"), [Is].EqualTo({"0"}))
        End Using
        Using dlg As New Dialogs(Yes)
            ' 「はい」 forces the write
            Save(App.Forms.frmInpDen)
            ' Saving again with Yes throughout writes the slip for the old date, whose total row
            ' is counted here.
            Assert.That(Rows("select count(*) from FS50 where FS50040 = '" & old & "' and FS50060 = 99"), [Is].EqualTo({"1"}))
        End Using
        Using dlg As New Dialogs(DialogResult.No)
            Dim f = App.Forms.frmInpDen
            ' The form shows number 4 after the forced save, so btnBack loads slip 3, the one in
            ' the invoiced period.
            f.btnBack.PerformClick()
            Assert.That(CLng(f.txtDenNo.Text), [Is].EqualTo(3))
            f.btnDel.PerformClick()
            Assert.That(dlg.Text, Does.Contain("請求書発行済み伝票です"))
            Assert.That(dlg.Text, Does.Not.Contain("削除します"))
            ' Slip 3 keeps its three rows (line, tax and total) because No declined the
            ' invoiced-period question before the delete confirmation came up.
            Assert.That(Rows("select count(*) from FS50 where FS50050 = 3"), [Is].EqualTo({"3"}))
        End Using
    End Sub

End Class
