Option Strict Off

''' <summary>台帳管理: the master forms, opened from the main window's menu as a user opens them.</summary>
<TestFixture>
Public Class MasterTests

    ''' <summary>Clicks 台帳管理 &gt; item in the main window and returns the MDI child it opened.</summary>
    Private Shared Function Open(Of T As Form)(ByVal ParamArray path() As String) As T
        Dim main = App.Forms.MellaVex
        If Not main.Visible Then main.Show()
        Ui.Pump(50)
        Ui.MenuItem(main.MenuStrip.Items, path).PerformClick()
        Ui.Pump(100)
        Return main.MdiChildren.OfType(Of T)().Single()
    End Function

    ''' <summary>Clicks the form's toolbar button whose text starts with text.</summary>
    Private Shared Sub Tool(ByVal f As Form, ByVal text As String)
        f.Controls.OfType(Of ToolStrip)().First().Items.Cast(Of ToolStripItem)().First(Function(i) i.Text.StartsWith(text)).PerformClick()
        Ui.Pump(50)
    End Sub

    Private Shared Function Count(ByVal sql As String) As Integer
        Dim list As New ArrayList
        Return If(FETCHCLS.existCheck(sql), 1, 0)
    End Function

    <TearDown>
    Public Sub CloseForms()
        For Each f In App.Forms.MellaVex.MdiChildren
            f.Dispose()
        Next
    End Sub

    <Test>
    Public Sub ClosingDayIsAddedOfferedToPartnersAndKeptWhileUsed()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT42)("台帳管理", "締日設定")
            f.shimeday.Text = "20" : Tool(f, "更新")
            f.shimeday.Text = "末" : Tool(f, "更新")
            Assert.That(f.kenlist.Items.Cast(Of String)(), [Is].EqualTo({"20", "末"}))
            Assert.That(FETCHCLS.existCheck("select * from FS42 where FS42010 = '31'"), [Is].True)
            TestDb.Exec("insert into FT10(FT10010,FT10020,FT10030,FT10040,FT10050,FT10060,FT10070,FT10080,FT10090,FT10100,FT10110,FT10120,FT10130,FT10140,FT10150,FT10160,FT10170) values('001',' ',' ',' ',' ','得意先',' ',' ',' ',' ',' ',' ',' ','20',' ',' ',0)")
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("取引先ﾃﾞｰﾀに登録済みの為、削除不可です"))
            Assert.That(FETCHCLS.existCheck("select * from FS42 where FS42010 = '20'"), [Is].True)
            f.kenlist.SelectedIndex = 1 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from FS42 where FS42010 = '31'"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub ClosingDayMustBeADayUpTo28OrMonthEnd()
        TestDb.Fresh()
        Using dlg As New Dialogs()
            Dim f = Open(Of frmMT42)("台帳管理", "締日設定")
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
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("棚番が入力されていません"))
            f.tanacode.Text = "A-1" : Tool(f, "更新")
            Assert.That(f.kenlist.Items.Cast(Of String)(), [Is].EqualTo({"A-1"}))
            Dim p = Open(Of frmMT30)("台帳管理", "商品設定")
            Assert.That(p.cmbtana.Items.Cast(Of String)(), Does.Contain("A-1"))
            p.Dispose()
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
            f.bankcode.Text = "1" : Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("銀行名が入力されていません"))
            f.bankname.Text = "みずほ" : Tool(f, "更新")
            f.opsyu.PerformClick()
            f.kenlist.SelectedIndex = 0
            f.bankname.Text = "りそな" : Tool(f, "更新")
            Dim b = App.Forms.frmBankSelect
            b.Show()
            Assert.That(b.bklist.Items.Cast(Of String)(), [Is].EqualTo({"1   りそな"}))
            b.Dispose()
            f.opdel.PerformClick()
            f.kenlist.SelectedIndex = 0 : Tool(f, "更新")
            Assert.That(FETCHCLS.existCheck("select * from BANK"), [Is].False)
        End Using
    End Sub

    <Test>
    Public Sub CompanySettingsAreSavedAndLoadedOnTheNextStart()
        TestDb.Fresh()
        Using dlg As New Dialogs(DialogResult.OK, DialogResult.Yes)
            Dim f = Open(Of frmMT00)("台帳管理", "基本設定")
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("会社名が入力されていません"))
            f.txtName.Text = "山田商店" : f.txtZip.Text = "100-0001"
            f.txtNewDate.Text = "2019/10/01" : f.txtNewRate.Text = "10" : f.txtNewRate2.Text = "8"
            f.cmbShime.Text = "20" : f.cmbKessan.Text = "12"
            Tool(f, "更新")
            Assert.That(dlg.Text, Does.Contain("基本設定を更新しました"))
        End Using
        COMMONMDL.FC00080R = Nothing : COMMONMDL.FC00280Z = Nothing : COMMONMDL.FC00260Z = 0
        Assert.That(FETCHCLS.initDataSet(), [Is].True)
        Assert.That(COMMONMDL.FC00080R, [Is].EqualTo("山田商店"))
        Assert.That(COMMONMDL.FC00070R, [Is].EqualTo("100-0001"))
        Assert.That(COMMONMDL.FC00250Z, [Is].EqualTo("2019/10/01"))
        Assert.That(COMMONMDL.FC00260Z, [Is].EqualTo(10))
        Assert.That(COMMONMDL.FC00280Z, [Is].EqualTo("20"))
        Assert.That(COMMONMDL.FC00240K, [Is].EqualTo("12"))
    End Sub

End Class
