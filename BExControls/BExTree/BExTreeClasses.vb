' Adapts the tree interfaces to Windows Forms TreeNode objects for a tree with named columns.
' NBExTreeNodeFactory creates NBExTreeNode instances, and each node owns an
' NBExTreeItemsCollection with one NBExTreeItem per tree column, keyed by column name. The item of
' the first column copies its text into the node's displayed text. NBexTreeNodesCollection wraps a
' live TreeNodeCollection for child access by position or key, and NBExTreeColumn describes a
' column and the tree's hierarchy column. Nodes and items reach the owning NBExTableTree through
' fTree, so a node cut off from its tree loses every column-dependent feature.
Imports System.Drawing
Imports System.Collections
Imports dramevel.bi.et.common.exceptions
Imports dramevel.bi.et.common.BExTree
Imports System

Namespace BExTree
''' <summary>
''' implementation of a BExTreeEventArgs
''' </summary>
Public Class BExTreeItemEventArgs
    Implements IBExTreeItemEventArgs

#Region "Member Variables"
#End Region

#Region "Interfaces"

#End Region

#Region "Methoden"
    ''' <summary>
    ''' Only code in this assembly can build these arguments, and the interface exposes them
    ''' read-only.
    ''' </summary>
    Friend Sub New(ByVal iNode As IBExTreeNode, ByVal iItemIndex As Integer, ByVal iItemColName As String)
        fNode = iNode
        fItemIndex = iItemIndex
        fItemColName = iItemColName
    End Sub

    Public ReadOnly Property Node() As IBExTreeNode Implements IBExTreeItemEventArgs.Node
        Get
            Return fNode
        End Get
    End Property

    Public ReadOnly Property ItemIndex() As Integer Implements IBExTreeItemEventArgs.ItemIndex
        Get
            Return fItemIndex
        End Get
    End Property

    Public ReadOnly Property ColumnName() As String Implements IBExTreeItemEventArgs.ColumnName
        Get
            Return fItemColName
        End Get
    End Property

#Region "member variables"
    ''' <summary>
    ''' Friend fields, so code in this assembly can still change the values after construction even
    ''' though the interface is read-only.
    ''' </summary>
    Friend fNode As IBExTreeNode
    Friend fItemIndex As Integer
    Friend fItemColName As String
#End Region

#End Region

#Region "property getter/setter"

#Region "property interfaces"
#End Region

#End Region

End Class
''' <summary>
''' adapter class between the BExTree column elements and the object model driven by the ETreeControl
''' </summary>
''' <remarks></remarks>
Public Class BExTreeColumnEventArgs
    Implements IBExTreeColumnEventArgs

    ''' <summary>
    ''' Only records the column position and name; no lookup against the tree takes place.
    ''' </summary>
    Friend Sub New(ByVal Index As Integer, ByVal ColName As String)
        MyBase.New()
        fIndex = Index
        fColName = ColName
    End Sub

#Region "Variables"
    Friend fIndex As Integer
    Friend fColName As String
#End Region

#Region "Properties-Implementation IBExTreeColumnEventArgs"
#End Region

#Region "Properties"
#End Region

#Region "Implementation (Public)"
#End Region

#Region "Properties-Implementation (Public)"
    Public ReadOnly Property ColumnIndex() As Integer Implements IBExTreeColumnEventArgs.ColumnIndex
    Get
        Return fIndex
    End Get
    End Property

    Public ReadOnly Property ColumnName() As String Implements IBExTreeColumnEventArgs.ColumnName
    Get
        Return fColName
    End Get
    End Property

#End Region

#Region "Implementation (Protected)"
#End Region

#Region "Properties-Implementation (Protected)"

#End Region

End Class
''' <summary>
''' factory class for ETreeNodes; the factory uses a ETreeNodes cache
''' </summary>
''' <remarks>the cache privides the fact, that tree nodes are reused.
'''  ETreeNodes can not be deleted from the tree (it is an AX limitation
''' </remarks>
Public Class NBExTreeNodeFactory
    Implements IBExTreeNodeFactory

#Region "implementation IBExTreeNodeFactory"

