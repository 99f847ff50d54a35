' Models one data request of a workbook item and converts it to and from the flat BExDeSer_Request
' record. CreateFromDeSer fills the dimension, state, condition, exception, cell, property and
' receiver collections from such a record. Serialize rebuilds the record, collecting conditions
' and factors from members, conditions, exceptions and filters into two shared lists. Back,
' Forward and Reset send a command through the owning data provider's application.
' BExReciever.Jump sends a cell-based jump request and hands the parsed reply back to that
' application.
Option Explicit On 
Option Strict On

Imports System
Imports System.Collections
Imports System.Xml
Imports System.IO
Imports System.Xml.Serialization
Imports System.Runtime.InteropServices
Imports System.Runtime.Serialization.Formatters.Binary
Imports dramevel.bi.et.api

''' <summary>
''' Represents the data-request specification of an item in a Bex workbook
''' </summary>
''' <remarks>
''' Each item in a Bex workbook that formats live data from an OLAP
''' server or relational datasource theoreticaly represents 
''' via its on-sheet position and layout a single Bex data request.
''' </remarks>
<ComClass(BExRequest.ClassId, BExRequest.InterfaceId, BExRequest.EventsId)> _
Public Class BExRequest
    ''' <summary>
    ''' The ComClass attribute uses these three GUIDs as the class, interface and event identities
    ''' seen by COM clients, so changing any of them breaks existing COM registrations.
    ''' </summary>
    Public Const ClassId As String = "33B3774C-46EB-4E13-8D34-B6D08FB57543"
    Public Const InterfaceId As String = "A1311756-6001-4707-9F69-846EE1AB739B"
    Public Const EventsId As String = "5E8F17CE-0D9D-4EF3-922A-F80270D54C94"

    Private pCells As BExCells
    Private pConditions As BExConditions
    Private pDataProvider As BExDataProvider
    Private pDims As BExDimensions
    Private pHandle As String
    Private pProperties As BExProperties
    Private pExceptions As BExExceptions
    ''' <summary>
    ''' Never interpreted here; it is taken from the record in CreateFromDeSer and written back
    ''' unchanged by Serialize.
    ''' </summary>
    Private pDrill() As BExDeSer_Drill
    Private pRecieverList As BExRecieverList

    Private pState As BExState

    Public ReadOnly Property Cells() As BExCells
        Get
            Return pCells
        End Get
    End Property

    Public ReadOnly Property Conditions() As BExConditions
        Get
            Return pConditions
        End Get
    End Property

    ''' <summary>
    ''' Property provides the dataprovider to this request
    ''' </summary>
    ''' <value>
    ''' Readonly
    ''' </value>
    Public ReadOnly Property DataProvider() As BExDataProvider
        Get
            Return pDataProvider
        End Get
    End Property

    Public ReadOnly Property Dimensions() As BExDimensions
        Get
            Return pDims
        End Get
    End Property

    Public ReadOnly Property Exceptions() As BExExceptions
        Get
            Return pExceptions
        End Get
    End Property

    ''' <summary>
    ''' True only when at least one structure dimension lies on the columns and one lies on the
    ''' rows, and every non-structure dimension is on the slicer. For example, a structure on each
    ''' axis plus a characteristic in the slicer gives True, while any characteristic on rows
    ''' returns False at once.
    ''' </summary>
    Public ReadOnly Property IsFormattable() As Boolean
        Get
            Dim columns, rows As Boolean
            For Each d As BExDimension In Me.Dimensions
                If d.IsStructure Then
                    If d.Axis = BExDimension.BExAxis.Columns Then
                        columns = True
                    End If
                    If d.Axis = BExDimension.BExAxis.Rows Then
                        rows = True
                    End If
                ElseIf d.Axis <> BExDimension.BExAxis.Slicer Then
                    Return False
                End If
            Next

            Return rows And columns
        End Get
    End Property

    ''' <summary>
    ''' Pads the stored handle with leading zeros to at least four characters, so "7" becomes "0007"
    ''' while "12345" is returned unchanged. An unset handle stays Nothing.
    ''' </summary>
    Public ReadOnly Property Handle() As String
        Get
            If pHandle Is Nothing Then Return Nothing
            Return pHandle.PadLeft(4, "0"c)
        End Get
    End Property

    Public ReadOnly Property Properties() As BExProperties
        Get
            Return pProperties
        End Get
    End Property

    Public ReadOnly Property RecieverList() As BExRecieverList
        Get
            Return pRecieverList
        End Get
    End Property

    Public ReadOnly Property State() As BExState
        Get
            Return pState
        End Get
    End Property

    ''' <summary>
    ''' Move DHs as in NAvigation Block back ater running Planning function
    ''' </summary>
    Public Sub Back()
        Dim lParameter As New BExParameter

        ' Called before any parameter is built, so the command is not assembled when the
        ' application is not in the needed server state.
        DataProvider.Application.ThrowServerStateNeeded()

        lParameter.Add("WORKBOOK_NAME", DataProvider.Application.Name)
        lParameter.Add("DATA_PROVIDER", DataProvider.Name)
        lParameter.Add("CMD", "BACK")
        DataProvider.Application.Process(lParameter)
    End Sub

    ''' <summary>
    ''' Every child collection is created here with a back-reference to this request, so the public
    ''' properties return objects even before CreateFromDeSer has run.
    ''' </summary>
    Friend Sub New(ByVal iDataProvider As BExDataProvider)
        pDataProvider = iDataProvider
        pProperties = New BExProperties(Me)
        pDims = New BExDimensions(Me)
        pCells = New BExCells(Me)
        pConditions = New BExConditions(Me)
        pExceptions = New BExExceptions(Me)
        pRecieverList = New BExRecieverList(Me)
        pState = New BExState(Me)
    End Sub

    ''' <summary>
    ''' Dimensions are built first and the state and handle next; the remaining collections then
    ''' read from the same shared Conditions and Factors arrays.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iDeSer As BExDeSer_Request)
        ' With a missing or empty dimension array, the dimensions created by the constructor are
        ' kept as they are.
        If Not iDeSer.Dimensions Is Nothing AndAlso iDeSer.Dimensions.Length > 0 Then
            pDims.CreateFromDeSer(iDeSer.Dimensions, iDeSer.Attributes, iDeSer.Conditions, iDeSer.Factors, iDeSer.Members)
        End If

        pState.CreateFromDeSer(iDeSer.STATE)
        pHandle = iDeSer.HANDLE

        ' Conditions, exceptions and cells are replaced with fresh collections on every load, so
        ' repeated loads do not pile up entries. Properties and receivers reuse their existing
        ' objects instead.
        pConditions = New BExConditions(Me)
        If Not iDeSer.Conditions Is Nothing Then
            pConditions.CreateFromDeSer(iDeSer.Conditions, iDeSer.Factors, Me)
        End If

        pExceptions = New BExExceptions(Me)
        ' Exceptions are read from the same Conditions array as the conditions themselves.
        If Not iDeSer.Conditions Is Nothing Then
            pExceptions.CreateFromDeSer(iDeSer.Conditions, iDeSer.Factors)
        End If

        pCells = New BExCells(Me)
        If Not iDeSer.Cells Is Nothing Then
            pCells.CreateFromDeSer(iDeSer.Cells, iDeSer.Conditions, iDeSer.Factors)
        End If

        If Not iDeSer.Properties Is Nothing Then
            pProperties.CreateFromDeSer(iDeSer.Properties)
        End If

        pDrill = iDeSer.Drill

        ' Receivers are left untouched when the record carries none.
        If Not iDeSer.Reciever Is Nothing Then
            pRecieverList.CreateFromDeSer(iDeSer.Reciever)
        End If
    End Sub

    ''' <summary>
    ''' Move DHs as in NAvigation Block forward after running Planning function
    ''' </summary>
    Public Sub Forward()
        Dim lParameter As New BExParameter

        DataProvider.Application.ThrowServerStateNeeded()

        lParameter.Add("WORKBOOK_NAME", DataProvider.Application.Name)
        lParameter.Add("DATA_PROVIDER", DataProvider.Name)
        lParameter.Add("CMD", "FORWARD")

        DataProvider.Application.Process(lParameter)
    End Sub

    ''' <summary>
    ''' Same pattern as Back and Forward, with RESET as the command.
    ''' </summary>
    Public Sub Reset()
        Dim parameter As BExParameter = New BExParameter()
        DataProvider.Application.ThrowServerStateNeeded()

        parameter.Add("WORKBOOK_NAME", DataProvider.Application.Name)
        parameter.Add("DATA_PROVIDER", DataProvider.Name)
        parameter.Add("CMD", "RESET")
        DataProvider.Application.Process(parameter)
    End Sub

    ''' <summary>
    ''' Members, conditions, exceptions and filters all append to one condition list and one factor
    ''' list. The order of entries in the resulting arrays therefore follows the order of these
    ''' calls.
    ''' </summary>
    Friend Function Serialize() As BExDeSer_Request
        Dim lDeSer As New BExDeSer_Request

        Dim lCon As New ArrayList
        Dim lFac As New ArrayList

        lDeSer.Dimensions = Dimensions.Serialize
        lDeSer.Attributes = SerializeAttributes()
        ' SerializeMembers runs before Conditions.Serialize, so member-related entries come first
        ' in the combined lists.
        lDeSer.Members = SerializeMembers(lCon, lFac)
        lDeSer.Cells = Cells.Serialize
        lDeSer.Properties = Properties.Serialize
        lDeSer.STATE = pState.Serialize

        Conditions.Serialize(lCon, lFac)
        Exceptions.Serialize(lCon, lFac)
        SerializeFilters(lCon, lFac)

        ' ToArray with an element type produces a typed array that can be cast to the record's
        ' array type; an empty list gives a zero-length array.
        lDeSer.Conditions = CType(lCon.ToArray(GetType(BExDeSer_Con)), BExDeSer_Con())
        lDeSer.Factors = CType(lFac.ToArray(GetType(BExDeSer_Fac)), BExDeSer_Fac())
        lDeSer.HANDLE = pHandle
        lDeSer.Drill = pDrill

        Return lDeSer
    End Function

    ''' <summary>
    ''' Uses two passes: the first counts attributes across all dimensions to size the array, and
    ''' the second fills it in dimension order. Dimensions with 2 and 3 attributes give a 5-element
    ''' array, and no attributes give an empty one.
    ''' </summary>
    Private Function SerializeAttributes() As BExDeSer_Atr()
        Dim lCount As Integer
        For Each d As BExDimension In Dimensions
            lCount += d.Attributes.Count
        Next

        Dim lReturn() As BExDeSer_Atr = CType(System.Array.CreateInstance( _
            GetType(BExDeSer_Atr), lCount), BExDeSer_Atr())
        lCount = 0
        For Each d As BExDimension In Dimensions
            For Each a As BExAttribute In d.Attributes
                lReturn(lCount) = a.Serialize
                lCount += 1
            Next
        Next

        Return lReturn
    End Function

    ''' <summary>
    ''' Each dimension that has filters adds exactly one condition entry and its factor entries;
    ''' dimensions without filters add nothing.
    ''' </summary>
    Private Sub SerializeFilters(ByVal iCon As ArrayList, ByVal iFac As ArrayList)
        For Each d As BExDimension In Dimensions
            If d.Filters.Count > 0 Then
                iCon.Add(d.Filters.SerializeCon)
                iFac.AddRange(d.Filters.SerializeFac)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Sized from both structures, with Structure1 members placed before Structure2 members; either
    ''' structure may be Nothing. Each member also appends its own conditions and factors to the
    ''' shared lists.
    ''' </summary>
    Private Function SerializeMembers(ByVal iCon As ArrayList, ByVal iFac As ArrayList) As BExDeSer_Mem()
        Dim lCount As Integer
        If Not Dimensions.Structure1 Is Nothing Then
            lCount += Dimensions.Structure1.Members.Count
        End If
        If Not Dimensions.Structure2 Is Nothing Then
            lCount += Dimensions.Structure2.Members.Count
        End If

        Dim lReturn() As BExDeSer_Mem = CType(System.Array.CreateInstance( _
            GetType(BExDeSer_Mem), lCount), BExDeSer_Mem())
        lCount = 0
        If Not Dimensions.Structure1 Is Nothing Then
            Dim lMember As BExMember
            For Each lMember In Dimensions.Structure1.Members
                lReturn(lCount) = lMember.Serialize(iCon, iFac)
                lCount += 1
            Next
        End If
        If Not Dimensions.Structure2 Is Nothing Then
            Dim lMember As BExMember
            For Each lMember In Dimensions.Structure2.Members
                lReturn(lCount) = lMember.Serialize(iCon, iFac)
                lCount += 1
            Next
        End If

        Return lReturn
    End Function

    ''' <summary>
    ''' A plain holder of descriptive fields with no behaviour beyond its accessors.
    ''' </summary>
    Public Class PlanningFunctionInfo

        Friend Shared cINFOPROV As String = "INFOPROV"
        Friend Shared cOBJSTAT As String = "OBJSTAT"
        Friend Shared cNAME As String = "NAME"
        Friend Shared cTEXT As String = "TEXT"
        Friend Shared cSERVICENAME As String = "SERVICENAME"
        Friend Shared cOWNER As String = "OWNER"

        Private pInfoProv As String
        Private pObjStat As String
        Private pName As String
        Private pText As String
        Private pServicename As String
        Private pOwner As String

        Public Property InfoProvider() As String
            Get
                Return pInfoProv
            End Get
            Set(ByVal Value As String)
                pInfoProv = Value
            End Set
        End Property

        Public Property Name() As String
            Get
                Return pName
            End Get
            Set(ByVal Value As String)
                pName = Value
            End Set
        End Property

        Public Property ObjectStatus() As String
            Get
                Return pObjStat
            End Get
            Set(ByVal Value As String)
                pObjStat = Value
            End Set
        End Property

        Public Property Owner() As String
            Get
                Return pOwner
            End Get
            Set(ByVal Value As String)
                pOwner = Value
            End Set
        End Property

        Public Property ServiceName() As String
            Get
                Return pServicename
            End Get
            Set(ByVal Value As String)
                pServicename = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return pText
            End Get
            Set(ByVal Value As String)
                pText = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns only Text, so lists that display this object show its text.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return pText
        End Function
    End Class
