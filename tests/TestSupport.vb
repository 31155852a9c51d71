Option Strict Off

Imports System.Text

''' <summary>A fresh database for a test, made as frmMDBCr makes it: the INI beside the exe, then dbCreate and tbCheck.</summary>
Public Module TestDb
    Public ReadOnly Property IniPath As String
        Get
            Return Path.Combine(FETCHCLS.GetAppPath(), "artemis_sys.ini")
        End Get
    End Property

    ''' <summary>Writes the INI, creates hk.mdb with every table, and loads the FC00 settings; returns the database folder.</summary>
    Public Function Fresh() As String
        Dim dir = Path.Combine(Path.GetTempPath(), "artemis_test_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(dir)
        If File.Exists(IniPath) Then File.Delete(IniPath)
        IniFileWrite("Artemis", "PATH", dir, IniPath)
        IniFileWrite("Artemis", "Confirm", "On", IniPath)
        IniFileWrite("Artemis", "Save", "On", IniPath)
        IniFileWrite("Artemis", "NAVI", "Off", IniPath)
        Assert.That(FETCHCLS.dbCreate(), [Is].True)
        Assert.That(tbCheck(), [Is].True)
        Assert.That(FETCHCLS.initDataSet(), [Is].True)
        Return dir
    End Function

    ''' <summary>Runs action SQL against the test database; fails the test when it does not go through.</summary>
    Public Sub Exec(ByVal sql As String)
        Assert.That(FETCHCLS.exeSQL(sql, Nothing, Nothing), [Is].True, sql)
    End Sub
End Module

''' <summary>
''' Answers the modal message boxes the program shows: each one is recorded and closed with the next queued
''' answer (OK/Yes when none is queued). Runs on a Windows Forms timer, which ticks inside the modal loop.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Private ReadOnly answers As New Queue(Of DialogResult)
    Private WithEvents tick As New Timer With {.Interval = 50}

    Public Sub New(ByVal ParamArray queued() As DialogResult)
        For Each a In queued
            answers.Enqueue(a)
        Next
        tick.Start()
    End Sub

    Private Sub tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tick.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.GetType().Name <> "MessageBoxForm" OrElse Not f.Visible Then Continue For
            Dim sb As New StringBuilder(f.Text)
            For Each fld In f.GetType().GetFields(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                If fld.FieldType Is GetType(String) Then sb.Append("|" & CStr(fld.GetValue(f)))
            Next
            Shown.Add(sb.ToString())
            Dim answer = If(answers.Count > 0, answers.Dequeue(), DialogResult.None)
            If answer = DialogResult.None Then
                answer = DialogResult.OK
                For Each b In f.Controls.OfType(Of Button)()
                    If b.DialogResult = DialogResult.Yes Then answer = DialogResult.Yes
                Next
            End If
            f.DialogResult = answer
        Next
    End Sub

    ''' <summary>All that the message boxes said, joined.</summary>
    Public ReadOnly Property Text As String
        Get
            Return String.Join(vbLf, Shown)
        End Get
    End Property

    Public Sub Dispose() Implements IDisposable.Dispose
        tick.Stop()
        tick.Dispose()
    End Sub
End Class

Public Module Ui
    ''' <summary>Lets queued window messages run (events, timers) for a while.</summary>
    Public Sub Pump(Optional ByVal ms As Integer = 100)
        Dim t = DateTime.Now.AddMilliseconds(ms)
        Do
            Application.DoEvents()
            Threading.Thread.Sleep(5)
        Loop While DateTime.Now < t
    End Sub

    ''' <summary>Finds a menu item by its path of texts (without the &amp; accelerators).</summary>
    Public Function MenuItem(ByVal items As ToolStripItemCollection, ByVal ParamArray path() As String) As ToolStripMenuItem
        Dim found As ToolStripMenuItem = Nothing
        For Each p In path
            found = items.OfType(Of ToolStripMenuItem)().First(Function(m) m.Text.Replace("&", "").StartsWith(p))
            items = found.DropDownItems
        Next
        Return found
    End Function
End Module

Friend Module App
    ''' <summary>The program's default form instances (My.Forms of Artemis), the ones its own code uses.</summary>
    Public ReadOnly Property Forms As Global.Artemis.My.MyProject.MyForms
        Get
            Return Global.Artemis.My.MyProject.Forms
        End Get
    End Property
End Module
