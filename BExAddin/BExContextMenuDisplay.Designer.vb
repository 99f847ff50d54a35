Partial Class BExContextMenuDisplay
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

#Region "Control deklaration"
    Private WithEvents listContextMenu As System.Windows.Forms.DataGrid
#End Region


#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.listContextMenu = New System.Windows.Forms.DataGrid()
        CType(Me.listContextMenu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'listContextMenu
        '
        Me.listContextMenu.DataMember = ""
        Me.listContextMenu.Dock = System.Windows.Forms.DockStyle.Top
        Me.listContextMenu.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.listContextMenu.Location = New System.Drawing.Point(0, 0)
        Me.listContextMenu.Name = "listContextMenu"
        Me.listContextMenu.Size = New System.Drawing.Size(312, 192)
        Me.listContextMenu.TabIndex = 0
        '
        'BExContextMenuDisplay
        '
        Me.Controls.Add(Me.listContextMenu)
        Me.Name = "BExContextMenuDisplay"
        Me.Size = New System.Drawing.Size(312, 192)
        CType(Me.listContextMenu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
