Option Strict Off

Imports System.Text

''' <summary>The program's own functions that rest on the outside components: the INI file, the CSV readers, Excel output, the shortcut.</summary>
<TestFixture>
Public Class OutsideTests

    ''' <summary>
    ''' Code page 932, the encoding these tests use to write the INI and CSV files and to read them
    ''' back.
    ''' </summary>
    Private Shared ReadOnly Sjis As Encoding = Encoding.GetEncoding(932)

    Private Shared Function TempFile(ByVal ext As String) As String
        ' A new GUID in each name keeps every test's scratch file on its own path.
        Return Path.Combine(Path.GetTempPath(), "artemis_outside_" & Guid.NewGuid().ToString("N") & ext)
    End Function

    <Test>
    Public Sub IniFileReadGivesWhatIniFileWroteAndTheDefaultForAMissingKey()
        Dim ini = TempFile(".ini")
        ' a file as Windows writes it: code page 932, section name in another case than the reads use
        File.WriteAllText(ini, "[Artemis]" & vbCrLf & "PATH=C:\データ" & vbCrLf & "NAVI=Off" & vbCrLf, Sjis)
        ' The first write overwrites a key that already exists; the second adds a section and key
        ' that are not yet in the file.
        IniFileWrite("Artemis", "NAVI", "On", ini)
        IniFileWrite("yubin", "myouji", "山田", ini)
        ' The file holds the section as Artemis, but the read asks for ARTeMiS, so section names
        ' must match without regard to case.
        Assert.That(IniFileRead("ARTeMiS", "NAVI", "", ini), [Is].EqualTo("On"))
        Assert.That(IniFileRead("ARTeMiS", "PATH", "", ini), [Is].EqualTo("C:\データ"))
        Assert.That(IniFileRead("yubin", "myouji", "", ini), [Is].EqualTo("山田"))
        ' BACKADR is not in the file, so the default passed as the third argument comes back.
        Assert.That(IniFileRead("ARTeMiS", "BACKADR", "既定", ini), [Is].EqualTo("既定"))
        ' Reading the file back as code page 932 shows that IniFileWrite kept that encoding for
        ' the Japanese value.
        Assert.That(File.ReadAllText(ini, Sjis), Does.Contain("myouji=山田"))
        File.Delete(ini)
    End Sub

    <Test>
    Public Sub CsvReadersReadACp932File()
        Dim csv = TempFile(".csv")
        File.WriteAllText(csv, """コード"",""名称""" & vbCrLf & """001"",""東京""" & vbCrLf & """002"",""大阪""" & vbCrLf, Sjis)
        ' Null means no error; on failure the message text comes back, as the next test shows.
        Assert.That(csvErrCheck(csv), [Is].Null)
        ' The count includes the header: one header line plus two data lines give 3.
        Assert.That(csvDataCnt(csv), [Is].EqualTo(3))
        Dim head() As String = Nothing
        Assert.That(csvDataSet(csv, head), [Is].True)
        Assert.That(head, [Is].EqualTo(New String() {"コード", "名称"}))
        Dim rows(,) As String = Nothing
        ' The array holds only the two data lines, one row each; csvDataSet has already returned
        ' the header.
        Assert.That(csvDataGet(csv, True, rows), [Is].True)
        Assert.That(rows, [Is].EqualTo(New String(,) {{"001", "東京"}, {"002", "大阪"}}))
        File.Delete(csv)
    End Sub

    <Test>
    Public Sub CsvErrCheckRefusesAMissingFileAndUnevenLines()
        Dim csv = TempFile(".csv")
        Assert.That(csvErrCheck(csv), [Is].EqualTo("指定されたcsvファイルが存在しません。"))
        ' A header of two fields followed by a line of three makes the lines uneven.
        File.WriteAllText(csv, "a,b" & vbCrLf & "1,2,3" & vbCrLf, Sjis)
        Assert.That(csvErrCheck(csv), [Is].EqualTo("csvファイルの構造が不正です。"))
        File.Delete(csv)
    End Sub

    ''' <summary>The newest sheet file of a name that the Excel output wrote since the given time.</summary>
    Private Shared Function SheetLines(ByVal sheet As String, ByVal since As DateTime) As String()
        ' Only sheets written at or after since count, and the latest of them is taken, so files
        ' left by earlier runs are ignored.
        Dim f = New DirectoryInfo(Path.Combine(FETCHCLS.GetAppPath(), "output")).GetFiles(sheet & "_*.tsv") _
                .Where(Function(x) x.LastWriteTime >= since).OrderBy(Function(x) x.LastWriteTime).LastOrDefault()
        Assert.That(f, [Is].Not.Null, "no " & sheet & " sheet in output/")
        Return File.ReadAllLines(f.FullName, Encoding.UTF8)
    End Function

    <Test>
    Public Sub UrikakeExcelPutsTheCustomersFiguresInOutput()
        TestDb.Fresh()
        Dim today = Date.Today.ToString("yyyy/MM/dd")
        TestDb.Exec("insert into FT10 values('C001','001','0','000','','得意先Ａ','ﾄｸｲｻｷ','100-0001','東京都','','','','','31','131','3',50000)")
        TestDb.Exec("insert into FS50 values('1','1','" & today & "','" & today & "',1,1,'C001','001','000','000','','S01','','商品','','個','2',1,10000,10000,0,0,'','  ','31','0','" & today & "')")
        ' The start time is set one second back so that a sheet written straight away still passes
        ' the filter in SheetLines.
        Dim since = DateTime.Now.AddSeconds(-1)
        Using d As New Dialogs(DialogResult.Yes)
            Dim main = App.Forms.MellaVex
            main.Show()
            Ui.MenuItem(main.MenuStrip.Items, "販売管理", "売掛管理表").PerformClick()
            Dim f = App.Forms.frmUrikake
            f.ToolStrip.Items.Cast(Of ToolStripItem)().First(Function(b) b.Text.StartsWith("検索")).PerformClick()
            ' The pause lets the search fill the form before the export is clicked.
            Ui.Pump(50)
            f.ToolStrip.Items.Cast(Of ToolStripItem)().First(Function(b) b.Text.StartsWith("エクセル")).PerformClick()
            Ui.Pump(50)
            Assert.That(d.Text, Does.Contain("売掛管理表をエクセルに出力します"))
        End Using
        ' Clearing the main window makes later tests build a new one.
        App.Forms.MellaVex = Nothing
        Dim lines = SheetLines("Sheet1", since)
        Assert.That(lines(1).Split(vbTab(0)).Take(10), [Is].EqualTo({"コード", "得意先名", "前月残高", "入金額", "繰越額", "売上額", "消費税", "当月残高", "未決済手形残", "債権総額"}))
        ' An opening balance of 50,000 plus the 10,000 sale, with no payment and no open notes,
        ' gives 60,000 as both the month-end balance and the total.
        Assert.That(lines(2).Split(vbTab(0)).Take(10), [Is].EqualTo({"C001", "得意先Ａ", "50,000", "0", "50,000", "10,000", "0", "60,000", "0", "60,000"}))
        ' The first cell is skipped; with only one customer, the total row repeats that customer's
        ' figures.
        Assert.That(lines(4).Split(vbTab(0)).Skip(1).Take(9), [Is].EqualTo({"◆◇　合計　◇◆", "50,000", "0", "50,000", "10,000", "0", "60,000", "0", "60,000"}))
    End Sub

    <Test>
    Public Sub HelpShortcutWritesTheShortcutOnTheDesktop()
        TestDb.Fresh()
        Dim lnk = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory), "MellaVex.lnk")
        ' Any older shortcut is deleted first, so the file read below can only come from this run.
        If File.Exists(lnk) Then File.Delete(lnk)
        Using d As New Dialogs(DialogResult.Yes)
            Dim main = App.Forms.MellaVex
            main.Show()
            Ui.MenuItem(main.MenuStrip.Items, "ヘルプ", "ショートカット").PerformClick()
            Assert.That(d.Text, Does.Contain("デスクトップにショートカットを作成します"))
        End Using
        App.Forms.MellaVex = Nothing
        Assert.That(File.ReadAllText(lnk), Does.Contain("TargetPath=" & Application.ExecutablePath))
        File.Delete(lnk)
    End Sub

End Class
