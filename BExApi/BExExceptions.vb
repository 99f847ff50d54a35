''' <summary>Represents the terms collection of an exception.</summary>
Public Class BExExceptionTerms
    Implements System.Collections.IEnumerable

    '--- Member ---
    Private pDic As System.Collections.IDictionary

    ''' <summary>Returns the keys collection of the exception terms.</summary>
    Public ReadOnly Property ExcTermList() As System.Collections.ICollection
        Get
            Return pDic.Keys
        End Get
    End Property

    ''' <summary>Returns a particular term</summary>
    ''' <param name="iKey">the key of the exception term</param>
    Default Public ReadOnly Property Item(ByVal iKey) As BExExceptionTerm
        Get
            Return CType(pDic.Item(iKey), BExExceptionTerm)
        End Get
    End Property

    ''' <summary>Returns the count of the exception terms collection.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>Returns the enumerator.</summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' For Each over this collection yields the term keys, not BExExceptionTerm objects, so use
        ' Item with each key to reach a term.
        GetEnumerator = pDic.Keys.GetEnumerator
    End Function

    '--- Constructor ---
    Friend Sub New()
        pDic = New Hashtable
    End Sub
End Class

'--- BExExceptionTerm ---

''' <summary>Represents a exception term of a query exception.</summary>
Public Class BExExceptionTerm

    '--- Members ---
    Private pLow, pLowExt, pLowTxtlg, pHigh, pHighExt, pHIGHTXTLG, pOperator As String
    Private pAlertLevel As Short
End Class

'--- BExExceptions ---


''' <summary>Represents the exceptions collection of a request.</summary>
Public Class BExExceptions
    Inherits System.Object

    Implements System.Collections.IEnumerable

    '--- Constants ---
    Private Const cConTypeException As Double = 2.0

    '--- Members ---
    Private pDic As System.Collections.IDictionary
    Private pRequest As BExRequest

    ''' <summary>Returns the number of exceptions of this request.</summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property

    ''' <summary>Returns the collection of keys of the item collection.</summary>
    Public ReadOnly Property ExceptionList() As System.Collections.ICollection
        Get
            Return pDic.Keys
        End Get
    End Property

    ''' <summary>Returns the enumeration of the item collection.</summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        ' This yields BExException values rather than keys, which Serialize relies on when it
        ' loops over Me.
        Return pDic.Values.GetEnumerator()
    End Function

    ''' <summary>Returns a particular exception.</summary>
    ''' <param name="iKey">the EXCEPTION_ID of the exception</param>
    Default Public ReadOnly Property Item(ByVal iKey As String) As BExException
        Get
            Return CType(pDic.Item(iKey), BExException)
        End Get
    End Property

    '--- Properties ---
    ''' <summary>Returns the request of the exception.</summary>
    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property

    '--- Constructor ---
    Friend Sub New(ByVal iRequest As BExRequest)
        MyBase.New()
        pDic = New System.Collections.Hashtable
        pRequest = iRequest
    End Sub

    Friend Sub CreateFromDeSer(ByRef iCon() As BExDeSer_Con, ByRef iFac() As BExDeSer_Fac)
        ' A Nothing iCon leaves the collection empty. Otherwise iFac must not be Nothing once any
        ' exception row exists, because each exception loops over it.
        If Not iCon Is Nothing Then
            Dim lCon As BExDeSer_Con
            Dim lEltuidList As System.Collections.IList = New System.Collections.ArrayList
            Dim lException As BExException
            For Each lCon In iCon
                ' Several CONTYPE "2" rows may share one ELTUID. Only the first row per ELTUID
                ' becomes an exception and later rows are ignored, which also keeps pDic.Add from
                ' throwing on a duplicate key.
                If lCon.CONTYPE = "2" AndAlso (Not lEltuidList.Contains(lCon.ELTUID)) Then
                    lEltuidList.Add(lCon.ELTUID)
                    lException = New BExException(pRequest)
                    lException.CreateFromDeSer(lCon, iCon, iFac, lCon.ELTUID)
                    pDic.Add(lCon.ELTUID, lException)
                End If
            Next

        End If
    End Sub

    Friend Sub Serialize(ByVal iCon As ArrayList, ByVal iFac As ArrayList)
        Dim lException As BExException

        ' Rows are appended in Hashtable order, so the exception order in iCon need not match the
        ' order in which the rows were read.
        If Me.Count > 0 Then
            For Each lException In Me
                lException.Serialize(iCon, iFac)
            Next
        End If
    End Sub

End Class

''' <summary>Represents a exception of a Request.</summary>

