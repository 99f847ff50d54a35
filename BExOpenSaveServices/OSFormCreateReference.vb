' Shows a modal dialog where the user picks a folder from a lazily loaded folder tree, can create,
' rename or delete folders there, and adds a reference to one object to the chosen folder.
' RunDialog stores the object data, resets state and calls ShowDialog; Load only starts a timer,
' and its tick reads the top level of the tree. Each folder node carries its OSNodeData in Tag,
' and mAllTreeNodes maps node IDs to tree nodes so that children can find their parents. A folder
' not yet read holds one placeholder child, which is swapped for the real children when it is
' first expanded. A fatal server message is stored in mException and closes the dialog through the
' cancel handler, and RunDialog rethrows it after ShowDialog returns.
Option Explicit On 
Option Strict On

Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExObjects

Friend Class OSFormCreateReference
    Inherits System.Windows.Forms.Form

#Region "constants, variables, types, properties, events"
    ''' <summary>
    ''' Node ID given to the favorites pseudo root built in CmdGetFolders. The server does not know
    ''' this key, so TextExistsInCurrentView passes "" in its place and OnCreateFolder never reads
    ''' children for it.
    ''' </summary>
    Private Const gcFavoritesNodeID As String = "#DUMMYROOT_FAVORITES"

    Private mDataProv As IOSDataProvider
    ''' <summary>
    ''' Flags handed back by RunDialog: FolderCreated is set once any folder is created during the
    ''' session, and ReferenceCreated is set only when the entry was added.
    ''' </summary>
    Private mResult As OSCreateFolderRefResult
    Private mObjType As BExObjectType
    Private mObjKey As String
    Private mObjText As String
    Private mViewID As String

    ''' <summary>
    ''' Text of the placeholder child. AddDummyReadDataChild and RemoveDummyReadDataChild find
    ''' placeholders by this text, while AfterExpand and OnCreateFolder find them by their Nothing
    ''' Tag.
    ''' </summary>
    Private mDummyReadChildText As String
    ''' <summary>
    ''' Maps NodeID to the TreeNode built for it. It is used to find parents and to skip folders
    ''' already shown, and it is cleared each time mTree is cleared so the two stay in step.
    ''' </summary>
    Private mAllTreeNodes As Hashtable = New Hashtable
    ''' <summary>
    ''' True only while ExpandNodeByProgram runs, so an AfterExpand raised by code does not start a
    ''' server read.
    ''' </summary>
    Private mNodeExpandedByProgram As Boolean

    ''' <summary>
    ''' Fatal exception caught in HandleMessages or HandleDeleteFolderResult while the dialog is
    ''' open. RunDialog rethrows it after the dialog closes.
    ''' </summary>
    Private mException As Exception

#End Region 'constants, variables, types, properties, events


#Region "public methods"
    ''' <summary>
    ''' Blocks until the dialog closes and then returns mResult. Reset runs before ShowDialog so
    ''' that a reused form starts with an empty tree and cleared flags.
    ''' </summary>
    Public Overloads Function RunDialog(ByVal piParentForm As Form, ByVal piDataProv As IOSDataProvider, _
        ByVal piObjType As BExObjectType, ByVal piObjKey As String, ByVal piObjText As String, _
        ByVal piViewID As String, ByVal piDlgTitle As String) As OSCreateFolderRefResult

        'assign parameters 
        mDataProv = piDataProv
        mObjType = piObjType
        mObjKey = piObjKey
        mObjText = piObjText
        mViewID = piViewID

        ' An empty title falls back to the default pooled text.
        If piDlgTitle = "" Then
            Me.Text = OSGlobal.TextPool("095", "Add to Folder")
        Else
            Me.Text = piDlgTitle
        End If

        'init dialog 
        Reset()

        'modal display dialog 
        ShowDialog(piParentForm)

        ' The exception was caught inside an event handler so that the dialog could close first.
        ' Here it is traced and passed on to the caller of RunDialog.
        If Not (mException Is Nothing) Then
            System.Diagnostics.Trace.WriteLine("OSDialogForm caught Exception: " & mException.Message)
            System.Diagnostics.Trace.Flush()
            Throw mException
        End If

        'return result 
        RunDialog = mResult
    End Function

