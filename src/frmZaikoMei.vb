' Defines the window for the in/out stock ledger, with a year and month picker, a sort-pattern
' radio group, a start/end range pair with an all checkbox, a toolbar and two list views. On load
' the toolbar is set up, the title is built from the valuation method, and then initSet,
' zaiviewInit and meiviewInit run in that order, each only after the previous one succeeded.
' initSet fills the range combos from the FS30 table and leaves print and Excel export disabled.
' Clicking a sort radio button runs that pattern's setter and then viewDisp to redraw. Handlers
' report errors through errProc with their own name instead of letting them escape.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmZaikoMei
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Container-held components are released only on an explicit dispose, and the Finally
        ' makes sure the base form is disposed even if that step throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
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
        Me.cmbNen = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbEnd = New System.Windows.Forms.ComboBox()
        Me.chkAll = New System.Windows.Forms.CheckBox()
        Me.cmbStart = New System.Windows.Forms.ComboBox()
        Me.zaiView = New System.Windows.Forms.ListView()
        Me.meiView = New System.Windows.Forms.ListView()
        Me.opTana = New System.Windows.Forms.RadioButton()
        Me.opBun = New System.Windows.Forms.RadioButton()
        Me.opCode = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.ToolStrip = New System.Windows.Forms.ToolStrip()
        Me.chkAllData = New System.Windows.Forms.CheckBox()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbNen
        '
        Me.cmbNen.DropDownHeight = 88
        Me.cmbNen.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNen.FormattingEnabled = True
        Me.cmbNen.IntegralHeight = False
        Me.cmbNen.Location = New System.Drawing.Point(16, 29)
        Me.cmbNen.Name = "cmbNen"
        Me.cmbNen.Size = New System.Drawing.Size(53, 20)
        Me.cmbNen.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(75, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "年"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownHeight = 88
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.IntegralHeight = False
        Me.cmbMonth.Location = New System.Drawing.Point(98, 29)
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(38, 20)
        Me.cmbMonth.TabIndex = 22
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(142, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(17, 12)
        Me.Label4.TabIndex = 23
        Me.Label4.Text = "月"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.cmbEnd)
        Me.GroupBox3.Controls.Add(Me.chkAll)
        Me.GroupBox3.Controls.Add(Me.cmbStart)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox3.Location = New System.Drawing.Point(240, 55)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(530, 41)
        Me.GroupBox3.TabIndex = 25
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "範囲指定"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(280, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(17, 12)
        Me.Label1.TabIndex = 22
        Me.Label1.Text = "～"
        '
        'cmbEnd
        '
        Me.cmbEnd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbEnd.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbEnd.FormattingEnabled = True
        Me.cmbEnd.Location = New System.Drawing.Point(303, 16)
        Me.cmbEnd.Name = "cmbEnd"
        Me.cmbEnd.Size = New System.Drawing.Size(221, 20)
        Me.cmbEnd.TabIndex = 2
        '
        'chkAll
        '
        Me.chkAll.AutoSize = True
        Me.chkAll.ForeColor = System.Drawing.Color.Black
        Me.chkAll.Location = New System.Drawing.Point(6, 18)
        Me.chkAll.Name = "chkAll"
        Me.chkAll.Size = New System.Drawing.Size(45, 16)
        Me.chkAll.TabIndex = 1
        Me.chkAll.Text = "全て"
        Me.chkAll.UseVisualStyleBackColor = True
        '
        'cmbStart
        '
        Me.cmbStart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStart.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbStart.FormattingEnabled = True
        Me.cmbStart.Location = New System.Drawing.Point(53, 15)
        Me.cmbStart.Name = "cmbStart"
        Me.cmbStart.Size = New System.Drawing.Size(221, 20)
        Me.cmbStart.TabIndex = 0
        '
        'zaiView
        '
        Me.zaiView.Location = New System.Drawing.Point(5, 101)
        Me.zaiView.Name = "zaiView"
        Me.zaiView.Size = New System.Drawing.Size(765, 107)
        Me.zaiView.TabIndex = 26
        Me.zaiView.UseCompatibleStateImageBehavior = False
        '
        'meiView
        '
        Me.meiView.Location = New System.Drawing.Point(5, 213)
        Me.meiView.Name = "meiView"
        Me.meiView.Size = New System.Drawing.Size(765, 267)
        Me.meiView.TabIndex = 27
        Me.meiView.UseCompatibleStateImageBehavior = False
        '
        'opTana
        '
        Me.opTana.AutoSize = True
        Me.opTana.ForeColor = System.Drawing.Color.Black
        Me.opTana.Location = New System.Drawing.Point(153, 17)
        Me.opTana.Name = "opTana"
        Me.opTana.Size = New System.Drawing.Size(59, 16)
        Me.opTana.TabIndex = 0
        Me.opTana.TabStop = True
        Me.opTana.Text = "棚番順"
        Me.opTana.UseVisualStyleBackColor = True
        '
        'opBun
        '
        Me.opBun.AutoSize = True
        Me.opBun.ForeColor = System.Drawing.Color.Black
        Me.opBun.Location = New System.Drawing.Point(88, 17)
        Me.opBun.Name = "opBun"
        Me.opBun.Size = New System.Drawing.Size(59, 16)
        Me.opBun.TabIndex = 1
        Me.opBun.TabStop = True
        Me.opBun.Text = "分類順"
        Me.opBun.UseVisualStyleBackColor = True
        '
        'opCode
        '
        Me.opCode.AutoSize = True
        Me.opCode.ForeColor = System.Drawing.Color.Black
        Me.opCode.Location = New System.Drawing.Point(24, 17)
        Me.opCode.Name = "opCode"
        Me.opCode.Size = New System.Drawing.Size(58, 16)
        Me.opCode.TabIndex = 2
        Me.opCode.TabStop = True
        Me.opCode.Text = "ｺｰﾄﾞ順"
        Me.opCode.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.opCode)
        Me.GroupBox2.Controls.Add(Me.opBun)
        Me.GroupBox2.Controls.Add(Me.opTana)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox2.Location = New System.Drawing.Point(9, 55)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(225, 41)
        Me.GroupBox2.TabIndex = 24
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "パターン選択"
        '
        'ToolStrip
        '
        Me.ToolStrip.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(795, 25)
        Me.ToolStrip.TabIndex = 43
        Me.ToolStrip.Text = "ToolStrip1"
        '
        'chkAllData
        '
        Me.chkAllData.AutoSize = True
        Me.chkAllData.Location = New System.Drawing.Point(246, 31)
        Me.chkAllData.Name = "chkAllData"
        Me.chkAllData.Size = New System.Drawing.Size(112, 16)
        Me.chkAllData.TabIndex = 46
        Me.chkAllData.Text = "全商品を出力する"
        Me.chkAllData.UseVisualStyleBackColor = True
        '
        'frmZaikoMei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(795, 489)
        Me.Controls.Add(Me.chkAllData)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.meiView)
        Me.Controls.Add(Me.zaiView)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbNen)
        Me.MaximizeBox = False
        Me.Name = "frmZaikoMei"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' WithEvents is what lets the Handles clauses further down bind click events to these
    ''' controls.
    ''' </summary>
    Friend WithEvents cmbNen As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbEnd As System.Windows.Forms.ComboBox
    Friend WithEvents chkAll As System.Windows.Forms.CheckBox
    Friend WithEvents cmbStart As System.Windows.Forms.ComboBox
    Friend WithEvents zaiView As System.Windows.Forms.ListView
    Friend WithEvents meiView As System.Windows.Forms.ListView
    Friend WithEvents opTana As System.Windows.Forms.RadioButton
    Friend WithEvents opBun As System.Windows.Forms.RadioButton
    Friend WithEvents opCode As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents chkAllData As System.Windows.Forms.CheckBox

    '印刷用オブジェクトセット
    Dim prtDoc As System.Drawing.Printing.PrintDocument
    Dim prtFont As Font
    Dim prtObj As Graphics
    Dim prtView As PrintPreviewDialog

    'Fetch用変数
    Dim zaikoArrayList As ArrayList = New ArrayList
    'FS50
    Dim FS50ArrayList As ArrayList = New ArrayList

    Dim sngZan As Single                   '残　高

    '2012/08/10 add クイック検索対応 start--------------------------------------------------
    ''' <summary>
    ''' クイック検索を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripItemSearch As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' 印刷を行うドロップダウンボタン
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripDropDownPrint As ToolStripDropDownButton = New ToolStripDropDownButton

    ''' <summary>
    ''' 印刷を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripItemPrint As ToolStripMenuItem = New ToolStripMenuItem

    ''' <summary>
    ''' 印刷プレビューを行う
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripItemPrintPreView As ToolStripMenuItem = New ToolStripMenuItem


    ''' <summary>
    ''' エクセルファイルに出力を行う
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripItemExcel As ToolStripButton = New ToolStripButton

    ''' <summary>
    ''' セパレータ
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripSep As ToolStripSeparator = New ToolStripSeparator

    ''' <summary>
    ''' 閉じるを行う
    ''' </summary>
    ''' <remarks></remarks>
    Private toolStripItemEnd As ToolStripButton = New ToolStripButton

    '2012/08/10 add クイック検索対応 end----------------------------------------------------


    Private Sub frmZaikoMei_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick
        Try
            If e.Button = Windows.Forms.MouseButtons.Right Then
                ' A right click anywhere on the form's own surface opens frmCalc modally, so the
                ' ledger is blocked until it closes.
                frmCalc.ShowDialog()
            End If
        Catch ex As Exception
            Call errProc("frmZaikoMei_MouseClick", ex.ToString)
        End Try
    End Sub

    Private Sub frmZaikoMei_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Disposes the form while it is closing, which also releases the designer components
            ' through the override above.
            Dispose()
        Catch ex As Exception
            Call errProc("frmZaikoMei-FormClosing", ex.ToString)
        End Try
    End Sub

    Private Sub frmZaikoMei_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' FC00310Z is used as a 1-based index here, so 1 gives 固定原価法 and 2 gives 移動平均法; any other
        ' value throws IndexOutOfRangeException, which the Catch below reports.
        Dim strYOKU() As String = {"固定原価法", "移動平均法"}
        Try
            '画面のプロパティを設定
            Me.FormBorderStyle = FormBorderStyle.FixedSingle

            '2012/08/10 add クイック検索対応 start----------------------------------------
            'ツールストリップの文字設定
            Call toolStripMenuSet(Me.ToolStrip)

            '2012/08/10 add クイック検索対応 end------------------------------------------

            '画面のタイトル
            Me.Text = "入出庫台帳【" & strYOKU(CInt(FC00310Z) - 1) & "】"

            '１．初期設定
            If initSet() Then
                'ａ．在庫ビューの設定　
                If zaiviewInit() Then
                    '  　情報取得 
                    If Not meiviewInit() Then
                        ' Reached only when initSet and zaiviewInit both returned True, so the
                        ' detail view is never set up on a half-initialized form.
                        Call errProc("frmZaikoMei_Load", "リストビュー設定に失敗しました")
                    End If

                Else
                    Call errProc("frmZaikoMei_Load", "リストビュー設定に失敗しました")
                End If

            Else
                Call errProc("frmZaikoMei_Load,", "初期設定に失敗しました")
            End If

        Catch ex As Exception
            ' Also catches exceptions that initSet rethrows, so a failed start still leaves an
            ' open but partly filled window.
            Call errProc("frmZaikoMei-Load", ex.ToString)
        End Try

    End Sub


    '----------------------------------------------------------------------------------
    '   機能：　　初期設定
    '   返り値：　成否
    '   機能説明：年と月に現在の年と日付をコンボボックスに設定
    '           　開始年月と終了年月を初期化
    '           　
    '----------------------------------------------------------------------------------
    Private Function initSet() As Boolean
        Dim x As Integer
        Dim sqlStr As String = Nothing
        Dim FS30ArrayList As ArrayList = New ArrayList

        ' Setting Checked from code raises CheckedChanged, not Click, so opCode_Click and its
        ' redraw do not run during initialization.
        Try
            'コード順ボタンを押下
            Me.opCode.Checked = True

            '開始年月は使用しない
            Me.cmbStart.Enabled = False
            '終了年月は使用しない
            Me.cmbEnd.Enabled = False


            '印刷ボタン、ファイル出力時の年月処理用
            Me.toolStripDropDownPrint.Enabled = False
            ' Print and Excel stay disabled on every path through this function; nothing here
            ' enables them again.
            Me.toolStripItemExcel.Enabled = False


            '年と月に現在の年と日付を設定
            If setNen(Me.cmbNen, Nothing, False, False) = False Then
                ' Because of the ElseIf, a failed year setup is reported and the month combo is
                ' left unfilled; neither failure stops the function.
                Call errProc("frmZaikoMei-initClr", "年度の設定に失敗しました。")
            ElseIf setMdate(Me.cmbMonth, Nothing, False) = False Then
                Call errProc("frmZaikoMei-initClr", "月の設定に失敗しました。")
            End If

            'FS30検索用SQL
            sqlStr = "select * from FS30 order by FS30010"

            'SQLを発行し、情報を取得
            If Not fetchFS30(sqlStr, FS30ArrayList) Then
                ' On a failed fetch both range combos stay empty and chkAll is not checked, yet
                ' the function still returns True.
                Me.toolStripDropDownPrint.Enabled = False
                Me.toolStripItemExcel.Enabled = False
            Else
                With Me
                    'コンボボックスの初期化
                    .cmbStart.Items.Clear()
                    .cmbEnd.Items.Clear()

                    ' Each item is the FS30010R text padded to 13 characters followed by the first
                    ' 8 characters of FS30030R, so a 5-character code gets 8 spaces and the second
                    ' part always starts at column 14, which lines up because these combos use a
                    ' fixed-width font.
                    For x = 0 To FS30ArrayList.Count - 1
                        '在庫月報の開始年月をセット
                        .cmbStart.Items.Add(FS30ArrayList.Item(x).FS30010R.PadRight(13) _
                                         & Strings.Left(FS30ArrayList.Item(x).FS30030R, 8))
                        '在庫月報の終了年月をセット
                        .cmbEnd.Items.Add(FS30ArrayList.Item(x).FS30010R.PadRight(13) _
                                         & Strings.Left(FS30ArrayList.Item(x).FS30030R, 8))
                    Next

                    '初期選択をセット
                    .cmbStart.SelectedIndex = 0    '開始年月に一番大きい年月をセット
                    ' Index 0 is the first row of the query, ordered by FS30010; if FS30 returned
                    ' no rows this assignment throws ArgumentOutOfRangeException and the Catch
                    ' passes it on to the caller.
                    .cmbEnd.SelectedIndex = 0     '終了年月に一番小さい年月をセット

                    ' Like Checked on the radio button, this does not raise chkAll_Click, which is
                    ' fine because the combos were already disabled above.
                    .chkAll.Checked = True          '全てをオン

                End With
            End If
            Return True
        Catch ex As Exception
            ' Rethrows so the caller's Catch reports the full exception text through errProc.
            Throw
        End Try
    End Function


    '----------------------------------------------------------------------------------
    '   機能：　分類を変更【分類】
    '   機能説明：【分類】がクリックされた時に表示方法を変更する
    '----------------------------------------------------------------------------------
    Private Sub opBun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opBun.Click
        Try

            ' viewDisp is called only after bunSet succeeds, so a failed setup leaves the previous
            ' display in place.
            If bunSet() Then
                If viewDisp() = False Then
                    Call errProc("frmZaikoMei-opBun_Click", "在庫月報表示に失敗しました")
                End If
            Else
                Call errProc("frmZaikoMei-opBun_Click", "分類設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-opBun_Click", ex.ToString)
        End Try
    End Sub
    '----------------------------------------------------------------------------------
    '   機能：　分類を変更【コード】
    '   機能説明：【コード】がクリックされた時に表示方法を変更する
    '----------------------------------------------------------------------------------
    Private Sub opCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opCode.Click
        Try

            ' Same pattern as the classification handler: codeSet must succeed before viewDisp
            ' redraws.
            If codeSet() Then
                If viewDisp() = False Then
                    Call errProc("frmZaikoMei-opCode_Click", "在庫月報表示に失敗しました")
                End If
            Else
                Call errProc("frmZaikoMei-opCode_Click", "分類設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-opCode_Click", ex.ToString)
        End Try
    End Sub

    '----------------------------------------------------------------------------------
    '   機能：　分類を変更【棚番】
    '   機能説明：【棚番】がクリックされた時に表示方法を変更する
    '----------------------------------------------------------------------------------
    Private Sub opTana_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles opTana.Click
        Try

            ' tanaSet takes False here; the view is redrawn only when it returns True.
            If tanaSet(False) Then
                If viewDisp() = False Then
                    Call errProc("frmZaiko-opTana_Click", "在庫月報表示に失敗しました")
                End If
            Else
                Call errProc("frmZaiko-opTana_Click", "分類設定に失敗しました")
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-opTana_Click", ex.ToString)
        End Try
    End Sub

    Private Sub chkAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAll.Click
        Try
            ' When checked, both combos go back to their first entry and are locked; when
            ' unchecked they are unlocked with whatever selection they already had. With empty
            ' combos the index assignment throws and errProc reports it.
            If Me.chkAll.Checked Then
                '全てにチェックがついている場合コンボボックスを選択状態にして使用不可
                Me.cmbStart.SelectedIndex = 0
                Me.cmbEnd.SelectedIndex = 0
                Me.cmbStart.Enabled = False
                Me.cmbEnd.Enabled = False
            Else
                Me.cmbStart.Enabled = True
                Me.cmbEnd.Enabled = True
            End If

        Catch ex As Exception
            Call errProc("frmZaikoMei-chkAll_Click", ex.ToString)
        End Try
    End Sub

End Class
