' Shows a modal save dialog in which the user picks a target folder or role in a tree and enters a
' description and a technical name for the object being saved. The caller sets the write-only
' properties first, then calls init, which passes those settings to ocxOpenCtrl, restores each
' input's history for the object type, and fills the tree. Tree clicks write the target into
' pSavedObject. Save copies the inputs into it and, when CheckObject is set, asks the server
' whether saving may go ahead. The caller then reads OKCode and SavedObject, which Save, Cancel
' and the Closing handler keep consistent.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.BExControls
Imports dramevel.bi.et.Communication.RZX2

Friend Class BExSaveForm
    Inherits System.Windows.Forms.Form

#Region " Windows Form-Designer generierter Code "

    ''' <summary>
    ''' Only builds the designer controls; the dialog's data and its tree are set up later by the
    ''' Load handler and by init.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    'Minimum size for this form. Should be
    '   the rect of the center control (ocxOpenCtrl)
    '   plus/minus the difference of tree view control & ocxOpenCtrl.
    Private Const gcMinWidth As Integer = 629 + 16
    Private Const gcMinHeight As Integer = 429
    Private Const gcBorderWidth As Integer = 50
    Private Const gcExtraFooterSpace As Integer = 300

#End Region

#Region "Declarations"
    '========================================================================
    'Declarations
    '========================================================================

    '-----------------------------------------------------------------------
    'Data-members
    '-----------------------------------------------------------------------

    '*
    '* global data
    '*
    Private pGlobalData As BExGlobal
    ''' <summary>
    ''' Passed on to the folder-name dialog that CreateFolder opens.
    ''' </summary>
    Public Property GlobalData() As BExGlobal
        Get
            Return pGlobalData
        End Get
        Set(ByVal Value As BExGlobal)
            pGlobalData = Value
        End Set
    End Property


    ''' <summary>
    ''' Compared with the codes "CR", "WB" and "MA" to decide which inputs and toolbar appear, added
    ''' to the history keys in init, and sent as OBJTYPE in the server check.
    ''' </summary>
    Private pObjectType As String

    Private pClickedButton As String

    '*
    '* form data
    '*
    Private pTitle As String
    ''' <summary>
    ''' Created fresh in the Load handler; tree clicks fill TreeID, Role and Node, Save fills text
    ''' and Techname, and Cancel or Closing blank them again.
    ''' </summary>
    Private pSavedObject As SavedObject
    Private pCheckObject As Boolean
    ''' <summary>
    ''' Starts at cOkInitial. Save sets cOkClicked only after every check passes, and Cancel sets
    ''' cCancelClicked. The Closing handler turns a value still at cOkInitial into a cancel.
    ''' </summary>
    Private pOKCode As Short = BExLocalOpenSaveDialogConstants.cOkInitial
    Private pNewObject As Boolean
    Private pShowFavorites As Boolean
    Private pDisableInput As Boolean
    Private pDescription As String
    Private pTechname As String
    Private pShowTechnames As Boolean
    Private pEnableObjectSelection As Boolean
    Private cmdSearch As System.Windows.Forms.ToolBarButton

    '-----------------------------------------------------------------------
    'Properties
    '-----------------------------------------------------------------------
    Public WriteOnly Property ShowFavorites() As Boolean
        Set(ByVal Value As Boolean)
            pShowFavorites = Value
        End Set
    End Property
    ''' <summary>
    ''' Read back by the caller once the dialog is hidden; returns the same instance the form keeps
    ''' filling, not a copy.
    ''' </summary>
    Public ReadOnly Property SavedObject() As Object
        Get
            SavedObject = pSavedObject
        End Get
    End Property
    Public WriteOnly Property ObjectType() As String
        Set(ByVal Value As String)
            pObjectType = Value
        End Set
    End Property
    Public WriteOnly Property NewObject() As Boolean
        Set(ByVal Value As Boolean)
            pNewObject = Value
        End Set
    End Property
    Public ReadOnly Property OKCode() As Short
        Get
            OKCode = pOKCode
        End Get
    End Property
    Public WriteOnly Property Title() As String
        Set(ByVal Value As String)
            pTitle = Value
        End Set
    End Property
    Public WriteOnly Property CheckObject() As Boolean
        Set(ByVal Value As Boolean)
            pCheckObject = Value
        End Set
    End Property
    Public WriteOnly Property Description() As String
        Set(ByVal Value As String)
            pDescription = Value
        End Set
    End Property

    Public WriteOnly Property Techname() As String
        Set(ByVal Value As String)
            pTechname = Value
        End Set
    End Property
    Public WriteOnly Property DisableInput() As Boolean
        Set(ByVal Value As Boolean)
            pDisableInput = Value
        End Set
    End Property
    Public WriteOnly Property ShowTechnames() As Boolean
        Set(ByVal Value As Boolean)
            pShowTechnames = Value
        End Set
    End Property


    Public WriteOnly Property EnableObjectSelection() As Boolean
        Set(ByVal Value As Boolean)
            pEnableObjectSelection = Value
        End Set
    End Property

