Partial Friend Class QDfHierarchySelect

#Region " Windows Form Designer generated code "

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oOk As System.Windows.Forms.Button
    Friend WithEvents oCancel As System.Windows.Forms.Button
    Friend WithEvents oName As System.Windows.Forms.TextBox
    Friend WithEvents oLabelName As System.Windows.Forms.Label
    Friend WithEvents oLabelVersion As System.Windows.Forms.Label
    Friend WithEvents oVersion As System.Windows.Forms.TextBox
    Friend WithEvents oLabelDateTo As System.Windows.Forms.Label
    Friend WithEvents oDateTo As System.Windows.Forms.TextBox
    Friend WithEvents oLabelTHJT As System.Windows.Forms.Label
    Friend WithEvents oTHJT As System.Windows.Forms.TextBox

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub


    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oName = New System.Windows.Forms.TextBox()
        Me.oLabelName = New System.Windows.Forms.Label()
        Me.oOk = New System.Windows.Forms.Button()
        Me.oCancel = New System.Windows.Forms.Button()
        Me.oLabelVersion = New System.Windows.Forms.Label()
        Me.oVersion = New System.Windows.Forms.TextBox()
        Me.oLabelDateTo = New System.Windows.Forms.Label()
        Me.oDateTo = New System.Windows.Forms.TextBox()
        Me.oLabelTHJT = New System.Windows.Forms.Label()
        Me.oTHJT = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'oName
        '
        Me.oName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oName.Location = New System.Drawing.Point(88, 12)
        Me.oName.Name = "oName"
        Me.oName.Size = New System.Drawing.Size(288, 20)
        Me.oName.TabIndex = 0
        '
        'oLabelName
        '
        Me.oLabelName.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oLabelName.Location = New System.Drawing.Point(16, 12)
        Me.oLabelName.Name = "oLabelName"
        Me.oLabelName.Size = New System.Drawing.Size(64, 23)
        Me.oLabelName.TabIndex = 1
        Me.oLabelName.Text = "Name"
        Me.oLabelName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oOk
        '
        Me.oOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.oOk.Location = New System.Drawing.Point(224, 140)
        Me.oOk.Name = "oOk"
        Me.oOk.Size = New System.Drawing.Size(75, 23)
        Me.oOk.TabIndex = 2
        Me.oOk.Text = "OK"
        '
        'oCancel
        '
        Me.oCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oCancel.Location = New System.Drawing.Point(304, 140)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.Size = New System.Drawing.Size(75, 23)
        Me.oCancel.TabIndex = 3
        Me.oCancel.Text = "Cancel"
        '
        'oLabelVersion
        '
        Me.oLabelVersion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oLabelVersion.Location = New System.Drawing.Point(16, 44)
        Me.oLabelVersion.Name = "oLabelVersion"
        Me.oLabelVersion.Size = New System.Drawing.Size(64, 23)
        Me.oLabelVersion.TabIndex = 5
        Me.oLabelVersion.Text = "Version"
        Me.oLabelVersion.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oVersion
        '
        Me.oVersion.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oVersion.Location = New System.Drawing.Point(88, 44)
        Me.oVersion.Name = "oVersion"
        Me.oVersion.Size = New System.Drawing.Size(288, 20)
        Me.oVersion.TabIndex = 4
        '
        'oLabelDateTo
        '
        Me.oLabelDateTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oLabelDateTo.Location = New System.Drawing.Point(16, 76)
        Me.oLabelDateTo.Name = "oLabelDateTo"
        Me.oLabelDateTo.Size = New System.Drawing.Size(64, 23)
        Me.oLabelDateTo.TabIndex = 7
        Me.oLabelDateTo.Text = "DateTo"
        Me.oLabelDateTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oDateTo
        '
        Me.oDateTo.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oDateTo.Location = New System.Drawing.Point(88, 76)
        Me.oDateTo.Name = "oDateTo"
        Me.oDateTo.Size = New System.Drawing.Size(288, 20)
        Me.oDateTo.TabIndex = 6
        '
        'oLabelTHJT
        '
        Me.oLabelTHJT.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oLabelTHJT.Location = New System.Drawing.Point(16, 108)
        Me.oLabelTHJT.Name = "oLabelTHJT"
        Me.oLabelTHJT.Size = New System.Drawing.Size(64, 23)
        Me.oLabelTHJT.TabIndex = 7
        Me.oLabelTHJT.Text = "Retrieve date from data according to"
        Me.oLabelTHJT.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oTHJT
        '
        Me.oTHJT.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.oTHJT.Location = New System.Drawing.Point(88, 108)
        Me.oTHJT.Name = "oTHJT"
        Me.oTHJT.Size = New System.Drawing.Size(288, 20)
        Me.oTHJT.TabIndex = 6
        '
        'QDfHierarchySelect
        '
        Me.AcceptButton = Me.oOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oCancel
        Me.ClientSize = New System.Drawing.Size(394, 176)
        Me.Controls.Add(Me.oLabelTHJT)
        Me.Controls.Add(Me.oTHJT)
        Me.Controls.Add(Me.oLabelDateTo)
        Me.Controls.Add(Me.oDateTo)
        Me.Controls.Add(Me.oLabelVersion)
        Me.Controls.Add(Me.oVersion)
        Me.Controls.Add(Me.oCancel)
        Me.Controls.Add(Me.oOk)
        Me.Controls.Add(Me.oLabelName)
        Me.Controls.Add(Me.oName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QDfHierarchySelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Hierarchy"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

#End Region

End Class
