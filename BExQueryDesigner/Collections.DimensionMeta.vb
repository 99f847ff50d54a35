' Collection of QDbDimensionMeta entries built on QDcCollectionBase. It marks itself Bold at
' construction, whether or not it is given a display parent. Its typed members delegate to the
' base, which stores the entries, and adding and inserting pass False for duplicates. The
' constructor that takes an IQDDisplayable hands that parent to the base.
Imports System.Windows.Forms

Friend Class QDcDimensionMeta
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Private Sub Init()
        ' Bold is a base-class setting for the whole collection. Both constructors call Init, so
        ' it holds for every instance.
        Bold = True
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
        Init()
    End Sub


    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)
        MyBase.New(iCollectionParent, iDebugId)
        Init()
    End Sub
#End Region

#Region "Add, Remove,..."
    Public Overloads Function Add(ByVal iValue As QDbDimensionMeta) As Integer
        ' Duplicates are never requested on this path.
        Return Add(iValue, False)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbDimensionMeta)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbValue) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbValue)
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbDimensionMeta
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbDimensionMeta)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbDimensionMeta
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbDimensionMeta)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    ''' <summary>
    ''' The getter reports the entry's position; the setter passes a new position for this entry on
    ''' to the base.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDbDimensionMeta) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

End Class
