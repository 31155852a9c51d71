Option Strict Off

Imports System.Reflection

''' <summary>Slip entry (伝票入力): frmInpDen as the menu opens it, with its pickers, print and search.</summary>
<TestFixture>
Public Class SlipTests

    ''' <summary>A customer, a supplier, staff, a category, two products, a remark and a bank, as the master forms store them.</summary>
    ''' <summary>Yes to every question the program asks.</summary>
    Private Shared ReadOnly Yes() As DialogResult = Enumerable.Repeat(DialogResult.Yes, 20).ToArray()

    Private Shared Sub Masters()
        TestDb.Exec("insert into FS41 values('001','001','担当一郎')")
        TestDb.Exec("insert into FT10 values('T001','001','1','1','000','山田商店','ﾔﾏﾀﾞｼｮｳﾃﾝ','100-0001','東京都千代田区','1-1','03-1111-1111','','','31','131','1',0)")
        TestDb.Exec("insert into FS10 values('S001','001','1','1','000','鈴木製作所','ｽｽﾞｷ','200-0002','横浜市','2-2','045-222-2222','','','20','120','1',0)")
        TestDb.Exec("insert into FS40 values('001','文具')")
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
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.Pump(100)
        Ui.MenuItem(main.MenuStrip.Items, "伝票入力").PerformClick()
        Ui.Pump(200)
        Return App.Forms.frmInpDen
    End Function

    ''' <summary>Presses a key in a control, as the user's keyboard does.</summary>
    Private Shared Sub Key(ByVal c As Control, ByVal k As Keys)
        c.Focus()
        GetType(Control).GetMethod("OnKeyDown", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {New KeyEventArgs(k)})
        Ui.Pump(30)
    End Sub

    ''' <summary>Types a value into a text box and confirms it with Enter.</summary>
    Private Shared Sub Enter(ByVal f As Form, ByVal page As TabPage, ByVal name As String, ByVal value As String)
        Dim c = page.Controls(name)
        c.Text = value
        Key(c, Keys.Enter)
    End Sub

    Private Shared Function Rows(ByVal sql As String) As List(Of String)
        Dim list As New List(Of String)
        Dim db = New DAO.DBEngine().OpenDatabase(FETCHCLS.DBNAME(), False, False, "")
        Dim rs = db.OpenRecordset(sql)
        Do While Not rs.EOF
            Dim parts As New List(Of String)
            For i = 0 To rs.Fields.Count - 1
                parts.Add(CStr(rs.Fields(i).Value))
            Next
            list.Add(String.Join("|", parts))
            rs.MoveNext()
        Loop
        rs.Close()
        db.Close()
        Return list
    End Function

    <TearDown>
    Public Sub CloseForms()
        For Each f In App.Forms.MellaVex.MdiChildren
            f.Dispose()
        Next
    End Sub


    ''' <summary>Clicks a slip tab as the user does (the form acts on the tab's Click).</summary>
    Private Shared Sub Tab(ByVal f As frmInpDen, ByVal index As Integer)
        f.DenTab.SelectedIndex = index
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(f.DenTab, New Object() {EventArgs.Empty})
        Ui.Pump(50)
    End Sub

    ''' <summary>Double-clicks a control.</summary>
    Private Shared Sub DoubleClick(ByVal c As Control)
        c.Focus()
        GetType(Control).GetMethod("OnDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(c, New Object() {EventArgs.Empty})
        Ui.Pump(50)
    End Sub

    <Test>
    Public Sub ReceiptSlipWithNoteIsSaved()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 1)
            f.txtTrCode.Text = "T001"
            Key(f.txtTrCode, Keys.Enter)
            Key(f.nyuPage.Controls("nyuBikoh1"), Keys.F1)
            App.Forms.frmBikoSelect.btnOk.PerformClick()
            Ui.Pump(50)
            Enter(f, f.nyuPage, "nyuKin1", "10000")
            f.nyuPage.Controls("nyuKin5").Text = "50,000"
            DoubleClick(f.nyuTgDate)
            App.Forms.frmTgDate.tgCalendar.SetDate(New Date(2027, 3, 31))
            App.Forms.frmTgDate.btnOk.PerformClick()
            Ui.Pump(50)
            f.nyuTgNo.Text = "A-123"
            DoubleClick(f.nyuTgBkName)
            App.Forms.frmBankSelect.btnOk.PerformClick()
            Ui.Pump(50)
            f.btnSave.PerformClick()
            Ui.Pump(100)
            Console.WriteLine(dlg.Text)
            For Each r In Rows("select * from FS50 order by FS50060")
                Console.WriteLine(r)
            Next
        End Using
    End Sub


    <Test>
    Public Sub PurchaseSlipFromThePickersIsSaved()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 2)
            Key(f.txtTrCode, Keys.F1)
            App.Forms.frmTkSelect.kenlist.SelectedIndex = 0
            App.Forms.frmTkSelect.btnOk.PerformClick()
            Ui.Pump(50)
            Key(f.shiPage.Controls("shiSyCode1"), Keys.F1)
            App.Forms.frmSySelect.kenlist.SelectedIndex = 1
            App.Forms.frmSySelect.btnOk.PerformClick()
            Ui.Pump(50)
            Enter(f, f.shiPage, "shiSu1", "20")
            Enter(f, f.shiPage, "shiTanka1", "150")
            f.btnSave.PerformClick()
            Ui.Pump(100)
            Console.WriteLine(dlg.Text)
            For Each r In Rows("select * from FS50 order by FS50060") : Console.WriteLine(r) : Next
            For Each r In Rows("select * from FS47") : Console.WriteLine(r) : Next
            For Each r In Rows("select * from FT47") : Console.WriteLine(r) : Next
        End Using
    End Sub

    <Test>
    Public Sub PaymentSlipIsSaved()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            Tab(f, 3)
            f.txtTrCode.Text = "S001"
            Key(f.txtTrCode, Keys.Enter)
            Enter(f, f.harPage, "harKin2", "30000")
            f.btnSave.PerformClick()
            Ui.Pump(100)
            Console.WriteLine(dlg.Text)
            For Each r In Rows("select * from FS50 order by FS50060") : Console.WriteLine(r) : Next
        End Using
    End Sub


    ''' <summary>Enters and saves a sales slip of one product line.</summary>
    Private Shared Sub SaveSale(ByVal f As frmInpDen, ByVal product As String, ByVal qty As String)
        f.txtTrCode.Text = "T001"
        Key(f.txtTrCode, Keys.Enter)
        Enter(f, f.uriPage, "uriSyCode1", product)
        Enter(f, f.uriPage, "uriSu1", qty)
        Key(f.uriPage.Controls("uriTanka1"), Keys.Enter)
        f.btnSave.PerformClick()
        Ui.Pump(50)
    End Sub

    Private Shared Function Tool(ByVal f As frmInpDen, ByVal text As String) As ToolStripItem
        Return f.ToolStrip.Items.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith(text))
    End Function

    <Test>
    Public Sub NavigationSearchAndCopy()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            SaveSale(f, "P001", "1")
            SaveSale(f, "P002", "2")
            SaveSale(f, "P001", "3")
            Console.WriteLine("new: " & f.txtDenNo.Text)
            Tool(f, "前").PerformClick() : Ui.Pump(50)
            Console.WriteLine("prev: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            Tool(f, "先頭").PerformClick() : Ui.Pump(50)
            Console.WriteLine("first: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            Tool(f, "次").PerformClick() : Ui.Pump(50)
            Console.WriteLine("next: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            Tool(f, "最後").PerformClick() : Ui.Pump(50)
            Console.WriteLine("last: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            Tool(f, "次").PerformClick() : Ui.Pump(50)
            Console.WriteLine(dlg.Text)
            Tool(f, "検索").PerformClick() : Ui.Pump(100)
            Dim s = App.Forms.frmDenSearch
            For Each i In s.dlist.Items : Console.WriteLine(i) : Next
            s.dlist.SelectedIndex = 1 : Ui.Pump(50)
            Console.WriteLine("search: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(s.chkCopy, New Object() {EventArgs.Empty})
            Ui.Pump(50)
            Console.WriteLine("copy: " & f.txtDenNo.Text & " " & f.uriPage.Controls("uriSu1").Text)
            Key(s.dlist, Keys.Enter)
            f.btnSave.PerformClick() : Ui.Pump(50)
            Console.WriteLine(dlg.Text)
            For Each r In Rows("select FS50050,FS50060,FS50120,FS50180 from FS50 order by FS50050,FS50060") : Console.WriteLine(r) : Next
        End Using
    End Sub

    <Test>
    Public Sub SalesSlipWithTwoLinesIsSaved()
        TestDb.Fresh()
        Masters()
        Using dlg As New Dialogs(Yes)
            Dim f = OpenSlips()
            f.txtTrCode.Text = "T001"
            Key(f.txtTrCode, Keys.Enter)
            Enter(f, f.uriPage, "uriSyCode1", "P001")
            Enter(f, f.uriPage, "uriSu1", "10")
            Enter(f, f.uriPage, "uriTanka1", "120")
            Enter(f, f.uriPage, "uriSyCode2", "P002")
            Enter(f, f.uriPage, "uriSu2", "3")
            Enter(f, f.uriPage, "uriTanka2", "250")
            f.btnSave.PerformClick()
            Ui.Pump(100)
            Console.WriteLine(dlg.Text)
            Console.WriteLine(f.txtTrName.Text & " / " & f.uriPage.Controls("uriKin1").Text & " / " & f.uriPage.Controls("uriKin2").Text & " / " & f.uriSkei.Text & " / " & f.uriZei.Text & " / " & f.uriGkei.Text & " / " & f.txtDenNo.Text & " / " & f.uriPage.Controls("uriSyCode1").Text)
            Console.WriteLine(Rows("select count(*) from FS50")(0) & " " & FETCHCLS.DBNAME())
            For Each r In Rows("select * from FS50 order by FS50060")
                Console.WriteLine(r)
            Next
        End Using
    End Sub

End Class
