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
        TestDb.Fresh()
        TestDb.Exec("insert into FS41 values('001','000','山田');insert into FS41 values('002','000','佐藤')")
        For m = 1 To 12
            For Each t In {"001", "002"}
                TestDb.Exec(String.Format("insert into FS411 values('{0}',' ','{1:00}',100000,30000)", t, m))
            Next
        Next
        TestDb.Exec("insert into FS40 values('01','食品')")
        TestDb.Exec("insert into FS30 values('A001','01','りんご','ﾘﾝｺﾞ',' ','個',1000,600,0,'1',' ',' ','1')")
        TestDb.Exec("insert into FS30 values('A002','01','みかん','ﾐｶﾝ',' ','個',500,200,0,'1',' ',' ','1')")
        TestDb.Exec("insert into FS42 values('20');insert into FS42 values('31')")
        TestDb.Exec("insert into FT10 values('C001','001','1','1','000','青山商店','ｱｵﾔﾏ','100-0001','東京都',' ',' ',' ',' ','31','131','2',10000)")
        TestDb.Exec("insert into FT10 values('C002','002','1','1','000','緑川商事','ﾐﾄﾞﾘｶﾜ','100-0002','大阪府',' ',' ',' ',' ','20','020','1',0)")
        ' C001: 10/05 りんご10個, 11/10 みかん20個 + りんご5個, 入金 11/15 10,000
        Sale(1, "2025/10/05", "C001", "001", "31", 0, {"A001", 10, 1000, 600})
        Sale(2, "2025/11/10", "C001", "001", "31", 0, {"A002", 20, 500, 200}, {"A001", 5, 1000, 600})
        Receipt(1, "2025/11/15", "C001", "001", "31", 10000)
        ' C002: 10/25 りんご3個 (伝票税 240), 11/05 みかん4個 (伝票税 160), 入金 11/20 3,240
        Sale(3, "2025/10/25", "C002", "002", "20", 240, {"A001", 3, 1000, 600})
        Sale(4, "2025/11/05", "C002", "002", "20", 160, {"A002", 4, 500, 200})
        Receipt(2, "2025/11/20", "C002", "002", "20", 3240)
    End Sub

    Private Shared Sub Sale(ByVal no As Long, ByVal d As String, ByVal tk As String, ByVal tan As String, ByVal shime As String,
                            ByVal zei As Long, ByVal ParamArray lines()() As Object)
        Dim total As Long = 0, n As Integer = 0
        For Each l In lines
            n += 1
            Dim kin As Long = l(1) * l(2)
            TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},{2},'{3}','{4}','000','000',' ','{5}','01','{6}',' ','個','1',{7},{8},{9},{10},{11},' ','  ','{12}','0','{0}')",
                                      d, no, n, tk, tan, l(0), If(l(0) = "A001", "りんご", "みかん"), l(1), l(2), kin, l(3), kin - l(1) * l(3), shime))
            total += kin
        Next
        If zei <> 0 Then
            n += 1
            TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},{2},'{3}','{4}','000','000','000','zeicode','zec','消費税',' ',' ','1',0,0,{5},0,0,'  ','  ','{6}','0','{0}')", d, no, n, tk, tan, zei, shime))
        End If
        TestDb.Exec(String.Format("insert into FS50 values('1','1','{0}','{0}',{1},99,'{2}','000','000','000','000',' ','合計',' ',' ','{3}',' ',0,0,{4},0,{5},' ',' ',' ','0','{0}')", d, no, tk, If(zei <> 0, "1", "0"), total + zei, total))
    End Sub

    Private Shared Sub Receipt(ByVal no As Long, ByVal d As String, ByVal tk As String, ByVal tan As String, ByVal shime As String, ByVal kin As Long)
        TestDb.Exec(String.Format("insert into FS50 values('2','1','{0}','{0}',{1},1,'{2}','{3}','000','000','000',' ','000',' ','  ','  ','0',0,0,{4},0,0,'  ','  ','{5}','0','{0}')", d, no, tk, tan, kin, shime))
        TestDb.Exec(String.Format("insert into FS50 values('2','1','{0}','{0}',{1},99,'{2}','{3}','000','000','000',' ','000',' ','  ','  ','0',0,0,{4},0,0,'  ','  ','{5}','0','{0}')", d, no, tk, tan, kin, shime))
    End Sub

    ''' <summary>A toolbar item (or drop-down item) of a form by the start of its text.</summary>
    Private Shared Function Tool(ByVal f As Form, ByVal name As String) As ToolStripItem
        Dim items = AllControls(f).OfType(Of ToolStrip)().SelectMany(Function(ts) ts.Items.Cast(Of ToolStripItem)()).ToList()
        items = items.SelectMany(Function(it) If(TypeOf it Is ToolStripDropDownItem AndAlso DirectCast(it, ToolStripDropDownItem).DropDownItems.Count > 0,
                                                  DirectCast(it, ToolStripDropDownItem).DropDownItems.Cast(Of ToolStripItem)(), {it})).ToList()
        Return items.First(Function(it) it.Text.StartsWith(name))
    End Function

    Private Shared Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control)().SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    Private Shared Function Open(Of T As Form)(ByVal f As T) As T
        App.Forms.MellaVex.Show()
        f.MdiParent = App.Forms.MellaVex
        f.Show()
        Ui.Pump(100)
        Return f
    End Function

    ''' <summary>A mouse click on a control (its Click event).</summary>
    Private Shared Sub Click(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(c, {EventArgs.Empty})
        Ui.Pump(50)
    End Sub

    Private Shared Function Rows(ByVal lv As ListView) As String()
        Return lv.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Sub Dump(ByVal title As String, ByVal lines As IEnumerable(Of String))
        IO.File.AppendAllText("/tmp/s/dump.txt", "=== " & title & vbLf & String.Join(vbLf, lines) & vbLf)
        TestContext.Progress.WriteLine("=== " & title & vbLf & String.Join(vbLf, lines))
    End Sub

    Private Shared Function Newest(ByVal pattern As String) As String
        Dim fs = IO.Directory.GetFiles(OutputFolder.Folder, pattern).OrderBy(Function(x) IO.File.GetLastWriteTimeUtc(x)).ToArray()
        If fs.Length = 0 Then Return "(none)"
        Return fs.Last() & vbLf & IO.File.ReadAllText(fs.Last())
    End Function

    Private Shared Sub DumpForm(ByVal f As Form)
        For Each lv In AllControls(f).OfType(Of ListView)()
            Dump(f.Name & "." & lv.Name, Rows(lv))
        Next
        Dump(f.Name & " texts", AllControls(f).OfType(Of TextBox)().Where(Function(t) t.Text <> "").Select(Function(t) t.Name & "=" & t.Text))
    End Sub

    ''' <summary>Text of the PDF the printer writes next (cups-pdf), waited for.</summary>
    Private Shared Function NextPdf(ByVal before As String(), ByVal marker As String) As String
        For n = 1 To 150
            For Each f In Pdfs().Except(before)
                Threading.Thread.Sleep(200)
                Dim p = Process.Start(New ProcessStartInfo("pdftotext", "-layout """ & f & """ -") With {.UseShellExecute = False, .RedirectStandardOutput = True})
                Dim t = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                If t.Contains(marker) Then Return t
            Next
            Ui.Pump(100)
        Next
        Return "(no pdf)"
    End Function

    Private Shared Function Pdfs() As String()
        Dim dirs = {"/var/spool/cups-pdf/ANONYMOUS", IO.Path.Combine(Environment.GetEnvironmentVariable("HOME"), "PDF")}.Where(Function(x) IO.Directory.Exists(x)).ToArray()
        Return dirs.SelectMany(Function(x) IO.Directory.GetFiles(x, "*.pdf")).ToArray()
    End Function

    <Test>
    Public Sub ExplorePrints()
        Seed()
        Using d As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 40).ToArray())
            Dim u = Open(App.Forms.frmUriSyohin)
            u.cmbNen.Text = "2025" : u.cmbMonth.SelectedIndex = 10
            Tool(u, "検索").PerformClick()
            u.chkBun.Checked = True
            Dim b = Pdfs()
            Tool(u, "印刷").PerformClick()
            Dump("syohin pdf", {NextPdf(b, "商品売上管理表")})
            For tb = 1 To 2
                u.uriSyPage.SelectedIndex = tb
                Click(u.uriSyPage)
                Tool(u, "検索").PerformClick()
                DumpForm(u)
            Next
            u.Close()
            Dim t = Open(App.Forms.frmUriTanto)
            t.cmbNen.Text = "2025" : t.cmbMonth.SelectedIndex = 10
            Tool(t, "検索").PerformClick()
            b = Pdfs()
            Tool(t, "印刷").PerformClick()
            Dump("tanto pdf", {NextPdf(b, "担当者売上管理表")})
            For tb = 1 To 2
                t.tanPage.SelectedIndex = tb
                Click(t.tanPage)
                Tool(t, "検索").PerformClick()
                DumpForm(t)
            Next
            t.Close()
            Dim bn = Open(App.Forms.frmUriBunseki)
            bn.cmbNen.Text = "2025" : bn.cmbMonth.SelectedIndex = 10
            bn.uriBunPage.SelectedIndex = 1
            Click(bn.uriBunPage)
            Tool(bn, "検索").PerformClick()
            DumpForm(bn)
            b = Pdfs()
            Tool(bn, "印刷").PerformClick()
            Dump("bunseki pdf", {NextPdf(b, "得意先順位表")})
            bn.Close()
            Dim sb = Open(App.Forms.frmSonekiBunki)
            sb.cmbNen.Text = "2025" : sb.cmbMonth.SelectedIndex = 10
            Tool(sb, "検索").PerformClick()
            sb.txt固定費入力.Text = "5000"
            Tool(sb, "計算").PerformClick()
            DumpForm(sb)
            sb.Close()
            Dump("dialogs", d.Shown)
        End Using
    End Sub

    <Test>
    Public Sub ExploreOthers()
        Seed()
        Using d As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 40).ToArray())
            For Each f As Form In {App.Forms.frmSokatu, App.Forms.frmUriSyohin, App.Forms.frmUriTanto, App.Forms.frmUriBunseki, App.Forms.frmSonekiBunki}
                Open(f)
                Dim nen = AllControls(f).OfType(Of ComboBox)().First(Function(c) c.Name = "cmbNen")
                Dim mon = AllControls(f).OfType(Of ComboBox)().First(Function(c) c.Name = "cmbMonth")
                nen.Text = "2025" : mon.SelectedIndex = 10
                If TypeOf f Is frmSonekiBunki Then AllControls(f).First(Function(c) c.Name = "txt固定費入力").Text = "5000"
                Tool(f, "検索").PerformClick()
                Ui.Pump(100)
                If TypeOf f Is frmSonekiBunki Then Tool(f, "計算").PerformClick()
                DumpForm(f)
                Try
                    Tool(f, "エクセル").PerformClick()
                    Ui.Pump(200)
                    Dump("excel", {Newest("*.tsv")})
                Catch ex As InvalidOperationException
                End Try
                Dump("dialogs", d.Shown)
                f.Close()
            Next
        End Using
    End Sub

    <Test>
    Public Sub ExploreSeikyu()
        Seed()
        Using d As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 20).ToArray())
            Dim f = Open(App.Forms.frmSeikyu)
            f.cmbNen.Text = "2025" : f.cmbMonth.SelectedIndex = 10
            Dump("days", f.cmbDay.Items.Cast(Of Object).Select(Function(x) CStr(x)))
            For Each day In {"末", "20"}
                f.cmbDay.Text = day
                For tb = 0 To 2
                    f.seiPage.SelectedIndex = tb
                    Tool(f, "検索").PerformClick()
                    Ui.Pump(100)
                    Dump(day & " tab" & tb, Rows({f.seiView, f.seikyu_header, f.nyuView}(tb)))
                Next
            Next
            f.seiPage.SelectedIndex = 1
            f.cmbDay.Text = "末"
            Tool(f, "検索").PerformClick()
            f.seikyu_header.Items(0).Selected = True
            Click(f.seikyu_header)
            Dump("meisai", Rows(f.seikyu_meisai))
            Tool(f, "プレビュー").PerformClick()
            Ui.Pump(200)
            Dump("preview", {App.Forms.frmSeikyuPrint.請求AxFBRX.PreviewText})
            App.Forms.frmSeikyuPrint.Close()
            Tool(f, "エクセル").PerformClick()
            Ui.Pump(200)
            Dump("excel", {Newest("*.tsv")})
            f.seiPage.SelectedIndex = 0
            Tool(f, "検索").PerformClick()
            Tool(f, "エクセル").PerformClick()
            Ui.Pump(200)
            Dump("excel", {Newest("*.tsv")})
            Dump("dialogs", d.Shown)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub Explore()
        Seed()
        Using d As New Dialogs(Enumerable.Repeat(DialogResult.Yes, 20).ToArray())
            Dim f = Open(App.Forms.frmtkMoto)
            f.cmbNen.Text = "2025" : f.cmbMonth.SelectedIndex = 9
            f.chkKikan.Checked = True
            f.cmbtoNen.Text = "2025" : f.cmbtoMonth.SelectedIndex = 10
            Tool(f, "検索").PerformClick()
            Ui.Pump(100)
            Dump("header", Rows(f.uri_header))
            f.uri_header.Items(0).Selected = True
            Click(f.uri_header)
            Dump("meisai", Rows(f.uri_meisai))
            Tool(f, "プレビュー").PerformClick()
            Ui.Pump(200)
            Dump("preview", {App.Forms.frmkanriPrint.管理表AxFBRX.PreviewText})
            Dump("dialogs", d.Shown)
            Dump("out", IO.Directory.GetFiles(OutputFolder.Folder))
            App.Forms.frmkanriPrint.Close()
            Tool(f, "エクセル").PerformClick()
            Ui.Pump(200)
            Dump("excel", {Newest("*.tsv")})
            f.Close()

            Dim u = Open(App.Forms.frmUrikake)
            u.cmbNen.Text = "2025" : u.cmbMonth.SelectedIndex = 10
            Tool(u, "検索").PerformClick()
            Ui.Pump(100)
            For Each lv In AllControls(u).OfType(Of ListView)()
                Dump("urikake " & lv.Name, Rows(lv))
            Next
            Tool(u, "プレビュー").PerformClick()
            Ui.Pump(200)
            Dump("preview", {App.Forms.frmkanriPrint.管理表AxFBRX.PreviewText})
            App.Forms.frmkanriPrint.Close()
            Tool(u, "エクセル").PerformClick()
            Ui.Pump(200)
            Dump("excel", {Newest("*.tsv")})
            u.Close()
            Dump("dialogs", d.Shown)
            f = Open(App.Forms.frmtkMoto)
            f.cmbNen.Text = "2025" : f.cmbMonth.SelectedIndex = 10
            Tool(f, "検索").PerformClick()
            f.uri_header.Items(0).Selected = True
            Click(f.uri_header)
            f.uri_meisai.Items(1).Selected = True
            GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f.uri_meisai, {EventArgs.Empty})
            Ui.Pump(200)
            Dump("inpden", {App.Forms.frmInpDen.Visible & " " & App.Forms.frmInpDen.txtDenNo.Text & " " & App.Forms.frmInpDen.txtTrCode.Text})
            App.Forms.frmInpDen.Close()
        End Using
    End Sub

End Class
