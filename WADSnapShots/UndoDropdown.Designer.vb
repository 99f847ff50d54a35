Imports dramevel.bi.et.wad.ui

Partial Class UndoDropdown
#Region "Windows Form Designer generated code"

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UndoDropdown))
        Me.cmbAll = New dramevel.bi.et.common.BExControls2.BExImageListBox()
        Me.btnAll = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnUndo = New System.Windows.Forms.Button()
        Me.btnRedo = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmbAll
        '
        Me.cmbAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbAll.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAll.Location = New System.Drawing.Point(120, 0)
        Me.cmbAll.Name = "cmbAll"
        Me.cmbAll.Size = New System.Drawing.Size(120, 21)
        Me.cmbAll.TabIndex = 0
        '
        'btnAll
        '
        Me.btnAll.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAll.Location = New System.Drawing.Point(80, 0)
        Me.btnAll.Name = "btnAll"
        Me.btnAll.Size = New System.Drawing.Size(40, 24)
        Me.btnAll.TabIndex = 1
        Me.btnAll.Text = "All"
        Me.ToolTip1.SetToolTip(Me.btnAll, "Toggle All/Current")
        '
        'btnUndo
        '
        Me.btnUndo.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnUndo.Enabled = False
        Me.btnUndo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnUndo.Image = CType(resources.GetObject("btnUndo.Image"), System.Drawing.Image)
        Me.btnUndo.Location = New System.Drawing.Point(0, 0)
        Me.btnUndo.Name = "btnUndo"
        Me.btnUndo.Size = New System.Drawing.Size(40, 24)
        Me.btnUndo.TabIndex = 2
        Me.ToolTip1.SetToolTip(Me.btnUndo, "Undo")
        '
        'btnRedo
        '
        Me.btnRedo.Dock = System.Windows.Forms.DockStyle.Left
        Me.btnRedo.Enabled = False
        Me.btnRedo.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnRedo.Image = CType(resources.GetObject("btnRedo.Image"), System.Drawing.Image)
        Me.btnRedo.Location = New System.Drawing.Point(40, 0)
        Me.btnRedo.Name = "btnRedo"
        Me.btnRedo.Size = New System.Drawing.Size(40, 24)
        Me.btnRedo.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnRedo, "Redo")
        '
        'UndoDropdown
        '
        Me.Controls.Add(Me.cmbAll)
        Me.Controls.Add(Me.btnAll)
        Me.Controls.Add(Me.btnRedo)
        Me.Controls.Add(Me.btnUndo)
        Me.Name = "UndoDropdown"
        Me.Size = New System.Drawing.Size(240, 24)
        Me.ResumeLayout(False)

    End Sub
#End Region

    Friend WithEvents btnAll As Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbAll As Controls.BExImageListBox
    Friend WithEvents btnUndo As Forms.Button
    Friend WithEvents btnRedo As Forms.Button
End Class
