' Represents one data provider of a workbook and keeps its query, infoprovider, request, result
' and change log in step with the backend. Every assignment, reset, save or flag change is packed
' into a BExParameter of named entries and sent either straight through Application.BackendCall or
' through Application.Process. The class also listens to three events of its BExApplication.
' ProcessCmd handles commands addressed to it by name, TransferValuesToBuffer submits edited
' cells, and NewResultSet pulls a fresh grid into the result. After Delete the object is marked
' invalid and many members throw NullReferenceException, so callers must drop it once it is
' deleted.
Option Strict Off
Option Explicit On

Imports SAP.Connector
Imports dramevel.bi.et.analyzer.api.exceptions
Imports dramevel.bi.et.Communication.RSR_XLS_RFC

#Region "BExDataProvider"

''' -----------------------------------------------------------------------------
''' Class	 : BExDataProvider
''' 
''' -----------------------------------------------------------------------------
''' <summary>
''' Dataprovider of a workbook, defined on a query, a view or an infoprovider
''' </summary>
''' -----------------------------------------------------------------------------
<Microsoft.VisualBasic.ComClass("F2F6FCCD-1A48-4415-AEB4-ACD8DF9E1A40", "AD704554-399F-4560-AF2A-F69B6E9DF139", "B01DA168-9AF2-4740-967B-5AFEA62FA7B5")> _
Public Class BExDataProvider

#Region "GUIDs"
    'These GUIDs provide the COM identity for this class 
    'and its COM interfaces. If you change them, existing 
    'clients will no longer be able to access the class.
    Public Const ClassId As String = "F2F6FCCD-1A48-4415-AEB4-ACD8DF9E1A40"
    Public Const InterfaceId As String = "AD704554-399F-4560-AF2A-F69B6E9DF139"
    Public Const EventsId As String = "B01DA168-9AF2-4740-967B-5AFEA62FA7B5"
#End Region

