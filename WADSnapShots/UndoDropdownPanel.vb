' Shows a chain of recorded steps as a colour-coded dropdown list and drives undo, redo and
' jump-to-step on that chain from toolbar buttons, menu items and submenus. The controller's
' ChainSwitched event sets CurrentChain, and the chain's ChainChanged event triggers a refresh.
' Both paths end in SetData, which rebuilds the list, the enabled state of the undo and redo
' controls and, through UDStepSplitter, the redo and undo submenus. User actions go to the chain
' as Undo, Redo or GotoPosition, and the click handlers do not redraw anything themselves.
' UDStepSplitter keeps the (position, text) pairs gathered by SetData and splits them at
' NextPosition into the two submenus.
Option Explicit On
Imports dramevel.bi.et.common.BExTextServices
Imports Syncfusion.Windows.Forms.Tools.XPMenus

Public Class UndoDropdownPanel

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Declared WithEvents, so ChainSwitched below is rewired whenever another controller is
    ''' assigned through Controller.
    ''' </summary>
    Protected WithEvents oController As UDController
    Public Property Controller() As UDController
        Get
            Return oController
        End Get
        Set(ByVal Value As UDController)
            oController = Value
        End Set
    End Property
    ''' <summary>
    ''' Routed through CurrentChain, so the display is rebuilt only when the active chain really
    ''' differs.
    ''' </summary>
    Private Sub ChainSwitched(ByVal obj As Object, ByVal isa As UDChain) Handles oController.ChainSwitched
        CurrentChain = isa
    End Sub

    ''' <summary>
    ''' Copy of the chain's NextPosition taken in the last SetData; the combo selection and the
    ''' splitter's threshold are both computed from it.
    ''' </summary>
    Protected oChainNextPosition As Integer
    Friend WithEvents oChain As UDChain
    ''' <summary>
    ''' The setter compares references, so assigning the chain already shown does nothing; refreshes
    ''' of the same chain must come through OnChainChanged. Assigning Nothing clears the list and
    ''' disables the undo and redo controls.
    ''' </summary>
    Friend Property CurrentChain() As UDChain
        Get
            Return oChain
        End Get
        Set(ByVal Value As UDChain)
            If Not Value Is oChain Then
                oChain = Value
                SetData(oChain)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Declared WithEvents, so this handler follows whichever chain is currently held in oChain;
    ''' the sender is cast to UDChain.
    ''' </summary>
    Public Sub OnChainChanged(ByVal iSender As Object) Handles oChain.ChainChanged
        SetData(CType(iSender, UDChain))
    End Sub

    ''' <summary>
    ''' Rebuilds the display from the chain. With no chain it disables the controls; otherwise it
    ''' refills the combo and splitter, selects the current step and recomputes the enabled states.
    ''' </summary>
    Friend Sub SetData(ByVal iChain As UDChain)
        cmbAll.Clear()
        If iChain Is Nothing Then
            tbbREDO.Enabled = False
            tbbUNDO.Enabled = False
            ' The mirror controls are optional and are updated only when they have been assigned.
            If Not omnuREDO Is Nothing Then omnuREDO.Enabled = tbbREDO.Enabled
            If Not omnuUNDO Is Nothing Then omnuUNDO.Enabled = tbbUNDO.Enabled
            If Not otbbREDO Is Nothing Then otbbREDO.Enabled = tbbREDO.Enabled
            If Not otbbUNDO Is Nothing Then otbbUNDO.Enabled = tbbUNDO.Enabled
            If Not opmnuREDO Is Nothing Then opmnuREDO.Enabled = tbbREDO.Enabled
            If Not opmnuUNDO Is Nothing Then opmnuUNDO.Enabled = tbbUNDO.Enabled
        Else
            oChainNextPosition = iChain.NextPosition
            Dim i As Integer = -1
            Dim iSI As UDStepInformation
            Dim iSDropDown As String
            Dim iObj As Object
            Dim c As Color
            ' The splitter is cleared on each call, so its list matches this enumeration of the
            ' chain.
            mStepSplitter.Reset()
            For Each iObj In iChain
                i += 1
                iSI = CType(iObj, UDStepInformation)
                ' Colour is chosen by comparing the index with NextPosition. With NextPosition 3,
                ' entry 2 is YellowGreen, entries 0 and 1 are Gainsboro, and entries 3 onward are
                ' Beige.
                If i = iChain.NextPosition - 1 Then
                    c = Color.YellowGreen
                ElseIf i < iChain.NextPosition Then
                    c = Color.Gainsboro
                Else
                    c = Color.Beige
                End If

                iSDropDown = ReplaceSAPParameters(iSI.OperationText, iSI.Parameters)
                ' The same user string goes to the combo, keyed by UserPosition, and to the
                ' splitter, which builds the submenus from it.
                cmbAll.Add(0, New dramevel.bi.et.common.BExControls2.BExComboItem(iSI.UserPosition.ToString, MakeUserString(iSI, iSDropDown), c), iSI.UserPosition.ToString)
                mStepSplitter.Add(iSI.UserPosition, MakeUserString(iSI, iSDropDown))
            Next
            ' Setting SelectedIndex raises SelectedIndexChanged; mUpdating makes that handler
            ' return, so this programmatic selection is not sent back to the chain as a
            ' GotoPosition.
            mUpdating = True
            ' With 5 entries and NextPosition 3 this selects row 5 - 3 = 2, and the handler's
            ' reverse formula 5 - 2 - 1 maps that row back to 2, the YellowGreen entry. At
            ' NextPosition 0 no selection is set.
            If oChainNextPosition > 0 Then
                cmbAll.SelectedIndex = cmbAll.Count - oChainNextPosition
            End If
            mStepSplitter.NextPosition = oChainNextPosition
            mUpdating = False

            ' Redo needs a step at or after NextPosition, and undo needs NextPosition above 1.
            ' With 5 steps and NextPosition 1 only redo is enabled; with NextPosition 5 only undo
            ' is.
            tbbREDO.Enabled = oChain.NextPosition < oChain.Count
            tbbUNDO.Enabled = oChain.NextPosition > 1
            If Not omnuREDO Is Nothing Then omnuREDO.Enabled = tbbREDO.Enabled
            If Not omnuUNDO Is Nothing Then omnuUNDO.Enabled = tbbUNDO.Enabled
            If Not otbbREDO Is Nothing Then otbbREDO.Enabled = tbbREDO.Enabled
            If Not otbbUNDO Is Nothing Then otbbUNDO.Enabled = tbbUNDO.Enabled
            If Not opmnuREDO Is Nothing Then opmnuREDO.Enabled = tbbREDO.Enabled
            If Not opmnuUNDO Is Nothing Then opmnuUNDO.Enabled = tbbUNDO.Enabled

            ' These calls must come after the loop so the splitter holds this chain's entries and
            ' threshold; each call returns at once when its submenu is unassigned.
            mStepSplitter.SetRedo(opmnuREDO, Me)
            mStepSplitter.SetUndo(opmnuUNDO, Me)
        End If
    End Sub

    ''' <summary>
    ''' Prefixes the step's OperationTypeID, so type 7 with text "Sort" gives "7 Sort".
    ''' </summary>
    Friend Shared Function MakeUserString(ByVal iStepInfo As UDStepInformation, ByVal iStr As String) As String
        Return iStepInfo.OperationTypeID.ToString + " " + iStr
    End Function

    Private Property mnuRedo() As BarItem
        Get
            Return omnuREDO
        End Get
        Set(ByVal Value As BarItem)
            omnuREDO = Value
        End Set
    End Property

    Private Property mnuUNDO() As BarItem
        Get
            Return omnuUNDO
        End Get
        Set(ByVal Value As BarItem)
            omnuUNDO = Value
        End Set
    End Property
    Protected omnuREDO As BarItem
    Protected omnuUNDO As BarItem

    ''' <summary>
    ''' SetData only sets the Enabled state of these external buttons.
    ''' </summary>
    Public Property ToolbarButtonREDO() As System.Windows.Forms.ToolBarButton
        Get
            Return otbbREDO
        End Get
        Set(ByVal Value As System.Windows.Forms.ToolBarButton)
            otbbREDO = Value
        End Set
    End Property
    Public Property ToolbarButtonUNDO() As System.Windows.Forms.ToolBarButton
        Get
            Return otbbUNDO
        End Get
        Set(ByVal Value As System.Windows.Forms.ToolBarButton)
            otbbUNDO = Value
        End Set
    End Property
    Protected otbbREDO As System.Windows.Forms.ToolBarButton
    Protected otbbUNDO As System.Windows.Forms.ToolBarButton


    ''' <summary>
    ''' Declared WithEvents, so assigning pmnuREDO also wires opmnuREDO_Click; SetRedo fills its
    ''' submenu.
    ''' </summary>
    Protected WithEvents opmnuREDO As ParentBarItem
    Public Property pmnuREDO() As ParentBarItem
        Get
            Return Me.opmnuREDO
        End Get
        Set(ByVal Value As ParentBarItem)
            ' A non-Nothing menu also gets the shared small image list and the redo image.
            Me.opmnuREDO = Value
            If Not Me.opmnuREDO Is Nothing Then
                Me.opmnuREDO.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
                Me.opmnuREDO.ImageIndex = dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_STD_REDO
            End If
        End Set
    End Property

    Protected WithEvents opmnuUNDO As ParentBarItem
    Public Property pmnuUNDO() As ParentBarItem
        Get
            Return Me.opmnuUNDO
        End Get
        Set(ByVal Value As ParentBarItem)
            Me.opmnuUNDO = Value
            If Not Me.opmnuUNDO Is Nothing Then
                Me.opmnuUNDO.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList
                Me.opmnuUNDO.ImageIndex = dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_STD_UNDO
            End If
        End Set
    End Property

    ''' <summary>
    ''' Entry points for callers outside the panel; they pass Nothing because the click handlers
    ''' ignore their arguments.
    ''' </summary>
    Public Sub UNDO_CLICK()
        Me.btnUndo_Click(Nothing, Nothing)
    End Sub
    Public Sub REDO_CLICK()
        Me.btnRedo_Click(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Does nothing without a chain; any redraw comes afterwards through SetData.
    ''' </summary>
    Private Sub btnUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If oChain Is Nothing Then Exit Sub
        oChain.Undo(False)
    End Sub

    Private Sub btnRedo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If oChain Is Nothing Then Exit Sub
        oChain.Redo(False)
    End Sub

    Private mUpdating As Boolean = False
    ''' <summary>
    ''' Maps a combo row back to a chain index with Count - SelectedIndex - 1, the inverse of the
    ''' selection set in SetData.
    ''' </summary>
    Private Sub cmbAll_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbAll.SelectedIndexChanged
        If mUpdating Then Return
        oChain.GotoPosition(cmbAll.Count - cmbAll.SelectedIndex - 1)
    End Sub

    ''' <summary>
    ''' Besides setting the images, this replaces the splitter created by the field initialiser with
    ''' a fresh instance.
    ''' </summary>
    Private Sub UndoDropdown_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' moving the images to the toggle buttons
        ToolBar1.ImageList = dramevel.bi.et.common.BExSharedImageList.SmallImageList

        tbbUNDO.ImageIndex = 123
        tbbREDO.ImageIndex = 126
        mStepSplitter = New UDStepSplitter
    End Sub

    ''' <summary>
    ''' Sends the panel's own toolbar buttons down the same undo and redo paths as the menus.
    ''' </summary>
    Private Sub ToolBar1_ButtonClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ToolBarButtonClickEventArgs) Handles ToolBar1.ButtonClick
        If e.Button Is tbbREDO Then
            Me.btnRedo_Click(Nothing, Nothing)
        ElseIf e.Button Is tbbUNDO Then
            Me.btnUndo_Click(Nothing, Nothing)
        End If
    End Sub

    Private mStepSplitter As New UDStepSplitter

    Private Sub opmnuREDO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opmnuREDO.Click
        If oChain Is Nothing Then Exit Sub
        oChain.Redo(False)
    End Sub

    Private Sub opmnuUNDO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles opmnuUNDO.Click
        If oChain Is Nothing Then Exit Sub
        oChain.Undo(False)
    End Sub

    ''' <summary>
    ''' SetRedo attaches this handler to each redo submenu item. The item's Tag holds that step's
    ''' UserPosition, which becomes the GotoPosition target.
    ''' </summary>
    Friend Sub redoclicked(ByVal sender As Object, ByVal e As EventArgs)
        If oChain Is Nothing Then Exit Sub
        Dim iPos As Integer = CInt(CType(sender, BarItem).Tag)
        oChain.GotoPosition(iPos)
    End Sub

    ''' <summary>
    ''' Counterpart for the undo submenu items attached by SetUndo, with the same Tag contract.
    ''' </summary>
    Friend Sub undoclicked(ByVal sender As Object, ByVal e As EventArgs)
        If oChain Is Nothing Then Exit Sub
        Dim iPos As Integer = CInt(CType(sender, BarItem).Tag)
        oChain.GotoPosition(iPos)
    End Sub
