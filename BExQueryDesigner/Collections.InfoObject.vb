' Typed collection of QDbInfoObject entries over QDcCollectionBase. It can be built with or
' without a display parent. Every member forwards to the base, which stores, finds and positions
' the entries. Add lets callers ask for duplicates, while Insert never does.
Imports System.Windows.Forms

Friend Class QDcInfoObject
    Inherits QDcCollectionBase

    '************************************************* Methods *************************************************

#Region "INIT, EXIT,..."
    Public Sub New(ByVal iDebugId As String)
        MyBase.New(iDebugId)
    End Sub

    ''' <summary>
    ''' The parent is handed to the base. No Init step follows, so this class sets no collection
    ''' flags.
    ''' </summary>
    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)
        MyBase.New(iCollectionParent, iDebugId)
    End Sub

#End Region

#Region "Add, Remove,..."
    ''' <summary>
    ''' Callers may opt in to duplicates; otherwise False goes to the base.
    ''' </summary>
    Public Overloads Function Add(ByVal iValue As QDbInfoObject, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Add = MyBase.Add(iValue, iWithDuplicates)
    End Function

    Public Overloads Sub Remove(ByVal iValue As QDbInfoObject)
        MyBase.Remove(iValue)
    End Sub


    Public Overloads Function Contains(ByVal iValue As QDbInfoObject) As Boolean
        Contains = MyBase.Contains(iValue)
    End Function


    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbInfoObject)
        ' Inserts always pass False for duplicates, whatever Add allows.
        Insert(iIndex, iValue, False)
    End Sub
#End Region

    '************************************************* Properties *************************************************

#Region "Access to collection entries"
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDbInfoObject
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As QDbInfoObject)
            MyBase.Item(iIndex) = Value
        End Set
    End Property


    Default Public Overloads Property Item(ByVal iKey As String) As QDbInfoObject
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As QDbInfoObject)
            MyBase.Item(iKey) = Value
        End Set
    End Property


    Public Overloads Property IndexOf(ByVal iValue As QDbInfoObject) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
#End Region

End Class
