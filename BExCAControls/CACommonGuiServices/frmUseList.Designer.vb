Option Strict Off
Option Explicit On

Namespace CACommonGuiServices
	Partial Class frmUseList
		Inherits System.Windows.Forms.Form
		#Region "Windows Form Designer generated code "
		'Form overrides dispose to clean up the component list.
		Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
			MyBase.Dispose(Disposing)
		End Sub
		'Required by the Windows Form Designer
		Private components As System.ComponentModel.IContainer
		Public ToolTip1 As System.Windows.Forms.ToolTip
		Public WithEvents cmdOK As System.Windows.Forms.Button
		Public WithEvents ocxTree As XBExTableTree
		Public WithEvents lblHeading As System.Windows.Forms.Label
		'NOTE: The following procedure is required by the Windows Form Designer
		'It can be modified using the Windows Form Designer.
		'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
			Me.components = New System.ComponentModel.Container
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmUseList))
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.cmdOK = New System.Windows.Forms.Button
            Me.ocxTree = New XBExTableTree
            Me.lblHeading = New System.Windows.Forms.Label
            CType(Me.ocxTree, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'cmdOK
            '
            Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
            Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
            Me.cmdOK.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
            Me.cmdOK.Location = New System.Drawing.Point(408, 320)
            Me.cmdOK.Name = "cmdOK"
            Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.cmdOK.Size = New System.Drawing.Size(113, 25)
            Me.cmdOK.TabIndex = 1
            Me.cmdOK.Text = "Close"
            '
            'ocxTree
            '
            Me.ocxTree.Location = New System.Drawing.Point(0, 24)
            Me.ocxTree.Name = "ocxTree"
            Me.ocxTree.Size = New System.Drawing.Size(521, 289)
            Me.ocxTree.TabIndex = 0
            '
            'lblHeading
            '
            Me.lblHeading.BackColor = System.Drawing.SystemColors.Control
            Me.lblHeading.Cursor = System.Windows.Forms.Cursors.Default
            Me.lblHeading.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.lblHeading.ForeColor = System.Drawing.SystemColors.ControlText
            Me.lblHeading.Location = New System.Drawing.Point(4, 8)
            Me.lblHeading.Name = "lblHeading"
            Me.lblHeading.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.lblHeading.Size = New System.Drawing.Size(513, 17)
            Me.lblHeading.TabIndex = 2
            Me.lblHeading.Text = "Object can not be deleted, because it is still used in the following objects:"
            '
            'frmUseList
            '
            Me.AcceptButton = Me.cmdOK
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.ClientSize = New System.Drawing.Size(527, 351)
            Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.cmdOK, Me.ocxTree, Me.lblHeading})
            Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Location = New System.Drawing.Point(3, 22)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmUseList"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "Form1"
            CType(Me.ocxTree, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub
#End Region 
	End Class
End Namespace
