''' <summary>
''' Wraps SelCollectionBase in a strongly typed collection. Each member passes its arguments
''' unchanged to the matching base member and accepts or returns SelCollectionEntryTemplate, so
''' callers get compile-time typing. Entries can be reached through the default Item property,
''' either by integer position or by string key. IndexOf is a read-only property that takes a
''' parameter rather than a method. The constructor only passes the debug id on to the base class.
''' </summary>
Friend Class SelCollectionTemplate
    Inherits SelCollectionBase

#Region " New & Finalize "

    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
    End Sub

#End Region ' New & Finalize

#Region " IEnumerable Support "

#End Region ' IEnumerable Support

#Region " Public Methods "

    Public Overloads Function Add(ByVal iValue As SelCollectionEntryTemplate) As Integer
        Return MyBase.Add(iValue)
    End Function ' Add

    Public Overloads Sub Remove(ByVal iValue As SelCollectionEntryTemplate)
        MyBase.Remove(iValue)
    End Sub ' Remove

    Public Overloads Function Contains(ByVal iValue As SelCollectionEntryTemplate) As Boolean
        Return MyBase.Contains(iValue)
    End Function ' Contains

    Default Public Overloads Property Item(ByVal iIndex As Integer) As SelCollectionEntryTemplate
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal iValue As SelCollectionEntryTemplate)
            MyBase.Item(iIndex) = iValue
        End Set
    End Property

    Default Public Overloads Property Item(ByVal iKey As String) As SelCollectionEntryTemplate
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal iValue As SelCollectionEntryTemplate)
            MyBase.Item(iKey) = iValue
        End Set
    End Property

    Public Overloads ReadOnly Property IndexOf(ByVal iValue As SelCollectionEntryTemplate) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
    End Property

    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelCollectionEntryTemplate)
        MyBase.Insert(iIndex, iValue)
    End Sub

#End Region ' Public Methods

End Class
