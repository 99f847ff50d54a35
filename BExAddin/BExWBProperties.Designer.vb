Partial Class BExWBProperties
    Inherits System.Windows.Forms.Form

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "InitializeComponent"
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExWBProperties))
        Me.cmdOk = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.grpGeneral = New System.Windows.Forms.GroupBox()
        Me.cmbTransferMode = New System.Windows.Forms.ComboBox()
        Me.cbxAllowDragAndDrop = New System.Windows.Forms.CheckBox()
        Me.grpPassword = New System.Windows.Forms.GroupBox()
        Me.lblConfirmPassword = New System.Windows.Forms.Label()
        Me.lblPassword = New System.Windows.Forms.Label()
        Me.txtConfirmPassword = New System.Windows.Forms.TextBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.chxProcessVariableOnRefresh = New System.Windows.Forms.CheckBox()
        Me.chxProtectWB = New System.Windows.Forms.CheckBox()
        Me.chxRefreshWBOnOpen = New System.Windows.Forms.CheckBox()
        Me.lblWorkbookID = New System.Windows.Forms.Label()
        Me.txtWorkbookID = New System.Windows.Forms.TextBox()
        Me.cmdRemoveMacros = New System.Windows.Forms.Button()
        Me.tbcProperties = New System.Windows.Forms.TabControl()
        Me.tbpGeneral = New System.Windows.Forms.TabPage()
        Me.tbpThemes = New System.Windows.Forms.TabPage()
        Me.rdbInactive = New System.Windows.Forms.RadioButton()
        Me.rdbAddNewStyles = New System.Windows.Forms.RadioButton()
        Me.rdbUpdateAlways = New System.Windows.Forms.RadioButton()
        Me.btnSave = New System.Windows.Forms.Button()
        Me.btnApply = New System.Windows.Forms.Button()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnNew = New System.Windows.Forms.Button()
        Me.lbxTheme = New System.Windows.Forms.ListBox()
        Me.lblTheme = New System.Windows.Forms.Label()
        Me.tbpItems = New System.Windows.Forms.TabPage()
        Me.btnItemDelete = New System.Windows.Forms.Button()
        Me.btnItemProperties = New System.Windows.Forms.Button()
        Me.lbxItems = New System.Windows.Forms.ListBox()
        Me.tbpDataProvider = New System.Windows.Forms.TabPage()
        Me.btnDPCreate = New System.Windows.Forms.Button()
        Me.btnDPDelete = New System.Windows.Forms.Button()
        Me.btnDPProp = New System.Windows.Forms.Button()
        Me.lbxDataProvider = New System.Windows.Forms.ListBox()
        Me.tbpExits = New System.Windows.Forms.TabPage()
        Me.txtRefreshMacro = New System.Windows.Forms.TextBox()
        Me.grpExits = New System.Windows.Forms.GroupBox()
        Me.rdbRefreshExit = New System.Windows.Forms.RadioButton()
        Me.rdbNoExit = New System.Windows.Forms.RadioButton()
        Me.ttpWorkbookProperties = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpWorkbook = New System.Windows.Forms.HelpProvider()
        Me.grpGeneral.SuspendLayout()
        Me.grpPassword.SuspendLayout()
        Me.tbcProperties.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.tbpThemes.SuspendLayout()
        Me.tbpItems.SuspendLayout()
        Me.tbpDataProvider.SuspendLayout()
        Me.tbpExits.SuspendLayout()
        Me.grpExits.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdOk
        '
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(184, 328)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(80, 22)
        Me.cmdOk.TabIndex = 5
        Me.cmdOk.Text = "OK"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(272, 328)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'grpGeneral
        '
        Me.grpGeneral.Controls.Add(Me.cmbTransferMode)
        Me.grpGeneral.Controls.Add(Me.cbxAllowDragAndDrop)
        Me.grpGeneral.Controls.Add(Me.grpPassword)
        Me.grpGeneral.Controls.Add(Me.chxProcessVariableOnRefresh)
        Me.grpGeneral.Controls.Add(Me.chxProtectWB)
        Me.grpGeneral.Controls.Add(Me.chxRefreshWBOnOpen)
        Me.grpGeneral.Location = New System.Drawing.Point(8, 8)
        Me.grpGeneral.Name = "grpGeneral"
        Me.grpGeneral.Size = New System.Drawing.Size(440, 248)
        Me.grpGeneral.TabIndex = 7
        Me.grpGeneral.TabStop = False
        '
        'cmbTransferMode
        '
        Me.cmbTransferMode.Location = New System.Drawing.Point(8, 144)
        Me.cmbTransferMode.Name = "cmbTransferMode"
        Me.cmbTransferMode.Size = New System.Drawing.Size(424, 21)
        Me.cmbTransferMode.TabIndex = 12
        '
        'cbxAllowDragAndDrop
        '
        Me.cbxAllowDragAndDrop.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAllowDragAndDrop.Location = New System.Drawing.Point(12, 76)
        Me.cbxAllowDragAndDrop.Name = "cbxAllowDragAndDrop"
        Me.cbxAllowDragAndDrop.Size = New System.Drawing.Size(316, 24)
        Me.cbxAllowDragAndDrop.TabIndex = 11
        Me.cbxAllowDragAndDrop.Text = "Allow drag and drop"
        '
        'grpPassword
        '
        Me.grpPassword.Controls.Add(Me.lblConfirmPassword)
        Me.grpPassword.Controls.Add(Me.lblPassword)
        Me.grpPassword.Controls.Add(Me.txtConfirmPassword)
        Me.grpPassword.Controls.Add(Me.txtPassword)
        Me.grpPassword.Location = New System.Drawing.Point(8, 168)
        Me.grpPassword.Name = "grpPassword"
        Me.grpPassword.Size = New System.Drawing.Size(424, 72)
        Me.grpPassword.TabIndex = 10
        Me.grpPassword.TabStop = False
        '
        'lblConfirmPassword
        '
        Me.lblConfirmPassword.Location = New System.Drawing.Point(8, 40)
        Me.lblConfirmPassword.Name = "lblConfirmPassword"
        Me.lblConfirmPassword.Size = New System.Drawing.Size(128, 16)
        Me.lblConfirmPassword.TabIndex = 3
        Me.lblConfirmPassword.Text = "Confirm password"
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(8, 16)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(128, 16)
        Me.lblPassword.TabIndex = 2
        Me.lblPassword.Text = "Password"
        '
        'txtConfirmPassword
        '
        Me.txtConfirmPassword.Location = New System.Drawing.Point(152, 40)
        Me.txtConfirmPassword.Name = "txtConfirmPassword"
        Me.txtConfirmPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtConfirmPassword.Size = New System.Drawing.Size(264, 20)
        Me.txtConfirmPassword.TabIndex = 1
        Me.txtConfirmPassword.Text = ""
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(152, 16)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(264, 20)
        Me.txtPassword.TabIndex = 0
        Me.txtPassword.Text = ""
        '
        'chxProcessVariableOnRefresh
        '
        Me.chxProcessVariableOnRefresh.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chxProcessVariableOnRefresh.Location = New System.Drawing.Point(12, 44)
        Me.chxProcessVariableOnRefresh.Name = "chxProcessVariableOnRefresh"
        Me.chxProcessVariableOnRefresh.Size = New System.Drawing.Size(316, 24)
        Me.chxProcessVariableOnRefresh.TabIndex = 7
        Me.chxProcessVariableOnRefresh.Text = "Show variable screen before refresh"
        '
        'chxProtectWB
        '
        Me.chxProtectWB.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chxProtectWB.Location = New System.Drawing.Point(12, 112)
        Me.chxProtectWB.Name = "chxProtectWB"
        Me.chxProtectWB.Size = New System.Drawing.Size(316, 24)
        Me.chxProtectWB.TabIndex = 6
        Me.chxProtectWB.Text = "Protect workbook (with password)"
        '
        'chxRefreshWBOnOpen
        '
        Me.chxRefreshWBOnOpen.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chxRefreshWBOnOpen.Location = New System.Drawing.Point(12, 12)
        Me.chxRefreshWBOnOpen.Name = "chxRefreshWBOnOpen"
        Me.chxRefreshWBOnOpen.Size = New System.Drawing.Size(316, 24)
        Me.chxRefreshWBOnOpen.TabIndex = 4
        Me.chxRefreshWBOnOpen.Text = "Refresh workbook on open"
        '
        'lblWorkbookID
        '
        Me.lblWorkbookID.Location = New System.Drawing.Point(8, 8)
        Me.lblWorkbookID.Name = "lblWorkbookID"
        Me.lblWorkbookID.Size = New System.Drawing.Size(120, 18)
        Me.lblWorkbookID.TabIndex = 8
        Me.lblWorkbookID.Text = "Workbook Name"
        '
        'txtWorkbookID
        '
        Me.txtWorkbookID.Location = New System.Drawing.Point(136, 8)
        Me.txtWorkbookID.Name = "txtWorkbookID"
        Me.txtWorkbookID.ReadOnly = True
        Me.txtWorkbookID.Size = New System.Drawing.Size(208, 20)
        Me.txtWorkbookID.TabIndex = 9
        Me.txtWorkbookID.Text = ""
        '
        'cmdRemoveMacros
        '
        Me.cmdRemoveMacros.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdRemoveMacros.Location = New System.Drawing.Point(360, 328)
        Me.cmdRemoveMacros.Name = "cmdRemoveMacros"
        Me.cmdRemoveMacros.Size = New System.Drawing.Size(104, 23)
        Me.cmdRemoveMacros.TabIndex = 10
        Me.cmdRemoveMacros.Text = "No macro access"
        '
        'tbcProperties
        '
        Me.tbcProperties.Controls.Add(Me.tbpGeneral)
        Me.tbcProperties.Controls.Add(Me.tbpThemes)
        Me.tbcProperties.Controls.Add(Me.tbpItems)
        Me.tbcProperties.Controls.Add(Me.tbpDataProvider)
        Me.tbcProperties.Controls.Add(Me.tbpExits)
        Me.tbcProperties.Location = New System.Drawing.Point(8, 34)
        Me.tbcProperties.Name = "tbcProperties"
        Me.tbcProperties.SelectedIndex = 0
        Me.tbcProperties.Size = New System.Drawing.Size(456, 286)
        Me.tbcProperties.TabIndex = 11
        '
        'tbpGeneral
        '
        Me.tbpGeneral.Controls.Add(Me.grpGeneral)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Size = New System.Drawing.Size(448, 260)
        Me.tbpGeneral.TabIndex = 0
        Me.tbpGeneral.Text = "General"
        '
        'tbpThemes
        '
        Me.tbpThemes.Controls.Add(Me.rdbInactive)
        Me.tbpThemes.Controls.Add(Me.rdbAddNewStyles)
        Me.tbpThemes.Controls.Add(Me.rdbUpdateAlways)
        Me.tbpThemes.Controls.Add(Me.btnSave)
        Me.tbpThemes.Controls.Add(Me.btnApply)
        Me.tbpThemes.Controls.Add(Me.btnDelete)
        Me.tbpThemes.Controls.Add(Me.btnNew)
        Me.tbpThemes.Controls.Add(Me.lbxTheme)
        Me.tbpThemes.Controls.Add(Me.lblTheme)
        Me.tbpThemes.Location = New System.Drawing.Point(4, 22)
        Me.tbpThemes.Name = "tbpThemes"
        Me.tbpThemes.Size = New System.Drawing.Size(448, 260)
        Me.tbpThemes.TabIndex = 1
        Me.tbpThemes.Text = "Themes"
        '
        'rdbInactive
        '
        Me.rdbInactive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbInactive.Location = New System.Drawing.Point(16, 208)
        Me.rdbInactive.Name = "rdbInactive"
        Me.rdbInactive.Size = New System.Drawing.Size(248, 24)
        Me.rdbInactive.TabIndex = 8
        Me.rdbInactive.Text = "Do Not Use a Theme"
        '
        'rdbAddNewStyles
        '
        Me.rdbAddNewStyles.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbAddNewStyles.Location = New System.Drawing.Point(16, 184)
        Me.rdbAddNewStyles.Name = "rdbAddNewStyles"
        Me.rdbAddNewStyles.Size = New System.Drawing.Size(216, 24)
        Me.rdbAddNewStyles.TabIndex = 7
        Me.rdbAddNewStyles.Text = "Apply New Styles"
        '
        'rdbUpdateAlways
        '
        Me.rdbUpdateAlways.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbUpdateAlways.Location = New System.Drawing.Point(16, 160)
        Me.rdbUpdateAlways.Name = "rdbUpdateAlways"
        Me.rdbUpdateAlways.Size = New System.Drawing.Size(280, 24)
        Me.rdbUpdateAlways.TabIndex = 6
        Me.rdbUpdateAlways.Text = "Reapply Theme Before Rendering"
        '
        'btnSave
        '
        Me.btnSave.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSave.Location = New System.Drawing.Point(224, 120)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(48, 24)
        Me.btnSave.TabIndex = 5
        Me.btnSave.Text = "Save"
        '
        'btnApply
        '
        Me.btnApply.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnApply.Location = New System.Drawing.Point(160, 120)
        Me.btnApply.Name = "btnApply"
        Me.btnApply.Size = New System.Drawing.Size(56, 24)
        Me.btnApply.TabIndex = 4
        Me.btnApply.Text = "Apply"
        '
        'btnDelete
        '
        Me.btnDelete.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelete.Location = New System.Drawing.Point(80, 120)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(72, 24)
        Me.btnDelete.TabIndex = 3
        Me.btnDelete.Text = "Delete"
        '
        'btnNew
        '
        Me.btnNew.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNew.Location = New System.Drawing.Point(16, 120)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(56, 24)
        Me.btnNew.TabIndex = 2
        Me.btnNew.Text = "New"
        '
        'lbxTheme
        '
        Me.lbxTheme.Items.AddRange(New Object() {"(none)"})
        Me.lbxTheme.Location = New System.Drawing.Point(16, 34)
        Me.lbxTheme.Name = "lbxTheme"
        Me.lbxTheme.Size = New System.Drawing.Size(256, 82)
        Me.lbxTheme.TabIndex = 1
        '
        'lblTheme
        '
        Me.lblTheme.Location = New System.Drawing.Point(16, 16)
        Me.lblTheme.Name = "lblTheme"
        Me.lblTheme.Size = New System.Drawing.Size(144, 18)
        Me.lblTheme.TabIndex = 0
        Me.lblTheme.Text = "Current theme"
        '
        'tbpItems
        '
        Me.tbpItems.Controls.Add(Me.btnItemDelete)
        Me.tbpItems.Controls.Add(Me.btnItemProperties)
        Me.tbpItems.Controls.Add(Me.lbxItems)
        Me.tbpItems.Location = New System.Drawing.Point(4, 22)
        Me.tbpItems.Name = "tbpItems"
        Me.tbpItems.Size = New System.Drawing.Size(448, 260)
        Me.tbpItems.TabIndex = 2
        Me.tbpItems.Text = "Items"
        '
        'btnItemDelete
        '
        Me.btnItemDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnItemDelete.Image = CType(resources.GetObject("btnItemDelete.Image"), System.Drawing.Image)
        Me.btnItemDelete.Location = New System.Drawing.Point(312, 208)
        Me.btnItemDelete.Name = "btnItemDelete"
        Me.btnItemDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnItemDelete.TabIndex = 8
        '
        'btnItemProperties
        '
        Me.btnItemProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnItemProperties.Location = New System.Drawing.Point(344, 208)
        Me.btnItemProperties.Name = "btnItemProperties"
        Me.btnItemProperties.Size = New System.Drawing.Size(96, 24)
        Me.btnItemProperties.TabIndex = 7
        Me.btnItemProperties.Text = "Properties"
        '
        'lbxItems
        '
        Me.lbxItems.Location = New System.Drawing.Point(0, 8)
        Me.lbxItems.Name = "lbxItems"
        Me.lbxItems.Size = New System.Drawing.Size(448, 186)
        Me.lbxItems.TabIndex = 0
        '
        'tbpDataProvider
        '
        Me.tbpDataProvider.Controls.Add(Me.btnDPCreate)
        Me.tbpDataProvider.Controls.Add(Me.btnDPDelete)
        Me.tbpDataProvider.Controls.Add(Me.btnDPProp)
        Me.tbpDataProvider.Controls.Add(Me.lbxDataProvider)
        Me.tbpDataProvider.Location = New System.Drawing.Point(4, 22)
        Me.tbpDataProvider.Name = "tbpDataProvider"
        Me.tbpDataProvider.Size = New System.Drawing.Size(448, 260)
        Me.tbpDataProvider.TabIndex = 3
        Me.tbpDataProvider.Text = "Data Provider"
        '
        'btnDPCreate
        '
        Me.btnDPCreate.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDPCreate.Image = CType(resources.GetObject("btnDPCreate.Image"), System.Drawing.Image)
        Me.btnDPCreate.Location = New System.Drawing.Point(280, 208)
        Me.btnDPCreate.Name = "btnDPCreate"
        Me.btnDPCreate.Size = New System.Drawing.Size(24, 24)
        Me.btnDPCreate.TabIndex = 9
        '
        'btnDPDelete
        '
        Me.btnDPDelete.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDPDelete.Image = CType(resources.GetObject("btnDPDelete.Image"), System.Drawing.Image)
        Me.btnDPDelete.Location = New System.Drawing.Point(312, 208)
        Me.btnDPDelete.Name = "btnDPDelete"
        Me.btnDPDelete.Size = New System.Drawing.Size(24, 24)
        Me.btnDPDelete.TabIndex = 8
        '
        'btnDPProp
        '
        Me.btnDPProp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDPProp.Location = New System.Drawing.Point(344, 208)
        Me.btnDPProp.Name = "btnDPProp"
        Me.btnDPProp.Size = New System.Drawing.Size(96, 24)
        Me.btnDPProp.TabIndex = 7
        Me.btnDPProp.Text = "Properties"
        '
        'lbxDataProvider
        '
        Me.lbxDataProvider.Location = New System.Drawing.Point(0, 8)
        Me.lbxDataProvider.Name = "lbxDataProvider"
        Me.lbxDataProvider.Size = New System.Drawing.Size(448, 186)
        Me.lbxDataProvider.TabIndex = 1
        '
        'tbpExits
        '
        Me.tbpExits.Controls.Add(Me.txtRefreshMacro)
        Me.tbpExits.Controls.Add(Me.grpExits)
        Me.tbpExits.Location = New System.Drawing.Point(4, 22)
        Me.tbpExits.Name = "tbpExits"
        Me.tbpExits.Size = New System.Drawing.Size(448, 260)
        Me.tbpExits.TabIndex = 4
        Me.tbpExits.Text = "Exits"
        '
        'txtRefreshMacro
        '
        Me.txtRefreshMacro.Location = New System.Drawing.Point(48, 112)
        Me.txtRefreshMacro.Name = "txtRefreshMacro"
        Me.txtRefreshMacro.Size = New System.Drawing.Size(264, 20)
        Me.txtRefreshMacro.TabIndex = 3
        Me.txtRefreshMacro.Text = ""
        '
        'grpExits
        '
        Me.grpExits.Controls.Add(Me.rdbRefreshExit)
        Me.grpExits.Controls.Add(Me.rdbNoExit)
        Me.grpExits.Location = New System.Drawing.Point(4, 6)
        Me.grpExits.Name = "grpExits"
        Me.grpExits.Size = New System.Drawing.Size(440, 248)
        Me.grpExits.TabIndex = 8
        Me.grpExits.TabStop = False
        '
        'rdbRefreshExit
        '
        Me.rdbRefreshExit.Location = New System.Drawing.Point(24, 64)
        Me.rdbRefreshExit.Name = "rdbRefreshExit"
        Me.rdbRefreshExit.Size = New System.Drawing.Size(408, 24)
        Me.rdbRefreshExit.TabIndex = 1
        Me.rdbRefreshExit.Text = "Invoke macro on refresh"
        '
        'rdbNoExit
        '
        Me.rdbNoExit.Checked = True
        Me.rdbNoExit.Location = New System.Drawing.Point(24, 24)
        Me.rdbNoExit.Name = "rdbNoExit"
        Me.rdbNoExit.Size = New System.Drawing.Size(408, 24)
        Me.rdbNoExit.TabIndex = 0
        Me.rdbNoExit.TabStop = True
        Me.rdbNoExit.Text = "No macros invoked on refresh"
        '
        'BExWBProperties
        '
        Me.AcceptButton = Me.cmdOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(474, 359)
        Me.Controls.Add(Me.tbcProperties)
        Me.Controls.Add(Me.cmdRemoveMacros)
        Me.Controls.Add(Me.txtWorkbookID)
        Me.Controls.Add(Me.lblWorkbookID)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOk)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExWBProperties"
        Me.Text = "Workbook Settings"
        Me.grpGeneral.ResumeLayout(False)
        Me.grpPassword.ResumeLayout(False)
        Me.tbcProperties.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpThemes.ResumeLayout(False)
        Me.tbpItems.ResumeLayout(False)
        Me.tbpDataProvider.ResumeLayout(False)
        Me.tbpExits.ResumeLayout(False)
        Me.grpExits.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Private WithEvents cmdOk As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents chxProcessVariableOnRefresh As System.Windows.Forms.CheckBox
    Private WithEvents chxProtectWB As System.Windows.Forms.CheckBox
    Private WithEvents chxRefreshWBOnOpen As System.Windows.Forms.CheckBox
    Private WithEvents lblWorkbookID As System.Windows.Forms.Label
    Private WithEvents txtWorkbookID As System.Windows.Forms.TextBox
    Private WithEvents cmdRemoveMacros As System.Windows.Forms.Button
