Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports SAP.Connector
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.Communication.RSR_XLS_RFC

''' <summary>
''' COM clients bind to these fixed ids. Changing any of them breaks existing registrations.
''' </summary>
<ComClass(BExApplication.ClassId, BExApplication.InterfaceId, BExApplication.EventsId)> _
Public Class BExApplication
    Implements IDisposable
    'Declare the event from excel as defined later'
    Friend Event NewResultSet()
    Dim WithEvents pProperties As BExApplicationProperties
    Friend Event TransferValuesToBuffer()
    Public Event ProcessCmd(ByVal iParameter As BExParameter)
    Friend Event AdditionalDataFetch()

    Public Const ClassId As String = "D8B7BAE5-160A-4411-A179-5D740D4FCD2F"
    Public Const InterfaceId As String = "BC05229C-EF26-4A74-AA38-AA3C61A2B407"
    Public Const EventsId As String = "6112E71C-26D2-4FDC-B97A-781E562BE426"


    Private pVariableContainer As BExVariables 'Container full of variables'
    Private pDataProviders As BExDataProviders 'a BExDataProviders object you have access to a lot of functions'
    ''' <summary>
    ''' Shared by all instances, not per workbook.
    ''' </summary>
    Private Shared psStatisticEventStarted As Boolean
    Private pHelpWindows As BExHelpWindows
    Private pMessages As BExMessages 'a message object an instalce of BExMessages'
    Private pName As String 'the workbook name'
    Private pItems As BExItems
    Private Shared psPageCounter As Integer
    Private pServerStateChanged As Boolean
    Private pRefreshed As Boolean
    Private pDisplay As IBExDisplay
    Private ptStatisticInfo As RSSTA_S_EVENTINPUTTable
    Private pSynchronize As Boolean
    Private pShowPersVariables As Boolean
    Private pValid As Boolean
    Private pDescription As String
    Private pPrecalculation As Boolean
    Private pStatisticTimer As Long
    Private pTransferConfirmed As Boolean

#Region "Properties"
    'BExDataProviders'
    Public ReadOnly Property DataProviders() As BExDataProviders
        Get
            ' Throws DeleteMe after Dispose.
            CheckValid()
            Return pDataProviders
        End Get
    End Property

    Protected Enum AllowedDecimalSeparators
        Comma
        Dot
        Point
    End Enum

    Protected Shared WriteOnly Property DecimalSeparator() As AllowedDecimalSeparators
        Set(ByVal Value As AllowedDecimalSeparators)

        End Set
    End Property

    Public Enum BExTransferMode
        TransferBeforeNavigation
        ConfirmTransferBeforeNavigation
        DoNotTransferBeforeNavigation
        AskWehtherToTransferBeforeNavigation
    End Enum

    Public Enum BExStatisticEventID
        ItemRendering = 15004
        ExcelFormatting = 15005
        ExcelShapeDrawing = 15006
        DeserializingMetaData = 15007
        DeserializingResult = 15008
        CreateResult = 15009
    End Enum

    Public Enum BExStatisticHandleType
        Application = 0
        Item = 1
        Dialog = 2
        DataProvider = 3
        AverageTimeValue = 4
    End Enum

    Public Property Description() As String
        Get
            Return pDescription
        End Get
        Set(ByVal iValue As String)
            pDescription = iValue
        End Set
    End Property

    Protected Overridable ReadOnly Property PageDefinition() As String
        Get

            Return Nothing

        End Get
    End Property


    Public ReadOnly Property Items() As BExItems
        Get
            Return pItems
        End Get
    End Property

    Public ReadOnly Property Messages() As BExMessages
        Get
            Return pMessages
        End Get
    End Property

    Public ReadOnly Property Name() As String
        Get
            Return pName
        End Get
    End Property

    Public ReadOnly Property Properties() As BExApplicationProperties
        Get
            Return pProperties
        End Get
    End Property

    Public Property Precalculation() As Boolean
        Get
            Return pPrecalculation
        End Get
        Set(ByVal iValue As Boolean)
            pPrecalculation = iValue
        End Set
    End Property


    Public ReadOnly Property ServerStateExists() As Boolean
        Get
            Return pRefreshed
        End Get
    End Property

    Public Property Synchronize() As Boolean
        Get
            Return pSynchronize
        End Get
        Set(ByVal iValue As Boolean)
            pSynchronize = iValue
            ' Setting this to True loads the server state and renders right away. With existing
            ' state, it reloads the template and then draws. Without it, Refresh sends INIT and
            ' may show the variable screen before drawing. Setting it to False only stops later
            ' renders.
            If pSynchronize Then
                If ServerStateExists Then
                    pServerStateChanged = True
                    FrontendUpdate()
                    Render()
                Else
                    Refresh()
                    Render()
                End If
            End If
        End Set
    End Property

    Public ReadOnly Property TransferConfirmed() As Boolean
        Get
            Return pTransferConfirmed
        End Get
    End Property


#End Region

#Region "Variables"
    Public ReadOnly Property VariableContainer() As BExVariables
        Get
            Return pVariableContainer
        End Get
    End Property

    Public Property ShowPersVariable() As Boolean
        Get
            Return pShowPersVariables
        End Get
        Set(ByVal iValue As Boolean)
            pShowPersVariables = iValue
        End Set
    End Property
