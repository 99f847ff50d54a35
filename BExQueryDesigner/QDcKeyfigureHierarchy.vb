''' <summary>
''' Typed collection of QDbKeyfigureHierarchy tree nodes. Each member forwards to QDcCollectionBase
''' and only narrows the value type, so storage, key lookup and ordering all come from the base. Add
''' lets the caller choose the duplicates flag, defaulting to False, while Insert always passes
''' False, so only Add can ask the base for duplicates.
''' </summary>
Class QDcKeyfigureHierarchy
    Inherits QDcCollectionBase

#Region "Initialisation"
    '------------------------------------------------------------------------------------------------------------ external access
    Public Sub New(ByVal iDebugId As String)

        MyBase.New(iDebugId)

    End Sub

#End Region

#Region "Collection Methods"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Shadows Function Add(ByVal iValue As QDbKeyfigureHierarchy, Optional ByVal iWithDuplicates As Boolean = False) As Integer

        ' The optional flag defaults to False; callers pass True to ask the base for duplicates.
        Add = MyBase.Add(iValue, iWithDuplicates)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Shadows Sub Remove(ByVal iValue As QDbKeyfigureHierarchy)

        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Shadows Function Contains(ByVal iValue As QDbKeyfigureHierarchy) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function

    ' ---------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbKeyfigureHierarchy)

        ' Insert takes no duplicates argument and always passes False.
        MyBase.Insert(iIndex, iValue, False)

    End Sub

    ' ------------------------------------------------------------------------------------------------------------------- Item (1)
    Default Public Shadows Property Item(ByVal iIndex As Integer) As QDbKeyfigureHierarchy

        Get
            Return MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDbKeyfigureHierarchy)
            MyBase.Item(iIndex) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As QDbKeyfigureHierarchy

        Get
            ' Key lookup returns the base item typed as a hierarchy node.
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDbKeyfigureHierarchy)
            MyBase.Item(iKey) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As QDbKeyfigureHierarchy) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            ' The setter forwards the new index unchanged to the base.
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property

#End Region

End Class
