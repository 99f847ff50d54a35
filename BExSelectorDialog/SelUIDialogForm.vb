' Implements the selector dialog form, where the user builds a selection of values with pluggable
' tools and returns it to the caller. A SelUIDialogController holds the selection, the current
' tool, the display mode and the favorites/history services; the form reacts to its events by
' redrawing the selection view and enabling toolbar buttons. AddTools creates one tool control per
' tool the controller lists and stacks them in the left panel, and GetCurrentToolControl maps the
' controller's current tool to its control. The caller sets Controller and calls
' InitialDataDisplay before the dialog loads, then reads ReturnSelection, which holds the
' selection after OK and Nothing after Cancel.
Imports System.ComponentModel
Imports dramevel.bi.et.selector.api


''' <summary>
''' Selector is used to select data of an infoobject
''' </summary>
''' <remarks>
''' </remarks>
Partial Friend Class SelUIDialogForm

#Region "controller"

    ''' <summary>
    ''' Declared WithEvents so the "Form Controller Contacts" handlers receive the controller's
    ''' events; it must be set before Load because InitFromController reads it.
    ''' </summary>
    Private WithEvents mController As SelUIDialogController

    ''' <summary>
    ''' Assigning a new controller rewires the WithEvents handlers to that instance, but does not
    ''' rebuild the tools that are already shown.
    ''' </summary>
    Public Property Controller() As SelUIDialogController
        Get
            Return Me.mController
        End Get
        Set(ByVal Value As SelUIDialogController)
            Me.mController = Value
        End Set
    End Property
#End Region

#Region "UI controls"
    ''' <summary>
    ''' Each tool field holds the control AddTools created for that tool type, and stays Nothing if
    ''' the controller lists no tool of that type.
    ''' </summary>
    Private WithEvents mToolSingleValues As SelUICtrlToolSingleValues
    Private WithEvents mToolRanges As SelUICtrlToolRanges
    Private WithEvents mToolFavorites As SelUICtrlToolPersonalSelection
    Private WithEvents mToolHistory As SelUICtrlToolPersonalSelection
    Private WithEvents mToolVariables As SelUICtrlToolVariables
    Private WithEvents mFormSettings As SelUIFormSettingsDialog
    ''' <summary>
    ''' Holds every created tool control in the order the controller lists them, so that
    ''' ChangeDisplayMode can push the display mode to all of them.
    ''' </summary>
    Private mToolControls As Microsoft.VisualBasic.Collection
#End Region


#Region "Form Controller Contacts"

    ''' <summary>
    ''' The form only mirrors controller state here: the controller owns the current tool and
    ''' selection, and these handlers redraw the matching views.
    ''' </summary>
    Private Sub mController_CurrentToolChanged() Handles mController.CurrentToolChanged
        ShowCurrentTool()
    End Sub
    ''' <summary>
    ''' Redraws the selection first, so that the button-state refresh reads the new selected items
    ''' and the new selection.
    ''' </summary>
    Private Sub mController_SelectionChanged() Handles mController.SelectionChanged
        ShowCurrentSelection()
        OnSelectedSelectionItemsChanged()
    End Sub
    ''' <summary>
    ''' A favorite saved through the controller reloads the Favorites tool, so the new entry shows
    ''' there without reopening the dialog.
    ''' </summary>
    Private Sub mController_FavoritesAdded() Handles mController.FavoritesAdded
        OnFavoritesInvalidated()
    End Sub

#End Region


#Region "From Tool Contacts"

    ''' <summary>
    ''' A double-click in any of these four tools ends the same way: it adds the item when the
    ''' dialog is expanded and confirms the dialog when it is collapsed.
    ''' </summary>
    Private Sub mToolSingleValues_SelectionItemDoubleClicked() Handles mToolSingleValues.SelectionItemDoubleClicked
        OnSelectionItemDoubleClickedInTool()
    End Sub
    Private Sub mToolVariables_SelectionItemDoubleClicked() Handles mToolVariables.SelectionItemDoubleClicked
        OnSelectionItemDoubleClickedInTool()
    End Sub
    Private Sub mToolFavorites_SelectionItemDoubleClicked() Handles mToolFavorites.SelectionItemDoubleClicked
        OnSelectionItemDoubleClickedInTool()
    End Sub
    Private Sub mToolHistory_SelectionItemDoubleClicked() Handles mToolHistory.SelectionItemDoubleClicked
        OnSelectionItemDoubleClickedInTool()
    End Sub
    ''' <summary>
    ''' Only the Favorites tool raises the invalidation events handled here; the History tool's
    ''' events are limited to double-click, next-tool and drag-drop.
    ''' </summary>
    Private Sub mToolFavorites_HistoryInvalidated() Handles mToolFavorites.HistoryInvalidated
        OnHistoryInvalidated()
    End Sub
    Private Sub mToolFavorites_FavoritesInvalidated() Handles mToolFavorites.FavoritesInvalidated
        OnFavoritesInvalidated()
    End Sub
    ''' <summary>
    ''' The History tool can ask the dialog to switch away from itself; OnChangeToNextTool decides
    ''' the target.
    ''' </summary>
    Private Sub mToolHistory_ChangeToNextTool(ByVal pToolType As SelUIToolType) Handles mToolHistory.ChangeToNextTool
        OnChangeToNextTool(pToolType)
    End Sub

#End Region


#Region "Form"

    ''' <summary>
    ''' True when the right-hand selection panel is shown; DoInitialLayout sizes the panels from
    ''' this flag, and OK and double-click behave differently depending on it.
    ''' </summary>
    Private mExpanded As Boolean = False
    ''' <summary>
    ''' Share of the combined top panel width taken by the left panel, recomputed on each user
    ''' resize so the split keeps its proportion.
    ''' </summary>
    Private mLastLeftRightRatio As Double
    Private mShowToolParamArea As Boolean = True
    Private mSplitterMove As Boolean
    ''' <summary>
    ''' Set by DoInitialLayout while it changes the form width, so that the Resize handler does not
    ''' rescale the panels in the middle of that layout.
    ''' </summary>
    Private mProgrammaticResize As Boolean = False
    ''' <summary>
    ''' Nothing until OK is pressed; InitialDataDisplay and Cancel reset it, so a caller sees
    ''' Nothing for any dialog that was not confirmed.
    ''' </summary>
    Private mReturnSelection As SelUISelection
    ''' <summary>
    ''' Created on first use and then reused, so the save dialog keeps its state across saves within
    ''' this form.
    ''' </summary>
    Private mSaveSelDialog As SelUIFormSaveSelection


    Public ReturnOK As Boolean  'returnCode of the most recent exit of dialog



    ''' <summary>
    ''' Seeds the controller's selection before the dialog is shown; a null or empty input clears
    ''' any selection left from an earlier use of the form.
    ''' </summary>
    Public Sub InitialDataDisplay(ByVal iSelection As SelUISelection)
        mReturnSelection = Nothing
        ' Count < 1 treats an empty selection like Nothing, so the controller is cleared rather
        ' than asked to add zero items.
        If iSelection Is Nothing OrElse iSelection.Count < 1 Then
            mController.ClearSelection()
        Else
            mController.AddToSelection(iSelection, False)
        End If
    End Sub

    ''' <summary>
    ''' Set only by OnDialogOK, so it is Nothing after Cancel, after closing the window directly, or
    ''' before the dialog has been confirmed.
    ''' </summary>
    Public ReadOnly Property ReturnSelection() As SelUISelection
        Get
            Return mReturnSelection
        End Get
    End Property

    ''' <summary>
    ''' Init only sets texts, tooltips and icons here; anything that needs the controller waits
    ''' until Load, since Controller is assigned after construction.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub

    ''' <summary>
    ''' All controller-dependent setup is deferred to Load, so Controller must be assigned before
    ''' the form is shown.
    ''' </summary>
    Private Sub SelUIDialogForm_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.InitFromController()
    End Sub

    ''' <summary>
    ''' On the first activation only, puts focus on the current tool; later activations, such as
    ''' returning from the settings or save dialogs, keep the focus where it was.
    ''' </summary>
    Private Sub SelUIDialogForm_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' A Static local in an instance method lives as long as the form instance, so the focus
        ' logic runs once per form and not once per showing.
        Static doFocus As Boolean = True
        If doFocus Then
            Dim tCurrentTool As SelUIToolType = mController.CurrentTool.ToolType
            If tCurrentTool = SelUIToolType.SingleValues Then
                Me.mToolSingleValues.FocusDataView()
            End If
            Me.GetCurrentToolControl().Focus()
            doFocus = False
        End If
    End Sub

    ''' <summary>
    ''' Layout code sets mProgrammaticResize while it changes the width; only resizes made by the
    ''' user reach OnUserFormResize.
    ''' </summary>
    Private Sub SelUIDialogForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If mProgrammaticResize Then Exit Sub
        OnUserFormResize()
    End Sub

    Private Sub cmbTools_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTools.SelectedIndexChanged
        OnToolChanged()
    End Sub

    ''' <summary>
    ''' The combo box items are the SelUITool objects added in AddTools, so the selected item can be
    ''' handed straight to the controller.
    ''' </summary>
    Private Sub OnToolChanged()
        Dim lSelectedTool As SelUITool = DirectCast(Me.cmbTools.SelectedItem, SelUITool)

        mController.CurrentTool = lSelectedTool
    End Sub

    ''' <summary>
    ''' Keeps the left/right split proportion when the user resizes the form: the ratio is taken
    ''' from the current panel widths and applied to the new form width less 8.
    ''' </summary>
    Private Sub OnUserFormResize()
        Dim lPnlAreaTopLeft As Int32 = Me.pnlAreaTopLeft.Width
        Dim lPnlAreaTopRight As Int32 = Me.pnlAreaTopRight.Width
        Dim lPnlAreaTopTotal As Int32 = lPnlAreaTopLeft + lPnlAreaTopRight
        ' Example: left 290 and right 300 give a ratio of 290/590, about 0.4915; a form width of
        ' 800 then gives a left width of (800 - 8) * 0.4915, about 389.
        mLastLeftRightRatio = CDbl(lPnlAreaTopLeft) / CDbl(lPnlAreaTopTotal)
        ' The computed width must fit an Int16 for Convert.ToInt16 to accept it.
        HRealignFromNewLeftWidth(Convert.ToInt16((Me.Width - 8) * mLastLeftRightRatio))
    End Sub

    ''' <summary>
    ''' A splitter drag begins here; MouseMove resizes only while this flag is set, and the 3D
    ''' border shows that the drag is active.
    ''' </summary>
    Private Sub splSplitter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseDown
        mSplitterMove = True
        splSplitter.BorderStyle = BorderStyle.Fixed3D
    End Sub

    Private Sub splSplitter_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseUp
        mSplitterMove = False
        splSplitter.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' e.X is relative to the splitter, so a nonzero X is the horizontal distance the pointer moved
    ''' since the splitter was last placed.
    ''' </summary>
    Private Sub splSplitter_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles splSplitter.MouseMove
        If mSplitterMove Then
            ' Skipping X = 0 avoids a needless relayout when the pointer moved only vertically.
            If e.X <> 0 Then
                OnSplitterMove(e.X)
            End If
        End If
    End Sub

    ''' <summary>
    ''' A positive value widens the left panel and a negative one narrows it; the right panel
    ''' absorbs the difference in HRealignFromNewLeftWidth.
    ''' </summary>
    Private Sub OnSplitterMove(ByVal pMove As Int32)
        HRealignFromNewLeftWidth(pnlAreaTopLeft.Width + pMove)
    End Sub

