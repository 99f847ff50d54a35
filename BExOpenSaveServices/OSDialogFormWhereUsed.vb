' Shows a modal dialog that lists where-used entries in a tree, with one root node per object
' type. OSDialogWhereUsed.Run creates the form on its first call and reuses it after that. On each
' call it sets the title and message and fills the tree through SetWhereUsedList before calling
' ShowDialog. Each entry goes through AddEntryToDisplay, which finds or creates the type's root
' node with GetObjTypeRootNode and adds a child only if ChildExists finds no child with the same
' key. Node Tags hold the type string for root nodes and the object key for child nodes, and both
' lookups compare against these Tags.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common

''' <summary>
''' Delegate to show WhereUsed Dialog.
''' </summary>
Friend Class OSDialogWhereUsed

    ''' <summary>
    ''' Kept between calls, so later calls reuse the same form instance; the OK button only hides
    ''' the form.
    ''' </summary>
    Private mDialog As OSDialogFormWhereUsed
    ''' <summary>
    ''' Constructor
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub New()
    End Sub

    ''' <summary>
    ''' Shows Dialog.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub Run(ByVal pParent As Form, ByVal pTitle As String, ByVal pMessage As String, _
                   ByVal pWhereUsedList As OSWhereUsedList)

        If mDialog Is Nothing Then
            mDialog = New OSDialogFormWhereUsed
        End If

        mDialog.Text = pTitle

        mDialog.Message = pMessage

        mDialog.SetWhereUsedList(pWhereUsedList)

        mDialog.ShowDialog(pParent)
    End Sub

End Class

''' <summary>
''' Displays Where Used Information.
''' </summary>
Partial Friend Class OSDialogFormWhereUsed
    Inherits Form

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Gets/sets Message in Dialog.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Property Message() As String
        Get
            Return lblMessage.Text
        End Get

        Set(ByVal Value As String)
            lblMessage.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills Dialog with Where Used Entries.
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
    Public Sub SetWhereUsedList(ByVal pWhereUsedList As OSWhereUsedList)
        Dim lEntry As OSWhereUsedEntry

        ' A null list empties the tree, so no entries from the previous Run stay on
        ' screen.
        If pWhereUsedList Is Nothing Then
            mTree.Nodes.Clear()
            Exit Sub
        End If

        mTree.BeginUpdate()

        mTree.Nodes.Clear()

        mTree.ImageList = BExSharedImageList.SmallImageList

        For Each lEntry In pWhereUsedList
            Call AddEntryToDisplay(lEntry)
        Next

        mTree.EndUpdate()
    End Sub

    Private Sub AddEntryToDisplay(ByVal pEntry As OSWhereUsedEntry)
        Dim lTypeRootNode As TreeNode
        Dim lNode As TreeNode
        Dim lImgIdx As Integer
        Dim lText As String
        Dim lKey As String

        'Gets BEx RootNode
        lTypeRootNode = GetObjTypeRootNode(pEntry)

        lImgIdx = OSGlobal.GetObjectTypeLocalImageIndex(pEntry.ObjType)

        'Builds Text
        If (pEntry.ObjText <> "") Then
            ' An entry with ObjText "Sales" and ObjKey "Q1" shows as "Sales[Q1]", and with an
            ' empty ObjText it shows just "Q1".
            lText = pEntry.ObjText + "[" + pEntry.ObjKey + "]"
        Else
            lText = pEntry.ObjKey
        End If

        If pEntry.ObjKey = "" Then
            ' Every keyless entry of one type gets this same key, so only the first of them
            ' appears under that type.
            lKey = "!INVALID_ENTRY!"
        Else
            lKey = pEntry.ObjKey
        End If

        'Adds node, if not already in place.
        If ChildExists(lTypeRootNode, lKey) = False Then
            lNode = New TreeNode(lText, lImgIdx, lImgIdx)
            lNode.Tag = lKey

            lTypeRootNode.Nodes.Add(lNode)

            Call lTypeRootNode.Expand()
        End If

    End Sub

    Private Function ChildExists(ByVal piRoot As TreeNode, ByVal piObjKey As String) As Boolean
        Dim lChild As TreeNode

        For Each lChild In piRoot.Nodes
            If CType(lChild.Tag, String) = piObjKey Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Function GetObjTypeRootNode(ByVal pEntry As OSWhereUsedEntry) As TreeNode
        Dim lNode As TreeNode
        Dim lIndex As Integer
        Dim ltext As String

        For Each lNode In mTree.Nodes
            If CType(lNode.Tag, String) = pEntry.ObjTypeString Then
                Return lNode
            End If
        Next

        ' This image index is used for every type root node, while child nodes take a per-type
        ' index.
        lIndex = 43

        If pEntry.ObjType = BExObjects.BExObjectType.Undefined Then
            ltext = pEntry.ObjTypeString
        Else
            ' If the lookup of the type's display text throws, the raw type string is shown
            ' instead, so the rest of the list still fills.
            Try
                ltext = OSGlobal.DataProv.GetObjTypeInfo(pEntry.ObjType).ObjTypeText
            Catch ex As Exception
                ltext = pEntry.ObjTypeString
            End Try
        End If

        lNode = New TreeNode(ltext, lIndex, lIndex)
        lNode.Tag = pEntry.ObjTypeString
        mTree.Nodes.Add(lNode)

        Return lNode
    End Function


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' Hides rather than closes, which ends ShowDialog and leaves the form intact for the next
        ' Run.
        Me.Hide()
    End Sub
End Class
