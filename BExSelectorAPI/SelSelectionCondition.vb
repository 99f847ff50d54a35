' Holds one selection condition: object name, operator, sign, presentation format and a low/high
' value pair, exposed through ISelSelectionCondition. Its collection key is its ToString text,
' rebuilt on every read from five of those fields.
Option Strict On

''' <summary>
''' Details to selector value
''' </summary>
Public Partial Class SelSelectionCondition
    Inherits SelCollectionEntryBase
    Implements ISelSelectionCondition


    ''' <summary>
    ''' Delegates to ToString, so any change to ToString changes the collection key as well.
    ''' </summary>
    Protected Overrides ReadOnly Property _Key() As String
        Get
            Return ToString()
        End Get
    End Property

    Public Sub New()
    End Sub

    Public Property HighValue() As String Implements ISelSelectionCondition.HighValue
        Get
            Return pHighValue
        End Get
        Set(ByVal iValue As String)
            pHighValue = iValue
        End Set
    End Property
    Public Property LowValue() As String Implements ISelSelectionCondition.LowValue
        Get
            Return pLowValue
        End Get
        Set(ByVal iValue As String)
            pLowValue = iValue
        End Set
    End Property
    Public Property ObjName() As String Implements ISelSelectionCondition.ObjName
        Get
            Return pObjName
        End Get
        Set(ByVal iObjName As String)
            pObjName = iObjName
        End Set
    End Property
    Public Property [Operator]() As SELTOperatorType Implements ISelSelectionCondition.Operator
        Get
            Return pOperator
        End Get
        Set(ByVal iValue As SELTOperatorType)
            pOperator = iValue
        End Set
    End Property
    Public Property Sign() As SELTSignType Implements ISelSelectionCondition.Sign
        Get
            Return pSign
        End Get
        Set(ByVal iValue As SELTSignType)
            pSign = iValue
        End Set
    End Property
    Public Property PresentationFormat() As SELTPresFormat Implements ISelSelectionCondition.PresentationFormat
        Get
            Return pFormat
        End Get
        Set(ByVal iValue As SELTPresFormat)
            pFormat = iValue
        End Set
    End Property

    ''' <summary>
    ''' PresentationFormat is not part of the text, so two conditions that differ only in format
    ''' produce the same key. CStr on an enum gives its numeric value, and a Nothing string
    ''' concatenates as empty. For example, object OBJ, an operator with underlying value 2, sign 0,
    ''' low A and no high value give OBJ|2|0|A|.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return pObjName & "|" & CStr(pOperator) & "|" & CStr(pSign) & "|" & pLowValue & "|" & pHighValue
    End Function

    Public ReadOnly Property Key() As String Implements ISelSelectionCondition.Key
        Get
            Return _Key
        End Get
    End Property

End Class
