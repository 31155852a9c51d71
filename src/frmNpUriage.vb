' A Windows Forms form whose constructor runs InitializeComponent and whose fields hold its
' controls: a TabControl with five TabPages, four ListViews, numbered TextBox families, two sets
' of date ComboBoxes, GroupBoxes and a ToolStrip. Alongside them sit private Long arrays,
' ArrayLists, printing objects and toolbar items. Field initializers run after the base Form
' constructor and before InitializeComponent, so the ArrayLists and toolbar items already exist
' when the constructor body starts. Dispose releases the components container only on explicit
' disposal, then always hands off to the base Form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmNpUriage
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent assigns them, so no
    ''' code may touch a control before this call finishes.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' When disposing is False, managed objects are left alone. components can also be
            ' Nothing when no control needed a container, and the null check covers that case.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base Form still releases its window handle and controls
            ' even if components.Dispose throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are declared WithEvents, any handler tied to them with Handles is
    ''' detached from the old control and attached to the new one whenever the field is reassigned.
    ''' </summary>
    Friend WithEvents NpPage As System.Windows.Forms.TabControl
    Friend WithEvents GkPage As System.Windows.Forms.TabPage
    Friend WithEvents uriPage As System.Windows.Forms.TabPage
    Friend WithEvents nyuPage As System.Windows.Forms.TabPage
    Friend WithEvents NpBunPage As System.Windows.Forms.TabPage
    Friend WithEvents NpTanPage As System.Windows.Forms.TabPage
    Friend WithEvents uriView As System.Windows.Forms.ListView
    Friend WithEvents nyuView As System.Windows.Forms.ListView
    Friend WithEvents bunView As System.Windows.Forms.ListView
    Friend WithEvents tanView As System.Windows.Forms.ListView
    ''' <summary>
    ''' The TextBoxes form two numbered families: txtNps and txtMps run from 1 to 9, while txtNph
    ''' and txtMph run from 1 to 10. Any code that builds their names in a loop must keep to those
    ''' ranges.
    ''' </summary>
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
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtNph6 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph5 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph4 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph3 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMph1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph1 As System.Windows.Forms.TextBox
    Friend WithEvents txtNph7 As System.Windows.Forms.TextBox
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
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
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    ''' <summary>
    ''' VB identifiers are case-insensitive, so cmbtoDay, with its lowercase t, can be written as
    ''' cmbToDay in code. It completes the To-prefixed triple alongside cmbToNen and cmbToMonth.
    ''' </summary>
    Friend WithEvents cmbToNen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbToMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbtoDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents nyuGp As System.Windows.Forms.GroupBox
    Friend WithEvents uriGp As System.Windows.Forms.GroupBox

#Region "DIM"
    '***************************************************************************************************
    '変数定義
    '***************************************************************************************************
#Region "入力処理用変数コントルール"
    ''' <summary>
    ''' VB array bounds give the upper index, not the length. in1Dtb(4) therefore holds 5 Longs at
    ''' indices 0 to 4, and in2Dtb(8) holds 9 Longs at 0 to 8. A class-level Dim is Private.
    ''' </summary>
    Dim in1Dtb(4) As Long
    Dim in1Mtb(4) As Long
    Dim in2Dtb(8) As Long
    Dim in2Mtb(8) As Long
#End Region
    ''' <summary>
    ''' These ArrayLists are created with the form and are never Nothing. They store Object, so each
    ''' element must be cast back to its type when read.
    ''' </summary>
    Private FS50ArrayList As New ArrayList       'ArrayList　テーブル配列
    Private FS50Edit As New ArrayList       'ArrayList　テーブル配列　卸用受け皿

    '配列---------------
    Private npViewBun As New ArrayList
    ''' <summary>
    ''' Like npViewBun, this untyped ArrayList exists from construction onward and is empty until
    ''' code adds to it.
    ''' </summary>
    Private npViewTan As New ArrayList

#Region "印刷関係"
    ''' <summary>
    ''' None of the printing fields has New, so each stays Nothing until code assigns it. Any print
    ''' or preview path must create them before use.
    ''' </summary>
    Private prtDoc As System.Drawing.Printing.PrintDocument
    Private prtFont As Font
    Private prtObj As Graphics
    Private prtView As PrintPreviewDialog
#End Region

#Region "部品テーブル定義"
    ''' <summary>
    ''' These toolbar items are built at field initialization. They appear on screen only after
    ''' being added to a ToolStrip's Items or to a drop-down's DropDownItems collection.
    ''' </summary>
    Private toolStripItemSearch As New ToolStripButton       '検索メニュー
    Private toolStripDropDownPrint As New ToolStripDropDownButton    '印刷メニュー
    Private toolStripItemPrint As New ToolStripMenuItem      '印刷
    Private toolStripItemPrintPreView As New ToolStripMenuItem '印刷プレビュー
    Private toolStripItemExcel As New ToolStripButton       'Excel
    Private toolStripSep As New ToolStripSeparator           '区切り線
    Private toolStripItemEnd As New ToolStripButton          '終了メニュー
#End Region
#End Region

End Class
