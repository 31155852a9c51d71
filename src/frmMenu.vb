''' <summary>
''' Launcher form for the back-office screens. Every button handler opens the default instance of
''' one form as an MDI child of MellaVex and shows it. Each handler catches its own exceptions
''' and passes errProc a context name, so an exception never escapes a click event.
''' </summary>
Public Class frmMenu
#Region " フォームが閉じる "
    ''' <summary>
    ''' Stopping the timer before Dispose ensures that no later Tick writes the clock into the
    ''' status label of a form that is being torn down.
    ''' </summary>
    Private Sub frmMenu_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            Timer.Stop()
            ' Once disposed, this instance cannot be shown again, so reopening the menu needs a
            ' new instance.
            Me.Dispose()
        Catch ex As Exception
            errProc("frmMenu_FromClosed", ex.ToString)
        End Try
    End Sub
#End Region

#Region " フォームロード処理 "
    ''' <summary>
    ''' Runs once, before the menu is first displayed. It fixes the window frame, sets the caption
    ''' and starts the clock, and any failure in these steps goes to errProc instead of stopping the
    ''' load.
    ''' </summary>
    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' FixedSingle stops the user from dragging the border, so the button layout keeps the
            ' size it was designed at.
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            ' Setting the caption at runtime replaces whatever title the designer holds.
            Me.Text = "＊＊＊　MellaVex業務NAVI　＊＊＊"
            ' Visual Basic's implicit conversion turns Date.Now into a string, so the format
            ' follows the current culture. Filling the label here means it already shows the time
            ' before the first Tick, instead of its designer text for the first interval.
            Me.ToolStripStatusLabel.Text = Date.Now
            With Me.Timer
                ' At 100 ms the label is rewritten about ten times a second. The seconds shown
                ' therefore trail the real clock by at most about one interval, plus any delay on
                ' the UI thread.
                .Interval = 100
                ' The interval is set before Start, so the very first Tick already uses 100 ms.
                .Start()
            End With
        Catch ex As Exception
            errProc("frmMenu_Load", ex.ToString)
        End Try
    End Sub
#End Region

