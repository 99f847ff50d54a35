Namespace BExControls
Partial Class BExHEditDoNotUSE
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
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ocxCombo As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ocxCombo = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ocxCombo
        '
        Me.ocxCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ocxCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ocxCombo.Font = New System.Drawing.Font("Arial", 8.0!)
        Me.ocxCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ocxCombo.Items.AddRange(New Object() {"ddd"})
        Me.ocxCombo.Name = "ocxCombo"
        Me.ocxCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ocxCombo.Size = New System.Drawing.Size(321, 22)
        Me.ocxCombo.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(144, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 8)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Label1"
        '
        'BexHEdit2
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.ocxCombo})
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "BexHEdit2"
        Me.Size = New System.Drawing.Size(322, 24)
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
