' Validates a query model on a background thread and maintains the application-wide message list
' that the main window shows. CheckQuery aborts any check still running and starts LocalCheckQuery
' on a new thread. After a short wait, that thread runs the component-version and user checks,
' then CheckDispatcher, whose checks append to a fresh local list. That list either replaces
' MessageList or is merged into it, depending on ServerErrorsFetched; the server-error helpers and
' Message set that flag when they post their own entries. While msCheckCount is above zero the
' server-error helpers do nothing, and MainWindow must be set before they or Message are called,
' because they redraw through it.
Imports System.Threading

Partial Friend Class QDbMessageManager

    ''' <summary>
    ''' Read by the window when it displays errors. LocalCheckQuery and the server-error helpers may
    ''' replace the whole object instead of editing it, so a reference taken earlier can point at an
    ''' outdated list.
    ''' </summary>
    Public Shared MessageList As New QDcMessage(QDgGlobal.DisplayClassAndMethod() & "- Global MessageList")
    ''' <summary>
    ''' True once server or UI messages have been posted into MessageList. The next finished check
    ''' then merges into the list instead of replacing it, and clears the flag again.
    ''' </summary>
    Private Shared msServerErrorsFetched As Boolean

    ''' <summary>
    ''' The most recently started check thread, kept so that CheckAbort can stop it before a new
    ''' check begins.
    ''' </summary>
    Private Shared mCheckThread As System.Threading.Thread
    ''' <summary>
    ''' Lock object shared by the check thread and Message for every walk, change or replacement of
    ''' MessageList they make.
    ''' </summary>
    Private Shared ReadOnly msMessageListSync As New Object

    Shared Property ServerErrorsFetched() As Boolean
        Get
            Return msServerErrorsFetched
        End Get
        Set(ByVal Value As Boolean)
            msServerErrorsFetched = Value
        End Set
    End Property

    ''' <summary>
    ''' Raises ThreadAbortException in the last check thread. LocalCheckQuery catches it and resets
    ''' the abort, so the thread still decrements the count and ends. Any exception from Abort
    ''' itself is swallowed, so calling this for a thread that has already ended does not raise.
    ''' </summary>
    Shared Sub CheckAbort()
        If Not mCheckThread Is Nothing Then
            Try
                mCheckThread.Abort()
            Catch e As Exception
            Finally
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Signature of LocalCheckQuery. A thread start routine takes no arguments, so the call and its
    ''' arguments are bundled in QDhParameterLocalCheckQuery.
    ''' </summary>
    Private Delegate Sub LocalCheckQueryDelegate(ByVal iQuery As QDbQuery, ByVal iForm As QDfMain, ByVal iLocalOutputSuccessMessage As Boolean, _
                                                 ByVal iServerOutputSuccessMessage As Boolean)

    Partial Private Class QDhParameterLocalCheckQuery
        ''' <summary>
        ''' Holds one call's delegate and arguments. Execute is the parameterless method handed to
        ''' the Thread constructor, so each thread works on its own bundle.
        ''' </summary>
        Private dDelegate As LocalCheckQueryDelegate
        Private mQuery As QDbQuery
        Private mView As QDfMain
        Private mLocalOutputSuccessMessage As Boolean
        Private mServerOutputSuccessMessage As Boolean

        Public Sub New(ByVal iDelegate As LocalCheckQueryDelegate, ByVal iQuery As QDbQuery, ByVal iView As QDfMain, _
                       Optional ByVal iLocalOutputSuccessMessage As Boolean = False, Optional ByVal iServerOutputSuccessMessage As Boolean = False)
            dDelegate = iDelegate
            mQuery = iQuery
            mView = iView
            mLocalOutputSuccessMessage = iLocalOutputSuccessMessage
            mServerOutputSuccessMessage = iServerOutputSuccessMessage
        End Sub
        ''' <summary>
        ''' Runs on the check thread and passes the stored arguments through unchanged.
        ''' </summary>
        Public Sub Execute()
            dDelegate(mQuery, mView, mLocalOutputSuccessMessage, mServerOutputSuccessMessage)
        End Sub
    End Class

    ' Query Checks


    Public Shared MainWindow As QDfMain

    ''' <summary>
    ''' Starts a fresh check of iQuery: the previous check thread is aborted first and the
    ''' running-check count is reset to zero. With iQuery Nothing, only the abort happens and
    ''' MessageList keeps its current entries. The two flags decide whether success messages are
    ''' added when no error is found.
    ''' </summary>
    Shared Sub CheckQuery(ByVal iQuery As QDbQuery, ByVal iView As QDfMain, Optional ByVal iLocalOutputSuccessMessage As Boolean = False, _
                          Optional ByVal iServerOutputSuccessMessage As Boolean = False)
        CheckAbort()
        msCheckCount = 0
        If Not iQuery Is Nothing Then
            Dim Cd As New LocalCheckQueryDelegate(AddressOf LocalCheckQuery)
            Dim parameters As New QDhParameterLocalCheckQuery(Cd, iQuery, iView, iLocalOutputSuccessMessage, iServerOutputSuccessMessage)

            ' Execute is bound to this particular parameters object, so a later CheckQuery call
            ' cannot change the arguments this thread sees.
            mCheckThread = New Threading.Thread(AddressOf parameters.Execute)
            mCheckThread.Name = "QDgChecker::LocalCheckQuery"
            mCheckThread.Start()
            ' Sleep(0) gives up the rest of the caller's time slice so the new thread can be
            ' scheduled.
            System.Threading.Thread.Sleep(0)
        End If
    End Sub

    ''' <summary>
    ''' Number of checks in progress. It is read only through sIsCheckRunning, which makes the
    ''' server-error helpers stand down while a check runs.
    ''' </summary>
    Private Shared msCheckCount As Integer = 0
    ''' <summary>
    ''' Repairs a negative value before counting up, so the count never goes below one after an
    ''' increase.
    ''' </summary>
    Shared Sub IncreaseCheckCount()
        If msCheckCount < 0 Then msCheckCount = 0
        msCheckCount += 1
    End Sub
    ''' <summary>
    ''' Clamps at zero. A decrease without a matching increase, as when a check is aborted during
    ''' its initial sleep, leaves 0 rather than -1.
    ''' </summary>
    Shared Sub DecreaseCheckCount()
        msCheckCount -= 1
        If msCheckCount < 0 Then msCheckCount = 0
    End Sub
    Private Shared ReadOnly Property sIsCheckRunning() As Boolean
        Get
            Return msCheckCount > 0
        End Get
    End Property

    ''' <summary>
    ''' Body of the check thread. It collects every message in the local errorList and decides
    ''' whether the query is free of errors. It adds success messages if asked, redraws flagged
    ''' model objects and clears property markers whose message has gone. It then installs the list
    ''' as MessageList and asks the form to redraw. An abort ends in the catch, after which the
    ''' count is still decremented. An abort before the lock is taken leaves MessageList untouched.
    ''' </summary>
    Private Shared Sub LocalCheckQuery(ByVal iQuery As QDbQuery, ByVal iForm As QDfMain, ByVal iLocalOutputSuccessMessage As Boolean, _
                                       ByVal iServerOutputSuccessMessage As Boolean)

        Dim errorList As New QDcMessage(QDgGlobal.DisplayClassAndMethod() & "- ErrorList")
        Dim OutputSuccessMessage As Boolean
        Dim elementsUsedInQuery As QDcElement = Nothing
        Dim ErrorInQuery As Boolean = False

        Try
            ' The half-second wait comes before the count is raised and before any work. A
            ' CheckQuery call arriving in that time therefore aborts this thread while it is still
            ' idle, so a burst of quick calls lets only the last check run to completion.
            Threading.Thread.Sleep(500)
            Call IncreaseCheckCount()

            ' Runs before the query checks. It may close the form on the UI thread when the
            ' current user is excluded.
            CheckComponentVersion(iForm, errorList)
            CheckDispatcher(iQuery, errorList)

            ' Used below only to decide whether a message on an element counts against this query.
            elementsUsedInQuery = iQuery.UsingDeep()

            ' Message on the UI thread clears and adds to the same list; both hold this lock while they
            ' walk, change or replace it.
            SyncLock msMessageListSync
            'If a error for this query (or an element of used in this query ) exists, then no success messages shoult be output
            For Each errorMessage As QDbMessage In errorList Or MessageList
                ' ErrorInQuery becomes True for a message whose type lies above Information, up to
                ' and including Abort, in the enum order. The message must also belong to a
                ' QDbQuery, have no model object, or sit on an element that this query uses
                ' deeply. Messages on other model objects leave the flag unchanged. The loop stops
                ' at the first True, so the flag ends up meaning that any such error was found.
                If Not errorMessage.ModelObject Is Nothing Then
                    If TypeOf errorMessage.ModelObject Is QDbQuery Then
                        ErrorInQuery = (errorMessage.MessageType > QDeMessageType.Information AndAlso errorMessage.MessageType <= QDeMessageType.Abort)
                    ElseIf TypeOf errorMessage.ModelObject Is QDbElement Then
                        If Not elementsUsedInQuery Is Nothing AndAlso elementsUsedInQuery.Contains(CType(errorMessage.ModelObject, IQDCollectionEntry)) Then
                            ErrorInQuery = (errorMessage.MessageType > QDeMessageType.Information AndAlso errorMessage.MessageType <= QDeMessageType.Abort)
                        End If
                    End If
                Else
                    ErrorInQuery = (errorMessage.MessageType > QDeMessageType.Information AndAlso errorMessage.MessageType <= QDeMessageType.Abort)
                End If
                If ErrorInQuery Then Exit For
            Next errorMessage
            ' A success message needs the matching flag, a query that is not initial, and no error
            ' found above. With both flags set and no error, two success entries are added,
            ' numbers 1 and 43.
            OutputSuccessMessage = (iLocalOutputSuccessMessage AndAlso Not iQuery.IsInitial) AndAlso Not ErrorInQuery
            If OutputSuccessMessage Then errorList.Add(iQuery, QDeAreaType.Nil, QDeMessageType.Success, 1, iQuery(QDeDescriptionType.Text), "", "", "")
            If (iServerOutputSuccessMessage) AndAlso Not iQuery.IsInitial AndAlso Not ErrorInQuery Then
                errorList.Add(iQuery, QDeAreaType.Nil, QDeMessageType.Success, 43, iQuery(QDeDescriptionType.Text), "", "", "")
            End If

            ' Each model object that carries a message and has ReDisplayOnError set is asked to
            ' redraw its text only.
            For Each errorMessage As QDbMessage In errorList Or MessageList
                If Not errorMessage.ModelObject Is Nothing Then
                    If errorMessage.ModelObject.ReDisplayOnError Then
                        errorMessage.ModelObject.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
                    End If
                End If
            Next errorMessage
            ' A property whose message key is absent from the new list loses its message, so
            ' markers from an earlier check disappear once their problem is gone. This must run
            ' before MessageList is replaced, while the old entries are still reachable.
            If Not MessageList Is Nothing Then
                For Each errorMessage As QDbMessage In MessageList
                    If Not errorMessage.Property Is Nothing AndAlso Not errorList.Contains(errorMessage.Key) Then
                        errorMessage.Property.Message = Nothing
                    End If
                Next errorMessage
            End If

            ' When server or UI messages were posted since the last check, the new results are
            ' merged so those entries stay visible, and the flag is cleared so the following check
            ' replaces the list. Otherwise the new list simply takes the place of the old one.
            If ServerErrorsFetched Then
                MessageList.AddRange(errorList, True)
                ServerErrorsFetched = False
            Else
                MessageList = errorList
            End If
            End SyncLock

            ' Reached only when the check ran to the end; an aborted check never requests a
            ' redraw.
            iForm.DisplayErrorsThreadSafe()

        Catch exc As ThreadAbortException
            ' ResetAbort cancels the automatic rethrow of ThreadAbortException, so execution
            ' continues after the Try and the count is still decremented.
            System.Threading.Thread.ResetAbort()
        End Try

        Call DecreaseCheckCount()
    End Sub

    ''' <summary>
    ''' True when MessageList holds at least one entry of any type, including information and
    ''' success messages.
    ''' </summary>
    Shared ReadOnly Property ErrorExist() As Boolean
        Get
            If Not MessageList Is Nothing Then
                Return MessageList.Count > 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Runs the query-level checks in a fixed order, each appending to iErrorList.
    ''' CheckExistingTechnicalName comes last, so it also picks up Name messages that
    ''' CheckGeneratedTechNames set earlier in the same pass.
    ''' </summary>
    Private Shared Sub CheckDispatcher(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        CheckElementsDispatcher(iQuery, iErrorList)
        CheckRestictionsInFilter(iQuery, iErrorList)
        CheckHomogenityInStructures(iQuery, iErrorList)
        CheckMissingInfoObjects(iQuery, iErrorList)
        CheckErrorFormulas(iQuery, iErrorList)
        CheckGeneratedTechNames(iQuery, iErrorList)
        CheckErrorConditions(iQuery, iErrorList)
        CheckErrorExceptions(iQuery, iErrorList)
        CheckCells(iQuery, iErrorList)
        CheckExistingTechnicalName(iErrorList)
    End Sub

    ' Specific Checks

    Private Shared Sub CheckComponentVersion(ByVal iForm As QDfMain, ByVal iErrorList As QDcMessage)
        ' Makes two checks. First comes the component-version call: on failure its return code
        ' picks the message type, "001" giving Abort and "002" Information, and any other code
        ' leaves the enum's default value. Second comes the exclusive-user property: an excluded
        ' user who is not a debug user gets an Abort message. Work in the form is then forbidden,
        ' a message box is shown, and the form is closed through Invoke, because this code runs on
        ' the check thread.
        Dim Result As Boolean
        Dim errBrainSchemaVersion As String = ""
        Dim errReturnCode As String = ""
        Dim errNote As String = ""
        Dim errCorrectionNote As String = ""
        Dim errDownloadBrainURL As String = ""
        Dim errDownloadFrontendURL As String = ""

        Dim MessageType As QDeMessageType

        If Not dramevel.bi.et.Communication.CommunicationFactory.CheckComponentVersion(dramevel.bi.et.Communication.Application.QD, errBrainSchemaVersion, errReturnCode, errNote, Result, errCorrectionNote, errDownloadFrontendURL, errDownloadBrainURL, Nothing) Then
            If errReturnCode = "001" Then MessageType = QDeMessageType.Abort
            If errReturnCode = "002" Then MessageType = QDeMessageType.Information
            Dim Message As New QDbMessage(Nothing, QDeAreaType.Report, MessageType, errBrainSchemaVersion, errReturnCode, errNote, Result, errCorrectionNote, errDownloadFrontendURL, errDownloadBrainURL, "")
            iErrorList.Add(Message, True)
        End If

        ' Stays empty when not connected, which skips the whole exclusive-user test.
        Dim exclusiveUser As String = ""
        Dim isExclusiveUserRestricted As Boolean = False
        If QDgGlobal.IsConnected Then
            exclusiveUser = dramevel.bi.et.Communication.CommunicationFactory.SAPConnection.CustomPropertyGet("QD_EXCLUSIVE_USER")
        End If
        If exclusiveUser <> "" Then
            exclusiveUser = exclusiveUser.ToLower.Trim
            ' "*" admits every user. Otherwise the user passes when the user name occurs anywhere
            ' in the lower-cased, trimmed property. For example, "anna;bob" with user name "bob"
            ' gives IndexOf 5 and no restriction, while "carl" gives -1 and is restricted. The
            ' user name is compared as it stands, without lower-casing.
            If exclusiveUser <> "*" Then
                If exclusiveUser.IndexOf(QDgGlobal.UserName) < 0 Then
                    isExclusiveUserRestricted = True
                End If
            End If
            If isExclusiveUserRestricted AndAlso Not QDgDebug.IsDebugUser Then
                Dim Message As New QDbMessage(Nothing, QDeAreaType.Report, QDeMessageType.Abort, 998, "", "", "", "")
                iErrorList.Add(Message, True)
                iForm.ForbidWorkThreadSafe()
                QDgGlobal.MessageBox(Message.Text, "Server message", MessageBoxButtons.OK, MessageBoxIcon.None, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                Dim d As New QDgGlobal.DelegateForMethodCall(AddressOf iForm.Close)
                iForm.Invoke(d, New Object() {})
            End If
        End If

        Return
    End Sub

    ''' <summary>
    ''' Collects every element of the filter space, plus the sub-filter's filter space if there is
    ''' one, and judges each drilldown by its first selection line. An empty range list with no
    ''' property provider gives warning 3. A key-figure characteristic with more than one range
    ''' gives error 27. Both messages use the main filter space's area type, even for drilldowns
    ''' taken from the sub-filter.
    ''' </summary>
    Private Shared Sub CheckRestictionsInFilter(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
       Dim FilterSpace As QDbAreaFilterSpace = iQuery.Filter.FilterSpace
        Dim d As QDbDrilldown
        Dim e As QDbElement
        Dim FilterSpaceElements As New QDcElement("CheckRestrictionsInFilter")

        FilterSpaceElements.AddRange(FilterSpace.Using)
        If Not iQuery.Filter.SubFilter Is Nothing Then
            FilterSpaceElements.AddRange(iQuery.Filter.SubFilter.FilterSpace.Using)
        End If
        For Each e In FilterSpaceElements
            If TypeOf e Is QDbDrilldown Then
                d = e
                If d.SelectionLinesSpace(0).Ranges.Count = 0 Then
                    If d.PropertyProvider Is Nothing Then
                        iErrorList.Add(d, FilterSpace.AreaType, QDeMessageType.Warning, 3, CType(d, QDbSelection).Text.ValueResolvedPlain, "", "", "")
                    End If
                ElseIf TypeOf d.SelectionLinesSpace(0).Characteristic Is QDmKeyfigure AndAlso _
                    d.SelectionLinesSpace(0).Ranges.Count > 1 _
                Then
                    iErrorList.Add(d, FilterSpace.AreaType, QDeMessageType.Error, 27, "", "", "", "")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Each member selection must agree with its structure on IsKeyfigure; a member that differs
    ''' gets error 2, naming both texts. ToArray walks a snapshot of the structure collection.
    ''' </summary>
    Private Shared Sub CheckHomogenityInStructures(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim e As QDbElement
        Dim isKeyfigure As Boolean
        Dim s As QDbStructureMemberSelection
        Dim Structures As QDcElement = iQuery.Sheet.Structures

        For Each [Structure] As QDbStructure In Structures.ToArray
            isKeyfigure = [Structure].IsKeyfigure

            For Each e In [Structure].Using
                If TypeOf e Is QDbStructureMemberSelection Then
                    s = e
                    If s.IsKeyfigure <> isKeyfigure Then
                        iErrorList.Add(s, QDeAreaType.Nil, QDeMessageType.Error, 2, [Structure].Text.ValueResolvedPlain, CType(s, QDbSelection).Text.ValueResolvedPlain, "", "")
                    End If
                End If
            Next e
        Next [Structure]
    End Sub

    ''' <summary>
    ''' Every selection except variables is checked line by line, and each line whose characteristic
    ''' is local adds error 4, so a selection with two local lines gets two messages. Structure
    ''' members are reported with area Nil, other selections with their own area.
    ''' </summary>
    Private Shared Sub CheckMissingInfoObjects(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim areaType As QDeAreaType
        Dim QDbElement As QDbElement

        For Each QDbElement In iQuery.UsingDeep()
            If TypeOf QDbElement Is QDbSelection AndAlso Not TypeOf QDbElement Is QDbVariable Then
                Dim d As QDbSelection = CType(QDbElement, QDbSelection)
                For Each cl As QDbSelectionLine In d.SelectionLinesSpace
                    If cl.Characteristic.IsLocal Then
                        If TypeOf d Is IQDStructureMember Then
                            areaType = QDeAreaType.Nil
                        Else
                            areaType = d.AreaType
                        End If
                        iErrorList.Add(d, areaType, QDeMessageType.Error, 4, d.Text.ValueResolvedPlain, cl.Characteristic.Name.Value, "", "")
                    End If
                Next cl
            End If
        Next QDbElement
    End Sub

    ''' <summary>
    ''' Checks the query's deep elements together with every calculated key figure of the
    ''' InfoProvider, whether the query uses it or not. One formula can receive both messages: 9
    ''' when it is not correct and 23 when it is corrupt. The latter is labelled "Calculated Key
    ''' Figure" or "Formula" by type.
    ''' </summary>
    Private Shared Sub CheckErrorFormulas(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim QDbElement As QDbElement
        Dim elements As QDcElement = iQuery.UsingDeep
        elements.AddRange(iQuery.InfoProvider.CalculatedKeyfigures, True)
        QDbElement = Nothing

        Dim f As QDbFormula = Nothing 
        Dim TextBuffer As String = "Formula"
        For Each QDbElement In elements
            If TypeOf QDbElement Is QDbFormula Then
                f = CType(QDbElement, QDbFormula)
                If Not f.IsCorrect Then
                    iErrorList.Add(QDbElement, QDeAreaType.Nil, QDeMessageType.Error, 9, QDbElement.Text.ValueResolvedPlain, "", "", "")
                End If
                If f.IsCorrupt Then
                    If TypeOf f Is QDbCalculatedKeyfigure Then TextBuffer = "Calculated Key Figure" Else TextBuffer = "Formula"
                    iErrorList.Add(QDbElement, QDeAreaType.Nil, QDeMessageType.Error, 23, TextBuffer, QDbElement.Text.ValueResolvedPlain, "", "")
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Gathers the InfoProvider's calculated and restricted key figures and the variables of each
    ''' of its characteristics. Each new one with a generated name gets warning 996. The message is
    ''' attached to its Name property, where CheckExistingTechnicalName finds it again later in the
    ''' pass.
    ''' </summary>
    Private Shared Sub CheckGeneratedTechNames(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim e As QDbElement
        Dim AllElements As New QDcElement(iQuery.InfoProvider, QDgGlobal.DisplayClassAndMethod)
        AllElements.AddRange(iQuery.InfoProvider.CalculatedKeyfigures, True)
        AllElements.AddRange(iQuery.InfoProvider.RestrictedKeyfigures, True)
        For Each InfoObject As QDbInfoObject In iQuery.InfoProvider(QDeInfoObjectFilter.All)
            If TypeOf InfoObject Is QDbCharacteristic Then
                AllElements.AddRange(CType(InfoObject, QDbCharacteristic).Variables, True)
            End If

        Next InfoObject
        Dim m As QDbMessage
        For Each e In AllElements
            If e.IsNew Then
                If e.Name.IsGeneratedName Then
                    m = New QDbMessage(e, e.Name, QDeAreaType.InfoProvider, QDeMessageType.Warning, 996, e.Text.ValueResolvedPlain, "", "", "")
                    e.Name.Message = m
                    iErrorList.Add(m, False)
                End If
            End If
        Next e
    End Sub

    ''' <summary>
    ''' The local named ErrorList is the query's conditions area. A condition can get up to three
    ''' messages: 15 for structure-member visibility, 29 for characteristic assignment and 47 for
    ''' values. Messages 15 and 47 both go to the same Text property, so when both fail the property
    ''' keeps 47 while the list holds both.
    ''' </summary>
    Private Shared Sub CheckErrorConditions(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim ErrorList As QDbArea = iQuery.Conditions
        Dim e As QDbElement = Nothing
        Dim c As QDbCondition = Nothing
        Dim m As QDbMessage
        For Each e In ErrorList.Using
            If TypeOf e Is QDbCondition Then
                c = e
                If Not c.CheckStructureMemberVisibility Then
                    m = New QDbMessage(c, CType(c, QDbSelection).Text, QDeAreaType.Condition, QDeMessageType.Warning, 15, e.Text.ValueResolvedPlain, "", "", "")
                    CType(c, QDbSelection).Text.Message = m
                    iErrorList.Add(m, True)
                End If
                If Not c.CheckCharacteristicAssignment Then
                    Dim m1 As New QDbMessage(c, c.CharacteristicAssignment, QDeAreaType.Condition, QDeMessageType.Warning, 29, e.Text.ValueResolvedPlain, "", "", "")
                    c.CharacteristicAssignment.Message = m1
                    iErrorList.Add(m1, True)
                End If
                If Not c.CheckValues Then
                    Dim m2 As New QDbMessage(c, CType(c, QDbSelection).Text, QDeAreaType.Condition, QDeMessageType.Error, 47, _
                                             e(QDeDescriptionType.ObjectName), e.Text.ValueResolvedPlain, "", "")
                    CType(c, QDbSelection).Text.Message = m2
                    iErrorList.Add(m2, True)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same pattern for exceptions: 38 for structure-member visibility and 47 for values. Both are
    ''' set on the Text property, which keeps 47 when both fail.
    ''' </summary>
    Private Shared Sub CheckErrorExceptions(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim ErrorList As QDbArea = iQuery.Exceptions
        Dim e As QDbElement = Nothing
        Dim Exception As QDbException = Nothing
        Dim m As QDbMessage
        For Each e In ErrorList.Using
            If TypeOf e Is QDbException Then
                Exception = e
                If Not Exception.CheckStructureMemberVisibility Then
                    m = New QDbMessage(Exception, CType(Exception, QDbSelection).Text, QDeAreaType.Exception, QDeMessageType.Warning, 38, _
                                       e(QDeDescriptionType.ObjectName), e.Text.ValueResolvedPlain, "", "")
                    CType(Exception, QDbSelection).Text.Message = m
                    iErrorList.Add(m, True)
                End If
                If Not Exception.CheckValues Then
                    Dim m1 As New QDbMessage(Exception, CType(Exception, QDbSelection).Text, QDeAreaType.Exception, QDeMessageType.Error, 47, _
                                             e(QDeDescriptionType.ObjectName), e.Text.ValueResolvedPlain, "", "")
                    CType(Exception, QDbSelection).Text.Message = m1
                    iErrorList.Add(m1, True)
                End If
            End If
        Next e
    End Sub

    ''' <summary>
    ''' Validates sheet cells and external cells. A cell reference missing either coordinate gets
    ''' error 985. Each remaining cell uses the Uids of its two coordinates as a key. A second cell
    ''' with the same key reports both cells, with 987 for Mark cells and 989 otherwise. Both
    ''' coordinates must also be among the query's deep elements, or the cell gets 988 or 990.
    ''' </summary>
    Private Shared Sub CheckCells(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim ErrorList As New Hashtable()
        Dim allCells As QDcElement
        Dim Cell As IQDCell
        Dim e As QDbElement
        Dim e1 As QDbElement
        Dim messageID As Integer
        Dim t1 As IQDStructureMember
        Dim t2 As IQDStructureMember
        Dim key As String
        Dim elements As QDcElement = iQuery.UsingDeep
        allCells = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- All Cells")
        allCells.AddRange(iQuery.Sheet.Cells.Using)
        allCells.AddRange(iQuery.Sheet.CellsExternal.Using)

        For Each Cell In allCells
            e = Cell
            If TypeOf Cell Is QDbCellReference Then
                If Cell.Coordinate1 Is Nothing OrElse Cell.Coordinate2 Is Nothing Then
                    iErrorList.Add(e, QDeAreaType.Nil, QDeMessageType.Error, 985, e(QDeDescriptionType.ObjectName), e(QDeDescriptionType.Text), "", "")
                End If
            End If
            ' External cells, and cells with a missing coordinate, skip both the duplicate test and the usage test.
            If Cell.CellType <> QDeCellType.External AndAlso Not Cell.Coordinate1 Is Nothing AndAlso Not Cell.Coordinate2 Is Nothing Then
                t1 = Cell.Coordinate1
                t2 = Cell.Coordinate2
                ' Coordinate1's Uid comes first, so the same two coordinates in swapped order form
                ' a different key and are not treated as duplicates.
                key = t1.Uid & t2.Uid
                If ErrorList.Contains(key) Then
                    If Cell.CellType = QDeCellType.Mark Then
                        messageID = 987
                    Else
                        messageID = 989
                    End If
                    e1 = CType(ErrorList(key), QDbElement)
                    iErrorList.Add(e, QDeAreaType.Nil, QDeMessageType.Error, messageID, e(QDeDescriptionType.ObjectName), e(QDeDescriptionType.Text), e1(QDeDescriptionType.Text), "")
                    iErrorList.Add(e1, QDeAreaType.Nil, QDeMessageType.Error, messageID, e1(QDeDescriptionType.ObjectName), e1(QDeDescriptionType.Text), e(QDeDescriptionType.Text), "")
                Else
                    ' Only the first cell with a key is stored, so a third duplicate is again
                    ' reported against that first cell.
                    ErrorList.Add(key, Cell)
                End If
                If Not elements.Contains(t1) OrElse Not elements.Contains(t2) Then
                    If Cell.CellType = QDeCellType.Mark Then
                        messageID = 988
                    Else
                        messageID = 990
                    End If
                    iErrorList.Add(e, QDeAreaType.Nil, QDeMessageType.Error, messageID, e(QDeDescriptionType.ObjectName), e(QDeDescriptionType.Text), "", "")
                End If
            End If
        Next Cell
    End Sub

    ''' <summary>
    ''' Scans every element in QDgGlobal.Elements, not only this query's. Among reusable elements
    ''' with a non-empty name, the first one seen keeps the name and each later one with the same
    ''' name gets error 21 on its Name. Any element whose Name carries a message, whichever check
    ''' set it, then has that message added to the list.
    ''' </summary>
    Private Shared Sub CheckExistingTechnicalName(ByVal iErrorList As QDcMessage)
        Dim ErrorList As New Hashtable()
        Dim e As QDbElement = Nothing
        Dim m As QDbMessage
        For Each e In QDgGlobal.Elements
            If e.Reusable AndAlso e.Name.Value <> "" Then
                If Not ErrorList.Contains(e.Name.Value) Then
                    ErrorList.Add(e.Name.Value, e)
                Else
                    m = New QDbMessage(e, e.Name, QDeAreaType.Nil, QDeMessageType.Error, 21, e.Name.Value, "", "", "")
                    e.Name.Message = m
                    iErrorList.Add(m, True)
                End If
            End If
            If Not e.Name.Message Is Nothing Then
                iErrorList.Add(e.Name.Message, True)
            End If
        Next e
    End Sub

    ''' <summary>
    ''' Gathers the query's deep elements, lets the InfoProvider add its own deep elements to the
    ''' same collection, and runs every per-element check on each element. ToArray makes the loop
    ''' walk the collection as it stood at this point.
    ''' </summary>
    Private Shared Sub CheckElementsDispatcher(ByVal iQuery As QDbQuery, ByVal iErrorList As QDcMessage)
        Dim QDbElement As QDbElement
        Dim elements As QDcElement = iQuery.UsingDeep
        iQuery.InfoProvider.GetElementsDeep(elements)

        For Each QDbElement In elements.ToArray
            CheckElementForLocalMessages(iQuery, QDbElement, iErrorList)
            CheckEmptyElements(iQuery, QDbElement, iErrorList)
            CheckTextLength(iQuery, QDbElement, iErrorList)
            CheckRKFwithoutKeyfigure(iQuery, QDbElement, iErrorList)
            CheckChangedReusables(iQuery, QDbElement, iErrorList)
            CheckVariableConsistency(iQuery, QDbElement, iErrorList)
            CheckVariableUsage(iQuery, QDbElement, iErrorList)
            CheckLoadedVersion(iQuery, QDbElement, iErrorList)
            CheckSaveVersion(iQuery, QDbElement, iErrorList)

            CheckHierarchyExistence(iQuery, QDbElement, iErrorList)

            CheckHierarchyRestriction(iQuery, QDbElement, iErrorList)
            CheckExcludedHierarchies(iQuery, QDbElement, iErrorList)

            CheckStrMemVisible(iQuery, QDbElement, iErrorList)
            CheckMapNames(iQuery, QDbElement, iErrorList)
            CheckStructureReusability(iQuery, QDbElement, iErrorList)
            CheckVarInCharacteristicRestrictions(iQuery, QDbElement, iErrorList)
            CheckCalculationBeforeAggregation(iQuery, QDbElement, iErrorList)
            CheckElementProperties(iQuery, QDbElement, iErrorList)

            CheckFormulaInverse(iQuery, QDbElement, iErrorList)
            CheckSwitches(iQuery, QDbElement, iErrorList)

            ' 1st: Check every query and infoproverder element
        Next QDbElement
    End Sub

    ''' <summary>
    ''' Copies the messages the element already carries into the list.
    ''' </summary>
    Private Shared Sub CheckElementForLocalMessages(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If iElement.HasMessages Then
            iErrorList.AddRange(iElement.MessageList, True)
        End If
    End Sub

    ''' <summary>
    ''' Reports only initial elements, and exempts areas, sheets, queries and filters. Empty
    ''' formulas and structures are errors; anything else is a warning; both use message 8.
    ''' </summary>
    Private Shared Sub CheckEmptyElements(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not iElement.IsInitial Then Return
        If TypeOf iElement Is QDbArea Then Return
        If TypeOf iElement Is QDbSheet Then Return
        If TypeOf iElement Is QDbQuery Then Return
        If TypeOf iElement Is QDbFilter Then Return
        If TypeOf iElement Is QDbFormula OrElse TypeOf iElement Is QDbStructure Then
            iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Error, 8, iElement.Text.ValueResolvedPlain, "", "", "")
        Else
            iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Warning, 8, iElement.Text.ValueResolvedPlain, "", "", "")
        End If
    End Sub

    ''' <summary>
    ''' A text longer than 60 characters gets warning 981 on the Text property: a 61-character text
    ''' is reported, a 60-character one is not.
    ''' </summary>
    Private Shared Sub CheckTextLength(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        Dim s As String = iElement.Text.Value
        If s <> "" AndAlso s.Length > 60 Then
            Dim M As New QDbMessage(iElement, iElement.Text, QDeAreaType.Nil, QDeMessageType.Warning, 981, iElement(QDeDescriptionType.ObjectName), iElement.Text.ValueResolvedPlain, "", "")
            iElement.Text.Message = M
            iErrorList.Add(M, False)
        End If
    End Sub

    ''' <summary>
    ''' A restricted key figure with no key figure gives error 994.
    ''' </summary>
    Private Shared Sub CheckRKFwithoutKeyfigure(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbRestrictedKeyfigure Then Return
        If CType(iElement, QDbRestrictedKeyfigure).Keyfigure Is Nothing Then
            iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Error, 994, iElement.Text.ValueResolvedPlain, "", "", "")
        End If
    End Sub

    ''' <summary>
    ''' Reports reusable elements that were changed and already exist, as information 992. New
    ''' elements and the query itself are left out.
    ''' </summary>
    Private Shared Sub CheckChangedReusables(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not iElement.Reusable Then Return
        If Not iElement.Changed Then Return
        If iElement.IsNew Then Return
        If iElement Is iQuery Then Return

        iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Information, 992, iElement.Text.ValueResolvedPlain, "", "", "")
    End Sub

    ''' <summary>
    ''' Runs the variable's consistency checks one after another, attaching each failure to the
    ''' property it concerns and adding it to the list. The replacement-by-variable test runs only
    ''' when the replacement path passes, so a variable gets at most one of messages 16 and 39.
    ''' </summary>
    Private Shared Sub CheckVariableConsistency(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbVariable Then Return
        Dim Variable As QDbVariable = CType(iElement, QDbVariable)
        Dim M As QDbMessage
        If Not Variable.CheckParameterSelection Then
            M = New QDbMessage(Variable, Variable.ParameterSelection, QDeAreaType.InfoProvider, QDeMessageType.Error, 991, Variable.Description(QDeDescriptionType.Text), "", "", "")
            Variable.ParameterSelection.Message = M
            iErrorList.Add(M, True)
        End If
        If Not Variable.CheckReplacementPath Then
            M = New QDbMessage(Variable, Variable.ReplaceSourceText, QDeAreaType.InfoProvider, QDeMessageType.Error, 16, Variable.Description(QDeDescriptionType.Text), "", "", "")
            Variable.ReplaceSourceText.Message = M
            iErrorList.Add(M, True)
        Else
            Dim replacementByVariable As String = ""
            If Not Variable.CheckReplacementByVariable(replacementByVariable) Then
                M = New QDbMessage(Variable, Variable.ReplaceSourceText, QDeAreaType.InfoProvider, QDeMessageType.Error, 39, replacementByVariable, Variable.Description(QDeDescriptionType.Text), "", "")
                Variable.ReplaceSourceText.Message = M
                iErrorList.Add(M, True)
            End If
        End If
        If Not Variable.CheckReferenceCharacteristic Then
            M = New QDbMessage(Variable, Variable.CharacteristicReference, QDeAreaType.InfoProvider, QDeMessageType.Error, 18, Variable.CharacteristicReference.Value, Variable.Description(QDeDescriptionType.Text), "", "")
            Variable.CharacteristicReference.Message = M
            iErrorList.Add(M, True)
        End If
        If Not Variable.CheckAttributeValue Then
            M = New QDbMessage(Variable, Variable.ReplaceSourceAttribute, QDeAreaType.InfoProvider, QDeMessageType.Error, 19, Variable.ReplaceSourceAttribute.Value, Variable.Description(QDeDescriptionType.Text), "", "")
            Variable.ReplaceSourceAttribute.Message = M
            iErrorList.Add(M, True)
        End If
        If Not Variable.CheckInputFieldLength Then
            M = New QDbMessage(Variable, Variable.TextLength, QDeAreaType.InfoProvider, QDeMessageType.Warning, 51, "60", iElement(QDeDescriptionType.ObjectName), Variable.Name.Value, "")
            Variable.TextLength.Message = M
            iErrorList.Add(M, True)
        End If
        ' Offset start and offset length share message 34; the text-pool label in the first
        ' parameter tells them apart.
        If Not Variable.CheckOffsetStart Then
            M = New QDbMessage(Variable, Variable.OffsetStart, QDeAreaType.InfoProvider, QDeMessageType.Error, 34, QDgGlobal.TextPool("527", "Offset Start"), iElement(QDeDescriptionType.ObjectName), Variable.Name.Value, "")
            Variable.OffsetStart.Message = M
            iErrorList.Add(M, True)
        End If
        If Not Variable.CheckOffsetLength Then
            M = New QDbMessage(Variable, Variable.OffsetLength, QDeAreaType.InfoProvider, QDeMessageType.Error, 34, QDgGlobal.TextPool("528", "Offset Length"), iElement(QDeDescriptionType.ObjectName), Variable.Name.Value, "")
            Variable.OffsetLength.Message = M
            iErrorList.Add(M, True)
        End If

        If Not Variable.CheckDefaultValueText Then
            M = New QDbMessage(Variable, Variable.StandardValueText, QDeAreaType.InfoProvider, QDeMessageType.Warning, 36, Variable.StandardValueText.Value, iElement(QDeDescriptionType.ObjectName), Variable.Name.Value, "")
            Variable.StandardValueText.Message = M
            iErrorList.Add(M, True)
        End If

        ' And, unlike AndAlso, calls CheckPersonalizationVariableExists even when PersonalizeFrom
        ' is empty. The message appears only when a source name is set and that check fails.
        If Not Variable.CheckPersonalizationVariableExists And Not Variable.PersonalizeFrom.Value = "" Then
            M = New QDbMessage(Variable, Variable.PersonalizeFrom, QDeAreaType.InfoProvider, QDeMessageType.Error, 55, _
                Variable.PersonalizeFrom.Value, Variable.Name.Value, "", "")
            Variable.PersonalizeFrom.Message = M
            iErrorList.Add(M, True)
        End If
    End Sub


    ''' <summary>
    ''' Examines only variables of type "1" whose parameter selection is "Q" or "T", and walks each
    ''' place they are used. A drilldown is reported with error 982 in the FilterState area only if
    ''' the first line of its state selection refers to the variable. A query-variable area entry is
    ''' never reported. Any other user is reported with its own name and text.
    ''' </summary>
    Private Shared Sub CheckVariableUsage(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbVariable Then Return
        Dim Variable As QDbVariable = CType(iElement, QDbVariable)
        If Not Variable.VariableType.Value = "1" Then Return
        If Not Variable.ParameterSelection.Value = "Q" AndAlso Not Variable.ParameterSelection.Value = "T" Then Return
        Dim Element As QDbElement
        Dim Drilldown As QDbDrilldown
        Dim ElementsUsedByState As New QDcElement(QDgGlobal.DisplayClassAndMethod)

        For Each Element In Variable.WhereUsed
            If TypeOf Element Is QDbDrilldown OrElse TypeOf Element Is QDbAreaQueryVariable Then
                If TypeOf Element Is QDbDrilldown Then
                    Drilldown = CType(Element, QDbDrilldown)
                    ' Cleared for each drilldown so that variables found for the previous one
                    ' cannot produce a match.
                    ElementsUsedByState.Clear()
                    With Drilldown.SelectionLinesState
                        If .Count > 0 Then
                            .Item(0).ElementsGet(ElementsUsedByState, GetType(QDbVariable))
                            If ElementsUsedByState.Contains(Variable) Then
                                iErrorList.Add(Element, QDeAreaType.FilterState, QDeMessageType.Error, 982, Variable.Description(QDeDescriptionType.ObjectName), _
                                               Variable.Description(QDeDescriptionType.Text), QDgGlobal.TextPool("017", "Filter"), QDgGlobal.TextPool("054", "Dynamic filter"))
                            End If
                        End If
                    End With
                End If
            Else
                iErrorList.Add(Element, QDeAreaType.Nil, QDeMessageType.Error, 982, Variable.Description(QDeDescriptionType.ObjectName), Variable.Description(QDeDescriptionType.Text), Element(QDeDescriptionType.ObjectName), Element(QDeDescriptionType.Text))
            End If
        Next     'Element
    End Sub


    ''' <summary>
    ''' For the query itself, a loaded version below 100 gives information 54, provided the query is
    ''' neither initial nor new, and the general test is then skipped. Every other reusable, changed
    ''' element that already exists gets 984 when its loaded version is below the version to save.
    ''' For example, loaded 3 with 5 to save is reported, and 5 with 5 is not.
    ''' </summary>
    Private Shared Sub CheckSaveVersion(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        Dim doMessage As Boolean = True
        If iElement Is iQuery Then
            If Not iQuery.IsInitial AndAlso Not iQuery.IsNew AndAlso iQuery.VersionLoaded < 100 Then
                iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Information, 54, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
                doMessage = False
            End If
        End If
        If doMessage Then
            If Not iElement.Reusable Then Return
            If Not iElement.Changed Then Return
            If iElement.IsNew Then Return
            If iElement.VersionLoaded >= iElement.VersionToSave Then Return
            iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Information, 984, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text), "", "")
        End If
    End Sub

    ''' <summary>
    ''' Reports reusable, existing elements loaded with a version above the highest known one, as
    ''' information 40. Loaded 7 with a maximum of 6 is reported; 6 with 6 is not.
    ''' </summary>
    Private Shared Sub CheckLoadedVersion(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not iElement.Reusable Then Return
        If iElement.IsNew Then Return
        If iElement.VersionLoaded <= iElement.VersionMax Then Return

        iErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Information, 40, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text), "", "")
    End Sub

    ''' <summary>
    ''' Checks only drilldowns whose presentation hierarchy is a real hierarchy. When metadata is
    ''' found and says the hierarchy does not exist, warning 983 is set on HierarchyText. Missing or
    ''' Empty metadata is not reported.
    ''' </summary>
    Private Shared Sub CheckHierarchyExistence(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbDrilldown Then Return
        Dim Drilldown As QDbDrilldown = CType(iElement, QDbDrilldown)
        Dim presentationHierarchy As QDsHierarchy = Drilldown.PresentationHierarchy
        If Not presentationHierarchy.IsHierarchy Then Return
        presentationHierarchy = Drilldown.PresentationHierarchy
        Dim meta As QDbHierarchyMeta = presentationHierarchy.GetHierachyMeta(Drilldown.Characteristic, True)
        If meta Is Nothing OrElse meta Is QDbHierarchyMeta.Empty Then Return
        If meta.IsExisting Then Return
        Dim M As New QDbMessage(Drilldown, Drilldown.HierarchyText, QDeAreaType.FilterState, QDeMessageType.Warning, 983, Drilldown.PresentationHierarchy.Text(False), iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text), "")
        Drilldown.HierarchyText.Message = M
        iErrorList.Add(M, False)
    End Sub

    ''' <summary>
    ''' The ElseIf chain reports at most one of 24, 25 and 26 per drilldown: the first test that
    ''' fails, in that order.
    ''' </summary>
    Private Shared Sub CheckHierarchyRestriction(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbDrilldown Then Return
        Dim Drilldown As QDbDrilldown = CType(iElement, QDbDrilldown)
        If Not Drilldown.CheckHierarchiesInFilterState Then
            iErrorList.Add(iElement, QDeAreaType.FilterState, QDeMessageType.Error, 24, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
        ElseIf Not Drilldown.CheckPresentationHierarchyForFilterState Then
            iErrorList.Add(iElement, QDeAreaType.FilterState, QDeMessageType.Error, 25, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
        ElseIf Not Drilldown.CheckFilterStateForPresentationHierarchy Then
            iErrorList.Add(iElement, QDeAreaType.FilterState, QDeMessageType.Error, 26, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text), Drilldown.PresentationHierarchy.Text(False), "")
        End If
    End Sub
    ''' <summary>
    ''' Error 33 when the drilldown's excluded hierarchies in the filter state fail their check.
    ''' </summary>
    Private Shared Sub CheckExcludedHierarchies(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbDrilldown Then Return
        Dim Drilldown As QDbDrilldown = CType(iElement, QDbDrilldown)
        If Not Drilldown.CheckExcludedHierarchiesInFilterState Then
            iErrorList.Add(iElement, QDeAreaType.FilterState, QDeMessageType.Error, 33, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text), QDgGlobal.TextPool("054", "Dynamic filter"))
        End If
    End Sub

    ''' <summary>
    ''' The two tests have opposite sense: CheckStrMemVeryHidden returning False gives warning 28,
    ''' while CheckStrMemHidden returning True gives information 32. One structure can receive both.
    ''' </summary>
    Private Shared Sub CheckStrMemVisible(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbStructure Then Return
        Dim [Structure] As QDbStructure = CType(iElement, QDbStructure)
        If Not [Structure].CheckStrMemVeryHidden Then
            iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Warning, 28, [Structure](QDeDescriptionType.Text))
        End If

        If [Structure].CheckStrMemHidden() Then
            iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Information, 32, [Structure](QDeDescriptionType.Text))
        End If
    End Sub

    ''' <summary>
    ''' Warning 37 when the map-name check fails. The first type branch that matches decides which
    ''' cast's CheckMapNameChanged is called.
    ''' </summary>
    Private Shared Sub CheckMapNames(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If TypeOf iElement Is QDbStructureMemberFormula Then
            Dim StructureMember As QDbStructureMemberFormula = CType(iElement, QDbStructureMemberFormula)
            If Not StructureMember.CheckMapNameChanged Then
                iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Warning, 37, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
            End If
        ElseIf TypeOf iElement Is QDbStructureMemberSelection Then
            Dim StructureMember As QDbStructureMemberSelection = CType(iElement, QDbStructureMemberSelection)
            If Not StructureMember.CheckMapNameChanged Then
                iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Warning, 37, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
            End If
        ElseIf TypeOf iElement Is QDbStructure Then
            Dim [Structure] As QDbStructure = CType(iElement, QDbStructure)
            If Not [Structure].CheckMapNameChanged Then
                iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Warning, 37, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
            End If
        End If
    End Sub

    ''' <summary>
    ''' A structure that fails CheckReusability gets error 42 in the InfoProvider area if it is
    ''' reusable, and only information 41 in the Sheet area if it is not.
    ''' </summary>
    Private Shared Sub CheckStructureReusability(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If TypeOf iElement Is QDbStructure Then
            Dim [Structure] As QDbStructure = CType(iElement, QDbStructure)
            If Not [Structure].CheckReusability Then
                If [Structure].Reusable Then
                    iErrorList.Add(iElement, QDeAreaType.InfoProvider, QDeMessageType.Error, 42, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
                Else
                    iErrorList.Add(iElement, QDeAreaType.Sheet, QDeMessageType.Information, 41, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
                End If
            End If
        End If
    End Sub

    '' enumerators

    Private Shared Sub CheckElementProperties(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        ' Uses reflection to find each public instance property without index parameters whose
        ' type derives from QDpEnumeratorBase; the base type itself does not pass IsSubclassOf.
        ' Each such enumerator that allows checking but holds a value it does not allow gets
        ' warning 30. The message is attached to the enumerator so its selector can show it.
        Dim i As Integer = 0
        Dim t As Type = iElement.GetType()
        Dim pis() As System.Reflection.PropertyInfo = t.GetProperties(Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public)
        Dim e As QDpEnumeratorBase
        Dim pi As Reflection.PropertyInfo
        Dim val As Object
        Dim M As QDbMessage
        For i = 0 To pis.Length - 1
            pi = pis(i)
            If pi.GetGetMethod().GetParameters().Length = 0 Then
                If pi.PropertyType.IsSubclassOf(GetType(QDpEnumeratorBase)) = True Then
                    val = pi.GetValue(iElement, Nothing)
                    e = Nothing
                    e = CType(val, QDpEnumeratorBase)
                    If e.IsCheckAllowed AndAlso Not e.IsValueAllowed Then
                        M = New QDbMessage(iElement, e, QDeAreaType.PropertySelector, QDeMessageType.Warning, 30, e.Value, e.DisplayText, iElement(QDeDescriptionType.Text), "")
                        e.Message = M
                        iErrorList.Add(M, True)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' A message is added only when AggregationCallLate holds "0": information 49 if late calling
    ''' is allowed, error 56 if it is not. Any other value adds nothing.
    ''' </summary>
    Private Shared Sub CheckCalculationBeforeAggregation(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbCalculatedKeyfigure Then Return
        Dim CalculatedKeyfigure As QDbCalculatedKeyfigure = CType(iElement, QDbCalculatedKeyfigure)
        If CalculatedKeyfigure.CallLateAllowed AndAlso CalculatedKeyfigure.AggregationCallLate.AbapValue = "0" Then
            iErrorList.Add(iElement, QDeAreaType.InfoProvider, QDeMessageType.Information, 49, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
        ElseIf Not CalculatedKeyfigure.CallLateAllowed AndAlso CalculatedKeyfigure.AggregationCallLate.AbapValue = "0" Then
            iErrorList.Add(iElement, QDeAreaType.InfoProvider, QDeMessageType.Error, 56, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
        End If
    End Sub

    ''' <summary>
    ''' CheckCharacteristicRestrictions returns the offending drilldown through its ByRef argument,
    ''' and error 50 is attached to that drilldown rather than to the variable.
    ''' </summary>
    Private Shared Sub CheckVarInCharacteristicRestrictions(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal iErrorList As QDcMessage)
        If Not TypeOf iElement Is QDbVariable Then Return
        Dim Variable As QDbVariable = CType(iElement, QDbVariable)
        Dim Drilldown As QDbDrilldown = Nothing
        If Variable.CheckCharacteristicRestrictions(Drilldown) Then Return
        iErrorList.Add(Drilldown, QDeAreaType.Filter, QDeMessageType.Error, 50, iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
    End Sub

    ''' <summary>
    ''' Runs only when inverse formulas are supported, and treats every IQDFormulaInverse as a
    ''' QDbFormula. An inverse formula needs input mode "U" on both its group parent and its
    ''' inversion reference, giving 976 and 974 otherwise. It also may not refer to its own
    ''' inversion reference; 971 is added once, at the first such token.
    ''' </summary>
    Private Shared Sub CheckFormulaInverse(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal cErrorList As QDcMessage)
        If Not QDgCapabilities.IsInverseFormula Then Exit Sub
        If TypeOf iElement Is IQDFormulaInverse Then
            Dim F As QDbFormula = CType(iElement, QDbFormula)
            Dim FI As IQDFormulaInverse = CType(iElement, IQDFormulaInverse)
            If FI.IsInverse Then
                Dim GF As QDbFormula = CType(FI.GroupParent, QDbFormula)
                If GF.InputMode.Value <> "U" Then
                    cErrorList.Add(F, QDeAreaType.Nil, QDeMessageType.Warning, 976, iElement(QDeDescriptionType.Text), GF(QDeDescriptionType.Text))
                End If
                If FI.InversionReference.InputMode.ValueResolved <> "U" Then
                    cErrorList.Add(F, QDeAreaType.Nil, QDeMessageType.Warning, 974, F(QDeDescriptionType.Text), FI.InversionReference(QDeDescriptionType.ObjectName), FI.InversionReference(QDeDescriptionType.Text))
                End If
                For Each tok As QDbFormulaToken In F.Tokens
                    If tok.ModelObject Is FI.InversionReference Then
                        Dim obj As QDbElement = CType(tok.ModelObject, QDbElement)
                        cErrorList.Add(F, QDeAreaType.Nil, QDeMessageType.Warning, 971, F(QDeDescriptionType.Text), tok.Text)
                        Exit For
                    End If
                Next tok
            Else
                ' A normal formula with input mode "U" is an error, 975, when it is a structure
                ' member formula with cells. When automatic inversion is not possible, each token
                ' element with input mode "U" must be the inversion reference of some member of
                ' the formula's group; each one that is not gives error 973.
                If F.InputMode.ValueResolved = "U" Then
                    If TypeOf iElement Is QDbStructureMemberFormula AndAlso CType(iElement, QDbStructureMemberFormula).WithCells Then
                        cErrorList.Add(F, QDeAreaType.Nil, QDeMessageType.Error, 975, iElement(QDeDescriptionType.Text))
                    End If
                    If Not F.AutoInversionPossible Then
                        For Each tok As QDbFormulaToken In F.Tokens
                            If TypeOf tok.ModelObject Is QDbElement Then
                                Dim el As QDbElement = CType(tok.ModelObject, QDbElement)
                                If el.InputMode.ValueResolved = "U" Then
                                    Dim found As Boolean = False
                                    For Each INV As IQDFormulaInverse In FI.Group
                                        If INV.InversionReference Is el Then found = True
                                    Next
                                    If Not found Then
                                        cErrorList.Add(F, QDeAreaType.Nil, QDeMessageType.Error, 973, F(QDeDescriptionType.Text), tok.Text)
                                    End If
                                End If
                            End If
                        Next tok
                    End If
                End If
            End If
        End If

        ' For redefine cells, the coordinates are swapped when needed so that el1 is the
        ' key-figure one. When el1 is a key figure with input mode "U" and el2 is not a formula, a
        ' formula member el1 gets 972. For a selection member el1, each formula that uses it and
        ' has input mode "U" gets 970. If neither coordinate is a key figure, nothing is added.
        If TypeOf iElement Is IQDCell Then
            Dim C As IQDCell = CType(iElement, IQDCell)
            If C.CellType = QDeCellType.Redefine Then
                Dim el1 As QDbElement = CType(C.Coordinate1, QDbElement)
                Dim el2 As QDbElement = CType(C.Coordinate2, QDbElement)
                If Not el1.IsKeyfigure Then
                    el1 = CType(C.Coordinate2, QDbElement)
                    el2 = CType(C.Coordinate1, QDbElement)
                End If
                If el1.IsKeyfigure AndAlso Not TypeOf el2 Is QDbFormula AndAlso el1.InputMode.ValueResolved = "U" Then
                    If TypeOf el1 Is QDbStructureMemberFormula Then
                        cErrorList.Add(el1, QDeAreaType.Nil, QDeMessageType.Error, 972, el1(QDeDescriptionType.Text))
                    End If
                    If TypeOf el1 Is QDbStructureMemberSelection Then
                        For Each el3 As QDbElement In el1.WhereUsed
                            If TypeOf el3 Is QDbStructureMemberFormula AndAlso el3.InputMode.ValueResolved = "U" Then
                                cErrorList.Add(el3, QDeAreaType.Nil, QDeMessageType.Error, 970, el3(QDeDescriptionType.Text), el1(QDeDescriptionType.Text))
                            End If
                        Next el3
                    End If
                End If
            End If
        End If

    End Sub
    ''' <summary>
    ''' Runs only when switches are visible. An element with a switch requires each of its switch
    ''' dependencies to have one as well: a missing switch is error 968, a different one warning
    ''' 969.
    ''' </summary>
    Private Shared Sub CheckSwitches(ByVal iQuery As QDbQuery, ByVal iElement As QDbElement, ByVal cErrorList As QDcMessage)
        If Not QDgCapabilities.IsSwitchVisible Then Exit Sub
        Dim switch As String = iElement.Switch.Value
        If switch <> "" Then
            Dim alldep As QDcElement = iElement.GetSwitchDependencies
            For Each d As QDbElement In alldep
                If d.Switch.Value = "" Then
                    cErrorList.Add(d, QDeAreaType.Nil, QDeMessageType.Error, 968, d(QDeDescriptionType.ObjectName), d(QDeDescriptionType.Text), iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
                ElseIf d.Switch.Value <> switch Then
                    cErrorList.Add(d, QDeAreaType.Nil, QDeMessageType.Warning, 969, d(QDeDescriptionType.ObjectName), d(QDeDescriptionType.Text), iElement(QDeDescriptionType.ObjectName), iElement(QDeDescriptionType.Text))
                End If
            Next
        End If

        ' For a structure, the members' switches are summarised. A member without a switch stops
        ' the scan with no message. All members sharing one switch gives error 967, and differing
        ' switches give warning 966 through the sentinel string. For example, "A","A" gives 967
        ' and "A","B" gives 966. "A","B","" gives nothing, because the empty switch resets the
        ' summary; a structure without members also gives nothing.
        If QDgGlobal.TypeChecks.IsStructure(iElement) Then
            Dim alltype As String = ""
            For Each el As QDbElement In iElement.Using
                If QDgGlobal.TypeChecks.IsStructureMember(el) Then
                    switch = el.Switch.Value
                    If switch = "" Then
                        alltype = ""
                        Exit For
                    ElseIf alltype = "" Then
                        alltype = switch
                    ElseIf alltype <> switch Then
                        alltype = "!~?Multiple~Values?~!"
                    End If
                End If
            Next
            If alltype = "!~?Multiple~Values?~!" Then
                cErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Warning, 966, iElement(QDeDescriptionType.Text))
            ElseIf alltype <> "" Then
                cErrorList.Add(iElement, QDeAreaType.Nil, QDeMessageType.Error, 967, iElement(QDeDescriptionType.Text))
            End If
        End If

    End Sub
    '' Server - Messages

    Shared Function GetServerError(ByVal iSubrc As Integer, ByVal iException As Exception, ByRef eErrorList As QDcMessage, _
                                   Optional ByVal iMinimumErrorLevel As Integer = 1, Optional ByVal iErrorTitle As String = "") As Boolean
        ' Builds a fresh message list from a return code or an exception and returns whether the
        ' caller may go on. An exception takes precedence: its code or source and its text become
        ' an Abort message followed by 993, and the result is False. Without an exception, codes
        ' from iMinimumErrorLevel up to 9999 fetch the server messages. A code of 10000 or more,
        ' or one below the minimum, yields an empty list and True.
        Dim i As Integer
        Dim GetMoreMessages As Boolean = True
        Dim MessageType As String
        Dim Message As dramevel.bi.et.Communication.RZX0.RRX_MESG
        Dim ErrorList1 As dramevel.bi.et.Communication.RZX0.RRX_MESGTable

        eErrorList = New QDcMessage(QDgGlobal.DisplayClassAndMethod & "- ServerErrorList")
        If iSubrc >= iMinimumErrorLevel OrElse Not iException Is Nothing Then
            If Not iException Is Nothing Then
                If TypeOf iException Is SAP.Connector.RfcException Then
                    Dim lRfcException As SAP.Connector.RfcException = CType(iException, SAP.Connector.RfcException)
                    ' An RfcException with an empty ErrorCode is reported by its ErrorGroup
                    ' instead.
                    If lRfcException.ErrorCode = "" Then
                        eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 7, lRfcException.ErrorGroup.ToString, iException.Message)
                    Else
                        eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 7, lRfcException.ErrorCode.ToString, iException.Message)
                    End If
                Else
                    eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 7, iException.Source, iException.Message)
                End If
                eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 993)

                GetMoreMessages = False
            ElseIf iSubrc >= iMinimumErrorLevel AndAlso iSubrc < 10000 Then
                ' Message type "0000" is requested only for code 99 when multiple server errors
                ' are supported; otherwise "0001" is requested.
                If iSubrc = 99 AndAlso QDgCapabilities.IsWithMultipleServerErrors Then
                    MessageType = "0000"
                Else
                    MessageType = "0001"
                End If
                ErrorList1 = New dramevel.bi.et.Communication.RZX0.RRX_MESGTable
                Dim err As Integer
                Try
                    dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxMessagesGet(MessageType, ErrorList1, err)
                Catch ex2 As SAP.Connector.RfcException
                    eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 7, ex2.ErrorCode, ex2.Message)
                    eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 993)
                    ' A failed call sets err to RfcErrorCall, which fails both "below
                    ' RfcErrorCall" tests, so neither the empty-table rule nor message 6 applies.
                    err = dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall
                    GetMoreMessages = False
                End Try
                ' An empty table with no call failure is given err = 4, so it is handled by the
                ' positive-code test below whenever 4 is below RfcErrorCall.
                If ErrorList1.Count = 0 AndAlso err < dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall Then err = 4
                If err > 0 AndAlso err < dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall Then
                    eErrorList.Add(Nothing, QDeAreaType.Nil, QDeMessageType.Abort, 6)
                    GetMoreMessages = False
                ElseIf err <= 0 Then
                    ' Walks the table from last entry to first, adding each one. Any "A" or "E"
                    ' message clears GetMoreMessages, but all entries are still added.
                    For i = ErrorList1.Count - 1 To 0 Step -1
                        Message = ErrorList1.Item(i)
                        MessageType = Message.MSGTY
                        If MessageType = "A" OrElse MessageType = "E" Then GetMoreMessages = False
                        eErrorList.Add(Message, Nothing, QDeAreaType.Nil)
                    Next
                End If
            End If
        End If

        Return GetMoreMessages
    End Function
    ''' <summary>
    ''' Posts server errors straight into MessageList and returns True when there is nothing to
    ''' report. While a check is running it fetches nothing and returns only what the code and
    ''' exception alone imply. A list holding exactly one message of class "BRAIN" with number 599
    ''' counts as success. With no error it returns early unless messages were fetched before and
    ''' the result is True; in that case the new list is empty, so nothing changes.
    ''' </summary>
    Shared Function GetServerError(ByVal iSubrc As Integer, ByVal iException As Exception, Optional ByVal iMinimumErrorLevel As Integer = 1, Optional ByVal iErrorTitle As String = "") As Boolean
        Dim eErrorList As QDcMessage = Nothing, Result As Boolean

        Result = iSubrc < iMinimumErrorLevel AndAlso iException Is Nothing

        If Not sIsCheckRunning Then
            Result = GetServerError(iSubrc, iException, eErrorList, iMinimumErrorLevel, iErrorTitle)

            Dim oMessage As QDbMessage = Nothing
            If Not Result AndAlso Not eErrorList Is Nothing AndAlso eErrorList.Count = 1 Then
                oMessage = eErrorList(0)
                If oMessage.Class = "BRAIN" AndAlso oMessage.Number = 599 Then
                    Result = True
                End If
            End If

            If iSubrc < iMinimumErrorLevel AndAlso (iException Is Nothing) Then
                If Not ServerErrorsFetched OrElse Not Result Then Return Result
            End If
            ' Merges or replaces as LocalCheckQuery does, then sets the flag so the next finished
            ' check keeps these entries.
            If eErrorList.Count > 0 Then
                If ServerErrorsFetched Then
                    MessageList.AddRange(eErrorList, True)
                Else
                    MessageList = eErrorList
                End If
                ServerErrorsFetched = True
                MainWindow.DisplayErrorsThreadSafe()
            End If
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Works like the other GetServerError overload, but hands the built list back to the caller,
    ''' skips the 599 rule, and requests a redraw even when nothing was added. While a check runs it
    ''' returns False and leaves eErrorList as it was passed in.
    ''' </summary>
    Shared Function GetServerError2(ByVal iSubrc As Integer, ByVal iException As Exception, ByRef eErrorList As QDcMessage, _
                                  Optional ByVal iMinimumErrorLevel As Integer = 1, Optional ByVal iErrorTitle As String = "") As Boolean
        Dim Result As Boolean
        If Not sIsCheckRunning Then
            Result = GetServerError(iSubrc, iException, eErrorList, iMinimumErrorLevel, iErrorTitle)
            If iSubrc < iMinimumErrorLevel AndAlso (iException Is Nothing) Then
                If Not ServerErrorsFetched OrElse Not Result Then Return Result
            End If
            If Not eErrorList Is Nothing AndAlso eErrorList.Count > 0 Then
                If ServerErrorsFetched Then
                    MessageList.AddRange(eErrorList, True)
                Else
                    MessageList = eErrorList
                End If
                ServerErrorsFetched = True
                MainWindow.DisplayErrorsThreadSafe()
            End If
            MainWindow.DisplayErrorsThreadSafe()
        End If
        Return Result
    End Function
    ''' <summary>
    ''' Posts one message into MessageList. Unless messages were posted since the last check, the
    ''' list is cleared first. Consecutive calls therefore accumulate until the next finished check
    ''' merges them and clears the flag. The new message stores iDocuDisplayImmediately for the
    ''' display to use.
    ''' </summary>
    Shared Sub Message(ByVal iAreaType As QDeAreaType, ByVal iType As QDeMessageType, ByVal iNumber As Integer, Optional ByVal iClass As String = "R9E", _
                       Optional ByVal iMsgV1 As String = "", Optional ByVal iMsgV2 As String = "", Optional ByVal iMsgV3 As String = "", Optional ByVal iMsgV4 As String = "", _
                       Optional ByVal iDocuDisplayImmediately As Boolean = False)
        ' The check thread walks and merges the same list under this lock.
        SyncLock msMessageListSync
        If Not ServerErrorsFetched Then
            MessageList.Clear()
        End If
        Dim msg As QDbMessage = MessageList.Add(Nothing, iAreaType, iType, iClass, iNumber, iMsgV1, iMsgV2, iMsgV3, iMsgV4)
        msg.DocuDisplayImmediately = iDocuDisplayImmediately
        ServerErrorsFetched = True
        End SyncLock
        MainWindow.DisplayErrorsThreadSafe()
    End Sub

End Class