#End Region
    ''' <summary>
    ''' Each call builds a new node. The tree is narrowed to NBExTableTree on the way into the node
    ''' constructor, so another IBExTreeNodeFactory tree type cannot be used here.
    ''' </summary>
    Public Function NewNode(ByVal iText As String, ByVal iKey As String, ByVal iNode As Object, ByVal iTree As IBExTableTree) As IBExTreeNode Implements IBExTreeNodeFactory.NewNode
        Return New NBExTreeNode(iText, iKey, iNode, iTree)
    End Function
End Class
''' <summary>
''' adapter class between the BExTree node elements and the treeNode driven by the ETreeControl
''' </summary>
Public Class NBExTreeNode
    Inherits TreeNode
    Implements IBExTreeNode

#Region "Variables"
    ''' <summary>
    ''' oText is a copy of the displayed text; the interface Text getter returns this copy, not
    ''' TreeNode.Text.
    ''' </summary>
    Protected oKey As String
    Protected oText As String
    Protected oItems As NBExTreeItemsCollection
#End Region

    ''' <summary>
    ''' Drops the key and the items. The Items getter builds a fresh, empty-texted collection on its
    ''' next access.
    ''' </summary>
    Public Sub preDispose()
        oKey = Nothing
        oItems = Nothing
    End Sub

#Region "Implementation (Public)"
#End Region

#Region "Implementation Protected"
#End Region

#Region "Properties-Implementation (Public)"

    ''' <summary>
    ''' Lazily rebuilt when the collection is missing, for example after preDispose, using the
    ''' node's current tree.
    ''' </summary>
    Public ReadOnly Property Items() As IBExTreeItemsCollection Implements IBExTreeNode.Items
        Get
            If oItems Is Nothing Then
                oItems = New NBExTreeItemsCollection(Tree, Me)
            End If
            Return oItems
        End Get
    End Property

    ''' <summary>
    ''' Works through TreeView, so the node must already be in a view. Setting False clears the
    ''' selection only when this node is the selected one.
    ''' </summary>
    Public Property Selected() As Boolean Implements IBExTreeNode.Selected
        Get
            Return TreeView.SelectedNode Is Me
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                TreeView.SelectedNode = Me
            Else
                If Not Value And TreeView.SelectedNode Is Me Then
                    TreeView.SelectedNode = Nothing
                End If
            End If
        End Set
    End Property

    Public Property Key() As String Implements IBExTreeNode.Key
        Get
            Return oKey
        End Get
        Set(ByVal Value As String)
            oKey = Value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the copy and the displayed TreeNode text in step. A write made directly to the base
    ''' Text bypasses oText.
    ''' </summary>
    Public Property Text() As String Implements IBExTreeNode.Text
        Get
            Return oText
        End Get
        Set(ByVal Value As String)
            oText = Value
            MyBase.Text = oText
        End Set
    End Property

    ''' <summary>
    ''' The base nodes are converted to the interface, so this assumes every parent and sibling also
    ''' implements IBExTreeNode.
    ''' </summary>
    Public ReadOnly Property Parent() As IBExTreeNode Implements IBExTreeNode.Parent
        Get
            Return MyBase.Parent
        End Get
    End Property

    Public ReadOnly Property NextSibling() As IBExTreeNode Implements IBExTreeNode.NextSibling
        Get
            Return MyBase.NextNode
        End Get
    End Property

    ReadOnly Property Tree() As IBExTableTree Implements IBExTreeNode.Tree
        Get
            Return fTree
        End Get
    End Property

    Public Property ObjType() As BExTreeConst.TreeNodeType Implements IBExTreeNode.ObjType
        Get
            Return pNodeType
        End Get
        Set(ByVal Value As BExTreeConst.TreeNodeType)
            pNodeType = Value
        End Set
    End Property

    Public Overrides Function ToString() As String Implements IBExTreeNode.ToString
        Return Text
    End Function

    ''' <summary>
    ''' Each call returns a new wrapper over the live Nodes collection, so all wrappers see later
    ''' changes.
    ''' </summary>
    Public ReadOnly Property Children() As IBExTreeNodesCollection Implements IBExTreeNode.Children
        Get
            Return New NBexTreeNodesCollection(Nodes)
        End Get
    End Property

    Public ReadOnly Property iChildren() As TreeNodeCollection
        Get
            Return Nodes
        End Get
    End Property

#End Region
    ''' <summary>
    ''' This constructor sets neither the tree nor the items, so Tree returns Nothing until fTree is
    ''' assigned.
    ''' </summary>
    Public Sub New(ByVal iText As String)
        MyBase.New(iText)
        Text = iText
    End Sub

#Region "Methoden (Friend)"

    ''' <summary>
    ''' fTree must be set before the Items(0) access below, because indexed item lookup reads the
    ''' column names through fNode.Tree.
    ''' </summary>
    Protected Friend Sub New(ByVal iText As String, ByVal iKey As String, ByVal iNode As Object, ByVal iTree As NBExTableTree)
        MyBase.New(iText)
        fTree = iTree
        oText = iText

        Key = iKey

        oItems = New NBExTreeItemsCollection(iTree, Me)
        oItems.InitColumns(iTree)

        ' The first column's item copies the text back into the node through NBExTreeItem.Text, so
        ' item and node start out equal.
        Items(0).Text = iText

    End Sub

#End Region

#Region "Implementation Methoden (Friend)"
    Friend Sub SetNode(ByVal iNode As Object)
    End Sub

#End Region

    ''' <summary>
    ''' The getter uses TreeNode.IsSelected; the setter only selects, and False is ignored. The cast
    ''' requires the tree object itself to be a TreeView.
    ''' </summary>
    Public Property BlnSelected() As Boolean Implements IBExTreeNode.BlnSelected
        Get
            Return IsSelected()
        End Get
        Set(ByVal Value As Boolean)
            If Value Then CType(Tree, TreeView).SelectedNode = Me
        End Set
    End Property

    Public Property IsFolder() As Boolean Implements IBExTreeNode.IsFolder
        Get
            Return oIsFolder
        End Get
        Set(ByVal Value As Boolean)
            oIsFolder = Value
        End Set
    End Property

    ''' <summary>
    ''' The node is detached from the view first and the tree is then notified, and fTree is cleared
    ''' last because the notification needs it. After this, Tree returns Nothing and column-based
    ''' item access on the node fails.
    ''' </summary>
    Public Shadows Sub Remove() Implements IBExTreeNode.Remove
        MyBase.Remove()
        CType(Tree, NBExTableTree).RemoveNode(Me)
        fTree = Nothing
    End Sub

    Public Shadows Sub EnsureVisible() Implements IBExTreeNode.EnsureVisible
        MyBase.EnsureVisible()
    End Sub

    ''' <summary>
    ''' Calls Expand or Collapse only when the state really changes, so repeated assignments do
    ''' nothing.
    ''' </summary>
    Public Property Expanded() As Boolean Implements IBExTreeNode.Expanded
        Get
            Return IsExpanded
        End Get
        Set(ByVal Value As Boolean)
            If Value And Not MyBase.IsExpanded Then
                Expand()
            End If
            If Not Value And MyBase.IsExpanded Then
                Collapse()
            End If
        End Set
    End Property

    Public Property ForceExpander() As Boolean _
                    Implements IBExTreeNode.ForceExpander
        Get
            ' Counts any child, so a placeholder fake child also reports true.
            Return iChildren.Count > 0
        End Get
        Set(ByVal Value As Boolean)
            ' ForceExpander entspricht dem Hinzufügen eines FakeChildren,
            '   falls noch kein Kind vorhanden ist.
            If Value AndAlso iChildren.Count = 0 Then
                CType(Tree, NBExTableTree).NodesAddFakeChild(Me, False)
            End If
            ' Setting False removes only a sole child flagged as fake, so real children are never
            ' removed; the cast requires that child to be an NBExTreeNode.
            If Not Value AndAlso iChildren.Count = 1 AndAlso CType(iChildren(0), NBExTreeNode).IsFakeChild Then _
                iChildren(0).Remove()
        End Set

    End Property

    ''' <summary>treenode TreeNode interface</summary>
    ''' <remarks>identifies the FakeChildren</remarks>
    Friend IsFakeChild As Boolean

    Friend fTree As NBExTableTree

