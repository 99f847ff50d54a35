Namespace CACommonGuiServices
	Friend Class XBExTableTree
		Inherits BExTree.NBExTableTree
		Implements System.ComponentModel.ISupportInitialize
        ''' <summary>
        ''' Converts the SAP image index numbers into images, then adds the node with them through
        ''' NodesAddEx.
        ''' </summary>
        Public Function NodesAddEx2(ByVal iRoot As BExTree.IBExTreeNode, ByVal iAddType As BExTree.BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImgNr As Integer, ByVal iSelectedImgNr As Integer, ByVal iNodeType As BExTree.BExTreeConst.TreeNodeType) As BExTree.IBExTreeNode
            Dim lImage As System.Drawing.Image
            Dim lSelectedImage As System.Drawing.Image
            lImage = BExImageServices.SAPImageBySAPIndex(iImgNr, -1)
            lSelectedImage = BExImageServices.SAPImageBySAPIndex(iSelectedImgNr, -1)
            NodesAddEx2 = NodesAddEx(iRoot, iAddType, iItemOpenKey, iObj, lImage, lSelectedImage, iNodeType)
        End Function
        ''' <summary>
        ''' The form designer brackets the tree's set-up with these; the tree needs no batching.
        ''' </summary>
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
	End Class
End Namespace