#End Region

#Region "Events"

    '========================================================================
    'Events
    '========================================================================


    '-----------------------------------------------------------------------
    'Command-Button-Events
    '-----------------------------------------------------------------------
    Private Sub cmdCancel_Click(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles cmdCancel.Click
        ' interruptedByServer is True while a server call is running, so a Cancel click that
        ' arrives during DoEvents in that time is ignored.
        If ocxOpenCtrl.interruptedByServer = True Then Exit Sub

        'blank lo object
        pSavedObject.text = ""
        pSavedObject.TreeID = ""
        pSavedObject.Techname = ""
        pSavedObject.Node = ""
        pSavedObject.Role = ""
        pSavedObject.Overwritten = False
        pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
        ' Hides instead of closing, so this instance, OKCode and SavedObject can still be read
        ' afterwards.
        Me.Hide()
        System.Windows.Forms.Application.DoEvents()
    End Sub

    '-----------------------------------------------------------------------
    Private Sub cmdSave_Click(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles cmdSave.Click
        ' Overwritten is reset before the busy check so that an earlier "overwrite" answer can't
        ' carry over into this attempt.
        pSavedObject.Overwritten = False
        If ocxOpenCtrl.interruptedByServer = True Then Exit Sub
        Dim lCheck As Boolean
        Dim Selected As Boolean
        pSavedObject.text = Trim(ctlDescription.Text)
        pSavedObject.Techname = Trim(ctlTechname.Text)
        ' TreeItemSelected reports through its ByRef argument whether a tree node is currently
        ' selected; without one there is no target role.
        ocxOpenCtrl.TreeItemSelected(Selected)

        If Selected = False Then
            MsgBox(BExTextPool.R3Text("ID_OS30_MSG_SELECT_NODE", "Select a Role in which the object is saved"), 0 + 0, pTitle)
            Exit Sub
        End If

        ' The server check runs only when the caller set CheckObject; otherwise any non-empty
        ' input with a selected node is accepted.
        If pCheckObject = True Then
            lCheck = CheckSelectedObject()
        Else
            lCheck = True
        End If
        If lCheck = True Then
            pOKCode = BExLocalOpenSaveDialogConstants.cOkClicked
            ' Both histories are saved only after a successful save, so cancelled or rejected
            ' entries are not remembered.
            ctlDescription.HistorySaveToHistory()
            ctlTechname.HistorySaveToHistory()
            Me.Hide()
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Sends one parameter row describing the pending save to ObjectSaveCheck and turns the return
    ''' code into a yes/no result. Code 0 passes. Code 20 means the object already exists: the user
    ''' may confirm an overwrite (result True, Overwritten set) or refuse it (result False). Any
    ''' other code goes to HandleSubRc, and the result is Not lSilent as it stands after that call,
    ''' so a flag left at its initial False lets the save go ahead.
    ''' </summary>
    Private Function CheckSelectedObject() As Boolean
        Dim MsgRet As MsgBoxResult
        Dim lRecordsOk As Boolean
        Dim lRC As Integer
        Dim lErrorTable As RSZW_EPAR_OBJSAVECHKTable
        Dim lIParameters As New RSZW_IPAR_OBJSAVECHKTable
        ' Marks the dialog as busy for the round trip so Save and Cancel clicks are ignored until
        ' the flag is cleared below.
        ocxOpenCtrl.interruptedByServer = True

        ' prepare parameter
        Dim lSilent As Boolean
        Dim lIParm As New RSZW_IPAR_OBJSAVECHK
        lIParm.OBJTYPE = pObjectType
        lIParm.OBJID = pSavedObject.Techname
        lIParm.OBJTEXT = pSavedObject.text
        lIParm.FOLDERID = pSavedObject.TreeID
        ' The server expects "X" for a new object and a single blank otherwise.
        If pNewObject = True Then
            lIParm.IS_NEW = "X"
        Else
            lIParm.IS_NEW = " "
        End If
        lIParameters.Add(lIParm)

        lRecordsOk = True
        CommunicationFactory.RZX2.ObjectSaveCheck(lRC, lIParameters, lErrorTable)

        Select Case lRC
            Case 0
                ' do nothing
            Case 20   ' Object exists
                ' overwrite object?
                MsgRet = MsgBox(BExTextPool.R3Text("ID_OS30_MSG_OVERWRITE_OBJECT", "Do you want to overwrite &1 ?", _
                                                    New String() {pSavedObject.text}), _
                                MsgBoxStyle.YesNo, _
                                BExTextPool.R3Text("ID_OS30_OVERWRITE_OBJECT", "Overwrite Object"))
                If MsgRet = MsgBoxResult.No Then
                    lRecordsOk = False
                Else
                    pSavedObject.Overwritten = True
                End If ' of: msgbox of Overwrite Object ?
            Case Else
                CommunicationFactory.HandleSubRc(lRC, _
                                                  BExTextPool.R3Text("ID_OS30_MSG_OBJECT_CHECK", "Object Check not successful"), _
                                                  lSilent)
                ocxOpenCtrl.interruptedByServer = False
                lRecordsOk = Not lSilent
        End Select
        ocxOpenCtrl.interruptedByServer = False
        ocxOpenCtrl.interruptedByServer = False

        CheckSelectedObject = lRecordsOk
    End Function

    '***********************************************************************
    Private Sub ctlDescription_Change() Handles ctlDescription.Changed
        'Comboboxtext change event handler
        ctlDescription.Text = LTrim(ctlDescription.Text)
        ' For object type "CR", each edit of the description clears the technical name.
        If pObjectType = "CR" Then
            ctlTechname.Text = ""
        End If
        enableSaveButton()
    End Sub

    Private Sub ctlTechname_Change() Handles ctlTechname.Changed
        'Comboboxtext change event handler
        enableSaveButton()
        Dim s As String
    End Sub

    ''' <summary>
    ''' Save is enabled only when the trimmed description is non-empty and, if the technical-name
    ''' box is visible, its trimmed text is non-empty too. For example, a description of "  "
    ''' disables Save whatever the technical name holds, while an empty technical name is allowed
    ''' when init has hidden that box.
    ''' </summary>
    Private Sub enableSaveButton()
        'to decide when the save button should be enabled
        If (Trim$(ctlDescription.Text) = vbNullString) Then cmdSave.Enabled = False : Return
        If (ctlTechname.Visible = True And (Trim$(ctlTechname.Text)) = vbNullString) Then cmdSave.Enabled = False : Return

        cmdSave.Enabled = True
    End Sub

    '***********************************************************************
    Private Sub ctlTechname_ComboboxClicked()
        ' Reuses the change handler so that picking a history entry updates the Save button in the
        ' same way as typing does.
        ctlTechname_Change()
    End Sub

    ''' <summary>
    ''' Filters one keystroke in place through the ByRef KeyAscii. Setting it to 0 drops the key,
    ''' and an allowed key comes back upper-cased. At 30 characters only control codes 8 and 3 and
    ''' the underscore pass the first test. Example: 'a' (97) is within 97..122 and becomes Asc("A")
    ''' = 65. The range 47..57 covers '/' as well as the digits.
    ''' </summary>
    Private Sub ctlTechname_KeyPress(ByRef KeyAscii As Short)
        '  Only uppercase characters and digits 0..9 are allowed
        '*
        '* Longest technical name:
        '* 30 characters
        '*
        If Len(ctlTechname.Text) = 30 Then
            If KeyAscii <> 8 And KeyAscii <> 3 And KeyAscii <> 95 Then '95 = '_'
                KeyAscii = 0
            End If
        End If
        '48-57 = '0'-'9'
        '65-90 = 'A'-'Z'
        '97-122 = 'a'-'z'
        '47 = '/'
        '95 = '_'
        If ((KeyAscii >= 65 And KeyAscii <= 90) _
            Or (KeyAscii >= 65 And KeyAscii <= 90) _
            Or (KeyAscii >= 97 And KeyAscii <= 122) _
            Or (KeyAscii >= 47 And KeyAscii <= 57) _
            Or KeyAscii = 8 Or KeyAscii = 3 Or KeyAscii = 95) Then
            ' Upper-casing leaves digits, '/', '_' and the control codes unchanged, because UCase
            ' has no effect on them.
            KeyAscii = CShort(Asc(UCase(Chr(KeyAscii))))
        ElseIf KeyAscii = 22 Then 'ctrl-V  for paste
            ' Ctrl-V is let through unchanged so that pasting still works; pasted text doesn't
            ' pass through this per-key filter.
            Exit Sub
        Else
            KeyAscii = 0
        End If

    End Sub

#End Region

    '========================================================================
    'Functions
    '========================================================================

#Region "BExSaveForm Events"
    '-----------------------------------------------------------------------
    'Form-Events
    '-----------------------------------------------------------------------
    Private Sub BExSaveForm_Load(ByVal iEventSender As Object, ByVal iEventArgs As System.EventArgs) Handles MyBase.Load

        ' Resets the state for each load so that a reused form doesn't report the previous result.
        pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial     'Form initialized
        pSavedObject = New SavedObject

        ' set restrictions for datafield
        ctlTechname.RestrictionMode = BExControls.IBExBCRestriction.BExBCRestrictionMode.TextRestriction

        ' These history keys are placeholders; init replaces both with keys that depend on the
        ' object type.
        ctlTechname.RegKeyAppKey = "OSxxx"
        ctlTechname.RegKeyValueKey = "TEMPL"
        'to check the character limit of name exceeds 30

        ctlTechname.MaxLength = 30
    End Sub

#End Region


#Region "Init"
    '**************************************************************************
    Public Sub init()
        '**************************************************************************
        pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial
        ' Every property set by the caller must already be assigned at this point, because the
        ' values are copied into ocxOpenCtrl and the layout only here.
        InitToolbar()
        ocxOpenCtrl.Mode = False
        ocxOpenCtrl.ShowFavorites = pShowFavorites
        ocxOpenCtrl.ObjectType = pObjectType
        ocxOpenCtrl.EnableObjectSelection = pEnableObjectSelection
        ocxOpenCtrl.Init()
        ocxOpenCtrl.ShowProperties(False)
        SwitchTechname(pShowTechnames)
        TBB_SHOW_TECHNAME.Pushed = pShowTechnames

        ' --- DisableInput
        If pDisableInput Then
            lblTechname.Visible = False
            ctlTechname.Visible = False
            lblDescription.Visible = False
            ctlDescription.Visible = False
            ' When input is disabled and the type is also "CR", "WB" or "MA", the later block runs
            ' as well and the footer ends at 1200.
            picFooter.Height = 700
        End If

        If pObjectType = "CR" Or pObjectType = "WB" Or pObjectType = "MA" Then
            lblTechname.Visible = False
            ctlTechname.Visible = False
            picFooter.Height = 1200
        End If

        ' --- hide toolbar for masterdata objects
        If pObjectType = "MA" Then
            ocxToolbar.Visible = False
        End If

        pClickedButton = "00"
        If pTitle = "" Then
            Text = BExTextPool.R3Text("ID_OS30_BEX_SAVE", "BEx Save")
        Else
            Text = pTitle
        End If

        lblDescription.Text = BExTextPool.R3Text("ID_OS30_CAP_LBL_DESCRIPTION", "Description")
        lblTechname.Text = BExTextPool.R3Text("ID_OS30_CAP_LBL_TECHNAME", "Technical Name")
        cmdCancel.Text = BExTextPool.R3Text("ID_OS30_CMD_CANCEL", "Cancel")
        cmdSave.Text = BExTextPool.R3Text("ID_OS30_CMD_SAVE", "Save")

        ' LOAD HISTORY
        ' description
        ctlDescription.Clear()
        ' Each object type keeps its own history. For type "WB", for example, both keys become
        ' "OSD30_SAVETEXTWB".
        ctlDescription.RegKeyAppKey = "OSD30_SAVETEXT" & pObjectType
        ctlDescription.RegKeyValueKey = "OSD30_SAVETEXT" & pObjectType
        ctlDescription.HistoryInit()
        ' The preset description is applied after HistoryInit so that loading the history doesn't
        ' overwrite it.
        ctlDescription.Text = pDescription

        ' technical name
        ctlTechname.Clear()
        ctlTechname.RegKeyAppKey = "OSD30_SAVETECH" & pObjectType
        ctlTechname.RegKeyValueKey = "OSD30_SAVETECH" & pObjectType
        ctlTechname.HistoryInit()
        ctlTechname.Text = pTechname

        ' Sets the Save button's state for the preset texts, since they may already be empty.
        enableSaveButton()

        ' The wait cursor is cleared before and after StartDisplaySave, so the form never stays in
        ' the wait state whatever the control signals while it loads.
        OcxOpenCtrl_Wait(False)
        ocxOpenCtrl.StartDisplaySave()
        OcxOpenCtrl_Wait(False)
        'Select first node
        ocxOpenCtrl.SelectFirstNode()
    End Sub

#End Region

#Region "ocxToolbar"
    '**************************************************************************
    Private Sub InitToolbar()
        '**************************************************************************
        BExImageServices.SAPImage("ICON_WORKING_PLAN", -1)
        ' Each icon is registered first so that SAPImageListIndex can find it when the buttons are
        ' assigned below.
        BExImageServices.SAPImage("ICON_ICON_LIST", -1)
        BExImageServices.SAPImage("ICON_DELETE", -1)
        BExImageServices.SAPImage("ICON_CREATE", -1)

        ocxToolbar.ImageList = BExImageServices.ImageList
        TBB_SHOW_TECHNAME.ImageIndex = BExImageServices.SAPImageListIndex("ICON_WORKING_PLAN")
        TBB_SHOW_TECHNAME.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_SHOW_TECHNAME", "Technical name on/off")
        TBB_SHOW_PROPERTIES.ImageIndex = BExImageServices.SAPImageListIndex("ICON_ICON_LIST")
        TBB_SHOW_PROPERTIES.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_SHOW_PROPS", "Properties on/off")
        TBB_CREATE_FOLDER.ImageIndex = BExImageServices.SAPImageListIndex("ICON_CREATE")
        TBB_CREATE_FOLDER.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_CREATE_FOLDER", "Create Folder")
        TBB_DELETE_FOLDER.ImageIndex = BExImageServices.SAPImageListIndex("ICON_DELETE")
        TBB_DELETE_FOLDER.ToolTipText = BExTextPool.R3Text("ID_OS30_TT_DELETE_FOLDER", "Delete Folder")
    End Sub

#End Region

#Region "BExSaveForm Events"

    Private Sub BExSaveForm_Paint(ByVal iEventSender As Object, ByVal iEventArgs As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Visibility is set again on every paint, so a "MA" dialog keeps its toolbar hidden even
        ' if something shows it again.
        ocxToolbar.Visible = (pObjectType <> "MA")
    End Sub

    Private Sub BExSaveForm_Closing(ByVal iEventSender As Object, ByVal iEventArgs As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        ' The Cancel flag raised by other handlers is kept; this handler only normalises the
        ' result and never stops the close.
        Dim lCancel As Boolean = iEventArgs.Cancel
        ' A close that didn't go through Save or Cancel, for example from the title bar, is
        ' reported as a cancel with an empty target. A form already hidden by Save keeps its
        ' result here, because pOKCode is then no longer cOkInitial.
        If pOKCode = BExLocalOpenSaveDialogConstants.cOkInitial Then
            'If skipped the Form will be cancelled ...
            pOKCode = BExLocalOpenSaveDialogConstants.cCancelClicked
            pSavedObject.text = ""
            pSavedObject.TreeID = ""
            pSavedObject.Techname = ""
            pSavedObject.Node = ""
            pSavedObject.Role = ""
        End If
        iEventArgs.Cancel = lCancel
    End Sub

#End Region

#Region "ocxOpenCtrl"

    Private Sub OcxOpenCtrl_MenuFolderCreateClicked() Handles ocxOpenCtrl.MenuFolderCreateClicked
        ' The context-menu commands build a toolbar click event so that they share one code path
        ' with the toolbar buttons.
        OcxToolbar_ButtonClick(ocxToolbar, New ToolBarButtonClickEventArgs(TBB_CREATE_FOLDER))
    End Sub

    Private Sub OcxOpenCtrl_MenuFolderDeleteClicked() Handles ocxOpenCtrl.MenuFolderDeleteClicked
        OcxToolbar_ButtonClick(ocxToolbar, New ToolBarButtonClickEventArgs(TBB_DELETE_FOLDER))
    End Sub

    Private Sub OcxOpenCtrl_TreeNodeClicked(ByRef iTreeItem As TreeItem) Handles ocxOpenCtrl.TreeNodeClicked
        ' Node clicks can arrive before the Load handler has created pSavedObject, so both null
        ' cases return without doing anything.
        If iTreeItem Is Nothing Then Exit Sub
        If pSavedObject Is Nothing Then Exit Sub
        pSavedObject.TreeID = iTreeItem.UID
        ' The UID is split at fixed positions: the first 30 characters are the role and the next
        ' 10 the node. A 40-character UID gives a role from characters 1–30 and a node from 31–40;
        ' a UID of 30 characters or fewer gives an empty Node.
        pSavedObject.Role = Strings.Left(iTreeItem.UID, 30)
        pSavedObject.Node = Mid(iTreeItem.UID, 31, 10)
        TBB_CREATE_FOLDER.Enabled = True
        TBB_DELETE_FOLDER.Enabled = True

        ' With object selection enabled, clicking an existing object copies its texts into the
        ' inputs for overwriting, and folder creation and deletion are switched off because an
        ' object, not a folder, is selected.
        If pEnableObjectSelection = True Then
            If iTreeItem.IsFolder = False Then
                ctlDescription.Text = iTreeItem.text
                ctlTechname.Text = iTreeItem.Techname
                TBB_CREATE_FOLDER.Enabled = False
                TBB_DELETE_FOLDER.Enabled = False
            Else
                If pObjectType = "CR" Or pObjectType = "WB" Or pObjectType = "MA" Then
                    ctlTechname.Text = ""
                End If
            End If
        End If
    End Sub

#End Region

#Region "OcxToolbar"

    Private Sub OcxOpenCtrl_Wait(ByVal iFlag As Boolean) Handles ocxOpenCtrl.Wait
        If iFlag = True Then
            Me.Cursor = Cursors.WaitCursor
        Else
            Me.Cursor = Cursors.Default
        End If
        ' Pumps messages so that the cursor change takes effect before the caller goes on with its
        ' work.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    '**************************************************************************
    Private Sub OcxToolbar_ButtonClick(ByVal iEventSender As Object, ByVal iEventArgs As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ocxToolbar.ButtonClick
        '**************************************************************************
        Dim lFound As Boolean

        If iEventArgs.Button Is TBB_SHOW_TECHNAME Then

            ' The button's Pushed state is also stored, so that a later search uses the same
            ' technical-name setting.
            SwitchTechname(iEventArgs.Button.Pushed)
            pShowTechnames = iEventArgs.Button.Pushed


        ElseIf iEventArgs.Button Is cmdSearch Then

            ' PerformSearch reports through lFound; the view caption changes only when something
            ' was found.
            ocxOpenCtrl.PerformSearch(lFound, pShowTechnames)
            If lFound = True Then
                lblView.Text = BExTextPool.R3Text("ID_OS30_CAP_SEARCH_RESULT", "Search Result")
            End If

        ElseIf iEventArgs.Button Is TBB_DELETE_FOLDER Then

            DeleteFolder()

        ElseIf iEventArgs.Button Is TBB_CREATE_FOLDER Then

            CreateFolder()

        End If
    End Sub
    '**************************************************************************
    Public Sub SwitchTechname(ByVal iValue As Boolean)
        '**************************************************************************
        Dim swt As Boolean
        ' The flag is inverted before it reaches the control: showing technical names (True)
        ' passes False to ocxOpenCtrl.SwitchTechname.
        If iValue Then
            swt = False
        Else
            swt = True
        End If
        ocxOpenCtrl.SwitchTechname(swt)
    End Sub

#End Region

#Region "Button Actions"
    '********************************************
    Private Sub OcxOpenCtrl_ButtonClicked(ByVal iID As String, ByVal iText As String) Handles ocxOpenCtrl.ButtonClicked
        '********************************************
        lblView.Text = iText
    End Sub


    ''' <summary>
    ''' Asks for a folder name in a modal dialog and creates the folder under the selected role and
    ''' node through NodeManipulation in mode "F". On success the control adds the first row of the
    ''' returned node table to the tree. A non-zero return code ends the method without any message.
    ''' </summary>
    Public Sub CreateFolder()
        Dim lRC As Integer
        Dim lOErrorTable As RZX2_EPAR_NODE_PROPERTIESTable
        Dim lONodeTable As RSZW_TREENODESTable
        Dim lIParameters As New RZX2_IPAR_NODE_PROPERTIESTable

        Dim lMsg As String
        Dim lOKCode1 As Short

        Dim lIParm As RZX2_IPAR_NODE_PROPERTIES

        Dim sel As Boolean
        ocxOpenCtrl.TreeItemSelected(sel)
        If sel = False Then
            MsgBox(BExTextPool.R3Text("ID_OS30_MSG_SELECT_NODE", "Select a Role in which the object is saved"), 0 + 0, pTitle)
            Exit Sub
        End If

        Dim lForm As New FolderNameForm
        lForm.GlobalData = Me.pGlobalData
        lForm.ShowDialog()
        lOKCode1 = lForm.OKCode
        ' On cancel the dialog is disposed at once and nothing is sent to the server.
        If lOKCode1 = BExLocalOpenSaveDialogConstants.cCancelClicked Then lForm.Dispose() : Exit Sub
        ' The name is read before Dispose, because the dialog's controls are no longer usable
        ' after it.
        lMsg = lForm.ctlFolderName.Text
        lForm.Dispose()

        ocxOpenCtrl.interruptedByServer = True

        lIParm = New RZX2_IPAR_NODE_PROPERTIES
        lIParameters.Add(lIParm)

        lIParm.MODE = "F"
        ' Role and Node come from the last tree click, which TreeNodeClicked split out of the UID.
        lIParm.ROLE = pSavedObject.Role
        lIParm.NODE = pSavedObject.Node
        lIParm.TEXT = lMsg

        CommunicationFactory.RZX2.NodeManipulation(lRC, lIParameters, lOErrorTable, lONodeTable)

        If lRC <> 0 Then
            ocxOpenCtrl.interruptedByServer = False
            Exit Sub
        End If

        ocxOpenCtrl.interruptedByServer = False
        Dim lNode As RSZW_TREENODES
        ' Reads the entry at index 1 of the returned node table and passes it to the control,
        ' which inserts it into the tree.
        lNode = lONodeTable(1)
        ocxOpenCtrl.CreateNewFolder(lNode)

    End Sub

    ''' <summary>
    ''' Deletes the selected folder or role on the server in mode "D" and then removes the node from
    ''' the tree. Root of favorites, no selection, or any answer other than Yes in the confirmation
    ''' each end the method before the server call.
    ''' </summary>
    Public Sub DeleteFolder()
        Dim lRC As Integer
        Dim lOErrorTable As RZX2_EPAR_NODE_PROPERTIESTable
        Dim lONodeTable As RSZW_TREENODESTable
        Dim lIParameters As New RZX2_IPAR_NODE_PROPERTIESTable

        Dim lMsgRet As MsgBoxResult
        Dim lMsg As Object

        ' A role starting with the 18-character prefix "SAP_BW__FAVORITES_" whose node is
        ' "0000000001" is the favorites root and is refused here, before the selection check.
        If Strings.Left(pSavedObject.Role, 18) = "SAP_BW__FAVORITES_" And pSavedObject.Node = "0000000001" Then
            MsgBox(BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE", "The root node cannot be deleted"), 0 + 0, BExTextPool.R3Text("ID_OS30_MSG_ROOT_DELETE_HEADING", "Root node cannot be deleted"))
            Exit Sub
        End If

        Dim sel As Boolean
        ocxOpenCtrl.TreeItemSelected(sel)
        If sel = False Then
            MsgBox(BExTextPool.R3Text("ID_OS30_MSG_SELECT_NODE", "Select a Role in which the object is saved"), 0 + 0, pTitle)
            Exit Sub
        End If

        ' Style 0 + 4 is Yes/No, so only an explicit Yes goes ahead.
        lMsgRet = MsgBox(BExTextPool.R3Text("ID_OS30_DELETE_FOLDER_CONFIRM", "Do you really want to delete the folder/role ?"), 0 + 4, BExTextPool.R3Text("ID_OS30_DELETE_FOLDER_TITLE", "Remove Folder / Role"))
        If Not lMsgRet = MsgBoxResult.Yes Then
            Exit Sub
        End If


        ocxOpenCtrl.interruptedByServer = True

        Dim lIParm As New RZX2_IPAR_NODE_PROPERTIES
        lIParm.MODE = "D"
        lIParm.ROLE = pSavedObject.Role
        lIParm.NODE = pSavedObject.Node
        lIParameters.Add(lIParm)

        CommunicationFactory.RZX2.NodeManipulation(lRC, lIParameters, lOErrorTable, lONodeTable)

        If lRC <> 0 Then
            ' Unlike CreateFolder, a failure here is passed to HandleSubRc with the flag True
            ' before returning.
            CommunicationFactory.HandleSubRc(lRC, BExTextPool.R3Text("ID_OS30_ERR_FOLDER_DEL", "Delete Folder not successful"), True)
            ocxOpenCtrl.interruptedByServer = False
            Exit Sub
        End If

        ocxOpenCtrl.interruptedByServer = False
        ' The tree is changed only after the server reports success, so the displayed tree never
        ' loses a node the server still has.
        ocxOpenCtrl.DeleteSelectedNode()

    End Sub

#End Region

End Class
