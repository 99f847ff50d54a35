Partial Friend Class QDuPropPageRowsCols
    Inherits QDuPropPageBase

    Public Sub New()
        InitializeComponent()
    End Sub

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oDisplayAsHierarchy As QDuPropItemCheckBox
    Friend WithEvents oHierarchyExpandLevel As QDuPropItemComboBoxKeyed
    Friend WithEvents oDefaultHierarchy As QDuPropItemDefaultGroup
    Friend WithEvents oGroupHierarchy As QDiGroupBox

    <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageGeneral = New QDiTabPage
        Me.oDefaultHierarchy = New QDuPropItemDefaultGroup
        Me.oGroupHierarchy = New QDiGroupBox
        Me.oDisplayAsHierarchy = New QDuPropItemCheckBox
        Me.oHierarchyExpandLevel = New QDuPropItemComboBoxKeyed
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oDefaultHierarchy, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultHierarchy.SuspendLayout()
        CType(Me.oGroupHierarchy.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupHierarchy.SuspendLayout()
        CType(Me.oDisplayAsHierarchy, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oHierarchyExpandLevel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(125, 208)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oDefaultHierarchy)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(117, 182)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oDefaultHierarchy
        '
        Me.oDefaultHierarchy.Checked = False
        Me.oDefaultHierarchy.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultHierarchy.Controls.Add(Me.oGroupHierarchy)
        Me.oDefaultHierarchy.ErrorProvider = Nothing
        Me.oDefaultHierarchy.GlobalDefault = Nothing
        Me.oDefaultHierarchy.GroupRendering = True
        Me.oDefaultHierarchy.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultHierarchy.Name = "oDefaultHierarchy"
        Me.oDefaultHierarchy.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultHierarchy.PreventChangedEvent = False
        Me.oDefaultHierarchy.Size = New System.Drawing.Size(107, 95)
        Me.oDefaultHierarchy.TabIndex = 14
        Me.oDefaultHierarchy.Text = "Display as Hierarchy"
        Me.oDefaultHierarchy.TextDefault = "Use characteristic setting"
        Me.oDefaultHierarchy.ThreeState = False
        Me.oDefaultHierarchy.WithDefault = False
        '
        'oGroupHierarchy
        '
        Me.oGroupHierarchy.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupHierarchy.Controls.Add(Me.oDisplayAsHierarchy)
        Me.oGroupHierarchy.Controls.Add(Me.oHierarchyExpandLevel)
        Me.oGroupHierarchy.GroupLayout.LayoutDirection = QueryDesigner.QDeLayoutDirection.Horizontal
        Me.oGroupHierarchy.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupHierarchy.Location = New System.Drawing.Point(2, 28)
        Me.oGroupHierarchy.Name = "oGroupHierarchy"
        Me.oGroupHierarchy.Size = New System.Drawing.Size(105, 65)
        Me.oGroupHierarchy.TabIndex = 7
        Me.oGroupHierarchy.Text = "QDuGroupBox1"
        '
        'oDisplayAsHierarchy
        '
        Me.oDisplayAsHierarchy.Checked = False
        Me.oDisplayAsHierarchy.ErrorProvider = Nothing
        Me.oDisplayAsHierarchy.GlobalDefault = Nothing
        Me.oDisplayAsHierarchy.Location = New System.Drawing.Point(0, 0)
        Me.oDisplayAsHierarchy.Name = "oDisplayAsHierarchy"
        Me.oDisplayAsHierarchy.PreventChangedEvent = False
        Me.oDisplayAsHierarchy.Size = New System.Drawing.Size(105, 22)
        Me.oDisplayAsHierarchy.TabIndex = 5
        Me.oDisplayAsHierarchy.Text = "Active"
        Me.oDisplayAsHierarchy.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oDisplayAsHierarchy.WithDefault = False
        '
        'oHierarchyExpandLevel
        '
        Me.oHierarchyExpandLevel.ErrorProvider = Nothing
        Me.oHierarchyExpandLevel.GlobalDefault = Nothing
        Me.oHierarchyExpandLevel.Location = New System.Drawing.Point(0, 27)
        Me.oHierarchyExpandLevel.Name = "oHierarchyExpandLevel"
        Me.oHierarchyExpandLevel.PreventChangedEvent = False
        Me.oHierarchyExpandLevel.Size = New System.Drawing.Size(105, 38)
        Me.oHierarchyExpandLevel.TabIndex = 12
        Me.oHierarchyExpandLevel.Text = "Expand to"
        Me.oHierarchyExpandLevel.TextDefault = "Use keyfigure setting"
        Me.oHierarchyExpandLevel.WithDefault = False
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QueryDesigner.QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'QDuPropPageRowsCols
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageRowsCols"
        Me.Size = New System.Drawing.Size(125, 208)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oDefaultHierarchy, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultHierarchy.ResumeLayout(False)
        CType(Me.oGroupHierarchy.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupHierarchy.ResumeLayout(False)
        CType(Me.oDisplayAsHierarchy, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oHierarchyExpandLevel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
