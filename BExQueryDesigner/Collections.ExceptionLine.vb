''' <summary>
''' Collection of QDbExceptionValue entries over QDcCollectionBase, marked at construction as
''' containing query elements. Its typed members hand storage, lookup and positioning to the base,
''' and adds and inserts never ask for duplicates. ElementsGet visits every exception value in
''' order. Each value appends its elements, optionally filtered by iType, to one shared target
''' collection.
''' </summary>
Friend Class QDcExceptionLine
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        ' Set by Init right after the base constructor, before any entry can be added.
        IsContainingQueryElements = True
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbExceptionValue) As Integer
        ' Uses the base two-argument Add with duplicates turned off.
        Return Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbExceptionValue)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbExceptionValue) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbExceptionValue)
        ' Goes to the base three-argument Insert, again without duplicates.
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbExceptionValue
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbExceptionValue)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbExceptionValue
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbExceptionValue)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    Public Overloads Property IndexOf(ByVal iValue As QDbExceptionValue) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

    '************************************************* Sonstiges *************************************************

#Region "Collect the elements contained in an expression etc."
    ''' <summary> Get the elements of the collection </summary>
    Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
        Dim mExceptionValue As QDbExceptionValue

        ' Results build up across all values in cElements, and an empty collection adds nothing.
        For Each mExceptionValue In Me
            mExceptionValue.ElementsGet(cElements, iType)
        Next
    End Sub
#End Region

End Class