#End Region


#Region "private methods"

    ''' <summary>
    ''' All buttons stay disabled until OnSelectedNodeChanged runs after the first read and enables
    ''' them for a selected folder.
    ''' </summary>
    Private Sub Reset()
        mResult.FolderCreated = False
        mResult.ReferenceCreated = False
        mException = Nothing

        mAllTreeNodes.Clear()
        mTree.Nodes.Clear()
        btnOK.Enabled = False
        btnNewFolder.Enabled = False
        btnDeleteFolder.Enabled = False
    End Sub


    'dialog specific: initialize 
    Private Sub Init()
        'set images 
        btnNewFolder.ImageList = BExSharedImageList.SmallImageList
        ' Init is called once from the constructor, after InitializeComponent has created these
        ' controls.
        btnNewFolder.ImageIndex = CInt(BExImageIndex.NewBExFolder)
        btnDeleteFolder.ImageList = BExSharedImageList.SmallImageList
        btnDeleteFolder.ImageIndex = CInt(BExImageIndex.DeleteBExFolder)

        mTree.ImageList = BExSharedImageList.SmallImageList
        mTree.ImageIndex = CInt(BExImageIndex.BExFolder)

        ' This text must be set before any node is added, because placeholders are created and
        ' recognised by it.
        mDummyReadChildText = OSGlobal.TextPool("018", "Data is being read...")

        'set texts 
        Me.lblHeading.Text = OSGlobal.TextPool("100", "Select a Folder")
        btnNewFolder.Text = OSGlobal.TextPool("027", "Create Folder")
        btnNewFolder.Tooltip = btnNewFolder.Text
        cmNewFolder.Text = btnNewFolder.Text
        btnDeleteFolder.Text = OSGlobal.TextPool("054", "Delete Folder")
        btnDeleteFolder.Tooltip = btnDeleteFolder.Text
        cmDeleteFolder.Text = btnDeleteFolder.Text
        cmRenameFolder.Text = OSGlobal.TextPool("028", "Rename Folder")
        btnOK.Text = OSGlobal.TextPool("004", "OK")
        btnCancel.Text = OSGlobal.TextPool("005", "Cancel")

        'register context menus 
        mTree.ContextMenu = mContextMenu
    End Sub

    ''' <summary>
    ''' On a fatal server message the exception is stored and the cancel handler closes the form,
    ''' which leaves ReferenceCreated False. Other messages are only shown.
    ''' </summary>
    Private Overloads Sub HandleMessages(ByVal piMessages As BExMessages, ByVal piSummaryMsgText As String)
        Try
            OSGlobal.HandleMessages(piMessages, piSummaryMsgText, "", Nothing)
        Catch e As OSFatalServerMsgException
            mException = e
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Sub

    ''' <summary>
    ''' If a fatal exception is caught, the function keeps its default False, so OnDeleteFolder
    ''' leaves the node in place.
    ''' </summary>
    Private Function HandleDeleteFolderResult(ByVal piDeleteResult As OSDeleteResult, ByVal piMsgList As BExMessages) As Boolean
        Try
            HandleDeleteFolderResult = OSGlobal.HandleDeleteFolderResult(Me, piDeleteResult, "", piMsgList)
        Catch e As OSFatalServerMsgException
            mException = e
            btnCancel_Click(Nothing, Nothing)
        End Try
    End Function