End Class

' internal class
' made to keep UndoDropdownPanel small
Friend Class UDStepSplitter
    ''' <summary>
    ''' Holds two-element arrays of {UserPosition, user string} in chain order, refilled by SetData.
    ''' </summary>
    Private mList As ArrayList
    ''' <summary>
    ''' Threshold that splits mList: entries at or above it go to redo, and entries below it go to
    ''' undo.
    ''' </summary>
    Private mPosition As Integer

    Sub New()
        mList = New ArrayList(30)
    End Sub
    Public Property NextPosition() As Integer
        Get
            Return mPosition
        End Get
        Set(ByVal Value As Integer)
            mPosition = Value
        End Set
    End Property
    Friend Sub Reset()
        mList.Clear()
    End Sub

    Friend Sub Add(ByVal iPos As Integer, ByVal iStr As String)
        mList.Add(New Object() {iPos, iStr})
    End Sub

    ''' <summary>
    ''' Rewrites the redo submenu in place: existing items are reused in order, new ones are added
    ''' only past the current count, and surplus items are removed. With UserPositions 1 to 5 and
    ''' NextPosition 3, the submenu ends as 3, 4, 5.
    ''' </summary>
    Friend Sub SetRedo(ByVal iParentMenu As ParentBarItem, ByVal pnl As UndoDropdownPanel)
        If iParentMenu Is Nothing Then Exit Sub
        Dim I As Integer = 0
        ' set every entry which is lower than the current one
        If iParentMenu Is Nothing OrElse iParentMenu.Items Is Nothing Then
            dramevel.bi.et.wad.log.Debug.Assert(False, "Snap Shot : ParentMenu empty", "")
        End If
        For Each objS As Object() In mList
            If CInt(objS(0)) >= mPosition Then
                Dim iMenuItem As BarItem
                ' New items are registered with both the bar manager and the parent. Reused items
                ' keep the handler they got when created, so each item is hooked up only once.
                If I >= iParentMenu.Items.Count Then
                    iMenuItem = New BarItem
                Else
                    iMenuItem = iParentMenu.Items(I)
                End If
                iMenuItem.Text = CType(objS(1), String)
                iMenuItem.Tag = objS(0)
                If I >= iParentMenu.Items.Count Then
                    iParentMenu.Manager.Items.Add(iMenuItem)
                    iParentMenu.Items.Add(iMenuItem)
                    AddHandler iMenuItem.Click, AddressOf pnl.redoclicked
                End If
                I += 1
            End If
        Next
        ' remove old entries
        If iParentMenu Is Nothing OrElse iParentMenu.Items Is Nothing Then
            dramevel.bi.et.wad.log.Debug.Assert(False, "Snap Shot : ParentMenu empty", "")
        End If

        While I < iParentMenu.Items.Count
            Dim iOldBarItem As BarItem = iParentMenu.Items(I)
            iParentMenu.RemoveItem(iOldBarItem)
            iParentMenu.Manager.Items.Remove(iOldBarItem)
            RemoveHandler iOldBarItem.Click, AddressOf pnl.redoclicked
        End While
    End Sub

    ''' <summary>
    ''' Uses the same reuse scheme as SetRedo for entries below NextPosition, but fills from the
    ''' bottom up: the I-th entry lands at Items(Count - I - 1), and new items are inserted at 0.
    ''' Entries p1 then p2 end as [p2, p1], whether the items are created fresh or reused.
    ''' </summary>
    Friend Sub SetUndo(ByVal ipmn As ParentBarItem, ByVal pnl As UndoDropdownPanel)
        If ipmn Is Nothing Then Exit Sub
        Dim I As Integer = 0

        For Each objS As Object() In mList
            If CInt(objS(0)) < mPosition Then
                Dim iMenuItem As BarItem
                If I >= ipmn.Items.Count Then
                    iMenuItem = New BarItem
                Else
                    iMenuItem = ipmn.Items(ipmn.Items.Count - I - 1)
                End If
                iMenuItem.Text = CType(objS(1), String)
                iMenuItem.Tag = objS(0)
                If I >= ipmn.Items.Count Then
                    ipmn.Manager.Items.Add(iMenuItem)
                    ipmn.Items.Insert(0, iMenuItem)
                    AddHandler iMenuItem.Click, AddressOf pnl.undoclicked
                End If
                I += 1
            End If
        Next
        ' remove old entries
        While I < ipmn.Items.Count
            ' Surplus items are taken from the top. With 4 items and I = 2, it removes Items(1)
            ' and then Items(0), keeping the bottom two just written.
            Dim iOldBarItem As BarItem = ipmn.Items(ipmn.Items.Count - I - 1)
            ipmn.RemoveItem(iOldBarItem)
            ipmn.Manager.Items.Remove(iOldBarItem)
            RemoveHandler iOldBarItem.Click, AddressOf pnl.undoclicked
        End While
    End Sub
End Class
