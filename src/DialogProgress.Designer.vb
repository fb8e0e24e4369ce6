<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DialogProgress
	Inherits System.Windows.Forms.Form

	'Form 覆寫 Dispose 以清除元件清單。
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

	'為 Windows Form 設計工具的必要項
	Private components As System.ComponentModel.IContainer

	'注意: 以下為 Windows Form 設計工具所需的程序
	'可以使用 Windows Form 設計工具進行修改。
	'請不要使用程式碼編輯器進行修改。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ButtonCancel = New System.Windows.Forms.Button()
		Me.ProgressCollect = New System.Windows.Forms.ProgressBar()
		Me.LabelInfo = New System.Windows.Forms.Label()
		Me.TimerWait = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'ButtonCancel
		'
		Me.ButtonCancel.Location = New System.Drawing.Point(127, 126)
		Me.ButtonCancel.Name = "ButtonCancel"
		Me.ButtonCancel.Size = New System.Drawing.Size(166, 43)
		Me.ButtonCancel.TabIndex = 0
		Me.ButtonCancel.Text = "Cancel"
		Me.ButtonCancel.UseVisualStyleBackColor = True
		'
		'ProgressCollect
		'
		Me.ProgressCollect.Location = New System.Drawing.Point(26, 81)
		Me.ProgressCollect.Name = "ProgressCollect"
		Me.ProgressCollect.Size = New System.Drawing.Size(369, 23)
		Me.ProgressCollect.TabIndex = 1
		'
		'LabelInfo
		'
		Me.LabelInfo.AutoSize = True
		Me.LabelInfo.Location = New System.Drawing.Point(169, 34)
		Me.LabelInfo.Name = "LabelInfo"
		Me.LabelInfo.Size = New System.Drawing.Size(82, 15)
		Me.LabelInfo.TabIndex = 2
		Me.LabelInfo.Text = "Please wait ..."
		'
		'TimerWait
		'
		Me.TimerWait.Interval = 1000
		'
		'DialogProgress
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 15.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.ClientSize = New System.Drawing.Size(421, 188)
		Me.ControlBox = False
		Me.Controls.Add(Me.LabelInfo)
		Me.Controls.Add(Me.ProgressCollect)
		Me.Controls.Add(Me.ButtonCancel)
		Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DialogProgress"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub

	Friend WithEvents ButtonCancel As Button
	Friend WithEvents ProgressCollect As ProgressBar
	Friend WithEvents LabelInfo As Label
	Friend WithEvents TimerWait As Timer
End Class
