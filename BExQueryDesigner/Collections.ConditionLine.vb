''' <summary>
''' Holds QDbConditionLine entries on top of QDcCollectionBase and flags itself at construction as
''' containing query elements. Storage, lookup and positioning are handed to the base, and adds and
''' inserts never ask for duplicates. Two walks fan out over every line in collection order. The
''' first collects the elements of all lines into one caller-supplied collection. The second asks
''' each line to swap a source element for a target, using the given copy information.
''' </summary>
Friend Class QDcConditionLine
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        ' Set before any entry can be added, because New calls Init right after the base
        ' constructor.
        IsContainingQueryElements = True
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbConditionLine) As Integer
        ' Always adds without duplicates, through the base two-argument Add.
        Return Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbConditionLine)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbConditionLine) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbConditionLine)
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbConditionLine
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbConditionLine)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbConditionLine
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbConditionLine)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    Public Overloads Property IndexOf(ByVal iValue As QDbConditionLine) As Integer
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
        Dim mConditionLine As QDbConditionLine

        ' Each line appends into the same cElements, so results build up across lines. An empty
        ' collection leaves cElements untouched. iType is passed through unchanged as the optional
        ' filter.
        For Each mConditionLine In Me
            mConditionLine.ElementsGet(cElements, iType)
        Next
    End Sub
#End Region

#Region "Query elements: Exchange the element"
    ''' <summary> Exchange one element detail for another one </summary>
    ''' <param name="iElementSource">element that should be replaced by another one</param>
    ''' <param name="iElementTarget">new element</param>
    ''' <param name="iCopyInfo">Copy information (see main method)</param>
    Public Sub ExchangeElementDetail(ByVal iElementSource As QDbElement, ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo)
        Dim mConditionLine As QDbConditionLine

        ' The exchange itself happens inside each line. This loop only makes sure that every line
        ' is visited, in collection order, with the same source, target and copy info.
        For Each mConditionLine In Me
            mConditionLine.ExchangeElementDetail(iElementSource, iElementTarget, iCopyInfo)
        Next
    End Sub
#End Region

End Class
