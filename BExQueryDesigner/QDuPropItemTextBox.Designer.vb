Partial Friend Class QDuPropItemTextBox

	'Overrides dispose so that you can clean up properties you created.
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

	Protected WithEvents oEdit As System.Windows.Forms.TextBox
	Friend WithEvents oClientPanel As QDiPanel
	Friend WithEvents oButtonVariable As QDuButtonVariable
	Friend WithEvents oButtonF4 As QDiButtonCommand

	'Do not modify the following code, 
	'you can change it in the Windows Form Designer.
	<DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.oEdit = New System.Windows.Forms.TextBox()
		Me.oClientPanel = New QDiPanel()
		Me.oButtonVariable = New QDuButtonVariable()
		Me.oButtonF4 = New QDiButtonCommand()
		CType(Me.oDefault, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.oClientPanel.SuspendLayout()
		CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'oLabel
		'
		Me.oLabel.BackColor = System.Drawing.Color.Transparent
		Me.oLabel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
		'
		'oDefault
		'
		Me.oDefault.BackColor = System.Drawing.Color.Transparent
		Me.oDefault.UseVisualStyleBackColor = False
		'
		'oEdit
		'
		Me.oEdit.AcceptsReturn = True
		Me.oEdit.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
		Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.oEdit.Location = New System.Drawing.Point(0, 0)
		Me.oEdit.Name = "oEdit"
		Me.oEdit.Size = New System.Drawing.Size(184, 20)
		Me.oEdit.TabIndex = 0
		'
		'oClientPanel
		'
		Me.oClientPanel.Controls.Add(Me.oButtonVariable)
		Me.oClientPanel.Controls.Add(Me.oButtonF4)
		Me.oClientPanel.Controls.Add(Me.oEdit)
		Me.oClientPanel.Location = New System.Drawing.Point(0, 13)
		Me.oClientPanel.Name = "oClientPanel"
		Me.oClientPanel.Size = New System.Drawing.Size(216, 21)
		Me.oClientPanel.TabIndex = 6
		'
		'oButtonVariable
		'
		Me.oButtonVariable.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.oButtonVariable.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me.oButtonVariable.ComboEditBackColor = System.Drawing.Color.Empty
		Me.oButtonVariable.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.oButtonVariable.IsMouseDown = False
		Me.oButtonVariable.Location = New System.Drawing.Point(184, 0)
		Me.oButtonVariable.Name = "oButtonVariable"
		Me.oButtonVariable.TabIndex = 2
		'
		'oButtonF4
		'
		Me.oButtonF4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.oButtonF4.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2003
		Me.oButtonF4.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
		Me.oButtonF4.ComboEditBackColor = System.Drawing.Color.Empty
		Me.oButtonF4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.oButtonF4.IsMouseDown = False
		Me.oButtonF4.Location = New System.Drawing.Point(190, 0)
		Me.oButtonF4.Name = "oButtonF4"
		Me.oButtonF4.PresentationStyle = QDiButtonCommand.Presentation.Text
		Me.oButtonF4.Size = New System.Drawing.Size(25, 20)
		Me.oButtonF4.TabIndex = 1
		Me.oButtonF4.Text = "F4"
		Me.oButtonF4.UseVisualStyle = True
		Me.oButtonF4.Visible = False
		'
		'QDuPropItemTextBox
		'
		Me.Controls.Add(Me.oClientPanel)
		Me.Name = "QDuPropItemTextBox"
		Me.Padding = New System.Windows.Forms.Padding(0, 0, 0, 0)
		Me.Size = New System.Drawing.Size(216, 51)
		Me.Controls.SetChildIndex(Me.oDefault, 0)
		Me.Controls.SetChildIndex(Me.oClientPanel, 0)
		Me.Controls.SetChildIndex(Me.oLabel, 0)
		CType(Me.oDefault, System.ComponentModel.ISupportInitialize).EndInit()
		Me.oClientPanel.ResumeLayout(False)
		Me.oClientPanel.PerformLayout()
		CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
