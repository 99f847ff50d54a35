Option Strict Off

''' <summary>
''' Keeps an ordered list and a key-to-entry table in step. Each held entry is in both and has
''' its KeyChanged and IsDisposing events wired to this collection.
''' </summary>
Public Class BExCWCollectionBase
	Inherits CollectionBase
	Implements IDisposable
	Implements ICloneable

	''' <summary>
	'''   Used to set a counter to generate DebugIDs automatically
	''' </summary>
	Private Shared mInstanceCounter As Integer

	''' <summary>
	'''   Permitted duplicate keys
	''' </summary>
	Protected mNoErrorOnDuplicateKey As Boolean = False


	' To compare if name is unique. This is the reason.

	Protected pHashtable As New Hashtable

	''' <summary>
	'''   A name or summary of what is contained in the collection and what it is orientated to.
	'''   Used for debugging, e.g. outputs.
	''' </summary>
	Protected pDebugId As String

	''' <summary>
	'''   An id information which instance this object is (similar to hash code) as read only.
	'''   Used for debugging, e.g. outputs.
	''' </summary>
	Protected pInstanceNumber As Integer

	''' <summary>   Used to count down initialization process within inheriting constructors. </summary>
	Protected pInitCounter As Integer

	''' <summary>
	'''   Function initializes some variables that must be set for all instances of objects in this collection.
	''' </summary>
	''' <param name="iDebugId">The DebugID</param>
	Private Sub Init(ByVal iDebugId As String)
		pDebugId = iDebugId
		' The counter is shared by all collections and only numbers instances for debugging.
		mInstanceCounter = mInstanceCounter + 1
		pInstanceNumber = mInstanceCounter
	End Sub

	''' <summary>   Creates a new instance of this collection-class </summary>
	''' <param name="iDebugId">Can be used to store an ID which makes the instance identifyable for debug purposes</param>
	Public Sub New(ByVal iDebugId As String)
		Init(iDebugId)
	End Sub

	Protected Sub RemoveEventHandlers()
	End Sub

	'When adding defined objects (not abstract) thus type object is fixed to like in the case of BExCWAttributes -> BExCWAttribute as parameter
	''' <summary>   Add's a value to the collection, key is valued using value.key. </summary>
	''' <param name="iEntry">Value to add</param>
	''' <returns>The index assigned to the new element</returns>
	Public Overridable Function Add(ByVal iEntry As IBExCWCollectionEntry) As Integer
		' A duplicate key throws ArgumentException. If mNoErrorOnDuplicateKey is set, nothing
		' is added and the function returns 0, the default Integer value.
		If CheckDuplicateKey(iEntry) Then
			' The table is updated before the list, so a key that Hashtable rejects (for
			' example Nothing) leaves the list unchanged.
			pHashtable.Add(iEntry.Key, iEntry)
			AddHandlers(iEntry)
			Return MyBase.List.Add(iEntry)
		End If
	End Function

	''' <summary>   Adds a value of a given key to the collection and returns its index. </summary>
	''' <param name="iEntry">the tuple to be added</param>
	''' <param name="iWithDuplicates">true = ignore duplicates, return existing index 
	'''                              false = throw error in duplicate case</param>
	''' <returns>the index of the tuple</returns>
	''' <remarks>   This method is an extension of the <see cref="Add(IBExCWCollectionEntry)"></see> method,
	'''             thus it allows for duplicate keys.</remarks>
	Public Overridable Function Add(ByVal iEntry As IBExCWCollectionEntry, _
		  ByVal iWithDuplicates As Boolean) As Integer
		' The existing entry is kept and its index returned. The new entry is not stored.
		If iWithDuplicates AndAlso Contains(iEntry.Key) Then
			Return IndexOf(iEntry.Key)
		Else
			Return Add(iEntry)
		End If
	End Function


	''' <summary>   Adds a range of values to the collection </summary>
	''' <param name="iEntries">Range of values to add</param>
	''' <param name="iWithDuplicates">true = skip duplicate keys
	'''                              false = throw error on duplicate key</param>
	Public Overridable Sub AddRange(ByVal iEntries As BExCWCollectionBase, ByVal iWithDuplicates As Boolean)
		Dim lEntry As IBExCWCollectionEntry
		' Enumerates in list order. Each element must implement IBExCWCollectionEntry or the
		' loop throws InvalidCastException.
		For Each lEntry In iEntries
			Add(lEntry, iWithDuplicates)
		Next
	End Sub

	''' <summary>   Adds a range of values to the collection </summary>
	''' <param name="iEntries">Range of values to add</param>
	Public Overridable Sub AddRange(ByVal iEntries As BExCWCollectionBase)
		AddRange(iEntries, False)
	End Sub

	Public Sub CopyTo(ByVal cArray As Array, _
		  ByVal iIndex As Integer)
		CType(MyBase.List, ICollection).CopyTo(cArray, iIndex)
	End Sub

	''' <summary>   Checks if a value with a given key is contained in the collection </summary>
	''' <param name="iEntry">Value to check existance</param>
	Public Overridable Overloads Function Contains(ByVal iEntry As IBExCWCollectionEntry) As Boolean
		Return pHashtable.ContainsKey(iEntry.Key)
	End Function

	''' <summary>   Checks if a value with a given key is contained in the collection </summary>
	''' <param name="iKey">Value to check existance</param>
	Public Overloads Function Contains(ByVal iKey As String) As Boolean
		Return pHashtable.ContainsKey(iKey)
	End Function

	''' <summary>   returns the index of a value in the collection </summary>
	''' <param name="iEntry">Value whose index is requested</param>
	''' <returns>index</returns>
	Default Public Overloads Property IndexOf(ByVal iEntry As IBExCWCollectionEntry) As Integer
		Get
			Return MyBase.List.IndexOf(iEntry)
		End Get
		'   Changes an item's position in the collection;
		'   Value is the new position
		Set(ByVal Value As Integer)
			Dim lOldIndex As Integer = MyBase.List.IndexOf(iEntry)
			'   only change position if it is in the list
			If (lOldIndex <> Value) AndAlso (lOldIndex >= 0) Then
				MyBase.List.RemoveAt(lOldIndex)
				If (Value >= MyBase.List.Count) Then
					MyBase.List.Add(iEntry)
				Else
					MyBase.List.Insert(Value, iEntry)
				End If
			End If
		End Set
	End Property

	''' <summary>   returns the index of a value in the collection </summary>
	''' <param name="iKey">the key of the value whose index is requested</param>
	''' <returns>index</returns>
	Default Public Overloads ReadOnly Property IndexOf(ByVal iKey As String) As Integer
		Get
			' For an unknown key the table yields Nothing, and the list returns -1 for it.
			Return IndexOf(CType(pHashtable(iKey), IBExCWCollectionEntry))
		End Get
	End Property

	''' <summary>   Inserts a value into the collection before a given index </summary>
	''' <param name="iIndex">Index to insert before</param>
	''' <param name="iEntry">Value to insert</param>
	Public Overridable Sub Insert(ByVal iIndex As Integer, ByVal iEntry As IBExCWCollectionEntry)
		' An index equal to Count is accepted and appends at the end.
		If CheckDuplicateKey(iEntry) AndAlso CheckListCount(iIndex) Then
			pHashtable.Add(iEntry.Key, iEntry)
			MyBase.List.Insert(iIndex, iEntry)
			AddHandlers(iEntry)
		End If
	End Sub

	''' <summary>   Returns the value at a given index </summary>
	''' <param name="iIndex">Index of the value to be returned</param>
	Public Overridable Property Item(ByVal iIndex As Integer) As IBExCWCollectionEntry
		Get
			Return CType(MyBase.List.Item(iIndex), IBExCWCollectionEntry)
		End Get
		Set(ByVal iValue As IBExCWCollectionEntry)
			' Assigning the same instance does nothing. The old entry's key must be in the
			' table or ArgumentException is thrown.
			If CheckListCount(iIndex) Then
				' Den aktuellen Wert prüfen
				Dim lOldValue As IBExCWCollectionEntry = CType(MyBase.List.Item(iIndex), IBExCWCollectionEntry)
				' ist der neue Wert anders als der alte und ist der alte, alte key in der Hashtable enthalten?
				If (Not iValue Is lOldValue) AndAlso CheckExistingKey(lOldValue) Then
					If Not Object.Equals(iValue.Key, lOldValue.Key) AndAlso pHashtable.ContainsKey(iValue.Key) Then
						Throw New ArgumentException("Key " & iValue.Key & _
							  " is already contained in the collection", "iValue.Key")
					End If
					' Entfernen der Handler
					RemoveHandlers(lOldValue)
					pHashtable.Remove(lOldValue.Key)
					' den neuen Eintrag zufügen
					pHashtable.Add(iValue.Key, iValue)
					' Update list:
					MyBase.List.Item(iIndex) = iValue
					' Aufügen der Handler
					AddHandlers(iValue)
				End If
			End If
		End Set
	End Property


	''' <summary>Returns the value with a given key</summary>
	''' <param name="iKey">Key of the value to be returned</param>
	Public Overridable Property Item(ByVal iKey As String) As IBExCWCollectionEntry
		Get
			Dim lValue As IBExCWCollectionEntry
			' An unknown key gives Nothing rather than an exception.
			If pHashtable.Contains(iKey) Then
				lValue = CType(pHashtable.Item(iKey), IBExCWCollectionEntry)
			Else
				lValue = Nothing
			End If
			Return lValue
		End Get
		Set(ByVal iValue As IBExCWCollectionEntry)
			Dim lValue As IBExCWCollectionEntry
			If pHashtable.Contains(iKey) Then
				lValue = CType(pHashtable.Item(iKey), IBExCWCollectionEntry)
			Else
				lValue = Nothing
			End If
			' Delegates to the index setter so that the key table and handlers are updated
			' with the list.
			If iValue IsNot lValue Then
				Item(MyBase.List.IndexOf(lValue)) = iValue
			End If
		End Set
	End Property

	''' <summary>   Removes a value from the collection using the index </summary>
	''' <param name="iIndex">Index of the value to be removed</param>
	Public Sub Remove(ByVal iIndex As Integer)
		If CheckListCount(iIndex) Then
			Dim lValue As IBExCWCollectionEntry = CType(MyBase.List.Item(iIndex), IBExCWCollectionEntry)
			If CheckExistingKey(lValue) Then
				RemoveHandlers(lValue)
				pHashtable.Remove(lValue.Key)
				MyBase.List.RemoveAt(iIndex)
			End If
		End If
	End Sub

	''' <summary>   Removes a value from the collection using its key </summary>
	''' <param name="iKey">Key of the value to be removed</param>
	Public Sub Remove(ByVal iKey As String)
		Remove(CType(pHashtable(iKey), IBExCWCollectionEntry))
	End Sub

	''' <summary>   Removes a value from the collection </summary>
	''' <param name="iEntry">Value to be removed</param>
	Public Overridable Sub Remove(ByVal iEntry As IBExCWCollectionEntry)
		' Removing an entry whose key is not in the table throws ArgumentException.
		If (CheckExistingKey(iEntry)) Then
			RemoveHandlers(iEntry)
			pHashtable.Remove(iEntry.Key)
			MyBase.List.Remove(iEntry)
		End If
	End Sub

	''' <summary>   Clears all values in the collection </summary>
	Public Sub Clear()
		Dim lEntry As IBExCWCollectionEntry
		' Detaching first means cleared entries no longer notify this collection about key
		' changes or disposal.
		For Each lEntry In MyBase.List
			RemoveHandlers(lEntry)
		Next
		pHashtable.Clear()
		MyBase.List.Clear()
	End Sub


	''' <summary>
	''' Moves an entry to its new key when it is renamed; the list position stays the same. Keys
	''' not held by this collection are ignored.
	''' </summary>
	Private Sub KeyChangedHandler( _
		  ByVal iSender As IBExCWCollectionEntry, _
		  ByVal iEventArgs As BExCWKeyChangedEventArgs)
		If pHashtable.ContainsKey(iEventArgs.OldKey) Then
			If Not Object.Equals(iEventArgs.OldKey, iEventArgs.NewKey) AndAlso pHashtable.ContainsKey(iEventArgs.NewKey) Then
				Throw New ArgumentException("Key " & iEventArgs.NewKey & _
					  " is already contained in the collection", "iEventArgs.NewKey")
			End If
			pHashtable.Remove(iEventArgs.OldKey)
			pHashtable.Add(iEventArgs.NewKey, iSender)
		End If
	End Sub

	''' <summary>
	''' An entry that is being disposed takes itself out of the collection.
	''' </summary>
	Private Sub IsDisposingHandler(ByVal iSender As IBExCWCollectionEntry, ByVal iEventArgs As EventArgs)
		Remove(iSender)
	End Sub

	Private Sub AddHandlers(ByVal iEntry As IBExCWCollectionEntry)
		AddHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
		AddHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
	End Sub

	Private Sub RemoveHandlers(ByVal iEntry As IBExCWCollectionEntry)
		' AddressOf on the same method of the same instance matches the delegate added in
		' AddHandlers, so the subscription is really removed.
		RemoveHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
		RemoveHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
	End Sub

	''' <summary>
	''' Never returns False; a missing key always throws.
	''' </summary>
	Private Function CheckExistingKey(ByVal iEntry As IBExCWCollectionEntry) As Boolean
		If pHashtable.Contains(iEntry.Key) Then
			Return True
		Else
			Throw New ArgumentException("Key " & iEntry.Key _
				  & " is not contained in the collection", "iEntry.Key")
		End If
	End Function

	Private Function CheckDuplicateKey(ByVal iEntry As IBExCWCollectionEntry) As Boolean
		If pHashtable.Contains(iEntry.Key) Then
			If mNoErrorOnDuplicateKey Then
				Return False
			Else
				Throw New ArgumentException("Key " & iEntry.Key & _
					  " is already contained in the collection", "iEntry.Key")
			End If
		Else
			Return True
		End If
	End Function

	Private Function CheckListCount(ByVal iIndex As Integer) As Boolean
		' Only the upper bound is checked. With Count 3, index 3 passes (Insert needs this to
		' append), and index 4 throws.
		If MyBase.List.Count < iIndex Then
			Throw New ArgumentOutOfRangeException("iIndex", "Index " & iIndex.ToString _
				  & " is too big for collection, current count is " & MyBase.List.Count.ToString)
		Else
			Return True
		End If
	End Function

	Private Sub CheckSanity()
		Dim lItem As IBExCWCollectionEntry
		For Each lItem In MyBase.List
		Next
		Dim lHashEntry As DictionaryEntry
		Dim lHashEnumerator As IDictionaryEnumerator
		lHashEnumerator = pHashtable.GetEnumerator
		While lHashEnumerator.MoveNext
			lHashEntry = lHashEnumerator.Current
		End While
	End Sub

	' Implement IDisposable.
	Public Overloads Sub Dispose() Implements IDisposable.Dispose
		' Disposing clears the collection, which detaches the handlers from all entries.
		Dispose(True)
		GC.SuppressFinalize(Me)
	End Sub

	Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
		If disposing = True Then
			' Dispose-Logik.
			Clear()
		End If
	End Sub

	Public Overridable Overloads Function Clone() As Object Implements ICloneable.Clone
		Dim lClone As BExCWCollectionBase
		' The copy is shallow: the clone holds the same entries in its own key table and inner
		' list, so adding or removing in either one leaves the other as it was.
		lClone = Activator.CreateInstance(Me.GetType(), New Object() {pDebugId})
		lClone.mNoErrorOnDuplicateKey = mNoErrorOnDuplicateKey
		lClone.AddRange(Me)
		lClone.RemoveEventHandlers()
		Return lClone
	End Function

End Class
