Partial Class QDuPropPageCondition
    Inherits QDuPropPageBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageGeneral = New QDiTabPage()
        Me.oGroupGeneral = New QDiGroupBox()
        Me.oActive = New QDuPropItemCheckBox()
        Me.oDescription = New QDuPropItemTextBoxEdit()
        Me.oPanelEditButton = New QDiGroupBox()
        Me.oButtonEdit = New QDiButtonCommand()
        Me.oDetailEditorGroup = New QDuPropItemDefaultGroup()
        Me.oPageCharacteristicAssignment = New QDiTabPage()
        Me.oDefaultCharacteristicAssignment = New QDuPropItemDefaultGroup()
        Me.oGroupCharacteristicAssignment = New QDiGroupBox()
        Me.oCharacteristicAssignment = New QDuPropItemRadioButtonKeyed()
        Me.oPanelCharacteristics = New QDiPanel()
        Me.oCharacteristics = New QDiListView()
        Me.oColumnHeaderCharacteristic = New System.Windows.Forms.ColumnHeader()
        Me.oPageContent = New QDiTabPage()
        Me.oGroupSwitch = New QDiGroupBox()
        Me.oLabelSwitch = New QDiLabel()
        Me.oSwitch = New QDuPropItemTextBoxEdit()
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        Me.oLayoutCharacteristicAssignment = New QDdLayoutProperty(Me.components)
        Me.oEventDispatcher = New QDdEventDispatcher(Me.components)
        Me.oLayoutContent = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupGeneral.SuspendLayout()
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelEditButton.SuspendLayout()
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageCharacteristicAssignment.SuspendLayout()
        CType(Me.oDefaultCharacteristicAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultCharacteristicAssignment.SuspendLayout()
        CType(Me.oGroupCharacteristicAssignment.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupCharacteristicAssignment.SuspendLayout()
        CType(Me.oCharacteristicAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPanelCharacteristics.SuspendLayout()
        Me.oPageContent.SuspendLayout()
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSwitch.SuspendLayout()
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutCharacteristicAssignment, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageCharacteristicAssignment)
        Me.oTabControl.Controls.Add(Me.oPageContent)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(203, 348)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oGroupGeneral)
        Me.oPageGeneral.Controls.Add(Me.oPanelEditButton)
        Me.oPageGeneral.Controls.Add(Me.oDetailEditorGroup)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 40)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(195, 304)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oGroupGeneral
        '
        Me.oGroupGeneral.Controls.Add(Me.oActive)
        Me.oGroupGeneral.Controls.Add(Me.oDescription)
        Me.oGroupGeneral.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupGeneral.GroupLayout.MinimumItemWidth = 200
        Me.oGroupGeneral.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupGeneral.Location = New System.Drawing.Point(5, 5)
        Me.oGroupGeneral.Name = "oGroupGeneral"
        Me.oGroupGeneral.Size = New System.Drawing.Size(185, 65)
        Me.oGroupGeneral.TabIndex = 6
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
        Me.oActive.Size = New System.Drawing.Size(185, 22)
        Me.oActive.TabIndex = 4
        Me.oActive.Text = "Active"
        Me.oActive.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oActive.WithDefault = False
        '
        'oDescription
        '
        Me.oDescription.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.oDescription.CheckInteger = False
        Me.oDescription.CheckTechnicalName = False
        Me.oDescription.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oDescription.EditText = ""
        Me.oDescription.ErrorProvider = Nothing
        Me.oDescription.GlobalDefault = Nothing
        Me.oDescription.GroupRendering = True
        Me.oDescription.IsNumber = False
        Me.oDescription.Location = New System.Drawing.Point(0, 27)
        Me.oDescription.Name = "oDescription"
        Me.oDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDescription.PreventChangedEvent = False
        Me.oDescription.Size = New System.Drawing.Size(185, 38)
        Me.oDescription.TabIndex = 3
        Me.oDescription.Text = "Description"
        Me.oDescription.TextDefault = "Use precalculated default text"
        Me.oDescription.WithDefault = False
        Me.oDescription.WithVariables = False
        '
        'oPanelEditButton
        '
        Me.oPanelEditButton.Controls.Add(Me.oButtonEdit)
        Me.oPanelEditButton.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oPanelEditButton.GroupLayout.MinimumItemWidth = 200
        Me.oPanelEditButton.GroupTextColor = System.Drawing.Color.Transparent
        Me.oPanelEditButton.Location = New System.Drawing.Point(5, 75)
        Me.oPanelEditButton.Name = "oPanelEditButton"
        Me.oPanelEditButton.Size = New System.Drawing.Size(185, 22)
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
        Me.oButtonEdit.PresentationStyle = QDiButtonCommand.Presentation.TextAndIcon
        Me.oButtonEdit.Size = New System.Drawing.Size(185, 22)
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
        Me.oLayoutGeneral.SetLayoutExtension(Me.oDetailEditorGroup, New QDhLayoutExtension(False, 0, 0, 0, 0, 50, False, False))
        Me.oDetailEditorGroup.Location = New System.Drawing.Point(5, 102)
        Me.oDetailEditorGroup.Name = "oDetailEditorGroup"
        Me.oDetailEditorGroup.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDetailEditorGroup.PreventChangedEvent = False
        Me.oDetailEditorGroup.Size = New System.Drawing.Size(185, 13)
        Me.oDetailEditorGroup.TabIndex = 5
        Me.oDetailEditorGroup.Text = "Detail editor"
        Me.oDetailEditorGroup.ThreeState = False
        Me.oDetailEditorGroup.WithDefault = False
        '
        'oPageCharacteristicAssignment
        '
        Me.oPageCharacteristicAssignment.Controls.Add(Me.oDefaultCharacteristicAssignment)
        Me.oPageCharacteristicAssignment.Location = New System.Drawing.Point(4, 40)
        Me.oPageCharacteristicAssignment.Name = "oPageCharacteristicAssignment"
        Me.oPageCharacteristicAssignment.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageCharacteristicAssignment.Size = New System.Drawing.Size(195, 304)
        Me.oPageCharacteristicAssignment.TabIndex = 1
        Me.oPageCharacteristicAssignment.Text = "CharacteristicAssignment"
        '
        'oDefaultCharacteristicAssignment
        '
        Me.oDefaultCharacteristicAssignment.Checked = False
        Me.oDefaultCharacteristicAssignment.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultCharacteristicAssignment.Controls.Add(Me.oGroupCharacteristicAssignment)
        Me.oDefaultCharacteristicAssignment.ErrorProvider = Nothing
        Me.oDefaultCharacteristicAssignment.GlobalDefault = Nothing
        Me.oDefaultCharacteristicAssignment.GroupRendering = True
        Me.oLayoutCharacteristicAssignment.SetLayoutExtension(Me.oDefaultCharacteristicAssignment, New QDhLayoutExtension(False, 0, 0, 0, 0, 0, False, True))
        Me.oDefaultCharacteristicAssignment.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultCharacteristicAssignment.Name = "oDefaultCharacteristicAssignment"
        Me.oDefaultCharacteristicAssignment.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultCharacteristicAssignment.PreventChangedEvent = False
        Me.oDefaultCharacteristicAssignment.Size = New System.Drawing.Size(185, 278)
        Me.oDefaultCharacteristicAssignment.TabIndex = 12
        Me.oDefaultCharacteristicAssignment.Text = "Characteristic Assignment"
        Me.oDefaultCharacteristicAssignment.TextDefault = "Use characteristic setting"
        Me.oDefaultCharacteristicAssignment.ThreeState = False
        Me.oDefaultCharacteristicAssignment.WithDefault = False
        '
        'oGroupCharacteristicAssignment
        '
        Me.oGroupCharacteristicAssignment.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupCharacteristicAssignment.Controls.Add(Me.oCharacteristicAssignment)
        Me.oGroupCharacteristicAssignment.Controls.Add(Me.oPanelCharacteristics)
        Me.oGroupCharacteristicAssignment.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupCharacteristicAssignment.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupCharacteristicAssignment.Location = New System.Drawing.Point(2, 15)
        Me.oGroupCharacteristicAssignment.Name = "oGroupCharacteristicAssignment"
        Me.oGroupCharacteristicAssignment.Size = New System.Drawing.Size(183, 261)
        Me.oGroupCharacteristicAssignment.TabIndex = 7
        Me.oGroupCharacteristicAssignment.Text = "QDuGroupBox1"
        '
        'oCharacteristicAssignment
        '
        Me.oCharacteristicAssignment.ErrorProvider = Nothing
        Me.oCharacteristicAssignment.GlobalDefault = Nothing
        Me.oCharacteristicAssignment.Location = New System.Drawing.Point(0, 0)
        Me.oCharacteristicAssignment.Name = "oCharacteristicAssignment"
        Me.oCharacteristicAssignment.PreventChangedEvent = False
        Me.oCharacteristicAssignment.Size = New System.Drawing.Size(183, 27)
        Me.oCharacteristicAssignment.TabIndex = 9
        Me.oCharacteristicAssignment.Text = "Label"
        Me.oCharacteristicAssignment.TextDefault = "Use keyfigure setting"
        Me.oCharacteristicAssignment.WithDefault = False
        '
        'oPanelCharacteristics
        '
        Me.oPanelCharacteristics.BackColor = System.Drawing.SystemColors.Window
        Me.oPanelCharacteristics.Controls.Add(Me.oCharacteristics)
        Me.oGroupCharacteristicAssignment.SetLayoutExtension(Me.oPanelCharacteristics, New QDhLayoutExtension(False, 0, 0, 0, 0, 0, False, True))
        Me.oPanelCharacteristics.Location = New System.Drawing.Point(0, 32)
        Me.oPanelCharacteristics.Name = "oPanelCharacteristics"
        Me.oPanelCharacteristics.Padding = New System.Windows.Forms.Padding(5, 0, 5, 5)
        Me.oPanelCharacteristics.Size = New System.Drawing.Size(183, 229)
        Me.oPanelCharacteristics.TabIndex = 13
        Me.oPanelCharacteristics.Text = "QDuGroupBox1"
        '
        'oCharacteristics
        '
        Me.oCharacteristics.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oCharacteristics.CheckBoxes = True
        Me.oCharacteristics.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.oColumnHeaderCharacteristic})
        Me.oCharacteristics.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.oCharacteristics.Location = New System.Drawing.Point(8, 30)
        Me.oCharacteristics.MultiSelect = False
        Me.oCharacteristics.Name = "oCharacteristics"
        Me.oCharacteristics.Size = New System.Drawing.Size(193, 191)
        Me.oCharacteristics.TabIndex = 11
        Me.oCharacteristics.UseCompatibleStateImageBehavior = False
        Me.oCharacteristics.View = System.Windows.Forms.View.Details
        '
        'oColumnHeaderCharacteristic
        '
        Me.oColumnHeaderCharacteristic.Width = 22
        '
        'oPageContent
        '
        Me.oPageContent.Controls.Add(Me.oGroupSwitch)
        Me.oPageContent.Location = New System.Drawing.Point(4, 40)
        Me.oPageContent.Name = "oPageContent"
        Me.oPageContent.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageContent.Size = New System.Drawing.Size(195, 304)
        Me.oPageContent.TabIndex = 9
        Me.oPageContent.Text = "Content"
        Me.oPageContent.UseVisualStyleBackColor = True
        '
        'oGroupSwitch
        '
        Me.oGroupSwitch.Controls.Add(Me.oLabelSwitch)
        Me.oGroupSwitch.Controls.Add(Me.oSwitch)
        Me.oGroupSwitch.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupSwitch.GroupLayout.MinimumItemWidth = 200
        Me.oGroupSwitch.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupSwitch.Location = New System.Drawing.Point(5, 5)
        Me.oGroupSwitch.Name = "oGroupSwitch"
        Me.oGroupSwitch.Size = New System.Drawing.Size(185, 10)
        Me.oGroupSwitch.TabIndex = 3
        Me.oGroupSwitch.Text = "QDiGroupBox1"
        '
        'oLabelSwitch
        '
        Me.oLabelSwitch.AutoHeight = True
        Me.oLabelSwitch.Location = New System.Drawing.Point(0, 0)
        Me.oLabelSwitch.Name = "oLabelSwitch"
        Me.oLabelSwitch.Size = New System.Drawing.Size(185, 63)
        Me.oLabelSwitch.TabIndex = 2
        Me.oLabelSwitch.Text = "Any element with an assigned switch will be non-existent during query execution as long as the switch is not activated by the backend system"
        '
        'oSwitch
        '
        Me.oSwitch.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.oSwitch.CheckInteger = False
        Me.oSwitch.CheckTechnicalName = False
        Me.oSwitch.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oSwitch.EditText = ""
        Me.oSwitch.ErrorProvider = Nothing
        Me.oSwitch.GlobalDefault = Nothing
        Me.oSwitch.GroupRendering = True
        Me.oSwitch.IsNumber = False
        Me.oSwitch.Location = New System.Drawing.Point(0, 68)
        Me.oSwitch.Name = "oSwitch"
        Me.oSwitch.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSwitch.PreventChangedEvent = False
        Me.oSwitch.Size = New System.Drawing.Size(185, 38)
        Me.oSwitch.TabIndex = 1
        Me.oSwitch.Text = "Switch"
        Me.oSwitch.ToUpper = True
        Me.oSwitch.WithDefault = False
        Me.oSwitch.WithVariables = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutCharacteristicAssignment
        '
        Me.oLayoutCharacteristicAssignment.LayoutContainer = Me.oPageCharacteristicAssignment
        Me.oLayoutCharacteristicAssignment.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutCharacteristicAssignment.ResizeContainer = False
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oLayoutContent
        '
        Me.oLayoutContent.LayoutContainer = Me.oPageContent
        Me.oLayoutContent.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutContent.ResizeContainer = False
        '
        'QDuPropPageCondition
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageCondition"
        Me.Size = New System.Drawing.Size(203, 348)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupGeneral.ResumeLayout(False)
        CType(Me.oActive, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oPanelEditButton.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelEditButton.ResumeLayout(False)
        CType(Me.oDetailEditorGroup, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageCharacteristicAssignment.ResumeLayout(False)
        CType(Me.oDefaultCharacteristicAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultCharacteristicAssignment.ResumeLayout(False)
        CType(Me.oGroupCharacteristicAssignment.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupCharacteristicAssignment.ResumeLayout(False)
        CType(Me.oCharacteristicAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPanelCharacteristics.ResumeLayout(False)
        Me.oPageContent.ResumeLayout(False)
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSwitch.ResumeLayout(False)
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutCharacteristicAssignment, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oPageCharacteristicAssignment As QDiTabPage
    Friend WithEvents oActive As QDuPropItemCheckBox
    Friend WithEvents oLayoutCharacteristicAssignment As QDdLayoutProperty
    Friend WithEvents oDetailEditorGroup As QDuPropItemDefaultGroup
    Friend WithEvents oCharacteristics As QDiListView
    Friend WithEvents oDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oCharacteristicAssignment As QDuPropItemRadioButtonKeyed
    Friend WithEvents oGroupGeneral As QDiGroupBox
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oDefaultCharacteristicAssignment As QDuPropItemDefaultGroup
    Friend WithEvents oGroupCharacteristicAssignment As QDiGroupBox
    Friend WithEvents oPanelCharacteristics As QDiPanel
    Friend WithEvents oColumnHeaderCharacteristic As System.Windows.Forms.ColumnHeader
    Friend WithEvents oButtonEdit As QDiButtonCommand
    Friend WithEvents oPageContent As QDiTabPage
    Friend WithEvents oGroupSwitch As QDiGroupBox
    Friend WithEvents oLabelSwitch As QDiLabel
    Friend WithEvents oSwitch As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutContent As QDdLayoutProperty
    Friend WithEvents oPanelEditButton As QDiGroupBox
End Class
