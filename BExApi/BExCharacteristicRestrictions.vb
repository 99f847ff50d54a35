' Read-only collection of characteristic restrictions, each holding a value, its long text, an
' extended value and a comparison or ranking operator. The collection is a hashtable read by
' integer key, and enumeration returns the restriction objects themselves.
Option Strict On
Option Explicit On 

Imports System.Collections

Public Class BExCharacteristicRestrictions
    Implements IEnumerable

    Default Public ReadOnly Property Restriction(ByVal iIndex As Integer) As BExCharacteristicRestriction
        Get
            ' The index is a hashtable key, not a position, so a key that is not present returns
            ' Nothing.
            Return CType(pDic.Item(iIndex), BExCharacteristicRestriction)
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return pDic.Count
        End Get
    End Property
    
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return pDic.Values.GetEnumerator
    End Function

#Region "Data"
    Private pDic As IDictionary
#End Region

    Friend Sub New()
        pDic = New Hashtable
    End Sub
End Class

Public Class BExCharacteristicRestriction
    Public ReadOnly Property Value() As String
        Get
            Return pValue
        End Get
    End Property

    Public ReadOnly Property [Operator]() As BExChaRestrictionOperator
        Get
            Return pOperator
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return pValueTxtLg
        End Get
    End Property

    Public ReadOnly Property ValueExt() As String
        Get
            Return pValueExt
        End Get
    End Property

#Region "Enums"
    ''' <summary>
    ''' Values run from 1 to 14, so an unset operator field, which holds 0, matches no named member.
    ''' </summary>
    Public Enum BExChaRestrictionOperator
        Between = 1
        Equal = 2
        NotEqual = 3
        NotBetween = 4
        LessOrEqual = 5
        GreaterThan = 6
        GreaterOrEqual = 7
        LessThan = 8
        TopNumber = 9
        TopPerCent = 10
        TopSum = 11
        BottomNumber = 12
        BottomPerCent = 13
        BottomSum = 14
    End Enum

    ''' <summary>
    ''' Friend constructor, so only code in this assembly can create a restriction.
    ''' </summary>
    Friend Sub New()

    End Sub

#End Region

#Region "Data"
    ' (readonly)
    Private pValue As String 'aka ValueInt
    ' (readonly)
    Private pValueTxtLg As String
    ' (readonly)
    Private pValueExt As String
    ' (readonly)
    Private pOperator As BExChaRestrictionOperator
#End Region

End Class
