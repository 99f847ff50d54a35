Option Strict On
Option Explicit On 

Partial Class QDuPropPageVariable
    Inherits QDuPropPageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oComboBoxDefaultTextPresentation As QDuPropItemDefaultGroup
    Friend WithEvents oGroupTextPresentation As QDiGroupBox
    Friend WithEvents oPageDetails As QDiTabPage
    Friend WithEvents oPageDefaultValues As QDiTabPage
    Friend WithEvents oPageReplacementPath As QDiTabPage
    Friend WithEvents oPageUnit As QDiTabPage
    Friend WithEvents oLayoutDetails As QDdLayoutProperty
    Friend WithEvents oTextPersonalizationVariable As QDuPropItemTextBoxEdit
    Friend WithEvents oDefaultBaseSettings As QDuPropItemDefaultGroup
    Friend WithEvents oGroupBaseSettings As QDiGroupBox
    Friend WithEvents oDefaultPersonalization As QDuPropItemDefaultGroup
    Friend WithEvents oGroupPersonalization As QDiGroupBox
    Friend WithEvents oDefaultReplacementRule As QDuPropItemDefaultGroup
    Friend WithEvents oGroupReplacementRule As QDiGroupBox
    Friend WithEvents oLayoutReplacementPath As QDdLayoutProperty
    Friend WithEvents oComboReplaceWith As QDuPropItemComboBoxKeyed
    Friend WithEvents oCheckAsBoolean As QDuPropItemCheckBox
    Friend WithEvents oUseStartView As QDuPropItemCheckBox
    Friend WithEvents oDefaultInterval As QDuPropItemRadioButtonKeyed
    Friend WithEvents oDefaultOffset As QDuPropItemDefaultGroup
    Friend WithEvents oGroupOffset As QDiGroupBox
    Friend WithEvents oTextOffsetStart As QDuPropItemTextBoxEdit
    Friend WithEvents oTextOffsetLength As QDuPropItemTextBoxEdit
    Friend WithEvents oDefaultDimensions As QDuPropItemDefaultGroup
    Friend WithEvents oGroupDimensions As QDiGroupBox
    Friend WithEvents oLayoutUnit As QDdLayoutProperty
    Friend WithEvents oGroupUnit As QDiGroupBox
    Friend WithEvents oLabelConstantSelection As QDiLabel
    Friend WithEvents oDefaultDefaultValues As QDuPropItemDefaultGroup
    Friend WithEvents oLayoutDefaultValues As QDdLayoutProperty
    Friend WithEvents oTreeDefaultValues As QDuHeaderTree
    Friend WithEvents oGroupDefaultValues As QDiGroupBox
    Friend WithEvents oButtonChangeDefaultValues As QDiButtonCommand
    Friend WithEvents oButtonRemoveDefaultValues As QDiButtonCommand
    Friend WithEvents oPanelDefaultButtons As System.Windows.Forms.Panel
    Friend WithEvents oPanelDefaultButtonsSpacer As System.Windows.Forms.Panel
    Friend WithEvents oGroupInput As QDiGroupBox
    Friend WithEvents oTextInputFieldLength As QDuPropItemTextBoxEdit
    Friend WithEvents oTextTechnicalName As QDuPropItemTextBoxEdit
    Friend WithEvents oTextDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oComboVariableType As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboVariableProcessingType As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboVariableCharacteristic As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboDimension As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboCurrency As QDuPropItemComboBoxVariable
    Friend WithEvents oComboUnit As QDuPropItemComboBoxVariable
    Friend WithEvents oComboVariableRepresents As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboVariableIs As QDuPropItemComboBoxKeyed
    Friend WithEvents oCheckInput As QDuPropItemCheckBox
    Friend WithEvents oTextReplaceSource As QDuPropItemTextBoxEdit
    Friend WithEvents oComboReplaceAttribute As QDuPropItemComboBoxKeyed
    Friend WithEvents oComboReplaceObject As QDuPropItemComboBoxKeyed
    Friend WithEvents oCheckContextFree As QDuPropItemCheckBox
    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel
    Friend WithEvents oGroupLastChanged As QDiGroupBox
    Friend WithEvents oLastChanged As QDiLabel
    Friend WithEvents oTextBoxDefaultValue As QDuPropItemTextBoxEdit
    Friend WithEvents oPageSpecial As QDiTabPage
    Friend WithEvents oUID As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutSpecial As QDdLayoutProperty

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageGeneral = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oTextDescription = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oTextTechnicalName = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oComboBoxDefaultTextPresentation = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupTextPresentation = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oComboVariableType = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oComboVariableProcessingType = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oComboVariableCharacteristic = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oLastChangedSpacer = New System.Windows.Forms.Panel()
        Me.oGroupLastChanged = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oLastChanged = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oPageReplacementPath = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDefaultReplacementRule = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupReplacementRule = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oComboReplaceObject = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oTextReplaceSource = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oComboReplaceWith = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oComboReplaceAttribute = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oCheckAsBoolean = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oUseStartView = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oDefaultInterval = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed()
        Me.oDefaultOffset = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupOffset = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oTextOffsetStart = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oTextOffsetLength = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oPageDetails = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDefaultBaseSettings = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupBaseSettings = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oComboVariableRepresents = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oComboVariableIs = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oGroupInput = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oCheckInput = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oCheckContextFree = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox()
        Me.oTextInputFieldLength = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oDefaultPersonalization = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupPersonalization = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oTextPersonalizationVariable = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oPageDefaultValues = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDefaultDefaultValues = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupDefaultValues = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oTreeDefaultValues = New dramevel.bi.et.QueryDesigner.QDuHeaderTree()
        Me.oPanelDefaultButtons = New System.Windows.Forms.Panel()
        Me.oButtonChangeDefaultValues = New dramevel.bi.et.QueryDesigner.QDiButtonCommand()
        Me.oPanelDefaultButtonsSpacer = New System.Windows.Forms.Panel()
        Me.oButtonRemoveDefaultValues = New dramevel.bi.et.QueryDesigner.QDiButtonCommand()
        Me.oTextBoxDefaultValue = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oPageUnit = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDefaultDimensions = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup()
        Me.oGroupDimensions = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oComboDimension = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed()
        Me.oGroupUnit = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oComboCurrency = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oLabelConstantSelection = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oComboUnit = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxVariable()
        Me.oPageSpecial = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oUID = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLayoutGeneral = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutDetails = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutReplacementPath = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutUnit = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutDefaultValues = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutSpecial = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboBoxDefaultTextPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oComboBoxDefaultTextPresentation.SuspendLayout()
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupTextPresentation.SuspendLayout()
        CType(Me.oComboVariableType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboVariableProcessingType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboVariableCharacteristic, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        Me.oPageReplacementPath.SuspendLayout()
        CType(Me.oDefaultReplacementRule, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultReplacementRule.SuspendLayout()
        CType(Me.oGroupReplacementRule.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupReplacementRule.SuspendLayout()
        CType(Me.oComboReplaceObject, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextReplaceSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboReplaceWith, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboReplaceAttribute, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckAsBoolean, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oUseStartView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultInterval, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultOffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultOffset.SuspendLayout()
        CType(Me.oGroupOffset.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupOffset.SuspendLayout()
        CType(Me.oTextOffsetStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextOffsetLength, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageDetails.SuspendLayout()
        CType(Me.oDefaultBaseSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultBaseSettings.SuspendLayout()
        CType(Me.oGroupBaseSettings.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupBaseSettings.SuspendLayout()
        CType(Me.oComboVariableRepresents, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboVariableIs, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupInput.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupInput.SuspendLayout()
        CType(Me.oCheckInput, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckContextFree, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextInputFieldLength, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultPersonalization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultPersonalization.SuspendLayout()
        CType(Me.oGroupPersonalization.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPersonalization.SuspendLayout()
        CType(Me.oTextPersonalizationVariable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageDefaultValues.SuspendLayout()
        CType(Me.oDefaultDefaultValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultDefaultValues.SuspendLayout()
        CType(Me.oGroupDefaultValues.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDefaultValues.SuspendLayout()
        CType(Me.oTreeDefaultValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelDefaultButtons.SuspendLayout()
        CType(Me.oTextBoxDefaultValue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageUnit.SuspendLayout()
        CType(Me.oDefaultDimensions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultDimensions.SuspendLayout()
        CType(Me.oGroupDimensions.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDimensions.SuspendLayout()
        CType(Me.oComboDimension, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupUnit.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupUnit.SuspendLayout()
        CType(Me.oComboCurrency, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oComboUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageSpecial.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDetails, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutReplacementPath, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutUnit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDefaultValues, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageReplacementPath)
        Me.oTabControl.Controls.Add(Me.oPageDetails)
        Me.oTabControl.Controls.Add(Me.oPageDefaultValues)
        Me.oTabControl.Controls.Add(Me.oPageUnit)
        Me.oTabControl.Controls.Add(Me.oPageSpecial)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(161, 420)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oTextDescription)
        Me.oPageGeneral.Controls.Add(Me.oTextTechnicalName)
        Me.oPageGeneral.Controls.Add(Me.oComboBoxDefaultTextPresentation)
        Me.oPageGeneral.Controls.Add(Me.oLastChangedSpacer)
        Me.oPageGeneral.Controls.Add(Me.oGroupLastChanged)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 58)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(153, 358)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oTextDescription
        '
        Me.oTextDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextDescription.CheckInteger = False
        Me.oTextDescription.CheckTechnicalName = False
        Me.oTextDescription.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextDescription.EditText = ""
        Me.oTextDescription.ErrorProvider = Nothing
        Me.oTextDescription.GlobalDefault = Nothing
        Me.oTextDescription.GroupRendering = True
        Me.oTextDescription.IsNumber = False
        Me.oTextDescription.Location = New System.Drawing.Point(5, 5)
        Me.oTextDescription.Name = "oTextDescription"
        Me.oTextDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextDescription.PreventChangedEvent = False
        Me.oTextDescription.Size = New System.Drawing.Size(143, 67)
        Me.oTextDescription.TabIndex = 0
        Me.oTextDescription.Text = "Description"
        Me.oTextDescription.TextDefault = "Use precalculated default text"
        Me.oTextDescription.WithVariables = False
        '
        'oTextTechnicalName
        '
        Me.oTextTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextTechnicalName.CheckInteger = False
        Me.oTextTechnicalName.CheckTechnicalName = False
        Me.oTextTechnicalName.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextTechnicalName.EditText = ""
        Me.oTextTechnicalName.ErrorProvider = Nothing
        Me.oTextTechnicalName.GlobalDefault = Nothing
        Me.oTextTechnicalName.GroupRendering = True
        Me.oTextTechnicalName.IsNumber = False
        Me.oTextTechnicalName.Location = New System.Drawing.Point(5, 77)
        Me.oTextTechnicalName.Name = "oTextTechnicalName"
        Me.oTextTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextTechnicalName.PreventChangedEvent = False
        Me.oTextTechnicalName.Size = New System.Drawing.Size(143, 38)
        Me.oTextTechnicalName.TabIndex = 1
        Me.oTextTechnicalName.Text = "Technical name"
        Me.oTextTechnicalName.ToUpper = True
        Me.oTextTechnicalName.WithDefault = False
        Me.oTextTechnicalName.WithVariables = False
        '
        'oComboBoxDefaultTextPresentation
        '
        Me.oComboBoxDefaultTextPresentation.Checked = False
        Me.oComboBoxDefaultTextPresentation.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oComboBoxDefaultTextPresentation.Controls.Add(Me.oGroupTextPresentation)
        Me.oComboBoxDefaultTextPresentation.ErrorProvider = Nothing
        Me.oComboBoxDefaultTextPresentation.GlobalDefault = Nothing
        Me.oComboBoxDefaultTextPresentation.GroupRendering = True
        Me.oComboBoxDefaultTextPresentation.Location = New System.Drawing.Point(5, 120)
        Me.oComboBoxDefaultTextPresentation.Name = "oComboBoxDefaultTextPresentation"
        Me.oComboBoxDefaultTextPresentation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oComboBoxDefaultTextPresentation.PreventChangedEvent = False
        Me.oComboBoxDefaultTextPresentation.Size = New System.Drawing.Size(143, 141)
        Me.oComboBoxDefaultTextPresentation.TabIndex = 2
        Me.oComboBoxDefaultTextPresentation.Text = "Initial settings"
        Me.oComboBoxDefaultTextPresentation.TextDefault = "Use characteristic setting"
        Me.oComboBoxDefaultTextPresentation.ThreeState = False
        Me.oComboBoxDefaultTextPresentation.WithDefault = False
        '
        'oGroupTextPresentation
        '
        Me.oGroupTextPresentation.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupTextPresentation.Controls.Add(Me.oComboVariableType)
        Me.oGroupTextPresentation.Controls.Add(Me.oComboVariableProcessingType)
        Me.oGroupTextPresentation.Controls.Add(Me.oComboVariableCharacteristic)
        Me.oGroupTextPresentation.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupTextPresentation.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupTextPresentation.Location = New System.Drawing.Point(2, 15)
        Me.oGroupTextPresentation.Name = "oGroupTextPresentation"
        Me.oGroupTextPresentation.Size = New System.Drawing.Size(141, 124)
        Me.oGroupTextPresentation.TabIndex = 7
        Me.oGroupTextPresentation.Text = "QDuGroupBox1"
        '
        'oComboVariableType
        '
        Me.oComboVariableType.ErrorProvider = Nothing
        Me.oComboVariableType.GlobalDefault = Me.oComboBoxDefaultTextPresentation
        Me.oComboVariableType.Location = New System.Drawing.Point(0, 0)
        Me.oComboVariableType.Name = "oComboVariableType"
        Me.oComboVariableType.PreventChangedEvent = False
        Me.oComboVariableType.Size = New System.Drawing.Size(141, 38)
        Me.oComboVariableType.TabIndex = 0
        Me.oComboVariableType.Text = "Variable type"
        Me.oComboVariableType.TextDefault = "Use keyfigure setting"
        Me.oComboVariableType.WithDefault = False
        '
        'oComboVariableProcessingType
        '
        Me.oComboVariableProcessingType.ErrorProvider = Nothing
        Me.oComboVariableProcessingType.GlobalDefault = Me.oComboBoxDefaultTextPresentation
        Me.oComboVariableProcessingType.Location = New System.Drawing.Point(0, 43)
        Me.oComboVariableProcessingType.Name = "oComboVariableProcessingType"
        Me.oComboVariableProcessingType.PreventChangedEvent = False
        Me.oComboVariableProcessingType.Size = New System.Drawing.Size(141, 38)
        Me.oComboVariableProcessingType.TabIndex = 1
        Me.oComboVariableProcessingType.Text = "Process as"
        Me.oComboVariableProcessingType.TextDefault = "Use keyfigure setting"
        Me.oComboVariableProcessingType.WithDefault = False
        '
        'oComboVariableCharacteristic
        '
        Me.oComboVariableCharacteristic.ErrorProvider = Nothing
        Me.oComboVariableCharacteristic.GlobalDefault = Me.oComboBoxDefaultTextPresentation
        Me.oComboVariableCharacteristic.Location = New System.Drawing.Point(0, 86)
        Me.oComboVariableCharacteristic.Name = "oComboVariableCharacteristic"
        Me.oComboVariableCharacteristic.PreventChangedEvent = False
        Me.oComboVariableCharacteristic.Size = New System.Drawing.Size(141, 38)
        Me.oComboVariableCharacteristic.TabIndex = 2
        Me.oComboVariableCharacteristic.Text = "Referenced characteristic"
        Me.oComboVariableCharacteristic.TextDefault = "Use keyfigure setting"
        Me.oComboVariableCharacteristic.WithDefault = False
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLayoutGeneral.SetLayoutExtension(Me.oLastChangedSpacer, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 317)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(143, 8)
        Me.oLastChangedSpacer.TabIndex = 6
        '
        'oGroupLastChanged
        '
        Me.oGroupLastChanged.Controls.Add(Me.oLastChanged)
        Me.oGroupLastChanged.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oGroupLastChanged.GroupLabelDisplay = True
        Me.oGroupLastChanged.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupLastChanged.GroupLayout.MinimumItemWidth = 200
        Me.oGroupLastChanged.GroupTextColor = System.Drawing.Color.Transparent
        Me.oLayoutGeneral.SetLayoutExtension(Me.oGroupLastChanged, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 325)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(143, 28)
        Me.oGroupLastChanged.TabIndex = 7
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(137, 13)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oPageReplacementPath
        '
        Me.oPageReplacementPath.Controls.Add(Me.oDefaultReplacementRule)
        Me.oPageReplacementPath.Controls.Add(Me.oDefaultInterval)
        Me.oPageReplacementPath.Controls.Add(Me.oDefaultOffset)
        Me.oPageReplacementPath.Location = New System.Drawing.Point(4, 40)
        Me.oPageReplacementPath.Name = "oPageReplacementPath"
        Me.oPageReplacementPath.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageReplacementPath.Size = New System.Drawing.Size(287, 326)
        Me.oPageReplacementPath.TabIndex = 3
        Me.oPageReplacementPath.Text = "Replacement path"
        '
        'oDefaultReplacementRule
        '
        Me.oDefaultReplacementRule.Checked = False
        Me.oDefaultReplacementRule.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultReplacementRule.Controls.Add(Me.oGroupReplacementRule)
        Me.oDefaultReplacementRule.ErrorProvider = Nothing
        Me.oDefaultReplacementRule.GlobalDefault = Nothing
        Me.oDefaultReplacementRule.GroupRendering = True
        Me.oDefaultReplacementRule.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultReplacementRule.Name = "oDefaultReplacementRule"
        Me.oDefaultReplacementRule.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultReplacementRule.PreventChangedEvent = False
        Me.oDefaultReplacementRule.Size = New System.Drawing.Size(218, 250)
        Me.oDefaultReplacementRule.TabIndex = 2
        Me.oDefaultReplacementRule.Text = "Replacement rule"
        Me.oDefaultReplacementRule.ThreeState = False
        Me.oDefaultReplacementRule.WithDefault = False
        '
        'oGroupReplacementRule
        '
        Me.oGroupReplacementRule.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupReplacementRule.Controls.Add(Me.oComboReplaceObject)
        Me.oGroupReplacementRule.Controls.Add(Me.oTextReplaceSource)
        Me.oGroupReplacementRule.Controls.Add(Me.oComboReplaceWith)
        Me.oGroupReplacementRule.Controls.Add(Me.oComboReplaceAttribute)
        Me.oGroupReplacementRule.Controls.Add(Me.oCheckAsBoolean)
        Me.oGroupReplacementRule.Controls.Add(Me.oUseStartView)
        Me.oGroupReplacementRule.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupReplacementRule.GroupLayout.MinimumItemWidth = 100
        Me.oGroupReplacementRule.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupReplacementRule.Location = New System.Drawing.Point(2, 15)
        Me.oGroupReplacementRule.Name = "oGroupReplacementRule"
        Me.oGroupReplacementRule.Size = New System.Drawing.Size(216, 233)
        Me.oGroupReplacementRule.TabIndex = 7
        Me.oGroupReplacementRule.Text = "QDuGroupBox1"
        '
        'oComboReplaceObject
        '
        Me.oComboReplaceObject.ErrorProvider = Nothing
        Me.oComboReplaceObject.GlobalDefault = Me.oDefaultReplacementRule
        Me.oComboReplaceObject.Location = New System.Drawing.Point(0, 0)
        Me.oComboReplaceObject.Name = "oComboReplaceObject"
        Me.oComboReplaceObject.PreventChangedEvent = False
        Me.oComboReplaceObject.Size = New System.Drawing.Size(216, 38)
        Me.oComboReplaceObject.TabIndex = 5
        Me.oComboReplaceObject.Text = "Replace from"
        Me.oComboReplaceObject.TextDefault = "Use keyfigure setting"
        Me.oComboReplaceObject.WithDefault = False
        '
        'oTextReplaceSource
        '
        Me.oTextReplaceSource.CheckInteger = False
        Me.oTextReplaceSource.CheckTechnicalName = False
        Me.oTextReplaceSource.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextReplaceSource.EditText = ""
        Me.oTextReplaceSource.ErrorProvider = Nothing
        Me.oTextReplaceSource.GlobalDefault = Me.oDefaultReplacementRule
        Me.oTextReplaceSource.IsNumber = False
        Me.oTextReplaceSource.Location = New System.Drawing.Point(0, 43)
        Me.oTextReplaceSource.Name = "oTextReplaceSource"
        Me.oTextReplaceSource.PreventChangedEvent = False
        Me.oTextReplaceSource.Size = New System.Drawing.Size(216, 38)
        Me.oTextReplaceSource.TabIndex = 5
        Me.oTextReplaceSource.Text = "Replace source"
        Me.oTextReplaceSource.TextDefault = "Use keyfigure setting"
        Me.oTextReplaceSource.ToUpper = True
        Me.oTextReplaceSource.WithDefault = False
        Me.oTextReplaceSource.WithF4 = True
        Me.oTextReplaceSource.WithVariables = False
        '
        'oComboReplaceWith
        '
        Me.oComboReplaceWith.ErrorProvider = Nothing
        Me.oComboReplaceWith.GlobalDefault = Me.oDefaultReplacementRule
        Me.oComboReplaceWith.Location = New System.Drawing.Point(0, 86)
        Me.oComboReplaceWith.Name = "oComboReplaceWith"
        Me.oComboReplaceWith.PreventChangedEvent = False
        Me.oComboReplaceWith.Size = New System.Drawing.Size(216, 38)
        Me.oComboReplaceWith.TabIndex = 6
        Me.oComboReplaceWith.Text = "Replace with"
        Me.oComboReplaceWith.TextDefault = "Use keyfigure setting"
        Me.oComboReplaceWith.WithDefault = False
        '
        'oComboReplaceAttribute
        '
        Me.oComboReplaceAttribute.ErrorProvider = Nothing
        Me.oComboReplaceAttribute.GlobalDefault = Me.oDefaultReplacementRule
        Me.oComboReplaceAttribute.Location = New System.Drawing.Point(0, 129)
        Me.oComboReplaceAttribute.Name = "oComboReplaceAttribute"
        Me.oComboReplaceAttribute.PreventChangedEvent = False
        Me.oComboReplaceAttribute.Size = New System.Drawing.Size(216, 38)
        Me.oComboReplaceAttribute.TabIndex = 5
        Me.oComboReplaceAttribute.Text = "Attribute"
        Me.oComboReplaceAttribute.TextDefault = "Use keyfigure setting"
        Me.oComboReplaceAttribute.WithDefault = False
        '
        'oCheckAsBoolean
        '
        Me.oCheckAsBoolean.Checked = False
        Me.oCheckAsBoolean.ErrorProvider = Nothing
        Me.oCheckAsBoolean.GlobalDefault = Nothing
        Me.oCheckAsBoolean.Location = New System.Drawing.Point(0, 172)
        Me.oCheckAsBoolean.Name = "oCheckAsBoolean"
        Me.oCheckAsBoolean.PreventChangedEvent = False
        Me.oCheckAsBoolean.Size = New System.Drawing.Size(216, 34)
        Me.oCheckAsBoolean.TabIndex = 15
        Me.oCheckAsBoolean.Text = "Evaluate result as a boolean value (0 or 1)"
        Me.oCheckAsBoolean.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckAsBoolean.WithDefault = False
        '
        'oUseStartView
        '
        Me.oUseStartView.Checked = False
        Me.oUseStartView.ErrorProvider = Nothing
        Me.oUseStartView.GlobalDefault = Nothing
        Me.oUseStartView.Location = New System.Drawing.Point(0, 211)
        Me.oUseStartView.Name = "oUseStartView"
        Me.oUseStartView.PreventChangedEvent = False
        Me.oUseStartView.Size = New System.Drawing.Size(216, 22)
        Me.oUseStartView.TabIndex = 15
        Me.oUseStartView.Text = "Use query start view"
        Me.oUseStartView.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oUseStartView.WithDefault = False
        '
        'oDefaultInterval
        '
        Me.oDefaultInterval.ErrorProvider = Nothing
        Me.oDefaultInterval.GlobalDefault = Nothing
        Me.oDefaultInterval.GroupRendering = True
        Me.oDefaultInterval.Location = New System.Drawing.Point(5, 260)
        Me.oDefaultInterval.Name = "oDefaultInterval"
        Me.oDefaultInterval.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultInterval.PreventChangedEvent = False
        Me.oDefaultInterval.Size = New System.Drawing.Size(218, 27)
        Me.oDefaultInterval.TabIndex = 3
        Me.oDefaultInterval.Text = "Interval value"
        Me.oDefaultInterval.TextDefault = "Use keyfigure setting"
        Me.oDefaultInterval.WithDefault = False
        '
        'oDefaultOffset
        '
        Me.oDefaultOffset.Checked = False
        Me.oDefaultOffset.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultOffset.Controls.Add(Me.oGroupOffset)
        Me.oDefaultOffset.ErrorProvider = Nothing
        Me.oDefaultOffset.GlobalDefault = Nothing
        Me.oDefaultOffset.GroupRendering = True
        Me.oDefaultOffset.Location = New System.Drawing.Point(5, 292)
        Me.oDefaultOffset.Name = "oDefaultOffset"
        Me.oDefaultOffset.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultOffset.PreventChangedEvent = False
        Me.oDefaultOffset.Size = New System.Drawing.Size(218, 10)
        Me.oDefaultOffset.TabIndex = 17
        Me.oDefaultOffset.Text = "Offset"
        Me.oDefaultOffset.ThreeState = False
        Me.oDefaultOffset.WithDefault = False
        '
        'oGroupOffset
        '
        Me.oGroupOffset.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupOffset.Controls.Add(Me.oTextOffsetStart)
        Me.oGroupOffset.Controls.Add(Me.oTextOffsetLength)
        Me.oGroupOffset.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupOffset.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupOffset.Location = New System.Drawing.Point(2, 15)
        Me.oGroupOffset.Name = "oGroupOffset"
        Me.oGroupOffset.Size = New System.Drawing.Size(216, 10)
        Me.oGroupOffset.TabIndex = 7
        Me.oGroupOffset.Text = "QDuGroupBox1"
        '
        'oTextOffsetStart
        '
        Me.oTextOffsetStart.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextOffsetStart.CheckInteger = False
        Me.oTextOffsetStart.CheckTechnicalName = False
        Me.oTextOffsetStart.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextOffsetStart.EditText = ""
        Me.oTextOffsetStart.ErrorProvider = Nothing
        Me.oTextOffsetStart.GlobalDefault = Nothing
        Me.oTextOffsetStart.IsNumber = False
        Me.oTextOffsetStart.Location = New System.Drawing.Point(0, 0)
        Me.oTextOffsetStart.Name = "oTextOffsetStart"
        Me.oTextOffsetStart.PreventChangedEvent = False
        Me.oTextOffsetStart.Size = New System.Drawing.Size(216, 38)
        Me.oTextOffsetStart.TabIndex = 13
        Me.oTextOffsetStart.Text = "First character"
        Me.oTextOffsetStart.WithDefault = False
        Me.oTextOffsetStart.WithVariables = False
        '
        'oTextOffsetLength
        '
        Me.oTextOffsetLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextOffsetLength.CheckInteger = False
        Me.oTextOffsetLength.CheckTechnicalName = False
        Me.oTextOffsetLength.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextOffsetLength.EditText = ""
        Me.oTextOffsetLength.ErrorProvider = Nothing
        Me.oTextOffsetLength.GlobalDefault = Nothing
        Me.oTextOffsetLength.IsNumber = False
        Me.oTextOffsetLength.Location = New System.Drawing.Point(0, 43)
        Me.oTextOffsetLength.Name = "oTextOffsetLength"
        Me.oTextOffsetLength.PreventChangedEvent = False
        Me.oTextOffsetLength.Size = New System.Drawing.Size(216, 38)
        Me.oTextOffsetLength.TabIndex = 14
        Me.oTextOffsetLength.Text = "Number of characters"
        Me.oTextOffsetLength.WithDefault = False
        Me.oTextOffsetLength.WithVariables = False
        '
        'oPageDetails
        '
        Me.oPageDetails.Controls.Add(Me.oDefaultBaseSettings)
        Me.oPageDetails.Controls.Add(Me.oDefaultPersonalization)
        Me.oPageDetails.Location = New System.Drawing.Point(4, 40)
        Me.oPageDetails.Name = "oPageDetails"
        Me.oPageDetails.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDetails.Size = New System.Drawing.Size(287, 326)
        Me.oPageDetails.TabIndex = 1
        Me.oPageDetails.Text = "Details"
        '
        'oDefaultBaseSettings
        '
        Me.oDefaultBaseSettings.Checked = False
        Me.oDefaultBaseSettings.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultBaseSettings.Controls.Add(Me.oGroupBaseSettings)
        Me.oDefaultBaseSettings.ErrorProvider = Nothing
        Me.oDefaultBaseSettings.GlobalDefault = Nothing
        Me.oDefaultBaseSettings.GroupRendering = True
        Me.oDefaultBaseSettings.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultBaseSettings.Name = "oDefaultBaseSettings"
        Me.oDefaultBaseSettings.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultBaseSettings.PreventChangedEvent = False
        Me.oDefaultBaseSettings.Size = New System.Drawing.Size(218, 195)
        Me.oDefaultBaseSettings.TabIndex = 15
        Me.oDefaultBaseSettings.Text = "Base settings"
        Me.oDefaultBaseSettings.ThreeState = False
        Me.oDefaultBaseSettings.WithDefault = False
        '
        'oGroupBaseSettings
        '
        Me.oGroupBaseSettings.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupBaseSettings.Controls.Add(Me.oComboVariableRepresents)
        Me.oGroupBaseSettings.Controls.Add(Me.oComboVariableIs)
        Me.oGroupBaseSettings.Controls.Add(Me.oGroupInput)
        Me.oGroupBaseSettings.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupBaseSettings.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupBaseSettings.Location = New System.Drawing.Point(2, 15)
        Me.oGroupBaseSettings.Name = "oGroupBaseSettings"
        Me.oGroupBaseSettings.Size = New System.Drawing.Size(216, 178)
        Me.oGroupBaseSettings.TabIndex = 7
        Me.oGroupBaseSettings.Text = "QDuGroupBox1"
        '
        'oComboVariableRepresents
        '
        Me.oComboVariableRepresents.DefaultEnabled = False
        Me.oComboVariableRepresents.ErrorProvider = Nothing
        Me.oComboVariableRepresents.GlobalDefault = Nothing
        Me.oComboVariableRepresents.Location = New System.Drawing.Point(0, 0)
        Me.oComboVariableRepresents.Name = "oComboVariableRepresents"
        Me.oComboVariableRepresents.PreventChangedEvent = False
        Me.oComboVariableRepresents.Size = New System.Drawing.Size(216, 38)
        Me.oComboVariableRepresents.TabIndex = 11
        Me.oComboVariableRepresents.Text = "Variable represents"
        Me.oComboVariableRepresents.TextDefault = "Use keyfigure setting"
        Me.oComboVariableRepresents.WithDefault = False
        '
        'oComboVariableIs
        '
        Me.oComboVariableIs.ErrorProvider = Nothing
        Me.oComboVariableIs.GlobalDefault = Nothing
        Me.oComboVariableIs.Location = New System.Drawing.Point(0, 43)
        Me.oComboVariableIs.Name = "oComboVariableIs"
        Me.oComboVariableIs.PreventChangedEvent = False
        Me.oComboVariableIs.Size = New System.Drawing.Size(216, 38)
        Me.oComboVariableIs.TabIndex = 11
        Me.oComboVariableIs.Text = "Variable is"
        Me.oComboVariableIs.TextDefault = "Use keyfigure setting"
        Me.oComboVariableIs.WithDefault = False
        '
        'oGroupInput
        '
        Me.oGroupInput.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupInput.Controls.Add(Me.oCheckInput)
        Me.oGroupInput.Controls.Add(Me.oCheckContextFree)
        Me.oGroupInput.Controls.Add(Me.oTextInputFieldLength)
        Me.oGroupInput.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupInput.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupInput.Location = New System.Drawing.Point(0, 86)
        Me.oGroupInput.Name = "oGroupInput"
        Me.oGroupInput.Size = New System.Drawing.Size(216, 92)
        Me.oGroupInput.TabIndex = 15
        Me.oGroupInput.Text = "QDuGroupBox1"
        '
        'oCheckInput
        '
        Me.oCheckInput.Checked = False
        Me.oCheckInput.ErrorProvider = Nothing
        Me.oCheckInput.GlobalDefault = Nothing
        Me.oCheckInput.Location = New System.Drawing.Point(0, 0)
        Me.oCheckInput.Name = "oCheckInput"
        Me.oCheckInput.PreventChangedEvent = False
        Me.oCheckInput.Size = New System.Drawing.Size(216, 22)
        Me.oCheckInput.TabIndex = 14
        Me.oCheckInput.Text = "Variable value can be entered by user"
        Me.oCheckInput.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckInput.WithDefault = False
        '
        'oCheckContextFree
        '
        Me.oCheckContextFree.Checked = False
        Me.oCheckContextFree.ErrorProvider = Nothing
        Me.oCheckContextFree.GlobalDefault = Nothing
        Me.oCheckContextFree.Location = New System.Drawing.Point(0, 27)
        Me.oCheckContextFree.Name = "oCheckContextFree"
        Me.oCheckContextFree.PreventChangedEvent = False
        Me.oCheckContextFree.Size = New System.Drawing.Size(216, 22)
        Me.oCheckContextFree.TabIndex = 15
        Me.oCheckContextFree.Text = "Variable is context independant"
        Me.oCheckContextFree.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckContextFree.WithDefault = False
        '
        'oTextInputFieldLength
        '
        Me.oTextInputFieldLength.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextInputFieldLength.CheckInteger = False
        Me.oTextInputFieldLength.CheckTechnicalName = False
        Me.oTextInputFieldLength.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextInputFieldLength.EditText = ""
        Me.oTextInputFieldLength.ErrorProvider = Nothing
        Me.oTextInputFieldLength.GlobalDefault = Nothing
        Me.oTextInputFieldLength.IsNumber = False
        Me.oGroupInput.SetLayoutExtension(Me.oTextInputFieldLength, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(False, 150, 0, 0, 0, 0, False, False))
        Me.oTextInputFieldLength.Location = New System.Drawing.Point(0, 54)
        Me.oTextInputFieldLength.Name = "oTextInputFieldLength"
        Me.oTextInputFieldLength.PreventChangedEvent = False
        Me.oTextInputFieldLength.Size = New System.Drawing.Size(150, 38)
        Me.oTextInputFieldLength.TabIndex = 13
        Me.oTextInputFieldLength.Text = "Length of input field"
        Me.oTextInputFieldLength.WithDefault = False
        Me.oTextInputFieldLength.WithVariables = False
        '
        'oDefaultPersonalization
        '
        Me.oDefaultPersonalization.Checked = False
        Me.oDefaultPersonalization.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultPersonalization.Controls.Add(Me.oGroupPersonalization)
        Me.oDefaultPersonalization.ErrorProvider = Nothing
        Me.oDefaultPersonalization.GlobalDefault = Nothing
        Me.oDefaultPersonalization.GroupRendering = True
        Me.oDefaultPersonalization.Location = New System.Drawing.Point(5, 205)
        Me.oDefaultPersonalization.Name = "oDefaultPersonalization"
        Me.oDefaultPersonalization.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultPersonalization.PreventChangedEvent = False
        Me.oDefaultPersonalization.Size = New System.Drawing.Size(218, 10)
        Me.oDefaultPersonalization.TabIndex = 16
        Me.oDefaultPersonalization.Text = "Personalization"
        Me.oDefaultPersonalization.ThreeState = False
        Me.oDefaultPersonalization.WithDefault = False
        '
        'oGroupPersonalization
        '
        Me.oGroupPersonalization.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPersonalization.Controls.Add(Me.oTextPersonalizationVariable)
        Me.oGroupPersonalization.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupPersonalization.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPersonalization.Location = New System.Drawing.Point(2, 15)
        Me.oGroupPersonalization.Name = "oGroupPersonalization"
        Me.oGroupPersonalization.Size = New System.Drawing.Size(216, 10)
        Me.oGroupPersonalization.TabIndex = 7
        Me.oGroupPersonalization.Text = "QDuGroupBox1"
        '
        'oTextPersonalizationVariable
        '
        Me.oTextPersonalizationVariable.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextPersonalizationVariable.CheckInteger = False
        Me.oTextPersonalizationVariable.CheckTechnicalName = False
        Me.oTextPersonalizationVariable.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextPersonalizationVariable.EditText = ""
        Me.oTextPersonalizationVariable.ErrorProvider = Nothing
        Me.oTextPersonalizationVariable.GlobalDefault = Nothing
        Me.oTextPersonalizationVariable.IsNumber = False
        Me.oTextPersonalizationVariable.Location = New System.Drawing.Point(0, 0)
        Me.oTextPersonalizationVariable.Name = "oTextPersonalizationVariable"
        Me.oTextPersonalizationVariable.PreventChangedEvent = False
        Me.oTextPersonalizationVariable.Size = New System.Drawing.Size(216, 51)
        Me.oTextPersonalizationVariable.TabIndex = 13
        Me.oTextPersonalizationVariable.Text = "Take personalization data from this variable"
        Me.oTextPersonalizationVariable.ToUpper = True
        Me.oTextPersonalizationVariable.WithDefault = False
        Me.oTextPersonalizationVariable.WithF4 = True
        Me.oTextPersonalizationVariable.WithVariables = False
        '
        'oPageDefaultValues
        '
        Me.oPageDefaultValues.Controls.Add(Me.oDefaultDefaultValues)
        Me.oPageDefaultValues.Location = New System.Drawing.Point(4, 40)
        Me.oPageDefaultValues.Name = "oPageDefaultValues"
        Me.oPageDefaultValues.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDefaultValues.Size = New System.Drawing.Size(287, 326)
        Me.oPageDefaultValues.TabIndex = 2
        Me.oPageDefaultValues.Text = "Default values"
        '
        'oDefaultDefaultValues
        '
        Me.oDefaultDefaultValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oDefaultDefaultValues.Checked = False
        Me.oDefaultDefaultValues.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultDefaultValues.Controls.Add(Me.oGroupDefaultValues)
        Me.oDefaultDefaultValues.ErrorProvider = Nothing
        Me.oDefaultDefaultValues.GlobalDefault = Nothing
        Me.oDefaultDefaultValues.GroupRendering = True
        Me.oDefaultDefaultValues.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.None
        Me.oDefaultDefaultValues.Location = New System.Drawing.Point(10, 10)
        Me.oDefaultDefaultValues.Name = "oDefaultDefaultValues"
        Me.oDefaultDefaultValues.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultDefaultValues.PreventChangedEvent = False
        Me.oDefaultDefaultValues.ResizeContainer = False
        Me.oDefaultDefaultValues.Size = New System.Drawing.Size(274, 313)
        Me.oDefaultDefaultValues.TabIndex = 17
        Me.oDefaultDefaultValues.Text = "Default values"
        Me.oDefaultDefaultValues.ThreeState = False
        Me.oDefaultDefaultValues.WithDefault = False
        '
        'oGroupDefaultValues
        '
        Me.oGroupDefaultValues.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupDefaultValues.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDefaultValues.Controls.Add(Me.oTreeDefaultValues)
        Me.oGroupDefaultValues.Controls.Add(Me.oPanelDefaultButtons)
        Me.oGroupDefaultValues.Controls.Add(Me.oTextBoxDefaultValue)
        Me.oGroupDefaultValues.GroupLayout.ItemSpace = 0
        Me.oGroupDefaultValues.GroupLayout.ResizeContainer = False
        Me.oGroupDefaultValues.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupDefaultValues.Location = New System.Drawing.Point(2, 15)
        Me.oGroupDefaultValues.Name = "oGroupDefaultValues"
        Me.oGroupDefaultValues.Size = New System.Drawing.Size(272, 261)
        Me.oGroupDefaultValues.TabIndex = 7
        Me.oGroupDefaultValues.Text = "QDuGroupBox1"
        '
        'oTreeDefaultValues
        '
        Me.oTreeDefaultValues.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oTreeDefaultValues.BackgroundText = Nothing
        Me.oTreeDefaultValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oTreeDefaultValues.EnsureVisibleSelectedNode = False
        Me.oGroupDefaultValues.SetLayoutExtension(Me.oTreeDefaultValues, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(False, 0, 0, 0, 0, 2, False, False))
        Me.oTreeDefaultValues.Location = New System.Drawing.Point(0, 71)
        Me.oTreeDefaultValues.mTooltip = Nothing
        Me.oTreeDefaultValues.Name = "oTreeDefaultValues"
        Me.oTreeDefaultValues.Padding = New System.Windows.Forms.Padding(0, 0, 0, 5)
        Me.oTreeDefaultValues.Size = New System.Drawing.Size(272, 190)
        Me.oTreeDefaultValues.SortAllowed = False
        Me.oTreeDefaultValues.TabIndex = 14
        '
        'oPanelDefaultButtons
        '
        Me.oPanelDefaultButtons.Controls.Add(Me.oButtonChangeDefaultValues)
        Me.oPanelDefaultButtons.Controls.Add(Me.oPanelDefaultButtonsSpacer)
        Me.oPanelDefaultButtons.Controls.Add(Me.oButtonRemoveDefaultValues)
        Me.oPanelDefaultButtons.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPanelDefaultButtons.Location = New System.Drawing.Point(0, 38)
        Me.oPanelDefaultButtons.Name = "oPanelDefaultButtons"
        Me.oPanelDefaultButtons.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelDefaultButtons.Size = New System.Drawing.Size(272, 33)
        Me.oPanelDefaultButtons.TabIndex = 15
        '
        'oButtonChangeDefaultValues
        '
        Me.oButtonChangeDefaultValues.Appearance = CType(2, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonChangeDefaultValues.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonChangeDefaultValues.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonChangeDefaultValues.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oButtonChangeDefaultValues.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oButtonChangeDefaultValues.IsMouseDown = False
        Me.oButtonChangeDefaultValues.Location = New System.Drawing.Point(5, 5)
        Me.oButtonChangeDefaultValues.Name = "oButtonChangeDefaultValues"
        Me.oButtonChangeDefaultValues.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Text
        Me.oButtonChangeDefaultValues.Size = New System.Drawing.Size(227, 23)
        Me.oButtonChangeDefaultValues.TabIndex = 15
        Me.oButtonChangeDefaultValues.Text = "Change default values"
        Me.oButtonChangeDefaultValues.UseVisualStyle = True
        '
        'oPanelDefaultButtonsSpacer
        '
        Me.oPanelDefaultButtonsSpacer.Dock = System.Windows.Forms.DockStyle.Right
        Me.oPanelDefaultButtonsSpacer.Location = New System.Drawing.Point(232, 5)
        Me.oPanelDefaultButtonsSpacer.Name = "oPanelDefaultButtonsSpacer"
        Me.oPanelDefaultButtonsSpacer.Size = New System.Drawing.Size(11, 23)
        Me.oPanelDefaultButtonsSpacer.TabIndex = 2
        '
        'oButtonRemoveDefaultValues
        '
        Me.oButtonRemoveDefaultValues.Appearance = CType(2, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonRemoveDefaultValues.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonRemoveDefaultValues.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonRemoveDefaultValues.Dock = System.Windows.Forms.DockStyle.Right
        Me.oButtonRemoveDefaultValues.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oButtonRemoveDefaultValues.IsMouseDown = False
        Me.oButtonRemoveDefaultValues.Location = New System.Drawing.Point(243, 5)
        Me.oButtonRemoveDefaultValues.Name = "oButtonRemoveDefaultValues"
        Me.oButtonRemoveDefaultValues.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Icon
        Me.oButtonRemoveDefaultValues.Size = New System.Drawing.Size(24, 23)
        Me.oButtonRemoveDefaultValues.TabIndex = 15
        Me.oButtonRemoveDefaultValues.Text = "Remove default values"
        Me.oButtonRemoveDefaultValues.UseVisualStyle = True
        '
        'oTextBoxDefaultValue
        '
        Me.oTextBoxDefaultValue.CheckInteger = False
        Me.oTextBoxDefaultValue.CheckTechnicalName = False
        Me.oTextBoxDefaultValue.Dock = System.Windows.Forms.DockStyle.Top
        Me.oTextBoxDefaultValue.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextBoxDefaultValue.EditText = ""
        Me.oTextBoxDefaultValue.ErrorProvider = Nothing
        Me.oTextBoxDefaultValue.GlobalDefault = Nothing
        Me.oTextBoxDefaultValue.IsNumber = False
        Me.oGroupDefaultValues.SetLayoutExtension(Me.oTextBoxDefaultValue, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(False, 200, 0, 0, 0, 0, False, False))
        Me.oTextBoxDefaultValue.Location = New System.Drawing.Point(0, 0)
        Me.oTextBoxDefaultValue.Name = "oTextBoxDefaultValue"
        Me.oTextBoxDefaultValue.PreventChangedEvent = False
        Me.oTextBoxDefaultValue.Size = New System.Drawing.Size(272, 38)
        Me.oTextBoxDefaultValue.TabIndex = 13
        Me.oTextBoxDefaultValue.Text = "Label"
        Me.oTextBoxDefaultValue.WithDefault = False
        Me.oTextBoxDefaultValue.WithVariables = False
        '
        'oPageUnit
        '
        Me.oPageUnit.Controls.Add(Me.oDefaultDimensions)
        Me.oPageUnit.Location = New System.Drawing.Point(4, 40)
        Me.oPageUnit.Name = "oPageUnit"
        Me.oPageUnit.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageUnit.Size = New System.Drawing.Size(287, 326)
        Me.oPageUnit.TabIndex = 4
        Me.oPageUnit.Text = "Currency/Unit"
        '
        'oDefaultDimensions
        '
        Me.oDefaultDimensions.Checked = False
        Me.oDefaultDimensions.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultDimensions.Controls.Add(Me.oGroupDimensions)
        Me.oDefaultDimensions.ErrorProvider = Nothing
        Me.oDefaultDimensions.GlobalDefault = Nothing
        Me.oDefaultDimensions.GroupRendering = True
        Me.oDefaultDimensions.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultDimensions.Name = "oDefaultDimensions"
        Me.oDefaultDimensions.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultDimensions.PreventChangedEvent = False
        Me.oDefaultDimensions.Size = New System.Drawing.Size(218, 10)
        Me.oDefaultDimensions.TabIndex = 16
        Me.oDefaultDimensions.Text = "Dimension settings"
        Me.oDefaultDimensions.ThreeState = False
        Me.oDefaultDimensions.WithDefault = False
        '
        'oGroupDimensions
        '
        Me.oGroupDimensions.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDimensions.Controls.Add(Me.oComboDimension)
        Me.oGroupDimensions.Controls.Add(Me.oGroupUnit)
        Me.oGroupDimensions.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupDimensions.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupDimensions.Location = New System.Drawing.Point(2, 15)
        Me.oGroupDimensions.Name = "oGroupDimensions"
        Me.oGroupDimensions.Size = New System.Drawing.Size(216, 10)
        Me.oGroupDimensions.TabIndex = 7
        Me.oGroupDimensions.Text = "QDuGroupBox1"
        '
        'oComboDimension
        '
        Me.oComboDimension.DefaultEnabled = False
        Me.oComboDimension.ErrorProvider = Nothing
        Me.oComboDimension.GlobalDefault = Nothing
        Me.oComboDimension.Location = New System.Drawing.Point(0, 0)
        Me.oComboDimension.Name = "oComboDimension"
        Me.oComboDimension.PreventChangedEvent = False
        Me.oComboDimension.Size = New System.Drawing.Size(216, 38)
        Me.oComboDimension.TabIndex = 11
        Me.oComboDimension.Text = "Dimension indicator"
        Me.oComboDimension.TextDefault = "Use keyfigure setting"
        Me.oComboDimension.WithDefault = False
        '
        'oGroupUnit
        '
        Me.oGroupUnit.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupUnit.Controls.Add(Me.oComboCurrency)
        Me.oGroupUnit.Controls.Add(Me.oLabelConstantSelection)
        Me.oGroupUnit.Controls.Add(Me.oComboUnit)
        Me.oGroupUnit.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupUnit.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupUnit.Location = New System.Drawing.Point(0, 43)
        Me.oGroupUnit.Name = "oGroupUnit"
        Me.oGroupUnit.Size = New System.Drawing.Size(216, 10)
        Me.oGroupUnit.TabIndex = 13
        Me.oGroupUnit.Text = "QDuGroupBox1"
        '
        'oComboCurrency
        '
        Me.oComboCurrency.DefaultEnabled = False
        Me.oComboCurrency.ErrorProvider = Nothing
        Me.oComboCurrency.GlobalDefault = Nothing
        Me.oComboCurrency.Location = New System.Drawing.Point(0, 0)
        Me.oComboCurrency.Name = "oComboCurrency"
        Me.oComboCurrency.PreventChangedEvent = False
        Me.oComboCurrency.Size = New System.Drawing.Size(216, 38)
        Me.oComboCurrency.TabIndex = 11
        Me.oComboCurrency.Text = "Currency"
        Me.oComboCurrency.TextDefault = "Use keyfigure setting"
        Me.oComboCurrency.WithDefault = False
        '
        'oLabelConstantSelection
        '
        Me.oLabelConstantSelection.Location = New System.Drawing.Point(0, 43)
        Me.oLabelConstantSelection.Name = "oLabelConstantSelection"
        Me.oLabelConstantSelection.Size = New System.Drawing.Size(216, 13)
        Me.oLabelConstantSelection.TabIndex = 12
        Me.oLabelConstantSelection.Text = "divided by"
        Me.oLabelConstantSelection.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        '
        'oComboUnit
        '
        Me.oComboUnit.ErrorProvider = Nothing
        Me.oComboUnit.GlobalDefault = Nothing
        Me.oComboUnit.Location = New System.Drawing.Point(0, 61)
        Me.oComboUnit.Name = "oComboUnit"
        Me.oComboUnit.PreventChangedEvent = False
        Me.oComboUnit.Size = New System.Drawing.Size(216, 38)
        Me.oComboUnit.TabIndex = 11
        Me.oComboUnit.Text = "Unit"
        Me.oComboUnit.TextDefault = "Use keyfigure setting"
        Me.oComboUnit.WithDefault = False
        '
        'oPageSpecial
        '
        Me.oPageSpecial.Controls.Add(Me.oUID)
        Me.oPageSpecial.Location = New System.Drawing.Point(4, 40)
        Me.oPageSpecial.Name = "oPageSpecial"
        Me.oPageSpecial.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageSpecial.Size = New System.Drawing.Size(287, 326)
        Me.oPageSpecial.TabIndex = 5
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
        Me.oUID.Enabled = False
        Me.oUID.ErrorProvider = Nothing
        Me.oUID.GlobalDefault = Nothing
        Me.oUID.GroupRendering = True
        Me.oUID.IsNumber = False
        Me.oUID.Location = New System.Drawing.Point(5, 5)
        Me.oUID.Name = "oUID"
        Me.oUID.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oUID.PreventChangedEvent = False
        Me.oUID.ReadOnly = True
        Me.oUID.Size = New System.Drawing.Size(277, 10)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutDetails
        '
        Me.oLayoutDetails.LayoutContainer = Me.oPageDetails
        Me.oLayoutDetails.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutDetails.ResizeContainer = False
        '
        'oLayoutReplacementPath
        '
        Me.oLayoutReplacementPath.LayoutContainer = Me.oPageReplacementPath
        Me.oLayoutReplacementPath.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutReplacementPath.ResizeContainer = False
        '
        'oLayoutUnit
        '
        Me.oLayoutUnit.LayoutContainer = Me.oPageUnit
        Me.oLayoutUnit.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutUnit.ResizeContainer = False
        '
        'oLayoutDefaultValues
        '
        Me.oLayoutDefaultValues.ItemSpace = 0
        Me.oLayoutDefaultValues.LayoutContainer = Me.oPageDefaultValues
        Me.oLayoutDefaultValues.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.None
        Me.oLayoutDefaultValues.ResizeContainer = False
        '
        'oLayoutSpecial
        '
        Me.oLayoutSpecial.LayoutContainer = Me.oPageSpecial
        Me.oLayoutSpecial.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutSpecial.ResizeContainer = False
        '
        'QDuPropPageVariable
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageVariable"
        Me.Size = New System.Drawing.Size(161, 420)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboBoxDefaultTextPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oComboBoxDefaultTextPresentation.ResumeLayout(False)
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupTextPresentation.ResumeLayout(False)
        CType(Me.oComboVariableType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboVariableProcessingType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboVariableCharacteristic, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        Me.oPageReplacementPath.ResumeLayout(False)
        CType(Me.oDefaultReplacementRule, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultReplacementRule.ResumeLayout(False)
        CType(Me.oGroupReplacementRule.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupReplacementRule.ResumeLayout(False)
        CType(Me.oComboReplaceObject, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextReplaceSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboReplaceWith, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboReplaceAttribute, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckAsBoolean, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oUseStartView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultInterval, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultOffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultOffset.ResumeLayout(False)
        CType(Me.oGroupOffset.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupOffset.ResumeLayout(False)
        CType(Me.oTextOffsetStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextOffsetLength, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageDetails.ResumeLayout(False)
        CType(Me.oDefaultBaseSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultBaseSettings.ResumeLayout(False)
        CType(Me.oGroupBaseSettings.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupBaseSettings.ResumeLayout(False)
        CType(Me.oComboVariableRepresents, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboVariableIs, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupInput.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupInput.ResumeLayout(False)
        CType(Me.oCheckInput, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckContextFree, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextInputFieldLength, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultPersonalization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultPersonalization.ResumeLayout(False)
        CType(Me.oGroupPersonalization.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPersonalization.ResumeLayout(False)
        CType(Me.oTextPersonalizationVariable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageDefaultValues.ResumeLayout(False)
        CType(Me.oDefaultDefaultValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultDefaultValues.ResumeLayout(False)
        CType(Me.oGroupDefaultValues.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDefaultValues.ResumeLayout(False)
        CType(Me.oTreeDefaultValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelDefaultButtons.ResumeLayout(False)
        CType(Me.oTextBoxDefaultValue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageUnit.ResumeLayout(False)
        CType(Me.oDefaultDimensions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultDimensions.ResumeLayout(False)
        CType(Me.oGroupDimensions.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDimensions.ResumeLayout(False)
        CType(Me.oComboDimension, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupUnit.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupUnit.ResumeLayout(False)
        CType(Me.oComboCurrency, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oComboUnit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageSpecial.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDetails, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutReplacementPath, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutUnit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDefaultValues, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
