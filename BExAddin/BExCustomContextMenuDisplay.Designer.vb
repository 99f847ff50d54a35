Partial Public Class BExCustomContextMenuDisplay
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DataGrid1 = New System.Windows.Forms.DataGrid()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.CmdDelete = New System.Windows.Forms.Button()
        Me.cmdUp = New System.Windows.Forms.Button()
        Me.cmdDown = New System.Windows.Forms.Button()
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DataGrid1
        '
        Me.DataGrid1.DataMember = ""
        Me.DataGrid1.Dock = System.Windows.Forms.DockStyle.Top
        Me.DataGrid1.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.DataGrid1.Location = New System.Drawing.Point(0, 0)
        Me.DataGrid1.Name = "DataGrid1"
        Me.DataGrid1.Size = New System.Drawing.Size(304, 144)
        Me.DataGrid1.TabIndex = 6
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(184, 152)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(48, 23)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "Add"
        '
        'CmdDelete
        '
        Me.CmdDelete.Location = New System.Drawing.Point(240, 152)
        Me.CmdDelete.Name = "CmdDelete"
        Me.CmdDelete.Size = New System.Drawing.Size(56, 23)
        Me.CmdDelete.TabIndex = 3
        Me.CmdDelete.Text = "Delete"
        '
        'cmdUp
        '
        Me.cmdUp.Location = New System.Drawing.Point(8, 152)
        Me.cmdUp.Name = "cmdUp"
        Me.cmdUp.Size = New System.Drawing.Size(40, 23)
        Me.cmdUp.TabIndex = 1
        Me.cmdUp.Text = "Up"
        '
        'cmdDown
        '
        Me.cmdDown.Location = New System.Drawing.Point(56, 152)
        Me.cmdDown.Name = "cmdDown"
        Me.cmdDown.Size = New System.Drawing.Size(56, 23)
        Me.cmdDown.TabIndex = 0
        Me.cmdDown.Text = "Down"
        '
        'BExCustomContextMenuDisplay
        '
        Me.Controls.Add(Me.cmdDown)
        Me.Controls.Add(Me.cmdUp)
        Me.Controls.Add(Me.CmdDelete)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.DataGrid1)
        Me.Name = "BExCustomContextMenuDisplay"
        Me.Size = New System.Drawing.Size(304, 184)
        CType(Me.DataGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents DataGrid1 As System.Windows.Forms.DataGrid
    Private WithEvents CmdDelete As System.Windows.Forms.Button
    Private WithEvents cmdAdd As System.Windows.Forms.Button
    Private WithEvents cmdUp As System.Windows.Forms.Button
    Private WithEvents cmdDown As System.Windows.Forms.Button
End Class
