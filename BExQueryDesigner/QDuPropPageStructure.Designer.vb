Partial Class QDuPropPageStructure
    Inherits QDuPropPageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oTextBoxDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxTechnicalName As QDuPropItemTextBoxEdit
    Friend WithEvents oPageSpecial As QDiTabPage
    Friend WithEvents oUID As QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutSpecial As QDdLayoutProperty
    Friend WithEvents oPageDisplay As QDiTabPage
    Friend WithEvents oLayoutDisplay As QDdLayoutProperty
    Friend WithEvents oDefaultZeroSuppression As QDuPropItemDefaultGroup
    Friend WithEvents oGroupZeroSuppression As QDiGroupBox
    Friend WithEvents oZeroSuppression As QDuPropItemCheckBox
    Friend WithEvents oGroupLastChanged As QDiGroupBox
    Friend WithEvents oLastChanged As QDiLabel
    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageGeneral = New QDiTabPage
        Me.oTextBoxDescription = New QDuPropItemTextBoxEdit
        Me.oTextBoxTechnicalName = New QDuPropItemTextBoxEdit
        Me.oLastChangedSpacer = New System.Windows.Forms.Panel
        Me.oGroupLastChanged = New QDiGroupBox
        Me.oLastChanged = New QDiLabel
        Me.oPageDisplay = New QDiTabPage
        Me.oDefaultZeroSuppression = New QDuPropItemDefaultGroup
        Me.oGroupZeroSuppression = New QDiGroupBox
        Me.oZeroSuppression = New QDuPropItemCheckBox
        Me.oPageSpecial = New QDiTabPage
        Me.oUID = New QDuPropItemTextBoxEdit
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        Me.oLayoutSpecial = New QDdLayoutProperty(Me.components)
        Me.oLayoutDisplay = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        Me.oPageDisplay.SuspendLayout()
        CType(Me.oDefaultZeroSuppression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultZeroSuppression.SuspendLayout()
        CType(Me.oGroupZeroSuppression.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupZeroSuppression.SuspendLayout()
        CType(Me.oZeroSuppression, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageSpecial.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageDisplay)
        Me.oTabControl.Controls.Add(Me.oPageSpecial)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(213, 347)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oTextBoxDescription)
        Me.oPageGeneral.Controls.Add(Me.oTextBoxTechnicalName)
        Me.oPageGeneral.Controls.Add(Me.oLastChangedSpacer)
        Me.oPageGeneral.Controls.Add(Me.oGroupLastChanged)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(205, 321)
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
        Me.oTextBoxDescription.Size = New System.Drawing.Size(195, 55)
        Me.oTextBoxDescription.TabIndex = 0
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
        Me.oTextBoxTechnicalName.Location = New System.Drawing.Point(5, 65)
        Me.oTextBoxTechnicalName.Name = "oTextBoxTechnicalName"
        Me.oTextBoxTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxTechnicalName.PreventChangedEvent = False
        Me.oTextBoxTechnicalName.Size = New System.Drawing.Size(195, 38)
        Me.oTextBoxTechnicalName.TabIndex = 1
        Me.oTextBoxTechnicalName.Text = "Technical name"
        Me.oTextBoxTechnicalName.ToUpper = True
        Me.oTextBoxTechnicalName.WithDefault = False
        Me.oTextBoxTechnicalName.WithVariables = False
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 267)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(195, 8)
        Me.oLastChangedSpacer.TabIndex = 5
        '
        'oGroupLastChanged
        '
        Me.oGroupLastChanged.Controls.Add(Me.oLastChanged)
        Me.oGroupLastChanged.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oGroupLastChanged.GroupLabelDisplay = True
        Me.oGroupLastChanged.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupLastChanged.GroupLayout.MinimumItemWidth = 200
        Me.oGroupLastChanged.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 275)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(195, 41)
        Me.oGroupLastChanged.TabIndex = 4
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(189, 26)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oPageDisplay
        '
        Me.oPageDisplay.Controls.Add(Me.oDefaultZeroSuppression)
        Me.oPageDisplay.Location = New System.Drawing.Point(4, 22)
        Me.oPageDisplay.Name = "oPageDisplay"
        Me.oPageDisplay.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDisplay.Size = New System.Drawing.Size(205, 321)
        Me.oPageDisplay.TabIndex = 6
        Me.oPageDisplay.Text = "Display"
        '
        'oDefaultZeroSuppression
        '
        Me.oDefaultZeroSuppression.Checked = False
        Me.oDefaultZeroSuppression.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultZeroSuppression.Controls.Add(Me.oGroupZeroSuppression)
        Me.oDefaultZeroSuppression.ErrorProvider = Nothing
        Me.oDefaultZeroSuppression.GlobalDefault = Nothing
        Me.oDefaultZeroSuppression.GroupRendering = True
        Me.oDefaultZeroSuppression.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultZeroSuppression.Name = "oDefaultZeroSuppression"
        Me.oDefaultZeroSuppression.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultZeroSuppression.PreventChangedEvent = False
        Me.oDefaultZeroSuppression.Size = New System.Drawing.Size(238, 10)
        Me.oDefaultZeroSuppression.TabIndex = 15
        Me.oDefaultZeroSuppression.Text = "Zero Suppression"
        Me.oDefaultZeroSuppression.ThreeState = False
        Me.oDefaultZeroSuppression.WithDefault = False
        '
        'oGroupZeroSuppression
        '
        Me.oGroupZeroSuppression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupZeroSuppression.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupZeroSuppression.Controls.Add(Me.oZeroSuppression)
        Me.oGroupZeroSuppression.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupZeroSuppression.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupZeroSuppression.Location = New System.Drawing.Point(2, 15)
        Me.oGroupZeroSuppression.Name = "oGroupZeroSuppression"
        Me.oGroupZeroSuppression.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupZeroSuppression.Size = New System.Drawing.Size(236, 10)
        Me.oGroupZeroSuppression.TabIndex = 2
        Me.oGroupZeroSuppression.Text = "Display options"
        '
        'oZeroSuppression
        '
        Me.oZeroSuppression.Checked = False
        Me.oZeroSuppression.ErrorProvider = Nothing
        Me.oZeroSuppression.GlobalDefault = Nothing
        Me.oZeroSuppression.Location = New System.Drawing.Point(5, 5)
        Me.oZeroSuppression.Name = "oZeroSuppression"
        Me.oZeroSuppression.PreventChangedEvent = False
        Me.oZeroSuppression.Size = New System.Drawing.Size(226, 34)
        Me.oZeroSuppression.TabIndex = 2
        Me.oZeroSuppression.Text = "Apply Zero Suppression (as set for Query) to this Structure as well"
        Me.oZeroSuppression.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oZeroSuppression.WithDefault = False
        '
        'oPageSpecial
        '
        Me.oPageSpecial.Controls.Add(Me.oUID)
        Me.oPageSpecial.Location = New System.Drawing.Point(4, 22)
        Me.oPageSpecial.Name = "oPageSpecial"
        Me.oPageSpecial.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageSpecial.Size = New System.Drawing.Size(205, 321)
        Me.oPageSpecial.TabIndex = 5
        Me.oPageSpecial.Text = "Special"
        '
        'oUID
        '
        Me.oUID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oUID.CheckInteger = False
        Me.oUID.CheckTechnicalName = False
        Me.oUID.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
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
        Me.oUID.Size = New System.Drawing.Size(178, 10)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutSpecial
        '
        Me.oLayoutSpecial.LayoutContainer = Me.oPageSpecial
        Me.oLayoutSpecial.LayoutDirection = QDeLayoutDirection.Vertical
        '
        'oLayoutDisplay
        '
        Me.oLayoutDisplay.LayoutContainer = Me.oPageDisplay
        Me.oLayoutDisplay.LayoutDirection = QDeLayoutDirection.Vertical
        '
        'QDuPropPageStructure
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageStructure"
        Me.Size = New System.Drawing.Size(213, 347)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        Me.oPageDisplay.ResumeLayout(False)
        CType(Me.oDefaultZeroSuppression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultZeroSuppression.ResumeLayout(False)
        CType(Me.oGroupZeroSuppression.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupZeroSuppression.ResumeLayout(False)
        CType(Me.oZeroSuppression, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageSpecial.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
