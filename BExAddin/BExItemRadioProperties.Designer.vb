Partial Class BExItemRadioProperties
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents txbItemName As System.Windows.Forms.TextBox
    Private WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Private WithEvents pContextMenuDisplay  As BExContextMenuDisplay
    Private WithEvents cbxAutoFit As System.Windows.Forms.CheckBox
    Private WithEvents gbxPresentation As System.Windows.Forms.GroupBox
    Private WithEvents rbTextKey As System.Windows.Forms.RadioButton
    Private WithEvents rbKeyText As System.Windows.Forms.RadioButton
    Private WithEvents rbKey As System.Windows.Forms.RadioButton
    Private WithEvents rbText As System.Windows.Forms.RadioButton
    Private WithEvents gbxTextType As System.Windows.Forms.GroupBox
    Private WithEvents rbLong As System.Windows.Forms.RadioButton
    Private WithEvents rbMiddle As System.Windows.Forms.RadioButton
    Private WithEvents rbShort As System.Windows.Forms.RadioButton
    Private WithEvents rbDefault As System.Windows.Forms.RadioButton
    Private WithEvents lblDimension As System.Windows.Forms.Label
    Private WithEvents cbxDimension As System.Windows.Forms.ComboBox
    Private WithEvents tabGeneral As System.Windows.Forms.TabPage
    Private WithEvents tabContextMenu As System.Windows.Forms.TabPage
    Private WithEvents tabDimension As System.Windows.Forms.TabPage
    Private WithEvents pRangeDisplay As BExRangeDisplay
    Private WithEvents tabTargetDP As System.Windows.Forms.TabPage
    Friend WithEvents lblReadMode As System.Windows.Forms.Label
    Friend WithEvents cbxReadMode As System.Windows.Forms.ComboBox
    Private WithEvents utlTargetDataProviderDisplay As BExTargetDataProviderDisplay
    Friend WithEvents cbxDisplayStyle As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemRadioProperties))
        Me.lblItemName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOkay = New System.Windows.Forms.Button
        Me.txbItemName = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.cbxDisplayStyle = New System.Windows.Forms.CheckBox
        Me.cbxAutoFit = New System.Windows.Forms.CheckBox
        Me.pRangeDisplay = New BExRangeDisplay
        Me.pDataProviderDisplay = New BExDataProviderDisplay
        Me.tabContextMenu = New System.Windows.Forms.TabPage
        Me.tabDimension = New System.Windows.Forms.TabPage
        Me.nupDisplayValues = New System.Windows.Forms.NumericUpDown
        Me.lblMaxDisplayValue = New System.Windows.Forms.Label
        Me.lblReadMode = New System.Windows.Forms.Label
        Me.cbxReadMode = New System.Windows.Forms.ComboBox
        Me.gbxPresentation = New System.Windows.Forms.GroupBox
        Me.rbTextKey = New System.Windows.Forms.RadioButton
        Me.rbKeyText = New System.Windows.Forms.RadioButton
        Me.rbKey = New System.Windows.Forms.RadioButton
        Me.rbText = New System.Windows.Forms.RadioButton
        Me.gbxTextType = New System.Windows.Forms.GroupBox
        Me.rbLong = New System.Windows.Forms.RadioButton
        Me.rbMiddle = New System.Windows.Forms.RadioButton
        Me.rbShort = New System.Windows.Forms.RadioButton
        Me.rbDefault = New System.Windows.Forms.RadioButton
        Me.lblDimension = New System.Windows.Forms.Label
        Me.cbxDimension = New System.Windows.Forms.ComboBox
        Me.tabTargetDP = New System.Windows.Forms.TabPage
        Me.utlTargetDataProviderDisplay = New BExTargetDataProviderDisplay
        Me.ttpRadioProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTechnicalNames = New System.Windows.Forms.Button
        Me.hlpRadio = New System.Windows.Forms.HelpProvider
        Me.lblVariables = New System.Windows.Forms.Label
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabDimension.SuspendLayout()
        CType(Me.nupDisplayValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbxPresentation.SuspendLayout()
        Me.gbxTextType.SuspendLayout()
        Me.tabTargetDP.SuspendLayout()
        Me.SuspendLayout()
        'lblItemName
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(184, 24)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Item Name"
        'cmdCancel
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(262, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        'cmdOkay
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(182, 296)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.TabIndex = 2
        Me.cmdOkay.Text = "OK"
        'txbItemName
        Me.txbItemName.Location = New System.Drawing.Point(8, 24)
        Me.txbItemName.Name = "txbItemName"
        Me.txbItemName.ReadOnly = True
        Me.txbItemName.TabIndex = 5
        Me.txbItemName.Text = ""
        'TabControl1
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabContextMenu)
        Me.TabControl1.Controls.Add(Me.tabDimension)
        Me.TabControl1.Controls.Add(Me.tabTargetDP)
        Me.TabControl1.Location = New System.Drawing.Point(8, 48)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(328, 240)
        Me.TabControl1.TabIndex = 0
        'tabGeneral
        Me.tabGeneral.Controls.Add(Me.cbxDisplayStyle)
        Me.tabGeneral.Controls.Add(Me.cbxAutoFit)
        Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
        Me.tabGeneral.Controls.Add(Me.pDataProviderDisplay)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(320, 214)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        'cbxDisplayStyle
        Me.cbxDisplayStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayStyle.Location = New System.Drawing.Point(8, 152)
        Me.cbxDisplayStyle.Name = "cbxDisplayStyle"
        Me.cbxDisplayStyle.Size = New System.Drawing.Size(184, 24)
        Me.cbxDisplayStyle.TabIndex = 21
        Me.cbxDisplayStyle.Text = "Display Horizontal"
        'cbxAutoFit
        Me.cbxAutoFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAutoFit.Location = New System.Drawing.Point(8, 120)
        Me.cbxAutoFit.Name = "cbxAutoFit"
        Me.cbxAutoFit.TabIndex = 2
        Me.cbxAutoFit.Text = "Auto fit"
        'pRangeDisplay
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 56)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(104, 48)
        Me.pRangeDisplay.TabIndex = 1
        'pDataProviderDisplay
        Me.pDataProviderDisplay.DataProviderName = ""
        Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(200, 48)
        Me.pDataProviderDisplay.TabIndex = 0
        'tabContextMenu
        Me.tabContextMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabContextMenu.Name = "tabContextMenu"
        Me.tabContextMenu.Size = New System.Drawing.Size(320, 214)
        Me.tabContextMenu.TabIndex = 1
        Me.tabContextMenu.Text = "Context Menu"
        'tabDimension
        Me.tabDimension.Controls.Add(Me.nupDisplayValues)
        Me.tabDimension.Controls.Add(Me.lblMaxDisplayValue)
        Me.tabDimension.Controls.Add(Me.lblReadMode)
        Me.tabDimension.Controls.Add(Me.cbxReadMode)
        Me.tabDimension.Controls.Add(Me.gbxPresentation)
        Me.tabDimension.Controls.Add(Me.gbxTextType)
        Me.tabDimension.Controls.Add(Me.lblDimension)
        Me.tabDimension.Controls.Add(Me.cbxDimension)
        Me.tabDimension.Controls.Add(Me.lblVariables)
        Me.tabDimension.Location = New System.Drawing.Point(4, 22)
        Me.tabDimension.Name = "tabDimension"
        Me.tabDimension.Size = New System.Drawing.Size(320, 214)
        Me.tabDimension.TabIndex = 2
        Me.tabDimension.Text = "Dimension"
        'nupDisplayValues
        Me.nupDisplayValues.Location = New System.Drawing.Point(248, 192)
        Me.nupDisplayValues.Name = "nupDisplayValues"
        Me.nupDisplayValues.ReadOnly = True
        Me.nupDisplayValues.Size = New System.Drawing.Size(40, 20)
        Me.nupDisplayValues.TabIndex = 28
        'lblMaxDisplayValue
        Me.lblMaxDisplayValue.Location = New System.Drawing.Point(8, 192)
        Me.lblMaxDisplayValue.Name = "lblMaxDisplayValue"
        Me.lblMaxDisplayValue.Size = New System.Drawing.Size(224, 16)
        Me.lblMaxDisplayValue.TabIndex = 27
        Me.lblMaxDisplayValue.Text = "Maximum number of display values"
        'lblReadMode
        Me.lblReadMode.Location = New System.Drawing.Point(160, 8)
        Me.lblReadMode.Name = "lblReadMode"
        Me.lblReadMode.Size = New System.Drawing.Size(100, 18)
        Me.lblReadMode.TabIndex = 13
        Me.lblReadMode.Text = "Read mode"
        'cbxReadMode
        Me.cbxReadMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxReadMode.Location = New System.Drawing.Point(160, 26)
        Me.cbxReadMode.Name = "cbxReadMode"
        Me.cbxReadMode.Size = New System.Drawing.Size(121, 21)
        Me.cbxReadMode.TabIndex = 14
        'gbxPresentation
        Me.gbxPresentation.Controls.Add(Me.rbTextKey)
        Me.gbxPresentation.Controls.Add(Me.rbKeyText)
        Me.gbxPresentation.Controls.Add(Me.rbKey)
        Me.gbxPresentation.Controls.Add(Me.rbText)
        Me.gbxPresentation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxPresentation.Location = New System.Drawing.Point(160, 56)
        Me.gbxPresentation.Name = "gbxPresentation"
        Me.gbxPresentation.Size = New System.Drawing.Size(152, 128)
        Me.gbxPresentation.TabIndex = 12
        Me.gbxPresentation.TabStop = False
        Me.gbxPresentation.Text = "Presentation"
        'rbTextKey
        Me.rbTextKey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbTextKey.Location = New System.Drawing.Point(16, 96)
        Me.rbTextKey.Name = "rbTextKey"
        Me.rbTextKey.TabIndex = 3
        Me.rbTextKey.Text = "Text Key"
        'rbKeyText
        Me.rbKeyText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbKeyText.Location = New System.Drawing.Point(16, 72)
        Me.rbKeyText.Name = "rbKeyText"
        Me.rbKeyText.TabIndex = 2
        Me.rbKeyText.Text = "Key Text"
        'rbKey
        Me.rbKey.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbKey.Location = New System.Drawing.Point(16, 48)
        Me.rbKey.Name = "rbKey"
        Me.rbKey.TabIndex = 1
        Me.rbKey.Text = "Key"
        'rbText
        Me.rbText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbText.Location = New System.Drawing.Point(16, 24)
        Me.rbText.Name = "rbText"
        Me.rbText.TabIndex = 0
        Me.rbText.Text = "Text"
        'gbxTextType
        Me.gbxTextType.Controls.Add(Me.rbLong)
        Me.gbxTextType.Controls.Add(Me.rbMiddle)
        Me.gbxTextType.Controls.Add(Me.rbShort)
        Me.gbxTextType.Controls.Add(Me.rbDefault)
        Me.gbxTextType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxTextType.Location = New System.Drawing.Point(8, 56)
        Me.gbxTextType.Name = "gbxTextType"
        Me.gbxTextType.Size = New System.Drawing.Size(144, 128)
        Me.gbxTextType.TabIndex = 11
        Me.gbxTextType.TabStop = False
        Me.gbxTextType.Text = "Text Type"
        'rbLong
        Me.rbLong.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbLong.Location = New System.Drawing.Point(16, 96)
        Me.rbLong.Name = "rbLong"
        Me.rbLong.TabIndex = 3
        Me.rbLong.Text = "Long Text"
        'rbMiddle
        Me.rbMiddle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbMiddle.Location = New System.Drawing.Point(16, 72)
        Me.rbMiddle.Name = "rbMiddle"
        Me.rbMiddle.TabIndex = 2
        Me.rbMiddle.Text = "Middle Text"
        'rbShort
        Me.rbShort.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbShort.Location = New System.Drawing.Point(16, 48)
        Me.rbShort.Name = "rbShort"
        Me.rbShort.TabIndex = 1
        Me.rbShort.Text = "Short Text"
        'rbDefault
        Me.rbDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rbDefault.Location = New System.Drawing.Point(16, 24)
        Me.rbDefault.Name = "rbDefault"
        Me.rbDefault.TabIndex = 0
        Me.rbDefault.Text = "Default"
        'lblDimension
        Me.lblDimension.Location = New System.Drawing.Point(8, 8)
        Me.lblDimension.Name = "lblDimension"
        Me.lblDimension.Size = New System.Drawing.Size(100, 18)
        Me.lblDimension.TabIndex = 9
        Me.lblDimension.Text = "Dimension"
        'cbxDimension
        Me.cbxDimension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxDimension.Location = New System.Drawing.Point(8, 26)
        Me.cbxDimension.Name = "cbxDimension"
        Me.cbxDimension.Size = New System.Drawing.Size(100, 21)
        Me.cbxDimension.TabIndex = 10
        'tabTargetDP
        Me.tabTargetDP.Controls.Add(Me.utlTargetDataProviderDisplay)
        Me.tabTargetDP.Location = New System.Drawing.Point(4, 22)
        Me.tabTargetDP.Name = "tabTargetDP"
        Me.tabTargetDP.Size = New System.Drawing.Size(320, 214)
        Me.tabTargetDP.TabIndex = 3
        Me.tabTargetDP.Text = "Target dataprovider"
        'utlTargetDataProviderDisplay
        Me.utlTargetDataProviderDisplay.Location = New System.Drawing.Point(24, 32)
        Me.utlTargetDataProviderDisplay.Name = "utlTargetDataProviderDisplay"
        Me.utlTargetDataProviderDisplay.Size = New System.Drawing.Size(304, 150)
        Me.utlTargetDataProviderDisplay.TabIndex = 3
        'cmdTechnicalNames
        Me.cmdTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTechnicalNames.Location = New System.Drawing.Point(8, 296)
        Me.cmdTechnicalNames.Name = "cmdTechnicalNames"
        Me.cmdTechnicalNames.Size = New System.Drawing.Size(22, 22)
        Me.cmdTechnicalNames.TabIndex = 1
        'lblVariables
        Me.lblVariables.Location = New System.Drawing.Point(8, 8)
        Me.lblVariables.Name = "lblVariables"
        Me.lblVariables.Size = New System.Drawing.Size(304, 200)
        Me.lblVariables.TabIndex = 29
        'BExItemRadioProperties
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(346, 328)
        Me.Controls.Add(Me.cmdTechnicalNames)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txbItemName)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblItemName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemRadioProperties"
        Me.Text = "Item Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabDimension.ResumeLayout(False)
        CType(Me.nupDisplayValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbxPresentation.ResumeLayout(False)
        Me.gbxTextType.ResumeLayout(False)
        Me.tabTargetDP.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ttpRadioProperty As System.Windows.Forms.ToolTip
    Friend WithEvents cmdTechnicalNames As System.Windows.Forms.Button
    Friend WithEvents nupDisplayValues As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblMaxDisplayValue As System.Windows.Forms.Label
    Friend WithEvents hlpRadio As System.Windows.Forms.HelpProvider
    Friend WithEvents lblVariables As System.Windows.Forms.Label

End Class
