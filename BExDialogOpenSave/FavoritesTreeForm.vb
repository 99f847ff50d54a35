' Shows a tree of folders, lets the user pick one as the target and lets them create or delete
' folders through the backend. A caller first calls Init with a node table, which loads only the
' folder rows and selects the first node. The caller then shows the dialog and reads OKCode and
' SelectedNodeUID afterwards. Every selection goes through FavoritesTree_SelChange, which sets
' pSelectedNode; create, delete and SelectedNodeUID all read that shared field. A folder change is
' sent to RZX2.NodeManipulation first, and the tree is changed only when that call returns code 0.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX2
Imports System.Windows.Forms
Imports dramevel.bi.et.common.BExTree
Imports dramevel.bi.et.common
Imports Btt = dramevel.bi.et.common.BExTree.BExTreeConst.TreeAddType
Imports Ntt = dramevel.bi.et.common.BExTree.BExTreeConst.TreeNodeType

Friend Class FavoritesTreeForm
	Inherits System.Windows.Forms.Form	


	''' <summary>
	''' Passed on to FolderNameForm when a folder is created.
	''' </summary>
	Private pGlobalData As BExGlobal
	Public Property GlobalData() As BExGlobal
		Get
			GlobalData = pGlobalData
		End Get
		Set(ByVal Value As BExGlobal)
			pGlobalData = Value
		End Set
	End Property

	''' <summary>
	''' Init sets this to cOkInitial and the two buttons overwrite it. If the window is closed any
	''' other way, the Closing handler turns the initial value into cCancelClicked.
	''' </summary>
	Private pOKCode As Short
	Public ReadOnly Property OKCode() As Short
		Get
			OKCode = pOKCode
		End Get
	End Property
	
	''' <summary>
	''' Set only by FavoritesTree_SelChange. Because create, delete and SelectedNodeUID all
	''' dereference it, Init must have run before any of them.
	''' </summary>
	Private pSelectedNode As IBExTreeNode
	
	Public ReadOnly Property SelectedNodeUID() As String
		Get
			SelectedNodeUID = pSelectedNode.Key
		End Get
	End Property
	
	Private mInitializing As Boolean
	''' <summary>
	''' The form ends by its dialog result (a form only hidden leaves its owner disabled under Mono);
	''' the caller still reads OKCode and the selection once ShowDialog returns.
	''' </summary>
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub
	
	Private Sub cmdNewFolder_Click()
		CreateFolder()
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
		Me.DialogResult = System.Windows.Forms.DialogResult.OK
	End Sub
	
	
	''' <summary>
	''' Runs on every Init. Tooltips come from the text pool, with the English strings as fallbacks,
	''' and the button icons are looked up as indexes into the shared image list assigned to the
	''' toolbar.
	''' </summary>
	Private Sub InitToolbar()
		Dim img As Image
		
		ocxToolBar.Left = 3200
		img = BExImageServices.SAPImage("ICON_DELETE", -1)
		img = BExImageServices.SAPImage("ICON_CREATE", -1)
		ocxToolBar.ImageList = BExImageServices.ImageList

		TBB_SHOW_PROPERTIES.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_SHOW_PROPS", _
                    "Properties on/off")
		TBB_CREATE_FOLDER.ImageIndex = BExImageServices.SAPImageListIndex("ICON_CREATE")
		TBB_CREATE_FOLDER.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_CREATE_FOLDER", _
                   "Create Folder")
		TBB_DELETE_FOLDER.ImageIndex = BExImageServices.SAPImageListIndex("ICON_DELETE")
		TBB_DELETE_FOLDER.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_DELETE_FOLDER", _
                   "Delete Folder")
	End Sub
	
	''' <summary>
	''' Asks for a name, then sends a single request row in mode "F" for the selected node. The node
	''' key is split into two fields: characters 1-30 become ROLE and 31-40 become NODE. For
	''' example, a 40-character key splits 30/10, while a key of 30 characters or fewer gives an
	''' empty NODE. On success, the first row of the returned node table describes the new folder.
	''' </summary>
	Private Sub CreateFolder()
		Dim RC As Integer
		
		Dim EPAR_NODE_PROPERTIES As RZX2_EPAR_NODE_PROPERTIESTable
		Dim TREENODES As RSZW_TREENODESTable
		
		' get new folder name
		Dim IPAR_NODE_PROPERTIES As New RZX2_IPAR_NODE_PROPERTIESTable
		Dim FolderName As String
		Dim getTextDlg As New FolderNameForm
		getTextDlg.GlobalData = pGlobalData
		getTextDlg.ShowDialog()
		' Only cCancelClicked aborts. Any other code from the name dialog counts as confirmation,
		' and the control's text is used as the folder name.
		Select Case getTextDlg.OKCode
		Case BExLocalOpenSaveDialogConstants.cCancelClicked
			getTextDlg.Dispose()
		Case Else
			FolderName = getTextDlg.ctlFolderName.Text
			getTextDlg.Dispose()
			getTextDlg = Nothing
			
			Dim IPAR_NODE_PROPERTIES_Item As New RZX2_IPAR_NODE_PROPERTIES
			IPAR_NODE_PROPERTIES_Item.MODE = "F"
			IPAR_NODE_PROPERTIES_Item.ROLE = Strings.Left(pSelectedNode.Key, 30)
			IPAR_NODE_PROPERTIES_Item.NODE = Mid(pSelectedNode.Key, 31, 10)
			IPAR_NODE_PROPERTIES_Item.TEXT = FolderName
			IPAR_NODE_PROPERTIES.Add(IPAR_NODE_PROPERTIES_Item)

			' A nonzero RC is reported through HandleSubRc with the localized message, and the
			' tree is left untouched.
			CommunicationFactory.RZX2.NodeManipulation(RC, IPAR_NODE_PROPERTIES, EPAR_NODE_PROPERTIES, TREENODES)
			If RC <> 0 Then
				Call CommunicationFactory.HandleSubRc(RC, BExTextPool.R3Text("ID_OS30_ERR_FOLDER", _
                           "Create Folder not successful"), True)
			Else
				Call CreateNewFolderFrontend(TREENODES.Item(1))
			End If
		End Select
	End Sub
	
	''' <summary>
	''' Mirrors a backend-created folder in the tree. If the selected key is empty, the folder
	''' becomes the first top-level node. Otherwise it is appended last under the node found by that
	''' key; if no such node exists, nothing is added and the selection stays as it was.
	''' </summary>
	Private Sub CreateNewFolderFrontend(ByVal cNewFolder As RSZW_TREENODES)
		
		Dim iKeyPar As String
		Dim iKeyN As String
		Dim iTextPar As String
		Dim iTextN As String
		Dim iIcon As Integer
		Dim iExpander As Boolean
		Dim iExpanded As Boolean
		Dim iFolder As Boolean

		Dim iNode As IBExTreeNode
		Dim iParent As IBExTreeNode

		Dim i As Integer
		With cNewFolder	
			iKeyN = .NODEID
			iTextN = .OBJTEXT
			iFolder = True

			iExpander = False
			iExpanded = False

			' An empty ICONID falls back to the fixed icon number, and any other value must parse
			' as an integer.
			If .ICONID = "" Then
				'ICON_DOCUMENT
				iIcon = 665
			Else
				iIcon = Integer.Parse(.ICONID)
			End If
			
			' Flag fields count as true only for "X" or "1"; every other value, including empty,
			' is false.
			iFolder = ((.ISFOLDER = "X") Or (.ISFOLDER = "1"))
			
			iExpander = ((.EXPANDER = "X") Or (.EXPANDER = "1"))
			iExpanded = ((.EXPANDED = "X") Or (.EXPANDED = "1"))
			iIcon = iIcon
			If pSelectedNode.Key = "" Then
				iNode = FavoritesTree.AddEx(Nothing, Btt.InsertFirst, iKeyN, iTextN, iIcon, iIcon, Ntt.Folder, .OBJTECHNAME)
				iNode.Items("UID").Text = .OBJUID
				iNode.Items("Techname").Text = .OBJTECHNAME
				iNode.IsFolder = true
				' set the new folder selected (for appending favorites)
				iNode.Selected = True
				' Selection change must be called "manually"
				Call FavoritesTree_SelChange(iNode, 0)
			Else
				iParent = FavoritesTree.NodesK(pSelectedNode.Key)
				If Not iParent Is Nothing Then
						iNode = FavoritesTree.AddEx(iParent, Btt.InsertLast, iKeyN, iTextN, iIcon, iIcon, Ntt.Folder, .OBJTECHNAME)
						iNode.EnsureVisible()
						iNode.Items("UID").Text = .OBJUID
						iNode.Items("Techname").Text = .OBJTECHNAME
						iNode.IsFolder = true
						' set the new folder selected (for appending favorites)
						iNode.Selected = True
						' Selection change must be called "manually"
						Call FavoritesTree_SelChange(iNode, 0)
				End If
			End If
		End With
		
	End Sub
	
	''' <summary>
	''' Takes either a node or an object whose type name is "SAPTableTree". In the second case the
	''' first node is selected instead, so pSelectedNode always ends up being a node.
	''' </summary>
	Private Sub FavoritesTree_SelChange(ByVal iNode As IBExTreeNode, ByVal index As Integer)
		
		If TypeName(iNode) = "SAPTableTree" Then
			FavoritesTree.NodesI(1).Selected = True
			pSelectedNode = FavoritesTree.NodesI(1)
		Else
			pSelectedNode = iNode
		End If
	End Sub
	
	''' <summary>
	''' Captions and button texts come from the text pool, with English fallbacks.
	''' </summary>
	Private Sub FavoritesTreeForm_Load(ByVal iEventSender As Object, ByVal iEventArgs As EventArgs) Handles MyBase.Load
		' OK Button text
		' Cancel Button text
		' Caption Form
		' Label text
		Me.Text = BExTextPool.R3Text("ID_OS30_CAP_ADD_FAVORITE", "Add Favorite")
		cmdOK.Text = BExTextPool.R3Text("ID_OS30_CMD_CREATE", "Create")
		cmdCancel.Text = BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")
		lblHeading.Text = BExTextPool.R3Text("ID_OS30_LBL_CREATE_IN", "Create in :")
	End Sub
	
	'iNodes		: Storing the favorites roles structure from backend. Needed to create the 
	'				dialog content.
	Public Sub Init(ByRef iNodes As RSZW_TREENODESTable)
		' Rows that are not folders are skipped. A child is attached only if its parent key is
		' already in the tree, so parents must come before their children in the table; otherwise
		' the row and its descendants are dropped. Rows with an empty parent are each inserted
		' first, so two roots A then B are displayed as B above A.
		Dim iKeyPar As String
		Dim iKeyN As String
		Dim iTextPar As String
		Dim iTextN As String
		Dim iIcon As Integer
		Dim iExpander As Boolean
		Dim iExpanded As Boolean
		Dim iFolder As Boolean
		Dim iNode As IBExTreeNode
		Dim iParent As IBExTreeNode
		Dim i As Integer
		pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial
		Call InitToolbar()
		
		' Screen updates stay off while nodes are added, and are turned back on at the end.
		FavoritesTree.ScreenUpdate = False
		FavoritesTree.Nodes.Clear()
		Dim iNodeItem As RSZW_TREENODES
		For Each iNodeItem In iNodes
			iFolder = ((iNodeItem.ISFOLDER = "X") Or _
						 (iNodeItem.ISFOLDER = "1"))
			If iFolder Then
				iKeyN = iNodeItem.NODEID
				iKeyPar = iNodeItem.PARENTID
				iTextN = iNodeItem.OBJTEXT
				iExpander = ((iNodeItem.EXPANDER = "X") Or (iNodeItem.EXPANDER = "1"))
				iExpanded = ((iNodeItem.EXPANDED = "X") Or (iNodeItem.EXPANDED = "1"))
				' An empty ICONID gets the document icon. Otherwise ICONID must be numeric here,
				' because Integer.Parse throws on a non-numeric value.
				If iNodeItem.ICONID = "" Then
					'ICON_DOCUMENT
					iIcon = 665
				Else
					iIcon = Integer.Parse(iNodeItem.ICONID)
				End If

				' add Node

				' If node is found in the node collection under "keyPar" it gets appended otherwise top level gets "Key"
				If iKeyPar = "" Then
					iNode = FavoritesTree.AddEx(Nothing, Btt.InsertFirst, iKeyN, iTextN, iIcon, iIcon, CType(IIf(iFolder, Ntt.Folder, Ntt.Child_), Ntt), iNodeItem.OBJTECHNAME)
					iNode.Items("UID").Text = iNodeItem.OBJUID
					iNode.Items("Techname").Text = iNodeItem.OBJTECHNAME
					If iNodeItem.ISFOLDER = "" Then
						iNode.IsFolder = false
					End If
				Else
					iParent = FavoritesTree.GetNodeByKey(iKeyPar)
					If Not iParent Is Nothing Then
						iNode = FavoritesTree.AddEx(iParent, Btt.InsertLast, iKeyN, iTextN, iIcon, iIcon, CType(IIf(iFolder, Ntt.Folder, Ntt.Child_), Ntt), iNodeItem.OBJTECHNAME)
						iNode.EnsureVisible()
						iNode.Items("UID").Text = iNodeItem.OBJUID
						iNode.Items("Techname").Text = iNodeItem.OBJTECHNAME
					Else
						iNode = Nothing
					End If
				End If

				' Expander and expanded flags are applied only to rows that were actually added.
				If Not iNode Is Nothing Then
					iNode.ForceExpander = iExpander
					iNode.Expanded = iExpanded
				End If
			End If
		Next 
		
		' select the first Node
		CType(FavoritesTree.Nodes.Item(1), IBExTreeNode).Selected = True
		' This relies on at least one node having been added; a table with no top-level folder row
		' leaves no first node to select.
		FavoritesTree.Nodes.Item(1).EnsureVisible()
		
		' Selection change must be called "manually"
		Call FavoritesTree_SelChange(FavoritesTree.Nodes.Item(1), 0)
		
		FavoritesTree.ScreenUpdate = True
	
	End Sub
	
	''' <summary>
	''' DoEvents lets the cursor change appear immediately, even while the caller's work keeps the
	''' message loop busy.
	''' </summary>
	Private Sub Wait(ByVal iFlag As Boolean)
		If iFlag Then
			Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
		Else
			Me.Cursor = System.Windows.Forms.Cursors.Default
		End If
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	Private Sub FavoritesTreeForm_Closing(ByVal iEventSender As Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
		' The cancel flag is read and written back unchanged, so closing is never blocked; only
		' the result code is adjusted.
		Dim Cancel As Boolean = iEventArgs.Cancel
		If pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial Then
			pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
		End If
		iEventArgs.Cancel = Cancel
	End Sub
	
	''' <summary>
	''' Only the delete and create buttons are handled; clicks on any other button do nothing.
	''' </summary>
	Private Sub ocxToolbar_ButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ocxToolBar.ButtonClick
		If eventArgs.Button Is TBB_DELETE_FOLDER Then
			DeleteFolder()
		ElseIf eventArgs.Button Is TBB_CREATE_FOLDER Then			
			CreateFolder()
		End If
	End Sub
	
	''' <summary>
	''' Refuses a node with no parent and asks for confirmation. It then sends a mode "D" request
	''' built with the same 30/10 key split used for creation, and removes the node from the tree
	''' only after RC is 0.
	''' </summary>
	Private Sub DeleteFolder()
		
		Dim RC As Integer
		
		Dim EPAR_NODE_PROPERTIES As RZX2_EPAR_NODE_PROPERTIESTable
		Dim TREENODES As RSZW_TREENODESTable
		
		
		Dim IPAR_NODE_PROPERTIES As New RZX2_IPAR_NODE_PROPERTIESTable
		
		
		' check if user really wants to delete that folder
		If pSelectedNode.Parent Is Nothing Then
			MsgBox(BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE","Root node cannot be deleted"), , BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE_HEADING","Root node cannot be deleted"))
			Exit Sub
		End If
		
		Dim answer = MsgBox(BExTextPool.R3Text("ID_OS30_DELETE_FAVO_FOLDER_CONFIRM", "Do you really want to delete the folder?"), MsgBoxStyle.YesNo + MsgBoxStyle.Question, BExTextPool.R3Text("ID_OS30_DELETE_FOLDER_TITLE", "Remove Folder / Role"))
		If answer = MsgBoxResult.No Then
			Exit Sub
		End If
		
		Dim IPAR_NODE_PROPERTIES_Item As New RZX2_IPAR_NODE_PROPERTIES
		IPAR_NODE_PROPERTIES_Item.MODE = "D"
		IPAR_NODE_PROPERTIES_Item.ROLE = Strings.Left(pSelectedNode.Key, 30)
		IPAR_NODE_PROPERTIES_Item.NODE = Mid(pSelectedNode.Key, 31, 10)
		IPAR_NODE_PROPERTIES.Add(IPAR_NODE_PROPERTIES_Item)
		
		CommunicationFactory.RZX2.NodeManipulation(RC, IPAR_NODE_PROPERTIES, EPAR_NODE_PROPERTIES, TREENODES)
		If RC <> 0 Then
			Call CommunicationFactory.HandleSubRc(RC, _
			BExTextPool.R3Text("ID_OS30_ERR_FOLDER_DEL", "Delete Folder not successful"), True)
			Exit Sub
		End If
		
		Call DeleteNodeFrontend()
		
	End Sub
	
	''' <summary>
	''' The parent is selected and stored in pSelectedNode before the removal, so pSelectedNode
	''' never refers to the removed node. The removed node is held in a local variable.
	''' </summary>
	Private Sub DeleteNodeFrontend()

		Dim iNode As IBExTreeNode
		iNode = pSelectedNode
		
		' open tree completly (delete of child leads to collapsed tree, which then
		' isn't visible in the dialog)
		pSelectedNode.Parent.Selected = True
		' Selection change must be called "manually"
		Call FavoritesTree_SelChange(pSelectedNode.Parent, 0)
		
		iNode.Remove()
	End Sub
	
End Class
