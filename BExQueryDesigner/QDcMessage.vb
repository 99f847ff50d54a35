' Keeps a list of messages ordered by MessageType and sorts them into folders for display. Every
' Add overload ends in AddSorted, which skips a message already present and otherwise inserts the
' message before the first entry with a lower MessageType value. For display, a root list creates
' three child lists once and refills them from its own messages on each header call; its detail
' step then shows each non-empty child as a folder. CheckForMessage and CheckForNextMessage scan
' the list for one model object. op_OR, op_XOR and the Or and Xor operators each build a new
' combined list.
Imports dramevel.bi.et.common.appl

''' <summary>
''' mIsDisplayMessageList sets which of two roles an instance plays: the root that splits its
''' messages into folders, or a child folder list that displays its own messages.
''' </summary>
Class QDcMessage
    Inherits QDcCollectionBase
    ''' <summary>
    ''' In ToDisplayHeader, this query's deep content decides which element messages go to the query
    ''' folder; when it is Nothing, only messages on a query object itself go there.
    ''' </summary>
    Private mProcessedQuery As QDbQuery

#Region "member"
    ''' <summary>
    ''' View node cached by the first parameterless ToDisplay call and refilled on later calls
    ''' instead of being rebuilt.
    ''' </summary>
    Private mMessageRoot As QDbViewNode
    ''' <summary>
    ''' False on lists made by callers. It is set True only on the three child lists, which switches
    ''' header and detail to plain list display.
    ''' </summary>
    Private mIsDisplayMessageList As Boolean
    Private mMessagesStatus As QDcMessage  ' Status for this query
    Private mMessagesQuery As QDcMessage   ' Query elements
    Private mMessagesSystem As QDcMessage  ' InfoProviders, MultiProviders, Favorites
    ''' <summary>
    ''' Set only on the child lists; every other list reports the default 0 through IconId.
    ''' </summary>
    Private mIconId As Integer
#End Region

#Region "Initialisation"
    '---------------------------------------------------------------------------------------------------- create extended version
    Private Sub Init()

        IsContainingQueryElements = True

    End Sub
    '--------------------------------------------------------------------------------------------------------- create for variable
    Public Sub New(ByVal iDebugId As String)

        MyBase.New(iDebugId)
        Init()

    End Sub
#End Region

#Region "Collection methods"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Function Add(ByVal iValue As QDbMessage, Optional ByVal iWithDuplicates As Boolean = False) As Integer

        ' Goes through AddSorted rather than the base Add so the order holds. The returned value
        ' is the insert position, or -1 when the message was appended or was already present.
        Add = AddSorted(iValue, iWithDuplicates)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Shadows Sub Remove(ByVal iValue As QDbMessage)

        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Overloads Function Contains(ByVal iValue As QDbMessage) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function

    ' ---------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbMessage, Optional ByVal iWithDuplicates As Boolean = False)

        ' Bypasses the sorting and the containment check of AddSorted; the caller chooses the
        ' position.
        MyBase.Insert(iIndex, iValue, iWithDuplicates)

    End Sub

    ' ------------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Shadows Property Item(ByVal iIndex As Integer) As QDbMessage

        Get
            Item = MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDbMessage)
            MyBase.Item(iIndex) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As QDbMessage

        Get
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDbMessage)
            MyBase.Item(iKey) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As QDbMessage) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property

#End Region

#Region "Methods (public)"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Function Add(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iClass As String, ByVal iNumber As Integer, Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "") As QDbMessage

        ' Builds a message from a class, a number and up to four parameters. The duplicates flag
        ' True reaches the base only when the new message is appended at the end.
        Add = New QDbMessage(iModelObject, iAreaType, iType, iClass, iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        AddSorted(Add, True)

    End Function

    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Function Add(ByVal isError As Communication.RZX0.RRX_MESG, Optional ByVal iModelObject As QDbModelBase = Nothing, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbMessage

        ' Maps a server message record. The type goes through QDgEnum.ToErrorType and ARBGB
        ' becomes the class. TXTNR is read with Val, so only its leading digits count: "123" gives
        ' 123, "12a" gives 12, and an empty or non-numeric text gives 0.
        Add = New QDbMessage(iModelObject, iAreaType, QDgEnum.ToErrorType(isError.MSGTY), isError.ARBGB, CInt(Val(isError.TXTNR)), isError.MSGV1, isError.MSGV2, isError.MSGV3, isError.MSGV4)
        AddSorted(Add, True)

    End Function
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Function Add(ByVal iMessage As String, Optional ByVal iType As QDeMessageType = QDeMessageType.Information, Optional ByVal iModelObject As QDbModelBase = Nothing, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil, Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "") As QDbMessage

        ' Free text becomes the message itself under a fixed class and number.
        Add = New QDbMessage(iModelObject, iAreaType, iType, "R9E", "0", iMessage, False, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        AddSorted(Add, True)

    End Function

    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Function Add(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iNumber As Integer, Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "") As QDbMessage

        ' Number-only variant with no class argument; the QDbMessage constructor fills in the
        ' rest.
        Add = New QDbMessage(iModelObject, iAreaType, iType, iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        AddSorted(Add, True)

    End Function

#End Region

#Region "Methods (private)"
    '--------------------------------------------------------------------------------------------------------------- Sort and Add
    Private Function AddSorted(ByVal iMessage As QDbMessage, ByVal iWithDuplicates As Boolean) As Integer

        Dim cIndex As Integer
        Dim eMessage As QDbMessage

        ' -1 stays when no entry has a lower MessageType value. Example with types 3, 3, 1: a new
        ' 2 finds the first lower value at index 2 and gives 3, 3, 2, 1. A new 3 also lands at
        ' index 2, after the existing 3s, so equal types keep their arrival order. A new 0 finds
        ' nothing lower and is appended.
        AddSorted = -1

        ' --- already contained?
        If Not Contains(iMessage) Then

            For cIndex = 0 To Count - 1

                eMessage = Item(cIndex)

                ' --- store position of first element with higher precedence
                If eMessage.MessageType < iMessage.MessageType Then
                    AddSorted = cIndex
                    Exit For
                End If

            Next

            '--- we didnt find a higher one so we append at the end
            If AddSorted >= 0 Then
                ' The base Insert always gets False for duplicates, so iWithDuplicates matters
                ' only on the append path.
                MyBase.Insert(AddSorted, iMessage, False)
            Else

                MyBase.Add(iMessage, iWithDuplicates)

            End If

        End If

    End Function
#End Region

#Region "Methods (public)"
    '------------------------------------------------------------------------------------------------------------- check for error
    Public Function CheckForMessage(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByRef eIndex As Integer, ByRef eMessage As QDbMessage) As Boolean

        ' CHecks if The model has an error. The index is the start search Index
        ' It is incremented by one before. When a model type is cound the index ist set to the error and the Message is Returned
        ' otherwise the index is set behind the error count and and Mesage = nothing is returned.

        eIndex = -1
        ' Starting at -1 makes the scan begin at index 0.
        CheckForMessage = CheckForNextMessage(iModelObject, iAreaType, eIndex, eMessage)

    End Function


    '------------------------------------------------------------------------------------------------------------- check for error
    Public Function CheckForNextMessage(ByVal iModelObject As QDbModelBase, ByVal iAreaType As QDeAreaType, ByRef cIndex As Integer, ByRef eMessage As QDbMessage) As Boolean

        ' CHecks if The model has an error. The index is the start search Index
        ' It is incremented by one before. When a model type is cound the index ist set to the error and the Message is Returned
        ' otherwise the index is set behind the error count and and Mesage = nothing is returned.

        Dim cCount As Integer
        Dim eEntry As QDbMessage
        eMessage = Nothing

        ' Compares the model object by reference, so passing Nothing finds the messages that have
        ' no model object. A message with area Nil matches any requested area. Example: with hits
        ' at 1 and 4, repeated calls move cIndex from -1 to 1, then 4, then Count.
        For cCount = cIndex + 1 To Me.Count - 1

            eEntry = Me.Item(cCount)

            If eEntry.ModelObject Is iModelObject Then
                If eEntry.AreaType = QDeAreaType.Nil OrElse _
                   eEntry.AreaType = iAreaType Then
                    cIndex = cCount
                    eMessage = eEntry
                    CheckForNextMessage = True
                    Exit For
                End If

            End If

        Next

        If Not CheckForNextMessage Then
            cIndex = Count
        End If

    End Function

    ' ---------------------------------------------------------------------------------------------------------------- COMBINE OR
    Public Overloads Function op_OR(ByVal iErrorList As QDcMessage) As QDcMessage

        Dim eError As QDbMessage
        'This is Element '
        op_OR = New QDcMessage("QDcError::op_OR")

        ' Builds a new list from all of this list's messages, then adds the other list's messages
        ' whose Key is not found here. Both inputs stay unchanged, and Add re-sorts and skips
        ' messages the new list already contains.
        For Each eError In Me
            'Add Element
            op_OR.Add(eError, False)
        Next

        If Not iErrorList Is Nothing Then
            For Each eError In iErrorList
                If Not Me.Contains(eError.Key) Then
                    op_OR.Add(eError, False)
                End If
            Next
        End If

    End Function

    ' --------------------------------------------------------------------------------------------------------------- COMBINE XOR
    Public Overloads Function op_XOR(ByVal iErrorList As QDcMessage) As QDcMessage

        Dim eError As QDbMessage
        'This is Element '
        op_XOR = New QDcMessage("QDcError::op_XOR")

        ' Keeps this list's messages whose Key is absent from the other list, then adds the other
        ' list's messages whose Key is absent from this one. A Nothing argument returns a sorted
        ' copy of this list.
        For Each eError In Me
            'Add Element
            If iErrorList Is Nothing Then
                op_XOR.Add(eError, False)
            ElseIf Not iErrorList.Contains(eError.Key) Then
                op_XOR.Add(eError, False)
            End If
        Next

        If Not iErrorList Is Nothing Then
            For Each eError In iErrorList
                If Not Me.Contains(eError.Key) Then
                    op_XOR.Add(eError, False)
                End If
            Next
        End If

    End Function

#End Region

#Region "Display"
    ' -------------------------------------------------------------------------------------------------------------------- display
    Public Overloads Function ToDisplay() As QDbViewNode

        ' On the first call the root view is created with a Message-area display context and
        ' cached. Each call refills it through the view-based ToDisplay and returns the same node.
        If mMessageRoot Is Nothing Then
            Dim cDisplayContext As New QDbDisplayContext(QDeAreaType.Message)
            mMessageRoot = ToDisplayViewGet(cDisplayContext)
        End If

        ToDisplay(mMessageRoot, mMessageRoot.DisplayContext)

        Return mMessageRoot

    End Function
    ''' <summary>
    ''' Only a root list splits its messages; a child list runs just the base header and the
    ''' expansion.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim eResult As QDeToDisplayResult
        Dim cMessage As QDbMessage
        Dim eDeepQueryContent As QDcElement = Nothing

        eResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        If Not mIsDisplayMessageList Then

            'Use mMessageStatus as flag of this method was already called
            If mMessagesStatus Is Nothing Then
                mMessagesStatus = New QDcMessage(QDgGlobal.DisplayClassAndMethod & "- Status messages")
                mMessagesQuery = New QDcMessage(QDgGlobal.DisplayClassAndMethod & "- Query messages")
                mMessagesSystem = New QDcMessage(QDgGlobal.DisplayClassAndMethod & "- System messages")
                mMessagesStatus.mIsDisplayMessageList = True
                mMessagesQuery.mIsDisplayMessageList = True
                mMessagesSystem.mIsDisplayMessageList = True
                mMessagesStatus.Text = QDgGlobal.TextPool("ZUK", "Status messages")
                mMessagesQuery.Text = QDgGlobal.TextPool("ZUJ", "Messages related to this query")
                mMessagesSystem.Text = QDgGlobal.TextPool("ZUI", "Messages found for elements persisted on server")
                mMessagesStatus.mIconId = QDgConstants.IconId.WorkingPlan
                mMessagesQuery.mIconId = QDgConstants.IconId.Query
                mMessagesSystem.mIconId = QDgConstants.IconId.InfoProvider
            End If

            'Compute Values for the folders
            mMessagesStatus.Clear()
            mMessagesQuery.Clear()
            mMessagesSystem.Clear()

            If Not ProcessedQuery Is Nothing Then
                eDeepQueryContent = ProcessedQuery.UsingDeep
            End If

            ' ToArray iterates a snapshot of the list. Messages without a model object go to
            ' status. The query itself, or an element inside ProcessedQuery's deep content, goes
            ' to query, and any other element goes to system. Any other kind of model object is
            ' logged and left out of all three folders. Adding with True keeps each child list
            ' sorted through AddSorted.
            For Each cMessage In Me.ToArray
                If cMessage.ModelObject Is Nothing Then
                    mMessagesStatus.Add(cMessage, True)
                ElseIf TypeOf cMessage.ModelObject Is QDbElement Then
                    If TypeOf cMessage.ModelObject Is QDbQuery OrElse (Not eDeepQueryContent Is Nothing AndAlso eDeepQueryContent.Contains(CType(cMessage.ModelObject, QDbElement))) Then
                        mMessagesQuery.Add(cMessage, True)
                    Else
                        mMessagesSystem.Add(cMessage, True)
                    End If
                Else
                    Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- wrong message", "")
                End If
            Next

            ' The root caption is set after the base header has run.
            cView.Text = QDgGlobal.TextPool("038", "Messages")
        End If

        ' Expand messages to be visible
        cView.Expanded = True
        ToDisplayHeader = eResult

    End Function
    ' -------------------------------------------------------------------------------------------------------------------- Display
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim eResult As QDeToDisplayResult
        Dim cFolder As IQDView

        ' On a root list, ToDisplayHeader must run first, because the three child lists are
        ' created there and are Nothing before that.
        If mIsDisplayMessageList Then

            'for status folders
            eResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

        Else

            'Create Folders
            If mMessagesStatus.Count > 0 Then
                ' Only non-empty folders are added, always in the order status, query, system.
                ' Each child's ToDisplay reuses and refills its own cached node.
                cFolder = mMessagesStatus.ToDisplay
                cView.Add(cFolder, -1)
            End If

            If mMessagesQuery.Count > 0 Then
                cFolder = mMessagesQuery.ToDisplay
                cView.Add(cFolder, -1)
            End If

            If mMessagesSystem.Count > 0 Then
                cFolder = mMessagesSystem.ToDisplay
                cView.Add(cFolder, -1)
            End If

            eResult = QDeToDisplayResult.Display
        End If

        ToDisplayDetail = eResult

    End Function