#Region "Events"

    ''' <summary>
    ''' Raised at the end of CreateFromDeSer and after every append or insert of rows or columns,
    ''' just before the application re-renders.
    ''' </summary>
    Public Event DataChanged()
    ''' <summary>
    ''' Raised by Delete while the fields are still populated, so handlers can still read Name and
    ''' the other guarded properties.
    ''' </summary>
    Public Event Remove(ByVal iDataProvider As BExDataProvider)
    ''' <summary>
    ''' Raised by CheckValues after the change log has been copied into the parameter. A handler may
    ''' add its own entries to the collection and set iOk to True, so the value check is sent even
    ''' when no cell changed.
    ''' </summary>
    Public Event CollectNewLines(ByRef iOk As Boolean, ByVal iParameter As BExParameter)

#End Region

#Region "Private Properties"

    ''' <summary>
    ''' Key used to pick out the commands meant for this provider: ProcessCmd compares the
    ''' DATA_PROVIDER entry of each incoming command with it.
    ''' </summary>
    Private pName As String
    ''' <summary>
    ''' Declared WithEvents so that ProcessCmd, TransferValuesToBuffer and RetrieveResultSet run on
    ''' the application's events; setting it to Nothing in Delete detaches these handlers.
    ''' </summary>
    Private WithEvents pApp As BExApplication
    Private pRequest As BExRequest
    ''' <summary>
    ''' Set only by CreateFromDeSer; the constructors that take a parameter collection leave it
    ''' Nothing.
    ''' </summary>
    Private pResult As BExResult
    ''' <summary>
    ''' Holds edited cells not yet sent; CheckValues and CalculateValues read it and clear it after
    ''' submitting.
    ''' </summary>
    Private pChangeLog As BExChangeLog
    ''' <summary>
    ''' For an infoprovider assignment this holds the provider name prefixed with "!", for example
    ''' "!CUBE1".
    ''' </summary>
    Private pQuery As String
    Private pGenUniID As String
    Private pInfocube As String
    Private pInfocubeText As String
    ''' <summary>
    ''' Set only by Delete; once True, the guarded members throw NullReferenceException instead of
    ''' returning data.
    ''' </summary>
    Private pInvalid As Boolean
    ''' <summary>
    ''' Sent as PROFF "X" or "" and decides in Serialize whether the result grid is stored with the
    ''' provider.
    ''' </summary>
    Private pProvideResultOffline As Boolean
    ''' <summary>
    ''' When True, Serialize stores query, infocube and generated ID instead of the serialized
    ''' request; it is sent to the backend as RQV.
    ''' </summary>
    Private pReferenceQueryView As Boolean
    ''' <summary>
    ''' No constructor and not CreateFromDeSer set it, so it starts at None; only the three Assign
    ''' methods change it.
    ''' </summary>
    Private pAssignmentType As BExAssignmentType

#End Region

#Region "Public Properties"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Definiert, ob die DP auf eine Query, eine View oder eine Infoprovider definiert ist
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property AssignmentType() As BExAssignmentType
        Get
            Return pAssignmentType
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Zugriff auf die Applikation
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Application() As BExApplication
        Get
            ' The same guard is repeated in the other guarded getters; it turns any use of a
            ' deleted provider into an exception.
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pApp
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns ChangeLog
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ChangeLog() As BExChangeLog
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pChangeLog
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns Generated Unique ID
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property GenUniId() As String
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pGenUniID
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns Infocube name
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property InfoCube() As String
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pInfocube
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns Infocube text
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property InfoCubeText() As String
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pInfocubeText
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns Name of the DataProvider
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Name() As String
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pName
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns Offline capabilities
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ProvideResultOffline() As Boolean
        Get
            ' Not guarded by pInvalid, so it can still be read after Delete, as can
            ' ReferenceQueryView, Request and Result.
            Return pProvideResultOffline
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Return assigned query of dataprovider
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Query() As String
        Get
            If pInvalid Then
                Throw New NullReferenceException()
            End If
            Return pQuery
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the RQV flag
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property ReferenceQueryView() As Boolean
        Get
            Return pReferenceQueryView
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Return request object
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Request() As BExRequest
        Get
            ' After Clear or Delete this returns Nothing.
            Return pRequest
        End Get
    End Property

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Return result object
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public ReadOnly Property Result() As BExResult
        Get
            Return pResult
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Define Infoprovider as a dataprovider
    ''' </summary>
    ''' <param name="iInfoProvider">Name of Infoprovider</param>
    ''' -----------------------------------------------------------------------------
    Public Sub AssignInfoProvider(ByVal iInfoProvider As String, Optional ByVal iBBSParameter As String = "")
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lParameter As New BExParameter

        lSendBuffer = ""
        ' Both this and AssignQuery overwrite the locally known query and infocube before the
        ' backend call, so the new values stay even if the call fails.
        pAssignmentType = BExAssignmentType.InfoProvider
        ' Example: iInfoProvider "CUBE1" gives pQuery "!CUBE1" and the QUERY entry "CUBE1/!CUBE1".
        pQuery = "!" & iInfoProvider
        ' An infoprovider assignment carries no generated unique ID, so any earlier one is
        ' discarded.
        pGenUniID = ""
        pAssignmentType = BExAssignmentType.InfoProvider
        pInfocube = iInfoProvider
        ' The three-argument Add takes an index, 0 here for single entries; the two-argument form
        ' is used for the remaining ones.
        lParameter.Add("QUERY", 0, "" & iInfoProvider & "/!" & iInfoProvider)
        lParameter.Add("INFOCUBE", 0, iInfoProvider)
        lParameter.Add("DATA_PROVIDER", 0, pName)
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", pApp.Name)
        ' The two VAR_ entries are added only when a value is given; with the default empty string
        ' the request carries no variable.
        If iBBSParameter <> "" Then
            lParameter.Add("VAR_NAME", "8BBS_ID")
            lParameter.Add("VAR_VALUE", iBBSParameter)
        End If
        ' Goes through the Application property, which throws for a deleted provider; the server
        ' state is flagged as changed only after the call returns.
        Application.BackendCall(lParameter.ToString, lSendBuffer, lReceiveBuffer, True)
        pApp.SetServerStateChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Define Query as dataprovider
    ''' </summary>
    ''' <param name="iQuery">Name of Query</param>
    ''' <param name="iInfoProvider">Name of infoprovider</param>
    ''' -----------------------------------------------------------------------------
    Public Sub AssignQuery(ByVal iQuery As String, ByVal iInfoProvider As String, Optional ByVal iBBSParameter As String = "", Optional ByVal iGenUniId As String = "")
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lParameter As New BExParameter

        lSendBuffer = ""
        pQuery = iQuery
        pGenUniID = iGenUniId
        pAssignmentType = BExAssignmentType.Query
        pInfocube = iInfoProvider
        lParameter.Add("QUERY", 0, iQuery)
        lParameter.Add("INFOCUBE", 0, iInfoProvider)
        lParameter.Add("DATA_PROVIDER", 0, pName)
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", pApp.Name)
        ' Sent even when empty, unlike the VAR_ entries; the same value is kept locally in
        ' pGenUniID.
        lParameter.Add("GENUNIID", iGenUniId)
        If iBBSParameter <> "" Then
            lParameter.Add("VAR_NAME", "8BBS_ID")
            lParameter.Add("VAR_VALUE", iBBSParameter)
        End If
        Application.BackendCall(lParameter.ToString, lSendBuffer, lReceiveBuffer, True)
        pApp.SetServerStateChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Define a view as dataprovider
    ''' </summary>
    ''' <param name="iViewName">View name</param>
    ''' -----------------------------------------------------------------------------
    Public Sub AssignView(ByVal iViewName As String)
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lParameter As New BExParameter

        lSendBuffer = ""
        ' A view assignment sends only the view name as DATA_PROVIDER_ID; pQuery, pInfocube and
        ' pGenUniID keep their earlier values.
        pAssignmentType = BExAssignmentType.QueryView
        lParameter.Add("DATA_PROVIDER_ID", 0, iViewName)
        lParameter.Add("DATA_PROVIDER", 0, pName)
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", pApp.Name)
        Application.BackendCall(lParameter.ToString, lSendBuffer, lReceiveBuffer, True)
        pApp.SetServerStateChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get changed cell values from the change log and submit them to the server
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub CalculateValues(ByVal iParameter As BExParameter)
        ' Sends every change log entry as a VALUE_<column> entry indexed by row, adding to the
        ' given collection or to a new one when iParameter is Nothing.
        Dim lChange As BExChange
        Dim lEnum As System.Collections.IEnumerator
        Dim lValue As String
        Dim lOldValue As String
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lAtLeastOne As Boolean

        lSendBuffer = ""
        ReDim lReceiveBuffer(1)
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        lEnum = ChangeLog.GetEnumerator()
        If Not lEnum Is Nothing Then
            lAtLeastOne = False
            While lEnum.MoveNext()
                ' The collection is created only once there is a change, so with an empty log and
                ' no iParameter nothing is built or sent.
                If iParameter Is Nothing Then
                    iParameter = New BExParameter
                End If
                lChange = CType(lEnum.Current, BExChange)
                lValue = CType(lChange.Value, String)
                lOldValue = CType(lChange.OldValue, String)
                ' Example: a change in column 3, row 5 with value "10" becomes entry VALUE_3 at
                ' index 5 holding "10"; the old value reaches only the trace.
                iParameter.Add("VALUE_" & CType(lChange.Column, String), lChange.Row, lValue)
                lAtLeastOne = True
                System.Diagnostics.Trace.WriteLine("Submit values = " & lValue & " " & lOldValue & " " & CType(lChange.Column, String) & " " & CType(lChange.Row, String))
            End While
            ' No backend call happens without at least one change, but the log is still cleared
            ' and the server state still marked below.
            If lAtLeastOne Then
                Application.BackendCall(iParameter.ToString, lSendBuffer, lReceiveBuffer, True)
            End If
        End If
        ChangeLog.Clear()
        pApp.SetServerStateChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get changed cell values from the change log and submit them to the server
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub CheckValues()
        Dim lChange As BExChange
        Dim lEnum As System.Collections.IEnumerator
        Dim lValue As String
        Dim lOldValue As String
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lAtLeastOne As Boolean
        Dim lParameter As BExParameter

        lSendBuffer = ""
        ReDim lReceiveBuffer(1)
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        ' Everything happens only when the application already has a server state; otherwise the
        ' change log is left untouched for a later call.
        If Not Application.ServerStateExists Then
            ' Cmd gibt es noch nicht
        Else
            lParameter = New BExParameter
            ' The current culture's decimal separator is sent along with the values, which are
            ' passed as the entered strings, for example "1,5" under a culture that uses a comma.
            lParameter.Add("DECIMAL_SEPARATOR", System.Threading.Thread.CurrentThread.CurrentCulture.NumberFormat.NumberDecimalSeparator)
            lEnum = ChangeLog.GetEnumerator()
            If Not lEnum Is Nothing Then
                lAtLeastOne = False
                While lEnum.MoveNext()
                    lChange = CType(lEnum.Current, BExChange)
                    lValue = CType(lChange.Value, String)
                    lOldValue = CType(lChange.OldValue, String)
                    lParameter.Add("VALUE_" & CType(lChange.Column, String), lChange.Row, lValue)
                    lAtLeastOne = True
                    System.Diagnostics.Trace.WriteLine("Submit values = " & lValue & " " & lOldValue & " " & CType(lChange.Column, String) & " " & CType(lChange.Row, String))
                End While
                ' Handlers see lAtLeastOne and may add rows and switch it to True; its value after
                ' the event decides whether anything is sent.
                RaiseEvent CollectNewLines(lAtLeastOne, lParameter)
                ' The check is also sent with no changed cells when the request state is flagged
                ' invalid, and REFRESH_DATA "X" is always part of it.
                If lAtLeastOne OrElse (Not Request Is Nothing AndAlso Request.State.Invalid = True) Then
                    lParameter.Add("CMD", "VALUE_CHECK")
                    lParameter.Add("DATA_PROVIDER", pName)
                    lParameter.Add("REFRESH_DATA", "X")
                    lParameter.Add("WORKBOOK_NAME", Application.Name)
                    ' Unlike the assign and command calls, this one passes False as the last
                    ' BackendCall argument.
                    Application.BackendCall(lParameter.ToString, lSendBuffer, lReceiveBuffer, False)
                End If
            End If
            ' The log is cleared whether or not anything was sent, so each entry is submitted at
            ' most once.
            ChangeLog.Clear()
            pApp.SetServerStateChanged()
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Clears the object
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Clear()
        ' Empties request, result and identifiers but keeps name, change log, flags and the valid
        ' state, unlike Delete.
        pRequest = Nothing
        pResult = Nothing
        pInfocube = ""
        pQuery = ""
        pGenUniID = ""
    End Sub

#End Region

#Region "Constructor"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialization of object from DeSerialized object
    ''' </summary>
    ''' <param name="iDataProvider">DeSerialized object</param>
    ''' -----------------------------------------------------------------------------
    Friend Sub New(ByVal iDataProvider As BExDeSer_DataProvider, ByVal iApplication As BExApplication)
        MyBase.New()

        pApp = iApplication
        pName = iDataProvider.NAME
        ' Fills request, result, identifiers and flags from the serialized form; unlike the other
        ' two constructors, no backend call is made.
        CreateFromDeSer(iDataProvider)
        pChangeLog = New BExChangeLog(Me)
        pInfocubeText = iDataProvider.InfoCubeText
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialization of DP based on query and infocube and RQV
    ''' </summary>
    ''' <param name="iApplication">Application object</param>
    ''' <param name="iParameter">Parameter collection</param>
    ''' <param name="iInfoCube">Name of Infocube</param>
    ''' <param name="iQuery">Name of Query</param>
    ''' -----------------------------------------------------------------------------
    Friend Sub New(ByVal iApplication As BExApplication, ByVal iParameter As BExParameter, ByVal iInfoCube As String, ByVal iQuery As String)
        MyBase.New()

        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte

        lSendBuffer = ""
        pApp = iApplication
        pQuery = iQuery
        ' Name and generated ID are read from index 0 of the caller's collection, which must
        ' already hold GENUNIID and DATA_PROVIDER.
        pGenUniID = iParameter.Item("GENUNIID", 0)
        pInfocube = iInfoCube
        ' Used for reference-query-view providers: RQV is forced to True and the offline result to
        ' False, whatever iParameter holds.
        pProvideResultOffline = False
        pReferenceQueryView = True
        ' Only a request is created here; Result stays Nothing, so RetrieveResultSet discards
        ' fetched data and the row and column methods cannot work on this provider.
        pRequest = New BExRequest(Me)
        pName = iParameter.Item("DATA_PROVIDER", 0)
        pChangeLog = New BExChangeLog(Me)
        ' WORKBOOK_NAME is added to the caller's own collection, so the passed iParameter is
        ' changed and then sent whole to the backend.
        iParameter.Add("WORKBOOK_NAME", pApp.Name)
        Application.BackendCall(iParameter.ToString, lSendBuffer, lReceiveBuffer, True)
        pApp.SetServerStateChanged()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Initialization of DP based on parameter collection
    ''' </summary>
    ''' <param name="iApplication">Application object</param>
    ''' <param name="iParameter">Parameter collection</param>
    ''' -----------------------------------------------------------------------------
    Friend Sub New(ByVal iApplication As BExApplication, ByVal iParameter As BExParameter)
        MyBase.New()

        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte

        lSendBuffer = ""
        pApp = iApplication
        pRequest = New BExRequest(Me)
        pName = iParameter.Item("DATA_PROVIDER", 0)
        pQuery = iParameter.Item("QUERY", 0)
        pGenUniID = iParameter.Item("GENUNIID", 0)
        pInfocube = iParameter.Item("INFOCUBE", 0)
        pChangeLog = New BExChangeLog(Me)
        ' Only the exact value "X" sets the flag; an empty or any other value leaves it False, and
        ' the same holds for RQV below.
        If iParameter.Item("PROFF", 0) = "X" Then
            pProvideResultOffline = True
        Else
            pProvideResultOffline = False
        End If
        If iParameter.Item("RQV", 0) = "X" Then
            pReferenceQueryView = True
        Else
            pReferenceQueryView = False
        End If
        ' As in the other constructor, the caller's collection gains WORKBOOK_NAME and is then
        ' sent unchanged otherwise.
        iParameter.Add("WORKBOOK_NAME", pApp.Name)
        Application.BackendCall(iParameter.ToString, lSendBuffer, lReceiveBuffer, True)
    End Sub