#Region " 伝票作成ボタン "
    Private Sub btnInpDen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInpDen.Click
        Try
            ' frmInpDen is used through the Visual Basic default form instance. A second click
            ' while the screen is open shows the same window again instead of opening another one.
            ' After that window is closed and disposed, the next access creates a fresh instance.
            ' Assigning MdiParent throws if MellaVex is not an MDI container, and that
            ' exception goes to errProc.
            With frmInpDen
                .MdiParent = MellaVex
                ' Show is modeless and returns at once, so the entry screen runs alongside the
                ' menu and any other open child.
                .Show()
            End With
        Catch ex As Exception
            errProc("btnInpDen_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "【タイマーTick】"
    ''' <summary>
    ''' Converts the time with the same implicit conversion as Load, so the text keeps one format
    ''' from start-up on. The label is updated directly, which relies on Tick being raised on the UI
    ''' thread.
    ''' </summary>
    Private Sub Timer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer.Tick
        Try
            Me.ToolStripStatusLabel.Text = Date.Now
        Catch ex As Exception
            ' The catch sits inside the handler, so a failing tick is reported and the timer keeps
            ' running. The next tick tries again 100 ms later, which means a lasting failure
            ' reaches errProc about ten times a second.
            errProc("frmMenu_Timer_Tick", ex.ToString)
        End Try
    End Sub
#End Region

#Region "日報処理 : 【売上日報】"
    ''' <summary>
    ''' MdiParent is assigned before Show, so the daily sales window opens already inside MellaVex
    ''' rather than as a separate top-level window.
    ''' </summary>
    Private Sub btnUriNp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUriNp.Click
        Try
            With frmNpUriage
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnUriNp_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "日報処理 : 【仕入日報】"
    ''' <summary>
    ''' Each handler reaches a different default instance, so this screen and the sales daily report
    ''' can be open at the same time as separate children.
    ''' </summary>
    Private Sub btnShiNp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiNp.Click
        Try
            With frmNpShiire
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnShiNp_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "日報処理 : 【ピッキングリスト】"
    ''' <summary>
    ''' Nothing is passed to the picking list form. If it is still open, the click returns to that
    ''' same instance with whatever state it holds.
    ''' </summary>
    Private Sub btnPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPick.Click
        Try
            With frmPick
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnPick_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "締日処理 : 【請求書】"
    ''' <summary>
    ''' Any exception from the invoice form's constructor surfaces on the With line, when the
    ''' default instance is first reached, and is caught here.
    ''' </summary>
    Private Sub btnSeikyu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSeikyu.Click
        Try
            With frmSeikyu
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnSeikyu_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "締日処理 : 【支払予定表】"
    ''' <summary>
    ''' The context string names the handler, not the form, so a report from errProc identifies the
    ''' button that was pressed.
    ''' </summary>
    Private Sub btnShiharai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShiharai.Click
        Try
            With frmShiharai
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnShiharai_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【売掛管理表】"
    ''' <summary>
    ''' The same open-or-reuse pattern as the other buttons applies here. Only the form reached
    ''' through With differs.
    ''' </summary>
    Private Sub btnUrikake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUrikake.Click
        Try
            With frmUrikake
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnUrikake_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【得意先元帳】"
    ''' <summary>
    ''' Visual Basic names are case-insensitive, so the lower-case frmtkMoto resolves to the form
    ''' however its declaration is cased.
    ''' </summary>
    Private Sub btnTkMoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTkMoto.Click
        Try
            With frmtkMoto
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnTkMoto_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【売上商品】"
    ''' <summary>
    ''' If Show throws after MdiParent has already been assigned, errProc still receives the failure
    ''' and the menu stays usable for the next click.
    ''' </summary>
    Private Sub btnUriSyohin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUriSyohin.Click
        Try
            With frmUriSyohin
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnUriSyohin_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【売上担当】"
    ''' <summary>
    ''' The button is named btnTanto but opens frmUriTanto, and errProc gets the button's name.
    ''' </summary>
    Private Sub btnTanto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTanto.Click
        Try
            With frmUriTanto
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnTanto_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【売上分析】"
    ''' <summary>
    ''' No check stops a second analysis window, because the default instance already gives at most
    ''' one per form.
    ''' </summary>
    Private Sub btnBunseki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBunseki.Click
        Try
            With frmUriBunseki
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnBunseki_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【総括表】"
    ''' <summary>
    ''' This follows the same pattern as the neighbouring sales handlers and differs only in the
    ''' target form.
    ''' </summary>
    Private Sub btnSokatu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSokatu.Click
        Try
            With frmSokatu
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnSokatu_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "販売管理 : 【損益分岐点】"
    ''' <summary>
    ''' Exceptions raised while the form is being shown are caught here, so the menu itself never
    ''' sees them.
    ''' </summary>
    Private Sub btnSoneki_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSoneki.Click
        Try
            With frmSonekiBunki
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnSoneki_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "仕入管理 : 【買掛管理表】"
    ''' <summary>
    ''' The purchase-side handlers repeat the sales-side pattern, with one default instance per
    ''' screen.
    ''' </summary>
    Private Sub btnKaikake_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKaikake.Click
        Try
            With frmKaikake
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnKaikake_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "仕入管理 : 【仕入先元帳】"
    ''' <summary>
    ''' frmshMoto resolves regardless of letter case, just as frmtkMoto does.
    ''' </summary>
    Private Sub btnShMoto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShMoto.Click
        Try
            With frmshMoto
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnShMoto_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "仕入管理 : 【仕入商品】"
    ''' <summary>
    ''' frmshSyohin is matched without regard to case.
    ''' </summary>
    Private Sub btnShSyohin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShSyohin.Click
        Try
            With frmshSyohin
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnShSyohin_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "在庫管理 : 【在庫管理表】"
    ''' <summary>
    ''' Opening the stock screen leaves the menu active, so several stock screens can be open side
    ''' by side.
    ''' </summary>
    Private Sub btnZaiko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZaiko.Click
        Try
            With frmZaiko
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnZaiko_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "在庫管理 : 【入出庫台帳】"
    ''' <summary>
    ''' Reaching frmZaikoMei after its window was closed builds a new instance, as the opening
    ''' comment on btnInpDen describes.
    ''' </summary>
    Private Sub btnZaikoMei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZaikoMei.Click
        Try
            With frmZaikoMei
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnZaikoMei_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "在庫管理 : 【棚卸処理】"
    ''' <summary>
    ''' The stocktaking form opens under MellaVex like every other screen launched from this menu.
    ''' </summary>
    Private Sub btnTana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTana.Click
        Try
            With frmTana
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnTana_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "手形管理 : 【手形入力】"
    ''' <summary>
    ''' frmTegINP is matched without regard to case, so its mixed-case spelling needs no matching
    ''' declaration.
    ''' </summary>
    Private Sub btnTgInp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTgInp.Click
        Try
            With frmTegINP
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnTgInp_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "手形管理 : 【手形一覧表】"
    ''' <summary>
    ''' The same handling applies to the listing screen as to the entry screen above it.
    ''' </summary>
    Private Sub btnTgPrt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTgPrt.Click
        Try
            With frmTegPRT
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnTgPrt_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【基本】"
    ''' <summary>
    ''' From here on, the master-maintenance buttons each open one form. Buttons and forms share a
    ''' code such as MT00, except for the BANK screen.
    ''' </summary>
    Private Sub btnMT00_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT00.Click
        Try
            With frmMT00
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT00_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【分類】"
    ''' <summary>
    ''' This uses the same pattern with frmMT40.
    ''' </summary>
    Private Sub btnMT40_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT40.Click
        Try
            With frmMT40
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT40_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【担当者】"
    ''' <summary>
    ''' This uses the same pattern with frmMT41.
    ''' </summary>
    Private Sub btnMT41_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT41.Click
        Try
            With frmMT41
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT41_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【締日】"
    ''' <summary>
    ''' This uses the same pattern with frmMT42.
    ''' </summary>
    Private Sub btnMT42_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT42.Click
        Try
            With frmMT42
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT42_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【備考】"
    ''' <summary>
    ''' This uses the same pattern with frmMT48.
    ''' </summary>
    Private Sub btnMT48_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT48.Click
        Try
            With frmMT48
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT48_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【棚番】"
    ''' <summary>
    ''' This uses the same pattern with frmMT49.
    ''' </summary>
    Private Sub btnMT49_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT49.Click
        Try
            With frmMT49
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT49_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【銀行】"
    ''' <summary>
    ''' The button and form names both carry BANK, which keeps the pairing visible.
    ''' </summary>
    Private Sub btnMTBANK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMTBANK.Click
        Try
            With frmMTBANK
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMTBANK_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【商品】"
    ''' <summary>
    ''' This handler sits after the BANK handler, but button order in the file has no effect on the
    ''' layout.
    ''' </summary>
    Private Sub btnMT30_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT30.Click
        Try
            With frmMT30
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT30_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳管理 : 【取引先】"
    ''' <summary>
    ''' This uses the same pattern with frmMT10.
    ''' </summary>
    Private Sub btnMT10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMT10.Click
        Try
            With frmMT10
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnMT10_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳インポート : 【商品】"
    ''' <summary>
    ''' The button btnImpSy opens frmImportFS30, so searching by the button name will not find the
    ''' form.
    ''' </summary>
    Private Sub btnImpSy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpSy.Click
        Try
            With frmImportFS30
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnImpSy_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "台帳インポート : 【取引先】"
    ''' <summary>
    ''' The import form opens modeless, so other screens stay usable while it is open.
    ''' </summary>
    Private Sub btnImpTk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImpTk.Click
        Try
            With frmImportTk
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnImpTk_Click", ex.ToString)
        End Try
    End Sub
#End Region

#Region "随時印刷 【郵便振込】"
    ''' <summary>
    ''' This opens the print screen the same way as all the others.
    ''' </summary>
    Private Sub btnyubin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnyubin.Click
        Try
            With frmyubinPrt
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            errProc("btnyubin_Click", ex.ToString)
        End Try
    End Sub
#End Region
#Region "随時印刷  【ラベル】"
    Private Sub btnLabel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLabel.Click
        Try
            With frmLabel
                .MdiParent = MellaVex
                .Show()
            End With
        Catch ex As Exception
            ' The context string here carries a MellaVex- prefix, unlike every other handler, so
            ' anything that matches on bare handler names sees a different string for this one.
            errProc("MellaVex-btnLabel_Click", ex.ToString)
        End Try
    End Sub

#End Region
End Class
