Imports System.Collections

''' <summary>
''' List of selection values indexed twice: by position in the CollectionBase list and by
''' InternalValue in pHashTable. Only Add and Remove update both. The inherited Clear and RemoveAt
''' change the list alone.
''' </summary>
Friend Class SelStructureMemberValues
    Inherits System.Collections.CollectionBase
    Implements dramevel.bi.et.selector.api.ISelSelectionValues

    Private pHashTable As Hashtable


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Constructor
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Friend Sub New()
        pHashTable = New Hashtable
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     Adds a selection value with InternalValue as key
    ''' </desc>
    ''' 
    ''' <param name="iSelectionValue">selection value to be added</param>
    '''--------------------------------------------------------------------------------
    Public Sub Add(ByVal iSelectionValue As dramevel.bi.et.selector.api.ISelSelectionValue) Implements dramevel.bi.et.selector.api.ISelSelectionValues.Add
        ' The hashtable is written first, so a duplicate or Nothing InternalValue throws before
        ' the list is touched and both stay in step. InternalValue must not change after Add, or
        ' the key lookup goes stale.
        pHashTable.Add(iSelectionValue.InternalValue, iSelectionValue)
        List.Add(iSelectionValue)
    End Sub


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns true if a selection value with the key iKey exists (the key has to be
    '''     the InternalValue)
    ''' </desc>
    ''' 
    ''' <param name="iKey">key value</param>
    ''' <returns>boolean, if found</returns>
    '''--------------------------------------------------------------------------------
    Public Function Contains(ByVal iKey As String) As Boolean Implements dramevel.bi.et.selector.api.ISelSelectionValues.Contains
        ' Uses the hashtable's key equality, which for strings is case-sensitive. A Nothing key
        ' throws ArgumentNullException.
        Return pHashTable.Contains(iKey)
    End Function


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the count
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property Count() As Integer Implements dramevel.bi.et.selector.api.ISelSelectionValues.Count
        Get
            ' Counts the list. It matches the hashtable only while both were changed through Add
            ' and Remove.
            Return MyBase.Count
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     creates a new selection values object
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public Function CreateSelectionValues() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelSelectionValues.CreateSelectionValues
        ' Returns a new, empty collection; nothing is copied from this one.
        Return New SelStructureMemberValues
    End Function


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the Selection value by index
    ''' </desc>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property Item(ByVal iIndex As Integer) As dramevel.bi.et.selector.api.ISelSelectionValue Implements dramevel.bi.et.selector.api.ISelSelectionValues.Item
        Get
            ' An index outside 0 to Count - 1 throws ArgumentOutOfRangeException.
            Return List.Item(iIndex)
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     returns the selection value object with the InternalValue key iKey
    ''' </desc>
    ''' 
    ''' <param name="iKey">Internal Value key</param>
    '''--------------------------------------------------------------------------------
    Public ReadOnly Property Item(ByVal iKey As String) As dramevel.bi.et.selector.api.ISelSelectionValue Implements dramevel.bi.et.selector.api.ISelSelectionValues.Item
        Get
            ' An unknown key returns Nothing rather than throwing.
            Return pHashTable.Item(iKey)
        End Get
    End Property


    ''' --------------------------------------------------------------------------------
    ''' <desc>
    '''     removes a selection value
    ''' </desc>
    ''' 
    ''' <param name="iSelectionValue">selection value to be removed</param>
    '''--------------------------------------------------------------------------------
    Public Sub Remove(ByVal iSelectionValue As dramevel.bi.et.selector.api.ISelSelectionValue) Implements dramevel.bi.et.selector.api.ISelSelectionValues.Remove
        ' The hashtable entry is removed by key, the list entry by equality with the given object.
        pHashTable.Remove(iSelectionValue.InternalValue)
        List.Remove(iSelectionValue)
    End Sub

End Class
