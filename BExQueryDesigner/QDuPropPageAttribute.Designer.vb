Partial Class QDuPropPageAttribute
#Region " UI Designer "

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oPageDisplay As QDiTabPage
    Friend WithEvents oLayoutDisplay As QDdLayoutProperty

#End Region
#Region " Designer- generierter Code "

    Friend WithEvents oGroupTextPresentation As QDiGroupBox
    Friend WithEvents oTextBoxDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxTechnicalName As QDuPropItemTextBoxEdit
    Friend WithEvents oDefaultTextPresentation As QDuPropItemDefaultGroup
    Friend WithEvents oValuePresentation As QDuPropItemComboBoxKeyed
    Friend WithEvents oPageContent As QDiTabPage
    Friend WithEvents oGroupSwitch As QDiGroupBox
    Friend WithEvents oLabelSwitch As QDiLabel
    Friend WithEvents oSwitch As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutContent As QDdLayoutProperty
    Friend WithEvents oValuePresentationText As QDuPropItemComboBoxKeyed

    'Das Dispose überschreibt den Dispose-Vorgang des UserControl. Die Container-Objekte werden bereinigt.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Erforderlich für den Windows Form-Designer
    Private components As System.ComponentModel.IContainer

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist nur über den Windows Form-Designer möglich. Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageGeneral = New QDiTabPage
        Me.oTextBoxDescription = New QDuPropItemTextBoxEdit
        Me.oTextBoxTechnicalName = New QDuPropItemTextBoxEdit
        Me.oPageDisplay = New QDiTabPage
        Me.oDefaultTextPresentation = New QDuPropItemDefaultGroup
        Me.oGroupTextPresentation = New QDiGroupBox
        Me.oValuePresentation = New QDuPropItemComboBoxKeyed
        Me.oValuePresentationText = New QDuPropItemComboBoxKeyed
        Me.oPageContent = New QDiTabPage
        Me.oGroupSwitch = New QDiGroupBox
        Me.oLabelSwitch = New QDiLabel
        Me.oSwitch = New QDuPropItemTextBoxEdit
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        Me.oLayoutDisplay = New QDdLayoutProperty(Me.components)
        Me.oLayoutContent = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageDisplay.SuspendLayout()
        CType(Me.oDefaultTextPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultTextPresentation.SuspendLayout()
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupTextPresentation.SuspendLayout()
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageContent.SuspendLayout()
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupSwitch.SuspendLayout()
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageDisplay)
        Me.oTabControl.Controls.Add(Me.oPageContent)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(155, 216)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oTextBoxDescription)
        Me.oPageGeneral.Controls.Add(Me.oTextBoxTechnicalName)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(147, 190)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oTextBoxDescription
        '
        Me.oTextBoxDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxDescription.CheckInteger = False
        Me.oTextBoxDescription.CheckTechnicalName = False
        Me.oTextBoxDescription.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxDescription.EditText = ""
        Me.oTextBoxDescription.ErrorProvider = Nothing
        Me.oTextBoxDescription.GlobalDefault = Nothing
        Me.oTextBoxDescription.GroupRendering = True
        Me.oTextBoxDescription.IsNumber = False
        Me.oTextBoxDescription.Location = New System.Drawing.Point(5, 5)
        Me.oTextBoxDescription.Name = "oTextBoxDescription"
        Me.oTextBoxDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxDescription.PreventChangedEvent = False
        Me.oTextBoxDescription.Size = New System.Drawing.Size(137, 67)
        Me.oTextBoxDescription.TabIndex = 3
        Me.oTextBoxDescription.Text = "Description"
        Me.oTextBoxDescription.TextDefault = "Use precalculated default text"
        Me.oTextBoxDescription.WithVariables = False
        '
        'oTextBoxTechnicalName
        '
        Me.oTextBoxTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxTechnicalName.CheckInteger = False
        Me.oTextBoxTechnicalName.CheckTechnicalName = False
        Me.oTextBoxTechnicalName.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxTechnicalName.EditText = ""
        Me.oTextBoxTechnicalName.ErrorProvider = Nothing
        Me.oTextBoxTechnicalName.GlobalDefault = Nothing
        Me.oTextBoxTechnicalName.GroupRendering = True
        Me.oTextBoxTechnicalName.IsNumber = False
        Me.oLayoutGeneral.SetLayoutExtension(Me.oTextBoxTechnicalName, New QDhLayoutExtension(False, 200, 0, 0, 0, 0, False, False))
        Me.oTextBoxTechnicalName.Location = New System.Drawing.Point(5, 77)
        Me.oTextBoxTechnicalName.Name = "oTextBoxTechnicalName"
        Me.oTextBoxTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxTechnicalName.PreventChangedEvent = False
        Me.oTextBoxTechnicalName.Size = New System.Drawing.Size(137, 38)
        Me.oTextBoxTechnicalName.TabIndex = 2
        Me.oTextBoxTechnicalName.Text = "Technical name"
        Me.oTextBoxTechnicalName.WithDefault = False
        Me.oTextBoxTechnicalName.WithVariables = False
        '
        'oPageDisplay
        '
        Me.oPageDisplay.Controls.Add(Me.oDefaultTextPresentation)
        Me.oPageDisplay.Location = New System.Drawing.Point(4, 22)
        Me.oPageDisplay.Name = "oPageDisplay"
        Me.oPageDisplay.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDisplay.Size = New System.Drawing.Size(147, 190)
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
        Me.oDefaultTextPresentation.Size = New System.Drawing.Size(137, 125)
        Me.oDefaultTextPresentation.TabIndex = 1
        Me.oDefaultTextPresentation.Text = "Text presentation"
        Me.oDefaultTextPresentation.TextDefault = "Use characteristic setting"
        Me.oDefaultTextPresentation.ThreeState = False
        '
        'oGroupTextPresentation
        '
        Me.oGroupTextPresentation.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupTextPresentation.Controls.Add(Me.oValuePresentation)
        Me.oGroupTextPresentation.Controls.Add(Me.oValuePresentationText)
        Me.oGroupTextPresentation.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupTextPresentation.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupTextPresentation.Location = New System.Drawing.Point(2, 15)
        Me.oGroupTextPresentation.Name = "oGroupTextPresentation"
        Me.oGroupTextPresentation.Size = New System.Drawing.Size(135, 79)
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
        Me.oValuePresentation.Size = New System.Drawing.Size(135, 37)
        Me.oValuePresentation.TabIndex = 0
        Me.oValuePresentation.Text = "Display as..."
        Me.oValuePresentation.TextDefault = "Use keyfigure setting"
        '
        'oValuePresentationText
        '
        Me.oValuePresentationText.ErrorProvider = Nothing
        Me.oValuePresentationText.GlobalDefault = Me.oDefaultTextPresentation
        Me.oValuePresentationText.Location = New System.Drawing.Point(0, 42)
        Me.oValuePresentationText.Name = "oValuePresentationText"
        Me.oValuePresentationText.PreventChangedEvent = False
        Me.oValuePresentationText.Size = New System.Drawing.Size(135, 37)
        Me.oValuePresentationText.TabIndex = 1
        Me.oValuePresentationText.Text = "Text kind"
        Me.oValuePresentationText.TextDefault = "Use keyfigure setting"
        '
        'oPageContent
        '
        Me.oPageContent.Controls.Add(Me.oGroupSwitch)
        Me.oPageContent.Location = New System.Drawing.Point(4, 22)
        Me.oPageContent.Name = "oPageContent"
        Me.oPageContent.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageContent.Size = New System.Drawing.Size(147, 190)
        Me.oPageContent.TabIndex = 8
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
        Me.oGroupSwitch.Size = New System.Drawing.Size(137, 119)
        Me.oGroupSwitch.TabIndex = 3
        Me.oGroupSwitch.Text = "QDiGroupBox1"
        '
        'oLabelSwitch
        '
        Me.oLabelSwitch.AutoHeight = True
        Me.oLabelSwitch.Location = New System.Drawing.Point(0, 0)
        Me.oLabelSwitch.Name = "oLabelSwitch"
        Me.oLabelSwitch.Size = New System.Drawing.Size(137, 76)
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
        Me.oSwitch.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oSwitch.EditText = ""
        Me.oSwitch.ErrorProvider = Nothing
        Me.oSwitch.GlobalDefault = Nothing
        Me.oSwitch.GroupRendering = True
        Me.oSwitch.IsNumber = False
        Me.oSwitch.Location = New System.Drawing.Point(0, 81)
        Me.oSwitch.Name = "oSwitch"
        Me.oSwitch.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSwitch.PreventChangedEvent = False
        Me.oSwitch.Size = New System.Drawing.Size(137, 38)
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
        'oLayoutDisplay
        '
        Me.oLayoutDisplay.LayoutContainer = Me.oPageDisplay
        Me.oLayoutDisplay.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutDisplay.ResizeContainer = False
        '
        'oLayoutContent
        '
        Me.oLayoutContent.LayoutContainer = Me.oPageContent
        Me.oLayoutContent.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutContent.ResizeContainer = False
        '
        'QDuPropPageAttribute
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageAttribute"
        Me.Size = New System.Drawing.Size(155, 216)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageDisplay.ResumeLayout(False)
        CType(Me.oDefaultTextPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultTextPresentation.ResumeLayout(False)
        CType(Me.oGroupTextPresentation.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupTextPresentation.ResumeLayout(False)
        CType(Me.oValuePresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oValuePresentationText, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageContent.ResumeLayout(False)
        CType(Me.oGroupSwitch.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupSwitch.ResumeLayout(False)
        CType(Me.oSwitch, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutContent, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
