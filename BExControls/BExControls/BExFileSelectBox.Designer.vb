Namespace BExControls
Partial Class BExFileSelectBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
    Friend WithEvents btnOF As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtFilename As System.Windows.Forms.TextBox
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.btnOF = New System.Windows.Forms.Button()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtFilename = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnOF
        '
        Me.btnOF.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOF.Location = New System.Drawing.Point(359, 0)
        Me.btnOF.Name = "btnOF"
        Me.btnOF.Size = New System.Drawing.Size(25, 20)
        Me.btnOF.TabIndex = 0
        Me.btnOF.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnOF, "Open File...")
        '
        'txtFilename
        '
        Me.txtFilename.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtFilename.Name = "txtFilename"
        Me.txtFilename.Size = New System.Drawing.Size(359, 20)
        Me.txtFilename.TabIndex = 1
        Me.txtFilename.Text = "c:/"
        '
        'BExFileSelectBox
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtFilename, Me.btnOF})
        Me.Name = "BExFileSelectBox"
        Me.Size = New System.Drawing.Size(384, 20)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
