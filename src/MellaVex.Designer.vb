<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MellaVex
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MellaVex))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip()
        Me.StatusStrip = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabelInfo = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelOp = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelCnt = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabelBar = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripPrgBar = New System.Windows.Forms.ToolStripProgressBar()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(884, 24)
        Me.MenuStrip.TabIndex = 1
        Me.MenuStrip.Text = "MenuStrip"
        '
        'StatusStrip
        '
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabelInfo, Me.ToolStripStatusLabelOp, Me.ToolStripStatusLabelCnt, Me.ToolStripStatusLabelBar, Me.ToolStripPrgBar})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 610)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(884, 22)
        Me.StatusStrip.TabIndex = 3
        '
        'ToolStripStatusLabelInfo
        '
        Me.ToolStripStatusLabelInfo.Name = "ToolStripStatusLabelInfo"
        Me.ToolStripStatusLabelInfo.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelOp
        '
        Me.ToolStripStatusLabelOp.ForeColor = System.Drawing.Color.Black
        Me.ToolStripStatusLabelOp.Name = "ToolStripStatusLabelOp"
        Me.ToolStripStatusLabelOp.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelCnt
        '
        Me.ToolStripStatusLabelCnt.Name = "ToolStripStatusLabelCnt"
        Me.ToolStripStatusLabelCnt.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripStatusLabelBar
        '
        Me.ToolStripStatusLabelBar.ForeColor = System.Drawing.Color.Navy
        Me.ToolStripStatusLabelBar.Name = "ToolStripStatusLabelBar"
        Me.ToolStripStatusLabelBar.Size = New System.Drawing.Size(0, 17)
        '
        'ToolStripPrgBar
        '
        Me.ToolStripPrgBar.Name = "ToolStripPrgBar"
        Me.ToolStripPrgBar.Size = New System.Drawing.Size(100, 17)
        Me.ToolStripPrgBar.Visible = False
        '
        'MellaVex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(884, 632)
        Me.Controls.Add(Me.StatusStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.MaximizeBox = False
        Me.Name = "MellaVex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripStatusLabelInfo As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelOp As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelCnt As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripStatusLabelBar As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ToolStripPrgBar As System.Windows.Forms.ToolStripProgressBar
End Class