#End Region

#Region "Properties"
    Public Property ProcessedQuery() As QDbQuery
        Get
            ProcessedQuery = mProcessedQuery
        End Get
        Set(ByVal Value As QDbQuery)
            mProcessedQuery = Value
        End Set
    End Property

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            IconId = mIconId
        End Get
    End Property

    ''' <summary>
    ''' Clears only this list. The child lists keep their contents until the next header call
    ''' empties them.
    ''' </summary>
    Public Overrides Sub Clear()

        MyBase.Clear()
    End Sub
#End Region


#Region "Operators"
    ''' <summary>The messages of both lists, each once.</summary>
    Public Shared Operator Or(ByVal iLeft As QDcMessage, ByVal iRight As QDcMessage) As QDcMessage
        ' Unlike op_OR, this fills the result through the base AddRange instead of the sorted Add,
        ' passing False for the left list and True for the right. Either argument may be Nothing.
        Dim lResult As New QDcMessage(QDgGlobal.DisplayClassAndMethod)
        If iLeft IsNot Nothing Then lResult.AddRange(iLeft, False)
        If iRight IsNot Nothing Then lResult.AddRange(iRight, True)
        Return lResult
    End Operator

    ''' <summary>The messages that stand in only one of the two lists.</summary>
    Public Shared Operator Xor(ByVal iLeft As QDcMessage, ByVal iRight As QDcMessage) As QDcMessage
        ' Unlike op_XOR, membership is checked by message with Contains rather than by Key.
        ' Results pass through the sorted Add, and a Nothing side counts as empty.
        Dim lResult As New QDcMessage(QDgGlobal.DisplayClassAndMethod)
        If iLeft IsNot Nothing Then
            For Each lMessage As QDbMessage In iLeft
                If iRight Is Nothing OrElse Not iRight.Contains(lMessage) Then lResult.Add(lMessage, False)
            Next
        End If
        If iRight IsNot Nothing Then
            For Each lMessage As QDbMessage In iRight
                If iLeft Is Nothing OrElse Not iLeft.Contains(lMessage) Then lResult.Add(lMessage, False)
            Next
        End If
        Return lResult
    End Operator
#End Region

End Class