Public Class BExException

    '--- Members ---
    Private pChaRests As BExCharacteristicRestrictions
    Private pException As BExDeSer_Con 'The _Con collection DeSer type contains which count as it to be. Only the exception entries
    'are kept in the _exceptions collection on the Request object.
    Private pExcTerms As BExExceptionTerms
    Private pFac() As BExDeSer_Fac
    Private pRequest As BExRequest

    ''' <summary>An exception applies either to the result cells only or to the current query view cells.</summary>
    Public ReadOnly Property ApplyToResultsOnly() As Boolean
        Get
            ' Any EXCABSREL other than "2" or "1" falls through and returns the Boolean default,
            ' False.
            Select Case pException.EXCABSREL
                Case "2"
                    Return True
                Case "1"
                    Return False
            End Select
        End Get
    End Property

    ''' <summary>Returns the element unique ID of the exception.</summary>
    Public ReadOnly Property ElementUId() As String
        Get
            Return pException.ELTUID
        End Get
    End Property

    ''' <summary>Returns whether the exception is active.</summary>
    Public ReadOnly Property Active() As Boolean
        Get
            ' Any ACTIVE value other than "X" or "" falls through and returns False.
            Select Case pException.ACTIVE
                Case ""
                    Return False
                Case "X"
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>Returns whether the exception is static.</summary>
    Public ReadOnly Property [Static]() As Boolean
        Get
            ' Any STATIC value other than "X" or "" falls through and returns False.
            Select Case pException.STATIC
                Case ""
                    Return False
                Case "X"
                    Return True
            End Select
        End Get
    End Property

    ''' <summary>Returns the Request object of this exception.</summary>
    Public ReadOnly Property Request() As BExRequest
        Get
            Return pRequest
        End Get
    End Property

    ''' <summary>Returns the restrictions collection of the exception.</summary>
    Public ReadOnly Property Restrictions() As BExCharacteristicRestrictions
        Get
            Restrictions = pChaRests
        End Get
    End Property


    ''' <summary>Returns the terms collection of the exception.</summary>
    Public ReadOnly Property Terms() As BExExceptionTerms
        Get
            Return pExcTerms
        End Get
    End Property

    ''' <summary>The Name of the exception.</summary>
    Public ReadOnly Property Text() As String
        Get
            Return pException.DESCRIPTION
        End Get
    End Property
    '--- Constructor ---
    Friend Sub New(ByVal iRequest As BExRequest)
        MyBase.new()
        pRequest = iRequest
        pExcTerms = New BExExceptionTerms
        pChaRests = New BExCharacteristicRestrictions
    End Sub


    ''' <summary>
    ''' The exception keeps the condition row as its record and collects every factor row with the
    ''' same ELTUID, in input order, so that Serialize can write them back unchanged.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iDeSerCon As BExDeSer_Con, ByRef iCon() As BExDeSer_Con, ByRef iFac() As BExDeSer_Fac, ByVal iEltuid As String)
        Dim ActFac As BExDeSer_Fac
        Dim lTerms As System.Collections.ArrayList = New System.Collections.ArrayList
        pException = iDeSerCon
        For Each ActFac In iFac
            If ActFac.ELTUID = iEltuid Then

                lTerms.Add(ActFac)

            End If
        Next
        ' With no matching factor rows, pFac is an empty array and Serialize adds no factors for
        ' this exception.
        pFac = lTerms.ToArray(GetType(BExDeSer_Fac))
    End Sub

    ''' <summary>
    ''' This writes back the rows as they were read. SetActive does not modify pException, so the
    ''' ACTIVE value written here is still the value that was read.
    ''' </summary>
    Friend Sub Serialize(ByVal iCon As ArrayList, ByVal iFac As ArrayList)
        iCon.Add(pException)
        iFac.AddRange(pFac)
    End Sub

    Public Sub SetActive(ByVal iValue As Boolean)
        Dim lValue As String
        Dim lParam As New BExParameter
        ' The values "X" and "" use the same encoding that the Active property reads.
        If iValue Then
            lValue = "X"
        Else
            lValue = ""
        End If
        lParam.Add("CMD", "SET_EXCEPTION_STATE")
        lParam.Add("EXCEPTION_ID", ElementUId)
        lParam.Add("DATA_PROVIDER", Request.DataProvider.Name)
        lParam.Add("ACTIVE", lValue)
        lParam.Add("WORKBOOK_NAME", Request.DataProvider.Application.Name)
        ' This object's Active property keeps its old value after the command is sent.
        Request.DataProvider.Application.Process(lParam)
    End Sub
End Class