#Region "Bottom Area: Dialog Box Buttons"


    Private Sub btnToggleMoreLess_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnToggleMoreLess.Click
        OnToggleMoreLess()
    End Sub

    ''' <summary>
    ''' The full layout runs again on each toggle, so panel widths, minimum size and toolbar
    ''' placement all follow the new state.
    ''' </summary>
    Private Sub OnToggleMoreLess()
        mExpanded = Not mExpanded
        DoInitialLayout()
    End Sub

    ''' <summary>
    ''' The help target is opened through the shell, which shows it with whatever handler the system
    ''' registers for it.
    ''' </summary>
    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        'no Exception if not connected
        If Communication.CommunicationFactory.Connected Then
            System.Diagnostics.Process.Start(api.SELHelp.GetHelpForSelectorForm())
        End If
    End Sub
#End Region

#Region "'Add To Selection'"


    Private Sub btnAddToSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddToSel.Click
        OnAddToSelection()
    End Sub
    Private Sub picAddToSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picAddToSel.Click
        OnAddToSelection()
    End Sub

    ''' <summary>
    ''' Takes whatever the current tool reports as its selection; pReplaceExisting = True lets the
    ''' controller replace the existing selection instead of appending to it.
    ''' </summary>
    Private Sub OnAddToSelection(Optional ByVal pReplaceExisting As Boolean = False)
        Dim lCurrentToolControl As SelUICtrlToolBase
        Dim lItems As SelUISelection

        lCurrentToolControl = GetCurrentToolControl()
        lItems = lCurrentToolControl.GetCurrentSelection
        ' A tool with nothing chosen returns Nothing, and then the selection is left untouched.
        If Not lItems Is Nothing Then
            mController.AddToSelection(lItems, pReplaceExisting)
        End If
    End Sub
