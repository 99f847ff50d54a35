' Typed wrapper over QDcCollectionBase for QDbCommandBase entries. Every add, remove, lookup,
' insert and index call goes straight to the base collection, which holds the entries and does the
' work. These overloads only narrow the parameter and return types to QDbCommandBase.
Imports dramevel.bi.et.common.appl

Friend Class QDcCommand
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
    End Sub
#End Region

#Region "Add, Remove,..."
    ''' <summary>
    ''' Unlike most sibling collections, callers can ask for duplicates here; otherwise False is
    ''' passed on to the base Add.
    ''' </summary>
    Public Overloads Function Add(ByVal iValue As QDbCommandBase, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Add = MyBase.Add(iValue, iWithDuplicates)
    End Function


    Public Overloads Sub Remove(ByVal iValue As QDbCommandBase)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbCommandBase) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbCommandBase)
        ' Goes to the base three-argument Insert with duplicates turned off.
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbCommandBase
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbCommandBase)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbCommandBase
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbCommandBase)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    ''' <summary>
    ''' Reading gives the entry's current position from the base; assigning hands a new index for
    ''' this entry to the base class.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDbCommandBase) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

End Class