#Region "tree view management"

    'read folders and add them to tree view
    'if piParentID = "" then read entire tree 
    Private Sub ReadAndDisplayFolders(ByVal piParentID As String, ByVal piInitialize As Boolean)
        Dim lNode As OSNodeData
        Dim lNodes As OSNodesTable
        Dim lMsgList As BExMessages = Nothing
        Dim lTreeNode As TreeNode

        ' In the role view "RO" the first read is skipped when the connection reports that the
        ' user cannot change PFCG roles. A single text node without a Tag is shown instead, so
        ' SelectedFolder stays Nothing and the buttons stay disabled from Reset.
        If piInitialize AndAlso piParentID = "" AndAlso mViewID = "RO" AndAlso _
            Not dramevel.bi.et.Communication.CommunicationFactory.SAPConnection.CanChangePFCGRoles Then
            'user is not assigned to roles 
            mTree.Nodes.Clear()
            mAllTreeNodes.Clear()
            mTree.Nodes.Add(OSGlobal.TextPool("117", "You are not assigned to roles."))
            Exit Sub
        End If

        Me.Cursor = Cursors.WaitCursor
        lNodes = CmdGetFolders(piParentID, lMsgList)
        HandleMessages(lMsgList, "")
        Me.Cursor = Cursors.Default
        ' The first read replaces the whole tree. A read for one parent only drops that parent's
        ' placeholder, and this happens before its children are added.
        If piInitialize Then
            mTree.Nodes.Clear()
            mAllTreeNodes.Clear()
        Else
            If piParentID <> "" AndAlso mAllTreeNodes.ContainsKey(piParentID) Then
                'remove dummy read string from parent
                lTreeNode = CType(mAllTreeNodes.Item(piParentID), TreeNode)
                RemoveDummyReadDataChild(lTreeNode)
            End If
        End If
        ' If nothing comes back, an expanded parent is left with neither children nor a
        ' placeholder, so it is not read again.
        If lNodes Is Nothing Then
            Exit Sub
        End If
        For Each lNode In lNodes
            ' Children read on expansion force their parent open. During the first read,
            ' AddFolderToTree decides which parents open.
            AddFolderToTree(lNode, Not piInitialize)
        Next
        If piInitialize Then
            ' The explicit call also covers an empty tree, where no node gets selected.
            If mTree.GetNodeCount(False) > 0 Then
                mTree.SelectedNode = mTree.Nodes(0)
            Else
                mTree.SelectedNode = Nothing
            End If
            OnSelectedNodeChanged()
        End If
    End Sub

    'pre-condition: piFolder is a BEX folder (not "favorites") node data item
    'it is added to the parent node in the tree, or to the root 
    Private Sub AddFolderToTree(ByVal piFolder As OSNodeData, ByVal piForceExpandParent As Boolean, Optional ByVal piEditLabel As Boolean = False)
        Dim lNewTreeNode As TreeNode
        Dim lParentNode As TreeNode = Nothing
        ' Nothing, non-folder entries and IDs already in the tree are skipped, so reading a parent
        ' again adds no duplicates.
        If piFolder Is Nothing Then Exit Sub
        If Not piFolder.IsFolder Then Exit Sub
        If mAllTreeNodes.ContainsKey(piFolder.NodeID) Then Exit Sub

        lNewTreeNode = New TreeNode(piFolder.Text, CInt(BExImageIndex.BExFolder), CInt(BExImageIndex.BExFolder))
        ' Every new folder gets a placeholder so that it shows an expand sign. Its real children
        ' are read when it is first expanded.
        AddDummyReadDataChild(lNewTreeNode)
        lNewTreeNode.Tag = piFolder

        ' The parent is found by ID. A folder with an empty ParentID, or whose parent is not shown
        ' yet, goes to the root, so a parent must come before its children in the nodes table.
        If mAllTreeNodes.ContainsKey(piFolder.ParentID) Then
            lParentNode = CType(mAllTreeNodes.Item(piFolder.ParentID), TreeNode)
        End If

        If lParentNode Is Nothing Then
            mTree.Nodes.Add(lNewTreeNode)

        Else
            ' Once the parent has a real child its placeholder is removed. AfterExpand then no
            ' longer sees a sole child with a Nothing Tag and does not read it again.
            RemoveDummyReadDataChild(lParentNode)
            lParentNode.Nodes.Add(lNewTreeNode)
            Dim parentData As OSNodeData = CType(lParentNode.Tag, OSNodeData)
            If piForceExpandParent Then
                ExpandNodeByProgram(lParentNode)
            Else
                ' Without forcing, only a top-level parent opens. For example, in a first read A
                ' (ParentID "") is a root; its child B opens A because "" is not a key, but B's
                ' child C does not open B because A is in the map.
                If (parentData IsNot Nothing) AndAlso Not mAllTreeNodes.ContainsKey(parentData.ParentID) Then
                    'root level node that has not been added yet 
                    ExpandNodeByProgram(lParentNode)
                End If
            End If
        End If

        ' Registered after the parent lookup. The check at the top of the method keeps
        ' Hashtable.Add from meeting a duplicate key.
        mAllTreeNodes.Add(piFolder.NodeID, lNewTreeNode)

        ' Used for a newly created folder. Selecting it runs OnSelectedNodeChanged, which turns
        ' LabelEdit on for a non-root folder before BeginEdit starts the in-place rename.
        If piEditLabel Then
            mTree.SelectedNode = lNewTreeNode
            lNewTreeNode.BeginEdit()
        End If
    End Sub

    ''' <summary>
    ''' Setting the flag around Expand makes OnFolderWithoutChildrenExpanded return early, so no
    ''' read is started.
    ''' </summary>
    Private Sub ExpandNodeByProgram(ByVal piNode As TreeNode)
        If piNode Is Nothing Then Exit Sub
        mNodeExpandedByProgram = True
        piNode.Expand()
        mNodeExpandedByProgram = False
    End Sub

    ''' <summary>
    ''' Keeps at most one placeholder per node.
    ''' </summary>
    Private Sub AddDummyReadDataChild(ByVal piNode As TreeNode)
        Dim lNode As TreeNode
        If piNode Is Nothing Then Exit Sub
        For Each lNode In piNode.Nodes
            If lNode.Text = mDummyReadChildText Then
                Exit Sub
            End If
        Next
        lNode = New TreeNode(mDummyReadChildText, CInt(BExImageIndex.ReadingData), CInt(BExImageIndex.ReadingData))
        piNode.Nodes.Add(lNode)
    End Sub

    Private Sub RemoveDummyReadDataChild(ByVal piParent As TreeNode)
        Dim lNode As TreeNode
        ' Matches are collected first so that Nodes is not changed while it is being enumerated.
        Dim lNodesToRemove As New Microsoft.VisualBasic.Collection
        If piParent Is Nothing Then Exit Sub
        For Each lNode In piParent.Nodes
            If lNode.Text = mDummyReadChildText Then
                lNodesToRemove.Add(lNode, Nothing, Nothing, Nothing)
            End If
        Next
        For Each lNode In lNodesToRemove
            piParent.Nodes.Remove(lNode)
        Next
    End Sub

#End Region 'tree view management 

#Region "read folders when nodeges are expanded "

#Region "node selection and expansion"

    ''' <summary>
    ''' Nothing when no node is selected, when the selected node has no Tag (a placeholder or the
    ''' role text) or when it is an entry rather than a folder.
    ''' </summary>
    Private ReadOnly Property SelectedFolder() As OSNodeData
        Get
            If (SelectedNode Is Nothing) OrElse Not SelectedNode.IsFolder Then Return Nothing
            Return CType(mTree.SelectedNode.Tag, OSNodeData)
        End Get
    End Property

    ''' <summary>
    ''' A root is a folder with an empty ParentID, such as the favorites pseudo root or a top-level
    ''' folder of another view. Roots cannot be renamed or deleted, but they can hold new folders
    ''' and references.
    ''' </summary>
    Private Function SelectedFolderIsRoot() As Boolean
        If SelectedFolder Is Nothing OrElse SelectedFolder.ParentID <> "" Then
            Return False
        Else
            Return True
        End If
    End Function

    Private ReadOnly Property SelectedNode() As OSNodeData
        Get
            If mTree.SelectedNode Is Nothing Then Return Nothing
            Return CType(mTree.SelectedNode.Tag, OSNodeData)
        End Get
    End Property

    'called on tree View after selection 
    Private Sub OnSelectedNodeChanged()
        ' Rename and delete need a non-root folder, while a new folder and OK only need some
        ' folder. Each context-menu item mirrors its button.
        mTree.LabelEdit = SelectedFolder IsNot Nothing AndAlso Not SelectedFolderIsRoot()
        cmRenameFolder.Enabled = mTree.LabelEdit
        btnNewFolder.Enabled = SelectedFolder IsNot Nothing
        cmNewFolder.Enabled = btnNewFolder.Enabled
        btnDeleteFolder.Enabled = SelectedFolder IsNot Nothing AndAlso Not SelectedFolderIsRoot()
        cmDeleteFolder.Enabled = btnDeleteFolder.Enabled

        btnOK.Enabled = Not (SelectedFolder Is Nothing)
    End Sub

    'called from tree view after node expansion 
    Private Sub OnFolderWithoutChildrenExpanded(ByVal piNode As OSNodeData)
        ' Programmatic expansions already have their children, so no read is started for them.
        If mNodeExpandedByProgram Then Exit Sub
        If piNode Is Nothing Then Exit Sub
        ReadAndDisplayFolders(piNode.NodeID, False)
    End Sub


