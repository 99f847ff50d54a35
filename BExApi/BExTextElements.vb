''' <summary>
''' Holds the text elements of a query result as a list of BExTextElement wrappers, each keeping one
''' deserialized text-element structure. Both fill methods append to the list the constructor
''' creates. The RFC path first copies each row into the local structure through ConvertToDeSer, so
''' elements from either source are stored and read the same way. Elements expose their fields as
''' strings, hand them back unchanged through Serialize, and GetStaticFilterText searches them for a
''' dimension's filter text.
''' </summary>
Public Class BExTextElements
    Implements IEnumerable

    Private pList As IList

    Public ReadOnly Property Count() As Integer
        Get
            Count = pList.Count
        End Get
    End Property

    Friend Sub New()
        pList = New ArrayList
    End Sub

    ''' <summary>
    ''' Appends without clearing the list, so calling it twice on one instance keeps both sets.
    ''' BExResult creates a new instance before each call and passes only non-empty arrays.
    ''' </summary>
    Friend Sub CreateFromDeSer(ByVal iTextElements() As BExDeSer_TextElements)
        Dim lTextElement As BExTextElement
        For Each pTxtElement As BExDeSer_TextElements In iTextElements
            lTextElement = New BExTextElement
            lTextElement.CreateFromDeSer(pTxtElement)
            pList.Add(lTextElement)
        Next
    End Sub

    ''' <summary>
    ''' Appends like CreateFromDeSer, converting each RFC row before wrapping it.
    ''' </summary>
    Friend Sub CreateFromDeSerAbap(ByVal iTextElements As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_TXT_SYMBOLSTable)
        Dim lTextElement As BExTextElement
        Dim lDeser As BExDeSer_TextElements
        For Each iTextElement As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_TXT_SYMBOLS In iTextElements
            lTextElement = New BExTextElement
            lDeser = ConvertToDeSer(iTextElement)
            lTextElement.CreateFromDeSer(lDeser)
            pList.Add(lTextElement)
        Next
    End Sub

    ''' <summary>
    ''' Field-by-field copy of all nine fields. It is Shared because it touches no instance state.
    ''' </summary>
    Private Shared Function ConvertToDeSer(ByVal iTextElement As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_TXT_SYMBOLS) As BExDeSer_TextElements
        Dim lDeSer As BExDeSer_TextElements
        lDeSer.SYM_BEGIN_GROUP = iTextElement.Sym_Begin_Group
        lDeSer.SYM_CAPTION = iTextElement.Sym_Caption
        lDeSer.SYM_FS = iTextElement.Sym_Fs
        lDeSer.SYM_NAME = iTextElement.Sym_Name
        lDeSer.SYM_OUTPUTLEN = iTextElement.Sym_Outputlen
        lDeSer.SYM_TIMEDEP = iTextElement.Sym_Timedep
        lDeSer.SYM_TYPE = iTextElement.Sym_Type
        lDeSer.SYM_VALUE = iTextElement.Sym_Value
        lDeSer.SYM_VALUE_TYPE = iTextElement.Sym_Value_Type
        ConvertToDeSer = lDeSer
    End Function

    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        GetEnumerator = pList.GetEnumerator
    End Function

    ''' <summary>
    ''' Returns the Value of the first element, in list order, whose Type is "F" and whose ID ends
    ''' with iDimension. Because this is a suffix match, iDimension "X" matches both ID "AX" and ID
    ''' "X", and whichever comes first wins. EndsWith here is case-sensitive and uses the current
    ''' culture. It returns Nothing when no element matches.
    ''' </summary>
    Public Function GetStaticFilterText(ByVal iDimension As String) As String
        Dim myTextElement As BExTextElement

        For Each myTextElement In pList
            If myTextElement.Type = "F" Then
                If myTextElement.ID.EndsWith(iDimension) Then
                    GetStaticFilterText = myTextElement.Value
                    Exit Function
                End If
            End If
        Next
        GetStaticFilterText = Nothing
    End Function
End Class

'--------------------------------------------------------
' Summary:   	Text Element of Grid 
' Description:  
' Date:  	Oct 16 16:43:17 2001
' <-- Start of Version History -->
' Oct 16 16:43:18 2001
'   Created
' <-- End of Version History -->
'--------------------------------------------------------
Public Class BExTextElement
    ''' <summary>
    ''' The only state. Every property reads one field of this structure directly, and with no
    ''' setters the content stays fixed after CreateFromDeSer.
    ''' </summary>
    Private pTxtElement As BExDeSer_TextElements

    Public Sub New()
    End Sub

    Friend Sub CreateFromDeSer(ByVal iTxtElement As BExDeSer_TextElements)
        pTxtElement = iTxtElement
    End Sub

    Public ReadOnly Property ID() As String
        Get
            ID = pTxtElement.SYM_NAME
        End Get
    End Property

    Public ReadOnly Property Type() As String
        Get
            Type = pTxtElement.SYM_TYPE
        End Get
    End Property

    Public ReadOnly Property TimeDependent() As String
        Get
            TimeDependent = pTxtElement.SYM_TIMEDEP
        End Get
    End Property

    Public ReadOnly Property NextRecordNumber() As String
        Get
            NextRecordNumber = pTxtElement.SYM_FS
        End Get
    End Property

    Public ReadOnly Property BeginGroup() As String
        Get
            BeginGroup = pTxtElement.SYM_BEGIN_GROUP
        End Get
    End Property

    ''' <summary>
    ''' Caption of the element
    ''' </summary>
    Public ReadOnly Property Caption() As String
        Get
            Caption = pTxtElement.SYM_CAPTION
        End Get
    End Property

    Public ReadOnly Property ValueType() As String
        Get
            ValueType = pTxtElement.SYM_VALUE_TYPE
        End Get
    End Property

    ''' <summary>
    ''' Value of the element
    ''' </summary>
    Public ReadOnly Property Value() As String
        Get
            Value = pTxtElement.SYM_VALUE
        End Get
    End Property

    Public ReadOnly Property OutputLength() As String
        Get
            OutputLength = pTxtElement.SYM_OUTPUTLEN
        End Get
    End Property

    ''' <summary>
    ''' Returns TextElement-Object for internal usage.
    ''' </summary>
    Friend ReadOnly Property TextElement() As BExDeSer_TextElements
        Get
            ' Exposes the stored structure itself for use inside the assembly, the same value
            ' Serialize returns.
            TextElement = pTxtElement
        End Get
    End Property

    Friend Function Serialize() As BExDeSer_TextElements
        Serialize = pTxtElement
    End Function
End Class
