<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSerialCode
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
        Me.LabelSerial = New System.Windows.Forms.Label()
        Me.TextSerial = New System.Windows.Forms.TextBox()
        Me.ButtonWrite = New System.Windows.Forms.Button()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelSerial
        '
        Me.LabelSerial.Location = New System.Drawing.Point(12, 12)
        Me.LabelSerial.Name = "LabelSerial"
        Me.LabelSerial.Size = New System.Drawing.Size(300, 20)
        Me.LabelSerial.TabIndex = 0
        Me.LabelSerial.Text = "Serial"
        '
        'TextSerial
        '
        Me.TextSerial.MaxLength = 16
        Me.TextSerial.Location = New System.Drawing.Point(12, 36)
        Me.TextSerial.Name = "TextSerial"
        Me.TextSerial.Size = New System.Drawing.Size(300, 20)
        Me.TextSerial.TabIndex = 1
        '
        'ButtonWrite
        '
        Me.ButtonWrite.Location = New System.Drawing.Point(100, 70)
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.Size = New System.Drawing.Size(100, 30)
        Me.ButtonWrite.TabIndex = 2
        Me.ButtonWrite.Text = "Write"
        Me.ButtonWrite.UseVisualStyleBackColor = True
        '
        'ButtonClose
        '
        Me.ButtonClose.Location = New System.Drawing.Point(212, 70)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.Size = New System.Drawing.Size(100, 30)
        Me.ButtonClose.TabIndex = 3
        Me.ButtonClose.Text = "CLOSE"
        Me.ButtonClose.UseVisualStyleBackColor = True
        '
        'DialogSerialCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 112)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.ButtonWrite)
        Me.Controls.Add(Me.TextSerial)
        Me.Controls.Add(Me.LabelSerial)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogSerialCode"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Serial"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelSerial As Label
    Friend WithEvents TextSerial As TextBox
    Friend WithEvents ButtonWrite As Button
    Friend WithEvents ButtonClose As Button
End Class
