Partial Class QDuPropPageStructureMember
    Inherits QDuPropPageBase

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
            OnDispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents oPageGeneral As QDiTabPage
    Friend WithEvents oPagePresentation As QDiTabPage
    Friend WithEvents oDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oTechnicalName As QDuPropItemTextBoxEdit
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oGroupDisplay As QDiGroupBox
    Friend WithEvents oGroupNumbers As QDiGroupBox
    Friend WithEvents oHighlight As QDuPropItemComboBox
    Friend WithEvents oHidden As QDuPropItemRadioButtonKeyed
    Friend WithEvents oPageConversion As QDiTabPage
    Friend WithEvents oScalingFactor As QDuPropItemComboBoxKeyed
    Friend WithEvents oDecimalPlaces As QDuPropItemComboBoxKeyed
    Friend WithEvents oGroupDrillState As QDiGroupBox
    Friend WithEvents oDrillState As QDuPropItemComboBoxKeyed
    Friend WithEvents oSignInversion As QDuPropItemRadioButton
    Friend WithEvents oTargetCurrency As QDuPropItemComboBoxVariable
    Friend WithEvents oDefaultCurrency As QDuPropItemDefaultGroup
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oLayoutPresentation As QDdLayoutProperty
    Friend WithEvents oLaoutConversion As QDdLayoutProperty
    Friend WithEvents oConversionTypeCurrency As QDuPropItemComboBoxVariable
    Friend WithEvents oDefaultUnit As QDuPropItemDefaultGroup
    Friend WithEvents oConversionDateCurrency As QDuPropItemComboBoxVariable
    Friend WithEvents oConversionTypeUnit As QDuPropItemComboBoxVariable
    Friend WithEvents oTargetUnit As QDuPropItemComboBoxVariable
    Friend WithEvents oGroupNumber1 As QDiGroupBox
    Friend WithEvents oGroupCurrency1 As QDiGroupBox
    Friend WithEvents oGroupUnit1 As QDiGroupBox
    Friend WithEvents oPageCalculation As QDiTabPage
    Friend WithEvents oLayoutCalculation As QDdLayoutProperty
    Friend WithEvents oCalculationLabel1 As QDiLabel
    Friend WithEvents oCalculateDirection As QDuPropItemComboBoxKeyed
    Friend WithEvents oPageSpecial As QDiTabPage
    Friend WithEvents oGroupConstantSelection As QDiGroupBox
    Friend WithEvents oLabelConstantSelection As QDiLabel
    Friend WithEvents oConstantSelection As QDuPropItemCheckBox
    Friend WithEvents oGroupFormulaCollision As QDiGroupBox
    Friend WithEvents oLabelFormulaCollision As QDiLabel
    Friend WithEvents oLayoutSpecial As QDdLayoutProperty
    Friend WithEvents oGroupGeneral As QDiGroupBox
    Friend WithEvents oDetailEditorGroup As QDuPropItemDefaultGroup
    Friend WithEvents oPagePlanning As QDiTabPage
    Friend WithEvents oLayoutPlanning As QDdLayoutProperty
    Friend WithEvents oLabelPlanning As QDiLabel
    Friend WithEvents oPageAggregation As QDiTabPage
    Friend WithEvents oGroupAggregation As QDuPropItemDefaultGroup
    Friend WithEvents oLayoutAggregation As QDdLayoutProperty
    Friend WithEvents oCalculateValues As QDuPropItemComboBoxKeyed
    Friend WithEvents oCalculateResult As QDuPropItemComboBoxKeyed
    Friend WithEvents oCalculateResultsAlso As QDuPropItemCheckBox
    Friend WithEvents oCalculateCumulated As QDuPropItemCheckBox
    Friend WithEvents oDefaultCalculations As QDuPropItemDefaultGroup
    Friend WithEvents oGroupCalculationsAll As QDiGroupBox
    Friend WithEvents oGroupCalculationsTop As QDiGroupBox
    Friend WithEvents oGroupCalculationsTopRight As QDiGroupBox
    Friend WithEvents oGroupCalculationsBottom As QDiGroupBox
    Friend WithEvents oFormulaCollision As QDuPropItemComboBoxKeyed
    Friend WithEvents oInputMode As QDuPropItemRadioButtonKeyed
    Friend WithEvents QDiGroupBoxAggregation As QDiGroupBox
    Friend WithEvents oAggregationReference As QDuPropItemComboBoxKeyed
    Friend WithEvents oAggregationCallLate As QDuPropItemCheckBox
    Friend WithEvents oAggregationException As QDuPropItemComboBoxKeyed
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oUID As QDuPropItemTextBoxEdit
    Friend WithEvents oGroupLastChanged As QDiGroupBox
    Friend WithEvents oLastChanged As QDiLabel
    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel
    Friend WithEvents oButtonEdit As QDiButtonCommand
    Friend WithEvents oPanelEditButton As QDiGroupBox
    Friend WithEvents oGroupPlanningOnSums As QDiGroupBox
    Friend WithEvents oDisaggregation As QDuPropItemRadioButtonKeyed
    Friend WithEvents oGroupDisaggregationReference As QDiGroupBox
    Friend WithEvents oDefaultDisaggregationReference As QDuPropItemDefaultGroup
    Friend WithEvents oDisaggregationFunction As QDuPropItemRadioButtonKeyed
    Friend WithEvents oDisaggregationReference As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefaultGroupFormulaGroup As QDuPropItemDefaultGroup
    Friend WithEvents oGroupFormulaGroup As QDiGroupBox
    Friend WithEvents oTreeFormulaGroup As QDuHeaderTree
    Friend WithEvents oPanelFormulaGroup As System.Windows.Forms.Panel
    Friend WithEvents oButtonFormulaGroupUp As QDiButtonCommand
    Friend WithEvents oButtonFormulaGroupDown As QDiButtonCommand
    Friend WithEvents oPageContent As QDiTabPage
    Friend WithEvents oLayoutContent As QDdLayoutProperty
    Friend WithEvents oGroupSwitch As QDiGroupBox
    Friend WithEvents oLabelSwitch As QDiLabel
    Friend WithEvents oSwitch As QDuPropItemTextBoxEdit
    Friend WithEvents oPanelButtonUpDownSpacer As System.Windows.Forms.Panel
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDuPropPageStructureMember))
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageGeneral = New QueryDesigner.QDiTabPage()
        Me.oGroupGeneral = New QueryDesigner.QDiGroupBox()
        Me.oDescription = New QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oTechnicalName = New QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oPanelEditButton = New QueryDesigner.QDiGroupBox()
        Me.oButtonEdit = New QueryDesigner.QDiButtonCommand()
        Me.oDetailEditorGroup = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oLastChangedSpacer = New System.Windows.Forms.Panel()
        Me.oGroupLastChanged = New QueryDesigner.QDiGroupBox()
        Me.oLastChanged = New QueryDesigner.QDiLabel()
        Me.oPageAggregation = New QueryDesigner.QDiTabPage()
        Me.oGroupAggregation = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.QDiGroupBoxAggregation = New QueryDesigner.QDiGroupBox()
        Me.oAggregationException = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oAggregationReference = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oAggregationCallLate = New QueryDesigner.QDuPropItemCheckBox()
        Me.oPagePresentation = New QueryDesigner.QDiTabPage()
        Me.oGroupDisplay = New QueryDesigner.QDiGroupBox()
        Me.oHidden = New QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oHighlight = New QueryDesigner.QDuPropItemComboBox()
        Me.oGroupNumbers = New QueryDesigner.QDiGroupBox()
        Me.oGroupNumber1 = New QueryDesigner.QDiGroupBox()
        Me.oDecimalPlaces = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oScalingFactor = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oSignInversion = New QueryDesigner.QDuPropItemRadioButton()
        Me.oGroupDrillState = New QueryDesigner.QDiGroupBox()
        Me.oDrillState = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oPageSpecial = New QueryDesigner.QDiTabPage()
        Me.oUID = New QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oGroupConstantSelection = New QueryDesigner.QDiGroupBox()
        Me.oLabelConstantSelection = New QueryDesigner.QDiLabel()
        Me.oConstantSelection = New QueryDesigner.QDuPropItemCheckBox()
        Me.oGroupFormulaCollision = New QueryDesigner.QDiGroupBox()
        Me.oLabelFormulaCollision = New QueryDesigner.QDiLabel()
        Me.oFormulaCollision = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oPageConversion = New QueryDesigner.QDiTabPage()
        Me.oDefaultCurrency = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupCurrency1 = New QueryDesigner.QDiGroupBox()
        Me.oConversionTypeCurrency = New QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oTargetCurrency = New QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oConversionDateCurrency = New QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oDefaultUnit = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupUnit1 = New QueryDesigner.QDiGroupBox()
        Me.oConversionTypeUnit = New QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oTargetUnit = New QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oPagePlanning = New QueryDesigner.QDiTabPage()
        Me.oLabelPlanning = New QueryDesigner.QDiLabel()
        Me.oInputMode = New QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oGroupPlanningOnSums = New QueryDesigner.QDiGroupBox()
        Me.oDisaggregation = New QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oDefaultDisaggregationReference = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupDisaggregationReference = New QueryDesigner.QDiGroupBox()
        Me.oDisaggregationFunction = New QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oDisaggregationReference = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oDefaultGroupFormulaGroup = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupFormulaGroup = New QueryDesigner.QDiGroupBox()
        Me.oPanelFormulaGroup = New System.Windows.Forms.Panel()
        Me.oButtonFormulaGroupDown = New QueryDesigner.QDiButtonCommand()
        Me.oPanelButtonUpDownSpacer = New System.Windows.Forms.Panel()
        Me.oButtonFormulaGroupUp = New QueryDesigner.QDiButtonCommand()
        Me.oTreeFormulaGroup = New QueryDesigner.QDuHeaderTree()
        Me.oPageCalculation = New QueryDesigner.QDiTabPage()
        Me.oCalculationLabel1 = New QueryDesigner.QDiLabel()
        Me.oDefaultCalculations = New QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupCalculationsAll = New QueryDesigner.QDiGroupBox()
        Me.oGroupCalculationsTop = New QueryDesigner.QDiGroupBox()
        Me.oCalculateResult = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oGroupCalculationsTopRight = New QueryDesigner.QDiGroupBox()
        Me.oCalculateValues = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oCalculateCumulated = New QueryDesigner.QDuPropItemCheckBox()
        Me.oCalculateResultsAlso = New QueryDesigner.QDuPropItemCheckBox()
        Me.oGroupCalculationsBottom = New QueryDesigner.QDiGroupBox()
        Me.oCalculateDirection = New QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oPageContent = New QueryDesigner.QDiTabPage()
        Me.oGroupSwitch = New QueryDesigner.QDiGroupBox()
        Me.oLabelSwitch = New QueryDesigner.QDiLabel()
        Me.oSwitch = New QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLayoutGeneral = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutPresentation = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLaoutConversion = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutCalculation = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutSpecial = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutPlanning = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutAggregation = New QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oEventDispatcher = New QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oLayoutContent = New QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupGeneral.SuspendLayout()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelEditButton.SuspendLayout()
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        Me.oPageAggregation.SuspendLayout()
        CType(Me.oGroupAggregation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupAggregation.SuspendLayout()
        CType(Me.QDiGroupBoxAggregation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.QDiGroupBoxAggregation.SuspendLayout()
        CType(Me.oAggregationException, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oAggregationReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oAggregationCallLate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPagePresentation.SuspendLayout()
        CType(Me.oGroupDisplay.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDisplay.SuspendLayout()
        CType(Me.oHidden, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHighlight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupNumbers.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupNumbers.SuspendLayout()
        CType(Me.oGroupNumber1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupNumber1.SuspendLayout()
        CType(Me.oDecimalPlaces, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oScalingFactor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oSignInversion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupDrillState.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDrillState.SuspendLayout()
        CType(Me.oDrillState, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageSpecial.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupConstantSelection.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupConstantSelection.SuspendLayout()
        CType(Me.oConstantSelection, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupFormulaCollision.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupFormulaCollision.SuspendLayout()
        CType(Me.oFormulaCollision, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageConversion.SuspendLayout()
        CType(Me.oDefaultCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultCurrency.SuspendLayout()
        CType(Me.oGroupCurrency1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCurrency1.SuspendLayout()
        CType(Me.oConversionTypeCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTargetCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oConversionDateCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultUnit.SuspendLayout()
        CType(Me.oGroupUnit1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupUnit1.SuspendLayout()
        CType(Me.oConversionTypeUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTargetUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPagePlanning.SuspendLayout()
        CType(Me.oInputMode, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupPlanningOnSums.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPlanningOnSums.SuspendLayout()
        CType(Me.oDisaggregation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultDisaggregationReference, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultDisaggregationReference.SuspendLayout()
        CType(Me.oGroupDisaggregationReference.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDisaggregationReference.SuspendLayout()
        CType(Me.oDisaggregationFunction, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDisaggregationReference, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultGroupFormulaGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultGroupFormulaGroup.SuspendLayout()
        CType(Me.oGroupFormulaGroup.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupFormulaGroup.SuspendLayout()
        Me.oPanelFormulaGroup.SuspendLayout()
        CType(Me.oTreeFormulaGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageCalculation.SuspendLayout()
        CType(Me.oDefaultCalculations, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultCalculations.SuspendLayout()
        CType(Me.oGroupCalculationsAll.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCalculationsAll.SuspendLayout()
        CType(Me.oGroupCalculationsTop.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCalculationsTop.SuspendLayout()
        CType(Me.oCalculateResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupCalculationsTopRight.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCalculationsTopRight.SuspendLayout()
        CType(Me.oCalculateValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCalculateCumulated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCalculateResultsAlso, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupCalculationsBottom.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCalculationsBottom.SuspendLayout()
        CType(Me.oCalculateDirection, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageContent.SuspendLayout()
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSwitch.SuspendLayout()
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLaoutConversion, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutCalculation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutAggregation, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.oTabControl.Controls.Add(Me.oPageAggregation)
        Me.oTabControl.Controls.Add(Me.oPagePresentation)
        Me.oTabControl.Controls.Add(Me.oPageSpecial)
        Me.oTabControl.Controls.Add(Me.oPageConversion)
        Me.oTabControl.Controls.Add(Me.oPagePlanning)
        Me.oTabControl.Controls.Add(Me.oPageCalculation)
        Me.oTabControl.Controls.Add(Me.oPageContent)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(200, 625)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oGroupGeneral)
        Me.oPageGeneral.Controls.Add(Me.oPanelEditButton)
        Me.oPageGeneral.Controls.Add(Me.oDetailEditorGroup)
        Me.oPageGeneral.Controls.Add(Me.oLastChangedSpacer)
        Me.oPageGeneral.Controls.Add(Me.oGroupLastChanged)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 58)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(192, 563)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        Me.oPageGeneral.UseVisualStyleBackColor = True
        '
        'oGroupGeneral
        '
        Me.oGroupGeneral.Controls.Add(Me.oDescription)
        Me.oGroupGeneral.Controls.Add(Me.oTechnicalName)
        Me.oGroupGeneral.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupGeneral.GroupLayout.MinimumItemWidth = 200
        Me.oGroupGeneral.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupGeneral.Location = New System.Drawing.Point(5, 5)
        Me.oGroupGeneral.Name = "oGroupGeneral"
        Me.oGroupGeneral.Size = New System.Drawing.Size(182, 132)
        Me.oGroupGeneral.TabIndex = 2
        Me.oGroupGeneral.Text = "oGroupGeneral"
        '
        'oDescription
        '
        Me.oDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oDescription.CheckInteger = False
        Me.oDescription.CheckTechnicalName = False
        Me.oDescription.EditBoxReadOnly = QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oDescription.EditText = ""
        Me.oDescription.ErrorProvider = Nothing
        Me.oDescription.GlobalDefault = Nothing
        Me.oDescription.GroupRendering = True
        Me.oDescription.IsNumber = False
        Me.oDescription.Location = New System.Drawing.Point(0, 0)
        Me.oDescription.Multiline = True
        Me.oDescription.Name = "oDescription"
        Me.oDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDescription.PreventChangedEvent = False
        Me.oDescription.Size = New System.Drawing.Size(182, 89)
        Me.oDescription.TabIndex = 0
        Me.oDescription.Text = "Description"
        Me.oDescription.TextDefault = "Use precalculated default text"
        '
        'oTechnicalName
        '
        Me.oTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTechnicalName.CheckInteger = False
        Me.oTechnicalName.CheckTechnicalName = False
        Me.oTechnicalName.EditBoxReadOnly = QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTechnicalName.EditText = ""
        Me.oTechnicalName.ErrorProvider = Nothing
        Me.oTechnicalName.GlobalDefault = Nothing
        Me.oTechnicalName.GroupRendering = True
        Me.oTechnicalName.IsNumber = False
        Me.oTechnicalName.Location = New System.Drawing.Point(0, 94)
        Me.oTechnicalName.Name = "oTechnicalName"
        Me.oTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTechnicalName.PreventChangedEvent = False
        Me.oTechnicalName.Size = New System.Drawing.Size(182, 38)
        Me.oTechnicalName.TabIndex = 1
        Me.oTechnicalName.Text = "Technical name"
        Me.oTechnicalName.ToUpper = True
        Me.oTechnicalName.WithDefault = False
        Me.oTechnicalName.WithVariables = False
        '
        'oPanelEditButton
        '
        Me.oPanelEditButton.Controls.Add(Me.oButtonEdit)
        Me.oPanelEditButton.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oPanelEditButton.GroupLayout.MinimumItemWidth = 200
        Me.oPanelEditButton.GroupTextColor = System.Drawing.Color.Transparent
        Me.oPanelEditButton.Location = New System.Drawing.Point(5, 142)
        Me.oPanelEditButton.Name = "oPanelEditButton"
        Me.oPanelEditButton.Size = New System.Drawing.Size(182, 22)
        Me.oPanelEditButton.TabIndex = 6
        '
        'oButtonEdit
        '
        Me.oButtonEdit.Appearance = CType(2, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonEdit.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonEdit.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonEdit.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oButtonEdit.IsMouseDown = False
        Me.oButtonEdit.Location = New System.Drawing.Point(0, 0)
        Me.oButtonEdit.Name = "oButtonEdit"
        Me.oButtonEdit.PresentationStyle = QueryDesigner.QDiButtonCommand.Presentation.TextAndIcon
        Me.oButtonEdit.Size = New System.Drawing.Size(182, 22)
        Me.oButtonEdit.TabIndex = 0
        Me.oButtonEdit.Text = "Edit"
        Me.oButtonEdit.UseVisualStyle = True
        '
        'oDetailEditorGroup
        '
        Me.oDetailEditorGroup.Checked = False
        Me.oDetailEditorGroup.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDetailEditorGroup.ErrorProvider = Nothing
        Me.oDetailEditorGroup.GlobalDefault = Nothing
        Me.oDetailEditorGroup.GroupRendering = True
        Me.oDetailEditorGroup.Location = New System.Drawing.Point(5, 169)
        Me.oDetailEditorGroup.Name = "oDetailEditorGroup"
        Me.oDetailEditorGroup.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDetailEditorGroup.PreventChangedEvent = False
        Me.oDetailEditorGroup.ResizeContainer = False
        Me.oDetailEditorGroup.Size = New System.Drawing.Size(182, 185)
        Me.oDetailEditorGroup.TabIndex = 2
        Me.oDetailEditorGroup.Text = "Detail editor"
        Me.oDetailEditorGroup.ThreeState = False
        Me.oDetailEditorGroup.WithDefault = False
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLayoutGeneral.SetLayoutExtension(Me.oLastChangedSpacer, New QueryDesigner.QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 509)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(182, 8)
        Me.oLastChangedSpacer.TabIndex = 6
        '
        'oGroupLastChanged
        '
        Me.oGroupLastChanged.Controls.Add(Me.oLastChanged)
        Me.oGroupLastChanged.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oGroupLastChanged.GroupLabelDisplay = True
        Me.oGroupLastChanged.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupLastChanged.GroupLayout.MinimumItemWidth = 200
        Me.oGroupLastChanged.GroupTextColor = System.Drawing.Color.Transparent
        Me.oLayoutGeneral.SetLayoutExtension(Me.oGroupLastChanged, New QueryDesigner.QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 517)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(182, 41)
        Me.oGroupLastChanged.TabIndex = 5
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(176, 26)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oPageAggregation
        '
        Me.oPageAggregation.Controls.Add(Me.oGroupAggregation)
        Me.oPageAggregation.Location = New System.Drawing.Point(4, 58)
        Me.oPageAggregation.Name = "oPageAggregation"
        Me.oPageAggregation.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageAggregation.Size = New System.Drawing.Size(192, 563)
        Me.oPageAggregation.TabIndex = 6
        Me.oPageAggregation.Text = "Aggregation"
        Me.oPageAggregation.UseVisualStyleBackColor = True
        '
        'oGroupAggregation
        '
        Me.oGroupAggregation.Checked = False
        Me.oGroupAggregation.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oGroupAggregation.Controls.Add(Me.QDiGroupBoxAggregation)
        Me.oGroupAggregation.ErrorProvider = Nothing
        Me.oGroupAggregation.GlobalDefault = Nothing
        Me.oGroupAggregation.GroupRendering = True
        Me.oGroupAggregation.Location = New System.Drawing.Point(5, 5)
        Me.oGroupAggregation.Name = "oGroupAggregation"
        Me.oGroupAggregation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oGroupAggregation.PreventChangedEvent = False
        Me.oGroupAggregation.Size = New System.Drawing.Size(182, 125)
        Me.oGroupAggregation.TabIndex = 1
        Me.oGroupAggregation.Text = "Aggregation"
        Me.oGroupAggregation.TextDefault = "Use default"
        Me.oGroupAggregation.ThreeState = False
        Me.oGroupAggregation.WithDefault = False
        '
        'QDiGroupBoxAggregation
        '
        Me.QDiGroupBoxAggregation.BackColor = System.Drawing.SystemColors.Window
        Me.QDiGroupBoxAggregation.Controls.Add(Me.oAggregationException)
        Me.QDiGroupBoxAggregation.Controls.Add(Me.oAggregationReference)
        Me.QDiGroupBoxAggregation.Controls.Add(Me.oAggregationCallLate)
        Me.QDiGroupBoxAggregation.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.QDiGroupBoxAggregation.GroupLayout.MinimumItemWidth = 100
        Me.QDiGroupBoxAggregation.GroupTextColor = System.Drawing.Color.Transparent
        Me.QDiGroupBoxAggregation.Location = New System.Drawing.Point(2, 15)
        Me.QDiGroupBoxAggregation.Name = "QDiGroupBoxAggregation"
        Me.QDiGroupBoxAggregation.Size = New System.Drawing.Size(180, 108)
        Me.QDiGroupBoxAggregation.TabIndex = 7
        Me.QDiGroupBoxAggregation.Text = "QDuGroupBox1"
        '
        'oAggregationException
        '
        Me.oAggregationException.ErrorProvider = Nothing
        Me.oAggregationException.GlobalDefault = Me.oGroupAggregation
        Me.oAggregationException.Location = New System.Drawing.Point(0, 0)
        Me.oAggregationException.Name = "oAggregationException"
        Me.oAggregationException.PreventChangedEvent = False
        Me.oAggregationException.Size = New System.Drawing.Size(180, 38)
        Me.oAggregationException.TabIndex = 11
        Me.oAggregationException.Text = "Exception Aggregation"
        Me.oAggregationException.TextDefault = "Use keyfigure setting"
        Me.oAggregationException.WithDefault = False
        '
        'oAggregationReference
        '
        Me.oAggregationReference.ErrorProvider = Nothing
        Me.oAggregationReference.GlobalDefault = Me.oGroupAggregation
        Me.oAggregationReference.Location = New System.Drawing.Point(0, 43)
        Me.oAggregationReference.Name = "oAggregationReference"
        Me.oAggregationReference.PreventChangedEvent = False
        Me.oAggregationReference.Size = New System.Drawing.Size(180, 38)
        Me.oAggregationReference.TabIndex = 5
        Me.oAggregationReference.Text = "Reference Characteristic"
        Me.oAggregationReference.TextDefault = "Use keyfigure setting"
        Me.oAggregationReference.WithDefault = False
        '
        'oAggregationCallLate
        '
        Me.oAggregationCallLate.Checked = False
        Me.oAggregationCallLate.ErrorProvider = Nothing
        Me.oAggregationCallLate.GlobalDefault = Nothing
        Me.oAggregationCallLate.Location = New System.Drawing.Point(0, 86)
        Me.oAggregationCallLate.Name = "oAggregationCallLate"
        Me.oAggregationCallLate.PreventChangedEvent = False
        Me.oAggregationCallLate.Size = New System.Drawing.Size(180, 22)
        Me.oAggregationCallLate.TabIndex = 9
        Me.oAggregationCallLate.Text = "Calculate after aggregation"
        Me.oAggregationCallLate.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oAggregationCallLate.WithDefault = False
        '
        'oPagePresentation
        '
        Me.oPagePresentation.Controls.Add(Me.oGroupDisplay)
        Me.oPagePresentation.Controls.Add(Me.oGroupNumbers)
        Me.oPagePresentation.Controls.Add(Me.oGroupDrillState)
        Me.oPagePresentation.Location = New System.Drawing.Point(4, 58)
        Me.oPagePresentation.Name = "oPagePresentation"
        Me.oPagePresentation.Padding = New System.Windows.Forms.Padding(5)
        Me.oPagePresentation.Size = New System.Drawing.Size(192, 563)
        Me.oPagePresentation.TabIndex = 1
        Me.oPagePresentation.Text = "Presentation"
        Me.oPagePresentation.UseVisualStyleBackColor = True
        '
        'oGroupDisplay
        '
        Me.oGroupDisplay.Controls.Add(Me.oHidden)
        Me.oGroupDisplay.Controls.Add(Me.oHighlight)
        Me.oGroupDisplay.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupDisplay.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupDisplay.Location = New System.Drawing.Point(5, 5)
        Me.oGroupDisplay.Name = "oGroupDisplay"
        Me.oGroupDisplay.Size = New System.Drawing.Size(182, 104)
        Me.oGroupDisplay.TabIndex = 0
        Me.oGroupDisplay.Text = "Display properties"
        '
        'oHidden
        '
        Me.oHidden.ErrorProvider = Nothing
        Me.oHidden.GlobalDefault = Nothing
        Me.oHidden.GroupRendering = True
        Me.oHidden.Location = New System.Drawing.Point(0, 0)
        Me.oHidden.Name = "oHidden"
        Me.oHidden.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHidden.PreventChangedEvent = False
        Me.oHidden.Size = New System.Drawing.Size(182, 44)
        Me.oHidden.TabIndex = 0
        Me.oHidden.Text = "Hidden"
        Me.oHidden.TextDefault = "Use keyfigure setting"
        '
        'oHighlight
        '
        Me.oHighlight.ErrorProvider = Nothing
        Me.oHighlight.GlobalDefault = Nothing
        Me.oHighlight.GroupRendering = True
        Me.oHighlight.Location = New System.Drawing.Point(0, 49)
        Me.oHighlight.Name = "oHighlight"
        Me.oHighlight.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oHighlight.PreventChangedEvent = False
        Me.oHighlight.Size = New System.Drawing.Size(182, 55)
        Me.oHighlight.TabIndex = 1
        Me.oHighlight.Text = "Highlight"
        Me.oHighlight.TextDefault = "Use keyfigure setting"
        '
        'oGroupNumbers
        '
        Me.oGroupNumbers.Controls.Add(Me.oGroupNumber1)
        Me.oGroupNumbers.Controls.Add(Me.oSignInversion)
        Me.oGroupNumbers.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupNumbers.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupNumbers.Location = New System.Drawing.Point(5, 114)
        Me.oGroupNumbers.Name = "oGroupNumbers"
        Me.oGroupNumbers.Size = New System.Drawing.Size(182, 164)
        Me.oGroupNumbers.TabIndex = 1
        Me.oGroupNumbers.Text = "Number properties"
        '
        'oGroupNumber1
        '
        Me.oGroupNumber1.Controls.Add(Me.oDecimalPlaces)
        Me.oGroupNumber1.Controls.Add(Me.oScalingFactor)
        Me.oGroupNumber1.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupNumber1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupNumber1.Location = New System.Drawing.Point(0, 0)
        Me.oGroupNumber1.Name = "oGroupNumber1"
        Me.oGroupNumber1.Size = New System.Drawing.Size(182, 115)
        Me.oGroupNumber1.TabIndex = 3
        Me.oGroupNumber1.Text = "QDuGroupBox1"
        '
        'oDecimalPlaces
        '
        Me.oDecimalPlaces.ErrorProvider = Nothing
        Me.oDecimalPlaces.GlobalDefault = Nothing
        Me.oDecimalPlaces.GroupRendering = True
        Me.oDecimalPlaces.Location = New System.Drawing.Point(0, 0)
        Me.oDecimalPlaces.Name = "oDecimalPlaces"
        Me.oDecimalPlaces.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDecimalPlaces.PreventChangedEvent = False
        Me.oDecimalPlaces.Size = New System.Drawing.Size(182, 55)
        Me.oDecimalPlaces.TabIndex = 0
        Me.oDecimalPlaces.Text = "Precision"
        Me.oDecimalPlaces.TextDefault = "Use keyfigure setting"
        '
        'oScalingFactor
        '
        Me.oScalingFactor.ErrorProvider = Nothing
        Me.oScalingFactor.GlobalDefault = Nothing
        Me.oScalingFactor.GroupRendering = True
        Me.oScalingFactor.Location = New System.Drawing.Point(0, 60)
        Me.oScalingFactor.Name = "oScalingFactor"
        Me.oScalingFactor.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oScalingFactor.PreventChangedEvent = False
        Me.oScalingFactor.Size = New System.Drawing.Size(182, 55)
        Me.oScalingFactor.TabIndex = 1
        Me.oScalingFactor.Text = "Scale"
        Me.oScalingFactor.TextDefault = "Use keyfigure setting"
        '
        'oSignInversion
        '
        Me.oSignInversion.ErrorProvider = Nothing
        Me.oSignInversion.GlobalDefault = Nothing
        Me.oSignInversion.GroupRendering = True
        Me.oSignInversion.Location = New System.Drawing.Point(0, 120)
        Me.oSignInversion.Name = "oSignInversion"
        Me.oSignInversion.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSignInversion.PreventChangedEvent = False
        Me.oSignInversion.Size = New System.Drawing.Size(182, 44)
        Me.oSignInversion.TabIndex = 2
        Me.oSignInversion.Text = "Sign inversion"
        Me.oSignInversion.TextDefault = "Use keyfigure setting"
        '
        'oGroupDrillState
        '
        Me.oGroupDrillState.Controls.Add(Me.oDrillState)
        Me.oGroupDrillState.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupDrillState.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupDrillState.Location = New System.Drawing.Point(5, 283)
        Me.oGroupDrillState.Name = "oGroupDrillState"
        Me.oGroupDrillState.Size = New System.Drawing.Size(182, 38)
        Me.oGroupDrillState.TabIndex = 3
        Me.oGroupDrillState.Text = "oGroupDrillState"
        '
        'oDrillState
        '
        Me.oDrillState.ErrorProvider = Nothing
        Me.oDrillState.GlobalDefault = Nothing
        Me.oDrillState.GroupRendering = True
        Me.oDrillState.Location = New System.Drawing.Point(0, 0)
        Me.oDrillState.Name = "oDrillState"
        Me.oDrillState.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDrillState.PreventChangedEvent = False
        Me.oDrillState.Size = New System.Drawing.Size(182, 38)
        Me.oDrillState.TabIndex = 0
        Me.oDrillState.Text = "Drill State"
        Me.oDrillState.TextDefault = "As shown in Query Designer"
        Me.oDrillState.WithDefault = False
        '
        'oPageSpecial
        '
        Me.oPageSpecial.Controls.Add(Me.oUID)
        Me.oPageSpecial.Controls.Add(Me.oGroupConstantSelection)
        Me.oPageSpecial.Controls.Add(Me.oGroupFormulaCollision)
        Me.oPageSpecial.Location = New System.Drawing.Point(4, 58)
        Me.oPageSpecial.Name = "oPageSpecial"
        Me.oPageSpecial.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageSpecial.Size = New System.Drawing.Size(192, 563)
        Me.oPageSpecial.TabIndex = 4
        Me.oPageSpecial.Text = "Special"
        Me.oPageSpecial.UseVisualStyleBackColor = True
        '
        'oUID
        '
        Me.oUID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oUID.CheckInteger = False
        Me.oUID.CheckTechnicalName = False
        Me.oUID.EditBoxReadOnly = QueryDesigner.QDeEditBoxReadOnly.AsControl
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
        Me.oUID.Size = New System.Drawing.Size(226, 10)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oGroupConstantSelection
        '
        Me.oGroupConstantSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupConstantSelection.BackColor = System.Drawing.Color.Transparent
        Me.oGroupConstantSelection.Controls.Add(Me.oLabelConstantSelection)
        Me.oGroupConstantSelection.Controls.Add(Me.oConstantSelection)
        Me.oGroupConstantSelection.GroupLabelDisplay = True
        Me.oGroupConstantSelection.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupConstantSelection.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupConstantSelection.Location = New System.Drawing.Point(5, 48)
        Me.oGroupConstantSelection.Name = "oGroupConstantSelection"
        Me.oGroupConstantSelection.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupConstantSelection.Size = New System.Drawing.Size(226, 18)
        Me.oGroupConstantSelection.TabIndex = 0
        Me.oGroupConstantSelection.Text = "Constant selection"
        '
        'oLabelConstantSelection
        '
        Me.oLabelConstantSelection.AutoHeight = True
        Me.oLabelConstantSelection.Location = New System.Drawing.Point(5, 18)
        Me.oLabelConstantSelection.Name = "oLabelConstantSelection"
        Me.oLabelConstantSelection.Size = New System.Drawing.Size(212, 51)
        Me.oLabelConstantSelection.TabIndex = 0
        Me.oLabelConstantSelection.Text = "Setting this flag the structure member will become independent of any dynamic filt" & _
            "er values. This means, this value will be constant during navigation."
        '
        'oConstantSelection
        '
        Me.oConstantSelection.Checked = False
        Me.oConstantSelection.ErrorProvider = Nothing
        Me.oConstantSelection.GlobalDefault = Nothing
        Me.oGroupConstantSelection.SetLayoutExtension(Me.oConstantSelection, New QueryDesigner.QDhLayoutExtension(False, 0, 20, 0, 0, 0, False, False))
        Me.oConstantSelection.Location = New System.Drawing.Point(25, 74)
        Me.oConstantSelection.Name = "oConstantSelection"
        Me.oConstantSelection.PreventChangedEvent = False
        Me.oConstantSelection.Size = New System.Drawing.Size(192, 10)
        Me.oConstantSelection.TabIndex = 1
        Me.oConstantSelection.Text = "Constant selection"
        Me.oConstantSelection.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oConstantSelection.WithDefault = False
        '
        'oGroupFormulaCollision
        '
        Me.oGroupFormulaCollision.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupFormulaCollision.BackColor = System.Drawing.Color.Transparent
        Me.oGroupFormulaCollision.Controls.Add(Me.oLabelFormulaCollision)
        Me.oGroupFormulaCollision.Controls.Add(Me.oFormulaCollision)
        Me.oGroupFormulaCollision.GroupLabelDisplay = True
        Me.oGroupFormulaCollision.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupFormulaCollision.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupFormulaCollision.Location = New System.Drawing.Point(5, 149)
        Me.oGroupFormulaCollision.Name = "oGroupFormulaCollision"
        Me.oGroupFormulaCollision.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupFormulaCollision.Size = New System.Drawing.Size(226, 18)
        Me.oGroupFormulaCollision.TabIndex = 1
        Me.oGroupFormulaCollision.Text = "Formula collision"
        '
        'oLabelFormulaCollision
        '
        Me.oLabelFormulaCollision.AutoHeight = True
        Me.oLabelFormulaCollision.Location = New System.Drawing.Point(5, 18)
        Me.oLabelFormulaCollision.Name = "oLabelFormulaCollision"
        Me.oLabelFormulaCollision.Size = New System.Drawing.Size(212, 76)
        Me.oLabelFormulaCollision.TabIndex = 0
        Me.oLabelFormulaCollision.Text = resources.GetString("oLabelFormulaCollision.Text")
        '
        'oFormulaCollision
        '
        Me.oFormulaCollision.ErrorProvider = Nothing
        Me.oFormulaCollision.GlobalDefault = Nothing
        Me.oGroupFormulaCollision.SetLayoutExtension(Me.oFormulaCollision, New QueryDesigner.QDhLayoutExtension(False, 400, 20, 20, 0, 0, False, False))
        Me.oFormulaCollision.Location = New System.Drawing.Point(25, 99)
        Me.oFormulaCollision.Name = "oFormulaCollision"
        Me.oFormulaCollision.PreventChangedEvent = False
        Me.oFormulaCollision.Size = New System.Drawing.Size(172, 10)
        Me.oFormulaCollision.TabIndex = 1
        Me.oFormulaCollision.Text = "Solve formula collision"
        Me.oFormulaCollision.WithDefault = False
        '
        'oPageConversion
        '
        Me.oPageConversion.Controls.Add(Me.oDefaultCurrency)
        Me.oPageConversion.Controls.Add(Me.oDefaultUnit)
        Me.oPageConversion.Location = New System.Drawing.Point(4, 58)
        Me.oPageConversion.Name = "oPageConversion"
        Me.oPageConversion.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageConversion.Size = New System.Drawing.Size(192, 563)
        Me.oPageConversion.TabIndex = 2
        Me.oPageConversion.Text = "Conversions"
        Me.oPageConversion.UseVisualStyleBackColor = True
        '
        'oDefaultCurrency
        '
        Me.oDefaultCurrency.Checked = False
        Me.oDefaultCurrency.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultCurrency.Controls.Add(Me.oGroupCurrency1)
        Me.oDefaultCurrency.ErrorProvider = Nothing
        Me.oDefaultCurrency.GlobalDefault = Nothing
        Me.oDefaultCurrency.GroupRendering = True
        Me.oDefaultCurrency.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultCurrency.Name = "oDefaultCurrency"
        Me.oDefaultCurrency.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultCurrency.PreventChangedEvent = False
        Me.oDefaultCurrency.Size = New System.Drawing.Size(182, 155)
        Me.oDefaultCurrency.TabIndex = 0
        Me.oDefaultCurrency.Text = "Currency conversion"
        Me.oDefaultCurrency.ThreeState = False
        '
        'oGroupCurrency1
        '
        Me.oGroupCurrency1.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCurrency1.Controls.Add(Me.oConversionTypeCurrency)
        Me.oGroupCurrency1.Controls.Add(Me.oTargetCurrency)
        Me.oGroupCurrency1.Controls.Add(Me.oConversionDateCurrency)
        Me.oGroupCurrency1.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupCurrency1.GroupLayout.MinimumItemWidth = 100
        Me.oGroupCurrency1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCurrency1.Location = New System.Drawing.Point(2, 15)
        Me.oGroupCurrency1.Name = "oGroupCurrency1"
        Me.oGroupCurrency1.Size = New System.Drawing.Size(180, 121)
        Me.oGroupCurrency1.TabIndex = 4
        Me.oGroupCurrency1.Text = "QDuGroupBox1"
        '
        'oConversionTypeCurrency
        '
        Me.oConversionTypeCurrency.ErrorProvider = Nothing
        Me.oConversionTypeCurrency.GlobalDefault = Me.oDefaultCurrency
        Me.oConversionTypeCurrency.Location = New System.Drawing.Point(0, 0)
        Me.oConversionTypeCurrency.Name = "oConversionTypeCurrency"
        Me.oConversionTypeCurrency.PreventChangedEvent = False
        Me.oConversionTypeCurrency.Size = New System.Drawing.Size(180, 37)
        Me.oConversionTypeCurrency.TabIndex = 0
        Me.oConversionTypeCurrency.Text = "Conversion type"
        Me.oConversionTypeCurrency.TextDefault = "Use keyfigure setting"
        '
        'oTargetCurrency
        '
        Me.oTargetCurrency.ErrorProvider = Nothing
        Me.oTargetCurrency.GlobalDefault = Me.oDefaultCurrency
        Me.oTargetCurrency.Location = New System.Drawing.Point(0, 42)
        Me.oTargetCurrency.Name = "oTargetCurrency"
        Me.oTargetCurrency.PreventChangedEvent = False
        Me.oTargetCurrency.Size = New System.Drawing.Size(180, 37)
        Me.oTargetCurrency.TabIndex = 2
        Me.oTargetCurrency.Text = "Target currency"
        Me.oTargetCurrency.TextDefault = "Use keyfigure setting"
        Me.oTargetCurrency.VariableCharacteristicName = "0CURRENCY"
        Me.oTargetCurrency.WithVariables = True
        '
        'oConversionDateCurrency
        '
        Me.oConversionDateCurrency.ErrorProvider = Nothing
        Me.oConversionDateCurrency.GlobalDefault = Me.oDefaultCurrency
        Me.oConversionDateCurrency.Location = New System.Drawing.Point(0, 84)
        Me.oConversionDateCurrency.Name = "oConversionDateCurrency"
        Me.oConversionDateCurrency.PreventChangedEvent = False
        Me.oConversionDateCurrency.Size = New System.Drawing.Size(180, 37)
        Me.oConversionDateCurrency.TabIndex = 1
        Me.oConversionDateCurrency.Text = "Conversion date"
        Me.oConversionDateCurrency.TextDefault = "Use keyfigure setting"
        Me.oConversionDateCurrency.Visible = False
        Me.oConversionDateCurrency.WithVariables = True
        '
        'oDefaultUnit
        '
        Me.oDefaultUnit.Checked = False
        Me.oDefaultUnit.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultUnit.Controls.Add(Me.oGroupUnit1)
        Me.oDefaultUnit.ErrorProvider = Nothing
        Me.oDefaultUnit.GlobalDefault = Nothing
        Me.oDefaultUnit.GroupRendering = True
        Me.oDefaultUnit.Location = New System.Drawing.Point(5, 165)
        Me.oDefaultUnit.Name = "oDefaultUnit"
        Me.oDefaultUnit.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultUnit.PreventChangedEvent = False
        Me.oDefaultUnit.Size = New System.Drawing.Size(182, 10)
        Me.oDefaultUnit.TabIndex = 1
        Me.oDefaultUnit.Text = "Unit conversion"
        Me.oDefaultUnit.ThreeState = False
        '
        'oGroupUnit1
        '
        Me.oGroupUnit1.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupUnit1.Controls.Add(Me.oConversionTypeUnit)
        Me.oGroupUnit1.Controls.Add(Me.oTargetUnit)
        Me.oGroupUnit1.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupUnit1.GroupLayout.MinimumItemWidth = 100
        Me.oGroupUnit1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupUnit1.Location = New System.Drawing.Point(2, 15)
        Me.oGroupUnit1.Name = "oGroupUnit1"
        Me.oGroupUnit1.Size = New System.Drawing.Size(180, 10)
        Me.oGroupUnit1.TabIndex = 7
        Me.oGroupUnit1.Text = "QDuGroupBox1"
        '
        'oConversionTypeUnit
        '
        Me.oConversionTypeUnit.ErrorProvider = Nothing
        Me.oConversionTypeUnit.GlobalDefault = Me.oDefaultUnit
        Me.oConversionTypeUnit.Location = New System.Drawing.Point(0, 0)
        Me.oConversionTypeUnit.Name = "oConversionTypeUnit"
        Me.oConversionTypeUnit.PreventChangedEvent = False
        Me.oConversionTypeUnit.Size = New System.Drawing.Size(180, 37)
        Me.oConversionTypeUnit.TabIndex = 3
        Me.oConversionTypeUnit.Text = "Conversion type"
        Me.oConversionTypeUnit.TextDefault = "Use keyfigure setting"
        '
        'oTargetUnit
        '
        Me.oTargetUnit.ErrorProvider = Nothing
        Me.oTargetUnit.GlobalDefault = Me.oDefaultUnit
        Me.oTargetUnit.Location = New System.Drawing.Point(0, 42)
        Me.oTargetUnit.Name = "oTargetUnit"
        Me.oTargetUnit.PreventChangedEvent = False
        Me.oTargetUnit.Size = New System.Drawing.Size(180, 37)
        Me.oTargetUnit.TabIndex = 4
        Me.oTargetUnit.Text = "Target amount"
        Me.oTargetUnit.TextDefault = "Use keyfigure setting"
        Me.oTargetUnit.VariableCharacteristicName = "0UNIT"
        Me.oTargetUnit.WithVariables = True
        '
        'oPagePlanning
        '
        Me.oPagePlanning.Controls.Add(Me.oLabelPlanning)
        Me.oPagePlanning.Controls.Add(Me.oInputMode)
        Me.oPagePlanning.Controls.Add(Me.oGroupPlanningOnSums)
        Me.oPagePlanning.Controls.Add(Me.oDefaultGroupFormulaGroup)
        Me.oPagePlanning.Location = New System.Drawing.Point(4, 58)
        Me.oPagePlanning.Name = "oPagePlanning"
        Me.oPagePlanning.Padding = New System.Windows.Forms.Padding(5)
        Me.oPagePlanning.Size = New System.Drawing.Size(192, 563)
        Me.oPagePlanning.TabIndex = 5
        Me.oPagePlanning.Text = "Planning"
        Me.oPagePlanning.UseVisualStyleBackColor = True
        '
        'oLabelPlanning
        '
        Me.oLabelPlanning.AutoHeight = True
        Me.oLabelPlanning.Location = New System.Drawing.Point(5, 5)
        Me.oLabelPlanning.Name = "oLabelPlanning"
        Me.oLabelPlanning.Size = New System.Drawing.Size(182, 113)
        Me.oLabelPlanning.TabIndex = 0
        Me.oLabelPlanning.Text = resources.GetString("oLabelPlanning.Text")
        '
        'oInputMode
        '
        Me.oInputMode.ErrorProvider = Nothing
        Me.oInputMode.GlobalDefault = Nothing
        Me.oInputMode.GroupRendering = True
        Me.oInputMode.Location = New System.Drawing.Point(5, 123)
        Me.oInputMode.Name = "oInputMode"
        Me.oInputMode.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oInputMode.PreventChangedEvent = False
        Me.oInputMode.Size = New System.Drawing.Size(182, 27)
        Me.oInputMode.TabIndex = 1
        Me.oInputMode.Text = "Input Mode"
        Me.oInputMode.TextDefault = "Use keyfigure setting"
        Me.oInputMode.WithDefault = False
        '
        'oGroupPlanningOnSums
        '
        Me.oGroupPlanningOnSums.Controls.Add(Me.oDisaggregation)
        Me.oGroupPlanningOnSums.Controls.Add(Me.oDefaultDisaggregationReference)
        Me.oGroupPlanningOnSums.GroupLabelDisplay = True
        Me.oGroupPlanningOnSums.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupPlanningOnSums.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPlanningOnSums.Location = New System.Drawing.Point(5, 155)
        Me.oGroupPlanningOnSums.Name = "oGroupPlanningOnSums"
        Me.oGroupPlanningOnSums.Padding = New System.Windows.Forms.Padding(0, 5, 0, 0)
        Me.oGroupPlanningOnSums.Size = New System.Drawing.Size(182, 137)
        Me.oGroupPlanningOnSums.TabIndex = 3
        Me.oGroupPlanningOnSums.Text = "Planning On Sums"
        '
        'oDisaggregation
        '
        Me.oDisaggregation.ErrorProvider = Nothing
        Me.oDisaggregation.GlobalDefault = Nothing
        Me.oDisaggregation.GroupRendering = True
        Me.oDisaggregation.Location = New System.Drawing.Point(0, 18)
        Me.oDisaggregation.Name = "oDisaggregation"
        Me.oDisaggregation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDisaggregation.PreventChangedEvent = False
        Me.oDisaggregation.Size = New System.Drawing.Size(182, 27)
        Me.oDisaggregation.TabIndex = 1
        Me.oDisaggregation.Text = "Enable Disaggregation"
        Me.oDisaggregation.TextDefault = "Use keyfigure setting"
        Me.oDisaggregation.WithDefault = False
        '
        'oDefaultDisaggregationReference
        '
        Me.oDefaultDisaggregationReference.Checked = False
        Me.oDefaultDisaggregationReference.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultDisaggregationReference.Controls.Add(Me.oGroupDisaggregationReference)
        Me.oDefaultDisaggregationReference.ErrorProvider = Nothing
        Me.oDefaultDisaggregationReference.GlobalDefault = Nothing
        Me.oDefaultDisaggregationReference.GroupRendering = True
        Me.oDefaultDisaggregationReference.Location = New System.Drawing.Point(0, 50)
        Me.oDefaultDisaggregationReference.Name = "oDefaultDisaggregationReference"
        Me.oDefaultDisaggregationReference.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultDisaggregationReference.PreventChangedEvent = False
        Me.oDefaultDisaggregationReference.Size = New System.Drawing.Size(182, 87)
        Me.oDefaultDisaggregationReference.TabIndex = 0
        Me.oDefaultDisaggregationReference.Text = "Disaggregation Reference"
        Me.oDefaultDisaggregationReference.ThreeState = False
        Me.oDefaultDisaggregationReference.WithDefault = False
        '
        'oGroupDisaggregationReference
        '
        Me.oGroupDisaggregationReference.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDisaggregationReference.Controls.Add(Me.oDisaggregationFunction)
        Me.oGroupDisaggregationReference.Controls.Add(Me.oDisaggregationReference)
        Me.oGroupDisaggregationReference.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupDisaggregationReference.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupDisaggregationReference.Location = New System.Drawing.Point(2, 15)
        Me.oGroupDisaggregationReference.Name = "oGroupDisaggregationReference"
        Me.oGroupDisaggregationReference.Size = New System.Drawing.Size(180, 70)
        Me.oGroupDisaggregationReference.TabIndex = 3
        '
        'oDisaggregationFunction
        '
        Me.oDisaggregationFunction.ErrorProvider = Nothing
        Me.oDisaggregationFunction.GlobalDefault = Me.oDefaultDisaggregationReference
        Me.oDisaggregationFunction.Location = New System.Drawing.Point(0, 0)
        Me.oDisaggregationFunction.Name = "oDisaggregationFunction"
        Me.oDisaggregationFunction.PreventChangedEvent = False
        Me.oDisaggregationFunction.Size = New System.Drawing.Size(180, 27)
        Me.oDisaggregationFunction.TabIndex = 1
        Me.oDisaggregationFunction.Text = "Disaggregation Function"
        Me.oDisaggregationFunction.TextDefault = "Use keyfigure setting"
        Me.oDisaggregationFunction.WithDefault = False
        '
        'oDisaggregationReference
        '
        Me.oDisaggregationReference.ErrorProvider = Nothing
        Me.oDisaggregationReference.GlobalDefault = Me.oDefaultDisaggregationReference
        Me.oDisaggregationReference.Location = New System.Drawing.Point(0, 32)
        Me.oDisaggregationReference.Name = "oDisaggregationReference"
        Me.oDisaggregationReference.PreventChangedEvent = False
        Me.oDisaggregationReference.Size = New System.Drawing.Size(180, 38)
        Me.oDisaggregationReference.TabIndex = 1
        Me.oDisaggregationReference.Text = "Label"
        Me.oDisaggregationReference.WithDefault = False
        '
        'oDefaultGroupFormulaGroup
        '
        Me.oDefaultGroupFormulaGroup.Checked = False
        Me.oDefaultGroupFormulaGroup.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultGroupFormulaGroup.Controls.Add(Me.oGroupFormulaGroup)
        Me.oDefaultGroupFormulaGroup.ErrorProvider = Nothing
        Me.oDefaultGroupFormulaGroup.GlobalDefault = Nothing
        Me.oDefaultGroupFormulaGroup.GroupRendering = True
        Me.oDefaultGroupFormulaGroup.Location = New System.Drawing.Point(5, 297)
        Me.oDefaultGroupFormulaGroup.Name = "oDefaultGroupFormulaGroup"
        Me.oDefaultGroupFormulaGroup.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultGroupFormulaGroup.PreventChangedEvent = False
        Me.oDefaultGroupFormulaGroup.Size = New System.Drawing.Size(182, 10)
        Me.oDefaultGroupFormulaGroup.TabIndex = 18
        Me.oDefaultGroupFormulaGroup.Text = "Formula group"
        Me.oDefaultGroupFormulaGroup.ThreeState = False
        Me.oDefaultGroupFormulaGroup.WithDefault = False
        '
        'oGroupFormulaGroup
        '
        Me.oGroupFormulaGroup.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupFormulaGroup.Controls.Add(Me.oPanelFormulaGroup)
        Me.oGroupFormulaGroup.Controls.Add(Me.oTreeFormulaGroup)
        Me.oGroupFormulaGroup.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupFormulaGroup.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupFormulaGroup.Location = New System.Drawing.Point(2, 15)
        Me.oGroupFormulaGroup.Name = "oGroupFormulaGroup"
        Me.oGroupFormulaGroup.Size = New System.Drawing.Size(180, 10)
        Me.oGroupFormulaGroup.TabIndex = 7
        Me.oGroupFormulaGroup.Text = "QDuGroupBox1"
        '
        'oPanelFormulaGroup
        '
        Me.oPanelFormulaGroup.Controls.Add(Me.oButtonFormulaGroupDown)
        Me.oPanelFormulaGroup.Controls.Add(Me.oPanelButtonUpDownSpacer)
        Me.oPanelFormulaGroup.Controls.Add(Me.oButtonFormulaGroupUp)
        Me.oPanelFormulaGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPanelFormulaGroup.Location = New System.Drawing.Point(0, 0)
        Me.oPanelFormulaGroup.Name = "oPanelFormulaGroup"
        Me.oPanelFormulaGroup.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelFormulaGroup.Size = New System.Drawing.Size(180, 32)
        Me.oPanelFormulaGroup.TabIndex = 15
        '
        'oButtonFormulaGroupDown
        '
        Me.oButtonFormulaGroupDown.Appearance = CType(2, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonFormulaGroupDown.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonFormulaGroupDown.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonFormulaGroupDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.oButtonFormulaGroupDown.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.oButtonFormulaGroupDown.IsMouseDown = False
        Me.oButtonFormulaGroupDown.Location = New System.Drawing.Point(64, 5)
        Me.oButtonFormulaGroupDown.Name = "oButtonFormulaGroupDown"
        Me.oButtonFormulaGroupDown.PresentationStyle = QueryDesigner.QDiButtonCommand.Presentation.Icon
        Me.oButtonFormulaGroupDown.Size = New System.Drawing.Size(48, 22)
        Me.oButtonFormulaGroupDown.TabIndex = 1
        Me.oButtonFormulaGroupDown.Text = "Down"
        Me.oButtonFormulaGroupDown.UseVisualStyle = True
        '
        'oPanelButtonUpDownSpacer
        '
        Me.oPanelButtonUpDownSpacer.Dock = System.Windows.Forms.DockStyle.Left
        Me.oPanelButtonUpDownSpacer.Location = New System.Drawing.Point(53, 5)
        Me.oPanelButtonUpDownSpacer.Name = "oPanelButtonUpDownSpacer"
        Me.oPanelButtonUpDownSpacer.Size = New System.Drawing.Size(11, 22)
        Me.oPanelButtonUpDownSpacer.TabIndex = 2
        '
        'oButtonFormulaGroupUp
        '
        Me.oButtonFormulaGroupUp.Appearance = CType(2, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonFormulaGroupUp.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonFormulaGroupUp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonFormulaGroupUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.oButtonFormulaGroupUp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oButtonFormulaGroupUp.IsMouseDown = False
        Me.oButtonFormulaGroupUp.Location = New System.Drawing.Point(5, 5)
        Me.oButtonFormulaGroupUp.Name = "oButtonFormulaGroupUp"
        Me.oButtonFormulaGroupUp.PresentationStyle = QueryDesigner.QDiButtonCommand.Presentation.Icon
        Me.oButtonFormulaGroupUp.Size = New System.Drawing.Size(48, 22)
        Me.oButtonFormulaGroupUp.TabIndex = 0
        Me.oButtonFormulaGroupUp.Text = "Up"
        Me.oButtonFormulaGroupUp.UseVisualStyle = True
        '
        'oTreeFormulaGroup
        '
        Me.oTreeFormulaGroup.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTreeFormulaGroup.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oTreeFormulaGroup, True)
        Me.oTreeFormulaGroup.EnsureVisibleSelectedNode = False
        Me.oTreeFormulaGroup.HeaderVisible = False
        Me.oTreeFormulaGroup.HideSelection = False
        Me.oTreeFormulaGroup.Location = New System.Drawing.Point(0, 37)
        Me.oTreeFormulaGroup.mTooltip = Nothing
        Me.oTreeFormulaGroup.Name = "oTreeFormulaGroup"
        Me.oTreeFormulaGroup.ShowLines = False
        Me.oTreeFormulaGroup.ShowRootLines = False
        Me.oTreeFormulaGroup.Size = New System.Drawing.Size(180, 200)
        Me.oTreeFormulaGroup.SortAllowed = False
        Me.oTreeFormulaGroup.TabIndex = 14
        '
        'oPageCalculation
        '
        Me.oPageCalculation.Controls.Add(Me.oCalculationLabel1)
        Me.oPageCalculation.Controls.Add(Me.oDefaultCalculations)
        Me.oPageCalculation.Location = New System.Drawing.Point(4, 58)
        Me.oPageCalculation.Name = "oPageCalculation"
        Me.oPageCalculation.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageCalculation.Size = New System.Drawing.Size(192, 563)
        Me.oPageCalculation.TabIndex = 3
        Me.oPageCalculation.Text = "Calculations"
        Me.oPageCalculation.UseVisualStyleBackColor = True
        '
        'oCalculationLabel1
        '
        Me.oCalculationLabel1.AutoHeight = True
        Me.oCalculationLabel1.Location = New System.Drawing.Point(5, 5)
        Me.oCalculationLabel1.Name = "oCalculationLabel1"
        Me.oCalculationLabel1.Size = New System.Drawing.Size(182, 26)
        Me.oCalculationLabel1.TabIndex = 0
        Me.oCalculationLabel1.Text = "All settings on this page use only the displayed data for calculations."
        '
        'oDefaultCalculations
        '
        Me.oDefaultCalculations.Checked = False
        Me.oDefaultCalculations.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultCalculations.Controls.Add(Me.oGroupCalculationsAll)
        Me.oDefaultCalculations.ErrorProvider = Nothing
        Me.oDefaultCalculations.GlobalDefault = Nothing
        Me.oDefaultCalculations.GroupRendering = True
        Me.oDefaultCalculations.Location = New System.Drawing.Point(5, 36)
        Me.oDefaultCalculations.Name = "oDefaultCalculations"
        Me.oDefaultCalculations.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultCalculations.PreventChangedEvent = False
        Me.oDefaultCalculations.Size = New System.Drawing.Size(182, 44)
        Me.oDefaultCalculations.TabIndex = 5
        Me.oDefaultCalculations.Text = "Local calculations"
        Me.oDefaultCalculations.ThreeState = False
        '
        'oGroupCalculationsAll
        '
        Me.oGroupCalculationsAll.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCalculationsAll.Controls.Add(Me.oGroupCalculationsTop)
        Me.oGroupCalculationsAll.Controls.Add(Me.oGroupCalculationsBottom)
        Me.oGroupCalculationsAll.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupCalculationsAll.GroupLayout.MinimumItemWidth = 100
        Me.oGroupCalculationsAll.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCalculationsAll.Location = New System.Drawing.Point(2, 15)
        Me.oGroupCalculationsAll.Name = "oGroupCalculationsAll"
        Me.oGroupCalculationsAll.Size = New System.Drawing.Size(180, 10)
        Me.oGroupCalculationsAll.TabIndex = 7
        Me.oGroupCalculationsAll.Text = "QDuGroupBox1"
        '
        'oGroupCalculationsTop
        '
        Me.oGroupCalculationsTop.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCalculationsTop.Controls.Add(Me.oCalculateResult)
        Me.oGroupCalculationsTop.Controls.Add(Me.oGroupCalculationsTopRight)
        Me.oGroupCalculationsTop.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupCalculationsTop.GroupLayout.MinimumItemWidth = 100
        Me.oGroupCalculationsTop.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCalculationsTop.Location = New System.Drawing.Point(0, 0)
        Me.oGroupCalculationsTop.Name = "oGroupCalculationsTop"
        Me.oGroupCalculationsTop.Size = New System.Drawing.Size(180, 131)
        Me.oGroupCalculationsTop.TabIndex = 10
        Me.oGroupCalculationsTop.Text = "QDuGroupBox1"
        '
        'oCalculateResult
        '
        Me.oCalculateResult.ErrorProvider = Nothing
        Me.oCalculateResult.GlobalDefault = Me.oDefaultCalculations
        Me.oCalculateResult.Location = New System.Drawing.Point(0, 0)
        Me.oCalculateResult.Name = "oCalculateResult"
        Me.oCalculateResult.PreventChangedEvent = False
        Me.oCalculateResult.Size = New System.Drawing.Size(180, 37)
        Me.oCalculateResult.TabIndex = 6
        Me.oCalculateResult.Text = "Calculate result as..."
        '
        'oGroupCalculationsTopRight
        '
        Me.oGroupCalculationsTopRight.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCalculationsTopRight.Controls.Add(Me.oCalculateValues)
        Me.oGroupCalculationsTopRight.Controls.Add(Me.oCalculateCumulated)
        Me.oGroupCalculationsTopRight.Controls.Add(Me.oCalculateResultsAlso)
        Me.oGroupCalculationsTopRight.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupCalculationsTopRight.GroupLayout.MinimumItemWidth = 100
        Me.oGroupCalculationsTopRight.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCalculationsTopRight.Location = New System.Drawing.Point(0, 42)
        Me.oGroupCalculationsTopRight.Name = "oGroupCalculationsTopRight"
        Me.oGroupCalculationsTopRight.Size = New System.Drawing.Size(180, 89)
        Me.oGroupCalculationsTopRight.TabIndex = 10
        Me.oGroupCalculationsTopRight.Text = "QDuGroupBox1"
        '
        'oCalculateValues
        '
        Me.oCalculateValues.ErrorProvider = Nothing
        Me.oCalculateValues.GlobalDefault = Me.oDefaultCalculations
        Me.oCalculateValues.Location = New System.Drawing.Point(0, 0)
        Me.oCalculateValues.Name = "oCalculateValues"
        Me.oCalculateValues.PreventChangedEvent = False
        Me.oCalculateValues.Size = New System.Drawing.Size(180, 37)
        Me.oCalculateValues.TabIndex = 2
        Me.oCalculateValues.Text = "Calculate values as..."
        '
        'oCalculateCumulated
        '
        Me.oCalculateCumulated.Checked = False
        Me.oCalculateCumulated.ErrorProvider = Nothing
        Me.oCalculateCumulated.GlobalDefault = Me.oDefaultCalculations
        Me.oCalculateCumulated.Location = New System.Drawing.Point(0, 42)
        Me.oCalculateCumulated.Name = "oCalculateCumulated"
        Me.oCalculateCumulated.PreventChangedEvent = False
        Me.oCalculateCumulated.Size = New System.Drawing.Size(180, 21)
        Me.oCalculateCumulated.TabIndex = 6
        Me.oCalculateCumulated.Text = "Cumulated"
        Me.oCalculateCumulated.Value = System.Windows.Forms.CheckState.Unchecked
        '
        'oCalculateResultsAlso
        '
        Me.oCalculateResultsAlso.Checked = False
        Me.oCalculateResultsAlso.ErrorProvider = Nothing
        Me.oCalculateResultsAlso.GlobalDefault = Me.oDefaultCalculations
        Me.oCalculateResultsAlso.Location = New System.Drawing.Point(0, 68)
        Me.oCalculateResultsAlso.Name = "oCalculateResultsAlso"
        Me.oCalculateResultsAlso.PreventChangedEvent = False
        Me.oCalculateResultsAlso.Size = New System.Drawing.Size(180, 21)
        Me.oCalculateResultsAlso.TabIndex = 5
        Me.oCalculateResultsAlso.Text = "Use also for results"
        Me.oCalculateResultsAlso.Value = System.Windows.Forms.CheckState.Unchecked
        '
        'oGroupCalculationsBottom
        '
        Me.oGroupCalculationsBottom.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCalculationsBottom.Controls.Add(Me.oCalculateDirection)
        Me.oGroupCalculationsBottom.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupCalculationsBottom.GroupLayout.MinimumItemWidth = 100
        Me.oGroupCalculationsBottom.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCalculationsBottom.Location = New System.Drawing.Point(0, 136)
        Me.oGroupCalculationsBottom.Name = "oGroupCalculationsBottom"
        Me.oGroupCalculationsBottom.Size = New System.Drawing.Size(180, 10)
        Me.oGroupCalculationsBottom.TabIndex = 9
        Me.oGroupCalculationsBottom.Text = "QDuGroupBox1"
        '
        'oCalculateDirection
        '
        Me.oCalculateDirection.ErrorProvider = Nothing
        Me.oCalculateDirection.GlobalDefault = Me.oDefaultCalculations
        Me.oCalculateDirection.Location = New System.Drawing.Point(0, 0)
        Me.oCalculateDirection.Name = "oCalculateDirection"
        Me.oCalculateDirection.PreventChangedEvent = False
        Me.oCalculateDirection.Size = New System.Drawing.Size(180, 37)
        Me.oCalculateDirection.TabIndex = 2
        Me.oCalculateDirection.Text = "Calculation direction"
        Me.oCalculateDirection.TextDefault = "Use keyfigure setting"
        '
        'oPageContent
        '
        Me.oPageContent.Controls.Add(Me.oGroupSwitch)
        Me.oPageContent.Location = New System.Drawing.Point(4, 58)
        Me.oPageContent.Name = "oPageContent"
        Me.oPageContent.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageContent.Size = New System.Drawing.Size(192, 563)
        Me.oPageContent.TabIndex = 7
        Me.oPageContent.Text = "Content"
        Me.oPageContent.UseVisualStyleBackColor = True
        '
        'oGroupSwitch
        '
        Me.oGroupSwitch.Controls.Add(Me.oLabelSwitch)
        Me.oGroupSwitch.Controls.Add(Me.oSwitch)
        Me.oGroupSwitch.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupSwitch.GroupLayout.MinimumItemWidth = 200
        Me.oGroupSwitch.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupSwitch.Location = New System.Drawing.Point(5, 5)
        Me.oGroupSwitch.Name = "oGroupSwitch"
        Me.oGroupSwitch.Size = New System.Drawing.Size(182, 106)
        Me.oGroupSwitch.TabIndex = 3
        Me.oGroupSwitch.Text = "QDiGroupBox1"
        '
        'oLabelSwitch
        '
        Me.oLabelSwitch.AutoHeight = True
        Me.oLabelSwitch.Location = New System.Drawing.Point(0, 0)
        Me.oLabelSwitch.Name = "oLabelSwitch"
        Me.oLabelSwitch.Size = New System.Drawing.Size(182, 63)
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
        Me.oSwitch.EditBoxReadOnly = QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oSwitch.EditText = ""
        Me.oSwitch.ErrorProvider = Nothing
        Me.oSwitch.GlobalDefault = Nothing
        Me.oSwitch.GroupRendering = True
        Me.oSwitch.IsNumber = False
        Me.oSwitch.Location = New System.Drawing.Point(0, 68)
        Me.oSwitch.Name = "oSwitch"
        Me.oSwitch.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSwitch.PreventChangedEvent = False
        Me.oSwitch.Size = New System.Drawing.Size(182, 38)
        Me.oSwitch.TabIndex = 1
        Me.oSwitch.Text = "Switch"
        Me.oSwitch.ToUpper = True
        Me.oSwitch.WithDefault = False
        Me.oSwitch.WithVariables = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutPresentation
        '
        Me.oLayoutPresentation.LayoutContainer = Me.oPagePresentation
        Me.oLayoutPresentation.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutPresentation.ResizeContainer = False
        '
        'oLaoutConversion
        '
        Me.oLaoutConversion.LayoutContainer = Me.oPageConversion
        Me.oLaoutConversion.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLaoutConversion.ResizeContainer = False
        '
        'oLayoutCalculation
        '
        Me.oLayoutCalculation.LayoutContainer = Me.oPageCalculation
        Me.oLayoutCalculation.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutCalculation.ResizeContainer = False
        '
        'oLayoutSpecial
        '
        Me.oLayoutSpecial.LayoutContainer = Me.oPageSpecial
        Me.oLayoutSpecial.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutSpecial.ResizeContainer = False
        '
        'oLayoutPlanning
        '
        Me.oLayoutPlanning.LayoutContainer = Me.oPagePlanning
        Me.oLayoutPlanning.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutPlanning.ResizeContainer = False
        '
        'oLayoutAggregation
        '
        Me.oLayoutAggregation.LayoutContainer = Me.oPageAggregation
        Me.oLayoutAggregation.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutAggregation.ResizeContainer = False
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oLayoutContent
        '
        Me.oLayoutContent.LayoutContainer = Me.oPageContent
        Me.oLayoutContent.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutContent.ResizeContainer = False
        '
        'QDuPropPageStructureMember
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageStructureMember"
        Me.Size = New System.Drawing.Size(200, 625)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupGeneral.ResumeLayout(False)
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelEditButton.ResumeLayout(False)
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        Me.oPageAggregation.ResumeLayout(False)
        CType(Me.oGroupAggregation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupAggregation.ResumeLayout(False)
        CType(Me.QDiGroupBoxAggregation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.QDiGroupBoxAggregation.ResumeLayout(False)
        CType(Me.oAggregationException, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oAggregationReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oAggregationCallLate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPagePresentation.ResumeLayout(False)
        CType(Me.oGroupDisplay.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDisplay.ResumeLayout(False)
        CType(Me.oHidden, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHighlight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupNumbers.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupNumbers.ResumeLayout(False)
        CType(Me.oGroupNumber1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupNumber1.ResumeLayout(False)
        CType(Me.oDecimalPlaces, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oScalingFactor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oSignInversion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupDrillState.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDrillState.ResumeLayout(False)
        CType(Me.oDrillState, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageSpecial.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupConstantSelection.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupConstantSelection.ResumeLayout(False)
        CType(Me.oConstantSelection, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupFormulaCollision.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupFormulaCollision.ResumeLayout(False)
        CType(Me.oFormulaCollision, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageConversion.ResumeLayout(False)
        CType(Me.oDefaultCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultCurrency.ResumeLayout(False)
        CType(Me.oGroupCurrency1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCurrency1.ResumeLayout(False)
        CType(Me.oConversionTypeCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTargetCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oConversionDateCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultUnit.ResumeLayout(False)
        CType(Me.oGroupUnit1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupUnit1.ResumeLayout(False)
        CType(Me.oConversionTypeUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTargetUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPagePlanning.ResumeLayout(False)
        CType(Me.oInputMode, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupPlanningOnSums.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPlanningOnSums.ResumeLayout(False)
        CType(Me.oDisaggregation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultDisaggregationReference, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultDisaggregationReference.ResumeLayout(False)
        CType(Me.oGroupDisaggregationReference.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDisaggregationReference.ResumeLayout(False)
        CType(Me.oDisaggregationFunction, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDisaggregationReference, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultGroupFormulaGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultGroupFormulaGroup.ResumeLayout(False)
        CType(Me.oGroupFormulaGroup.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupFormulaGroup.ResumeLayout(False)
        Me.oPanelFormulaGroup.ResumeLayout(False)
        CType(Me.oTreeFormulaGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageCalculation.ResumeLayout(False)
        CType(Me.oDefaultCalculations, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultCalculations.ResumeLayout(False)
        CType(Me.oGroupCalculationsAll.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCalculationsAll.ResumeLayout(False)
        CType(Me.oGroupCalculationsTop.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCalculationsTop.ResumeLayout(False)
        CType(Me.oCalculateResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupCalculationsTopRight.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCalculationsTopRight.ResumeLayout(False)
        CType(Me.oCalculateValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCalculateCumulated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCalculateResultsAlso, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupCalculationsBottom.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCalculationsBottom.ResumeLayout(False)
        CType(Me.oCalculateDirection, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageContent.ResumeLayout(False)
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSwitch.ResumeLayout(False)
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLaoutConversion, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutCalculation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutAggregation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