#End Region

#Region "'Remove From Selection'"

    Private Sub picDelFromSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picDelFromSel.Click
        OnRemoveFromSelection()
    End Sub
    Private Sub btnDelFromSel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelFromSel.Click
        OnRemoveFromSelection()
    End Sub

    ''' <summary>
    ''' Removes the items highlighted in the selection view; drops onto a tool and double-clicks in
    ''' the selection view also come here.
    ''' </summary>
    Private Sub OnRemoveFromSelection()
        mController.RemoveFromSelection(mSelectionView.SelectedItems)
    End Sub

#End Region

#Region "BottomRight 'OK'"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        OnDialogOK()
    End Sub

    ''' <summary>
    ''' Order matters: the form closes first, then the collapsed-mode add, the history update and
    ''' the cache clear run, and the return value is read last so that it includes the add.
    ''' </summary>
    Private Sub OnDialogOK()

        Me.Close()  'Close first in order for OnAddToSelection to have the right CurrentTool
        'if Selection is collaped, last editing action can be a Removal => then do NOT add to selection
        If Not mExpanded Then
            OnAddToSelection(True)
        End If

        UpdateHistory()
        ClearAllCache()

        ' The controller's selection object is returned directly, so the caller sees whatever that
        ' object holds.
        mReturnSelection = mController.Selection
    End Sub

    ''' <summary>
    ''' Clears the shared data cache, so the next opening of a selector loads its data again.
    ''' </summary>
    Private Sub ClearAllCache()
        SELDataCache.ClearCache()
    End Sub

    ''' <summary>
    ''' Collapsed mode has no visible selection panel, so a double-click there confirms the dialog
    ''' with the clicked item; expanded mode only appends the item.
    ''' </summary>
    Private Sub OnSelectionItemDoubleClickedInTool()
        If mExpanded Then
            OnAddToSelection(False)
        Else
            OnDialogOK()
        End If
    End Sub

    ''' <summary>
    ''' Empties the History tool's record of used value sets and its cache before reloading, so it
    ''' shows freshly loaded history.
    ''' </summary>
    Private Sub OnHistoryInvalidated()
        If Not mToolHistory Is Nothing Then
            mToolHistory.Controller.UsedValueSets.Clear()
            mToolHistory.Controller.ClearCache()
            mToolHistory.Controller.UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' Called after the settings dialog returns OK; the cache is cleared before the attributes are
    ''' updated so that the reload uses the new attribute settings.
    ''' </summary>
    Private Sub OnAttributesChanged()
        If Not mToolSingleValues Is Nothing Then
            mToolSingleValues.Controller.ClearCache()
            mToolSingleValues.UpdateAttributes()
            mToolSingleValues.Controller.UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' Clears the cache before reloading so that UpdateData fetches the current favorites.
    ''' </summary>
    Private Sub OnFavoritesInvalidated()
        If Not mToolFavorites Is Nothing Then
            mToolFavorites.Controller.ClearCache()
            mToolFavorites.Controller.UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' Every branch, including Case Else, switches to the SingleValues tool; the switch raises
    ''' CurrentToolChanged, which shows that tool.
    ''' </summary>
    Private Sub OnChangeToNextTool(ByVal pToolType As SelUIToolType)
        Select Case pToolType
            Case SelUIToolType.Favorites
                Controller.CurrentTool = Controller.Tools(SelUIToolType.SingleValues)
            Case SelUIToolType.History
                Controller.CurrentTool = Controller.Tools(SelUIToolType.SingleValues)
            Case Else
                Controller.CurrentTool = Controller.Tools(SelUIToolType.SingleValues)
        End Select
    End Sub

#End Region


#Region "BottomRight 'Cancel' "

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OnDialogCancel()
    End Sub

    ''' <summary>
    ''' Clearing after Close means ReturnSelection reads Nothing once the dialog has closed,
    ''' whatever the selection held.
    ''' </summary>
    Private Sub OnDialogCancel()

        Me.Close()
        mReturnSelection = Nothing    'emulating .NET Dialog when Dialog is Cancelled
    End Sub

#End Region

#End Region

#Region "Top Area"

#Region "Settings"
    Private Sub tbiSettings_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSettings.Click
        OnInvokeSettings()
    End Sub

    ''' <summary>
    ''' The settings dialog is created once and reused; it gets the current context each time so
    ''' that it edits the live selection object.
    ''' </summary>
    Private Sub OnInvokeSettings()
        Dim invokeSettingsResult As DialogResult = DialogResult.Cancel
        'create new FormSettingsDialog 
        If mFormSettings Is Nothing Then
            ' Kept in a WithEvents field, so the same instance is reopened on later clicks.
            mFormSettings = New SelUIFormSettingsDialog()
        End If
        mFormSettings.SelectorContext = Controller.Context
        ' Shown modally, so the code below runs only after the user has closed the settings
        ' dialog.
        invokeSettingsResult = mFormSettings.ShowDialog()
        'the personal settings were changed                     
        If (invokeSettingsResult = DialogResult.OK) Then
            ' On OK the display mode is reset from the presentation type stored in the user
            ' settings, replacing any mode chosen on the toolbar.
            ChangeDisplayMode(SelUIUtil.ToUIDisplayMode(Controller.Context.SelectionObject.UserSetPresentationType))
            OnAttributesChanged()
        End If

    End Sub
#End Region

#Region "DisplayMode"

    ' change display mode on toolbar click
    Private Sub tbiDisplayDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplayDefault.Click
        ChangeDisplayMode(SelUIDisplayMode.Default)
    End Sub
    Private Sub tbiDisplayText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplayText.Click
        ChangeDisplayMode(SelUIDisplayMode.Text)
    End Sub
    Private Sub tbiDisplayKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplayKey.Click
        ChangeDisplayMode(SelUIDisplayMode.Key)
    End Sub
    Private Sub tbiDisplayTextKey_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplayTextKey.Click
        ChangeDisplayMode(SelUIDisplayMode.TextKey)
    End Sub
    Private Sub tbiDisplayKeyText_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplayKeyText.Click
        ChangeDisplayMode(SelUIDisplayMode.KeyText)
    End Sub

#End Region

#Region "SingleItem Operations in Selection in right bottom"


