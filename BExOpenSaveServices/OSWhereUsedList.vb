' Holds where-used results: each OSWhereUsedEntry carries an object's type both as text and as
' BExObjectType, plus its key and text, all fixed at construction and exposed read-only.
' OSWhereUsedList keeps entries in insertion order and accepts either a ready entry or the four
' parts.
Imports dramevel.bi.et.common

Public Class OSWhereUsedEntry
    Private mObjTypeString As String
    Private mObjType As BExObjects.BExObjectType
    Private mObjKey As String
    Private mObjText As String

    ''' <summary>
    ''' Hidden so no entry can exist without its four values.
    ''' </summary>
    Private Sub New()
    End Sub

    Public Sub New(ByVal piObjTypeString As String, _
                    ByVal pObjType As BExObjects.BExObjectType, _
                    ByVal pObjKey As String, _
                    ByVal pObjText As String)
        mObjTypeString = piObjTypeString
        mObjType = pObjType
        mObjKey = pObjKey
        mObjText = pObjText
    End Sub

    Public ReadOnly Property ObjTypeString() As String
        Get
            Return mObjTypeString
        End Get
    End Property
    Public ReadOnly Property ObjType() As BExObjects.BExObjectType
        Get
            Return mObjType
        End Get
    End Property
    Public ReadOnly Property ObjKey() As String
        Get
            Return mObjKey
        End Get
    End Property
    Public ReadOnly Property ObjText() As String
        Get
            Return mObjText
        End Get
    End Property
End Class

Public Class OSWhereUsedList
    Inherits CollectionBase

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Builds the entry from its parts, so callers need not construct OSWhereUsedEntry themselves.
    ''' </summary>
    Public Sub Add(ByVal piObjTypeString As String, _
                    ByVal pObjType As BExObjects.BExObjectType, _
                    ByVal pObjKey As String, _
                    ByVal pObjText As String)
        Dim lNewEntry As OSWhereUsedEntry

        lNewEntry = New OSWhereUsedEntry(piObjTypeString, pObjType, pObjKey, pObjText)
        List.Add(lNewEntry)
    End Sub

    Public Sub Add(ByVal pNewEntry As OSWhereUsedEntry)
        List.Add(pNewEntry)
    End Sub

    ''' <summary>
    ''' Indexes are 1-based: Item(1) maps to the list's element 0, and 0 or Count + 1 throws from
    ''' the underlying list.
    ''' </summary>
    Default Public Property Item(ByVal pIndex As Integer) As OSWhereUsedEntry
        Get
            Return CType(List.Item(pIndex - 1), OSWhereUsedEntry)
        End Get
        Set(ByVal Value As OSWhereUsedEntry)
            List.Item(pIndex - 1) = Value
        End Set
    End Property
End Class
