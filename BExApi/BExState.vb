' Exposes the flags and counts of a request's state record as typed values. The record arrives
' through CreateFromDeSer, which also marks the object as loaded, and Serialize hands the same
' record back when the request is written out. Most getters first call CheckOnline, which throws
' BExNotOnline unless the communication layer reports a connection and a record has been loaded.
' The flag properties treat "X" as true.
Option Explicit On 
Option Strict On

Imports dramevel.bi.et.api
Imports dramevel.bi.et.Communication

Public NotInheritable Class BExState
    Private pRequest As BExRequest
    Private pState As BExDeSer_State
    ''' <summary>
    ''' False from construction until CreateFromDeSer runs, so CheckOnline blocks reads before any
    ''' state is loaded.
    ''' </summary>
    Private pOnline As Boolean

#Region "Properties"
    ''' <summary>
    ''' An empty or Nothing code maps to NoCurrencyDefinition, "X" maps to CurrencyDefinition, and
    ''' "N" as well as any unrecognized code maps to NoCurrencyAvailable.
    ''' </summary>
    Public ReadOnly Property CurrencyAvailability() As BExCurrencyAvailability
        Get
            CheckOnline()
            Select Case pState.CURKZ
                Case ""
                    Return BExCurrencyAvailability.NoCurrencyDefinition
                Case "N"
                    Return BExCurrencyAvailability.NoCurrencyAvailable
                Case "X"
                    Return BExCurrencyAvailability.CurrencyDefinition
                Case Else
                    Return BExCurrencyAvailability.NoCurrencyAvailable
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Only "X" and the empty value are accepted; any other value is reported through BExXMessage.
    ''' </summary>
    Public ReadOnly Property FlatList() As Boolean
        Get
            CheckOnline()
            Select Case pState.FLAT_LIST
                Case "X"
                    Return True
                Case ""
                    Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-Flatlist"))
            End Select
        End Get
    End Property

    ''' <summary>
    ''' "0" means Display and "1" means Change; any other value, including empty, gives NoInput.
    ''' </summary>
    Public ReadOnly Property Input() As BExInputMode
        Get
            CheckOnline()
            Select Case pState.INPUTMODE
                Case "0" : Return BExInputMode.Display
                Case "1" : Return BExInputMode.Change
                Case Else : Return BExInputMode.NoInput
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Unlike most getters, this one reads the record without calling CheckOnline.
    ''' </summary>
    Public ReadOnly Property Invalid() As Boolean
        Get
            Select Case pState.INVALID
                Case "" : Return False
                Case "X" : Return True
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Both conditions must hold: a live connection from CommunicationFactory and a state record
    ''' loaded through CreateFromDeSer.
    ''' </summary>
    Public ReadOnly Property IsOnline() As Boolean
        Get
            If CommunicationFactory.Connected And pOnline = True Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property NumberOfCharsOnColumns() As Integer
        Get
            CheckOnline()
            Return pState.N_CHARS_ON_COLS
        End Get
    End Property

    Public ReadOnly Property NumberOfCharsOnRows() As Integer
        Get
            CheckOnline()
            Return pState.N_CHARS_ON_ROWS
        End Get
    End Property

    Public ReadOnly Property NumberOfStuctOnColumns() As Integer
        Get
            CheckOnline()
            Return pState.N_STRUC_ON_COLS
        End Get
    End Property

    Public ReadOnly Property NumberOfStructOnRows() As Integer
        Get
            CheckOnline()
            Return pState.N_STRUC_ON_ROWS
        End Get
    End Property

    Public ReadOnly Property Periv() As String
        Get
            CheckOnline()
            Return pState.PERIV
        End Get
    End Property

    Public ReadOnly Property ShowDocumentsOnData() As Boolean
        Get
            CheckOnline()
            Select Case pState.SHOW_DOCUMENTS_DATA
                Case "X" : Return True
                Case "" : Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-ShowDocumentsOnData"))
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowDocumentsOnMasterData() As Boolean
        Get
            CheckOnline()
            Select Case pState.SHOW_DOCUMENTS_MAST
                Case "X" : Return True
                Case "" : Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-ShowDocumentsOnMasterData"))
            End Select
        End Get
    End Property

    Public ReadOnly Property ShowDocumentsOnMetaData() As Boolean
        Get
            CheckOnline()
            Select Case pState.SHOW_DOCUMENTS_META
                Case "X" : Return True
                Case "" : Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-ShowDocumentsOnMetaData"))
            End Select
        End Get
    End Property

    Public ReadOnly Property Structure1EltSidFix() As String
        Get
            CheckOnline()
            Return pState.STRUC1_ELTSID_FIX
        End Get
    End Property

    Public ReadOnly Property Structure2EltSidFix() As String
        Get
            CheckOnline()
            Return pState.STRUC2_ELTSID_FIX
        End Get
    End Property

    Public ReadOnly Property Structure1ObjName() As String
        Get
            CheckOnline()
            Return pState.STRUC1_IOBJNM
        End Get
    End Property

    Public ReadOnly Property Structure2ObjName() As String
        Get
            CheckOnline()
            Return pState.STRUC2_IOBJNM
        End Get
    End Property

    Public ReadOnly Property Structure1SIDIndex() As String
        Get
            CheckOnline()
            Return pState.STRUC1_SID_INDEX
        End Get
    End Property

    Public ReadOnly Property Structure2SIDIndex() As String
        Get
            CheckOnline()
            Return pState.STRUC2_SID_INDEX
        End Get
    End Property

    ''' <summary>
    ''' "1" maps to BottomRight and "2" to TopLeft; anything else gives DefaultPosition.
    ''' SumPositRows uses the same table.
    ''' </summary>
    Public ReadOnly Property SumPositColumns() As SumPosition
        Get
            CheckOnline()
            Select Case pState.SUMPOSIT_COLUMNS
                Case "1" : Return SumPosition.BottomRight
                Case "2" : Return SumPosition.TopLeft
                Case Else : Return SumPosition.DefaultPosition
            End Select
        End Get
    End Property

    Public ReadOnly Property SumPositRows() As SumPosition
        Get
            CheckOnline()
            Select Case pState.SUMPOSIT_ROWS
                Case "1" : Return SumPosition.BottomRight
                Case "2" : Return SumPosition.TopLeft
                Case Else : Return SumPosition.DefaultPosition
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Reads the record without CheckOnline, and any value other than "X" counts as False.
    ''' </summary>
    Public ReadOnly Property SupportsNewLines() As Boolean
        Get
            If pState.NEW_ROWS = "X" Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    Public ReadOnly Property SuppressMessageList() As String
        Get
            CheckOnline()
            Return pState.SUPPRESS_MESSAGE_LIST
        End Get
    End Property

    Public ReadOnly Property UhryActiveRows() As Boolean
        Get
            CheckOnline()
            Select Case pState.UHRY_ACTIVE_ROWS
                Case "X" : Return True
                Case "" : Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-UhryActiveRows"))
            End Select
        End Get
    End Property

    Public ReadOnly Property UhryActiveColumns() As Boolean
        Get
            CheckOnline()
            Select Case pState.UHRY_ACTIVE_COLUMNS
                Case "X" : Return True
                Case "" : Return False
                Case Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid State type in  BExState-UhryActiveColumns"))
            End Select
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The message is built from the data provider's name.
    ''' </summary>
    Public NotInheritable Class BExNotOnline
        Inherits Exception

        Private pDataProvider As BExDataProvider

        Friend Sub New(ByVal iDataProvider As BExDataProvider)
            MyBase.New(BExAPITexts.DataProviderNotOnline(iDataProvider.Name))
        End Sub
    End Class

    ''' <summary>
    ''' Shared guard for the getters that must not read an unloaded or disconnected state.
    ''' </summary>
    Private Sub CheckOnline()
        If IsOnline = False Then
            Throw New BExNotOnline(pRequest.DataProvider)
        End If
    End Sub

    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
    End Sub

    ''' <summary>
    ''' Loading a record is the only place that switches the object to online.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iState As BExDeSer_State)
        pOnline = True
        pState = iState
    End Sub

    Friend Function Serialize() As BExDeSer_State
        Return pState
    End Function

    Public Enum BExCurrencyAvailability
        NoCurrencyAvailable
        NoCurrencyDefinition
        CurrencyDefinition
        HasExceptionAggregation
        HasNonAggregatedMember
        eNone
    End Enum

    ''' <summary>
    ''' Input and BEX_PLG_IPUT_ON share the value of Change, and None shares the value of NoInput,
    ''' so they compare equal to those members.
    ''' </summary>
    Public Enum BExInputMode
        Display
        Change
        NoInput
        Constant
        Distribution
        Manual
        RunTimePlanning
        Input = Change
        BEX_PLG_IPUT_ON = Change
        None = NoInput
    End Enum

    ''' <summary>
    ''' The Else branch of the sum-position getters returns DefaultPosition, the first value.
    ''' </summary>
    Public Enum SumPosition
        DefaultPosition
        BottomRight
        TopLeft
    End Enum

End Class
