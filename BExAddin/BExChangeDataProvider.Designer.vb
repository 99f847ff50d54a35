Partial Public Class BExChangeDataProvider
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

	' Overrides dispose so that we clean up any resourses being used.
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

	Private WithEvents BExAssignQuery As System.Windows.Forms.Button
	Private WithEvents btnOkayButton As System.Windows.Forms.Button
	Private WithEvents btnCancel As System.Windows.Forms.Button
	Private WithEvents lblInfocube As System.Windows.Forms.Label
	Private WithEvents lblDataProvider As System.Windows.Forms.Label
	Private WithEvents lblQueryView As System.Windows.Forms.Label
	Private WithEvents tbxDataProviderName As System.Windows.Forms.TextBox
	Private WithEvents tbxInfoCube As System.Windows.Forms.TextBox
	Private WithEvents tbxQueryView As System.Windows.Forms.TextBox
	Friend WithEvents cbxProvideResultOffline As System.Windows.Forms.CheckBox
	Friend WithEvents cmdDeleteAssignment As System.Windows.Forms.Button
	Friend WithEvents btnTechnicalNames As System.Windows.Forms.Button
	Friend WithEvents ttpChangeDataProv As System.Windows.Forms.ToolTip
	Friend WithEvents cbxReferenceView As System.Windows.Forms.CheckBox
	Friend WithEvents hlpDataProv As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExChangeDataProvider))
		Me.tbxDataProviderName = New System.Windows.Forms.TextBox
		Me.btnOkayButton = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.tbxInfoCube = New System.Windows.Forms.TextBox
		Me.lblInfocube = New System.Windows.Forms.Label
		Me.lblDataProvider = New System.Windows.Forms.Label
		Me.BExAssignQuery = New System.Windows.Forms.Button
		Me.tbxQueryView = New System.Windows.Forms.TextBox
		Me.lblQueryView = New System.Windows.Forms.Label
		Me.cmdDeleteAssignment = New System.Windows.Forms.Button
		Me.cbxProvideResultOffline = New System.Windows.Forms.CheckBox
		Me.btnTechnicalNames = New System.Windows.Forms.Button
		Me.ttpChangeDataProv = New System.Windows.Forms.ToolTip(Me.components)
		Me.cbxReferenceView = New System.Windows.Forms.CheckBox
		Me.hlpDataProv = New System.Windows.Forms.HelpProvider
		Me.SuspendLayout()
		'
		'tbxDataProviderName
		'
		Me.tbxDataProviderName.Location = New System.Drawing.Point(8, 26)
		Me.tbxDataProviderName.Name = "tbxDataProviderName"
		Me.tbxDataProviderName.ReadOnly = True
		Me.tbxDataProviderName.Size = New System.Drawing.Size(150, 20)
		Me.tbxDataProviderName.TabIndex = 2
		Me.tbxDataProviderName.Text = ""
		'
		'btnOkayButton
		'
		Me.btnOkayButton.DialogResult = System.Windows.Forms.DialogResult.OK
		Me.btnOkayButton.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnOkayButton.Location = New System.Drawing.Point(48, 204)
		Me.btnOkayButton.Name = "btnOkayButton"
		Me.btnOkayButton.Size = New System.Drawing.Size(80, 22)
		Me.btnOkayButton.TabIndex = 12
		Me.btnOkayButton.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.btnCancel.Location = New System.Drawing.Point(136, 204)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.Size = New System.Drawing.Size(80, 22)
		Me.btnCancel.TabIndex = 13
		Me.btnCancel.Text = "Cancel"
		'
		'tbxInfoCube
		'
		Me.tbxInfoCube.AccessibleRole = System.Windows.Forms.AccessibleRole.TitleBar
		Me.tbxInfoCube.Location = New System.Drawing.Point(8, 120)
		Me.tbxInfoCube.Name = "tbxInfoCube"
		Me.tbxInfoCube.ReadOnly = True
		Me.tbxInfoCube.Size = New System.Drawing.Size(150, 20)
		Me.tbxInfoCube.TabIndex = 8
		Me.tbxInfoCube.Text = ""
		'
		'lblInfocube
		'
		Me.lblInfocube.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblInfocube.Location = New System.Drawing.Point(8, 104)
		Me.lblInfocube.Name = "lblInfocube"
		Me.lblInfocube.Size = New System.Drawing.Size(104, 18)
		Me.lblInfocube.TabIndex = 7
		Me.lblInfocube.Text = "InfoCube"
		'
		'lblDataProvider
		'
		Me.lblDataProvider.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblDataProvider.Location = New System.Drawing.Point(8, 8)
		Me.lblDataProvider.Name = "lblDataProvider"
		Me.lblDataProvider.Size = New System.Drawing.Size(88, 18)
		Me.lblDataProvider.TabIndex = 1
		Me.lblDataProvider.Text = "Data Provider"
		'
		'BExAssignQuery
		'
		Me.BExAssignQuery.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.BExAssignQuery.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.BExAssignQuery.Image = CType(resources.GetObject("BExAssignQuery.Image"), System.Drawing.Image)
		Me.BExAssignQuery.Location = New System.Drawing.Point(168, 72)
		Me.BExAssignQuery.Name = "BExAssignQuery"
		Me.BExAssignQuery.Size = New System.Drawing.Size(22, 22)
		Me.BExAssignQuery.TabIndex = 3
		'
		'tbxQueryView
		'
		Me.tbxQueryView.Location = New System.Drawing.Point(8, 74)
		Me.tbxQueryView.Name = "tbxQueryView"
		Me.tbxQueryView.ReadOnly = True
		Me.tbxQueryView.Size = New System.Drawing.Size(150, 20)
		Me.tbxQueryView.TabIndex = 6
		Me.tbxQueryView.Text = ""
		'
		'lblQueryView
		'
		Me.lblQueryView.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.lblQueryView.Location = New System.Drawing.Point(8, 56)
		Me.lblQueryView.Name = "lblQueryView"
		Me.lblQueryView.Size = New System.Drawing.Size(104, 18)
		Me.lblQueryView.TabIndex = 5
		Me.lblQueryView.Text = "Query / Query View"
		'
		'cmdDeleteAssignment
		'
		Me.cmdDeleteAssignment.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.cmdDeleteAssignment.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.cmdDeleteAssignment.Image = CType(resources.GetObject("cmdDeleteAssignment.Image"), System.Drawing.Image)
		Me.cmdDeleteAssignment.Location = New System.Drawing.Point(192, 72)
		Me.cmdDeleteAssignment.Name = "cmdDeleteAssignment"
		Me.cmdDeleteAssignment.Size = New System.Drawing.Size(22, 22)
		Me.cmdDeleteAssignment.TabIndex = 4
		'
		'cbxProvideResultOffline
		'
		Me.cbxProvideResultOffline.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbxProvideResultOffline.Location = New System.Drawing.Point(8, 144)
		Me.cbxProvideResultOffline.Name = "cbxProvideResultOffline"
		Me.cbxProvideResultOffline.Size = New System.Drawing.Size(200, 24)
		Me.cbxProvideResultOffline.TabIndex = 10
		Me.cbxProvideResultOffline.Text = "Provide the Result Offline"
		'
		'btnTechnicalNames
		'
		Me.btnTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.btnTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
		Me.btnTechnicalNames.Image = CType(resources.GetObject("btnTechnicalNames.Image"), System.Drawing.Image)
		Me.btnTechnicalNames.Location = New System.Drawing.Point(8, 204)
		Me.btnTechnicalNames.Name = "btnTechnicalNames"
		Me.btnTechnicalNames.Size = New System.Drawing.Size(22, 22)
		Me.btnTechnicalNames.TabIndex = 11
		'
		'cbxReferenceView
		'
		Me.cbxReferenceView.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cbxReferenceView.Location = New System.Drawing.Point(8, 176)
		Me.cbxReferenceView.Name = "cbxReferenceView"
		Me.cbxReferenceView.Size = New System.Drawing.Size(208, 16)
		Me.cbxReferenceView.TabIndex = 47
		Me.cbxReferenceView.Text = "Reference the View"
		'
		'BExChangeDataProvider
		'
		Me.AcceptButton = Me.btnOkayButton
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.CancelButton = Me.btnCancel
		Me.ClientSize = New System.Drawing.Size(218, 231)
		Me.Controls.Add(Me.cbxReferenceView)
		Me.Controls.Add(Me.btnTechnicalNames)
		Me.Controls.Add(Me.cbxProvideResultOffline)
		Me.Controls.Add(Me.cmdDeleteAssignment)
		Me.Controls.Add(Me.tbxDataProviderName)
		Me.Controls.Add(Me.tbxInfoCube)
		Me.Controls.Add(Me.tbxQueryView)
		Me.Controls.Add(Me.btnOkayButton)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.lblInfocube)
		Me.Controls.Add(Me.lblDataProvider)
		Me.Controls.Add(Me.BExAssignQuery)
		Me.Controls.Add(Me.lblQueryView)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.HelpButton = True
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "BExChangeDataProvider"
		Me.Text = "Change Data Provider"
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
