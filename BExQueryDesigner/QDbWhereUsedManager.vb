' Keeps one shared where-used protocol tree and shows it in the main window. InitWhereUsed, run by
' the static constructor, builds a root with an internal-references node and, on request, an
' external one. AddDeleteInfo groups a list of using entries under a new node for the used
' element. ExternalReferencesGet fills such a list from a server call. Display hands the root's
' view to the main window.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.querydesigner.comm
Imports dramevel.bi.et.querydesigner.appl
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0

Partial Friend Class QDbWhereUsedManager
    ''' <summary>
    ''' InitWhereUsed replaces all three nodes, while Clear replaces only the root.
    ''' </summary>
    Private Shared msProtocolRoot, msInternalReferences, msExternalReferences As QDbWhereUsedInfo

    Shared Sub New()
        InitWhereUsed(True)
    End Sub

    Public Shared Sub InitWhereUsed(ByVal iWithExternalReferences As Boolean)
        msProtocolRoot = New QDbWhereUsedInfo(QDeWhereUsedType.RootInternal)

        'Gliederung des Protokolls:
        msInternalReferences = New QDbWhereUsedInfo(QDeWhereUsedType.RootInternal)
        msProtocolRoot.Add(msInternalReferences)
        'Externe Refenzen werden erst eingesetzt, wenn man in der Modellierungsoberfläche
        'beim Ausführen des DELETE-Commands (QDoCommandDelete) feststellt, dass außerhalb
        'der aktuellen Query-Sitzung Änderungen an dem zu löschenden Objekt vorgenommen
        'wurden. Zuvor müssen also auch keine externen Referenzen gesucht werden.
        msExternalReferences = New QDbWhereUsedInfo(QDeWhereUsedType.RootExternal)
        msExternalReferences.Expanded(QDeAreaType.WhereUsedInfo) = False
        ' Without external references the external node still exists and can receive entries, but
        ' it is not under the root, so it is not displayed.
        If iWithExternalReferences Then
            msProtocolRoot.Add(msExternalReferences)
        End If

    End Sub

    Public Shared Sub Clear()
        msProtocolRoot = New QDbWhereUsedInfo(QDeWhereUsedType.RootInternal)
    End Sub

    Public Shared Sub AddDeleteInfo(ByVal iUsed As QDbElement, ByVal iUsingList As QDcWhereUsedInfo)
        Dim lInternalNode As QDbWhereUsedInfo = Nothing
        Dim lExternalNode As QDbWhereUsedInfo = Nothing
        Dim info As QDbWhereUsedInfo

        If iUsingList Is Nothing Then
            Exit Sub
        End If

        ' The first pass creates at most one used-element node per branch, only for types present,
        ' and stops once both exist. For example, two internal entries and one external entry
        ' yield one node in each branch.
        For Each info In iUsingList
            If info.Type = QDeWhereUsedType.UsingNodeInternal AndAlso lInternalNode Is Nothing Then
                lInternalNode = New QDbWhereUsedInfo(QDeWhereUsedType.UsedNodeInternal, iUsed)
                msInternalReferences.Add(lInternalNode)
            ElseIf info.Type = QDeWhereUsedType.UsingNodeExternal AndAlso lExternalNode Is Nothing Then
                lExternalNode = New QDbWhereUsedInfo(QDeWhereUsedType.UsedNodeExternal, iUsed)
                msExternalReferences.Add(lExternalNode)
                lExternalNode.Loaded = True
                lExternalNode.Expanded(QDeAreaType.WhereUsedInfo) = True
            End If
            If Not lExternalNode Is Nothing AndAlso Not lInternalNode Is Nothing Then
                Exit For
            End If
        Next

        ' Every entry goes under its branch's node; each type met has a node, because the first
        ' pass stops early only after creating both.
        For Each info In iUsingList
            If info.Type = QDeWhereUsedType.UsingNodeInternal Then
                lInternalNode.Children.Add(info, False)
            ElseIf info.Type = QDeWhereUsedType.UsingNodeExternal Then
                lExternalNode.Children.Add(info, False)
            End If
        Next

    End Sub

    Public Shared Sub Display(ByVal iMainWindow As QDfMain)
        Dim lView As IQDView = msProtocolRoot.ToDisplay(QDeAreaType.WhereUsedInfo)
        iMainWindow.oWhereUsed.Root = CType(lView, QDbViewNode)
    End Sub

    Shared Function InternalReferences() As QDbWhereUsedInfo
        InternalReferences = msInternalReferences
    End Function

    Shared Function ExternalReferences() As QDbWhereUsedInfo
        ExternalReferences = msExternalReferences
    End Function

    Public Shared Function ExternalReferencesGet(ByVal iElement As QDbElement, ByVal cWhereUsedList As QDcWhereUsedInfo, ByVal iIgnoreList As QDcElement) As Boolean
        Dim lElementType As Boolean
        Dim lReturnCode As Integer
        Dim lSuccess As Boolean = False
        Dim lTable As RSZ_X_WHERE_USED_INFOTable = New RSZ_X_WHERE_USED_INFOTable
        Dim lException As SAP.Connector.RfcException
        Dim lRow As RSZ_X_WHERE_USED_INFO
        ' Queries, filters and variables are passed as True in the server call; other elements as
        ' False.
        lElementType = ((TypeOf iElement Is QDbQuery) OrElse (TypeOf iElement Is QDbFilter) OrElse _
                        (TypeOf iElement Is QDbVariable))
        lException = Nothing

        Try
            CommunicationFactory.RZX0.rszxWhereUsedListGet(iElement.Uid, lElementType, lTable, lReturnCode)
        Catch ex As SAP.Connector.RfcException
            lException = ex
            ' The caught exception becomes the generic call-error code, so GetServerError
            ' evaluates it like any failed return code.
            lReturnCode = CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        If QDbMessageManager.GetServerError(lReturnCode, lException, 1, "") Then
            Dim lInfo As QDbWhereUsedInfo
            For Each lRow In lTable
                lInfo = New QDbWhereUsedInfo(QDeWhereUsedType.UsingNodeExternal)
                If lInfo.FromTable(lRow) Then
                    ' A row is kept when it has no element, no ignore list is given, or its
                    ' element is not in the list. Success means at least one row was added.
                    If lInfo.Element Is Nothing OrElse iIgnoreList Is Nothing OrElse Not iIgnoreList.Contains(lInfo.Element) Then
                        cWhereUsedList.Add(lInfo, True)
                        lSuccess = True
                    End If
                End If
            Next lRow
        Else
            ' When GetServerError returns False, the result is True and cWhereUsedList is
            ' unchanged.
            lSuccess = True
        End If

        ExternalReferencesGet = lSuccess

    End Function
End Class
