' Designer-generated part of a billing-style form class that declares its list views, date combo
' boxes, option controls and toolbar. The constructor runs the field initializers (array lists and
' toolbar items) and then calls InitializeComponent. Dispose releases the designer component
' container before handing off to the base form.
Imports System.IO.IsolatedStorage
Imports System.Data.Odbc
Imports System.Drawing.Printing

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSeikyu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' In VB, field initializers run after the implicit base constructor and before this body, so
    ''' the array lists and toolbar items already exist when InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block guarantees MyBase.Dispose runs even if disposing the component
        ' container throws.
        Try
            ' The container is released only on an explicit Dispose call (disposing True) and only
            ' if it was created; a finalizer call skips it.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents seikyu_header As System.Windows.Forms.ListView
    Friend WithEvents seikyu_meisai As System.Windows.Forms.ListView
    Friend WithEvents seiView As System.Windows.Forms.ListView
    Friend WithEvents nyuView As System.Windows.Forms.ListView
    Friend WithEvents chkTanto As System.Windows.Forms.CheckBox
    Friend WithEvents chkSort As System.Windows.Forms.CheckBox
    Friend WithEvents seikyuReigai As System.Windows.Forms.TabPage
    ''' <summary>
    ''' Two groups of three combo boxes each give one date as separate parts.
    ''' </summary>
    Friend WithEvents cmbRtoDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRtoMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRtoNen As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cmbRDay As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbRNen As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents opkikan As System.Windows.Forms.RadioButton
    Friend WithEvents optsudo As System.Windows.Forms.RadioButton
    Friend WithEvents sei_r_meisai As System.Windows.Forms.ListView
    Friend WithEvents sei_r_header As System.Windows.Forms.ListView
    Friend WithEvents chkCopy As System.Windows.Forms.CheckBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' These untyped ArrayLists hold Object elements, so readers must cast each item.
    ''' </summary>
    Dim FT10ArrayList As New ArrayList
    Dim FT10Edit As New ArrayList
    Dim FS50ArrayList As New ArrayList
#Region "印刷バックアップ"
    ''' <summary>
    ''' These printing fields have no initializer and stay Nothing until assigned.
    ''' </summary>
    Private prtDoc As PrintDocument
    Private prtFont As Font
    Private prtObj As Graphics
    Private prtView As PrintPreviewDialog
#End Region

#Region "ボタン動的追加変数"
    ''' <summary>
    ''' Each form instance gets its own toolbar items, created at construction.
    ''' </summary>
    Private toolStripItemSearch As ToolStripButton = New ToolStripButton()
    Private toolStripDropDownPrint As ToolStripDropDownButton = New ToolStripDropDownButton()
    Private toolStripItemPrint As ToolStripMenuItem = New ToolStripMenuItem()
    Private toolStripItemPrintPreView As ToolStripMenuItem = New ToolStripMenuItem()
    Private toolStripItemExcel As ToolStripButton = New ToolStripButton()
    Private toolStripSep As ToolStripSeparator = New ToolStripSeparator()
    Private toolStripItemEnd As ToolStripButton = New ToolStripButton()
#End Region

End Class