#Region "Properties"
#End Region

#Region "Property-Varibles"
    ''' <summary>
    ''' Only stored and returned; no node behavior in this class depends on it.
    ''' </summary>
    Protected pNodeType As BExTreeConst.TreeNodeType
    Private oIsFolder As Boolean
#End Region

End Class
End Namespace

''' <summary>an implementation of the BExTree node collection interface</summary>
Public Class NBexTreeNodesCollection
    Implements dramevel.bi.et.common.BExTree.IBExTreeNodesCollection

#Region "Variables"
    ''' <summary>
    ''' Holds the live collection, not a copy, so counts and lookups reflect later additions and
    ''' removals.
    ''' </summary>
    Private mNodes As TreeNodeCollection
#End Region

#Region "Implementation (Public)"
#End Region

#Region "Implementation IBExTreeNodesCollection"
#End Region

#Region "Implementation (Friend)"
    Friend Sub New(ByVal iNodes As TreeNodeCollection)
        MyBase.New()
        mNodes = iNodes
    End Sub

#End Region

#Region "Properties-Implementation (Public)"

    ''' <summary>
    ''' Counts by walking the enumerator, so the result equals the number of direct children.
    ''' </summary>
    Public ReadOnly Property Count() As Integer Implements IBExTreeNodesCollection.Count
        Get
            Dim i As Integer
            Dim n As TreeNode
            Dim IEnumerator As System.Collections.IEnumerator
            n = Nothing
            i = 0
            IEnumerator = mNodes.GetEnumerator()
            Do While Not (IEnumerator Is Nothing)
                If Not IEnumerator.MoveNext() Then
                    Exit Do
                End If
                i = i + 1
            Loop
            Return i
        End Get
    End Property

    ''' <summary>
    ''' The counter is incremented before the comparison, so positions start at 1. With three
    ''' children, Item(1) is the first and Item(3) the last, while Item(0) or Item(4) return
    ''' Nothing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iIndex As Integer) As IBExTreeNode Implements IBExTreeNodesCollection.Item
        Get
            Dim i As Integer
            Dim n As IBExTreeNode
            Dim IEnumerator As System.Collections.IEnumerator
            n = Nothing
            i = 0
            IEnumerator = mNodes.GetEnumerator()
            Do While Not (IEnumerator Is Nothing)
                If Not IEnumerator.MoveNext() Then
                    Exit Do
                End If
                i = i + 1
                If i = iIndex Then
                    Return CType(IEnumerator.Current, IBExTreeNode)
                End If
            Loop
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Linear scan over direct children only; the first node whose key equals iKey wins, and
    ''' Nothing means no match.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iKey As String) As IBExTreeNode
        Get
            Dim i As Integer
            Dim n As IBExTreeNode
            Dim IEnumerator As System.Collections.IEnumerator
            n = Nothing
            i = 0
            IEnumerator = mNodes.GetEnumerator()
            Do While Not (IEnumerator Is Nothing)
                If Not IEnumerator.MoveNext() Then
                    Exit Do
                End If
                'Falls Rekursionen größeren Suchbaum ergeben: Rekursive Suche nach
                '   Child mit Key iKey.
                If (CType(IEnumerator.Current, IBExTreeNode).Key = iKey) Then
                    Return CType(IEnumerator.Current, IBExTreeNode)
                End If
            Loop
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' Serves both RemoveAll and Clear.
    ''' </summary>
    Public Sub RemoveAll() Implements IBExTreeNodesCollection.RemoveAll, IBExTreeNodesCollection.Clear
        Dim i As IBExTreeNode
        'Als ArrayList wegen Bug in Treeview/TreeNodeCollection:
        '   Im Ergebnis würden nicht alle Child-Nodes aus der Internal NodeListe
        '       entfernt. Und es scheitert der TreeView.Nodes.Remove().
        'Außerdem scheitern die Nodes.RemoveAt(0), RemoveAt()-Funkionen, da
        '   der Index mit der intern gehaltenen Node-Liste nicht mehr stimmt.
        Dim vList As ArrayList = New ArrayList(mNodes)
        For Each i In vList
            ' Removal goes through the interface, so for NBExTreeNode children the owning tree is
            ' notified as well. An element that does not implement IBExTreeNode fails the loop
            ' cast.
            i.Remove()
        Next

    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return mNodes.GetEnumerator()
    End Function
#End Region

End Class

Namespace BExTree
''' <summary>collection of BExTree items</summary>
''' <remarks>following the IBExTree interface, it should also contain the created columns. On the other hand, the indexing of old BExTreeNodes is NOT updated if a new columns is created</remarks>
Public Class NBExTreeItemsCollection
    Implements IBExTreeItemsCollection

#Region "Variablen"
    ''' <summary>
    ''' Maps a column name to that column's NBExTreeItem for this node.
    ''' </summary>
    Protected oCollection As Hashtable = Nothing
