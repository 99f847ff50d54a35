' Dialog that shows a tree of role folders and reports which folder the user picked. The caller
' sets ObjectType, OpenMode and ShowChangeableOnly, fills the tree through Init, shows the form,
' then reads OKCode and SelectedNodeUID. Expanding a node that has no children asks the backend
' for that node's children through OpenObjectsGet, and FillTree adds them. Both filling paths keep
' only folder rows. OK and Cancel hide the form instead of closing it, so the result properties
' can still be read afterwards.
Imports dramevel.bi.et.common.BExGlobal
Imports dramevel.bi.et.common.BExControls
Imports dramevel.bi.et.common.BExCommon
Imports dramevel.bi.et.common.BExCommon.StringTable
Imports dramevel.bi.et.common.BExCommon.TreeItem
Imports dramevel.bi.et.common.BExTree.BExTreeConst
Imports System.ComponentModel
Imports dramevel.bi.et.Communication

Friend Class RolesTreeForm
    Inherits System.Windows.Forms.Form
    Dim pGlobalData As BExGlobal
    ''' <summary>
    ''' Holds the result code; the OK button, the Cancel button and a close while visible each set
    ''' it.
    ''' </summary>
    Dim pOKCode As Short
    ''' <summary>
    ''' Last selected node; Init and RolesTree_SelChange set it, and SelectedNodeUID reads it.
    ''' </summary>
    Dim pSelectedNode As BExTree.IBExTreeNode
    ''' <summary>
    ''' Together with pOpenMode and pShowChangeableOnly, this only shapes the request row built in
    ''' RolesTree_ExpandNoChildren.
    ''' </summary>
    Dim pObjectType As String
    Dim pOpenMode As Boolean
    Dim pShowChangeableOnly As Boolean

    Private Sub InitTree()
        Me.RolesTree.Columns.AddColumns("Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder")
        Me.RolesTree.HierarchyColumnIndex = 2
        Me.RolesTree.Structures.Item("Level").Hidden = True
        Dim lRet As Integer
        For lRet = 0 To Me.RolesTree.Columns.Count - 1
            Me.RolesTree.Columns.Item(lRet).Hidden = True
        Next
        Me.RolesTree.Columns.Item("Text").Hidden = False
        Me.RolesTree.AllowEditing = False
    End Sub


    Public Property GlobalData() As BExGlobal
        Get
            GlobalData = pGlobalData
        End Get
        Set(ByVal GlobalDataNew As BExGlobal)
            pGlobalData = GlobalDataNew
        End Set
    End Property

    Public ReadOnly Property OKCode() As Short
        Get
            OKCode = pOKCode
        End Get
    End Property
    Public WriteOnly Property ObjectType() As String
        Set(ByVal ObjectTypeNew As String)
            pObjectType = ObjectTypeNew
        End Set
    End Property
    Public WriteOnly Property ShowChangeableOnly() As Boolean
        Set(ByVal NewShowChangeableOnly As Boolean)
            pShowChangeableOnly = NewShowChangeableOnly
        End Set
    End Property
    ''' <summary>
    ''' Returns the selected node's key, not its UID column. It needs pSelectedNode to be set, which
    ''' Init does by selecting node 1.
    ''' </summary>
    Public ReadOnly Property SelectedNodeUID() As String
        Get
            SelectedNodeUID = pSelectedNode.Key
        End Get
    End Property

    Public WriteOnly Property OpenMode() As Boolean
        Set(ByVal NewMode As Boolean)
            pOpenMode = NewMode
        End Set
    End Property

    ''' <summary>
    ''' Restores the cursor before hiding. Hiding rather than closing keeps the form and its
    ''' selection alive for the caller, and DoEvents lets the hide be processed at once.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdOK.Click
        Wait(False)
        pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' After OK or Cancel the form is already hidden, so their code stays. A close while the form
    ''' is still visible, such as from the title bar, counts as Cancel.
    ''' </summary>
    Private Sub RolesTreeForm_Closing(ByVal iEventSender As System.Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        iEventArgs.Cancel = iEventArgs.Cancel
        If Me.Visible Then pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
    End Sub

    ''' <summary>
    ''' Builds a one-row request for the roles object view. It passes the expanded key as both
    ''' PARENTID and OBJID, because selected is looked up by that same key. It calls OpenObjectsGet,
    ''' which fills the output tables, drops the first returned node row and passes the rest to
    ''' FillTree. The wait cursor is reset in Finally even if the call throws.
    ''' </summary>
    Private Sub RolesTree_ExpandNoChildren(ByVal iNodeKey As String)

        Dim MsgType As Integer
        Dim Msg As String
        Dim ETOData As New dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable
        Dim ETRoleNodes As New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable
        Dim ETExcDoc As New dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable
        Dim ETFilter As New dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable
        Dim ITOpenObjects As New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable

        Dim selected As dramevel.bi.et.common.BExTree.IBExTreeNode
        Dim mRoleLine As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGET
        Dim i As Object
        Dim IRoleObject As New TreeItem

        Wait(True)
        Try
        System.Windows.Forms.Application.DoEvents()
        selected = Me.RolesTree.NodesK(iNodeKey)

        mRoleLine = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGET
        mRoleLine.OBJVIEW = "04"
        mRoleLine.OBJTYPE = pObjectType
        ' Open mode is "X" only when OpenMode is True and ShowChangeableOnly is False; for
        ' example, True/True or False/False both send "".
        If pOpenMode And Not pShowChangeableOnly Then
            mRoleLine.OPEN_MODE = "X"
        Else
            mRoleLine.OPEN_MODE = ""
        End If
        mRoleLine.PARENTID = iNodeKey 'aktueller Knoten ist Parent!!
        mRoleLine.OBJID = selected.Key
        ITOpenObjects.Add(mRoleLine)

        'Roles holen
        CommunicationFactory.RZX2.OpenObjectsGet(MsgType, ETOData, ETRoleNodes, ETExcDoc, ETFilter, ITOpenObjects)

        ' Guarded so that an empty result is passed on unchanged instead of failing on RemoveAt.
        If ETRoleNodes.Count > 0 Then
            ETRoleNodes.RemoveAt(0)
        End If

        'Roles filtert
        FillTree(ETRoleNodes)

        Finally
            Wait(False)
        End Try

    End Sub

    ''' <summary>
    ''' Adds folder rows from a node table to the existing tree; rows with other ISFOLDER values are
    ''' skipped. A row whose parent key is not yet in the tree is dropped, so parents must come
    ''' before their children in the table. Screen updates are suspended and are restored in
    ''' Finally.
    ''' </summary>
    Private Sub FillTree(ByVal etNodes As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable)

        Dim expand As Boolean
        Dim forceExpander As Boolean
        Dim icon As Integer
        Dim IsFolder As Boolean
        Dim key As String
        Dim newNode As dramevel.bi.et.common.BExTree.IBExTreeNode
        Dim parentNode As dramevel.bi.et.common.BExTree.IBExTreeNode
        Dim parentKey As String
        Dim seg As dramevel.bi.et.Communication.RZX2.RSZW_TREENODES
        Dim text As String

        Me.RolesTree.ScreenUpdate = False

        Try
        For Each seg In etNodes
            ' A flag counts as set for "X" or "1"; for example, "X" gives True and "" gives False.
            ' Only folders get past this check, so the IIf passed to AddEx always yields
            ' tntObjectDir.
            IsFolder = seg.ISFOLDER = "X" Or seg.ISFOLDER = "1"
            If IsFolder Then
                key = seg.NODEID
                parentKey = seg.PARENTID
                text = seg.OBJTEXT
                forceExpander = seg.EXPANDER = "X" Or seg.EXPANDER = "1"
                expand = seg.EXPANDED = "X" Or seg.EXPANDED = "1"
                ' ICONID must be numeric text; for example, "12" becomes 12, and non-numeric text
                ' makes CInt throw.
                icon = CInt(seg.ICONID)

                If parentKey = "" Then
                    newNode = RolesTree.AddEx(Nothing, BExTree.BExTreeConst.TreeAddType.tatSort, key, text, icon, icon, CInt(IIf(IsFolder, TreeNodeType.tntObjectDir, TreeNodeType.tntObject)), seg.OBJTECHNAME)
                    ' Root rows store the raw ISFOLDER flag ("X" or "1") and ObjType. Child rows
                    ' below store "True" from IsFolder.ToString and no ObjType.
                    newNode.Items("UID").Text = seg.OBJUID
                    newNode.Items("ObjType").Text = seg.OBJTYPE
                    newNode.Items("Techname").Text = seg.OBJTECHNAME
                    newNode.Items("IsFolder").Text = seg.ISFOLDER
                Else
                    If RolesTree.isKey(parentKey) Then
                        parentNode = RolesTree.NodesK(parentKey)
                    Else
                        parentNode = Nothing
                    End If
                    If Not parentNode Is Nothing Then
                        newNode = Me.RolesTree.AddEx(parentNode, BExTree.BExTreeConst.TreeAddType.tatSiblingBehind, key, text, icon, icon, CInt(IIf(IsFolder, TreeNodeType.tntObjectDir, TreeNodeType.tntObject)), seg.OBJTECHNAME)
                        newNode.Items("UID").Text = seg.OBJUID
                        newNode.Items("Techname").Text = seg.OBJTECHNAME
                        newNode.Items("IsFolder").Text = IsFolder.ToString
                    Else
                        newNode = Nothing
                    End If
                End If
                If Not newNode Is Nothing Then
                    newNode.ForceExpander = forceExpander
                    newNode.Expanded = expand
                End If
            End If
        Next
        Finally
            Me.RolesTree.ScreenUpdate = True
        End Try

    End Sub

    ''' <summary>
    ''' If TypeName reports the tree-control type checked here instead of a node, selection falls
    ''' back to node 1. Otherwise the passed node becomes the selection.
    ''' </summary>
    Private Sub RolesTree_SelChange(ByVal iNode As BExTree.IBExTreeNode, ByVal index As Integer)
        If TypeName(iNode) = "SAPTableTree" Then
            Me.RolesTree.NodesI(1).Selected = True
            Me.pSelectedNode = Me.RolesTree.NodesI(1)
        Else
            Me.pSelectedNode = iNode
        End If
    End Sub

    ''' <summary>
    ''' Captions come from the text pool, with the English strings used as fallbacks.
    ''' </summary>
    Private Sub RolesTreeForm_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = BExTextPool.R3Text("ID_OS30_CAP_ADD_ROLE_ITEM", "Add Role Item")
        Me.cmdOK.Text = BExTextPool.R3Text("ID_OS30_CMD_CREATE", "Create")
        Me.cmdCancel.Text = BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")
    End Sub
    ''' <summary>
    ''' Clears the tree and loads it with the same folder-only rules as FillTree. Differences: the
    ''' parent is found through GetNodeByKey, each child is scrolled into view, ObjType and IsFolder
    ''' are not stored, and ICONID goes through Integer.Parse, which throws on non-numeric text. The
    ''' table needs at least one folder row, because node 1 is selected afterwards.
    ''' </summary>
    Public Sub Init(ByVal iNodes As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable)
        Me.RolesTree.ScreenUpdate = False
        Me.RolesTree.Nodes.Clear()

        Dim expand As Boolean
        Dim forceExpander As Boolean
        Dim icon As Integer
        Dim IsFolder As Boolean
        Dim key As String
        Dim parentNode As dramevel.bi.et.common.BExTree.IBExTreeNode
        Dim newNode As dramevel.bi.et.common.BExTree.IBExTreeNode
        Dim parentKey As String
        Dim seg As dramevel.bi.et.Communication.RZX2.RSZW_TREENODES
        Dim text As String

        For Each seg In iNodes
            IsFolder = seg.ISFOLDER = "X" Or seg.ISFOLDER = "1"
            If IsFolder Then
                key = seg.NODEID
                parentKey = seg.PARENTID
                text = seg.OBJTEXT
                forceExpander = seg.EXPANDER = "X" Or seg.EXPANDER = "1"
                expand = seg.EXPANDED = "X" Or seg.EXPANDED = "1"
                icon = Integer.Parse(seg.ICONID)
                If parentKey = "" Then

                    newNode = Me.RolesTree.AddEx(Nothing, BExTree.BExTreeConst.TreeAddType.tatSort, key, text, icon, icon, CInt(IIf(IsFolder, TreeNodeType.tntObjectDir, TreeNodeType.tntObject)), seg.OBJTECHNAME)
                    newNode.Items("UID").Text = seg.OBJUID
                    newNode.Items("Techname").Text = seg.OBJTECHNAME
                    If seg.ISFOLDER = "" Then
                        newNode.IsFolder = False
                    End If
                Else
                    parentNode = RolesTree.GetNodeByKey(parentKey)
                    If Not parentNode Is Nothing Then
                        newNode = Me.RolesTree.AddEx(parentNode, BExTree.BExTreeConst.TreeAddType.tatSiblingBehind, key, text, icon, icon, CInt(IIf(IsFolder, TreeNodeType.tntObjectDir, TreeNodeType.tntObject)), seg.OBJTECHNAME)
                        newNode.EnsureVisible()
                        newNode.Items("UID").Text = seg.OBJUID
                        newNode.Items("Techname").Text = seg.OBJTECHNAME
                    Else
                        newNode = Nothing
                    End If
                End If
                If Not newNode Is Nothing Then
                    newNode.ForceExpander = forceExpander
                    newNode.Expanded = expand
                End If
            End If
        Next


        ' Calls RolesTree_SelChange directly so that pSelectedNode is set even if no selection
        ' event reaches the form.
        Me.RolesTree.NodesI(1).Selected = True
        Me.RolesTree.NodesI(1).EnsureVisible()
        RolesTree_SelChange(Me.RolesTree.NodesI(1), 0)
        Me.RolesTree.ScreenUpdate = True
    End Sub


    ''' <summary>
    ''' Switches between the wait cursor and the default cursor. DoEvents makes the change show
    ''' before any long work that follows.
    ''' </summary>
    Private Sub Wait(ByRef Flag As Boolean)
        If Flag Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub
End Class