#End Region

#Region "Deserialisierung"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' DeSerialisierung aufgrund eines DeSerialisierten Objekts
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Sub CreateFromDeSer(ByRef iDeSer As BExDeSer_DataProvider)
        If pInvalid Then
            Throw New NullReferenceException()
        End If

        pName = iDeSer.NAME
        ' "X" in the serialized field means True and anything else False, matching how Serialize
        ' writes these fields.
        pProvideResultOffline = (iDeSer.ProvideResultOffline = "X")
        pReferenceQueryView = (iDeSer.ReferenceQueryView = "X")
        ' A new request and result are built on each call, replacing earlier ones, and each fills
        ' itself from its own part of the serialized data.
        pRequest = New BExRequest(Me)
        pRequest.CreateFromDeSer(iDeSer.Request)
        pInfocube = iDeSer.InfoCube
        ' QueryCompID, InfoCube and GenUniID are written by Serialize only when it did not store a
        ' request, so here they may be unset.
        pQuery = iDeSer.QueryCompID
        pGenUniID = iDeSer.GenUniID
        pResult = New BExResult(Me)
        pResult.CreateFromDeSer(iDeSer.Result)
        pInfocubeText = iDeSer.InfoCubeText
        RaiseEvent DataChanged()
    End Sub

#End Region