#End Region

#Region "Methods"
    Friend fNode As NBExTreeNode

    ''' <summary>
    ''' Takes the tree explicitly because the collection can be built before code relies on the
    ''' node's own tree link.
    ''' </summary>
    Friend Sub New(ByVal iTree As NBExTableTree, ByVal iNode As NBExTreeNode)
        MyBase.New()
        fNode = iNode
        Me.mInitCollection(iTree)
    End Sub

    Default ReadOnly Property item(ByVal iKey As String) As IBExTreeItem Implements IBExTreeItemsCollection.item
        Get
            ' Hashtable lookup of a name that is not present gives Nothing, not an exception.
            Return CType(oCollection.Item(iKey), IBExTreeItem)
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh table with one empty-texted item per current column and replaces the old one,
    ''' so texts set earlier are lost. Duplicate column names make Hashtable.Add throw.
    ''' </summary>
    Private Function mInitCollection(Optional ByVal iTree As NBExTableTree = Nothing) As Hashtable
        If iTree Is Nothing Then iTree = CType(fNode.Tree, NBExTableTree)
        oCollection = New Hashtable(iTree.Columns.Count)
        Dim ic As Integer = 0
        For Each iCEx As IBExTreeColumn In iTree.Columns
            oCollection.Add(iCEx.ColumnName, New NBExTreeItem(fNode, iCEx.ColumnName))
        Next
    End Function

    ''' <summary>
    ''' Rebuilds from the given tree and discards every item text stored so far.
    ''' </summary>
    Friend Sub InitColumns(ByVal iTree As NBExTableTree)
        Me.mInitCollection(iTree)
    End Sub

    Default ReadOnly Property Item(ByVal iIndex As Integer) As IBExTreeItem Implements IBExTreeItemsCollection.item
        Get
            If oCollection Is Nothing Then oCollection = mInitCollection()
            ' Position is mapped to a name through the tree's Columns, then looked up by name.
            ' Item(0) is therefore always the first column of the tree as it stands now.
            Return CType(oCollection.Item(fNode.Tree.Columns.Item(iIndex).ColumnName), IBExTreeItem)
        End Get
    End Property

    ''' <summary>
    ''' Names are assigned by position: name i goes to column i. When there are more names than
    ''' items, for example four names and three items, the fourth creates a new item for column 3,
    ''' which the tree must already have.
    ''' </summary>
    Public Sub InitColumns(ByVal iNames() As String) Implements IBExTreeItemsCollection.InitColumns
        If oCollection Is Nothing Then oCollection = mInitCollection()
        Dim ic As Integer = 0
        Dim n As String
        For Each n In iNames
            If ic < oCollection.Count Then
                CType(oCollection.Item(fNode.Tree.Columns(ic).ColumnName), NBExTreeItem).Text = n
            Else
                Dim i As NBExTreeItem = New NBExTreeItem(fNode, ic)
                i.Text = n
                oCollection.Add(fNode.Tree.Columns(ic).ColumnName, i)
            End If
            ic += 1
        Next
    End Sub

    ''' <summary>
    ''' Tries "_UNI_1", "_UNI_2" and so on until no column has that name. If "_UNI_1" exists, the
    ''' first call returns "_UNI_2", and since mCount persists, the next call starts at 3.
    ''' </summary>
    Private Function GetUniqueName() As String
        Dim Found As Boolean = False
        Dim result As String
        Do While Not Found
            mCount += 1
            result = "_UNI_" + mCount.ToString
            Found = True
            Dim es As IBExTreeColumn
            For Each es In fNode.Tree.Columns
                If result = es.ColumnName Then Found = False
            Next
        Loop
        Return result
    End Function

    ''' <summary>this counter is used to create unique item keys</summary>
    ''' <remarks></remarks>
    Dim mCount As Integer
