Partial Class QDfSave
    Inherits QDfForm

    'Overrides dispose so that we release resource properly (clean up)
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
    Private WithEvents oLabelText As System.Windows.Forms.Label
    Private WithEvents oTextBoxText As System.Windows.Forms.TextBox
    Private WithEvents oLabelName As System.Windows.Forms.Label
    Private WithEvents oTextBoxName As System.Windows.Forms.TextBox
    Private WithEvents oButtonCancel As System.Windows.Forms.Button
    Private WithEvents oButtonOk As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oLabelText = New System.Windows.Forms.Label
        Me.oTextBoxText = New System.Windows.Forms.TextBox
        Me.oLabelName = New System.Windows.Forms.Label
        Me.oTextBoxName = New System.Windows.Forms.TextBox
        Me.oButtonCancel = New System.Windows.Forms.Button
        Me.oButtonOk = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'oLabelText
        '
        Me.oLabelText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oLabelText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oLabelText.Location = New System.Drawing.Point(8, 8)
        Me.oLabelText.Name = "oLabelText"
        Me.oLabelText.Size = New System.Drawing.Size(277, 16)
        Me.oLabelText.TabIndex = 0
        Me.oLabelText.Text = "Text"
        '
        'oTextBoxText
        '
        Me.oTextBoxText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxText.Location = New System.Drawing.Point(8, 24)
        Me.oTextBoxText.MaxLength = 60
        Me.oTextBoxText.Name = "oTextBoxText"
        Me.oTextBoxText.Size = New System.Drawing.Size(277, 20)
        Me.oTextBoxText.TabIndex = 1
        Me.oTextBoxText.Text = "012345678901234567890123456789012345678901234567890123456789"
        '
        'oLabelName
        '
        Me.oLabelName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oLabelName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oLabelName.Location = New System.Drawing.Point(8, 56)
        Me.oLabelName.Name = "oLabelName"
        Me.oLabelName.Size = New System.Drawing.Size(277, 16)
        Me.oLabelName.TabIndex = 2
        Me.oLabelName.Text = "Technical name"
        '
        'oTextBoxName
        '
        Me.oTextBoxName.Location = New System.Drawing.Point(8, 72)
        Me.oTextBoxName.MaxLength = 30
        Me.oTextBoxName.Name = "oTextBoxName"
        Me.oTextBoxName.Size = New System.Drawing.Size(192, 20)
        Me.oTextBoxName.TabIndex = 3
        Me.oTextBoxName.Text = "012345678901234567890123456789"
        '
        'oButtonCancel
        '
        Me.oButtonCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oButtonCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oButtonCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oButtonCancel.Location = New System.Drawing.Point(210, 106)
        Me.oButtonCancel.Name = "oButtonCancel"
        Me.oButtonCancel.Size = New System.Drawing.Size(75, 23)
        Me.oButtonCancel.TabIndex = 5
        Me.oButtonCancel.Text = "Cancel"
        '
        'oButtonOk
        '
        Me.oButtonOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oButtonOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oButtonOk.Location = New System.Drawing.Point(125, 106)
        Me.oButtonOk.Name = "oButtonOk"
        Me.oButtonOk.Size = New System.Drawing.Size(75, 23)
        Me.oButtonOk.TabIndex = 4
        Me.oButtonOk.Text = "OK"
        '
        'QDfSave
        '
        Me.AcceptButton = Me.oButtonOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oButtonCancel
        Me.ClientSize = New System.Drawing.Size(293, 136)
        Me.Controls.Add(Me.oButtonOk)
        Me.Controls.Add(Me.oButtonCancel)
        Me.Controls.Add(Me.oTextBoxName)
        Me.Controls.Add(Me.oTextBoxText)
        Me.Controls.Add(Me.oLabelName)
        Me.Controls.Add(Me.oLabelText)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(450, 170)
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(216, 170)
        Me.Name = "QDfSave"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
