Option Strict Off

''' <summary>The database jobs (first run, optimisation and slip compression, backup on exit, properties) and the DAO rules they rest on.</summary>
<TestFixture>
Public Class DatabaseTests

    ''' <summary>
    ''' The user tables a newly created hk.mdb must hold. The first-run test compares this set with
    ''' the created file's table names without regard to order, so a table that creation adds or
    ''' drops must be changed here too.
    ''' </summary>
    Private Shared ReadOnly Tables As String() = {"MDBLOCK", "FC00", "FD00", "FT10", "FS10", "FS30", "FS40", "FS41", "FS411", "FS42", "FT47", "FS47", "FS48", "FS49", "BANK", "FS50", "FZ60", "FK00", "trZan"}

    ''' <summary>A customer row (FT10) as the program stores it.</summary>
    Friend Shared Function FT10(ByVal code As String, ByVal kana As String) As String
        ' Builds a single insert ending in a semicolon, so several rows can be joined into one
        ' batch for TestDb.Exec. The name column is the code followed by 商店 and the closing-day
        ' column is '31'. The customer import test relies on that built name to see that a stored
        ' row was left unchanged.
        Return "insert into FT10 values('" & code & "',' ','000','000',' ','" & code & "商店','" & kana & "',' ',' ',' ',' ',' ',' ','31',' ',' ',0);"
    End Function

    ''' <summary>A sales line (FS50 kind 1, line kind 1) of the given date, slip number and amount.</summary>
    Friend Shared Function FS50(ByVal day As String, ByVal no As Integer, ByVal partner As String, ByVal amount As Integer) As String
        ' Builds a single insert ending in a semicolon, like FT10, so lines can be concatenated.
        ' The slip number sits after the date, followed by line number 1 and the partner code. The
        ' amount follows the fields written as 1 and 0, and every other field is a fixed blank,
        ' zero or '31'.
        Return "insert into FS50 values('1','1',' ','" & day & "'," & no & ",1,'" & partner & "',' ',' ',' ',' ',' ',' ',' ',' ',' ',' ',1,0," & amount & ",0,0,' ',' ','31',' ',' ');"
    End Function

    Private Shared Function TableNames(ByVal dir As String) As List(Of String)
        ' Opens hk.mdb in dir straight through DAO rather than through FETCHCLS, so the list
        ' reflects what the file itself contains.
        Dim db = New DAO.DBEngineClass().OpenDatabase(Path.Combine(dir, "hk.mdb"))
        ' An Attributes value of zero keeps only ordinary user tables. Jet's system tables carry a
        ' nonzero attribute flag, so they never reach the comparison with Tables.
        Dim names = db.TableDefs.Where(Function(t) t.Attributes = 0).Select(Function(t) t.Name).ToList()
        db.Close()
        Return names
    End Function

    ''' <summary>Opens frmMDBCr as MellaVex_Load does when no INI exists, and chooses the folder in its dialog.</summary>
    Private Shared Function CreateThroughFrmMDBCr(ByVal folder As String) As Dialogs
        ' Removing the INI reproduces a first start, which is when the main window is expected to
        ' open frmMDBCr as an MDI child.
        If File.Exists(TestDb.IniPath) Then File.Delete(TestDb.IniPath)
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.Pump(200)
        ' frmMDBCr is opened by hand only when showing the main window did not already open it.
        ' This keeps one instance for btnPath to act on.
        If Not main.MdiChildren.Any(Function(f) TypeOf f Is frmMDBCr) Then
            App.Forms.frmMDBCr.MdiParent = main
            App.Forms.frmMDBCr.Show()
        End If
        ' dlg must exist before btnPath is clicked so the message that follows the folder choice
        ' is captured. It is returned undisposed, so the caller reads dlg.Text and then disposes
        ' it.
        Dim dlg As New Dialogs(DialogResult.Yes)
        ' Pick.Folder has to be created before the click, because the folder dialog blocks inside
        ' PerformClick. Its timer then chooses the folder from within the dialog's modal loop.
        Using Pick.Folder(folder)
            App.Forms.frmMDBCr.btnPath.PerformClick()
        End Using
        Ui.Pump(100)
        Return dlg
    End Function

    <Test>
    Public Sub FirstRunCreatesTheDatabaseWithEveryTableAndItsSeeds()
        Dim dir = Path.Combine(Path.GetTempPath(), "artemis_first_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        ' Cleared so that the later check of FC00280Z can pass only if the settings were read
        ' again after creation in this session.
        COMMONMDL.FC00280Z = Nothing
        Using dlg = CreateThroughFrmMDBCr(dir)
            Assert.That(dlg.Text, Does.Contain("データベースを新規作成します"))
        End Using
        ' The chosen folder is written to the INI under section ARTeMiS, key PATH.
        Assert.That(IniFileRead("ARTeMiS", "PATH", "", TestDb.IniPath), [Is].EqualTo(dir))
        Assert.That(TableNames(dir), [Is].EquivalentTo(Tables))
        ' Creation also inserts seed rows: the MDBLOCK row with ID '1' and the FD00 row with
        ' FD00010 '1'.
        Assert.That(FETCHCLS.existCheck("select * from MDBLOCK where ID = '1'"), [Is].True)
        Assert.That(FETCHCLS.existCheck("select * from FD00 where FD00010 = '1'"), [Is].True)
        ' the menus are enabled, the NAVI opens, and the FC00 settings are loaded in this same session
        Dim main = App.Forms.MellaVex
        ' Menu item 1 becomes enabled once a database exists, while item 8 stays disabled. These
        ' checks depend on the menu's item order.
        Assert.That(main.MenuStrip.Items(1).Enabled, [Is].True)
        Assert.That(main.MenuStrip.Items(8).Enabled, [Is].False)
        Assert.That(main.MdiChildren.Select(Function(f) f.GetType().Name), Does.Contain("frmMenu"))
        ' The field was cleared above, so this can only equal '31' if the FC00 settings were
        ' loaded after the database was created.
        Assert.That(COMMONMDL.FC00280Z, [Is].EqualTo("31"))
        App.Forms.frmMenu.Close()
    End Sub

    <Test>
    Public Sub ChoosingAFolderThatHoldsHkMdbOnlySetsThePath()
        ' TestDb.Fresh returns the folder of a ready hk.mdb. The A001 row added to it must still
        ' be there afterwards, which shows the file was kept rather than recreated.
        Dim dir = TestDb.Fresh()
        TestDb.Exec(FT10("A001", "ｱ"))
        Using dlg = CreateThroughFrmMDBCr(dir)
            ' This message differs from the first-run message, and that difference tells the two
            ' branches of the folder choice apart.
            Assert.That(dlg.Text, Does.Contain("パスを設定"))
        End Using
        Assert.That(IniFileRead("ARTeMiS", "PATH", "", TestDb.IniPath), [Is].EqualTo(dir))
        Assert.That(FETCHCLS.existCheck("select * from FT10 where FT10010 = 'A001'"), [Is].True)
        App.Forms.frmMenu.Close()
    End Sub

    <Test>
    Public Sub ExeSQLRollsBackTheWholeBatchWhenOneStatementFails()
        TestDb.Fresh()
        Dim list As New ArrayList From {"cached"}
        ' exeSQL takes a semicolon-separated batch, a table name and the caller's cache list. Both
        ' rows in this batch go in together and the result is True.
        Assert.That(FETCHCLS.exeSQL("insert into FS40 values('001','食品');insert into FS40 values('002','雑貨');", "FS40", list), [Is].True)
        Assert.That(list, [Is].Empty, "the caller's list is emptied so that it reloads")
        ' the second statement breaks the unique key: the first one is undone too
        Assert.That(FETCHCLS.exeSQL("insert into FS40 values('003','衣料');insert into FS40 values('001','重複');", Nothing, Nothing), [Is].False)
        ' Row 003 would exist here if only the failing statement had been undone, rather than the
        ' whole batch.
        Assert.That(FETCHCLS.existCheck("select * from FS40 where FS40010 = '003'"), [Is].False)
        ' NameSet reads the column aliased itemName. Row 001 still reads 食品, so the duplicate
        ' insert of 001 changed nothing.
        Assert.That(FETCHCLS.NameSet("select FS40020 as itemName from FS40 where FS40010 = '001'"), [Is].EqualTo("食品"))
    End Sub

    <Test>
    Public Sub QueriesWithJetOnlySyntaxReturnTheRightRows()
        TestDb.Fresh()
        ' Four customers whose kana start with ｶ, ｻ, ｱ and ｷ, one batch built from four FT10
        ' strings.
        TestDb.Exec(FT10("A001", "ｶﾜｲ") & FT10("A002", "ｻﾄｳ") & FT10("A003", "ｱｵｷ") & FT10("A004", "ｷﾑﾗ"))
        ' frmLabel's kana range with Jet's Left()
        Dim rows As New ArrayList
        ' Between 'ｶ' and 'ｻ' admits ｶ, ｷ and ｻ, and the <> 'ｻ' test then drops ｻﾄｳ. Ordering by
        ' code leaves A001 (ｶﾜｲ) and A004 (ｷﾑﾗ), while ｱｵｷ falls below the range.
        Dim sql = "select * from FT10 where left(FT10070,1) between 'ｶ' and 'ｻ' and left(FT10070,1) <> 'ｻ' order by FT10010"
        Assert.That(FETCHCLS.fetchFT10(sql, rows), [Is].True)
        Assert.That(rows.Cast(Of Object).Select(Function(r) CStr(r.FT10010R)), [Is].EqualTo({"A001", "A004"}))
        ' text compares without regard to case, as in Jet
        Assert.That(FETCHCLS.existCheck("select * from FT10 where FT10010 = 'a002'"), [Is].True)
        ' DISTINCT comes back sorted: the first slip date is the earliest one
        TestDb.Exec(FS50("2024/03/05", 1, "A001", 100) & FS50("2023/11/20", 2, "A001", 100) & FS50("2024/01/10", 3, "A001", 100))
        ' initDataSet recomputes FS50FirstDate from the slips. The earliest of the three dates
        ' must come back even though it was inserted second, so the result does not depend on
        ' insertion order.
        Assert.That(FETCHCLS.initDataSet(), [Is].True)
        Assert.That(FETCHCLS.FS50FirstDate, [Is].EqualTo("2023/11/20"))
    End Sub

    <Test>
    Public Sub FC00UPDChangesTheQuantityColumnTypeAndKeepsItsRows()
        TestDb.Fresh()
        TestDb.Exec(FS50("2024/03/05", 1, "A001", 100))
        Dim noRows = "select * from FS50 where FS50010 = '9'"
        ' FETCHCLS.FC00UPD takes the selection query, the FC00 update and the type code, here '2'.
        ' The selection query noRows asks for kind '9', which none of the inserted rows has.
        ' Afterwards FS50Typ returns False, which means FS50180 no longer has an integer type.
        Assert.That(FETCHCLS.FC00UPD(noRows, "update FC00 set FC00320 = '2' where FC00010 = '1';", "2"), [Is].True)
        Assert.That(FETCHCLS.FS50Typ(), [Is].False, "FS50180 is single")
        ' 1.5 is kept only if the column now holds fractional values. The read-back below compares
        ' it as a Single.
        TestDb.Exec("update FS50 set FS50180 = 1.5")
        Dim rows As New ArrayList
        Assert.That(FETCHCLS.fetchMei("select * from FS50", rows), [Is].True)
        ' The single slip inserted before the rebuild is still present, so the table kept its
        ' rows.
        Assert.That(rows.Count, [Is].EqualTo(1))
        Assert.That(CSng(rows(0).FS50180R), [Is].EqualTo(1.5F))
        ' the slip key is still unique after the rebuild
        Assert.That(FETCHCLS.exeSQL(FS50("2024/03/05", 1, "A001", 100), Nothing, Nothing), [Is].False)
        ' Type '0' turns FS50180 back into an integer column, as the following FS50Typ check
        ' shows.
        Assert.That(FETCHCLS.FC00UPD(noRows, "update FC00 set FC00320 = '0' where FC00010 = '1';", "0"), [Is].True)
        Assert.That(FETCHCLS.FS50Typ(), [Is].True, "FS50180 is integer again")
    End Sub

    ''' <summary>Opens ファイル > データベース最適化 (a modal dialog) and runs the action on it once it shows.</summary>
    Private Shared Sub WithSysEnv(ByVal action As Action(Of frmsysEnv))
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.Pump(100)
        ' The steps run once frmsysEnv is visible, from inside its modal loop. Clicking the
        ' dialog's menu item 1 afterwards closes it, so the menu click below can return.
        Using Pick.Shown(Of frmsysEnv)(Sub(f)
                                                 action(f)
                                                 f.MenuStrip.Items(1).PerformClick()
                                             End Sub)
            ' The menu click must happen inside the Using block, because it blocks until the modal
            ' dialog closes and only the Pick's timer can act on it meanwhile.
            Ui.MenuItem(main.MenuStrip.Items, "ファイル", "データベース最適化").PerformClick()
        End Using
    End Sub

    <Test>
    Public Sub OptimisingCompactsTheDatabaseFile()
        Dim dir = TestDb.Fresh()
        Dim sb As New Text.StringBuilder
        ' 3000 rows of 40 characters are inserted and then deleted. Jet keeps the freed pages in
        ' the file until it is compacted, so only the optimisation can make the file smaller.
        For i = 1 To 3000
            sb.Append("insert into FK00 values('" & i & "','" & New String("x"c, 40) & "');")
        Next
        TestDb.Exec(sb.ToString())
        TestDb.Exec("delete from FK00")
        ' The size is taken after the delete, so any shrinking afterwards can only come from the
        ' optimisation run.
        Dim before = New FileInfo(Path.Combine(dir, "hk.mdb")).Length
        Using dlg As New Dialogs(DialogResult.Yes)
            ' Menu item 0 of frmsysEnv starts the optimisation, and dlg answers its confirmation
            ' with Yes.
            WithSysEnv(Sub(f) f.MenuStrip.Items(0).PerformClick())
            Assert.That(dlg.Text, Does.Contain("ﾃﾞｰﾀﾍﾞｰｽ最適化を開始します"))
        End Using
        Assert.That(App.Forms.MellaVex.Enabled, [Is].True, "閉じる gives the main window back")
        Assert.That(New FileInfo(Path.Combine(dir, "hk.mdb")).Length, [Is].LessThan(before))
    End Sub

    <Test>
    Public Sub CompressionMovesTheChosenSlipsIntoTrZan()
        TestDb.Fresh()
        ' Written to the INI under Artemis, DELMAX before frmsysEnv opens, so the compression tab
        ' reads it when it loads.
        IniFileWrite("Artemis", "DELMAX", "1", TestDb.IniPath)
        TestDb.Exec(FT10("A001", "ｱ"))
        ' Six slips for one customer: three older ones totalling 6000 and three later ones of 500
        ' each, one per following year.
        TestDb.Exec(FS50("2022/05/10", 1, "A001", 1000) & FS50("2022/06/10", 2, "A001", 2000) & FS50("2022/07/10", 3, "A001", 3000) &
                    FS50("2023/05/10", 4, "A001", 500) & FS50("2024/05/10", 5, "A001", 500) & FS50("2025/05/10", 6, "A001", 500))
        ' Reloads the cached settings and slip dates so that frmsysEnv sees these rows when it
        ' opens.
        Assert.That(FETCHCLS.initDataSet(), [Is].True)
        Using dlg As New Dialogs(DialogResult.Yes)
            WithSysEnv(Sub(f)
                           ' Tab 1 is the compression tab. Its cmbDate list holds three fiscal
                           ' year ends, and the confirmation shows that the first one in the list
                           ' is the cutoff used.
                           f.selTab.SelectedIndex = 1
                           Assert.That(f.cmbDate.Items.Cast(Of Object).Select(Function(d) CStr(d)), [Is].EqualTo({"2023/03/31", "2024/03/31", "2025/03/31"}))
                           Assert.That(f.btnCompress.Enabled, [Is].True)
                           f.btnCompress.PerformClick()
                       End Sub)
            Assert.That(dlg.Text, Does.Contain("2023/03/31以前の売掛データ圧縮を行います"))
        End Using
        Dim zan As New ArrayList
        ' fetchtrZan must return exactly one trKub '1' row. It belongs to A001, is dated with the
        ' cutoff's year and month, and holds at least the 6000 of the three slips before it.
        Assert.That(FETCHCLS.fetchtrZan("select * from trZan where trKub = '1'", zan), [Is].True)
        Assert.That(zan.Count, [Is].EqualTo(1))
        Assert.That(CStr(zan(0).trCode), [Is].EqualTo("A001"))
        Assert.That(CStr(zan(0).trDate), [Is].EqualTo("2023/03"))
        Assert.That(CLng(zan(0).trZan), [Is].GreaterThanOrEqualTo(6000))
        ' The three slips before the cutoff are marked '*' in FS50260, and the next check confirms
        ' that no later slip carries the mark.
        Assert.That(FETCHCLS.tbDataCnt("select * from FS50 where FS50260 = '*'"), [Is].EqualTo(3))
        Assert.That(FETCHCLS.tbDataCnt("select * from FS50 where FS50260 = '*' and FS50040 > '2023/03/31'"), [Is].EqualTo(0))
    End Sub

    <Test>
    Public Sub AutoBackupOnExitCopiesTheDatabase()
        Dim dir = TestDb.Fresh()
        TestDb.Exec(FT10("A001", "ｱ"))
        ' The main window is shown before autoBackup is called.
        App.Forms.MellaVex.Show()
        ' autoBackup writes autobk_hk.mdb into the autoBackup folder under the program path.
        ' Byte-for-byte equality with the live file shows it is a complete copy.
        Assert.That(FETCHCLS.autoBackup(), [Is].True)
        Dim copy = Path.Combine(FETCHCLS.GetAppPath(), "autoBackup", "autobk_hk.mdb")
        Assert.That(File.ReadAllBytes(copy), [Is].EqualTo(File.ReadAllBytes(Path.Combine(dir, "hk.mdb"))))
    End Sub

    <Test>
    Public Sub PropertyShowsTheDatabaseFigures()
        Dim dir = TestDb.Fresh()
        ' Two customers and one sales line, so the property form should show 2 for txtTk, 1 for
        ' txtUri and 0 for txtSy.
        TestDb.Exec(FT10("A001", "ｱ") & FT10("A002", "ｲ") & FS50("2024/03/05", 1, "A001", 100))
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.MenuItem(main.MenuStrip.Items, "ヘルプ", "プロパティ").PerformClick()
        Ui.Pump(200)
        With App.Forms.frmProperty
            ' The form shows the path with a backslash before hk.mdb, so the expected text
            ' replaces the separator that Path.Combine produced.
            Assert.That(.txtDbPath.Text, [Is].EqualTo(Path.Combine(dir, "hk.mdb").Replace("/hk.mdb", "\hk.mdb")))
            Assert.That(.txtTk.Text, [Is].EqualTo("2"))
            Assert.That(.txtUri.Text, [Is].EqualTo("1"))
            Assert.That(.txtSy.Text, [Is].EqualTo("0"))
            .btnEnd.PerformClick()
        End With
    End Sub

End Class
