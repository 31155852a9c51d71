Option Strict Off
Option Explicit On

Imports System.IO

''' <summary>
''' MDI main window. Its menu comes entirely from toolMenu, and each menu item opens a child form, a
''' modal dialog or a help page inside this window.
''' </summary>
Public Class MellaVex

    ''' <summary>
    ''' Asks before the window closes. On Yes with a good backup, End stops the process at once. On
    ''' No, e.Cancel keeps the window open. On a failed backup the error is reported and e.Cancel is
    ''' left as it is.
    ''' </summary>
    Private Sub ARTeMiS_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim yn As String = Nothing
        ' The Try covers both the prompt and the backup, so an exception from either one ends in
        ' the Catch below, which reports it and does not touch e.Cancel.
        Try
            ' With Option Strict Off, the MsgBoxResult is stored in the String as its numeric text
            ' and converted back for the comparisons below.
            yn = MsgBox("システムを終了します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "MellaVex")
            ' Only Yes goes on to the backup. The box has only Yes and No buttons, so every other
            ' answer takes the Else branch that cancels the close.
            If yn = MsgBoxResult.Yes Then
                If yn = MsgBoxResult.Yes Then
                    ' End skips the remaining close events and disposal, so no statement after it
                    ' in this handler runs.
                    If FETCHCLS.autoBackup() = False Then
                        ' The tag given to errProc here is menuEnd_Click, the same tag
                        ' menuEnd_Click uses, so a log line with it can come from either place.
                        ' After it, Exit Sub leaves e.Cancel False and the close goes ahead
                        ' without a backup.
                        errProc("menuEnd_Click", "データベース自動保存に失敗しました")
                    Else
                        End
                    End If
                    ' Reached only when the backup failed, because End never returns.
                    Exit Sub
                End If
            Else
                ' Only this branch sets Cancel, so answering No is the one way this handler keeps
                ' the main window open.
                e.Cancel = True
            End If
        Catch ex As Exception
            ' The full exception text is reported under this method's tag. e.Cancel keeps whatever
            ' value it had when the exception was thrown, which is False unless No had already
            ' been answered.
            errProc("MellaVex_FormClosing", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Startup runs in this order: splash, menu, settings file, database, data set, then the
    ''' optional navigation menu. Each step runs only when the one before it succeeded.
    ''' </summary>
    Private Sub MellaVex_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Read once at startup. menuHelpNAVI reads it again on each click.
        Dim defnavi As String = IniFileRead("ARTeMiS", "NAVI", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))

        ' IniFileRead runs before this Try, so an exception while reading the settings file is not
        ' caught by this handler's Catch.
        Try
            ' Show plus Refresh paints the splash at once, and DoEvents lets Mono put the window on
            ' screen. The message loop does not pump while Sleep blocks the UI thread for 2000 ms,
            ' so without them the splash could stay blank.
            Dim Tmp As New frmStart
            ' The splash is a new frmStart object, not the default instance, so it is separate
            ' from any frmStart opened elsewhere and is released here once the wait ends.
            Tmp.Show()
            Tmp.Refresh()
            Application.DoEvents()
            ' The wait is a fixed 2000 ms and happens before any settings or database check, so
            ' every startup takes at least this long.
            System.Threading.Thread.Sleep(2000)
            ' Close on a form shown with Show also disposes it, so the Dispose on the next line
            ' finds it already released.
            Tmp.Close()
            Tmp.Dispose()
            ' Brings the main window to the front after the splash is gone.
            Me.Activate()

            ' FixedSingle stops the user from resizing the main window by dragging its border.
            Me.FormBorderStyle = FormBorderStyle.FixedSingle
            ' The caption is set in code at load time, so any caption set in the designer is
            ' replaced here.
            Me.Text = "MellaVex EDITION"
            ' Menus are built before any check or child form, so the window has its menu even when
            ' the settings or database check fails.
            If toolMenu() = True Then
                ' A missing settings file and a missing database both lead to frmMDBCr, but the
                ' two are checked separately: only the missing-database path shows a message first
                ' and rechecks afterwards.
                If ExistINI() = True Then
                    ' ExistMDB is reached only when ExistINI returned True, so it checks the
                    ' database path named in a settings file that exists.
                    If ExistMDB() = True Then
                        ' initDataSet runs only when both files were found. A False result is
                        ' reported through errProc, and Load then ends without opening the
                        ' navigation menu.
                        If FETCHCLS.initDataSet() = True Then
                            ' Only the exact value On opens the navigation menu. Any other value
                            ' leaves it closed.
                            If defnavi = "On" Then
                                ' frs is only a typed handle on the default instance; it exists so
                                ' MdiParent can be set before Show.
                                Dim frs As frmMenu
                                ' The form's class name resolves to its default instance, so a
                                ' second request while it is open shows the same window. Setting
                                ' the local to Nothing only drops the reference; the form stays
                                ' open.
                                frs = frmMenu
                                frs.MdiParent = Me
                                frs.Show()
                                frs = Nothing
                            End If
                        Else
                            ' On this path no child form opens, but the menu that toolMenu built
                            ' is already on the window.
                            errProc("MellaVex_Load", "初期設定読み込みに失敗しました。")
                        End If
                    Else
                        ' The settings file exists but the database path in it does not. The user
                        ' is told and the database creation form opens.
                        MsgBox("設定済みパスにデータベースが存在しません", MsgBoxStyle.Exclamation, "MellaVex")
                        ' The message box above is modal, so frmMDBCr opens only after the user
                        ' has dismissed it.
                        Dim frm As frmMDBCr
                        frm = frmMDBCr
                        frm.MdiParent = Me
                        frm.Show()
                        frm = Nothing
                        ' Show is non-modal and returns at once, so this recheck sees a database
                        ' only if one already exists at this moment.
                        If ExistMDB() = True Then
                            ' menuEnabled already ran once at the end of toolMenu. It runs again
                            ' here only if the database is found on this second check.
                            menuEnabled()
                        End If
                        ' Leaves Load here, so initDataSet does not run in this branch.
                        Exit Sub
                    End If
                Else
                    ' With no settings file, the database creation form opens without a message.
                    Dim frm As frmMDBCr
                    ' Unlike the branch above, this path neither rechecks ExistMDB nor calls
                    ' menuEnabled; Load simply reaches the end of the Try.
                    frm = frmMDBCr
                    frm.MdiParent = Me
                    frm.Show()
                    frm = Nothing
                End If
            Else
                ' This message covers a False result from toolMenu. An exception rethrown by
                ' toolMenu skips it and is reported by the Catch below.
                errProc("MellaVex_Load", "toolBar初期設定に失敗しました。")
            End If
        Catch ex As Exception
            ' Errors from the splash, from toolMenu's rethrow and from the check functions all end
            ' here and are reported with the full exception text.
            errProc("MellaVex_Load", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every child form handler below follows this pattern. It takes the form's default instance,
    ''' sets MdiParent before Show so the form first appears inside this window, and then drops the
    ''' local reference. Dropping the reference does not close the form, and a second click shows
    ''' the same instance while it is open.
    ''' </summary>
    Private Sub menuTkImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Wired to s12, the client import item under File > Import, whose shortcut is Ctrl+T.
        Try
            Dim objChildForm2 As frmImportTk
            objChildForm2 = frmImportTk
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuTkImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s11, the product import item under File &gt; Import (Ctrl+P). It opens
    ''' frmImportFS30.
    ''' </summary>
    Private Sub menuSyImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmImportFS30
            objChildForm2 = frmImportFS30
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuSyImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s13, File &gt; Backup (Ctrl+B). This opens the backup form for a backup the user
    ''' starts; the backup on exit goes through FETCHCLS.autoBackup instead.
    ''' </summary>
    Private Sub menuBackUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmDbBack
            objChildForm2 = frmDbBack
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuBackUp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s17, the database optimisation item under File (Ctrl+O). The form it opens is
    ''' frmsysEnv.
    ''' </summary>
    Private Sub menuMdbOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Shown modally and not made an MDI child, so the main window waits until it closes.
            frmsysEnv.ShowDialog()
        Catch ex As Exception
            errProc("MellaVex-menuMdbOpt_Click", ex.ToString)
        End Try
    End Sub

    Private Sub menuSysOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Modal like the one above.
            frmDbOpt.ShowDialog()
        Catch ex As Exception
            errProc("MellaVex-menuSysOpt_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' End stops the process without raising FormClosing, so the user is asked once here and not a
    ''' second time in ARTeMiS_FormClosing.
    ''' </summary>
    Private Sub menuEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Wired to s15, the Exit item under File. s15 is a TextKeyMenuItem, so Ctrl+X pressed
        ' inside a text box cuts text rather than bringing up this prompt.
        Dim yn As String = Nothing
        Try
            yn = MsgBox("システムを終了します、よろしいですか", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "MellaVex")
            ' No does nothing here: the prompt closes and the application keeps running with every
            ' window as it was.
            If yn = MsgBoxResult.Yes Then
                ' The backup must report success before End runs. On failure the error is shown
                ' and the application keeps running.
                If FETCHCLS.autoBackup() = False Then
                    ' The tag here is the bare method name, while the Catch below adds the
                    ' MellaVex- prefix, so logs can show this method under both spellings.
                    errProc("menuEnd_Click", "データベース自動保存に失敗しました")
                Else
                    End
                End If
            End If
        Catch ex As Exception
            errProc("MellaVex-menuEnd_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to den, the top-level slip entry item (Ctrl+I), which is MenuStrip.Items(1).
    ''' </summary>
    Private Sub menuInpDen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmInpDen
            objChildForm = frmInpDen
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuInpDen_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw21, the sales daily report item in the daily reports menu (Ctrl+U).
    ''' </summary>
    Private Sub menuUriNp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmNpUriage
            objChildForm2 = frmNpUriage
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuUriNp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw23, the purchase daily report item in the daily reports menu (Ctrl+S).
    ''' </summary>
    Private Sub menuShiNp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmNpShiire
            objChildForm2 = frmNpShiire
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            ' The errProc tag is spelled menuShiiNp_Click rather than the method name, so search
            ' logs for that spelling.
            errProc("MellaVex-menuShiiNp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw9, the shipping instruction item. Its shortcut is Ctrl+Z although the mnemonic
    ''' letter in its caption is S. The form it opens is frmPick.
    ''' </summary>
    Private Sub menuZaiNp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmPick
            objChildForm2 = frmPick
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuZaiNp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw18, which toolMenu creates with Enabled set to False, so the menu as toolMenu
    ''' builds it does not reach this handler.
    ''' </summary>
    Private Sub menuUriShime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmSeikyu
            objChildForm2 = frmSeikyu
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuUriShime_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw14, which toolMenu also creates disabled.
    ''' </summary>
    Private Sub menuShiShime_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmShiharai
            objChildForm2 = frmShiharai
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuShiShime_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s16, the receivables table under Sales management (Ctrl+K).
    ''' </summary>
    Private Sub menuHanbaikanri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmUrikake
            objChildForm2 = frmUrikake
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaikanri_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s1, the customer ledger item under Sales management (Ctrl+M). It opens frmtkMoto.
    ''' </summary>
    Private Sub menuHanbaiMoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmtkMoto
            objChildForm2 = frmtkMoto
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaiMoto_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s2, which toolMenu creates disabled. The help topic for the same feature is s25,
    ''' which stays enabled.
    ''' </summary>
    Private Sub menuHanbaiSy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmUriSyohin
            objChildForm2 = frmUriSyohin
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaiSy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s5, which toolMenu creates disabled.
    ''' </summary>
    Private Sub menuHanbaiTan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmUriTanto
            objChildForm2 = frmUriTanto
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaiTan_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s6, which toolMenu creates disabled.
    ''' </summary>
    Private Sub menuHanbaiBun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmUriBunseki
            objChildForm2 = frmUriBunseki
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaiBun_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s3, the summary table item. It has Ctrl+K, the same combination as s16 two places
    ''' above it in the same menu.
    ''' </summary>
    Private Sub menuHanbaiKei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmSokatu
            objChildForm2 = frmSokatu
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHanbaiKei_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s7, which toolMenu creates disabled and places after the separator at the end of
    ''' Sales management.
    ''' </summary>
    Private Sub menuSonekiBunki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmSonekiBunki
            objChildForm2 = frmSonekiBunki
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuSonekiBunki_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to als5, the payables table under Purchasing (Ctrl+K).
    ''' </summary>
    Private Sub menuKaikakeKanri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmKaikake
            objChildForm2 = frmKaikake
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuKaikakeKanri_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to als4, the supplier ledger item under Purchasing (Ctrl+M).
    ''' </summary>
    Private Sub menuKaimoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmshMoto
            objChildForm2 = frmshMoto
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            ' The errProc tag here is menuKaMoto_Click, not the method name.
            errProc("MellaVex-menuKaMoto_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to als13, which toolMenu creates disabled. Its form is frmshSyohin.
    ''' </summary>
    Private Sub menuKaikakeSy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmshSyohin
            objChildForm2 = frmshSyohin
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuKaikakeSy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to als8, which toolMenu creates disabled.
    ''' </summary>
    Private Sub menuTgIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmTegINP
            objChildForm2 = frmTegINP
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuTgIn_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to als9, which toolMenu creates disabled.
    ''' </summary>
    Private Sub menuTgRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmTegPRT
            objChildForm2 = frmTegPRT
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuTgRep_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s10, the stocktaking item at the bottom of the Inventory menu (Ctrl+T).
    ''' </summary>
    Private Sub menuTana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmTana
            objChildForm2 = frmTana
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuTana_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to zai1, the monthly inventory report at the top of the Inventory menu (Ctrl+G).
    ''' </summary>
    Private Sub menuZaikoRep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmZaiko
            objChildForm2 = frmZaiko
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuZaikoRep_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to zai2, which toolMenu creates disabled.
    ''' </summary>
    Private Sub menuZaikoRepMei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmZaikoMei
            objChildForm2 = frmZaikoMei
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuZaikoRepMei_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s4, the basic settings item, first in the Ledgers menu (Ctrl+K).
    ''' </summary>
    Private Sub menuMT00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT00
            objChildForm2 = frmMT00
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT00_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as3, a TextKeyMenuItem with Ctrl+C, so in a text box Ctrl+C copies text rather than
    ''' opening frmMT40.
    ''' </summary>
    Private Sub menuMT40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT40
            objChildForm2 = frmMT40
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT40_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as2 in the Ledgers menu (Ctrl+T).
    ''' </summary>
    Private Sub menuMT41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT41
            objChildForm2 = frmMT41
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT41_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as1 in the Ledgers menu (Ctrl+A).
    ''' </summary>
    Private Sub menuMT42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT42
            objChildForm2 = frmMT42
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT42_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as4 in the Ledgers menu (Ctrl+B).
    ''' </summary>
    Private Sub menuMT48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT48
            objChildForm2 = frmMT48
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT48_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as5, whose caption has no ampersand and so no Alt mnemonic; its shortcut is Ctrl+T.
    ''' </summary>
    Private Sub menuMT49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT49
            objChildForm2 = frmMT49
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT49_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as6, the bank settings item in the Ledgers menu (Ctrl+G).
    ''' </summary>
    Private Sub menuMTBANK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMTBANK
            objChildForm2 = frmMTBANK
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMTBANK_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s9, the product settings item below the first separator in Ledgers (Ctrl+S).
    ''' </summary>
    Private Sub menuMT30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT30
            objChildForm2 = frmMT30
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT30_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s8, the client settings item below the first separator in Ledgers (Ctrl+P).
    ''' </summary>
    Private Sub menuMT10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmMT10
            objChildForm2 = frmMT10
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMT10_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s20 in the Print submenu at the end of Ledgers (Ctrl+Y).
    ''' </summary>
    Private Sub menuyubinPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmyubinPrt
            objChildForm2 = frmyubinPrt
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuyubinPrt_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s23 in the Print submenu at the end of Ledgers (Ctrl+R).
    ''' </summary>
    Private Sub menuLabelPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm2 As frmLabel
            objChildForm2 = frmLabel
            objChildForm2.MdiParent = Me
            objChildForm2.Show()
            objChildForm2 = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuLabelPrt_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' All help items share the frmhelpWeb default instance. Opening another topic retitles the
    ''' same window and navigates it to the new page rather than opening a second one.
    ''' </summary>
    Private Sub menuHelpZen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Wired to s26, the first topic under Help > Help (Ctrl+Z).
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            ' Title and page are set before Show, so the window appears with the chosen topic.
            objChildForm.Text = "ヘルプ(全体）"
            ' Navigate only starts loading, and the page arrives in the WebBrowser control after
            ' Show. A string that New Uri cannot parse throws, and the Catch reports it.
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/"))
            ' When the help window is already open, setting the same MdiParent again keeps it in
            ' place and Show does not open a second window.
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpZen_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s27a, a TextKeyMenuItem with Ctrl+C.
    ''' </summary>
    Private Sub menuHelpDbCr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "データベース作成"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18352198.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpDbCr_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s30, the client import help topic (Ctrl+T).
    ''' </summary>
    Private Sub menuHelpTkImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "取引先インポート"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18283967.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpTkImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw1, the product import help topic (Ctrl+S).
    ''' </summary>
    Private Sub menuHelpSyImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "商品インポート"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18283486.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpSyImp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s29, the backup help topic (Ctrl+B).
    ''' </summary>
    Private Sub menuHelpBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "データベースバックアップ"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18175728.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpBack_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw7, the database optimisation help topic (Ctrl+O).
    ''' </summary>
    Private Sub menuHelpOpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "データベース最適化"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18176151.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpOpt_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s32, the slip entry help topic (Ctrl+E).
    ''' </summary>
    Private Sub menuHelpInp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "伝票入力"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18272106.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpInp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw3, the sales daily report help topic (Ctrl+U).
    ''' </summary>
    Private Sub menuHelpNpUri_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "売上日報"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18245431.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpNpUri_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw2, the purchase daily report help topic (Ctrl+S).
    ''' </summary>
    Private Sub menuHelpNpShi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "仕入日報"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18243146.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpNpShi_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw4, the shipping instruction help topic (Ctrl+Z).
    ''' </summary>
    Private Sub menuHelpNpZai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "出荷指示書"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18240608.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpNpZai_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw12. This help page can be opened even though the invoice feature item sw18 is
    ''' disabled.
    ''' </summary>
    Private Sub menuHelpUriSei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "請求書"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18240186.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriSei_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s34. This help page can be opened even though the payment schedule item sw14 is
    ''' disabled.
    ''' </summary>
    Private Sub menuHelpShiSei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "支払予定表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18237365.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpShiSei_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s22, a TextKeyMenuItem with Ctrl+C.
    ''' </summary>
    Private Sub menuHelpUrikake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "売掛管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18234913.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUrikake_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s21, the customer ledger help topic (Ctrl+D).
    ''' </summary>
    Private Sub menuHelpUriMoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "得意先元帳"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18233466.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriMoto_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s25. Its feature item s2 is disabled, but this topic is not.
    ''' </summary>
    Private Sub menuHelpUriSy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "商品管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18233013.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriSy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s28, the staff management help topic (Ctrl+F).
    ''' </summary>
    Private Sub menuHelpUriTan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "担当者管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18232350.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriTan_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s24, the sales analysis help topic (Ctrl+G).
    ''' </summary>
    Private Sub menuHelpUriBun_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "売上分析表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18230895.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriBun_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw8, the summary table help topic (Ctrl+H).
    ''' </summary>
    Private Sub menuHelpUriSo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "総括表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18230516.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            ' The errProc tag here is menuHelpUruSo_Click, not the method name.
            errProc("MellaVex-menuHelpUruSo_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw10, the break-even help topic (Ctrl+I), whose feature item s7 is disabled.
    ''' </summary>
    Private Sub menuHelpUriBunk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "損益分岐点計算"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18226240.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpUriBunk_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw6, the payables help topic (Ctrl+J).
    ''' </summary>
    Private Sub menuHelpKaikake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "買掛管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18223740.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpKaikake_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw5, the supplier ledger help topic (Ctrl+K).
    ''' </summary>
    Private Sub menuHelpKaiMoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "仕入先元帳"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18216180.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpKaiMoto_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw13, the product purchase help topic (Ctrl+L).
    ''' </summary>
    Private Sub menuHelpShiSy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "商品仕入管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18195462.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpShiSy_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw11 (Ctrl+M). The errProc tag below is menuHelpTInp_Click.
    ''' </summary>
    Private Sub menuHelpTgInp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "手形期日入力"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18187576.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpTInp_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw111 (Ctrl+N). The errProc tag below is menuHelpTGPrt_Click.
    ''' </summary>
    Private Sub menuHelpTgPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "手形一覧表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18185342.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpTGPrt_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw16, the stocktaking help topic (Ctrl+O).
    ''' </summary>
    Private Sub menuHelpTana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "棚卸処理"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18180067.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpTana_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to s33, the monthly inventory help topic (Ctrl+Q).
    ''' </summary>
    Private Sub menuHelpZai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "在庫管理表"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18184705.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpZai_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw112 (Ctrl+R), whose feature item zai2 is disabled.
    ''' </summary>
    Private Sub menuHelpZaiMei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "入出庫台帳"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18183080.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpZaiMei_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to sw113, the last topic in Help &gt; Help (Ctrl+Y).
    ''' </summary>
    Private Sub menuHelpyubin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "払込取扱票"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/67517691.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpyubin_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as7, the first topic in the ledger help submenu s31 (Ctrl+A).
    ''' </summary>
    Private Sub menuHelpMT00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "基本設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18318250.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT00_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as15, the last topic in the ledger help submenu (Ctrl+I).
    ''' </summary>
    Private Sub menuHelpMT10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "取引先設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18285471.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT10_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as11 in the ledger help submenu (Ctrl+H).
    ''' </summary>
    Private Sub menuHelpMT30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "商品設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18287365.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT30_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as10 in the ledger help submenu (Ctrl+B).
    ''' </summary>
    Private Sub menuHelpMT40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "分類設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18294541.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT40_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as9, a TextKeyMenuItem with Ctrl+C, in the ledger help submenu.
    ''' </summary>
    Private Sub menuHelpMT41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "担当者設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18294139.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT41_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as8 in the ledger help submenu (Ctrl+D).
    ''' </summary>
    Private Sub menuHelpMT42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "締日設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18293066.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT42_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as13 in the ledger help submenu (Ctrl+E).
    ''' </summary>
    Private Sub menuHelpMT48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "備考設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18292860.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT48_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as14 in the ledger help submenu (Ctrl+F).
    ''' </summary>
    Private Sub menuHelpMT49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "棚番設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18292158.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMT49_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to as12 in the ledger help submenu (Ctrl+G).
    ''' </summary>
    Private Sub menuHelpMTBANK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmhelpWeb
            objChildForm = frmhelpWeb
            objChildForm.Text = "銀行設定"
            objChildForm.WebBrowser.Navigate(New Uri("http://help.example/archives/18290293.html"))
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMTBANK_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to hel2, which toolMenu creates disabled, so a menu click reaches this handler only
    ''' once hel2 has been enabled.
    ''' </summary>
    Private Sub menuHelpLogIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Item index 1 is the slip entry menu, since File is index 0. limitSet disables
            ' exactly this item when the trial has run out, and this check reads its Enabled state
            ' as "login done or not needed". The top-level order built in toolMenu must therefore
            ' keep slip entry second.
            If Me.MenuStrip.Items(1).Enabled = True Then
                ' The check comes before the form is looked up, so when slip entry is enabled the
                ' login form's default instance is not touched.
                MsgBox("ログイン済みまたは不要です。", MsgBoxStyle.Information, "ARTeMiS")
                Exit Sub
            End If

            ' Here the login form opens as a non-modal MDI child, while limitSet shows the same
            ' default instance modally with ShowDialog.
            Dim objChildForm As frmlogIn
            objChildForm = frmlogIn
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpLogIn_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to hel5, the version item in Help (Ctrl+Y).
    ''' </summary>
    Private Sub menuHelpVer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmVer
            objChildForm = frmVer
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpVer_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to hel3, a TextKeyMenuItem with Ctrl+V, so Ctrl+V in a text box pastes rather than
    ''' opening this form.
    ''' </summary>
    Private Sub menuHelpMail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmMailSend
            objChildForm = frmMailSend
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpMail_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to hel4, a TextKeyMenuItem with Ctrl+X.
    ''' </summary>
    Private Sub menuHelpShortCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' WScript.Shell is late-bound COM, which compiles here because Option Strict is Off.
        Dim objShell, objShortCut As Object
        ' CreateObject runs before the Try, so a failure to create the shell object is not caught
        ' here and does not reach errProc.
        objShell = CreateObject("WScript.Shell")
        Dim SavePath As String = Nothing
        objShortCut = New Object
        Dim yn As String = Nothing
        Try
            ' The prompt has only Yes and No buttons. Only Yes creates the link, and No leaves the
            ' handler without touching the desktop.
            yn = MsgBox("デスクトップにショートカットを作成します", MsgBoxStyle.YesNo + MsgBoxStyle.Information, "MellaVex")
            If yn = MsgBoxResult.Yes Then
                ' DesktopDirectory is the file-system folder behind the current user's desktop,
                ' and the .lnk file is written there.
                SavePath = Environment.GetFolderPath(Environment.SpecialFolder.DesktopDirectory)

                ' The link is always named MellaVex.lnk on the current user's desktop, so a
                ' second run writes to the same file.
                objShortCut = objShell.CreateShortcut(SavePath & "\MellaVex" & ".lnk")

                ' The icon index 0 picks the first icon in the executable. The working directory
                ' is the desktop folder, not the executable's folder.
                With objShortCut
                    '作成するショートカットの値(アイコンの値)を指定
                    '(1)リンク先のファイル
                    .TargetPath = Application.ExecutablePath
                    '(2) ショートカット概説
                    .Description = "MellaVex"
                    '(3)ショートカットのアイコンの場所
                    .Iconlocation = Application.ExecutablePath & ",0"
                    '(4)リンク先ファイルの作業用の場所(フォルダ)
                    .WorkingDirectory = SavePath
                    '作成したショートカットを保存
                    .Save()
                End With

                ' CreateShortcut by itself writes nothing; the .lnk file exists only after the
                ' Save call in the With block above.
                objShortCut = Nothing
            End If
        Catch ex As Exception
            ' The errProc tag here is menuShortCut_Click, without the Help part of the method
            ' name.
            errProc("MellaVex-menuShortCut_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to hel6, the properties item in Help (Ctrl+Z).
    ''' </summary>
    Private Sub menuHelpProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim objChildForm As frmProperty
            objChildForm = frmProperty
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuHelpProperty_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Reads the setting on each click, so a changed setting takes effect without a restart.
    ''' </summary>
    Private Sub menuHelpNAVI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Read before the Try, so an exception while reading the settings file is not caught by
        ' this handler's Catch.
        Dim defnavi As String = IniFileRead("ARTeMiS", "NAVI", "", filePathName(FETCHCLS.GetAppPath, "artemis_sys.ini"))

        Try
            ' Wired to hel7. Unlike Load, which stays silent, a value other than On gets an
            ' explanatory message here.
            If defnavi = "On" Then
                Dim frm As frmMenu
                frm = frmMenu
                frm.MdiParent = Me
                frm.Show()
                frm = Nothing
            Else
                ' Shown for any setting value other than On.
                MsgBox("業務メニュー表示設定が無効になっています", MsgBoxStyle.Exclamation, "ARTeMiS")
            End If
        Catch ex As Exception
            errProc("MellaVex-menuHelpNAVI_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the same database creation form that Load opens when the settings file or database is
    ''' not there.
    ''' </summary>
    Private Sub menuMDBCr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Wired to s27, the only item in the Database menu.
        Dim yn As String = Nothing
        Try
            Dim objChildForm As frmMDBCr
            objChildForm = frmMDBCr
            objChildForm.MdiParent = Me
            objChildForm.Show()
            objChildForm = Nothing
        Catch ex As Exception
            errProc("MellaVex-menuMDBCr_Click", ex.ToString)
        End Try
    End Sub

    Private Sub menuWinCascade_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Wired to win1, a TextKeyMenuItem with Ctrl+C. LayoutMdi arranges only the MDI
            ' children that are open at the time of the click.
            Call LayoutMdi(MdiLayout.Cascade)
        Catch ex As Exception
            errProc("MellaVex-MenuWinCascade_Click", ex.ToString)
        End Try
    End Sub

    Private Sub menuWinHorizontal_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Wired to win2 (Ctrl+H). TileHorizontal stacks the children one above another, which
            ' matches the item's caption.
            Call LayoutMdi(MdiLayout.TileHorizontal)
        Catch ex As Exception
            errProc("MellaVex-MenuWinHorizontal_Click", ex.ToString)
        End Try
    End Sub

    Private Sub menuWinVertical_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Wired to win3, a TextKeyMenuItem with Ctrl+V. TileVertical places the children side
            ' by side.
            Call LayoutMdi(MdiLayout.TileVertical)
        Catch ex As Exception
            errProc("MellaVex-MenuWinVertical_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Wired to win4, a TextKeyMenuItem with Ctrl+X.
    ''' </summary>
    Private Sub menuWinAllClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As Form
        Try
            ' MdiChildren returns an array, so closing children inside the loop does not change
            ' what is being iterated. Each form is disposed after Close, so the next click on its
            ' menu item gets a new default instance.
            For Each frm In Me.MdiChildren
                ' Close raises each child's own FormClosing. Dispose runs after it even when that
                ' handler cancelled the close, so the child is released either way.
                frm.Close()
                frm.Dispose()
            Next
        Catch ex As Exception
            ' An exception partway through the loop stops it, so the children after the failing
            ' one stay open.
            errProc("MellaVex-MenuWinAllClose_Click", ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A menu item whose Ctrl+X, Ctrl+C or Ctrl+V pressed in a text box goes to the text box
    ''' (cut, copy, paste), not to the menu.
    ''' </summary>
    Private Class TextKeyMenuItem
        Inherits ToolStripMenuItem
        ''' <summary>
        ''' The key test comes before the base call. The three clipboard combinations therefore
        ''' never reach this item's shortcut match while a text box has focus, and every other key
        ''' goes through the normal menu handling.
        ''' </summary>
        Protected Overrides Function ProcessCmdKey(ByRef m As Message, ByVal keyData As Keys) As Boolean
            ' Example: Ctrl+C in a TextBox gives keyData = C Or Control, FromHandle returns the
            ' TextBox, and the test is True. Ctrl+Shift+C also carries the Shift flag, so it is
            ' not equal and goes to the base. A window with no .NET control gives Nothing, and
            ' TypeOf Nothing is False.
            If (keyData = (Keys.X Or Keys.Control) OrElse keyData = (Keys.C Or Keys.Control) OrElse keyData = (Keys.V Or Keys.Control)) _
               AndAlso TypeOf Control.FromHandle(m.HWnd) Is TextBoxBase Then
                ' False means the key is not handled, so it goes on to the focused text box, which
                ' cuts, copies or pastes.
                Return False
            End If
            ' Everywhere else the base ToolStripMenuItem compares keyData with ShortcutKeys and
            ' raises Click when they match and the item is enabled.
            Return MyBase.ProcessCmdKey(m, keyData)
        End Function
    End Class

    ''' <summary>
    ''' Builds the whole menu in code; the designer's MenuStrip starts empty. It returns True when
    ''' every item and handler is in place, and any exception is rethrown so Load's Catch reports
    ''' it.
    ''' </summary>
    Private Function toolMenu() As Boolean
        'ツールバーメニュー作成
        Try
            ' Cleared first so a second call replaces the menu rather than adding a copy of every
            ' item.
            MenuStrip.Items.Clear()

            'ファイルメニュー
            Dim file As New ToolStripMenuItem
            ' The ampersand before F makes Alt+F open this menu. File has no ShortcutKeys, unlike
            ' most of the other top-level items.
            file.Text = "ファイル(&F)"
            'インポート
            Dim imp As New ToolStripMenuItem
            ' Import only groups the two import items; no handler is attached to it.
            imp.Text = "インポート(&I)"
            'サブ：商品インポート
            Dim s11 As New ToolStripMenuItem
            With s11
                .Text = "商品インポート(&P)"
                ' Ctrl+P is also set on s8 and on the disabled items s7 and als9. Several Keys
                ' values in this function are reused, so search for one before assigning it.
                .ShortcutKeys = Keys.P Or Keys.Control
            End With
            '変数imp(インポート)　にs11（商品インポート)を作成
            imp.DropDownItems.Add(s11)
            'サブ：取引先インポート
            Dim s12 As New ToolStripMenuItem
            With s12
                .Text = "取引先インポート(&T)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            '変数impにs12（取引先インポート)を作成
            imp.DropDownItems.Add(s12)
            'インポートメニュー項目作成窓
            file.DropDownItems.Add(imp)
            'サブ：バックアップ
            Dim s13 As New ToolStripMenuItem
            With s13
                .Text = "バックアップ(&B)"
                ' Ctrl+B is also on s6, as4, s29, as10 and s34.
                .ShortcutKeys = Keys.B Or Keys.Control
            End With
            '変数fileにs13（バックアップ）を作成
            file.DropDownItems.Add(s13)
            'サブ：データベース最適化
            Dim s17 As New ToolStripMenuItem
            With s17
                .Text = "データベース最適化(&O)"
                ' Ctrl+O is also on the help topics sw7 and sw16.
                .ShortcutKeys = Keys.O Or Keys.Control
            End With
            '変数fileにs17（データベース最適化）を作成
            file.DropDownItems.Add(s17)
            'サブ：セパレータ（ファイルセパレータ）
            Dim s18 As New ToolStripSeparator
            ' The separator sets Exit apart from the database commands above it.
            file.DropDownItems.Add(s18)
            'サブ：終了
            Dim s15 As New TextKeyMenuItem
            ' Exit is a TextKeyMenuItem because of Ctrl+X. Every item in this function with
            ' Ctrl+X, Ctrl+C or Ctrl+V uses that class, and a new item with one of those shortcuts
            ' needs it too.
            With s15
                .Text = "終了(&X)"
                .ShortcutKeys = Keys.X Or Keys.Control
            End With
            file.DropDownItems.Add(s15)
            'メニュー項目ファイルを作成
            MenuStrip.Items.Add(file)

            '伝票入力
            Dim den As New ToolStripMenuItem
            ' Slip entry is a top-level item with no drop-down of its own; its Click goes straight
            ' to menuInpDen_Click.
            With den
                .Text = "伝票入力(&I)"
                .ShortcutKeys = Keys.I Or Keys.Control
            End With
            ' This must stay the second top-level item, right after File. limitSet and
            ' menuHelpLogIn address it only as MenuStrip.Items(1).
            MenuStrip.Items.Add(den)

            '日報
            Dim nippo As New ToolStripMenuItem
            ' Ctrl+N on this top-level item is also on sw111 and hel7.
            With nippo
                .Text = "日報(&N)"
                .ShortcutKeys = Keys.N Or Keys.Control
            End With
            '売上日報
            Dim sw21 As New ToolStripMenuItem
            ' Ctrl+U is also on the disabled sw18 and on the help topic sw3.
            With sw21
                .Text = "売上日報(&U)"
                .ShortcutKeys = Keys.U Or Keys.Control
            End With
            'サブ：セパレータ（日報）
            Dim sw22 As New ToolStripSeparator
            '仕入日報
            Dim sw23 As New ToolStripMenuItem
            With sw23
                .Text = "仕入日報(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
            End With
            'サブ：セパレータ（日報）
            Dim sw24 As New ToolStripSeparator
            '出荷指示書
            Dim sw9 As New ToolStripMenuItem
            ' The mnemonic in the caption is S, the same letter as sw23's, while the shortcut is
            ' Ctrl+Z.
            With sw9
                .Text = "出荷指示書(&S)"
                .ShortcutKeys = Keys.Z Or Keys.Control
            End With
            '日報メニュー項目生成
            nippo.DropDownItems.Add(sw21)
            nippo.DropDownItems.Add(sw22)
            nippo.DropDownItems.Add(sw23)
            nippo.DropDownItems.Add(sw24)
            nippo.DropDownItems.Add(sw9)
            MenuStrip.Items.Add(nippo)

            '締日処理
            Dim shime As New ToolStripMenuItem
            ' The closing menu holds only the two disabled items below.
            With shime
                .Text = "締日処理(&S)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            '請求書
            Dim sw18 As New ToolStripMenuItem
            With sw18
                .Text = "請求書（この機能はFREE EDITIONでは使用できません）(&U)"
                .ShortcutKeys = Keys.U Or Keys.Control
                ' Free-edition placeholder. Its handler is still attached below, but a disabled
                ' item raises no Click and its shortcut does not fire. The same holds for every
                ' item set to Enabled = False below.
                .Enabled = False
            End With
            'セパレータ
            Dim sw15 As New ToolStripSeparator
            '支払予定表
            Dim sw14 As New ToolStripMenuItem
            With sw14
                .Text = "支払予定表（この機能はFREE EDITIONでは使用できません）(&H)"
                .ShortcutKeys = Keys.S Or Keys.Control
                .Enabled = False
            End With
            ' Both disabled items are still added, so they appear greyed out with a separator
            ' between them.
            shime.DropDownItems.Add(sw18)
            shime.DropDownItems.Add(sw15)
            shime.DropDownItems.Add(sw14)
            MenuStrip.Items.Add(shime)

            '販売管理
            Dim ir As New ToolStripMenuItem
            ' Sales management holds six feature items, a separator and the break-even item, in
            ' the order of the Add calls below.
            With ir
                .Text = "販売管理(&H)"
                .ShortcutKeys = Keys.H Or Keys.Control
            End With
            '売掛管理
            Dim s16 As New ToolStripMenuItem
            ' s16 and s3 in this menu both use Ctrl+K.
            With s16
                .Text = "売掛管理表(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With
            'サブ：得意先元帳
            Dim s1 As New ToolStripMenuItem
            With s1
                .Text = "得意先元帳(&M)"
                .ShortcutKeys = Keys.M Or Keys.Control
            End With
            'サブ：商品管理
            Dim s2 As New ToolStripMenuItem
            With s2
                .Text = "商品管理（この機能はFREE EDITIONでは使用できません）(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
                .Enabled = False
            End With
            'サブ：担当者管理
            Dim s5 As New ToolStripMenuItem
            With s5
                .Text = "担当者管理（この機能はFREE EDITIONでは使用できません）(&T)"
                .ShortcutKeys = Keys.T Or Keys.Control
                .Enabled = False
            End With
            'サブ：売上分析表
            Dim s6 As New ToolStripMenuItem
            With s6
                .Text = "売上分析表（この機能はFREE EDITIONでは使用できません）(&B)"
                .ShortcutKeys = Keys.B Or Keys.Control
                .Enabled = False
            End With
            '総括表
            Dim s3 As New ToolStripMenuItem
            ' The summary item stays enabled, unlike the three items just above it.
            With s3
                .Text = "総括表(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With

            'セパレータ
            Dim s14 As New ToolStripSeparator

            '損益分岐点計算
            Dim s7 As New ToolStripMenuItem
            With s7
                .Text = "損益分岐点計算（この機能はFREE EDITIONでは使用できません）(&P)"
                .ShortcutKeys = Keys.P Or Keys.Control
                .Enabled = False
            End With
            '変数ir(販売管理)にサブをつっこむ
            ir.DropDownItems.Add(s16)
            ir.DropDownItems.Add(s1)
            ir.DropDownItems.Add(s2)
            ir.DropDownItems.Add(s5)
            ir.DropDownItems.Add(s6)
            ir.DropDownItems.Add(s3)
            ' The separator sets the disabled break-even item apart from the rest of the menu.
            ir.DropDownItems.Add(s14)	'セパレータ
            ir.DropDownItems.Add(s7)
            ' Sales management is top-level index 4, after File, slip entry, daily reports and
            ' closing.
            MenuStrip.Items.Add(ir)

            '仕入管理
            Dim tgin As New ToolStripMenuItem
            ' Purchasing is top-level index 5. Its own Ctrl+K is also on als5 inside it.
            With tgin
                .Text = "仕入管理(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With
            '買掛管理
            Dim als5 As New ToolStripMenuItem
            With als5
                .Text = "買掛管理表(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With
            '仕入先元帳
            Dim als4 As New ToolStripMenuItem
            With als4
                .Text = "仕入先元帳(&M)"
                .ShortcutKeys = Keys.M Or Keys.Control
            End With
            '商品仕入管理
            Dim als13 As New ToolStripMenuItem
            With als13
                .Text = "商品管理（この機能はFREE EDITIONでは使用できません）(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
                .Enabled = False
            End With
            'セパレータ
            Dim als7 As New ToolStripSeparator
            '手形期日入力
            Dim als8 As New ToolStripMenuItem
            With als8
                .Text = "手形期日入力（この機能はFREE EDITIONでは使用できません）(&I)"
                .ShortcutKeys = Keys.I Or Keys.Control
                .Enabled = False
            End With
            '手形一覧表
            Dim als9 As New ToolStripMenuItem
            With als9
                .Text = "手形一覧表（この機能はFREE EDITIONでは使用できません）(&P)"
                .ShortcutKeys = Keys.P Or Keys.Control
                .Enabled = False
            End With
            ' Order: payables table, supplier ledger, disabled product item, separator, then the
            ' two disabled bill items.
            tgin.DropDownItems.Add(als5)
            tgin.DropDownItems.Add(als4)
            tgin.DropDownItems.Add(als13)
            tgin.DropDownItems.Add(als7)
            tgin.DropDownItems.Add(als8)
            tgin.DropDownItems.Add(als9)
            MenuStrip.Items.Add(tgin)

            '在庫管理
            Dim zai As New ToolStripMenuItem
            ' Inventory is top-level index 6; its Ctrl+Z is also on sw9, s26, sw4 and hel6.
            With zai
                .Text = "在庫管理(&Z)"
                .ShortcutKeys = Keys.Z Or Keys.Control
            End With
            '在庫月報
            Dim zai1 As New ToolStripMenuItem
            With zai1
                .Text = "在庫月報(&G)"
                .ShortcutKeys = Keys.G Or Keys.Control
            End With
            '入出庫台帳
            Dim zai2 As New ToolStripMenuItem
            ' Disabled like the other items whose caption carries the free edition notice.
            With zai2
                .Text = "入出庫台帳（この機能はFREE EDITIONでは使用できません）(&M)"
                .ShortcutKeys = Keys.M Or Keys.Control
                .Enabled = False
            End With
            'セパレータ
            Dim zai3 As New ToolStripSeparator
            '棚卸処理
            Dim s10 As New ToolStripMenuItem
            With s10
                .Text = "棚卸処理(&T)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            ' Order: monthly report, disabled movement ledger, separator, stocktaking.
            zai.DropDownItems.Add(zai1)
            zai.DropDownItems.Add(zai2)
            zai.DropDownItems.Add(zai3)
            zai.DropDownItems.Add(s10)
            MenuStrip.Items.Add(zai)

            '台帳管理
            Dim ins As New ToolStripMenuItem
            ' Ledgers is top-level index 7 (Ctrl+D).
            With ins
                .Text = "台帳管理(&D)"
                .ShortcutKeys = Keys.D Or Keys.Control
            End With
            '基本設定
            Dim s4 As New ToolStripMenuItem
            With s4
                .Text = "基本設定(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With
            '分類設定
            Dim as3 As New TextKeyMenuItem
            ' as3 is a TextKeyMenuItem because its shortcut is Ctrl+C.
            With as3
                .Text = "分類設定(&C)"
                .ShortcutKeys = Keys.C Or Keys.Control
            End With
            '担当者設定
            Dim as2 As New ToolStripMenuItem
            With as2
                .Text = "担当者設定(&T)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            '締日設定
            Dim as1 As New ToolStripMenuItem
            With as1
                .Text = "締日設定(&A)"
                .ShortcutKeys = Keys.A Or Keys.Control
            End With
            '備考設定
            Dim as4 As New ToolStripMenuItem
            With as4
                .Text = "備考設定(&B)"
                .ShortcutKeys = Keys.B Or Keys.Control
            End With
            '棚番設定
            Dim as5 As New ToolStripMenuItem
            With as5
                ' With no ampersand the L is shown literally and gives no Alt mnemonic. Ctrl+T is
                ' also on as2 in this same menu.
                .Text = "棚番設定(L)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            '銀行設定
            Dim as6 As New ToolStripMenuItem
            With as6
                .Text = "銀行設定(&G)"
                .ShortcutKeys = Keys.G Or Keys.Control
            End With
            'セパレータ
            Dim sp1 As New ToolStripSeparator
            '商品設定
            Dim s9 As New ToolStripMenuItem
            With s9
                .Text = "商品設定(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
            End With
            '取引先設定
            Dim s8 As New ToolStripMenuItem
            With s8
                .Text = "取引先設定(&P)"
                .ShortcutKeys = Keys.P Or Keys.Control
            End With

            'セパレータ
            Dim sp2 As New ToolStripSeparator
            '印刷
            Dim s19 As New ToolStripMenuItem
            With s19
                ' Print has no shortcut and only opens its submenu.
                .Text = "印刷(&I)"
            End With
            'サブ：払込取扱票印刷
            Dim s20 As New ToolStripMenuItem
            With s20
                ' The lowercase y still works as the Alt mnemonic, because mnemonics are matched
                ' without regard to case.
                .Text = "払込取扱票印刷(&y)"
                .ShortcutKeys = Keys.Y Or Keys.Control
            End With

            '宛名ラベル印刷
            Dim s23 As New ToolStripMenuItem
            With s23
                .Text = "宛名ラベル印刷(&R)"
                .ShortcutKeys = Keys.R Or Keys.Control
            End With
            ' The Print submenu is filled before Print itself is added to Ledgers below.
            s19.DropDownItems.Add(s20)
            s19.DropDownItems.Add(s23)


            ' Ledgers order: basic settings, classification, staff, closing day, remarks, shelf
            ' number and bank settings, a separator, product and client settings, another
            ' separator, then Print.
            ins.DropDownItems.Add(s4)
            ins.DropDownItems.Add(as3)
            ins.DropDownItems.Add(as2)
            ins.DropDownItems.Add(as1)
            ins.DropDownItems.Add(as4)
            ins.DropDownItems.Add(as5)
            ins.DropDownItems.Add(as6)
            ins.DropDownItems.Add(sp1)
            ins.DropDownItems.Add(s9)
            ins.DropDownItems.Add(s8)
            ins.DropDownItems.Add(sp2)
            ins.DropDownItems.Add(s19)
            ' Nothing is disabled in Ledgers, so every item in it can be clicked.
            MenuStrip.Items.Add(ins)

            'データベース
            Dim db As New ToolStripMenuItem
            ' Database is top-level index 8 (Ctrl+A).
            With db
                .Text = "データベース(&A)"
                .ShortcutKeys = Keys.A Or Keys.Control
            End With
            '新規作成
            Dim s27 As New ToolStripMenuItem
            ' The mnemonic is N, but the shortcut is Ctrl+M.
            With s27
                .Text = "新規作成(&N)"
                .ShortcutKeys = Keys.M Or Keys.Control
            End With
            ' New database is the only entry in this menu.
            db.DropDownItems.Add(s27)
            MenuStrip.Items.Add(db)

            'ヘルプメニュー
            Dim hel As New ToolStripMenuItem
            ' Help is the last top-level item, index 9. Its Ctrl+H is also on ir, win2, as11 and
            ' sw8.
            With hel
                .Text = "ヘルプ(&H)"
                .ShortcutKeys = Keys.H Or Keys.Control
            End With
            'ヘルプサブメニュー
            Dim hel1 As New ToolStripMenuItem
            ' The Help > Help submenu has no shortcut; it only groups the topic items below.
            hel1.Text = "ヘルプ(&A)"
            '（全体）
            Dim s26 As New ToolStripMenuItem
            With s26
                .Text = "全体(&Z)"
                .ShortcutKeys = Keys.Z Or Keys.Control
            End With
            ' Each help topic is a separate item object from the feature item with the same
            ' caption, because a ToolStripItem can belong to only one drop-down at a time.
            hel1.DropDownItems.Add(s26)

            'データベース作成
            Dim s27a As New TextKeyMenuItem
            With s27a
                .Text = "データベース作成(&C)"
                .ShortcutKeys = Keys.C Or Keys.Control
            End With
            hel1.DropDownItems.Add(s27a)

            '取引先インポート処理
            Dim s30 As New ToolStripMenuItem
            With s30
                .Text = "取引先インポート処理(&T)"
                .ShortcutKeys = Keys.T Or Keys.Control
            End With
            hel1.DropDownItems.Add(s30)

            '商品インポート処理
            Dim sw1 As New ToolStripMenuItem
            With sw1
                .Text = "商品インポート処理(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw1)

            'バックアップ処理
            Dim s29 As New ToolStripMenuItem
            With s29
                .Text = "バックアップ処理(&B)"
                .ShortcutKeys = Keys.B Or Keys.Control
            End With
            hel1.DropDownItems.Add(s29)

            'DB最適化処理
            Dim sw7 As New ToolStripMenuItem
            With sw7
                .Text = "DB最適化処理(&O)"
                .ShortcutKeys = Keys.O Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw7)

            '台帳管理
            Dim s31 As New ToolStripMenuItem
            With s31
                .Text = "台帳管理(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
            End With
            '基本設定
            Dim as7 As New ToolStripMenuItem
            With as7
                .Text = "基本設定(&A)"
                .ShortcutKeys = Keys.A Or Keys.Control
            End With
            ' s31 collects the nine ledger setting topics, as7 to as15, in its own submenu.
            s31.DropDownItems.Add(as7)

            '分類設定
            Dim as10 As New ToolStripMenuItem
            With as10
                .Text = "分類設定(&B)"
                .ShortcutKeys = Keys.B Or Keys.Control
            End With
            s31.DropDownItems.Add(as10)

            '担当者設定
            Dim as9 As New TextKeyMenuItem
            With as9
                .Text = "担当者設定(&C)"
                .ShortcutKeys = Keys.C Or Keys.Control
            End With
            s31.DropDownItems.Add(as9)

            '締日設定
            Dim as8 As New ToolStripMenuItem
            With as8
                .Text = "締日設定(&D)"
                .ShortcutKeys = Keys.D Or Keys.Control
            End With
            s31.DropDownItems.Add(as8)

            '備考設定
            Dim as13 As New ToolStripMenuItem
            With as13
                .Text = "備考設定(&E)"
                .ShortcutKeys = Keys.E Or Keys.Control
            End With
            s31.DropDownItems.Add(as13)

            '棚番設定
            Dim as14 As New ToolStripMenuItem
            With as14
                .Text = "棚番設定(&F)"
                .ShortcutKeys = Keys.F Or Keys.Control
            End With
            s31.DropDownItems.Add(as14)

            '銀行設定
            Dim as12 As New ToolStripMenuItem
            With as12
                .Text = "銀行設定(&G)"
                .ShortcutKeys = Keys.G Or Keys.Control
            End With
            s31.DropDownItems.Add(as12)

            '商品設定
            Dim as11 As New ToolStripMenuItem
            With as11
                .Text = "商品設定(&H)"
                .ShortcutKeys = Keys.H Or Keys.Control
            End With
            s31.DropDownItems.Add(as11)

            '取引先設定
            Dim as15 As New ToolStripMenuItem
            With as15
                .Text = "取引先設定(&I)"
                .ShortcutKeys = Keys.I Or Keys.Control
            End With
            s31.DropDownItems.Add(as15)
            ' s31 goes into hel1 after its nine topics, and before the slip entry topic.
            hel1.DropDownItems.Add(s31)

            '伝票入力
            Dim s32 As New ToolStripMenuItem
            With s32
                .Text = "伝票入力(&E)"
                .ShortcutKeys = Keys.E Or Keys.Control
            End With
            hel1.DropDownItems.Add(s32)

            '売上日報
            Dim sw3 As New ToolStripMenuItem
            With sw3
                .Text = "売上日報(&U)"
                .ShortcutKeys = Keys.U Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw3)

            '仕入日報
            Dim sw2 As New ToolStripMenuItem
            With sw2
                .Text = "仕入日報(&S)"
                .ShortcutKeys = Keys.S Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw2)

            '出荷指示書
            Dim sw4 As New ToolStripMenuItem
            With sw4
                .Text = "出荷指示書(&Z)"
                .ShortcutKeys = Keys.Z Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw4)

            '請求書
            Dim sw12 As New ToolStripMenuItem
            With sw12
                .Text = "請求書(&A)"
                .ShortcutKeys = Keys.A Or Keys.Control
            End With
            ' The invoice help topic stays enabled, so its page opens even though the invoice
            ' feature is disabled.
            hel1.DropDownItems.Add(sw12)

            '支払予定表
            Dim s34 As New ToolStripMenuItem
            With s34
                .Text = "支払予定表(&B)"
                .ShortcutKeys = Keys.B Or Keys.Control
            End With
            hel1.DropDownItems.Add(s34)

            '売掛管理表
            Dim s22 As New TextKeyMenuItem
            With s22
                .Text = "売掛管理表(&C)"
                .ShortcutKeys = Keys.C Or Keys.Control
            End With
            hel1.DropDownItems.Add(s22)

            '得意先元帳
            Dim s21 As New ToolStripMenuItem
            With s21
                .Text = "得意先元帳(&D)"
                .ShortcutKeys = Keys.D Or Keys.Control
            End With
            hel1.DropDownItems.Add(s21)

            '商品管理表
            Dim s25 As New ToolStripMenuItem
            With s25
                .Text = "商品管理表(&E)"
                .ShortcutKeys = Keys.E Or Keys.Control
            End With
            hel1.DropDownItems.Add(s25)

            '担当者管理表
            Dim s28 As New ToolStripMenuItem
            With s28
                .Text = "担当者管理表(&F)"
                .ShortcutKeys = Keys.F Or Keys.Control
            End With
            hel1.DropDownItems.Add(s28)

            '売上分析表
            Dim s24 As New ToolStripMenuItem
            With s24
                .Text = "売上分析表(&G)"
                .ShortcutKeys = Keys.G Or Keys.Control
            End With
            hel1.DropDownItems.Add(s24)

            '総括表
            Dim sw8 As New ToolStripMenuItem
            With sw8
                .Text = "総括表(&H)"
                .ShortcutKeys = Keys.H Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw8)

            '損益分岐点計算
            Dim sw10 As New ToolStripMenuItem
            With sw10
                .Text = "損益分岐点計算(&I)"
                .ShortcutKeys = Keys.I Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw10)

            '買掛管理表
            Dim sw6 As New ToolStripMenuItem
            With sw6
                .Text = "買掛管理表(&J)"
                .ShortcutKeys = Keys.J Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw6)

            '仕入先元帳
            Dim sw5 As New ToolStripMenuItem
            With sw5
                .Text = "仕入先元帳(&K)"
                .ShortcutKeys = Keys.K Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw5)

            '商品仕入管理表
            Dim sw13 As New ToolStripMenuItem
            With sw13
                .Text = "商品仕入管理表(&L)"
                .ShortcutKeys = Keys.L Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw13)

            '手形期日入力
            Dim sw11 As New ToolStripMenuItem
            With sw11
                .Text = "手形期日入力(&M)"
                .ShortcutKeys = Keys.M Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw11)

            '手形一覧表
            Dim sw111 As New ToolStripMenuItem
            With sw111
                .Text = "手形一覧表(&N)"
                .ShortcutKeys = Keys.N Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw111)

            '在庫月報
            Dim s33 As New ToolStripMenuItem
            With s33
                .Text = "在庫月報(&Q)"
                .ShortcutKeys = Keys.Q Or Keys.Control
            End With
            hel1.DropDownItems.Add(s33)

            '入出庫台帳
            Dim sw112 As New ToolStripMenuItem
            With sw112
                .Text = "入出庫台帳(&R)"
                .ShortcutKeys = Keys.R Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw112)

            '棚卸管理
            Dim sw16 As New ToolStripMenuItem
            With sw16
                .Text = "棚卸管理(&O)"
                .ShortcutKeys = Keys.O Or Keys.Control
            End With
            hel1.DropDownItems.Add(sw16)

            '払込取扱票
            Dim sw113 As New ToolStripMenuItem
            With sw113
                .Text = "払込取扱票(&y)"
                .ShortcutKeys = Keys.Y Or Keys.Control
            End With
            ' This is the last topic page in Help > Help; the mnemonic letters of this submenu run
            ' from A through R, then y.
            hel1.DropDownItems.Add(sw113)

            ' The topic pages end here. The remaining Help items are commands, not pages.
            hel.DropDownItems.Add(hel1)

            'ログイン
            Dim hel2 As New ToolStripMenuItem
            With hel2
                .Text = "ログイン(&T)"
                ' Ctrl+T is also used by several other items; while hel2 stays disabled its
                ' shortcut does not fire.
                .ShortcutKeys = Keys.T Or Keys.Control
                ' Starts disabled. Its handler also checks Items(1) before opening the login form.
                .Enabled = False
            End With
            ' The login item comes right after the topic submenu in Help.
            hel.DropDownItems.Add(hel2)


            'ウィンドウメニュー
            Dim win As New ToolStripMenuItem
            ' The window menu has no shortcut; it only groups the four layout commands.
            win.Text = "ウィンドウ(&W)"
            'ウィンドウを重ねる
            Dim win1 As New TextKeyMenuItem
            With win1
                .Text = "ウィンドウを重ねる(&C)"
                .ShortcutKeys = Keys.C Or Keys.Control
            End With

            'ウィンドウを上下に並べる
            Dim win2 As New ToolStripMenuItem
            With win2
                .Text = "ウィンドウを上下に並べる(&H)"
                .ShortcutKeys = Keys.H Or Keys.Control
            End With

            'ウィンドウを左右に並べる
            Dim win3 As New TextKeyMenuItem
            With win3
                .Text = "ウィンドウを左右に並べる(&V)"
                .ShortcutKeys = Keys.V Or Keys.Control
            End With

            'すべてのウィンドウを閉じる
            Dim win4 As New TextKeyMenuItem
            With win4
                .Text = "全てのウィンドウを閉じる(&X)"
                .ShortcutKeys = Keys.X Or Keys.Control
            End With
            ' Order: cascade, stacked, side by side, close all.
            win.DropDownItems.Add(win1)
            win.DropDownItems.Add(win2)
            win.DropDownItems.Add(win3)
            win.DropDownItems.Add(win4)

            ' The window layout menu sits inside Help, not on the top bar.
            hel.DropDownItems.Add(win)

            'メール問合せ
            Dim hel3 As New TextKeyMenuItem
            With hel3
                .Text = "メール問合せ(&V)"
                .ShortcutKeys = Keys.V Or Keys.Control
            End With
            hel.DropDownItems.Add(hel3)

            'ショートカット作成
            Dim hel4 As New TextKeyMenuItem
            With hel4
                .Text = "ショートカット(&X)"
                .ShortcutKeys = Keys.X Or Keys.Control
            End With
            ' hel4 is a TextKeyMenuItem because its shortcut is Ctrl+X.
            hel.DropDownItems.Add(hel4)

            'バージョン
            Dim hel5 As New ToolStripMenuItem
            With hel5
                .Text = "バージョン(&Y)"
                .ShortcutKeys = Keys.Y Or Keys.Control
            End With
            hel.DropDownItems.Add(hel5)

            'プロパティ
            Dim hel6 As New ToolStripMenuItem
            With hel6
                .Text = "プロパティ(&Z)"
                .ShortcutKeys = Keys.Z Or Keys.Control
            End With
            hel.DropDownItems.Add(hel6)

            '業務NAVI
            Dim hel7 As New ToolStripMenuItem
            With hel7
                .Text = "業務NAVI(&N)"
                .ShortcutKeys = Keys.N Or Keys.Control
            End With
            ' Navigation menu is the last Help entry; its handler rereads the NAVI setting on each
            ' click.
            hel.DropDownItems.Add(hel7)

            ' Final top-level order: File 0, slip entry 1, daily reports 2, closing 3, sales 4,
            ' purchasing 5, inventory 6, ledgers 7, database 8, help 9.
            MenuStrip.Items.Add(hel)

            ' The items are locals of this function, so this list is the only link between an item
            ' and its handler. Any item added above needs its own line here, and renaming an item
            ' means changing it here too.
            AddHandler s12.Click, AddressOf menuTkImp_Click
            AddHandler s11.Click, AddressOf menuSyImp_Click
            AddHandler s13.Click, AddressOf menuBackUp_Click
            AddHandler s17.Click, AddressOf menuMdbOpt_Click
            ' Exit goes to menuEnd_Click, which ends the process with End; ARTeMiS_FormClosing
            ' does not run for this path.
            AddHandler s15.Click, AddressOf menuEnd_Click
            AddHandler den.Click, AddressOf menuInpDen_Click
            AddHandler sw21.Click, AddressOf menuUriNp_Click
            AddHandler sw23.Click, AddressOf menuShiNp_Click
            AddHandler sw9.Click, AddressOf menuZaiNp_Click
            ' Handlers for disabled items are attached like all the others, so setting an item's
            ' Enabled to True is enough to make it work.
            AddHandler sw18.Click, AddressOf menuUriShime_Click
            AddHandler sw14.Click, AddressOf menuShiShime_Click
            AddHandler s16.Click, AddressOf menuHanbaikanri_Click
            AddHandler s1.Click, AddressOf menuHanbaiMoto_Click
            AddHandler s2.Click, AddressOf menuHanbaiSy_Click
            AddHandler s5.Click, AddressOf menuHanbaiTan_Click
            AddHandler s6.Click, AddressOf menuHanbaiBun_Click
            AddHandler s3.Click, AddressOf menuHanbaiKei_Click
            AddHandler s7.Click, AddressOf menuSonekiBunki_Click
            AddHandler als5.Click, AddressOf menuKaikakeKanri_Click
            AddHandler als4.Click, AddressOf menuKaimoto_Click
            AddHandler als13.Click, AddressOf menuKaikakeSy_Click
            AddHandler als8.Click, AddressOf menuTgIn_Click
            AddHandler als9.Click, AddressOf menuTgRep_Click
            AddHandler s10.Click, AddressOf menuTana_Click
            AddHandler zai1.Click, AddressOf menuZaikoRep_Click
            AddHandler zai2.Click, AddressOf menuZaikoRepMei_Click
            AddHandler s4.Click, AddressOf menuMT00_Click
            AddHandler as3.Click, AddressOf menuMT40_Click
            AddHandler as2.Click, AddressOf menuMT41_Click
            AddHandler as1.Click, AddressOf menuMT42_Click
            AddHandler as4.Click, AddressOf menuMT48_Click
            AddHandler as5.Click, AddressOf menuMT49_Click
            AddHandler as6.Click, AddressOf menuMTBANK_Click
            AddHandler s9.Click, AddressOf menuMT30_Click
            AddHandler s8.Click, AddressOf menuMT10_Click
            AddHandler s20.Click, AddressOf menuyubinPrt_Click
            AddHandler s23.Click, AddressOf menuLabelPrt_Click
            ' The New database item opens the same frmMDBCr that Load opens when the settings file
            ' or the database is missing.
            AddHandler s27.Click, AddressOf menuMDBCr_Click
            AddHandler s26.Click, AddressOf menuHelpZen_Click
            AddHandler s27a.Click, AddressOf menuHelpDbCr_Click
            AddHandler s30.Click, AddressOf menuHelpTkImp_Click
            AddHandler sw1.Click, AddressOf menuHelpSyImp_Click
            AddHandler s29.Click, AddressOf menuHelpBack_Click
            AddHandler sw7.Click, AddressOf menuHelpOpt_Click
            AddHandler s32.Click, AddressOf menuHelpInp_Click
            AddHandler sw3.Click, AddressOf menuHelpNpUri_Click
            AddHandler sw2.Click, AddressOf menuHelpNpShi_Click
            AddHandler sw4.Click, AddressOf menuHelpNpZai_Click
            AddHandler sw12.Click, AddressOf menuHelpUriSei_Click
            AddHandler s34.Click, AddressOf menuHelpShiSei_Click
            AddHandler s22.Click, AddressOf menuHelpUrikake_Click
            AddHandler s21.Click, AddressOf menuHelpUriMoto_Click
            AddHandler s25.Click, AddressOf menuHelpUriSy_Click
            AddHandler s28.Click, AddressOf menuHelpUriTan_Click
            AddHandler s24.Click, AddressOf menuHelpUriBun_Click
            AddHandler sw8.Click, AddressOf menuHelpUriSo_Click
            AddHandler sw10.Click, AddressOf menuHelpUriBunk_Click
            AddHandler sw6.Click, AddressOf menuHelpKaikake_Click
            AddHandler sw5.Click, AddressOf menuHelpKaiMoto_Click
            AddHandler sw13.Click, AddressOf menuHelpShiSy_Click
            AddHandler sw11.Click, AddressOf menuHelpTgInp_Click
            AddHandler sw111.Click, AddressOf menuHelpTgPrt_Click
            AddHandler sw16.Click, AddressOf menuHelpTana_Click
            AddHandler s33.Click, AddressOf menuHelpZai_Click
            AddHandler sw112.Click, AddressOf menuHelpZaiMei_Click
            AddHandler sw113.Click, AddressOf menuHelpyubin_Click
            AddHandler as7.Click, AddressOf menuHelpMT00_Click
            AddHandler as15.Click, AddressOf menuHelpMT10_Click
            AddHandler as11.Click, AddressOf menuHelpMT30_Click
            AddHandler as10.Click, AddressOf menuHelpMT40_Click
            AddHandler as9.Click, AddressOf menuHelpMT41_Click
            AddHandler as8.Click, AddressOf menuHelpMT42_Click
            AddHandler as13.Click, AddressOf menuHelpMT48_Click
            AddHandler as14.Click, AddressOf menuHelpMT49_Click
            AddHandler as12.Click, AddressOf menuHelpMTBANK_Click
            ' The login item's handler is attached although hel2 starts disabled.
            AddHandler hel2.Click, AddressOf menuHelpLogIn_Click
            AddHandler hel5.Click, AddressOf menuHelpVer_Click
            AddHandler hel3.Click, AddressOf menuHelpMail_Click
            AddHandler hel4.Click, AddressOf menuHelpShortCut_Click
            AddHandler hel6.Click, AddressOf menuHelpProperty_Click
            AddHandler hel7.Click, AddressOf menuHelpNAVI_Click
            AddHandler win1.Click, AddressOf menuWinCascade_Click
            AddHandler win2.Click, AddressOf menuWinHorizontal_Click
            AddHandler win3.Click, AddressOf menuWinVertical_Click
            ' The four window commands are wired last; hel1, win, imp, s19 and s31 have no handler
            ' because they only open submenus.
            AddHandler win4.Click, AddressOf menuWinAllClose_Click

            'メニュー項目使用許可
            menuEnabled()
            ' Set only after every item and handler has been added and menuEnabled has run.
            toolMenu = True
        Catch ex As Exception
            ' Throw with no operand rethrows the same exception with its original stack trace.
            ' Until toolMenu = True runs, the function result is False.
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Trial limit check. It reads the stored limit and, if that is not a date yet, writes one two
    ''' months from today, then reads it back. It returns True or rethrows.
    ''' </summary>
    Private Function limitSet() As Boolean
        '使用期限
        Dim sSql As String = Nothing
        ' Holds the stored limit as text, both before and after the update below.
        Dim limitDat As String = Nothing
        Try
            ' fetchMDB's result is treated as the stored trial limit. Any value that IsDate
            ' rejects counts as not set yet.
            limitDat = FETCHCLS.fetchMDB()
            ' IsDate accepts a value only if it parses as a date under the current culture, so the
            ' limit is written only on the first run or after the stored value became unreadable.
            If IsDate(limitDat) = False Then
                '使用期限を設定
                sSql = "update MDBLOCK set LIMIT_Z = '" & DateAdd("m", 2, Date.Today) & "'"
                ' The date is turned into text in the current culture's format, and CDate below
                ' parses it back in the same culture. When the target month is shorter, DateAdd
                ' moves the day to that month's last day.
                sSql &= " where ID = '1'"
                ' On a failed update the error is reported and the code carries on to read the
                ' value again. CDate below then throws if the value is still not a date.
                If FETCHCLS.exeSQL(sSql, Nothing, Nothing) = False Then
                    ' Shown once, and then execution carries on to the read and compare below.
                    errProc("MellaVex-limitSet", "使用期限更新に失敗しました。")
                End If
            End If
            '使用期限残り
            limitDat = FETCHCLS.fetchMDB()
            ' This is strictly earlier than today, so the limit day itself is still usable. If
            ' CDate throws here, the Catch rethrows it to the caller.
            If CDate(limitDat) < Date.Today Then
                ' Index 1 is the slip entry item, second after File in toolMenu. menuHelpLogIn
                ' reads the same item's Enabled state, so both places depend on that order.
                Me.MenuStrip.Items(1).Enabled = False
                ' Modal, so nothing else runs until the login dialog is closed.
                frmlogIn.ShowDialog()
            Else
                ' The limit is shown as the text read from the database, in the form the update
                ' wrote it.
                MsgBox(limitDat & "まで試用できます。", MsgBoxStyle.Information, "使用期間のお知らせ")
            End If
            ' True is returned in both the expired and the unexpired case. An expired trial shows
            ' only as the disabled slip entry item and the login dialog.
            limitSet = True
        Catch ex As Exception
            ' The rethrow keeps the stack trace, including a failure from CDate on a value that is
            ' not a date.
            Throw
        End Try
    End Function
End Class
