' Pairs an OSAttribute with its entered value, which must be a String for string attributes and an
' OSDateSelection for date attributes, or the casts below fail.
Option Strict On
Option Explicit On

Friend Class OSAttributeValue
    Private mAttribute As OSAttribute
    Private mValue As Object

    Public Sub New(ByVal piAttribute As OSAttribute, ByVal piValue As Object)
        mAttribute = piAttribute
        mValue = piValue
    End Sub

#Region "Public Methods"
    Public ReadOnly Property Value() As Object
        Get
            Return mValue
        End Get
    End Property

    Public ReadOnly Property Attribute() As OSAttribute
        Get
            Return mAttribute
        End Get
    End Property

    ''' <summary>
    ''' Initial values give "", and dates use OSDateSelection's own text form, which
    ''' OSCtrlSearchOption parses back with CreateFromString.
    ''' </summary>
    Public Function ValueAsString() As String
        If ValueIsInitial() Then
            'empty
            Return ""
        End If

        If Attribute.ValueType = OSSearchAttrType.StringVal Then
            Return CType(Value, String)
        Else
            Return CType(Value, OSDateSelection).ToString
        End If
    End Function

    ''' <summary>
    ''' Nothing counts as initial for either type; otherwise a date asks its selection, and a string
    ''' is initial only when empty.
    ''' </summary>
    Public Function ValueIsInitial() As Boolean
        If Value Is Nothing Then
            Return True
        End If

        If Attribute.ValueType = OSSearchAttrType.DateVal Then
            Return CType(Value, OSDateSelection).IsInitial
        Else
            Return CType(Value, String) = ""
        End If
    End Function
#End Region

End Class
