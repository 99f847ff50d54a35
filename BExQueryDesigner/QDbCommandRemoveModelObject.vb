' Removes the model objects behind the selected views, records their state for undo, and reports
' objects that are still in use. ExecuteCommand hands formula-editor contexts to the DeleteToken
' command. Otherwise it orders the views with formula members first and deletes ranges and
' selection lines through their owning selection. Other elements are removed from their parent
' after an edit-access check and, for some drilldowns, a confirmation. Failed removals feed the
' where-used manager, which is offered once after the loop. Undo replays the undo buffer that
' ExecuteCommand fills through ToUndo and passes the redo buffer along; Redo replays the redo
' buffer; UpdateVisibleState derives visibility and enablement from the first view's object and
' the area type.
Option Strict On
Option Explicit On
Imports System.Collections
Imports dramevel.bi.et.common.appl

''' --------------------------------------------------------------------------------
''' <summary>
''' Command class for removing cells in the sheet area.
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandRemoveModelObject
    Inherits QDbCommandBase

    ''' <summary>
    ''' Snapshot target: ExecuteCommand writes each selection or parent here through ToUndo before
    ''' changing it, and Undo starts from its RootElement.
    ''' </summary>
    Protected pUndoBuffer As QDbUndoRedoBuffer
    ''' <summary>
    ''' Handed to the undo buffer's root during Undo and replayed by Redo from its RootElement.
    ''' </summary>
    Protected pRedoBuffer As QDbUndoRedoBuffer


    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        ' Registers the command with the delete icon and text key 182; the same key and default
        ' text Remove also title both message boxes in ExecuteCommand.
        Init("RemoveModelObject", QDgConstants.IconId.Delete, "182", "Remove")
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    ''' <param name="iName">command name</param>
    ''' <param name="iIconId">ID of the associated icon</param>
    ''' <param name="iTextKey">text pool key of the associated text</param>
    ''' <param name="iDefaultText">default text if the text does not exist in the text pool file</param>
    '''--------------------------------------------------------------------------------
    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Multiselection matches ExecuteCommand, which processes every view of the context in one
        ' run.
        pMultiselectType = QDeMultiselect.Multiselect
        pIsContextDependent = True
        pContextChangedForce = True
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' constructs the command.
    ''' </summary>
    ''' <param name="iApplicationData">The application data.</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' copy constructor
    ''' </summary>
    ''' <param name="iCommand">instance used for copy</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' executes the command for the current cell or the cell selection.
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lParentElement As QDbElement
        Dim lResult As Boolean
        Dim lElement As QDbElement = Nothing
        Dim lView As IQDView
        Dim lElementsList As ArrayList
        Dim lWhereUsedInfo As QDbWhereUsedInfo = Nothing
        Dim lWhereUsedCollect As QDcWhereUsedInfo
        Dim lTokenCommand As QDbCommandDeleteToken
        Dim lDoDisplay As Boolean
        Dim lDeleteStarted As Boolean
        Dim lWhereUsedStarted As Boolean
        Dim lNextRefershObject As IQDDisplayable

        lNextRefershObject = Nothing
        lWhereUsedCollect = Nothing
        lTokenCommand = Nothing
        lWhereUsedStarted = False
        lDeleteStarted = False
        lDoDisplay = False

        ' In the formula editor a removal means deleting a token: the DeleteToken command for the
        ' same context runs through the command queue, and its ExecutionResult is returned without
        ' touching any view below.
        If CurrentCommandContext.AreaType = QDeAreaType.FormulaEdit Then
            lTokenCommand = CType(CurrentCommandManager.CommandGet("DeleteToken", CurrentCommandContext), QDbCommandDeleteToken)
            CurrentCommandManager.DoExecuteCommandQueued(lTokenCommand)
            Return lTokenCommand.ExecutionResult
        End If
        ' lDeleteStarted becomes True as soon as any selected view holds a structure member; it is
        ' read only when the where-used manager is initialised for the first failed removal.
        For Each lView In CurrentCommandContext.Views
            If TypeOf lView.ModelObject Is IQDStructureMember Then
                lDeleteStarted = True
                Exit For
            End If
        Next

        ' Formula members are inserted at the front and all other views appended, so formulas are
        ' removed first; several formulas end up reversed, e.g. views A, F1, B, F2 become F2, F1,
        ' A, B. The first entry also decides the focus target at the end.
        lElementsList = New ArrayList
        For Each lView In CurrentCommandContext.Views
            If TypeOf lView.ModelObject Is QDbStructureMemberFormula Then
                lElementsList.Insert(0, lView)
            Else
                lElementsList.Add(lView)
            End If
        Next
        lParentElement = Nothing
        ' lResult is overwritten for each view, so the checks after the loop see the outcome of
        ' the last view in lElementsList; with no views it stays False and Item(0) is never read.
        For Each lView In lElementsList
            If TypeOf lView.ModelObject Is QDbRange Then
                Dim lRange As QDbRange
                lRange = CType(lView.ModelObject, QDbRange)
                lElement = lRange.Selection
                ' A range is not removed on its own: its owning selection is snapshotted for undo,
                ' the range deletes itself, and the selection becomes the parent to refresh.
                lElement.ToUndo(pUndoBuffer, Nothing)
                lParentElement = lRange.Selection
                lResult = lRange.Delete()
                ' For a key figure range in the filter space, the owning selection is also removed
                ' flat from that area after the range was deleted.
                If TypeOf lRange.Characteristic Is QDmKeyfigure AndAlso CurrentCommandContext.AreaType = QDeAreaType.FilterSpace Then
                    lRange.Selection.Remove(New QDbDeleteInfo(QDeMode.Flat, QDeAreaType.FilterSpace), lWhereUsedCollect)
                End If
            ElseIf TypeOf lView.ModelObject Is QDbSelectionLine Then
                Dim lSelLine As QDbSelectionLine
                lSelLine = CType(lView.ModelObject, QDbSelectionLine)
                lElement = lSelLine.Selection
                ' Same pattern as for ranges: snapshot the owning selection, then let the line
                ' delete itself.
                lElement.ToUndo(pUndoBuffer, Nothing)
                lParentElement = lSelLine.Selection
                lResult = lSelLine.Delete()
            ElseIf TypeOf lView.ModelObject Is QDbElement Then
                lElement = CType(lView.ModelObject, QDbElement)
                lResult = True
                ' Only drilldowns get a confirmation, and only in sheet areas, the filter state,
                ' or the filter space when filters carry sort info.
                If TypeOf lElement Is QDbDrilldown Then
                    Dim lDrilldown As QDbDrilldown
                    'we give a chance to user for going back if she/he wants to remove elements from filters
                    'these may influence a lot of objects which are used in reusable filters
                    If QDgGlobal.AreaChecks.AreaIsSheet(CurrentCommandContext.AreaType) _
                        OrElse CurrentCommandContext.AreaType = QDeAreaType.FilterState _
                        OrElse (QDgCapabilities.IsFilterWithSortInfo AndAlso CurrentCommandContext.AreaType = QDeAreaType.FilterSpace) Then
                        lDrilldown = CType(lElement, QDbDrilldown)
                        If Not lDrilldown.PropertyProvider Is Nothing Then
                            Dim lObjectInFiltercount As Integer
                            ' The count comes from the lines of the area being edited: space lines
                            ' for the filter space with sort info, otherwise state lines; any
                            ' count above 0 triggers the question.
                            If QDgCapabilities.IsFilterWithSortInfo AndAlso CurrentCommandContext.AreaType = QDeAreaType.FilterSpace Then
                                lObjectInFiltercount = lDrilldown.PropertyProvider.SelectionLinesSpace.Count
                            Else
                                lObjectInFiltercount = lDrilldown.PropertyProvider.SelectionLinesState.Count
                            End If
                            If lObjectInFiltercount > 0 Then
                                Dim lResultDialog As DialogResult
                                ' The characteristic text fills the &1 placeholder; No is the
                                ' default button, and any answer but Yes sets lResult to False so
                                ' the element is left untouched.
                                lResultDialog = QDgGlobal.MessageBox(QDgGlobal.TextPool("ZVC", "The characteristic '&1' will also be removed from the according reusable filter. Continue with remove?", _
                                    New String() {lDrilldown.Characteristic.Text.ValueResolvedPlain}), QDgGlobal.TextPool("182", "Remove"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2, MessageBoxOptions.DefaultDesktopOnly)
                                lResult = (lResultDialog = DialogResult.Yes)
                            End If
                        End If
                    End If
                End If

                If lResult Then
                    If TypeOf lElement Is QDbQuery Then
                        lParentElement = Nothing  'From historical reasons the root should be refreshed
                        ' A query is never removed: with lResult False the access check, undo
                        ' snapshot, Remove and both refresh steps are all skipped.
                        lResult = False
                    Else
                        ' Any other element is removed from its ParentComponent, which must grant
                        ' edit access before anything changes.
                        lParentElement = lElement.ParentComponent
                    End If
                    If Not lParentElement Is Nothing Then
                        lResult = lParentElement.RequestAccessLevel(QDeAccess.Edit)
                    End If
                    If lResult AndAlso Not lParentElement Is Nothing Then
                        ' The parent is snapshotted before Remove, so the undo buffer holds its
                        ' state with the element still present.
                        lParentElement.ToUndo(pUndoBuffer, Nothing)
                    End If

                    If lResult Then
                        ' Removal uses FlatWithRoot in the current area; a failed removal can
                        ' leave where-used data in lWhereUsedCollect, handled right below.
                        lResult = lElement.Remove(New QDbDeleteInfo(QDeMode.FlatWithRoot, CurrentCommandContext.AreaType), lWhereUsedCollect)
                        If Not lResult AndAlso Not lWhereUsedCollect Is Nothing Then
                            ' The where-used manager is initialised only once per execution, at
                            ' the first failed removal that returned collected data.
                            If Not lWhereUsedStarted Then
                                QDbWhereUsedManager.InitWhereUsed(lDeleteStarted)
                                lWhereUsedStarted = True
                            End If
                            QDbWhereUsedManager.AddDeleteInfo(lElement, lWhereUsedCollect)
                            ' The dialog after the loop is offered only if some failed removal
                            ' reported entries; clearing the collection keeps one element's
                            ' entries out of the next element's report.
                            lDoDisplay = lDoDisplay OrElse (lWhereUsedCollect.Count > 0)
                            lWhereUsedCollect.Clear()
                        End If
                    End If
                End If
            End If

            If lResult AndAlso Not lElement Is Nothing Then
                ' After a successful removal the element's usings are refreshed, and a view of it
                ' still held by the clipboard is dropped so the clipboard no longer refers to the
                ' removed object.
                lElement.UsingRefresh()
                If Not CurrentClipboard Is Nothing Then
                    If CurrentClipboard.Contains(lView) Then
                        'clipboard element have to be removed
                        CurrentClipboard.Views.Remove(lView)
                    End If
                End If
            End If
            If lResult AndAlso Not lParentElement Is Nothing Then
                ' The parent, which for ranges and selection lines is their selection, is flagged
                ' as changed and asked to redisplay its usings.
                lParentElement.Changed(False) = True
                lParentElement.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
            End If
        Next
        ' Shown once after all views with Yes as default; Yes opens the collected details in the
        ' main window and switches to the where-used view.
        If lDoDisplay Then
            Dim lResultDialog As DialogResult
            lResultDialog = QDgGlobal.MessageBox(QDgGlobal.TextPool("ZVO", "Removing this element is not possible, it is still in use! Do you want to see details?"), _
                QDgGlobal.TextPool("182", "Remove"), MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            If lResultDialog = DialogResult.Yes Then
                QDbWhereUsedManager.Display(MainWindow)
                CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Open)
            End If
        End If
        ' Focus moves to the object before the first processed view, or to that view's parent if
        ' it has no predecessor; the same object becomes the new context model.
        If lResult Then
            lView = CType(lElementsList.Item(0), IQDView)
            lNextRefershObject = Nothing
            If Not lView.Previous Is Nothing Then
                lNextRefershObject = lView.Previous.ModelObject
            End If
            If lNextRefershObject Is Nothing AndAlso Not lView.Parent Is Nothing Then
                lNextRefershObject = lView.Parent.ModelObject
            End If
            'we give the focus to the next object of the first item
            If Not lNextRefershObject Is Nothing Then
                lNextRefershObject.FocusOnNextRefresh = CurrentCommandContext.AreaType
                pNewContextModel = lNextRefershObject
            End If
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' undoes the command.
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Public Overrides Function Undo() As Boolean
        ' Replays the snapshots taken by ExecuteCommand, starting at the undo buffer's root, and
        ' passes the redo buffer along.
        Return pUndoBuffer.RootElement.Undo(pUndoBuffer, pRedoBuffer)
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' redoes the command.
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Public Overrides Function Redo() As Boolean
        Dim lResult As Boolean

        ' Replays from the redo buffer's root, the buffer that Undo was given.
        lResult = pRedoBuffer.RootElement.Redo(pRedoBuffer)

        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Updates visible state.
    ''' </summary>
    ''' <param name="iCommandContext">command context
    ''' </param>
    ''' <remarks>Overrides default behavior</remarks>
    '''--------------------------------------------------------------------------------
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim lFirstView As IQDView
        Dim lElement As QDbElement
        Dim lTransit As IQDDisplayable
        Dim lRestrictedKeyfigure As QDbRestrictedKeyfigure
        Dim lUpdateEnabled, lResetEnabled, lIsVisible As Boolean

        ' Without a first view, or with an object that is neither an element nor a model base,
        ' lIsVisible keeps its default False and the command is hidden.
        lFirstView = iCommandContext.FirstView
        lRestrictedKeyfigure = Nothing
        lResetEnabled = False
        lUpdateEnabled = True

        If Not lFirstView Is Nothing Then
            lTransit = lFirstView.ModelObject
            ' A message stands for the object it points to; the checks below use that object, but
            ' the enabled state is then not recalculated by CommandAllowed.
            If TypeOf lTransit Is QDbMessage Then
                lTransit = CType(lTransit, QDbMessage).ModelObject
                lUpdateEnabled = False
            End If
            If TypeOf lTransit Is QDbElement Then
                lElement = CType(lTransit, QDbElement)
                ' Elements are visible everywhere except info provider areas; variables are also
                ' hidden among formula operands.
                lIsVisible = Not QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)
                If lIsVisible AndAlso TypeOf lElement Is QDbVariable Then
                    lIsVisible = iCommandContext.AreaType <> QDeAreaType.FormulaOperands
                End If
                If TypeOf lTransit Is QDbRestrictedKeyfigure Then
                    lRestrictedKeyfigure = CType(lTransit, QDbRestrictedKeyfigure)
                    ' A restricted key figure in a selection detail area is disabled when its
                    ' selection is still initial and has no space selection lines.
                    If QDgGlobal.AreaChecks.AreaIsSelectionDetail(iCommandContext.AreaType) Then
                        lResetEnabled = CType(lRestrictedKeyfigure, QDbSelection).IsInitial AndAlso lRestrictedKeyfigure.SelectionLinesSpace.Count = 0
                    End If
                ElseIf TypeOf lTransit Is QDbArea Then
                    ' Areas are always disabled when the command is visible.
                    lResetEnabled = True
                End If
            ElseIf TypeOf lTransit Is QDbModelBase Then
                ' Other model objects are offered only in selection detail or filter areas.
                lIsVisible = QDgGlobal.AreaChecks.AreaIsSelectionDetail(iCommandContext.AreaType) OrElse QDgGlobal.AreaChecks.AreaIsFilter(iCommandContext.AreaType)
            End If
        End If
        Me.Visible = lIsVisible
        If lIsVisible Then
            If lUpdateEnabled Then
                Me.CommandAllowed(iCommandContext) 'check again Enabled!
            End If
            ' Applied after CommandAllowed, so these cases stay disabled whatever that check
            ' decided.
            If lResetEnabled Then
                Me.Enabled = False
            End If
        End If
    End Sub

End Class
