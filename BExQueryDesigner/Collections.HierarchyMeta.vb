''' <summary>
''' Typed collection of QDbHierarchyMeta entries over QDcCollectionBase, with no state or behaviour
''' of its own. Each member narrows the type and forwards to the base, which stores, finds and
''' positions the entries. Adding and inserting never allow duplicates.
''' </summary>
Friend Class QDcHierarchyMeta
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbHierarchyMeta) As Integer
        ' Always passes False for duplicates to the base.
        Add = MyBase.Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbHierarchyMeta)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbHierarchyMeta) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbHierarchyMeta)
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbHierarchyMeta
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbHierarchyMeta)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbHierarchyMeta
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbHierarchyMeta)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter reports the entry's position; assigning passes a new index for this entry to the
    ''' base.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDbHierarchyMeta) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

End Class