#End Region

#End Region 'read folders when nodes are expanded

#Region "create, delete, rename folder"

    Private Sub OnCreateFolder()
        Dim lNewFolder As OSNodeData
        Dim lMsgList As BExMessages = Nothing
        Dim lNewFolderName As String = OSGlobal.TextPool("029", "New Folder")
        Dim lViewID As String = mViewID
        Dim lParentFolder As OSNodeData = SelectedFolder
        Dim lSummaryMsg As String

        ' Without a selected folder there is no parent to create under.
        If lParentFolder Is Nothing Then Exit Sub
        ' Existing subfolders of a parent that has not been read yet are loaded first. Those of the
        ' favorites pseudo root were read with the tree, and the server knows no such key.
        If lParentFolder.NodeID <> gcFavoritesNodeID AndAlso mTree.SelectedNode.Nodes.Count = 1 AndAlso _
            mTree.SelectedNode.Nodes.Item(0).Tag Is Nothing Then ReadAndDisplayFolders(lParentFolder.NodeID, False)
        Me.Cursor = Cursors.WaitCursor
        ' The server creates the folder under the parent's RoleKey with the default name. ParentID
        ' is then set to the parent's NodeID so that AddFolderToTree nests the folder, opens the
        ' parent and starts the rename.
        lNewFolder = mDataProv.CreateFolder(lViewID, lParentFolder.RoleKey, lNewFolderName, lMsgList)
        Me.Cursor = Cursors.Default
        If Not (lNewFolder Is Nothing) Then
            lNewFolder.ParentID = lParentFolder.NodeID      'by convention, always 
            AddFolderToTree(lNewFolder, True, True)
            mResult.FolderCreated = True
            lSummaryMsg = "" 'no success message because editing starts immediately 
        Else
            lSummaryMsg = OSGlobal.TextPool("056", "Folder could not be created.")
        End If
        HandleMessages(lMsgList, lSummaryMsg)
    End Sub

    Private Sub OnDeleteFolder()
        Dim lDeleteResult As OSDeleteResult
        Dim lTreeNode As TreeNode
        Dim lMsgList As BExMessages
        Dim lViewID As String = mViewID
        Dim lFolder As OSNodeData = SelectedFolder
        lTreeNode = mTree.SelectedNode
        lMsgList = Nothing
        If Not (lTreeNode Is Nothing) Then

            If lFolder Is Nothing Then Exit Sub
            ' Nothing is sent unless the user confirms deleting this folder by its text.
            If Not OSGlobal.QueryDeleteFolder(lFolder.Text) Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            lDeleteResult = mDataProv.DeleteFolder(lViewID, lFolder.RoleKey, lMsgList)
            Me.Cursor = Cursors.Default
            ' The node, and with it its subtree, is removed only when HandleDeleteFolderResult
            ' reports success.
            If Not HandleDeleteFolderResult(lDeleteResult, lMsgList) Then Exit Sub

            lTreeNode.Remove()
        End If
    End Sub

    Private Sub OnRenameFolder()
        Dim lNode As OSNodeData = SelectedFolder
        Dim lTreeNode As TreeNode = mTree.SelectedNode

        If Not (lTreeNode Is Nothing) Then
            If lNode Is Nothing Then Exit Sub
            ' Editing only starts when LabelEdit is on, which OnSelectedNodeChanged allows only
            ' for non-root folders.
            lTreeNode.BeginEdit()
        End If
    End Sub

