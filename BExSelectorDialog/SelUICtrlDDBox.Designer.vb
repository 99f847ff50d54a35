Partial Public Class SelUICtrlDDBox
	Inherits System.Windows.Forms.UserControl

	'SelUICtrlDDBox overrides dispose to clean up the component list.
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

	Friend WithEvents cmdValueHelp As System.Windows.Forms.Button
	Friend WithEvents cbxValueHelp As System.Windows.Forms.ComboBox
	Friend WithEvents ttDDControl As System.Windows.Forms.ToolTip
	Friend WithEvents edtValueString As System.Windows.Forms.TextBox
	Friend WithEvents errProvider As System.Windows.Forms.ErrorProvider
	Friend WithEvents picValueHelp As System.Windows.Forms.PictureBox
	Friend WithEvents hlpSelDDControl As System.Windows.Forms.HelpProvider

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.cmdValueHelp = New System.Windows.Forms.Button
		Me.cbxValueHelp = New System.Windows.Forms.ComboBox
		Me.ttDDControl = New System.Windows.Forms.ToolTip(components)
		Me.edtValueString = New System.Windows.Forms.TextBox
		Me.errProvider = New System.Windows.Forms.ErrorProvider
		Me.picValueHelp = New System.Windows.Forms.PictureBox
		Me.hlpSelDDControl = New System.Windows.Forms.HelpProvider
		Me.SuspendLayout()
		'
		'cmdValueHelp
		'
		Me.cmdValueHelp.AccessibleName = "Choose Values"
		Me.cmdValueHelp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
		Me.cmdValueHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdValueHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
		Me.cmdValueHelp.ImageIndex = 0
		Me.cmdValueHelp.Location = New System.Drawing.Point(107, 0)
		Me.cmdValueHelp.Name = "cmdValueHelp"
		Me.cmdValueHelp.Size = New System.Drawing.Size(21, 21)
		Me.cmdValueHelp.TabIndex = 2
		'
		'cbxValueHelp
		'
		Me.cbxValueHelp.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cbxValueHelp.Location = New System.Drawing.Point(0, 0)
		Me.cbxValueHelp.Name = "cbxValueHelp"
		Me.cbxValueHelp.Size = New System.Drawing.Size(104, 21)
		Me.cbxValueHelp.TabIndex = 1
		'
		'edtValueString
		'
		Me.edtValueString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
					Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.edtValueString.Location = New System.Drawing.Point(0, 0)
		Me.edtValueString.Name = "edtValueString"
		Me.edtValueString.Size = New System.Drawing.Size(128, 20)
		Me.edtValueString.TabIndex = 3
		Me.edtValueString.Text = ""
		Me.edtValueString.Visible = False
		'
		'errProvider
		'
		Me.errProvider.ContainerControl = Me
		'
		'picValueHelp
		'
		Me.picValueHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.picValueHelp.Location = New System.Drawing.Point(109, 2)
		Me.picValueHelp.Name = "picValueHelp"
		Me.picValueHelp.Size = New System.Drawing.Size(17, 17)
		Me.picValueHelp.TabIndex = 4
		Me.picValueHelp.TabStop = False
		'
		'SelUICtrlDDBox
		'
		Me.Controls.Add(Me.picValueHelp)
		Me.Controls.Add(Me.cbxValueHelp)
		Me.Controls.Add(Me.cmdValueHelp)
		Me.Controls.Add(Me.edtValueString)
		Me.Name = "SelUICtrlDDBox"
		Me.Size = New System.Drawing.Size(128, 21)
		Me.ResumeLayout(False)

	End Sub

End Class
