Partial Class BExCWFormCommandOverview
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lsvListView As System.Windows.Forms.ListView
    Friend WithEvents lblDescriptionPanel As System.Windows.Forms.Label
    Friend WithEvents lblHelpPanel As System.Windows.Forms.Label
    Friend WithEvents btnDeleteCmd As System.Windows.Forms.Button
    Friend WithEvents btnEditCmd As System.Windows.Forms.Button
    Friend WithEvents btnNewCmd As System.Windows.Forms.Button
    Friend WithEvents colCommandList As System.Windows.Forms.ColumnHeader
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents chkUseRanges As System.Windows.Forms.CheckBox
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExCWFormCommandOverview))
        Me.btnDeleteCmd = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.btnEditCmd = New System.Windows.Forms.Button()
        Me.lblDescriptionPanel = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.lblHelpPanel = New System.Windows.Forms.Label()
        Me.lsvListView = New System.Windows.Forms.ListView()
        Me.colCommandList = New System.Windows.Forms.ColumnHeader()
        Me.btnNewCmd = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.chkUseRanges = New System.Windows.Forms.CheckBox()
        Me.btnUp = New System.Windows.Forms.Button()
        Me.btnDown = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnDeleteCmd
        '
        Me.btnDeleteCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeleteCmd.Enabled = False
        Me.btnDeleteCmd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDeleteCmd.Location = New System.Drawing.Point(248, 359)
        Me.btnDeleteCmd.Name = "btnDeleteCmd"
        Me.btnDeleteCmd.Size = New System.Drawing.Size(96, 24)
        Me.btnDeleteCmd.TabIndex = 14
        Me.btnDeleteCmd.Text = "Delete Command"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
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
        'btnEditCmd
        '
        Me.btnEditCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEditCmd.Enabled = False
        Me.btnEditCmd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnEditCmd.Location = New System.Drawing.Point(152, 359)
        Me.btnEditCmd.Name = "btnEditCmd"
        Me.btnEditCmd.Size = New System.Drawing.Size(88, 24)
        Me.btnEditCmd.TabIndex = 21
        Me.btnEditCmd.Text = "Edit Command"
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
        Me.lblDescriptionPanel.Text = "Choose the command to work on:"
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
        Me.lblHelpPanel.Size = New System.Drawing.Size(560, 66)
        Me.lblHelpPanel.TabIndex = 24
        Me.lblHelpPanel.Text = "To Edit or Delete a command, please choose one command."
        '
        'lsvListView
        '
        Me.lsvListView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCommandList})
        Me.lsvListView.Location = New System.Drawing.Point(0, 63)
        Me.lsvListView.MultiSelect = False
        Me.lsvListView.Name = "lsvListView"
        Me.lsvListView.Size = New System.Drawing.Size(520, 168)
        Me.lsvListView.TabIndex = 25
        Me.lsvListView.View = System.Windows.Forms.View.Details
        '
        'colCommandList
        '
        Me.colCommandList.Text = "List Of Commands"
        Me.colCommandList.Width = 516
        '
        'btnNewCmd
        '
        Me.btnNewCmd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNewCmd.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnNewCmd.Location = New System.Drawing.Point(56, 360)
        Me.btnNewCmd.Name = "btnNewCmd"
        Me.btnNewCmd.Size = New System.Drawing.Size(88, 24)
        Me.btnNewCmd.TabIndex = 26
        Me.btnNewCmd.Text = "New Command"
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(353, 360)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(88, 24)
        Me.btnOk.TabIndex = 27
        Me.btnOk.Text = "OK"
        '
        'chkUseRanges
        '
        Me.chkUseRanges.Location = New System.Drawing.Point(8, 312)
        Me.chkUseRanges.Name = "chkUseRanges"
        Me.chkUseRanges.Size = New System.Drawing.Size(320, 24)
        Me.chkUseRanges.TabIndex = 28
        Me.chkUseRanges.Text = "Use Ranges for Command Values"
        '
        'btnUp
        '
        Me.btnUp.Location = New System.Drawing.Point(528, 96)
        Me.btnUp.Name = "btnUp"
        Me.btnUp.Size = New System.Drawing.Size(24, 32)
        Me.btnUp.TabIndex = 29
        Me.btnUp.Text = "^"
        '
        'btnDown
        '
        Me.btnDown.Location = New System.Drawing.Point(528, 152)
        Me.btnDown.Name = "btnDown"
        Me.btnDown.Size = New System.Drawing.Size(24, 32)
        Me.btnDown.TabIndex = 30
        Me.btnDown.Text = "V"
        '
        'BExCWFormCommandOverview
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(560, 389)
        Me.Controls.Add(Me.btnDown)
        Me.Controls.Add(Me.btnUp)
        Me.Controls.Add(Me.chkUseRanges)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnNewCmd)
        Me.Controls.Add(Me.lsvListView)
        Me.Controls.Add(Me.lblHelpPanel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnEditCmd)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblDescriptionPanel)
        Me.Controls.Add(Me.btnDeleteCmd)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(566, 414)
        Me.Name = "BExCWFormCommandOverview"
        Me.Text = "List of Commands"
        Me.ResumeLayout(False)

    End Sub

End Class
