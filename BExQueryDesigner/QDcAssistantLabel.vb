''' <summary>
''' Collection of QDuAssistantLabel entries. Every member casts to IQDCollectionEntry and hands
''' the work to QDcCollectionBase, so ordering, keys and duplicate rules come from the base
''' class.
''' </summary>
Friend Class QDcAssistantLabel
    Inherits QDcCollectionBase
    'Eigenen Namen default-Konstruktor verstecken (aus VB-Übersetzung entstanden)

    Public Event AfterInsert(ByVal iSource As Object, ByVal iAssistantLabel As QDuAssistantLabel)
    Protected Overridable Sub OnAfterInsert(ByVal iAssistantLabel As QDuAssistantLabel)
        RaiseEvent AfterInsert(Me, iAssistantLabel)
    End Sub
    ''' <summary>
    ''' Runs after each insert. The entry is cast to QDuAssistantLabel, so an entry of another
    ''' type inserted through the base interface throws InvalidCastException here.
    ''' </summary>
    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal iAssistantLabel As IQDCollectionEntry)
        ' AfterInsert subscribers run before the base class finishes its own insert handling.
        OnAfterInsert(CType(iAssistantLabel, QDuAssistantLabel))
        MyBase.OnInsertComplete(index, iAssistantLabel)
    End Sub
    Public Sub New(ByVal iDebugId As String)
        MyBase.new(iDebugId)
    End Sub
    'kopierter Konstruktor von Eltern-Klasse

    Public Function Add(ByVal iValue As QDuAssistantLabel, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(CType(iValue, IQDCollectionEntry), iWithDuplicates)
    End Function

    ''' <summary>
    ''' Removes the specified iValue from the collection
    ''' </summary>
    ''' <param name="iValue">Instance member to be removed</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByVal iValue As QDuAssistantLabel)
        MyBase.Remove(CType(iValue, IQDCollectionEntry))
    End Sub

    ''' <summary>
    ''' Test if the specified iValue exists within the collection
    ''' </summary>
    ''' <param name="iValue">An object with possible existance within the collection</param>
    ''' <returns>True if found, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function Contains(ByVal iValue As QDuAssistantLabel) As Boolean
        Return MyBase.Contains(CType(iValue, IQDCollectionEntry))
    End Function
    ''' <summary>
    ''' the Insert method inserts an object into a collection at the specified index position
    ''' </summary>
    ''' <param name="iIndex">specifies the position</param>
    ''' <param name="iValue">the instance member to be inserted</param>
    ''' <remarks></remarks>
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDuAssistantLabel)
        ' The cast selects the IQDCollectionEntry overload. Without it this call would resolve
        ' to this method again and recurse.
        Insert(iIndex, CType(iValue, IQDCollectionEntry))
    End Sub
    ''' <summary>
    ''' the item property is default and allows index based access to the
    ''' collection by specifying the array index
    ''' </summary>
    ''' <param name="iIndex">array index</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overloads Property Item(ByVal iIndex As Integer) As QDuAssistantLabel
        Get
            Return CType(MyBase.Item(iIndex), QDuAssistantLabel)
        End Get
        Set(ByVal Value As QDuAssistantLabel)
            MyBase.Item(iIndex) = CType(Value, IQDCollectionEntry)
        End Set
    End Property

    ''' <summary>
    ''' the item property is default and allows key based access to the
    ''' collection by specifying the key
    ''' </summary>
    ''' <param name="iKey">key</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Default Public Overloads Property Item(ByVal iKey As String) As QDuAssistantLabel
        Get
            Return CType(MyBase.Item(iKey), QDuAssistantLabel)
        End Get
        Set(ByVal Value As QDuAssistantLabel)
            MyBase.Item(iKey) = CType(Value, IQDCollectionEntry)
        End Set
    End Property
    ''' <summary>
    ''' IndexOf is a property with a setter; both the getter and the setter are forwarded to the
    ''' base class.
    ''' </summary>
    Public Overloads Property IndexOf(ByVal iValue As QDuAssistantLabel) As Integer
        Get
            Return MyBase.IndexOf(CType(iValue, IQDCollectionEntry))
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(CType(iValue, IQDCollectionEntry)) = Value
        End Set
    End Property
End Class
