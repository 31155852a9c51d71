<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmDenPrint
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
        Me.納品AxFBRX = New AxFBR.AxFBRX
        Me.btnCan = New System.Windows.Forms.Button
        CType(Me.納品AxFBRX, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        '納品AxFBRX
        '
        Me.納品AxFBRX.Location = New System.Drawing.Point(-1, 32)
        Me.納品AxFBRX.Name = "納品AxFBRX"
        Me.納品AxFBRX.Size = New System.Drawing.Size(785, 530)
        Me.納品AxFBRX.TabIndex = 1
        '
        'btnCan
        '
        Me.btnCan.Location = New System.Drawing.Point(690, 3)
        Me.btnCan.Name = "btnCan"
        Me.btnCan.Size = New System.Drawing.Size(84, 25)
        Me.btnCan.TabIndex = 2
        Me.btnCan.Text = "閉じる(&C)"
        Me.btnCan.UseVisualStyleBackColor = True
        '
        'frmDenPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(784, 562)
        Me.Controls.Add(Me.btnCan)
        Me.Controls.Add(Me.納品AxFBRX)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDenPrint"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        CType(Me.納品AxFBRX, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents 納品AxFBRX As AxFBR.AxFBRX
    Friend WithEvents btnCan As System.Windows.Forms.Button

End Class
