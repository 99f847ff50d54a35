''' <summary>Deletes a <see cref="QDbElement"/> instance.</summary>
Friend Class QDbCommandDelete
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Delete", QDgConstants.IconId.Nil, "011", "Delete")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsContextDependent = True
        pMultiselectType = QDeMultiselect.Multiselect
        ' Not undoable; the confirmation below warns that reusable elements are removed from
        ' the database.
        pIsUndoable = False
    End Sub

    ''' <summary>Constructor based on application data object.</summary>
    ''' <param name="iApplicationData">application data</param>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    ''' <summary>Cloning constructor.</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>Execution method.</summary>
    ''' <returns>True, if executed successfully.</returns>
    ''' <remarks>
    ''' Tests if element deletion is allowed. If so, the element will be deleted.
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim viewElementList As ArrayList
        Dim deleteElementList As QDcElement
        Dim element As QDbElement
        Dim elementParent As QDbElement = Nothing
        Dim whereUsed As QDcWhereUsedInfo = Nothing
        Dim whereUsedInfo As QDbWhereUsedInfo = Nothing
        Dim deleteImpossible As Boolean = False
        Dim noWriteAuth As Boolean = False
        Dim noWriteAuthBuilder As System.IO.StringWriter
        Dim refreshElement As IQDDisplayable = Nothing
        Dim whereUsedInitialized As Boolean = False
        Dim deleteConfirmed As Boolean = False
        Dim reuseExists As Boolean = False
        Dim reuseInfoBuilder As System.IO.StringWriter
        Dim whereUsedExists As Boolean = False
        Dim whereUsedInfoBuilder As System.IO.StringWriter
        Dim deleteResult As DialogResult
        Dim required As Boolean
        Dim currentView As IQDView

        ' A separate list of the views is kept so the first selected view is still at hand for
        ' choosing focus after deletion.
        viewElementList = New ArrayList(CurrentCommandContext.Views)
        deleteElementList = New QDcElement(QDgGlobal.DisplayClassAndMethod())
        'Collect all elements which should be deleted
        noWriteAuthBuilder = New System.IO.StringWriter
        noWriteAuthBuilder.WriteLine(QDgGlobal.TextPool("566", "You do not have the authorization to delete:"))
        For Each currentView In viewElementList
            If TypeOf currentView.ModelObject Is QDbElement Then
                'Build up list of elements which should be really deleted
                element = DirectCast(currentView.ModelObject, QDbElement)
                ' Write access is required. Elements without it are listed together in one
                ' error box, and the remaining elements are still processed.
                If element.AccessAllowed() >= QDeAccess.Write Then
                    deleteElementList.Add(element, False)
                Else
                    noWriteAuth = True
                    noWriteAuthBuilder.WriteLine("  - {0} {1}", _
                    element.Description(QDeDescriptionType.ObjectName), _
                    element.Text.ValueResolvedPlain)
                End If
            End If
        Next

        If noWriteAuth Then
            QDgGlobal.MessageBox( _
              noWriteAuthBuilder.ToString, QDgGlobal.TextPool("011", "Delete"), _
              MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1, _
              MessageBoxOptions.DefaultDesktopOnly)
        End If

        reuseInfoBuilder = New System.IO.StringWriter
        whereUsedInfoBuilder = New System.IO.StringWriter
        If deleteElementList.Count > 0 Then
            'Ask for every reference to be deleted which is not new but still reusable
            For Each element In deleteElementList
                ' Only persisted reusable elements need confirmation; new or non-reusable
                ' elements are deleted without asking.
                If Not element.IsNew AndAlso element.Reusable Then
                    reuseExists = True
                    reuseInfoBuilder.WriteLine("  - {0} {1}", _
                        element.Description(QDeDescriptionType.ObjectName), _
                        element.Text.ValueResolvedPlain)
                End If
            Next element
            If reuseExists Then
                reuseInfoBuilder.WriteLine()
                reuseInfoBuilder.WriteLine(QDgGlobal.TextPool("567", "will be deleted from database and cannot be undone! Continue with delete?"))
                deleteResult = QDgGlobal.MessageBox( _
                    reuseInfoBuilder.ToString, _
                    QDgGlobal.TextPool("011", "Delete"), _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                    MessageBoxDefaultButton.Button2, _
                    MessageBoxOptions.DefaultDesktopOnly)
                deleteConfirmed = (deleteResult = DialogResult.Yes)
            Else 'no delete-confirmation info message is displayed - so confirm is true
                deleteConfirmed = True
            End If
        Else 'no deletable elements - no neccessity for delete-confirmation - so confirm is false
            ' Nothing is deletable, so the command reports failure and no focus change
            ' happens.
            deleteConfirmed = False
        End If

        If deleteConfirmed Then
            required = False
            ' Iterates an array snapshot, not the QDcElement collection itself, while elements
            ' are being deleted.
            For Each element In deleteElementList.ToArray()
                ' The parent is read before Delete so it is still known after the element has
                ' been removed.
                elementParent = element.ParentComponent()
                required = element.Delete( _
                    New QDbDeleteInfo(QDeMode.FlatWithRoot, CurrentCommandContext.AreaType), _
                    whereUsed)
                ' Delete returns False while the element is still in use; whereUsed then lists
                ' the users.
                If required Then
                    element.UsingRefresh()
                    If Not elementParent Is Nothing Then
                        elementParent.Changed(False) = True
                    End If
                Else
                    ' One blocked element makes the whole command return False and skips the
                    ' refocus, although elements deleted earlier in this loop stay deleted.
                    deleteConfirmed = False
                    deleteImpossible = True
                    whereUsedInfoBuilder.WriteLine("  - {0} {1}", _
                        element.Description(QDeDescriptionType.ObjectName), _
                        element.Text.ValueResolvedPlain)
                    If Not whereUsedInitialized Then
                        QDbWhereUsedManager.InitWhereUsed(True)
                        whereUsedInitialized = True
                    End If
                    QDbWhereUsedManager.AddDeleteInfo(element, whereUsed)
                    ' whereUsed is cleared after its entries are handed over, so the next
                    ' blocked element starts with an empty list.
                    whereUsedExists = whereUsed.Count > 0
                    whereUsed.Clear()
                End If
            Next element
        End If

        'Ask if WhereUsed should be displayed - if there are no dependent elements
        If deleteImpossible Then
            whereUsedInfoBuilder.WriteLine()
            whereUsedInfoBuilder.WriteLine(QDgGlobal.TextPool("ZUN", "Deleting this element is not possible, it is still in use! Do you want to see details?"))
            deleteResult = QDgGlobal.MessageBox( _
                whereUsedInfoBuilder.ToString, _
                QDgGlobal.TextPool("011", "Delete"), _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                MessageBoxDefaultButton.Button1, _
                MessageBoxOptions.DefaultDesktopOnly)
            ' Lets the dialog close and the window repaint before the where-used view opens.
            QDgGlobal.DoEvents()
            If deleteResult = DialogResult.Yes Then
                QDbWhereUsedManager.Display(MainWindow)
                CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Open)
            End If
        End If

        If deleteConfirmed Then
            ' Focus moves to the previous sibling of the first selected view, else to its
            ' parent. If neither exists, focus is left unchanged.
            currentView = CType(viewElementList(0), IQDView)
            refreshElement = Nothing
            If Not currentView.Previous Is Nothing Then refreshElement = currentView.Previous.ModelObject
            If refreshElement Is Nothing AndAlso Not currentView.Parent Is Nothing Then refreshElement = currentView.Parent.ModelObject
            If Not refreshElement Is Nothing Then
                refreshElement.FocusOnNextRefresh = CurrentCommandContext.AreaType
                pNewContextModel = refreshElement
            End If
        End If
        Return deleteConfirmed
    End Function

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim isVisible As Boolean
        Dim currentView As IQDView

        currentView = iCommandContext.FirstView
        If Not currentView Is Nothing AndAlso TypeOf currentView.ModelObject Is QDbElement Then
            Dim element As QDbElement = DirectCast(currentView.ModelObject, QDbElement)
            'Hide delete command if we are in one of the following contexts
            isVisible = QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)
            ' Outside info-provider areas, only variables in the formula operand area can be
            ' deleted; otherwise the command is hidden.
            If Not isVisible AndAlso TypeOf element Is QDbVariable Then isVisible = (iCommandContext.AreaType = QDeAreaType.FormulaOperands)
        End If

        Me.Visible = isVisible
        ' A hidden command skips the CommandAllowed check.
        If isVisible Then
            CommandAllowed(iCommandContext)
        End If
    End Sub

End Class
