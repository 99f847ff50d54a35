' Edit commands for query elements. QDbCommandEdit is the shared base: it limits the command to a
' single selected view and switches icon and texts to display wording when the selected element
' lacks write access. QDbCommandEditElement dispatches on the element type to a modal editor
' dialog taken from a pool in ApplicationData. Each editor pushes the dialog's command manager,
' records an undo snapshot, shows the dialog, applies the edited values on OK or calls Undo
' otherwise, then unbinds, pops the command manager and returns the dialog to its pool. A Reloaded
' handler attached during editing retakes the undo snapshot.
Imports dramevel.bi.et.BExCommon.FormulaParser

Friend MustInherit Class QDbCommandEdit

    Inherits QDbCommandBase

#Region "Fields"

    ''' <summary>
    ''' True when the last context update found the selected element below write access; IconId,
    ''' MenuText and Description read it to choose display wording.
    ''' </summary>
    Private mDisplayMode As Boolean

#End Region 'Fields

#Region "New style initialization"

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Edit commands depend on the selection and accept only a single selected object.
        pIsContextDependent = True
        pMultiselectType = QDeMultiselect.Singleselect
    End Sub

#End Region 'New style initialization

#Region "c'tor"

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        mDisplayMode = False
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        mDisplayMode = False
    End Sub

#End Region 'c'tor