#Region "Change on Application Layer"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Dataprovider löschen
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Sub Delete()
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        ' Remove is raised before anything is cleared, so listeners still see a valid provider.
        RaiseEvent Remove(Me)
        pRequest = Nothing
        pResult = Nothing
        pInfocube = Nothing
        pQuery = Nothing
        pGenUniID = Nothing
        ' Set before pApp is released; from here on the guarded members throw.
        pInvalid = True
        ' Clearing the WithEvents field unhooks the application event handlers, so a deleted
        ' provider no longer reacts to commands, transfers or new result sets.
        pApp = Nothing
    End Sub

#End Region

#Region "My Additions 20.04.2005"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fügt am rechten Ergebnis die Anzahl Spalten an
    ''' </summary>
    ''' <param name="iNumber">Anzahl Spalten</param>
    ''' -----------------------------------------------------------------------------
    Public Sub AppendColumns(ByVal iNumber As Integer)
        ' Each structural change edits the local result, marks the server state as changed, raises
        ' DataChanged and re-renders, in that order; Result must exist.
        Result.AppendColumns(iNumber)
        pApp.SetServerStateChanged()
        RaiseEvent DataChanged()
        pApp.Render()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fügt am unteren Rand Ergebnis die Anzahl Zeilen an
    ''' </summary>
    ''' <param name="iNumber">Anzahl Zeilen</param>
    ''' -----------------------------------------------------------------------------
    Public Sub AppendRows(ByVal iNumber As Integer)
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        Result.AppendRows(iNumber)
        pApp.SetServerStateChanged()
        RaiseEvent DataChanged()
        pApp.Render()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fügt eine Spalte ein
    ''' </summary>
    ''' <param name="iPos">Einfügeposition</param>
    ''' <param name="iNumber">Anzahl Spalten</param>
    ''' -----------------------------------------------------------------------------
    Public Sub InsertColumns(ByVal iPos As Integer, ByVal iNumber As Integer)
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        Result.InsertColumns(iPos, iNumber)
        pApp.SetServerStateChanged()
        RaiseEvent DataChanged()
        pApp.Render()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Fügt eine Zeile ein
    ''' </summary>
    ''' <param name="iPos">Einfügeposition</param>
    ''' <param name="iNumber">Anzahl Zeilen</param>
    ''' -----------------------------------------------------------------------------
    Public Sub InsertRows(ByVal iPos As Integer, ByVal iNumber As Integer)
        If pInvalid Then
            Throw New NullReferenceException()
        End If
        Result.InsertRows(iPos, iNumber)
        pApp.SetServerStateChanged()
        RaiseEvent DataChanged()
        pApp.Render()
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Returns the cell value at the given column and row structure members
    ''' </summary>
    ''' <param name="iMemberX">Member of the column structure</param>
    ''' <param name="iMemberY">Member of the row structure</param>
    ''' -----------------------------------------------------------------------------
    Public Function GetCellDataFromXY(ByVal iMemberX As String, ByVal iMemberY As String) As Object
        Dim lX As Integer
        Dim lY As Integer
        Dim lValue As String
        Dim lDValue As Double

        If pInvalid Then
            Throw New NullReferenceException()
        End If
        ' For a formattable request the cell is found through member positions in the row and
        ' column structures; otherwise the grid looks it up by member names itself.
        If Request.IsFormattable = True Then
            Try
                ' An empty member name means the first column or row: for example, iMemberX ""
                ' with iMemberY at Position 2 gives lX 1 and lY 3 and reads Grid.Data(0, 2).
                If iMemberX = "" And iMemberY <> "" Then
                    lX = 1
                    ' Position is made one-based here and turned back to zero-based for Grid.Data,
                    ' so position 0 reads index 0.
                    lY = pRequest.Dimensions(pRequest.Dimensions.StructureRows.InfoObject).Members(iMemberY).Position + 1
                ElseIf iMemberY = "" And iMemberX <> "" Then
                    lY = 1
                    lX = pRequest.Dimensions(pRequest.Dimensions.StructureColumns.InfoObject).Members(iMemberX).Position + 1
                ElseIf iMemberY = "" And iMemberX = "" Then
                    lX = 1
                    lY = 1
                Else
                    lX = pRequest.Dimensions(pRequest.Dimensions.StructureColumns.InfoObject).Members(iMemberX).Position + 1
                    lY = pRequest.Dimensions(pRequest.Dimensions.StructureRows.InfoObject).Members(iMemberY).Position + 1
                End If
                ' Grid.Data is indexed by column first, then by row.
                lValue = pResult.Grid.Data(lX - 1, lY - 1)
                Try
                    ' Double.Parse uses the current culture, so whether "1.5" or "1,5" parses
                    ' depends on the user's settings; text that is not a number is returned
                    ' unchanged as a string.
                    lDValue = Double.Parse(lValue)
                    GetCellDataFromXY = lDValue
                Catch lE As System.FormatException
                    GetCellDataFromXY = lValue
                End Try
            Catch lE As NullReferenceException
                GetCellDataFromXY = "#NA"
            Catch lE As Exception
                ' Other exceptions go to BExXMessage; unless that call throws, the function
                ' returns its default value Nothing.
                Call BExXMessage.RaiseXMessage(lE)
            End Try
        Else
            GetCellDataFromXY = pResult.Grid.GetCellData(iMemberX, iMemberY)
        End If
    End Function

