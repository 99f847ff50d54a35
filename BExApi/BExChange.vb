''' <summary>
''' Read-only record of one cell edit with its new and previous value.
''' </summary>
Public Class BExChange

    Private pValue As Object
    Private pOldValue As Object
    Private pColumn As Integer
    Private pRow As Integer

    ''' <summary>
    ''' Only the constructor sets the four fields, so each instance keeps the values it was built
    ''' with; Value and OldValue accept any object, Nothing included.
    ''' </summary>
    Public Sub New(ByVal iValue As Object, ByVal iOldValue As Object, ByVal iColumn As Integer, ByVal iRow As Integer)
        pValue = iValue
        pOldValue = iOldValue
        pColumn = iColumn
        pRow = iRow
    End Sub

    Public ReadOnly Property Value() As Object
        Get
            Return pValue
        End Get
    End Property

    Public ReadOnly Property OldValue() As Object
        Get
            Return pOldValue
        End Get
    End Property

    Public ReadOnly Property Column() As Integer
        Get
            Return pColumn
        End Get
    End Property

    ''' <summary>
    ''' Row and Column are returned exactly as they were passed in, with no base or range applied
    ''' here.
    ''' </summary>
    Public ReadOnly Property Row() As Integer
        Get
            Return pRow
        End Get
    End Property
End Class
