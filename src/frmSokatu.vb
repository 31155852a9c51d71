' Holds the fields and setup of a Windows Forms screen that shows targets, results, differences
' and forecasts for sales and gross profit. The constructor calls InitializeComponent before
' anything else runs on the form. Calculation state sits in a Sokatu object and three ArrayLists.
' Dispose releases the component container and then hands off to the base form.
Imports FETCHCLS

''' <summary>
''' 粗利額分析画面クラス
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSokatu
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods bind to these controls' events with Handles clauses, and Friend lets
    ''' other code in the same assembly reach them.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents txt予想粗利達成率 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想粗利差額 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想粗利 As System.Windows.Forms.TextBox
    Friend WithEvents txt平均粗利 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想売上達成率 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想売上差額 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想売上 As System.Windows.Forms.TextBox
    Friend WithEvents txt平均売上 As System.Windows.Forms.TextBox
    Friend WithEvents txt予想粗利率 As System.Windows.Forms.TextBox
    Friend WithEvents txt粗利達成 As System.Windows.Forms.TextBox
    Friend WithEvents txt売上達成 As System.Windows.Forms.TextBox
    Friend WithEvents txt目標粗利率 As System.Windows.Forms.TextBox
    Friend WithEvents txt粗利目標 As System.Windows.Forms.TextBox
    Friend WithEvents txt売上目標 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents txt売上差額 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txt粗利差額 As System.Windows.Forms.TextBox
    Friend WithEvents txt経過月 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents txt売上 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txt粗利 As System.Windows.Forms.TextBox
    Friend WithEvents txt粗利率 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents soView As System.Windows.Forms.ListView
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents opZen As System.Windows.Forms.RadioButton
    Friend WithEvents opMk As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip

    ''' <summary>
    ''' Field initializers run before the constructor body, so this object and the lists below
    ''' already exist when InitializeComponent runs.
    ''' </summary>
    Dim sokatuR As New Sokatu                               '粗利額分析クラス
    ''' <summary>
    ''' ArrayList holds its items as Object, so any code that reads these lists must cast each
    ''' element back to its real type.
    ''' </summary>
    Dim tMokuR As New ArrayList                             '当月目標
    Dim zenDataR As New ArrayList                           '前月までのデータ
    Dim konDataR As New ArrayList
    ''' <summary>
    ''' A ToolStripButton appears on screen only after it is added to a ToolStrip's Items
    ''' collection; until then it is a standalone object.
    ''' </summary>
    Private toolStripItemSearch As New ToolStripButton      'ツールバーの「更新」アイコン
    Private toolStripItemExcel As New ToolStripButton       'ツールバーの「Excel出力」アイコン
    Private toolStripSep As New ToolStripSeparator          'ツールバーの区切り
    Private toolStripItemEnd As New ToolStripButton         'ツールバーの「戻る」アイコン

    ''' <summary>
    ''' Event handlers and control properties depend on the controls that InitializeComponent
    ''' creates, so that call must come first.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws.
        Try
            ' When disposing is False the call comes from the finalizer, and managed objects must
            ' not be touched. components stays Nothing if the form never needed a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base form releases the window handle and disposes its child controls.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
