Partial Class QDuPropPageException
    Inherits QDuPropPageBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageContent As QDiTabPage
    Friend WithEvents oGroupSwitch As QDiGroupBox
    Friend WithEvents oLabelSwitch As QDiLabel
    Friend WithEvents oSwitch As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutContent As QDdLayoutProperty
    Friend WithEvents oDetailEditorGroup As QDuPropItemDefaultGroup
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oGroupGeneral As QDiGroupBox
    Friend WithEvents oActive As QDuPropItemCheckBox
    Friend WithEvents oDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oDefaultDefinedOn As QDuPropItemDefaultGroup
    Friend WithEvents oGroupDefinedOn As QDiGroupBox
    Friend WithEvents oDefinedOnStructure1 As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefinedOnStructure2 As QDuPropItemComboBoxKeyed
    Friend WithEvents oCalculationTime As QDuPropItemCheckBox
    Friend WithEvents oLayoutTarget As QDdLayoutProperty
    Friend WithEvents oPageDefinition As QDiTabPage
    Friend WithEvents oLayoutDefinition As QDdLayoutProperty
    Friend WithEvents oDefaultCalculationTime As QDuPropItemDefaultGroup
    Friend WithEvents oGroupCalculationTime As QDiGroupBox
    Friend WithEvents oPagePresentation As QDiTabPage
    Friend WithEvents oDefaultPresentationCells As QDuPropItemDefaultGroup
    Friend WithEvents oGroupPresentationCells As QDiGroupBox
    Friend WithEvents oPresentationCellsActive As QDuPropItemCheckBox
    Friend WithEvents oGroupPresentationCellsStructures As QDiGroupBox
    Friend WithEvents oDefaultPresentationCellsStructure1 As QDuPropItemDefaultGroup
    Friend WithEvents oGroupPresentationCellsStructure1 As QDiGroupBox
    Friend WithEvents oPresentationCellsStructure1 As QDuPropItemRadioButtonKeyed
    Friend WithEvents oPresentationCellsStructureMember1 As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefaultPresentationCellsStructure2 As QDuPropItemDefaultGroup
    Friend WithEvents oGroupPresentationCellsStructure2 As QDiGroupBox
    Friend WithEvents oPresentationCellsStructure2 As QDuPropItemRadioButtonKeyed
    Friend WithEvents oPresentationCellsStructureMember2 As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefaultPresentationTuples As QDuPropItemDefaultGroup
    Friend WithEvents oGroupPresentationTuples As QDiGroupBox
    Friend WithEvents oPresentationTuplesActive As QDuPropItemCheckBox
    Friend WithEvents oPresentationTuples As QDuPropItemRadioButtonKeyed
    Friend WithEvents oPageCharacteristicRestrictions As QDiTabPage
    Friend WithEvents oDefaultCharacteristicRestrictionsEditor As QDuPropItemDefaultGroup
    Friend WithEvents oExceptionType As QDuPropItemRadioButtonKeyed
    Friend WithEvents oLayoutCharacteristicRestrictions As QDdLayoutProperty
    Friend WithEvents oButtonEdit As QDiButtonCommand
    Friend WithEvents oPanelEditButton As QDiGroupBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oPageGeneral = New dramevel.bi.et.QueryDesigner.QDiTabPage
        Me.oGroupGeneral = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oActive = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox
        Me.oDescription = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit
        Me.oPanelEditButton = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oButtonEdit = New dramevel.bi.et.QueryDesigner.QDiButtonCommand
        Me.oDetailEditorGroup = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageDefinition = New dramevel.bi.et.QueryDesigner.QDiTabPage
        Me.oDefaultDefinedOn = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupDefinedOn = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oDefinedOnStructure1 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oDefinedOnStructure2 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oDefaultCalculationTime = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupCalculationTime = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oCalculationTime = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox
        Me.oPagePresentation = New dramevel.bi.et.QueryDesigner.QDiTabPage
        Me.oDefaultPresentationCells = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupPresentationCells = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oPresentationCellsActive = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox
        Me.oGroupPresentationCellsStructures = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oDefaultPresentationCellsStructure1 = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupPresentationCellsStructure1 = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oPresentationCellsStructure1 = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed
        Me.oPresentationCellsStructureMember1 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oDefaultPresentationCellsStructure2 = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupPresentationCellsStructure2 = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oPresentationCellsStructure2 = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed
        Me.oPresentationCellsStructureMember2 = New dramevel.bi.et.QueryDesigner.QDuPropItemComboBoxKeyed
        Me.oDefaultPresentationTuples = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oGroupPresentationTuples = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oPresentationTuplesActive = New dramevel.bi.et.QueryDesigner.QDuPropItemCheckBox
        Me.oPresentationTuples = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed
        Me.oPageCharacteristicRestrictions = New dramevel.bi.et.QueryDesigner.QDiTabPage
        Me.oExceptionType = New dramevel.bi.et.QueryDesigner.QDuPropItemRadioButtonKeyed
        Me.oDefaultCharacteristicRestrictionsEditor = New dramevel.bi.et.QueryDesigner.QDuPropItemDefaultGroup
        Me.oLayoutGeneral = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutDefinition = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oLayoutTarget = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oLayoutCharacteristicRestrictions = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oPageContent = New dramevel.bi.et.QueryDesigner.QDiTabPage
        Me.oGroupSwitch = New dramevel.bi.et.QueryDesigner.QDiGroupBox
        Me.oLabelSwitch = New dramevel.bi.et.QueryDesigner.QDiLabel
        Me.oSwitch = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit
        Me.oLayoutContent = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupGeneral.SuspendLayout()
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelEditButton.SuspendLayout()
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageDefinition.SuspendLayout()
        CType(Me.oDefaultDefinedOn, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultDefinedOn.SuspendLayout()
        CType(Me.oGroupDefinedOn.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDefinedOn.SuspendLayout()
        CType(Me.oDefinedOnStructure1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefinedOnStructure2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultCalculationTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultCalculationTime.SuspendLayout()
        CType(Me.oGroupCalculationTime.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCalculationTime.SuspendLayout()
        CType(Me.oCalculationTime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPagePresentation.SuspendLayout()
        CType(Me.oDefaultPresentationCells, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultPresentationCells.SuspendLayout()
        CType(Me.oGroupPresentationCells.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPresentationCells.SuspendLayout()
        CType(Me.oPresentationCellsActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupPresentationCellsStructures.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPresentationCellsStructures.SuspendLayout()
        CType(Me.oDefaultPresentationCellsStructure1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultPresentationCellsStructure1.SuspendLayout()
        CType(Me.oGroupPresentationCellsStructure1.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPresentationCellsStructure1.SuspendLayout()
        CType(Me.oPresentationCellsStructure1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPresentationCellsStructureMember1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultPresentationCellsStructure2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultPresentationCellsStructure2.SuspendLayout()
        CType(Me.oGroupPresentationCellsStructure2.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPresentationCellsStructure2.SuspendLayout()
        CType(Me.oPresentationCellsStructure2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPresentationCellsStructureMember2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultPresentationTuples, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultPresentationTuples.SuspendLayout()
        CType(Me.oGroupPresentationTuples.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupPresentationTuples.SuspendLayout()
        CType(Me.oPresentationTuplesActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPresentationTuples, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageCharacteristicRestrictions.SuspendLayout()
        CType(Me.oExceptionType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultCharacteristicRestrictionsEditor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDefinition, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutTarget, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutCharacteristicRestrictions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageContent.SuspendLayout()
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSwitch.SuspendLayout()
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oGroupGeneral)
        Me.oPageGeneral.Controls.Add(Me.oPanelEditButton)
        Me.oPageGeneral.Controls.Add(Me.oDetailEditorGroup)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 40)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(179, 300)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oGroupGeneral
        '
        Me.oGroupGeneral.Controls.Add(Me.oActive)
        Me.oGroupGeneral.Controls.Add(Me.oDescription)
        Me.oGroupGeneral.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupGeneral.GroupLayout.MinimumItemWidth = 200
        Me.oGroupGeneral.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupGeneral.Location = New System.Drawing.Point(5, 5)
        Me.oGroupGeneral.Name = "oGroupGeneral"
        Me.oGroupGeneral.Size = New System.Drawing.Size(169, 65)
        Me.oGroupGeneral.TabIndex = 7
        Me.oGroupGeneral.Text = "oGroupGeneral"
        '
        'oActive
        '
        Me.oActive.Checked = False
        Me.oActive.ErrorProvider = Nothing
        Me.oActive.GlobalDefault = Nothing
        Me.oActive.Location = New System.Drawing.Point(0, 0)
        Me.oActive.Name = "oActive"
        Me.oActive.PreventChangedEvent = False
        Me.oActive.Size = New System.Drawing.Size(169, 22)
        Me.oActive.TabIndex = 4
        Me.oActive.Text = "Active"
        Me.oActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oActive.WithDefault = False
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
        Me.oDescription.Location = New System.Drawing.Point(0, 27)
        Me.oDescription.Name = "oDescription"
        Me.oDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDescription.PreventChangedEvent = False
        Me.oDescription.Size = New System.Drawing.Size(169, 38)
        Me.oDescription.TabIndex = 3
        Me.oDescription.Text = "Description"
        Me.oDescription.TextDefault = "Use precalculated default text"
        Me.oDescription.WithDefault = False
        Me.oDescription.WithVariables = False
        '
        'oPanelEditButton
        '
        Me.oPanelEditButton.Controls.Add(Me.oButtonEdit)
        Me.oPanelEditButton.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oPanelEditButton.GroupLayout.MinimumItemWidth = 200
        Me.oPanelEditButton.GroupTextColor = System.Drawing.Color.Transparent
        Me.oPanelEditButton.Location = New System.Drawing.Point(5, 75)
        Me.oPanelEditButton.Name = "oPanelEditButton"
        Me.oPanelEditButton.Size = New System.Drawing.Size(169, 22)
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
        Me.oButtonEdit.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.TextAndIcon
        Me.oButtonEdit.Size = New System.Drawing.Size(169, 22)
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
        Me.oLayoutGeneral.SetLayoutExtension(Me.oDetailEditorGroup, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(False, 0, 0, 0, 0, 50, False, False))
        Me.oDetailEditorGroup.Location = New System.Drawing.Point(5, 102)
        Me.oDetailEditorGroup.Name = "oDetailEditorGroup"
        Me.oDetailEditorGroup.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDetailEditorGroup.PreventChangedEvent = False
        Me.oDetailEditorGroup.Size = New System.Drawing.Size(169, 13)
        Me.oDetailEditorGroup.TabIndex = 6
        Me.oDetailEditorGroup.Text = "Detail editor"
        Me.oDetailEditorGroup.ThreeState = False
        Me.oDetailEditorGroup.WithDefault = False
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageDefinition)
        Me.oTabControl.Controls.Add(Me.oPagePresentation)
        Me.oTabControl.Controls.Add(Me.oPageCharacteristicRestrictions)
        Me.oTabControl.Controls.Add(Me.oPageContent)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.ItemSize = New System.Drawing.Size(49, 18)
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(187, 344)
        Me.oTabControl.TabIndex = 0
        '
        'oPageDefinition
        '
        Me.oPageDefinition.Controls.Add(Me.oDefaultDefinedOn)
        Me.oPageDefinition.Controls.Add(Me.oDefaultCalculationTime)
        Me.oPageDefinition.Location = New System.Drawing.Point(4, 22)
        Me.oPageDefinition.Name = "oPageDefinition"
        Me.oPageDefinition.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDefinition.Size = New System.Drawing.Size(315, 318)
        Me.oPageDefinition.TabIndex = 3
        Me.oPageDefinition.Text = "Definition"
        '
        'oDefaultDefinedOn
        '
        Me.oDefaultDefinedOn.Checked = False
        Me.oDefaultDefinedOn.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultDefinedOn.Controls.Add(Me.oGroupDefinedOn)
        Me.oDefaultDefinedOn.ErrorProvider = Nothing
        Me.oDefaultDefinedOn.GlobalDefault = Nothing
        Me.oDefaultDefinedOn.GroupRendering = True
        Me.oDefaultDefinedOn.Location = New System.Drawing.Point(10, 10)
        Me.oDefaultDefinedOn.Name = "oDefaultDefinedOn"
        Me.oDefaultDefinedOn.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultDefinedOn.PreventChangedEvent = False
        Me.oDefaultDefinedOn.Size = New System.Drawing.Size(308, 54)
        Me.oDefaultDefinedOn.TabIndex = 1
        Me.oDefaultDefinedOn.Text = "Defined on"
        Me.oDefaultDefinedOn.TextDefault = "Use characteristic setting"
        Me.oDefaultDefinedOn.ThreeState = False
        Me.oDefaultDefinedOn.WithDefault = False
        '
        'oGroupDefinedOn
        '
        Me.oGroupDefinedOn.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDefinedOn.Controls.Add(Me.oDefinedOnStructure1)
        Me.oGroupDefinedOn.Controls.Add(Me.oDefinedOnStructure2)
        Me.oGroupDefinedOn.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupDefinedOn.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupDefinedOn.Location = New System.Drawing.Point(3, 15)
        Me.oGroupDefinedOn.Name = "oGroupDefinedOn"
        Me.oGroupDefinedOn.Size = New System.Drawing.Size(305, 37)
        Me.oGroupDefinedOn.TabIndex = 7
        Me.oGroupDefinedOn.Text = "QDuGroupBox1"
        '
        'oDefinedOnStructure1
        '
        Me.oDefinedOnStructure1.ErrorProvider = Nothing
        Me.oDefinedOnStructure1.GlobalDefault = Nothing
        Me.oDefinedOnStructure1.Location = New System.Drawing.Point(0, 0)
        Me.oDefinedOnStructure1.Name = "oDefinedOnStructure1"
        Me.oDefinedOnStructure1.PreventChangedEvent = False
        Me.oDefinedOnStructure1.Size = New System.Drawing.Size(150, 37)
        Me.oDefinedOnStructure1.TabIndex = 0
        Me.oDefinedOnStructure1.Text = "Structure1"
        Me.oDefinedOnStructure1.TextDefault = "Use keyfigure setting"
        Me.oDefinedOnStructure1.WithDefault = False
        '
        'oDefinedOnStructure2
        '
        Me.oDefinedOnStructure2.ErrorProvider = Nothing
        Me.oDefinedOnStructure2.GlobalDefault = Nothing
        Me.oDefinedOnStructure2.Location = New System.Drawing.Point(155, 0)
        Me.oDefinedOnStructure2.Name = "oDefinedOnStructure2"
        Me.oDefinedOnStructure2.PreventChangedEvent = False
        Me.oDefinedOnStructure2.Size = New System.Drawing.Size(150, 37)
        Me.oDefinedOnStructure2.TabIndex = 1
        Me.oDefinedOnStructure2.Text = "Structure2"
        Me.oDefinedOnStructure2.TextDefault = "Use keyfigure setting"
        Me.oDefinedOnStructure2.WithDefault = False
        '
        'oDefaultCalculationTime
        '
        Me.oDefaultCalculationTime.Checked = False
        Me.oDefaultCalculationTime.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultCalculationTime.Controls.Add(Me.oGroupCalculationTime)
        Me.oDefaultCalculationTime.ErrorProvider = Nothing
        Me.oDefaultCalculationTime.GlobalDefault = Nothing
        Me.oDefaultCalculationTime.GroupRendering = True
        Me.oDefaultCalculationTime.Location = New System.Drawing.Point(10, 69)
        Me.oDefaultCalculationTime.Name = "oDefaultCalculationTime"
        Me.oDefaultCalculationTime.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultCalculationTime.PreventChangedEvent = False
        Me.oDefaultCalculationTime.Size = New System.Drawing.Size(308, 10)
        Me.oDefaultCalculationTime.TabIndex = 4
        Me.oDefaultCalculationTime.Text = "Calculation Time"
        Me.oDefaultCalculationTime.TextDefault = "Use characteristic setting"
        Me.oDefaultCalculationTime.ThreeState = False
        Me.oDefaultCalculationTime.WithDefault = False
        '
        'oGroupCalculationTime
        '
        Me.oGroupCalculationTime.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCalculationTime.Controls.Add(Me.oCalculationTime)
        Me.oGroupCalculationTime.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupCalculationTime.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCalculationTime.Location = New System.Drawing.Point(3, 15)
        Me.oGroupCalculationTime.Name = "oGroupCalculationTime"
        Me.oGroupCalculationTime.Size = New System.Drawing.Size(305, 10)
        Me.oGroupCalculationTime.TabIndex = 7
        Me.oGroupCalculationTime.Text = "QDuGroupBox1"
        '
        'oCalculationTime
        '
        Me.oCalculationTime.Checked = False
        Me.oCalculationTime.ErrorProvider = Nothing
        Me.oCalculationTime.GlobalDefault = Nothing
        Me.oCalculationTime.Location = New System.Drawing.Point(0, 0)
        Me.oCalculationTime.Name = "oCalculationTime"
        Me.oCalculationTime.PreventChangedEvent = False
        Me.oCalculationTime.Size = New System.Drawing.Size(305, 22)
        Me.oCalculationTime.TabIndex = 3
        Me.oCalculationTime.Text = "Evaluate before list calculation"
        Me.oCalculationTime.TextDefault = "Use hierarchy setting"
        Me.oCalculationTime.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCalculationTime.WithDefault = False
        '
        'oPagePresentation
        '
        Me.oPagePresentation.Controls.Add(Me.oDefaultPresentationCells)
        Me.oPagePresentation.Controls.Add(Me.oDefaultPresentationTuples)
        Me.oPagePresentation.Location = New System.Drawing.Point(4, 22)
        Me.oPagePresentation.Name = "oPagePresentation"
        Me.oPagePresentation.Padding = New System.Windows.Forms.Padding(5)
        Me.oPagePresentation.Size = New System.Drawing.Size(315, 318)
        Me.oPagePresentation.TabIndex = 2
        Me.oPagePresentation.Text = "Presentation"
        '
        'oDefaultPresentationCells
        '
        Me.oDefaultPresentationCells.Checked = False
        Me.oDefaultPresentationCells.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultPresentationCells.Controls.Add(Me.oGroupPresentationCells)
        Me.oDefaultPresentationCells.ErrorProvider = Nothing
        Me.oDefaultPresentationCells.GlobalDefault = Nothing
        Me.oDefaultPresentationCells.GroupRendering = True
        Me.oDefaultPresentationCells.Location = New System.Drawing.Point(10, 10)
        Me.oDefaultPresentationCells.Name = "oDefaultPresentationCells"
        Me.oDefaultPresentationCells.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultPresentationCells.PreventChangedEvent = False
        Me.oDefaultPresentationCells.Size = New System.Drawing.Size(308, 130)
        Me.oDefaultPresentationCells.TabIndex = 2
        Me.oDefaultPresentationCells.Text = "Effect on data cells"
        Me.oDefaultPresentationCells.TextDefault = "Use characteristic setting"
        Me.oDefaultPresentationCells.ThreeState = False
        Me.oDefaultPresentationCells.WithDefault = False
        '
        'oGroupPresentationCells
        '
        Me.oGroupPresentationCells.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPresentationCells.Controls.Add(Me.oPresentationCellsActive)
        Me.oGroupPresentationCells.Controls.Add(Me.oGroupPresentationCellsStructures)
        Me.oGroupPresentationCells.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupPresentationCells.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPresentationCells.Location = New System.Drawing.Point(3, 15)
        Me.oGroupPresentationCells.Name = "oGroupPresentationCells"
        Me.oGroupPresentationCells.Size = New System.Drawing.Size(305, 113)
        Me.oGroupPresentationCells.TabIndex = 8
        Me.oGroupPresentationCells.Text = "QDuGroupBox1"
        '
        'oPresentationCellsActive
        '
        Me.oPresentationCellsActive.Checked = False
        Me.oPresentationCellsActive.ErrorProvider = Nothing
        Me.oPresentationCellsActive.GlobalDefault = Nothing
        Me.oPresentationCellsActive.Location = New System.Drawing.Point(0, 0)
        Me.oPresentationCellsActive.Name = "oPresentationCellsActive"
        Me.oPresentationCellsActive.PreventChangedEvent = False
        Me.oPresentationCellsActive.Size = New System.Drawing.Size(305, 22)
        Me.oPresentationCellsActive.TabIndex = 9
        Me.oPresentationCellsActive.Text = "Active"
        Me.oPresentationCellsActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oPresentationCellsActive.WithDefault = False
        '
        'oGroupPresentationCellsStructures
        '
        Me.oGroupPresentationCellsStructures.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPresentationCellsStructures.Controls.Add(Me.oDefaultPresentationCellsStructure1)
        Me.oGroupPresentationCellsStructures.Controls.Add(Me.oDefaultPresentationCellsStructure2)
        Me.oGroupPresentationCellsStructures.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupPresentationCellsStructures.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPresentationCellsStructures.Location = New System.Drawing.Point(0, 27)
        Me.oGroupPresentationCellsStructures.Name = "oGroupPresentationCellsStructures"
        Me.oGroupPresentationCellsStructures.Size = New System.Drawing.Size(305, 86)
        Me.oGroupPresentationCellsStructures.TabIndex = 10
        Me.oGroupPresentationCellsStructures.Text = "QDuGroupBox1"
        '
        'oDefaultPresentationCellsStructure1
        '
        Me.oDefaultPresentationCellsStructure1.Checked = False
        Me.oDefaultPresentationCellsStructure1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultPresentationCellsStructure1.Controls.Add(Me.oGroupPresentationCellsStructure1)
        Me.oDefaultPresentationCellsStructure1.ErrorProvider = Nothing
        Me.oDefaultPresentationCellsStructure1.GlobalDefault = Nothing
        Me.oDefaultPresentationCellsStructure1.GroupRendering = True
        Me.oDefaultPresentationCellsStructure1.Location = New System.Drawing.Point(0, 0)
        Me.oDefaultPresentationCellsStructure1.Name = "oDefaultPresentationCellsStructure1"
        Me.oDefaultPresentationCellsStructure1.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultPresentationCellsStructure1.PreventChangedEvent = False
        Me.oDefaultPresentationCellsStructure1.Size = New System.Drawing.Size(150, 86)
        Me.oDefaultPresentationCellsStructure1.TabIndex = 11
        Me.oDefaultPresentationCellsStructure1.Text = "Structure 1"
        Me.oDefaultPresentationCellsStructure1.TextDefault = "Use characteristic setting"
        Me.oDefaultPresentationCellsStructure1.ThreeState = False
        Me.oDefaultPresentationCellsStructure1.WithDefault = False
        '
        'oGroupPresentationCellsStructure1
        '
        Me.oGroupPresentationCellsStructure1.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPresentationCellsStructure1.Controls.Add(Me.oPresentationCellsStructure1)
        Me.oGroupPresentationCellsStructure1.Controls.Add(Me.oPresentationCellsStructureMember1)
        Me.oGroupPresentationCellsStructure1.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupPresentationCellsStructure1.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPresentationCellsStructure1.Location = New System.Drawing.Point(3, 15)
        Me.oGroupPresentationCellsStructure1.Name = "oGroupPresentationCellsStructure1"
        Me.oGroupPresentationCellsStructure1.Size = New System.Drawing.Size(147, 69)
        Me.oGroupPresentationCellsStructure1.TabIndex = 12
        Me.oGroupPresentationCellsStructure1.Text = "QDuGroupBox1"
        '
        'oPresentationCellsStructure1
        '
        Me.oPresentationCellsStructure1.ErrorProvider = Nothing
        Me.oPresentationCellsStructure1.GlobalDefault = Nothing
        Me.oPresentationCellsStructure1.Location = New System.Drawing.Point(0, 0)
        Me.oPresentationCellsStructure1.Name = "oPresentationCellsStructure1"
        Me.oPresentationCellsStructure1.PreventChangedEvent = False
        Me.oPresentationCellsStructure1.Size = New System.Drawing.Size(147, 27)
        Me.oPresentationCellsStructure1.TabIndex = 4
        Me.oPresentationCellsStructure1.Text = "Label"
        Me.oPresentationCellsStructure1.TextDefault = "Use hierarchy setting"
        Me.oPresentationCellsStructure1.WithDefault = False
        '
        'oPresentationCellsStructureMember1
        '
        Me.oPresentationCellsStructureMember1.ErrorProvider = Nothing
        Me.oPresentationCellsStructureMember1.GlobalDefault = Nothing
        Me.oPresentationCellsStructureMember1.Location = New System.Drawing.Point(0, 32)
        Me.oPresentationCellsStructureMember1.Name = "oPresentationCellsStructureMember1"
        Me.oPresentationCellsStructureMember1.PreventChangedEvent = False
        Me.oPresentationCellsStructureMember1.Size = New System.Drawing.Size(147, 37)
        Me.oPresentationCellsStructureMember1.TabIndex = 5
        Me.oPresentationCellsStructureMember1.Text = "Label"
        Me.oPresentationCellsStructureMember1.TextDefault = "Use keyfigure setting"
        Me.oPresentationCellsStructureMember1.WithDefault = False
        '
        'oDefaultPresentationCellsStructure2
        '
        Me.oDefaultPresentationCellsStructure2.Checked = False
        Me.oDefaultPresentationCellsStructure2.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultPresentationCellsStructure2.Controls.Add(Me.oGroupPresentationCellsStructure2)
        Me.oDefaultPresentationCellsStructure2.ErrorProvider = Nothing
        Me.oDefaultPresentationCellsStructure2.GlobalDefault = Nothing
        Me.oDefaultPresentationCellsStructure2.GroupRendering = True
        Me.oDefaultPresentationCellsStructure2.Location = New System.Drawing.Point(155, 0)
        Me.oDefaultPresentationCellsStructure2.Name = "oDefaultPresentationCellsStructure2"
        Me.oDefaultPresentationCellsStructure2.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultPresentationCellsStructure2.PreventChangedEvent = False
        Me.oDefaultPresentationCellsStructure2.Size = New System.Drawing.Size(150, 86)
        Me.oDefaultPresentationCellsStructure2.TabIndex = 12
        Me.oDefaultPresentationCellsStructure2.Text = "Structure 2"
        Me.oDefaultPresentationCellsStructure2.TextDefault = "Use characteristic setting"
        Me.oDefaultPresentationCellsStructure2.ThreeState = False
        Me.oDefaultPresentationCellsStructure2.WithDefault = False
        '
        'oGroupPresentationCellsStructure2
        '
        Me.oGroupPresentationCellsStructure2.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPresentationCellsStructure2.Controls.Add(Me.oPresentationCellsStructure2)
        Me.oGroupPresentationCellsStructure2.Controls.Add(Me.oPresentationCellsStructureMember2)
        Me.oGroupPresentationCellsStructure2.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupPresentationCellsStructure2.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPresentationCellsStructure2.Location = New System.Drawing.Point(3, 15)
        Me.oGroupPresentationCellsStructure2.Name = "oGroupPresentationCellsStructure2"
        Me.oGroupPresentationCellsStructure2.Size = New System.Drawing.Size(147, 69)
        Me.oGroupPresentationCellsStructure2.TabIndex = 11
        Me.oGroupPresentationCellsStructure2.Text = "QDuGroupBox1"
        '
        'oPresentationCellsStructure2
        '
        Me.oPresentationCellsStructure2.ErrorProvider = Nothing
        Me.oPresentationCellsStructure2.GlobalDefault = Nothing
        Me.oPresentationCellsStructure2.Location = New System.Drawing.Point(0, 0)
        Me.oPresentationCellsStructure2.Name = "oPresentationCellsStructure2"
        Me.oPresentationCellsStructure2.PreventChangedEvent = False
        Me.oPresentationCellsStructure2.Size = New System.Drawing.Size(147, 27)
        Me.oPresentationCellsStructure2.TabIndex = 4
        Me.oPresentationCellsStructure2.Text = "Label"
        Me.oPresentationCellsStructure2.TextDefault = "Use hierarchy setting"
        Me.oPresentationCellsStructure2.WithDefault = False
        '
        'oPresentationCellsStructureMember2
        '
        Me.oPresentationCellsStructureMember2.ErrorProvider = Nothing
        Me.oPresentationCellsStructureMember2.GlobalDefault = Nothing
        Me.oPresentationCellsStructureMember2.Location = New System.Drawing.Point(0, 32)
        Me.oPresentationCellsStructureMember2.Name = "oPresentationCellsStructureMember2"
        Me.oPresentationCellsStructureMember2.PreventChangedEvent = False
        Me.oPresentationCellsStructureMember2.Size = New System.Drawing.Size(147, 37)
        Me.oPresentationCellsStructureMember2.TabIndex = 5
        Me.oPresentationCellsStructureMember2.Text = "Label"
        Me.oPresentationCellsStructureMember2.TextDefault = "Use keyfigure setting"
        Me.oPresentationCellsStructureMember2.WithDefault = False
        '
        'oDefaultPresentationTuples
        '
        Me.oDefaultPresentationTuples.Checked = False
        Me.oDefaultPresentationTuples.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultPresentationTuples.Controls.Add(Me.oGroupPresentationTuples)
        Me.oDefaultPresentationTuples.ErrorProvider = Nothing
        Me.oDefaultPresentationTuples.GlobalDefault = Nothing
        Me.oDefaultPresentationTuples.GroupRendering = True
        Me.oDefaultPresentationTuples.Location = New System.Drawing.Point(10, 145)
        Me.oDefaultPresentationTuples.Name = "oDefaultPresentationTuples"
        Me.oDefaultPresentationTuples.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultPresentationTuples.PreventChangedEvent = False
        Me.oDefaultPresentationTuples.Size = New System.Drawing.Size(308, 10)
        Me.oDefaultPresentationTuples.TabIndex = 3
        Me.oDefaultPresentationTuples.Text = "Effect on characteristic cells"
        Me.oDefaultPresentationTuples.TextDefault = "Use characteristic setting"
        Me.oDefaultPresentationTuples.ThreeState = False
        Me.oDefaultPresentationTuples.WithDefault = False
        '
        'oGroupPresentationTuples
        '
        Me.oGroupPresentationTuples.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupPresentationTuples.Controls.Add(Me.oPresentationTuplesActive)
        Me.oGroupPresentationTuples.Controls.Add(Me.oPresentationTuples)
        Me.oGroupPresentationTuples.GroupLayout.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oGroupPresentationTuples.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupPresentationTuples.Location = New System.Drawing.Point(3, 15)
        Me.oGroupPresentationTuples.Name = "oGroupPresentationTuples"
        Me.oGroupPresentationTuples.Size = New System.Drawing.Size(305, 10)
        Me.oGroupPresentationTuples.TabIndex = 8
        Me.oGroupPresentationTuples.Text = "QDuGroupBox1"
        '
        'oPresentationTuplesActive
        '
        Me.oPresentationTuplesActive.Checked = False
        Me.oPresentationTuplesActive.ErrorProvider = Nothing
        Me.oPresentationTuplesActive.GlobalDefault = Nothing
        Me.oPresentationTuplesActive.Location = New System.Drawing.Point(0, 0)
        Me.oPresentationTuplesActive.Name = "oPresentationTuplesActive"
        Me.oPresentationTuplesActive.PreventChangedEvent = False
        Me.oPresentationTuplesActive.Size = New System.Drawing.Size(305, 22)
        Me.oPresentationTuplesActive.TabIndex = 9
        Me.oPresentationTuplesActive.Text = "Active"
        Me.oPresentationTuplesActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oPresentationTuplesActive.WithDefault = False
        '
        'oPresentationTuples
        '
        Me.oPresentationTuples.ErrorProvider = Nothing
        Me.oPresentationTuples.GlobalDefault = Nothing
        Me.oPresentationTuples.Location = New System.Drawing.Point(0, 27)
        Me.oPresentationTuples.Name = "oPresentationTuples"
        Me.oPresentationTuples.PreventChangedEvent = False
        Me.oPresentationTuples.Size = New System.Drawing.Size(305, 27)
        Me.oPresentationTuples.TabIndex = 10
        Me.oPresentationTuples.Text = "Label"
        Me.oPresentationTuples.TextDefault = "Use hierarchy setting"
        Me.oPresentationTuples.WithDefault = False
        '
        'oPageCharacteristicRestrictions
        '
        Me.oPageCharacteristicRestrictions.Controls.Add(Me.oExceptionType)
        Me.oPageCharacteristicRestrictions.Controls.Add(Me.oDefaultCharacteristicRestrictionsEditor)
        Me.oPageCharacteristicRestrictions.Location = New System.Drawing.Point(4, 22)
        Me.oPageCharacteristicRestrictions.Name = "oPageCharacteristicRestrictions"
        Me.oPageCharacteristicRestrictions.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageCharacteristicRestrictions.Size = New System.Drawing.Size(315, 318)
        Me.oPageCharacteristicRestrictions.TabIndex = 4
        Me.oPageCharacteristicRestrictions.Text = "Restrictions"
        '
        'oExceptionType
        '
        Me.oExceptionType.ErrorProvider = Nothing
        Me.oExceptionType.GlobalDefault = Nothing
        Me.oExceptionType.GroupRendering = True
        Me.oExceptionType.Location = New System.Drawing.Point(10, 10)
        Me.oExceptionType.Name = "oExceptionType"
        Me.oExceptionType.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oExceptionType.PreventChangedEvent = False
        Me.oExceptionType.Size = New System.Drawing.Size(308, 26)
        Me.oExceptionType.TabIndex = 7
        Me.oExceptionType.Text = "Type of exception"
        Me.oExceptionType.TextDefault = "Use hierarchy setting"
        Me.oExceptionType.WithDefault = False
        '
        'oDefaultCharacteristicRestrictionsEditor
        '
        Me.oDefaultCharacteristicRestrictionsEditor.Checked = False
        Me.oDefaultCharacteristicRestrictionsEditor.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultCharacteristicRestrictionsEditor.ErrorProvider = Nothing
        Me.oDefaultCharacteristicRestrictionsEditor.GlobalDefault = Nothing
        Me.oDefaultCharacteristicRestrictionsEditor.GroupRendering = True
        Me.oDefaultCharacteristicRestrictionsEditor.Location = New System.Drawing.Point(10, 42)
        Me.oDefaultCharacteristicRestrictionsEditor.Name = "oDefaultCharacteristicRestrictionsEditor"
        Me.oDefaultCharacteristicRestrictionsEditor.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultCharacteristicRestrictionsEditor.PreventChangedEvent = False
        Me.oDefaultCharacteristicRestrictionsEditor.Size = New System.Drawing.Size(308, 13)
        Me.oDefaultCharacteristicRestrictionsEditor.TabIndex = 6
        Me.oDefaultCharacteristicRestrictionsEditor.Text = "Define characteristic restrictions"
        Me.oDefaultCharacteristicRestrictionsEditor.ThreeState = False
        Me.oDefaultCharacteristicRestrictionsEditor.WithDefault = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        '
        'oLayoutDefinition
        '
        Me.oLayoutDefinition.LayoutContainer = Me.oPageDefinition
        Me.oLayoutDefinition.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutDefinition.ResizeContainer = False
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oLayoutTarget
        '
        Me.oLayoutTarget.LayoutContainer = Me.oPagePresentation
        Me.oLayoutTarget.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutTarget.ResizeContainer = False
        '
        'oLayoutCharacteristicRestrictions
        '
        Me.oLayoutCharacteristicRestrictions.LayoutContainer = Me.oPageCharacteristicRestrictions
        Me.oLayoutCharacteristicRestrictions.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutCharacteristicRestrictions.ResizeContainer = False
        '
        'oPageContent
        '
        Me.oPageContent.Controls.Add(Me.oGroupSwitch)
        Me.oPageContent.Location = New System.Drawing.Point(4, 40)
        Me.oPageContent.Name = "oPageContent"
        Me.oPageContent.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageContent.Size = New System.Drawing.Size(179, 300)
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
        Me.oGroupSwitch.Size = New System.Drawing.Size(169, 106)
        Me.oGroupSwitch.TabIndex = 3
        Me.oGroupSwitch.Text = "QDiGroupBox1"
        '
        'oLabelSwitch
        '
        Me.oLabelSwitch.AutoHeight = True
        Me.oLabelSwitch.Location = New System.Drawing.Point(0, 0)
        Me.oLabelSwitch.Name = "oLabelSwitch"
        Me.oLabelSwitch.Size = New System.Drawing.Size(169, 63)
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
        Me.oSwitch.Location = New System.Drawing.Point(0, 68)
        Me.oSwitch.Name = "oSwitch"
        Me.oSwitch.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSwitch.PreventChangedEvent = False
        Me.oSwitch.Size = New System.Drawing.Size(169, 38)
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
        'QDuPropPageException
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.MultilineTabs = True
        Me.Name = "QDuPropPageException"
        Me.Size = New System.Drawing.Size(187, 344)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupGeneral.ResumeLayout(False)
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelEditButton.ResumeLayout(False)
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageDefinition.ResumeLayout(False)
        CType(Me.oDefaultDefinedOn, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultDefinedOn.ResumeLayout(False)
        CType(Me.oGroupDefinedOn.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDefinedOn.ResumeLayout(False)
        CType(Me.oDefinedOnStructure1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefinedOnStructure2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultCalculationTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultCalculationTime.ResumeLayout(False)
        CType(Me.oGroupCalculationTime.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCalculationTime.ResumeLayout(False)
        CType(Me.oCalculationTime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPagePresentation.ResumeLayout(False)
        CType(Me.oDefaultPresentationCells, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultPresentationCells.ResumeLayout(False)
        CType(Me.oGroupPresentationCells.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPresentationCells.ResumeLayout(False)
        CType(Me.oPresentationCellsActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupPresentationCellsStructures.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPresentationCellsStructures.ResumeLayout(False)
        CType(Me.oDefaultPresentationCellsStructure1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultPresentationCellsStructure1.ResumeLayout(False)
        CType(Me.oGroupPresentationCellsStructure1.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPresentationCellsStructure1.ResumeLayout(False)
        CType(Me.oPresentationCellsStructure1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPresentationCellsStructureMember1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultPresentationCellsStructure2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultPresentationCellsStructure2.ResumeLayout(False)
        CType(Me.oGroupPresentationCellsStructure2.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPresentationCellsStructure2.ResumeLayout(False)
        CType(Me.oPresentationCellsStructure2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPresentationCellsStructureMember2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultPresentationTuples, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultPresentationTuples.ResumeLayout(False)
        CType(Me.oGroupPresentationTuples.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupPresentationTuples.ResumeLayout(False)
        CType(Me.oPresentationTuplesActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPresentationTuples, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageCharacteristicRestrictions.ResumeLayout(False)
        CType(Me.oExceptionType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultCharacteristicRestrictionsEditor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDefinition, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutTarget, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutCharacteristicRestrictions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageContent.ResumeLayout(False)
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSwitch.ResumeLayout(False)
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
