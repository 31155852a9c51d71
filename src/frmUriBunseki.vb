' A form for two sales analysis views: a product ABC analysis tab and a customer ranking tab, each
' backed by a list view, with toolbar commands to search, print, preview and export to Excel. Load
' fixes the window border, builds the toolbar, fills the year, month and limit choices, and
' disables printing and export. menuEnabled turns them back on only when the active tab's list has
' rows. The print, preview and Excel handlers look up titles by the tab's SelectedIndex, so tab
' order must match those title arrays. Export reads the bunSkData and bunSkDataTk fields rather
' than the list views.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Printing

Partial Public Class frmUriBunseki
    Inherits System.Windows.Forms.Form


#Region "フォームモジュール変数宣言"

    '　売上分析表用データ
    Dim bunSkData As New ArrayList
    '　得意先順位表用データ
    Dim bunSkDataTk As New ArrayList
    '　Ｆ５０Ｄａｔａ用領域
    Dim FS50ArrayList As New ArrayList

    ''' <summary>
    ''' The print handlers use prtDoc and prtView only after intPrint returns True, so these are
    ''' expected to be ready by then.
    ''' </summary>
    Dim prtDoc As PrintDocument
    Dim prtFont As Font
    Dim prtObj As Graphics
    Dim prtView As PrintPreviewDialog

    ''' <summary>
    ''' toolStripDropDownPrint and toolStripItemExcel are always enabled or disabled together, by
    ''' Load and by menuEnabled.
    ''' </summary>
    Dim toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Dim toolStripDropDownPrint As New System.Windows.Forms.ToolStripDropDownButton
    Dim toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem
    Dim toolStripItemPrintPreView As New System.Windows.Forms.ToolStripMenuItem
    Dim toolStripItemExcel As New System.Windows.Forms.ToolStripButton
    Dim toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Dim toolStripItemEnd As New System.Windows.Forms.ToolStripButton
