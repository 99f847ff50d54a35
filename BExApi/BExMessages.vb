Imports Microsoft.VisualBasic
Imports System
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports System.Xml

''' -----------------------------------------------------------------------------
''' <summary>
''' This class contains the navigation messages.
''' </summary>
''' <remarks>
''' <list type="table">
'''   <listheader>
'''     <term>Term</term>
'''     <description>Description</description>
'''   </listheader>
'''   <item>
'''     <term>History</term>
'''     <description>2005-08-22 
'''       <p>Modul added</p>
'''     </description>
'''   </item>
''' </list>
''' </remarks>
''' -----------------------------------------------------------------------------
''' <exclude />
<System.Runtime.InteropServices.ProgId("bexAPI.bexMessages")> _
Public Class BExMessages
  Implements IEnumerable
  'Messages from FrontEnd or back end
  'FE and Back end
  'Clear messages from FrontEnd or back end
  'If messages from bi is added they will be cleared if they are displayed. Now FE Messages can be added by the user
  'GetEnumerator to get all messages

#Region "Private Attributes"

  ''' <summary>
  ''' Raised only from RaiseDataChanged, never directly by the methods that add messages.
  ''' </summary>
  Public Event DataChanged()
  ''' <summary>
  ''' Server messages, replaced when a new batch arrives after the list has been displayed.
  ''' </summary>
  Private pBEMessages As IList = New ArrayList
  ''' <summary>
  ''' Front-end messages, kept across server batches and removed only by ClearFEMessages.
  ''' </summary>
  Private pFEMessages As IList = New ArrayList 'frontend message
  Private pFEMessageIds As IList = New ArrayList
  ''' <summary>
  ''' Set by CreateFromDeSer and by a lost connection; consumed and reset by RaiseDataChanged.
  ''' </summary>
  Private pDataChanged As Boolean = False
  Private pApplication As BExApplication
  ''' <summary>
  ''' True once the caller has shown the list; the next server batch then replaces pBEMessages.
  ''' </summary>
  Private pDisplayed As Boolean

#End Region

#Region "Internal Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Adds the BICS PROV messages
  ''' </summary>
  ''' <param name="itMessage">table with messages</param>
  ''' <remarks>
  ''' </remarks>
  ''' <history>
  ''' 	2005-09-12	created
  ''' </history>
  ''' -----------------------------------------------------------------------------
  Friend Sub AddBicsMessages(ByVal itMessage As BICS_PROV_T_MESSAGE)
    Dim lBEMessage As BExMessage
    Dim lBicsMessage As BICS_PROV_MESSAGE
    Dim ldeserMessage As BExDeSer_Message

    ' A Nothing or empty table returns before anything changes. Old server messages stay even
    ' when Displayed is True, and Displayed keeps its value.
    If (itMessage Is Nothing OrElse itMessage.Count = 0) Then Exit Sub

    ' Once the list has been shown, the next server batch replaces the old server messages
    ' instead of adding to them. Front-end messages are kept either way.
    If Displayed Then
      Me.pBEMessages.Clear()
    End If

    ' All texts are handed to BExTextPool in a first pass, before any BExMessage is created.
    ' Creating an Abort or X message logs off, and by then this pass has finished for the whole
    ' table.
    For Each lBicsMessage In itMessage
      Dim lid As String = lBicsMessage.Msgid
      Dim lNo As String = lBicsMessage.Msgno
      Dim lText As String = lBicsMessage.Text
      BExTextPool.BWMessageLongText(lid, lNo, lText, New String() {lBicsMessage.Msgv1, lBicsMessage.Msgv2, lBicsMessage.Msgv3, lBicsMessage.Msgv4})
    Next

    For Each lBicsMessage In itMessage
      lBEMessage = New BExMessage(Me)
      ldeserMessage.ARBGB = lBicsMessage.Msgid
      ldeserMessage.TXTNR = lBicsMessage.Msgno
      ldeserMessage.MSGTY = lBicsMessage.Msgty
      ldeserMessage.MSGV1 = lBicsMessage.Msgv1
      ldeserMessage.MSGV2 = lBicsMessage.Msgv2
      ldeserMessage.MSGV3 = lBicsMessage.Msgv3
      ldeserMessage.MSGV4 = lBicsMessage.Msgv4
      ldeserMessage.TEXT = lBicsMessage.Text
      lBEMessage.CreateFromDeSer(ldeserMessage)
      Me.pBEMessages.Add(lBEMessage)
    Next lBicsMessage
    ' This reset makes the next batch append until the list is shown again. This method leaves
    ' pDataChanged as it is, so RaiseDataChanged fires nothing for these messages alone.
    pDisplayed = False

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initialize a new instance of the BExMessages class with no items.
  ''' </summary>
  ''' <param name="iApplication">application</param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Sub New(ByVal iApplication As BExApplication)
    pApplication = iApplication
    ' Every constructor subscribes to MainConnectionChanged, so a dropped connection marks the
    ' messages as changed whichever constructor was used.
    AddHandler CommunicationFactory.MainConnectionChanged, AddressOf ConnectionLost

  End Sub
  Friend Sub New()
    'Add Event Handler
    AddHandler CommunicationFactory.MainConnectionChanged, AddressOf ConnectionLost

  End Sub

#End Region

#Region "Public Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initialize a new instance of the BExMessages class with the given messages.
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-09-28 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub New(ByVal itMessages As BICS_PROV_T_MESSAGE)
    AddBicsMessages(itMessages)

    'Add Event Handler
    AddHandler CommunicationFactory.MainConnectionChanged, AddressOf ConnectionLost
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Create the BExMessage objects based on deserialized message objects.
  ''' </summary>
  ''' <param name="iMessages">array of deserilized message objects</param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Public Sub CreateFromDeSer(ByVal iMessages As BExDeSer_Message())
    Dim deserMessage As BExDeSer_Message
    Dim BEMessage As BExMessage

    ' Unlike AddBicsMessages, a Nothing array still clears a displayed list and still marks the
    ' data as changed, so an empty call counts as a change.
    If Displayed Then
      Me.pBEMessages.Clear()
    End If

    If Not (iMessages Is Nothing) Then
      For Each deserMessage In iMessages
        BEMessage = New BExMessage(Me)
        BEMessage.CreateFromDeSer(deserMessage)
        Me.pBEMessages.Add(BEMessage)
      Next deserMessage
    End If

    ' This only records the change; DataChanged is raised when a caller invokes
    ' RaiseDataChanged.
    Me.pDataChanged = True
    pDisplayed = False
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Destroys the BExMessages object and frees all the resources.
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Friend Sub Destroy()
    RemoveHandler CommunicationFactory.MainConnectionChanged, AddressOf ConnectionLost
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Raises an event if the object has changed.
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Public Sub RaiseDataChanged()
    ' The event fires at most once per recorded change. The flag is cleared only after the event
    ' returns, so a handler that calls RaiseDataChanged again raises the event a second time.
    If pDataChanged Then
      RaiseEvent DataChanged()
      pDataChanged = False
    End If
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns message enumerator. The messages are ordered by FEMessage and BEMessages
  ''' </summary>
  ''' <returns>message enumerator.</returns>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
    ' A new list is built on each call, with server messages first and front-end messages after
    ' them. The enumerator is therefore a snapshot: adding or clearing messages during a loop
    ' does not disturb it.
    Dim reorderedEnum As New ArrayList()
    Dim Item As BExMessage
    For Each Item In Me.pBEMessages
      reorderedEnum.Add(Item)
    Next
    For Each Item In Me.pFEMessages
      reorderedEnum.Add(Item)
    Next

    Return reorderedEnum.GetEnumerator()
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Adds a navigation message to the list of messages.
  ''' </summary>
  ''' <param name="iId">identifier (string without whitespaces)</param>
  ''' <param name="iText">message text</param>
  ''' <param name="iMsgTy">message type (success, info, warning, error, abort)</param>
  ''' <param name="iLocation">location (e.g. control name)</param>
  ''' <param name="iMessageNr"></param>
  ''' <param name="iMessageClass"></param>
  ''' <param name="iHasLongText"></param>
  ''' <param name="iMsgv1"></param>
  ''' <param name="iMsgv2"></param>
  ''' <param name="iMsgv3"></param>
  ''' <param name="iMsgv4"></param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub AddFrontEndMessage(ByVal iId As String, _
                                ByVal iText As String, _
                                ByVal iMsgTy As BExMessage.MessageType, _
                                ByVal iLocation As String, _
                                Optional ByVal iMessageNr As String = "", _
                                Optional ByVal iMessageClass As String = "", _
                                Optional ByVal iHasLongText As Boolean = False, _
                                Optional ByVal iMsgv1 As String = "", _
                                Optional ByVal iMsgv2 As String = "", _
                                Optional ByVal iMsgv3 As String = "", _
                                Optional ByVal iMsgv4 As String = "")
    Dim lFEMessage As BExMessage
    Dim ldeserMessage As BExDeSer_Message

    If Not pFEMessageIds.Contains(iId) Then
      lFEMessage = New BExMessage(Me)
      ' HASLONGTEXT is only ever set to "X"; with False the field keeps its default value. Class
      ' and number are written only when given, so a plain text message keeps their defaults.
      If iHasLongText Then
        ldeserMessage.HASLONGTEXT = "X"
      End If
      If Not iMessageClass = "" Then
        ldeserMessage.ARBGB = iMessageClass
      End If
      If Not iMessageNr = "" Then
        ldeserMessage.TXTNR = iMessageNr
      End If
      ldeserMessage.TEXT = iText
      ldeserMessage.MSGTY = BExMessage.MessageTypeToString(iMsgTy)
      ' ZEILE carries the caller's location, such as a control name. Server messages built in
      ' AddBicsMessages never assign it.
      ldeserMessage.ZEILE = iLocation
      ldeserMessage.MSGV1 = iMsgv1
      ldeserMessage.MSGV2 = iMsgv2
      ldeserMessage.MSGV3 = iMsgv3
      ldeserMessage.MSGV4 = iMsgv4
     
      lFEMessage.CreateFromDeSer(ldeserMessage)

      ' Front-end messages are not affected by the Displayed logic; only ClearFEMessages removes
      ' them. Adding one does not set pDataChanged.
      Me.pFEMessages.Add(lFEMessage)
      Me.pFEMessageIds.Add(iId)
    End If

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Clear pBEMessages
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-10-18 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub ClearBEMessages()
    pBEMessages.Clear()
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Clear pFEMessages 
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-10-18 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Sub ClearFEMessages()
    pFEMessages.Clear()
    pFEMessageIds.Clear()
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Connection to backend end lost
  ''' </summary>
  ''' <param name="iArgs"></param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-10-26 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Private Sub ConnectionLost(ByVal iArgs As BExCommunicationEventArgs)
    'If connection to back end will be lost 
    If Not CommunicationFactory.Connected Then
      ' This only sets the flag; listeners learn of the lost connection at the next
      ' RaiseDataChanged. A reconnect leaves the flag unchanged.
      pDataChanged = True
    End If
  End Sub

#End Region

#Region "Public Properties"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the application object the messages object belongs to. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Friend ReadOnly Property Application() As BExApplication
    Get
      Return Me.pApplication
    End Get
  End Property

  Public Property Displayed() As Boolean
    Get
      Return pDisplayed
    End Get
    Set(ByVal Value As Boolean)
      pDisplayed = Value
    End Set
  End Property

  Public ReadOnly Property WorstMessageType() As BExMessage.MessageType
    Get
      ' Starting at Success, the lowest value, means an empty collection reports Success. For
      ' Each over Me walks both server and front-end messages. Example: messages of type
      ' Warning, Error and Information give Error.
      WorstMessageType = BExMessage.MessageType.Success
      Dim lBEMsg As BExMessage
      For Each lBEMsg In Me
        If lBEMsg.MsgTy > WorstMessageType Then
          WorstMessageType = lBEMsg.MsgTy
        End If
      Next lBEMsg
    End Get
  End Property

#End Region

#Region " Overriden Properties"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the message information with a certain index. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Default Public ReadOnly Property Item(ByVal iIndex As Integer) As BExMessage
    Get
      ' Positions run as the enumerator yields: server messages first, front-end messages after
      ' them, from 0 to Count minus one. An index out of range returns Nothing instead of throwing.
      If iIndex >= 0 And iIndex < Me.pBEMessages.Count Then
        Return CType(Me.pBEMessages.Item(iIndex), BExMessage)
      ElseIf iIndex >= 0 And iIndex < Me.Count Then
        Return CType(Me.pFEMessages.Item(iIndex - Me.pBEMessages.Count), BExMessage)
      Else
        Return Nothing
      End If
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Count
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Public ReadOnly Property Count() As Integer
    Get
      ' Both lists are counted, matching the number of items the enumerator yields.
      Return Me.pBEMessages.Count + Me.pFEMessages.Count
    End Get
  End Property

#End Region

End Class

#Region " Class BExMessage "

''' -----------------------------------------------------------------------------
''' <summary>
''' This class represents a message.
''' </summary>
''' <remarks>
''' <list type="table">
'''   <listheader>
'''     <term>Term</term>
'''     <description>Description</description>
'''   </listheader>
'''   <item>
'''     <term>History</term>
'''     <description>2005-08-22 
'''       <p>Class added</p>
'''     </description>
'''   </item>
''' </list>
''' </remarks>
''' -----------------------------------------------------------------------------
''' <exclude />
Public Class BExMessage

#Region "Defines"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Representation of the message type.
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Enum added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Enum MessageType
    ''' <summary>
    ''' Declaration order is the severity order: Success is 0 and XMessage is 5. WorstMessageType
    ''' compares these values with a plain greater-than, so reordering the members or inserting
    ''' one in the middle changes which message counts as worst.
    ''' </summary>
    Success
    Information
    Warning
    [Error]
    Abort
    XMessage
    ERROR_TYPE
    VALIDATION_ERROR
    NODATAOPTION
    WARNINGNATOPTION
    SERVERERROR
        Busy
        Delete
        INFO = Information
        bA = Abort
        bE = [Error]
        ERr = [Error]
        bI = Information
        bP
        bS = Success
        bW = Warning
        ABEND = Abort
        Bad = [Error]
        [EXIT] = Abort
        ErrorMsg = [Error]
        Good = Success
        biw_error = [Error]
  End Enum


