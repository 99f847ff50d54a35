<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UndoDropdownDark
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnAll As System.Windows.Forms.Button

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents cmbAll As dramevel.bi.et.common.BExControls2.BExImageListBox
    Friend WithEvents btnUndo As System.Windows.Forms.Button
    Friend WithEvents btnRedo As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(UndoDropdownDark))
        Me.cmbAll = New dramevel.bi.et.common.BExControls2.BExImageListBox
        Me.btnAll = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnUndo = New System.Windows.Forms.Button
        Me.btnRedo = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cmbAll
        '
        Me.cmbAll.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmbAll.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbAll.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAll.Location = New System.Drawing.Point(80, 0)
        Me.cmbAll.Name = "cmbAll"
        Me.cmbAll.Size = New System.Drawing.Size(272, 21)
        Me.cmbAll.TabIndex = 0
        '
        'btnAll
        '
        Me.btnAll.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnAll.Location = New System.Drawing.Point(104, 32)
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
        Me.btnUndo.Size = New System.Drawing.Size(40, 61)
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
        Me.btnRedo.Size = New System.Drawing.Size(40, 61)
        Me.btnRedo.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.btnRedo, "Redo")
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(240, 32)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(104, 24)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "Close"
        '
        'UndoDropdownDark
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(352, 61)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.cmbAll)
        Me.Controls.Add(Me.btnAll)
        Me.Controls.Add(Me.btnRedo)
        Me.Controls.Add(Me.btnUndo)
        Me.Name = "UndoDropdownDark"
        Me.Text = "Undo / Redo"
        Me.ResumeLayout(False)

    End Sub

End Class
