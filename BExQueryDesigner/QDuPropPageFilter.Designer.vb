<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDuPropPageFilter
    Inherits dramevel.bi.et.QueryDesigner.QDuPropPageBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oLayoutGeneral As dramevel.bi.et.QueryDesigner.QDdLayoutProperty
    Friend WithEvents oPageGeneral As dramevel.bi.et.QueryDesigner.QDiTabPage
    Friend WithEvents oTextBoxDescription As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxTechnicalName As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel
    Friend WithEvents oGroupLastChanged As dramevel.bi.et.QueryDesigner.QDiGroupBox
    Friend WithEvents oLastChanged As dramevel.bi.et.QueryDesigner.QDiLabel
    Friend WithEvents oPageSpecial As dramevel.bi.et.QueryDesigner.QDiTabPage
    Friend WithEvents oUID As dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit
    Friend WithEvents oLayoutSpecial As dramevel.bi.et.QueryDesigner.QDdLayoutProperty

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oLayoutGeneral = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        Me.oPageGeneral = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oTextBoxDescription = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oTextBoxTechnicalName = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLastChangedSpacer = New System.Windows.Forms.Panel()
        Me.oGroupLastChanged = New dramevel.bi.et.QueryDesigner.QDiGroupBox()
        Me.oLastChanged = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageSpecial = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oUID = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLayoutSpecial = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        Me.oTabControl.SuspendLayout()
        Me.oPageSpecial.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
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
        Me.oPageGeneral.Size = New System.Drawing.Size(163, 191)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oTextBoxDescription
        '
        Me.oTextBoxDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxDescription.CheckInteger = False
        Me.oTextBoxDescription.CheckTechnicalName = False
        Me.oTextBoxDescription.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextBoxDescription.EditText = ""
        Me.oTextBoxDescription.ErrorProvider = Nothing
        Me.oTextBoxDescription.GlobalDefault = Nothing
        Me.oTextBoxDescription.GroupRendering = True
        Me.oTextBoxDescription.IsNumber = False
        Me.oTextBoxDescription.Location = New System.Drawing.Point(5, 5)
        Me.oTextBoxDescription.Name = "oTextBoxDescription"
        Me.oTextBoxDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxDescription.PreventChangedEvent = False
        Me.oTextBoxDescription.Size = New System.Drawing.Size(153, 38)
        Me.oTextBoxDescription.TabIndex = 0
        Me.oTextBoxDescription.Text = "Description"
        Me.oTextBoxDescription.TextDefault = "Use precalculated default text"
        Me.oTextBoxDescription.WithDefault = False
        Me.oTextBoxDescription.WithVariables = False
        '
        'oTextBoxTechnicalName
        '
        Me.oTextBoxTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxTechnicalName.CheckInteger = False
        Me.oTextBoxTechnicalName.CheckTechnicalName = False
        Me.oTextBoxTechnicalName.EditBoxReadOnly = dramevel.bi.et.QueryDesigner.QDeEditBoxReadOnly.AsControl
        Me.oTextBoxTechnicalName.EditText = ""
        Me.oTextBoxTechnicalName.ErrorProvider = Nothing
        Me.oTextBoxTechnicalName.GlobalDefault = Nothing
        Me.oTextBoxTechnicalName.GroupRendering = True
        Me.oTextBoxTechnicalName.IsNumber = False
        Me.oLayoutGeneral.SetLayoutExtension(Me.oTextBoxTechnicalName, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(False, 200, 0, 0, 0, 0, False, False))
        Me.oTextBoxTechnicalName.Location = New System.Drawing.Point(5, 48)
        Me.oTextBoxTechnicalName.Name = "oTextBoxTechnicalName"
        Me.oTextBoxTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxTechnicalName.PreventChangedEvent = False
        Me.oTextBoxTechnicalName.Size = New System.Drawing.Size(153, 38)
        Me.oTextBoxTechnicalName.TabIndex = 1
        Me.oTextBoxTechnicalName.Text = "Technical name"
        Me.oTextBoxTechnicalName.WithDefault = False
        Me.oTextBoxTechnicalName.WithVariables = False
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLayoutGeneral.SetLayoutExtension(Me.oLastChangedSpacer, New dramevel.bi.et.QueryDesigner.QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 128)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(153, 8)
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
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 136)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(153, 50)
        Me.oGroupLastChanged.TabIndex = 7
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(147, 35)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageSpecial)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.ItemSize = New System.Drawing.Size(49, 18)
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(171, 217)
        Me.oTabControl.TabIndex = 0
        '
        'oPageSpecial
        '
        Me.oPageSpecial.Controls.Add(Me.oUID)
        Me.oPageSpecial.Location = New System.Drawing.Point(4, 22)
        Me.oPageSpecial.Name = "oPageSpecial"
        Me.oPageSpecial.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageSpecial.Size = New System.Drawing.Size(163, 191)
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
        Me.oUID.Size = New System.Drawing.Size(153, 38)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oLayoutSpecial
        '
        Me.oLayoutSpecial.LayoutContainer = Me.oPageSpecial
        Me.oLayoutSpecial.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutSpecial.ResizeContainer = False
        '
        'QDuPropPageFilter
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageFilter"
        Me.Size = New System.Drawing.Size(171, 217)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        Me.oTabControl.ResumeLayout(False)
        Me.oPageSpecial.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutSpecial, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
