Option Strict Off

Imports System.Runtime.ExceptionServices

''' <summary>
''' Acts on a window once it shows (inside its modal loop, on a Windows Forms timer): chooses a file or a folder in
''' a file dialog, or runs a test's steps on a modal form. An exception in the steps closes the form and is
''' thrown again when the Pick is disposed.
''' </summary>
Friend Class Pick
    Implements IDisposable

    ''' <summary>
    ''' Polls every 50 ms on a Windows Forms timer. Such a timer keeps ticking while a modal dialog
    ''' runs its own message loop, which is how the action reaches a dialog opened by a blocking
    ''' click.
    ''' </summary>
    Private WithEvents tick As New Timer With {.Interval = 50}
    ''' <summary>
    ''' Returns True once it has handled a form, which ends the polling. False means the form was
    ''' not the one wanted, and the next visible form is tried.
    ''' </summary>
    Private ReadOnly act As Func(Of Form, Boolean)
    ''' <summary>
    ''' Guards against re-entry. The action can itself run a modal loop, such as a button click that
    ''' opens a message box, and ticks arriving during that loop must not start the action again.
    ''' </summary>
    Private busy As Boolean
    ''' <summary>
    ''' Holds the exception from the action, so that Dispose can rethrow it on the test's own call
    ''' path with its original stack trace.
    ''' </summary>
    Private failure As ExceptionDispatchInfo

    Private Sub New(ByVal action As Func(Of Form, Boolean))
        act = action
        ' Polling starts here, so a Pick must be created before the click that opens the dialog
        ' and disposed once that click has returned.
        tick.Start()
    End Sub

    Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
        If busy Then Return
        ' A copy of the open forms is iterated, because the action can open or close forms while
        ' the loop runs.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            ' Hidden forms are skipped. Each visible form is offered to the action in turn until
            ' one is accepted.
            If Not f.Visible Then Continue For
            busy = True
            Try
                If act(f) Then
                    tick.Stop()
                    Exit For
                End If
            Catch ex As Exception
                tick.Stop()
                failure = ExceptionDispatchInfo.Capture(ex)
                ' Disposing the form ends its modal loop. The click that is waiting on it then
                ' returns, and the failure is reported when the Pick is disposed instead of
                ' leaving the test waiting.
                f.Dispose()
                Exit For
            Finally
                ' Reset in Finally, so an action that throws does not leave the guard set for
                ' later ticks.
                busy = False
            End Try
        Next
    End Sub

    ''' <summary>
    ''' Reads the non-public instance field named owner by reflection and returns Nothing when the
    ''' form's type has no such field. Folder and File use its type to recognise the dialog they
    ''' should act on.
    ''' </summary>
    Private Shared Function Owner(ByVal f As Form) As Object
        Dim fld = f.GetType().GetField("owner", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        Return If(fld Is Nothing, Nothing, fld.GetValue(f))
    End Function

    ''' <summary>Chooses this folder in the next FolderBrowserDialog.</summary>
    Public Shared Function Folder(ByVal dir As String) As Pick
        ' Acts only on a form whose owner is a FolderBrowserDialog. It sets SelectedPath and then
        ' DialogResult OK, which closes the form as if the folder had been chosen.
        Return New Pick(Function(f)
                            Dim d = TryCast(Owner(f), FolderBrowserDialog)
                            If d Is Nothing Then Return False
                            d.SelectedPath = dir
                            f.DialogResult = DialogResult.OK
                            Return True
                        End Function)
    End Function

    ''' <summary>Types this file name into the next file dialog and presses its Open button.</summary>
    Public Shared Function File(ByVal name As String) As Pick
        Return New Pick(Function(f)
                            Dim d = TryCast(Owner(f), FileDialog)
                            If d Is Nothing Then Return False
                            Dim bf = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
                            ' The dialog's file-name box and Open/Save button are non-public
                            ' fields of FileDialog, so both are reached by reflection. The name is
                            ' typed into the box and then the button is clicked.
                            CType(GetType(FileDialog).GetField("fileNameComboBox", bf).GetValue(d), ComboBox).Text = name
                            CType(GetType(FileDialog).GetField("openSaveButton", bf).GetValue(d), Button).PerformClick()
                            Return True
                        End Function)
    End Function

    ''' <summary>Runs the steps on the next shown form of type T.</summary>
    Public Shared Function Shown(Of T As Form)(ByVal steps As Action(Of T)) As Pick
        Return New Pick(Function(f)
                            ' Forms of other types return False and keep the timer running. Only
                            ' the first visible T receives the steps, and only once.
                            If Not TypeOf f Is T Then Return False
                            steps(CType(f, T))
                            Return True
                        End Function)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' Polling is stopped first so nothing acts on a form after the test step. Then a captured
        ' failure is rethrown, which fails the test at the end of the Using block.
        tick.Stop()
        tick.Dispose()
        If failure IsNot Nothing Then failure.Throw()
    End Sub
