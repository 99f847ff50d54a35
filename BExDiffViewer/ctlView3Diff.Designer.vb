Partial Class ctlView3Diff

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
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
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbtDelta As System.Windows.Forms.RadioButton
    Friend WithEvents rbtAll As System.Windows.Forms.RadioButton
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents cmbDiff As System.Windows.Forms.ComboBox
    Friend WithEvents ctlDiff As dramevel.bi.et.common.BExDiffViewer.CtlDiff
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Button1 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbDiff = New System.Windows.Forms.ComboBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.rbtAll = New System.Windows.Forms.RadioButton
        Me.rbtDelta = New System.Windows.Forms.RadioButton
        Me.ctlDiff = New dramevel.bi.et.common.BExDiffViewer.CtlDiff
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button1.Location = New System.Drawing.Point(264, 0)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(80, 24)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "Accept"
        '
        'Panel1
        '
        Me.Panel1.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmbDiff, Me.Button2, Me.Button1, Me.rbtAll, Me.rbtDelta})
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 241)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(440, 32)
        Me.Panel1.TabIndex = 1
        '
        'cmbDiff
        '
        Me.cmbDiff.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbDiff.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDiff.Items.AddRange(New Object() {"Edited <> Parsed", "Edited <> Original", "Original <>  Parsed"})
        Me.cmbDiff.Location = New System.Drawing.Point(112, 8)
        Me.cmbDiff.Name = "cmbDiff"
        Me.cmbDiff.Size = New System.Drawing.Size(136, 21)
        Me.cmbDiff.TabIndex = 2
        '
        'Button2
        '
        Me.Button2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button2.Location = New System.Drawing.Point(352, 0)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(80, 24)
        Me.Button2.TabIndex = 1
        Me.Button2.Text = "Reject"
        '
        'rbtAll
        '
        Me.rbtAll.Checked = True
        Me.rbtAll.Location = New System.Drawing.Point(64, 8)
        Me.rbtAll.Name = "rbtAll"
        Me.rbtAll.TabIndex = 0
        Me.rbtAll.TabStop = True
        Me.rbtAll.Text = "All"
        '
        'rbtDelta
        '
        Me.rbtDelta.Location = New System.Drawing.Point(8, 8)
        Me.rbtDelta.Name = "rbtDelta"
        Me.rbtDelta.TabIndex = 1
        Me.rbtDelta.Text = "Delta"
        '
        'ctlDiff
        '
        Me.ctlDiff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ctlDiff.Name = "ctlDiff"
        Me.ctlDiff.Size = New System.Drawing.Size(440, 241)
        Me.ctlDiff.TabIndex = 0
        '
        'ctlView3Diff
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ctlDiff, Me.Panel1})
        Me.Name = "ctlView3Diff"
        Me.Size = New System.Drawing.Size(440, 273)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
