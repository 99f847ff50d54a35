''' <summary>
''' Typed collection of QDbFormulaOperator entries over QDcCollectionBase, with no state of its own.
''' Every member passes straight to the base, which stores and orders the entries. Add and Insert
''' always pass False for duplicates, and both indexers return the base entry typed as a formula
''' operator.
''' </summary>
Friend Class QDcFormulaOperator
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbFormulaOperator) As Integer
        ' There is no option to allow duplicates here, unlike the collections whose Add takes
        ' iWithDuplicates.
        Add = MyBase.Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbFormulaOperator)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbFormulaOperator) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbFormulaOperator)
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbFormulaOperator
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbFormulaOperator)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbFormulaOperator
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbFormulaOperator)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    ''' <summary>
    ''' Reading returns the entry's current position; assigning hands a new index for this entry to
    ''' the base.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDbFormulaOperator) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

End Class
