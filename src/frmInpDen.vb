' Declares the controls of a Windows Forms entry screen: numbered text boxes with labels, a row of
' uriKin text boxes, cmbNen, cmbMonth and cmbDay combo boxes beside txtDenNo, buttons for moving
' to the first, previous, next and last record, plus search and delete buttons, tax-rate and
' rounding text boxes, a clear-all check box and a status strip. Each control is a Friend
' WithEvents field, so its events can be bound with a Handles clause, and reassigning the field
' moves those bindings to the new control. The form also keeps private Boolean flags, each False
' until code sets it.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmInpDen
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The numbered boxes run without gaps from TextBox93 to TextBox150, split into runs by Label23
    ''' through Label38. The order of these field declarations has no effect on where the controls
    ''' appear or on the order in which they take focus.
    ''' </summary>
    Friend WithEvents TextBox93 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox94 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox95 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox96 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox97 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox98 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox99 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox100 As System.Windows.Forms.TextBox
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents TextBox101 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox102 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox103 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox104 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox105 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox106 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox107 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox108 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox109 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox110 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents TextBox111 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox112 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox113 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox114 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox115 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox116 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox117 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox118 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox119 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox120 As System.Windows.Forms.TextBox
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox121 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox122 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox123 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox124 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox125 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox126 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox127 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox128 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox129 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox130 As System.Windows.Forms.TextBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents TextBox131 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox132 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox133 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox134 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox135 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox136 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox137 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox138 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox139 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox140 As System.Windows.Forms.TextBox
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Label32 As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents Label36 As System.Windows.Forms.Label
    Friend WithEvents Label37 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents TextBox141 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox142 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox143 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox144 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox145 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox146 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox147 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox148 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox149 As System.Windows.Forms.TextBox
    Friend WithEvents TextBox150 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' StatusStrip and ToolStripStatusLabelInfo are separate fields. The label appears only if it
    ''' is in the strip's Items collection, and it shows whatever text is last assigned to it.
    ''' </summary>
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    ''' <summary>
    ''' The uriKin boxes are declared from uriKin10 down to uriKin2. As with the numbered boxes,
    ''' this order is not significant.
    ''' </summary>
    Friend WithEvents uriKin10 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin9 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin8 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin7 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin6 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin5 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin4 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin3 As System.Windows.Forms.TextBox
    Friend WithEvents uriKin2 As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripStatusLabelInfo As System.Windows.Forms.ToolStripStatusLabel
    ''' <summary>
    ''' GroupBox1 is a container, so controls placed in its Controls collection move, hide and
    ''' disable along with it.
    ''' </summary>
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    ''' <summary>
    ''' The date is split across cmbDay, cmbMonth and cmbNen. Reading it means combining all three.
    ''' The combo boxes accept a day that does not exist in the chosen month, such as 31 with month
    ''' 2, so any check for that must be done in code.
    ''' </summary>
    Friend WithEvents cmbDay As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    ''' <summary>
    ''' Text in txtDenNo is a String. Converting an empty value with CInt or CLng raises an
    ''' exception, so the box must be tested before it is used as a number.
    ''' </summary>
    Friend WithEvents txtDenNo As System.Windows.Forms.TextBox
    ''' <summary>
    ''' These four buttons raise Click only to handlers attached through Handles or AddHandler. A
    ''' button that is disabled raises no Click at all.
    ''' </summary>
    Friend WithEvents btnBackAll As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents btnNextAll As System.Windows.Forms.Button
    ''' <summary>
    ''' btnSearch and btnDel follow the same event rule as the navigation buttons.
    ''' </summary>
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnDel As System.Windows.Forms.Button
    ''' <summary>
    ''' The tax rate and rounding values are held as text. Arithmetic needs an explicit conversion:
    ''' CDec("8") gives 8, while CDec("") throws an InvalidCastException.
    ''' </summary>
    Friend WithEvents txt仕入税率 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Checked is a Boolean. CheckedChanged fires whether the value is changed by the user or by
    ''' code, so setting it from code also runs any attached handler.
    ''' </summary>
    Friend WithEvents chkAllClr As System.Windows.Forms.CheckBox
    Friend WithEvents txt売上税端数 As System.Windows.Forms.TextBox
    Friend WithEvents txt仕入税端数 As System.Windows.Forms.TextBox
    Friend WithEvents txt売上金額端数 As System.Windows.Forms.TextBox
    Friend WithEvents txt仕入金額端数 As System.Windows.Forms.TextBox

    ' 入力伝票検索フラグ
    Private denSearchFlag As Boolean

    ' 指定されたコードデータ(売上、仕入データ)が存在するか
    Private syDataExist As Boolean

    ' 指定されたコード(項目)の得意先データが存在するか

    ' 指定されたコードの部門データが存在するか
    Private bkDataExist As Boolean

    ' 指定されたコードの行位置

End Class
