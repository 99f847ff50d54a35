Partial Friend Class QDfHostControl

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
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

    Friend WithEvents QDiPanel1 As dramevel.bi.et.QueryDesigner.QDiPanel
    Friend WithEvents oButtonOK As System.Windows.Forms.Button
    Friend WithEvents oButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.QDiPanel1 = New dramevel.bi.et.QueryDesigner.QDiPanel()
        Me.oButtonOK = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.oButtonCancel = New System.Windows.Forms.Button()
        Me.QDiPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'QDiPanel1
        '
        Me.QDiPanel1.Controls.Add(Me.oButtonOK)
        Me.QDiPanel1.Controls.Add(Me.Panel1)
        Me.QDiPanel1.Controls.Add(Me.oButtonCancel)
        Me.QDiPanel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.QDiPanel1.Location = New System.Drawing.Point(0, 291)
        Me.QDiPanel1.Name = "QDiPanel1"
        Me.QDiPanel1.Padding = New System.Windows.Forms.Padding(8)
        Me.QDiPanel1.Size = New System.Drawing.Size(536, 40)
        Me.QDiPanel1.TabIndex = 0
        '
        'oButtonOK
        '
        Me.oButtonOK.Dock = System.Windows.Forms.DockStyle.Right
        Me.oButtonOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oButtonOK.Location = New System.Drawing.Point(344, 8)
        Me.oButtonOK.Name = "oButtonOK"
        Me.oButtonOK.Size = New System.Drawing.Size(88, 24)
        Me.oButtonOK.TabIndex = 0
        Me.oButtonOK.Text = "OK"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(432, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(8, 24)
        Me.Panel1.TabIndex = 2
        '
        'oButtonCancel
        '
        Me.oButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oButtonCancel.Dock = System.Windows.Forms.DockStyle.Right
        Me.oButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oButtonCancel.Location = New System.Drawing.Point(440, 8)
        Me.oButtonCancel.Name = "oButtonCancel"
        Me.oButtonCancel.Size = New System.Drawing.Size(88, 24)
        Me.oButtonCancel.TabIndex = 1
        Me.oButtonCancel.Text = "Cancel"
        '
        'QDfHostControl
        '
        Me.AcceptButton = Me.oButtonOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oButtonCancel
        Me.ClientSize = New System.Drawing.Size(536, 331)
        Me.Controls.Add(Me.QDiPanel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "QDfHostControl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Control host window"
        Me.QDiPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
