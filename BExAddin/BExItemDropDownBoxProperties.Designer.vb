Partial Public Class BExItemDropDownBoxProperties
  Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

  Private components As System.ComponentModel.IContainer

  Friend WithEvents lblDimension As Label
  Private WithEvents pRangeDisplay As BExRangeDisplay
  Friend WithEvents rbShort As RadioButton
  Friend WithEvents rbMiddle As RadioButton
  Friend WithEvents rbKey As RadioButton
  Friend WithEvents rbKeyText As RadioButton
  Friend WithEvents rbText As RadioButton
  Private WithEvents cmdOkay As Button
  Friend WithEvents gbxTextType As GroupBox
  Private WithEvents tbxItemName As TextBox
  Friend WithEvents rbTextKey As RadioButton
  Friend WithEvents cbxDimension As ComboBox
  Friend WithEvents gbxPresentation As GroupBox
  Private WithEvents tabGeneral As TabPage
  Private WithEvents pTargetDataProviderDisplay As BExTargetDataProviderDisplay
  Private WithEvents cbxDisplayLabel As CheckBox
  Private WithEvents tabDimension As TabPage
  Private WithEvents pDataProviderDisplay As BExDataProviderDisplay
  Friend WithEvents ttpDropDownProperties As ToolTip
  Private WithEvents tabTargetDP As TabPage
  Friend WithEvents hlpDropDown As HelpProvider
  Friend WithEvents lblReadMode As Label
  Private WithEvents TabControl1 As TabControl
  Friend WithEvents rbLong As RadioButton
  Friend WithEvents rbDefault As System.Windows.Forms.RadioButton
  Private WithEvents lblItemName As Label
  Friend WithEvents cbxReadMode As ComboBox
  Friend WithEvents cmdTechnicalNames As Button
  Friend WithEvents lblVariables As Label
  Private WithEvents cmdCancel As System.Windows.Forms.Button

  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemDropDownBoxProperties))
    Me.lblItemName = New System.Windows.Forms.Label
    Me.cmdCancel = New System.Windows.Forms.Button
    Me.cmdOkay = New System.Windows.Forms.Button
    Me.tbxItemName = New System.Windows.Forms.TextBox
    Me.TabControl1 = New System.Windows.Forms.TabControl
    Me.tabGeneral = New System.Windows.Forms.TabPage
    Me.cbxDisplayLabel = New System.Windows.Forms.CheckBox
    Me.pRangeDisplay = New dramevel.bi.et.analyzer.addin.BExRangeDisplay
    Me.pDataProviderDisplay = New dramevel.bi.et.analyzer.addin.BExDataProviderDisplay
    Me.tabDimension = New System.Windows.Forms.TabPage
    Me.cbxDimension = New System.Windows.Forms.ComboBox
    Me.lblDimension = New System.Windows.Forms.Label
    Me.gbxTextType = New System.Windows.Forms.GroupBox
    Me.rbLong = New System.Windows.Forms.RadioButton
    Me.rbMiddle = New System.Windows.Forms.RadioButton
    Me.rbShort = New System.Windows.Forms.RadioButton
    Me.rbDefault = New System.Windows.Forms.RadioButton
    Me.cbxReadMode = New System.Windows.Forms.ComboBox
    Me.gbxPresentation = New System.Windows.Forms.GroupBox
    Me.rbTextKey = New System.Windows.Forms.RadioButton
    Me.rbKeyText = New System.Windows.Forms.RadioButton
    Me.rbKey = New System.Windows.Forms.RadioButton
    Me.rbText = New System.Windows.Forms.RadioButton
    Me.lblReadMode = New System.Windows.Forms.Label
    Me.lblVariables = New System.Windows.Forms.Label
    Me.tabTargetDP = New System.Windows.Forms.TabPage
    Me.pTargetDataProviderDisplay = New dramevel.bi.et.analyzer.addin.BExTargetDataProviderDisplay
    Me.ttpDropDownProperties = New System.Windows.Forms.ToolTip(Me.components)
    Me.cmdTechnicalNames = New System.Windows.Forms.Button
    Me.hlpDropDown = New System.Windows.Forms.HelpProvider
    Me.TabControl1.SuspendLayout()
    Me.tabGeneral.SuspendLayout()
    Me.tabDimension.SuspendLayout()
    Me.gbxTextType.SuspendLayout()
    Me.gbxPresentation.SuspendLayout()
    Me.tabTargetDP.SuspendLayout()
    Me.SuspendLayout()
    '
    'lblItemName
    '
    Me.lblItemName.Location = New System.Drawing.Point(8, 8)
    Me.lblItemName.Name = "lblItemName"
    Me.lblItemName.Size = New System.Drawing.Size(128, 18)
    Me.lblItemName.TabIndex = 0
    Me.lblItemName.Text = "Dropdown Box Name"
    '
    'cmdCancel
    '
    Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdCancel.Location = New System.Drawing.Point(272, 272)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
    Me.cmdCancel.TabIndex = 3
    Me.cmdCancel.Text = "Cancel"
    '
    'cmdOkay
    '
    Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cmdOkay.Location = New System.Drawing.Point(184, 272)
    Me.cmdOkay.Name = "cmdOkay"
    Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
    Me.cmdOkay.TabIndex = 2
    Me.cmdOkay.Text = "Ok"
    '
    'tbxItemName
    '
    Me.tbxItemName.Location = New System.Drawing.Point(8, 26)
    Me.tbxItemName.Name = "tbxItemName"
    Me.tbxItemName.ReadOnly = True
    Me.tbxItemName.TabIndex = 5
    Me.tbxItemName.Text = ""
    '
    'TabControl1
    '
    Me.TabControl1.Controls.Add(Me.tabGeneral)
    Me.TabControl1.Controls.Add(Me.tabDimension)
    Me.TabControl1.Controls.Add(Me.tabTargetDP)
    Me.TabControl1.Location = New System.Drawing.Point(8, 48)
    Me.TabControl1.Name = "TabControl1"
    Me.TabControl1.SelectedIndex = 0
    Me.TabControl1.Size = New System.Drawing.Size(344, 220)
    Me.TabControl1.TabIndex = 0
    '
    'tabGeneral
    '
    Me.tabGeneral.Controls.Add(Me.cbxDisplayLabel)
    Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
    Me.tabGeneral.Controls.Add(Me.pDataProviderDisplay)
    Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
    Me.tabGeneral.Name = "tabGeneral"
    Me.tabGeneral.Size = New System.Drawing.Size(336, 194)
    Me.tabGeneral.TabIndex = 0
    Me.tabGeneral.Text = "General"
    '
    'cbxDisplayLabel
    '
    Me.cbxDisplayLabel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxDisplayLabel.Location = New System.Drawing.Point(8, 104)
    Me.cbxDisplayLabel.Name = "cbxDisplayLabel"
    Me.cbxDisplayLabel.TabIndex = 2
    Me.cbxDisplayLabel.Text = "Display Label"
    '
    'pRangeDisplay
    '
    Me.pRangeDisplay.Location = New System.Drawing.Point(8, 56)
    Me.pRangeDisplay.Name = "pRangeDisplay"
    Me.pRangeDisplay.Size = New System.Drawing.Size(104, 40)
    Me.pRangeDisplay.TabIndex = 1
    '
    'pDataProviderDisplay
    '
    Me.pDataProviderDisplay.DataProviderName = ""
    Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
    Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
    Me.pDataProviderDisplay.Size = New System.Drawing.Size(232, 48)
    Me.pDataProviderDisplay.TabIndex = 0
    '
    'tabDimension
    '
    Me.tabDimension.Controls.Add(Me.cbxDimension)
    Me.tabDimension.Controls.Add(Me.lblDimension)
    Me.tabDimension.Controls.Add(Me.gbxTextType)
    Me.tabDimension.Controls.Add(Me.cbxReadMode)
    Me.tabDimension.Controls.Add(Me.gbxPresentation)
    Me.tabDimension.Controls.Add(Me.lblReadMode)
    Me.tabDimension.Controls.Add(Me.lblVariables)
    Me.tabDimension.Location = New System.Drawing.Point(4, 22)
    Me.tabDimension.Name = "tabDimension"
    Me.tabDimension.Size = New System.Drawing.Size(336, 194)
    Me.tabDimension.TabIndex = 1
    Me.tabDimension.Text = "Dimensions"
    '
    'cbxDimension
    '
    Me.cbxDimension.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbxDimension.Location = New System.Drawing.Point(8, 30)
    Me.cbxDimension.Name = "cbxDimension"
    Me.cbxDimension.Size = New System.Drawing.Size(100, 21)
    Me.cbxDimension.TabIndex = 20
    '
    'lblDimension
    '
    Me.lblDimension.Location = New System.Drawing.Point(8, 12)
    Me.lblDimension.Name = "lblDimension"
    Me.lblDimension.Size = New System.Drawing.Size(100, 17)
    Me.lblDimension.TabIndex = 19
    Me.lblDimension.Text = "Dimension"
    '
    'gbxTextType
    '
    Me.gbxTextType.Controls.Add(Me.rbLong)
    Me.gbxTextType.Controls.Add(Me.rbMiddle)
    Me.gbxTextType.Controls.Add(Me.rbShort)
    Me.gbxTextType.Controls.Add(Me.rbDefault)
    Me.gbxTextType.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.gbxTextType.Location = New System.Drawing.Point(8, 59)
    Me.gbxTextType.Name = "gbxTextType"
    Me.gbxTextType.Size = New System.Drawing.Size(144, 125)
    Me.gbxTextType.TabIndex = 21
    Me.gbxTextType.TabStop = False
    Me.gbxTextType.Text = "Text Type"
    '
    'rbLong
    '
    Me.rbLong.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbLong.Location = New System.Drawing.Point(16, 96)
    Me.rbLong.Name = "rbLong"
    Me.rbLong.TabIndex = 3
    Me.rbLong.Text = "Long Text"
    '
    'rbMiddle
    '
    Me.rbMiddle.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbMiddle.Location = New System.Drawing.Point(16, 72)
    Me.rbMiddle.Name = "rbMiddle"
    Me.rbMiddle.TabIndex = 2
    Me.rbMiddle.Text = "Middle Text"
    '
    'rbShort
    '
    Me.rbShort.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbShort.Location = New System.Drawing.Point(16, 48)
    Me.rbShort.Name = "rbShort"
    Me.rbShort.TabIndex = 1
    Me.rbShort.Text = "Short Text"
    '
    'rbDefault
    '
    Me.rbDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbDefault.Location = New System.Drawing.Point(16, 24)
    Me.rbDefault.Name = "rbDefault"
    Me.rbDefault.TabIndex = 0
    Me.rbDefault.Text = "Default"
    '
    'cbxReadMode
    '
    Me.cbxReadMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cbxReadMode.Location = New System.Drawing.Point(176, 30)
    Me.cbxReadMode.Name = "cbxReadMode"
    Me.cbxReadMode.Size = New System.Drawing.Size(121, 21)
    Me.cbxReadMode.TabIndex = 24
    '
    'gbxPresentation
    '
    Me.gbxPresentation.Controls.Add(Me.rbTextKey)
    Me.gbxPresentation.Controls.Add(Me.rbKeyText)
    Me.gbxPresentation.Controls.Add(Me.rbKey)
    Me.gbxPresentation.Controls.Add(Me.rbText)
    Me.gbxPresentation.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.gbxPresentation.Location = New System.Drawing.Point(176, 59)
    Me.gbxPresentation.Name = "gbxPresentation"
    Me.gbxPresentation.Size = New System.Drawing.Size(152, 125)
    Me.gbxPresentation.TabIndex = 22
    Me.gbxPresentation.TabStop = False
    Me.gbxPresentation.Text = "Display"
    '
    'rbTextKey
    '
    Me.rbTextKey.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbTextKey.Location = New System.Drawing.Point(16, 96)
    Me.rbTextKey.Name = "rbTextKey"
    Me.rbTextKey.TabIndex = 3
    Me.rbTextKey.Text = "Text Key"
    '
    'rbKeyText
    '
    Me.rbKeyText.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbKeyText.Location = New System.Drawing.Point(16, 72)
    Me.rbKeyText.Name = "rbKeyText"
    Me.rbKeyText.TabIndex = 2
    Me.rbKeyText.Text = "Key Text"
    '
    'rbKey
    '
    Me.rbKey.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbKey.Location = New System.Drawing.Point(16, 48)
    Me.rbKey.Name = "rbKey"
    Me.rbKey.TabIndex = 1
    Me.rbKey.Text = "Key"
    '
    'rbText
    '
    Me.rbText.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.rbText.Location = New System.Drawing.Point(16, 24)
    Me.rbText.Name = "rbText"
    Me.rbText.TabIndex = 0
    Me.rbText.Text = "Text"
    '
    'lblReadMode
    '
    Me.lblReadMode.Location = New System.Drawing.Point(176, 11)
    Me.lblReadMode.Name = "lblReadMode"
    Me.lblReadMode.Size = New System.Drawing.Size(100, 18)
    Me.lblReadMode.TabIndex = 23
    Me.lblReadMode.Text = "Read Mode"
    '
    'lblVariables
    '
    Me.lblVariables.Location = New System.Drawing.Point(8, 16)
    Me.lblVariables.Name = "lblVariables"
    Me.lblVariables.Size = New System.Drawing.Size(320, 176)
    Me.lblVariables.TabIndex = 25
    '
    'tabTargetDP
    '
    Me.tabTargetDP.Controls.Add(Me.pTargetDataProviderDisplay)
    Me.tabTargetDP.Location = New System.Drawing.Point(4, 22)
    Me.tabTargetDP.Name = "tabTargetDP"
    Me.tabTargetDP.Size = New System.Drawing.Size(336, 194)
    Me.tabTargetDP.TabIndex = 2
    Me.tabTargetDP.Text = "TargetDataProvider"
    '
    'pTargetDataProviderDisplay
    '
    Me.pTargetDataProviderDisplay.Location = New System.Drawing.Point(0, 0)
    Me.pTargetDataProviderDisplay.Name = "pTargetDataProviderDisplay"
    Me.pTargetDataProviderDisplay.Size = New System.Drawing.Size(352, 216)
    Me.pTargetDataProviderDisplay.TabIndex = 0
    '
    'cmdTechnicalNames
    '
    Me.cmdTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.cmdTechnicalNames.Location = New System.Drawing.Point(8, 272)
    Me.cmdTechnicalNames.Name = "cmdTechnicalNames"
    Me.cmdTechnicalNames.Size = New System.Drawing.Size(22, 22)
    Me.cmdTechnicalNames.TabIndex = 1
    '
    'BExItemDropDownBoxProperties
    '
    Me.AcceptButton = Me.cmdOkay
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.cmdCancel
    Me.ClientSize = New System.Drawing.Size(358, 301)
    Me.Controls.Add(Me.cmdTechnicalNames)
    Me.Controls.Add(Me.TabControl1)
    Me.Controls.Add(Me.tbxItemName)
    Me.Controls.Add(Me.cmdOkay)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.lblItemName)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.HelpButton = True
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "BExItemDropDownBoxProperties"
    Me.Text = "Dropdown Box Properties"
    Me.TabControl1.ResumeLayout(False)
    Me.tabGeneral.ResumeLayout(False)
    Me.tabDimension.ResumeLayout(False)
    Me.gbxTextType.ResumeLayout(False)
    Me.gbxPresentation.ResumeLayout(False)
    Me.tabTargetDP.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

#End Region

End Class
