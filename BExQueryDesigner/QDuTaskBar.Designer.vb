Partial Class QDuTaskBar
    Inherits System.Windows.Forms.UserControl


    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oGradientPanel As Syncfusion.Windows.Forms.Tools.GradientPanel
    Friend WithEvents oTasks As Syncfusion.Windows.Forms.Tools.XPTaskBar
    Friend WithEvents oTasksElement As QDuTaskBarBox
    Friend WithEvents oTasksSelectionObject As QDuTaskBarBox
    Friend WithEvents oTasksQuery As QDuTaskBarBox
    Friend WithEvents oTasksDetails As QDuTaskBarBox
    Friend WithEvents oTasksCorrect As QDuTaskBarBox
    Friend WithEvents oTasksHelp As QDuTaskBarBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.oGradientPanel = New Syncfusion.Windows.Forms.Tools.GradientPanel
        Me.oTasks = New Syncfusion.Windows.Forms.Tools.XPTaskBar
        Me.oTasksHelp = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        Me.oTasksCorrect = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        Me.oTasksElement = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        Me.oTasksSelectionObject = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        Me.oTasksQuery = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        Me.oTasksDetails = New dramevel.bi.et.QueryDesigner.QDuTaskBarBox
        CType(Me.oGradientPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGradientPanel.SuspendLayout()
        CType(Me.oTasks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTasks.SuspendLayout()
        Me.SuspendLayout()
        '
        'oGradientPanel
        '
        Me.oGradientPanel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGradientPanel.AutoScroll = True
        Me.oGradientPanel.BackgroundColor = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        Me.oGradientPanel.BorderColor = System.Drawing.Color.Black
        Me.oGradientPanel.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.oGradientPanel.Controls.Add(Me.oTasks)
        Me.oGradientPanel.Location = New System.Drawing.Point(0, 0)
        Me.oGradientPanel.Name = "oGradientPanel"
        Me.oGradientPanel.Size = New System.Drawing.Size(192, 800)
        Me.oGradientPanel.TabIndex = 0
        '
        'oTasks
        '
        Me.oTasks.AutoPersistStates = True
        Me.oTasks.AutoScroll = True
        Me.oTasks.BackColor = System.Drawing.Color.Transparent
        Me.oTasks.Controls.Add(Me.oTasksHelp)
        Me.oTasks.Controls.Add(Me.oTasksCorrect)
        Me.oTasks.Controls.Add(Me.oTasksElement)
        Me.oTasks.Controls.Add(Me.oTasksSelectionObject)
        Me.oTasks.Controls.Add(Me.oTasksQuery)
        Me.oTasks.Controls.Add(Me.oTasksDetails)
        Me.oTasks.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oTasks.Location = New System.Drawing.Point(0, 0)
        Me.oTasks.MinimumSize = New System.Drawing.Size(0, 0)
        Me.oTasks.Name = "oTasks"
        Me.oTasks.Padding = New System.Windows.Forms.Padding(7, 5, 7, 0)
        Me.oTasks.Size = New System.Drawing.Size(192, 800)
        Me.oTasks.TabIndex = 22
        Me.oTasks.ThemesEnabled = True
        '
        'oTasksHelp
        '
        Me.oTasksHelp.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTasksHelp.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksHelp.HeaderImageIndex = -1
        Me.oTasksHelp.HitTaskBoxArea = False
        Me.oTasksHelp.ItemBackColor = System.Drawing.Color.AliceBlue
        Me.oTasksHelp.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Navigate to error", System.Drawing.Color.Blue, -1, "MessageNavigate", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Explain this error", System.Drawing.Color.Blue, -1, "MessageExplain", False)})
        Me.oTasksHelp.Location = New System.Drawing.Point(7, 5)
        Me.oTasksHelp.Name = "oTasksHelp"
        Me.oTasksHelp.Size = New System.Drawing.Size(178, 69)
        Me.oTasksHelp.TabIndex = 5
        Me.oTasksHelp.Text = "Help tasks"
        '
        'oTasksCorrect
        '
        Me.oTasksCorrect.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTasksCorrect.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksCorrect.HeaderImageIndex = -1
        Me.oTasksCorrect.HitTaskBoxArea = False
        Me.oTasksCorrect.ItemBackColor = System.Drawing.Color.AliceBlue
        Me.oTasksCorrect.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Dummy", System.Drawing.Color.Empty, -1, Nothing, False)})
        Me.oTasksCorrect.Location = New System.Drawing.Point(7, 74)
        Me.oTasksCorrect.Name = "oTasksCorrect"
        Me.oTasksCorrect.Size = New System.Drawing.Size(178, 50)
        Me.oTasksCorrect.TabIndex = 4
        Me.oTasksCorrect.Tag = "MessageCorrect"
        Me.oTasksCorrect.Text = "Correction tasks"
        '
        'oTasksElement
        '
        Me.oTasksElement.BackColor = System.Drawing.Color.Transparent
        Me.oTasksElement.HeaderBackColor = System.Drawing.Color.LightSteelBlue
        Me.oTasksElement.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTasksElement.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksElement.HeaderImageIndex = -1
        Me.oTasksElement.HitTaskBoxArea = False
        Me.oTasksElement.ItemBackColor = System.Drawing.Color.AliceBlue
        Me.oTasksElement.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Cut", System.Drawing.Color.Blue, -1, "Cut", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Copy", System.Drawing.Color.Blue, -1, "Copy", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Paste", System.Drawing.Color.Blue, -1, "Paste", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Delete", System.Drawing.Color.Blue, -1, "Delete", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Remove", System.Drawing.Color.Blue, -1, "Remove", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Where used list", System.Drawing.Color.Blue, -1, "WhereUsedList", False)})
        Me.oTasksElement.Location = New System.Drawing.Point(7, 124)
        Me.oTasksElement.Name = "oTasksElement"
        Me.oTasksElement.Size = New System.Drawing.Size(178, 145)
        Me.oTasksElement.TabIndex = 1
        Me.oTasksElement.Text = "Element tasks"
        '
        'oTasksSelectionObject
        '
        Me.oTasksSelectionObject.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksSelectionObject.HeaderImageIndex = -1
        Me.oTasksSelectionObject.HitTaskBoxArea = False
        Me.oTasksSelectionObject.ItemBackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.oTasksSelectionObject.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Open Selection Object", System.Drawing.Color.Empty, -1, Nothing, False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Save Selection Object", System.Drawing.Color.Empty, -1, "SaveFilter", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Copy Selection Object", System.Drawing.Color.Empty, -1, "SaveAsFilter", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Transfer Selection Object into a local object", System.Drawing.Color.Empty, -1, Nothing, False)})
        Me.oTasksSelectionObject.Location = New System.Drawing.Point(7, 269)
        Me.oTasksSelectionObject.Name = "oTasksSelectionObject"
        Me.oTasksSelectionObject.Size = New System.Drawing.Size(178, 120)
        Me.oTasksSelectionObject.TabIndex = 2
        Me.oTasksSelectionObject.Text = "Selection Object tasks"
        '
        'oTasksQuery
        '
        Me.oTasksQuery.AnimationDelay = 5
        Me.oTasksQuery.AnimationPositionsCount = 5
        Me.oTasksQuery.BackColor = System.Drawing.Color.Transparent
        Me.oTasksQuery.HeaderBackColor = System.Drawing.Color.LightSteelBlue
        Me.oTasksQuery.HeaderFont = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.oTasksQuery.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksQuery.HeaderImageIndex = -1
        Me.oTasksQuery.HitTaskBoxArea = False
        Me.oTasksQuery.ItemBackColor = System.Drawing.Color.AliceBlue
        Me.oTasksQuery.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Check query", System.Drawing.Color.Empty, -1, "Check", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Save query", System.Drawing.Color.Empty, -1, "SaveQuery", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Change query properties", System.Drawing.Color.Empty, -1, "PropertiesQuery", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Copy query", System.Drawing.SystemColors.HotTrack, -1, "SaveAsQuery", False), New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Assign query to an other InfoProvider", System.Drawing.Color.Empty, -1, "AssignProvider", False)})
        Me.oTasksQuery.Location = New System.Drawing.Point(7, 389)
        Me.oTasksQuery.Name = "oTasksQuery"
        Me.oTasksQuery.Size = New System.Drawing.Size(178, 139)
        Me.oTasksQuery.TabIndex = 0
        Me.oTasksQuery.Text = "gk Query tasks"
        '
        'oTasksDetails
        '
        Me.oTasksDetails.Enabled = False
        Me.oTasksDetails.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.oTasksDetails.HeaderImageIndex = -1
        Me.oTasksDetails.HitTaskBoxArea = False
        Me.oTasksDetails.ItemBackColor = System.Drawing.Color.FromArgb(CType(CType(140, Byte), Integer), CType(CType(170, Byte), Integer), CType(CType(230, Byte), Integer))
        Me.oTasksDetails.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPTaskBarItem() {New dramevel.bi.et.QueryDesigner.QDuTaskBarItem("Default text", System.Drawing.Color.Empty, -1, Nothing, False)})
        Me.oTasksDetails.Location = New System.Drawing.Point(7, 528)
        Me.oTasksDetails.Name = "oTasksDetails"
        Me.oTasksDetails.ShowCollapseButton = False
        Me.oTasksDetails.Size = New System.Drawing.Size(178, 48)
        Me.oTasksDetails.TabIndex = 3
        Me.oTasksDetails.TabStop = False
        Me.oTasksDetails.Text = "Details"
        Me.oTasksDetails.Visible = False
        '
        'QDuTaskBar
        '
        Me.Controls.Add(Me.oGradientPanel)
        Me.Name = "QDuTaskBar"
        Me.Size = New System.Drawing.Size(192, 800)
        CType(Me.oGradientPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGradientPanel.ResumeLayout(False)
        CType(Me.oTasks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTasks.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
