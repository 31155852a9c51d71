Option Strict Off

''' <summary>台帳管理: the master forms, opened from the main window's menu as a user opens them.</summary>
<TestFixture>
Public Class MasterTests

    ''' <summary>Clicks 台帳管理 &gt; item in the main window and returns the MDI child it opened.</summary>
    Private Shared Function Open(Of T As Form)(ByVal ParamArray path() As String) As T
        ' The main window is shown only if hidden, because Show on a visible form is not needed
        ' here.
        Dim main = App.Forms.MellaVex
        If Not main.Visible Then main.Show()
        Ui.Pump(50)
        Ui.MenuItem(main.MenuStrip.Items, path).PerformClick()
        Ui.Pump(100)
        ' Single throws if the click opened no T or if another T was still open. Every test
        ' therefore relies on CloseForms disposing the children after the previous test.
        Return main.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>The form's toolbar button whose text starts with text.</summary>
    Private Shared Function ToolItem(ByVal f As Form, ByVal text As String) As ToolStripItem
        ' StatusStrip derives from ToolStrip, so it is excluded to reach the toolbar. Then the
        ' first item whose text starts with text is taken.
        Return f.Controls.OfType(Of ToolStrip)().First(Function(t) Not TypeOf t Is StatusStrip).Items.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith(text))
    End Function

    ''' <summary>Clicks the form's toolbar button whose text starts with text.</summary>
    Private Shared Sub Tool(ByVal f As Form, ByVal text As String)
        ToolItem(f, text).PerformClick()
        Ui.Pump(50)
    End Sub

    ''' <summary>Raises a control's Click or DoubleClick as a mouse click on it does.</summary>
    Private Shared Sub Raise(ByVal c As Control, ByVal what As String)
        ' Invokes the non-public On-method of Control named after what, such as OnClick or
        ' OnDoubleClick, so the handlers a real mouse action would run are raised.
        GetType(Control).GetMethod("On" & what, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        Ui.Pump(50)
    End Sub

    ''' <summary>Clicks the toolbar's 印刷 &gt; プレビュー (the list through Excel).</summary>
    Private Shared Sub Preview(ByVal f As Form)
        ' Takes the first drop-down button of the form's first ToolStrip. Then it clicks the entry
        ' whose text starts with プレビュー.
        f.Controls.OfType(Of ToolStrip)().First().Items.OfType(Of ToolStripDropDownButton)().First().DropDownItems.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith("プレビュー")).PerformClick()
        Ui.Pump(100)
    End Sub

    ''' <summary>The text of the sheet the Excel stand-in wrote last into output/.</summary>
    Private Shared Function LastSheet() As String
        ' Returns the newest .tsv in output under the program folder, ordered by write time. Last
        ' throws if the folder holds no sheet.
        Return File.ReadAllText(New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("*.tsv").OrderBy(Function(x) x.LastWriteTime).Last().FullName)
    End Function

    <TearDown>
    Public Sub CloseForms()
        ' Every MDI child is disposed after each test, so Open can find exactly one new form of
        ' the type it opens.
        For Each f In App.Forms.MellaVex.MdiChildren
            f.Dispose()
        Next
    End Sub

    <OneTimeTearDown>
    Public Sub CloseMainWindow()
        ' Drops the main window held by App.Forms once all tests in the fixture have run.
        App.Forms.MellaVex = Nothing
    End Sub

    <Test>
    Public Sub ClosingDayIsAddedOfferedToPartnersAndKeptWhileUsed()
        TestDb.Fresh()
        TestDb.Exec("insert into FS41 values('01',' ','佐藤')")
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT42)("台帳管理", "締日設定")
            ' 20 is saved as a closing day, and 末 is saved next alongside it.
            f.shimeday.Text = "20" : Tool(f, "更新")
            f.shimeday.Text = "末" : Tool(f, "更新")
            ' kenlist shows the days in the order they were added, with 末 as a text entry.
            Assert.That(f.kenlist.Items.Cast(Of String)(), [Is].EqualTo({"20", "末"}))
            Dim t = Open(Of frmMT10)("台帳管理", "取引先設定")
            ' The customer form offers '--' plus both closing days.
            Assert.That(t.cmbtkShime.Items.Cast(Of String)(), [Is].EquivalentTo({"--", "20", "末"}))
            t.Dispose()
            ' Inserts a customer row whose closing day is '20', which makes that entry
            ' undeletable.
            TestDb.Exec("insert into FT10(FT10010,FT10020,FT10030,FT10040,FT10050,FT10060,FT10070,FT10080,FT10090,FT10100,FT10110,FT10120,FT10130,FT10140,FT10150,FT10160,FT10170) values('001',' ',' ',' ',' ','得意先',' ',' ',' ',' ',' ',' ',' ','20',' ',' ',0)")
            f.opdel.PerformClick()
            ' Index 0 is 20, the day in use, so the delete is refused and its FS42 row remains.
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("取引先ﾃﾞｰﾀに登録済みの為、削除不可です"))
            Assert.That(FETCHCLS.existCheck("select * from FS42 where FS42010 = '20'"), [Is].True)
            ' Index 1 is 末, which FS42 stores as '31'. It is unused, so that row is deleted.
            f.kenlist.SelectedIndex = 1 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS42 where FS42010 = '31'"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub ClosingDayMustBeADayUpTo28OrMonthEnd()
        TestDb.Fresh()
        Using dlg As New Dialogs()
            Dim f = Open(Of frmMT42)("台帳管理", "締日設定")
            ' Four updates produce three messages: an empty day, 30 above 28, and 05 taken as a
            ' repeat of 5. The entry 5 itself passes without a message.
            Tool(f, "更新")
            f.shimeday.Text = "30" : Tool(f, "更新")
            f.shimeday.Text = "5" : Tool(f, "更新")
            f.shimeday.Text = "05" : Tool(f, "更新")
            Assert.That(dlg.Shown.Count, [Is].EqualTo(3))
            Assert.That(dlg.Shown(0), Does.Contain("締日が入力されていません"))
            Assert.That(dlg.Shown(1), Does.Contain("締日は1～28又は末を入力してください"))
            Assert.That(dlg.Shown(2), Does.Contain("締日が重複しています"))
        End Using
    End Sub

    <Test>
    Public Sub ShelfIsAddedOfferedToProductsAndKeptWhileUsed()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT49)("台帳管理", "棚番設定")
            ' An empty shelf code is refused before anything is stored.
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("棚番が入力されていません"))
            f.tanacode.Text = "A-1" : Tool(f, "更新")
            Assert.That(f.kenlist.Items.Cast(Of String)(), [Is].EqualTo({"A-1"}))
            Dim p = Open(Of frmMT30)("台帳管理", "商品設定")
            Assert.That(p.cmbtana.Items.Cast(Of String)(), Does.Contain("A-1"))
            p.Dispose()
            ' A product on shelf A-1 blocks deleting the shelf. Once that product is removed, the
            ' same delete goes through and FS49 is empty.
            TestDb.Exec("insert into FS30(FS30010,FS30020,FS30030,FS30040,FS30050,FS30060,FS30070,FS30080,FS30090,FS30100,FS30110,FS30120,FS30130) values('S1',' ','品',' ',' ',' ',0,0,0,' ','A-1','1',' ')")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("商品ﾃﾞｰﾀに登録済みの為、削除不可です"))
            TestDb.Exec("delete from FS30")
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS49"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub BankIsAddedChangedListedForSlipsAndDeleted()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMTBANK)("台帳管理", "銀行設定")
            ' A bank code without a name is refused.
            f.bankcode.Text = "1" : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("銀行名が入力されていません"))
            f.bankname.Text = "みずほ" : Tool(f, "更新")
            ' opsyu switches the form to change mode. Choosing the entry in kenlist loads it, and
            ' the update rewrites its name under the same code.
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            f.bankname.Text = "りそな" : Tool(f, "更新")
            Dim b = App.Forms.frmBankSelect
            b.Show()
            ' frmBankSelect shows code and name separated by three spaces. The single entry shows
            ' that the change replaced the name rather than adding a row.
            Assert.That(b.bklist.Items.Cast(Of String)(), [Is].EqualTo({"1   りそな"}))
            b.Dispose()
            ' opdel switches to delete mode, and the chosen entry is removed on update.
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from BANK"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub CompanySettingsAreSavedAndLoadedOnTheNextStart()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT00)("台帳管理", "基本設定")
            ' An empty company name is the first refusal.
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("会社名が入力されていません"))
            f.txtName.Text = "山田商店" : f.txtZip.Text = "100-0001"
            ' Day 32 is not a valid date, so the apply date is refused with the year/month/day
            ' message.
            f.txtNewDate.Text = "2019/10/32" : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("適用日は年/月/日で入力してください"))
            f.txtNewDate.Text = "2019/10/01" : f.txtNewRate.Text = "10" : f.txtNewRate2.Text = "8"
            f.cmbShime.Text = "20" : f.cmbKessan.Text = "12"
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("基本設定を更新しました"))
        End Using
        ' The module fields are cleared, so initDataSet must read every value back from FC00, as
        ' happens on the next start.
        COMMONMDL.FC00080R = Nothing : COMMONMDL.FC00280Z = Nothing : COMMONMDL.FC00260Z = 0
        Assert.That(FETCHCLS.initDataSet(), [Is].True)
        Assert.That(COMMONMDL.FC00080R, [Is].EqualTo("山田商店"))
        Assert.That(COMMONMDL.FC00070R, [Is].EqualTo("100-0001"))
        Assert.That(COMMONMDL.FC00250Z, [Is].EqualTo("2019/10/01"))
        ' The new rate of 10 comes back in FC00260Z, and the apply date in FC00250Z.
        Assert.That(COMMONMDL.FC00260Z, [Is].EqualTo(10))
        Assert.That(COMMONMDL.FC00280Z, [Is].EqualTo("20"))
        Assert.That(COMMONMDL.FC00240K, [Is].EqualTo("12"))
    End Sub

    <Test>
    Public Sub CategoryIsAddedChangedAndDeletedButKeptWhileAProductUsesIt()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT40)("台帳管理", "分類設定")
            ' A category code without a name is refused.
            f.buncode.Text = "A1" : Tool(f, "更新")
            f.bunname.Text = "食品" : Tool(f, "更新")
            ' A second category, B2, is added so there is an unused one to delete later.
            f.buncode.Text = "B2" : f.bunname.Text = "雑貨" : Tool(f, "更新")
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            ' Changing the name of index 0 renames A1 while its code stays the same.
            f.bunname.Text = "食料品" : Tool(f, "更新")
            Assert.That(FETCHCLS.NameSet("select FS40020 as itemName from FS40 where FS40010 = 'A1'"), [Is].EqualTo("食料品"))
            ' A product in category A1 makes that category undeletable.
            TestDb.Exec("insert into FS30(FS30010,FS30020,FS30030,FS30040,FS30050,FS30060,FS30070,FS30080,FS30090,FS30100,FS30110,FS30120,FS30130) values('S1','A1','品',' ',' ',' ',0,0,0,' ',' ','1',' ')")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            ' dlg.Text still holds the refusal from the start of the block as well as the latest
            ' one.
            Assert.That(dlg.Text, Does.Contain("分類名が入力されていません"))
            Assert.That(dlg.Text, Does.Contain("商品に登録済の為削除不可です"))
            ' Index 1 is B2, which no product uses, so it is deleted while A1 remains.
            f.kenlist.SelectedIndex = 1 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS40 where FS40010 = 'B2'"), [Is].False)
            Assert.That(FETCHCLS.existCheck("select * from FS40 where FS40010 = 'A1'"), [Is].True)
        End Using
    End Sub

    <Test>
    Public Sub RemarkIsAddedChangedAndDeletedPerSlipKind()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT48)("台帳管理", "備考設定")
            ' Tab 2 holds the remarks stored with kind '3' in FS48010, through the box shibikoh
            ' and the list shilist.
            f.selTab.SelectedIndex = 2
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("備考が入力されていません"))
            ' Saved as kind '3' with the text as typed.
            f.shibikoh.Text = "月末払い" : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS48 where FS48010 = '3' and FS48020 = '月末払い'"), [Is].True)
            f.opsyu.PerformClick()
            f.shilist.SelectedIndex = 0
            f.shibikoh.Text = "翌月払い" : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS48 where FS48010 = '3' and FS48020 = '翌月払い'"), [Is].True)
            f.opdel.PerformClick()
            ' After the delete FS48 has no rows at all, so only the one remark existed.
            f.shilist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS48"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub StaffWithTargetsIsSavedListedShownAndKeptWhileACustomerUsesIt()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes, DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT41)("台帳管理", "担当者設定")
            f.tancode.Text = "01" : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("担当者名が入力されていません"))
            ' The targets muri1 and mara1 are saved with the staff row, and FS411040 holds muri1's
            ' 1000.
            f.tanname.Text = "佐藤" : f.muri1.Text = "1000" : f.mara1.Text = "300" : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS411 where FS411010 = '01' and FS411040 = 1000"), [Is].True)
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            ' Adding 500 in muri2 for the same staff member raises the total shown in the list to
            ' 1,500.
            f.muri2.Text = "500" : Tool(f, "更新")
            ' Setting SelectedIndex raises no Click, so the tab control's Click is raised to run
            ' the handler that loads the list.
            f.Page.SelectedIndex = 1 : Raise(f.Page, "Click")
            ' Column 2 shows 1000 + 500 formatted with a thousands separator.
            Assert.That(f.printView.Items(0).SubItems(2).Text, [Is].EqualTo("1,500"))
            ' a double click on a staff row shows the targets in frmMT41Moku
            Dim shown As String = Nothing
            ' frmMT41Moku is modal, so the timer is started before the double click. It reads the
            ' form from inside the form's loop and closes it with cmdEnd.
            Dim t As New Timer With {.Interval = 50}
            AddHandler t.Tick, Sub()
                                   If App.Forms.frmMT41Moku.Visible Then
                                       t.Stop()
                                       ' Records the staff label and the total target in uriKei
                                       ' within the group mokGp.
                                       shown = App.Forms.frmMT41Moku.tanaName.Text & "/" & App.Forms.frmMT41Moku.mokGp.Controls("uriKei").Text
                                       App.Forms.frmMT41Moku.cmdEnd.PerformClick()
                                   End If
                               End Sub
            t.Start()
            f.printView.Items(0).Selected = True
            Raise(f.printView, "DoubleClick")
            Assert.That(shown, [Is].EqualTo("01 佐藤/1,500"))
            ' The main window must be usable again once the modal form has closed.
            Assert.That(App.Forms.MellaVex.Enabled, [Is].True, "main window usable again")
            ' The preview writes the list as a sheet into output, and LastSheet reads the newest
            ' one.
            Preview(f)
            Assert.That(LastSheet(), Does.Contain("佐藤"))
            f.Page.SelectedIndex = 0 : Raise(f.Page, "Click")
            ' A customer assigned to staff '01' blocks deleting that staff member. Once the
            ' customer is removed, the delete goes through and also takes the FS411 targets.
            TestDb.Exec("insert into FT10(FT10010,FT10020,FT10030,FT10040,FT10050,FT10060,FT10070,FT10080,FT10090,FT10100,FT10110,FT10120,FT10130,FT10140,FT10150,FT10160,FT10170) values('001','01',' ',' ',' ','得意先',' ',' ',' ',' ',' ',' ',' ',' ',' ',' ',0)")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("設定済みの為削除不可です"))
            TestDb.Exec("delete from FT10")
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS41"), [Is].False)
            Assert.That(FETCHCLS.existCheck("select * from FS411"), [Is].False)
        End Using
    End Sub

    ''' <summary>A sales slip line of product sy (FS50120), the way frmInpDen stores one.</summary>
    Private Shared Sub SlipLine(ByVal sy As String)
        ' The line's partner is '001', so it also blocks deleting customer 001 in the customer
        ' test.
        TestDb.Exec("insert into FS50 values('1','1',' ','2024/04/01',1,1,'001',' ',' ',' ',' ','" & sy & "',' ',' ',' ',' ',' ',1,100,100,0,0,' ',' ','31',' ',' ')")
    End Sub

    <Test>
    Public Sub ProductIsAddedChangedListedAndKeptWhileASlipUsesIt()
        TestDb.Fresh()
        TestDb.Exec("insert into FS40 values('A1','食品')")
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(Of frmMT30)("台帳管理", "商品設定")
            ' A product with a code and a category but no name is refused.
            f.sycode.Text = "S1" : f.cmbbuncode.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("商品名が入力されていません"))
            f.syname.Text = "りんご" : f.furigana.Text = "リンゴ" : f.uritan.Text = "150" : f.shitan.Text = "100"
            Tool(f, "更新")
            ' The sales price 150 is stored as a number in FS30070, and category A1 in FS30020.
            Assert.That(FETCHCLS.existCheck("select * from FS30 where FS30010 = 'S1' and FS30020 = 'A1' and FS30070 = 150"), [Is].True)
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            f.syname.Text = "青りんご" : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS30 where FS30030 = '青りんご'"), [Is].True)
            ' A slip line using S1 makes the product undeletable.
            SlipLine("S1")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("伝票が入力済みの為、削除できません"))
            ' The list tab is loaded through its Click handler before the preview, and the form
            ' then goes back to the entry tab to delete.
            f.page.SelectedIndex = 1 : Raise(f.page, "Click")
            Preview(f)
            Assert.That(LastSheet(), Does.Contain("青りんご"))
            f.page.SelectedIndex = 0 : Raise(f.page, "Click")
            TestDb.Exec("delete from FS50")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS30"), [Is].False)
            ' a price typed with a thousands separator
            f.opent.PerformClick()
            f.sycode.Text = "S2" : f.cmbbuncode.SelectedIndex = 0 : f.syname.Text = "メロン" : f.furigana.Text = "メロン" : f.uritan.Text = "1,200" : f.shitan.Text = "800"
            Tool(f, "更新")
            ' '1,200' typed with a separator is stored as 1200.
            Assert.That(FETCHCLS.existCheck("select * from FS30 where FS30010 = 'S2' and FS30070 = 1200"), [Is].True)
        End Using
    End Sub


    <Test>
    Public Sub CustomerIsAddedWithAClosingDayChangedListedAndKeptWhileASlipUsesIt()
        TestDb.Fresh()
        ' A staff member and closing day '20' give cmbTanto and cmbtkShime entries to choose from.
        TestDb.Exec("insert into FS41 values('01',' ','佐藤')")
        TestDb.Exec("insert into FS42 values('20')")
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.OK, DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(Of frmMT10)("台帳管理", "取引先設定")
            f.tkCode.Text = "001" : f.cmbTanto.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("得意先名が入力されていません"))
            f.tkName.Text = "山田商店" : f.tkFuri.Text = "ヤマダ"
            Assert.That(f.cmbtkShime.Items.Cast(Of String)(), Does.Contain("20"))
            f.cmbtkShime.Text = "20"
            ' '1,000' with a separator is stored as 1000 in FT10170.
            f.txttkZan.Text = "1,000"
            Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FT10 where FT10010 = '001' and FT10020 = '01' and FT10140 = '20' and FT10170 = 1000"), [Is].True)
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            f.tkName.Text = "山田商会" : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FT10 where FT10060 = '山田商会'"), [Is].True)
            ' SlipLine uses partner '001', the code of this customer, which blocks the delete
            ' until FS50 is emptied.
            SlipLine("S1")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("売掛データに登録済みの為、削除不可です。"))
            Preview(f)
            Assert.That(LastSheet(), Does.Contain("山田商会"))
            TestDb.Exec("delete from FS50")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FT10"), [Is].False)
        End Using
    End Sub


    ''' <summary>What pdfinfo says of a PDF that cups-pdf made since a time (in ~/PDF or its spool folder).</summary>
    Private Shared Function Pdf(ByVal since As DateTime) As String
        ' Searches the user's PDF folder and the ANONYMOUS spool folder, whichever of them exist.
        Dim dirs = {Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF"), "/var/spool/cups-pdf/ANONYMOUS"}
        ' Printing finishes in the background, so the search is retried for up to 30 seconds.
        Dim deadline = DateTime.Now.AddSeconds(30)
        Do
            For Each folder In dirs.Where(AddressOf Directory.Exists)
                ' A one-second margin before since allows for file times coarser than the clock
                ' reading.
                For Each f In New DirectoryInfo(folder).GetFiles("*.pdf").Where(Function(x) x.LastWriteTime >= since.AddSeconds(-1))
                    ' Runs pdfinfo on each candidate. A file it cannot read yet gives a nonzero
                    ' exit and is tried again on the next round.
                    Dim p = Process.Start(New ProcessStartInfo("pdfinfo", """" & f.FullName & """") With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True})
                    Dim info = p.StandardOutput.ReadToEnd()
                    p.WaitForExit()
                    If p.ExitCode = 0 Then Return info
                Next
            Next
            Ui.Pump(300)
        Loop While DateTime.Now < deadline
        ' Assert.Fail throws, so the Return after it is never reached.
        Assert.Fail("no PDF printed")
        Return Nothing
    End Function

    ''' <summary>
    ''' One customer with staff '01', closing day '31', and a postal code and address for the label
    ''' and transfer-slip tests.
    ''' </summary>
    Private Const Customer As String = "insert into FT10 values('001','01',' ',' ',' ','山田商店','ﾔﾏﾀﾞ','100-0001','東京都千代田区','千代田1-1',' ',' ',' ','31',' ',' ',0)"

    <Test>
    Public Sub TransferSlipsOfTheDaysSalesPrintToPdf()
        TestDb.Fresh()
        TestDb.Exec(Customer)
        ' The slip is dated today, so the day's search on the transfer-slip form finds it.
        Dim today = Date.Today.ToString("yyyy/MM/dd")
        TestDb.Exec("insert into FS50 values('1','1',' ','" & today & "',7,99,'001',' ',' ',' ',' ',' ',' ',' ',' ',' ',' ',0,12345,0,0,0,' ',' ','31',' ',' ')")
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmyubinPrt)("台帳管理", "印刷", "払込取扱票印刷")
            ' Tab 1 holds the account settings, which btnUpd saves to the INI under section yubin.
            f.yubinTab.SelectedIndex = 1 : Raise(f.yubinTab, "Click")
            f.myouji.Text = "山田" : f.kozakigou.Text = "00120" : f.kozano.Text = "1234567"
            f.btnUpd.PerformClick()
            Assert.That(IniFileRead("yubin", "kozano", "", TestDb.IniPath), [Is].EqualTo("1234567"))
            ' Back on tab 0, the search lists the customers that have today's slips.
            f.yubinTab.SelectedIndex = 0 : Raise(f.yubinTab, "Click")
            Tool(f, "検索")
            Assert.That(f.yubinView.Items.Count, [Is].EqualTo(1))
            Assert.That(f.yubinView.Items(0).SubItems(2).Text, [Is].EqualTo("山田商店"))
            Dim since = DateTime.Now
            Tool(f, "印刷")
            ' The last message states that one row is selected before printing starts.
            Assert.That(dlg.Shown.Last(), Does.Contain("1件のデータを選択中です"))
            ' The PDF has exactly one page, and \b stops the 1 from matching 10 or more.
            Assert.That(Pdf(since), Does.Match("Pages:\s+1\b"))
        End Using
    End Sub


    ''' <summary>Runs action on a modal form once it shows (from inside its modal loop).</summary>
    Private Shared Sub WhenShown(ByVal f As Form, ByVal action As Action)
        ' Like Pick.Shown but for a known form instance. The timer must be started before the
        ' click that shows f modally, and it stops itself before running action.
        Dim t As New Timer With {.Interval = 50}
        AddHandler t.Tick, Sub()
                               If f.Visible Then
                                   t.Stop()
                                   action()
                               End If
                           End Sub
        t.Start()
    End Sub

    <Test>
    Public Sub AddressLabelsWithTheSenderPrintToPdf()
        TestDb.Fresh()
        TestDb.Exec(Customer)
        ' Fills the company's postal code, name and address, which frmLabelPrint checks before it
        ' enables the sender option.
        TestDb.Exec("update FC00 set FC00070 = '100-0002', FC00080 = '鈴木商事', FC00090 = '東京都', FC00100 = '千代田2-2'")
        Using dlg As New Dialogs(DialogResult.Yes)
            Dim f = Open(Of frmLabel)("台帳管理", "印刷", "宛名ラベル印刷")
            Tool(f, "検索")
            Assert.That(f.tkView.Items.Count, [Is].EqualTo(1))
            Dim since = DateTime.Now
            Dim senderEnabled As Boolean
            Dim p = App.Forms.frmLabelPrint
            ' Inside the modal frmLabelPrint: record whether 差出人 is enabled, tick it, print, then
            ' close.
            WhenShown(p, Sub()
                             senderEnabled = p.chk差出人.Enabled
                             p.chk差出人.Checked = True
                             ToolItem(p, "印刷").PerformClick()
                             ToolItem(p, "閉じる").PerformClick()
                         End Sub)
            Tool(f, "印刷")
            ' And on two Booleans is True only when both the search form and the main window are
            ' enabled again.
            Assert.That(f.Enabled And App.Forms.MellaVex.Enabled, [Is].True, "main window usable again")
            Assert.That(senderEnabled, [Is].True)
            Assert.That(dlg.Text, Does.Contain("宛名ラベル印刷（差出人付）を開始します"))
            Assert.That(Pdf(since), Does.Match("Pages:\s+1\b"))
        End Using
    End Sub

    <Test>
    Public Sub SenderCannotBePrintedWhileTheCompanyAddressIsBlank()
        TestDb.Fresh()
        TestDb.Exec(Customer)
        Dim f = Open(Of frmLabel)("台帳管理", "印刷", "宛名ラベル印刷")
        Tool(f, "検索")
        ' Starts True, so a False afterwards can only come from the form's own state while the
        ' company address is blank.
        Dim senderEnabled As Boolean = True
        Dim p = App.Forms.frmLabelPrint
        WhenShown(p, Sub()
                         senderEnabled = p.chk差出人.Enabled
                         ToolItem(p, "閉じる").PerformClick()
                     End Sub)
        Tool(f, "印刷")
        Assert.That(senderEnabled, [Is].False)
    End Sub


    <Test>
    Public Sub PostalCodesAreBuiltFromKenAllAndFoundByTheAddressSearch()
        TestDb.Fresh()
        TestDb.Exec("insert into FS41 values('01',' ','佐藤')")
        ' KEN_ALL.CSV is written into the program folder in Shift-JIS with two rows, one for code
        ' 1000001 and one for 1000002.
        Dim csv = Path.Combine(FETCHCLS.GetAppPath(), "KEN_ALL.CSV")
        File.WriteAllLines(csv, {
            """13101"",""100  "",""1000001"",""ﾄｳｷｮｳﾄ"",""ﾁﾖﾀﾞｸ"",""ﾁﾖﾀﾞ"",""東京都"",""千代田区"",""千代田"",0,0,0,0,0,0",
            """13101"",""100  "",""1000002"",""ﾄｳｷｮｳﾄ"",""ﾁﾖﾀﾞｸ"",""ｺｳｷｮｶﾞｲｴﾝ"",""東京都"",""千代田区"",""皇居外苑"",0,0,0,0,0,0"},
            Text.Encoding.GetEncoding(932))
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.OK)
            Dim m = Open(Of frmMT00)("台帳管理", "基本設定")
            ' cmdZip is enabled before the import, and the checks below show it is disabled
            ' afterwards.
            Assert.That(m.cmdZip.Enabled, [Is].True)
            Dim z = App.Forms.frmZipIns
            ' frmZipIns is modal, so its cmdOk is clicked from the timer once the form shows.
            WhenShown(z, Sub() z.cmdOk.PerformClick())
            m.cmdZip.PerformClick()
            Assert.That(dlg.Text, Does.Contain("郵便番号データインポートが完了しました。"))
            Assert.That(m.cmdZip.Enabled, [Is].False)
            Assert.That(File.Exists(csv), [Is].False, "KEN_ALL.CSV removed as the box was ticked")
            Assert.That(App.Forms.MellaVex.Enabled, [Is].True)
        End Using
        Dim f = Open(Of frmMT10)("台帳管理", "取引先設定")
        ' A full code with a hyphen fills both address boxes from the imported row.
        f.tkzipNo.Text = "100-0002" : f.cmdtkZip.PerformClick()
        Assert.That(f.tkAdr1.Text & "|" & f.tkAdr2.Text, [Is].EqualTo("東京都千代田区|皇居外苑"))
        ' a short code opens the search by prefecture, city and town
        f.tkzipNo.Text = "" : f.cmdtkZip.PerformClick()
        Ui.Pump(200)
        Dim s = App.Forms.frmZipSearch
        ' The search opens with prefecture and city matching what tkAdr1 already shows.
        Assert.That(s.cmbKen.Text & s.cmbShi.Text, [Is].EqualTo("東京都千代田区"))
        ' Selecting 千代田 and raising Click chooses the town. cmdOk then writes the code without a
        ' hyphen, together with both address parts, back to frmMT10.
        s.listCho.SelectedIndex = s.listCho.Items.IndexOf("千代田") : Raise(s.listCho, "Click")
        s.cmdOk.PerformClick()
        Assert.That(f.tkzipNo.Text & "|" & f.tkAdr1.Text & "|" & f.tkAdr2.Text, [Is].EqualTo("1000001|東京都千代田区|千代田"))
    End Sub

End Class