#End Region

#Region "Private Attributes"

  ''' <summary>
  ''' pLongText caches the result of GetLongText; pMessages is the owner through which GetLongText
  ''' reaches the application.
  ''' </summary>
  Private pMessage As BExDeSer_Message
  Private pLongText As String
  Private pMessages As BExMessages

#End Region

#Region "Internal Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Create the message object based on a deserialized one.
  ''' </summary>
  ''' <param name="iMessage">deserialized message object</param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  ''' <exclude />
  Friend Sub CreateFromDeSer(ByVal iMessage As BExDeSer_Message)
    pMessage = iMessage

    ' Building a message of type Abort or XMessage logs off the server connection whenever one
    ' is connected. This applies to server and front-end messages alike, so adding an Abort
    ' front-end message also ends the session. pMessage must be assigned before this check
    ' because MsgTy reads it.
    If Me.MsgTy = BExMessage.MessageType.Abort Or Me.MsgTy = BExMessage.MessageType.XMessage Then
      If CommunicationFactory.Connected Then
        CommunicationFactory.LogOff()
      End If
    End If
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Converts the message type enum to a string representation.
  ''' </summary>
  ''' <param name="iMsgType">message type</param>
  ''' <returns></returns>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function MessageTypeToString(ByVal iMsgType As BExMessage.MessageType) As String
    ' These single-letter codes match the ones MessageTypeToEnum reads back. A value outside the
    ' enum maps to X, which reads back as XMessage and makes CreateFromDeSer log off.
    Select Case iMsgType
      Case BExMessage.MessageType.Abort
        Return "A"
      Case BExMessage.MessageType.Error
        Return "E"
      Case BExMessage.MessageType.Information
        Return "I"
      Case BExMessage.MessageType.Success
        Return "S"
      Case BExMessage.MessageType.Warning
        Return "W"
      Case BExMessage.MessageType.XMessage
        Return "X"
      Case Else
        Return "X"
    End Select
  End Function

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Converts the message type enum to a string representation.
  ''' </summary>
  ''' <param name="iMsgType">message type</param>
  ''' <returns></returns>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-09-02 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Shared Function MessageTypeToEnum(ByVal iMsgType As String) As BExMessage.MessageType
    Select Case iMsgType
      Case "A"
        Return BExMessage.MessageType.Abort
      Case "E"
        Return BExMessage.MessageType.Error
      Case "I"
        Return BExMessage.MessageType.Information
      Case "S"
        Return BExMessage.MessageType.Success
      Case "W"
        Return BExMessage.MessageType.Warning
      Case "X"
        Return BExMessage.MessageType.XMessage
      ' Any other code, including an empty one, goes to BExXMessage.RaiseXMessage.
      ' AddBicsMessages copies Msgty unchanged, so server codes reach this branch unless they
      ' are one of the six letters above.
      Case Else
        Dim Ex As Exception
        Ex = New Exception("MessageType")
        BExXMessage.RaiseXMessage(Ex)
    End Select
  End Function

#End Region

#Region "Public Properties"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the text of the message. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property Text() As String
    Get
      Return Me.pMessage.TEXT
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Field that highlights the place from which the error was reported.  
  ''' (Gets pointer to the field (append. structure DISPLAY). (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property Zeile() As String
    Get
      Return Me.pMessage.ZEILE
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Identifies the category of the system message  
  ''' (A = abend, E = error, S = success, I = information, W = warning). (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property MsgTy() As BExMessage.MessageType
    Get
      ' The stored code is parsed again on every read; nothing is cached. The severity check in
      ' CreateFromDeSer and every comparison in WorstMessageType go through this conversion.
      Return MessageTypeToEnum(pMessage.MSGTY)
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the category of the system message identifier. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property Arbgb() As String
    Get
      Return pMessage.ARBGB
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Number of the Error Message in Asscociated Message Class. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property TextNR() As String
    Get
      Return pMessage.TXTNR
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the message value 1. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property MSGV1() As String
    Get
      Return pMessage.MSGV1
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the message value 2. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property MSGV2() As String
    Get
      Return pMessage.MSGV2
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the message value 3. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property MSGV3() As String
    Get
      Return pMessage.MSGV3
    End Get
  End Property

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Gets the message value 4. (read-only)
  ''' </summary>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public ReadOnly Property MSGV4() As String
    Get
      Return pMessage.MSGV4
    End Get
  End Property

#End Region

#Region "Public Methods"

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Initialize a new instance of the BExMessage class with no items. 
  ''' </summary>
  ''' <param name="iMessages">the BExMessages object the message belogns to</param>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Method added</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Friend Sub New(ByVal iMessages As BExMessages)
    ' Only the owner is stored here; the message content arrives through CreateFromDeSer.
    Me.pMessages = iMessages
  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' Returns the long text of the message.
  ''' </summary>
  ''' <returns>Returns the message</returns>
  ''' <remarks>
  ''' <list type="table">
  '''   <listheader>
  '''     <term>Term</term>
  '''     <description>Description</description>
  '''   </listheader>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2005-08-22 
  '''       <p>Property added</p>
  '''     </description>
  '''   </item>
  '''   <item>
  '''     <term>History</term>
  '''     <description>2007-02-14 
  '''       <p>Method changed (no longer uses GET_MESSAGE_DETAILS)</p>
  '''     </description>
  '''   </item>
  ''' </list>
  ''' </remarks>
  ''' -----------------------------------------------------------------------------
  Public Function GetLongText() As String
    ' The empty string doubles as "not fetched yet". In Visual Basic a Nothing string compares
    ' equal to "", so the first call goes to the server when the owning collection has an
    ' application. If the server returns no text, every later call repeats the backend call.
    If Me.pLongText = "" AndAlso Me.pMessages.Application IsNot Nothing Then
      Dim backendCallParams As BExParameter
      Dim strBACKEND As String = ""
      Dim dummyChar(1) As Byte
      Dim reader As XmlNodeList
      Dim Item As XmlNode
      Dim subItem As XmlNode
      Dim xmlDoc As New XmlDocument

      backendCallParams = New BExParameter
      backendCallParams.Add("APPLICATION", 0, "GET_MESSAGE_INFO")
      backendCallParams.Add("MSGID", 0, Me.Arbgb)
      backendCallParams.Add("MSGNO", 0, Me.TextNR)
      backendCallParams.Add("MSGV1", 0, Me.MSGV1)
      backendCallParams.Add("MSGV2", 0, Me.MSGV2)
      backendCallParams.Add("MSGV3", 0, Me.MSGV3)
      backendCallParams.Add("MSGV4", 0, Me.MSGV4)
      ' GET_MESSAGE_INFO is requested with this message's class, number and four values. The
      ' reply arrives as XML in strBACKEND, and the application comes from the owning
      ' collection.
      Me.pMessages.Application.BackendCall(backendCallParams.ToString(), strBACKEND, dummyChar, True)

      ' An empty reply leaves the cache untouched, so the next call asks the server again.
      If strBACKEND <> "" Then
        ' With no resolver, LoadXml fetches no external DTDs or entities referenced by the
        ' response. LoadXml throws XmlException on a malformed response, and nothing here
        ' catches it.
        xmlDoc.XmlResolver = Nothing
        xmlDoc.LoadXml(strBACKEND)
        reader = xmlDoc.GetElementsByTagName("item")
        For Each Item In reader
          For Each subItem In Item.ChildNodes
            ' The text of every child of every item element is appended in document order with
            ' no separator. Example: one item with children "Ab" and "c" and a second item with
            ' child "d" give "Abcd".
            Me.pLongText = pLongText & subItem.InnerText
          Next
        Next
      End If

    End If

    Return Me.pLongText
  End Function

#End Region

End Class

#End Region
