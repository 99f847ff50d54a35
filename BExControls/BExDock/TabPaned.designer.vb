Namespace BExDock
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TabPaned
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents mTabControl As System.Windows.Forms.TabControl
    Friend WithEvents Label1 As WndPanel

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TabPaned))
        Me.Label1 = New dramevel.bi.et.common.BExDock.WndPanel
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Name = "TabPaned"
        Me.Size = New System.Drawing.Size(376, 200)

    End Sub

End Class
End Namespace
