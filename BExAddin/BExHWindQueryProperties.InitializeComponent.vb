Partial Friend NotInheritable Class BExHWindQueryProperties
	Inherits System.Windows.Forms.Form


	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHWindQueryProperties))
		Me.btnCancel = New System.Windows.Forms.Button
		Me.btnOk = New System.Windows.Forms.Button
		Me.btnTechnicalNames = New System.Windows.Forms.Button
		Me.tbpDataFormatting = New System.Windows.Forms.TabPage
		Me.cmbUniversalHierarchyRows = New System.Windows.Forms.ComboBox
		Me.cmbUniversalHierarchyColumns = New System.Windows.Forms.ComboBox
		Me.chkUniversalHierarchyRows = New System.Windows.Forms.CheckBox
		Me.chkUniversalHierarchyColumns = New System.Windows.Forms.CheckBox
		Me.rdbOlapView = New System.Windows.Forms.RadioButton
		Me.lblPresentTheDataIn = New System.Windows.Forms.Label
		Me.rdbTabularView = New System.Windows.Forms.RadioButton
		Me.tbpPresentationOptions = New System.Windows.Forms.TabPage
		Me.cmbResultPositionColumns = New System.Windows.Forms.ComboBox
		Me.lblResultPositionColumns = New System.Windows.Forms.Label
		Me.tbxZeroPresentation = New System.Windows.Forms.TextBox
		Me.cmbZeroDisplay = New System.Windows.Forms.ComboBox
		Me.cmbSignDisplay = New System.Windows.Forms.ComboBox
		Me.cmbResultPositionRows = New System.Windows.Forms.ComboBox
		Me.lblDisplayOfZeros = New System.Windows.Forms.Label
		Me.lblShowZerosAs = New System.Windows.Forms.Label
		Me.lblDisplayOfSigns = New System.Windows.Forms.Label
		Me.lblResultPositionRows = New System.Windows.Forms.Label
		Me.tbpDisplayOptions = New System.Windows.Forms.TabPage
		Me.cbxAllowInput = New System.Windows.Forms.CheckBox
		Me.cbkDisplayDocumentsOnMasterData = New System.Windows.Forms.CheckBox
		Me.cbkSuppressRepeatedKeyValues = New System.Windows.Forms.CheckBox
		Me.cbkDisplayScalingFactors = New System.Windows.Forms.CheckBox
		Me.cbkDisplayDocumentsOnMetaData = New System.Windows.Forms.CheckBox
		Me.cbkDisplayDocumentsOnData = New System.Windows.Forms.CheckBox
		Me.tbctrlProperties = New System.Windows.Forms.TabControl
		Me.tbpNavigationState = New System.Windows.Forms.TabPage
		Me.btnMoveUpTotalColumns = New System.Windows.Forms.Button
		Me.btnMoveDownTotalColumns = New System.Windows.Forms.Button
		Me.btnMoveUpTotalRows = New System.Windows.Forms.Button
		Me.btnMoveDownTotalRows = New System.Windows.Forms.Button
		Me.btnMoveDownTotalSlicer = New System.Windows.Forms.Button
		Me.btnMoveUpTotalSlicer = New System.Windows.Forms.Button
		Me.lblSlicerLabel = New System.Windows.Forms.Label
		Me.lbxSlicer = New System.Windows.Forms.ListBox
		Me.ctmNavigation = New System.Windows.Forms.ContextMenu
		Me.lblRowsLabel = New System.Windows.Forms.Label
		Me.lbxRows = New System.Windows.Forms.ListBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.lbxColumns = New System.Windows.Forms.ListBox
		Me.lblColumns = New System.Windows.Forms.Label
		Me.lblRows = New System.Windows.Forms.Label
		Me.lblSlicer = New System.Windows.Forms.Label
		Me.btnMoveDownColumns = New System.Windows.Forms.Button
		Me.btnMoveUpColumns = New System.Windows.Forms.Button
		Me.btnMoveRowToCol = New System.Windows.Forms.Button
		Me.btnMoveColToRow = New System.Windows.Forms.Button
		Me.btnMoveSlicerToRow = New System.Windows.Forms.Button
		Me.btnMoveRowToSlicer = New System.Windows.Forms.Button
		Me.btnMoveDownRows = New System.Windows.Forms.Button
		Me.btnMoveUpRows = New System.Windows.Forms.Button
		Me.btnMoveDownSlicer = New System.Windows.Forms.Button
		Me.btnMoveUpSlicer = New System.Windows.Forms.Button
		Me.tbpCurrencyConversion = New System.Windows.Forms.TabPage
		Me.rdbConvertAsDefinedInQD = New System.Windows.Forms.RadioButton
		Me.cbxConsiderQueryDefintion = New System.Windows.Forms.CheckBox
		Me.cmbTranslations = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.cmbCurrencies = New System.Windows.Forms.ComboBox
		Me.rdbConvertToCurrency = New System.Windows.Forms.RadioButton
		Me.rdbShowOriginalCurrency = New System.Windows.Forms.RadioButton
		Me.tbpZeroSuppression = New System.Windows.Forms.TabPage
		Me.cbkApplyToStructure2 = New System.Windows.Forms.CheckBox
		Me.cbkApplyToStructure1 = New System.Windows.Forms.CheckBox
		Me.cmbZeroSuppressionApplyTo = New System.Windows.Forms.ComboBox
		Me.lblZeroSuppressionApplyTo = New System.Windows.Forms.Label
		Me.lblZeroSuppression = New System.Windows.Forms.Label
		Me.cmbZeroSuppression = New System.Windows.Forms.ComboBox
		Me.tbpProperties = New System.Windows.Forms.TabPage
		Me.chkEditable = New System.Windows.Forms.CheckBox
		Me.tbxLastChangedBy = New System.Windows.Forms.TextBox
		Me.tbxChangedAt = New System.Windows.Forms.TextBox
		Me.tbxOwner = New System.Windows.Forms.TextBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.DataGridTextBoxColumn1 = New System.Windows.Forms.DataGridTextBoxColumn
		Me.DataGridTextBoxColumn2 = New System.Windows.Forms.DataGridTextBoxColumn
		Me.DataGridTextBoxColumn3 = New System.Windows.Forms.DataGridTextBoxColumn
		Me.ttpLocalQueryProp = New System.Windows.Forms.ToolTip(Me.components)
		Me.hlpQueryProperties = New System.Windows.Forms.HelpProvider
		Me.tbpDataFormatting.SuspendLayout()
		Me.tbpPresentationOptions.SuspendLayout()
		Me.tbpDisplayOptions.SuspendLayout()
		Me.tbctrlProperties.SuspendLayout()
		Me.tbpNavigationState.SuspendLayout()
		Me.tbpCurrencyConversion.SuspendLayout()
		Me.tbpZeroSuppression.SuspendLayout()
		Me.tbpProperties.SuspendLayout()
		Me.SuspendLayout()
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCancel.Location = New System.Drawing.Point(720, 248)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 22)
		Me.btnCancel.TabIndex = 15
		Me.btnCancel.Text = "Cancel"
		'
		'btnOk
		'
		Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnOk.Location = New System.Drawing.Point(632, 248)
		Me.btnOk.Name = "btnOk"
		Me.btnOk.Size = New System.Drawing.Size(80, 22)
		Me.btnOk.TabIndex = 14
		Me.btnOk.Text = "OK"
		'
		'btnTechnicalNames
		'
		Me.btnTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnTechnicalNames.Image = CType(resources.GetObject("btnTechnicalNames.Image"), System.Drawing.Image)
		Me.btnTechnicalNames.Location = New System.Drawing.Point(8, 248)
		Me.btnTechnicalNames.Name = "btnTechnicalNames"
		Me.btnTechnicalNames.Size = New System.Drawing.Size(22, 22)
		Me.btnTechnicalNames.TabIndex = 13
		'
		'tbpDataFormatting
		'
		Me.tbpDataFormatting.Controls.Add(Me.cmbUniversalHierarchyRows)
		Me.tbpDataFormatting.Controls.Add(Me.cmbUniversalHierarchyColumns)
		Me.tbpDataFormatting.Controls.Add(Me.chkUniversalHierarchyRows)
		Me.tbpDataFormatting.Controls.Add(Me.chkUniversalHierarchyColumns)
		Me.tbpDataFormatting.Controls.Add(Me.rdbOlapView)
		Me.tbpDataFormatting.Controls.Add(Me.lblPresentTheDataIn)
		Me.tbpDataFormatting.Controls.Add(Me.rdbTabularView)
		Me.tbpDataFormatting.Location = New System.Drawing.Point(4, 22)
		Me.tbpDataFormatting.Name = "tbpDataFormatting"
		Me.tbpDataFormatting.Size = New System.Drawing.Size(784, 206)
		Me.tbpDataFormatting.TabIndex = 0
		Me.tbpDataFormatting.Text = "Data formatting "
		'
		'cmbUniversalHierarchyRows
		'
		Me.cmbUniversalHierarchyRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbUniversalHierarchyRows.Location = New System.Drawing.Point(56, 152)
		Me.cmbUniversalHierarchyRows.Name = "cmbUniversalHierarchyRows"
		Me.cmbUniversalHierarchyRows.Size = New System.Drawing.Size(248, 21)
		Me.cmbUniversalHierarchyRows.TabIndex = 6
		'
		'cmbUniversalHierarchyColumns
		'
		Me.cmbUniversalHierarchyColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbUniversalHierarchyColumns.Location = New System.Drawing.Point(56, 104)
		Me.cmbUniversalHierarchyColumns.Name = "cmbUniversalHierarchyColumns"
		Me.cmbUniversalHierarchyColumns.Size = New System.Drawing.Size(248, 21)
		Me.cmbUniversalHierarchyColumns.TabIndex = 4
		'
		'chkUniversalHierarchyRows
		'
		Me.chkUniversalHierarchyRows.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkUniversalHierarchyRows.Location = New System.Drawing.Point(32, 128)
		Me.chkUniversalHierarchyRows.Name = "chkUniversalHierarchyRows"
		Me.chkUniversalHierarchyRows.Size = New System.Drawing.Size(264, 16)
		Me.chkUniversalHierarchyRows.TabIndex = 5
		Me.chkUniversalHierarchyRows.Text = "display the rows hierarchically and expand till"
		'
		'chkUniversalHierarchyColumns
		'
		Me.chkUniversalHierarchyColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkUniversalHierarchyColumns.Location = New System.Drawing.Point(32, 80)
		Me.chkUniversalHierarchyColumns.Name = "chkUniversalHierarchyColumns"
		Me.chkUniversalHierarchyColumns.Size = New System.Drawing.Size(280, 24)
		Me.chkUniversalHierarchyColumns.TabIndex = 3
		Me.chkUniversalHierarchyColumns.Text = "display the columns hierarchically, and expand till"
		'
		'rdbOlapView
		'
		Me.rdbOlapView.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rdbOlapView.Location = New System.Drawing.Point(16, 56)
		Me.rdbOlapView.Name = "rdbOlapView"
		Me.rdbOlapView.Size = New System.Drawing.Size(192, 24)
		Me.rdbOlapView.TabIndex = 2
		Me.rdbOlapView.Text = "multidimensional view"
		'
		'lblPresentTheDataIn
		'
		Me.lblPresentTheDataIn.Location = New System.Drawing.Point(8, 8)
		Me.lblPresentTheDataIn.Name = "lblPresentTheDataIn"
		Me.lblPresentTheDataIn.Size = New System.Drawing.Size(104, 24)
		Me.lblPresentTheDataIn.TabIndex = 1
		Me.lblPresentTheDataIn.Text = "Present the data in"
		'
		'rdbTabularView
		'
		Me.rdbTabularView.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rdbTabularView.Location = New System.Drawing.Point(16, 32)
		Me.rdbTabularView.Name = "rdbTabularView"
		Me.rdbTabularView.Size = New System.Drawing.Size(176, 24)
		Me.rdbTabularView.TabIndex = 1
		Me.rdbTabularView.Text = "tabular view"
		'
		'tbpPresentationOptions
		'
		Me.tbpPresentationOptions.Controls.Add(Me.cmbResultPositionColumns)
		Me.tbpPresentationOptions.Controls.Add(Me.lblResultPositionColumns)
		Me.tbpPresentationOptions.Controls.Add(Me.tbxZeroPresentation)
		Me.tbpPresentationOptions.Controls.Add(Me.cmbZeroDisplay)
		Me.tbpPresentationOptions.Controls.Add(Me.cmbSignDisplay)
		Me.tbpPresentationOptions.Controls.Add(Me.cmbResultPositionRows)
		Me.tbpPresentationOptions.Controls.Add(Me.lblDisplayOfZeros)
		Me.tbpPresentationOptions.Controls.Add(Me.lblShowZerosAs)
		Me.tbpPresentationOptions.Controls.Add(Me.lblDisplayOfSigns)
		Me.tbpPresentationOptions.Controls.Add(Me.lblResultPositionRows)
		Me.tbpPresentationOptions.Location = New System.Drawing.Point(4, 22)
		Me.tbpPresentationOptions.Name = "tbpPresentationOptions"
		Me.tbpPresentationOptions.Size = New System.Drawing.Size(784, 206)
		Me.tbpPresentationOptions.TabIndex = 1
		Me.tbpPresentationOptions.Text = "Presentation options"
		'
		'cmbResultPositionColumns
		'
		Me.cmbResultPositionColumns.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbResultPositionColumns.Items.AddRange(New Object() {"bottom/right", "top/left", "bottom/left", "top/right"})
		Me.cmbResultPositionColumns.Location = New System.Drawing.Point(192, 26)
		Me.cmbResultPositionColumns.Name = "cmbResultPositionColumns"
		Me.cmbResultPositionColumns.Size = New System.Drawing.Size(150, 21)
		Me.cmbResultPositionColumns.TabIndex = 4
		'
		'lblResultPositionColumns
		'
		Me.lblResultPositionColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblResultPositionColumns.Location = New System.Drawing.Point(192, 8)
		Me.lblResultPositionColumns.Name = "lblResultPositionColumns"
		Me.lblResultPositionColumns.Size = New System.Drawing.Size(160, 18)
		Me.lblResultPositionColumns.TabIndex = 10
		Me.lblResultPositionColumns.Text = "Result position of the columns"
		'
		'tbxZeroPresentation
		'
		Me.tbxZeroPresentation.Location = New System.Drawing.Point(8, 116)
		Me.tbxZeroPresentation.Name = "tbxZeroPresentation"
		Me.tbxZeroPresentation.Size = New System.Drawing.Size(150, 20)
		Me.tbxZeroPresentation.TabIndex = 3
		Me.tbxZeroPresentation.Text = ""
		'
		'cmbZeroDisplay
		'
		Me.cmbZeroDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbZeroDisplay.Items.AddRange(New Object() {"with currency/unit", "without currency/unit", "as empty cell", "show zeros as"})
		Me.cmbZeroDisplay.Location = New System.Drawing.Point(192, 69)
		Me.cmbZeroDisplay.Name = "cmbZeroDisplay"
		Me.cmbZeroDisplay.Size = New System.Drawing.Size(150, 21)
		Me.cmbZeroDisplay.TabIndex = 5
		'
		'cmbSignDisplay
		'
		Me.cmbSignDisplay.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSignDisplay.Items.AddRange(New Object() {"-5", "5-", "(5)", ""})
		Me.cmbSignDisplay.Location = New System.Drawing.Point(8, 69)
		Me.cmbSignDisplay.Name = "cmbSignDisplay"
		Me.cmbSignDisplay.Size = New System.Drawing.Size(150, 21)
		Me.cmbSignDisplay.TabIndex = 2
		'
		'cmbResultPositionRows
		'
		Me.cmbResultPositionRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbResultPositionRows.Items.AddRange(New Object() {"bottom/right", "top/left", "bottom/left", "top/right"})
		Me.cmbResultPositionRows.Location = New System.Drawing.Point(8, 26)
		Me.cmbResultPositionRows.Name = "cmbResultPositionRows"
		Me.cmbResultPositionRows.Size = New System.Drawing.Size(150, 21)
		Me.cmbResultPositionRows.TabIndex = 1
		'
		'lblDisplayOfZeros
		'
		Me.lblDisplayOfZeros.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblDisplayOfZeros.Location = New System.Drawing.Point(192, 53)
		Me.lblDisplayOfZeros.Name = "lblDisplayOfZeros"
		Me.lblDisplayOfZeros.Size = New System.Drawing.Size(144, 16)
		Me.lblDisplayOfZeros.TabIndex = 4
		Me.lblDisplayOfZeros.Text = "Display of Zeros"
		'
		'lblShowZerosAs
		'
		Me.lblShowZerosAs.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblShowZerosAs.Location = New System.Drawing.Point(8, 98)
		Me.lblShowZerosAs.Name = "lblShowZerosAs"
		Me.lblShowZerosAs.Size = New System.Drawing.Size(144, 18)
		Me.lblShowZerosAs.TabIndex = 3
		Me.lblShowZerosAs.Text = "Show Zeros as"
		'
		'lblDisplayOfSigns
		'
		Me.lblDisplayOfSigns.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblDisplayOfSigns.Location = New System.Drawing.Point(8, 53)
		Me.lblDisplayOfSigns.Name = "lblDisplayOfSigns"
		Me.lblDisplayOfSigns.Size = New System.Drawing.Size(144, 16)
		Me.lblDisplayOfSigns.TabIndex = 1
		Me.lblDisplayOfSigns.Text = "Display of +/- signs"
		'
		'lblResultPositionRows
		'
		Me.lblResultPositionRows.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblResultPositionRows.Location = New System.Drawing.Point(8, 8)
		Me.lblResultPositionRows.Name = "lblResultPositionRows"
		Me.lblResultPositionRows.Size = New System.Drawing.Size(144, 18)
		Me.lblResultPositionRows.TabIndex = 0
		Me.lblResultPositionRows.Text = "Result position of the rows"
		'
		'tbpDisplayOptions
		'
		Me.tbpDisplayOptions.Controls.Add(Me.cbxAllowInput)
		Me.tbpDisplayOptions.Controls.Add(Me.cbkDisplayDocumentsOnMasterData)
		Me.tbpDisplayOptions.Controls.Add(Me.cbkSuppressRepeatedKeyValues)
		Me.tbpDisplayOptions.Controls.Add(Me.cbkDisplayScalingFactors)
		Me.tbpDisplayOptions.Controls.Add(Me.cbkDisplayDocumentsOnMetaData)
		Me.tbpDisplayOptions.Controls.Add(Me.cbkDisplayDocumentsOnData)
		Me.tbpDisplayOptions.Location = New System.Drawing.Point(4, 22)
		Me.tbpDisplayOptions.Name = "tbpDisplayOptions"
		Me.tbpDisplayOptions.Size = New System.Drawing.Size(784, 206)
		Me.tbpDisplayOptions.TabIndex = 2
		Me.tbpDisplayOptions.Text = "Display options"
		'
		'cbxAllowInput
		'
		Me.cbxAllowInput.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbxAllowInput.Location = New System.Drawing.Point(8, 136)
		Me.cbxAllowInput.Name = "cbxAllowInput"
		Me.cbxAllowInput.Size = New System.Drawing.Size(296, 16)
		Me.cbxAllowInput.TabIndex = 6
		Me.cbxAllowInput.Text = "Allow Input of Plan Values"
		'
		'cbkDisplayDocumentsOnMasterData
		'
		Me.cbkDisplayDocumentsOnMasterData.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkDisplayDocumentsOnMasterData.Location = New System.Drawing.Point(8, 88)
		Me.cbkDisplayDocumentsOnMasterData.Name = "cbkDisplayDocumentsOnMasterData"
		Me.cbkDisplayDocumentsOnMasterData.Size = New System.Drawing.Size(296, 16)
		Me.cbkDisplayDocumentsOnMasterData.TabIndex = 4
		Me.cbkDisplayDocumentsOnMasterData.Text = "Display documents on masterdata"
		'
		'cbkSuppressRepeatedKeyValues
		'
		Me.cbkSuppressRepeatedKeyValues.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkSuppressRepeatedKeyValues.Location = New System.Drawing.Point(8, 112)
		Me.cbkSuppressRepeatedKeyValues.Name = "cbkSuppressRepeatedKeyValues"
		Me.cbkSuppressRepeatedKeyValues.Size = New System.Drawing.Size(296, 16)
		Me.cbkSuppressRepeatedKeyValues.TabIndex = 5
		Me.cbkSuppressRepeatedKeyValues.Text = "Display drag and relate links"
		'
		'cbkDisplayScalingFactors
		'
		Me.cbkDisplayScalingFactors.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkDisplayScalingFactors.Location = New System.Drawing.Point(8, 16)
		Me.cbkDisplayScalingFactors.Name = "cbkDisplayScalingFactors"
		Me.cbkDisplayScalingFactors.Size = New System.Drawing.Size(296, 16)
		Me.cbkDisplayScalingFactors.TabIndex = 1
		Me.cbkDisplayScalingFactors.Text = "Display scaling factors"
		'
		'cbkDisplayDocumentsOnMetaData
		'
		Me.cbkDisplayDocumentsOnMetaData.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkDisplayDocumentsOnMetaData.Location = New System.Drawing.Point(8, 64)
		Me.cbkDisplayDocumentsOnMetaData.Name = "cbkDisplayDocumentsOnMetaData"
		Me.cbkDisplayDocumentsOnMetaData.Size = New System.Drawing.Size(288, 16)
		Me.cbkDisplayDocumentsOnMetaData.TabIndex = 3
		Me.cbkDisplayDocumentsOnMetaData.Text = "Display documents on metadata"
		'
		'cbkDisplayDocumentsOnData
		'
		Me.cbkDisplayDocumentsOnData.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkDisplayDocumentsOnData.Location = New System.Drawing.Point(8, 40)
		Me.cbkDisplayDocumentsOnData.Name = "cbkDisplayDocumentsOnData"
		Me.cbkDisplayDocumentsOnData.Size = New System.Drawing.Size(296, 16)
		Me.cbkDisplayDocumentsOnData.TabIndex = 2
		Me.cbkDisplayDocumentsOnData.Text = "Display documents on data"
		'
		'tbctrlProperties
		'
		Me.tbctrlProperties.Controls.Add(Me.tbpNavigationState)
		Me.tbctrlProperties.Controls.Add(Me.tbpDataFormatting)
		Me.tbctrlProperties.Controls.Add(Me.tbpPresentationOptions)
		Me.tbctrlProperties.Controls.Add(Me.tbpDisplayOptions)
		Me.tbctrlProperties.Controls.Add(Me.tbpCurrencyConversion)
		Me.tbctrlProperties.Controls.Add(Me.tbpZeroSuppression)
		Me.tbctrlProperties.Controls.Add(Me.tbpProperties)
		Me.tbctrlProperties.ItemSize = New System.Drawing.Size(136, 18)
		Me.tbctrlProperties.Location = New System.Drawing.Point(8, 8)
		Me.tbctrlProperties.Name = "tbctrlProperties"
		Me.tbctrlProperties.SelectedIndex = 0
		Me.tbctrlProperties.Size = New System.Drawing.Size(792, 232)
		Me.tbctrlProperties.TabIndex = 1
		'
		'tbpNavigationState
		'
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpTotalColumns)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownTotalColumns)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpTotalRows)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownTotalRows)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownTotalSlicer)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpTotalSlicer)
		Me.tbpNavigationState.Controls.Add(Me.lblSlicerLabel)
		Me.tbpNavigationState.Controls.Add(Me.lbxSlicer)
		Me.tbpNavigationState.Controls.Add(Me.lblRowsLabel)
		Me.tbpNavigationState.Controls.Add(Me.lbxRows)
		Me.tbpNavigationState.Controls.Add(Me.Label2)
		Me.tbpNavigationState.Controls.Add(Me.lbxColumns)
		Me.tbpNavigationState.Controls.Add(Me.lblColumns)
		Me.tbpNavigationState.Controls.Add(Me.lblRows)
		Me.tbpNavigationState.Controls.Add(Me.lblSlicer)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownColumns)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpColumns)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveRowToCol)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveColToRow)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveSlicerToRow)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveRowToSlicer)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownRows)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpRows)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveDownSlicer)
		Me.tbpNavigationState.Controls.Add(Me.btnMoveUpSlicer)
		Me.tbpNavigationState.Location = New System.Drawing.Point(4, 22)
		Me.tbpNavigationState.Name = "tbpNavigationState"
		Me.tbpNavigationState.Size = New System.Drawing.Size(784, 206)
		Me.tbpNavigationState.TabIndex = 4
		Me.tbpNavigationState.Text = "Navigation State"
		'
		'btnMoveUpTotalColumns
		'
		Me.btnMoveUpTotalColumns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpTotalColumns.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpTotalColumns.Location = New System.Drawing.Point(8, 180)
		Me.btnMoveUpTotalColumns.Name = "btnMoveUpTotalColumns"
		Me.btnMoveUpTotalColumns.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpTotalColumns.TabIndex = 29
		'
		'btnMoveDownTotalColumns
		'
		Me.btnMoveDownTotalColumns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownTotalColumns.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownTotalColumns.Location = New System.Drawing.Point(212, 180)
		Me.btnMoveDownTotalColumns.Name = "btnMoveDownTotalColumns"
		Me.btnMoveDownTotalColumns.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownTotalColumns.TabIndex = 28
		'
		'btnMoveUpTotalRows
		'
		Me.btnMoveUpTotalRows.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpTotalRows.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpTotalRows.Location = New System.Drawing.Point(280, 180)
		Me.btnMoveUpTotalRows.Name = "btnMoveUpTotalRows"
		Me.btnMoveUpTotalRows.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpTotalRows.TabIndex = 27
		'
		'btnMoveDownTotalRows
		'
		Me.btnMoveDownTotalRows.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownTotalRows.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownTotalRows.Location = New System.Drawing.Point(484, 180)
		Me.btnMoveDownTotalRows.Name = "btnMoveDownTotalRows"
		Me.btnMoveDownTotalRows.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownTotalRows.TabIndex = 26
		'
		'btnMoveDownTotalSlicer
		'
		Me.btnMoveDownTotalSlicer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownTotalSlicer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownTotalSlicer.Location = New System.Drawing.Point(756, 180)
		Me.btnMoveDownTotalSlicer.Name = "btnMoveDownTotalSlicer"
		Me.btnMoveDownTotalSlicer.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownTotalSlicer.TabIndex = 25
		'
		'btnMoveUpTotalSlicer
		'
		Me.btnMoveUpTotalSlicer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpTotalSlicer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpTotalSlicer.Location = New System.Drawing.Point(552, 180)
		Me.btnMoveUpTotalSlicer.Name = "btnMoveUpTotalSlicer"
		Me.btnMoveUpTotalSlicer.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpTotalSlicer.TabIndex = 24
		'
		'lblSlicerLabel
		'
		Me.lblSlicerLabel.Location = New System.Drawing.Point(552, 8)
		Me.lblSlicerLabel.Name = "lblSlicerLabel"
		Me.lblSlicerLabel.Size = New System.Drawing.Size(112, 16)
		Me.lblSlicerLabel.TabIndex = 23
		Me.lblSlicerLabel.Text = "Free Characteristics"
		'
		'lbxSlicer
		'
		Me.lbxSlicer.AllowDrop = True
		Me.lbxSlicer.ContextMenu = Me.ctmNavigation
		Me.lbxSlicer.Location = New System.Drawing.Point(552, 24)
		Me.lbxSlicer.Name = "lbxSlicer"
		Me.lbxSlicer.Size = New System.Drawing.Size(220, 147)
		Me.lbxSlicer.TabIndex = 22
		'
		'lblRowsLabel
		'
		Me.lblRowsLabel.Location = New System.Drawing.Point(280, 8)
		Me.lblRowsLabel.Name = "lblRowsLabel"
		Me.lblRowsLabel.Size = New System.Drawing.Size(112, 16)
		Me.lblRowsLabel.TabIndex = 21
		Me.lblRowsLabel.Text = "Rows"
		'
		'lbxRows
		'
		Me.lbxRows.AllowDrop = True
		Me.lbxRows.ContextMenu = Me.ctmNavigation
		Me.lbxRows.Location = New System.Drawing.Point(280, 24)
		Me.lbxRows.Name = "lbxRows"
		Me.lbxRows.Size = New System.Drawing.Size(220, 147)
		Me.lbxRows.TabIndex = 20
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(8, 8)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(112, 16)
		Me.Label2.TabIndex = 19
		Me.Label2.Text = "Columns"
		'
		'lbxColumns
		'
		Me.lbxColumns.AllowDrop = True
		Me.lbxColumns.ContextMenu = Me.ctmNavigation
		Me.lbxColumns.Location = New System.Drawing.Point(8, 24)
		Me.lbxColumns.Name = "lbxColumns"
		Me.hlpQueryProperties.SetShowHelp(Me.lbxColumns, False)
		Me.lbxColumns.Size = New System.Drawing.Size(220, 147)
		Me.lbxColumns.TabIndex = 18
		'
		'lblColumns
		'
		Me.lblColumns.Location = New System.Drawing.Point(45, 180)
		Me.lblColumns.Name = "lblColumns"
		Me.lblColumns.Size = New System.Drawing.Size(128, 16)
		Me.lblColumns.TabIndex = 17
		Me.lblColumns.Text = "Reihenfolge ändern"
		Me.lblColumns.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblRows
		'
		Me.lblRows.Location = New System.Drawing.Point(320, 180)
		Me.lblRows.Name = "lblRows"
		Me.lblRows.Size = New System.Drawing.Size(136, 16)
		Me.lblRows.TabIndex = 16
		Me.lblRows.Text = "Reihenfolge ändern"
		Me.lblRows.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblSlicer
		'
		Me.lblSlicer.Location = New System.Drawing.Point(592, 180)
		Me.lblSlicer.Name = "lblSlicer"
		Me.lblSlicer.Size = New System.Drawing.Size(120, 16)
		Me.lblSlicer.TabIndex = 15
		Me.lblSlicer.Text = "Reihenfolge ändern"
		Me.lblSlicer.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'btnMoveDownColumns
		'
		Me.btnMoveDownColumns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownColumns.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownColumns.Location = New System.Drawing.Point(192, 180)
		Me.btnMoveDownColumns.Name = "btnMoveDownColumns"
		Me.btnMoveDownColumns.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownColumns.TabIndex = 4
		'
		'btnMoveUpColumns
		'
		Me.btnMoveUpColumns.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpColumns.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpColumns.Location = New System.Drawing.Point(28, 180)
		Me.btnMoveUpColumns.Name = "btnMoveUpColumns"
		Me.btnMoveUpColumns.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpColumns.TabIndex = 3
		'
		'btnMoveRowToCol
		'
		Me.btnMoveRowToCol.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveRowToCol.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveRowToCol.Location = New System.Drawing.Point(240, 120)
		Me.btnMoveRowToCol.Name = "btnMoveRowToCol"
		Me.btnMoveRowToCol.Size = New System.Drawing.Size(22, 22)
		Me.btnMoveRowToCol.TabIndex = 2
		'
		'btnMoveColToRow
		'
		Me.btnMoveColToRow.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveColToRow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveColToRow.Location = New System.Drawing.Point(240, 88)
		Me.btnMoveColToRow.Name = "btnMoveColToRow"
		Me.btnMoveColToRow.Size = New System.Drawing.Size(22, 22)
		Me.btnMoveColToRow.TabIndex = 1
		Me.ttpLocalQueryProp.SetToolTip(Me.btnMoveColToRow, "Move selected dimension from columns to the rows")
		'
		'btnMoveSlicerToRow
		'
		Me.btnMoveSlicerToRow.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveSlicerToRow.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveSlicerToRow.Location = New System.Drawing.Point(512, 120)
		Me.btnMoveSlicerToRow.Name = "btnMoveSlicerToRow"
		Me.btnMoveSlicerToRow.Size = New System.Drawing.Size(22, 22)
		Me.btnMoveSlicerToRow.TabIndex = 7
		'
		'btnMoveRowToSlicer
		'
		Me.btnMoveRowToSlicer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveRowToSlicer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveRowToSlicer.Location = New System.Drawing.Point(512, 88)
		Me.btnMoveRowToSlicer.Name = "btnMoveRowToSlicer"
		Me.btnMoveRowToSlicer.Size = New System.Drawing.Size(22, 22)
		Me.btnMoveRowToSlicer.TabIndex = 6
		'
		'btnMoveDownRows
		'
		Me.btnMoveDownRows.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownRows.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownRows.Location = New System.Drawing.Point(464, 180)
		Me.btnMoveDownRows.Name = "btnMoveDownRows"
		Me.btnMoveDownRows.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownRows.TabIndex = 9
		'
		'btnMoveUpRows
		'
		Me.btnMoveUpRows.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpRows.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpRows.Location = New System.Drawing.Point(300, 180)
		Me.btnMoveUpRows.Name = "btnMoveUpRows"
		Me.btnMoveUpRows.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpRows.TabIndex = 8
		'
		'btnMoveDownSlicer
		'
		Me.btnMoveDownSlicer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveDownSlicer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveDownSlicer.Location = New System.Drawing.Point(736, 180)
		Me.btnMoveDownSlicer.Name = "btnMoveDownSlicer"
		Me.btnMoveDownSlicer.Size = New System.Drawing.Size(16, 16)
		Me.btnMoveDownSlicer.TabIndex = 12
		'
		'btnMoveUpSlicer
		'
		Me.btnMoveUpSlicer.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnMoveUpSlicer.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnMoveUpSlicer.Location = New System.Drawing.Point(572, 180)
		Me.btnMoveUpSlicer.Name = "btnMoveUpSlicer"
		Me.btnMoveUpSlicer.Size = New System.Drawing.Size(15, 15)
		Me.btnMoveUpSlicer.TabIndex = 11
		'
		'tbpCurrencyConversion
		'
		Me.tbpCurrencyConversion.Controls.Add(Me.rdbConvertAsDefinedInQD)
		Me.tbpCurrencyConversion.Controls.Add(Me.cbxConsiderQueryDefintion)
		Me.tbpCurrencyConversion.Controls.Add(Me.cmbTranslations)
		Me.tbpCurrencyConversion.Controls.Add(Me.Label1)
		Me.tbpCurrencyConversion.Controls.Add(Me.cmbCurrencies)
		Me.tbpCurrencyConversion.Controls.Add(Me.rdbConvertToCurrency)
		Me.tbpCurrencyConversion.Controls.Add(Me.rdbShowOriginalCurrency)
		Me.tbpCurrencyConversion.Location = New System.Drawing.Point(4, 22)
		Me.tbpCurrencyConversion.Name = "tbpCurrencyConversion"
		Me.tbpCurrencyConversion.Size = New System.Drawing.Size(784, 206)
		Me.tbpCurrencyConversion.TabIndex = 6
		Me.tbpCurrencyConversion.Text = "Currency conversion"
		'
		'rdbConvertAsDefinedInQD
		'
		Me.rdbConvertAsDefinedInQD.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
		Me.rdbConvertAsDefinedInQD.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rdbConvertAsDefinedInQD.Location = New System.Drawing.Point(8, 8)
		Me.rdbConvertAsDefinedInQD.Name = "rdbConvertAsDefinedInQD"
		Me.rdbConvertAsDefinedInQD.Size = New System.Drawing.Size(280, 24)
		Me.rdbConvertAsDefinedInQD.TabIndex = 1
		Me.rdbConvertAsDefinedInQD.TabStop = True
		Me.rdbConvertAsDefinedInQD.Text = "Convert to currency as defined in the query definition"
		'
		'cbxConsiderQueryDefintion
		'
		Me.cbxConsiderQueryDefintion.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbxConsiderQueryDefintion.Location = New System.Drawing.Point(24, 96)
		Me.cbxConsiderQueryDefintion.Name = "cbxConsiderQueryDefintion"
		Me.cbxConsiderQueryDefintion.Size = New System.Drawing.Size(256, 24)
		Me.cbxConsiderQueryDefintion.TabIndex = 6
		Me.cbxConsiderQueryDefintion.Text = "Consider translation from query definition"
		'
		'cmbTranslations
		'
		Me.cmbTranslations.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbTranslations.Location = New System.Drawing.Point(336, 64)
		Me.cmbTranslations.Name = "cmbTranslations"
		Me.cmbTranslations.Size = New System.Drawing.Size(300, 21)
		Me.cmbTranslations.TabIndex = 5
		'
		'Label1
		'
		Me.Label1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label1.Location = New System.Drawing.Point(336, 48)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(144, 18)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "Use currency translation"
		'
		'cmbCurrencies
		'
		Me.cmbCurrencies.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.cmbCurrencies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbCurrencies.Location = New System.Drawing.Point(24, 64)
		Me.cmbCurrencies.Name = "cmbCurrencies"
		Me.cmbCurrencies.Size = New System.Drawing.Size(300, 21)
		Me.cmbCurrencies.TabIndex = 4
		'
		'rdbConvertToCurrency
		'
		Me.rdbConvertToCurrency.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
		Me.rdbConvertToCurrency.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rdbConvertToCurrency.Location = New System.Drawing.Point(8, 40)
		Me.rdbConvertToCurrency.Name = "rdbConvertToCurrency"
		Me.rdbConvertToCurrency.Size = New System.Drawing.Size(160, 24)
		Me.rdbConvertToCurrency.TabIndex = 2
		Me.rdbConvertToCurrency.TabStop = True
		Me.rdbConvertToCurrency.Text = "Convert to currency"
		'
		'rdbShowOriginalCurrency
		'
		Me.rdbShowOriginalCurrency.AccessibleRole = System.Windows.Forms.AccessibleRole.RadioButton
		Me.rdbShowOriginalCurrency.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.rdbShowOriginalCurrency.Location = New System.Drawing.Point(8, 128)
		Me.rdbShowOriginalCurrency.Name = "rdbShowOriginalCurrency"
		Me.rdbShowOriginalCurrency.Size = New System.Drawing.Size(224, 24)
		Me.rdbShowOriginalCurrency.TabIndex = 3
		Me.rdbShowOriginalCurrency.TabStop = True
		Me.rdbShowOriginalCurrency.Text = "Show original currency"
		'
		'tbpZeroSuppression
		'
		Me.tbpZeroSuppression.Controls.Add(Me.cbkApplyToStructure2)
		Me.tbpZeroSuppression.Controls.Add(Me.cbkApplyToStructure1)
		Me.tbpZeroSuppression.Controls.Add(Me.cmbZeroSuppressionApplyTo)
		Me.tbpZeroSuppression.Controls.Add(Me.lblZeroSuppressionApplyTo)
		Me.tbpZeroSuppression.Controls.Add(Me.lblZeroSuppression)
		Me.tbpZeroSuppression.Controls.Add(Me.cmbZeroSuppression)
		Me.tbpZeroSuppression.Location = New System.Drawing.Point(4, 22)
		Me.tbpZeroSuppression.Name = "tbpZeroSuppression"
		Me.tbpZeroSuppression.Size = New System.Drawing.Size(784, 206)
		Me.tbpZeroSuppression.TabIndex = 5
		Me.tbpZeroSuppression.Text = "Zero suppression"
		'
		'cbkApplyToStructure2
		'
		Me.cbkApplyToStructure2.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkApplyToStructure2.Location = New System.Drawing.Point(8, 134)
		Me.cbkApplyToStructure2.Name = "cbkApplyToStructure2"
		Me.cbkApplyToStructure2.Size = New System.Drawing.Size(400, 24)
		Me.cbkApplyToStructure2.TabIndex = 4
		Me.cbkApplyToStructure2.Text = "Suppress zeroes as well for members of structure <Name2>"
		'
		'cbkApplyToStructure1
		'
		Me.cbkApplyToStructure1.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbkApplyToStructure1.Location = New System.Drawing.Point(8, 102)
		Me.cbkApplyToStructure1.Name = "cbkApplyToStructure1"
		Me.cbkApplyToStructure1.Size = New System.Drawing.Size(400, 24)
		Me.cbkApplyToStructure1.TabIndex = 3
		Me.cbkApplyToStructure1.Text = "Suppress zeroes as well for members of structure <Name1>"
		'
		'cmbZeroSuppressionApplyTo
		'
		Me.cmbZeroSuppressionApplyTo.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.cmbZeroSuppressionApplyTo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbZeroSuppressionApplyTo.Location = New System.Drawing.Point(8, 73)
		Me.cmbZeroSuppressionApplyTo.Name = "cmbZeroSuppressionApplyTo"
		Me.cmbZeroSuppressionApplyTo.Size = New System.Drawing.Size(298, 21)
		Me.cmbZeroSuppressionApplyTo.TabIndex = 2
		'
		'lblZeroSuppressionApplyTo
		'
		Me.lblZeroSuppressionApplyTo.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblZeroSuppressionApplyTo.Location = New System.Drawing.Point(8, 55)
		Me.lblZeroSuppressionApplyTo.Name = "lblZeroSuppressionApplyTo"
		Me.lblZeroSuppressionApplyTo.Size = New System.Drawing.Size(152, 18)
		Me.lblZeroSuppressionApplyTo.TabIndex = 2
		Me.lblZeroSuppressionApplyTo.Text = "Apply to"
		'
		'lblZeroSuppression
		'
		Me.lblZeroSuppression.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblZeroSuppression.Location = New System.Drawing.Point(8, 8)
		Me.lblZeroSuppression.Name = "lblZeroSuppression"
		Me.lblZeroSuppression.Size = New System.Drawing.Size(152, 18)
		Me.lblZeroSuppression.TabIndex = 1
		Me.lblZeroSuppression.Text = "Suppression"
		'
		'cmbZeroSuppression
		'
		Me.cmbZeroSuppression.AccessibleRole = System.Windows.Forms.AccessibleRole.DropList
		Me.cmbZeroSuppression.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbZeroSuppression.Location = New System.Drawing.Point(8, 26)
		Me.cmbZeroSuppression.Name = "cmbZeroSuppression"
		Me.cmbZeroSuppression.Size = New System.Drawing.Size(298, 21)
		Me.cmbZeroSuppression.TabIndex = 1
		'
		'tbpProperties
		'
		Me.tbpProperties.Controls.Add(Me.chkEditable)
		Me.tbpProperties.Controls.Add(Me.tbxLastChangedBy)
		Me.tbpProperties.Controls.Add(Me.tbxChangedAt)
		Me.tbpProperties.Controls.Add(Me.tbxOwner)
		Me.tbpProperties.Controls.Add(Me.Label9)
		Me.tbpProperties.Controls.Add(Me.Label6)
		Me.tbpProperties.Controls.Add(Me.Label4)
		Me.tbpProperties.Location = New System.Drawing.Point(4, 22)
		Me.tbpProperties.Name = "tbpProperties"
		Me.tbpProperties.Size = New System.Drawing.Size(784, 206)
		Me.tbpProperties.TabIndex = 3
		Me.tbpProperties.Text = "Properties"
		'
		'chkEditable
		'
		Me.chkEditable.Enabled = False
		Me.chkEditable.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.chkEditable.Location = New System.Drawing.Point(8, 152)
		Me.chkEditable.Name = "chkEditable"
		Me.chkEditable.Size = New System.Drawing.Size(136, 24)
		Me.chkEditable.TabIndex = 4
		Me.chkEditable.Text = "Editable"
		'
		'tbxLastChangedBy
		'
		Me.tbxLastChangedBy.Location = New System.Drawing.Point(8, 72)
		Me.tbxLastChangedBy.Name = "tbxLastChangedBy"
		Me.tbxLastChangedBy.ReadOnly = True
		Me.tbxLastChangedBy.Size = New System.Drawing.Size(136, 20)
		Me.tbxLastChangedBy.TabIndex = 2
		Me.tbxLastChangedBy.Text = ""
		'
		'tbxChangedAt
		'
		Me.tbxChangedAt.Location = New System.Drawing.Point(8, 118)
		Me.tbxChangedAt.Name = "tbxChangedAt"
		Me.tbxChangedAt.ReadOnly = True
		Me.tbxChangedAt.Size = New System.Drawing.Size(136, 20)
		Me.tbxChangedAt.TabIndex = 3
		Me.tbxChangedAt.Text = ""
		'
		'tbxOwner
		'
		Me.tbxOwner.Location = New System.Drawing.Point(8, 26)
		Me.tbxOwner.Name = "tbxOwner"
		Me.tbxOwner.ReadOnly = True
		Me.tbxOwner.Size = New System.Drawing.Size(136, 20)
		Me.tbxOwner.TabIndex = 1
		Me.tbxOwner.Text = ""
		'
		'Label9
		'
		Me.Label9.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label9.Location = New System.Drawing.Point(8, 100)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(104, 18)
		Me.Label9.TabIndex = 3
		Me.Label9.Text = "Changed at"
		'
		'Label6
		'
		Me.Label6.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label6.Location = New System.Drawing.Point(8, 54)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(128, 18)
		Me.Label6.TabIndex = 1
		Me.Label6.Text = "Last changed by"
		'
		'Label4
		'
		Me.Label4.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.Label4.Location = New System.Drawing.Point(8, 8)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(120, 18)
		Me.Label4.TabIndex = 0
		Me.Label4.Text = "Owner"
		'
		'DataGridTextBoxColumn1
		'
		Me.DataGridTextBoxColumn1.Format = ""
		Me.DataGridTextBoxColumn1.FormatInfo = Nothing
		Me.DataGridTextBoxColumn1.HeaderText = "Name"
		Me.DataGridTextBoxColumn1.MappingName = ""
		Me.DataGridTextBoxColumn1.Width = 75
		'
		'DataGridTextBoxColumn2
		'
		Me.DataGridTextBoxColumn2.Format = ""
		Me.DataGridTextBoxColumn2.FormatInfo = Nothing
		Me.DataGridTextBoxColumn2.HeaderText = "Text"
		Me.DataGridTextBoxColumn2.MappingName = ""
		Me.DataGridTextBoxColumn2.Width = 75
		'
		'DataGridTextBoxColumn3
		'
		Me.DataGridTextBoxColumn3.Format = ""
		Me.DataGridTextBoxColumn3.FormatInfo = Nothing
		Me.DataGridTextBoxColumn3.HeaderText = "Presentation"
		Me.DataGridTextBoxColumn3.MappingName = ""
		Me.DataGridTextBoxColumn3.Width = 75
		'
		'ttpLocalQueryProp
		'
		Me.ttpLocalQueryProp.ShowAlways = True
		'
		'BExHWindQueryProperties
		'
		Me.AcceptButton = Me.btnOk
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(810, 279)
		Me.Controls.Add(Me.btnTechnicalNames)
		Me.Controls.Add(Me.tbctrlProperties)
		Me.Controls.Add(Me.btnOk)
		Me.Controls.Add(Me.btnCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpButton = True
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "BExHWindQueryProperties"
		Me.Text = "Local query properties"
		Me.tbpDataFormatting.ResumeLayout(False)
		Me.tbpPresentationOptions.ResumeLayout(False)
		Me.tbpDisplayOptions.ResumeLayout(False)
		Me.tbctrlProperties.ResumeLayout(False)
		Me.tbpNavigationState.ResumeLayout(False)
		Me.tbpCurrencyConversion.ResumeLayout(False)
		Me.tbpZeroSuppression.ResumeLayout(False)
		Me.tbpProperties.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

End Class
