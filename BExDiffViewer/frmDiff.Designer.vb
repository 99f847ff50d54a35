Partial Class frmDiff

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents ocxDiff As dramevel.bi.et.common.BExDiffViewer.ctlView3Diff
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ocxDiff = New dramevel.bi.et.common.BExDiffViewer.ctlView3Diff
        Me.SuspendLayout()
        '
        'ocxDiff
        '
        Me.ocxDiff.Location = New System.Drawing.Point(264, 80)
        Me.ocxDiff.Name = "Label1"
        Me.ocxDiff.Size = New System.Drawing.Size(80, 80)
        Me.ocxDiff.TabIndex = 0
        Me.ocxDiff.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxDiff.Text = "Label1"
        '
        'frmDiff
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(384, 273)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.ocxDiff})
        Me.Name = "frmDiff"
        Me.Text = "frmDiff"
        Me.ResumeLayout(False)

    End Sub

End Class