#Region "Save Selection"

    Private Sub tbiSelSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelSave.Click
        OnSelectionSave()
    End Sub
    ''' <summary>
    ''' Offers the current favorites to the save dialog; a cancelled dialog (Nothing) or a result
    ''' without a Value leaves the favorites unchanged.
    ''' </summary>
    Private Sub OnSelectionSave()
        If mSaveSelDialog Is Nothing Then
            mSaveSelDialog = New SelUIFormSaveSelection
        End If
        Dim lFavorites As SelUIKeyTextValueList = mController.GetFavoritesList
        Dim saveSelResult As SelUISaveSelectionResult = mSaveSelDialog.Run(lFavorites)
        ' Only a result with both the result object and its Value present goes on to
        ' SaveSelectionAsFavorite.
        If Not saveSelResult Is Nothing Then
            If saveSelResult.Value Is Nothing Then
                Exit Sub
            End If
            mController.SaveSelectionAsFavorite(mController.Selection, saveSelResult)
        End If
    End Sub
#End Region

#Region "Set Variable Offset"

    Private Sub tbiSelOffset_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelOffset.Click
        OnVariableOffset()
    End Sub
    ''' <summary>
    ''' A variable offset applies to one item only, so the action does nothing unless exactly one
    ''' selection item is highlighted.
    ''' </summary>
    Private Sub OnVariableOffset()
        Dim lItems As SelUISelection = mSelectionView.SelectedItems
        If lItems Is Nothing OrElse lItems.Count <> 1 Then
            Exit Sub
        End If
        mController.SelectVariableOffset(lItems.Item(0))
    End Sub
#End Region

#Region "Move up/top down/bottom"

    Private Sub tbiSelMoveUp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelMoveUp.Click
        OnSelectionItemMove(SelUIItemMove.Up)
    End Sub
    Private Sub tbiSelMoveDown_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelMoveDown.Click
        OnSelectionItemMove(SelUIItemMove.Down)
    End Sub
    Private Sub tbiSelMoveTop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelMoveTop.Click
        OnSelectionItemMove(SelUIItemMove.Top)
    End Sub
    Private Sub tbiSelMoveBottom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelMoveBottom.Click
        OnSelectionItemMove(SelUIItemMove.Bottom)
    End Sub

    ''' <summary>
    ''' Moves need exactly one highlighted item; iNoOfPositions defaults to 1 for toolbar clicks,
    ''' while drag rearranges pass the distance dragged.
    ''' </summary>
    Private Sub OnSelectionItemMove(ByVal pMove As SelUIItemMove, Optional ByVal iNoOfPositions As Int32 = 1)
        Dim lItems As SelUISelection = mSelectionView.SelectedItems
        If lItems Is Nothing OrElse lItems.Count <> 1 Then
            Exit Sub
        End If
        mController.MoveSelectionItem(lItems.Item(0), pMove, iNoOfPositions)
    End Sub
#End Region

#Region "Include Exclude"

    Private Sub tbiSelInclude_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelInclude.Click
        OnIncludeExclude(False)
    End Sub
    Private Sub tbiSelExclude_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiSelExclude.Click
        OnIncludeExclude(True)
    End Sub
    ''' <summary>
    ''' pExclude = True marks the highlighted items as excluded and False includes them again; the
    ''' buttons are refreshed afterwards because their enabled state depends on each item's flag.
    ''' </summary>
    Private Sub OnIncludeExclude(ByVal pExclude As Boolean)
        Dim lItems As SelUISelection = mSelectionView.SelectedItems
        If lItems Is Nothing OrElse lItems.Count = 0 Then
            Exit Sub
        End If
        mController.IncludeExcludeSelectionItems(lItems, pExclude)
        ' Called directly because the controller's SelectionChanged handler is not relied on to
        ' refresh the buttons for this change.
        OnSelectedSelectionItemsChanged()
    End Sub

#End Region

#Region "SelectionDisplay Control"

    ''' <summary>
    ''' Cycles through the display modes by numeric value: KeyText is treated as the last and wraps
    ''' to Default; any other mode steps to the next enum value.
    ''' </summary>
    Private Sub tbiDisplay_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbiDisplay.Click
        If mController.DisplayMode = SelUIDisplayMode.KeyText Then
            ChangeDisplayMode(SelUIDisplayMode.Default)
        Else
            ChangeDisplayMode(CType(CInt(mController.DisplayMode) + 1, SelUIDisplayMode))
        End If
    End Sub

    ''' <summary>
    ''' Items dragged from a tool onto the selection view are added from the current tool's own
    ''' selection, not from the drag payload.
    ''' </summary>
    Private Sub mSelectionView_ItemsDragDropped() Handles mSelectionView.ItemsDragDropped
        OnAddToSelection()
    End Sub
    Private Sub mSelectionView_ItemsRearranged(ByVal iMove As SelUIItemMove, ByVal iNoOfPositions As Integer) Handles mSelectionView.ItemsRearranged
        OnSelectionItemMove(iMove, iNoOfPositions)
    End Sub
    ''' <summary>
    ''' Dropping onto any tool control removes the selection view's highlighted items, which is how
    ''' items are dragged out of the selection.
    ''' </summary>
    Private Sub mToolFavorites_ItemsDragDropped() Handles mToolFavorites.ItemsDragDropped
        OnRemoveFromSelection()
    End Sub

    Private Sub mToolHistory_ItemsDragDropped() Handles mToolHistory.ItemsDragDropped
        OnRemoveFromSelection()
    End Sub

    Private Sub mToolRanges_ItemsDragDropped() Handles mToolRanges.ItemsDragDropped
        OnRemoveFromSelection()
    End Sub

    Private Sub mToolSingleValues_ItemsDragDropped() Handles mToolSingleValues.ItemsDragDropped
        OnRemoveFromSelection()
    End Sub

    Private Sub mToolVariables_ItemsDragDropped() Handles mToolVariables.ItemsDragDropped
        OnRemoveFromSelection()
    End Sub
    ''' <summary>
    ''' Double-clicking in the selection view removes the highlighted items, just as double-clicking
    ''' in a tool adds them.
    ''' </summary>
    Private Sub mSelectionView_SelectedItemsDoubleClicked() Handles mSelectionView.SelectedItemsDoubleClicked
        OnRemoveFromSelection()
    End Sub


#Region "SelectionControl Button States"

    'disable/enable selection modification buttons
    Private Sub mSelectionView_SelectedItemsChanged() Handles mSelectionView.SelectedItemsChanged
        OnSelectedSelectionItemsChanged()
    End Sub

#End Region

#End Region


#End Region