#End Region

    Public Overridable ReadOnly Property Hwnd() As Integer
        Get
            Return 1
        End Get
    End Property

    'Adds Logging Information to ptStatisticInfo'
    'Make sure to submit ptStatisticInfo after all Information are transfered'
    'with BExStatisticStepClose'
    Friend Sub AddStatisticInfo(ByVal iEventID As BExStatisticEventID, _
                                ByVal iHandleType As BExStatisticHandleType, _
                                ByVal iEventTime As Decimal, _
                                ByVal iObjName As String, _
                                ByVal iHandleId As Integer)
        Dim lRSSTA_S_EVENTINPUT As New RSSTA_S_EVENTINPUT
        CheckValid()

        ' The event id goes out as the decimal enum value, for example DeserializingMetaData
        ' becomes "15007".
        lRSSTA_S_EVENTINPUT.Eventid = CType(iEventID, Integer).ToString
        lRSSTA_S_EVENTINPUT.Evtime = iEventTime
        lRSSTA_S_EVENTINPUT.Objname = iObjName
        ' A value outside the four handle types leaves Handletp unset.
        Select Case iHandleType
            Case BExStatisticHandleType.Application
                lRSSTA_S_EVENTINPUT.Handletp = "APP"
            Case BExStatisticHandleType.DataProvider
                lRSSTA_S_EVENTINPUT.Handletp = "DP"
            Case BExStatisticHandleType.Dialog
                lRSSTA_S_EVENTINPUT.Handletp = "DIA"
            Case BExStatisticHandleType.Item
                lRSSTA_S_EVENTINPUT.Handletp = "ITEM"
        End Select
        lRSSTA_S_EVENTINPUT.Handleid = iHandleId.ToString
        ' Entries stay queued until Render sends them with StatisticStepClose.
        ptStatisticInfo.Add(lRSSTA_S_EVENTINPUT)
    End Sub


    'Does nothing but checking if object is not deleted'
    Protected Overridable Sub AfterRender()
        CheckValid()
    End Sub

    'Checks if Object is deleted'
    'throws an Delete Object exception if so, the exception'
    'class is declared in this file'
    Private Sub CheckValid()
        ' pValid becomes False only in OnDispose, so this throws for every use after Dispose.
        If Not pValid Then
            Throw New DeleteMe
        End If
    End Sub

    'BackendCall: iInput: the serialized datastring that should go to backend'
    'eOutput: the datastring gotten from the cube'
    'eRaw: usually you can leace it empty'
    'iSubmitBuffer: indicates if the values renedered on screen should be sent to the buffer (planning)'
    '05112005: By definition workbook info is passed from excel in iInput'
    '          but when it reaches here it should be removed
    Friend Sub BackendCall(ByVal iInput As String, _
                  ByRef eOutput As String, _
                  ByRef eRaw() As Byte, _
                  Optional ByVal iSubmitBuffer As Boolean = True)
        Dim NetInterTime As Long
        Dim lTMessage As New BICS_PROV_T_MESSAGE
        Try
            CheckValid()
            NetInterTime = DateTime.Now.Ticks

            ' Pending planning changes are checked before every backend call unless the caller
            ' passes False. This keeps unchecked local values from riding along with the command.
            If iSubmitBuffer Then
                Dim DP As BExDataProvider
                For Each DP In DataProviders
                    If Not DP.ChangeLog Is Nothing Then
                        If DP.ChangeLog.PendingChange Then
                            DP.CheckValues()
                        End If
                    End If
                Next
            End If


            'if workbook info still present in iInput its sent to backend 
            'as it is. 


            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(iInput, _
                                                 eOutput, _
                                                 eRaw, _
                                                 lTMessage)


            ' Ticks are 100-nanosecond units, so a two second call adds 20,000,000.
            BExPerformanceCounter.IncreaseBackEndCall(DateTime.Now.Ticks - NetInterTime)

            ' Server messages are collected into pMessages rather than thrown. The call still
            ' counts as successful.
            If lTMessage.Count > 0 Then
                pMessages.AddBicsMessages(lTMessage)
            End If
        Catch rx As RfcException
            ' An RFC failure becomes a connection-lost exception. Its constructor logs off, so
            ' later calls see no connection.
            Throw New BExConnectionLostException(rx, lTMessage)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub


    Protected Overridable Sub BeforeRender()

    End Sub

    Public Function BExGetCellData(ByVal iMemberX As String, _
                                   ByVal iMemberY As String, _
                                   ByVal iDataProv As String) As Object
        'Get The Value for a specific cell...usually not used and not regression tested'


        CheckValid()
        If pDataProviders.Item(iDataProv) Is Nothing Then
            ' An unknown data provider name yields the text "#NAME" instead of an exception.
            Return "#NAME"
        Else
            Return CType(pDataProviders.Item(iDataProv), BExDataProvider).GetCellDataFromXY(iMemberX, iMemberY)
        End If

    End Function

    'Constructor with an iXML Parameter, easisest and most commonly used Constructor'
    'The XMLString Comes from the Frontend, I a,r pretty sure theres a way to call the'
    'overload directly but Init() works too'
    Public Sub New()
        Init()
    End Sub

    Public Sub New(ByVal iXMLString As String)
        ' Init must run first: CreateFromDeSer calls CheckValid and fills the collections that
        ' Init creates.
        Init()
        CreateFromDeSer(DeSerializeApplication(iXMLString))
    End Sub

    'Init(), Simulates the constructor, at this point I am not sure whether'
    'you can call the constructor with a parameter directly in VB'

    Private Sub Init()
        pValid = True
        ptStatisticInfo = New RSSTA_S_EVENTINPUTTable
        ' The event is shared, so it keeps this instance reachable until OnDispose removes the
        ' handler.
        AddHandler CommunicationFactory.MainConnectionChanged, AddressOf MainConnectionChanged
        pDataProviders = New BExDataProviders(Me)
        pItems = New BExItems(Me)
        pServerStateChanged = False
        ' A fresh generated name per instance. It is sent as WORKBOOK_NAME with every command and
        ' identifies this page on the server.
        pName = BExGUID.GetGuid25()
        pMessages = New BExMessages(Me)
        pProperties = New BExApplicationProperties
        pHelpWindows = New BExHelpWindows(Me)
        ' Precalculation is still False during construction, so a variable container is always
        ' created here.
        If Not Precalculation Then
            pVariableContainer = New BExVariables(Me)
        End If


    End Sub

    'used to create a BExApplication from a BExDeSer_Page, used for'
    'deserialization process'

    Protected Sub CreateFromDeSer(ByVal iPage As BExDeSer_Page)

        CheckValid()
        pServerStateChanged = False
        Description = iPage.DESCRIPTION
        pDataProviders.CreateFromDeSer(iPage.DataProviders)
        Me.Properties.CreateFromDeSer(iPage.Properties)
        pMessages.CreateFromDeSer(iPage.Messages)
        pItems.CreateFromDeSer(iPage.Items)

    End Sub

    'Activate Property Items, used to get an item on the screen'
    'for access to a new resultset'

    Public Property DisplayObject() As IBExDisplay
        Get
            CheckValid()
            Return pDisplay
        End Get
        Set(ByVal iValue As IBExDisplay)
            CheckValid()
            pDisplay = iValue
        End Set
    End Property

    Protected Shared Function DeSerializeApplication(ByVal iString As String) As BExDeSer_Page

        Dim myApplication As New BExDeSer_Page
        Dim myStreamReader As New StringReader(iString)
        Dim myXmlReader As New XmlTextReader(myStreamReader)
        Dim myDeserializer As New XmlSerializer(myApplication.GetType)
        ' No resolver, so reading the XML never fetches external resources.
        myXmlReader.XmlResolver = Nothing
        myXmlReader.WhitespaceHandling = WhitespaceHandling.Significant
        myXmlReader.Normalization = True
        Try
            myApplication = CType(myDeserializer.Deserialize(myXmlReader), BExDeSer_Page)

        Catch ex As Exception
            ' If RaiseXMessage returns, the caller gets the empty page created above.
            BExXMessage.RaiseXMessage(ex)
        End Try

        Return myApplication

    End Function

    'Dispose deletes the Application and free it from the server!'
    Public Sub Dispose() Implements IDisposable.Dispose


        ' A second Dispose does nothing.
        If Not pValid Then
            Exit Sub
        End If

        ' PAGE_FREE goes to the server only while connected. Otherwise only local objects are
        ' released.
        If CommunicationFactory.Connected Then
            Free()
        End If


        OnDispose()
        GC.SuppressFinalize(Me)

    End Sub

    Private Sub Free()

        Dim lParameter As New BExParameter

        lParameter.Add("CMD", "PAGE_FREE")
        lParameter.Add("WORKBOOK_NAME", Name)
        Process(lParameter)

    End Sub

    'FrontendUpdate() updates the Formular according to its current datasource'

    Public Overridable Sub FrontendUpdate(Optional ByVal iNewThread As Boolean = False, Optional ByVal iDoNotReadData As Boolean = False)

        Try
            CheckValid()
            ' The template is refetched only when the state was flagged as changed.
            ' AdditionalDataFetch fires on every connected update.
            If pServerStateChanged And CommunicationFactory.Connected Then
                GetTemplate(iDoNotReadData)
            End If
            If CommunicationFactory.Connected Then
                RaiseEvent AdditionalDataFetch()
            End If
        Catch eOM As OutOfMemoryException

            System.Diagnostics.Trace.WriteLine("BExDataProvider.NewResultSet: " + eOM.Message)
            System.Diagnostics.Trace.Flush()
            Dim Message As New BICS_PROV_MESSAGE
            Dim MessageTable As New BICS_PROV_T_MESSAGE
            Message.Msgid = "RSR_EXCEL_RUNTIME_DE"
            Message.Msgno = "009"
            Message.Text = BExAPITexts.ClientOutOfMemory
            Message.Msgty = "A"
            MessageTable.Add(Message)
            ' Out of memory is reported as a lost connection with message type "A". That exception
            ' also logs off, so the session ends rather than continuing half-loaded.
            Throw New BExConnectionLostException(New RfcException(BExAPITexts.ClientOutOfMemory), MessageTable)
        Catch ex As BExConnectionLostException
            ' Losing the connection drops the server state, so ServerStateExists is False until
            ' the next refresh.
            pRefreshed = False
            Throw ex
        End Try
    End Sub

    Private Sub GetTemplate(ByVal iDoNotReadData As Boolean)
        Dim myParameter As New BExParameter
        Dim myApplicationXML As String = ""
        Dim myRaw() As Byte

        Dim t1 As Long
        Dim myXmlDocument As New XmlDocument
        Dim myNodeList As XmlNodeList
        Dim myPageString As String
        Dim myPageDeSer As New BExDeSer_Page
        Dim myPageSerializer As XmlSerializer
        Dim sReader As XmlTextReader ' A Stream reader,
        Dim t2 As Long
        Try
            CheckValid()

            If CommunicationFactory.Connected Then 'form parameter Package for GET_TEMPLATE'
                myParameter.Add("CMD", "GET_TEMPLATE")
                myParameter.Add("WORKBOOK_NAME", pName)
                ' Sent from the current thread culture, for example "," under a German culture and
                ' "." under English. The server formats numbers to match.
                myParameter.Add("DECIMAL_SEPARATOR", System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)

                System.Diagnostics.Trace.WriteLine("BExApplication.GetTemplate: DecimalSep = " + System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)

                If iDoNotReadData Then
                    myParameter.Add("DO_NOT_READ_DATA", "X")
                End If


                'call backend with a package CMD (get i don't have precise'
                'and the workbookname. Backend'
                BackendCall(myParameter.ToString, _
                            myApplicationXML, _
                            myRaw)

                t1 = DateTime.Now.Ticks
                If myApplicationXML = "" Then
                    BExXMessage.RaiseXMessage(New Exception("BExApplication: GetTemplate 01"))
                End If


                'load the application string into an xml dokument
                myXmlDocument.XmlResolver = Nothing
                myXmlDocument.LoadXml(myApplicationXML)


                'all applications made of node PAGE'
                'Err will get you the PAGE Definition'
                myNodeList = myXmlDocument.GetElementsByTagName("PAGE")


                ' Only the first PAGE element is read. If there is none, the empty page object
                ' created above is used below.
                If myNodeList.Count > 0 Then

                    'take the first child (Page Definition)'
                    myPageString = myNodeList.Item(0).OuterXml

                    ' Reads the page as an element fragment. The resolver is cleared so no
                    ' external entities or DTDs are fetched while deserializing.
                    sReader = New XmlTextReader(myPageString, XmlNodeType.Element, Nothing)
                    sReader.XmlResolver = Nothing

                    t2 = DateTime.Now.Ticks


                    myPageSerializer = New XmlSerializer(myPageDeSer.GetType)
                    ' Dividing ticks by 10,000,000 gives seconds, for example 25,000,000 ticks is
                    ' 2.5.
                    System.Diagnostics.Trace.WriteLine("BExApplication.GetTemplate: Instantiating Serializer: " + ((DateTime.Now.Ticks - t2) / 10000000).ToString)


                    myPageDeSer = CType(myPageSerializer.Deserialize(sReader), BExDeSer_Page)

                    ' Only data providers already present under the same name are updated. Names
                    ' the server sends that are not known here are skipped, and none are created.
                    If myPageDeSer.DataProviders.Length > 0 Then

                        Dim myPlanningDataprovider As BExDataProvider
                        Dim myPlanningDataproviderDeSer As BExDeSer_DataProvider

                        For Each myPlanningDataproviderDeSer In myPageDeSer.DataProviders
                            myPlanningDataprovider = DataProviders(myPlanningDataproviderDeSer.NAME)
                            If Not myPlanningDataprovider Is Nothing Then
                                myPlanningDataprovider.CreateFromDeSer(myPlanningDataproviderDeSer)
                            End If
                        Next
                        ' Messages are replaced only when the page carries data providers.
                        pMessages.CreateFromDeSer(myPageDeSer.Messages)

                    End If

                End If

                ' The variable container is rebuilt from the page on every template load. When no
                ' PAGE element came back, it is built from an empty page.
                If Not Precalculation Then
                    pVariableContainer = New BExVariables(myPageDeSer.VariableContainer, Me)
                End If

                If Not myPageDeSer.Properties Is Nothing Then
                    If myPageDeSer.Properties.Length > 0 Then
                        pProperties.CreateFromDeSer(myPageDeSer.Properties)
                    End If
                End If

            End If
            pRefreshed = True
            BExPerformanceCounter.IncreaseDeSerialize(DateTime.Now.Ticks - t1)
            MessageStatistic.AddStructureInformation((DateTime.Now.Ticks - t1) / 10000000, Name)
            Me.AddStatisticInfo(BExStatisticEventID.DeserializingMetaData, BExStatisticHandleType.Application, (DateTime.Now.Ticks - t1) / 10000000, Me.Name, 0)

            RaiseEvent NewResultSet()

            ' Cleared only after NewResultSet has been raised, so handlers still see the changed
            ' state.
            pServerStateChanged = False 'in any case here the server state doesn't have to be refreshed.'

        Catch eX As BExConnectionLostException
            ' Connection loss passes through unchanged so callers can react to it. Everything else
            ' goes to RaiseXMessage.
            Throw eX
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    'Jumps to an External Target, not supported right now'
    Public Overridable Sub Jump(ByVal iReciever As BExReciever, ByVal iReciverContext As BExDeSer_RriContext)

    End Sub

    Protected Overridable Sub MainConnectionChanged(ByVal iEventArgs As BExCommunicationEventArgs)

        Try

            ' A disposed instance only traces here. The connection check below still resets its
            ' flags.
            CheckValid()

        Catch eD As DeleteMe
            Trace.WriteLine("BExApplication.MainConnectionChanged: " + eD.Message)
        End Try


        ' On disconnect the server state is gone, and Synchronize is turned off so Render stops
        ' drawing.
        If Not CommunicationFactory.Connected Then
            pRefreshed = False
            pSynchronize = False
        End If
    End Sub

    Protected Overridable Sub OnDispose()
        ' The handler is removed first so a connection change during teardown does not reach a
        ' half-cleared object.
        RemoveHandler CommunicationFactory.MainConnectionChanged, AddressOf MainConnectionChanged

        If Not pDataProviders Is Nothing Then
            pDataProviders.Remove()
        End If
        pDataProviders = Nothing

        pDisplay = Nothing
        If Not pItems Is Nothing Then
            pItems.Dispose()
        End If
        pItems = Nothing
        If Not pMessages Is Nothing Then pMessages.Destroy()
        pMessages = Nothing
        pProperties = Nothing
        pHelpWindows = Nothing
        ' From here on every member that calls CheckValid throws DeleteMe.
        pValid = False
    End Sub

    Protected Overridable Sub OnThemeChanged()
        CheckValid()

    End Sub

    Protected Shared Function SerializeApplication(ByVal iApplication As BExApplication) As String

        Dim myPage As BExDeSer_Page
        Dim myStreamWriter As New StringWriter
        Dim mySerializer As XmlSerializer

        ' Serialize checks validity, so a disposed instance throws here outside the try block.
        myPage = iApplication.Serialize

        Try

            mySerializer = New XmlSerializer(myPage.GetType)
            mySerializer.Serialize(myStreamWriter, myPage)

        Catch ex As Exception

            BExXMessage.RaiseXMessage(ex)

        End Try

        SerializeApplication = myStreamWriter.GetStringBuilder.ToString
    End Function


    'Process() is the central function for workbook interaction. Whenever a'
    'Workbook command is called in the frontend, probably in a ribbon or a'
    'wuickbar or a context menu, a parameter object is formed and posted to'
    'the application, this parameter object is packed into a function call'
    'in the "view" of excel this call is called process'

    Public Overridable Sub Process(ByVal iParameter As BExParameter)
        ''pTransferConfirmed'
        'with this boolean state you can control if the workbook shall be'
        'transfered to the buffer. You need a transfer, if you e.g. chose a drilldown'
        'otherwise your changes on the workbook would be lost, see'
        'code section CONFIRM_TRANSFER: there is a pop-up coming up when pTransferConfirmed is'
        'set to True'

        Dim Cmd As String
        Dim DirtyDataProvider As Boolean
        Dim DP As BExDataProvider
        Dim ClearDataProvider As BExDataProvider
        Try
            CheckValid()
            ' Reset on every call, so TransferConfirmed only reflects the command being processed
            ' now. ProcessCmd handlers must read it during the event.
            pTransferConfirmed = False
            If Not iParameter.Item("CMD", 0) Is Nothing Then
                Cmd = iParameter.Item("CMD", 0).ToString

                Select Case iParameter.Item("CMD", 0).ToString
                Case "INIT"
                    Refresh(False)
                Case "SET_WORKBOOK_PROPERTIES"
                    SetWorkbookProperties(iParameter)
                Case "EXECUTE_PLANNING_FUNCTION"
                    BackendCall(iParameter.ToString, Nothing, Nothing)
                    ' A planning function changes server data, so the next FrontendUpdate must
                    ' fetch the template again.
                    SetServerStateChanged()
                Case "PAGE_FREE"
                    BackendCall(iParameter.ToString, Nothing, Nothing)
                Case "SAVE_AREA"
                    BackendCall(iParameter.ToString, Nothing, Nothing)
                    SetServerStateChanged()
                Case Else


                    '"else clause" is default state, we check if actually any of the dataproviders have'
                    '"changelogs", aka locally manipulated data'
                    For Each DP In DataProviders
                        If Not DP.ChangeLog Is Nothing Then
                            If DP.ChangeLog.PendingChange Then
                                DirtyDataProvider = True
                            End If
                        End If
                    Next

                    'Then we check if the workbook is in WAIT mode'
                    If Me.Properties.TransferMode = BExTransferMode.ConfirmTransferBeforeNavigation Then

                        'and if it plans locally'
                        If DirtyDataProvider Then
                            'if it plans locally, we ask the user if we want to save back to the buffer'

                            pTransferConfirmed = MsgBox(BExAPITexts.TransferPlanValuesToBuffer, MsgBoxStyle.YesNo, BExAPITexts.BusinessExplorer) = MsgBoxResult.Yes

                            If Not pTransferConfirmed Then
                                'The user chose not to save back to the buffer'
                                For Each ClearDataProvider In pDataProviders
                                    If Not ClearDataProvider.ChangeLog Is Nothing Then
                                        ClearDataProvider.ChangeLog.Clear()
                                    End If
                                Next
                            End If

                            If Me.Properties.TransferMode = BExTransferMode.TransferBeforeNavigation Then
                                pTransferConfirmed = True
                            End If

                        End If

                    ElseIf Me.Properties.TransferMode = BExTransferMode.TransferBeforeNavigation And DirtyDataProvider Then

                        pTransferConfirmed = True
                    Else
                        pTransferConfirmed = False
                    End If

                    'At the end we fire a ProcessCMD event, this event will be processed within the'
                    'excel or top application'
                    '(this is the xml skeleton brought to live)'
                    RaiseEvent ProcessCmd(iParameter)

                End Select

                If Not Precalculation Then
                    ' The variable screen follows any command when the container reports it
                    ' necessary or when the parameter carries VARIABLE_SCREEN = "X".
                    If pVariableContainer.Neccessary Or iParameter.Item("VARIABLE_SCREEN", 0) = "X" Then
                        ShowVariableScreen()
                    End If
                End If
            End If
        Catch eX As BExConnectionLostException
            Throw eX
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub

    Public Function Refresh(ByVal iWithVariables As Boolean) As Boolean
        'Refresh Command we do:'
        'Raise a Init Command'
        'set the server state to changed'
        'if there is no serverstate exists right now'
        '(server state is the us in meta data)'
        'do a frontendupdate'
        'and if its not running with precalculation (precalculation -> we do '
        'property import in excell, rendering does all our work'
        Dim myParameter As New BExParameter
        Dim myApplication As String
        Dim myRaw() As Byte
        Dim myResult As Boolean

        Try
            myParameter.Add("CMD", "INIT")
            ' The current page, serialized to XML, travels with INIT so the server rebuilds the
            ' same data providers, items and properties.
            myParameter.Add("PAGE_DEFINITION", 0, SerializeApplication(Me))
            myParameter.Add("WORKBOOK_NAME", Name)

            BackendCall(myParameter.ToString, _
                        myApplication, _
                        myRaw)

            ' Forcing the changed flag makes FrontendUpdate fetch the template. That happens here
            ' only when no server state exists yet.
            pServerStateChanged = True

            If Not Me.ServerStateExists Then
                Me.FrontendUpdate()
            End If

            ' In precalculation no dialog may appear, so the variables are submitted as they
            ' stand.
            If Not Precalculation Then
                If iWithVariables Then
                    myResult = ShowVariableScreen()
                End If
            Else

                System.Diagnostics.Trace.WriteLine(System.Environment.StackTrace)
                System.Diagnostics.Trace.WriteLine("Withvariables - " & iWithVariables)
                pVariableContainer = VariableContainer.SubmitVariables

            End If

        Catch eX As BExConnectionLostException
            Throw eX
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try

        ' False unless the variable screen was shown and its ShowVariableScreen returned True.
        Return myResult
    End Function

    Public Function Refresh() As Boolean
        CheckValid()
        Try
            Refresh = Refresh(True)
        Catch eX As BExConnectionLostException
            Throw eX
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Function

    Public Shared ReadOnly Property RegistryEntry(ByVal iKey As String) As String
        Get
            Dim myRegKey As Microsoft.Win32.RegistryKey

            ' Returns Nothing when the key or the value does not exist.
            myRegKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\SAP\SAP Business Explorer Analyzer\BEx Addin", False)

            If Not myRegKey Is Nothing Then
                Try
                    Return CType(myRegKey.GetValue(iKey), String)
                Finally
                    myRegKey.Close()
                End Try
            End If

        End Get

    End Property


    'Render() renders the contens of the workbook, we go through the item list of the workbook'
    'and put the cell manipulations into the statistic information object, after both'
    'steps are done we submit our statistic info'
    Public Sub Render()
        Dim lItemList As New ArrayList

        ' Nothing is drawn and no statistics are sent while Synchronize is False.
        If Synchronize Then

            CheckValid()

            Dim DP As BExDataProvider

            For Each DP In Me.DataProviders
                If Not DP.ChangeLog Is Nothing Then
                    ' The per-round-trip flag is reset before drawing so each render starts fresh.
                    DP.ChangeLog.pAskedForNewLineInThisRoundTrip = False
                End If
            Next

            BeforeRender()

            'Render all items within workbook'
            If pItems.Count > 0 Then

                Dim Item As BExItem

                ' Items are rendered from a copy, so changes to pItems made while rendering do not
                ' disturb this loop.
                For Each Item In pItems
                    lItemList.Add(Item)
                Next


                For Each Item In lItemList
                    Try
                        Item.Render()
                    Catch eOM As OutOfMemoryException

                        System.Diagnostics.Trace.WriteLine("BExDataProvider.NewResultSet: " + eOM.Message)
                        System.Diagnostics.Trace.Flush()
                        Dim Message As New BICS_PROV_MESSAGE
                        Dim MessageTable As New BICS_PROV_T_MESSAGE
                        Message.Msgid = "RSR_EXCEL_RUNTIME_DE"
                        Message.Msgno = "009"
                        Message.Text = BExAPITexts.ClientOutOfMemory
                        Message.Msgty = "A"
                        MessageTable.Add(Message)
                        ' Out of memory in one item aborts the whole render and logs off. Other
                        ' item errors go to RaiseXMessage item by item.
                        Throw New BExConnectionLostException(New RfcException(BExAPITexts.ClientOutOfMemory), MessageTable)
                    Catch ex As Exception
                        BExXMessage.RaiseXMessage(ex)
                    End Try

                Next

            End If

            AfterRender()

            'Submit all statistic information gathered'
            If CommunicationFactory.Connected Then
                Dim mTMessages As New BICS_PROV_T_MESSAGE
                Try
                    ' Sends all statistic entries queued since the last render, then restarts the
                    ' statistic timer.
                    CommunicationFactory.RSR_XLS_RFC.StatisticStepClose(ptStatisticInfo, mTMessages)
                    pStatisticTimer = System.DateTime.Now.Ticks
                    pMessages.AddBicsMessages(mTMessages)
                Catch rx As RfcException
                    Throw New BExConnectionLostException(rx, mTMessages)
                Finally
                    ' The queue is cleared even when sending fails, so entries are never sent
                    ' twice.
                    ptStatisticInfo.Clear()
                End Try
            End If
        End If

    End Sub


    Public Sub SaveArea()

        Dim mPa As New BExParameter
        CheckValid()
        ' Without server state there is nothing to save, so this returns silently.
        ' TransferValuesToBuffer fires before the command so handlers can push screen values
        ' first.
        If Not ServerStateExists Then
            Exit Sub
        End If
        RaiseEvent TransferValuesToBuffer()
        mPa.Add("CMD", "SAVE_AREA")
        mPa.Add("WORKBOOK_NAME", Name)
        Process(mPa)

    End Sub

    'Statistic event for closed dialogs opened, called in explorer, MessageStatistic
    Public Shared Sub SendProcessDialogEndEvent()
        Dim P As New BExParameter

        ' Start and end events must alternate. The flag is shared by all instances, so only one
        ' dialog statistic can be open at a time.
        If Not psStatisticEventStarted Then
            BExXMessage.RaiseXMessage(New Exception("BExApplication.SendProcessDialogEndEvent"))
        End If

        P.Add("CLOSE", "X")

        P.Add("CMD", "STATISTIC_EVENT")
        P.Add("APPLICATION", "SERVICES")
        StaticBackendCall(P.ToString, Nothing, Nothing)
        psStatisticEventStarted = False

    End Sub

    'Statistic event for opened dialogs opened, called in explorer, MessageStatistic
    Public Shared Sub SendProcessDialogStartEvent(ByVal iDialog As String)

        Dim P As New BExParameter

        ' A second start without an end is reported before the new start is sent.
        If psStatisticEventStarted Then
            BExXMessage.RaiseXMessage(New Exception("BExApplication.SendProcessDialogStartEvent"))
        End If

        P.Add("DIALOG", iDialog)

        P.Add("CMD", "STATISTIC_EVENT")
        P.Add("APPLICATION", "SERVICES")
        StaticBackendCall(P.ToString, Nothing, Nothing)
        psStatisticEventStarted = True

    End Sub


    'serializes the whole contents of the application, each work arean'
    'within the application gets serialized into a string, items that'
    'exist within the application are serialized into this application'
    'since they need to be repainted after deserialization. All these'
    'serialized parts go together into a BExDeSer_Page object this again'
    'is formed into an XML-String and sent to the frontend. The buildit up'
    'accordingly'

    Public Function Serialize() As BExDeSer_Page

        Dim Thread1Time As Long
        Dim mApplicationDeSer As New BExDeSer_Page

        CheckValid()
        Thread1Time = DateTime.Now.Ticks

        mApplicationDeSer.DESCRIPTION = Description
        mApplicationDeSer.DataProviders = DataProviders.Serialize
        mApplicationDeSer.Items = Items.Serialize
        mApplicationDeSer.Properties = Properties.Serialize
        BExPerformanceCounter.IncreaseSerialize(DateTime.Now.Ticks - Thread1Time)
        Return mApplicationDeSer


    End Function

    Friend Sub SetServerStateChanged()
        pServerStateChanged = True
    End Sub

    Private Sub SetWorkbookProperties(ByVal iParameter As BExParameter)

        CheckValid()
        pProperties.SetProperties(iParameter)

    End Sub

    Public Sub SetVariables(ByVal iVariables As System.Data.DataTable)

        Dim itDDWA_BEX_VAR(iVariables.Rows.Count - 1, iVariables.Columns.Count - 1) As String

        Dim myVariableContainer As BExDeSer_VariableContainer
        Dim myVariableDefinitions As New ArrayList
        Dim myDefinition As variables.BExDeSer_VariableDefinition
        Dim myVarId As variables.BExDeSer_VarId
        Dim myVariableValues As variables.BExDeSer_VariableValues
        Dim myVariableValue As variables.BExDeSer_Value
        Dim myVariableValuesArray As New ArrayList
        Dim myVariableValuesListArray As New ArrayList
        Dim myRow As System.Data.DataRow

        ' Each row becomes one definition: column 0 is the name, 15 the text, 17 the help flag and
        ' 19 the object name. Type, selection and handle are fixed.
        For Each myRow In iVariables.Rows

            myDefinition.HELP_AVAIL = CType(myRow(17), String)
            myDefinition.IOBJNM = CType(myRow(19), String)
            myVarId.VNAM = CType(myRow(0), String)
            myVarId.HANDLE = "0000"
            myDefinition.VAR_ID = myVarId
            myDefinition.VARTYP = "1"
            myDefinition.VNAM = CType(myRow(0), String)
            myDefinition.VPARSEL = "M"
            myDefinition.VTXT = CType(myRow(15), String)
            myVariableDefinitions.Add(myDefinition)
            myVariableContainer.Definitions = CType(myVariableDefinitions.ToArray(GetType(variables.BExDeSer_VariableDefinition)), variables.BExDeSer_VariableDefinition())

        Next

        ' Value columns are 3 sign, 4 option, 5 and 6 low, 7 and 8 high, 9 to 12 texts and
        ' lengths. The container keeps the arrays set by the last row.
        For Each myRow In iVariables.Rows

            myVariableValuesArray.Clear()
            myVariableValue.HIGH = CType(myRow(7), String)
            myVariableValue.HIGH_EXT = CType(myRow(8), String)
            myVariableValue.HIGHTXT = CType(myRow(11), String)
            myVariableValue.HIGHTXT_LEN = CType(myRow(12), String)
            myVariableValue.LOW = CType(myRow(5), String)
            myVariableValue.LOW_EXT = CType(myRow(6), String)
            myVariableValue.LOWTXT = CType(myRow(9), String)
            myVariableValue.LOWTXT_LEN = CType(myRow(10), String)
            myVariableValue.OPT = CType(myRow(4), String)
            myVariableValue.SIGN = CType(myRow(3), String)
            myVarId.VNAM = CType(myRow(0), String)
            myVarId.HANDLE = "0000"
            myVariableValues.VAR_ID = myVarId
            myVariableValuesArray.Add(myVariableValue)
            myVariableValues.Values = CType(myVariableValuesArray.ToArray(GetType(variables.BExDeSer_Value)), variables.BExDeSer_Value())
            myVariableValuesListArray.Add(myVariableValues)
            myVariableContainer.Values = CType(myVariableValuesListArray.ToArray(GetType(variables.BExDeSer_VariableValues)), variables.BExDeSer_VariableValues())

        Next

        pVariableContainer = New BExVariables(myVariableContainer, Me)
    End Sub

    'creates a new variable screen, fills it with the variables and TADAH Shows the'
    'variable screen'
    Public Function ShowVariableScreen() As Boolean

        CheckValid()
        ' True only when the variable screen reports success. A missing server state is then
        ' loaded.
        If pVariableContainer.ShowVariableScreen() Then
            If Not ServerStateExists Then
                Trace.WriteLine("BExApplication.ShowVariableScreen: Somethings strange")
                Me.FrontendUpdate()
            End If
            ShowVariableScreen = True
        Else
            ShowVariableScreen = False
        End If


    End Function

    'Does not need an instance of applications to be called. Handle'
    'beexecel.dll directly. Used for statistics information and alike'
    Friend Shared Sub StaticBackendCall(ByVal iInput As String, _
                                        ByRef eOutput As String, _
                                        ByRef eRaw() As Byte)
        Dim myTimer As Long
        Dim MessageTable As BICS_PROV_T_MESSAGE

        Try
            myTimer = DateTime.Now.Ticks
            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(iInput, _
                                                 eOutput, _
                                 eRaw, _
                                 MessageTable)
            BExPerformanceCounter.IncreaseBackEndCall(DateTime.Now.Ticks - myTimer)
        Catch rx As RfcException
            Throw New BExConnectionLostException(rx, MessageTable)

        Catch eNull As NullReferenceException
            ' Null references are only traced, so the call returns with unchanged outputs.
            Trace.WriteLine("BExApplication.StaticBackendCall: " + eNull.Message)
        Catch e As Exception
            BExXMessage.RaiseXMessage(e)
        End Try
    End Sub


    Private Sub ThemeChanged() Handles pProperties.ThemeChanged
        CheckValid()
        OnThemeChanged()
    End Sub

    Friend Sub ThrowServerStateNeeded()
        CheckValid()
        ' Turns off Synchronize before throwing so no further render is tried without state.
        If Not ServerStateExists Then
            pSynchronize = False
            Throw New ServerStateNeeded
        End If
    End Sub

    'Exception classes'


    Public NotInheritable Class BExConnectionLostException : Inherits Exception
        Private pException As Exception ' private...only accessible here'
        Private pMessages As BExMessages

        Public Overrides ReadOnly Property Message() As String
            Get
                Return pException.Message
            End Get
        End Property

        Public ReadOnly Property MessageCollection() As BExMessages
            Get
                Return pMessages
            End Get
        End Property

        Friend Shared Sub BackendCall(ByVal iInput As String, _
                           ByRef eOutput As String, _
                           ByRef eRaw() As Byte)

            Dim myTimer As Long
            myTimer = DateTime.Now.Ticks
            Dim MessageTable As BICS_PROV_T_MESSAGE
            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(iInput, _
                       eOutput, _
                       eRaw, _
                       MessageTable)


            BExPerformanceCounter.IncreaseBackEndCall(DateTime.Now.Ticks - myTimer)
        End Sub

        Public Sub New(ByVal iException As RfcException, ByVal itMessage As BICS_PROV_T_MESSAGE)

            Try
                pException = iException
                pMessages = New BExMessages

                pMessages.AddBicsMessages(itMessage)
            Catch rx As RfcException
                pException = iException

            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            ' Runs after the try block, so the connection is logged off even if converting the
            ' messages failed.
            CommunicationFactory.LogOff()
        End Sub

        Public Structure aMessStruct
            Public TxtNr As String
            Public MsgClass As String
            Public Text As String
            Public MessageV1 As String
            Public MessageV2 As String
            Public MessageV3 As String
            Public MessageV4 As String
            Public Language As String
            Public MessageType As String
        End Structure


        Private Sub DisplayHTML()
            Dim myText As String

            myText = "<html>"
            myText = myText + "<head>"
            myText = myText + "<title>" + BExAPITexts.ACriticalProgramErrorOccured + "</title>"
            myText = myText + "</head>"
            myText = myText + "<body>"
            myText = myText + "<p>" + pException.Message + "</p>"
            myText = myText + "<p>" + pException.StackTrace + "</p>"
            myText = myText + "</body>"
            myText = myText + "</html>"


            ' Written to the TEMP folder under a fixed name, overwriting earlier reports, then
            ' opened with the program registered for .html files.
            Dim Temppath As String = Environment.GetEnvironmentVariable("TEMP")
            Temppath = Temppath + "\ErrorFile.html"


            Dim MyFile As System.IO.StreamWriter
            MyFile = System.IO.File.CreateText(Temppath)
            MyFile.Write(myText)
            MyFile.Close()

            System.Diagnostics.Process.Start(Temppath)

        End Sub

        Private Sub FetchLongText(ByVal iMessages As BExMessages)
            Dim i As BExMessage
            Dim ts As String
            Try
                For Each i In iMessages
                    If i.Arbgb <> "" Then
                        ts = BExTextPool.BWMessageLongText(i.Arbgb, i.TextNR, i.Text, New String() {i.MSGV1, i.MSGV2, i.MSGV3, i.MSGV4})
                    End If
                Next
            Catch eIO As IOException
                ' Only I/O errors are swallowed here. Other exceptions leave the loop.
                Trace.WriteLine("BExApplication.FetchLongText")

            End Try

        End Sub

        Private Function StringToBytes(ByVal iString As String) As Byte()

            Dim myRaw() As Byte
            Dim j As Integer

            ' An empty string leaves the array unset and returns Nothing. Each character becomes
            ' one byte of its ANSI code.
            For j = 0 To Len(iString) - 1
                ReDim Preserve myRaw(j)
                myRaw(j) = CByte(Asc(Mid(iString, j + 1, 1)))
            Next

            StringToBytes = myRaw

        End Function

    End Class

    ''' <summary>
    ''' Thrown by CheckValid when a disposed instance is used.
    ''' </summary>
    Public Class DeleteMe : Inherits Exception
    End Class

    Public Class ServerStateNeeded : Inherits Exception
        Friend Sub New()
            MyBase.New()
        End Sub

        Public Overrides ReadOnly Property Message() As String

            Get
                ' Raised when navigation is tried without server state, asking the user to refresh
                ' first.
                Return BExAPITexts.PleaseRefreshBeforeNavigating
            End Get
        End Property
    End Class

End Class
