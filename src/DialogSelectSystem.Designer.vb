<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSelectSystem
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
        Me.LabelSelect = New System.Windows.Forms.Label()
        Me.ButtonKE6XG = New System.Windows.Forms.Button()
        Me.ButtonKE7XG = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LabelSelect
        '
        Me.LabelSelect.Location = New System.Drawing.Point(12, 12)
        Me.LabelSelect.Name = "LabelSelect"
        Me.LabelSelect.Size = New System.Drawing.Size(300, 20)
        Me.LabelSelect.TabIndex = 0
        Me.LabelSelect.Text = "Please select Sytem"
        '
        'ButtonKE6XG
        '
        Me.ButtonKE6XG.Location = New System.Drawing.Point(12, 40)
        Me.ButtonKE6XG.Name = "ButtonKE6XG"
        Me.ButtonKE6XG.Size = New System.Drawing.Size(145, 36)
        Me.ButtonKE6XG.TabIndex = 1
        Me.ButtonKE6XG.Text = "KE6plus_XG"
        Me.ButtonKE6XG.UseVisualStyleBackColor = True
        '
        'ButtonKE7XG
        '
        Me.ButtonKE7XG.Location = New System.Drawing.Point(167, 40)
        Me.ButtonKE7XG.Name = "ButtonKE7XG"
        Me.ButtonKE7XG.Size = New System.Drawing.Size(145, 36)
        Me.ButtonKE7XG.TabIndex = 2
        Me.ButtonKE7XG.Text = "KE7plus_XG"
        Me.ButtonKE7XG.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.ButtonCancel.Location = New System.Drawing.Point(212, 88)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(100, 30)
        Me.ButtonCancel.TabIndex = 3
        Me.ButtonCancel.Text = "Cancel"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'DialogSelectSystem
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(324, 130)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonKE7XG)
        Me.Controls.Add(Me.ButtonKE6XG)
        Me.Controls.Add(Me.LabelSelect)
        Me.CancelButton = Me.ButtonCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogSelectSystem"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "System"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LabelSelect As Label
    Friend WithEvents ButtonKE6XG As Button
    Friend WithEvents ButtonKE7XG As Button
    Friend WithEvents ButtonCancel As Button
End Class