#End Region


    ''' <summary>
    ''' True when the selection already holds the same item with the opposite include/exclude flag,
    ''' found by comparing a flipped clone; the original item is not changed.
    ''' </summary>
    Private Function DoubleEntryPossible(ByVal iSelItem As ISelUISelectionItem, ByVal iSelItems As ISelUISelection) As Boolean

        Dim lCloneSelItem As ISelUISelectionItem = iSelItem.Clone

        ' Example: for an included item X, the clone becomes excluded X, and the result is True
        ' only if excluded X is already in iSelItems.
        lCloneSelItem.IsExcluded = Not lCloneSelItem.IsExcluded

        If iSelItems.Contains(lCloneSelItem) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns False only for the UpperCeiling and LowerCeiling operators, and True for every other
    ''' operator type.
    ''' </summary>
    Private Function IsOtherRange(ByVal lSelItem As ISelUISelectionItem) As Boolean
        If (lSelItem.OperatorType = SELTOperatorType.UpperCeiling OrElse lSelItem.OperatorType = SELTOperatorType.LowerCeiling) Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Recomputes the enabled and visible state of every selection-editing button from the
    ''' highlighted items and the whole selection; it runs on load, on selection changes and after
    ''' include/exclude.
    ''' </summary>
    Private Sub OnSelectedSelectionItemsChanged()
        Dim lSelItems As SelUISelection = mSelectionView.SelectedItems

        'presence of item in selection control
        Dim selectionContainsItems As Boolean
        'presence of item in list of selected item or items of selected items
        Dim selectedContainsItems As Boolean

        Dim selectedContainsSingleItem As Boolean

        Dim selectionControlContainsItems As Boolean

        Dim lSelItem As ISelUISelectionItem
        'double entry check
        Dim isDoubleEntryPossible As Boolean

        Dim checkButtonState As Boolean = False

        ' Remove needs at least one highlighted item; the four move buttons below need exactly
        ' one.
        btnDelFromSel.Enabled = (Not (lSelItems Is Nothing) AndAlso lSelItems.Count > 0)

        selectedContainsSingleItem = (Not (lSelItems Is Nothing) AndAlso lSelItems.Count = 1)

        tbiSelMoveUp.Enabled = selectedContainsSingleItem
        tbiSelMoveDown.Enabled = selectedContainsSingleItem
        tbiSelMoveTop.Enabled = selectedContainsSingleItem
        tbiSelMoveBottom.Enabled = selectedContainsSingleItem


        ' Save, offset and settings are shown or hidden by the selection object's permissions; the
        ' code further down only decides whether they are enabled.
        tbiSelSave.Visible = Controller.Context.SelectionObject.AllowFavourites

        tbiSelOffset.Visible = Controller.Context.SelectionObject.AllowVariables

        tbiSettings.Visible = Controller.Context.SelectionObject.AllowSettings

        selectedContainsItems = False
        selectionContainsItems = False
        ' With items highlighted, Save is enabled; with none highlighted, Save depends on whether
        ' the whole selection is non-empty.
        If Not (lSelItems Is Nothing) AndAlso lSelItems.Count > 0 Then
            selectionControlContainsItems = True
            If lSelItems.Count = 1 Then
                lSelItem = lSelItems.Item(0)
                ' The offset button can be enabled only for a single highlighted item, and only
                ' when SelUIUtil.IsOffsetAllowed accepts it.
                checkButtonState = SelUIUtil.IsOffsetAllowed(lSelItem, Controller.Context.SelectionObject, Controller.UpdateVariablesIfNeeded)
            End If

            ' Each item sets at most one of the two flags, so a mixed selection can enable Include
            ' and Exclude together.
            For Each lSelItem In lSelItems
                ' Items with the UpperCeiling or LowerCeiling operator are skipped and affect
                ' neither the Include nor the Exclude button.
                If Not IsOtherRange(lSelItem) Then Continue For
                ' Include is offered for excluded items, and for items whose opposite-flag twin is
                ' already in the selection; every other item offers Exclude.
                If (lSelItem.IsExcluded) OrElse DoubleEntryPossible(lSelItem, mController.Selection) Then
                    selectedContainsItems = True
                Else
                    selectionContainsItems = True
                End If
            Next
        Else
            ' With nothing highlighted, Include and Exclude stay disabled and only Save can be
            ' enabled.
            selectionControlContainsItems = (Not (mController.Selection Is Nothing) AndAlso mController.Selection.Count > 0)
        End If
        tbiSelSave.Enabled = selectionControlContainsItems
        tbiSelInclude.Enabled = selectedContainsItems
        tbiSelExclude.Enabled = selectionContainsItems
        tbiSelOffset.Enabled = checkButtonState
    End Sub

    ''' <summary>
    ''' Copies the top panels' horizontal geometry to the middle panels so that both rows split at
    ''' the same x; pRealignContainer also aligns the outer middle container with the top one.
    ''' </summary>
    Private Sub HCascadePanelRealignFromTop(ByVal pRealignContainer As Boolean)
        Me.pnlAreaMiddleLeft.Left = pnlAreaTopLeft.Left
        Me.pnlAreaMiddleLeft.Width = pnlAreaTopLeft.Width
        Me.pnlAreaMiddleRight.Left = pnlAreaTopRight.Left
        Me.pnlAreaMiddleRight.Width = pnlAreaTopRight.Width

        ' Splitter and resize moves leave the outer containers alone and realign only the inner
        ' panels.
        If Not pRealignContainer Then Exit Sub

        Me.pnlAreaMiddle.Left = pnlAreaTop.Left
        Me.pnlAreaMiddle.Width = pnlAreaTop.Width
    End Sub

    ''' <summary>
    ''' Sets the left width and gives the right panel the rest of the form width, less 8 plus 2
    ''' pixels; for example, form 800 and left 389 give a right width of 401.
    ''' </summary>
    Private Sub HRealignFromNewLeftWidth(ByVal pNewLeftWidth As Int32)
        'it is assumed that pnlAreaTopLeft has not aready been changed
        pnlAreaTopLeft.Width = pNewLeftWidth
        pnlAreaTopRight.Left = pnlAreaTopLeft.Width
        ' Derived from the form width rather than the old right width, so any rounding from the
        ' ratio in OnUserFormResize does not build up.
        pnlAreaTopRight.Width = Me.Width - pnlAreaTopLeft.Width - 8 - 2
        HCascadePanelRealignFromTop(False)
    End Sub

    ''' <summary>
    ''' Order matters: tool controls must exist before the current tool is shown and before
    ''' ChangeDisplayMode loops over them, and the expansion flag must be set before DoInitialLayout
    ''' uses it.
    ''' </summary>
    Private Sub InitFromController()
        AddTools()
        ShowCurrentTool()
        InitExpansion()
        InitDisplayMode()
        InitButtonStates()
        DoInitialLayout()
        InitHelp()
    End Sub

    ''' <summary>
    ''' Points F1 help for this form at the same target the Help button opens, using the index view.
    ''' </summary>
    Private Sub InitHelp()
        hlpSelDialogForm.HelpNamespace = SELHelp.GetHelpForSelectorForm()
        hlpSelDialogForm.SetHelpNavigator(Me, HelpNavigator.Index)
    End Sub

    ''' <summary>
    ''' Sets the controller-independent look: panel borders, localized texts and tooltips, and
    ''' toolbar icons from the shared image list.
    ''' </summary>
    Private Sub Init()

        ' Only the borders are removed; the panels keep their designer positions until
        ' DoInitialLayout sizes them.
        DisablePanelLayoutProps(pnlAreaTop)
        DisablePanelLayoutProps(pnlAreaTopLeft)
        DisablePanelLayoutProps(pnlAreaTopRight)
        DisablePanelLayoutProps(pnlAreaMiddle)
        DisablePanelLayoutProps(pnlAreaBottom)
        DisablePanelLayoutProps(pnlAreaMiddleLeft)
        DisablePanelLayoutProps(pnlAreaMiddleRight)
        DisablePanelLayoutProps(pnlAreaVBar)
        DisablePanelLayoutProps(pnlAreaSelHeader)
        DisablePanelLayoutProps(pnlAreaSelFooter)

        lblSelection.Text = SELTexts.Selection

        btnOK.Text = SELTexts.Ok
        btnCancel.Text = SELTexts.Cancel
        btnHelp.Text = SELTexts.Help
        lblSelectTool.Text = SELTexts.Show
        lblChangeOrder.Text = SELTexts.ChangeOrder

        ttDialog.SetToolTip(btnOK, SELTexts.OkToolTip)
        ttDialog.SetToolTip(btnCancel, SELTexts.CancelToolTip)
        ttDialog.SetToolTip(btnHelp, SELTexts.HelpToolTip)

        btnAddToSel.Text = String.Empty
        ' Icons are picked by fixed index from the shared small image list, so they depend on that
        ' list keeping its order.
        picAddToSel.Image = common.BExSharedImageList.SmallImageList.Images(20)
        btnDelFromSel.Text = String.Empty
        picDelFromSel.Image = common.BExSharedImageList.SmallImageList.Images(19)

        tbiDisplay.Tooltip = SELTexts.DisplayKeyText
        tbiDisplay.ImageList = common.BExSharedImageList.SmallImageList
        tbiDisplay.ImageIndex = 30


        tbiSettings.Tooltip = SELTexts.SettingsToolTip
        tbiSettings.ImageList = common.BExSharedImageList.SmallImageList
        tbiSettings.ImageIndex = 11

        tbiSelSave.Tooltip = SELTexts.SaveSelectionToolTip
        tbiSelSave.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelSave.ImageIndex = 124
        tbiSelOffset.Tooltip = SELTexts.SetVariableOffsetToolTip
        tbiSelOffset.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelOffset.ImageIndex = 271
        tbiSelMoveUp.Tooltip = SELTexts.UpToolTip
        tbiSelMoveUp.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelMoveUp.ImageIndex = 22
        tbiSelMoveDown.Tooltip = SELTexts.DownToolTip
        tbiSelMoveDown.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelMoveDown.ImageIndex = 18
        tbiSelMoveTop.Tooltip = SELTexts.TopToolTip
        tbiSelMoveTop.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelMoveTop.ImageIndex = 21
        tbiSelMoveBottom.Tooltip = SELTexts.BottomToolTip
        tbiSelMoveBottom.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelMoveBottom.ImageIndex = 17
        tbiSelInclude.Tooltip = SELTexts.IncludeInSelection
        tbiSelInclude.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelInclude.ImageIndex = 270
        tbiSelExclude.Tooltip = SELTexts.ExcludeFromSelection
        tbiSelExclude.ImageList = common.BExSharedImageList.SmallImageList
        tbiSelExclude.ImageIndex = 269


    End Sub

    ''' <summary>
    ''' Lays out the form for the current mExpanded state: sizes the top panels, fits the form to
    ''' them, places the selection header parts, updates the toggle text and moves the display
    ''' toolbar between the top panels.
    ''' </summary>
    Private Sub DoInitialLayout()
        Dim lAnchIni As AnchorStyles = pnlAreaTop.Anchor
        Dim lAnchIniTopLeft As AnchorStyles = pnlAreaTopLeft.Anchor
        Dim lAnchIniTopRight As AnchorStyles = pnlAreaTopRight.Anchor
        Dim lAnchIniMiddleLeft As AnchorStyles = pnlAreaMiddleLeft.Anchor
        Dim lAnchIniMiddleRight As AnchorStyles = pnlAreaMiddleRight.Anchor
        Dim lAnchIniMiddle As AnchorStyles = pnlAreaMiddle.Anchor

        ' Anchors are set to Top|Left while widths change, so that the panels do not stretch with
        ' the form, and restored afterwards.
        mProgrammaticResize = True
        pnlAreaTop.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlAreaMiddle.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlAreaTopLeft.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlAreaMiddleLeft.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlAreaTopRight.Anchor = AnchorStyles.Top Or AnchorStyles.Left
        pnlAreaMiddleRight.Anchor = AnchorStyles.Top Or AnchorStyles.Left

        ' Example: an OK button 90 px wide gives CInt(290 * 90 / 72) = 362, as CInt rounds 362.5
        ' to the even value, and CInt(300 * 90 / 72) = 375.
        If mExpanded Then
            ' Expanded: 290 + 300 = 590 px of panels, and the form width becomes 590 + 8 =
            ' 598. Collapsed: 350 (at the designer's font) + 0, giving a form width of 358.
            ' Both scaled as the form scaled its controls (see below).
            pnlAreaTopLeft.Width = CInt(290 * btnOK.Width / 72)
            ' The minimum sizes below are fixed pixel values and are not scaled.
            pnlAreaTopRight.Width = CInt(300 * btnOK.Width / 72)
            Me.MinimumSize = New Size(595, 350)
        Else
            ' 350 as the form scaled its controls to its font on loading (the OK button is 72
            ' wide in the designer): unscaled, its scaled buttons started left of its edge.
            pnlAreaTopLeft.Width = CInt(350 * btnOK.Width / 72)
            ' Collapsing sets the right panel to zero width instead of hiding it, so the same
            ' alignment code serves both states.
            pnlAreaTopRight.Width = 0
            Me.MinimumSize = New Size(350, 350)
        End If
        ' The right panel starts where the left one ends, and the outer top panel spans both.
        pnlAreaTopRight.Left = pnlAreaTopLeft.Left + pnlAreaTopLeft.Width
        'as else change of order of settings of width, left and anchor properties
        'of dynmamically moved controlls resizes form => not wanted
        pnlAreaTop.Width = pnlAreaTopRight.Left + pnlAreaTopRight.Width
        HCascadePanelRealignFromTop(True)
        ' Setting Me.Width raises Resize, which mProgrammaticResize suppresses here.
        Me.Width = pnlAreaTop.Width + 8
        If mExpanded Then
            ' Under Mono the Selection panel's anchored children, shrunk to 0 px with the collapsed
            ' panel, keep that as their distance to its right edge: they end 4 px before it again,
            ' and Change Order 4 px into the toolbar beside it, as in the designer.
            Dim lMargin As Int32 = CInt(4 * btnOK.Width / 72)
            ' The header, selection view and footer all get the same width, ending lMargin before
            ' the right panel's edge.
            Dim lSelWidth As Int32 = pnlAreaMiddleRight.Width - pnlAreaSelHeader.Left - lMargin
            pnlAreaSelHeader.Width = lSelWidth
            mSelectionView.Width = lSelWidth
            pnlAreaSelFooter.Width = lSelWidth
            ' Widened to reach lMargin past the left edge of tbMoveDown, which keeps the label's
            ' designer overlap at the current scale.
            lblChangeOrder.Width = tbMoveDown.Left - lblChangeOrder.Left + lMargin
        End If

        ' Restored anchors let later user resizes stretch the panels as the designer set them up.
        pnlAreaTop.Anchor = lAnchIni
        pnlAreaTopLeft.Anchor = lAnchIniTopLeft
        pnlAreaTopRight.Anchor = lAnchIniTopRight
        pnlAreaMiddleLeft.Anchor = lAnchIniMiddleLeft
        pnlAreaMiddleRight.Anchor = lAnchIniMiddleRight
        pnlAreaMiddle.Anchor = lAnchIniMiddle

        ' Resize handling is turned back on only after the anchors are restored, so a user resize
        ' sees the final layout.
        mProgrammaticResize = False

        'change the display of the 'more/less'button            

        If mExpanded Then
            ' The arrows point the way the dialog will change when clicked: << collapses and >>
            ' expands.
            btnToggleMoreLess.Text = "<< " & SELTexts.Less
        Else
            btnToggleMoreLess.Text = SELTexts.More & " >>"
        End If

        ' if single selection values only then inc/excl not available
        If (mController.AllowExclude) Then
            ' When exclusion is allowed, the selection toolbar is right-aligned within the header;
            ' otherwise it is placed 28 px from the header's right edge.
            tbiSelInclude.Visible = True
            tbiSelExclude.Visible = True
            tbSelection.Left = pnlAreaSelHeader.Width - tbSelection.Width
        Else
            tbiSelInclude.Visible = False
            tbiSelExclude.Visible = False
            tbSelection.Left = pnlAreaSelHeader.Width - 28
        End If

        ' The display-mode toolbar must stay visible, so while collapsed it moves into the left
        ' top panel, and moves back when expanded; it moves only when it sits in the other panel.
        If Not mExpanded Then
            If pnlAreaTopRight.Controls.Contains(tbDisplay) Then
                tbDisplay.Anchor = AnchorStyles.None
                pnlAreaTopRight.Controls.Remove(tbDisplay)
                pnlAreaTopLeft.Controls.Add(tbDisplay)

                ' Placed flush with the right edge of the left panel and anchored right, so it
                ' follows that edge on resize.
                tbDisplay.Location = New Point(pnlAreaTopLeft.Width - tbDisplay.Width, 3)
                tbDisplay.Anchor = AnchorStyles.Top Or AnchorStyles.Right
                tbDisplay.BringToFront()
                ' The tools combo box fills the space between its label and the toolbar, leaving a
                ' 6 px gap.
                cmbTools.Width = tbDisplay.Left - (lblSelectTool.Left + lblSelectTool.Width) - 6
            End If
        Else
            If pnlAreaTopLeft.Controls.Contains(tbDisplay) Then
                tbDisplay.Anchor = AnchorStyles.None
                pnlAreaTopLeft.Controls.Remove(tbDisplay)
                pnlAreaTopRight.Controls.Add(tbDisplay)

                ' Back in the right panel it returns to x = 42, and the combo box again extends to
                ' the left panel's edge.
                tbDisplay.Location = New Point(42, 3)
                tbDisplay.Anchor = AnchorStyles.Top Or AnchorStyles.Left
                tbDisplay.BringToFront()
                cmbTools.Width = pnlAreaTopLeft.Width - (lblSelectTool.Left + lblSelectTool.Width)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the initial expanded state and lays out the bottom buttons right to left, each 6 px
    ''' apart; hiding the toggle button lets Help take its slot.
    ''' </summary>
    Private Sub InitExpansion()
        mExpanded = mController.InitiallyExpanded
        If mController.CanToggleExpanded Then
            btnToggleMoreLess.Visible = True
            btnToggleMoreLess.Left = pnlAreaBottom.Width - btnToggleMoreLess.Width - 2
        Else
            btnToggleMoreLess.Visible = False
            ' Example: a bottom panel width W gives a hidden toggle Left of W + 4, so Help.Left =
            ' W - HelpWidth - 2, the same right edge the visible toggle button would have had.
            btnToggleMoreLess.Left = pnlAreaBottom.Width + 6 - 2
        End If
        btnHelp.Left = btnToggleMoreLess.Left - btnHelp.Width - 6
        btnCancel.Left = btnHelp.Left - btnCancel.Width - 6
        btnOK.Left = btnCancel.Left - btnOK.Width - 6

    End Sub

    ''' <summary>
    ''' Applies the controller's stored display mode, which also sets the checked toolbar item and
    ''' the window title.
    ''' </summary>
    Private Sub InitDisplayMode()
        ChangeDisplayMode(mController.DisplayMode)
    End Sub

    Private Sub InitButtonStates()
        OnSelectedSelectionItemsChanged()
    End Sub

    ''' <summary>
    ''' Unchecks every mode item, then checks only the one for pNewMode, so exactly one appears
    ''' checked.
    ''' </summary>
    Private Sub ChangeDisplayMode(ByVal pNewMode As SelUIDisplayMode)
        Dim lButton As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Dim lTool As SelUICtrlToolBase

        tbiDisplayDefault.Checked = False
        tbiDisplayText.Checked = False
        tbiDisplayKey.Checked = False
        tbiDisplayTextKey.Checked = False
        tbiDisplayKeyText.Checked = False

        ' GetDisplayModeButton returns the Default item for any unknown mode, so this line always
        ' receives a button.
        lButton = GetDisplayModeButton(pNewMode)
        lButton.Checked = True

        mController.DisplayMode = pNewMode
        mSelectionView.DisplayMode = pNewMode

        ' mToolControls is created by AddTools, so this loop needs AddTools to have run first;
        ' InitFromController keeps that order.
        For Each lTool In Me.mToolControls
            lTool.DisplayMode = pNewMode
        Next

        ' The window title shows the selection object's technical name and text, combined in the
        ' new display mode.
        Me.Text = SELTexts.SelectorWindowTitle & " " & SelUIGlobal.DisplayText(Me.Controller.Context.SelectionObject.TechName, Me.Controller.Context.SelectionObject.DisplayText, pNewMode)

    End Sub

    ''' <summary>
    ''' Maps a display mode to its toolbar item; unknown modes fall back to the Default item.
    ''' </summary>
    Private Function GetDisplayModeButton(ByVal pMode As SelUIDisplayMode) As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem

        Select Case (pMode)
            Case SelUIDisplayMode.Default
                Return tbiDisplayDefault
            Case SelUIDisplayMode.Text
                Return tbiDisplayText
            Case SelUIDisplayMode.Key
                Return tbiDisplayKey
            Case SelUIDisplayMode.TextKey
                Return tbiDisplayTextKey
            Case SelUIDisplayMode.KeyText
                Return tbiDisplayKeyText
            Case Else
                Return tbiDisplayDefault
        End Select

    End Function

    ''' <summary>
    ''' Only the border style is reset; the other layout properties of the panel are left unchanged.
    ''' </summary>
    Private Sub DisablePanelLayoutProps(ByVal pPanel As Panel)
        pPanel.BorderStyle = BorderStyle.None
    End Sub