#End Region

#Region "event handlers"
    Private Sub OSFormCreateReference_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' The first server read is deferred to the timer tick, so it runs after Load has returned.
        mInitTimer.Start()
    End Sub

    Private Sub mInitTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mInitTimer.Tick
        ' Stopping first makes the initial read run only once.
        mInitTimer.Stop()
        ReadAndDisplayFolders("", True)
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        Dim lSuccess As Boolean
        Dim lMsgList As BExMessages = Nothing
        Dim lSummaryMsg As String
        Dim lFolder As OSNodeData = SelectedFolder
        Dim lRoleKey As String
        If lFolder Is Nothing Then Exit Sub
        lRoleKey = lFolder.RoleKey

        ' A duplicate name only triggers a question, and the user may still add the entry.
        If TextExistsInCurrentView(mObjText) Then
            'ask whether to add anyway 
            If Not OSGlobal.QueryAddDuplicateTextToFolder(mObjText) Then Exit Sub
        End If

        ' The entry is created under the selected folder's RoleKey. On failure the dialog stays
        ' open so that another folder can be chosen.
        lSuccess = CmdCreateFolderEntry(lRoleKey, lMsgList)
        If Not lSuccess Then
            lSummaryMsg = OSGlobal.TextPool("096", "Object Could Not Be Added To Folder.")
            mResult.ReferenceCreated = False
        Else
            lSummaryMsg = ""    'no messages shown in case of success 
            mResult.ReferenceCreated = True
        End If
        HandleMessages(lMsgList, lSummaryMsg)
        If lSuccess Then Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        ' Also reached from HandleMessages and HandleDeleteFolderResult on a fatal error, so a
        ' failed session never reports a reference.
        mResult.ReferenceCreated = False
        Me.Close()
    End Sub

    Private Sub mTree_AfterSelect(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles mTree.AfterSelect
        OnSelectedNodeChanged()
    End Sub

    Private Sub mTree_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles mTree.AfterExpand
        ' A read is started only while the sole child is a placeholder, recognised by its Nothing
        ' Tag.
        If e.Node.Nodes.Count = 1 AndAlso _
            e.Node.Nodes.Item(0).Tag Is Nothing Then OnFolderWithoutChildrenExpanded(CType(e.Node.Tag, OSNodeData))
    End Sub

    Private Sub mTree_AfterLabelEdit(ByVal sender As Object, ByVal e As NodeLabelEditEventArgs) Handles mTree.AfterLabelEdit
        Dim MsgList As BExMessages = Nothing
        Dim lSummaryMsg As String
        Dim lSuccess As Boolean

        ' A cancelled edit gives a Nothing label, which compares equal to "" here, so cancelled
        ' edits, empty names and unchanged names reach no server.
        If e.Label <> "" Then
            'renaming case 
            If e.Label = e.Node.Text Then Exit Sub

            Me.Cursor = Cursors.WaitCursor
            lSuccess = CmdRenameSelectedFolder(e.Label, MsgList)
            Me.Cursor = Cursors.Default
            If Not lSuccess Then
                lSummaryMsg = OSGlobal.TextPool("106", "Folder could not be renamed.")
                ' If the rename fails, CancelEdit puts the old text back in the node.
                e.CancelEdit = True
            Else
                lSummaryMsg = ""
            End If
            HandleMessages(MsgList, lSummaryMsg)
        End If
    End Sub

    Private Sub mTree_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles mTree.MouseDown
        ' A right click selects the node under the cursor so that the context menu acts on it. A
        ' click on empty space selects Nothing.
        If e.Button = MouseButtons.Right Then
            mTree.SelectedNode = mTree.GetNodeAt(New Point(e.X, e.Y))
        End If
    End Sub

    Private Sub btnNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewFolder.Click
        OnCreateFolder()
    End Sub

    Private Sub btnDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteFolder.Click
        OnDeleteFolder()
    End Sub

    Private Sub cmDeleteFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmDeleteFolder.Click
        OnDeleteFolder()
    End Sub

    Private Sub cmNewFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmNewFolder.Click
        OnCreateFolder()
    End Sub

    Private Sub cmRenameFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmRenameFolder.Click
        OnRenameFolder()
    End Sub

#End Region

#Region "communication layer handling "
    Private Function CmdGetFolders(ByVal piParentID As String, ByRef peMessages As BExMessages) As OSNodesTable
        Dim lIParams As OSGetNodesIParams
        Dim lEParams As OSGetNodesEParams
        Dim lFavoritesNode As OSNodeData = Nothing

        ' The request uses save mode with the current object type and view. An empty parent ID
        ' asks for the top level.
        lIParams = New OSGetNodesIParams(mObjType, OSMode.Save, mViewID, piParentID)

        'set params
        lEParams = Nothing
        ' GetNodes fills lEParams and, in the favorites view, lFavoritesNode.
        mDataProv.GetNodes(lIParams, lEParams, lFavoritesNode, peMessages)

        'process result: bex implementation does not return a root folder data in 
        'favorites view, so we create a pseudo folder and insert it as a parent into 
        'the result node table 
        If mViewID = "FA" AndAlso piParentID = "" AndAlso Not (lFavoritesNode Is Nothing) Then
            Dim lNode As OSNodeData
            lFavoritesNode.ParentID = ""
            lFavoritesNode.NodeID = gcFavoritesNodeID
            For Each lNode In lEParams.NodesTable
                If lNode.ParentID = "" Then lNode.ParentID = lFavoritesNode.NodeID
            Next
            lEParams.NodesTable.Insert(0, lFavoritesNode)
        End If

        'return 
        CmdGetFolders = lEParams.NodesTable
    End Function

    'checks whether an entry with the same text exists in the current view
    Private Function TextExistsInCurrentView(ByVal piObjText As String) As Boolean
        ' The server is read again because the tree holds only folders, as AddFolderToTree skips
        ' entries.
        Dim lParentFolder As OSNodeData = SelectedFolder
        If lParentFolder Is Nothing Then Return False

        Dim lNodes As OSNodesTable
        Dim lNode As OSNodeData
        Dim lParentFolderKey As String = lParentFolder.NodeID
        Dim lMsgList As BExMessages

        'get nodes of the selected folder  
        'note: to read out nodes in the favorites view, we need to pass pseudo root folder key
        '       '""', other wise the entire folder path will be read out in the table. 
        Cursor = Cursors.WaitCursor
        ' The pseudo root is read as "". CmdGetFolders then rewrites ParentID "" to
        ' gcFavoritesNodeID, so the comparison below still matches.
        If lParentFolderKey = gcFavoritesNodeID Then
            'pseudo root folder
            lNodes = CmdGetFolders("", lMsgList)
        Else
            'regular root folder or regular folder
            lNodes = CmdGetFolders(lParentFolderKey, lMsgList)
        End If
        Cursor = Cursors.Default
        HandleMessages(lMsgList, "")

        'search for the object text in the tnodes table by comparing texts 
        If lNodes Is Nothing Then Return False
        ' Only direct non-folder children whose text is exactly equal count as a duplicate.
        For Each lNode In lNodes
            If (lNode.ParentID = lParentFolderKey) AndAlso _
                Not lNode.IsFolder AndAlso _
                (lNode.Text = piObjText) Then
                Return True
            End If
        Next
        Return False
    End Function

    Private Function CmdCreateFolderEntry(ByVal piParentFolderKey As String, ByRef peMsgList As BExMessages) As Boolean
        ' Success means the provider returned an object. The key passed in is the folder's
        ' RoleKey.
        Return (Not (mDataProv.CreateFolderEntry(mViewID, mObjType, mObjKey, mObjText, piParentFolderKey, peMsgList) Is Nothing))
    End Function

    Private Function CmdRenameSelectedFolder(ByVal piNewName As String, ByRef peMsgList As BExMessages) As Boolean
        ' Relies on the node being edited being the selected folder.
        Return mDataProv.RenameFolder(mViewID, SelectedFolder.RoleKey, piNewName, peMsgList)
    End Function

#End Region
#End Region 'private methods

    Public Sub New()
        MyBase.New()
        '
        ' Required for Windows Form Designer support.
        '
        InitializeComponent()

        ' Init comes after InitializeComponent because it sets images, texts and menus on the
        ' controls that InitializeComponent creates.
        Init()
    End Sub

End Class
