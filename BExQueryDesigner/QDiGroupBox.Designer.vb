Partial Class QDiGroupBox
	Inherits QDiPanel

	'Dispose causes the component to be disposed of.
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

	Private WithEvents oLayout As QDdLayoutBase

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer. 
	'Do not modify it using the code editor.
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.oLayout = New QDdLayoutBase(Me.components)
		CType(Me.oLayout, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'oLayout
		'
		CType(Me.oLayout, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub

End Class