#Region "Tools Handling"

    ''' <summary>
    ''' Rebuilds the tool list: one control per tool the controller lists, each with its own
    ''' controller sharing the dialog's context, all docked in the same panel.
    ''' </summary>
    Private Sub AddTools()
        Dim lTool As SelUITool

        ' Clearing first lets the combo box list only the tools from this controller.
        Me.cmbTools.Items.Clear()
        Me.mToolControls = New Microsoft.VisualBasic.Collection

        ' If two tools share a type, the field keeps the later control while both stay in
        ' mToolControls and in the panel.
        For Each lTool In mController.Tools
            Me.cmbTools.Items.Add(lTool)
            ' Tool types without a Case here are listed in the combo box but get no control.
            Select Case lTool.ToolType
                Case SelUIToolType.SingleValues
                    mToolSingleValues = New SelUICtrlToolSingleValues
                    mToolSingleValues.Controller = New SelUIToolSingleValuesController(lTool, Me.mController.Context)
                    Me.mToolControls.Add(mToolSingleValues)
                    AddToolCtrlToContainer(mToolSingleValues)
                Case SelUIToolType.ValueRanges
                    mToolRanges = New SelUICtrlToolRanges
                    mToolRanges.Controller = New SelUIToolRangesController(lTool, Me.mController.Context)
                    Me.mToolControls.Add(mToolRanges)
                    AddToolCtrlToContainer(mToolRanges)
                Case SelUIToolType.Favorites
                    mToolFavorites = New SelUICtrlToolPersonalSelection
                    mToolFavorites.Controller = New SelUIToolPersonalSelectionController(lTool, Me.mController.Context)
                    Me.mToolControls.Add(mToolFavorites)
                    AddToolCtrlToContainer(mToolFavorites)
                Case SelUIToolType.History
                    mToolHistory = New SelUICtrlToolPersonalSelection
                    mToolHistory.Controller = New SelUIToolPersonalSelectionController(lTool, Me.mController.Context)
                    Me.mToolControls.Add(mToolHistory)
                    AddToolCtrlToContainer(mToolHistory)
                Case SelUIToolType.Variables
                    mToolVariables = New SelUICtrlToolVariables
                    mToolVariables.Controller = New SelUIToolVariablesController(lTool, Me.mController.Context)
                    Me.mToolControls.Add(mToolVariables)
                    AddToolCtrlToContainer(mToolVariables)
            End Select
        Next lTool
    End Sub

    ''' <summary>
    ''' Every tool fills the same panel, so they overlap, and the visible one is the one last
    ''' brought to front.
    ''' </summary>
    Private Sub AddToolCtrlToContainer(ByVal pCtrlTool As Control)
        pnlAreaMiddleLeft.Controls.Add(pCtrlTool)
        pCtrlTool.Dock = DockStyle.Fill
    End Sub

    ''' <summary>
    ''' Setting SelectedItem can raise SelectedIndexChanged, which writes the same tool back to the
    ''' controller.
    ''' </summary>
    Private Sub ShowCurrentTool()
        cmbTools.SelectedItem = mController.CurrentTool

        ShowCurrentToolControl()
    End Sub

    ''' <summary>
    ''' The tool's data is refreshed each time it is shown, so switching tools reloads its content.
    ''' </summary>
    Private Sub ShowCurrentToolControl()
        GetCurrentToolControl().BringToFront()

        GetCurrentToolControl().UpdateData()
    End Sub

    ''' <summary>
    ''' Returns Nothing when AddTools made no control for the current tool's type.
    ''' </summary>
    Private Function GetCurrentToolControl() As SelUICtrlToolBase

        Select Case (mController.CurrentTool.ToolType)
            Case SelUIToolType.SingleValues
                Return mToolSingleValues
            Case SelUIToolType.ValueRanges
                Return mToolRanges
            Case SelUIToolType.Favorites
                Return mToolFavorites
            Case SelUIToolType.History
                Return mToolHistory
            Case SelUIToolType.Variables
                Return mToolVariables
            ' Unknown tool types fall back to the SingleValues control.
            Case Else
                Return mToolSingleValues
        End Select

    End Function

