' Declares the controls and working lists of a tabbed form with a data page, a print page and a
' toolbar; the constructor builds the controls through InitializeComponent, and Dispose releases
' the designer's component container.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMT10
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents txtshiZan As System.Windows.Forms.TextBox
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents cmbshiZei As System.Windows.Forms.ComboBox
    Friend WithEvents cmbshiDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents cmbshiSight As System.Windows.Forms.ComboBox
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Page As System.Windows.Forms.TabControl
    Friend WithEvents dataPage As System.Windows.Forms.TabPage
    Friend WithEvents printPage As System.Windows.Forms.TabPage
    Friend WithEvents printView As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

    Private FT10Array As New ArrayList  '基本情報配列
    Private FS10Array As New ArrayList  '請求用配列
    Private FS41ArrayList As New ArrayList  '出荷先請求用配列
    Private FS41IndexArray As New ArrayList  '出荷先請求用インデックス配列(候補コードと連番で指定する場合があるため)
    Private FS42ArrayList As New ArrayList  '得意先締・請求サイト用配列
    Private boolExistZipData As Boolean '郵便番号・住所・府県補完用 郵便番号データが入っていて設定ボタンを有効にするかはどうか

    '2019/02/15 コントロール作成
    Private toolStripItemUpd As New System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' The toolbar buttons and the print drop-down items are field initializers, so they already
    ''' exist when the constructor calls InitializeComponent.
    ''' </summary>
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem
    Private toolStripItemPrintPreView As New ToolStripMenuItem
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton
    Private cmbtkIndex As Integer = 0 '得意先コンボのIndex（掛率と請求で使うため）
    Private cmbshiIndex As Integer = 0 '出荷先コンボのIndex（掛率と請求で使うため）

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False the call comes from finalization, so the managed container
            ' is left alone; components stays Nothing if no designer component needed it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Placed in Finally so the base form still releases its resources even if disposing
            ' the container throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
