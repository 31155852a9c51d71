Option Strict Off

Imports System.Text

''' <summary>在庫管理: 棚卸処理 (frmTana), 在庫月報 (frmZaiko), 入出庫台帳 (frmZaikoMei) and the stock and cost rules under them.</summary>
<TestFixture>
Public Class StockTests

    ''' <summary>
    ''' Two stock-managed products (A001 at 100, B002 at 50) and one that is not (C003); in April a purchase of 20 A001 and a
    ''' sale of 5; in May a purchase of 10 A001 at 110 and a sale of 8. Slips as FETCHCLS.insSQL writes them, with the total row 99.
    ''' </summary>
    Private Shared Sub Seed()
        ' Every test starts from a new empty database, so rows left by an earlier test never reach
        ' this one.
        TestDb.Fresh()
        ' C003 differs from A001 and B002 in the field just before its last value ('0' instead of
        ' '1'), and none of the tests ever list it. The column holding 100 and 50 is the purchase
        ' price: raising B002's to 60 changes the price of a new stocktake.
        TestDb.Exec("insert into FS40 values('001','食品');" &
                    "insert into FS30 values('A001','001','商品A',' ',' ',' ',150,100,0,'1','T1','1',' ');" &
                    "insert into FS30 values('B002','001','商品B',' ',' ',' ',80,50,0,'1','T2','1',' ');" &
                    "insert into FS30 values('C003','001','商品C',' ',' ',' ',80,50,0,'1','T3','0',' ');")
        ' Kind "3" slips are counted as stock in and kind "1" as stock out. April's movement for
        ' A001 is therefore 20 in and 5 out, and May's is 10 in and 8 out.
        Slip("3", "2024/04/10", 1, "S01", "A001", 20, 100)
        Slip("1", "2024/04/20", 2, "T01", "A001", 5, 150)
        Slip("3", "2024/05/08", 3, "S01", "A001", 10, 110)
        Slip("1", "2024/05/15", 4, "T01", "A001", 8, 150)
    End Sub

    Private Shared Sub Slip(ByVal kind As String, ByVal day As String, ByVal no As Integer, ByVal partner As String,
                            ByVal code As String, ByVal qty As Integer, ByVal price As Integer)
        ' Both rows of a slip are written with the same 27 listed columns, so both statements
        ' share this prefix.
        Dim cols = "insert into FS50(FS50010,FS50020,FS50030,FS50040,FS50050,FS50060,FS50070,FS50080,FS50090,FS50100,FS50110,FS50120," &
                   "FS50130,FS50140,FS50150,FS50160,FS50170,FS50180,FS50190,FS50200,FS50210,FS50220,FS50230,FS50240,FS50250,FS50260,FS50270) values("
        TestDb.Exec(cols & "'" & kind & "','1','" & day & "','" & day & "'," & no & ",1,'" & partner & "','000','000','000','T1','" & code &
                    "','001','品',' ',' ','1'," & qty & "," & price & "," & qty * price & ",100,0,'備考" & no & "','  ','31','0','" & day & "');" &
                    cols & "'" & kind & "','1','" & day & "','" & day & "'," & no & ",99,'" & partner & "','000','000','000','000',' '," &
                    "'合計',' ',' ','0',' ',0,0," & qty * price & ",0," & qty * price & ",' ',' ',' ','0','" & day & "');")
    End Sub

    ''' <summary>Each test opens the main window afresh (Open); the next test class finds none.</summary>
    <TearDown>
    Public Sub CloseMainWindow()
        ' Assigning Nothing to a My.Forms default instance disposes it, so the next access to
        ' MellaVex creates a new main window.
        App.Forms.MellaVex = Nothing
    End Sub

    ''' <summary>Opens a form inside the main window as the menu does.</summary>
    Private Shared Function Open(Of T As Form)(ByVal f As T) As T
        ' The main window is shown before the child is attached, so the form opens inside a
        ' visible parent.
        App.Forms.MellaVex.Show()
        f.MdiParent = App.Forms.MellaVex
        f.Show()
        ' Lets the form's Load and any pending messages run before the test reads or clicks its
        ' controls.
        Ui.Pump(100)
        Return f
    End Function

    Private Shared Sub SetMonth(ByVal nen As ComboBox, ByVal tuki As ComboBox, ByVal y As String, ByVal m As String)
        nen.SelectedItem = y
        tuki.SelectedItem = m
    End Sub

    Private Shared Function Tool(ByVal f As Form, ByVal text As String) As ToolStripItem
        ' Uses the form's first ToolStrip and throws if it has none. Matching is on the exact
        ' text, searching the top-level items and one level of drop-down button items.
        Dim bar = f.Controls.OfType(Of ToolStrip)().First()
        For Each it As ToolStripItem In bar.Items
            If TypeOf it Is ToolStripDropDownButton Then
                For Each s As ToolStripItem In CType(it, ToolStripDropDownButton).DropDownItems
                    If s.Text = text Then Return s
                Next
            ElseIf it.Text = text Then
                Return it
            End If
        Next
        ' A button text that matches nothing fails the test here, instead of letting a click do
        ' nothing.
        Throw New ArgumentException(text)
    End Function

    Private Shared Function Rows(ByVal v As ListView) As String()
        ' Each row becomes its sub-item texts joined by "|", starting with the item's own text.
        ' Empty cells leave adjacent bars, as in "||10||".
        Return v.Items.Cast(Of ListViewItem)().Select(Function(i) String.Join("|", i.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))).ToArray()
    End Function

    Private Shared Function FZ60(ByVal month As String) As String()
        Dim list As New ArrayList
        ' The month, such as "2024/04", is put straight into the query. Rows come back ordered by
        ' product code.
        FETCHCLS.fetchFZ60("select * from FZ60 where FZ60010 = '" & month & "' order by FZ60020", list)
        ' The fields are read late bound, which needs Option Strict Off. Each row is given as
        ' code|count|price.
        Return list.Cast(Of Object)().Select(Function(r) CStr(r.FZ60020R & "|" & r.FZ60050R & "|" & r.FZ60060R)).ToArray()
    End Function

    ''' <summary>Stocktake of April: A001 counted 14 at 100 (FZ60 as frmTana writes it).</summary>
    Private Shared Sub AprilCounted()
        ' FZ60INS returns Nothing when it succeeds, so any other value fails the setup here.
        Assert.That(FZ60INS("2024/04"), [Is].Null)
        ' The count is written directly rather than through frmTana, leaving B002's April row
        ' uncounted at 0.
        TestDb.Exec("update FZ60 set FZ60050 = 14 where FZ60010 = '2024/04' and FZ60020 = 'A001'")
    End Sub

    ''' <summary>The 在庫月報 rows of a month, after an optional setting of the form.</summary>
    Private Shared Function ZaikoRows(ByVal y As String, ByVal m As String, Optional ByVal setup As Action(Of frmZaiko) = Nothing) As String()
        Dim f = Open(App.Forms.frmZaiko)
        Try
            SetMonth(f.cmbNen, f.cmbMonth, y, m)
            If setup IsNot Nothing Then setup(f)
            Tool(f, "検索").PerformClick()
            Return Rows(f.zaiView)
        Finally
            ' Closing disposes the form even if the search throws, so the next call to Open gets a
            ' fresh instance.
            f.Close()
        End Try
    End Function

    ''' <summary>
    ''' Three Yes answers are queued, one for each confirmation box the test expects.
    ''' </summary>
    <Test>
    Public Sub TanaCreatesTheMonthsStocktakeShowsBookStockAndRecordsTheCount()
        ' Seeds the database, then creates, counts and re-creates stocktakes for April and June
        ' through frmTana.
        Seed()
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(App.Forms.frmTana)
            SetMonth(f.cmbNen, f.cmbMonth, "2024", "04")
            Tool(f, "作成").PerformClick()
            Ui.Pump(100)
            ' one row per stock-managed product, priced from the purchase price, not yet counted
            Assert.That(FZ60("2024/04"), [Is].EqualTo(New String() {"A001|0|100", "B002|0|50"}))
            ' book stock of April: 20 in, 5 out
            Assert.That(Rows(f.tanaView), [Is].EqualTo(New String() {"A001|商品A|T1|15|0|100.00", "B002|商品B|T2|0|0|50.00"}))
            ' Selecting an item does not raise Click. The protected ListView.OnClick is therefore
            ' invoked by reflection to load the row into the edit box.
            f.tanaView.Items(0).Selected = True
            f.tanaView.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.tanaView, {EventArgs.Empty})
            ' The uncounted row shows a count of 0 before anything is typed.
            Assert.That(f.txtJitsu.Text, [Is].EqualTo("0"))
            f.txtJitsu.Text = "14"
            Tool(f, "更新").PerformClick()
            Ui.Pump(100)
            Assert.That(FZ60("2024/04"), [Is].EqualTo(New String() {"A001|14|100", "B002|0|50"}))
            Assert.That(Rows(f.tanaView)(0), [Is].EqualTo("A001|商品A|T1|15|14|100.00"))
            ' The label is checked only for the new count, not for its exact wording.
            Assert.That(f.lbCnt.Text, Does.Contain("14"))
            ' creating again adds nothing and keeps the count
            Tool(f, "作成").PerformClick()
            Ui.Pump(100)
            Assert.That(FZ60("2024/04"), [Is].EqualTo(New String() {"A001|14|100", "B002|0|50"}))
            ' June's book stock starts from April's count: 14 + 10 - 8
            SetMonth(f.cmbNen, f.cmbMonth, "2024", "06")
            Tool(f, "作成").PerformClick()
            ' June has no stocktake of its own, so frmTana works it out from April's count: 14 +
            ' 10 - 8 = 16.
            Assert.That(Rows(f.tanaView)(0), [Is].EqualTo("A001|商品A|T1|16|0|100.00"))
            ' dlg.Text is the failure message, listing everything the boxes said.
            Assert.That(dlg.Shown.Count, [Is].EqualTo(3), dlg.Text)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ZaikoShowsCarriedInOutAndClosingOnScreenInPrintAndInExcel()
        Seed()
        AprilCounted()
        ' Files older than one second before the test are ignored. Single then fails if the test
        ' wrote no matching file or more than one.
        Dim since = DateTime.Now.AddSeconds(-1)
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(App.Forms.frmZaiko)
            Assert.That(f.Text, [Is].EqualTo("在庫管理表【固定原価法】"))
            SetMonth(f.cmbNen, f.cmbMonth, "2024", "05")
            Tool(f, "検索").PerformClick()
            Ui.Pump(100)
            ' carried 14 at the stocktake price 100, in 10, out 8, closing 16
            Dim expected = "A001|商品A|14|1,400|10|8|16|100.00|1,600"
            Assert.That(Rows(f.zaiView), [Is].EqualTo(New String() {expected}))
            ' 全商品を出力する also lists the product with no stock and no movement
            f.chkAllData.Checked = True
            Tool(f, "検索").PerformClick()
            ' Two rows means A001 plus B002, which has no stock and no movement. C003 does not
            ' appear even with the box checked.
            Assert.That(f.zaiView.Items.Count, [Is].EqualTo(2))
            f.chkAllData.Checked = False
            ' The box is cleared and the search repeated, so printing and export work from the
            ' single A001 row.
            Tool(f, "検索").PerformClick()

            Tool(f, "印刷").PerformClick()
            Dim printed = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("在庫管理表プリンタ出力_*.txt") _
                          .Where(Function(x) x.LastWriteTime >= since).Single()
            Dim text = File.ReadAllText(printed.FullName, Encoding.UTF8)
            Assert.That(text, Does.Contain("コード=A001" & vbTab & "商品名=商品A" & vbTab & "繰越数=14" & vbTab & "繰越金額=1,400" & vbTab &
                                           "入庫数=10" & vbTab & "出庫数=8" & vbTab & "在庫数=16" & vbTab & "評価単価=100.00" & vbTab & "在庫金額=1,600"))
            Assert.That(text, Does.Contain("作成年: 2024").And.Contain("作成月: 05"))

            Tool(f, "エクセル").PerformClick()
            Ui.Pump(100)
            Dim sheet = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("在庫管理表_*.tsv") _
                        .Where(Function(x) x.LastWriteTime >= since).Single()
            Dim lines = File.ReadAllLines(sheet.FullName, Encoding.UTF8)
            ' The heading row is the sheet's third line, and the first data row follows it.
            Assert.That(lines(2), [Is].EqualTo("コード" & vbTab & "商品名" & vbTab & "繰越数" & vbTab & "繰越金額" & vbTab & "入庫数" & vbTab & "出庫数" & vbTab & "在庫数" & vbTab & "評価単価" & vbTab & "在庫金額"))
            Assert.That(lines(3), [Is].EqualTo(expected.Replace("|", vbTab)))
            Assert.That(dlg.Shown.Count, [Is].EqualTo(2), dlg.Text)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub ZaikoMeiListsOneProductsMovementsWithARunningBalance()
        Seed()
        AprilCounted()
        Dim since = DateTime.Now.AddSeconds(-1)
        Using dlg As New Dialogs(DialogResult.Yes, DialogResult.Yes)
            Dim f = Open(App.Forms.frmZaikoMei)
            SetMonth(f.cmbNen, f.cmbMonth, "2024", "05")
            Tool(f, "検索").PerformClick()
            ' The 在庫月報 row for A001 is checked here before its ledger is opened.
            Assert.That(Rows(f.zaiView), [Is].EqualTo(New String() {"A001|商品A|14|1,400|10|8|16|100.00|1,600"}))
            f.zaiView.Items(0).Selected = True
            ' The same reflection click loads the selected product's movements into meiView.
            f.zaiView.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.zaiView, {EventArgs.Empty})
            Dim mei = Rows(f.meiView)
            ' Four rows: the carried line, the two May slips and the line carried to the next
            ' month.
            Assert.That(mei.Length, [Is].EqualTo(4))
            Assert.That(mei(0), Does.Contain("【前月繰越】").And.Contain("|14|(繰越金額;"))
            ' The balance runs from the carried 14: 14 + 10 = 24 after the purchase.
            Assert.That(mei(1), [Is].EqualTo("2024/05/08|3|仕入||10||24|備考3"))
            ' The sale then leaves 24 - 8 = 16, the same as the closing stock of the monthly
            ' report.
            Assert.That(mei(2), [Is].EqualTo("2024/05/15|4|売上|||8|16|備考4"))
            Assert.That(mei(3), Does.Contain("【次月繰越】").And.Contain("|16|"))
            ' a name that cannot name a sheet: the sheet takes the product code
            TestDb.Exec("update FS30 set FS30030 = '商品/A' where FS30010 = 'A001'")
            Tool(f, "エクセル").PerformClick()
            Dim sheet = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("A001_*.tsv") _
                        .Where(Function(x) x.LastWriteTime >= since).Single()
            Dim lines = File.ReadAllLines(sheet.FullName, Encoding.UTF8)
            ' The first movement row is the fifth line of the file.
            Assert.That(lines(4), [Is].EqualTo("2024/05/08" & vbTab & "3" & vbTab & "仕入" & vbTab & vbTab & "10" & vbTab & vbTab & "24" & vbTab & "備考3"))
            Assert.That(lines(6), Does.Contain("【次月繰越】").And.Contain(vbTab & "16" & vbTab).And.Contain("1,600)"))
            ' a name too long for a sheet on a later product row: the sheets take the codes too
            TestDb.Exec("update FS30 set FS30030 = '商品A' where FS30010 = 'A001';update FS30 set FS30030 = '" & New String("長"c, 32) & "' where FS30010 = 'B002'")
            ' Taken without the one-second margin, so the A001 file from the previous export is
            ' not counted again.
            since = DateTime.Now
            Tool(f, "エクセル").PerformClick()
            Assert.That(New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("A001_*.tsv").Where(Function(x) x.LastWriteTime >= since).Count(), [Is].EqualTo(1))
            Assert.That(dlg.Shown.Count, [Is].EqualTo(2), dlg.Text)
            f.Close()
        End Using
    End Sub

    <Test>
    Public Sub CarriedStockIsTheLatestCountedStocktakePlusTheMonthsAfterIt()
        Seed()
        AprilCounted()
        ' May's stocktake is made but not counted: June carries April's count 14 and May's +10 -8
        Assert.That(FZ60INS("2024/05"), [Is].Null)
        Using dlg As New Dialogs()
            Assert.That(ZaikoRows("2024", "06"), [Is].EqualTo(New String() {"A001|商品A|16|1,600|0|0|16|100.00|1,600"}))
            ' with no stocktake at all every slip before June is carried, at the purchase price
            TestDb.Exec("delete from FZ60")
            Assert.That(ZaikoRows("2024", "06"), [Is].EqualTo(New String() {"A001|商品A|17|1,700|0|0|17|100.00|1,700"}))
            Assert.That(dlg.Shown, [Is].Empty, dlg.Text)
        End Using
    End Sub

    <Test>
    Public Sub ANewStocktakeIsPricedFromTheLastCountedOneElseFromThePurchasePrice()
        Seed()
        AprilCounted()
        ' Sets April's A001 stocktake price to 120 and B002's purchase price to 60.
        TestDb.Exec("update FZ60 set FZ60060 = 120 where FZ60020 = 'A001';update FS30 set FS30080 = 60 where FS30010 = 'B002'")
        Assert.That(FZ60INS("2024/05"), [Is].Null)
        ' A001 takes 120 from its counted April row. B002's April row has a count of 0, so B002
        ' takes the purchase price, 60.
        Assert.That(FZ60("2024/05"), [Is].EqualTo(New String() {"A001|0|120", "B002|0|60"}))
    End Sub

    <Test>
    Public Sub MovingAverageCostsIssuesAtTheAverageBeforeThemAndValuesTheCloseAlike()
        Seed()
        AprilCounted()
        ' FC00310 set to '2' selects moving-average costing. initDataSet reloads the settings so
        ' the forms see the change.
        TestDb.Exec("update FC00 set FC00310 = '2'")
        FETCHCLS.initDataSet()
        Dim since = DateTime.Now.AddSeconds(-1)
        Try
            Using dlg As New Dialogs(DialogResult.Yes)
                ' 14 at 100 and 10 for 1,100: the sale of 8 costs 2,500 / 24 = 104.17; the 16 left 1,667 / 16 = 104.19
                Assert.That(ZaikoRows("2024", "05"), [Is].EqualTo(New String() {"A001|商品A|14|1,400|10|8|16|104.19|1,667"}))
                Dim f = Open(App.Forms.frmZaikoMei)
                SetMonth(f.cmbNen, f.cmbMonth, "2024", "05")
                Tool(f, "検索").PerformClick()
                Tool(f, "印刷").PerformClick()
                f.Close()
                Dim printed = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles("入出庫台帳プリンタ出力_*.txt") _
                              .Where(Function(x) x.LastWriteTime >= since).Single()
                Dim text = File.ReadAllText(printed.FullName, Encoding.UTF8)
                ' An issue of 8 * 104.17 is 833.36, shown as 833. That leaves 2,500 - 833 = 1,667
                ' for the 16 units still in stock.
                Assert.That(text, Does.Contain("出庫数量=8" & vbTab & "出庫単価=104.17" & vbTab & "出庫金額=833"))
                Assert.That(text, Does.Contain("104.19)" & vbTab & "差引数量=16" & vbTab & "備考=(在庫金額1,667)"))
            End Using
        Finally
            ' Restored in Finally, so the loaded settings go back to '1' even when an assertion
            ' fails.
            TestDb.Exec("update FC00 set FC00310 = '1'")
            FETCHCLS.initDataSet()
        End Try
    End Sub

    <Test>
    Public Sub ShelfOrderSelectsProductsByTheirShelf()
        Seed()
        ' Adds the two shelves T1 and T2.
        TestDb.Exec("insert into FS49 values('T1');insert into FS49 values('T2')")
        Using dlg As New Dialogs()
            Dim rows = ZaikoRows("2024", "05", Sub(f)
                                                 ' Shelf order with a T2-to-T2 range selects only
                                                 ' products on shelf T2. With 全商品 checked, B002 is
                                                 ' listed even though it has no movement.
                                                 f.opTana.PerformClick()
                                                 f.chkAll.Checked = False
                                                 f.cmbStart.SelectedItem = "T2"
                                                 f.cmbEnd.SelectedItem = "T2"
                                                 f.chkAllData.Checked = True
                                             End Sub)
            Assert.That(rows.Select(Function(r) r.Split("|"c)(0)), [Is].EqualTo(New String() {"B002"}))
            Assert.That(dlg.Shown, [Is].Empty, dlg.Text)
        End Using
    End Sub

    <Test>
    Public Sub TanaAsksForAStocktakeAndARowAndZaikoRefusesAReversedRange()
        Seed()
        Using dlg As New Dialogs()
            Dim t = Open(App.Forms.frmTana)
            SetMonth(t.cmbNen, t.cmbMonth, "2024", "05")
            ' May has no stocktake yet, which produces the first message.
            Tool(t, "検索").PerformClick()
            ' Updating with no row selected produces the second message.
            Tool(t, "更新").PerformClick()
            t.Close()
            Assert.That(ZaikoRows("2024", "05", Sub(f)
                                                    f.chkAll.Checked = False
                                                    ' Start after end is a reversed range, so the search
                                                    ' refuses and lists nothing.
                                                    f.cmbStart.SelectedIndex = 1
                                                    f.cmbEnd.SelectedIndex = 0
                                                End Sub), [Is].Empty)
            ' Only the second "|" field of each recorded box is compared with the three expected
            ' messages.
            Assert.That(dlg.Shown.Select(Function(x) x.Split("|"c)(1)),
                        [Is].EqualTo(New String() {"棚卸データがありません。作成してください", "商品を選択してください", "範囲指定に誤りがあります"}))
        End Using
    End Sub

End Class
