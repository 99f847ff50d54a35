Partial Class SelUIFormVariableOffset
  Inherits System.Windows.Forms.Form

  'Form overrides dispose to clean up the component list.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not (components Is Nothing) Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Friend WithEvents lblVarName As System.Windows.Forms.Label
  Friend WithEvents lblVarNameValue As System.Windows.Forms.Label
  Friend WithEvents lblVarDescription As System.Windows.Forms.Label
  Friend WithEvents lblVarDescriptionValue As System.Windows.Forms.Label
  Friend WithEvents lblVarOffset As System.Windows.Forms.Label
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents grpVarOffset As System.Windows.Forms.GroupBox
  Friend WithEvents ttVarOffset As System.Windows.Forms.ToolTip
  Friend WithEvents hlpVariableOffset As System.Windows.Forms.HelpProvider
  Friend WithEvents nudOffSetValue As System.Windows.Forms.NumericUpDown
  'Required by the Windows Form Designer
  Private components As System.ComponentModel.IContainer

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
  <DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelUIFormVariableOffset))
    Me.lblVarName = New System.Windows.Forms.Label
    Me.lblVarNameValue = New System.Windows.Forms.Label
    Me.lblVarDescription = New System.Windows.Forms.Label
    Me.lblVarDescriptionValue = New System.Windows.Forms.Label
    Me.lblVarOffset = New System.Windows.Forms.Label
    Me.btnCancel = New System.Windows.Forms.Button
    Me.btnOK = New System.Windows.Forms.Button
    Me.grpVarOffset = New System.Windows.Forms.GroupBox
    Me.ttVarOffset = New System.Windows.Forms.ToolTip(Me.components)
    Me.hlpVariableOffset = New System.Windows.Forms.HelpProvider
    Me.nudOffSetValue = New System.Windows.Forms.NumericUpDown
    Me.grpVarOffset.SuspendLayout()
    CType(Me.nudOffSetValue, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'lblVarName
    '
    Me.lblVarName.AutoSize = True
    Me.lblVarName.Location = New System.Drawing.Point(16, 20)
    Me.lblVarName.Name = "lblVarName"
    Me.lblVarName.Size = New System.Drawing.Size(79, 16)
    Me.lblVarName.TabIndex = 0
    Me.lblVarName.Text = "Variable Name"
    '
    'lblVarNameValue
    '
    Me.lblVarNameValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblVarNameValue.AutoSize = True
    Me.lblVarNameValue.Location = New System.Drawing.Point(136, 20)
    Me.lblVarNameValue.Name = "lblVarNameValue"
    Me.lblVarNameValue.Size = New System.Drawing.Size(0, 16)
    Me.lblVarNameValue.TabIndex = 1
    '
    'lblVarDescription
    '
    Me.lblVarDescription.AutoSize = True
    Me.lblVarDescription.Location = New System.Drawing.Point(16, 48)
    Me.lblVarDescription.Name = "lblVarDescription"
    Me.lblVarDescription.Size = New System.Drawing.Size(106, 16)
    Me.lblVarDescription.TabIndex = 2
    Me.lblVarDescription.Text = "Variable Description"
    '
    'lblVarDescriptionValue
    '
    Me.lblVarDescriptionValue.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblVarDescriptionValue.AutoSize = True
    Me.lblVarDescriptionValue.Location = New System.Drawing.Point(136, 48)
    Me.lblVarDescriptionValue.Name = "lblVarDescriptionValue"
    Me.lblVarDescriptionValue.Size = New System.Drawing.Size(0, 16)
    Me.lblVarDescriptionValue.TabIndex = 3
    '
    'lblVarOffset
    '
    Me.lblVarOffset.AutoSize = True
    Me.lblVarOffset.Location = New System.Drawing.Point(16, 76)
    Me.lblVarOffset.Name = "lblVarOffset"
    Me.lblVarOffset.Size = New System.Drawing.Size(79, 16)
    Me.lblVarOffset.TabIndex = 4
    Me.lblVarOffset.Text = "Variable Offset"
    '
    'btnCancel
    '
    Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnCancel.Location = New System.Drawing.Point(300, 128)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(88, 24)
    Me.btnCancel.TabIndex = 3
    Me.btnCancel.Text = "Cancel"
    '
    'btnOK
    '
    Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
    Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnOK.Location = New System.Drawing.Point(204, 128)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(88, 24)
    Me.btnOK.TabIndex = 2
    Me.btnOK.Text = "OK"
    '
    'grpVarOffset
    '
    Me.grpVarOffset.Controls.Add(Me.nudOffSetValue)
    Me.grpVarOffset.Controls.Add(Me.lblVarOffset)
    Me.grpVarOffset.Controls.Add(Me.lblVarDescriptionValue)
    Me.grpVarOffset.Controls.Add(Me.lblVarDescription)
    Me.grpVarOffset.Controls.Add(Me.lblVarNameValue)
    Me.grpVarOffset.Controls.Add(Me.lblVarName)
    Me.grpVarOffset.Location = New System.Drawing.Point(8, 8)
    Me.grpVarOffset.Name = "grpVarOffset"
    Me.grpVarOffset.Size = New System.Drawing.Size(384, 112)
    Me.grpVarOffset.TabIndex = 11
    Me.grpVarOffset.TabStop = False
    '
    'nudOffSetValue
    '
    Me.nudOffSetValue.Location = New System.Drawing.Point(136, 76)
    Me.nudOffSetValue.Maximum = New Decimal(New Integer() {-727379968, 232, 0, 0})
    Me.nudOffSetValue.Minimum = New Decimal(New Integer() {-727379968, 232, 0, -2147483648})
    Me.nudOffSetValue.Name = "nudOffSetValue"
    Me.nudOffSetValue.TabIndex = 5
    '
    'SelUIFormVariableOffset
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.ClientSize = New System.Drawing.Size(400, 157)
    Me.Controls.Add(Me.btnCancel)
    Me.Controls.Add(Me.btnOK)
    Me.Controls.Add(Me.grpVarOffset)
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MaximumSize = New System.Drawing.Size(408, 184)
    Me.MinimumSize = New System.Drawing.Size(408, 184)
    Me.Name = "SelUIFormVariableOffset"
    Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "Set Variable Offset"
    Me.grpVarOffset.ResumeLayout(False)
    CType(Me.nudOffSetValue, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub

End Class
