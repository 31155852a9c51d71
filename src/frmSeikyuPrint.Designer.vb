<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSeikyuPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeikyuPrint))
        Me.請求AxFBRX = New AxFBR.AxFBRX
        Me.btnCan = New System.Windows.Forms.Button()
        CType(Me.請求AxFBRX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '請求AxFBRX
        '
        Me.請求AxFBRX.Location = New System.Drawing.Point(-1, 32)
        Me.請求AxFBRX.Name = "請求AxFBRX"
        Me.請求AxFBRX.OcxState = CType(resources.GetObject("請求AxFBRX.OcxState"), System.Windows.Forms.AxHost.State)
        Me.請求AxFBRX.Size = New System.Drawing.Size(785, 530)
        Me.請求AxFBRX.TabIndex = 1
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(690, 3)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 3
        Me.btnCan.Text = "閉じる(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'frmSeikyuPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.請求AxFBRX)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSeikyuPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.請求AxFBRX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents 請求AxFBRX As AxFBR.AxFBRX
    Friend WithEvents btnCan As System.Windows.Forms.Button

End Class
