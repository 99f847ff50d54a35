Namespace CACommonGuiServices
	Friend Class XBExTableTree
		Inherits BExTree.NBExTableTree
		Implements System.ComponentModel.ISupportInitialize
        ''' <summary>
        ''' Converts the SAP image index numbers into positions in the shared image list, then adds the
        ''' node with them through NodesAddEx (an image list cannot look up an image it holds).
        ''' </summary>
        Public Function NodesAddEx2(ByVal iRoot As BExTree.IBExTreeNode, ByVal iAddType As BExTree.BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImgNr As Integer, ByVal iSelectedImgNr As Integer, ByVal iNodeType As BExTree.BExTreeConst.TreeNodeType) As BExTree.IBExTreeNode
            Dim lImage As Integer
            Dim lSelectedImage As Integer
            MyBase.ImageList = BExImageServices.ImageList
            lImage = BExImageServices.SAPImageListIndex(iImgNr, -1)
            lSelectedImage = BExImageServices.SAPImageListIndex(iSelectedImgNr, -1)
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
