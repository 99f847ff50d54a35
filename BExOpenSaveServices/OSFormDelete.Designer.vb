Partial Class OSFormDelete
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer"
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
       Friend WithEvents pnlButtons As System.Windows.Forms.Panel
       Friend WithEvents btnCancel As System.Windows.Forms.Button
       Friend WithEvents btnOK As System.Windows.Forms.Button
       Friend WithEvents lblCaption As System.Windows.Forms.Label
       Friend WithEvents picWarning As System.Windows.Forms.PictureBox
       Friend WithEvents rdbDeleteReference As System.Windows.Forms.RadioButton
       Friend WithEvents rdbDeleteObject As System.Windows.Forms.RadioButton
       <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OSFormDelete))
           Me.pnlButtons = New System.Windows.Forms.Panel
           Me.btnCancel = New System.Windows.Forms.Button
           Me.btnOK = New System.Windows.Forms.Button
           Me.lblCaption = New System.Windows.Forms.Label
           Me.picWarning = New System.Windows.Forms.PictureBox
           Me.rdbDeleteReference = New System.Windows.Forms.RadioButton
           Me.rdbDeleteObject = New System.Windows.Forms.RadioButton
           Me.pnlButtons.SuspendLayout()
           Me.SuspendLayout()
           '
           'pnlButtons
           '
           Me.pnlButtons.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.pnlButtons.Controls.Add(Me.btnCancel)
           Me.pnlButtons.Controls.Add(Me.btnOK)
           Me.pnlButtons.Location = New System.Drawing.Point(8, 154)
           Me.pnlButtons.Name = "pnlButtons"
           Me.pnlButtons.Size = New System.Drawing.Size(332, 24)
           Me.pnlButtons.TabIndex = 3
           '
           'btnCancel
           '
           Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.btnCancel.Location = New System.Drawing.Point(170, 1)
           Me.btnCancel.Name = "btnCancel"
           Me.btnCancel.Size = New System.Drawing.Size(94, 22)
           Me.btnCancel.TabIndex = 5
           Me.btnCancel.Text = "Cancel"
           '
           'btnOK
           '
           Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.btnOK.Location = New System.Drawing.Point(66, 1)
           Me.btnOK.Name = "btnOK"
           Me.btnOK.Size = New System.Drawing.Size(94, 22)
           Me.btnOK.TabIndex = 4
           Me.btnOK.Text = "OK"
           '
           'lblCaption
           '
           Me.lblCaption.Location = New System.Drawing.Point(64, 16)
           Me.lblCaption.Name = "lblCaption"
           Me.lblCaption.Size = New System.Drawing.Size(272, 32)
           Me.lblCaption.TabIndex = 4
           Me.lblCaption.Text = "What do you want to delete?"
           '
           'picWarning
           '
           Me.picWarning.BackColor = System.Drawing.SystemColors.Control
           Me.picWarning.Image = CType(resources.GetObject("picWarning.Image"), System.Drawing.Image)
           Me.picWarning.Location = New System.Drawing.Point(16, 16)
           Me.picWarning.Name = "picWarning"
           Me.picWarning.Size = New System.Drawing.Size(32, 32)
           Me.picWarning.TabIndex = 5
           Me.picWarning.TabStop = False
           '
           'rdbDeleteReference
           '
           Me.rdbDeleteReference.Checked = True
           Me.rdbDeleteReference.Location = New System.Drawing.Point(40, 56)
           Me.rdbDeleteReference.Name = "rdbDeleteReference"
           Me.rdbDeleteReference.Size = New System.Drawing.Size(296, 40)
           Me.rdbDeleteReference.TabIndex = 6
           Me.rdbDeleteReference.TabStop = True
           Me.rdbDeleteReference.Text = "Delete the reference to 'xyz' from this view"
           '
           'rdbDeleteObject
           '
           Me.rdbDeleteObject.Location = New System.Drawing.Point(40, 105)
           Me.rdbDeleteObject.Name = "rdbDeleteObject"
           Me.rdbDeleteObject.Size = New System.Drawing.Size(296, 40)
           Me.rdbDeleteObject.TabIndex = 7
           Me.rdbDeleteObject.Text = "Delete 'xyz' permanently with all references"
           '
           'OSFormDelete
           '
           Me.AcceptButton = Me.btnOK
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.BackColor = System.Drawing.SystemColors.Control
           Me.CancelButton = Me.btnCancel
           Me.ClientSize = New System.Drawing.Size(344, 182)
           Me.Controls.Add(Me.rdbDeleteObject)
           Me.Controls.Add(Me.rdbDeleteReference)
           Me.Controls.Add(Me.picWarning)
           Me.Controls.Add(Me.lblCaption)
           Me.Controls.Add(Me.pnlButtons)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
           Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "OSFormDelete"
           Me.Text = "OSFormDelete"
           Me.pnlButtons.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub
#End Region
   End Class
