Namespace BExControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BExWebColorTextBox
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnOF = New System.Windows.Forms.Button
        Me.OpenColorDialog1 = New System.Windows.Forms.ColorDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtColorString = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnOF
        '
        Me.btnOF.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnOF.Location = New System.Drawing.Point(359, 0)
        Me.btnOF.Name = "btnOF"
        Me.btnOF.Size = New System.Drawing.Size(18, 20)
        Me.btnOF.TabIndex = 0
        Me.btnOF.Text = "..."
        Me.ToolTip1.SetToolTip(Me.btnOF, "Open File...")
        '
        'txtColorString
        '
        Me.txtColorString.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtColorString.Name = "txtFilename"
        Me.txtColorString.Size = New System.Drawing.Size(359, 20)
        Me.txtColorString.TabIndex = 1
        Me.txtColorString.Text = ""
        '
        'BExFileSelectBox
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.txtColorString, Me.btnOF})
        Me.Name = "BExFileSelectBox"
        Me.Size = New System.Drawing.Size(384, 20)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOF As System.Windows.Forms.Button
    Friend WithEvents OpenColorDialog1 As System.Windows.Forms.ColorDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents txtColorString As System.Windows.Forms.TextBox
End Class
End Namespace
