' Typed collection of value template entries for properties, built on the shared collection base.
' Each member forwards to the base after a cast, so the base collection's rules for keys,
' duplicates and indexing apply unchanged. The nested entry type carries no data of its own.
Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If


''' <summary>
''' Collection of template objects for properties
''' </summary>
''' <remarks></remarks>
Friend Class QDcTemplate
    Inherits QDcCollectionBase

    ''' <summary>
    ''' Entry with no state: the Key getter returns the same empty string for every instance and the
    ''' setter discards its value.
    ''' </summary>
    Public Class QDbValueTemplate
        Implements IQDCollectionEntry

        Sub New()
        End Sub

        Public Property Key As String Implements IQDCollectionEntry.Key
            Get
                Return ""
            End Get
            Set(ByVal Value As String)
            End Set
        End Property

        ''' <summary>
        ''' Declared to satisfy the interfaces; nothing in this class raises either event.
        ''' </summary>
        Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

        Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

        ''' <summary>
        ''' Holds no resources, so disposal does nothing.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

    End Class

    Private Sub Init()
        ' Marks this collection as holding no query elements.
        IsContainingQueryElements = False
    End Sub

    Public Sub New(ByVal iDebugId As [String])
        MyBase.New(iDebugId)
        Init()
    End Sub

    ''' <summary>
    ''' Passes the duplicate flag through to the base, defaulting to False.
    ''' </summary>
    Public Shadows Function Add(ByVal iValue As QDbValueTemplate, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function
    Public Shadows Sub Remove(ByVal iValue As QDbValueTemplate)
        MyBase.Remove(iValue)
    End Sub
    Public Shadows Function Contains(ByVal iValue As QDbValueTemplate) As Boolean
        Return MyBase.Contains(iValue)
    End Function
    Public Shadows Sub Insert(ByVal iIndex As [Int32], ByVal iValue As QDbValueTemplate, Optional ByVal iWithDuplicates As Boolean = False)
        MyBase.Insert(iIndex, iValue, iWithDuplicates)
    End Sub
    Default Public Shadows Property Item(ByVal iIndex As [Int32]) As QDbValueTemplate
        Get
            ' DirectCast throws if the base holds an entry of another type at this position.
            Return DirectCast(MyBase.Item(iIndex), QDbValueTemplate)
        End Get
        Set(ByVal Value As QDbValueTemplate)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Shadows Property Item(ByVal iKey As [String]) As QDbValueTemplate
        Get
            Return DirectCast(MyBase.Item(iKey), QDbValueTemplate)
        End Get
        Set(ByVal Value As QDbValueTemplate)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    ''' <summary>
    ''' Both the getter and the setter forward to the base IndexOf property for the given entry.
    ''' </summary>
    Public Shadows Property IndexOf(ByVal iValue As QDbValueTemplate) As [Int32]
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Int32)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property
End Class
