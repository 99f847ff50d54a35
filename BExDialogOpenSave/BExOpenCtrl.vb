' Hosts five table trees that let the user browse server objects of one object type by roles,
' history, info areas, favorites or search result, and runs every server exchange behind them. A
' host sets the write-only options, calls Init, and then calls StartDisplayOpen or
' StartDisplaySave. Button clicks then route to the Display methods. Each one switches the visible
' tree through TreeView, fetches nodes with OpenObjectsGet unless that view's loaded flag says
' they are cached, and fills the tree. Selection, double-click and menu actions update
' pSelectedNode and reach the host as events. The delete and favorite methods act on pSelectedNode
' and then reload views or mark them stale. While a request runs, interruptedByServer is True, and
' the tree and button handlers return at once.
Option Explicit On 

Imports dramevel.bi.et.common.BExTree
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX2

''' <summary>
''' Every handler and Display method shares two fields: pTreeView, the index of the visible tree in
''' ocxTreeAr, and pObjectType, the two-letter type that picks buttons, menu items and request
''' fields.
''' </summary>
Friend Class BExOpenCtrl

	''' <summary>
	''' Stays True until the constructor finishes, so resize handling skips AlignTrees while
	''' ocxTreeAr is not yet filled.
	''' </summary>
	Public pInitializing As Boolean = True

#Region "New and Default Instance"
	''' <summary>
	''' Registers the instance as the shared default if it is built through DefInstance or if this
	''' type declares the program's entry point. It then builds the designer controls, gathers the
	''' five trees into ocxTreeAr, and gives each the same eleven columns with only Text and
	''' Techname shown.
	''' </summary>
	Public Sub New()
		MyBase.New()
		If m_vb6FormDefInstance Is Nothing Then
			If m_InitializingDefInstance Then
				m_vb6FormDefInstance = Me
			Else
				' Assembly.EntryPoint is Nothing for a library, so the comparison can throw; any
				' such failure just leaves the default instance unset.
				Try
					If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
						m_vb6FormDefInstance = Me
					End If
				Catch
				End Try
			End If
		End If

		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' The array order fixes the view indices used everywhere else: pTreeView and the
		' gcTreeView constants index into it, and the loops run 0 to 4.
		ocxTreeAr = New xBExTableTree() {_ocxTree0, _ocxTree1, _ocxTree2, _ocxTree3, _ocxTree4}
		' Init tree Roles
		_ocxTree0.Columns.AddColumns(New String() {"Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder", "Auth", "QueryRoleId", "AttribKey", "AttribText"})
		' Index 2 is Text in the column list above, so the hierarchy is drawn in the description
		' column.
		_ocxTree0.HierarchyColumnIndex = 2
		_ocxTree0.Structures("Level").hidden = True
		Dim i As Int32
		' Every column is hidden first and only the two user-facing ones are shown again. The
		' others stay hidden as per-node storage that EventTreeItem, the properties request and
		' the delete and favorite methods read back.
		For i = 0 To _ocxTree0.Columns.Count - 1
			_ocxTree0.Columns(i).hidden = True
		Next i
		_ocxTree0.Columns("Text").hidden = False
		_ocxTree0.Columns("Techname").hidden = False
		_ocxTree0.AllowEditing = False
		' Init tree History
		_ocxTree1.Columns.AddColumns(New String() {"Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder", "Auth", "QueryRoleId", "AttribKey", "AttribText"})
		_ocxTree1.HierarchyColumnIndex = 2
		_ocxTree1.Structures("Level").hidden = True
		For i = 0 To _ocxTree1.Columns.Count - 1
			_ocxTree1.Columns(i).hidden = True
		Next i
		_ocxTree1.Columns("Text").hidden = False
		_ocxTree1.Columns("Techname").hidden = False
		_ocxTree1.AllowEditing = False
		' Init tree InfoAreas
		_ocxTree2.Columns.AddColumns(New String() {"Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder", "Auth", "QueryRoleId", "AttribKey", "AttribText"})
		_ocxTree2.HierarchyColumnIndex = 2
		_ocxTree2.Structures("Level").hidden = True
		For i = 0 To _ocxTree2.Columns.Count - 1
			_ocxTree2.Columns(i).hidden = True
		Next i
		_ocxTree2.Columns("Text").hidden = False
		_ocxTree2.Columns("Techname").hidden = False
		_ocxTree2.AllowEditing = False
		' Init tree Favorites
		_ocxTree3.Columns.AddColumns(New String() {"Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder", "Auth", "QueryRoleId", "AttribKey", "AttribText"})
		_ocxTree3.HierarchyColumnIndex = 2
		For i = 0 To _ocxTree3.Columns.Count - 1
			_ocxTree3.Columns(i).hidden = True
		Next i
		_ocxTree3.Columns("Text").hidden = False
		_ocxTree3.Columns("Techname").hidden = False
		_ocxTree3.AllowEditing = False
		' Init tree Search
		_ocxTree4.Columns.AddColumns(New String() {"Level", "Image", "Text", "UID", "ObjType", "Techname", "IsFolder", "Auth", "QueryRoleId", "AttribKey", "AttribText"})
		_ocxTree4.HierarchyColumnIndex = 2
		_ocxTree4.Structures("Level").hidden = True
		For i = 0 To _ocxTree4.Columns.Count - 1
			_ocxTree4.Columns(i).hidden = True
		Next i
		_ocxTree4.Columns("Text").hidden = False
		_ocxTree4.Columns("Techname").hidden = False
		_ocxTree4.AllowEditing = False
		' The property-name column takes whatever width the value column leaves in the grid;
		' InitTree later sets both widths again.
		gcsPROPERTY.Width = grdPROPERTIES.Width - gcsVALUE.Width
		pInitializing = False
	End Sub

	Public ocxTreeAr() As xBExTableTree
	''' <summary>
	''' m_InitializingDefInstance is True only around the New call inside DefInstance, so the
	''' constructor can tell that call apart from any other construction.
	''' </summary>
	Private Shared m_vb6FormDefInstance As BExOpenCtrl
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Returns the shared instance, creating a new one when none exists or the last one has been
	''' disposed.
	''' </summary>
	Public Shared Property DefInstance() As BExOpenCtrl
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New BExOpenCtrl()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As BExOpenCtrl)
			m_vb6FormDefInstance = Value
		End Set
	End Property
	''' <summary>
	''' These write-only options are read by initButtons, the request builders and the selection
	''' logic, so they must be set before Init and before any Display call.
	''' </summary>
	Public WriteOnly Property ShowFavorites() As Boolean
		Set(ByVal Value As Boolean)
			pShowFavorites = Value
		End Set
	End Property
	Public WriteOnly Property ObjectType() As String
		Set(ByVal Value As String)
			pObjectType = Value
		End Set
	End Property
	Public WriteOnly Property Mode() As Boolean
		Set(ByVal Value As Boolean)
			pOpenMode = Value
		End Set
	End Property
	Public WriteOnly Property ShowChangeableOnly() As Boolean
		Set(ByVal Value As Boolean)
			pShowChangeableOnly = Value
		End Set
	End Property
	''' <summary>
	''' Returns pTreeView, the index of the visible tree, converted to text.
	''' </summary>
	Public ReadOnly Property TreeViewSetting() As String
		Get
			TreeViewSetting = pTreeView
		End Get
	End Property
	Public WriteOnly Property EnableObjectSelection() As Boolean
		Set(ByVal Value As Boolean)
			pEnableObjectSelection = Value
		End Set
	End Property
#End Region

	Private Const gcMinWidth As Short = 6870 'Given in twips
	Private Const gcMinHeight As Short = 3645 'Given in twips
	''' <summary>
	''' Template ID that GetQueryURL puts into query bookmark URLs.
	''' </summary>
	Private Const gcSaveViewTmplName As String = "0PUBLISHING_TEMPLATE"

#Region "private variables"
	Private pSearchDlg As BExSearchForm
	Private pShowFavorites As Boolean
	''' <summary>
	''' Defaults to True; initButtons and StartDisplayOpen offer and open history only while it is
	''' set.
	''' </summary>
	Private pShowHistory As Boolean = True
	Private pObjectType As String
	Private pTreeView As Short
	Private pSelectedNode As IBExTreeNode ' is Nothing if no entry in tree was selected
	Private pOpenMode As Boolean
	Private pShowChangeableOnly As Boolean
	Private pInterruptedByServer As Boolean ' Job abbrechen - Server geht uns noch nicht an!
	Private pEnableObjectSelection As Boolean
	''' <summary>
	''' Per-view cache flags. A Display method fetches from the server only when its flag is False
	''' and sets the flag after a successful fill; otherwise it just reruns selection through
	''' SimulateNodeChange. Init and the delete methods clear flags to force a reload.
	''' </summary>
	Public pRolesLoaded As Boolean
	Public pHistoryLoaded As Boolean
	Public pFavoritesLoaded As Boolean
	Public pInfoAreasLoaded As Boolean
#End Region


	''' <summary>
	''' Base for bookmark URLs, built from the monitor service with the cmd=ldoc&amp; query part;
	''' callers append further name=value pairs.
	''' </summary>
	Public ReadOnly Property URLBase() As String
		Get
			Return BExURLServices.ConstructURL3x(UrlService.Monitor, "cmd=ldoc&")
		End Get
	End Property


	Private Function GetTemplateURL(ByVal iTemplateTechname As String) As String
		GetTemplateURL = URLBase & "TEMPLATE_ID=" & iTemplateTechname
	End Function

	''' <summary>
	''' Example: GetQueryURL("Q1", "C1") gives URLBase followed by
	''' TEMPLATE_ID=0PUBLISHING_TEMPLATE&amp;INFOCUBE=C1&amp;QUERY=Q1.
	''' </summary>
	Private Function GetQueryURL(ByVal iTechname As String, ByVal iInfocube As String) As String
		GetQueryURL = URLBase & "TEMPLATE_ID=" & gcSaveViewTmplName & "&INFOCUBE=" & iInfocube & "&QUERY=" & iTechname
	End Function