#Region "Properties"

    Protected ReadOnly Property DisplayMode() _
     As Boolean
        Get
            Return mDisplayMode
        End Get
    End Property 'DisplayMode

    ''' <summary>
    ''' In display mode the Display icon replaces the icon set by Init, and MenuText below likewise
    ''' switches to the Display text.
    ''' </summary>
    Public Overrides ReadOnly Property IconId() _
     As Integer
        Get
            Dim lIconId As Integer = MyBase.IconId
            If DisplayMode Then
                lIconId = QDgConstants.IconId.Display
            End If
            Return lIconId
        End Get
    End Property 'IconId

    Public Overrides ReadOnly Property MenuText() _
     As String
        Get
            Dim lMenuText As String = MyBase.MenuText
            If DisplayMode Then
                lMenuText = QDgGlobal.TextPool("589", "Display...")
            End If
            Return lMenuText
        End Get
    End Property 'MenuText

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Only recalculated while the command is visible. After the base update, enabling is narrowed
    ''' to exactly one selected view. Display mode comes from the first view's element: an access
    ''' level below Write turns it on, while no view or a model object that is not an element turns
    ''' it off.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        If _
            Visible _
        Then
            MyBase.UpdateVisibleState(iCommandContext)
            If _
                Enabled _
            Then
                Enabled = iCommandContext.ViewsCount = 1
            End If
            Dim lMode As Boolean = False
            Dim lView As IQDView
            Dim lElement As QDbElement
            lView = iCommandContext.FirstView()
            lElement = Nothing
            If _
                Not lView Is Nothing _
            AndAlso _
                TypeOf lView.ModelObject Is QDbElement _
            Then
                lElement = CType(lView.ModelObject, QDbElement)
                If _
                    lElement.AccessAchieved() < QDeAccess.Write _
                Then
                    lMode = True
                End If

            End If
            ' OnCommandChanged is raised only when the mode flips, so the event fires once per
            ' switch rather than on every context update.
            If _
                mDisplayMode <> lMode _
            Then
                mDisplayMode = lMode
                OnCommandChanged(QDaEventArgs.Empty)
            End If
        End If

    End Sub 'UpdateVisibleState(context)

#End Region 'Methods

End Class

Friend Class QDbCommandEditElement
    Inherits QDbCommandEdit

#Region "Members"

    ''' <summary>
    ''' Snapshot of the element taken before its editor opens, or retaken after a reload; Undo uses
    ''' it only while its root element is still at least readable.
    ''' </summary>
    Private mUndoBuffer As QDbUndoRedoBuffer
    ''' <summary>
    ''' Passed to the root element's Undo together with the undo buffer; Redo replays from this
    ''' buffer's root element.
    ''' </summary>
    Private mRedoBuffer As QDbUndoRedoBuffer
    ''' <summary>
    ''' Uid of the element last edited; Redo runs only while the undo buffer still belongs to that
    ''' element.
    ''' </summary>
    Private mElementUid As String
    ''' <summary>
    ''' When set, NewCommandContext returns this context instead of the base one.
    ''' </summary>
    Public ProvideCommandContext As QDbCommandContext
    ''' <summary>
    ''' True when the last execution did not end with a True result, which includes cancelled
    ''' dialogs and denied access.
    ''' </summary>
    Private mCanceled As Boolean
    ''' <summary>
    ''' Set by ElementReloadedHandler and reset to False at the start of each edit.
    ''' </summary>
    Private mElementReloaded As Boolean

#End Region 'Members

#Region "New style initialization"

    Protected Overrides Sub Init()
        Init("EditElement", QDgConstants.IconId.Edit, "095", "Edit...")
    End Sub

    ''' <summary>
    ''' Editing runs unthreaded, forces context-change handling and stays enabled while the query is
    ''' in display mode.
    ''' </summary>
    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsThreaded = False
        pContextChangedForce = True
        pIsContextDependent = True
        pIsQueryDisplayModeEnabled = True
    End Sub

#End Region

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        mElementReloaded = False
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        mElementReloaded = False
    End Sub

#Region "Properties"

    Public Overrides ReadOnly Property NewCommandContext() _
      As QDbCommandContext
        Get
            If _
            ProvideCommandContext Is Nothing _
        Then
                Return MyBase.NewCommandContext
            Else
                Return ProvideCommandContext
            End If
        End Get
    End Property

    Public ReadOnly Property Canceled() As Boolean
        Get
            Return mCanceled
        End Get
    End Property

#End Region 'Properties

#Region "Methods"

    ''' <summary>
    ''' Needs a view whose model object is an element. Once access is granted at least at display
    ''' level, the Reloaded handler is attached only for the duration of the editor call. Variable,
    ''' selection and formula editors set the result directly. Condition and exception editors
    ''' report lExec, which here marks the element changed and becomes a True result. Any other
    ''' element type leaves the result False.
    ''' </summary>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lResult As Boolean = False
        Dim lView As IQDView = CurrentCommandContext.View()
        dramevel.bi.et.common.appl.Log.Debug.Assert(Not lView Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Viewer missing", "")
        If _
            Not lView Is Nothing _
        Then
            Dim lExec As Boolean = False
            Dim lElement As QDbElement
            If _
                Not TypeOf lView.ModelObject Is QDbElement _
            Then
                dramevel.bi.et.common.appl.Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "- ModelObject is not typeof QDbElement", "")
                Return False
            End If

            lElement = CType(lView.ModelObject, QDbElement)
            If _
                lElement.RequestAccessLevel(QDeAccess.Display) _
            Then
                mElementUid = lElement.Uid
                mElementReloaded = False
                AddHandler lElement.Reloaded, AddressOf ElementReloadedHandler

                If _
                    TypeOf lElement Is QDbVariable _
                Then
                    lResult = EditVariable(lView)
                ElseIf _
                    TypeOf lElement Is QDbCondition _
                Then
                    lExec = EditCondition(lView)
                ElseIf _
                    TypeOf lElement Is QDbException _
                Then
                    lExec = EditException(lView)
                ElseIf _
                    TypeOf lElement Is QDbSelection _
                Then
                    lResult = EditSelection(lView)
                ElseIf _
                    TypeOf lElement Is QDbFormula _
                Then
                    lResult = EditFormula(lView)
                End If
                RemoveHandler lElement.Reloaded, AddressOf ElementReloadedHandler
            End If

            If _
                lExec _
            Then
                lElement.Changed(False) = True
                lResult = True
            End If

            ' Cells are left out of focus restoration; other elements store the edited view's area
            ' type for focus on the next refresh.
            If _
                Not TypeOf lElement Is IQDCell _
            Then
                lElement.FocusOnNextRefresh = lView.DisplayContext.AreaType
            End If

            ' The value update runs once here, after the whole edit succeeded.
            If _
                lResult _
            Then
                lElement.SwitchValueUpdate()
            End If
            mCanceled = Not lResult
        End If
        Return lResult
    End Function

    ''' <summary>
    ''' Restores the element from the undo snapshot when its root is still readable; otherwise the
    ''' function falls through and returns False. The editors call it directly on cancel.
    ''' </summary>
    Public Overrides Function Undo() As Boolean
        If _
            mUndoBuffer.RootElement.AccessAchieved() >= QDeAccess.Read _
        Then
            Return mUndoBuffer.RootElement.Undo(mUndoBuffer, mRedoBuffer)
        End If
    End Function

    ''' <summary>
    ''' Replays only when the undo snapshot's root still has the Uid recorded at execution, so a
    ''' buffer belonging to another element is not replayed here; otherwise it returns False.
    ''' </summary>
    Public Overrides Function Redo() As Boolean
        If _
            mElementUid = mUndoBuffer.RootElement.Uid _
        Then
            Return mRedoBuffer.RootElement.Redo(mRedoBuffer)
        End If
    End Function

    ''' <summary>
    ''' A reload during editing makes the old snapshot stale, so the buffer is cleared and taken
    ''' again from the reloaded sender. The flag records that this happened.
    ''' </summary>
    Protected Overridable Sub ElementReloadedHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaEventArgs)
        mUndoBuffer = Nothing
        iSender.ToUndo(mUndoBuffer, Nothing)
        mElementReloaded = True
    End Sub

    ''' <summary>
    ''' Opens the pooled variable dialog. The ChangeEditDisplay and SaveElement commands from the
    ''' global command list are bound to the current context and refreshed while the dialog is open,
    ''' then unbound with Nothing afterwards. The dialog's command manager is pushed before showing
    ''' and popped after, and the dialog goes back to its pool at the end.
    ''' </summary>
    Private Function EditVariable(ByVal iSelectedView As IQDView) As Boolean
        Dim lCmd As QDbCommandChangeEditDisplay
        Dim lCmdSave As QDbCommandSaveElement
        Dim lEditVariable As QDfEditVariable
        Dim lDisplayContext As QDbDisplayContext
        Dim lVariable As QDbElement
        Dim lDialogResult As DialogResult

        lEditVariable = ApplicationData.PoolEditVariable.Get()
        lVariable = CType(iSelectedView.ModelObject, QDbElement)

        lCmd = CType(QDbApplicationData.Commands().Item("ChangeEditDisplay"), QDbCommandChangeEditDisplay)
        lCmd.SetCommandContext(CurrentCommandContext())
        If _
            Not CurrentCommandContext Is Nothing _
        Then
            lCmd.UpdateVisibleState(CurrentCommandContext)
        End If
        lCmdSave = CType(QDbApplicationData.Commands().Item("SaveElement"), QDbCommandSaveElement)
        lCmdSave.SetCommandContext(CurrentCommandContext())
        If _
            Not CurrentCommandContext Is Nothing _
        Then
            lCmdSave.UpdateVisibleState(CurrentCommandContext)
        End If

        lEditVariable.CommandContext = CurrentCommandContext()

        ' Title depends on access: editor title with write access, display title otherwise. The
        ' other editors below follow the same rule.
        If _
            lVariable.AccessAchieved() >= QDeAccess.Write _
        Then
            lEditVariable.Text = lVariable.Description(QDeDescriptionType.EditorTitle)
        Else
            lEditVariable.Text = lVariable.Description(QDeDescriptionType.EditorDisplayTitle)
        End If
        ApplicationData.CommandManagerPush(lEditVariable.CommandManager)

        ' The snapshot is taken before the dialog opens, because the cancel branch restores it
        ' through Undo.
        lVariable.ToUndo(mUndoBuffer, Nothing)

        lDisplayContext = New QDbDisplayContext(QDeAreaType.SelectionInfoProviderKeyfigure)
        lDisplayContext.ViewKeyExtension = lEditVariable.CommandManager().Instance.ToString()

        ' The variable is listed as currently edited while its dialog is open and removed again
        ' after it closes.
        ApplicationData.CurrentlyEditedElements.Add(lVariable, False) 'the variable itself

        lDisplayContext.SkipElementAddRange(ApplicationData.CurrentlyEditedElements, False)
        lDisplayContext.ViewKeyExtension = ApplicationData.CurrentlyEditedElements.Count.ToString() 'not unique key

        lDialogResult = lEditVariable.ShowDialog(MainWindow)

        ' OK keeps the dialog's changes; any other result rolls the variable back through Undo.
        If _
            lDialogResult = DialogResult.OK _
        Then
            EditVariable = True
        Else
            Undo()
            EditVariable = False
        End If

        lEditVariable.CommandContext = Nothing
        lCmd.SetCommandContext(Nothing)
        lCmdSave.SetCommandContext(Nothing)
        ApplicationData.CurrentlyEditedElements.Remove(lVariable)
        ApplicationData.CommandManagerPop()
        ApplicationData.PoolEditVariable.Add(lEditVariable)
    End Function 'EditVariable

    ''' <summary>
    ''' Builds a two-pane editor. The left tree shows the query's info provider as operands for the
    ''' restriction, and the right tree shows the selection's own details. Both trees are disposed
    ''' after the dialog closes.
    ''' </summary>
    Private Function EditSelection(ByVal iSelectedView As IQDView) As Boolean
        Dim lEditSelection As QDfEditElement
        Dim lEditor As QDuDoubleTree
        Dim lDisplayContext As QDbDisplayContext
        Dim lSelection As QDbElement
        Dim lLeftViewRoot As QDbViewNode
        Dim lRightViewRoot As QDbViewNode
        Dim lInfoProvider As IQDStructureMember
        Dim lSelDetail As QDbStructureMemberSelection
        Dim lSelStructure As QDbStructure
        Dim lDialogResult As DialogResult

        lEditSelection = ApplicationData.PoolEditSelection.Get()
        lEditor = CType(lEditSelection.DetailEditor, QDuDoubleTree)
        lSelection = CType(iSelectedView.ModelObject, QDbElement)

        ' Init edit selection
        lEditSelection.CommandContext = CurrentCommandContext
        If _
            lSelection.AccessAchieved() >= QDeAccess.Write _
        Then
            lEditSelection.Text = lSelection.Description(QDeDescriptionType.EditorTitle)
        Else
            lEditSelection.Text = lSelection.Description(QDeDescriptionType.EditorDisplayTitle)
        End If
        ApplicationData.CommandManagerPush(lEditSelection.CommandManager)

        lSelection.ToUndo(mUndoBuffer, Nothing)

        ' Area type starts as SelectionInfoProviderKeyfigure and may be switched below.
        lDisplayContext = New QDbDisplayContext(QDeAreaType.SelectionInfoProviderKeyfigure)
        lDisplayContext.ViewKeyExtension = lEditSelection.CommandManager().Instance.ToString() ' never empty -> unique key

        ApplicationData.CurrentlyEditedElements.Add(lSelection, False) 'the selection itself

        lDisplayContext.SkipElementAddRange(ApplicationData.CurrentlyEditedElements, False)
        lDisplayContext.ViewKeyExtension = ApplicationData.CurrentlyEditedElements.Count.ToString() 'not unique key

        ' create an info provider tree for the left side of the restriction
        If _
            TypeOf lSelection Is IQDStructureMember _
        Then
            lInfoProvider = CType(lSelection, IQDStructureMember)

            ' SelectionInfoProvider is chosen when Filter.IsKeyfigure, or when neither the member
            ' nor its parent structure IsKeyfigure while the sheet is. Filter False, member False,
            ' parent False, sheet True gives SelectionInfoProvider; sheet False keeps the default.
            ' Selections that are not structure members keep the default.
            If _
                CurrentQuery.Filter.IsKeyfigure _
            Then
                lDisplayContext.AreaType = QDeAreaType.SelectionInfoProvider
            Else
                If _
                    Not lInfoProvider.IsKeyfigure _
                    AndAlso _
                    Not lInfoProvider.ParentStructure.IsKeyfigure _
                    AndAlso _
                    CurrentQuery.Sheet.IsKeyfigure _
                Then
                    lDisplayContext.AreaType = QDeAreaType.SelectionInfoProvider
                End If
            End If
        End If
        lLeftViewRoot = CType(CurrentQuery.InfoProvider.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
        ' Child nodes already on the returned root are removed before the info provider fills it,
        ' so the tree holds only this fill.
        lLeftViewRoot.Nodes.Clear()
        CurrentQuery.InfoProvider.ToDisplay(lLeftViewRoot, lDisplayContext)

        lEditor.LeftTree.Clear()
        lEditor.LeftTree.Root = lLeftViewRoot
        lEditor.LeftTree.SelectedNode = lEditor.LeftTree.Root

        lDisplayContext = New QDbDisplayContext(QDeAreaType.SelectionDetail)
        lDisplayContext.ViewKeyExtension = lEditSelection.CommandManager().Instance.ToString() ' never empty -> unique key

        lRightViewRoot = CType(iSelectedView.ModelObject.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
        iSelectedView.ModelObject.ToDisplay(lRightViewRoot, lDisplayContext)

        lRightViewRoot.Text = QDgGlobal.TextPool("220", "Selection details")
        lEditor.RightTree.Clear()
        lEditor.RightTree.Root = lRightViewRoot
        lRightViewRoot.Expanded = True

        lDialogResult = lEditSelection.ShowDialog(MainWindow)

        If _
            lDialogResult = DialogResult.OK _
        Then
            EditSelection = True
            ' On OK only the text part of the selection is redisplayed.
            lSelection.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
            ' if an sgm has been edited -> redisplay the parent structure
            If _
            TypeOf lSelection Is QDbStructureMemberSelection _
        Then
                lSelDetail = CType(lSelection, QDbStructureMemberSelection)
                lSelStructure = lSelDetail.ParentStructure
                ' The parent structure is redisplayed only when it exists and its Text.IsDefault.
                If _
                    Not (lSelStructure Is Nothing) _
                    AndAlso _
                    lSelStructure.Text.IsDefault _
                Then
                    lSelDetail.ParentStructure.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
                End If
            End If
        Else
            Undo()
            EditSelection = False
        End If

        lEditSelection.CommandContext = Nothing
        ' Both trees built for this dialog are disposed with their children before the dialog
        ' returns to the pool.
        lLeftViewRoot.DisposeWithChildren()
        lRightViewRoot.DisposeWithChildren()
        ApplicationData.CurrentlyEditedElements.Remove(lSelection)
        ApplicationData.CommandManagerPop()
        ApplicationData.PoolEditSelection.Add(lEditSelection)
    End Function 'EditSelection

    ''' <summary>
    ''' Condition lines are edited on a copy and copied back on OK. Characteristics are copied into
    ''' EditedCharacteristics only as a backup that the cancel branch restores.
    ''' </summary>
    Private Function EditCondition(ByVal iSelectedView As IQDView) As Boolean
        Dim lEditElement As QDfEditCondition
        Dim lEditCondition As QDuCondition
        Dim lCondition As QDbCondition
        Dim lExec As Boolean = False 'local variable to avoid call of OnValueUpdate for each characteristic in variable
        lEditElement = ApplicationData.PoolEditCondition.Get()
        lEditCondition = CType(lEditElement.DetailEditor, QDuCondition)
        lCondition = CType(iSelectedView.ModelObject, QDbCondition)

        lEditElement.CommandContext = CurrentCommandContext()

        If _
            lCondition.AccessAchieved() >= QDeAccess.Write _
        Then
            lEditElement.Text = lCondition.Description(QDeDescriptionType.EditorTitle)
        Else
            lEditElement.Text = lCondition.Description(QDeDescriptionType.EditorDisplayTitle)
        End If

        ApplicationData.CommandManagerPush(lEditElement.CommandManager)

        lCondition.ToUndo(mUndoBuffer, Nothing)

        'prepare the condition for the new value
        lCondition.EditedConditionLines.AddRange(lCondition.ConditionLines, False) ' add range forces clone (don't change Add behavior)
        ' EditedCharacteristics is cleared before filling, so it holds exactly the characteristics
        ' present when the dialog opens.
        lCondition.EditedCharacteristics.Clear()
        lCondition.EditedCharacteristics.AddRange(lCondition.Characteristics, False) ' add range forces clone (don't change Add behavior)

        lEditCondition.Init(lCondition, ApplicationData.Query.Sheet.FirstStructure, ApplicationData.Query.Sheet.SecondStructure)

        If _
            lEditElement.ShowDialog(MainWindow) = DialogResult.OK _
        Then
            ' Only condition lines are copied back; Characteristics stays as the dialog left it.
            lExec = True
            'update current condition with the edited values
            lCondition.ConditionLines.Clear()
            lCondition.ConditionLines.AddRange(lCondition.EditedConditionLines, False) ' add range forces clone (don't change Add behavior)
            lCondition.EditedConditionLines.Clear()
        Else
            ' Cancel discards the edited lines, restores Characteristics from the backup and then
            ' also calls Undo.
            lExec = False
            lCondition.EditedConditionLines.Clear()
            lCondition.Characteristics.Clear()
            lCondition.Characteristics.AddRange(lCondition.EditedCharacteristics, False) ' add range forces clone (don't change Add behavior)
            Me.Undo()
        End If

        lEditElement.CommandContext = Nothing
        ' The pooled detail editor is cleared before the dialog returns to the pool.
        lEditCondition.Clear()

        ApplicationData.CommandManagerPop()
        ApplicationData.PoolEditCondition.Add(lEditElement)

        ' return executed
        Return lExec
    End Function 'EditCondition

    ''' <summary>
    ''' Follows the EditCondition pattern for exceptions. Values and cell restrictions are copied
    ''' into their Edited lists, and both detail editors are bound to the exception. OK replaces
    ''' both original lists with the edited ones; cancel clears the edited lists and calls Undo.
    ''' </summary>
    Private Function EditException(ByVal iSelectedView As IQDView) As Boolean
        Dim lEditElement As QDfEditException
        Dim lEditValue As QDuExceptionValue
        Dim lEditCellRestriction As QDuExceptionCellRestriction
        Dim lException As QDbException
        Dim lExec As Boolean = False 'local variable to avoid call of OnValueUpdate for each KF value
        lEditElement = ApplicationData.PoolEditException.Get()
        lEditValue = CType(lEditElement.DetailEditor, QDuExceptionValue)
        lEditCellRestriction = CType(lEditElement.DetailEditor2, QDuExceptionCellRestriction)
        lException = CType(iSelectedView.ModelObject, QDbException)

        lEditElement.CommandContext = CurrentCommandContext()

        If _
            lException.AccessAchieved() >= QDeAccess.Write _
        Then
            lEditElement.Text = lException.Description(QDeDescriptionType.EditorTitle)
        Else
            lEditElement.Text = lException.Description(QDeDescriptionType.EditorDisplayTitle)
        End If

        ApplicationData.CommandManagerPush(lEditElement.CommandManager)

        lException.ToUndo(mUndoBuffer, Nothing)

        ' The Edited lists are filled here and cleared on both exits of this method, so they are
        ' empty again after each edit.
        lException.EditedExceptionValues.AddRange(lException.ExceptionValues, False) ' add range forces clone (don't change Add behavior)
        lException.EditedExceptionCellRestrictions.AddRange(lException.ExceptionCellRestrictions, False) ' add range forces clone (don't change Add behavior)

        lEditValue.Exception = lException
        lEditCellRestriction.Exception = lException
        If _
            lEditElement.ShowDialog(MainWindow) = DialogResult.OK _
        Then
            lExec = True
            lException.ExceptionValues.Clear()
            lException.ExceptionValues.AddRange(lException.EditedExceptionValues, False) ' add range forces clone (don't change Add behavior)
            lException.EditedExceptionValues.Clear()
            lException.ExceptionCellRestrictions.Clear()
            lException.ExceptionCellRestrictions.AddRange(lException.EditedExceptionCellRestrictions, False) ' add range forces clone (don't change Add behavior)
            lException.EditedExceptionCellRestrictions.Clear()
        Else
            lExec = False
            lException.EditedExceptionValues.Clear()
            lException.EditedExceptionCellRestrictions.Clear()
            Me.Undo()
        End If

        lEditElement.CommandContext = Nothing
        lEditValue.Clear()
        lEditCellRestriction.Clear()
        ApplicationData.CommandManagerPop()
        ApplicationData.PoolEditException.Add(lEditElement)

        ' return executed
        Return lExec
    End Function 'EditException

    ''' <summary>
    ''' Builds the operand tree on the left and the operator tree on the right, shows the dialog,
    ''' and on OK rebuilds the formula lines from the edited tokens.
    ''' </summary>
    Private Function EditFormula(ByVal iSelectedView As IQDView) As Boolean
        Dim lOperandsRoot As QDbViewNode = Nothing
        Dim lFormulaRoot As QDbViewNode
        Dim lDisplayable As IQDDisplayable
        Dim lDisplayContext As QDbDisplayContext
        Dim lElement As QDbElement
        Dim lOperatorRoot As QDbViewNode
        Dim lEditElement As QDfEditElement
        Dim lEditFormula As QDuFormula
        Dim lFormula As QDbFormula = Nothing
        Dim lToken As New QDcFormulaToken(QDgGlobal.DisplayClassAndMethod)
        Dim lLastOperator As QDbFormulaToken = Nothing
        Dim lTokenIndex As Integer = 0
        Dim lParent As QDbViewNode
        Dim lParser As Parser = Nothing
        Dim lTokenError As ArrayList = Nothing
        Dim lSubtotal As SYMBOL = Nothing
        Dim lCh As QDbStructure = Nothing
        Dim lExec As Boolean
        Dim lDialogResult As DialogResult

        lEditElement = ApplicationData.PoolEditFormula.Get()
        lEditFormula = CType(lEditElement.DetailEditor, QDuFormula)
        lElement = CType(iSelectedView.ModelObject, QDbElement)

        ' Init
        lEditElement.CommandContext = CurrentCommandContext
        If _
            lElement.AccessAchieved() >= QDeAccess.Write _
        Then
            lEditElement.Text = lElement.Description(QDeDescriptionType.EditorTitle)
        Else
            lEditElement.Text = lElement.Description(QDeDescriptionType.EditorDisplayTitle)
        End If

        ApplicationData.CommandManagerPush(lEditElement.CommandManager)

        lElement.ToUndo(mUndoBuffer, Nothing)

        lDisplayContext = New QDbDisplayContext(QDeAreaType.FormulaOperands)
        lDisplayContext.ViewKeyExtension = lEditElement.CommandManager().Instance.ToString() ' never empty -> unique key

        ApplicationData.CurrentlyEditedElements.Add(lElement, True) 'the formula variable the formula belongs to is added to the local list

        lDisplayContext.SkipElementAddRange(ApplicationData.CurrentlyEditedElements, True)

        ' Structure members and cells get a virtual folder root. A structure member shows its
        ' parent structure first. With exactly two structures on the sheet, cells are added unless
        ' the parent structure is reusable: a member of a reusable structure gets no cells, while
        ' a cell, with lCh Nothing, gets them.
        If _
            TypeOf lElement Is IQDStructureMember _
        OrElse _
        TypeOf lElement Is IQDCell _
    Then
            lOperandsRoot = QDbViewNode.Create(lDisplayContext, QDgGlobal.NewVirtualKey)
            lOperandsRoot.IconId = QDgConstants.IconId.OpenFolder
            lOperandsRoot.Nodes.Clear()
            If _
            TypeOf lElement Is IQDStructureMember _
        Then

                lCh = CType(lElement, IQDStructureMember).ParentStructure()
                lDisplayable = lCh
                lParent = CType(lDisplayable.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
                lDisplayable.ToDisplay(lParent, lDisplayContext)
                lOperandsRoot.Add(lParent, -1)
            End If

            'treat also the second structure
            If _
                ApplicationData.Query.Sheet.StructureCount = 2 _
            Then
                Dim lAddCells As Boolean = True

                If _
                      Not lCh Is Nothing AndAlso lCh.Reusable _
                  Then
                    lAddCells = False
                End If

                If _
                         lAddCells _
                     Then

                    'insert local cells of the sheet
                    If _
                       ApplicationData.Query.Sheet.HasCellsNormal() _
                   Then
                        lDisplayable = ApplicationData.Query.Sheet.Cells
                        lParent = CType(lDisplayable.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
                        lDisplayable.ToDisplay(lParent, lDisplayContext)
                        lOperandsRoot.Add(lParent, -1)
                    End If
                    lDisplayable = ApplicationData.Query.Sheet.CellsExternal
                    lParent = CType(lDisplayable.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
                    lDisplayable.ToDisplay(lParent, lDisplayContext)
                    lOperandsRoot.Add(lParent, -1)
                End If 'reusable
            End If 'two structures

        ElseIf _
            TypeOf lElement Is IQDValueType _
        Then
            lOperandsRoot = CType(ApplicationData.InfoProvider.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
            ApplicationData.InfoProvider.ToDisplay(lOperandsRoot, lDisplayContext)
        End If

        lOperandsRoot.Text = QDgGlobal.TextPool("221", "Available operands")
        lOperandsRoot.DisplayContext = lDisplayContext
        lParent = CType(QDmMetaBase.MetaFormula.ToDisplayViewGet(lDisplayContext, ""), QDbViewNode)
        QDmMetaBase.MetaFormula.ToDisplay(lParent, lDisplayContext)
        ' When the formula meta tree has a child, that child replaces it and takes over the
        ' parent's text; otherwise the parent itself is labelled as the formula variables folder.
        ' Either way it becomes the last operand group.
        If _
            Not lParent.FirstNode Is Nothing _
        Then
            lFormulaRoot = CType(lParent.FirstNode, QDbViewNode)
            lFormulaRoot.Text = lParent.Text
            lParent = lFormulaRoot
        Else
            lParent.Text = QDgGlobal.TextPool("223", "Formula variables") ' variables
            lParent.IconId = QDgConstants.IconId.Variables
        End If
        lOperandsRoot.Add(lParent, -1)
        lEditFormula.LeftTree.Clear()
        lEditFormula.LeftTree.Root = lOperandsRoot
        lEditFormula.LeftTree.SelectedNode = lEditFormula.LeftTree.Root

        ' step 2 operators
        lDisplayContext = New QDbDisplayContext(QDeAreaType.FormulaOperators)
        lDisplayContext.ViewKeyExtension = lEditElement.CommandManager().Instance.ToString() ' never empty -> unique key
        lOperatorRoot = QDbViewNode.Create(lDisplayContext, QDgGlobal.NewVirtualKey)
        lOperatorRoot.IconId = iSelectedView.ModelObject().IconId
        lOperatorRoot.Text = QDgGlobal.TextPool("225", "Operators") 'Operators
        lOperatorRoot.DisplayContext = lDisplayContext
        lOperatorRoot.Nodes.Clear()
        iSelectedView.ModelObject().ToDisplay(lOperatorRoot, lDisplayContext)
        lEditFormula.RightTree.Clear()
        lEditFormula.RightTree.Root = lOperatorRoot
        lEditFormula.RightTree.SelectedNode = lEditFormula.RightTree.Root

        lFormula = CType(iSelectedView.ModelObject(), QDbFormula)

        lEditFormula.Formula = lFormula
        ' Redraw and visibility changes are allowed only while the dialog is shown and are
        ' switched off again after it closes.
        lEditFormula.EditControl.IsRedrawAllowed = True
        lEditElement.IsVisibleChangeable = True
        'step 3
        lDialogResult = lEditElement.ShowDialog(MainWindow)

        If _
            lDialogResult = DialogResult.OK _
        Then
            ' ok handling
            lFormula.FormulaLines.Clear()
            lExec = lFormula.TokensToFormulaLines()

            If _
                lExec _
            Then
                lFormula.Changed(False) = True
            End If

            ' In input mode U, empty inverse formulas are removed first and a new inverse is built
            ' for the edited view's area type. Usage information is cleared and refreshed on every
            ' OK.
            If _
                lFormula.InputMode.Value = "U" Then
                lFormula.RemoveEmptyInverseFormula(True)
                lFormula.CreateInverseFormula(iSelectedView.DisplayContext.AreaType)
            End If
            lFormula.UsingClear()
            lFormula.UsingRefresh()
        Else
            ' cancel handling
            Undo()
            lExec = False
        End If
        lEditFormula.EditControl.IsRedrawAllowed = False 'prevents calling ReadOnly.Change for each character

        lEditElement.IsVisibleChangeable = False
        If _
            lFormula.IsCorrect() _
        Then
            lFormula.ClearTokens()
        End If
        ' Cleanup follows setup: editor cleared, both trees disposed, context unbound,
        ' edited-element entry removed, command manager popped, dialog pooled.
        lEditFormula.Clear()
        lOperandsRoot.DisposeWithChildren()
        lOperatorRoot.DisposeWithChildren()
        lEditElement.CommandContext = Nothing
        ApplicationData.CurrentlyEditedElements.Remove(lElement)
        ApplicationData.CommandManagerPop()

        ApplicationData.PoolEditFormula.Add(lEditElement)

        Return lExec
    End Function 'EditFormula

#End Region 'Methods

#Region "Properties"

    ''' <summary>
    ''' Texts switch between Display and Edit wording according to DisplayMode.
    ''' </summary>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) _
      As String
        Get
            Dim lDescription As String
            Dim lDescriptionParameters As String()
            Dim lElement As QDbElement
            Dim lObjectName As String

            lDescription = ""

            Select Case iDescriptionType

                Case QDeDescriptionType.Text
                    If DisplayMode Then
                        lDescription = QDgGlobal.TextPool("589", "Display...")
                    Else
                        lDescription = QDgGlobal.TextPool("095", "Edit...")
                    End If

                ' The variable-specific menu text applies only to a single selected view; other
                ' cases use the base description.
                Case QDeDescriptionType.MenuBar
                    If _
                        ViewsCount = 1 AndAlso _
                        TypeOf View Is QDbVariable _
                    Then
                        If _
                            DisplayMode _
                        Then
                            lDescription = QDgGlobal.TextPool("587", "Display Variable...") ' "Display Variable..."
                        Else
                            lDescription = QDgGlobal.TextPool("ZXX", "Edit Variable...")
                        End If
                    Else
                        lDescription = MyBase.Description(iDescriptionType)
                    End If

                Case QDeDescriptionType.StatusBar
                    If _
                        ViewsCount = 1 _
                    AndAlso _
                        TypeOf View Is QDbElement _
                    Then
                        lElement = CType(View().ModelObject(), QDbElement)
                        lObjectName = lElement.Description(QDeDescriptionType.ObjectName)
                        If _
                            DisplayMode _
                        Then
                            lDescription = QDgGlobal.TextPool("588", "Display &1 &2", {lObjectName, lElement.Description(QDeDescriptionType.Text)})
                        Else
                            lDescription = QDgGlobal.TextPool("ZZB", "Edit &1 &2", {lObjectName, lElement.Description(QDeDescriptionType.Text)})
                        End If
                    End If
                    If _
                        lDescription = "" _
                    Then
                        lDescription = MyBase.Description(iDescriptionType)
                    End If
                    ' The status-bar text finally returned is the 'Executing command' pattern
                    ' filled with this command's Text description and its ViewText description.
                    lDescriptionParameters = {Me.Description(QDeDescriptionType.Text), Me.Description(QDeDescriptionType.ViewText)}
                    lDescription = QDgGlobal.TextPool("ZZD", "Executing command '&1' for '&2'", lDescriptionParameters)

                Case Else
                    lDescription = MyBase.Description(iDescriptionType)
            End Select
            Return lDescription
        End Get

    End Property 'Description

#End Region 'Properties

End Class 'QDbCommandEditElement