End Class

''' <summary>
''' Holds receivers keyed by technical name and enumerates them in hashtable order, not source
''' order.
''' </summary>
Public Class BExRecieverList
    Implements IEnumerable

    Private pDic As IDictionary
    Private pRequest As BExRequest

    ''' <summary>
    ''' For an unknown name the Hashtable lookup yields Nothing, so the property returns Nothing
    ''' rather than throwing.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal iName As String) As BExReciever
        Get
            Return CType(pDic.Item(iName), BExReciever)
        End Get
    End Property

    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property

    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
        pDic = New Hashtable
    End Sub

    ''' <summary>
    ''' Replaces the whole dictionary on each load, dropping any earlier receivers.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iRecieverList() As BExDeSer_Reciever)
        pDic = New Hashtable
        For Each lReciever As BExDeSer_Reciever In iRecieverList
            ' When technical names are duplicated, the first receiver wins and later ones are
            ' skipped.
            If Not pDic.Contains(lReciever.TECHNM) Then
                pDic.Add(lReciever.TECHNM, New BExReciever(Request, lReciever))
            End If
        Next
    End Sub

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.Values.GetEnumerator
    End Function


End Class

''' <summary>
''' Wraps one receiver record. Name and Text come from it, and Type decodes its type code.
''' </summary>
Public Class BExReciever
    Private pRequest As BExRequest
    Private pReciever As BExDeSer_Reciever

    Public ReadOnly Property Name() As String
        Get
            Return pReciever.TECHNM
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            ' VB string comparison treats Nothing as equal to "", so a missing text also falls
            ' back to the quoted technical name, for example ZQ1 shown as "ZQ1".
            If pReciever.TEXT = "" Then
                Return """" & pReciever.TECHNM & """"
            Else
                Return pReciever.TEXT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Only five codes are mapped, and any other code gives Unknown. ABAPReport, Transaction and
    ''' RECR_BW_QUERY are never returned by this mapping.
    ''' </summary>
    Public ReadOnly Property Type() As BExType
        Get
            Select Case pReciever.TYPE
                Case "Q" : Return BExType.Query
                Case "WBID" : Return BExType.Workbook
                Case "U" : Return BExType.URL
                Case "C" : Return BExType.ChrystalReport
                Case "W" : Return BExType.WebApplication
                Case Else : Return BExType.Unknown
            End Select
        End Get
    End Property

    Friend Sub New(ByVal iRequest As BExRequest, ByVal iDeSerReciever As BExDeSer_Reciever)
        pRequest = iRequest
        pReciever = iDeSerReciever
    End Sub

    ''' <summary>
    ''' Sends the clicked data cell position, the info object name and this receiver's RECEIVER
    ''' value to the backend. It then deserializes the reply into an RRI context and passes it, with
    ''' this receiver, to the application's Jump.
    ''' </summary>
    Public Sub Jump(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iInfoObject As String)
        Dim lRriContext As BExDeSer_RriContext
        Dim lNodeList As XmlNodeList
        Dim lBackendParams As New BExParameter
        Dim lResultXml As String
        Dim lResultDmdt() As Byte

        Dim lDocument As New XmlDocument
        ' Stops the XmlDocument from resolving external resources referenced in the backend reply.
        lDocument.XmlResolver = Nothing
        lBackendParams.Add("WORKBOOK_NAME", pRequest.DataProvider.Application.Name)
        lBackendParams.Add("DATA_PROVIDER", pRequest.DataProvider.Name)
        lBackendParams.Add("DATA_ROW", iRow.ToString)
        lBackendParams.Add("DATA_COLUMN", iColumn.ToString)
        lBackendParams.Add("IOBJNM", iInfoObject)
        lBackendParams.Add("APPLICATION", "RRI")
        ' Sends the RECEIVER field, not the TECHNM used as the list key.
        lBackendParams.Add("RECIEVER", pReciever.RECEIVER)
        pRequest.DataProvider.Application.BackendCall(lBackendParams.ToString(), lResultXml, lResultDmdt, True)
        lDocument.LoadXml(lResultXml)
        ' Only the first PAGE element is deserialized. If the reply has none, the method returns
        ' without jumping.
        lNodeList = lDocument.GetElementsByTagName("PAGE")
        If lNodeList.Count > 0 Then
            Dim lReader As XmlReader = New XmlTextReader( _
                New StringReader(lNodeList.Item(0).OuterXml))
            Dim lSerializer As XmlSerializer = New XmlSerializer( _
                lRriContext.GetType)
            lRriContext = CType( _
                lSerializer.Deserialize(lReader), BExDeSer_RriContext)
            pRequest.DataProvider.Application.Jump(Me, lRriContext)
        End If
    End Sub

    ''' <summary>
    ''' Numeric values follow declaration order, so Workbook comes after Unknown.
    ''' </summary>
    Public Enum BExType
        ABAPReport
        ChrystalReport
        Query
        Transaction
        WebApplication
        [URL]
        Unknown
        Workbook
        RECR_BW_QUERY
    End Enum
End Class
