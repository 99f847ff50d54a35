Partial Class BExHWindAttrProperties
    Inherits System.Windows.Forms.Form

    'Windows Form-Designer erforderlich.
   Private components As System.ComponentModel.IContainer

   'UserControl überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
   Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing Then
         If Not (components Is Nothing) Then
            components.Dispose()
         End If
      End If
      MyBase.Dispose(disposing)
   End Sub

   Friend WithEvents btnCancel As System.Windows.Forms.Button
   Friend WithEvents btnOkay As System.Windows.Forms.Button
   Friend WithEvents ttpGlobalSetting As System.Windows.Forms.ToolTip
   Friend WithEvents tbxAttribute As System.Windows.Forms.TextBox
   Friend WithEvents lblName As System.Windows.Forms.Label
   Friend WithEvents hlpAttribute As System.Windows.Forms.HelpProvider
   Friend WithEvents lblPresentation As System.Windows.Forms.Label
   Friend WithEvents lblText As System.Windows.Forms.Label
   Friend WithEvents cmbText As System.Windows.Forms.ComboBox
   Friend WithEvents cmbPresentation As System.Windows.Forms.ComboBox
   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHWindAttrProperties))
      Me.btnCancel = New System.Windows.Forms.Button
      Me.btnOkay = New System.Windows.Forms.Button
      Me.ttpGlobalSetting = New System.Windows.Forms.ToolTip(Me.components)
      Me.cmbText = New System.Windows.Forms.ComboBox
      Me.cmbPresentation = New System.Windows.Forms.ComboBox
      Me.lblPresentation = New System.Windows.Forms.Label
      Me.lblText = New System.Windows.Forms.Label
      Me.hlpAttribute = New System.Windows.Forms.HelpProvider
      Me.lblName = New System.Windows.Forms.Label
      Me.tbxAttribute = New System.Windows.Forms.TextBox
      Me.SuspendLayout()
      '
      'btnCancel
      '
      Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnCancel.Location = New System.Drawing.Point(144, 200)
      Me.btnCancel.Name = "btnCancel"
      Me.btnCancel.Size = New System.Drawing.Size(80, 22)
      Me.btnCancel.TabIndex = 13
      Me.btnCancel.Text = "Cancel"
      '
      'btnOkay
      '
      Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.btnOkay.Location = New System.Drawing.Point(56, 200)
      Me.btnOkay.Name = "btnOkay"
      Me.btnOkay.Size = New System.Drawing.Size(80, 22)
      Me.btnOkay.TabIndex = 12
      Me.btnOkay.Text = "OK"
      '
      'cmbText
      '
      Me.cmbText.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbText.Items.AddRange(New Object() {"Deafult", "Short Text", "Middle Text", "Long Text"})
      Me.cmbText.Location = New System.Drawing.Point(8, 104)
      Me.cmbText.Name = "cmbText"
      Me.cmbText.Size = New System.Drawing.Size(216, 21)
      Me.cmbText.TabIndex = 14
      '
      'cmbPresentation
      '
      Me.cmbPresentation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
      Me.cmbPresentation.Location = New System.Drawing.Point(8, 160)
      Me.cmbPresentation.Name = "cmbPresentation"
      Me.cmbPresentation.Size = New System.Drawing.Size(216, 21)
      Me.cmbPresentation.TabIndex = 15
      '
      'lblPresentation
      '
      Me.lblPresentation.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblPresentation.Location = New System.Drawing.Point(8, 136)
      Me.lblPresentation.Name = "lblPresentation"
      Me.lblPresentation.Size = New System.Drawing.Size(208, 16)
      Me.lblPresentation.TabIndex = 16
      Me.lblPresentation.Text = "Presentation"
      '
      'lblText
      '
      Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblText.Location = New System.Drawing.Point(8, 80)
      Me.lblText.Name = "lblText"
      Me.lblText.Size = New System.Drawing.Size(200, 16)
      Me.lblText.TabIndex = 17
      Me.lblText.Text = "Text"
      '
      'lblName
      '
      Me.lblName.FlatStyle = System.Windows.Forms.FlatStyle.System
      Me.lblName.Location = New System.Drawing.Point(8, 16)
      Me.lblName.Name = "lblName"
      Me.lblName.Size = New System.Drawing.Size(112, 16)
      Me.lblName.TabIndex = 18
      Me.lblName.Text = "Name"
      '
      'tbxAttribute
      '
      Me.tbxAttribute.Location = New System.Drawing.Point(8, 40)
      Me.tbxAttribute.Name = "tbxAttribute"
      Me.tbxAttribute.ReadOnly = True
      Me.tbxAttribute.Size = New System.Drawing.Size(216, 20)
      Me.tbxAttribute.TabIndex = 19
      Me.tbxAttribute.Text = ""
      '
      'BExHWindAttrProperties
      '
      Me.AcceptButton = Me.btnOkay
      Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
      Me.CancelButton = Me.btnCancel
      Me.ClientSize = New System.Drawing.Size(234, 231)
      Me.Controls.Add(Me.tbxAttribute)
      Me.Controls.Add(Me.lblName)
      Me.Controls.Add(Me.lblText)
      Me.Controls.Add(Me.lblPresentation)
      Me.Controls.Add(Me.cmbPresentation)
      Me.Controls.Add(Me.cmbText)
      Me.Controls.Add(Me.btnOkay)
      Me.Controls.Add(Me.btnCancel)
      Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
      Me.HelpButton = True
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MaximizeBox = False
      Me.MinimizeBox = False
      Me.Name = "BExHWindAttrProperties"
      Me.Text = "Properties of Attribute "
      Me.ResumeLayout(False)

   End Sub

End Class