#End Region

#Region "Properties-Implementation (Public)"
    Public ReadOnly Property Count() As Integer Implements IBExTreeItemsCollection.Count
        Get
            ' Counts the items held, which can trail the tree's columns when columns are added
            ' after the collection was built.
            Return oCollection.Count
        End Get
    End Property

#End Region

End Class

''' <summary>adapter class between the BExTree node items and the new tree columns</summary>
''' <remarks>In AS-classic there where a fix number of tree node columns. In the new version the column count can be modifizied</remarks>
Public Class NBExTreeItem
    Implements IBExTreeItem

#Region "Variablen"
    ''' <summary>
    ''' Every item keeps its own text; only the first column's text also reaches the node.
    ''' </summary>
    Friend fColName As String
    Friend fNode As NBExTreeNode
    Friend fText As String
#End Region

#Region "Implementation (Friend)"
    Friend Sub New(ByVal iNode As NBExTreeNode, ByVal iColName As String)
        fNode = iNode
        fColName = iColName
    End Sub

    Friend Sub New(ByVal iNode As NBExTreeNode, ByVal iColNumber As Integer)
        fNode = iNode
        ' Resolves the column name once at construction, so the item stays bound to that name even
        ' if the column positions change later.
        fColName = fNode.Tree.Columns(iColNumber).ColumnName
    End Sub

#End Region

#Region "Properties-Implementation (Public)"
    Public ReadOnly Property Node() As IBExTreeNode Implements IBExTreeItem.Node
        Get
            Return fNode
        End Get
    End Property

    Public ReadOnly Property ColName() As String Implements IBExTreeItem.ColName
        Get
            Return fColName
        End Get
    End Property

    Public ReadOnly Property ColIndex() As Integer Implements IBExTreeItem.ColIndex
        Get
            ' Recomputed from the name on each call, so the index follows any reordering of the
            ' columns.
            Return fNode.Tree.Columns.GetIndexByKey(fColName)
        End Get
    End Property

    Public Property Text() As String Implements IBExTreeItem.Text
        Get
            Return fText
        End Get
        Set(ByVal Value As String)
            fText = Value
            ' Only the first column drives the node's visible text; items of other columns just
            ' store their text.
            If fColName = fNode.Tree.Columns.Item(0).ColumnName Then
                fNode.Text = Value
            End If
        End Set
    End Property

    Public Property Image() As Image Implements IBExTreeItem.Image
        'for future extensions a image list is possible
        Get
            Return Nothing
        End Get
        Set(ByVal Value As Image)
            If fColName = fNode.Tree.Columns.Item(0).ColumnName Then
                ' The image is added to the tree's ImageList once, keyed by the image object, and
                ' found again by that key. The same index is used when the node is selected,
                ' so the icon does not change on selection.
                Dim vImages As ImageList.ImageCollection = CType(fNode.Tree, TreeView).ImageList.Images
                ' A Nothing image fails at the hash-code call, and the tree must be a TreeView
                ' with an ImageList already assigned.
                Dim vKey As String = Value.GetHashCode().ToString()
                If Not vImages.ContainsKey(vKey) Then vImages.Add(vKey, Value)
                fNode.ImageIndex = vImages.IndexOfKey(vKey)
                fNode.SelectedImageIndex = fNode.ImageIndex
            End If
        End Set
    End Property

#End Region

    Public Function ToSTring() As String Implements IBExTreeItem.ToSTring
        Return Text
    End Function

    ReadOnly Property Tree() As IBExTableTree Implements IBExTreeItem.Tree
        Get
            Return fNode.Tree
        End Get
    End Property

    Public Property BlnSelected() As Boolean Implements IBExTreeItem.BlnSelected
        Get
            ' Selection belongs to the whole node, so every item of a node reports and sets the
            ' same value.
            Return fNode.Selected
        End Get
        Set(ByVal Value As Boolean)
            fNode.Selected = Value
        End Set
    End Property

End Class

''' <summary>adapter class between the BExTree column elements and the new tree columns</summary>
''' <remarks>In AS-classic there where a fixed number of tree node columns with fixed color properties (root, child, owner draw). In the new version the column count can be modified. column specific color property is realised by custom(overriden) treenode colors</remarks>
Public Class NBExTreeColumn
    Implements IBExTreeColumn


#Region "Implementation (Protected, Friend)"
    ''' <summary>
    ''' Name, caption and width stay at their defaults until assigned; only the owning tree is fixed
    ''' here.
    ''' </summary>
    Protected Friend Sub New(ByVal iTree As NBExTableTree)
        fTree = iTree
    End Sub

#End Region

#Region "Member Variables"
    Private fName As String
    Private fCaption As String
    Private fWidth As Integer
    Friend fTree As NBExTableTree
#End Region

#Region "Property-Implementation (Public)"
    Public Property ColumnName() As String Implements IBExTreeColumn.ColumnName
        Get
            Return fName
        End Get
        Set(ByVal Value As String)
            fName = Value
        End Set
    End Property

    Public Property BlnSelected() As Boolean Implements IBExTreeColumn.BlnSelected
        Get
            ' Always reports False, and assignments are ignored.
            Return False
        End Get
        Set(ByVal Value As Boolean)

        End Set
    End Property

    Public Property Width() As Integer Implements IBExTreeColumn.Width
        Get
            Return fWidth
        End Get
        Set(ByVal Value As Integer)
            fWidth = Value
        End Set
    End Property


    Public Property Caption() As String Implements IBExTreeColumn.Caption
        Get
            Return fCaption
        End Get
        Set(ByVal Value As String)
            fCaption = Value
        End Set
    End Property

    ''' <summary>
    ''' Alias of Caption, so both read and write the same field.
    ''' </summary>
    Public Property Heading() As String Implements IBExTreeColumn.Heading
        Get
            Return Caption
        End Get
        Set(ByVal Value As String)
            Caption = Value
        End Set
    End Property

    ReadOnly Property Tree() As IBExTableTree Implements IBExTreeColumn.Tree
        Get
            Return fTree
        End Get
    End Property

    Public Property IsHierarchyColumn() As Boolean Implements IBExTreeColumn.IsHierarchyColumn
        Get
            ' A column counts as the hierarchy column only when its name equals the tree's
            ' hierarchy column name.
            Return ColumnName = fTree.HierarchyColumnName
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                fTree.HierarchyColumnName = ColumnName
            Else
                ' Setting False assigns the tree's hierarchy column index 0 instead of checking
                ' this column, so it changes the tree even when this column was not the hierarchy
                ' column.
                fTree.HierarchyColumnIndex = 0
            End If
        End Set
    End Property

    ''' <summary>ingnored proeprty. not used in the current context</summary>
    ''' <remarks></remarks>
    Public Property MaxWidth() As Integer Implements IBExTreeColumn.MaxWidth
        Get
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property


    ''' <summary>ingnored proeprty. not used in the current context</summary>
    ''' <remarks></remarks>
    Public Property MinWidth() As Integer Implements IBExTreeColumn.MinWidth
        Get
        End Get
        Set(ByVal Value As Integer)
        End Set
    End Property


    ''' <summary>ingnored proeprty. not used in the current context</summary>
    ''' <remarks></remarks>
    Public Property Hidden() As Boolean Implements IBExTreeColumn.Hidden
        Get
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property
#End Region

End Class
End Namespace
