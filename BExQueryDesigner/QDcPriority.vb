' Makes QDcCollectionBase usable as a list of QDbPriority entries by index or by string key. Each
' member passes its arguments straight to the base list, so ordering, key lookup and duplicate
' handling all come from the base.
Imports dramevel.bi.et.common.appl

''' <summary>
''' Typed list of QDbPriority entries. The members narrow the type and forward to QDcCollectionBase.
''' </summary>
Class QDcPriority
    Inherits QDcCollectionBase

    ''' <summary>
    ''' Only the base constructor runs here, so IsContainingQueryElements keeps the value the base
    ''' gives it.
    ''' </summary>
    Public Sub New(ByVal iDebugId As String)

        MyBase.New(iDebugId)

    End Sub

    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Shadows Function Add(ByVal iValue As QDbPriority, Optional ByVal iWithDuplicates As Boolean = False) As Integer

        ' Add lets the caller allow duplicates, off by default, while Insert never allows them.
        Add = MyBase.Add(iValue, iWithDuplicates)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Overloads Sub Remove(ByVal iValue As QDbPriority)

        ' Declared Overloads rather than Shadows, so the base Remove overloads stay callable
        ' beside this typed one.
        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Overloads Function Contains(ByVal iValue As QDbPriority) As Boolean

        ' Overloads here keeps the base Contains overloads visible, such as lookups by other
        ' argument types.
        Contains = MyBase.Contains(iValue)

    End Function

    ' ---------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbPriority)

        ' Duplicates are always refused here, and the index is passed to the base unchecked.
        MyBase.Insert(iIndex, iValue, False)

    End Sub

    ' ------------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Shadows Property Item(ByVal iIndex As Integer) As QDbPriority

        Get
            ' Assigning to the property name gives the same result as Return.
            Item = MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDbPriority)
            MyBase.Item(iIndex) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As QDbPriority

        Get
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDbPriority)
            MyBase.Item(iKey) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As QDbPriority) As Integer

        Get
            ' What assigning an index does, and what an absent entry returns, is left entirely to
            ' the base IndexOf property.
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property

End Class