#Region "Public Events and functions"
	Public Event NothingFound()
	''' <summary>
	''' Raised from EventTreeItem with a fresh TreeItem on each run of the selection logic. The item
	''' is passed ByRef, but nothing here reads it back.
	''' </summary>
	Public Event TreeNodeClicked(ByRef lTreeItem As TreeItem)
	''' <summary>
	''' Raised with True before and False after server round trips, so the host can show a busy
	''' state.
	''' </summary>
	Public Event Wait(ByVal Flag As Boolean)
	Public Event TreeNodeDoubleClicked()
	Public Event MenuDisplayClicked()
	Public Event ButtonClicked(ByVal iID As String, ByVal iText As String)
	Public Event MenuFolderDeleteClicked()
	Public Event MenuFolderCreateClicked()
	Public Event MenuPropertiesClicked()
	Public Event MenuChangeClicked()
	Public Event MenuCreateClicked()
	Public Event MenuDeleteClicked()

	''' <summary>
	''' Setting False first pumps pending window messages while the flag is still True. Clicks
	''' queued during a request therefore reach handlers that see the busy flag and return, and only
	''' after that is the flag cleared.
	''' </summary>
	Public Property interruptedByServer() As Boolean
		Get
			Return pInterruptedByServer
		End Get
		Set(ByVal Value As Boolean)
			If Value = False Then System.Windows.Forms.Application.DoEvents()
			pInterruptedByServer = Value
		End Set
	End Property

	''' <summary>
	''' Order matters: the buttons depend on pOpenMode, pObjectType and pShowFavorites already being
	''' set. The loaded flags are cleared last, so the next Display call for each view goes to the
	''' server.
	''' </summary>
	Sub Init()
		initButtons()
		InitTree()
		InitMenu()
		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()
		pHistoryLoaded = False
		pRolesLoaded = False
		pFavoritesLoaded = False
		pInfoAreasLoaded = False
	End Sub

	''' <summary>
	''' Adds buttons by ID: H for history in open mode, F for favorites for most types, R for roles
	''' for every type except IC and AL, and, in open mode only, B labelled InfoAreas or Workbooks
	''' depending on the type. Example: IC in open mode with history on gets H and B only. HT gets
	''' H, F when favorites are shown, R, and B labelled Workbooks.
	''' </summary>
	Sub initButtons()
		If pOpenMode Then
			If pShowHistory Then AddButton("H", BExTextPool.R3Text("ID_OS30_BUTTON_HISTORY", "History"), "ICON_HISTORY")
		End If
		If pShowFavorites Then
			If (pObjectType <> "MA" And pObjectType <> "IC" And pObjectType <> "AL") _
				Or pObjectType = "UR" Then AddButton("F", BExTextPool.R3Text("ID_OS30_BUTTON_FAVORITES", "Favorites"), "ICON_SYSTEM_FAVORITES")
		End If
		If pObjectType <> "IC" And pObjectType <> "AL" Then AddButton("R", BExTextPool.R3Text("ID_OS30_BUTTON_ROLE", "Roles"), "ICON_SYSTEM_USER_MENU")
		If pOpenMode Then
			If pObjectType = "QU" Or pObjectType = "DP" Or pObjectType = "IC" Or pObjectType = "AL" Or pObjectType = "VW" Then
				AddButton("B", BExTextPool.R3Text("ID_OS30_BUTTON_FOLDERS", "InfoAreas"), "ICON_BIW_INFO_AREA")
			ElseIf pObjectType = "HT" Or pObjectType = "IL" Then
				AddButton("B", BExTextPool.R3Text("ID_OS30_BUTTON_WORKBOOKS", "Workbooks"), "ICON_XLS")
			End If
		End If


	End Sub

	Sub InitMenu()

		MenuDisplay.Text = BExTextPool.R3Text("ID_OS30_MENU_DISPLAY", "Display")
		MenuSort.Text = BExTextPool.R3Text("ID_OS30_MENU_SORT", "Sort")
		MenuCreate.Text = BExTextPool.R3Text("ID_OS30_MENU_CREATE", "Create")
		MenuDelete.Text = BExTextPool.R3Text("ID_OS30_MENU_DELETE", "Delete")
		MenuChange.Text = BExTextPool.R3Text("ID_OS30_MENU_CHANGE", "Change")
		MenuFolderCreate.Text = BExTextPool.R3Text("ID_OS30_MENU_FOLDERCREATE", "Create Folder")
		MenuFolderDelete.Text = BExTextPool.R3Text("ID_OS30_MENU_FOLDERDELETE", "Delete Folder")
		MenuProperties.Text = BExTextPool.R3Text("ID_OS30_MENU_PROPERTIES", "Properties on")

	End Sub

	Private Sub AddButton(ByVal iID As String, ByVal iText As String, ByVal iImageId As String)
		ocxButtonBar.AddButton(iID, iText, iImageId)
	End Sub
	''' <summary>
	''' Gives all five trees the same look, sizes the property grid so the value column fills the
	''' remaining width, and empties the trees.
	''' </summary>
	Sub InitTree()
		AlignTrees()
		' Table tree for Roles History  InfoArea
		_ocxTree0.WithHeader = True

		Dim lView As Short
		'UPGRADE_WARNING: Couldn't resolve default property of object lWidth. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Dim lWidth As Object
		'UPGRADE_WARNING: Couldn't resolve default property of object lNewWidth. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		Dim lNewWidth As Object

		' Text may be sized between 200 and 500, Techname starts at 100, and ExtendLastCol lets
		' the last visible column take the remaining width.
		For lView = 0 To 4
			ocxTreeAr(lView).ImageList = BExImageServices.ImageList
			ocxTreeAr(lView).WithHeader = True
			ocxTreeAr(lView).HierarchyHeaderWidth = 300
			ocxTreeAr(lView).Structures("Text").maxwidth = 500
			ocxTreeAr(lView).Structures("Text").width = 200
			ocxTreeAr(lView).Structures("Text").minwidth = 200

			ocxTreeAr(lView).Structures("Techname").width = 100
			ocxTreeAr(lView).ExtendLastCol = True
			ocxTreeAr(lView).Headers("Text").heading = BExTextPool.R3Text("ID_OS30_TREE_DESCRIPTION", "Description")
			ocxTreeAr(lView).ScreenUpdate = True
			ocxTreeAr(lView).Headers("Techname").heading = BExTextPool.R3Text("ID_OS30_TREE_TECHNAME", "Technical Name")
		Next lView

		gcsPROPERTY.Width = 200
		gcsVALUE.Width = 200
		' The value column gets the grid width minus the 200 given to the name column.
		gcsVALUE.Width = grdPROPERTIES.Width - gcsPROPERTY.Width

		gcsPROPERTY.HeaderText = BExTextPool.R3Text("ID_OS30_TREE_PROP_NAME", "Properties Name")
		gcsVALUE.HeaderText = BExTextPool.R3Text("ID_OS30_TREE_PROP_VALUE", "Properties Value")

		ClearTree()


	End Sub

	''' <summary>
	''' Empties the trees of the roles, history, favorites and info-area views, keeping their
	''' headers, and empties the property grid; the search tree keeps its content.
	''' </summary>
	Sub ClearTree()
		ocxTreeAr(BExOpenGlobals.gcTreeViewRoles).ClearButHeader()
		ocxTreeAr(BExOpenGlobals.gcTreeViewHistory).ClearButHeader()
		ocxTreeAr(BExOpenGlobals.gcTreeViewFavorites).ClearButHeader()
		ocxTreeAr(BExOpenGlobals.gcTreeViewInfoAreas).ClearButHeader()
		dtaPROPERTIES.Clear()
	End Sub

	''' <summary>
	''' Each Popup handler forwards to the matching Click handler, so the host gets the same event
	''' whether the item is clicked or opened as a popup.
	''' </summary>
	Public Sub MenuChange_Popup(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MenuChange.Popup
		MenuChange_Click(iEventSender, iEventArgs)
	End Sub

	Public Sub MenuChange_Click(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MenuChange.Click
		RaiseEvent MenuChangeClicked()
	End Sub



	Public Sub MenuCreate_Popup(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MenuCreate.Popup
		MenuCreate_Click(iEventSender, iEventArgs)

	End Sub

	Public Sub MenuCreate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuCreate.Click
		RaiseEvent MenuCreateClicked()
	End Sub

	Public Sub MenuDelete_Popup(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MenuDelete.Popup
		MenuDelete_Click(iEventSender, iEventArgs)

	End Sub

	Public Sub MenuDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuDelete.Click
		RaiseEvent MenuDeleteClicked()
	End Sub

	Public Sub MenuDisplay_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuDisplay.Popup
		MenuDisplay_Click(eventSender, eventArgs)
	End Sub
	Public Sub MenuDisplay_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuDisplay.Click
		RaiseEvent MenuDisplayClicked()
	End Sub


	Public Sub MenuSort_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuSort.Popup
		MenuSort_Click(eventSender, eventArgs)
	End Sub
	Public Sub MenuSort_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuSort.Click
		MenuSortClicked()
	End Sub



	Public Sub MenuFolderCreate_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuFolderCreate.Popup
		MenuFolderCreate_Click(eventSender, eventArgs)

	End Sub

	Public Sub MenuFolderCreate_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuFolderCreate.Click
		RaiseEvent MenuFolderCreateClicked()
	End Sub

	Public Sub MenuFolderDelete_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuFolderDelete.Popup
		MenuFolderDelete_Click(eventSender, eventArgs)
	End Sub

	Public Sub MenuFolderDelete_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuFolderDelete.Click
		RaiseEvent MenuFolderDeleteClicked()
	End Sub

	Public Sub MenuProperties_Popup(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuProperties.Popup
		MenuProperties_Click(eventSender, eventArgs)
	End Sub
	Public Sub MenuProperties_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles MenuProperties.Click
		RaiseEvent MenuPropertiesClicked()
	End Sub

	''' <summary>
	''' Ignored while a request runs. The clicked button is highlighted and announced before the
	''' load starts. pSelectedNode is cleared so no node from the previous view survives the switch.
	''' IDs without a branch below, such as S, only raise the event.
	''' </summary>
	Public Sub ocxButtonBar_ButtonClicked(ByVal iID As String, ByVal iText As String) Handles ocxButtonBar.ButtonClicked
		' New ID Naming Convention
		' R = Roles
		' H = History
		' F = Favorites
		' S = Search Result
		' B = Infocubes

		If interruptedByServer Then Exit Sub
		ocxButtonBar.ColorButton(iID)
		RaiseEvent ButtonClicked(iID, iText)
		System.Windows.Forms.Application.DoEvents()
		pSelectedNode = Nothing
		If iID = "B" Then ' Button Infocube clicked
			DisplayFolders()
		ElseIf iID = "R" Then
			DisplayRoles()
		ElseIf iID = "H" Then
			DisplayHistory()
		ElseIf iID = "F" Then
			DisplayFavorites()
		End If


	End Sub

	''' <summary>
	''' Opens on history when it is enabled. If history is off, fails or comes back empty, it falls
	''' back to info areas for IC and AL and to roles for all other types. Example: history enabled
	''' but returning no rows leaves lNoEntryFound True, so a QU dialog then opens on roles. When
	''' history is already cached, GetAndShowHistory reports found, so no fallback runs.
	''' </summary>
	Public Sub StartDisplayOpen()
		' Starts True so that the fallback also runs when history is disabled.
		Dim lNoEntryFound As Boolean = True
		If pShowHistory Then
			ocxButtonBar.ColorButton("H")
			System.Windows.Forms.Application.DoEvents()
			DisplayHistory(lNoEntryFound)
			RaiseEvent ButtonClicked("H", BExTextPool.R3Text("ID_OS30_BUTTON_HISTORY", "History"))
		End If
		If lNoEntryFound Then
			If pObjectType = "IC" Or pObjectType = "AL" Then
				ocxButtonBar.ColorButton("B")
				System.Windows.Forms.Application.DoEvents()
				DisplayFolders()
				RaiseEvent ButtonClicked("B", BExTextPool.R3Text("ID_OS30_BUTTON_FOLDERS", "Folders"))
			Else
				ocxButtonBar.ColorButton("R")
				System.Windows.Forms.Application.DoEvents()
				DisplayRoles()
				RaiseEvent ButtonClicked("R", BExTextPool.R3Text("ID_OS30_BUTTON_ROLE", "Roles"))

			End If
		End If
	End Sub

	''' <summary>
	''' Save mode opens on favorites when they are shown, otherwise on roles.
	''' </summary>
	Public Sub StartDisplaySave()
		If pShowFavorites Then
			ocxButtonBar.ColorButton("F")
			System.Windows.Forms.Application.DoEvents()
			DisplayFavorites()
			RaiseEvent ButtonClicked("F", BExTextPool.R3Text("ID_OS30_BUTTON_FAVORITES", "Favorites"))
		Else
			ocxButtonBar.ColorButton("R")
			System.Windows.Forms.Application.DoEvents()
			DisplayRoles()
			RaiseEvent ButtonClicked("R", BExTextPool.R3Text("ID_OS30_BUTTON_ROLE", "Roles"))
		End If
	End Sub

	''' <summary>
	''' Copies the hidden column values of the node into a TreeItem for the host. IsFolder comes
	''' from the node property, not from the IsFolder column.
	''' </summary>
	Private Sub EventTreeItem(ByRef Node As IBExTreeNode)
		Dim lTreeItem As New TreeItem()
		lTreeItem.UID = Node.Items("UID").Text
		lTreeItem.text = Node.Items("Text").Text
		lTreeItem.Techname = Node.Items("Techname").Text
		lTreeItem.ObjType = Node.Items("ObjType").Text
		lTreeItem.IsFolder = Node.IsFolder
		lTreeItem.AttribKey = Node.Items("AttribKey").Text
		lTreeItem.AttribText = Node.Items("AttribText").Text
		RaiseEvent TreeNodeClicked(lTreeItem)
	End Sub
#End Region

	''' <summary>
	''' Fetches the selected object's properties after a selection has started the timer, and lists
	''' them in the property grid. The timer is stopped only once a node is selected, and nothing is
	''' fetched while the grid is hidden.
	''' </summary>
	Private Sub PropertiesTimer_Tick(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles PropertiesTimer.Tick
		Dim lRowC As Integer
		Dim lTreeItem As New TreeItem()
		Dim lTree_Node_Table As New RSZW_TREENODESTable()

		Dim lFilter As New RSZW_FILTERTable()

		Dim lINPUT As New RSZW_IPAR_OOBJGET() 'new parameter
		Dim lOutput As New RSZW_PROPERTIES() ' new output parameter
		Dim lINPUT_Table As New RSZW_IPAR_OOBJGETTable() 'new parameter

		Dim lOutput_Table As New RSZW_PROPERTIESTable() ' new output parameter

		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTree_Output_Table As New RSZW_TREENODESTable()
		If pSelectedNode Is Nothing Then
			Exit Sub
		End If

		PropertiesTimer.Stop()
		If Not grdPROPERTIES.Visible Then
			Exit Sub
		End If
		dtaPROPERTIES.Clear()
		Dim lrc As Int32


		lrc = 0
		' The input row carries OBJVIEW 05 and the dialog's type. The output table gets a seeded
		' row first. For QU, DP and IC that row carries the node's icon, key, UID and technical
		' name as the request. For CR, WB, HT, IL and VW the technical name goes in the input's
		' OBJID instead.
		lINPUT = New RSZW_IPAR_OOBJGET()
		lINPUT.OBJVIEW = "05"
		lINPUT.OBJTYPE = pObjectType
		lINPUT_Table.Add(lINPUT)
		lOutput = New RSZW_PROPERTIES()


		lOutput_Table.Add(lOutput)
		If pObjectType = "QU" Or pObjectType = "DP" Or pObjectType = "IC" Then
			lOutput.ICONID = pSelectedNode.Items("Image").Text
			lOutput.NODEID = pSelectedNode.Key
			lOutput.OBJID = pSelectedNode.Items("UID").Text
			lOutput.OBJTECHNAME = pSelectedNode.Items("Techname").Text
		ElseIf pObjectType = "CR" Or pObjectType = "WB" Or pObjectType = "HT" Or pObjectType = "IL" Or pObjectType = "VW" Then
			lINPUT.OBJID = pSelectedNode.Items("Techname").Text
		End If

		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lOutput_Table, lTree_Output_Table, lEXPORT_Table, lFilter, lINPUT_Table)
		' On a non-zero return the grid stays empty from the Clear above, and no error is shown.
		If lrc <> 0 Then
			Exit Sub
		End If
		gcsVALUE.Width = 200
		' Each returned row becomes one grid line of name and value. The running count is passed
		' as the key, which AddProperty does not store.
		For Each lOutput In lOutput_Table
			lRowC = lRowC + 1
			AddProperty(lRowC.ToString(), lOutput.PROPTEXT, lOutput.PROPVALTEXT)
		Next lOutput

	End Sub

	Private Sub PicTreeFrame_Resize(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs)
		If pInitializing Then Exit Sub
		AlignTrees()
	End Sub

#Region "Tree Functions"

	''' <summary>
	''' Stacks all five trees at the top-left of their container; only the one made visible by
	''' TreeView shows.
	''' </summary>
	Private Sub AlignTrees()
		Dim view As Short
		For view = 0 To 4
			ocxTreeAr(view).Top = 0
			ocxTreeAr(view).Left = 0
		Next view
	End Sub


	''' <summary>
	''' Grid height depends on the type: 107 for QU and DP, 180 for CR and WB, 140 otherwise.
	''' Turning the grid on also enables the timer, so the current selection's properties load.
	''' </summary>
	Sub ShowProperties(ByVal iFlag As Boolean)
		grdPROPERTIES.Visible = iFlag
		If iFlag Then
			If pObjectType = "QU" Or pObjectType = "DP" Then
				grdPROPERTIES.Height = 107
			ElseIf pObjectType = "CR" Or pObjectType = "WB" Then
				grdPROPERTIES.Height = 180
			Else
				grdPROPERTIES.Height = 140
			End If
			PropertiesTimer.Enabled = True
		Else
			grdPROPERTIES.Height = 0
		End If
	End Sub

	''' <summary>
	''' Passes the technical-name display flag to every tree.
	''' </summary>
	Sub SwitchTechname(ByVal iFlag As Boolean)
		Dim lView As Short
		For lView = 0 To 4
			ocxTreeAr(lView).SwitchTechName(iFlag)

		Next lView
	End Sub


	Private Sub ocxTree_0_ContextMenuNode(ByVal iSender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree0.ContextMenuNode
		ocxTree_ContextMenuNode(0, iArgs.Node.Key, iArgs.MousePt)
	End Sub

	Private Sub ocxTree_1_ContextMenuNode(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree1.ContextMenuNode
		ocxTree_ContextMenuNode(1, iArgs.Node.Key, iArgs.MousePt)
	End Sub

	Private Sub ocxTree_2_ContextMenuNode(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree2.ContextMenuNode
		ocxTree_ContextMenuNode(2, iArgs.Node.Key, iArgs.MousePt)
	End Sub

	Private Sub ocxTree_3_ContextMenuNode(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree3.ContextMenuNode
		ocxTree_ContextMenuNode(3, iArgs.Node.Key, iArgs.MousePt)
	End Sub

	Private Sub ocxTree_4_ContextMenuNode(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree4.ContextMenuNode
		ocxTree_ContextMenuNode(4, iArgs.Node.Key, iArgs.MousePt)
	End Sub

	''' <summary>
	''' Builds the context menu for a node. The node is looked up in the current view through
	''' pTreeView, and the menu is shown over the tree at iIndex. Placeholder DM nodes get no menu.
	''' In open mode, leaves show the object actions enabled on the parent BExOpenForm and folders
	''' show only Create. In save mode, only folders get a menu, offering folder create and folder
	''' delete.
	''' </summary>
	Private Sub ocxTree_ContextMenuNode(ByVal iIndex As Short, ByVal iKey As String, ByVal iPt As System.Drawing.Point)
		Dim lNode As IBExTreeNode = ocxTreeAr(pTreeView).NodesK(iKey)
		If lNode.Items("ObjType").Text = "DM" Then Exit Sub

		MenuSort.Visible = True
		If pOpenMode Then
			MenuFolderDelete.Visible = False
			MenuFolderCreate.Visible = False
			If grdPROPERTIES.Visible Then
				MenuProperties.Text = BExTextPool.R3Text("ID_OS30_MENU_PROPERTIES_OFF", "Properties off")
			Else
				MenuProperties.Text = BExTextPool.R3Text("ID_OS30_MENU_PROPERTIES", "Properties on")
			End If

			If Not lNode.IsFolder Then
				' FindForm must return a BExOpenForm here, or DirectCast throws.
				MenuDisplay.Visible = DirectCast(FindForm(), BExOpenForm).EnableDisplay
				MenuCreate.Visible = DirectCast(FindForm(), BExOpenForm).EnableCreate
				MenuChange.Visible = DirectCast(FindForm(), BExOpenForm).EnableChange
				If DirectCast(FindForm(), BExOpenForm).EnableDelete = False Then
					MenuDelete.Visible = False
				Else
					' Delete is offered only if the form allows it and IsDeleteActive accepts the
					' current view and type.
					MenuDelete.Visible = IsDeleteActive()
				End If
				If pObjectType = "AL" Then ' special case for allowlist
					MenuLine.Visible = False
					MenuProperties.Visible = False
				Else
					' The separator before the properties item is hidden when none of the four
					' action items above it is visible.
					If MenuDisplay.Visible = False And MenuCreate.Visible = False And MenuDelete.Visible = False And MenuChange.Visible = False Then
						' Turn Off separator if no entry is shown
						MenuLine.Visible = False
					Else
						' Turn On separator
						MenuLine.Visible = True
					End If


				End If
			Else

				MenuDisplay.Visible = False
				MenuCreate.Visible = DirectCast(FindForm(), BExOpenForm).EnableCreate
				MenuChange.Visible = False
				MenuDelete.Visible = False
				MenuLine.Visible = False

			End If
			MenuMain.Show(ocxTreeAr(iIndex), iPt)
		Else
			MenuCreate.Visible = False
			MenuDelete.Visible = False
			MenuChange.Visible = False
			MenuDisplay.Visible = False
			MenuLine.Visible = False
			MenuProperties.Visible = False
			If Not lNode.IsFolder Then
				Exit Sub
			Else
				MenuFolderDelete.Visible = True
				MenuFolderCreate.Visible = True
				MenuMain.Show(ocxTreeAr(iIndex), iPt)
			End If
		End If
	End Sub


	''' <summary>
	''' The Sort menu acts as a click on header 1 for whichever trees are visible.
	''' </summary>
	Private Sub MenuSortClicked()
		If _ocxTree0.Visible Then
			ocxTree_HeaderClick(0, 1, "0")
		End If
		If _ocxTree1.Visible Then
			ocxTree_HeaderClick(1, 1, "0")
		End If
		If _ocxTree2.Visible Then
			ocxTree_HeaderClick(2, 1, "0")
		End If
		If _ocxTree3.Visible Then
			ocxTree_HeaderClick(3, 1, "0")
		End If
		If _ocxTree4.Visible Then
			ocxTree_HeaderClick(4, 1, "0")
		End If
	End Sub

	Private Sub ocxTree_0_HeaderClick(ByVal iSender As Object, ByVal iArgs As IBExTreeColumnEventArgs) Handles _ocxTree0.HeaderClick
		ocxTree_HeaderClick(0, iArgs.ColumnIndex, iArgs.ColumnName)
	End Sub
	Private Sub ocxTree_1_HeaderClick(ByVal iSender As Object, ByVal iArgs As IBExTreeColumnEventArgs) Handles _ocxTree1.HeaderClick
		ocxTree_HeaderClick(1, iArgs.ColumnIndex, iArgs.ColumnName)
	End Sub
	Private Sub ocxTree_2_HeaderClick(ByVal iSender As Object, ByVal iArgs As IBExTreeColumnEventArgs) Handles _ocxTree2.HeaderClick
		ocxTree_HeaderClick(2, iArgs.ColumnIndex, iArgs.ColumnName)
	End Sub
	Private Sub ocxTree_3_HeaderClick(ByVal iSender As Object, ByVal iArgs As IBExTreeColumnEventArgs) Handles _ocxTree3.HeaderClick
		ocxTree_HeaderClick(3, iArgs.ColumnIndex, iArgs.ColumnName)
	End Sub
	Private Sub ocxTree_4_HeaderClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeColumnEventArgs) Handles _ocxTree4.HeaderClick
		ocxTree_HeaderClick(4, iArgs.ColumnIndex, iArgs.ColumnName)
	End Sub
	''' <summary>
	''' Only header 1 sorts; any other header shows a message. The sort applies to pTreeView, not to
	''' index.
	''' </summary>
	Private Sub ocxTree_HeaderClick(ByRef index As Short, ByVal HeaderNo As Int32, ByVal iHeaderName As String)
		If interruptedByServer Then Exit Sub
		If HeaderNo = 1 Then
			ocxTreeAr(pTreeView).Sorted = True
		Else
			MsgBox(BExTextPool.R3Text("ID_OS30_INFO_HEADER", "Sorting by technical name is not possible"), , BExTextPool.R3Text("ID_OS30_MSG_QUERY_OPEN_DIALOG", "BEx Open Dialog"))
		End If
	End Sub

	Private Sub ocxTree_0_NodeClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree0.NodeClick
		ocxTree_NodeClick(0, iArgs.Node)
	End Sub
	Private Sub ocxTree_1_NodeClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree1.NodeClick
		ocxTree_NodeClick(1, iArgs.Node)
	End Sub
	Private Sub ocxTree_2_NodeClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree2.NodeClick
		ocxTree_NodeClick(2, iArgs.Node)
	End Sub
	Private Sub ocxTree_3_NodeClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree3.NodeClick
		ocxTree_NodeClick(3, iArgs.Node)
	End Sub
	Private Sub ocxTree_4_NodeClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree4.NodeClick
		ocxTree_NodeClick(4, iArgs.Node)
	End Sub

	''' <summary>
	''' Marks the node selected and runs the shared selection logic with item index 0.
	''' </summary>
	Private Sub ocxTree_NodeClick(ByRef index As Short, ByVal Node As IBExTreeNode)
		If TypeName(Node) = "SAPTableTree" Then Exit Sub
		If interruptedByServer Then Exit Sub
		Node.Selected = True
		ocxTree_SelChange(index, Node, 0)
	End Sub


	Private Sub ocxTree_0_NodeDblClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree0.NodeDblClick
		ocxTree_NodeDblClick(0, iArgs.Node)
	End Sub
	Private Sub ocxTree_1_NodeDblClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree1.NodeDblClick
		ocxTree_NodeDblClick(1, iArgs.Node)
	End Sub
	Private Sub ocxTree_2_NodeDblClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree2.NodeDblClick
		ocxTree_NodeDblClick(2, iArgs.Node)
	End Sub
	Private Sub ocxTree_3_NodeDblClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree3.NodeDblClick
		ocxTree_NodeDblClick(3, iArgs.Node)
	End Sub
	Private Sub ocxTree_4_NodeDblClick(ByVal sender As System.Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree4.NodeDblClick
		ocxTree_NodeDblClick(4, iArgs.Node)
	End Sub
	Private Sub ocxTree_NodeDblClick(ByRef index As Short, ByVal Node As IBExTreeNode)
		If TypeName(Node) = "SAPTableTree" Then Exit Sub
		If interruptedByServer Then Exit Sub
		' Placeholder DM rows and folders never raise TreeNodeDoubleClicked.
		If Node.Items("ObjType").Text = "DM" Then Exit Sub
		If Not Node.IsFolder Then RaiseEvent TreeNodeDoubleClicked()
	End Sub

	Private Sub ocxTree_0_SelChange(ByVal sender As System.Object, ByVal iArgs As IBExTreeItemEventArgs) Handles _ocxTree0.SelChange
		ocxTree_SelChange(0, iArgs.Node, iArgs.ItemIndex)
	End Sub

	Private Sub ocxTree_1_SelChange(ByVal sender As System.Object, ByVal iArgs As IBExTreeItemEventArgs) Handles _ocxTree1.SelChange
		ocxTree_SelChange(1, iArgs.Node, iArgs.ItemIndex)
	End Sub

	Private Sub ocxTree_2_SelChange(ByVal sender As System.Object, ByVal iArgs As IBExTreeItemEventArgs) Handles _ocxTree2.SelChange
		ocxTree_SelChange(2, iArgs.Node, iArgs.ItemIndex)
	End Sub

	Private Sub ocxTree_3_SelChange(ByVal sender As System.Object, ByVal iArgs As IBExTreeItemEventArgs) Handles _ocxTree3.SelChange
		ocxTree_SelChange(3, iArgs.Node, iArgs.ItemIndex)
	End Sub

	Private Sub ocxTree_4_SelChange(ByVal sender As System.Object, ByVal iArgs As IBExTreeItemEventArgs) Handles _ocxTree4.SelChange
		ocxTree_SelChange(4, iArgs.Node, iArgs.ItemIndex)
	End Sub

	''' <summary>
	''' Central selection logic shared by clicks, cached-view reshows, folder creation and parent
	''' moves. It decides whether iNode becomes pSelectedNode, then restarts the properties timer
	''' and raises TreeNodeClicked even when the node was rejected.
	''' </summary>
	Private Sub ocxTree_SelChange(ByRef iIndex As Short, ByVal iNode As IBExTreeNode, ByVal iIndex2 As Integer)
		If TypeName(iNode) = "SAPTableTree" Then
			pSelectedNode = Nothing
			Exit Sub
		End If
		If interruptedByServer Then Exit Sub
		' The placeholder row is ignored entirely, so pSelectedNode and the timer stay as they
		' were.
		If iNode.Items("ObjType").Text = "DM" Then Exit Sub

		' if folder is selected (eg. User Roles Tree View selected) then the properties are neither good to display, nor is it not possible to edit (pSelected Nothing) 
		If pOpenMode Then

			' Open mode: leaves are selectable and folders are not, except IC folders in the
			' info-area view. A rejected folder is deselected, and pSelectedNode keeps its earlier
			' value.
			If iNode.IsFolder Then
				If iNode.Items("ObjType").Text = "IC" And pTreeView = BExOpenGlobals.gcTreeViewInfoAreas Then
					pSelectedNode = iNode
				Else
					iNode.Selected = False
				End If ' iNode.Items("ObjType") = "IC" And pTreeView = 4
			Else
				pSelectedNode = iNode
			End If
		ElseIf Not pOpenMode Then ' save 
			' Save mode: folders are the save targets. A leaf is accepted only if it has a parent.
			' With object selection enabled, the leaf's UID cell is overwritten with the parent's
			' UID. Otherwise the highlight moves to the parent while pSelectedNode still holds the
			' leaf.
			If iNode.IsFolder Then
				pSelectedNode = iNode
			Else
				If pEnableObjectSelection Then
					If Not iNode.Parent Is Nothing Then
						pSelectedNode = iNode
						pSelectedNode.Items("UID").Text = iNode.Parent.Items("UID").Text
					End If
				Else
					iNode.Selected = False
					If Not iNode.Parent Is Nothing Then
						iNode.Parent.Selected = True
						pSelectedNode = iNode
					End If
				End If ' pEnableObjectSelection
			End If
		End If
		' Restarting the timer on each selection means the properties request runs only after the
		' selection has settled.
		PropertiesTimer.Start()

		EventTreeItem(iNode)
	End Sub
#End Region

#Region "Display functions Tree"

	''' <summary>
	''' Loads the roles tree with OBJVIEW 04. OPEN_MODE is X only in open mode without the
	''' changeable-only filter, the same rule the history, favorites, info-area and expand requests
	''' use.
	''' </summary>
	Private Sub DisplayRoles()
		Dim lrc As Int32
		Dim lIPAR_OOBJGET As New RSZW_IPAR_OOBJGETTable()
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		Dim lCommunicationRoles As New RZX2standalone()
		Dim lINPUT As New RSZW_IPAR_OOBJGET()

		' The view is switched first, so even a cached or failed load shows the roles tree.
		TreeView(BExOpenGlobals.gcTreeViewRoles)
		If pRolesLoaded Then
			SimulateNodeChange()
			Exit Sub
		End If
		RaiseEvent Wait(True)

		System.Windows.Forms.Application.DoEvents()
		' From here until each exit, the busy flag makes the tree and button handlers return at
		' once.
		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree
		lINPUT = New RSZW_IPAR_OOBJGET()
		lIPAR_OOBJGET.Add(lINPUT)
		lINPUT.OBJVIEW = "04" 'ENUM_TREEVIEW.ROLES 
		lINPUT.OBJTYPE = pObjectType
		If pOpenMode And Not pShowChangeableOnly Then
			lINPUT.OPEN_MODE = "X"
		Else
			lINPUT.OPEN_MODE = ""
		End If
		''--- Ausführen Info-Objekt-Tree-Funktion
		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET)

		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_INT", "OpenObjectsGet (Display Roles) not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If

		' ShowFoundNodes clears the tree again and turns screen updates back on after filling it.
		ocxTreeAr(BExOpenGlobals.gcTreeViewRoles).ScreenUpdate = False
		ocxTreeAr(BExOpenGlobals.gcTreeViewRoles).ClearButHeader()
		ShowFoundNodes(lTreeNodes, BExOpenGlobals.gcTreeViewRoles)
		pRolesLoaded = True
		interruptedByServer = False
		RaiseEvent Wait(False)
	End Sub

	''' <summary>
	''' Adds server rows to the tree at pTreeView without clearing it, for both first loads and lazy
	''' expansion. Rows must come parents first, because a child whose parent key is not yet in the
	''' tree is dropped. Rows whose key already exists are skipped and traced. An empty first load
	''' (expand False) gets a single DM placeholder row, which the handlers ignore, and that row is
	''' added to the caller's table.
	''' </summary>
	Private Sub FillTree(ByVal etNodes As RSZW_TREENODESTable, ByRef expand As Boolean)
		Dim lExpanded As Boolean
		Dim lExpander As Boolean
		Dim lIcon As Int32
		Dim lIsFolder As Boolean
		Dim lKey As String
		Dim lNode As IBExTreeNode
		Dim lParentNode As IBExTreeNode
		Dim lParentKey As String
		Dim lTree_Node As RSZW_TREENODES

		If etNodes.Count = 0 And Not expand Then
			lTree_Node = New RSZW_TREENODES()
			lTree_Node.NODEID = "1"
			lTree_Node.OBJTEXT = BExTextPool.R3Text("ID_OS30_NO_ENTRY_FOUND", "No entry found")
			'UPGRADE_WARNING: Add has been upgraded to a new behavior. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6BA9B8D2-2A32-4B6E-8D36-44949974A5B4"'
			etNodes.Add(lTree_Node)
			lTree_Node.ICONID = "315"
			lTree_Node.OBJTYPE = "DM"
		End If

		ocxTreeAr(pTreeView).ScreenUpdate = False

		For Each lTree_Node In etNodes
			lKey = lTree_Node.NODEID
			If Not ocxTreeAr(pTreeView).NodesK(lKey) Is Nothing Then
				BExTrace.WriteLine("$ Duplicate Key " & lKey & " Text=" & lTree_Node.OBJTEXT & " parent=" & lTree_Node.PARENTID & " lTechname= " & lTree_Node.OBJTECHNAME)
			Else
				lParentKey = lTree_Node.PARENTID
				Dim lLabel As String = lTree_Node.OBJTEXT
				' A server flag counts as true when it is X or 1; anything else is false.
				lIsFolder = (lTree_Node.ISFOLDER = "X" Or lTree_Node.ISFOLDER = "1")
				lExpander = (lTree_Node.EXPANDER = "X" Or lTree_Node.EXPANDER = "1")
				lExpanded = (lTree_Node.EXPANDED = "X" Or lTree_Node.EXPANDED = "1")
				Try
					' An icon ID that is not an integer falls back to 0 instead of failing the
					' fill.
					lIcon = Int32.Parse(lTree_Node.ICONID)
				Catch ex As Exception
					lIcon = 0
				End Try

				' Rows with an empty parent key are added at hierarchy level with no parent node.
				If lParentKey = "" Then
					'Wurzel eintragen, wenn Kennzeichen gesetzt ist
					Dim lNodeType As BExTreeConst.TreeNodeType
					If lIsFolder Then
						lNodeType = BExTreeConst.TreeNodeType.[Static]
					Else
						lNodeType = BExTreeConst.TreeNodeType.Leaf
					End If
					lNode = ocxTreeAr(pTreeView).AddEx(Nothing, BExTreeConst.TreeAddType.InHierarchyLevel, lKey, lLabel, lIcon, lIcon, lNodeType, lTree_Node.OBJTECHNAME)
					lNode.Items("Image").Text = lIcon.ToString()
					lNode.Items("UID").Text = lTree_Node.OBJUID
					lNode.Items("ObjType").Text = lTree_Node.OBJTYPE
					lNode.Items("Techname").Text = lTree_Node.OBJTECHNAME
					lNode.IsFolder = lIsFolder
					lNode.Items("IsFolder").Text = lIsFolder.ToString()
					lNode.Items("AttribKey").Text = lTree_Node.ATTRIBKEY
					lNode.Items("AttribText").Text = lTree_Node.ATTRIBTEXT
					lNode.Items("QueryRoleId").Text = lTree_Node.QUERY_ROLE_ID
				Else
					'Knoten einfügen
					If ocxTreeAr(pTreeView).isKey(lParentKey) Then
						lParentNode = ocxTreeAr(pTreeView).GetNodeByKey(lParentKey)
					Else
						lParentNode = Nothing
					End If

					If Not lParentNode Is Nothing Then
						Dim lNodeType As BExTreeConst.TreeNodeType
						If lIsFolder Then
							lNodeType = BExTreeConst.TreeNodeType.[Static]
						Else
							lNodeType = BExTreeConst.TreeNodeType.Leaf
						End If
						lNode = ocxTreeAr(pTreeView).AddEx(lParentNode, BExTreeConst.TreeAddType.Sibling, lKey, lLabel, lIcon, lIcon, lNodeType, lTree_Node.OBJTECHNAME)
						lNode.Items("Image").Text = lIcon.ToString()
						lNode.Items("UID").Text = lTree_Node.OBJUID
						lNode.Items("ObjType").Text = lTree_Node.OBJTYPE
						lNode.Items("Techname").Text = lTree_Node.OBJTECHNAME

						lNode.IsFolder = lIsFolder
						lNode.Items("IsFolder").Text = lIsFolder.ToString()
						lNode.Items("AttribKey").Text = lTree_Node.ATTRIBKEY
						lNode.Items("AttribText").Text = lTree_Node.ATTRIBTEXT
						lNode.Items("QueryRoleId").Text = lTree_Node.QUERY_ROLE_ID
					Else
						lNode = Nothing
					End If
				End If

				' ForceExpander and Expanded come straight from the row's flags.
				If Not lNode Is Nothing Then
					lNode.ForceExpander = lExpander
					lNode.Expanded = lExpanded
				End If

			End If
		Next lTree_Node
		ocxTreeAr(pTreeView).ScreenUpdate = True
	End Sub

	Private Sub ocxTree_0_ExpandNoChildren(ByVal iSender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree0.ExpandNoChildren
		ocxTree_ExpandNoChildren(0, iArgs.Node.Key)
	End Sub
	Private Sub ocxTree_1_ExpandNoChildren(ByVal iSender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree1.ExpandNoChildren
		ocxTree_ExpandNoChildren(1, iArgs.Node.Key)
	End Sub
	Private Sub ocxTree_2_ExpandNoChildren(ByVal iSender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree2.ExpandNoChildren
		ocxTree_ExpandNoChildren(2, iArgs.Node.Key)
	End Sub
	Private Sub ocxTree_3_ExpandNoChildren(ByVal iSsender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree3.ExpandNoChildren
		ocxTree_ExpandNoChildren(3, iArgs.Node.Key)
	End Sub
	Private Sub ocxTree_4_ExpandNoChildren(ByVal iSsender As Object, ByVal iArgs As IBExTreeNodeEventArgs) Handles _ocxTree4.ExpandNoChildren
		ocxTree_ExpandNoChildren(4, iArgs.Node.Key)
	End Sub

	''' <summary>
	''' Loads children lazily when a node with no children is expanded, only in the roles and
	''' info-area views and never for AL or IC. The request names the node by key, by its object
	''' type and by its UID.
	''' </summary>
	Private Sub ocxTree_ExpandNoChildren(ByVal iIndex As Short, ByVal iNodeKey As String)
		Dim lrc As Int32
		Dim llist_INPUT As New RSZW_IPAR_OOBJGETTable()
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		Dim lNode As IBExTreeNode
		Dim lINPUT As RSZW_IPAR_OOBJGET
		If interruptedByServer Then Exit Sub
		If Not pTreeView = BExOpenGlobals.gcTreeViewInfoAreas And Not pTreeView = BExOpenGlobals.gcTreeViewRoles Then Exit Sub
		If pObjectType = "AL" Or pObjectType = "IC" Then Exit Sub 'Keine Knoten zum Erweitern bei allowlist

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()
		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree
		lINPUT = New RSZW_IPAR_OOBJGET()
		llist_INPUT.Add(lINPUT)
		If pTreeView = BExOpenGlobals.gcTreeViewRoles Then
			lINPUT.OBJVIEW = "04" 'ENUM_TREEVIEW.ROLES
		ElseIf pTreeView = BExOpenGlobals.gcTreeViewInfoAreas Then
			lINPUT.OBJVIEW = "06" 'ENUM_TREEVIEW.INFO_AREA
		End If
		' The node is looked up in the current view. It must exist, since its ObjType and UID cell
		' are read for the request.
		lNode = ocxTreeAr(pTreeView).NodesK(iNodeKey) 'Knoten, in dem erweitert werden soll
		lINPUT.OBJTYPE = pObjectType
		If pOpenMode And Not pShowChangeableOnly Then
			lINPUT.OPEN_MODE = "X"
		Else
			lINPUT.OPEN_MODE = ""
		End If
		lINPUT.PARENTID = iNodeKey
		lINPUT.PARENT_OBJ_TYPE = lNode.ObjType.ToString
		lINPUT.OBJID = lNode.Items("UID").Text

		''--- Ausführen Info-Objekt-Tree-Funktion
		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, llist_INPUT)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_INT", "OpenObjectsGet (Expand Node) not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If

		'lTreeNodes ist von Typ RSZW_TREENODESTable
		If lTreeNodes.Count > 0 Then lTreeNodes.RemoveAt(0)

		If lTreeNodes.Count > 0 Then
			If lTreeNodes.Item(0).NODEID = iNodeKey Then lTreeNodes.RemoveAt(0)
		End If

		FillTree(lTreeNodes, True)

		interruptedByServer = False
		RaiseEvent Wait(False)

	End Sub

	''' <summary>
	''' Info-area loader that follows the DisplayRoles pattern but uses OBJVIEW 06 and fills through
	''' FillTree, which skips duplicate keys and tolerates bad icon IDs.
	''' </summary>
	Private Sub DisplayFolders()
		Dim lrc As Int32
		Dim lIPAR_OOBJGET As New RSZW_IPAR_OOBJGETTable()
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		Dim lINPUT As RSZW_IPAR_OOBJGET

		TreeView(BExOpenGlobals.gcTreeViewInfoAreas)
		If pInfoAreasLoaded Then
			SimulateNodeChange()
			Exit Sub
		End If
		RaiseEvent Wait(True)

		System.Windows.Forms.Application.DoEvents()
		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree
		lINPUT = New RSZW_IPAR_OOBJGET()
		lIPAR_OOBJGET.Add(lINPUT)
		lINPUT.OBJVIEW = "06" '  06 ENUM_TREEVIEW.INFO_AREA
		lINPUT.OBJTYPE = pObjectType

		If pOpenMode And Not pShowChangeableOnly Then
			lINPUT.OPEN_MODE = "X"
		Else
			lINPUT.OPEN_MODE = ""
		End If
		''--- Ausführen Info-Objekt-Tree-Funktion
		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_INT", "OpenObjectsGet (Display InfoAreas) not successful"), True)
			RaiseEvent Wait(False)
			interruptedByServer = False
			Exit Sub
		End If

		ocxTreeAr(BExOpenGlobals.gcTreeViewInfoAreas).ScreenUpdate = False
		ocxTreeAr(BExOpenGlobals.gcTreeViewInfoAreas).ClearButHeader()
		FillTree(lTreeNodes, False)

		pInfoAreasLoaded = True
		RaiseEvent Wait(False)
		interruptedByServer = False

	End Sub  'DisplayFolders

	''' <summary>
	''' Shows the history view and reports through eNothingfound whether a fresh load failed or
	''' returned no rows.
	''' </summary>
	Private Sub DisplayHistory(Optional ByRef eNothingfound As Boolean = False)
		Dim lNothingfound As Boolean
		TreeView(BExOpenGlobals.gcTreeViewHistory)

		GetAndShowHistory(Nothing, lNothingfound)
		eNothingfound = lNothingfound
	End Sub

	''' <summary>
	''' History uses OBJVIEW 01. A return of 100 gets a plain message, and other failures go to
	''' HandleSubRc. Both count as nothing found and leave the cache flag unset, so the next visit
	''' retries. An empty success still shows the placeholder and is cached.
	''' </summary>
	Private Sub GetAndShowHistory(ByVal iNodes As RSZW_TREENODESTable, ByRef eNothingfound As Boolean)
		Dim lrc As Int32
		eNothingfound = False

		Dim lIPAR_OOBJGET_Table As New RSZW_IPAR_OOBJGETTable() 'new mult Parameter
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()

		' A cached view reports found, since eNothingfound was reset above.
		If pHistoryLoaded Then
			SimulateNodeChange()
			Exit Sub
		End If

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree Favorites
		Dim lIPAR_OOBJGET As New RSZW_IPAR_OOBJGET() 'new parameter
		lIPAR_OOBJGET.OBJVIEW = "01"
		lIPAR_OOBJGET.OBJTYPE = pObjectType
		If pOpenMode And Not pShowChangeableOnly Then
			lIPAR_OOBJGET.OPEN_MODE = "X"
		Else
			lIPAR_OOBJGET.OPEN_MODE = ""
		End If

		lIPAR_OOBJGET_Table.Add(lIPAR_OOBJGET)

		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET_Table)

		If lrc <> 0 Then
			If lrc = 100 Then
				MsgBox(BExTextPool.R3Text("ID_OS30_ERROR_HISTORY", "Error in History"), , BExTextPool.R3Text("ID_OS30_MSG_QUERY_OPEN_DIALOG", "BEx Open Dialog"))
			Else
				CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_INT", "OpenObjectsGet (Display History) not successful"), True)
			End If

			RaiseEvent Wait(False)
			System.Windows.Forms.Application.DoEvents()
			interruptedByServer = False
			eNothingfound = True
			Exit Sub
		End If
		If lTreeNodes.Count = 0 Then
			eNothingfound = True
		End If
		ShowFoundNodes(lTreeNodes, BExOpenGlobals.gcTreeViewHistory)
		RaiseEvent Wait(False)
		interruptedByServer = False
		pHistoryLoaded = True

	End Sub


	Private Sub DisplayFavorites()
		TreeView(BExOpenGlobals.gcTreeViewFavorites)
		GetAndShowFavorites()
	End Sub

	''' <summary>
	''' Favorites use OBJVIEW 02 and follow the DisplayRoles pattern, filling through
	''' ShowFoundNodes.
	''' </summary>
	Private Sub GetAndShowFavorites()
		Dim lrc As Int32

		Dim lIPAR_OOBJGET_Table As New RSZW_IPAR_OOBJGETTable() 'new mult Parameter
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		If pFavoritesLoaded Then
			SimulateNodeChange()
			Exit Sub
		End If

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()
		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree Favorites
		Dim lIPAR_OOBJGET As New RSZW_IPAR_OOBJGET() 'new parameter
		lIPAR_OOBJGET.OBJVIEW = "02"
		lIPAR_OOBJGET.OBJTYPE = pObjectType
		If pOpenMode And Not pShowChangeableOnly Then
			lIPAR_OOBJGET.OPEN_MODE = "X"
		Else
			lIPAR_OOBJGET.OPEN_MODE = ""
		End If
		lIPAR_OOBJGET_Table.Add(lIPAR_OOBJGET)

		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET_Table)

		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_DISP_FAVO", "OpenObjectsGet (Display Favorites) not successful"), True)

			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If
		ShowFoundNodes(lTreeNodes, BExOpenGlobals.gcTreeViewFavorites)
		interruptedByServer = False
		RaiseEvent Wait(False)
		pFavoritesLoaded = True
	End Sub

	''' <summary>
	''' Reruns selection logic for the first selected node of the current view. A reshown cached
	''' view thereby refreshes pSelectedNode, the properties timer and TreeNodeClicked. With no
	''' selection nothing happens, and pSelectedNode is left as it is.
	''' </summary>
	Private Sub SimulateNodeChange()
		Dim lSelected As IBExTreeNode()
		lSelected = ocxTreeAr(pTreeView).SelectedNodes
		If IsNothing(lSelected) Then Exit Sub
		If lSelected.Length <= 0 Then Exit Sub
		If lSelected(0) Is Nothing Then Exit Sub
		ocxTree_SelChange(pTreeView, lSelected(0), 0)
	End Sub
#End Region

	''' <summary>
	''' Shows the search dialog, creating it on first use and reusing it afterwards. On OK it runs
	''' DoSearch and reports through cShowTechname whether the search was by name.
	''' </summary>
	Public Sub PerformSearch(ByRef cOkPressed As Boolean, ByRef cShowTechname As Boolean)

		cOkPressed = False
		If pSearchDlg Is Nothing Then pSearchDlg = New BExSearchForm()
		pSearchDlg.ObjectType = pObjectType
		pSearchDlg.ShowDialog()
		If pSearchDlg.OKCode = BExLocalOpenSaveDialogConstants.cOkClicked Then
			DoSearch(pSearchDlg.SearchParams)
			cShowTechname = pSearchDlg.SearchParams.SearchByName
			cOkPressed = True
		End If
	End Sub


	''' <summary>
	''' Searches with OBJVIEW 03, sending each Boolean criterion as X or an empty string. Results
	''' replace the search tree's content, and the search view has no cache flag.
	''' </summary>
	Public Sub DoSearch(ByRef iSearchParams As SearchParams)

		Dim lrc As Int32
		Dim lIPAR_OOBJGET_Table As New RSZW_IPAR_OOBJGETTable()
		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		Dim lINPUT As RSZW_IPAR_OOBJGET

		interruptedByServer = True

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		'--- Initialisierungen bezüglich Info-Objekt-Tree
		lINPUT = New RSZW_IPAR_OOBJGET()
		lINPUT.OBJVIEW = "03" 'ENUM_TREEVIEW.SEARCH 
		lINPUT.OBJTYPE = pObjectType
		lINPUT.SEARCH_STRING = iSearchParams.SearchString
		lINPUT.USERNAME = iSearchParams.Username
		lINPUT.DATEFROMEXT = iSearchParams.dateFrom
		lINPUT.DATETOEXT = iSearchParams.DateTo
		lINPUT.TIMEINTERVAL = iSearchParams.TimeInt
		lINPUT.SEARCH_CREATED = IIf(iSearchParams.SearchCreated, "X", "")
		lINPUT.SEARCH_LASTMOD = IIf(iSearchParams.SearchLastmod, "X", "")
		lINPUT.SEARCH_IN_TEXT = IIf(iSearchParams.SearchByDescription, "X", "")
		lINPUT.SEARCH_IN_KEY = IIf(iSearchParams.SearchByName, "X", "")
		lINPUT.PARENT_OBJ_NAME = iSearchParams.ParentObjName
		lINPUT.PARENT_OBJ_TYPE = iSearchParams.ParentObjType


		lIPAR_OOBJGET_Table.Add(lINPUT)

		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET_Table)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_INT", "OpenObjectsGet (Search) not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If

		ShowFoundNodes(lTreeNodes, BExOpenGlobals.gcTreeViewSearch)

		interruptedByServer = False
		RaiseEvent Wait(False)
	End Sub

	''' <summary>
	''' Clears and refills the tree at iView, making it the visible view first. Like FillTree, it
	''' needs parents before children and adds a DM placeholder to the caller's table when the
	''' result is empty. Unlike FillTree, it does not check for duplicate keys, treats both
	''' parent-key forms tested below as root, and substitutes icon 664 for an empty icon ID.
	''' </summary>
	Public Sub ShowFoundNodes(ByVal iNodes As RSZW_TREENODESTable, ByVal iView As Short)
		Dim lExpanded As Boolean
		Dim lExpander As Boolean
		Dim lIcon As Int32
		Dim lIsFolder As Boolean

		Dim lKey As String
		Dim lNode As IBExTreeNode
		Dim lParentNode As IBExTreeNode
		Dim lParentKey As String
		Dim lTree_Node As RSZW_TREENODES
		TreeView(iView)
		ocxTreeAr(iView).ScreenUpdate = False
		ocxTreeAr(iView).ClearButHeader()
		ocxTreeAr(iView).Nodes.Clear()

		If iNodes.Count = 0 Then
			lTree_Node = New RSZW_TREENODES()
			lTree_Node.NODEID = "1"
			lTree_Node.OBJTEXT = BExTextPool.R3Text("ID_OS30_NO_ENTRY_FOUND", "No entry found")

			lTree_Node.ICONID = "315"
			lTree_Node.OBJTYPE = "DM"
			iNodes.Add(lTree_Node)
		End If

		' pTreeView was just set by TreeView(iView), so button N is highlighted only when filling
		' the search view.
		If pTreeView = BExOpenGlobals.gcTreeViewSearch Then ocxButtonBar.ColorButton("N")

		For Each lTree_Node In iNodes
			lKey = lTree_Node.NODEID
			lParentKey = lTree_Node.PARENTID
			Dim lLabel As String = lTree_Node.OBJTEXT

			lIsFolder = (lTree_Node.ISFOLDER = "X" Or lTree_Node.ISFOLDER = "1")
			lExpander = (lTree_Node.EXPANDER = "X" Or lTree_Node.EXPANDER = "1")
			lExpanded = (lTree_Node.EXPANDED = "X" Or lTree_Node.EXPANDED = "1")
			If lTree_Node.ICONID = "" Then lTree_Node.ICONID = "664"
			lIcon = Int32.Parse(lTree_Node.ICONID)

			If lParentKey = "" Or lParentKey = "0000000000" Then

				'Wurzel eintragen, wenn Kennzeichen gesetzt ist
				Dim lNodeType As BExTreeConst.TreeNodeType
				If lIsFolder Then
					lNodeType = BExTreeConst.TreeNodeType.[Static]
				Else
					lNodeType = BExTreeConst.TreeNodeType.Leaf
				End If
				lNode = ocxTreeAr(iView).AddEx(Nothing, BExTreeConst.TreeAddType.InHierarchyLevel, lKey, lLabel, lIcon, lIcon, lNodeType, lTree_Node.OBJTECHNAME)
				lNode.Items("UID").Text = lTree_Node.OBJUID
				lNode.Items("Image").Text = lIcon.ToString()


				lNode.Items("ObjType").Text = lTree_Node.OBJTYPE
				lNode.Items("Techname").Text = lTree_Node.OBJTECHNAME
				lNode.IsFolder = lIsFolder
				lNode.Items("AttribKey").Text = lTree_Node.ATTRIBKEY
				lNode.Items("AttribText").Text = lTree_Node.ATTRIBTEXT
				lNode.Items("QueryRoleId").Text = lTree_Node.QUERY_ROLE_ID

			Else
				'Knoten einfügen
				lParentNode = ocxTreeAr(iView).GetNodeByKey(lParentKey)
				If Not lParentNode Is Nothing Then
					lNode = ocxTreeAr(iView).AddEx(lParentNode, BExTreeConst.TreeAddType.Sibling, lKey, lLabel, lIcon, lIcon, IIf(lIsFolder, BExTreeConst.TreeNodeType.[Static], BExTreeConst.TreeNodeType.Leaf), lTree_Node.OBJTECHNAME)
					lNode.EnsureVisible()
					lNode.Items("Image").Text = lIcon.ToString()
					lNode.Items("UID").Text = lTree_Node.OBJUID
					lNode.Items("ObjType").Text = lTree_Node.OBJTYPE

					lNode.Items("Techname").Text = lTree_Node.OBJTECHNAME
					lNode.IsFolder = lIsFolder
					lNode.Items("AttribKey").Text = lTree_Node.ATTRIBKEY
					lNode.Items("AttribText").Text = lTree_Node.ATTRIBTEXT
					lNode.Items("QueryRoleId").Text = lTree_Node.QUERY_ROLE_ID
				Else
					lNode = Nothing
				End If ' Not lParentNode Is Nothing
			End If
			' Expander state is applied only to folders here.
			If Not lNode Is Nothing Then
				If lNode.IsFolder Then
					lNode.ForceExpander = lExpander
					lNode.Expanded = lExpanded
				End If
			End If
		Next lTree_Node
		' Brings the node at index 1 into view; the placeholder ensures the tree is never empty at
		' this point.
		ocxTreeAr(iView).Nodes(1).EnsureVisible()
		ocxTreeAr(iView).ScreenUpdate = True

	End Sub

	''' <summary>
	''' Makes iView the only visible tree and records it in pTreeView, which FillTree,
	''' SimulateNodeChange and the delete logic read. Switching to a different view also empties the
	''' property grid.
	''' </summary>
	Public Sub TreeView(ByVal iView As Short)

		_ocxTree1.Visible = False
		_ocxTree3.Visible = False
		_ocxTree0.Visible = False
		_ocxTree2.Visible = False
		_ocxTree4.Visible = False

		If pTreeView <> iView Then
			dtaPROPERTIES.Clear()
		End If
		ocxTreeAr(iView).Visible = True
		ocxTreeAr(iView).TabIndex = 4
		ocxTreeAr(iView).Focus()
		pTreeView = iView
	End Sub

	Private Sub AddProperty(ByVal iKey As String, ByVal iName As String, ByVal iValue As String)
		dtaPROPERTIES.Rows.Add(New Object() {iName, iValue})
	End Sub

	''' <summary>
	''' Dispatches a delete by view and type. In roles or favorites, QU, DP, HT and IL ask through
	''' DeleteQuestionForm whether to delete completely or only remove the entry; VW always deletes
	''' completely; other types only remove the entry. In info areas or history, the six listed
	''' types delete completely. Afterwards a roles or favorites view is reloaded from the server
	''' whether or not the delete succeeded; only a cancel on the form skips that.
	''' </summary>
	Public Sub DeleteObject(ByRef eSuccessful As Boolean)

		If pTreeView = BExOpenGlobals.gcTreeViewRoles Or pTreeView = BExOpenGlobals.gcTreeViewFavorites Then
			If pObjectType = "QU" Or pObjectType = "DP" Or pObjectType = "HT" Or pObjectType = "IL" Then
				Dim lAnswerForm As New DeleteQuestionForm()

				Dim lResult As Short
				lAnswerForm.ShowDialog()
				lResult = lAnswerForm.OKCode
				If lResult = BExLocalOpenSaveDialogConstants.cCancelClicked Then
					lAnswerForm.Dispose()
					Exit Sub
				ElseIf lAnswerForm.rdbDeleteCompletely.Checked Then
					' The form's own answer takes the place of the safety question, so False is
					' passed.
					DeleteObjectCompletely(eSuccessful, False)
				Else
					DeleteObjectFromRoles(eSuccessful, False)
				End If
				lAnswerForm.Close()
			ElseIf pObjectType = "VW" Then
				DeleteObjectCompletely(eSuccessful, True)
			Else
				DeleteObjectFromRoles(eSuccessful, True)
			End If
		ElseIf (pTreeView = BExOpenGlobals.gcTreeViewInfoAreas Or pTreeView = BExOpenGlobals.gcTreeViewHistory) And _
			  (pObjectType = "QU" Or pObjectType = "DP" Or pObjectType = "VW" Or _
				pObjectType = "HT" Or pObjectType = "IL" Or pObjectType = "WB") Then
			DeleteObjectCompletely(eSuccessful, True)
		End If

		If pTreeView = BExOpenGlobals.gcTreeViewFavorites Then
			pFavoritesLoaded = False
			DisplayFavorites()
		End If
		If pTreeView = BExOpenGlobals.gcTreeViewRoles Then
			pRolesLoaded = False
			DisplayRoles()
		End If
	End Sub

	''' <summary>
	''' Decides whether the context menu offers Delete: always in roles and favorites, and in info
	''' areas or history only for QU, DP, VW, HT and IL.
	''' </summary>
	Public Function IsDeleteActive() As Boolean
		IsDeleteActive = False
		If pTreeView = BExOpenGlobals.gcTreeViewFavorites Or pTreeView = BExOpenGlobals.gcTreeViewRoles Then
			IsDeleteActive = True
		ElseIf (pTreeView = BExOpenGlobals.gcTreeViewInfoAreas Or pTreeView = BExOpenGlobals.gcTreeViewHistory) And _
			  (pObjectType = "QU" Or pObjectType = "DP" Or pObjectType = "VW" Or _
				pObjectType = "HT" Or pObjectType = "IL") Then
			IsDeleteActive = True
		End If
	End Function

	''' <summary>
	''' Removes the selected entry from its role or favorites folder on the server, then removes it
	''' from the tree.
	''' </summary>
	Public Sub DeleteObjectFromRoles(ByRef eSuccessful As Boolean, ByRef iSafetyQuestion As Boolean)

		Dim lrc As Int32
		Dim lEL_DELETE_ITEMS As New RSZW_IPAR_OBJ_DELETETable()
		Dim lEXPORT_Table As New RSZW_EPAR_OBJDELETETable()
		Dim lINPUT As RSZW_IPAR_OBJ_DELETE

		eSuccessful = False
		Dim lResult As MsgBoxResult
		Dim lNode As IBExTreeNode = pSelectedNode
		If lNode Is Nothing Then Exit Sub

		' The question is asked only in roles (2) and favorites (3). In any other view lResult
		' stays 0, not Yes, and the method returns without deleting.
		If iSafetyQuestion Then
			If pTreeView = BExOpenGlobals.gcTreeViewFavorites Then lResult = MsgBox(BExTextPool.R3Text("ID_OS30_MSG_DELETE_FAVORITES_QUESTION", "Do you want to remove the marked object from your Favorites?"), MsgBoxStyle.YesNo, BExTextPool.R3Text("ID_OS30_MSG_DELETE_FAVORITES", "Remove Object from Favorites"))
			If pTreeView = BExOpenGlobals.gcTreeViewRoles Then lResult = MsgBox(BExTextPool.R3Text("ID_OS30_MSG_DELETE_OBJECT_QUESTION", "Do you want to remove the marked object from your Roles?"), MsgBoxStyle.YesNo, BExTextPool.R3Text("ID_OS30_MSG_DELETE_OBJECT", "Remove Object from Roles"))
			If lResult <> MsgBoxResult.Yes Then Exit Sub
		End If
		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		interruptedByServer = True

		lINPUT = New RSZW_IPAR_OBJ_DELETE()
		lEL_DELETE_ITEMS.Add(lINPUT)
		If pObjectType = "QU" Then
			' The ID holds the role in its first 30 characters and the node in the next 10. For a
			' 40-character ID, characters 1 to 30 go to ROLE and 31 to 40 go to NODE. Queries take
			' the ID from QueryRoleId, other types from UID.
			lINPUT.ROLE = Microsoft.VisualBasic.Left(lNode.Items("QueryRoleId").Text, 30)
			lINPUT.NODE = Mid(lNode.Items("QueryRoleId").Text, 31, 10)
		Else
			lINPUT.ROLE = Microsoft.VisualBasic.Left(lNode.Items("UID").Text, 30)
			lINPUT.NODE = Mid(lNode.Items("UID").Text, 31, 10)
		End If
		' At most one type marker is set; types not listed, such as DP and HT, send none.
		Select Case pObjectType
			Case "CR"
				lINPUT.CRYSTAL_REPORT = "X"
			Case "IT"
				lINPUT.TEMPLATE = "X"
			Case "IL"
				lINPUT.ITEM_LIBRARY = "X"
			Case "WB"
				lINPUT.WORKBOOK = "X"
			Case "QU"
				lINPUT.QUERY = "X"
			Case "MA"
				lINPUT.MINIAPP = "X"
			Case "UR"
				lINPUT.URL = "X"
		End Select
		CommunicationFactory.RZX2.TreeDeleteRFC(lrc, lEL_DELETE_ITEMS)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_DELETE", "Object Delete not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If

		' Walks up while each ancestor has only this one child, then removes the highest such
		' ancestor, so no empty folders remain. Example: a leaf that is the only child of folder
		' A, where A is one of three children of B, is removed together with A.
		Dim lParent As IBExTreeNode = lNode.Parent
		Do While Not lParent Is Nothing
			If lParent.Children.Count = 1 Then
				lNode = lParent
				lParent = lParent.Parent
			Else
				Exit Do
			End If
		Loop
		lNode.Remove()
		interruptedByServer = False
		RaiseEvent Wait(False)
		eSuccessful = True

	End Sub

	''' <summary>
	''' Deletes the object itself on the server. QU and DP are identified by UID, all other types by
	''' technical name. Return 0 removes the node locally and clears the other views' cache flags.
	''' Return 100 shows the use-list dialog and removes nothing. Other codes go to HandleSubRc.
	''' </summary>
	Public Sub DeleteObjectCompletely(ByRef eSuccessful As Boolean, ByVal iSafetyQuestion As Boolean)

		Dim lrc As Int32
		Dim lEL_DELETE_ITEM As New RSZW_IPAR_OBJDELETETable()
		Dim lEXPORT_Table As New RSZW_EPAR_OBJDELETETable()
		Dim lUseList As New RSZW_USELISTTable()
		Dim lINPUT As RSZW_IPAR_OBJDELETE

		eSuccessful = False
		Dim lNode As IBExTreeNode = pSelectedNode
		If lNode Is Nothing Then Exit Sub
		If iSafetyQuestion Then
			If MsgBox(BExTextPool.R3Text("ID_OS_MSG_WANTDELETE", "Do you want to delete &1 ?", _
					   New String() {pSelectedNode.Text}), MsgBoxStyle.YesNo, BExTextPool.R3Text("ID_OS_MSG_DELETE", "Delete")) = MsgBoxResult.No Then
				Trace.Write("Delete aborted")
				Exit Sub
			End If
		End If

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree

		lINPUT = New RSZW_IPAR_OBJDELETE()
		lEL_DELETE_ITEM.Add(lINPUT)
		If pObjectType = "QU" Or pObjectType = "DP" Then
			lINPUT.OBJID = pSelectedNode.Items("UID").Text
		Else
			lINPUT.OBJID = pSelectedNode.Items("Techname").Text
		End If
		lINPUT.OBJTYPE = pObjectType

		'--- Ausführen
		CommunicationFactory.RZX2.ObjectDelete(lrc, lEL_DELETE_ITEM, lEXPORT_Table, lUseList)
		If lrc = 0 Then
			System.Diagnostics.Trace.Write("Item deleted")
			eSuccessful = True
		ElseIf lrc = 100 Then '100 = Use-List
			Dim lUseListDialog As New common.CACommonGuiServices.UseListDialog()
			With lUseListDialog
				lUseListDialog.SetObjectInfo(pObjectType, pSelectedNode.Items("Text").Text, pSelectedNode.Items("Techname").Text)
				lUseListDialog.UseList = lUseList
				lUseListDialog.Run()
			End With
			RaiseEvent Wait(False)
			interruptedByServer = False
			Exit Sub
		Else
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_DELETE", "Object Delete not successful"), True)
			RaiseEvent Wait(False)
			interruptedByServer = False
			Exit Sub
		End If

		Dim lParent As IBExTreeNode = lNode.Parent
		Do While Not lParent Is Nothing
			If lParent.Children.Count = 1 Then
				lNode = lParent
				lParent = lParent.Parent
			Else
				Exit Do
			End If
		Loop

		lNode.Remove()

		' Each branch clears the flags of the other three cached views so they reload, while the
		' current view, already updated locally, stays cached; the search view has no flag.
		If pTreeView = BExOpenGlobals.gcTreeViewInfoAreas Then
			pHistoryLoaded = False
			pFavoritesLoaded = False
			pRolesLoaded = False
		ElseIf pTreeView = BExOpenGlobals.gcTreeViewHistory Then
			pInfoAreasLoaded = False
			pFavoritesLoaded = False
			pRolesLoaded = False
		ElseIf pTreeView = BExOpenGlobals.gcTreeViewRoles Then
			pHistoryLoaded = False
			pFavoritesLoaded = False
			pInfoAreasLoaded = False
		ElseIf pTreeView = BExOpenGlobals.gcTreeViewFavorites Then
			pHistoryLoaded = False
			pRolesLoaded = False
			pInfoAreasLoaded = False
		End If

		interruptedByServer = False
		RaiseEvent Wait(False)


	End Sub

	''' <summary>
	''' Moves the selection to the parent, running the selection logic so pSelectedNode follows,
	''' then removes the node from the tree without a server call. A root node cannot be removed
	''' this way.
	''' </summary>
	Public Sub DeleteSelectedNode()
		Dim lNode As IBExTreeNode
		lNode = pSelectedNode
		If Not pSelectedNode.Parent Is Nothing Then
			pSelectedNode.Parent.Selected = True
			ocxTree_SelChange(pTreeView, pSelectedNode.Parent, 0)
			lNode.Remove()
		Else
			MsgBox(BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE", "Root node cannot be deleted"), , BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE_HEADING", "Root node cannot be deleted"))
		End If

	End Sub

	''' <summary>
	''' Inserts a folder row supplied by the host under the selected node, or as a root when the
	''' selected node's key is empty, then selects it. An empty ICONID uses 665. Every new node is
	''' added as a static folder, whatever the row's ISFOLDER says.
	''' </summary>
	Public Sub CreateNewFolder(ByVal iNewFolder As RSZW_TREENODES)

		Dim lExpanded As Boolean
		Dim lExpander As Boolean
		Dim lIcon As Int32
		Dim lIsFolder As Boolean
		Dim lKey As String
		Dim lNode As IBExTreeNode
		Dim lParentNode As IBExTreeNode
		Dim lParentKey As String

		lKey = iNewFolder.NODEID
		Dim lLabel As String = iNewFolder.OBJTEXT
		lIsFolder = True
		lExpander = False
		lExpanded = False
		If iNewFolder.ICONID = "" Then
			lIcon = 665
		Else
			lIcon = Int32.Parse(iNewFolder.ICONID)
		End If
		lIsFolder = (iNewFolder.ISFOLDER = "X" Or iNewFolder.ISFOLDER = "1")
		lExpander = (iNewFolder.EXPANDER = "X" Or iNewFolder.EXPANDER = "1")
		lExpanded = (iNewFolder.EXPANDED = "X" Or iNewFolder.EXPANDED = "1")
		lIcon = lIcon
		If pSelectedNode.Key = "" Then
			' Root node

			lNode = ocxTreeAr(pTreeView).AddEx(Nothing, BExTreeConst.TreeAddType.InHierarchyLevel, lKey, lLabel, lIcon, lIcon, BExTreeConst.TreeNodeType.[Static], iNewFolder.OBJTECHNAME)
			lNode.Items("UID").Text = iNewFolder.OBJUID
			lNode.Items("Techname").Text = iNewFolder.OBJTECHNAME
			lNode.Items("Image").Text = lIcon.ToString()
			lNode.IsFolder = True
			lNode.Selected = True
			' Running the selection logic makes the new folder pSelectedNode and raises
			' TreeNodeClicked for it.
			ocxTree_SelChange(pTreeView, lNode, 0)
		Else
			'Knoten einfügen
			lParentNode = ocxTreeAr(pTreeView).NodesK(pSelectedNode.Key)
			If Not lParentNode Is Nothing Then
				lNode = ocxTreeAr(pTreeView).AddEx(lParentNode, BExTreeConst.TreeAddType.Sibling, lKey, lLabel, lIcon, lIcon, BExTreeConst.TreeNodeType.[Static], iNewFolder.OBJTECHNAME)
				lNode.EnsureVisible()
				lNode.Items("Image").Text = lIcon.ToString()
				lNode.Items("Techname").Text = iNewFolder.OBJTECHNAME
				lNode.Items("UID").Text = iNewFolder.OBJUID
				lNode.IsFolder = True
				lNode.Selected = True
				ocxTree_SelChange(pTreeView, lNode, 0)
			End If
		End If

	End Sub

	''' <summary>
	''' Adds the selected object to a favorites folder chosen by the user. It fetches the favorites
	''' tree with OBJVIEW 02 and shows it in FavoritesTreeForm. It then builds a bookmark URL for
	''' the object and stores a mode S node under the chosen folder through NodeManipulation. Cancel
	''' in the folder form ends before any store request is sent.
	''' </summary>
	Public Sub CreateNewFavorite()

		Dim lrc As Int32
		Dim lIPAR_OOBJGET_Table As New RSZW_IPAR_OOBJGETTable() 'new mult Parameter

		Dim lFilterList As New RSZW_FILTERTable()
		Dim lProperties As New RSZW_PROPERTIESTable()
		Dim lEXPORT_Table As New RSZW_EPAR_OOBJGETTable()
		Dim lTreeNodes As New RSZW_TREENODESTable()
		Dim lNodes As New RSZW_TREENODESTable()
		Dim lIPAR_NODE_PROPERTIES As New RZX2_IPAR_NODE_PROPERTIESTable()
		Dim lEXPORT_NODE_PROPERTIES As New RZX2_EPAR_NODE_PROPERTIESTable()
		Dim lEXPORT_NODES As New RSZW_TREENODESTable()

		Dim lFavoritesTree As FavoritesTreeForm
		Dim lSelectedNodeUID As String

		Dim lOINPUT As RSZW_IPAR_OOBJGET
		Dim lRespNodeProperty As RZX2_EPAR_NODE_PROPERTIES
		Dim lINPUT As RZX2_IPAR_NODE_PROPERTIES

		' Das Holen der Properties muss vor dem Holen der Favoriten passieren,
		' da bei älteren Backends nach dem OOGET ein anschliessender Mode C
		' Node_Manipulation nicht möglich ist (nicht fetchbarer Chunk)
		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		interruptedByServer = True

		'--- Initialisierungen bezüglich Info-Objekt-Tree Favorites
		lOINPUT = New RSZW_IPAR_OOBJGET()
		lOINPUT.OBJVIEW = "02"
		lOINPUT.OBJTYPE = pObjectType
		lOINPUT.OPEN_MODE = Chr(34)
		lIPAR_OOBJGET_Table.Add(lOINPUT)
		CommunicationFactory.RZX2.OpenObjectsGet(lrc, lProperties, lTreeNodes, lEXPORT_Table, lFilterList, lIPAR_OOBJGET_Table)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_DISP_FAVO", "OpenObjectsGet (Display Favorites) not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
			Exit Sub
		End If
		RaiseEvent Wait(False)
		interruptedByServer = False
		' The cached favorites tree is marked stale, so the next DisplayFavorites call reloads it
		' with the new entry.
		pFavoritesLoaded = False

		Dim lFavoritesTreeOKCode As Short

		lFavoritesTree = New FavoritesTreeForm()
		'UPGRADE_WARNING: Couldn't resolve default property of object lTreeNodes. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		lFavoritesTree.Init(lTreeNodes)
		lFavoritesTree.ShowDialog()
		lFavoritesTreeOKCode = lFavoritesTree.OKCode
		If lFavoritesTreeOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked Then
			lFavoritesTree.Close()
			lFavoritesTree.Dispose()
			Exit Sub
		End If

		lSelectedNodeUID = lFavoritesTree.SelectedNodeUID
		lFavoritesTree.Dispose()
		lrc = 0
		lIPAR_OOBJGET_Table = Nothing
		lEXPORT_Table = Nothing
		interruptedByServer = True

		RaiseEvent Wait(True)
		System.Windows.Forms.Application.DoEvents()

		'Bookmarkname
		'--------------
		Dim lBookMarkName As String

		' The bookmark depends on the type. QU uses GetQueryURL with the AttribKey cell as
		' INFOCUBE; IL and HT use GetTemplateURL; CR asks the server for the stored URL through a
		' mode C request. Other types set no bookmark.
		If pObjectType = "QU" Then
			lBookMarkName = GetQueryURL(pSelectedNode.Items("Techname").Text, pSelectedNode.Items("AttribKey").Text)
		ElseIf pObjectType = "IL" Or pObjectType = "HT" Then
			lBookMarkName = GetTemplateURL(pSelectedNode.Items("Techname").Text)
		ElseIf pObjectType = "CR" Then
			Dim lNP As New RZX2_IPAR_NODE_PROPERTIES()
			lNP.MODE = "C" '   C = Property are being exported from Server to Client
			lNP.SAP_GUID = pSelectedNode.Items("Techname").Text
			lIPAR_NODE_PROPERTIES.Add(lNP)

			CommunicationFactory.RZX2.NodeManipulation(lrc, lIPAR_NODE_PROPERTIES, lEXPORT_NODE_PROPERTIES, lEXPORT_NODES)
			If lrc <> 0 Then
				CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_CREATE_FAVO", "Create Favorite not successful"), True)
				interruptedByServer = False
				RaiseEvent Wait(False)
				Exit Sub
			End If
			' If several rows come back, the URL of the last row is used.
			For Each lRespNodeProperty In lEXPORT_NODE_PROPERTIES
				lBookMarkName = lRespNodeProperty.URL
			Next lRespNodeProperty
		End If

		' This call sends the table as filled above: empty for most types, and holding the mode C
		' row for CR.
		CommunicationFactory.RZX2.NodeManipulation(lrc, lIPAR_NODE_PROPERTIES, lEXPORT_NODE_PROPERTIES, lEXPORT_NODES)
		If lrc <> 0 Then
			CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_CREATE_FAVO", "Create Favorite not successful"), True)
			interruptedByServer = False
			RaiseEvent Wait(False)
		Else
			' The store row is appended to the same table, after any mode C row.
			lINPUT = New RZX2_IPAR_NODE_PROPERTIES()
			lIPAR_NODE_PROPERTIES.Add(lINPUT)
			lINPUT.MODE = "S" '     S = Properties are being stored on server
			' The chosen folder's UID is split as in DeleteObjectFromRoles: 30 characters of role,
			' then 10 of node.
			lINPUT.ROLE = Microsoft.VisualBasic.Left(lSelectedNodeUID, 30)
			lINPUT.NODE = Mid(lSelectedNodeUID, 31, 10)
			lINPUT.URL = lBookMarkName
			If pObjectType = "QU" Then
				' QU objects are stored by UID, all other types by technical name.
				lINPUT.SAP_GUID = pSelectedNode.Items("UID").Text
			Else
				lINPUT.SAP_GUID = pSelectedNode.Items("Techname").Text
			End If

			lINPUT.TEXT = pSelectedNode.Items("Text").Text
			lINPUT.OBJTYPE = pSelectedNode.ObjType.ToString()

			CommunicationFactory.RZX2.NodeManipulation(lrc, lIPAR_NODE_PROPERTIES, lEXPORT_NODE_PROPERTIES, lEXPORT_NODES)
			If lrc <> 0 Then
				CommunicationFactory.HandleSubRc(lrc, BExTextPool.R3Text("ID_OS30_ERR_CREATE_FAVO", "Create Favorite not successful"), True)
				interruptedByServer = False
				RaiseEvent Wait(False)
			Else

				RaiseEvent Wait(False)
				interruptedByServer = False
			End If
		End If
	End Sub

	''' <summary>
	''' Reports whether the selection logic has set pSelectedNode.
	''' </summary>
	Public Sub TreeItemSelected(ByRef eSelected As Boolean)
		If pSelectedNode Is Nothing Then
			eSelected = False
		Else
			eSelected = True
		End If
	End Sub

	''' <summary>
	''' Selects the first folder found while iterating the tree's Nodes and runs the selection logic
	''' for it, stopping after that one.
	''' </summary>
	Public Sub SelectFirstNode()
		Dim lTreeNode As IBExTreeNode
		For Each lTreeNode In ocxTreeAr(pTreeView).Nodes
			If lTreeNode.IsFolder Then
				lTreeNode.Selected = True
				ocxTree_SelChange(pTreeView, lTreeNode, 0)
				Exit For ' Only process first (ignore eventual manually created folders, 
				' which otherwise need to be skipped by expanding all nodes)
			End If
		Next lTreeNode
	End Sub

End Class
