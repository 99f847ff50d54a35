' Declares the contract for a multi-column tree control. Nodes carry per-column items, and columns
' and headers come as IBExTreeColumnsCollection. Nodes are built through NodesAdd or NodesAddEx,
' relative to a root node and an add type. NodeFactory exposes an IBExTreeNodeFactory whose
' NewNode takes text, key, an object and the tree. Mouse, click, drag and context-menu events are
' split into header, item and node variants.
Imports System.Windows.Forms

Namespace BExTree
Public Interface IBExTableTree

    Sub ClearButHeader()
    Sub HideSelection()

    Function GetNodeByKey(ByVal iKey As String) As IBExTreeNode
    Function SelectedNode() As IBExTreeNode
    Function SelectedNodes() As IBExTreeNode()

    Property AllowEditing() As Boolean

    ReadOnly Property Columns() As IBExTreeColumnsCollection
    ReadOnly Property Headers() As IBExTreeColumnsCollection


#Region "Add Node "
    ''' <summary>
    ''' NodesAddEx takes an object and two images, one plain and one selected, where NodesAdd takes
    ''' text and one image; both share the root, add type, key and node type parameters and return
    ''' an IBExTreeNode.
    ''' </summary>
    Function NodesAddEx(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iObj As Object, ByVal iImg As System.Drawing.Image, ByVal iSelectedImg As System.Drawing.Image, ByVal iIBExTableTreeNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode
    Function NodesAdd(ByVal iRoot As IBExTreeNode, ByVal iAddType As BExTreeConst.TreeAddType, ByVal iItemOpenKey As String, ByVal iTExt As String, ByVal iImg As System.Drawing.Image, ByVal iIBExTableTreeNodeType As BExTreeConst.TreeNodeType) As IBExTreeNode

#End Region
#Region "Properties"

    ''' <summary>
    ''' Exposes the Windows Forms UserControl behind the tree, so it can be handled as an ordinary
    ''' control.
    ''' </summary>
    ReadOnly Property UserControl() As UserControl

    ReadOnly Property HeaderOffset() As Integer
    Property SetColNumber() As Integer

    Property HierarchyColumnName() As String
    ''' <summary>
    ''' HierarchyColumnName and HierarchyColumnIndex both address the hierarchy column, one by name
    ''' and one by index.
    ''' </summary>
    Property HierarchyColumnIndex() As Integer

    ReadOnly Property Root() As IBExTreeNode
    ReadOnly Property Nodes() As IBExTreeNodesCollection
    ReadOnly Property Structures() As IBExTreeColumnsCollection
    Property NodeFactory() As IBExTreeNodeFactory
    Property HasHeader() As Boolean
    Property ExtendLastCol() As Boolean

    Function isKey(ByVal iKey As String) As Boolean


    Property HierarchyHeaderWidth() As Integer
    Property Sorted() As Boolean
    Property SortOrder() As BExTreeConst.TreeSortOrder
    Property SortColName() As String

    Property ScreenUpdate() As Boolean
    Property BuildUpMode() As BExTreeConst.BuildupMode

    Function GetMouseNode() As IBExTreeNode
    ''' <summary>
    ''' Matches the shape of Control.DoDragDrop: it takes a DataObject and the allowed effects and
    ''' returns a DragDropEffects value.
    ''' </summary>
    Function DoDragDrop(ByVal dataobj As DataObject, ByVal DragDropMode As DragDropEffects) As System.Windows.Forms.DragDropEffects

    Property SelectionMode() As BExTreeConst.SelectionMode
    Property WithHeader() As Boolean
#End Region
#Region "Events"

    ''' <summary>
    ''' Header events pass IBExTreeColumnEventArgs; Item events and SelChange pass
    ''' IBExTreeItemEventArgs; Node events and ExpandNoChildren pass IBExTreeNodeEventArgs. Every
    ''' event also passes the sender.
    ''' </summary>
    Event BeforeDragHeader(ByVal Sender As Object, ByVal Args As IBExTreeColumnEventArgs)
    Event BeforeDragItem(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)
    Event BeforeDragNode(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event ContextMenuHeader(ByVal Sender As Object, ByVal Args As IBExTreeColumnEventArgs)
    Event ContextMenuItem(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)
    Event ContextMenuNode(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event ExpandNoChildren(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event HeaderClick(ByVal Sender As Object, ByVal Args As IBExTreeColumnEventArgs)
    Event HeaderDblClick(ByVal Sender As Object, ByVal Args As IBExTreeColumnEventArgs)
    Event ItemClick(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)
    Event ItemDblClick(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)
    Event MouseDownHeader(ByVal Sender As Object, ByVal Args As IBExTreeColumnEventArgs)
    Event MouseDownItem(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)
    Event MouseDownNode(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event NodeClick(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event NodeDblClick(ByVal Sender As Object, ByVal Args As IBExTreeNodeEventArgs)
    Event SelChange(ByVal Sender As Object, ByVal Args As IBExTreeItemEventArgs)

#End Region
End Interface
End Namespace