#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' フォームロード
    ''' </summary>
    Private Sub frmUriBunseki_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Every failure on the load path is reported through errProc and not rethrown, so the form
        ' still opens in whatever state was reached.
        Try
            'ウィンドウの境界線を変更不可能にする
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            ' The toolbar is built before the checks below, so it exists even when a later setup
            ' step fails.
            Call toolStripMenuSet(ToolStrip)
            ''　画面初期表示処理
            If viewInt() = True Then
                '　処理年設定
                If setNen(cmbNen, Nothing, False, False) = True Then
                    '　処理月設定
                    If setMdate(cmbMonth, Nothing, False) = True Then

                        ' The loop adds 10, 20, … 200: after 200 is added, maku becomes 210 and
                        ' the test ends it, giving 20 entries.
                        Dim maku As Integer = 0
                        maku = 10
                        Do
                            cmbLimit.Items.Add(maku)
                            maku = maku + 10
                        Loop While maku <= 200

                        ' Index 0 preselects the smallest limit, 10.
                        cmbLimit.SelectedIndex = 0

                        opUriage.Checked = True

                        '　使用不可設定
                        toolStripDropDownPrint.Enabled = False
                        ' These stay disabled until a search fills a list view and menuEnabled
                        ' runs.
                        toolStripItemExcel.Enabled = False

                    Else
                        Call errProc("frmUriBunseki-Load", "処理日付設定に失敗しました。")
                    End If
                Else
                    ' A year failure and a month failure show the same message, so only the
                    ' errProc source tells them apart.
                    Call errProc("frmUriBunseki-Load", "処理日付設定に失敗しました。")
                End If
            Else
                Call errProc("frmUriBunseki-Load", "リストビュー設定に失敗しました。")
            End If
        Catch ex As Exception
            Call errProc("frmUriBunseki-Load", ex.ToString)
        End Try
    End Sub

    ''タブクリック
    Private Sub uriBunPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles uriBunPage.Click
        Try
            ' menuEnabled rethrows its errors, so they are reported here under this handler's
            ' name.
            Call menuEnabled()
        Catch ex As Exception
            Call errProc("frmUriBunseki-uriBunPage_Click", ex.ToString)
        End Try

    End Sub

    ''' <summary>
    ''' Tab 0 checks abcView, and any other tab checks jyuniView. For example, with tab 1 active and
    ''' jyuniView empty, both commands are disabled even if abcView has rows.
    ''' </summary>
    Private Sub menuEnabled()

        Try
            '「アクティブなタブ」で判断
            If uriBunPage.SelectedIndex = 0 Then
                If abcView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            Else
                If jyuniView.Items.Count <> 0 Then
                    toolStripDropDownPrint.Enabled = True
                    toolStripItemExcel.Enabled = True
                Else
                    toolStripDropDownPrint.Enabled = False
                    toolStripItemExcel.Enabled = False
                End If
            End If

        Catch ex As Exception
            ' Throw without an argument keeps the original stack trace for the caller's errProc.
            Throw
        End Try
    End Sub
#Region "ツールバー処理"


    '_________________________________________________
    '
    '   処理名　：「検索」
    '   機能　　：検索処理。
    '_________________________________________________
    Private Sub toolstripSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' A False result from dataDisp gives a generic message, while an exception gives its full
        ' text.
        Try
            '　データを表示
            If dataDisp() = False Then
                Call errProc("frmUriBunseki-toolstripSearch_Click", "検索処理に失敗しました。")
            End If

        Catch ex As Exception
            Call errProc("frmUriBunseki-toolstripSearch_Click", ex.ToString)
        End Try

    End Sub

    '_________________________________________________
    '
    '   処理名　：「印刷」
    '   機能　　：印刷出力。
    '_________________________________________________
    Private Sub toolstripDropDownPrintPut_Click(ByVal sender As Object, ByVal e As System.EventArgs)

        ' Index 0 names the product ABC table and index 1 the customer ranking. A third tab would
        ' index past the array and end in the Catch.
        Dim prtName() As String = {"商品ABC分析表", "得意先順位表"}

        Dim msgAns As String = Nothing

        Try
            '　印刷表示確認
            msgAns = MsgBox(prtName(uriBunPage.SelectedIndex) + "印刷を開始します", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "売上分析表")
            ' With Option Strict Off, the MsgBox result is stored as text and converted back for
            ' the comparison with vbYes.
            If msgAns = vbYes Then

                '　出力手続き
                If intPrint() = True Then

                    '　印刷タイトル設定
                    prtDoc.DocumentName = prtName(uriBunPage.SelectedIndex)

                    '　印刷開始
                    prtDoc.Print()

                Else
                    Call errProc("frmUriBunseki-toolstripDropDownPrintPut_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmUriBunseki-toolstripDropDownPrintPut_Click", ex.ToString)
        End Try
    End Sub

    '_________________________________________________
    '
    '   処理名　：「印刷」
    '   機能　　：プレビュー画面表示。
    '_________________________________________________
    Private Sub toolstripDropDownPrintPreView_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim prtName() As String = {"商品ABC分析表", "得意先順位表"}
        Dim msgAns As String = Nothing

        Try
            ' Same confirmation and intPrint order as printing, but the preview dialog is shown
            ' instead of printing directly.
            msgAns = MsgBox(prtName(uriBunPage.SelectedIndex) + "プレビューを開始します", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "売上分析表")

            '　印刷表示確認
            If msgAns = vbYes Then

                '　印刷手続き
                If intPrint() = True Then

                    '　印刷タイトル設定
                    prtDoc.DocumentName = prtName(uriBunPage.SelectedIndex)

                    ' The preview opens as a non-modal MDI child of MellaVex, so this handler
                    ' returns while it stays open.
                    With prtView
                        .MdiParent = MellaVex
                        .Show()
                    End With

                Else
                    Call errProc("frmUriBunseki-toolstripDropDownPrintPreView_Click,", "印刷初期設定に失敗しました")
                End If
            End If
        Catch ex As Exception
            Call errProc("frmUriBunseki-toolstripDropDownPrintPreView_Click", ex.ToString)
        End Try

    End Sub

    '_________________________________________________
    '
    '   処理名　：「印刷」
    '   機能　　：エクセル出力。
    '_________________________________________________
    Private Sub toolstripItemExcel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim prtName() As String = {"商品ABC分析表", "得意先順位表"}
        Dim msgAns As String = Nothing

        Try
            ' No intPrint step is needed here, because export works from the stored data lists.
            msgAns = MsgBox(prtName(uriBunPage.SelectedIndex) + "をエクセルに出力します", MsgBoxStyle.YesNo Or MsgBoxStyle.Information, "売上分析表")

            '　出力表示確認
            If msgAns = vbYes Then
                ' A tab index other than 0 or 1 exports nothing and shows no message.
                If uriBunPage.SelectedIndex = 0 Then
                    '　EXCEL出力
                    If abcExcel(bunSkData) = False Then
                        Call errProc("frmUriBunseki-toolstripItemExcel_Click", "商品ＡＢＣ分析表作成に失敗しました")
                    End If
                ElseIf uriBunPage.SelectedIndex = 1 Then
                    '　EXCEL出力
                    If jyuniExcel(bunSkDataTk) = False Then
                        Call errProc("frmUriBunseki-toolstripItemExcel_Click", "得意先順位表作成に失敗しました")
                    End If
                End If


            End If
        Catch ex As Exception
            Call errProc("frmUriBunseki-toolstripItemExcel_Click", ex.ToString)
        End Try

    End Sub
#End Region


End Class
