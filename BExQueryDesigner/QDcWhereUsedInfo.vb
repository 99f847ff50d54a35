' Typed collection of where-used records, on the shared collection base and marked as holding
' query elements. The typed members cast and forward to the base. An extra Add overload builds a
' record from an element and a usage type, then stores it through the typed Add.
Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If


''' <summary>
''' Collection of "where used" information
''' </summary>
''' <remarks></remarks>
Friend Class QDcWhereUsedInfo
    Inherits QDcCollectionBase

    Private Sub Init()
        ' Unlike the template collection, this one is flagged as containing query elements.
        IsContainingQueryElements = True
    End Sub

    Public Sub New(ByVal iDebugId As [String])
        MyBase.New(iDebugId)
        Init()
    End Sub

    ''' <summary>
    ''' Defaults to no duplicates; the element overload below passes True instead.
    ''' </summary>
    Public Shadows Function Add(ByVal iValue As QDbWhereUsedInfo, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function
    Public Shadows Sub Remove(ByVal iValue As QDbWhereUsedInfo)
        MyBase.Remove(iValue)
    End Sub
    Public Shadows Function Contains(ByVal iValue As QDbWhereUsedInfo) As Boolean
        Return MyBase.Contains(iValue)
    End Function
    Public Shadows Sub Insert(ByVal iIndex As [Int32], ByVal iValue As QDbWhereUsedInfo)
        MyBase.Insert(iIndex, iValue)
    End Sub
    Default Public Shadows Property Item(ByVal iIndex As [Int32]) As QDbWhereUsedInfo
        Get
            Return DirectCast(MyBase.Item(iIndex), QDbWhereUsedInfo)
        End Get
        Set(ByVal Value As QDbWhereUsedInfo)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Shadows Property Item(ByVal iKey As [String]) As QDbWhereUsedInfo
        Get
            ' DirectCast throws if the entry stored under this key is not a where-used record.
            Return DirectCast(MyBase.Item(iKey), QDbWhereUsedInfo)
        End Get
        Set(ByVal Value As QDbWhereUsedInfo)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    Public Shadows Property IndexOf(ByVal iValue As QDbWhereUsedInfo) As [Int32]
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Int32)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property

    ''' <summary>
    ''' Add a where used element to the collection
    ''' </summary>
    ''' <param name="iElement"></param>
    ''' <param name="iWhereUsedType"></param>
    ''' <remarks></remarks>
    Public Shadows Function Add(ByVal iElement As QDbElement, ByVal iWhereUsedType As QDeWhereUsedType) As Integer
        ' Resolves to the typed Add above and passes True for duplicates; the integer it returns
        ' is handed back unchanged.
        Return Me.Add(New QDbWhereUsedInfo(iWhereUsedType, iElement), True)
    End Function

End Class
