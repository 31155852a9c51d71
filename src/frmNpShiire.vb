' Defines the controls and per-instance state of a Windows Forms window. It holds from and to date
' selectors, a tab control whose first page carries paired grids of text boxes and whose other
' pages each host a list view, and a tool strip whose buttons are created along with the form.
' Private fields keep fixed-size numeric tables, array lists, a page index that starts at -1, and
' printing objects that stay Nothing until assigned. The constructor runs InitializeComponent
' before anything else. Dispose releases the component container first and the base form last.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNpShiire
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Try/Finally makes sure the base form is still disposed even if releasing the
        ' component container throws.
        Try
            ' The container is only released on an explicit dispose, not during finalization, and
            ' it is skipped when no components were ever added, because then it is Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Runs on both paths so the base form always gets its own cleanup, passing on the same
            ' disposing flag.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The from-date uses year, month and day selectors, while the to-date uses year and month
    ''' selectors plus this day selector, so each end of the range is picked as separate parts.
    ''' </summary>
    Friend WithEvents cmbtoDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The first page (GkPage) holds the text-box grids, and each other page (shiPage, harPage,
    ''' NpShiPage, NpSyShiPage) hosts one list view.
    ''' </summary>
    Friend WithEvents NpPage As System.Windows.Forms.TabControl
    Friend WithEvents GkPage As System.Windows.Forms.TabPage
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    ''' <summary>
    ''' The txtNph and txtMph boxes come in ten numbered pairs (1 to 10), and the txtNps and txtMps
    ''' boxes below come in nine numbered pairs (1 to 9), so code that walks them by number must
    ''' keep to these ranges.
    ''' </summary>
    Friend WithEvents txtMph10 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph9 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph8 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph7 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph6 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph5 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph4 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph10 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph9 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph8 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph7 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph6 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph1 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtMps9 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps8 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps7 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps9 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps8 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps7 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps6 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps5 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps4 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps3 As System.Windows.Forms.TextBox
    Friend WithEvents txtMps2 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps6 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNps2 As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtMps1 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtNps1 As System.Windows.Forms.TextBox
    Friend WithEvents shiPage As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Each list view is a separate control on its own tab page, so filling one leaves the others
    ''' unchanged.
    ''' </summary>
    Friend WithEvents shiView As System.Windows.Forms.ListView
    Friend WithEvents harPage As System.Windows.Forms.TabPage
    Friend WithEvents harView As System.Windows.Forms.ListView
    Friend WithEvents NpShiPage As System.Windows.Forms.TabPage
    Friend WithEvents NpShiView As System.Windows.Forms.ListView
    Friend WithEvents NpSyShiPage As System.Windows.Forms.TabPage
    Friend WithEvents NpSyShiView As System.Windows.Forms.ListView
    ''' <summary>
    ''' The tool strip is declared here, and its buttons are created as private fields further down
    ''' rather than as designer fields.
    ''' </summary>
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents cmbToNen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbToMonth As System.Windows.Forms.ComboBox
    Friend WithEvents harGp As System.Windows.Forms.GroupBox
    Friend WithEvents shiGp As System.Windows.Forms.GroupBox

    ''' <summary>
    ''' In Visual Basic the bound is the upper index, so (4) gives five elements (0 to 4), and (8)
    ''' below gives nine (0 to 8).
    ''' </summary>
    Private in1Dtb(4) As Long
    Private in1Mtb(4) As Long
    Private in2Dtb(8) As Long
    Private in2Mtb(8) As Long
    ''' <summary>
    ''' These array lists are created with the form, so they start out empty and are never Nothing.
    ''' </summary>
    Private FS50ArrayList As New ArrayList()
    Private FS50Edit As New ArrayList()
    ''' <summary>
    ''' Starts at -1, which is below any zero-based index.
    ''' </summary>
    Private FS50Page As Integer = -1
    Private npViewSy As New ArrayList()
    Private npViewSh As New ArrayList()
    ''' <summary>
    ''' Declared without New, so these printing objects stay Nothing until something assigns them
    ''' and must be checked before use.
    ''' </summary>
    Private prtDoc As System.Drawing.Printing.PrintDocument
    Private prtFont As System.Drawing.Font
    Private prtObj As System.Drawing.Graphics
    Private prtView As PrintPreviewDialog

    ''' <summary>
    ''' Field initializers run before the constructor body, so these tool strip items already exist
    ''' when InitializeComponent is called.
    ''' </summary>
    Private toolStripItemSearch As New ToolStripButton
    ''' <summary>
    ''' The print and print-preview entries are menu items, which suggests they sit under this
    ''' drop-down button rather than directly on the strip.
    ''' </summary>
    Private toolStripDropDownPrint As New ToolStripDropDownButton
    Private toolStripItemPrint As New ToolStripMenuItem
    Private toolStripItemPrintPreView As New ToolStripMenuItem
    Private toolStripItemExcel As New ToolStripButton
    Private toolStripSep As New ToolStripSeparator
    Private toolStripItemEnd As New ToolStripButton

    ''' <summary>
    ''' InitializeComponent must come first so every WithEvents control above is created before any
    ''' other code touches it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
