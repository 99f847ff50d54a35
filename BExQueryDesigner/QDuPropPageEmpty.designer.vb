Partial Class QDuPropPageEmpty
    Inherits QDuPropPageBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLabelEmpty As QDiLabel
    Friend WithEvents oLabelDescription As QDiLabel
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oPageDebug As QDiTabPage
    Friend WithEvents oDebug As QDuHeaderTree

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.oTabControl = New System.Windows.Forms.TabControl()
        Me.oPageGeneral = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oLabelEmpty = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oLabelDescription = New dramevel.bi.et.QueryDesigner.QDiLabel()
        Me.oPageDebug = New dramevel.bi.et.QueryDesigner.QDiTabPage()
        Me.oDebug = New dramevel.bi.et.QueryDesigner.QDuHeaderTree()
        Me.oLayoutGeneral = New dramevel.bi.et.QueryDesigner.QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        Me.oPageDebug.SuspendLayout()
        CType(Me.oDebug, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or (System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageDebug)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(128, 272)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oLabelEmpty)
        Me.oPageGeneral.Controls.Add(Me.oLabelDescription)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 22)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(120, 246)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oLabelEmpty
        '
        Me.oLabelEmpty.AutoHeight = True
        Me.oLabelEmpty.BackColor = System.Drawing.Color.Transparent
        Me.oLabelEmpty.Location = New System.Drawing.Point(5, 5)
        Me.oLabelEmpty.Name = "oLabelEmpty"
        Me.oLabelEmpty.Size = New System.Drawing.Size(110, 38)
        Me.oLabelEmpty.TabIndex = 0
        Me.oLabelEmpty.Text = "No properties available for the current selection."
        '
        'oLabelDescription
        '
        Me.oLabelDescription.AutoHeight = True
        Me.oLabelDescription.BackColor = System.Drawing.Color.Transparent
        Me.oLabelDescription.Location = New System.Drawing.Point(5, 48)
        Me.oLabelDescription.Name = "oLabelDescription"
        Me.oLabelDescription.Size = New System.Drawing.Size(110, 51)
        Me.oLabelDescription.TabIndex = 1
        Me.oLabelDescription.Text = "To see properties, please select one or more objects of the same type."
        '
        'oPageDebug
        '
        Me.oPageDebug.Controls.Add(Me.oDebug)
        Me.oPageDebug.Location = New System.Drawing.Point(4, 22)
        Me.oPageDebug.Name = "oPageDebug"
        Me.oPageDebug.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDebug.Size = New System.Drawing.Size(120, 246)
        Me.oPageDebug.TabIndex = 1
        Me.oPageDebug.Text = "Debug"
        '
        'oDebug
        '
        Me.oDebug.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oDebug.BackgroundText = Nothing
        Me.oDebug.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oDebug.EnsureVisibleSelectedNode = False
        Me.oDebug.HeaderText = "Query Debug view"
        Me.oDebug.Location = New System.Drawing.Point(5, 5)
        Me.oDebug.mTooltip = Nothing
        Me.oDebug.Name = "oDebug"
        Me.oDebug.Size = New System.Drawing.Size(110, 236)
        Me.oDebug.SortAllowed = False
        Me.oDebug.TabIndex = 0
        Me.oDebug.TechnicalNamePresentation = QDeTechnicalNamePresentation.TextKey
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = dramevel.bi.et.QueryDesigner.QDeLayoutDirection.Vertical
        '
        'QDuPropPageEmpty
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageEmpty"
        Me.Size = New System.Drawing.Size(128, 272)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        Me.oPageDebug.ResumeLayout(False)
        CType(Me.oDebug, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
