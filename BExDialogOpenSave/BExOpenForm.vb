' Implements an object-open dialog that lets the user pick an object of a single object type from
' a tree control (ocxOpenCtrl) or by typing a name. The caller sets the configuration properties,
' then calls init, which sets up the toolbar, tree control, captions and search history. A tree
' leaf click copies the node into pSelectedItem. Typing or picking from the history marks the
' input as manual, so OK first runs a server search through OpenObjectsGet and accepts only a
' single non-folder hit. The dialog hides itself rather than closing, and the caller then reads
' SelectedItem, OKCode and ClickedButton; the interruptedByServer flag makes most handlers return
' early while a server call is running.
Option Strict Off
Option Explicit On

Imports BExCommunication = dramevel.bi.et.Communication

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Naming", "CA1726")> Partial Friend Class BExOpenForm

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

#Region "declarations"
#Region "members / properties"

    ''' <summary>
    ''' Only stored through GlobalData and released in the Closed handler.
    ''' </summary>
    Private pGlobalData As BExGlobal

    Private cmdMaps As System.Collections.Hashtable

    ''' <summary>
    ''' Result object handed out by SelectedItem. InitSelectedItem clears its fields in place, a
    ''' tree leaf click or a single search hit fills them, Load replaces the instance and Closed
    ''' sets it to Nothing.
    ''' </summary>
    Private pSelectedItem As IOpenedObject = New OpenedObject
    ''' <summary>
    ''' True after any key in the search box or a history pick, false after a tree leaf click;
    ''' cmdOK_Click runs a server search only when this is True.
    ''' </summary>
    Private pManualInput As Boolean

    ''' <summary>
    ''' Copy of the search box text taken by ctlSearchTxt_Change; DoSearch sends this copy, not the
    ''' live control text, as SEARCH_STRING.
    ''' </summary>
    Private gCtlSearchTxt As String
    ''' <summary>
    ''' Starts at cOkInitial; the Closing handler turns a still-initial code into cCancelClicked, so
    ''' closing the window without OK reads as a cancel.
    ''' </summary>
    Private pOKCode As Short = BExLocalOpenSaveDialogConstants.cOkInitial

    ''' <summary>
    ''' Two-letter object type code; it selects the SAPGuid source in finishOkClick, toolbar
    ''' visibility, favorite and role-item enabling, and the history registry keys.
    ''' </summary>
    Private pObjectType As String

    ''' <summary>
    ''' Together with the other Enable flags this sets button visibility and enabled state in
    ''' DisableButtons and the enabled state after a leaf click.
    ''' </summary>
    Private pEnableChange As Boolean

    Private pEnableDisplay As Boolean

    Private pEnableCreate As Boolean

    Private pEnableDelete As Boolean
    ''' <summary>
    ''' "00" after init, "01" for display, "02" for change, "03" for new, and empty after cancel.
    ''' </summary>
    Private pClickedButton As String

    ''' <summary>
    ''' Passed to the tree control in init; False also hides the add-to-favorites button.
    ''' </summary>
    Private pShowFavorites As Boolean
    ''' <summary>
    ''' Used as the window caption when not empty, and as the title of every message box.
    ''' </summary>
    Private pTitle As String
    Private pShowChangeableOnly As Boolean

    Private gAddFavoritesPossible As Boolean

    Private pShowTechnames As Boolean

#End Region
#End Region

    ''' <summary>
    ''' Minimum form size; the Resize handler grows the form back to these values.
    ''' </summary>
    Private Const gcMinWidth As Integer = 645
    Private Const gcMinHeight As Integer = 429
    Private Const gcBorderWidth As Integer = 50
    Private Const gcExtraFooterSpace As Integer = 300

    Public Property GlobalData() As BExGlobal
        Get
            GlobalData = pGlobalData
        End Get
        Set(ByVal pVal As BExGlobal)
            pGlobalData = pVal
        End Set
    End Property

    Public WriteOnly Property ObjectType() As String
        Set(ByVal Value As String)
            pObjectType = Value
        End Set
    End Property

    Public Property EnableChange() As Boolean
        Get
            EnableChange = pEnableChange
        End Get
        Set(ByVal Value As Boolean)
            pEnableChange = Value
        End Set
    End Property

    Public Property EnableDisplay() As Boolean
        Get
            EnableDisplay = pEnableDisplay
        End Get
        Set(ByVal Value As Boolean)
            pEnableDisplay = Value
        End Set
    End Property

    Public Property EnableCreate() As Boolean
        Get
            EnableCreate = pEnableCreate
        End Get
        Set(ByVal Value As Boolean)
            pEnableCreate = Value
        End Set
    End Property

    Public Property EnableDelete() As Boolean
        Get
            EnableDelete = pEnableDelete
        End Get
        Set(ByVal Value As Boolean)
            pEnableDelete = Value
        End Set
    End Property

    Public WriteOnly Property ShowChangeableOnly() As Boolean
        Set(ByVal Value As Boolean)
            pShowChangeableOnly = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the same pSelectedItem instance typed as Object, so the caller must read it before
    ''' Closed sets the field to Nothing.
    ''' </summary>
    Public ReadOnly Property SelectedItem() As Object
        Get
            SelectedItem = pSelectedItem
        End Get
    End Property

    Public ReadOnly Property OKCode() As Short
        Get
            OKCode = pOKCode
        End Get
    End Property
    Public ReadOnly Property ClickedButton() As String
        Get
            ClickedButton = pClickedButton
        End Get
    End Property

    Public WriteOnly Property Title() As String
        Set(ByVal Value As String)
            pTitle = Value
        End Set
    End Property
    Public WriteOnly Property ShowFavorites() As Boolean
        Set(ByVal Value As Boolean)
            pShowFavorites = Value
        End Set
    End Property
    Public WriteOnly Property ShowTechnames() As Boolean
        Set(ByVal Value As Boolean)
            pShowTechnames = Value
        End Set
    End Property

    ''' <summary>
    ''' Ignored while a server call is running. Otherwise it clears the selection, sets the cancel
    ''' code and hides the form; DoEvents lets the hide be processed before control returns.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdCancel.Click
        If ocxOpenCtrl.interruptedByServer Then
        Else
            pSelectedItem.text = ""
            pClickedButton = ""
            InitSelectedItem()
            pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
            Me.Hide()
            System.Windows.Forms.Application.DoEvents()
        End If

    End Sub

    ''' <summary>
    ''' Toolbar Change and Display and a tree double-click all come through here, so all of them
    ''' need non-blank search text. Example: a search returns one folder and two rows with ISFOLDER
    ''' "0", so the hit count is 2 and the result list is shown instead of closing.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdOK.Click
        Dim lEtNodesRZX2 As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable
        Dim lNumberOfHits As Integer

        Dim lEtNodesTempRZX2 As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable = New dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable

        Dim lNode As dramevel.bi.et.Communication.RZX2.RSZW_TREENODES


        ' Only whitespace counts as empty, because of Trim.
        If Trim(Me.ctlSearchTxt.Text) = "" Then
            MsgBox(BExCommunication.BExTextPool.R3Text("ID_OS30_MSG_NO_TEXT", "Specify a name or mark an object in the tree"), vbInformation + vbOKOnly, pTitle)
            Exit Sub
        End If
        If ocxOpenCtrl.interruptedByServer Then
            Exit Sub
        End If
        If pManualInput Then
            DoSearch(lEtNodesRZX2)
            ' Both variables now refer to the same table, so the table created for the temp
            ' variable is dropped.
            lEtNodesTempRZX2 = lEtNodesRZX2
            'check for multihit
            For Each lNode In lEtNodesTempRZX2

                ' A row counts as an object only when ISFOLDER is "0" or empty; any other value is
                ' treated as a folder and skipped.
                If lNode.ISFOLDER = "0" Or _
                    lNode.ISFOLDER = "" Then

                    'count the hits
                    lNumberOfHits = lNumberOfHits + 1

                    ' Only the first non-folder hit is copied; later hits are only counted.
                    If lNumberOfHits = 1 Then

                        pSelectedItem.text = lNode.OBJTEXT
                        pSelectedItem.UID = lNode.OBJUID
                        pSelectedItem.Techname = lNode.OBJTECHNAME
                        pSelectedItem.ObjectTypeEnum = BExObjects.BExObjectConversions.ObjTypeString2ObjectType(lNode.OBJTYPE)
                        'not folder
                        pSelectedItem.IsFolder = False
                        pSelectedItem.AttribKey = lNode.ATTRIBKEY
                        pSelectedItem.AttribText = lNode.ATTRIBTEXT
                    End If
                End If
            Next

            If lNumberOfHits = 0 Then
                'help search failed
                MsgBox(BExCommunication.BExTextPool.R3Text("ID_OS30_MSG_NO_SEARCH_RESULT", "Entry not found"), vbExclamation + vbOKOnly, pTitle)
                ' Focus returns to the search box so the user can correct the text; pManualInput
                ' stays True.
                Me.ctlSearchTxt.setFocus()
            ElseIf lNumberOfHits = 1 Then
                ' Exactly one hit, so the dialog is accepted with the item filled above.
                finishOkClick()
            Else
                'show the result list
                ocxOpenCtrl.ShowFoundNodes(lEtNodesRZX2, BExOpenGlobals.gcTreeViewSearch)
                lblView.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_CAP_SEARCH_RESULT", "Search Result")
            End If
        Else
            'normal ok
            finishOkClick()
        End If
        ' Restores the default cursor that DoSearch left as the wait cursor on success.
        ocxOpenCtrl_Wait(False)
    End Sub
    ''' <summary>
    ''' Sets SAPGuid from UID for QU, DP, AL and VW, from Techname for the listed IC through MA
    ''' types, and leaves it as last set for any other type. It then stores the search text in the
    ''' history, sets cOkClicked and hides the form.
    ''' </summary>
    Private Sub finishOkClick()
        ctlSearchTxt.HistorySaveToHistory()
        If pObjectType = "QU" Or pObjectType = "DP" Or _
            pObjectType = "AL" Or pObjectType = "VW" Then
            pSelectedItem.SAPGuid = pSelectedItem.UID
        ElseIf pObjectType = "IC" Or _
            pObjectType = "CR" Or _
            pObjectType = "WB" Or _
            pObjectType = "IL" Or _
            pObjectType = "HT" Or _
            pObjectType = "IT" Or _
            pObjectType = "UR" Or _
            pObjectType = "MA" Or _
            pObjectType = "UR" Or _
            pObjectType = "MA" Then
            pSelectedItem.SAPGuid = pSelectedItem.Techname
        End If

        SaveInHistory()
        pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
        ocxOpenCtrl_Wait(False)
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Sub SaveInHistory()


    End Sub

    ''' <summary>
    ''' Builds one request row (OBJVIEW "03", the current object type, the stored search text, and
    ''' "X" flags to match both text and key) and passes etNodes to OpenObjectsGet. cmdOK_Click then
    ''' iterates that same table object.
    ''' </summary>
    Sub DoSearch(ByVal etNodes As dramevel.bi.et.Communication.RZX2.RSZW_TREENODESTable)
        Dim iParOObjGet As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGETTable
        Dim tFilterTab As dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable = New dramevel.bi.et.Communication.RZX2.RSZW_FILTERTable
        Dim tPropertiesTab As dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable = New dramevel.bi.et.Communication.RZX2.RSZW_PROPERTIESTable
        Dim tObjListTab As dramevel.bi.et.Communication.RZX2.RSZW_EPAR_OOBJGETTable

        ' Set before the call so the toolbar, OK, Cancel and history handlers return early during
        ' it; Finally clears the flag even when the call throws.
        ocxOpenCtrl.interruptedByServer = True
        ocxOpenCtrl_Wait(True)
        Dim iObjListTab As dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGET = New dramevel.bi.et.Communication.RZX2.RSZW_IPAR_OOBJGET

        iObjListTab.OBJVIEW = "03"
        iObjListTab.OBJTYPE = pObjectType
        iObjListTab.SEARCH_STRING = gCtlSearchTxt
        iObjListTab.SEARCH_IN_TEXT = "X"
        iObjListTab.SEARCH_IN_KEY = "X"

        iParOObjGet.Add(iObjListTab)

        Dim loRC As Integer
        Try
            dramevel.bi.et.Communication.CommunicationFactory.RZX2.OpenObjectsGet( _
                  loRC, tPropertiesTab, etNodes, tObjListTab, tFilterTab, iParOObjGet)
        Catch
            ' On failure the cursor is reset here before the exception is rethrown; on success it
            ' stays as the wait cursor until the caller resets it.
            ocxOpenCtrl_Wait(False)
            Throw
        Finally
            ocxOpenCtrl.interruptedByServer = False
        End Try

    End Sub

    Private Sub BExOpenForm_Load(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Load
        ' A fresh result object is created each time the form loads.
        pSelectedItem = New OpenedObject
    End Sub

    Private Sub BExOpenForm_Paint(ByVal iEventSender As Object, ByVal iEventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Shows the toolbar again after the Resize handler hides it.
        Me.ocxToolbar.Visible = True
    End Sub

    Private Sub BExOpenForm_Closing(ByVal eventSender As System.Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The Cancel value is read and written back unchanged, so closing is never blocked here.
        Dim lCancel As Boolean = iEventArgs.Cancel

        ' Only the initial code is changed; an OK or cancel code that is already set survives the
        ' close.
        If pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial Then
            pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
        End If

        iEventArgs.Cancel = lCancel

    End Sub


    Private Sub BExOpenForm_Resize(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Resize

        Dim lHeight As Integer
        Dim lLeft As Integer
        Dim lTagetWidth As Integer
        Dim lTop As Integer
        Dim lWidth As Integer

        ' Layout is skipped while minimized, because the minimum-size clamp below would otherwise
        ' resize a minimized window.
        If Me.WindowState = FormWindowState.Minimized Then
            Exit Sub
        End If
        If Me.Width < gcMinWidth Then
            Me.Width = gcMinWidth
        End If

        If Me.Height < gcMinHeight Then
            Me.Height = gcMinHeight
        End If

        ' The toolbar is hidden during layout; the Paint handler makes it visible again.
        Me.ocxToolbar.Visible = False
        lLeft = 0
        lTop = gcBorderWidth
        lWidth = Me.Width
        ' Only X, Y and Width are specified, so the zero height argument is ignored and the header
        ' keeps its height.
        picHeader.SetBounds(lLeft, lTop, lWidth, 0, BoundsSpecified.X Or BoundsSpecified.Y Or BoundsSpecified.Width)

        lLeft = gcBorderWidth
        lTop = picHeader.Top + picHeader.Height + 30
        lWidth = Me.Width - 200

        lHeight = Me.ClientRectangle.Height - lTop - picFooter.Height - gcBorderWidth

        lTagetWidth = Me.ocxToolbar.Width

        If pEnableDelete = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If pEnableCreate = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If pEnableDisplay = False Then
            lTagetWidth = lTagetWidth
        End If
        If pEnableChange = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If TBB_SHOW_PROPERTIES.Visible = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If TBB_NEW_FAVORITE.Visible = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If TBB_NEW_ROLE_ITEM.Visible = False Then
            lTagetWidth = lTagetWidth - 345
        End If
        If TBB_SEP_1a.Visible = False Then
            lTagetWidth = lTagetWidth - 100
        End If

        lLeft = 0
        lTop = ocxOpenCtrl.Top + ocxOpenCtrl.Height
        lWidth = Me.Width
    End Sub

    Private Sub BExOpenForm_Closed(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Closed

        ' References are dropped when the form closes; SelectedItem returns Nothing after this.
        pGlobalData = Nothing
        pSelectedItem = Nothing

    End Sub

    ''' <summary>
    ''' Each tree context-menu event is routed through the toolbar handler, so menu and toolbar
    ''' actions share one code path and the same server-call guard.
    ''' </summary>
    Private Sub ocxOpenCtrl_MenuchangeClicked() Handles ocxOpenCtrl.MenuChangeClicked
        Call ocxToolbar_ButtonClick(ocxToolbar, New _
            System.Windows.Forms.ToolBarButtonClickEventArgs(Me.TBB_CHANGE))
    End Sub

    Private Sub ocxOpenCtrl_MenuDisplayClicked() Handles ocxOpenCtrl.MenuDisplayClicked
        Call ocxToolbar_ButtonClick(ocxToolbar, New _
            System.Windows.Forms.ToolBarButtonClickEventArgs(Me.TBB_DISPLAY))
    End Sub

    Private Sub ocxOpenCtrl_MenuDeleteClicked() Handles ocxOpenCtrl.MenuDeleteClicked
        Call ocxToolbar_ButtonClick(ocxToolbar, New _
            System.Windows.Forms.ToolBarButtonClickEventArgs(Me.TBB_DELETE))
    End Sub

    Private Sub ocxOpenCtrl_MenuCreateClicked() Handles ocxOpenCtrl.MenuCreateClicked
        Call ocxToolbar_ButtonClick(ocxToolbar, New _
            System.Windows.Forms.ToolBarButtonClickEventArgs(Me.TBB_NEW))
    End Sub

    Private Sub ocxOpenCtrl_MenuPropertiesClicked() Handles ocxOpenCtrl.MenuPropertiesClicked
        ' Pushed is toggled first because the toolbar handler passes the button's Pushed state to
        ' showProperties.
        Me.TBB_SHOW_PROPERTIES.Pushed = Not Me.TBB_SHOW_PROPERTIES.Pushed
        Call ocxToolbar_ButtonClick(Me.ocxToolbar, New _
            System.Windows.Forms.ToolBarButtonClickEventArgs(Me.TBB_SHOW_PROPERTIES))
    End Sub

    Private Sub picHeader_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles picHeader.Resize
        ' Only X is applied, keeping the toolbar 200 units in from the header's right edge while
        ' its size and Y stay unchanged.
        Me.ocxToolbar.SetBounds(Me.picHeader.Width - Me.ocxToolbar.Width - 200, 0, 0, 0, BoundsSpecified.X)
    End Sub

    Private Sub picFooter_Resize(ByVal iEventSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles picFooter.Resize

        ' The search box is hidden for type AL, so Cancel moves up to 200; otherwise it sits at
        ' 600.
        If ctlSearchTxt.Visible = False Then
            Me.cmdCancel.Top = 200
        Else
            Me.cmdCancel.Top = 600
        End If

    End Sub

    Private Sub ocxOpenCtrl_ButtonClicked(ByVal iID As String, ByVal iText As String) Handles ocxOpenCtrl.ButtonClicked

        ' Switching the tree view shows the view name, disables the item-specific buttons, and
        ' clears the text and the selection, because the previous item may not be in the new view.
        lblView.Text = iText
        TBB_DELETE.Enabled = False
        TBB_NEW_FAVORITE.Enabled = False
        TBB_NEW_ROLE_ITEM.Enabled = False

        ctlSearchTxt.Text = ""

        InitSelectedItem()

    End Sub

    Private Sub ocxOpenCtrl_TreeNodeClicked(ByRef iTreeItem As TreeItem) Handles ocxOpenCtrl.TreeNodeClicked

        ' A folder cannot be opened, so the buttons that act on items are disabled and the
        ' selection is cleared.
        If iTreeItem.IsFolder Then
            TBB_DELETE.Enabled = False
            TBB_DISPLAY.Enabled = False
            TBB_CHANGE.Enabled = False
            TBB_NEW_FAVORITE.Enabled = False
            TBB_NEW_ROLE_ITEM.Enabled = False
            InitSelectedItem()

            ' For an IC folder the folder's Techname and text are kept as AttribKey and
            ' AttribText, even though no object is selected.
            If iTreeItem.ObjType = "IC" Then
                pSelectedItem.AttribKey = iTreeItem.Techname
                pSelectedItem.AttribText = iTreeItem.text
            End If

            ctlSearchTxt.Text = ""
        Else
            ctlSearchTxt.Text = iTreeItem.text
            pSelectedItem.UID = iTreeItem.UID
            pSelectedItem.ObjectTypeEnum = BExObjects.BExObjectConversions.ObjTypeString2ObjectType(iTreeItem.ObjType)
            pSelectedItem.text = iTreeItem.text
            pSelectedItem.Techname = iTreeItem.Techname
            pSelectedItem.IsFolder = iTreeItem.IsFolder
            pSelectedItem.AttribKey = iTreeItem.AttribKey
            pSelectedItem.AttribText = iTreeItem.AttribText
            ' A leaf click supplies a complete selection, so OK accepts it directly without a
            ' server search.
            pManualInput = False

            ' Delete is enabled only when the tree control reports deletion as active, and even
            ' then only if EnableDelete is set.
            If ocxOpenCtrl.IsDeleteActive() Then
                TBB_DELETE.Enabled = pEnableDelete
            End If
            TBB_DISPLAY.Enabled = pEnableDisplay
            TBB_CHANGE.Enabled = pEnableChange

            ' A tree view setting of "3" disables adding favorites, whatever the object type.
            If ocxOpenCtrl.TreeViewSetting = CShort(3).ToString Then
                TBB_NEW_FAVORITE.Enabled = False
            Else

                ' And binds tighter than Or, so this reads (not MA and not IC and not AL) or UR;
                ' for example IC gives False and QU gives True.
                If Not pObjectType = "MA" And Not pObjectType = "IC" And Not pObjectType = "AL" Or pObjectType = "UR" Then
                    TBB_NEW_FAVORITE.Enabled = True
                Else
                    TBB_NEW_FAVORITE.Enabled = False
                End If
            End If
            If Not pObjectType = "MA" And Not pObjectType = "IC" And Not pObjectType = "AL" Or pObjectType = "UR" Then
                TBB_NEW_ROLE_ITEM.Enabled = True
            Else
                TBB_NEW_ROLE_ITEM.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click acts exactly like OK and leaves pClickedButton unchanged.
    ''' </summary>
    Private Sub ocxOpenCtrl_TreeNodeDoubleClicked() Handles ocxOpenCtrl.TreeNodeDoubleClicked
        Call cmdOK_Click(cmdOK, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Also raised by the tree control; DoEvents lets the cursor change appear before long work
    ''' starts.
    ''' </summary>
    Private Sub ocxOpenCtrl_Wait(ByVal iFlag As Boolean) Handles ocxOpenCtrl.Wait
        If iFlag Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        Else
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Call after setting the configuration properties and before showing the form. InitToolbar
    ''' runs before DisableButtons, and the tree control's properties are set before its Init. OK
    ''' starts disabled until the search text becomes non-blank.
    ''' </summary>
    Public Sub init()
        Call ocxOpenCtrl_Wait(True)

        InitToolbar()

        ocxOpenCtrl.ShowFavorites = pShowFavorites
        ocxOpenCtrl.Mode = True
        ocxOpenCtrl.ObjectType = pObjectType
        ocxOpenCtrl.Init()
        ocxOpenCtrl.ShowProperties(False)

        SwitchTechname(pShowTechnames)
        TBB_SHOW_TECHNAME.Pushed = pShowTechnames

        DisableButtons()

        cmdOK.Enabled = False
        pClickedButton = "00"


        ' Type AL has no toolbar or search box; DisableButtons also hides its property, favorite
        ' and role buttons.
        If pObjectType = "AL" Then
            Me.ocxToolbar.Visible = False
            ctlSearchTxt.Visible = False
            lblSearch.Visible = False
        Else
            ctlSearchTxt.Visible = True
            lblSearch.Visible = True
        End If

        If pTitle = "" Then
            Me.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_BEX_OPEN", "BEx Open")
        Else
            Me.Text = pTitle
        End If

        lblSearch.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_CAP_LBL_SEARCH", "Name / Description")
        cmdOK.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_CMD_OK", "Open")
        cmdCancel.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")

        InitSelectedItem()

        ctlSearchTxt.Clear()

        ' The keys include the object type, so each type keeps its own history; for example QU
        ' gives "OSD30_OPENITMQU".
        ctlSearchTxt.RegKeyAppKey = "OSD30_OPENITM" + pObjectType
        ctlSearchTxt.RegKeyValueKey = "OSD30_OPENITM" + pObjectType
        ctlSearchTxt.HistoryInit()

        ocxOpenCtrl_Wait(True)
        ocxOpenCtrl.StartDisplayOpen()

    End Sub

    Private Sub InitToolbar()
        ' Each icon is registered first so that the index lookups below find it in the shared
        ' image list.
        BExImageServices.SAPImage("ICON_CREATE", -1)
        BExImageServices.SAPImage("ICON_SEARCH", -1)
        BExImageServices.SAPImage("ICON_CHANGE", -1)
        BExImageServices.SAPImage("ICON_DISPLAY", -1)
        BExImageServices.SAPImage("ICON_DELETE", -1)
        BExImageServices.SAPImage("ICON_WORKING_PLAN", -1)
        BExImageServices.SAPImage("ICON_ICON_LIST", -1)
        BExImageServices.SAPImage("ICON_INSERT_FAVORITES", -1)
        BExImageServices.SAPImage("ICON_SYSTEM_USER_MENU", -1)
        'get the ImgList
        ocxToolbar.ImageList = BExImageServices.ImageList

        TBB_SEARCH.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_SEARCH")
        TBB_SEARCH.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_SEARCH", "Search")
        TBB_NEW_FAVORITE.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_INSERT_FAVORITES")
        TBB_NEW_FAVORITE.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_FAVORITE", "Add to Favorites")
        TBB_NEW_ROLE_ITEM.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_SYSTEM_USER_MENU")
        TBB_NEW_ROLE_ITEM.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_ROLE_ITEM", "Add to Role")
        TBB_NEW.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_CREATE")
        TBB_NEW.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_NEW", "New")

        TBB_CHANGE.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_CHANGE")
        TBB_CHANGE.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_CHANGE", "Change")
        TBB_DISPLAY.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_DISPLAY")
        TBB_DISPLAY.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_DISPLAY", "Display")
        TBB_DELETE.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_DELETE")
        TBB_DELETE.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_DELETE", "Delete")
        TBB_SHOW_TECHNAME.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_WORKING_PLAN")
        TBB_SHOW_TECHNAME.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_SHOW_TECHNAME", "Technical name on/off")
        TBB_SHOW_PROPERTIES.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_ICON_LIST")
        TBB_SHOW_PROPERTIES.ToolTipText = BExCommunication.BExTextPool.R3Text("ID_OS30_TT_SHOW_PROPS", "Properties on/off")
        ' Sets the same index already set a few lines above.
        TBB_DELETE.ImageIndex = BExImageServices.SAPImageListIndexByKey("ICON_DELETE")

    End Sub

    ''' <summary>
    ''' Clears the fields of the existing instance instead of replacing it, so callers holding
    ''' SelectedItem see the cleared values.
    ''' </summary>
    Private Sub InitSelectedItem()

        'no object selected
        pSelectedItem.UID = ""
        pSelectedItem.text = ""
        pSelectedItem.Techname = ""
        pSelectedItem.ObjectTypeEnum = 0
        pSelectedItem.IsFolder = False 'no folder
        pSelectedItem.AttribKey = ""
        pSelectedItem.AttribText = ""

        pSelectedItem.SAPGuid = ""

    End Sub

    ''' <summary>
    ''' Returns at once during a server call. Change and Display record their button code and then
    ''' go through the OK path, while New skips the blank-text check.
    ''' </summary>
    Private Sub ocxToolbar_ButtonClick(ByVal iSender As Object, ByVal iEventArgs As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ocxToolbar.ButtonClick
        Dim lDeleted As Boolean
        Dim lSearchFlag As Boolean
        Dim lTechnameSwitched As Boolean

        If ocxOpenCtrl.interruptedByServer Then
            Exit Sub
        End If

        If iEventArgs.Button Is TBB_SHOW_TECHNAME Then
            Call SwitchTechname(iEventArgs.Button.Pushed)
        ElseIf iEventArgs.Button Is Me.TBB_SHOW_PROPERTIES Then
            Call showProperties(iEventArgs.Button.Pushed)
        ElseIf iEventArgs.Button Is Me.TBB_SEARCH Then
            TBB_DELETE.Enabled = False
            TBB_NEW_FAVORITE.Enabled = False
            ' PerformSearch reports through its two arguments whether a search took place and
            ' whether technical names were switched on for the result.
            ocxOpenCtrl.PerformSearch(lSearchFlag, lTechnameSwitched)
            If lSearchFlag Then
                lblView.Text = BExCommunication.BExTextPool.R3Text("ID_OS30_CAP_SEARCH_RESULT", "Search Result")
                Me.ctlSearchTxt.Text = ""
                ' Keeps the toolbar toggle in step with the tree when the search turned technical
                ' names on.
                If lTechnameSwitched Then
                    TBB_SHOW_TECHNAME.Pushed = True
                    ocxOpenCtrl.SwitchTechname(True)
                End If
                InitSelectedItem()
            End If
        ElseIf iEventArgs.Button Is Me.TBB_CHANGE Then
            pClickedButton = "02"
            cmdOK_Click(cmdOK, New System.EventArgs)
        ElseIf iEventArgs.Button Is Me.TBB_DISPLAY Then
            pClickedButton = "01"
            cmdOK_Click(cmdOK, New System.EventArgs)
        ElseIf iEventArgs.Button Is Me.TBB_NEW Then
            pClickedButton = "03"
            NewClicked()
        ElseIf iEventArgs.Button Is Me.TBB_DELETE Then
            ' The selection and text are cleared only when the tree control reports that the
            ' object was actually deleted.
            ocxOpenCtrl.DeleteObject(lDeleted)
            If lDeleted Then
                TBB_DELETE.Enabled = False
                ctlSearchTxt.Text = ""
                InitSelectedItem()
            End If
        ElseIf iEventArgs.Button Is Me.TBB_NEW_FAVORITE Then
            ocxOpenCtrl.CreateNewFavorite()
        End If
    End Sub

    ''' <summary>
    ''' Accepts whatever is currently selected, even an empty selection, then forces code "03" and
    ''' cOkClicked.
    ''' </summary>
    Private Sub NewClicked()
        finishOkClick()

        pClickedButton = "03"
        pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
    End Sub


    Private Sub showProperties(ByVal iFlag As Boolean)
        Call ocxOpenCtrl.ShowProperties(iFlag)
    End Sub

    Public Sub SwitchTechname(ByVal iValue As Boolean)
        Call ocxOpenCtrl.SwitchTechname(iValue)
    End Sub

    Private Sub ctlSearchTxt_KeyDown(ByVal eSender As Object, ByVal iArgs As KeyEventArgs) Handles ctlSearchTxt.KeyDown
        ' Any key, including navigation keys, marks the input as manual, so the next OK runs a
        ' server search.
        Me.pManualInput = True
    End Sub

    Private Sub ctlSearchTxt_ComboboxClicked(ByVal eSender As Object, ByVal iArgs As EventArgs) Handles ctlSearchTxt.SelectedIndexChanged
        ' History picks are ignored during a server call.
        If ocxOpenCtrl.interruptedByServer Then
            Return
        End If

        Me.pManualInput = True
        ' Called directly so OK enablement and the stored search text follow the history pick.
        Me.ctlSearchTxt_Change()
    End Sub

    ''' <summary>
    ''' Sets toolbar visibility from the Enable flags and the object type. The separator is hidden
    ''' only when all four Enable flags are False; favorites are hidden for VW or when favorites are
    ''' off. Delete, favorite and role-item buttons start disabled until a leaf is clicked.
    ''' </summary>
    Private Sub DisableButtons()
        TBB_DISPLAY.Visible = pEnableDisplay
        TBB_CHANGE.Visible = pEnableChange
        TBB_NEW.Visible = pEnableCreate
        TBB_DELETE.Visible = pEnableDelete

        If pEnableDisplay = False And pEnableChange = False And _
            pEnableCreate = False And pEnableDelete = False Then
            TBB_SEP2.Visible = False
        End If
        If pObjectType = "VW" Or pShowFavorites = False Then
            TBB_NEW_FAVORITE.Visible = False
            gAddFavoritesPossible = False
        Else
            gAddFavoritesPossible = True
        End If
        If pObjectType = "VW" Then
            TBB_NEW_ROLE_ITEM.Visible = False
            TBB_SEP_1a.Visible = False
        End If

        If pObjectType = "AL" Then
            TBB_SHOW_PROPERTIES.Visible = False
            TBB_NEW_ROLE_ITEM.Visible = False
            TBB_SEP_1a.Visible = False
            TBB_NEW_FAVORITE.Visible = False
        End If

        TBB_DISPLAY.Enabled = pEnableDisplay
        TBB_CHANGE.Enabled = pEnableChange
        TBB_NEW.Enabled = pEnableCreate

        TBB_DELETE.Enabled = False
        TBB_NEW_FAVORITE.Enabled = False
        TBB_NEW_ROLE_ITEM.Enabled = False
    End Sub


    Private Sub ctlSearchTxt_Change() Handles ctlSearchTxt.Changed


        ' OK is enabled only for text that is not blank after Trim.
        If Trim(Me.ctlSearchTxt.Text) = "" Then

            Me.cmdOK.Enabled = False

        Else

            Me.cmdOK.Enabled = True

        End If
        ' The untrimmed text is stored, so "  abc " is sent to the search unchanged.
        gCtlSearchTxt = Me.ctlSearchTxt.Text


    End Sub

End Class