End Class

''' <summary>The ファイル and ヘルプ menus.</summary>
<TestFixture>
Public Class FileHelpTests

    ''' <summary>
    ''' Shows the main window on every call and waits briefly, so menu clicks work whatever state an
    ''' earlier test left it in.
    ''' </summary>
    Private Shared Function Main() As MellaVex
        Dim m = App.Forms.MellaVex
        m.Show()
        Ui.Pump(100)
        Return m
    End Function

    ''' <summary>
    ''' Each argument names one level of the menu path, from the top-level item down to the item
    ''' that is clicked.
    ''' </summary>
    Private Shared Sub Click(ByVal ParamArray path() As String)
        Ui.MenuItem(Main().MenuStrip.Items, path).PerformClick()
        Ui.Pump(100)
    End Sub

    ''' <summary>A CSV file in code page 932, as the import forms read it.</summary>
    Private Shared Function Csv(ByVal ParamArray lines() As String) As String
        ' Each call gets a unique temp name, so files from different tests never collide.
        Dim file = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "artemis_" & Guid.NewGuid().ToString("N") & ".csv")
        ' Code page 932 is Shift-JIS. The lines are joined with CR LF and the last line is ended
        ' with CR LF as well.
        IO.File.WriteAllText(file, String.Join(vbCrLf, lines) & vbCrLf, Text.Encoding.GetEncoding(932))
        Return file
    End Function

    Private Shared Function Tool(ByVal strip As ToolStrip, ByVal text As String) As ToolStripItem
        ' Matches on a text prefix and takes the first such item. First throws if no item matches.
        Return strip.Items.Cast(Of ToolStripItem).First(Function(t) t.Text.StartsWith(text))
    End Function

    <Test>
    Public Sub ImportingCustomersAddsTheNewCodesAndSkipsTheStoredOnes()
        TestDb.Fresh()
        ' T001 is already stored under the name T001商店 that FT10 builds. Its CSV row carries a
        ' different name, which must not replace the stored one.
        TestDb.Exec(DatabaseTests.FT10("T001", "ｷｿﾞﾝ"))
        ' A header line and two data lines: the stored code T001 and the new code T002, both with
        ' closing day 20.
        Dim file = Csv("コード,名前,カナ,締日", "T001,新しい名前,ｼﾝ,20", "T002,二番商店,ﾆﾊﾞﾝ,20")
        Click("ファイル", "インポート", "取引先インポート")
        Dim f = App.Forms.frmImportTk
        Using Pick.File(file)
            f.cmdImp.PerformClick()
        End Using
        ' Once the file dialog has been answered, the chosen path appears in txtCsv.
        Assert.That(f.txtCsv.Text, [Is].EqualTo(file))
        ' With chkSkip ticked, codes already in FT10 are left alone, which the T001 check below
        ' depends on.
        f.chkSkip.Checked = True
        f.cmbTkName.SelectedIndex = 1
        f.cmbKana.SelectedIndex = 3
        f.cmbShime.SelectedIndex = 4
        Using dlg As New Dialogs(DialogResult.Yes)
            Tool(f.ToolStrip, "インポート").PerformClick()
        End Using
        ' T001 keeps the name built by FT10 because chkSkip was ticked.
        Assert.That(FETCHCLS.NameSet("select FT10060 as itemName from FT10 where FT10010 = 'T001'"), [Is].EqualTo("T001商店"))
        Assert.That(FETCHCLS.NameSet("select FT10060 as itemName from FT10 where FT10010 = 'T002'"), [Is].EqualTo("二番商店"))
        ' The closing day 20 from the CSV is stored in FT10140.
        Assert.That(FETCHCLS.NameSet("select FT10140 as itemName from FT10 where FT10010 = 'T002'"), [Is].EqualTo("20"))
        f.Close()
    End Sub

    <Test>
    Public Sub ImportingProductsConfirmsTheMappingThenAddsTheNewCodes()
        TestDb.Fresh()
        ' P001 is stored with the name 登録済, and that name must survive the import.
        TestDb.Exec("insert into FS30 values('P001','001','登録済','ﾄｳﾛｸ',' ',' ',100,80,0,'1',' ','1',' ')")
        ' P002's sales price has a fraction and its tax column reads 内税 rather than a code. The
        ' checks below show how the import converts both.
        Dim file = Csv("商品コード,分類,商品名,カナ,規格,単位,売価,仕入,税", "P001,001,既存,ｷｿﾞﾝ,箱,個,100,80,1", "P002,002,新商品,ｼﾝ,10kg,袋,1200.5,900,内税")
        Click("ファイル", "インポート", "商品インポート")
        Dim f = App.Forms.frmImportFS30
        Using Pick.File(file)
            f.cmdImp.PerformClick()
        End Using
        f.chkSkip.Checked = True
        f.cmbBun.SelectedIndex = 2
        f.cmbSyName.SelectedIndex = 2
        f.cmbKana.SelectedIndex = 4
        f.cmbKikaku.SelectedIndex = 5
        f.cmbTani.SelectedIndex = 6
        f.cmbUriTan.SelectedIndex = 7
        f.cmbShiTan.SelectedIndex = 8
        f.cmbZei.SelectedIndex = 9
        Dim shown As String = Nothing
        Using dlg As New Dialogs()
            ' frmImpConfirm opens for the code that already exists. The steps record its first and
            ' third label/value pairs and click toolstripUpd so the import can go on.
            Using Pick.Shown(Of frmImpConfirm)(Sub(c)
                                                  shown = c.lbName1.Text & "=" & c.txtVal1.Text & "," & c.lbName3.Text & "=" & c.txtVal3.Text
                                                  c.toolstripUpd.PerformClick()
                                              End Sub)
                Tool(f.ToolStrip, "インポート").PerformClick()
            End Using
        End Using
        ' The confirmation showed the code and the CSV name of the row whose code was already
        ' stored.
        Assert.That(shown, [Is].EqualTo("商品コード=P001,商品名=既存"))
        Dim rows As New ArrayList
        Assert.That(FETCHCLS.fetchFS30("select * from FS30 order by FS30010", rows), [Is].True)
        Assert.That(rows.Count, [Is].EqualTo(2))
        ' P001 keeps its stored name, so the confirmed mapping did not overwrite existing
        ' products.
        Assert.That(CStr(rows(0).FS30030R), [Is].EqualTo("登録済"))
        Dim p = rows(1)
        Assert.That({CStr(p.FS30010R), CStr(p.FS30020R), CStr(p.FS30030R), CStr(p.FS30050R), CStr(p.FS30060R)}, [Is].EqualTo({"P002", "002", "新商品", "10kg", "袋"}))
        ' The fractional price 1200.5 is stored as a Single.
        Assert.That(CSng(p.FS30070R), [Is].EqualTo(1200.5F))
        ' 内税 in the CSV is stored as the code '2'.
        Assert.That(CStr(p.FS30100R), [Is].EqualTo("2"), "内税")
        ' FS30120 is '1' for the new row even though the CSV has no column for it.
        Assert.That(CStr(p.FS30120R), [Is].EqualTo("1"), "stock managed")
        f.Close()
    End Sub

    <Test>
    Public Sub AFileWithABadColumnGivesTheCodesMessage()
        TestDb.Fresh()
        ' The second line has one column fewer than the first. The file is refused as soon as it
        ' is chosen, before any import.
        Dim file = Csv("P001,既存,100", "P002,新商品")
        Click("ファイル", "インポート", "商品インポート")
        Dim f = App.Forms.frmImportFS30
        Using dlg As New Dialogs()
            Using Pick.File(file)
                f.cmdImp.PerformClick()
            End Using
            Assert.That(dlg.Text, Does.Contain("のファイル構造が不正です"))
        End Using
        ' A refused file leaves txtCsv empty and the import button disabled.
        Assert.That(f.txtCsv.Text, [Is].Empty)
        Assert.That(Tool(f.ToolStrip, "インポート").Enabled, [Is].False)
        f.Close()
    End Sub

    <Test>
    Public Sub BackupCopiesTheDatabaseIntoTheChosenFolder()
        Dim dir = TestDb.Fresh()
        ' A new, empty target folder, so exactly one hk_*.mdb found in it afterwards can only be
        ' this backup.
        Dim target = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "artemis_bk_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(target)
        Click("ファイル", "バックアップ")
        Dim f = App.Forms.frmDbBack
        Using Pick.Folder(target)
            f.btnPath.PerformClick()
        End Using
        Assert.That(f.txtPath.Text, [Is].EqualTo(target))
        Using dlg As New Dialogs()
            f.btnBackup.PerformClick()
            Assert.That(dlg.Text, Does.Contain("バックアップが完了しました"))
        End Using
        ' Only the hk_ prefix and the .mdb extension are checked, not the part in between.
        Dim copies = Directory.GetFiles(target, "hk_*.mdb")
        Assert.That(copies.Length, [Is].EqualTo(1))
        Assert.That(IO.File.ReadAllBytes(copies(0)), [Is].EqualTo(IO.File.ReadAllBytes(System.IO.Path.Combine(dir, "hk.mdb"))))
        f.btnEnd.PerformClick()
    End Sub

    <Test>
    Public Sub HelpPagesOpenInOneWindowWithTheirTitle()
        TestDb.Fresh()
        Click("ヘルプ", "ヘルプ", "データベース作成")
        Assert.That(App.Forms.frmhelpWeb.Text, [Is].EqualTo("データベース作成"))
        Click("ヘルプ", "ヘルプ", "台帳管理", "基本設定")
        Assert.That(App.Forms.frmhelpWeb.Text, [Is].EqualTo("基本設定"))
        ' The second help page reuses the frmhelpWeb window and retitles it, rather than opening
        ' another MDI child.
        Assert.That(Main().MdiChildren.Count(Function(c) TypeOf c Is frmhelpWeb), [Is].EqualTo(1))
        App.Forms.frmhelpWeb.Close()
    End Sub

    <Test>
    Public Sub VersionShowsTheProgramVersion()
        TestDb.Fresh()
        Click("ヘルプ", "バージョン")
        Assert.That(Main().MdiChildren, Does.Contain(App.Forms.frmVer))
        ' The label joins "Version " and Application.ProductVersion.
        Assert.That(App.Forms.frmVer.lbVer.Text, [Is].EqualTo("Version " & Application.ProductVersion))
        App.Forms.frmVer.btnEnd.PerformClick()
    End Sub

    <Test>
    Public Sub MailInquiryHandsTheAddressToTheMailProgram()
        TestDb.Fresh()
        ' The address is written to the INI under MAILADR before the form opens, and lbAdr must
        ' show it.
        IniFileWrite("Artemis", "MAILADR", "support@example.com", TestDb.IniPath)
        ' the stand-in mail program (stubs/xdg-open) records what it is handed
        Dim log = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "artemis_mailto_" & Guid.NewGuid().ToString("N") & ".log")
        ' The stubs folder is three levels above the test output folder. It is put at the front of
        ' PATH, joined with ':' as on Unix, so the program found there is the one that gets
        ' launched.
        Dim stubs = System.IO.Path.GetFullPath(System.IO.Path.Combine(TestContext.CurrentContext.TestDirectory, "..", "..", "..", "stubs"))
        Environment.SetEnvironmentVariable("ARTEMIS_MAILTO_LOG", log)
        Environment.SetEnvironmentVariable("PATH", stubs & ":" & Environment.GetEnvironmentVariable("PATH"))
        Click("ヘルプ", "メール問合せ")
        Dim f = App.Forms.frmMailSend
        Assert.That(f.lbAdr.Text, [Is].EqualTo("support@example.com"))
        f.txtBody.Text = "残高が合いません"
        f.btnSend.PerformClick()
        ' Sending starts a separate process, so the test pumps messages for up to five seconds
        ' until the log file exists.
        Dim t = DateTime.Now.AddSeconds(5)
        Do Until IO.File.Exists(log) OrElse DateTime.Now > t
            Ui.Pump(50)
        Loop
        ' Subject and body are percent-encoded with Uri.EscapeDataString and joined to the address
        ' as a mailto URI.
        Assert.That(IO.File.ReadAllText(log).Trim(), [Is].EqualTo("mailto:support@example.com?subject=" & Uri.EscapeDataString("MellaVex問合せ") & "&body=" & Uri.EscapeDataString("残高が合いません")))
        f.btnEnd.PerformClick()
    End Sub

    <Test>
    Public Sub ShortcutIsSavedOnTheDesktop()
        TestDb.Fresh()
        Dim lnk = System.IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "MellaVex.lnk")
        ' An old shortcut is deleted first, so the file checked afterwards must be the one this
        ' click wrote.
        If IO.File.Exists(lnk) Then IO.File.Delete(lnk)
        Using dlg As New Dialogs(DialogResult.Yes)
            Click("ヘルプ", "ショートカット")
        End Using
        ' The shortcut is read as text and must hold a TargetPath line naming this executable.
        Assert.That(IO.File.ReadAllText(lnk), Does.Contain("TargetPath=" & Application.ExecutablePath))
    End Sub

    <Test>
    Public Sub NaviOpensTheFormOfEveryEnabledButton()
        TestDb.Fresh()
        ' The NAVI key is set to On in the INI before the menu item is clicked.
        IniFileWrite("Artemis", "NAVI", "On", TestDb.IniPath)
        Dim m = Main()
        Click("ヘルプ", "業務NAVI")
        Dim navi = App.Forms.frmMenu
        Assert.That(m.MdiChildren, Does.Contain(navi))
        Dim buttons As New List(Of Button)
        ' Walks the whole control tree recursively, so buttons are found at any depth of nested
        ' containers.
        Dim walk As Action(Of Control) = Sub(c)
                                             If TypeOf c Is Button Then buttons.Add(CType(c, Button))
                                             For Each child As Control In c.Controls
                                                 walk(child)
                                             Next
                                         End Sub
        walk(navi)
        ' Exactly ten buttons stay disabled, so any change in which buttons are enabled shows up
        ' in this count.
        Assert.That(buttons.Where(Function(x) Not x.Enabled).Count(), [Is].EqualTo(10), "the FREE EDITION buttons stay disabled")
        Using dlg As New Dialogs()
            ' Each enabled button must open exactly one new MDI child. That child is closed and
            ' disposed before the next click, so the next comparison starts from the same set.
            For Each b In buttons.Where(Function(x) x.Enabled)
                Dim before = m.MdiChildren.ToList()
                b.PerformClick()
                Ui.Pump(50)
                ' Subtracting the children that existed before the click leaves only the form it
                ' opened.
                Dim opened = m.MdiChildren.Except(before).ToList()
                Assert.That(opened.Count, [Is].EqualTo(1), b.Text)
                opened(0).Close()
                opened(0).Dispose()
            Next
        End Using
        navi.Close()
    End Sub

    <Test>
    Public Sub WindowCommandsArrangeAndCloseTheChildren()
        TestDb.Fresh()
        Dim m = Main()
        Click("ヘルプ", "バージョン")
        Click("ヘルプ", "プロパティ")
        Dim a = App.Forms.frmVer
        Dim b = App.Forms.frmProperty
        ' Side by side means the same top and different lefts. Top and bottom is the reverse, and
        ' cascading offsets both.
        Click("ヘルプ", "ウィンドウ", "ウィンドウを左右に並べる")
        Assert.That(a.Top, [Is].EqualTo(b.Top))
        Assert.That(a.Left, [Is].Not.EqualTo(b.Left))
        Click("ヘルプ", "ウィンドウ", "ウィンドウを上下に並べる")
        Assert.That(a.Left, [Is].EqualTo(b.Left))
        Assert.That(a.Top, [Is].Not.EqualTo(b.Top))
        Click("ヘルプ", "ウィンドウ", "ウィンドウを重ねる")
        Assert.That(a.Left, [Is].Not.EqualTo(b.Left))
        Assert.That(a.Top, [Is].Not.EqualTo(b.Top))
        Click("ヘルプ", "ウィンドウ", "全てのウィンドウを閉じる")
        ' Closing all windows leaves no MDI child at all.
        Assert.That(m.MdiChildren, [Is].Empty)
    End Sub

    <Test>
    Public Sub LoginRefusesWithNoAddressSetAnIdTheFetchedListLacksAndAFailedFetch()
        TestDb.Fresh()
        Dim m = Main()
        ' The login menu item is disabled in this state, so frmlogIn is shown directly as an MDI
        ' child of the main window.
        Assert.That(Ui.MenuItem(m.MenuStrip.Items, "ヘルプ", "ログイン").Enabled, [Is].False)
        m.MenuStrip.Items(1).Enabled = False       ' as limitSet leaves it when the trial has run out
        Dim f = App.Forms.frmlogIn
        f.MdiParent = m
        f.Show()
        f.txtUsrId.Text = "user01"
        ' Binding to port 0 makes the system pick a free port. It is read and then released so
        ' that the HttpListener can use it.
        Dim port = New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        port.Start()
        Dim url = "http://localhost:" & CType(port.LocalEndpoint, Net.IPEndPoint).Port & "/"
        port.Stop()
        Dim server As New Net.HttpListener()
        server.Prefixes.Add(url)
        server.Start()
        ' Answers a single request with two Shift-JIS lines, and neither line is user01. Only one
        ' request is ever served, because BeginGetContext is called once.
        server.BeginGetContext(Sub(ar)
                                   Dim ctx = server.EndGetContext(ar)
                                   Dim body = Text.Encoding.GetEncoding(932).GetBytes("someone" & vbCrLf & "山田" & vbCrLf)
                                   ctx.Response.OutputStream.Write(body, 0, body.Length)
                                   ctx.Response.Close()
                               End Sub, Nothing)
        ' The three clicks meet three failures in order: no LOGIN_URL in the INI, a fetched list
        ' that lacks user01, and a server already closed.
        Using dlg As New Dialogs()
            f.btnOk.PerformClick()
            IniFileWrite("Artemis", "LOGIN_URL", url, TestDb.IniPath)
            f.btnOk.PerformClick()
            server.Close()
            f.btnOk.PerformClick()
            ' Each entry in dlg.Shown is split on '|' and the part after it is compared, in the
            ' order the messages appeared.
            Assert.That(dlg.Shown.Select(Function(s) s.Split("|"c)(1)), [Is].EqualTo({"ユーザー一覧の取得先が設定されていません。", "ユーザーIDを確認できませんでした。", "ユーザー一覧を取得できませんでした。"}))
        End Using
        ' None of the refusals re-enables menu item 1 or fills LIMIT_Z in MDBLOCK.
        Assert.That(m.MenuStrip.Items(1).Enabled, [Is].False)
        Assert.That(FETCHCLS.existCheck("select * from MDBLOCK where LIMIT_Z = ' '"), [Is].True)
        f.btnEnd.PerformClick()
        ' Re-enabled so that later tests start with the menu usable.
        m.MenuStrip.Items(1).Enabled = True
    End Sub

End Class
