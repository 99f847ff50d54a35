Namespace BExSB
Partial Class FrmBExPrompt

    Friend WithEvents txtMessage As System.Windows.Forms.TextBox
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pctIcon As System.Windows.Forms.PictureBox
    Friend WithEvents pnlButtons As System.Windows.Forms.Panel
    Friend WithEvents pnlScrollContent As System.Windows.Forms.Panel
    Friend WithEvents btnOne As System.Windows.Forms.Button
    Friend WithEvents btnTwo As System.Windows.Forms.Button
    Friend WithEvents btnThree As System.Windows.Forms.Button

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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmBExPrompt))
        Me.txtMessage = New System.Windows.Forms.TextBox
        Me.btnYes = New System.Windows.Forms.Button
        Me.btnNo = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.pctIcon = New System.Windows.Forms.PictureBox
        Me.pnlButtons = New System.Windows.Forms.Panel
        Me.btnOne = New System.Windows.Forms.Button
        Me.btnTwo = New System.Windows.Forms.Button
        Me.btnThree = New System.Windows.Forms.Button
        Me.pnlScrollContent = New System.Windows.Forms.Panel
        Me.pnlButtons.SuspendLayout()
        Me.pnlScrollContent.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtMessage
        '
        Me.txtMessage.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtMessage.BackColor = System.Drawing.SystemColors.Window
        Me.txtMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMessage.Location = New System.Drawing.Point(5, 5)
        Me.txtMessage.Multiline = True
        Me.txtMessage.Name = "txtMessage"
        Me.txtMessage.ReadOnly = True
        Me.txtMessage.Size = New System.Drawing.Size(505, 90)
        Me.txtMessage.TabIndex = 10010
        Me.txtMessage.Text = "txtMessage"
        '
        'btnYes
        '
        Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYes.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnYes.Location = New System.Drawing.Point(390, 10)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(90, 22)
        Me.btnYes.TabIndex = 90120
        Me.btnYes.Text = "2"
        '
        'btnNo
        '
        Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnNo.Location = New System.Drawing.Point(490, 10)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(90, 22)
        Me.btnNo.TabIndex = 90030
        Me.btnNo.Text = "3"
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHelp.Location = New System.Drawing.Point(10, 10)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(90, 22)
        Me.btnHelp.TabIndex = 90010
        Me.btnHelp.Text = "Help"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(490, 10)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 22)
        Me.btnCancel.TabIndex = 90040
        Me.btnCancel.Text = "&Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnOK.Location = New System.Drawing.Point(490, 10)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 22)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "&OK"
        '
        'pctIcon
        '
        Me.pctIcon.BackColor = System.Drawing.SystemColors.Window
        Me.pctIcon.Location = New System.Drawing.Point(15, 10)
        Me.pctIcon.Name = "pctIcon"
        Me.pctIcon.Size = New System.Drawing.Size(32, 32)
        Me.pctIcon.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pctIcon.TabIndex = 7
        Me.pctIcon.TabStop = False
        '
        'pnlButtons
        '
        Me.pnlButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlButtons.BackColor = System.Drawing.SystemColors.Control
        Me.pnlButtons.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlButtons.Controls.Add(Me.btnYes)
        Me.pnlButtons.Controls.Add(Me.btnNo)
        Me.pnlButtons.Controls.Add(Me.btnHelp)
        Me.pnlButtons.Controls.Add(Me.btnCancel)
        Me.pnlButtons.Controls.Add(Me.btnOK)
        Me.pnlButtons.Controls.Add(Me.btnOne)
        Me.pnlButtons.Controls.Add(Me.btnTwo)
        Me.pnlButtons.Controls.Add(Me.btnThree)
        Me.pnlButtons.Location = New System.Drawing.Point(-1, 120)
        Me.pnlButtons.Name = "pnlButtons"
        Me.pnlButtons.Size = New System.Drawing.Size(594, 45)
        Me.pnlButtons.TabIndex = 8
        '
        'btnOne
        '
        Me.btnOne.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOne.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnOne.Location = New System.Drawing.Point(290, 10)
        Me.btnOne.Name = "btnOne"
        Me.btnOne.Size = New System.Drawing.Size(90, 22)
        Me.btnOne.TabIndex = 90110
        Me.btnOne.Text = "1"
        '
        'btnTwo
        '
        Me.btnTwo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTwo.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnTwo.Location = New System.Drawing.Point(390, 10)
        Me.btnTwo.Name = "btnTwo"
        Me.btnTwo.Size = New System.Drawing.Size(90, 22)
        Me.btnTwo.TabIndex = 90020
        Me.btnTwo.Text = "&Yes"
        '
        'btnThree
        '
        Me.btnThree.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnThree.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.btnThree.Location = New System.Drawing.Point(490, 10)
        Me.btnThree.Name = "btnThree"
        Me.btnThree.Size = New System.Drawing.Size(90, 22)
        Me.btnThree.TabIndex = 90020
        Me.btnThree.Text = "&Yes"
        '
        'pnlScrollContent
        '
        Me.pnlScrollContent.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlScrollContent.AutoScroll = True
        Me.pnlScrollContent.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlScrollContent.Controls.Add(Me.txtMessage)
        Me.pnlScrollContent.Location = New System.Drawing.Point(60, 10)
        Me.pnlScrollContent.Name = "pnlScrollContent"
        Me.pnlScrollContent.Size = New System.Drawing.Size(515, 100)
        Me.pnlScrollContent.TabIndex = 9
        '
        'FrmBExPrompt
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.ClientSize = New System.Drawing.Size(592, 161)
        Me.Controls.Add(Me.pnlScrollContent)
        Me.Controls.Add(Me.pctIcon)
        Me.Controls.Add(Me.pnlButtons)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmBExPrompt"
        Me.Text = "Status Message"
        Me.pnlButtons.ResumeLayout(False)
        Me.pnlScrollContent.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
