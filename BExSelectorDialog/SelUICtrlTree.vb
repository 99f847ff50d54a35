Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.commons
Imports dramevel.bi.et.communication
Imports dramevel.bi.et.userinterface
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools

Partial Public Class SelUICtrlTree

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Maps to the base StateImageList, so one list serves the state images of all nodes.
    ''' </summary>
    Public Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return MyBase.StateImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            MyBase.StateImageList = Value
        End Set
    End Property

    ''' <summary>
    ''' One index for all three states keeps the image unchanged on expand, collapse or when
    ''' childless.
    ''' </summary>
    Public Sub SetNodeImageIndex(ByVal pTreeNode As TreeNodeAdv, ByVal pImageIndex As Integer)
        With pTreeNode.NodeStyle
            .OpenImgIndex = pImageIndex
            .ClosedImgIndex = pImageIndex
            .NoChildrenImgIndex = pImageIndex
        End With
    End Sub

    '****************************************************************************
    ' sets the selected node(s)
    ' the first node becomes the selected node, all further nodes are added
    ' to the selected nodes
    ' pNodes: collection with the nodes to be selected / no nodes if NULL
    '****************************************************************************
    Public Sub SetSelectedNodes(ByVal pNodes As TreeNodeAdvCollection)
        Dim vTreeNode As TreeNodeAdv
        Dim i As Integer

        ' reset selection
        MyBase.SelectedNode = Nothing
        ' Cleared before the input checks, so Nothing or an empty collection leaves nothing
        ' selected.
        MyBase.SelectedNodes.Clear()

        ' set new selection
        If pNodes Is Nothing Then Return
        If pNodes.Count = 0 Then Return

        i = 1
        For Each vTreeNode In pNodes
            ' Only the first enumerated node becomes current; the rest are added to it.
            If i = 1 Then
                MyBase.SelectedNode = vTreeNode ' selects this node
            Else
                MyBase.SelectedNodes.Add(vTreeNode)
            End If
            i = i + 1
        Next

    End Sub

End Class