#End Region

#Region "Behandlung von Commands"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Application command process call for dataprovider
    ''' </summary>
    ''' <param name="iParameter">Parameter collection</param>
    ''' -----------------------------------------------------------------------------
    Private Sub ProcessCmd(ByVal iParameter As BExParameter) Handles pApp.ProcessCmd
        Dim lSendBuffer As String
        Dim lReceiveBuffer() As Byte
        Dim lDataProvider As String
        Dim lCmd As String

        lSendBuffer = ""
        ReDim lReceiveBuffer(1)
        ' Every provider of the application receives each command; only the one whose Name equals
        ' the DATA_PROVIDER entry acts on it.
        lDataProvider = iParameter.Item("DATA_PROVIDER", 0)
        If lDataProvider <> Name Then
            Return
        End If
        lCmd = iParameter.Item("CMD", 0)
        ' Der Übergebene Parameter ist für dieses Datenobject bestimmt
        If lCmd = "VALUE_CHECK" Then
            ' VALUE_CHECK is not forwarded as it is; CheckValues builds its own parameter from the
            ' changed cells.
            CheckValues()
        ElseIf lCmd = "NOTHING" Then
        Else
            ' Any other command is forwarded unchanged, with the application's TransferConfirmed
            ' as the last argument, and the server state is then marked as changed.
            Application.BackendCall(iParameter.ToString, lSendBuffer, lReceiveBuffer, pApp.TransferConfirmed)
            pApp.SetServerStateChanged()
        End If
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reset dataprovider
    ''' </summary>
    ''' <param name="iViewName">Name of the view</param>
    ''' -----------------------------------------------------------------------------
    Public Sub ResetDataprovider(ByVal iViewName As String)
        Dim lParameter As New BExParameter
        Dim lValue As String

        If pInvalid Then
            Throw New NullReferenceException()
        End If
        ' Both Reset overloads send RQV and PROFF from the current flags, so the reset carries the
        ' provider's present settings.
        lParameter.Add("DATA_PROVIDER_ID", iViewName)
        lParameter.Add("DATA_PROVIDER", Name)
        lParameter.Add("CMD", "RESET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", Application.Name)
        lValue = CType(IIf(pReferenceQueryView, "X", ""), String)
        lParameter.Add("RQV", lValue)
        lValue = CType(IIf(pProvideResultOffline, "X", ""), String)
        lParameter.Add("PROFF", lValue)
        ' Handed to Application.Process rather than BackendCall, like SaveView and the two flag
        ' setters.
        Application.Process(lParameter)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Reset dataprovider
    ''' </summary>
    ''' <param name="iQuery">Name of the query</param>
    ''' <param name="iInfoCube">Name of the infocube</param>
    ''' -----------------------------------------------------------------------------
    Public Sub ResetDataprovider(ByVal iQuery As String, ByVal iInfoCube As String)
        Dim lParameter As New BExParameter
        Dim lValue As String

        If pInvalid Then
            Throw New NullReferenceException()
        End If
        ' Query and infocube are updated locally before the command is processed, so they hold the
        ' new values even if processing fails.
        pInfocube = iInfoCube
        pQuery = iQuery
        lParameter.Add("QUERY", iQuery)
        lParameter.Add("INFOCUBE", iInfoCube)
        lParameter.Add("DATA_PROVIDER", Name)
        lParameter.Add("CMD", "RESET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", Application.Name)
        lValue = CType(IIf(pReferenceQueryView, "X", ""), String)
        lParameter.Add("RQV", lValue)
        lValue = CType(IIf(pProvideResultOffline, "X", ""), String)
        lParameter.Add("PROFF", lValue)
        Application.Process(lParameter)
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Save view
    ''' </summary>
    ''' <param name="iName">View name to be saved</param>
    ''' <param name="iText">Caption of view for monitor</param>
    ''' <param name="iOverride">If TRUE override existing view, if FALSE generate an error in case of existing view</param>
    ''' -----------------------------------------------------------------------------
    Public Sub SaveView(ByVal iName As String, ByVal iText As String, ByVal iOverride As Boolean)
        Dim lParameter As New BExParameter
        Dim lValue As String

        If pInvalid Then
            Throw New NullReferenceException()
        End If
        lParameter.Add("TECH_NAME", iName)
        lParameter.Add("DESCRIPTION", iText)
        lParameter.Add("DATA_PROVIDER", Name)
        lParameter.Add("CMD", "SAVE")
        lParameter.Add("WORKBOOK_NAME", Application.Name)
        ' iOverride True sends OVERWRITE "X"; False sends an empty value.
        lValue = CType(IIf(iOverride, "X", ""), String)
        lParameter.Add("OVERWRITE", lValue)
        lValue = CType(IIf(pProvideResultOffline, "X", ""), String)
        lParameter.Add("PROFF", lValue)
        Application.Process(lParameter)
    End Sub

#End Region

#Region "Serialisierung"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Serialize dataprovider object
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Friend Function Serialize() As BExDeSer_DataProvider
        Dim lDeSer_DataProvider As BExDeSer_DataProvider

        ' Name, Query, InfoCube and GenUniId throw for a deleted provider, so a deleted provider
        ' cannot be serialized.
        lDeSer_DataProvider.NAME = Name
        ' With a request and no RQV the full request is stored; otherwise only query, infocube and
        ' generated ID are, which CreateFromDeSer reads back.
        If Not Request Is Nothing AndAlso Not pReferenceQueryView Then
            lDeSer_DataProvider.Request = Request.Serialize()
        Else
            lDeSer_DataProvider.QueryCompID = Query
            lDeSer_DataProvider.InfoCube = InfoCube
            lDeSer_DataProvider.GenUniID = GenUniId
        End If
        If pProvideResultOffline Then
            lDeSer_DataProvider.ProvideResultOffline = "X"
        Else
            lDeSer_DataProvider.ProvideResultOffline = ""
        End If
        If pReferenceQueryView Then
            lDeSer_DataProvider.ReferenceQueryView = "X"
        Else
            lDeSer_DataProvider.ReferenceQueryView = ""
        End If
        ' The result grid is stored only when the offline flag is set; otherwise the Result field
        ' is left unset.
        If Not Result Is Nothing AndAlso pProvideResultOffline Then
            lDeSer_DataProvider.Result = Result.Serialize()
        End If

        Return lDeSer_DataProvider
    End Function

#End Region

#Region "Timestamp"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Sets whether the result is provided offline
    ''' </summary>
    ''' <param name="iFlag">Offline flag</param>
    ''' -----------------------------------------------------------------------------
    Public Sub SetProvideResultOffline(ByVal iFlag As Boolean)
        Dim lParameter As New BExParameter
        Dim lValue As String

        Try
            lValue = CType(IIf(iFlag, "X", ""), String)
            lParameter.Add("CMD", "SET_PROVIDE_RESULT_OFFLINE")
            lParameter.Add("DATA_PROVIDER", Name)
            lParameter.Add("PROFF", lValue)
            lParameter.Add("WORKBOOK_NAME", Application.Name)
            Application.Process(lParameter)
            ' The local flag changes only after Process returns; if it throws, the error goes to
            ' BExXMessage and the old flag stays.
            pProvideResultOffline = iFlag
        Catch lE As Exception
            Call BExXMessage.RaiseXMessage(lE)
        End Try
    End Sub

