''' <summary>Collapses the model-object of the given command context tree view node</summary>
''' <remarks>Updates the model-object's expanded state in the given command context.</remarks>
Friend Class QDbCommandCollapse
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Collapse", QDgConstants.IconId.Collapse, "006", "Collapse")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsChanging = False
        ' Multiselect lets one execution collapse every selected node, not only the focused
        ' one.
        pMultiselectType = QDeMultiselect.Multiselect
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
    ''' <remarks>The model-object of the given command context tree view node
    ''' will be collapsed and its IsExpanded state will be updated.</remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim node As QDbViewNode = Nothing

        ' Only tree nodes can be collapsed; for any other view nothing changes and the command
        ' still returns True.
        If TypeOf View Is QDbViewNode Then
            node = DirectCast(View, QDbViewNode)
            If ViewsCount > 0 Then
                ' The loop reuses node, so afterwards it holds the last view, not the focused
                ' one. Every entry in Views must be a QDbViewNode, or the For Each cast fails.
                For Each node In Views
                    node.Expanded = False
                    If node.ModelObject IsNot Nothing Then
                        ' Expanded state is stored per area type on the model object, so
                        ' collapsing here leaves the state of other areas untouched.
                        node.ModelObject.Expanded(CurrentCommandContext.AreaType) = False
                    End If
                Next node
            End If
            ' update states of all commands so that the "Expand" command becomes visible
            CurrentCommandManager.UpdateAllCommandStates(CurrentCommandManager.CurrentCommandContext)
        End If
        Return True
    End Function

    ''' <summary>Undo method.</summary>
    ''' <returns>True, if undon successfully.</returns>
    ''' <remarks>The model-object of the given command context tree view node
    ''' will be expanded and its IsExpanded state will be updated.</remarks>
    Public Overrides Function Undo() As Boolean
        Dim commandExpand As QDbCommandExpand

        ' Undo runs an Expand cloned from this command, flagged as undo, so it acts on the
        ' same views.
        commandExpand = New QDbCommandExpand(Me)
        commandExpand.IsUndo = True
        Return commandExpand.Execute()
    End Function

    ''' <summary>Retuns the localized description for the given description type.</summary>
    ''' <param name="iDescriptionType">description type</param>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' The UndoRedoList text assumes View is a tree node with a usable Parent.
            Dim node As QDbViewNode = CType(View, QDbViewNode)

            Select Case iDescriptionType
                Case QDeDescriptionType.UndoRedoList
                    ' With several nodes the entry shows the count, e.g. "Collapse of 3
                    ' Nodes".
                    If Views.Count > 1 Then
                        Return String.Format( _
                            "{0} of {1} Nodes", _
                            Description(QDeDescriptionType.Text), _
                            Views.Count)
                    ElseIf node.Parent Is Nothing Then
                        Return MyBase.Description(QDeDescriptionType.Text)
                    Else
                        ' Placeholders are out of argument order: {2} is the node text and {1}
                        ' the parent text, giving e.g. "Collapse of Region for "Rows"".
                        Return String.Format( _
                            "{0} of {2} for ""{1}""", _
                            Description(QDeDescriptionType.Text), _
                            node.Parent.Text, _
                            node.Text)
                    End If
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim currentView As IQDView
        Dim isEnabled As Boolean = False

        If Visible Then
            ' CommandAllowed must run before the loop, because the Enabled value it sets
            ' decides whether the views are checked at all.
            CommandAllowed(iCommandContext)
            If Enabled AndAlso iCommandContext.HasViews Then
                For Each currentView In iCommandContext.Views
                    If TypeOf currentView Is QDbViewNode AndAlso currentView.Expanded Then
                        isEnabled = True
                        Exit For
                    End If
                Next currentView
            End If
        End If
        ' This overwrites what CommandAllowed set: the command ends enabled only if at least
        ' one selected node is still expanded. A hidden command is always disabled.
        Me.Enabled = isEnabled
    End Sub

End Class
