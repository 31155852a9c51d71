Imports System.Windows.Forms
Imports System.Drawing.Color
Imports System.Drawing
Imports Microsoft.VisualBasic.DateAndTime
Imports Microsoft.VisualBasic

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmshMoto
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' InitializeComponent runs after the field initializers, so the ToolStrip item fields already
    ''' exist before the designer layout is built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Only managed components are released when disposing is True, as the designer pattern
        ' expects.
        Try
            ' InitializeComponent never assigns components, so the IsNot Nothing test is what
            ' stops this line from calling Dispose on Nothing.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' This sits in Finally so the base form is disposed even if disposing components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkKikan = New System.Windows.Forms.CheckBox
        Me.cmbtoMonth = New System.Windows.Forms.ComboBox
        Me.cmbtoNen = New System.Windows.Forms.ComboBox
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.cmbNen = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.chkAll = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbEcode = New System.Windows.Forms.ComboBox
        Me.cmbScode = New System.Windows.Forms.ComboBox
        Me.chkDenZei = New System.Windows.Forms.CheckBox
        Me.chkKaipage = New System.Windows.Forms.CheckBox
        Me.shi_header = New System.Windows.Forms.ListView
        Me.shi_meisai = New System.Windows.Forms.ListView
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.chkKikan)
        Me.GroupBox1.Controls.Add(Me.cmbtoMonth)
        Me.GroupBox1.Controls.Add(Me.cmbtoNen)
        Me.GroupBox1.Controls.Add(Me.cmbMonth)
        Me.GroupBox1.Controls.Add(Me.cmbNen)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(6, 33)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(244, 73)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "年月指定"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(132, 46)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(29, 12)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "月迄"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(65, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(17, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "年"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(132, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "月"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(65, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "年"
        '
        'chkKikan
        '
        Me.chkKikan.AutoSize = True
        Me.chkKikan.ForeColor = System.Drawing.Color.Black
        Me.chkKikan.Location = New System.Drawing.Point(155, 19)
        Me.chkKikan.Name = "chkKikan"
        Me.chkKikan.Size = New System.Drawing.Size(72, 16)
        Me.chkKikan.TabIndex = 12
        Me.chkKikan.Text = "期間指定"
        Me.chkKikan.UseVisualStyleBackColor = True
        '
        'cmbtoMonth
        '
        Me.cmbtoMonth.DropDownHeight = 88
        Me.cmbtoMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtoMonth.FormattingEnabled = True
        Me.cmbtoMonth.IntegralHeight = False
        Me.cmbtoMonth.Location = New System.Drawing.Point(88, 43)
        Me.cmbtoMonth.Name = "cmbtoMonth"
        Me.cmbtoMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbtoMonth.TabIndex = 4
        '
        'cmbtoNen
        '
        Me.cmbtoNen.DropDownHeight = 88
        Me.cmbtoNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbtoNen.FormattingEnabled = True
        Me.cmbtoNen.IntegralHeight = False
        Me.cmbtoNen.Location = New System.Drawing.Point(6, 43)
        Me.cmbtoNen.Name = "cmbtoNen"
        Me.cmbtoNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbtoNen.TabIndex = 3
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(88, 17)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 2
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(6, 17)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkAll)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Controls.Add(Me.cmbEcode)
        Me.GroupBox2.Controls.Add(Me.cmbScode)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(256, 33)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(500, 45)
        Me.GroupBox2.TabIndex = 11
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "範囲指定"
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.Location = New System.Drawing.Point(4, 20)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 10
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(258, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "～"
        '
        'cmbEcode
        '
        Me.cmbEcode.DropDownHeight = 88
        Me.cmbEcode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEcode.FormattingEnabled = True
        Me.cmbEcode.IntegralHeight = False
        Me.cmbEcode.Location = New System.Drawing.Point(281, 17)
        Me.cmbEcode.Name = "cmbEcode"
        Me.cmbEcode.Size = New System.Drawing.Size(202, 20)
        Me.cmbEcode.TabIndex = 9
        '
        'cmbScode
        '
        Me.cmbScode.DropDownHeight = 88
        Me.cmbScode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbScode.FormattingEnabled = True
        Me.cmbScode.IntegralHeight = False
        Me.cmbScode.Location = New System.Drawing.Point(50, 17)
        Me.cmbScode.Name = "cmbScode"
        Me.cmbScode.Size = New System.Drawing.Size(202, 20)
        Me.cmbScode.TabIndex = 8
        '
        'chkDenZei
        '
        Me.chkDenZei.AutoSize = True
        Me.chkDenZei.Location = New System.Drawing.Point(260, 84)
        Me.chkDenZei.Name = "chkDenZei"
        Me.chkDenZei.Size = New System.Drawing.Size(129, 16)
        Me.chkDenZei.TabIndex = 13
        Me.chkDenZei.Text = "印刷時消費税を印刷"
        Me.chkDenZei.UseVisualStyleBackColor = True
        '
        'chkKaipage
        '
        Me.chkKaipage.AutoSize = True
        Me.chkKaipage.Location = New System.Drawing.Point(395, 84)
        Me.chkKaipage.Name = "chkKaipage"
        Me.chkKaipage.Size = New System.Drawing.Size(136, 16)
        Me.chkKaipage.TabIndex = 14
        Me.chkKaipage.Text = "印刷時月毎改頁を行う"
        Me.chkKaipage.UseVisualStyleBackColor = True
        '
        'shi_header
        '
        Me.shi_header.Location = New System.Drawing.Point(6, 112)
        Me.shi_header.Name = "shi_header"
        Me.shi_header.Size = New System.Drawing.Size(733, 107)
        Me.shi_header.TabIndex = 0
        Me.shi_header.UseCompatibleStateImageBehavior = False
        '
        'shi_meisai
        '
        Me.shi_meisai.Location = New System.Drawing.Point(6, 225)
        Me.shi_meisai.Name = "shi_meisai"
        Me.shi_meisai.Size = New System.Drawing.Size(733, 267)
        Me.shi_meisai.TabIndex = 16
        Me.shi_meisai.UseCompatibleStateImageBehavior = False
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(777, 25)
        Me.ToolStrip.TabIndex = 42
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'frmshMoto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 505)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.shi_meisai)
        Me.Controls.Add(Me.shi_header)
        Me.Controls.Add(Me.chkKaipage)
        Me.Controls.Add(Me.chkDenZei)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.MaximizeBox = False
        Me.Name = "frmshMoto"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "仕入先元帳"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkKikan As System.Windows.Forms.CheckBox
    Friend WithEvents cmbtoMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbtoNen As System.Windows.Forms.ComboBox
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEcode As System.Windows.Forms.ComboBox
    Friend WithEvents cmbScode As System.Windows.Forms.ComboBox
    Friend WithEvents chkDenZei As System.Windows.Forms.CheckBox
    Friend WithEvents chkKaipage As System.Windows.Forms.CheckBox
    Friend WithEvents shi_header As System.Windows.Forms.ListView
    Friend WithEvents shi_meisai As System.Windows.Forms.ListView
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' The list handed to shiMotoPrint when the user confirms printing.
    ''' </summary>
    Private FS10ArrayList As New System.Collections.ArrayList
    Private FS10Edit As New System.Collections.ArrayList
    Private FS50ArrayList As New System.Collections.ArrayList
    ''' <summary>
    ''' These ToolStrip items are created as field initializers, so Load can set their Enabled state
    ''' right after toolStripMenuSet runs.
    ''' </summary>
    Private toolStripItemSearch As New System.Windows.Forms.ToolStripButton
    Private toolStripDropDownPrint As New System.Windows.Forms.ToolStripDropDownButton
    Private toolStripItemPrint As New System.Windows.Forms.ToolStripMenuItem
    Private toolStripItemPrintPreView As New System.Windows.Forms.ToolStripMenuItem
    Private toolStripItemExcel As New System.Windows.Forms.ToolStripButton
    Private toolStripSep As New System.Windows.Forms.ToolStripSeparator
    Private toolStripItemEnd As New System.Windows.Forms.ToolStripButton

    Private Sub frmshMoto_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Together with MaximizeBox = False, this keeps the form at its designed size.
            Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedSingle

            ' This call sits outside the setup chain, so the ToolStrip is prepared even when a
            ' later step fails. If it throws, the Catch below reports the exception.
            Call toolStripMenuSet(Me.ToolStrip)
            ' Each setup step runs only if the one before it returned True. The first failure is
            ' reported through errProc and Load stops, so the later combos and the initial enabled
            ' states are left unset.
            If viewInt() = True Then
                ' The start year and month combos are filled before the end year and month combos,
                ' and StartEndSet runs only after all four succeed.
                If setNen(cmbNen, Nothing, False, False) = True Then
                    If setMdate(cmbMonth, Nothing, False) = True Then
                        If setNen(cmbtoNen, Nothing, False, False) = True Then
                            If setMdate(cmbtoMonth, Nothing, False) = True Then
                                If StartEndSet() = True Then
                                    ' Initial state: period off, so the end year and month are
                                    ' disabled. All suppliers is on, so the range combos are
                                    ' disabled. The tax, page-break, print and Excel controls are
                                    ' also disabled at load.
                                    Me.cmbtoNen.Enabled = False
                                    ' These states match the unchecked branch of chkKikan_Click,
                                    ' so the first click on chkKikan enables the end year and
                                    ' month.
                                    Me.cmbtoMonth.Enabled = False
                                    ' Setting Checked from code does not raise the Click event, so
                                    ' chkAll_Click does not run here and the range combos are
                                    ' disabled explicitly below.
                                    Me.chkAll.Checked = True
                                    ' These states match the checked branch of chkAll_Click, so
                                    ' the form starts consistent with chkAll being on.
                                    Me.cmbScode.Enabled = False
                                    Me.cmbEcode.Enabled = False
                                    ' chkKaipage is turned back on only through chkKikan_Click
                                    ' when a period is chosen.
                                    Me.chkDenZei.Enabled = False
                                    Me.chkKaipage.Enabled = False
                                    Me.toolStripDropDownPrint.Enabled = False
                                    Me.toolStripItemExcel.Enabled = False
                                Else
                                    Call errProc("frmshMoto-Load", "スタートエンド設定に失敗しました。")
                                    Exit Sub
                                End If
                            Else
                                ' The four date-setup failures share this message, so the text
                                ' alone does not say which combo failed.
                                Call errProc("frmshMoto-Load", "処理日付設定に失敗しました。")
                                Exit Sub
                            End If
                        Else
                            Call errProc("frmshMoto-Load", "処理日付設定に失敗しました。")
                            Exit Sub
                        End If
                    Else
                        Call errProc("frmshMoto-Load", "処理日付設定に失敗しました。")
                        Exit Sub
                    End If
                Else
                    Call errProc("frmshMoto-Load", "処理日付設定に失敗しました。")
                    Exit Sub
                End If
            Else
                ' viewInt is the first step, so when it fails no combo in the chain is filled.
                Call errProc("frmshMoto-Load", "リストビュー設定に失敗しました。")
                Exit Sub
            End If

        Catch ex As Exception
            ' Any exception thrown during setup ends up here with the full exception text,
            ' including its stack trace.
            Call errProc("frmshMoto-Load", ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Checked already holds the new state when Click fires, so the range combos follow it: they
    ''' are disabled while all suppliers is on.
    ''' </summary>
    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' Click fires for mouse clicks and for the Space key, but not when Checked is set from
            ' code.
            If Me.chkAll.Checked Then
                Me.cmbScode.Enabled = False
                Me.cmbEcode.Enabled = False
            Else
                Me.cmbScode.Enabled = True
                Me.cmbEcode.Enabled = True
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-chkAll_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Month-end page breaks are only offered when a period is selected, so chkKaipage is enabled
    ''' and disabled together with the end year and month.
    ''' </summary>
    Private Sub chkKikan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkKikan.Click
        Try
            ' Disabling chkKaipage does not clear its Checked value, so a tick set earlier stays
            ' in place while the control is greyed out.
            If Me.chkKikan.Checked Then
                Me.cmbtoNen.Enabled = True
                Me.cmbtoMonth.Enabled = True
                Me.chkKaipage.Enabled = True
            Else
                Me.cmbtoNen.Enabled = False
                Me.cmbtoMonth.Enabled = False
                Me.chkKaipage.Enabled = False
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-chkKikan_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' This handler has no Handles clause, so it runs only when attached with AddHandler.
    ''' </summary>
    Private Sub toolstripSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim RET As String = Nothing
        Try
            ' startEndCheck returns Nothing when the selection passes and message text otherwise.
            ' Comparing a String to Nothing in VB also treats an empty string as passing.
            RET = startEndCheck() 'スタートエンドチェック
            ' The check result decides the branch: with Nothing or "" the search runs, and with
            ' any message text it is shown to the user instead.
            If RET = Nothing Then
                ' Focus moves to the header list before dataDisp runs, so the user lands on the
                ' results area.
                Me.shi_header.Focus()
                ' A False result from dataDisp is reported through errProc under this handler's
                ' name.
                If dataDisp() = False Then
                    Call errProc("frmshMoto-toolstripSearch_Click", "検索処理に失敗しました。")
                    Exit Sub
                End If
            Else
                ' On a failed check, the message is shown and no search is run.
                MsgBox(RET, MsgBoxStyle.Exclamation, "仕入先元帳")
                Exit Sub
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-toolstripSearch_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Like the search handler, this has no Handles clause and must be attached with AddHandler to
    ''' run.
    ''' </summary>
    Private Sub toolstripPrintPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim okcan As String = Nothing
        Try
            ' Printing starts only if the user answers Yes; any other answer leaves the handler
            ' without printing.
            okcan = MsgBox("仕入先元帳印刷を開始します", CInt(MsgBoxStyle.YesNo + MsgBoxStyle.Information), "仕入先元帳")
            ' MsgBox returns a MsgBoxResult, and storing it in the String okcan gives its numeric
            ' text. Yes gives "6", and "6" = 6 is True under late comparison, so printing starts.
            ' No gives "7", so the handler exits silently. The style passed is YesNo (4) plus
            ' Information (64), which is 68.
            If okcan = CInt(MsgBoxResult.Yes) Then
                ' A False result from shiMotoPrint is reported through errProc. No MsgBox confirms
                ' that printing succeeded.
                If shiMotoPrint(FS10ArrayList, False) = False Then
                    Call errProc("frmshMoto-toolstripPrintPut_Click,", "仕入先元帳印刷に失敗しました")
                    Exit Sub
                End If
            End If
        Catch ex As Exception
            Call errProc("frmshMoto-toolstripPrintPut_Click", ex.ToString)
            Exit Sub
        End Try
    End Sub
End Class
