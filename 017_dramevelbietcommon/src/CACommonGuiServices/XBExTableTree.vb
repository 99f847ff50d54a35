Namespace CACommonGuiServices
	Friend Class XBExTableTree
		Inherits BExTree.NBExTableTree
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
	End Class
End Namespace