#End Region

#Region "Query View"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Sets the reference query view flag of the dataprovider
    ''' </summary>
    ''' <param name="iFlag">Reference query view flag</param>
    ''' -----------------------------------------------------------------------------
    Public Sub SetReferenceQueryView(ByVal iFlag As Boolean)
        Dim lParameter As New BExParameter
        Dim lValue As String

        lValue = CType(IIf(iFlag, "X", ""), String)
        lParameter.Add("CMD", "SET_REFERENCE_VIEW")
        lParameter.Add("DATA_PROVIDER", Name)
        lParameter.Add("RQV", lValue)
        lParameter.Add("WORKBOOK_NAME", Application.Name)
        Application.Process(lParameter)
        ' There is no error handling here: if Process throws, the exception propagates and the
        ' flag stays unchanged.
        pReferenceQueryView = iFlag
    End Sub

#End Region

#Region "Synchronisation Methods"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Get changed cell values from the change log and send them into the buffer
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub TransferValuesToBuffer() Handles pApp.TransferValuesToBuffer
        ' Lets the application push pending edits of every provider through the same path as a
        ' VALUE_CHECK command.
        Call CheckValues()
    End Sub

#End Region

#Region "Enumerations"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Assignment type of dataprovider
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Public Enum BExAssignmentType
        ''' <summary>
        ''' None is also the starting value of pAssignmentType until an Assign method runs.
        ''' </summary>
        None = 0
        Query = 1
        QueryView = 2
        InfoProvider = 3
    End Enum

