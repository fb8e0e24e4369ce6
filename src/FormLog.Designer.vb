<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormLog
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormLog))
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        ButtonSave = New System.Windows.Forms.Button()
        ButtonClose = New System.Windows.Forms.Button()
        ButtonLog = New System.Windows.Forms.Button()
        ButtonClear = New System.Windows.Forms.Button()
        ButtonNext = New System.Windows.Forms.Button()
        ButtonPrevious = New System.Windows.Forms.Button()
        ButtonLatest = New System.Windows.Forms.Button()
        LabelCounter = New System.Windows.Forms.Label()
        Label2 = New System.Windows.Forms.Label()
        ViewSystem = New System.Windows.Forms.DataGridView()
        ColumnTitle = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnContents = New System.Windows.Forms.DataGridViewTextBoxColumn()
        PanelLog = New System.Windows.Forms.Panel()
        TabControlLog = New System.Windows.Forms.TabControl()
        TabPageContents = New System.Windows.Forms.TabPage()
        ViewContents = New System.Windows.Forms.DataGridView()
        ColumnHeader = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCurrent = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnHarf = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnOne = New System.Windows.Forms.DataGridViewTextBoxColumn()
        TabPageSetting = New System.Windows.Forms.TabPage()
        ViewSetting = New System.Windows.Forms.DataGridView()
        SettingItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        SettingValue = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ViewSystemR = New System.Windows.Forms.DataGridView()
        ColumnTitleR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnContentsR = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelLineH = New System.Windows.Forms.Label()
        LabelDW = New System.Windows.Forms.Label()
        ButtonList = New System.Windows.Forms.Button()
        TextNote = New System.Windows.Forms.TextBox()
        Label3 = New System.Windows.Forms.Label()
        ComboLogSA = New System.Windows.Forms.ComboBox()
        GroupRet = New System.Windows.Forms.GroupBox()
        ButtonRetCH = New System.Windows.Forms.Button()
        ComboRetCH = New System.Windows.Forms.ComboBox()
        ButtonHelp = New System.Windows.Forms.Button()
        PanelOperation = New System.Windows.Forms.Panel()
        ComboListSA = New System.Windows.Forms.ComboBox()
        ButtonDetail = New System.Windows.Forms.Button()
        PanelItemsCU = New System.Windows.Forms.Panel()
        ViewSTBD = New System.Windows.Forms.DataGridView()
        ColumnSTBDTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnSTBDCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnSTBDType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelSTBD = New System.Windows.Forms.Label()
        ViewCS = New System.Windows.Forms.DataGridView()
        ColumnCSTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCSCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCSType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelCS = New System.Windows.Forms.Label()
        ViewCP = New System.Windows.Forms.DataGridView()
        ColumnCPTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCPCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCPType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelCP = New System.Windows.Forms.Label()
        ViewPORT = New System.Windows.Forms.DataGridView()
        ColumnPORTTime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnPORTCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnPORTType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelPORT = New System.Windows.Forms.Label()
        LabelCH4 = New System.Windows.Forms.Label()
        LabelCH3 = New System.Windows.Forms.Label()
        LabelCH2 = New System.Windows.Forms.Label()
        ViewCH4 = New System.Windows.Forms.DataGridView()
        ColumnCH4Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCH4Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ViewCH3 = New System.Windows.Forms.DataGridView()
        ColumnCH3Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCH3Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ViewCH2 = New System.Windows.Forms.DataGridView()
        ColumnCH2Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCH2Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        LabelCH1 = New System.Windows.Forms.Label()
        ViewCH1 = New System.Windows.Forms.DataGridView()
        ColumnCH1Time = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ColumnCH1Code = New System.Windows.Forms.DataGridViewTextBoxColumn()
        GroupCH = New System.Windows.Forms.GroupBox()
        ButtonLogCH = New System.Windows.Forms.Button()
        ComboLogCH = New System.Windows.Forms.ComboBox()
        ButtonCH = New System.Windows.Forms.Button()
        ButtonMain = New System.Windows.Forms.Button()
        PanelList = New System.Windows.Forms.Panel()
        PanelItemsCH = New System.Windows.Forms.Panel()
        LabelBorder = New System.Windows.Forms.Label()
        ComboLanguage = New System.Windows.Forms.ComboBox()
        GroupLanguage = New System.Windows.Forms.GroupBox()
        CType(ViewSystem, System.ComponentModel.ISupportInitialize).BeginInit()
        PanelLog.SuspendLayout()
        TabControlLog.SuspendLayout()
        TabPageContents.SuspendLayout()
        CType(ViewContents, System.ComponentModel.ISupportInitialize).BeginInit()
        TabPageSetting.SuspendLayout()
        CType(ViewSetting, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewSystemR, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupRet.SuspendLayout()
        PanelOperation.SuspendLayout()
        PanelItemsCU.SuspendLayout()
        CType(ViewSTBD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCP, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewPORT, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCH4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCH3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCH2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(ViewCH1, System.ComponentModel.ISupportInitialize).BeginInit()
        GroupCH.SuspendLayout()
        PanelList.SuspendLayout()
        PanelItemsCH.SuspendLayout()
        GroupLanguage.SuspendLayout()
        SuspendLayout()
        ' 
        ' ButtonSave
        ' 
        ButtonSave.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonSave, "ButtonSave")
        ButtonSave.Name = "ButtonSave"
        ButtonSave.TabStop = False
        ButtonSave.UseVisualStyleBackColor = False
        ' 
        ' ButtonClose
        ' 
        ButtonClose.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonClose, "ButtonClose")
        ButtonClose.Name = "ButtonClose"
        ButtonClose.TabStop = False
        ButtonClose.UseVisualStyleBackColor = False
        ' 
        ' ButtonLog
        ' 
        ButtonLog.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonLog, "ButtonLog")
        ButtonLog.Name = "ButtonLog"
        ButtonLog.TabStop = False
        ButtonLog.Tag = "0"
        ButtonLog.UseVisualStyleBackColor = False
        ' 
        ' ButtonClear
        ' 
        ButtonClear.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonClear, "ButtonClear")
        ButtonClear.Name = "ButtonClear"
        ButtonClear.TabStop = False
        ButtonClear.Tag = "2"
        ButtonClear.UseVisualStyleBackColor = False
        ' 
        ' ButtonNext
        ' 
        resources.ApplyResources(ButtonNext, "ButtonNext")
        ButtonNext.Name = "ButtonNext"
        ButtonNext.UseVisualStyleBackColor = True
        ' 
        ' ButtonPrevious
        ' 
        resources.ApplyResources(ButtonPrevious, "ButtonPrevious")
        ButtonPrevious.Name = "ButtonPrevious"
        ButtonPrevious.UseVisualStyleBackColor = True
        ' 
        ' ButtonLatest
        ' 
        resources.ApplyResources(ButtonLatest, "ButtonLatest")
        ButtonLatest.Name = "ButtonLatest"
        ButtonLatest.UseVisualStyleBackColor = True
        ' 
        ' LabelCounter
        ' 
        resources.ApplyResources(LabelCounter, "LabelCounter")
        LabelCounter.Name = "LabelCounter"
        ' 
        ' Label2
        ' 
        resources.ApplyResources(Label2, "Label2")
        Label2.Name = "Label2"
        ' 
        ' ViewSystem
        ' 
        ViewSystem.AllowUserToAddRows = False
        ViewSystem.AllowUserToDeleteRows = False
        ViewSystem.BackgroundColor = System.Drawing.SystemColors.Control
        ViewSystem.BorderStyle = BorderStyle.None
        ViewSystem.CellBorderStyle = DataGridViewCellBorderStyle.None
        ViewSystem.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewSystem.ColumnHeadersVisible = False
        ViewSystem.Columns.AddRange(New DataGridViewColumn() {ColumnTitle, ColumnContents})
        DataGridViewCellStyle13.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Microsoft Sans Serif", 9F)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.WrapMode = DataGridViewTriState.[False]
        ViewSystem.DefaultCellStyle = DataGridViewCellStyle13
        resources.ApplyResources(ViewSystem, "ViewSystem")
        ViewSystem.Name = "ViewSystem"
        ViewSystem.ReadOnly = True
        ViewSystem.RowHeadersVisible = False
        ViewSystem.RowTemplate.Height = 21
        ViewSystem.RowTemplate.ReadOnly = True
        ViewSystem.RowTemplate.Resizable = DataGridViewTriState.[False]
        ' 
        ' ColumnTitle
        ' 
        resources.ApplyResources(ColumnTitle, "ColumnTitle")
        ColumnTitle.Name = "ColumnTitle"
        ColumnTitle.ReadOnly = True
        ColumnTitle.Resizable = DataGridViewTriState.[False]
        ColumnTitle.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnContents
        ' 
        resources.ApplyResources(ColumnContents, "ColumnContents")
        ColumnContents.Name = "ColumnContents"
        ColumnContents.ReadOnly = True
        ColumnContents.Resizable = DataGridViewTriState.[False]
        ColumnContents.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' PanelLog
        ' 
        PanelLog.Controls.Add(TabControlLog)
        PanelLog.Controls.Add(ViewSystemR)
        PanelLog.Controls.Add(LabelLineH)
        PanelLog.Controls.Add(LabelDW)
        PanelLog.Controls.Add(ButtonList)
        PanelLog.Controls.Add(TextNote)
        PanelLog.Controls.Add(Label3)
        PanelLog.Controls.Add(ComboLogSA)
        PanelLog.Controls.Add(ViewSystem)
        resources.ApplyResources(PanelLog, "PanelLog")
        PanelLog.Name = "PanelLog"
        ' 
        ' TabControlLog
        ' 
        TabControlLog.Controls.Add(TabPageContents)
        TabControlLog.Controls.Add(TabPageSetting)
        resources.ApplyResources(TabControlLog, "TabControlLog")
        TabControlLog.Name = "TabControlLog"
        TabControlLog.SelectedIndex = 0
        ' 
        ' TabPageContents
        ' 
        TabPageContents.BackColor = System.Drawing.Color.Transparent
        TabPageContents.Controls.Add(ViewContents)
        resources.ApplyResources(TabPageContents, "TabPageContents")
        TabPageContents.Name = "TabPageContents"
        ' 
        ' ViewContents
        ' 
        ViewContents.AllowUserToAddRows = False
        ViewContents.AllowUserToDeleteRows = False
        ViewContents.BackgroundColor = System.Drawing.SystemColors.Control
        ViewContents.BorderStyle = BorderStyle.None
        ViewContents.CellBorderStyle = DataGridViewCellBorderStyle.None
        ViewContents.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.None
        ViewContents.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewContents.Columns.AddRange(New DataGridViewColumn() {ColumnHeader, ColumnCurrent, ColumnHarf, ColumnOne})
        DataGridViewCellStyle14.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Microsoft Sans Serif", 9F)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.WrapMode = DataGridViewTriState.[False]
        ViewContents.DefaultCellStyle = DataGridViewCellStyle14
        ViewContents.EnableHeadersVisualStyles = False
        resources.ApplyResources(ViewContents, "ViewContents")
        ViewContents.Name = "ViewContents"
        ViewContents.ReadOnly = True
        ViewContents.RowHeadersVisible = False
        ViewContents.RowTemplate.Height = 21
        ViewContents.RowTemplate.ReadOnly = True
        ViewContents.RowTemplate.Resizable = DataGridViewTriState.[False]
        ' 
        ' ColumnHeader
        ' 
        resources.ApplyResources(ColumnHeader, "ColumnHeader")
        ColumnHeader.Name = "ColumnHeader"
        ColumnHeader.ReadOnly = True
        ColumnHeader.Resizable = DataGridViewTriState.[False]
        ColumnHeader.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCurrent
        ' 
        resources.ApplyResources(ColumnCurrent, "ColumnCurrent")
        ColumnCurrent.Name = "ColumnCurrent"
        ColumnCurrent.ReadOnly = True
        ColumnCurrent.Resizable = DataGridViewTriState.[False]
        ColumnCurrent.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnHarf
        ' 
        resources.ApplyResources(ColumnHarf, "ColumnHarf")
        ColumnHarf.Name = "ColumnHarf"
        ColumnHarf.ReadOnly = True
        ColumnHarf.Resizable = DataGridViewTriState.[False]
        ColumnHarf.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnOne
        ' 
        resources.ApplyResources(ColumnOne, "ColumnOne")
        ColumnOne.Name = "ColumnOne"
        ColumnOne.ReadOnly = True
        ColumnOne.Resizable = DataGridViewTriState.[False]
        ColumnOne.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' TabPageSetting
        ' 
        TabPageSetting.BackColor = System.Drawing.Color.Transparent
        TabPageSetting.Controls.Add(ViewSetting)
        resources.ApplyResources(TabPageSetting, "TabPageSetting")
        TabPageSetting.Name = "TabPageSetting"
        ' 
        ' ViewSetting
        ' 
        ViewSetting.AllowUserToAddRows = False
        ViewSetting.AllowUserToDeleteRows = False
        ViewSetting.BackgroundColor = System.Drawing.SystemColors.Control
        ViewSetting.BorderStyle = BorderStyle.None
        ViewSetting.CellBorderStyle = DataGridViewCellBorderStyle.None
        ViewSetting.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewSetting.ColumnHeadersVisible = False
        ViewSetting.Columns.AddRange(New DataGridViewColumn() {SettingItem, SettingValue})
        DataGridViewCellStyle15.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.Font = New System.Drawing.Font("Microsoft Sans Serif", 9F)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle15.WrapMode = DataGridViewTriState.[False]
        ViewSetting.DefaultCellStyle = DataGridViewCellStyle15
        resources.ApplyResources(ViewSetting, "ViewSetting")
        ViewSetting.Name = "ViewSetting"
        ViewSetting.ReadOnly = True
        ViewSetting.RowHeadersVisible = False
        ViewSetting.RowTemplate.Height = 21
        ViewSetting.RowTemplate.ReadOnly = True
        ViewSetting.RowTemplate.Resizable = DataGridViewTriState.[False]
        ' 
        ' SettingItem
        ' 
        resources.ApplyResources(SettingItem, "SettingItem")
        SettingItem.Name = "SettingItem"
        SettingItem.ReadOnly = True
        SettingItem.Resizable = DataGridViewTriState.[False]
        SettingItem.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' SettingValue
        ' 
        resources.ApplyResources(SettingValue, "SettingValue")
        SettingValue.Name = "SettingValue"
        SettingValue.ReadOnly = True
        SettingValue.Resizable = DataGridViewTriState.[False]
        SettingValue.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ViewSystemR
        ' 
        ViewSystemR.AllowUserToAddRows = False
        ViewSystemR.AllowUserToDeleteRows = False
        ViewSystemR.BackgroundColor = System.Drawing.SystemColors.Control
        ViewSystemR.BorderStyle = BorderStyle.None
        ViewSystemR.CellBorderStyle = DataGridViewCellBorderStyle.None
        ViewSystemR.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewSystemR.ColumnHeadersVisible = False
        ViewSystemR.Columns.AddRange(New DataGridViewColumn() {ColumnTitleR, ColumnContentsR})
        DataGridViewCellStyle16.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle16.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.Font = New System.Drawing.Font("Microsoft Sans Serif", 9F)
        DataGridViewCellStyle16.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.SelectionBackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle16.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle16.WrapMode = DataGridViewTriState.[False]
        ViewSystemR.DefaultCellStyle = DataGridViewCellStyle16
        resources.ApplyResources(ViewSystemR, "ViewSystemR")
        ViewSystemR.Name = "ViewSystemR"
        ViewSystemR.ReadOnly = True
        ViewSystemR.RowHeadersVisible = False
        ViewSystemR.RowTemplate.Height = 21
        ViewSystemR.RowTemplate.ReadOnly = True
        ViewSystemR.RowTemplate.Resizable = DataGridViewTriState.[False]
        ' 
        ' ColumnTitleR
        ' 
        resources.ApplyResources(ColumnTitleR, "ColumnTitleR")
        ColumnTitleR.Name = "ColumnTitleR"
        ColumnTitleR.ReadOnly = True
        ColumnTitleR.Resizable = DataGridViewTriState.[False]
        ColumnTitleR.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnContentsR
        ' 
        resources.ApplyResources(ColumnContentsR, "ColumnContentsR")
        ColumnContentsR.Name = "ColumnContentsR"
        ColumnContentsR.ReadOnly = True
        ColumnContentsR.Resizable = DataGridViewTriState.[False]
        ColumnContentsR.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelLineH
        ' 
        LabelLineH.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelLineH, "LabelLineH")
        LabelLineH.Name = "LabelLineH"
        ' 
        ' LabelDW
        ' 
        resources.ApplyResources(LabelDW, "LabelDW")
        LabelDW.Name = "LabelDW"
        ' 
        ' ButtonList
        ' 
        resources.ApplyResources(ButtonList, "ButtonList")
        ButtonList.Name = "ButtonList"
        ButtonList.UseVisualStyleBackColor = True
        ' 
        ' TextNote
        ' 
        resources.ApplyResources(TextNote, "TextNote")
        TextNote.Name = "TextNote"
        ' 
        ' Label3
        ' 
        resources.ApplyResources(Label3, "Label3")
        Label3.Name = "Label3"
        ' 
        ' ComboLogSA
        ' 
        ComboLogSA.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboLogSA, "ComboLogSA")
        ComboLogSA.FormattingEnabled = True
        ComboLogSA.Name = "ComboLogSA"
        ' 
        ' GroupRet
        ' 
        GroupRet.Controls.Add(ButtonRetCH)
        GroupRet.Controls.Add(ComboRetCH)
        resources.ApplyResources(GroupRet, "GroupRet")
        GroupRet.Name = "GroupRet"
        GroupRet.TabStop = False
        ' 
        ' ButtonRetCH
        ' 
        ButtonRetCH.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonRetCH, "ButtonRetCH")
        ButtonRetCH.Name = "ButtonRetCH"
        ButtonRetCH.TabStop = False
        ButtonRetCH.Tag = "1"
        ButtonRetCH.UseVisualStyleBackColor = False
        ' 
        ' ComboRetCH
        ' 
        ComboRetCH.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboRetCH, "ComboRetCH")
        ComboRetCH.FormattingEnabled = True
        ComboRetCH.Items.AddRange(New Object() {resources.GetString("ComboRetCH.Items"), resources.GetString("ComboRetCH.Items1"), resources.GetString("ComboRetCH.Items2"), resources.GetString("ComboRetCH.Items3")})
        ComboRetCH.Name = "ComboRetCH"
        ' 
        ' ButtonHelp
        ' 
        ButtonHelp.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonHelp, "ButtonHelp")
        ButtonHelp.Name = "ButtonHelp"
        ButtonHelp.TabStop = False
        ButtonHelp.UseVisualStyleBackColor = False
        ' 
        ' PanelOperation
        ' 
        PanelOperation.Controls.Add(ComboListSA)
        PanelOperation.Controls.Add(ButtonDetail)
        resources.ApplyResources(PanelOperation, "PanelOperation")
        PanelOperation.Name = "PanelOperation"
        ' 
        ' ComboListSA
        ' 
        ComboListSA.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboListSA, "ComboListSA")
        ComboListSA.FormattingEnabled = True
        ComboListSA.Name = "ComboListSA"
        ' 
        ' ButtonDetail
        ' 
        resources.ApplyResources(ButtonDetail, "ButtonDetail")
        ButtonDetail.Name = "ButtonDetail"
        ButtonDetail.UseVisualStyleBackColor = True
        ' 
        ' PanelItemsCU
        ' 
        PanelItemsCU.Controls.Add(ViewSTBD)
        PanelItemsCU.Controls.Add(LabelSTBD)
        PanelItemsCU.Controls.Add(ViewCS)
        PanelItemsCU.Controls.Add(LabelCS)
        PanelItemsCU.Controls.Add(ViewCP)
        PanelItemsCU.Controls.Add(LabelCP)
        PanelItemsCU.Controls.Add(ViewPORT)
        PanelItemsCU.Controls.Add(LabelPORT)
        resources.ApplyResources(PanelItemsCU, "PanelItemsCU")
        PanelItemsCU.Name = "PanelItemsCU"
        ' 
        ' ViewSTBD
        ' 
        ViewSTBD.AllowUserToAddRows = False
        ViewSTBD.AllowUserToDeleteRows = False
        ViewSTBD.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewSTBD.ColumnHeadersVisible = False
        ViewSTBD.Columns.AddRange(New DataGridViewColumn() {ColumnSTBDTime, ColumnSTBDCode, ColumnSTBDType})
        resources.ApplyResources(ViewSTBD, "ViewSTBD")
        ViewSTBD.MultiSelect = False
        ViewSTBD.Name = "ViewSTBD"
        ViewSTBD.ReadOnly = True
        ViewSTBD.RowHeadersVisible = False
        ViewSTBD.RowTemplate.Height = 30
        ViewSTBD.RowTemplate.ReadOnly = True
        ViewSTBD.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewSTBD.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewSTBD.Tag = "5"
        ' 
        ' ColumnSTBDTime
        ' 
        DataGridViewCellStyle17.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.WrapMode = DataGridViewTriState.[True]
        ColumnSTBDTime.DefaultCellStyle = DataGridViewCellStyle17
        resources.ApplyResources(ColumnSTBDTime, "ColumnSTBDTime")
        ColumnSTBDTime.Name = "ColumnSTBDTime"
        ColumnSTBDTime.ReadOnly = True
        ColumnSTBDTime.Resizable = DataGridViewTriState.[False]
        ColumnSTBDTime.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnSTBDCode
        ' 
        DataGridViewCellStyle18.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnSTBDCode.DefaultCellStyle = DataGridViewCellStyle18
        resources.ApplyResources(ColumnSTBDCode, "ColumnSTBDCode")
        ColumnSTBDCode.Name = "ColumnSTBDCode"
        ColumnSTBDCode.ReadOnly = True
        ColumnSTBDCode.Resizable = DataGridViewTriState.[False]
        ColumnSTBDCode.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnSTBDType
        ' 
        resources.ApplyResources(ColumnSTBDType, "ColumnSTBDType")
        ColumnSTBDType.Name = "ColumnSTBDType"
        ColumnSTBDType.ReadOnly = True
        ColumnSTBDType.Resizable = DataGridViewTriState.[False]
        ColumnSTBDType.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelSTBD
        ' 
        LabelSTBD.BackColor = System.Drawing.Color.White
        LabelSTBD.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelSTBD, "LabelSTBD")
        LabelSTBD.Name = "LabelSTBD"
        LabelSTBD.Tag = "0"
        ' 
        ' ViewCS
        ' 
        ViewCS.AllowUserToAddRows = False
        ViewCS.AllowUserToDeleteRows = False
        ViewCS.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCS.ColumnHeadersVisible = False
        ViewCS.Columns.AddRange(New DataGridViewColumn() {ColumnCSTime, ColumnCSCode, ColumnCSType})
        resources.ApplyResources(ViewCS, "ViewCS")
        ViewCS.MultiSelect = False
        ViewCS.Name = "ViewCS"
        ViewCS.ReadOnly = True
        ViewCS.RowHeadersVisible = False
        ViewCS.RowTemplate.Height = 30
        ViewCS.RowTemplate.ReadOnly = True
        ViewCS.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCS.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCS.Tag = "7"
        ' 
        ' ColumnCSTime
        ' 
        DataGridViewCellStyle19.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.WrapMode = DataGridViewTriState.[True]
        ColumnCSTime.DefaultCellStyle = DataGridViewCellStyle19
        resources.ApplyResources(ColumnCSTime, "ColumnCSTime")
        ColumnCSTime.Name = "ColumnCSTime"
        ColumnCSTime.ReadOnly = True
        ColumnCSTime.Resizable = DataGridViewTriState.[False]
        ColumnCSTime.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCSCode
        ' 
        DataGridViewCellStyle20.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCSCode.DefaultCellStyle = DataGridViewCellStyle20
        resources.ApplyResources(ColumnCSCode, "ColumnCSCode")
        ColumnCSCode.Name = "ColumnCSCode"
        ColumnCSCode.ReadOnly = True
        ColumnCSCode.Resizable = DataGridViewTriState.[False]
        ColumnCSCode.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCSType
        ' 
        resources.ApplyResources(ColumnCSType, "ColumnCSType")
        ColumnCSType.Name = "ColumnCSType"
        ColumnCSType.ReadOnly = True
        ColumnCSType.Resizable = DataGridViewTriState.[False]
        ColumnCSType.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelCS
        ' 
        LabelCS.BackColor = System.Drawing.Color.White
        LabelCS.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCS, "LabelCS")
        LabelCS.Name = "LabelCS"
        LabelCS.Tag = "0"
        ' 
        ' ViewCP
        ' 
        ViewCP.AllowUserToAddRows = False
        ViewCP.AllowUserToDeleteRows = False
        ViewCP.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCP.ColumnHeadersVisible = False
        ViewCP.Columns.AddRange(New DataGridViewColumn() {ColumnCPTime, ColumnCPCode, ColumnCPType})
        resources.ApplyResources(ViewCP, "ViewCP")
        ViewCP.MultiSelect = False
        ViewCP.Name = "ViewCP"
        ViewCP.ReadOnly = True
        ViewCP.RowHeadersVisible = False
        ViewCP.RowTemplate.Height = 30
        ViewCP.RowTemplate.ReadOnly = True
        ViewCP.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCP.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCP.Tag = "6"
        ' 
        ' ColumnCPTime
        ' 
        DataGridViewCellStyle21.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.WrapMode = DataGridViewTriState.[True]
        ColumnCPTime.DefaultCellStyle = DataGridViewCellStyle21
        resources.ApplyResources(ColumnCPTime, "ColumnCPTime")
        ColumnCPTime.Name = "ColumnCPTime"
        ColumnCPTime.ReadOnly = True
        ColumnCPTime.Resizable = DataGridViewTriState.[False]
        ColumnCPTime.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCPCode
        ' 
        DataGridViewCellStyle22.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCPCode.DefaultCellStyle = DataGridViewCellStyle22
        resources.ApplyResources(ColumnCPCode, "ColumnCPCode")
        ColumnCPCode.Name = "ColumnCPCode"
        ColumnCPCode.ReadOnly = True
        ColumnCPCode.Resizable = DataGridViewTriState.[False]
        ColumnCPCode.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCPType
        ' 
        resources.ApplyResources(ColumnCPType, "ColumnCPType")
        ColumnCPType.Name = "ColumnCPType"
        ColumnCPType.ReadOnly = True
        ColumnCPType.Resizable = DataGridViewTriState.[False]
        ColumnCPType.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelCP
        ' 
        LabelCP.BackColor = System.Drawing.Color.White
        LabelCP.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCP, "LabelCP")
        LabelCP.Name = "LabelCP"
        LabelCP.Tag = "0"
        ' 
        ' ViewPORT
        ' 
        ViewPORT.AllowUserToAddRows = False
        ViewPORT.AllowUserToDeleteRows = False
        ViewPORT.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewPORT.ColumnHeadersVisible = False
        ViewPORT.Columns.AddRange(New DataGridViewColumn() {ColumnPORTTime, ColumnPORTCode, ColumnPORTType})
        resources.ApplyResources(ViewPORT, "ViewPORT")
        ViewPORT.MultiSelect = False
        ViewPORT.Name = "ViewPORT"
        ViewPORT.ReadOnly = True
        ViewPORT.RowHeadersVisible = False
        ViewPORT.RowTemplate.Height = 30
        ViewPORT.RowTemplate.ReadOnly = True
        ViewPORT.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewPORT.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewPORT.Tag = "0"
        ' 
        ' ColumnPORTTime
        ' 
        DataGridViewCellStyle23.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.WrapMode = DataGridViewTriState.[True]
        ColumnPORTTime.DefaultCellStyle = DataGridViewCellStyle23
        resources.ApplyResources(ColumnPORTTime, "ColumnPORTTime")
        ColumnPORTTime.Name = "ColumnPORTTime"
        ColumnPORTTime.ReadOnly = True
        ColumnPORTTime.Resizable = DataGridViewTriState.[False]
        ColumnPORTTime.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnPORTCode
        ' 
        DataGridViewCellStyle24.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnPORTCode.DefaultCellStyle = DataGridViewCellStyle24
        resources.ApplyResources(ColumnPORTCode, "ColumnPORTCode")
        ColumnPORTCode.Name = "ColumnPORTCode"
        ColumnPORTCode.ReadOnly = True
        ColumnPORTCode.Resizable = DataGridViewTriState.[False]
        ColumnPORTCode.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnPORTType
        ' 
        resources.ApplyResources(ColumnPORTType, "ColumnPORTType")
        ColumnPORTType.Name = "ColumnPORTType"
        ColumnPORTType.ReadOnly = True
        ColumnPORTType.Resizable = DataGridViewTriState.[False]
        ColumnPORTType.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelPORT
        ' 
        LabelPORT.BackColor = System.Drawing.Color.White
        LabelPORT.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelPORT, "LabelPORT")
        LabelPORT.Name = "LabelPORT"
        LabelPORT.Tag = "0"
        ' 
        ' LabelCH4
        ' 
        LabelCH4.BackColor = System.Drawing.Color.White
        LabelCH4.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCH4, "LabelCH4")
        LabelCH4.Name = "LabelCH4"
        LabelCH4.Tag = "4"
        ' 
        ' LabelCH3
        ' 
        LabelCH3.BackColor = System.Drawing.Color.White
        LabelCH3.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCH3, "LabelCH3")
        LabelCH3.Name = "LabelCH3"
        LabelCH3.Tag = "3"
        ' 
        ' LabelCH2
        ' 
        LabelCH2.BackColor = System.Drawing.Color.White
        LabelCH2.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCH2, "LabelCH2")
        LabelCH2.Name = "LabelCH2"
        LabelCH2.Tag = "2"
        ' 
        ' ViewCH4
        ' 
        ViewCH4.AllowUserToAddRows = False
        ViewCH4.AllowUserToDeleteRows = False
        ViewCH4.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCH4.ColumnHeadersVisible = False
        ViewCH4.Columns.AddRange(New DataGridViewColumn() {ColumnCH4Time, ColumnCH4Code})
        resources.ApplyResources(ViewCH4, "ViewCH4")
        ViewCH4.MultiSelect = False
        ViewCH4.Name = "ViewCH4"
        ViewCH4.ReadOnly = True
        ViewCH4.RowHeadersVisible = False
        ViewCH4.RowTemplate.Height = 30
        ViewCH4.RowTemplate.ReadOnly = True
        ViewCH4.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCH4.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCH4.Tag = "4"
        ' 
        ' ColumnCH4Time
        ' 
        DataGridViewCellStyle25.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.WrapMode = DataGridViewTriState.[True]
        ColumnCH4Time.DefaultCellStyle = DataGridViewCellStyle25
        resources.ApplyResources(ColumnCH4Time, "ColumnCH4Time")
        ColumnCH4Time.Name = "ColumnCH4Time"
        ColumnCH4Time.ReadOnly = True
        ColumnCH4Time.Resizable = DataGridViewTriState.[False]
        ColumnCH4Time.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCH4Code
        ' 
        DataGridViewCellStyle26.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCH4Code.DefaultCellStyle = DataGridViewCellStyle26
        resources.ApplyResources(ColumnCH4Code, "ColumnCH4Code")
        ColumnCH4Code.Name = "ColumnCH4Code"
        ColumnCH4Code.ReadOnly = True
        ColumnCH4Code.Resizable = DataGridViewTriState.[False]
        ColumnCH4Code.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ViewCH3
        ' 
        ViewCH3.AllowUserToAddRows = False
        ViewCH3.AllowUserToDeleteRows = False
        ViewCH3.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCH3.ColumnHeadersVisible = False
        ViewCH3.Columns.AddRange(New DataGridViewColumn() {ColumnCH3Time, ColumnCH3Code})
        resources.ApplyResources(ViewCH3, "ViewCH3")
        ViewCH3.MultiSelect = False
        ViewCH3.Name = "ViewCH3"
        ViewCH3.ReadOnly = True
        ViewCH3.RowHeadersVisible = False
        ViewCH3.RowTemplate.Height = 30
        ViewCH3.RowTemplate.ReadOnly = True
        ViewCH3.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCH3.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCH3.Tag = "3"
        ' 
        ' ColumnCH3Time
        ' 
        DataGridViewCellStyle27.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.WrapMode = DataGridViewTriState.[True]
        ColumnCH3Time.DefaultCellStyle = DataGridViewCellStyle27
        resources.ApplyResources(ColumnCH3Time, "ColumnCH3Time")
        ColumnCH3Time.Name = "ColumnCH3Time"
        ColumnCH3Time.ReadOnly = True
        ColumnCH3Time.Resizable = DataGridViewTriState.[False]
        ColumnCH3Time.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCH3Code
        ' 
        DataGridViewCellStyle28.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCH3Code.DefaultCellStyle = DataGridViewCellStyle28
        resources.ApplyResources(ColumnCH3Code, "ColumnCH3Code")
        ColumnCH3Code.Name = "ColumnCH3Code"
        ColumnCH3Code.ReadOnly = True
        ColumnCH3Code.Resizable = DataGridViewTriState.[False]
        ColumnCH3Code.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ViewCH2
        ' 
        ViewCH2.AllowUserToAddRows = False
        ViewCH2.AllowUserToDeleteRows = False
        ViewCH2.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCH2.ColumnHeadersVisible = False
        ViewCH2.Columns.AddRange(New DataGridViewColumn() {ColumnCH2Time, ColumnCH2Code})
        resources.ApplyResources(ViewCH2, "ViewCH2")
        ViewCH2.MultiSelect = False
        ViewCH2.Name = "ViewCH2"
        ViewCH2.ReadOnly = True
        ViewCH2.RowHeadersVisible = False
        ViewCH2.RowTemplate.Height = 30
        ViewCH2.RowTemplate.ReadOnly = True
        ViewCH2.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCH2.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCH2.Tag = "2"
        ' 
        ' ColumnCH2Time
        ' 
        DataGridViewCellStyle29.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle29.WrapMode = DataGridViewTriState.[True]
        ColumnCH2Time.DefaultCellStyle = DataGridViewCellStyle29
        resources.ApplyResources(ColumnCH2Time, "ColumnCH2Time")
        ColumnCH2Time.Name = "ColumnCH2Time"
        ColumnCH2Time.ReadOnly = True
        ColumnCH2Time.Resizable = DataGridViewTriState.[False]
        ColumnCH2Time.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCH2Code
        ' 
        DataGridViewCellStyle30.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCH2Code.DefaultCellStyle = DataGridViewCellStyle30
        resources.ApplyResources(ColumnCH2Code, "ColumnCH2Code")
        ColumnCH2Code.Name = "ColumnCH2Code"
        ColumnCH2Code.ReadOnly = True
        ColumnCH2Code.Resizable = DataGridViewTriState.[False]
        ColumnCH2Code.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' LabelCH1
        ' 
        LabelCH1.BackColor = System.Drawing.Color.White
        LabelCH1.BorderStyle = BorderStyle.FixedSingle
        resources.ApplyResources(LabelCH1, "LabelCH1")
        LabelCH1.Name = "LabelCH1"
        LabelCH1.Tag = "1"
        ' 
        ' ViewCH1
        ' 
        ViewCH1.AllowUserToAddRows = False
        ViewCH1.AllowUserToDeleteRows = False
        ViewCH1.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ViewCH1.ColumnHeadersVisible = False
        ViewCH1.Columns.AddRange(New DataGridViewColumn() {ColumnCH1Time, ColumnCH1Code})
        resources.ApplyResources(ViewCH1, "ViewCH1")
        ViewCH1.MultiSelect = False
        ViewCH1.Name = "ViewCH1"
        ViewCH1.ReadOnly = True
        ViewCH1.RowHeadersVisible = False
        ViewCH1.RowTemplate.Height = 30
        ViewCH1.RowTemplate.ReadOnly = True
        ViewCH1.RowTemplate.Resizable = DataGridViewTriState.[False]
        ViewCH1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        ViewCH1.Tag = "1"
        ' 
        ' ColumnCH1Time
        ' 
        DataGridViewCellStyle31.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.WrapMode = DataGridViewTriState.[True]
        ColumnCH1Time.DefaultCellStyle = DataGridViewCellStyle31
        resources.ApplyResources(ColumnCH1Time, "ColumnCH1Time")
        ColumnCH1Time.Name = "ColumnCH1Time"
        ColumnCH1Time.ReadOnly = True
        ColumnCH1Time.Resizable = DataGridViewTriState.[False]
        ColumnCH1Time.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' ColumnCH1Code
        ' 
        DataGridViewCellStyle32.Alignment = DataGridViewContentAlignment.MiddleCenter
        ColumnCH1Code.DefaultCellStyle = DataGridViewCellStyle32
        resources.ApplyResources(ColumnCH1Code, "ColumnCH1Code")
        ColumnCH1Code.Name = "ColumnCH1Code"
        ColumnCH1Code.ReadOnly = True
        ColumnCH1Code.Resizable = DataGridViewTriState.[False]
        ColumnCH1Code.SortMode = DataGridViewColumnSortMode.NotSortable
        ' 
        ' GroupCH
        ' 
        GroupCH.Controls.Add(ButtonLogCH)
        GroupCH.Controls.Add(ComboLogCH)
        resources.ApplyResources(GroupCH, "GroupCH")
        GroupCH.Name = "GroupCH"
        GroupCH.TabStop = False
        ' 
        ' ButtonLogCH
        ' 
        ButtonLogCH.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonLogCH, "ButtonLogCH")
        ButtonLogCH.Name = "ButtonLogCH"
        ButtonLogCH.TabStop = False
        ButtonLogCH.Tag = "1"
        ButtonLogCH.UseVisualStyleBackColor = False
        ' 
        ' ComboLogCH
        ' 
        ComboLogCH.BackColor = System.Drawing.SystemColors.Window
        ComboLogCH.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboLogCH, "ComboLogCH")
        ComboLogCH.FormattingEnabled = True
        ComboLogCH.Items.AddRange(New Object() {resources.GetString("ComboLogCH.Items"), resources.GetString("ComboLogCH.Items1"), resources.GetString("ComboLogCH.Items2"), resources.GetString("ComboLogCH.Items3")})
        ComboLogCH.Name = "ComboLogCH"
        ' 
        ' ButtonCH
        ' 
        ButtonCH.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonCH, "ButtonCH")
        ButtonCH.Name = "ButtonCH"
        ButtonCH.TabStop = False
        ButtonCH.UseVisualStyleBackColor = False
        ' 
        ' ButtonMain
        ' 
        ButtonMain.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(ButtonMain, "ButtonMain")
        ButtonMain.Name = "ButtonMain"
        ButtonMain.TabStop = False
        ButtonMain.Tag = "0"
        ButtonMain.UseVisualStyleBackColor = False
        ' 
        ' PanelList
        ' 
        PanelList.Controls.Add(PanelItemsCU)
        PanelList.Controls.Add(ButtonHelp)
        PanelList.Controls.Add(PanelItemsCH)
        PanelList.Controls.Add(GroupRet)
        PanelList.Controls.Add(LabelBorder)
        PanelList.Controls.Add(ButtonMain)
        PanelList.Controls.Add(ButtonCH)
        PanelList.Controls.Add(PanelOperation)
        resources.ApplyResources(PanelList, "PanelList")
        PanelList.Name = "PanelList"
        ' 
        ' PanelItemsCH
        ' 
        PanelItemsCH.Controls.Add(LabelCH4)
        PanelItemsCH.Controls.Add(LabelCH3)
        PanelItemsCH.Controls.Add(LabelCH2)
        PanelItemsCH.Controls.Add(LabelCH1)
        PanelItemsCH.Controls.Add(ViewCH4)
        PanelItemsCH.Controls.Add(ViewCH3)
        PanelItemsCH.Controls.Add(ViewCH2)
        PanelItemsCH.Controls.Add(ViewCH1)
        resources.ApplyResources(PanelItemsCH, "PanelItemsCH")
        PanelItemsCH.Name = "PanelItemsCH"
        ' 
        ' LabelBorder
        ' 
        LabelBorder.BackColor = System.Drawing.Color.White
        LabelBorder.BorderStyle = BorderStyle.Fixed3D
        resources.ApplyResources(LabelBorder, "LabelBorder")
        LabelBorder.Name = "LabelBorder"
        LabelBorder.Tag = "0"
        ' 
        ' ComboLanguage
        ' 
        ComboLanguage.DropDownStyle = ComboBoxStyle.DropDownList
        resources.ApplyResources(ComboLanguage, "ComboLanguage")
        ComboLanguage.FormattingEnabled = True
        ComboLanguage.Items.AddRange(New Object() {resources.GetString("ComboLanguage.Items"), resources.GetString("ComboLanguage.Items1"), resources.GetString("ComboLanguage.Items2")})
        ComboLanguage.Name = "ComboLanguage"
        ' 
        ' GroupLanguage
        ' 
        GroupLanguage.Controls.Add(ComboLanguage)
        resources.ApplyResources(GroupLanguage, "GroupLanguage")
        GroupLanguage.Name = "GroupLanguage"
        GroupLanguage.TabStop = False
        ' 
        ' FormLog
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        Controls.Add(ButtonNext)
        Controls.Add(ButtonClear)
        Controls.Add(ButtonClose)
        Controls.Add(GroupLanguage)
        Controls.Add(GroupCH)
        Controls.Add(Label2)
        Controls.Add(LabelCounter)
        Controls.Add(PanelList)
        Controls.Add(PanelLog)
        Controls.Add(ButtonPrevious)
        Controls.Add(ButtonLatest)
        Controls.Add(ButtonSave)
        Controls.Add(ButtonLog)
        FormBorderStyle = FormBorderStyle.FixedSingle
        MaximizeBox = False
        Name = "FormLog"
        ShowIcon = False
        ShowInTaskbar = False
        CType(ViewSystem, System.ComponentModel.ISupportInitialize).EndInit()
        PanelLog.ResumeLayout(False)
        PanelLog.PerformLayout()
        TabControlLog.ResumeLayout(False)
        TabPageContents.ResumeLayout(False)
        CType(ViewContents, System.ComponentModel.ISupportInitialize).EndInit()
        TabPageSetting.ResumeLayout(False)
        CType(ViewSetting, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewSystemR, System.ComponentModel.ISupportInitialize).EndInit()
        GroupRet.ResumeLayout(False)
        PanelOperation.ResumeLayout(False)
        PanelItemsCU.ResumeLayout(False)
        CType(ViewSTBD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCP, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewPORT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCH4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCH3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCH2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(ViewCH1, System.ComponentModel.ISupportInitialize).EndInit()
        GroupCH.ResumeLayout(False)
        PanelList.ResumeLayout(False)
        PanelItemsCH.ResumeLayout(False)
        GroupLanguage.ResumeLayout(False)
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents ButtonSave As Button
    Friend WithEvents ButtonClose As Button
    Friend WithEvents ButtonLog As Button
    Friend WithEvents ButtonClear As Button
    Friend WithEvents ButtonNext As Button
    Friend WithEvents ButtonPrevious As Button
    Friend WithEvents ButtonLatest As Button
    Friend WithEvents LabelCounter As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents ViewSystem As DataGridView
    Friend WithEvents PanelLog As Panel
    Friend WithEvents ButtonList As Button
    Friend WithEvents TextNote As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents ComboLogSA As ComboBox
    Friend WithEvents GroupRet As GroupBox
    Friend WithEvents ButtonRetCH As Button
    Friend WithEvents ComboRetCH As ComboBox
    Friend WithEvents ButtonHelp As Button
    Friend WithEvents LabelDW As Label
    Friend WithEvents LabelLineH As Label
    Friend WithEvents PanelOperation As Panel
    Friend WithEvents ComboListSA As ComboBox
    Friend WithEvents ButtonDetail As Button
    Friend WithEvents PanelItemsCU As Panel
    Friend WithEvents ViewPORT As DataGridView
    Friend WithEvents LabelCH4 As Label
    Friend WithEvents LabelCH3 As Label
    Friend WithEvents LabelCH2 As Label
    Friend WithEvents LabelCH1 As Label
    Friend WithEvents LabelPORT As Label
    Friend WithEvents ViewCH4 As DataGridView
    Friend WithEvents ColumnCH4Time As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCH4Code As DataGridViewTextBoxColumn
    Friend WithEvents ViewCH3 As DataGridView
    Friend WithEvents ColumnCH3Time As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCH3Code As DataGridViewTextBoxColumn
    Friend WithEvents ViewCH2 As DataGridView
    Friend WithEvents ColumnCH2Time As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCH2Code As DataGridViewTextBoxColumn
    Friend WithEvents ViewCH1 As DataGridView
    Friend WithEvents ColumnCH1Time As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCH1Code As DataGridViewTextBoxColumn
    Friend WithEvents GroupCH As GroupBox
    Friend WithEvents ButtonLogCH As Button
    Friend WithEvents ComboLogCH As ComboBox
    Friend WithEvents ButtonCH As Button
    Friend WithEvents ButtonMain As Button
    Friend WithEvents PanelList As Panel
    Friend WithEvents LabelBorder As Label
    Friend WithEvents PanelItemsCH As Panel
    Friend WithEvents ViewCP As DataGridView
    Friend WithEvents LabelCP As Label
    Friend WithEvents ViewSTBD As DataGridView
    Friend WithEvents LabelSTBD As Label
    Friend WithEvents ViewCS As DataGridView
    Friend WithEvents LabelCS As Label
    Friend WithEvents ViewSystemR As DataGridView
    Friend WithEvents ColumnTitle As DataGridViewTextBoxColumn
    Friend WithEvents ColumnContents As DataGridViewTextBoxColumn
    Friend WithEvents ColumnTitleR As DataGridViewTextBoxColumn
    Friend WithEvents ColumnContentsR As DataGridViewTextBoxColumn
    Friend WithEvents ColumnPORTTime As DataGridViewTextBoxColumn
    Friend WithEvents ColumnPORTCode As DataGridViewTextBoxColumn
    Friend WithEvents ColumnPORTType As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCPTime As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCPCode As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCPType As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCSTime As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCSCode As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCSType As DataGridViewTextBoxColumn
    Friend WithEvents ColumnSTBDTime As DataGridViewTextBoxColumn
    Friend WithEvents ColumnSTBDCode As DataGridViewTextBoxColumn
    Friend WithEvents ColumnSTBDType As DataGridViewTextBoxColumn
    Friend WithEvents TabControlLog As TabControl
    Friend WithEvents TabPageContents As TabPage
    Friend WithEvents TabPageSetting As TabPage
    Friend WithEvents ViewContents As DataGridView
    Friend WithEvents ViewSetting As DataGridView
    Friend WithEvents ColumnHeader As DataGridViewTextBoxColumn
    Friend WithEvents ColumnCurrent As DataGridViewTextBoxColumn
    Friend WithEvents ColumnHarf As DataGridViewTextBoxColumn
    Friend WithEvents ColumnOne As DataGridViewTextBoxColumn
    Friend WithEvents SettingItem As DataGridViewTextBoxColumn
    Friend WithEvents SettingValue As DataGridViewTextBoxColumn
    Friend WithEvents ComboLanguage As ComboBox
    Friend WithEvents GroupLanguage As GroupBox
End Class
