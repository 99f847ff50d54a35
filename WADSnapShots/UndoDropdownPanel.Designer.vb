Option Explicit On

Partial Class UndoDropdownPanel
    Inherits System.Windows.Forms.UserControl

    'Required by the Windows Form Designer 
    Private components As System.ComponentModel.IContainer
    'NOTE: The following procedure is required by the Windows Form Designer 
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbAll As dramevel.bi.et.common.BExControls2.BExImageListBox
    Friend WithEvents ToolBar1 As System.Windows.Forms.ToolBar
    Friend WithEvents tbbALL As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbUNDO As System.Windows.Forms.ToolBarButton
    Friend WithEvents tbbREDO As System.Windows.Forms.ToolBarButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel


    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.cmbAll = New dramevel.bi.et.common.BExControls2.BExImageListBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ToolBar1 = New System.Windows.Forms.ToolBar
        Me.tbbUNDO = New System.Windows.Forms.ToolBarButton
        Me.tbbREDO = New System.Windows.Forms.ToolBarButton
        Me.tbbALL = New System.Windows.Forms.ToolBarButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmbAll
        '
        Me.cmbAll.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbAll.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAll.Location = New System.Drawing.Point(48, 5)
        Me.cmbAll.Name = "cmbAll"
        Me.cmbAll.Size = New System.Drawing.Size(144, 21)
        Me.cmbAll.TabIndex = 0
        '
        'ToolBar1
        '
        Me.ToolBar1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ToolBar1.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.tbbUNDO, Me.tbbREDO, Me.tbbALL})
        Me.ToolBar1.Dock = System.Windows.Forms.DockStyle.None
        Me.ToolBar1.DropDownArrows = True
        Me.ToolBar1.Location = New System.Drawing.Point(0, 0)
        Me.ToolBar1.Name = "ToolBar1"
        Me.ToolBar1.ShowToolTips = True
        Me.ToolBar1.Size = New System.Drawing.Size(192, 28)
        Me.ToolBar1.TabIndex = 4
        '
        'tbbALL
        '
        Me.tbbALL.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.tbbALL.ToolTipText = "All"
        Me.tbbALL.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.ToolBar1)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(192, 32)
        Me.Panel1.TabIndex = 5
        '
        'UndoDropdownPanel
        '
        Me.Controls.Add(Me.cmbAll)
        Me.Controls.Add(Me.Panel1)
        Me.Name = "UndoDropdownPanel"
        Me.Size = New System.Drawing.Size(192, 32)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
