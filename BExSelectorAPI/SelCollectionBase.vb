' Keeps keyed entries in the inherited CollectionBase list and, alongside it, a Hashtable from
' each entry's Key to the entry, so entries can be found by position and by key. Each adding path
' checks the key, registers it in the hashtable, stores the entry in the list and subscribes to
' the entry's KeyChanged and IsDisposing events. Each removing path undoes those steps in the same
' way. The event handlers keep the hashtable in step when an entry's key changes and drop an entry
' that announces its disposal. Typed collections derive from it and forward to these members, and
' Dispose and Clone carry the same bookkeeping into teardown and copying.
Option Explicit On 

Imports System.Collections

'************************************************************************************
'Implementation Class
' "Abstract" class to assist implementation of other collection classes
'************************************************************************************
Public Class SelCollectionBase

  Inherits System.Collections.CollectionBase
  Implements IDisposable, ICloneable

  '/******************* Debug Support *****************/
  Private Shared mInstanceCounter As Int32 'static var
  Protected pDebugId As String
  Protected pInstanceNumber As Int32
  Protected pInitCounter As Int32
  '/*****************************************************/

  Private Sub Init(ByVal iDebugId As String)
    pDebugId = iDebugId

    mInstanceCounter += 1
    pInstanceNumber = mInstanceCounter
  End Sub

  Public Sub New(ByVal iDebugId As String)
    MyBase.New()
    Init(iDebugId)
  End Sub

  ''' <summary>
  ''' When True, a duplicate key makes Add, Insert and the Item setters skip the entry silently;
  ''' when False they throw ArgumentException.
  ''' </summary>
  Protected mNoErrorOnDuplicateKey As Boolean = False

  ''' <summary>
  ''' Maps each entry's Key to the entry; every add and remove updates it together with the
  ''' inherited list, so both hold the same entries.
  ''' </summary>
  Protected pHashtable As New Hashtable

  Protected Sub RemoveEventHandlers()
  End Sub

  ''' <summary>
  ''' Adds only when the key is new; the hashtable is filled before the list, and the result is the
  ''' position the inherited list assigns.
  ''' </summary>
  Public Overridable Overloads Function Add(ByVal iEntry As ISelCollectionEntry) As Integer
    If CheckDuplicateKey(iEntry) Then
      pHashtable.Add(iEntry.Key, iEntry)
      AddHandlers(iEntry)
      Return MyBase.List.Add(iEntry)
    End If
  End Function

  Public Overridable Overloads Function Add(ByVal iEntry As ISelCollectionEntry,
                                            ByVal iWithDuplicates As Boolean) As Integer
    ' With iWithDuplicates True an existing key is not an error: nothing is added, and the
    ' position of the entry already holding that key is returned.
    If iWithDuplicates AndAlso Me.Contains(iEntry.Key) Then
      Return Me.IndexOf(iEntry.Key)
    End If
    Return Add(iEntry)
  End Function

  Public Overridable Overloads Sub AddRange(ByVal iEntries As SelCollectionBase, ByVal iWithDuplicates As Boolean)
    Dim entry As ISelCollectionEntry
    For Each entry In iEntries
      Add(entry, iWithDuplicates)
    Next
  End Sub


  Public Overridable Overloads Sub AddRange(ByVal iEntries As SelCollectionBase)
    AddRange(iEntries, False)
  End Sub


  Public Sub CopyTo(ByVal cArray As Array, ByVal iIndex As Integer)
    MyBase.List.CopyTo(cArray, iIndex)
  End Sub

  ''' <summary>
  ''' Matches by key, not by reference, so another entry object with the same key counts as
  ''' contained.
  ''' </summary>
  Public Overridable Overloads Function Contains(ByVal iEntry As ISelCollectionEntry) As Boolean
    Return pHashtable.ContainsKey(iEntry.Key)
  End Function

  Public Overloads Function Contains(ByVal iKey As String) As Boolean
    Return pHashtable.ContainsKey(iKey)
  End Function

  Public Overloads Property IndexOf(ByVal iEntry As ISelCollectionEntry) As Integer
    Get
      Return MyBase.List.IndexOf(iEntry)
    End Get
    Set(ByVal Value As Integer)
      ' Moves the entry: with list A, B, C, setting A to 2 removes A, leaving a count of 2, so A
      ' is appended, giving B, C, A; setting C to 0 gives C, A, B. An entry not in the list or
      ' already at Value is left alone, and the hashtable needs no change.
      Dim OldIndex As Integer = MyBase.List.IndexOf(iEntry)
      If (OldIndex <> Value) AndAlso (OldIndex >= 0) Then
        MyBase.List.RemoveAt(OldIndex)
        If (Value >= MyBase.List.Count) Then
          'behaves like CollectionBase --> append at end, if value
          'is bigger than the length of the list
          MyBase.List.Add(iEntry)
        Else
          MyBase.List.Insert(Value, iEntry)
        End If
      End If
    End Set
  End Property

  Public Overloads ReadOnly Property IndexOf(ByVal iKey As String) As Integer
    Get
      ' An unknown key gives Nothing from the hashtable, so the list search finds no match.
      Return IndexOf(CType(pHashtable(iKey), ISelCollectionEntry))
    End Get
  End Property

  Public Overridable Overloads Sub Insert(ByVal iIndex As Integer, ByVal iEntry As ISelCollectionEntry)
    ' CheckListCount accepts an index up to the count: with 3 entries, index 3 appends and index 4
    ' throws.
    If CheckDuplicateKey(iEntry) AndAlso CheckListCount(iIndex) Then
      pHashtable.Add(iEntry.Key, iEntry)
      MyBase.List.Insert(iIndex, iEntry)
      AddHandlers(iEntry)
    End If
  End Sub

  Public Overridable Overloads Property Item(ByVal iIndex As Integer) As ISelCollectionEntry
    Get
      Return CType(MyBase.List(iIndex), ISelCollectionEntry)
    End Get
    Set(ByVal Value As ISelCollectionEntry)
      If CheckListCount(iIndex) Then
        Dim oldEntry As ISelCollectionEntry = CType(MyBase.List(iIndex), ISelCollectionEntry)
        ' The old key must be registered, and the new entry must keep that key or bring an unused
        ' one; the old key is removed before the new one is added so that a same-key replacement
        ' does not collide.
        If (Value IsNot oldEntry) AndAlso CheckExistingKey(oldEntry) AndAlso
           (Equals(Value.Key, oldEntry.Key) OrElse CheckDuplicateKey(Value)) Then
          RemoveHandlers(oldEntry)
          pHashtable.Remove(oldEntry.Key)
          pHashtable.Add(Value.Key, Value)
          MyBase.List(iIndex) = Value
          AddHandlers(Value)
        End If
      End If
    End Set
  End Property

  Public Overridable Overloads Property Item(ByVal iKey As String) As ISelCollectionEntry
    Get
      If pHashtable.Contains(iKey) Then
        Return CType(pHashtable(iKey), ISelCollectionEntry)
      End If
    End Get
    Set(ByVal Value As ISelCollectionEntry)
      Dim oldEntry As ISelCollectionEntry
      If pHashtable.Contains(iKey) Then
        oldEntry = CType(pHashtable(iKey), ISelCollectionEntry)
      End If
      If Value IsNot oldEntry Then
        ' Finds the current entry's position and delegates to the index setter, so the same key
        ' checks and handler swap apply.
        Item(MyBase.List.IndexOf(oldEntry)) = Value
      End If
    End Set
  End Property

  Public Overloads Sub Remove(ByVal iIndex As Integer)
    If CheckListCount(iIndex) Then
      Dim oldEntry As ISelCollectionEntry = CType(MyBase.List(iIndex), ISelCollectionEntry)
      If CheckExistingKey(oldEntry) Then
        RemoveHandlers(oldEntry)
        pHashtable.Remove(oldEntry.Key)
        MyBase.List.RemoveAt(iIndex)
      End If
    End If
  End Sub

  Public Overloads Sub Remove(ByVal iKey As String)
    Remove(CType(pHashtable(iKey), ISelCollectionEntry))
  End Sub

  Public Overridable Overloads Sub Remove(ByVal iEntry As ISelCollectionEntry)
    ' Throws ArgumentException when the entry's key is not registered; List.Remove then drops the
    ' first list item equal to the entry.
    If CheckExistingKey(iEntry) Then
      RemoveHandlers(iEntry)
      pHashtable.Remove(iEntry.Key)
      MyBase.List.Remove(iEntry)
    End If
  End Sub

  ''' <summary>
  ''' Detaches this collection from each entry's events before emptying both stores, so the entries
  ''' no longer call back into it.
  ''' </summary>
  Public Shadows Sub Clear()
    Dim entry As ISelCollectionEntry
    For Each entry In MyBase.List
      RemoveHandlers(entry)
    Next
    pHashtable.Clear()
    MyBase.List.Clear()
  End Sub

  '*************************************************************************************
  '*         UTILITY FUNCTIONS
  '*************************************************************************************
  Private Sub KeyChangedHandler(ByVal iSender As ISelCollectionEntry,
                    ByVal iEventArgs As SelKeyChangedEventArgs)
    ' Re-keys the stored entry when its key changes. The new key is added before the old one is
    ' removed, so if the new key is already used, Hashtable.Add throws and the old mapping stays.
    If pHashtable.ContainsKey(iEventArgs.OldKey) AndAlso Not Equals(iEventArgs.OldKey, iEventArgs.NewKey) Then
      pHashtable.Add(iEventArgs.NewKey, iSender)
      pHashtable.Remove(iEventArgs.OldKey)
    End If
  End Sub

  Private Sub IsDisposingHandler(ByVal iSender As ISelCollectionEntry,
                                 ByVal iEventArgs As System.EventArgs)
    ' An entry that announces disposal is removed, which also detaches these handlers from it.
    Remove(iSender)
  End Sub

  Private Sub AddHandlers(ByVal iEntry As ISelCollectionEntry)
    AddHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
    AddHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
  End Sub

  Private Sub RemoveHandlers(ByVal iEntry As ISelCollectionEntry)
    RemoveHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
    RemoveHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
  End Sub

  ''' <summary>
  ''' Returns True or throws, never False, so it works as a guard inside AndAlso chains.
  ''' </summary>
  Private Function CheckExistingKey(ByVal iEntry As ISelCollectionEntry) As Boolean
    If Not pHashtable.Contains(iEntry.Key) Then
      Throw New ArgumentException(
          "Key " & iEntry.Key & " is not contained in the collection", "iEntry.Key")
    End If
    Return True
  End Function

  Private Function CheckDuplicateKey(ByVal iEntry As ISelCollectionEntry) As Boolean
    If pHashtable.Contains(iEntry.Key) Then
      If mNoErrorOnDuplicateKey Then
        Return False
      End If
      Throw New ArgumentException(
          "Key " & iEntry.Key & " is already contained in the collection", "iEntry.Key")
    End If
    Return True
  End Function

  Private Function CheckListCount(ByVal iIndex As Integer) As Boolean
    If MyBase.List.Count < iIndex Then
      Throw New ArgumentOutOfRangeException(
          "iIndex", "Index " & iIndex.ToString() &
          " is too big for collection, current count is " & MyBase.List.Count.ToString())
    End If
    Return True
  End Function

  Private Sub CheckSanity()
    Dim entry As ISelCollectionEntry
    For Each entry In MyBase.List
    Next
    Dim dictEnumer As Collections.IDictionaryEnumerator
    Dim dictEntry As Collections.DictionaryEntry
    dictEnumer = pHashtable.GetEnumerator()
    Do While (dictEnumer.MoveNext())
      dictEntry = CType(dictEnumer.Current, Collections.DictionaryEntry)
    Loop
  End Sub


#Region " IDisposable Support "
  ' Do not change or add Overridable to these methods.
  ' Put cleanup code in Dispose(ByVal disposing As Boolean).
  Public Overloads Sub Dispose() Implements IDisposable.Dispose
    ' Disposing clears the collection, which detaches the handlers from every entry; the entries
    ' themselves are not disposed here.
    Dispose(True)
    GC.SuppressFinalize(Me)
  End Sub

  Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      Me.Clear()
    End If
  End Sub

#End Region

  Public Overridable Function Clone() As Object Implements ICloneable.Clone
    ' MemberwiseClone is shallow; the clone then gets a list and a hashtable of its own holding
    ' the same entries, and watches them as the original does, so adding, removing or disposing
    ' on the one leaves the other alone.
    Dim lClone As SelCollectionBase = CType(MyBase.MemberwiseClone(), SelCollectionBase)
    ' The private ArrayList behind CollectionBase is found by its field type and replaced on the
    ' clone with a copy of the current entries.
    For Each lField As Reflection.FieldInfo In GetType(CollectionBase).GetFields(Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
      If lField.FieldType Is GetType(ArrayList) Then lField.SetValue(lClone, New ArrayList(InnerList))
    Next
    lClone.pHashtable = CType(pHashtable.Clone(), Hashtable)
    For Each lEntry As ISelCollectionEntry In InnerList
      lClone.AddHandlers(lEntry)
    Next
    lClone.RemoveEventHandlers()
    Return lClone
  End Function
End Class ' SelCollectionBase
