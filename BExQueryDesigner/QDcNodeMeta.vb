''' <summary>
''' Typed collection of QDcElementMeta values that starts out bold. Each member forwards to
''' QDcCollectionBase and only narrows the value type, so storage and lookup come from the base. Add
''' and Insert both pass False for duplicates, so no entry point lets a caller ask for duplicate
''' entries.
''' </summary>
Class QDcNodeMeta
    Inherits QDcCollectionBase

    Public Sub New(ByVal iDebugId As String)

        MyBase.New(iDebugId)
        ' Bold is set once after the base constructor, so every instance starts with it on.
        Me.Bold = True

    End Sub

#Region "Collection Methods"
    ' ------------------------------------------------------------------------------------------------------------------------ Add
    Public Shadows Function Add(ByVal iValue As QDcElementMeta) As Integer

        ' Always False for duplicates, and no overload lets a caller choose otherwise.
        Add = MyBase.Add(iValue, False)

    End Function

    ' --------------------------------------------------------------------------------------------------------------------- Remove
    Public Shadows Sub Remove(ByVal iValue As QDcElementMeta)

        MyBase.Remove(iValue)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------- Contains
    Public Shadows Function Contains(ByVal iValue As QDcElementMeta) As Boolean

        Contains = MyBase.Contains(iValue)

    End Function
    ' --------------------------------------------------------------------------------------------------------------------- Insert
    Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDcElementMeta)

        MyBase.Insert(iIndex, iValue, False)

    End Sub

    ' Item (1) ----------------------------------------------------------------------------------------------------------------- 
    Default Public Shadows Property Item(ByVal iIndex As Integer) As QDcElementMeta

        Get
            ' Index and key lookups return the base items typed as QDcElementMeta.
            Return MyBase.Item(iIndex)
        End Get

        Set(ByVal Value As QDcElementMeta)
            MyBase.Item(iIndex) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- Item (2)
    Default Public Shadows Property Item(ByVal iKey As String) As QDcElementMeta

        Get
            Return MyBase.Item(iKey)
        End Get

        Set(ByVal Value As QDcElementMeta)
            MyBase.Item(iKey) = Value
        End Set

    End Property

    '-------------------------------------------------------------------------------------------------------------------- IndexOf
    Public Shadows Property IndexOf(ByVal iValue As QDcElementMeta) As Integer

        Get
            IndexOf = MyBase.IndexOf(iValue)
        End Get

        Set(ByVal Value As Integer)
            ' The setter forwards the new index unchanged.
            MyBase.IndexOf(iValue) = Value
        End Set

    End Property

#End Region

End Class
