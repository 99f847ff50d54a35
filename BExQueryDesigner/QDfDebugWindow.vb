''' <summary>
''' Shows the debug tree that an object wrote below the root node.
''' </summary>
Friend Class QDfDebugWindow
    Inherits System.Windows.Forms.Form

    Private oTree As New Syncfusion.Windows.Forms.Tools.TreeViewAdv

    Public Overloads Sub ShowDialog(ByVal iInstance As IQDDebugSupport, ByVal iRoot As QDbProtocolNode)
        Me.Text = iInstance.ToString()
        oTree.Dock = DockStyle.Fill
        oTree.Nodes.Add(iRoot)
        Me.Controls.Add(oTree)
        Me.ShowDialog()
    End Sub
End Class