#End Region

#Region "Result"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Retrieves the result set of the dataprovider from the backend
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub RetrieveResultSet() Handles pApp.NewResultSet
        Dim lDeSer As BExDeSer_ResultABAP
        Dim lOldTicks As Long
        Dim lTxtTb As BICS_PROV_T_MESSAGE

        ' With synchronization off, the handler returns at once and no time is counted.
        If Application.Synchronize = False Then
            Exit Sub
        End If

        ' Ticks are in 100-nanosecond units; the difference taken at the end is added to the
        ' backend call counter.
        lOldTicks = Now.Ticks()
        Try
            ' lDeSer's fields and lTxtTb are passed to the call, together with the workbook and
            ' provider names, and are then read by CreateFromDeSerAbap.
            Communication.CommunicationFactory.RSR_XLS_RFC.RSR_NET_RESULTSET_GET(Application.Name, Name, lDeSer.MaxX, lDeSer.MaxY, lDeSer.Editable, lDeSer.Grid, lDeSer.Ranges, lDeSer.Symbols, lDeSer.Text, lDeSer.TextElements, lTxtTb)
            ' Without a result object the fetched data is discarded.
            If Result Is Nothing = False Then
                Result.CreateFromDeSerAbap(lDeSer)
            End If
        Catch lE As SAP.Connector.RfcException
            ' Connector errors are rethrown as a lost connection carrying the message table from
            ' the call.
            Throw New BExApplication.BExConnectionLostException(lE, lTxtTb)
        Catch lE As System.OutOfMemoryException
            Trace.WriteLine("BExDataProvider.NewResultSet: " & lE.Message)
            Trace.Flush()
            Dim lMsg As New BICS_PROV_MESSAGE
            ' Builds a one-entry message table with the client-out-of-memory text, so this case is
            ' reported through the same lost-connection exception.
            lMsg.Msgid = "RSR_EXCEL_RUNTIME_DE"
            lMsg.Msgno = "009"
            lMsg.Text = BExAPITexts.ClientOutOfMemory
            lMsg.Msgty = "A"
            lTxtTb = New BICS_PROV_T_MESSAGE
            lTxtTb.Add(lMsg)
            Throw New BExApplication.BExConnectionLostException(New RfcException(BExAPITexts.ClientOutOfMemory), lTxtTb)
        Catch ex As Exception
            Call BExXMessage.RaiseXMessage(ex)
        End Try

        ' Skipped when the connector or out-of-memory path throws; reached after other exceptions
        ' only if BExXMessage returns.
        BExPerformanceCounter.IncreaseBackEndCall(Now.Ticks() - lOldTicks)
    End Sub

#End Region

End Class

#End Region
