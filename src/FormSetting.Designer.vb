<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormSetting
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormSetting))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ViewSetting = New System.Windows.Forms.DataGridView()
        Me.ColumnConfig = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.ColumnNow = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ColumnNew = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelSetting = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.TimerWait = New System.Windows.Forms.Timer(Me.components)
        Me.LabelSystem = New System.Windows.Forms.Label()
        Me.ButtonInit = New System.Windows.Forms.Button()
        Me.ButtonSerial = New System.Windows.Forms.Button()
        Me.ButtonInspec = New System.Windows.Forms.Button()
        Me.ButtonLoad = New System.Windows.Forms.Button()
        Me.ButtonSave = New System.Windows.Forms.Button()
        Me.ButtonWrite = New System.Windows.Forms.Button()
        Me.ComboLanguage = New System.Windows.Forms.ComboBox()
        Me.LabelLanguage = New System.Windows.Forms.Label()
        Me.ButtonUserInit = New System.Windows.Forms.Button()
        Me.ButtonSystemSelect = New System.Windows.Forms.Button()
        CType(Me.ViewSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSetting.SuspendLayout()
        Me.SuspendLayout()
        '
        'ViewSetting
        '
        Me.ViewSetting.AllowUserToAddRows = False
        Me.ViewSetting.AllowUserToDeleteRows = False
        Me.ViewSetting.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCellsExceptHeaders
        Me.ViewSetting.BackgroundColor = System.Drawing.SystemColors.Control
        Me.ViewSetting.BorderStyle = System.Windows.Forms.BorderStyle.None
        resources.ApplyResources(Me.ViewSetting, "ViewSetting")
        Me.ViewSetting.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.ViewSetting.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColumnConfig, Me.ColumnNow, Me.ColumnNew})
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ViewSetting.DefaultCellStyle = DataGridViewCellStyle18
        Me.ViewSetting.EnableHeadersVisualStyles = False
        Me.ViewSetting.Name = "ViewSetting"
        Me.ViewSetting.RowHeadersVisible = False
        Me.ViewSetting.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.ViewSetting.RowTemplate.DefaultCellStyle.Padding = New System.Windows.Forms.Padding(5)
        Me.ViewSetting.RowTemplate.Height = 32
        Me.ViewSetting.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ColumnConfig
        '
        resources.ApplyResources(Me.ColumnConfig, "ColumnConfig")
        Me.ColumnConfig.Name = "ColumnConfig"
        Me.ColumnConfig.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'ColumnNow
        '
        resources.ApplyResources(Me.ColumnNow, "ColumnNow")
        Me.ColumnNow.Name = "ColumnNow"
        Me.ColumnNow.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnNow.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'ColumnNew
        '
        resources.ApplyResources(Me.ColumnNew, "ColumnNew")
        Me.ColumnNew.Name = "ColumnNew"
        Me.ColumnNew.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.ColumnNew.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PanelSetting
        '
        Me.PanelSetting.BackColor = System.Drawing.SystemColors.Control
        Me.PanelSetting.Controls.Add(Me.ViewSetting)
        resources.ApplyResources(Me.PanelSetting, "PanelSetting")
        Me.PanelSetting.Name = "PanelSetting"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'ButtonClose
        '
        Me.ButtonClose.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonClose, "ButtonClose")
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'TimerWait
        '
        Me.TimerWait.Interval = 1000
        '
        'LabelSystem
        '
        resources.ApplyResources(Me.LabelSystem, "LabelSystem")
        Me.LabelSystem.Name = "LabelSystem"
        '
        'ButtonInit
        '
        Me.ButtonInit.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonInit, "ButtonInit")
        Me.ButtonInit.Name = "ButtonInit"
        Me.ButtonInit.TabStop = False
        Me.ButtonInit.UseVisualStyleBackColor = False
        '
        'ButtonSerial
        '
        Me.ButtonSerial.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonSerial, "ButtonSerial")
        Me.ButtonSerial.Name = "ButtonSerial"
        Me.ButtonSerial.TabStop = False
        Me.ButtonSerial.UseVisualStyleBackColor = False
        '
        'ButtonInspec
        '
        Me.ButtonInspec.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonInspec, "ButtonInspec")
        Me.ButtonInspec.Name = "ButtonInspec"
        Me.ButtonInspec.TabStop = False
        Me.ButtonInspec.UseVisualStyleBackColor = False
        '
        'ButtonLoad
        '
        Me.ButtonLoad.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonLoad, "ButtonLoad")
        Me.ButtonLoad.Name = "ButtonLoad"
        Me.ButtonLoad.TabStop = False
        Me.ButtonLoad.UseVisualStyleBackColor = False
        '
        'ButtonSave
        '
        Me.ButtonSave.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonSave, "ButtonSave")
        Me.ButtonSave.Name = "ButtonSave"
        Me.ButtonSave.TabStop = False
        Me.ButtonSave.UseVisualStyleBackColor = False
        '
        'ButtonWrite
        '
        Me.ButtonWrite.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonWrite, "ButtonWrite")
        Me.ButtonWrite.Name = "ButtonWrite"
        Me.ButtonWrite.TabStop = False
        Me.ButtonWrite.UseVisualStyleBackColor = False
        '
        'ComboLanguage
        '
        Me.ComboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboLanguage.FormattingEnabled = True
        Me.ComboLanguage.Items.AddRange(New Object() {resources.GetString("ComboLanguage.Items"), resources.GetString("ComboLanguage.Items1"), resources.GetString("ComboLanguage.Items2")})
        resources.ApplyResources(Me.ComboLanguage, "ComboLanguage")
        Me.ComboLanguage.Name = "ComboLanguage"
        '
        'LabelLanguage
        '
        resources.ApplyResources(Me.LabelLanguage, "LabelLanguage")
        Me.LabelLanguage.Name = "LabelLanguage"
        '
        'ButtonUserInit
        '
        Me.ButtonUserInit.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonUserInit, "ButtonUserInit")
        Me.ButtonUserInit.Name = "ButtonUserInit"
        Me.ButtonUserInit.TabStop = False
        Me.ButtonUserInit.UseVisualStyleBackColor = False
        '
        'ButtonSystemSelect
        '
        Me.ButtonSystemSelect.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ButtonSystemSelect, "ButtonSystemSelect")
        Me.ButtonSystemSelect.Name = "ButtonSystemSelect"
        Me.ButtonSystemSelect.TabStop = False
        Me.ButtonSystemSelect.UseVisualStyleBackColor = False
        '
        'FormSetting
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ButtonSystemSelect)
        Me.Controls.Add(Me.ButtonUserInit)
        Me.Controls.Add(Me.LabelLanguage)
        Me.Controls.Add(Me.ComboLanguage)
        Me.Controls.Add(Me.ButtonWrite)
        Me.Controls.Add(Me.ButtonSave)
        Me.Controls.Add(Me.ButtonLoad)
        Me.Controls.Add(Me.ButtonInspec)
        Me.Controls.Add(Me.ButtonSerial)
        Me.Controls.Add(Me.ButtonInit)
        Me.Controls.Add(Me.ButtonClose)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.PanelSetting)
        Me.Controls.Add(Me.LabelSystem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "FormSetting"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        CType(Me.ViewSetting, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSetting.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ViewSetting As System.Windows.Forms.DataGridView
    Friend WithEvents PanelSetting As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents TimerWait As System.Windows.Forms.Timer
    Friend WithEvents LabelSystem As System.Windows.Forms.Label
    Friend WithEvents ButtonInit As System.Windows.Forms.Button
    Friend WithEvents ButtonSerial As System.Windows.Forms.Button
    Friend WithEvents ButtonInspec As System.Windows.Forms.Button
    Friend WithEvents ButtonLoad As System.Windows.Forms.Button
    Friend WithEvents ButtonSave As System.Windows.Forms.Button
    Friend WithEvents ButtonWrite As System.Windows.Forms.Button
    Friend WithEvents ColumnConfig As System.Windows.Forms.DataGridViewButtonColumn
    Friend WithEvents ColumnNow As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColumnNew As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents LabelLanguage As System.Windows.Forms.Label
    Friend WithEvents ButtonUserInit As System.Windows.Forms.Button
    Friend WithEvents ButtonSystemSelect As System.Windows.Forms.Button
End Class
