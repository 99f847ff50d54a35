Partial Public Class BExCWFormCommandWizard
    Inherits System.Windows.Forms.Form

    'Form is overriding dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lsvListView As System.Windows.Forms.ListView
    Friend WithEvents treTreeView As System.Windows.Forms.TreeView
    Friend WithEvents lblDescriptionPanel As System.Windows.Forms.Label
    Friend WithEvents lblHelpPanel As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents tbcParameters As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cmbPar1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblParNam1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExCWFormCommandWizard))
        Me.btnNext = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnBack = New System.Windows.Forms.Button
        Me.lblDescriptionPanel = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lblHelpPanel = New System.Windows.Forms.Label
        Me.lsvListView = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.treTreeView = New System.Windows.Forms.TreeView
        Me.tbcParameters = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmbPar1 = New System.Windows.Forms.ComboBox
        Me.lblParNam1 = New System.Windows.Forms.Label
        Me.tbcParameters.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnNext
        '
        Me.btnNext.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnNext.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnNext.Enabled = False
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNext.Location = New System.Drawing.Point(352, 359)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(88, 24)
        Me.btnNext.TabIndex = 14
        Me.btnNext.Text = "Next >>"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(456, 359)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 15
        Me.btnCancel.Text = "Cancel"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'btnBack
        '
        Me.btnBack.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnBack.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBack.Location = New System.Drawing.Point(240, 359)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(88, 24)
        Me.btnBack.TabIndex = 21
        Me.btnBack.Text = "<< Back"
        '
        'lblDescriptionPanel
        '
        Me.lblDescriptionPanel.BackColor = System.Drawing.SystemColors.Window
        Me.lblDescriptionPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDescriptionPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescriptionPanel.Location = New System.Drawing.Point(0, 0)
        Me.lblDescriptionPanel.Name = "lblDescriptionPanel"
        Me.lblDescriptionPanel.Size = New System.Drawing.Size(560, 56)
        Me.lblDescriptionPanel.TabIndex = 0
        Me.lblDescriptionPanel.Text = "Choose the category to work on:"
        '
        'GroupBox1
        '
        Me.GroupBox1.Location = New System.Drawing.Point(0, 343)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(560, 8)
        Me.GroupBox1.TabIndex = 23
        Me.GroupBox1.TabStop = False
        '
        'lblHelpPanel
        '
        Me.lblHelpPanel.BackColor = System.Drawing.SystemColors.Window
        Me.lblHelpPanel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHelpPanel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHelpPanel.Location = New System.Drawing.Point(0, 238)
        Me.lblHelpPanel.Name = "lblHelpPanel"
        Me.lblHelpPanel.Size = New System.Drawing.Size(560, 104)
        Me.lblHelpPanel.TabIndex = 24
        Me.lblHelpPanel.Text = "Use these Navigation commands to select different navigation options like Drilld" & _
            "own, Exchange etc.,"
        '
        'lsvListView
        '
        Me.lsvListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.lsvListView.Location = New System.Drawing.Point(0, 63)
        Me.lsvListView.Name = "lsvListView"
        Me.lsvListView.Size = New System.Drawing.Size(560, 168)
        Me.lsvListView.TabIndex = 25
        Me.lsvListView.View = System.Windows.Forms.View.Details
        Me.lsvListView.Visible = False
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Width = 560
        '
        'treTreeView
        '
        Me.treTreeView.ImageIndex = -1
        Me.treTreeView.Location = New System.Drawing.Point(0, 63)
        Me.treTreeView.Name = "treTreeView"
        Me.treTreeView.SelectedImageIndex = -1
        Me.treTreeView.Size = New System.Drawing.Size(560, 168)
        Me.treTreeView.TabIndex = 26
        '
        'tbcParameters
        '
        Me.tbcParameters.Controls.Add(Me.TabPage1)
        Me.tbcParameters.Location = New System.Drawing.Point(0, 63)
        Me.tbcParameters.Name = "tbcParameters"
        Me.tbcParameters.SelectedIndex = 0
        Me.tbcParameters.Size = New System.Drawing.Size(560, 168)
        Me.tbcParameters.TabIndex = 27
        Me.tbcParameters.Visible = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmbPar1)
        Me.TabPage1.Controls.Add(Me.lblParNam1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(552, 142)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Parameter 1"
        '
        'cmbPar1
        '
        Me.cmbPar1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPar1.Location = New System.Drawing.Point(144, 40)
        Me.cmbPar1.Name = "cmbPar1"
        Me.cmbPar1.Size = New System.Drawing.Size(184, 21)
        Me.cmbPar1.TabIndex = 1
        '
        'lblParNam1
        '
        Me.lblParNam1.Location = New System.Drawing.Point(16, 40)
        Me.lblParNam1.Name = "lblParNam1"
        Me.lblParNam1.Size = New System.Drawing.Size(128, 24)
        Me.lblParNam1.TabIndex = 0
        Me.lblParNam1.Text = "Parameter Name"
        '
        'BExCWFormCommandWizard
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(560, 389)
        Me.Controls.Add(Me.tbcParameters)
        Me.Controls.Add(Me.treTreeView)
        Me.Controls.Add(Me.lsvListView)
        Me.Controls.Add(Me.lblHelpPanel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDescriptionPanel)
        Me.Controls.Add(Me.btnNext)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(566, 414)
        Me.Name = "BExCWFormCommandWizard"
        Me.Text = "Step 1 : Create a new command"
        Me.tbcParameters.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