#Region "GroupGeneralControls"
    Private WithEvents grpGeneral As System.Windows.Forms.GroupBox
    Private WithEvents grpPassword As System.Windows.Forms.GroupBox
    Private WithEvents txtPassword As System.Windows.Forms.TextBox
    Private WithEvents txtConfirmPassword As System.Windows.Forms.TextBox
    Private WithEvents lblPassword As System.Windows.Forms.Label
    Private WithEvents lblConfirmPassword As System.Windows.Forms.Label
    Friend WithEvents cbxAllowDragAndDrop As System.Windows.Forms.CheckBox
#End Region
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbpThemes As System.Windows.Forms.TabPage
    Friend WithEvents tbcProperties As System.Windows.Forms.TabControl
    Friend WithEvents lblTheme As System.Windows.Forms.Label
    Friend WithEvents lbxTheme As System.Windows.Forms.ListBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents rdbUpdateAlways As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAddNewStyles As System.Windows.Forms.RadioButton
    Protected Friend WithEvents rdbInactive As System.Windows.Forms.RadioButton
    Friend WithEvents btnApply As System.Windows.Forms.Button
    Friend WithEvents ttpWorkbookProperties As System.Windows.Forms.ToolTip
    Friend WithEvents tbpItems As System.Windows.Forms.TabPage
    Friend WithEvents tbpDataProvider As System.Windows.Forms.TabPage
    Friend WithEvents lbxItems As System.Windows.Forms.ListBox
    Friend WithEvents lbxDataProvider As System.Windows.Forms.ListBox
    Friend WithEvents btnDPCreate As System.Windows.Forms.Button
    Friend WithEvents btnDPDelete As System.Windows.Forms.Button
    Friend WithEvents btnDPProp As System.Windows.Forms.Button
    Friend WithEvents btnItemDelete As System.Windows.Forms.Button
    Friend WithEvents btnItemProperties As System.Windows.Forms.Button
    Friend WithEvents hlpWorkbook As System.Windows.Forms.HelpProvider
    Friend WithEvents cmbTransferMode As System.Windows.Forms.ComboBox
    Friend WithEvents tbpExits As System.Windows.Forms.TabPage
    Friend WithEvents txtRefreshMacro As System.Windows.Forms.TextBox
    Friend WithEvents grpExits As System.Windows.Forms.GroupBox
    Friend WithEvents rdbNoExit As System.Windows.Forms.RadioButton
    Friend WithEvents rdbRefreshExit As System.Windows.Forms.RadioButton
End Class
