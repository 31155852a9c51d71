Option Strict Off

''' <summary>The program's start: the main window as My.Application opens it.</summary>
<TestFixture>
Public Class StartTests

    <Test>
    Public Sub MainWindowBuildsItsMenusAndJoinsTheirHandlers()
        TestDb.Fresh()
        ' Clearing the window before reading it lets its start-up run again in this test, against
        ' the fresh database.
        App.Forms.MellaVex = Nothing
        Using dlg As New Dialogs()
            Dim main = App.Forms.MellaVex
            main.Show()
            Ui.Pump(300)
            ' Each top menu's text is cut just before its "(", so that part must be present, or
            ' Substring is given -1 and throws.
            Dim tops = main.MenuStrip.Items.OfType(Of ToolStripMenuItem)().Select(Function(m) m.Text.Substring(0, m.Text.IndexOf("("c))).ToArray()
            Assert.That(tops, [Is].EqualTo(New String() {"ファイル", "伝票入力", "日報", "締日処理", "販売管理", "仕入管理", "在庫管理", "台帳管理", "データベース", "ヘルプ"}))
            ' Index 1 is 伝票入力 and index 8 is データベース in the order checked above; with a database
            ' present, the first is enabled and the second disabled.
            Assert.That(main.MenuStrip.Items(1).Enabled, [Is].True, "database found: the job menus are enabled")
            Assert.That(main.MenuStrip.Items(8).Enabled, [Is].False)
            ' a handler is joined: ヘルプ > プロパティ opens its form inside the main window
            Ui.MenuItem(main.MenuStrip.Items, "ヘルプ", "プロパティ").PerformClick()
            Ui.Pump(200)
            Assert.That(main.MdiChildren.Select(Function(f) f.GetType().Name), Does.Contain("frmProperty"))
            ' Building the menus and opening the form shows no message box.
            Assert.That(dlg.Shown, [Is].Empty)
        End Using
        ' The window is cleared again so later tests do not use this test's window.
        App.Forms.MellaVex = Nothing
    End Sub

    <Test>
    Public Sub FirstStartWithoutSettingsOpensTheDatabaseCreationForm()
        ' Without the settings file, the start finds no database settings.
        If File.Exists(TestDb.IniPath) Then File.Delete(TestDb.IniPath)
        App.Forms.MellaVex = Nothing
        Dim main = App.Forms.MellaVex
        main.Show()
        Ui.Pump(300)
        Assert.That(main.MdiChildren.Select(Function(f) f.GetType().Name), Does.Contain("frmMDBCr"))
        Assert.That(main.MenuStrip.Items(1).Enabled, [Is].False, "no settings: the job menus stay disabled")
        ' Without settings the enabled menus are reversed: the jobs are disabled and only the
        ' database menu is enabled, so a database can be created first.
        Assert.That(main.MenuStrip.Items(8).Enabled, [Is].True)
        App.Forms.MellaVex = Nothing
    End Sub

End Class
