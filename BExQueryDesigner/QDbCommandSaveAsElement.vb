' Saves the selected elements, or the currently active one, under a new technical name and
' description. ExecuteCommand goes element by element. It proposes a name, asks for name and text
' through SaveDialog, runs a server authority check, decides whether to copy the element or save
' it in place, and renames the result. It then hands the result to the Save overload. Save guards
' itself with the shared mIsSaving flag of QDbCommandSave, calls the base save, then relinks or
' reloads by element type; when the save fails, the caller restores the old name and text.
' DeriveText keeps the command text in step with the element.
Option Strict On
Option Explicit On
Imports dramevel.bi.et.common.appl


''' --------------------------------------------------------------------------------
''' <summary>
''' Command class for saving as new element
''' </summary>
''' --------------------------------------------------------------------------------
Friend Class QDbCommandSaveAsElement
    Inherits QDbCommandSaveElement


    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' initializes the command.
    ''' </summary>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub Init()
        ' Text key 032 with default Save as...; DeriveText uses the same pair when no element is
        ' given.
        Init("SaveAsElement", QDgConstants.IconId.SaveAs, "032", "Save as...")
    End Sub

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' constructs the command.
    ''' </summary>
    ''' <param name="iApplicationData">The application data.</param>
    '''--------------------------------------------------------------------------------
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        ' Set after the base constructor has run; the copy constructor below does not set it.
        Me.pContextChangedForce = True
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
    ''' executes the save as new command for all saveable elements from the selection
    ''' or currently active element
    ''' </summary>
    ''' <returns>success of the command</returns>
    '''--------------------------------------------------------------------------------
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lSaveAsElement As QDbElement
        Dim lElements As QDcElement
        Dim lSuccess As Boolean = True
        Dim lSuccess1 As Boolean
        Dim lText As String
        Dim lName As String
        Dim lNameBefore As String
        Dim lTextBefore As String
        Dim lHidden As Integer
        Dim lSe As SAP.Connector.RfcException
        Dim lSavedElement As QDbElement
        Dim lCopyInfo As QDbCopyInfo

        ' Each element gets its own dialog and save, and lSuccess ends True only if every
        ' processed element succeeds.
        lElements = FindSaveElements(CurrentCommandContext)
        For Each lSaveAsElement In lElements.ToArray()
            lSuccess1 = False
            ' lText carries the technical name and lName the description: SaveDialog receives
            ' lName as its text argument and lText as its name argument.
            lText = lSaveAsElement.Name.Value
            ' The proposed technical name falls back from the element's name to a structure's
            ' MapName and finally to a name generated for the info provider.
            If lText = "" Then
                If TypeOf lSaveAsElement Is QDbStructure Then
                    lText = lSaveAsElement.MapName.Value
                End If
                If lText = "" Then
                    lText = QDpName.TechnicalNameGenerate(ApplicationData.InfoProvider, lSaveAsElement)
                End If
            End If
            lName = lSaveAsElement.Text.ValueResolved
            ' True is passed as the generated-name flag whatever the name's source, and both ByRef
            ' values come back holding what the dialog returned.
            lSuccess1 = Me.SaveDialog(lSaveAsElement.Description(QDeDescriptionType.SaveAsCommandText), lName, lText, lSaveAsElement.ElementSubType, True)

            ' A cancelled dialog or an empty technical name skips this element and counts as a
            ' failure for the overall result.
            If lSuccess1 AndAlso lText.Length > 0 Then
                lSe = Nothing
                Try
                    ' Authority check on the server for the new technical name and element type; a
                    ' thrown exception is kept in lSe and lHidden is set to RfcErrorCall, so
                    ' GetServerError sees both.
                    Communication.CommunicationFactory.RZX0.rszxComponentAuthtyCheck(ApplicationData.InfoProvider.Name.Value, _
                                                lText, "", "", QDgEnum.ToAbap(lSaveAsElement.ElementType), "01", lHidden)
                Catch lSe
                    lHidden = Communication.CommunicationFactory.CRfcError.RfcErrorCall
                End Try
                ' Only when GetServerError returns True is the element copied or saved.
                If QDbMessageManager.GetServerError(lHidden, lSe, 1, "") Then
                    lCopyInfo = Nothing
                    ' Structures are copied without their cells; only this branch creates
                    ' lCopyInfo, so both Exchange steps below run for structures only.
                    If TypeOf lSaveAsElement Is QDbStructure Then
                        'do not copy the cells for structures
                        lCopyInfo = New QDbCopyInfo(New Hashtable)
                        lCopyInfo.CopyWithCells = False
                    End If
                    ' A reusable element that already exists is saved as a FlatWithRoot copy, and
                    ' the copy is given delete access.
                    If lSaveAsElement.Reusable AndAlso Not lSaveAsElement.IsNew Then
                        'reusable elements have to be copied
                        lSavedElement = lSaveAsElement.Copy(QDeMode.FlatWithRoot, lCopyInfo)
                        If Not lSavedElement Is Nothing Then
                            lSavedElement.RequestAccessLevel(QDeAccess.Delete)
                        End If
                    ElseIf TypeOf lSaveAsElement Is QDbFilter Then
                        ' Any other filter is copied as well, and every element it uses has its
                        ' Switch cleared.
                        lSavedElement = lSaveAsElement.Copy(CType(QDeMode.Flat + QDeMode.WithRoot, QDeMode), Nothing)
                        Dim lUsedElement As QDbElement
                        If Not lSavedElement Is Nothing Then
                            For Each lUsedElement In lSavedElement.UsingDeep
                                'you don't save a filter from the reusable filter list but from a specific filter usage
                                'thus the filter is no longer reusable
                                lUsedElement.Switch.Value = ""
                            Next
                            lSavedElement.RequestAccessLevel(QDeAccess.Delete)
                        End If
                    Else
                        ' Everything else, including new reusable elements, is renamed and saved
                        ' in place.
                        lSavedElement = lSaveAsElement
                    End If
                    If lSavedElement Is Nothing Then
                        lSuccess1 = False
                    Else
                        lSavedElement.InfoProvider = ApplicationData.InfoProvider
                        ' Old name and text are kept so a failed save can restore them.
                        lNameBefore = lSavedElement.Name.Value
                        lTextBefore = lSavedElement.Text.Value
                        lSavedElement.Name.Value = lText
                        lSavedElement.Name.Message = Nothing
                        lSavedElement.Text.Value = lName
                        QDgGlobal.DoEvents()
                        If Not lCopyInfo Is Nothing Then
                            'resolve reusable, filter elements
                            lSaveAsElement.Exchange(lSavedElement, lCopyInfo)
                        End If
                        ' Save below runs the actual save and the type-specific follow-up; it
                        ' returns False without saving while another save is running.
                        lSuccess1 = Me.Save(lSaveAsElement, lSavedElement)
                        If lSuccess1 Then
                            ' On success the custom context points at the saved element.
                            pCustomCommandContext = CalculateContext(lSavedElement)
                        Else
                            ' On failure the exchange is reversed with the inverted copy info, and
                            ' the old name and text are put back.
                            If Not lCopyInfo Is Nothing Then
                                'undo the exchange
                                lSavedElement.Exchange(lSaveAsElement, lCopyInfo.Invert)
                            End If
                            lSavedElement.Name.Value = lNameBefore
                            lSavedElement.Text.Value = lTextBefore
                        End If
                    End If
                End If
            End If
            lSuccess = lSuccess AndAlso lSuccess1
            ' After a failed server call the remaining elements are not processed.
            If lHidden = Communication.CommunicationFactory.CRfcError.RfcErrorCall Then
                Exit For
            End If
        Next
        Return lSuccess
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' Saves the element. Beside that it checks if the drilldown table should be
    ''' updated with a new technical name (required for saving filters).
    ''' </summary>
    ''' <param name="iOriginalElement">original element which was saved as</param>
    ''' <param name="iSaveElement">new saved element</param>
    ''' <returns>success of the operation</returns>
    '''--------------------------------------------------------------------------------
    Protected Overridable Overloads Function Save(ByVal iOriginalElement As QDbElement, ByVal iSaveElement As QDbElement) As Boolean
        Dim lResult As Boolean
        ' A nested call while a save is running saves nothing and returns False. The flag is
        ' cleared only when the save that set it finishes.
        If Not QDbCommandSave.mIsSaving Then
            QDbCommandSave.mIsSaving = True
            lResult = MyBase.Save(iSaveElement, False)
            If lResult Then
                Dim lParentElpath As QDbElement
                Dim lFilter As QDbFilter
                ' Select Case True runs only the first branch whose type test holds.
                Select Case True
                    Case TypeOf iSaveElement Is QDbQuery
                        ' When saving produced a different object, the original query is marked
                        ' unchanged; the query is then loaded again under its new name.
                        If Not iSaveElement Is iOriginalElement Then
                            'mark original element as a save result
                            iOriginalElement.Changed(True) = False
                        End If
                        ApplicationData.SyncLoadQuery(iSaveElement.Name.Value)
                    Case TypeOf iSaveElement Is QDbStructure
                        ' Only for a reusable original is the parent area in the current context
                        ' redisplayed completely.
                        If iOriginalElement.Reusable Then
                            iSaveElement.ParentArea(CurrentCommandContext.AreaType).OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                        End If
                    Case TypeOf iSaveElement Is QDbFilter
                        ' The filter owner is the original's parent, or the query filter if it has
                        ' none; a reusable original is replaced there by the saved element,
                        ' otherwise the query filter is cleared and uses only the saved element.
                        lFilter = CurrentQuery.Filter
                        lParentElpath = iOriginalElement.Parent
                        If lParentElpath Is Nothing Then
                            lParentElpath = lFilter
                        End If
                        If iOriginalElement.Reusable Then
                            lParentElpath.UsingRemove(iOriginalElement)
                            lParentElpath.UsingAdd(iSaveElement)
                        Else 'not reusable
                            lFilter.Clear(True)
                            lFilter.UsingAdd(iSaveElement)
                        End If
                        ' Both filter areas redisplay in full after the relinking.
                        lFilter.FilterSpace.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                        lFilter.FilterState.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                End Select
            End If
            If lResult Then
                ' The success message follows the type-specific step and is shown only for a
                ' successful save.
                MessageSuccessfulSave(iSaveElement)
            End If
            QDbCommandSave.mIsSaving = False
        End If
        Return lResult
    End Function

    '''--------------------------------------------------------------------------------
    ''' <summary>
    ''' derives the command text
    ''' </summary>
    ''' <param name="iElement">element from where the text is derived</param>
    '''--------------------------------------------------------------------------------
    Protected Overrides Sub DeriveText(ByVal iElement As QDbElement)
        ' Without an element the text pool default is used, otherwise the element's save-as
        ' description; tooltip and command text always match.
        Dim lName As String = ""

        If iElement Is Nothing Then
            lName = QDgGlobal.TextPool("032", "Save as...")
        Else
            lName = iElement.Description(QDeDescriptionType.SaveAsCommandText)
        End If

        pToolTip = lName
        Text = lName
    End Sub

End Class