#End Region

    ''' <summary>
    ''' Redraws the selection view from the controller's selection and the view's own display mode.
    ''' </summary>
    Private Sub ShowCurrentSelection()
        mSelectionView.DisplaySelection(mController.Selection)
    End Sub


    ''' <summary>
    ''' Runs on OK: records the confirmed selection in the history, then any value sets used from
    ''' the Favorites and History tools; empty or missing sets are skipped.
    ''' </summary>
    Private Sub UpdateHistory()
        If Not mController.Selection Is Nothing Then
            mController.UpdateHistory(mController.Selection)
        End If

        Dim tPersonalValues As ISelPersonalValues

        ' Only tools that exist and report at least one used value set send it to the controller.
        If Not mToolFavorites Is Nothing Then
            tPersonalValues = mToolFavorites.UsedValueSets
            If Not tPersonalValues Is Nothing AndAlso tPersonalValues.Count > 0 Then
                mController.UpdateHistory(tPersonalValues)
            End If
        End If

        If Not mToolHistory Is Nothing Then
            tPersonalValues = mToolHistory.UsedValueSets
            If Not tPersonalValues Is Nothing AndAlso tPersonalValues.Count > 0 Then
                mController.UpdateHistory(tPersonalValues)
            End If
        End If

    End Sub

End Class
