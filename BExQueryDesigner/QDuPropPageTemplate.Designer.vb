Partial Class QDuPropPageTemplate
    Inherits QDuPropPageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageGeneral As QDiTabPage

    Protected WithEvents oTabControl As System.Windows.Forms.TabControl

    'ACHTUNG: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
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
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(336, 344)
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
        Me.oPageGeneral.Size = New System.Drawing.Size(328, 318)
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
        Me.oTextBoxDescription.Multiline = True
        Me.oTextBoxDescription.Name = "oTextBoxDescription"
        Me.oTextBoxDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxDescription.PreventChangedEvent = False
        Me.oTextBoxDescription.Size = New System.Drawing.Size(318, 89)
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
        Me.oTextBoxTechnicalName.Location = New System.Drawing.Point(5, 99)
        Me.oTextBoxTechnicalName.Name = "oTextBoxTechnicalName"
        Me.oTextBoxTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxTechnicalName.PreventChangedEvent = False
        Me.oTextBoxTechnicalName.Size = New System.Drawing.Size(318, 38)
        Me.oTextBoxTechnicalName.TabIndex = 2
        Me.oTextBoxTechnicalName.Text = "Technical name"
        Me.oTextBoxTechnicalName.WithDefault = False
        Me.oTextBoxTechnicalName.WithVariables = False
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 147)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(318, 8)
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
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 155)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(318, 15)
        Me.oGroupLastChanged.TabIndex = 4
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(312, 13)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QDeLayoutDirection.Vertical
        '
        'QDuPropPageTemplate
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageTemplate"
        Me.Size = New System.Drawing.Size(336, 344)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents oLayoutGeneral As QDdLayoutProperty

    Friend WithEvents oTextBoxTechnicalName As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oGroupLastChanged As QDiGroupBox
    Friend WithEvents oLastChanged As QDiLabel

    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel
End Class
