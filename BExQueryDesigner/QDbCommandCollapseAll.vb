''' <summary>
''' Collapses all model-objects of the given command context tree view nodes recursively.
''' </summary>
''' <remarks>
''' Updates the model-object's expanded state in the given command context's tree.
''' </remarks>
Friend Class QDbCommandCollapseAll
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("CollapseAll", QDgConstants.IconId.Nil, "007", "Collapse all")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' pIsUndoable keeps the base value here, unlike Collapse, which sets it False.
        pIsChanging = False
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

    ''' <summary>
    ''' Execution method.
    ''' </summary>
    ''' <returns>True, if executed successfully.</returns>
    ''' <remarks>
    ''' All model-objects of the given command context tree view nodes will
    ''' be collapsed recursively and their IsExpanded state will be updated.
    ''' </remarks>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim node As QDbViewNode

        If HasViews Then
            ' The first view is used only to reach its tree. Every root node of that tree is
            ' then collapsed, whichever nodes were selected.
            node = DirectCast(Views(0), QDbViewNode)
            ' Tree.Nodes must be an ArrayList for this cast to succeed.
            For Each node In CType(node.Tree.Nodes, ArrayList)
                node.CollapseAll()
            Next node
        End If
        Return True
    End Function

    ''' <summary>Undo method.</summary>
    ''' <returns>True, if undone successfully.</returns>
    ''' <remarks>
    ''' All model-objects of the given command context tree view nodes will
    ''' be expanded recursively and their IsExpanded state will be updated.
    ''' </remarks>
    Public Overrides Function Undo() As Boolean
        Dim commandExpandAll As QDbCommandExpandAll

        ' Undo runs an ExpandAll cloned from this command and flagged as undo.
        commandExpandAll = New QDbCommandExpandAll(Me)
        commandExpandAll.IsUndo = True
        Return commandExpandAll.Execute()
    End Function

    ''' <summary>Retuns the localized description for the given description type.</summary>
    ''' <param name="iDescriptionType">description type</param>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Dim node As QDbViewNode = CType(Me.View, QDbViewNode)

            Select Case iDescriptionType
                Case QDeDescriptionType.UndoRedoList
                    ' With several nodes the entry shows the count, e.g. "Collapse all of 3
                    ' Nodes"; otherwise the parent and node texts are used as in Collapse.
                    If Views.Count > 1 Then
                        Return String.Format( _
                            "{0} of {1} Nodes", _
                            Description(QDeDescriptionType.Text), _
                            Views.Count)
                    ElseIf node.Parent Is Nothing Then
                        Return MyBase.Description(QDeDescriptionType.Text)
                    Else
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

        ' Unlike Collapse, CommandAllowed is not consulted: any expanded selected node enables
        ' the command.
        If Visible AndAlso iCommandContext.HasViews Then
            For Each currentView In iCommandContext.Views
                If TypeOf currentView Is QDbViewNode AndAlso currentView.Expanded Then
                    isEnabled = True
                    Exit For
                End If
            Next
        End If
        Me.Enabled = isEnabled
    End Sub

End Class
