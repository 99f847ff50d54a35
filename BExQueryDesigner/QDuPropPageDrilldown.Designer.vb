Option Explicit On 

Partial Class QDuPropPageDrilldown
    Inherits QDuPropPageBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            OnDispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl

	Friend WithEvents oPageDisplay As QDiTabPage
	Friend WithEvents oPageHierarchy As QDiTabPage
    Friend WithEvents oTechicalName As QDuPropItemTextBoxEdit
	Friend WithEvents oDescription As QDuPropItemTextBoxEdit
	Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oLayoutDisplay As QDdLayoutProperty
    Friend WithEvents oGroupSorted1 As QDiGroupBox

    Friend WithEvents oSortCharacteristic As QDuPropItemComboBoxKeyed
    Friend WithEvents oSortDisplay As QDuPropItemComboBoxKeyed
    Friend WithEvents oSortDirection As QDuPropItemComboBoxKeyed
    Friend WithEvents oLayoutHierarchy As QDdLayoutProperty
    Friend WithEvents oActive As QDuPropItemCheckBox
	Friend WithEvents oHierarchy As QDuPropItemTextBoxEdit
	Friend WithEvents oPageSpecial As QDiTabPage
	Friend WithEvents oDefaultSelectionMode As QDuPropItemDefaultGroup
	Friend WithEvents oGroupSelectionMode As QDiGroupBox
    Friend WithEvents oSelectionMode As QDuPropItemCheckBox
    Friend WithEvents oLayoutSpecial As QDdLayoutProperty
    Friend WithEvents oConversionTypeUnit As QDuPropItemComboBox
    Friend WithEvents oTargetUnit As QDuPropItemComboBoxVariable
    Friend WithEvents oGroupUnit1 As QDiGroupBox
    Friend WithEvents oDefaultTextPresentation As QDuPropItemDefaultGroup
    Friend WithEvents oValuePresentation As QDuPropItemComboBoxKeyed
    Friend WithEvents oValuePresentationText As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefaultSort As QDuPropItemDefaultGroup
    Friend WithEvents oGroupTextPresentation As QDiGroupBox
    Friend WithEvents oHierarchySort As QDuPropItemDefaultGroup
	Friend WithEvents oGroupHierarchySort As QDiGroupBox
	Friend WithEvents oHierarchySortDisplay As QDuPropItemComboBoxKeyed
	Friend WithEvents oHierarchySortDirection As QDuPropItemComboBoxKeyed
	Friend WithEvents oGroupHierarchySettings As QDiGroupBox
	Friend WithEvents oHierarchyStartLevel As QDuPropItemComboBoxKeyed
	Friend WithEvents oHierarchyBookedValues As QDuPropItemRadioButtonKeyed
	Friend WithEvents oHierarchySPOC As QDuPropItemRadioButton
	Friend WithEvents oGroupHierarchySettings1 As QDiGroupBox
	Friend WithEvents oHierarchyChildPosition As QDuPropItemRadioButtonKeyed
	Friend WithEvents oGroupHierarchySettings2 As QDiGroupBox
    Friend WithEvents oResultStandardisation As QDuPropItemComboBox
    Friend WithEvents oGroupResultPresentation As QDiGroupBox
    Friend WithEvents oF4QueryDesign As QDuPropItemRadioButtonKeyed
    Friend WithEvents oF4QueryExec As QDuPropItemRadioButtonKeyed
    Friend WithEvents oIsEmpty As QDuPropItemRadioButtonKeyed
    Friend WithEvents oDisplayResult As QDuPropItemComboBoxKeyed
    Friend WithEvents oGroupVisualizationLevel As QDuPropItemDefaultGroup
    Friend WithEvents oGroupBoxVisualizationLevel As QDiGroupBox
    Friend WithEvents oVisualizationLevelInfo As QDiLabel
    Friend WithEvents oVisualizationLevel As QDuPropItemComboBoxKeyed
    Friend WithEvents oPagePlanning As QDiTabPage
    Friend WithEvents oLayoutPlanning As QDdLayoutProperty
    Friend WithEvents oGroupPlanning As QDiGroupBox
    Friend WithEvents oLabelPlanning As QDiLabel
    Friend WithEvents oHierarchyDisaggregation As QDuPropItemRadioButtonKeyed
    Friend WithEvents oIniViewPrio As QDuPropItemRadioButtonKeyed
    Friend WithEvents oPageContent As QDiTabPage
    Friend WithEvents oGroupSwitch As QDiGroupBox
    Friend WithEvents oLabelSwitch As QDiLabel
    Friend WithEvents oSwitch As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutContent As QDdLayoutProperty
    Friend WithEvents oUID As QDuPropItemTextBoxEdit
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageGeneral = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDescription = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oTechicalName = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oPageDisplay = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDefaultTextPresentation = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupTextPresentation = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oValuePresentation = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oValuePresentationText = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oDefaultSort = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupSorted1 = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oSortCharacteristic = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oSortDisplay = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oSortDirection = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oGroupResultPresentation = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oDisplayResult = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oGroupVisualizationLevel = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupBoxVisualizationLevel = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oVisualizationLevelInfo = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oVisualizationLevel = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oResultStandardisation = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBox()
        Me.oPageHierarchy = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oActive = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oHierarchy = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oGroupHierarchySettings = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oGroupHierarchySettings1 = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oHierarchyStartLevel = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oHierarchyChildPosition = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oGroupHierarchySettings2 = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oHierarchyBookedValues = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oHierarchySPOC = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButton()
        Me.oHierarchySort = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupHierarchySort = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oHierarchySortDisplay = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oHierarchySortDirection = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oPagePlanning = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oHierarchyDisaggregation = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oPageSpecial = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oUID = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oIsEmpty = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oF4QueryDesign = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oF4QueryExec = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oIniViewPrio = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oDefaultSelectionMode = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupSelectionMode = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oSelectionMode = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oLayoutGeneral = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutDisplay = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutHierarchy = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutSpecial = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oConversionTypeUnit = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBox()
        Me.oTargetUnit = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oGroupUnit1 = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oLayoutPlanning = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oGroupPlanning = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oLabelPlanning = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oPageContent = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oGroupSwitch = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oLabelSwitch = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oSwitch = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLayoutContent = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTechicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageDisplay.SuspendLayout()
        CType(Me.oDefaultTextPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultTextPresentation.SuspendLayout()
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupTextPresentation.SuspendLayout()
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultSort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultSort.SuspendLayout()
        CType(Me.oGroupSorted1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSorted1.SuspendLayout()
        CType(Me.oSortCharacteristic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oSortDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oSortDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupResultPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDisplayResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupVisualizationLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupVisualizationLevel.SuspendLayout()
        Me.oGroupBoxVisualizationLevel.SuspendLayout()
        CType(Me.oVisualizationLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oResultStandardisation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageHierarchy.SuspendLayout()
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupHierarchySettings.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupHierarchySettings.SuspendLayout()
        CType(Me.oGroupHierarchySettings1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupHierarchySettings1.SuspendLayout()
        CType(Me.oHierarchyStartLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchyChildPosition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupHierarchySettings2.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupHierarchySettings2.SuspendLayout()
        CType(Me.oHierarchyBookedValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchySPOC, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchySort, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oHierarchySort.SuspendLayout()
        CType(Me.oGroupHierarchySort.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupHierarchySort.SuspendLayout()
        CType(Me.oHierarchySortDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchySortDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPagePlanning.SuspendLayout()
        CType(Me.oHierarchyDisaggregation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageSpecial.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oIsEmpty, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oF4QueryDesign, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oF4QueryExec, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oIniViewPrio, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultSelectionMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultSelectionMode.SuspendLayout()
        CType(Me.oGroupSelectionMode.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSelectionMode.SuspendLayout()
        CType(Me.oSelectionMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutHierarchy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oConversionTypeUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTargetUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupUnit1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupUnit1.SuspendLayout()
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageContent.SuspendLayout()
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSwitch.SuspendLayout()
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageDisplay)
        Me.oTabControl.Controls.Add(Me.oPageHierarchy)
        Me.oTabControl.Controls.Add(Me.oPagePlanning)
        Me.oTabControl.Controls.Add(Me.oPageSpecial)
        Me.oTabControl.Controls.Add(Me.oPageContent)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(235, 389)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oDescription)
        Me.oPageGeneral.Controls.Add(Me.oTechicalName)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 40)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(227, 345)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oDescription
        '
        Me.oDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oDescription.CheckInteger = False
        Me.oDescription.CheckTechnicalName = False
        Me.oDescription.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oDescription.EditText = ""
        Me.oDescription.ErrorProvider = Nothing
        Me.oDescription.GlobalDefault = Nothing
        Me.oDescription.GroupRendering = True
        Me.oDescription.IsNumber = False
        Me.oDescription.Location = New System.Drawing.Point(5, 5)
        Me.oDescription.Name = "oDescription"
        Me.oDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDescription.PreventChangedEvent = False
        Me.oDescription.Size = New System.Drawing.Size(217, 55)
        Me.oDescription.TabIndex = 0
        Me.oDescription.Text = "Description"
        Me.oDescription.TextDefault = "Use precalculated default text"
        Me.oDescription.WithVariables = False
        '
        'oTechicalName
        '
        Me.oTechicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTechicalName.CheckInteger = False
        Me.oTechicalName.CheckTechnicalName = False
        Me.oTechicalName.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTechicalName.EditText = ""
        Me.oTechicalName.ErrorProvider = Nothing
        Me.oTechicalName.GlobalDefault = Nothing
        Me.oTechicalName.GroupRendering = True
        Me.oTechicalName.IsNumber = False
        Me.oTechicalName.Location = New System.Drawing.Point(5, 65)
        Me.oTechicalName.Name = "oTechicalName"
        Me.oTechicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTechicalName.PreventChangedEvent = False
        Me.oTechicalName.Size = New System.Drawing.Size(217, 38)
        Me.oTechicalName.TabIndex = 1
        Me.oTechicalName.Text = "Technical name"
        Me.oTechicalName.WithDefault = False
        Me.oTechicalName.WithVariables = False
        '
        'oPageDisplay
        '
        Me.oPageDisplay.Controls.Add(Me.oDefaultTextPresentation)
        Me.oPageDisplay.Controls.Add(Me.oDefaultSort)
        Me.oPageDisplay.Controls.Add(Me.oGroupResultPresentation)
        Me.oPageDisplay.Controls.Add(Me.oDisplayResult)
        Me.oPageDisplay.Controls.Add(Me.oGroupVisualizationLevel)
        Me.oPageDisplay.Controls.Add(Me.oResultStandardisation)
        Me.oPageDisplay.Location = New System.Drawing.Point(4, 40)
        Me.oPageDisplay.Name = "oPageDisplay"
        Me.oPageDisplay.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDisplay.Size = New System.Drawing.Size(227, 345)
        Me.oPageDisplay.TabIndex = 1
        Me.oPageDisplay.Text = "Display"
        '
        'oDefaultTextPresentation
        '
        Me.oDefaultTextPresentation.Checked = False
        Me.oDefaultTextPresentation.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultTextPresentation.Controls.Add(Me.oGroupTextPresentation)
        Me.oDefaultTextPresentation.ErrorProvider = Nothing
        Me.oDefaultTextPresentation.GlobalDefault = Nothing
        Me.oDefaultTextPresentation.GroupRendering = True
        Me.oDefaultTextPresentation.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultTextPresentation.Name = "oDefaultTextPresentation"
        Me.oDefaultTextPresentation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultTextPresentation.PreventChangedEvent = False
        Me.oDefaultTextPresentation.Size = New System.Drawing.Size(217, 113)
        Me.oDefaultTextPresentation.TabIndex = 0
        Me.oDefaultTextPresentation.Text = "Text presentation"
        Me.oDefaultTextPresentation.TextDefault = "Use characteristic setting"
        Me.oDefaultTextPresentation.ThreeState = False
        '
        'oGroupTextPresentation
        '
        Me.oGroupTextPresentation.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupTextPresentation.Controls.Add(Me.oValuePresentation)
        Me.oGroupTextPresentation.Controls.Add(Me.oValuePresentationText)
        Me.oGroupTextPresentation.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupTextPresentation.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupTextPresentation.Location = New System.Drawing.Point(2, 15)
        Me.oGroupTextPresentation.Name = "oGroupTextPresentation"
        Me.oGroupTextPresentation.Size = New System.Drawing.Size(215, 79)
        Me.oGroupTextPresentation.TabIndex = 7
        Me.oGroupTextPresentation.Text = "QDuGroupBox1"
        '
        'oValuePresentation
        '
        Me.oValuePresentation.ErrorProvider = Nothing
        Me.oValuePresentation.GlobalDefault = Me.oDefaultTextPresentation
        Me.oValuePresentation.Location = New System.Drawing.Point(0, 0)
        Me.oValuePresentation.Name = "oValuePresentation"
        Me.oValuePresentation.PreventChangedEvent = False
        Me.oValuePresentation.Size = New System.Drawing.Size(215, 37)
        Me.oValuePresentation.TabIndex = 0
        Me.oValuePresentation.Text = "Display as..."
        Me.oValuePresentation.TextDefault = "Use keyfigure setting"
        Me.oValuePresentation.WithVariables = True
        '
        'oValuePresentationText
        '
        Me.oValuePresentationText.ErrorProvider = Nothing
        Me.oValuePresentationText.GlobalDefault = Me.oDefaultTextPresentation
        Me.oValuePresentationText.Location = New System.Drawing.Point(0, 42)
        Me.oValuePresentationText.Name = "oValuePresentationText"
        Me.oValuePresentationText.PreventChangedEvent = False
        Me.oValuePresentationText.Size = New System.Drawing.Size(215, 37)
        Me.oValuePresentationText.TabIndex = 1
        Me.oValuePresentationText.Text = "Text kind"
        Me.oValuePresentationText.TextDefault = "Use keyfigure setting"
        Me.oValuePresentationText.WithVariables = True
        '
        'oDefaultSort
        '
        Me.oDefaultSort.Checked = False
        Me.oDefaultSort.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultSort.Controls.Add(Me.oGroupSorted1)
        Me.oDefaultSort.ErrorProvider = Nothing
        Me.oDefaultSort.GlobalDefault = Nothing
        Me.oDefaultSort.GroupRendering = True
        Me.oDefaultSort.Location = New System.Drawing.Point(5, 123)
        Me.oDefaultSort.Name = "oDefaultSort"
        Me.oDefaultSort.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultSort.PreventChangedEvent = False
        Me.oDefaultSort.Size = New System.Drawing.Size(217, 151)
        Me.oDefaultSort.TabIndex = 1
        Me.oDefaultSort.Text = "Sort settings"
        Me.oDefaultSort.TextDefault = "Use characteristic setting"
        Me.oDefaultSort.ThreeState = False
        '
        'oGroupSorted1
        '
        Me.oGroupSorted1.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupSorted1.Controls.Add(Me.oSortCharacteristic)
        Me.oGroupSorted1.Controls.Add(Me.oSortDisplay)
        Me.oGroupSorted1.Controls.Add(Me.oSortDirection)
        Me.oGroupSorted1.GroupLayout.ItemSpace = 3
        Me.oGroupSorted1.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupSorted1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupSorted1.Location = New System.Drawing.Point(2, 15)
        Me.oGroupSorted1.Name = "oGroupSorted1"
        Me.oGroupSorted1.Size = New System.Drawing.Size(215, 117)
        Me.oGroupSorted1.TabIndex = 4
        Me.oGroupSorted1.Text = "QDuGroupBox1"
        '
        'oSortCharacteristic
        '
        Me.oSortCharacteristic.ErrorProvider = Nothing
        Me.oSortCharacteristic.GlobalDefault = Me.oDefaultSort
        Me.oSortCharacteristic.Location = New System.Drawing.Point(0, 0)
        Me.oSortCharacteristic.Name = "oSortCharacteristic"
        Me.oSortCharacteristic.PreventChangedEvent = False
        Me.oSortCharacteristic.Size = New System.Drawing.Size(215, 37)
        Me.oSortCharacteristic.TabIndex = 0
        Me.oSortCharacteristic.Text = "Sort object"
        Me.oSortCharacteristic.TextDefault = "Use keyfigure setting"
        Me.oSortCharacteristic.WithVariables = True
        '
        'oSortDisplay
        '
        Me.oSortDisplay.ErrorProvider = Nothing
        Me.oSortDisplay.GlobalDefault = Me.oDefaultSort
        Me.oSortDisplay.Location = New System.Drawing.Point(0, 40)
        Me.oSortDisplay.Name = "oSortDisplay"
        Me.oSortDisplay.PreventChangedEvent = False
        Me.oSortDisplay.Size = New System.Drawing.Size(215, 37)
        Me.oSortDisplay.TabIndex = 1
        Me.oSortDisplay.Text = "Sort by"
        Me.oSortDisplay.TextDefault = "Use keyfigure setting"
        Me.oSortDisplay.WithVariables = True
        '
        'oSortDirection
        '
        Me.oSortDirection.ErrorProvider = Nothing
        Me.oSortDirection.GlobalDefault = Me.oDefaultSort
        Me.oSortDirection.Location = New System.Drawing.Point(0, 80)
        Me.oSortDirection.Name = "oSortDirection"
        Me.oSortDirection.PreventChangedEvent = False
        Me.oSortDirection.Size = New System.Drawing.Size(215, 37)
        Me.oSortDirection.TabIndex = 2
        Me.oSortDirection.Text = "Sort direction"
        Me.oSortDirection.TextDefault = "Use keyfigure setting"
        Me.oSortDirection.WithVariables = True
        '
        'oGroupResultPresentation
        '
        Me.oGroupResultPresentation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupResultPresentation.BackColor = System.Drawing.Color.Transparent
        Me.oGroupResultPresentation.GroupLabelDisplay = True
        Me.oGroupResultPresentation.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupResultPresentation.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupResultPresentation.Location = New System.Drawing.Point(5, 279)
        Me.oGroupResultPresentation.Name = "oGroupResultPresentation"
        Me.oGroupResultPresentation.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupResultPresentation.Size = New System.Drawing.Size(217, 18)
        Me.oGroupResultPresentation.TabIndex = 4
        Me.oGroupResultPresentation.Text = "Result presentation"
        Me.oGroupResultPresentation.Visible = False
        '
        'oDisplayResult
        '
        Me.oDisplayResult.ErrorProvider = Nothing
        Me.oDisplayResult.GlobalDefault = Nothing
        Me.oDisplayResult.GroupRendering = True
        Me.oDisplayResult.Location = New System.Drawing.Point(5, 302)
        Me.oDisplayResult.Name = "oDisplayResult"
        Me.oDisplayResult.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDisplayResult.PreventChangedEvent = False
        Me.oDisplayResult.Size = New System.Drawing.Size(217, 55)
        Me.oDisplayResult.TabIndex = 2
        Me.oDisplayResult.Text = "Display of result lines"
        Me.oDisplayResult.TextDefault = "Use characteristic setting"
        Me.oDisplayResult.WithVariables = True
        '
        'oGroupVisualizationLevel
        '
        Me.oGroupVisualizationLevel.Checked = False
        Me.oGroupVisualizationLevel.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oGroupVisualizationLevel.Controls.Add(Me.oGroupBoxVisualizationLevel)
        Me.oGroupVisualizationLevel.ErrorProvider = Nothing
        Me.oGroupVisualizationLevel.GlobalDefault = Nothing
        Me.oGroupVisualizationLevel.GroupRendering = True
        Me.oGroupVisualizationLevel.Location = New System.Drawing.Point(5, 362)
        Me.oGroupVisualizationLevel.Name = "oGroupVisualizationLevel"
        Me.oGroupVisualizationLevel.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oGroupVisualizationLevel.PreventChangedEvent = False
        Me.oGroupVisualizationLevel.Size = New System.Drawing.Size(217, 86)
        Me.oGroupVisualizationLevel.TabIndex = 4
        Me.oGroupVisualizationLevel.Text = "Visualization level"
        Me.oGroupVisualizationLevel.ThreeState = False
        Me.oGroupVisualizationLevel.WithDefault = False
        '
        'oGroupBoxVisualizationLevel
        '
        Me.oGroupBoxVisualizationLevel.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupBoxVisualizationLevel.Controls.Add(Me.oVisualizationLevelInfo)
        Me.oGroupBoxVisualizationLevel.Controls.Add(Me.oVisualizationLevel)
        Me.oGroupBoxVisualizationLevel.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupBoxVisualizationLevel.Location = New System.Drawing.Point(2, 15)
        Me.oGroupBoxVisualizationLevel.Name = "oGroupBoxVisualizationLevel"
        Me.oGroupBoxVisualizationLevel.Size = New System.Drawing.Size(215, 69)
        Me.oGroupBoxVisualizationLevel.TabIndex = 4
        Me.oGroupBoxVisualizationLevel.Text = "Sorting support"
        '
        'oVisualizationLevelInfo
        '
        Me.oVisualizationLevelInfo.AutoHeight = True
        Me.oVisualizationLevelInfo.Location = New System.Drawing.Point(0, 0)
        Me.oVisualizationLevelInfo.Name = "oVisualizationLevelInfo"
        Me.oVisualizationLevelInfo.Size = New System.Drawing.Size(215, 26)
        Me.oVisualizationLevelInfo.TabIndex = 0
        Me.oVisualizationLevelInfo.Text = "Specify here in which overview list the characteristic should appear"
        '
        'oVisualizationLevel
        '
        Me.oVisualizationLevel.ErrorProvider = Nothing
        Me.oVisualizationLevel.GlobalDefault = Me.oGroupVisualizationLevel
        Me.oVisualizationLevel.Location = New System.Drawing.Point(0, 31)
        Me.oVisualizationLevel.Name = "oVisualizationLevel"
        Me.oVisualizationLevel.PreventChangedEvent = False
        Me.oVisualizationLevel.Size = New System.Drawing.Size(215, 38)
        Me.oVisualizationLevel.TabIndex = 2
        Me.oVisualizationLevel.Text = "Visualization level"
        Me.oVisualizationLevel.TextDefault = "Use characteristic setting"
        Me.oVisualizationLevel.WithDefault = False
        '
        'oResultStandardisation
        '
        Me.oResultStandardisation.ErrorProvider = Nothing
        Me.oResultStandardisation.GlobalDefault = Nothing
        Me.oResultStandardisation.GroupRendering = True
        Me.oResultStandardisation.Location = New System.Drawing.Point(5, 453)
        Me.oResultStandardisation.Name = "oResultStandardisation"
        Me.oResultStandardisation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oResultStandardisation.PreventChangedEvent = False
        Me.oResultStandardisation.Size = New System.Drawing.Size(217, 38)
        Me.oResultStandardisation.TabIndex = 3
        Me.oResultStandardisation.Text = "Standardisation of result lines"
        Me.oResultStandardisation.TextDefault = "Use keyfigure setting"
        Me.oResultStandardisation.Visible = False
        Me.oResultStandardisation.WithDefault = False
        '
        'oPageHierarchy
        '
        Me.oPageHierarchy.Controls.Add(Me.oActive)
        Me.oPageHierarchy.Controls.Add(Me.oHierarchy)
        Me.oPageHierarchy.Controls.Add(Me.oGroupHierarchySettings)
        Me.oPageHierarchy.Controls.Add(Me.oHierarchySort)
        Me.oPageHierarchy.Location = New System.Drawing.Point(4, 40)
        Me.oPageHierarchy.Name = "oPageHierarchy"
        Me.oPageHierarchy.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageHierarchy.Size = New System.Drawing.Size(227, 345)
        Me.oPageHierarchy.TabIndex = 2
        Me.oPageHierarchy.Text = "Hierarchy"
        '
        'oActive
        '
        Me.oActive.Checked = False
        Me.oActive.ErrorProvider = Nothing
        Me.oActive.GlobalDefault = Nothing
        Me.oActive.Location = New System.Drawing.Point(5, 5)
        Me.oActive.Name = "oActive"
        Me.oActive.PreventChangedEvent = False
        Me.oActive.Size = New System.Drawing.Size(200, 34)
        Me.oActive.TabIndex = 3
        Me.oActive.Text = "You activate all hierarchy settings below with this checkbox"
        Me.oActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oActive.WithDefault = False
        '
        'oHierarchy
        '
        Me.oHierarchy.CheckInteger = False
        Me.oHierarchy.CheckTechnicalName = False
        Me.oHierarchy.Editable = False
        Me.oHierarchy.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oHierarchy.EditText = ""
        Me.oHierarchy.ErrorProvider = Nothing
        Me.oHierarchy.GlobalDefault = Nothing
        Me.oHierarchy.GroupRendering = True
        Me.oHierarchy.IsNumber = False
        Me.oHierarchy.Location = New System.Drawing.Point(5, 44)
        Me.oHierarchy.Multiline = True
        Me.oHierarchy.Name = "oHierarchy"
        Me.oHierarchy.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchy.PreventChangedEvent = False
        Me.oHierarchy.Size = New System.Drawing.Size(200, 72)
        Me.oHierarchy.TabIndex = 1
        Me.oHierarchy.Text = "Selected hierarchy"
        Me.oHierarchy.WithDefault = False
        Me.oHierarchy.WithF4 = True
        Me.oHierarchy.WithVariables = False
        '
        'oGroupHierarchySettings
        '
        Me.oGroupHierarchySettings.Controls.Add(Me.oGroupHierarchySettings1)
        Me.oGroupHierarchySettings.Controls.Add(Me.oGroupHierarchySettings2)
        Me.oGroupHierarchySettings.GroupLabelDisplay = True
        Me.oGroupHierarchySettings.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupHierarchySettings.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupHierarchySettings.Location = New System.Drawing.Point(5, 121)
        Me.oGroupHierarchySettings.Name = "oGroupHierarchySettings"
        Me.oGroupHierarchySettings.Padding = New System.Windows.Forms.Padding(1, 5, 1, 1)
        Me.oGroupHierarchySettings.Size = New System.Drawing.Size(200, 221)
        Me.oGroupHierarchySettings.TabIndex = 3
        Me.oGroupHierarchySettings.Text = "Hierarchy settings"
        '
        'oGroupHierarchySettings1
        '
        Me.oGroupHierarchySettings1.Controls.Add(Me.oHierarchyStartLevel)
        Me.oGroupHierarchySettings1.Controls.Add(Me.oHierarchyChildPosition)
        Me.oGroupHierarchySettings1.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupHierarchySettings1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupHierarchySettings1.Location = New System.Drawing.Point(1, 18)
        Me.oGroupHierarchySettings1.Name = "oGroupHierarchySettings1"
        Me.oGroupHierarchySettings1.Size = New System.Drawing.Size(198, 104)
        Me.oGroupHierarchySettings1.TabIndex = 8
        Me.oGroupHierarchySettings1.Text = "QDiGroupBox1"
        '
        'oHierarchyStartLevel
        '
        Me.oHierarchyStartLevel.ErrorProvider = Nothing
        Me.oHierarchyStartLevel.GlobalDefault = Nothing
        Me.oHierarchyStartLevel.GroupRendering = True
        Me.oHierarchyStartLevel.Location = New System.Drawing.Point(0, 0)
        Me.oHierarchyStartLevel.Name = "oHierarchyStartLevel"
        Me.oHierarchyStartLevel.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchyStartLevel.PreventChangedEvent = False
        Me.oHierarchyStartLevel.Size = New System.Drawing.Size(198, 55)
        Me.oHierarchyStartLevel.TabIndex = 0
        Me.oHierarchyStartLevel.Text = "Start level"
        Me.oHierarchyStartLevel.TextDefault = "Use hierarchy setting"
        Me.oHierarchyStartLevel.WithVariables = True
        '
        'oHierarchyChildPosition
        '
        Me.oHierarchyChildPosition.ErrorProvider = Nothing
        Me.oHierarchyChildPosition.GlobalDefault = Nothing
        Me.oHierarchyChildPosition.GroupRendering = True
        Me.oHierarchyChildPosition.Location = New System.Drawing.Point(0, 60)
        Me.oHierarchyChildPosition.Name = "oHierarchyChildPosition"
        Me.oHierarchyChildPosition.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchyChildPosition.PreventChangedEvent = False
        Me.oHierarchyChildPosition.Size = New System.Drawing.Size(198, 44)
        Me.oHierarchyChildPosition.TabIndex = 2
        Me.oHierarchyChildPosition.Text = "Position of child nodes"
        Me.oHierarchyChildPosition.TextDefault = "Use hierarchy setting"
        '
        'oGroupHierarchySettings2
        '
        Me.oGroupHierarchySettings2.Controls.Add(Me.oHierarchyBookedValues)
        Me.oGroupHierarchySettings2.Controls.Add(Me.oHierarchySPOC)
        Me.oGroupHierarchySettings2.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupHierarchySettings2.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupHierarchySettings2.Location = New System.Drawing.Point(1, 127)
        Me.oGroupHierarchySettings2.Name = "oGroupHierarchySettings2"
        Me.oGroupHierarchySettings2.Size = New System.Drawing.Size(198, 93)
        Me.oGroupHierarchySettings2.TabIndex = 9
        Me.oGroupHierarchySettings2.Text = "QDiGroupBox2"
        '
        'oHierarchyBookedValues
        '
        Me.oHierarchyBookedValues.ErrorProvider = Nothing
        Me.oHierarchyBookedValues.GlobalDefault = Nothing
        Me.oHierarchyBookedValues.GroupRendering = True
        Me.oHierarchyBookedValues.Location = New System.Drawing.Point(0, 0)
        Me.oHierarchyBookedValues.Name = "oHierarchyBookedValues"
        Me.oHierarchyBookedValues.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchyBookedValues.PreventChangedEvent = False
        Me.oHierarchyBookedValues.Size = New System.Drawing.Size(198, 44)
        Me.oHierarchyBookedValues.TabIndex = 3
        Me.oHierarchyBookedValues.Text = "Booked value display"
        Me.oHierarchyBookedValues.TextDefault = "Use hierarchy setting"
        '
        'oHierarchySPOC
        '
        Me.oHierarchySPOC.ErrorProvider = Nothing
        Me.oHierarchySPOC.GlobalDefault = Nothing
        Me.oHierarchySPOC.GroupRendering = True
        Me.oHierarchySPOC.Location = New System.Drawing.Point(0, 49)
        Me.oHierarchySPOC.Name = "oHierarchySPOC"
        Me.oHierarchySPOC.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchySPOC.PreventChangedEvent = False
        Me.oHierarchySPOC.Size = New System.Drawing.Size(198, 44)
        Me.oHierarchySPOC.TabIndex = 1
        Me.oHierarchySPOC.Text = "Parents with only one child"
        Me.oHierarchySPOC.TextDefault = "Use hierarchy setting"
        '
        'oHierarchySort
        '
        Me.oHierarchySort.Checked = False
        Me.oHierarchySort.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oHierarchySort.Controls.Add(Me.oGroupHierarchySort)
        Me.oHierarchySort.ErrorProvider = Nothing
        Me.oHierarchySort.GlobalDefault = Nothing
        Me.oHierarchySort.GroupRendering = True
        Me.oHierarchySort.Location = New System.Drawing.Point(5, 347)
        Me.oHierarchySort.Name = "oHierarchySort"
        Me.oHierarchySort.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchySort.PreventChangedEvent = False
        Me.oHierarchySort.Size = New System.Drawing.Size(200, 111)
        Me.oHierarchySort.TabIndex = 2
        Me.oHierarchySort.Text = "Sort settings"
        Me.oHierarchySort.ThreeState = False
        '
        'oGroupHierarchySort
        '
        Me.oGroupHierarchySort.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupHierarchySort.Controls.Add(Me.oHierarchySortDisplay)
        Me.oGroupHierarchySort.Controls.Add(Me.oHierarchySortDirection)
        Me.oGroupHierarchySort.GroupLayout.ItemSpace = 3
        Me.oGroupHierarchySort.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupHierarchySort.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupHierarchySort.Location = New System.Drawing.Point(2, 15)
        Me.oGroupHierarchySort.Name = "oGroupHierarchySort"
        Me.oGroupHierarchySort.Size = New System.Drawing.Size(198, 77)
        Me.oGroupHierarchySort.TabIndex = 4
        Me.oGroupHierarchySort.Text = "QDuGroupBox1"
        '
        'oHierarchySortDisplay
        '
        Me.oHierarchySortDisplay.ErrorProvider = Nothing
        Me.oHierarchySortDisplay.GlobalDefault = Me.oHierarchySort
        Me.oHierarchySortDisplay.Location = New System.Drawing.Point(0, 0)
        Me.oHierarchySortDisplay.Name = "oHierarchySortDisplay"
        Me.oHierarchySortDisplay.PreventChangedEvent = False
        Me.oHierarchySortDisplay.Size = New System.Drawing.Size(198, 37)
        Me.oHierarchySortDisplay.TabIndex = 0
        Me.oHierarchySortDisplay.Text = "Sort by"
        Me.oHierarchySortDisplay.TextDefault = "Use keyfigure setting"
        Me.oHierarchySortDisplay.WithVariables = True
        '
        'oHierarchySortDirection
        '
        Me.oHierarchySortDirection.ErrorProvider = Nothing
        Me.oHierarchySortDirection.GlobalDefault = Me.oHierarchySort
        Me.oHierarchySortDirection.Location = New System.Drawing.Point(0, 40)
        Me.oHierarchySortDirection.Name = "oHierarchySortDirection"
        Me.oHierarchySortDirection.PreventChangedEvent = False
        Me.oHierarchySortDirection.Size = New System.Drawing.Size(198, 37)
        Me.oHierarchySortDirection.TabIndex = 1
        Me.oHierarchySortDirection.Text = "Sort direction"
        Me.oHierarchySortDirection.TextDefault = "Use keyfigure setting"
        Me.oHierarchySortDirection.WithVariables = True
        '
        'oPagePlanning
        '
        Me.oPagePlanning.Controls.Add(Me.oHierarchyDisaggregation)
        Me.oPagePlanning.Location = New System.Drawing.Point(4, 40)
        Me.oPagePlanning.Name = "oPagePlanning"
        Me.oPagePlanning.Padding = New System.Windows.Forms.Padding(5)
        Me.oPagePlanning.Size = New System.Drawing.Size(227, 345)
        Me.oPagePlanning.TabIndex = 5
        Me.oPagePlanning.Text = "Planning"
        '
        'oHierarchyDisaggregation
        '
        Me.oHierarchyDisaggregation.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oHierarchyDisaggregation.ErrorProvider = Nothing
        Me.oHierarchyDisaggregation.GlobalDefault = Nothing
        Me.oHierarchyDisaggregation.GroupRendering = True
        Me.oHierarchyDisaggregation.Location = New System.Drawing.Point(5, 5)
        Me.oHierarchyDisaggregation.Name = "oHierarchyDisaggregation"
        Me.oHierarchyDisaggregation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHierarchyDisaggregation.PreventChangedEvent = False
        Me.oHierarchyDisaggregation.Size = New System.Drawing.Size(217, 27)
        Me.oHierarchyDisaggregation.TabIndex = 1
        Me.oHierarchyDisaggregation.Text = "Hierarchy Disaggregation"
        Me.oHierarchyDisaggregation.TextDefault = "Use hierarchy setting"
        Me.oHierarchyDisaggregation.WithDefault = False
        '
        'oPageSpecial
        '
        Me.oPageSpecial.Controls.Add(Me.oUID)
        Me.oPageSpecial.Controls.Add(Me.oIsEmpty)
        Me.oPageSpecial.Controls.Add(Me.oF4QueryDesign)
        Me.oPageSpecial.Controls.Add(Me.oF4QueryExec)
        Me.oPageSpecial.Controls.Add(Me.oIniViewPrio)
        Me.oPageSpecial.Controls.Add(Me.oDefaultSelectionMode)
        Me.oPageSpecial.Location = New System.Drawing.Point(4, 40)
        Me.oPageSpecial.Name = "oPageSpecial"
        Me.oPageSpecial.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageSpecial.Size = New System.Drawing.Size(227, 345)
        Me.oPageSpecial.TabIndex = 3
        Me.oPageSpecial.Text = "Special"
        '
        'oUID
        '
        Me.oUID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oUID.CheckInteger = False
        Me.oUID.CheckTechnicalName = False
        Me.oUID.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oUID.EditText = ""
        Me.oUID.ErrorProvider = Nothing
        Me.oUID.GlobalDefault = Nothing
        Me.oUID.GroupRendering = True
        Me.oUID.IsNumber = False
        Me.oUID.Location = New System.Drawing.Point(5, 5)
        Me.oUID.Name = "oUID"
        Me.oUID.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oUID.PreventChangedEvent = False
        Me.oUID.ReadOnly = True
        Me.oUID.Size = New System.Drawing.Size(217, 38)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oIsEmpty
        '
        Me.oIsEmpty.ErrorProvider = Nothing
        Me.oIsEmpty.GlobalDefault = Nothing
        Me.oIsEmpty.GroupRendering = True
        Me.oIsEmpty.Location = New System.Drawing.Point(5, 48)
        Me.oIsEmpty.Name = "oIsEmpty"
        Me.oIsEmpty.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oIsEmpty.PreventChangedEvent = False
        Me.oIsEmpty.Size = New System.Drawing.Size(217, 44)
        Me.oIsEmpty.TabIndex = 2
        Me.oIsEmpty.Text = "Empty Flag"
        Me.oIsEmpty.TextDefault = "Use characteristic setting"
        '
        'oF4QueryDesign
        '
        Me.oF4QueryDesign.ErrorProvider = Nothing
        Me.oF4QueryDesign.GlobalDefault = Nothing
        Me.oF4QueryDesign.GroupRendering = True
        Me.oF4QueryDesign.Location = New System.Drawing.Point(5, 97)
        Me.oF4QueryDesign.Name = "oF4QueryDesign"
        Me.oF4QueryDesign.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oF4QueryDesign.PreventChangedEvent = False
        Me.oF4QueryDesign.Size = New System.Drawing.Size(217, 44)
        Me.oF4QueryDesign.TabIndex = 2
        Me.oF4QueryDesign.Text = "F4 Query Design Time"
        Me.oF4QueryDesign.TextDefault = "Use characteristic setting"
        '
        'oF4QueryExec
        '
        Me.oF4QueryExec.ErrorProvider = Nothing
        Me.oF4QueryExec.GlobalDefault = Nothing
        Me.oF4QueryExec.GroupRendering = True
        Me.oF4QueryExec.Location = New System.Drawing.Point(5, 146)
        Me.oF4QueryExec.Name = "oF4QueryExec"
        Me.oF4QueryExec.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oF4QueryExec.PreventChangedEvent = False
        Me.oF4QueryExec.Size = New System.Drawing.Size(217, 44)
        Me.oF4QueryExec.TabIndex = 2
        Me.oF4QueryExec.Text = "F4 Query Execution Time"
        Me.oF4QueryExec.TextDefault = "Use characteristic setting"
        '
        'oIniViewPrio
        '
        Me.oIniViewPrio.ErrorProvider = Nothing
        Me.oIniViewPrio.GlobalDefault = Nothing
        Me.oIniViewPrio.GroupRendering = True
        Me.oIniViewPrio.Location = New System.Drawing.Point(5, 195)
        Me.oIniViewPrio.Name = "oIniViewPrio"
        Me.oIniViewPrio.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oIniViewPrio.PreventChangedEvent = False
        Me.oIniViewPrio.Size = New System.Drawing.Size(217, 44)
        Me.oIniViewPrio.TabIndex = 2
        Me.oIniViewPrio.Text = "IniViewPrio"
        Me.oIniViewPrio.TextDefault = "Use characteristic setting"
        '
        'oDefaultSelectionMode
        '
        Me.oDefaultSelectionMode.Checked = False
        Me.oDefaultSelectionMode.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultSelectionMode.Controls.Add(Me.oGroupSelectionMode)
        Me.oDefaultSelectionMode.ErrorProvider = Nothing
        Me.oDefaultSelectionMode.GlobalDefault = Nothing
        Me.oDefaultSelectionMode.GroupRendering = True
        Me.oDefaultSelectionMode.Location = New System.Drawing.Point(5, 244)
        Me.oDefaultSelectionMode.Name = "oDefaultSelectionMode"
        Me.oDefaultSelectionMode.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultSelectionMode.PreventChangedEvent = False
        Me.oDefaultSelectionMode.Size = New System.Drawing.Size(217, 44)
        Me.oDefaultSelectionMode.TabIndex = 0
        Me.oDefaultSelectionMode.Text = "Selection mode"
        Me.oDefaultSelectionMode.TextDefault = "Use characteristic setting"
        Me.oDefaultSelectionMode.ThreeState = False
        '
        'oGroupSelectionMode
        '
        Me.oGroupSelectionMode.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupSelectionMode.Controls.Add(Me.oSelectionMode)
        Me.oGroupSelectionMode.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupSelectionMode.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupSelectionMode.Location = New System.Drawing.Point(2, 15)
        Me.oGroupSelectionMode.Name = "oGroupSelectionMode"
        Me.oGroupSelectionMode.Size = New System.Drawing.Size(215, 10)
        Me.oGroupSelectionMode.TabIndex = 7
        Me.oGroupSelectionMode.Text = "Selection mode"
        '
        'oSelectionMode
        '
        Me.oSelectionMode.Checked = False
        Me.oSelectionMode.ErrorProvider = Nothing
        Me.oSelectionMode.GlobalDefault = Me.oDefaultSelectionMode
        Me.oSelectionMode.GroupRendering = True
        Me.oSelectionMode.Location = New System.Drawing.Point(0, 0)
        Me.oSelectionMode.Name = "oSelectionMode"
        Me.oSelectionMode.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSelectionMode.PreventChangedEvent = False
        Me.oSelectionMode.Size = New System.Drawing.Size(215, 10)
        Me.oSelectionMode.TabIndex = 4
        Me.oSelectionMode.Text = "Restrictable only by a single value"
        Me.oSelectionMode.Value = System.Windows.Forms.CheckState.Unchecked
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutDisplay
        '
        Me.oLayoutDisplay.LayoutContainer = Me.oPageDisplay
        Me.oLayoutDisplay.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutDisplay.ResizeContainer = False
        '
        'oLayoutHierarchy
        '
        Me.oLayoutHierarchy.LayoutContainer = Me.oPageHierarchy
        Me.oLayoutHierarchy.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutHierarchy.ResizeContainer = False
        '
        'oLayoutSpecial
        '
        Me.oLayoutSpecial.LayoutContainer = Me.oPageSpecial
        Me.oLayoutSpecial.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutSpecial.ResizeContainer = False
        '
        'oConversionTypeUnit
        '
        Me.oConversionTypeUnit.ErrorProvider = Nothing
        Me.oConversionTypeUnit.GlobalDefault = Nothing
        Me.oConversionTypeUnit.Location = New System.Drawing.Point(0, 0)
        Me.oConversionTypeUnit.Name = "oConversionTypeUnit"
        Me.oConversionTypeUnit.PreventChangedEvent = False
        Me.oConversionTypeUnit.Size = New System.Drawing.Size(234, 55)
        Me.oConversionTypeUnit.TabIndex = 4
        Me.oConversionTypeUnit.Text = "Conversion type"
        Me.oConversionTypeUnit.TextDefault = "Use keyfigure setting"
        '
        'oTargetUnit
        '
        Me.oTargetUnit.ErrorProvider = Nothing
        Me.oTargetUnit.GlobalDefault = Nothing
        Me.oTargetUnit.Location = New System.Drawing.Point(239, 0)
        Me.oTargetUnit.Name = "oTargetUnit"
        Me.oTargetUnit.PreventChangedEvent = False
        Me.oTargetUnit.Size = New System.Drawing.Size(234, 55)
        Me.oTargetUnit.TabIndex = 6
        Me.oTargetUnit.Text = "Target amount"
        Me.oTargetUnit.TextDefault = "Use keyfigure setting"
        Me.oTargetUnit.WithVariables = True
        '
        'oGroupUnit1
        '
        Me.oGroupUnit1.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupUnit1.Controls.Add(Me.oConversionTypeUnit)
        Me.oGroupUnit1.Controls.Add(Me.oTargetUnit)
        Me.oGroupUnit1.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupUnit1.GroupLayout.MinimumItemWidth = 100
        Me.oGroupUnit1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupUnit1.Location = New System.Drawing.Point(3, 15)
        Me.oGroupUnit1.Name = "oGroupUnit1"
        Me.oGroupUnit1.Size = New System.Drawing.Size(473, 55)
        Me.oGroupUnit1.TabIndex = 7
        Me.oGroupUnit1.Text = "QDuGroupBox1"
        '
        'oLayoutPlanning
        '
        Me.oLayoutPlanning.LayoutContainer = Me.oPagePlanning
        Me.oLayoutPlanning.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        '
        'oGroupPlanning
        '
        Me.oGroupPlanning.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPlanning.Location = New System.Drawing.Point(0, 0)
        Me.oGroupPlanning.Name = "oGroupPlanning"
        Me.oGroupPlanning.Size = New System.Drawing.Size(200, 100)
        Me.oGroupPlanning.TabIndex = 0
        '
        'oLabelPlanning
        '
        Me.oLabelPlanning.AutoHeight = True
        Me.oLabelPlanning.Location = New System.Drawing.Point(0, 0)
        Me.oLabelPlanning.Name = "oLabelPlanning"
        Me.oLabelPlanning.Size = New System.Drawing.Size(216, 26)
        Me.oLabelPlanning.TabIndex = 0
        Me.oLabelPlanning.Text = "This setting will only be enabled if there is a presentation hierarchy set"
        '
        'oPageContent
        '
        Me.oPageContent.Controls.Add(Me.oGroupSwitch)
        Me.oPageContent.Location = New System.Drawing.Point(4, 40)
        Me.oPageContent.Name = "oPageContent"
        Me.oPageContent.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageContent.Size = New System.Drawing.Size(227, 345)
        Me.oPageContent.TabIndex = 9
        Me.oPageContent.Text = "Content"
        Me.oPageContent.UseVisualStyleBackColor = True
        '
        'oGroupSwitch
        '
        Me.oGroupSwitch.Controls.Add(Me.oLabelSwitch)
        Me.oGroupSwitch.Controls.Add(Me.oSwitch)
        Me.oGroupSwitch.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupSwitch.GroupLayout.MinimumItemWidth = 200
        Me.oGroupSwitch.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupSwitch.Location = New System.Drawing.Point(5, 5)
        Me.oGroupSwitch.Name = "oGroupSwitch"
        Me.oGroupSwitch.Size = New System.Drawing.Size(217, 94)
        Me.oGroupSwitch.TabIndex = 3
        Me.oGroupSwitch.Text = "QDiGroupBox1"
        '
        'oLabelSwitch
        '
        Me.oLabelSwitch.AutoHeight = True
        Me.oLabelSwitch.Location = New System.Drawing.Point(0, 0)
        Me.oLabelSwitch.Name = "oLabelSwitch"
        Me.oLabelSwitch.Size = New System.Drawing.Size(217, 51)
        Me.oLabelSwitch.TabIndex = 2
        Me.oLabelSwitch.Text = "Any element with an assigned switch will be non-existent during query execution a" & _
            "s long as the switch is not activated by the backend system"
        '
        'oSwitch
        '
        Me.oSwitch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oSwitch.CheckInteger = False
        Me.oSwitch.CheckTechnicalName = False
        Me.oSwitch.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oSwitch.EditText = ""
        Me.oSwitch.ErrorProvider = Nothing
        Me.oSwitch.GlobalDefault = Nothing
        Me.oSwitch.GroupRendering = True
        Me.oSwitch.IsNumber = False
        Me.oSwitch.Location = New System.Drawing.Point(0, 56)
        Me.oSwitch.Name = "oSwitch"
        Me.oSwitch.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSwitch.PreventChangedEvent = False
        Me.oSwitch.Size = New System.Drawing.Size(217, 38)
        Me.oSwitch.TabIndex = 1
        Me.oSwitch.Text = "Switch"
        Me.oSwitch.ToUpper = True
        Me.oSwitch.WithDefault = False
        Me.oSwitch.WithVariables = False
        '
        'oLayoutContent
        '
        Me.oLayoutContent.LayoutContainer = Me.oPageContent
        Me.oLayoutContent.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutContent.ResizeContainer = False
        '
        'QDuPropPageDrilldown
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageDrilldown"
        Me.Size = New System.Drawing.Size(235, 389)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTechicalName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageDisplay.ResumeLayout(False)
        CType(Me.oDefaultTextPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultTextPresentation.ResumeLayout(False)
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupTextPresentation.ResumeLayout(False)
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultSort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultSort.ResumeLayout(False)
        CType(Me.oGroupSorted1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSorted1.ResumeLayout(False)
        CType(Me.oSortCharacteristic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oSortDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oSortDirection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupResultPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDisplayResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupVisualizationLevel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupVisualizationLevel.ResumeLayout(False)
        Me.oGroupBoxVisualizationLevel.ResumeLayout(False)
        CType(Me.oVisualizationLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oResultStandardisation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageHierarchy.ResumeLayout(False)
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupHierarchySettings.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupHierarchySettings.ResumeLayout(False)
        CType(Me.oGroupHierarchySettings1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupHierarchySettings1.ResumeLayout(False)
        CType(Me.oHierarchyStartLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchyChildPosition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupHierarchySettings2.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupHierarchySettings2.ResumeLayout(False)
        CType(Me.oHierarchyBookedValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchySPOC, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchySort, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oHierarchySort.ResumeLayout(False)
        CType(Me.oGroupHierarchySort.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupHierarchySort.ResumeLayout(False)
        CType(Me.oHierarchySortDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchySortDirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPagePlanning.ResumeLayout(False)
        CType(Me.oHierarchyDisaggregation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageSpecial.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oIsEmpty, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oF4QueryDesign, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oF4QueryExec, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oIniViewPrio, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultSelectionMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultSelectionMode.ResumeLayout(False)
        CType(Me.oGroupSelectionMode.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSelectionMode.ResumeLayout(False)
        CType(Me.oSelectionMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutHierarchy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oConversionTypeUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTargetUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupUnit1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupUnit1.ResumeLayout(False)
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageContent.ResumeLayout(False)
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSwitch.ResumeLayout(False)
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
