''' <summary>Removes references from elements, for example filter in filter or 
''' abshaenig.</summary>
Friend Class QDbCommandDereference
    Inherits QDbCommandBase

    ''' <summary>Initializes this command instance.</summary>
    ''' <remarks>Default initialization with general constants.</remarks>
    Protected Overrides Sub Init()
        Init("Dereference", QDgConstants.IconId.Nil, "235", "Remove reference")
    End Sub

    ''' <summary>Initializes this command instance.</summary>
    Protected Overrides Sub Init _
        (ByVal iName As String, _
        ByVal iIconId As Integer, _
        ByVal iTextKey As String, _
        ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsContextDependent = True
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
    ''' <returns>True, if command executes successfully.</returns>
    ''' <remarks>Copies the structure of the command context's model-object
    ''' and exchanges it by original structure.</remarks>
    ''' <example>The command context's model-object is of type QDbStructure.
    ''' Exchanges the structure by a coopy of the structure, this does remove
    ''' a possible reference to this or another structure.
    ''' Copies the filter of the command context's model-object and merges it into
    ''' the parent of the parent. The old filter is removed.
    ''' </example>
    Protected Overrides Function ExecuteCommand() As Boolean
        'QDbCommandContext: HasViewWithClass(QDbStructure) or HasViewWithClass(QDbFilter)
        Dim currentView As IQDView
        Dim copyInfo As QDbCopyInfo
        Dim dereferenceElement As QDbElement
        Dim copyStructure As QDbStructure
        Dim originalStructure As QDbStructure
        Dim copyInfoFilter As QDbCopyInfo
        Dim copyOfFilter As QDbFilter
        Dim currentFilter As QDbFilter
        Dim parentFilter As QDbFilter
        Dim query As QDbQuery
        Dim wasExchanged As Boolean
        Dim whereUsed As QDcWhereUsedInfo


        If ViewsCount > 0 Then
            For Each currentView In Views
                ' Select Case True takes the first matching type test; views that are neither
                ' a structure nor a filter are ignored.
                Select Case True
                    Case TypeOf currentView.ModelObject Is QDbStructure
                        originalStructure = DirectCast(currentView.ModelObject, QDbStructure)
                        copyInfo = Nothing
                        dereferenceElement = Nothing
                        ' Only a reusable structure is dereferenced; a local structure is left
                        ' as it is.
                        If originalStructure.Reusable Then
                            copyInfo = New QDbCopyInfo(New Hashtable)
                            ' The copy is taken without cells.
                            copyInfo.CopyWithCells = False
                            copyStructure = DirectCast( _
                                originalStructure.Copy( _
                                    QDeMode.FlatWithRoot, _
                                    copyInfo), _
                                QDbStructure)
                            ' Flags the copy as changed so it is saved as a new local
                            ' structure.
                            copyStructure.Changed(False) = True
                            ' Map names are cleared on the copy and on every element it uses,
                            ' so none of them carries the name of the reusable original.
                            copyStructure.MapName.Value = ""
                            For Each dereferenceElement In copyStructure.Using
                                dereferenceElement.MapName.Value = ""
                            Next
                            ' Exchange receives the same copyInfo that was built during the
                            ' copy, so it can relate copied elements to their originals.
                            wasExchanged = originalStructure.Exchange( _
                                                copyStructure, _
                                                copyInfo)
                        End If
                    Case TypeOf currentView.ModelObject Is QDbFilter
                        currentFilter = Nothing
                        parentFilter = Nothing
                        copyOfFilter = Nothing
                        copyInfoFilter = Nothing
                        query = Nothing
                        whereUsed = Nothing
                        currentFilter = DirectCast(currentView.ModelObject, QDbFilter)
                        If Not currentFilter Is Nothing Then
                            copyOfFilter = DirectCast(currentFilter.Copy(QDeMode.FlatWithRoot, copyInfoFilter), QDbFilter)
                            ' Only a filter nested directly inside a filter that sits under
                            ' the query is dereferenced; any other nesting is left unchanged.
                            If TypeOf currentFilter.Parent Is QDbFilter Then
                                parentFilter = DirectCast(currentFilter.Parent, QDbFilter)
                                If TypeOf parentFilter.Parent Is QDbQuery Then
                                    query = DirectCast(parentFilter.Parent, QDbQuery)
                                    ' The nested filter is removed before its copy is merged
                                    ' into the parent, so the parent never holds both.
                                    currentFilter.Remove( _
                                        New QDbDeleteInfo(QDeMode.FlatWithRoot, CurrentCommandContext.AreaType), _
                                        whereUsed)
                                    parentFilter.MergeFilter(copyOfFilter)
                                    ' Flags the query as changed, keeps focus in the current
                                    ' area and redisplays only its Using.
                                    query.Changed(False) = True
                                    query.FocusOnNextRefresh = CurrentCommandContext.AreaType
                                    query.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
                                End If
                            End If
                        End If
                End Select
            Next currentView
            Return True
        End If
    End Function

    ''' <summary>
    ''' Updates the visible and enabled state of the command's associated control
    ''' based on a given <see cref="QDcCommandContext">command context</see>.
    ''' </summary>
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
        Dim isVisible As Boolean = False

        ' Visibility depends on the focused view only, while execution handles every selected
        ' view.
        If Not iCommandContext.View Is Nothing AndAlso _
            ((TypeOf iCommandContext.View.ModelObject Is QDbFilter) OrElse _
            (TypeOf iCommandContext.View.ModelObject Is QDbStructure)) Then
            isVisible = True
        End If

        Me.Visible = isVisible
        If Visible Then
            CommandAllowed(iCommandContext)
        End If
    End Sub

End Class
