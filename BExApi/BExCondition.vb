' Wraps one condition of a request, built from the deserialized condition and factor records that
' share its element unique id. CreateFromDeSer must run before the properties are read. It decodes
' the active flag, gathers the distinct characteristic names referenced by the id, builds the
' factors and keeps the record, which ElementUId, Static and Text read directly. Serialize writes
' that record and the factor list back into shared lists. SetActive sends a state-change command
' to the application instead of changing local state.
Option Strict On
Option Explicit On

Public Class BExCondition

    ''' <summary>
    ''' Several names are aliases sharing a value: Condition_ON and biw_true both equal Active (1),
    ''' so converting a value back to a name may yield any of them.
    ''' </summary>
    Public Enum BExConditionState
        Inactive = 0
        Active = 1
        ListGeometry = 2
        Rivalry = 3
        Variable = 4
        Condition_ON = Active
        [VARIANT] = Variable
        biw_none = Inactive
        biw_true = Active
    End Enum

    Public ReadOnly Property Active() As BExConditionState
        Get
            Return pActive
        End Get
    End Property
    Public ReadOnly Property AllCharacteristics() As Boolean
        Get
            Return pAllCharacteristics
        End Get
    End Property
    Public ReadOnly Property ElementUId() As String
        Get
            Return pCon.ELTUID
        End Get
    End Property
    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property
    Public ReadOnly Property [Static]() As Boolean
        Get
            ' Only "X" and "" are mapped; any other flag falls out of the Select and the property
            ' returns the default False.
            Select Case pCon.STATIC
                Case "X"
                    Return True
                Case ""
                    Return False
            End Select
        End Get
    End Property
    Public ReadOnly Property Text() As String
        Get
            Return pCon.DESCRIPTION
        End Get
    End Property

    Friend Sub New(ByVal iRequest As BExRequest)
        pRequest = iRequest
    End Sub

    Friend Sub CreateFromDeSer(ByVal iDeSerCon As BExDeSer_Con, ByRef iCon() As BExDeSer_Con, ByRef iFac() As BExDeSer_Fac, ByVal iEltuid As String)

        pELTUID = iEltuid
        pDescription = iDeSerCon.DESCRIPTION
        Me.SetConditionState(iDeSerCon)

        If iDeSerCon.STATIC = "" Then
            pStatic = True
        Else
            pStatic = False
        End If

        ' get referenced characteristics
        pDimensions = New Hashtable()

        Dim con As BExDeSer_Con

        ' Every record with this ELTUID adds its IOBJNM, whatever its CONTYPE. A characteristic that
        ' is already listed, or a missing name, is skipped.
        For Each con In iCon
            If con.ELTUID = iEltuid AndAlso con.IOBJNM IsNot Nothing AndAlso Not pDimensions.Contains(con.IOBJNM) Then
                pDimensions.Add(con.IOBJNM, "")
            End If
        Next

        ' initialize Factors
        pFactors = New BExFactors
        ' Factors are built from the full factor array and pick their own entries by this
        ' condition's id.
        pFactors.CreateFromDeSer(iFac, pELTUID)

        ' The record is kept last; ElementUId, Static and Text read from it, so they depend on
        ' this method having run.
        pCon = iDeSerCon
    End Sub

    ''' <summary>
    ''' Returns the hashtable itself, so enumerating it yields DictionaryEntry items whose keys are
    ''' the characteristic names; the values are always empty strings.
    ''' </summary>
    Public ReadOnly Property Characteristics() As ICollection
        Get
            Return pDimensions
        End Get
    End Property
    
    Public ReadOnly Property Factors() As BExFactors
        Get
            Return pFactors
        End Get
    End Property

    Friend Function Serialize(ByVal iCon As ArrayList, ByVal iFac As ArrayList) As BExDeSer_Con
        iCon.Add(pCon)
        iFac.AddRange(pFactors.FacList)
    End Function

    ''' <summary>
    ''' Sends the condition id, the data provider name, the flag "X" or "" and the workbook name to
    ''' the application's Process. pActive is not updated here, so Active keeps the state read at
    ''' load time.
    ''' </summary>
    Public Sub SetActive(ByVal iValue As Boolean)
        Dim strActive As String
        Dim parameter As BExParameter
        parameter = New BExParameter()
        If iValue Then
            strActive = ConValueIsActive
        Else
            strActive = ConValueIsInActive
        End If
        parameter.Add("CMD", "SET_CONDITION_STATE")
        parameter.Add("CONDITION_ID", Me.ElementUId)
        parameter.Add("DATA_PROVIDER", Request.DataProvider.Name)
        parameter.Add("ACTIVE", strActive)
        parameter.Add("WORKBOOK_NAME", Me.Request.DataProvider.Application.Name)
        Me.Request.DataProvider.Application.Process(parameter)
    End Sub

#Region "Helper"
    ''' <summary>
    ''' Maps the one-letter flag: L to ListGeometry, X to Active, empty to Inactive, C to Rivalry, V
    ''' to Variable. Any other value is reported through BExXMessage and pActive is not assigned.
    ''' </summary>
    Private Sub SetConditionState(ByVal iDeSerCon As BExDeSer_Con)
        Select Case iDeSerCon.ACTIVE
            Case "L"
                pActive = BExConditionState.ListGeometry
            Case "X"
                pActive = BExConditionState.Active
            Case ""
                pActive = BExConditionState.Inactive
            Case "C"
                pActive = BExConditionState.Rivalry
            Case "V"
                pActive = BExConditionState.Variable
            Case Else
                BExXMessage.RaiseXMessage(New Exception("InvalidConditionState"))
        End Select
    End Sub
#End Region

#Region "Constants"
    ' Active
    Private Const ConValueIsActive As String = "X"
    Private Const ConValueIsInActive As String = ""
#End Region

#Region "Data"
    ' Active
    Private pActive As BExConditionState
    ' All Characterstics
    Private pAllCharacteristics As Boolean
    ' Description (Condition Text)
    Private pDescription As String
    ' Referenced Characteristics List 
    Private pDimensions As IDictionary
    ' Element UniqueId
    Private pELTUID As String
    ' Factors BExFactors
    Private pFactors As BExFactors
    Private pRequest As BExRequest

    Private pStatic As Boolean
    Private pCon As BExDeSer_Con

#End Region

End Class
