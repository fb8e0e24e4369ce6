<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogSetting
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(DialogSetting))
        Me.ButtonSetting = New System.Windows.Forms.Button()
        Me.ButtonCancel = New System.Windows.Forms.Button()
        Me.LabelMemory = New System.Windows.Forms.Label()
        Me.ComboSetting = New System.Windows.Forms.ComboBox()
        Me.LabelSetting = New System.Windows.Forms.Label()
        Me.ComboMemory = New System.Windows.Forms.ComboBox()
        Me.LabelTitle = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ButtonSetting
        '
        Me.ButtonSetting.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonSetting, "ButtonSetting")
        Me.ButtonSetting.Name = "ButtonSetting"
        Me.ButtonSetting.TabStop = False
        Me.ButtonSetting.UseVisualStyleBackColor = False
        '
        'ButtonCancel
        '
        Me.ButtonCancel.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.ButtonCancel, "ButtonCancel")
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.TabStop = False
        Me.ButtonCancel.UseVisualStyleBackColor = False
        '
        'LabelMemory
        '
        resources.ApplyResources(Me.LabelMemory, "LabelMemory")
        Me.LabelMemory.Name = "LabelMemory"
        '
        'ComboSetting
        '
        Me.ComboSetting.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboSetting, "ComboSetting")
        Me.ComboSetting.FormattingEnabled = True
        Me.ComboSetting.Items.AddRange(New Object() {resources.GetString("ComboSetting.Items")})
        Me.ComboSetting.Name = "ComboSetting"
        '
        'LabelSetting
        '
        resources.ApplyResources(Me.LabelSetting, "LabelSetting")
        Me.LabelSetting.Name = "LabelSetting"
        '
        'ComboMemory
        '
        Me.ComboMemory.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboMemory, "ComboMemory")
        Me.ComboMemory.FormattingEnabled = True
        Me.ComboMemory.Items.AddRange(New Object() {resources.GetString("ComboMemory.Items")})
        Me.ComboMemory.Name = "ComboMemory"
        '
        'LabelTitle
        '
        resources.ApplyResources(Me.LabelTitle, "LabelTitle")
        Me.LabelTitle.Name = "LabelTitle"
        '
        'DialogSetting
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.LabelTitle)
        Me.Controls.Add(Me.ComboMemory)
        Me.Controls.Add(Me.LabelSetting)
        Me.Controls.Add(Me.ComboSetting)
        Me.Controls.Add(Me.LabelMemory)
        Me.Controls.Add(Me.ButtonCancel)
        Me.Controls.Add(Me.ButtonSetting)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DialogSetting"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents ButtonSetting As Button
    Friend WithEvents ButtonCancel As Button
    Friend WithEvents LabelMemory As Label
    Friend WithEvents ComboSetting As ComboBox
    Friend WithEvents LabelSetting As Label
    Friend WithEvents ComboMemory As ComboBox
    Friend WithEvents LabelTitle As Label
End Class
