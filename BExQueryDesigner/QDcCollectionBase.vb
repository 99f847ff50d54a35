' Keeps an ordered set of keyed entries in two parallel stores: an ArrayList for position and a
' Hashtable mapping each entry's Key to the entry for lookup. The collection also acts as a
' displayable tree node. Each mutator either forwards to a referenced collection, when one is set,
' or changes both local stores. When it does, it hooks or unhooks the entries' KeyChanged and
' IsDisposing events and raises RedisplayNecessary. Those entry events keep the hashtable key in
' step with a renamed entry and drop an entry that is disposed. Redisplay notices are held back
' between BeginInit and the matching EndInit and raised once when the nesting depth returns to
' zero, while the display methods build one view for the collection and one child view per entry.
Option Explicit On 

Imports System.Collections
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.gencom
'''<summary>
'''Base class for collectins of arbitrary objects
'''</summary>
Partial Friend MustInherit Class QDcCollectionBase
    Implements IList, IQDDebugSupport, IQDDisplayable, IDisposable, ComponentModel.ISupportInitialize

    ''' <summary>
    ''' Raised only through OnRedisplayNecessary. While pInitCounter is above zero the event is held
    ''' back, and EndInit raises it once when the depth returns to zero.
    ''' </summary>
    Public Event RedisplayNecessary As IQDDisplayable.RedisplayNecessaryEventHandler Implements IQDDisplayable.RedisplayNecessary
    ''' <summary>
    ''' Subscribers append their views to a list passed by reference. OnViewsGet creates that list
    ''' first when the caller passes Nothing, so subscribers always receive a list.
    ''' </summary>
    Public Event ViewsGet As IQDDisplayable.ViewsGetEventHandler Implements IQDDisplayable.ViewsGet

    ''' <summary>
    ''' Raised by OnIsDisposing with this collection as sender. RemoveEventHandlers does not clear
    ''' its subscribers.
    ''' </summary>
    Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

    ''' <summary>
    ''' Per-instance id taken from QDgGlobal.NewInstanceId in Init. ViewPoolId and _Debug build
    ''' their strings from it, so view pool keys are tied to this instance rather than to its
    ''' contents.
    ''' </summary>
    Protected _Instance As String
    ''' <summary>
    ''' When set, every collection operation delegates to this collection and the local pList and
    ''' pHashtable are left untouched. Nothing means this collection stores its own entries.
    ''' </summary>
    Private mReferencedCollection As QDcCollectionBase
    ''' <summary>
    ''' Read by IsDisposingHandler to decide whether a dispose notice restricted to query elements
    ''' purges the disposed entry from this collection.
    ''' </summary>
    Private mIsContainingQueryElements As Boolean
    ''' <summary>
    ''' Maps keys to entries, kept in step with pList: each listed entry is stored here under its
    ''' current Key, as CheckSanity asserts. It serves key lookups and the duplicate and existence
    ''' checks.
    ''' </summary>
    Protected pHashtable As Hashtable
    ''' <summary>
    ''' Holds the entries in order. Positions given to Add, Insert, the index property and the
    ''' IndexOf setters all refer to this list.
    ''' </summary>
    Protected pList As ArrayList
    Protected pDebugId As String
    Protected pCollectionParent As IQDDisplayable
    ''' <summary>
    ''' Nesting depth of BeginInit calls. While it is above zero, OnRedisplayNecessary only sets
    ''' pRedisplayNecessaryDeferred instead of raising the event.
    ''' </summary>
    Protected pInitCounter As Integer
    ''' <summary>
    ''' Set when a redisplay was suppressed during initialization. EndInit raises a single
    ''' RedisplayNecessary covering all of them once the depth is back at zero.
    ''' </summary>
    Protected pRedisplayNecessaryDeferred As Boolean
    ''' <summary>
    ''' One-shot request. ToDisplayHeader copies it to this collection's view and then resets it to
    ''' False.
    ''' </summary>
    Protected mExpandOnNextRefresh As Boolean
    ''' <summary>
    ''' One-shot request consumed by ToDisplayHeader only when it equals the display context's area
    ''' type; after that it goes back to QDeAreaType.Nil.
    ''' </summary>
    Protected mFocusOnNextRefresh As QDeAreaType
    Protected mEditOnNextRefresh As QDeAreaType
    ''' <summary>
    ''' Starts True and is exposed to descendants only through the protected IsReloaded property.
    ''' </summary>
    Private mIsReloaded As Boolean = True
    Private mText As String
    Private mBold As Boolean
    Private mExpanded As Boolean

    ''' <summary>
    ''' Shared by both constructors. It stores the debug id, takes a fresh instance id and creates
    ''' empty stores, so every collection owns a list and a hashtable even if it later gets a
    ''' referenced collection.
    ''' </summary>
    Private Sub Init(ByVal iDebugId As String)
        pDebugId = iDebugId
        _Instance = QDgGlobal.NewInstanceId()
        pHashtable = New Hashtable
        pList = New ArrayList
    End Sub

    Public Sub New(ByVal iDebugId As String)
        Init(iDebugId)
    End Sub

    ''' <summary>
    ''' Records the owning displayable before Init. CollectionParent later decides ActionSource and
    ''' the ParentCharacteristic set in ToDisplayHeader.
    ''' </summary>
    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As String)
        pCollectionParent = iCollectionParent
        Init(iDebugId)
    End Sub

    ''' <summary>
    ''' Drops all subscribers of RedisplayNecessary and ViewsGet by setting the events' backing
    ''' delegate fields to Nothing. Subscribers of IsDisposing are kept.
    ''' </summary>
    Protected Sub RemoveEventHandlers()
        RedisplayNecessaryEvent = Nothing
        ViewsGetEvent = Nothing
    End Sub

    ''' <summary>
    ''' Hook for descendants, empty here. It runs after each Add or Insert that did not throw, in
    ''' both local and referenced mode; from Add it receives the index the store returned.
    ''' </summary>
    Protected Overridable Sub OnInsertComplete(ByVal iIndex As Integer, ByVal iEntry As IQDCollectionEntry)
    End Sub

    ''' <summary>
    ''' Raises the event at once, or marks it deferred inside BeginInit/EndInit. For example,
    ''' AddRange of five new entries records five deferred notices but raises RedisplayNecessary
    ''' once, from EndInit.
    ''' </summary>
    Public Overridable Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
        If pInitCounter = 0 Then
            RaiseEvent RedisplayNecessary(Me, iEventArgs)
        Else
            pRedisplayNecessaryDeferred = True
        End If
    End Sub

    ''' <summary>
    ''' The list is passed ByRef, so a list created here when the caller passes Nothing is handed
    ''' back to the caller; DebugViews relies on this.
    ''' </summary>
    Protected Overridable Sub OnViewsGet(ByRef cViewlist As QDcView) Implements IQDDisplayable.OnViewsGet
        If cViewlist Is Nothing Then
            cViewlist = New QDcView(QDgGlobal.DisplayClassAndMethod() & "- ViewList")
        End If
        RaiseEvent ViewsGet(Me, cViewlist)
    End Sub

    Protected Overridable Sub OnIsDisposing(ByVal iE As QDaDisposeEventArgs)
        RaiseEvent IsDisposing(Me, iE)
    End Sub

#Region "Collection class functionality"
    ''' <summary>
    ''' True once ReferencedCollection holds an object. Almost every collection member below
    ''' branches on it.
    ''' </summary>
    Public ReadOnly Property IsReferencedCollection() As Boolean
        Get
            Return (Not mReferencedCollection Is Nothing)
        End Get
    End Property

    Public Property ReferencedCollection() As QDcCollectionBase
        Get
            Return mReferencedCollection
        End Get
        Set(ByVal Value As QDcCollectionBase)
            ' The assertion accepts the first assignment and reassigning the same object. Any
            ' other change, including going back to Nothing, fails the assertion, because entries
            ' and handlers live in whichever store was active.
            Log.Debug.Assert(mReferencedCollection Is Nothing OrElse mReferencedCollection Is Value, _
                QDgGlobal.DisplayClassAndMethod() & "- ReferencedCollection should not change during lifetime of the collction!", "")
            mReferencedCollection = Value
        End Set
    End Property

    ''' <summary>
    ''' Appends an entry. The Check functions return True or throw, so a null entry or key raises
    ''' ArgumentNullException and a stored key raises ArgumentException before either store changes.
    ''' ArrayList.Add returns the new position, so adding key1 and then key2 to an empty collection
    ''' returns 0 and then 1.
    ''' </summary>
    Private Function AddInternal(ByVal iEntry As IQDCollectionEntry) As Integer
        Dim cIndexAdded As Integer = -1
        If IsReferencedCollection Then
            cIndexAdded = mReferencedCollection.Add(iEntry)
        Else
            If CheckArgument(iEntry) AndAlso CheckDuplicateKey(iEntry) Then
                pHashtable.Add(iEntry.Key, iEntry)
                AddHandlers(iEntry)
                cIndexAdded = pList.Add(iEntry)
                OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
            End If
        End If
        ' Also runs in referenced mode, so descendants see the index the referenced collection
        ' returned.
        OnInsertComplete(cIndexAdded, iEntry)
        Return cIndexAdded
    End Function

    ''' <summary>
    ''' Uses the same validation as AddInternal, plus CheckListCount, which accepts iIndex equal to
    ''' Count for an append. ArrayList.Insert shifts later entries up: inserting at 2 into [a,b,c]
    ''' gives [a,b,new,c].
    ''' </summary>
    Private Sub InsertInternal(ByVal iIndex As Integer, ByVal iEntry As IQDCollectionEntry)
        If IsReferencedCollection Then
            ' Passes False, so duplicates are not handled a second time; this collection's own
            ' Insert has already made that decision.
            mReferencedCollection.Insert(iIndex, iEntry, False)
        Else
            If CheckArgument(iEntry) AndAlso CheckDuplicateKey(iEntry) AndAlso CheckListCount(iIndex) Then
                pHashtable.Add(iEntry.Key, iEntry)
                pList.Insert(iIndex, iEntry)
                AddHandlers(iEntry)
                OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
            End If
        End If
        OnInsertComplete(iIndex, iEntry)
    End Sub

    'to be implemented in descendants! This seems to be the only way to exchange exposing the insertcounter and the
    'duplicate checking of argument
    Protected Function Add(ByVal iEntry As IQDCollectionEntry, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        ' With iWithDuplicates, a stored key is not an error: nothing is added and the index of
        ' the entry already stored under that key is returned, and that entry may be a different
        ' object than iEntry. Without it, a repeated key throws ArgumentException from
        ' CheckDuplicateKey.
        If iWithDuplicates AndAlso Contains(iEntry.Key) Then
            Return IndexOf(iEntry.Key)
        Else
            Return AddInternal(iEntry)
        End If
    End Function

    ''' <summary>
    ''' With iWithDuplicates, an entry already stored under the key is moved to iIndex through the
    ''' IndexOf setter instead of being inserted. For example, inserting b at 0 into [a,b,c] removes
    ''' b at 1, giving [a,c], then inserts it at 0, giving [b,a,c].
    ''' </summary>
    Protected Sub Insert(ByVal iIndex As Integer, ByVal iEntry As IQDCollectionEntry, Optional ByVal iWithDuplicates As Boolean = False)
        If iWithDuplicates AndAlso Contains(iEntry.Key) Then
            If IndexOf(iEntry.Key) <> iIndex Then
                IndexOf(iEntry.Key) = iIndex
            End If
        Else
            InsertInternal(iIndex, iEntry)
        End If
    End Sub

    ''' <summary>
    ''' Local removal needs a non-null entry whose key is stored, otherwise ArgumentNullException or
    ''' ArgumentException is thrown. Handlers are detached before both stores drop the entry, so
    ''' later KeyChanged or IsDisposing events from it no longer reach this collection.
    ''' </summary>
    Protected Sub Remove(ByVal iEntry As IQDCollectionEntry)
        If IsReferencedCollection Then
            mReferencedCollection.Remove(iEntry)
            Exit Sub
        End If
        If CheckArgument(iEntry) AndAlso CheckExistingKey(iEntry) Then
            RemoveHandlers(iEntry)
            If pHashtable.ContainsKey(iEntry.Key) Then
                pHashtable.Remove(iEntry.Key)
            End If
            If pList.Contains(iEntry) Then
                pList.Remove(iEntry)
            End If
            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        End If
    End Sub

    ''' <summary>
    ''' The getter reads pList without CheckListCount, so any index outside 0 to Count-1 raises
    ''' ArgumentOutOfRangeException from ArrayList; SelfTest expects this for index 20.
    ''' </summary>
    Protected Default Property Item(ByVal iIndex As Integer) As IQDCollectionEntry
        Get
            If IsReferencedCollection Then
                Return mReferencedCollection.Item(iIndex)
            Else
                Return CType(pList.Item(iIndex), IQDCollectionEntry)
            End If
        End Get
        Set(ByVal Value As IQDCollectionEntry)
            If IsReferencedCollection Then
                mReferencedCollection.Item(iIndex) = Value
            Else
                ' Assigning the same object does nothing. Otherwise the old entry's key must be
                ' stored and the new key must not be, and the old key is still hashed when the
                ' check runs, so a different object with the old entry's key raises
                ' ArgumentException. On success the old entry is unhooked, the hashtable entry is
                ' swapped, the slot is overwritten in place and the new entry is hooked.
                If CheckListCount(iIndex) Then
                    Dim OldValue As IQDCollectionEntry = CType(pList.Item(iIndex), IQDCollectionEntry)
                    If Value IsNot OldValue Then
                        If CheckExistingKey(OldValue) AndAlso CheckArgument(Value) AndAlso CheckDuplicateKey(Value) Then
                            RemoveHandlers(OldValue)
                            pHashtable.Remove(OldValue.Key)
                            pHashtable.Add(Value.Key, Value)
                            pList(iIndex) = Value
                            AddHandlers(Value)
                            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The getter returns Nothing for an unknown key instead of throwing; SelfTest checks this with
    ''' keyNone.
    ''' </summary>
    Protected Default Property Item(ByVal iKey As String) As IQDCollectionEntry
        Get
            Item = Nothing
            If IsReferencedCollection Then
                Item = mReferencedCollection.Item(iKey)
            Else
                If pHashtable.Contains(iKey) Then
                    Item = CType(pHashtable.Item(iKey), IQDCollectionEntry)
                End If
            End If
        End Get
        Set(ByVal Value As IQDCollectionEntry)
            If IsReferencedCollection Then
                mReferencedCollection.Item(iKey) = Value
            Else
                ' Finds the entry stored under iKey and replaces it at its list position through
                ' the index setter, so the new value may carry a different key. In SelfTest,
                ' setting key5 to the key2 entry puts key2 at index 1 and removes key5. For an
                ' unknown key, OldValue stays Nothing and the index becomes -1, which the
                ' ArrayList rejects with ArgumentOutOfRangeException.
                Dim OldValue As IQDCollectionEntry = Nothing
                If pHashtable.Contains(iKey) Then
                    OldValue = CType(pHashtable.Item(iKey), IQDCollectionEntry)
                End If
                If Value IsNot OldValue Then
                    'this triggers the key existence and deplicate check
                    Me(pList.IndexOf(OldValue)) = Value
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Membership is decided by key, not by identity: any entry whose key is stored counts. A
    ''' Nothing argument raises NullReferenceException when its Key is read.
    ''' </summary>
    Public Function Contains(ByVal iEntry As IQDCollectionEntry) As Boolean
        Return Contains(iEntry.Key)
    End Function

    ''' <summary>
    ''' Iterates a snapshot of iEntries and wraps the adds in BeginInit/EndInit so that
    ''' RedisplayNecessary is raised at most once. Unless iWithDuplicates is True, a key clash
    ''' throws out of the loop after the earlier entries were already added.
    ''' </summary>
    Public Overridable Sub AddRange(ByVal iEntries As QDcCollectionBase, Optional ByVal iWithDuplicates As Boolean = False)
        BeginInit()
        For Each Entry As IQDCollectionEntry In iEntries.ToArray()
            Me.Add(Entry, iWithDuplicates)
        Next
        EndInit()
    End Sub

    ''' <summary>
    ''' Detaches the handlers using a snapshot of the entries, empties both stores, collapses the
    ''' node and raises one redisplay. In referenced mode it clears the referenced collection
    ''' instead, which empties the contents shared through it.
    ''' </summary>
    Public Overridable Sub Clear() Implements IList.Clear
        If IsReferencedCollection Then
            mReferencedCollection.Clear()
        Else
            For Each Entry As IQDCollectionEntry In pList.ToArray
                RemoveHandlers(Entry)
            Next
            pList.Clear()
            pHashtable.Clear()
            Expanded(QDeAreaType.Nil) = False
            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        End If
    End Sub

    ''' <summary>
    ''' The array is sized Count-1, so an empty collection yields a zero-length array. Count and
    ''' CopyTo read the same store, so the array always matches its size.
    ''' </summary>
    Public Overridable Function ToArray() As Object()
        Dim CurrentArray(Count - 1) As Object
        CopyTo(CurrentArray, 0)
        Return CurrentArray
    End Function

    Public Overridable ReadOnly Property Count() As Integer Implements ICollection.Count
        Get
            If IsReferencedCollection Then
                Return mReferencedCollection.Count
            Else
                Return pList.Count
            End If
        End Get
    End Property

    ''' <summary>
    ''' The target must have room from iIndex onward and accept the element types. SelfTest passes
    ''' an IQDNamedObject array for this.
    ''' </summary>
    Public Sub CopyTo(ByVal cArray As System.Array, ByVal iIndex As Integer) Implements ICollection.CopyTo
        If IsReferencedCollection Then
            mReferencedCollection.CopyTo(cArray, iIndex)
        Else
            pList.CopyTo(cArray, iIndex)
        End If
    End Sub

    ''' <summary>
    ''' Key lookup goes through the hashtable, so it follows the keys as KeyChangedHandler maintains
    ''' them rather than scanning the entries.
    ''' </summary>
    Public Overridable Function Contains(ByVal iKey As String) As Boolean
        If IsReferencedCollection Then
            Return mReferencedCollection.Contains(iKey)
        Else
            Return pHashtable.ContainsKey(iKey)
        End If
    End Function

    ''' <summary>
    ''' The getter searches pList with ArrayList.IndexOf, which compares with Equals, and returns -1
    ''' when the entry is absent.
    ''' </summary>
    Public Property IndexOf(ByVal iEntry As IQDCollectionEntry) As Integer
        Get
            If IsReferencedCollection Then
                Return mReferencedCollection.IndexOf(iEntry)
            Else
                Return pList.IndexOf(iEntry)
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsReferencedCollection Then
                mReferencedCollection.IndexOf(iEntry) = Value
            Else
                ' Moves a stored entry. It is removed first, so Value counts against the shortened
                ' list and any position at or past the new end appends. For example, moving a to 2
                ' in [a,b,c,d] gives [b,c,d] and then [b,c,a,d], while moving it to 9 gives
                ' [b,c,d,a]. Absent entries and unchanged positions cause no change and no
                ' redisplay.
                Dim Origin As Integer = pList.IndexOf(iEntry)
                If Origin <> Value AndAlso Origin >= 0 Then
                    pList.RemoveAt(Origin)
                    If Value >= pList.Count Then
                        'this will not be triggered on insert!!
                        pList.Add(iEntry)
                    Else
                        pList.Insert(Value, iEntry)
                    End If
                    OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' For an unknown key the Hashtable indexer returns Nothing. pList.IndexOf(Nothing) then gives
    ''' -1, since no Nothing entry can be stored, and SelfTest expects -1 for keyNone.
    ''' </summary>
    Public Property IndexOf(ByVal iKey As String) As Integer
        Get
            If IsReferencedCollection Then
                Return mReferencedCollection.IndexOf(iKey)
            Else
                Return IndexOf(CType(pHashtable(iKey), IQDCollectionEntry))
            End If
        End Get
        Set(ByVal Value As Integer)
            If IsReferencedCollection Then
                mReferencedCollection.IndexOf(iKey) = Value
            Else
                ' Resolves the key through the hashtable and delegates to the entry-based setter.
                ' An unknown key yields Nothing, whose origin -1 leaves the list unchanged.
                IndexOf(CType(pHashtable(iKey), IQDCollectionEntry)) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the index getter, this checks the index with CheckListCount first. It then unhooks
    ''' the entry and removes it from the hashtable before the list, while iIndex still addresses
    ''' it.
    ''' </summary>
    Public Sub RemoveAt(ByVal iIndex As Integer) Implements IList.RemoveAt
        If IsReferencedCollection Then
            mReferencedCollection.RemoveAt(iIndex)
            Exit Sub
        End If
        If CheckListCount(iIndex) Then
            Dim OldValue As IQDCollectionEntry = CType(pList(iIndex), IQDCollectionEntry)
            If CheckArgument(OldValue) AndAlso CheckExistingKey(OldValue) Then
                RemoveHandlers(OldValue)
                'eventuelle Performance Probleme wegen vieler Inserts koennen durch Anlegen einer zweiten Listeals 
                'Index erkannt werden
                pHashtable.Remove(OldValue.Key)
                pList.RemoveAt(iIndex)
                OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' An unknown key resolves to Nothing, so the call ends in CheckArgument's
    ''' ArgumentNullException rather than doing nothing.
    ''' </summary>
    Public Sub Remove(ByVal iKey As String)
        If IsReferencedCollection Then
            mReferencedCollection.Remove(iKey)
        Else
            Remove(CType(pHashtable(iKey), IQDCollectionEntry))
        End If
    End Sub

    ''' <summary>
    ''' Returns the live ArrayList enumerator, so changing the collection inside a For Each over it
    ''' makes the enumerator throw. Methods here that modify while iterating use ToArray snapshots
    ''' instead.
    ''' </summary>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements IEnumerable.GetEnumerator
        If IsReferencedCollection Then
            Return mReferencedCollection.GetEnumerator()
        Else
            Return pList.GetEnumerator()
        End If
    End Function

    ''' <summary>
    ''' Re-keys the hashtable when an entry announces a rename: the old key is dropped and the new
    ''' one added unless another entry already holds it, in which case the renamed entry stays in
    ''' pList without a hashtable key. Renames from old keys that are not hashed are ignored.
    ''' </summary>
    Private Sub KeyChangedHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaKeyChangedEventArgs)
        If pHashtable.ContainsKey(iEventArgs.OldKey) Then
            pHashtable.Remove(iEventArgs.OldKey)
            If Not pHashtable.ContainsKey(iEventArgs.NewKey) Then
                pHashtable.Add(iEventArgs.NewKey, iSender)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Purges the sender when it is disposed: always when RemoveQueryElementsOnly is False, and
    ''' when it is True only if IsContainingQueryElements is True. It is attached through
    ''' AddHandlers, so only stored entries trigger it, and descendants may override the rule.
    ''' </summary>
    Protected Overridable Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs)
        'Does the collection need to be purged?
        If Not iEventArgs.RemoveQueryElementsOnly OrElse iEventArgs.RemoveQueryElementsOnly = IsContainingQueryElements Then
            ' The Contains guard is needed because Remove throws ArgumentException for a key that
            ' is no longer stored, for example after an earlier purge.
            If Contains(iSender) Then
                Remove(iSender)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Paired with RemoveHandlers. The local paths that store an entry call this and the paths that
    ''' drop one call RemoveHandlers, while moves keep the subscriptions, so a stored entry holds
    ''' one subscription to each handler.
    ''' </summary>
    Private Sub AddHandlers(ByVal iEntry As IQDCollectionEntry)
        AddHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
        AddHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
    End Sub

    Private Sub RemoveHandlers(ByVal iEntry As IQDCollectionEntry)
        RemoveHandler iEntry.KeyChanged, AddressOf KeyChangedHandler
        RemoveHandler iEntry.IsDisposing, AddressOf IsDisposingHandler
    End Sub

    ''' <summary>
    ''' Returns True or throws, never False. Callers chain these checks with AndAlso, so the first
    ''' failing check aborts the whole operation with its exception before any store changes.
    ''' </summary>
    Private Function CheckArgument(ByVal iEntry As IQDCollectionEntry) As Boolean
        If iEntry Is Nothing Then Throw New ArgumentNullException("iEntry")
        If iEntry.Key Is Nothing Then Throw New ArgumentNullException("iEntry.Key")
        Return True
    End Function

    ''' <summary>
    ''' Existence is checked by key only. Remove, RemoveAt and the index setter rely on it to reject
    ''' entries whose key is not stored.
    ''' </summary>
    Private Function CheckExistingKey(ByVal iEntry As IQDCollectionEntry) As Boolean
        If Not pHashtable.Contains(iEntry.Key) Then Throw New ArgumentException("Key " & iEntry.Key & " is not contained in the collection", "iEntry.Key")
        Return True
    End Function

    ''' <summary>
    ''' Run before storing, so both stores stay free of duplicate keys. During a replacement the key
    ''' being replaced still counts as taken.
    ''' </summary>
    Private Function CheckDuplicateKey(ByVal iEntry As IQDCollectionEntry) As Boolean
        If pHashtable.Contains(iEntry.Key) Then Throw New ArgumentException("Key " & iEntry.Key & " is already contained in the collection", "iEntry.Key")
        Return True
    End Function

    ''' <summary>
    ''' Rejects only indexes greater than Count, so Count itself passes for appends. Negative values
    ''' pass here and are rejected by the ArrayList call that follows.
    ''' </summary>
    Private Function CheckListCount(ByVal iIndex As Integer) As Boolean
        If pList.Count < iIndex Then Throw New ArgumentOutOfRangeException("iIndex", "Index " & iIndex.ToString() & " is too big for collection, current count is " & pList.Count.ToString())
        Return True
    End Function

    ''' <summary>
    ''' One flag serves every area type because iAreaType is ignored, so expanding in one area
    ''' expands in all of them. Clear resets it to False.
    ''' </summary>
    Public Overridable Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean Implements IQDDisplayable.Expanded
        Get
            Return mExpanded
        End Get
        Set(ByVal Value As Boolean)
            mExpanded = Value
        End Set
    End Property
#End Region

#Region "IQDDisplayable"
    ''' <summary>
    ''' The raw caption. DisplayText, which implements IQDDisplayable.Text, substitutes "Collection"
    ''' when this is empty.
    ''' </summary>
    Public Property Text() As String
        Get
            Return mText
        End Get
        Set(ByVal Value As String)
            mText = Value
        End Set
    End Property

    Public Property Bold() As Boolean
        Get
            Return mBold
        End Get
        Set(ByVal Value As Boolean)
            mBold = Value
        End Set
    End Property

    'needed for extensions
    Protected Property IsReloaded() As Boolean
        Get
            Return mIsReloaded
        End Get
        Set(ByVal Value As Boolean)
            mIsReloaded = Value
        End Set
    End Property

    ''' <summary>
    ''' Overridable so descendants can intercept the request that ToDisplayHeader consumes on the
    ''' next refresh.
    ''' </summary>
    Public Overridable Property ExpandOnNextRefresh() As Boolean Implements IQDDisplayable.ExpandOnNextRefresh
        Get
            Return mExpandOnNextRefresh
        End Get
        Set(ByVal Value As Boolean)
            mExpandOnNextRefresh = Value
        End Set
    End Property

    Public Property FocusOnNextRefresh() As QDeAreaType Implements IQDDisplayable.FocusOnNextRefresh
        Get
            Return mFocusOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mFocusOnNextRefresh = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored for the display layer; ToDisplayHeader here does not read it.
    ''' </summary>
    Public Property EditOnNextRefresh() As QDeAreaType Implements IQDDisplayable.EditOnNextRefresh
        Get
            Return mEditOnNextRefresh
        End Get
        Set(ByVal Value As QDeAreaType)
            mEditOnNextRefresh = Value
        End Set
    End Property


    ''' <summary>
    ''' Overridable. Its value feeds ActionSource and, for a QDbCharacteristic parent, the display
    ''' context in ToDisplayHeader.
    ''' </summary>
    Public Overridable Property CollectionParent() As IQDDisplayable
        Get
            Return pCollectionParent
        End Get
        Set(ByVal Value As IQDDisplayable)
            pCollectionParent = Value
        End Set
    End Property

    ''' <summary>
    ''' Convenience overload that builds a display context from the area type alone.
    ''' </summary>
    Public Overridable Function ToDisplay(ByVal iAreaType As QDeAreaType) As IQDView
        Return ToDisplay(New QDbDisplayContext(iAreaType))
    End Function

    ''' <summary>
    ''' Gets a view node from ToDisplayViewGet and then fills it through the three-argument
    ''' ToDisplay. The fill result is not returned, only the view.
    ''' </summary>
    Public Overridable Function ToDisplay(ByVal iDisplayContext As QDbDisplayContext) As IQDView
        Dim Result As IQDView = ToDisplayViewGet(iDisplayContext)
        ToDisplay(Result, iDisplayContext)
        Return Result
    End Function

    ''' <summary>
    ''' The view key is ViewPoolId followed by iKeyExtension. ModelObject is set to this collection,
    ''' which ToDisplayHeader checks before copying expand, focus and bold state.
    ''' </summary>
    Public Overridable Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext, Optional ByVal iKeyExtension As String = "") As IQDView Implements IQDDisplayable.ToDisplayViewGet
        Dim Result As IQDView = QDbViewNode.Create(iDisplayContext, ViewPoolId(iDisplayContext) & iKeyExtension)
        Result.ModelObject = Me
        Return Result
    End Function

    Public Overridable ReadOnly Property ViewPoolId(ByVal iDisplayContext As QDbDisplayContext) As String
        Get
            Dim cViewPoolId As String = ""
            If iDisplayContext IsNot Nothing Then
                cViewPoolId = "(" & iDisplayContext.ViewKeyExtension & ")"
            End If
            Return _Instance & cViewPoolId
        End Get
    End Property

    ''' <summary>
    ''' Collections expose no key to the display layer.
    ''' </summary>
    Private ReadOnly Property [Key]() As String Implements IQDDisplayable.Key
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' VB compares Nothing as equal to "", so an unset Text also yields "Collection".
    ''' </summary>
    Private ReadOnly Property DisplayText() As String Implements IQDDisplayable.Text
        Get
            If Text = "" Then
                Return "Collection"
            Else
                Return Text
            End If
        End Get
    End Property

    ''' <summary>
    ''' -1 is returned for every collection; descendants override it to supply an icon.
    ''' </summary>
    Public Overridable ReadOnly Property IconId() As Integer Implements IQDDisplayable.IconId
        Get
            Return -1
        End Get
    End Property

    ''' <summary>
    ''' Commands act on the owning object when one is set, otherwise on this collection.
    ''' </summary>
    Public ReadOnly Property ActionSource() As IQDDisplayable
        Get
            Return If(CollectionParent Is Nothing, Me, CollectionParent)
        End Get
    End Property

    ''' <summary>
    ''' The header is always shown. Details follow only when the header returns Display and the
    ''' redisplay details report UsingChanged, so child views are rebuilt only when usage changed.
    ''' </summary>
    Public Overridable Function ToDisplay(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplay
        ToDisplay = ToDisplayHeader(cView, iDisplayContext)
        If ToDisplay = QDeToDisplayResult.Display AndAlso iDisplayContext.RedisplayDetails.UsingChanged Then
            ToDisplay = ToDisplayDetail(cView, iDisplayContext)
        End If
    End Function

    ''' <summary>
    ''' Clears cView.Deps() under UsingChanged, the same condition on which ToDisplay rebuilds the
    ''' details. This runs for any view, even one whose ModelObject is another object.
    ''' </summary>
    Public Overridable Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayable.ToDisplayHeader
        If iDisplayContext.RedisplayDetails.UsingChanged Then
            cView.Deps().Clear()
        End If
        ' A QDbCharacteristic parent is stored in the display context, which is passed on to the
        ' children in ToDisplayDetail.
        If TypeOf (CollectionParent) Is QDbCharacteristic Then
            iDisplayContext.ParentCharacteristic = CType(CollectionParent, QDbCharacteristic)
        End If
        ' Expand, focus and bold state is copied only to a view that belongs to this collection. A
        ' pending ExpandOnNextRefresh takes precedence over the current Expanded flag.
        If cView.ModelObject Is Me Then
            If ExpandOnNextRefresh Then
                cView.ExpandOnNextRefresh = True
                ExpandOnNextRefresh = False
            Else
                cView.Expanded = Expanded(QDeAreaType.Nil)
            End If
            ' Focus is handed over only in the requested area. In other areas the request stays
            ' pending for a later refresh.
            If FocusOnNextRefresh = iDisplayContext.AreaType Then
                cView.FocusOnNextRefresh = True
                FocusOnNextRefresh = QDeAreaType.Nil
            End If
            cView.Bold = Bold
        End If
        Return QDeToDisplayResult.Display
    End Function

    ''' <summary>
    ''' Iterates a snapshot, so every entry must implement IQDDisplayable or the For Each cast
    ''' throws InvalidCastException. The view's BeginInit/EndInit wrap the batch of adds, and
    ''' Display is returned whatever the children returned.
    ''' </summary>
    Public Overridable Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult Implements IQDDisplayableBase.ToDisplayDetail
        If Me.Count > 0 Then
            cView.BeginInit()
            For Each ViewModelContent As IQDDisplayable In Me.ToArray()
                ToDisplayDetail = ToDisplayDetail(cView, iDisplayContext, ViewModelContent)
            Next
            cView.EndInit()
        End If
        Return QDeToDisplayResult.Display
    End Function

    ''' <summary>
    ''' Each child gets its own view. Display and NoDetails attach it to cView, Dispose disposes it,
    ''' and any other result leaves it neither attached nor disposed.
    ''' </summary>
    Protected Overridable Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext, ByVal iModelObject As IQDDisplayable) As QDeToDisplayResult
        Dim NewDetailView As IQDView = iModelObject.ToDisplayViewGet(iDisplayContext)
        ToDisplayDetail = iModelObject.ToDisplay(NewDetailView, iDisplayContext)
        If ToDisplayDetail = QDeToDisplayResult.Display OrElse _
           ToDisplayDetail = QDeToDisplayResult.NoDetails Then
            cView.Add(NewDetailView)
        ElseIf ToDisplayDetail = QDeToDisplayResult.Dispose Then
            NewDetailView.Dispose()
        End If
    End Function

    ''' <summary>
    ''' Only the Collapse command is answered, as allowed. For any other command cResult keeps the
    ''' value the caller passed in.
    ''' </summary>
    Public Overridable Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed) Implements IQDDisplayableBase.CommandAllowed
        Select Case iCommand.Name
            Case "Collapse" : QDgGlobal.ToCommandAllowed(True, cResult)
        End Select
    End Sub

    ''' <summary>
    ''' Empty hook: a bare collection adds no context menu entries.
    ''' </summary>
    Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu) Implements IQDDisplayableBase.ContextMenu
    End Sub

    ''' <summary>
    ''' Both task-bar texts embed the ObjectName description, which falls through the Select to the
    ''' debug class name of the runtime type. Every other description type also returns that class
    ''' name.
    ''' </summary>
    Public Overridable ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As System.String Implements IQDDisplayable.Description
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.TaskBarDescription
                    Return QDgGlobal.TextPool("084", "&1 tasks", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.TaskBarDetails
                    Return QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName))
            End Select
            Return QDgDebug.DebugClassName(Me.GetType)
        End Get
    End Property

    ''' <summary>
    ''' Multi-selection is refused for any item and any area.
    ''' </summary>
    Public Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean Implements IQDDisplayable.IsMultiSelectAllowed
        Return False
    End Function

#End Region

#Region "ICollection Interface"
    ''' <summary>
    ''' These ICollection members report the local pList even in referenced mode.
    ''' </summary>
    Private ReadOnly Property IsSynchronized() As Boolean Implements ICollection.IsSynchronized
        Get
            Return pList.IsSynchronized
        End Get
    End Property

    Private ReadOnly Property SyncRoot() As Object Implements ICollection.SyncRoot
        Get
            Return pList.SyncRoot
        End Get
    End Property
#End Region

#Region "IList Interface"
    ''' <summary>
    ''' The IList entry points cast Object to IQDCollectionEntry, so a value of another type throws
    ''' InvalidCastException. Add here always uses the default without duplicates.
    ''' </summary>
    Private Function Add1(ByVal value As Object) As Integer Implements IList.Add
        Return Add(CType(value, IQDCollectionEntry))
    End Function

    Private Function Contains(ByVal value As Object) As Boolean Implements IList.Contains
        Return Contains(CType(value, IQDCollectionEntry))
    End Function

    Private Function IListIndexOf(ByVal value As Object) As Integer Implements IList.IndexOf
        Return IndexOf(CType(value, IQDCollectionEntry))
    End Function

    ''' <summary>
    ''' Inserts without duplicate handling, so a stored key raises ArgumentException.
    ''' </summary>
    Private Sub Insert(ByVal index As Integer, ByVal value As Object) Implements IList.Insert
        Insert(index, CType(value, IQDCollectionEntry))
    End Sub

    Private ReadOnly Property IsFixedSize() As Boolean Implements IList.IsFixedSize
        Get
            Return pList.IsFixedSize
        End Get
    End Property

    Private ReadOnly Property IsReadOnly() As Boolean Implements IList.IsReadOnly
        Get
            Return pList.IsReadOnly
        End Get
    End Property

    ''' <summary>
    ''' Goes through the typed Item property, so IList callers get the same validation and handler
    ''' bookkeeping.
    ''' </summary>
    Private Property IListItem(ByVal index As Integer) As Object Implements IList.Item
        Get
            Return Item(index)
        End Get
        Set(ByVal Value As Object)
            Item(index) = CType(Value, IQDCollectionEntry)
        End Set
    End Property

    ''' <summary>
    ''' Unlike the typed Remove, this silently ignores values that are not entries or whose key is
    ''' not stored.
    ''' </summary>
    Private Sub Remove1(ByVal value As Object) Implements IList.Remove
        If TypeOf value Is IQDCollectionEntry AndAlso Contains(CType(value, IQDCollectionEntry)) Then
            Remove(CType(value, IQDCollectionEntry))
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Runs a scripted sequence against a fresh QDcNamedObject collection and writes each step's
    ''' outcome to cProtocol. Each step catches its own exceptions so that later steps still run.
    ''' The result is False when the protocol reports a failure or an exception escapes, and the
    ''' error state pushed at the start is popped in Finally.
    ''' </summary>
    Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
        Dim ArrayOk As Boolean = False
        Dim TestOk As Boolean = True
        Dim TestCollection As New QDcNamedObject("QDcCollectionBase::SelfTest")
        Dim cE As Exception
        ' Entries 0 to 4 carry key1 to key5 and entry 6 carries keyNone, which is first looked up
        ' as absent and only stored near the end.
        Dim cEntryList() As QDbNamedObject = {New QDbNamedObject("key1", "text1"), _
                                              New QDbNamedObject("key2", "text2"), _
                                              New QDbNamedObject("key3", "text3"), _
                                              New QDbNamedObject("key4", "text4"), _
                                              New QDbNamedObject("key5", "text5"), _
                                              New QDbNamedObject("key2", "text2"), _
                                              New QDbNamedObject("keyNone", "nonexisting key test")}
        cProtocol.PushErrorState()
        cProtocol.WriteLine(QDeProtocolEntryType.TestClass, "*** QDcCollectionBase ***")
        Try
            QDgDebug.AutomaticTestInit("QDcCollectionBase", True)
            cProtocol.WriteLine(QDeProtocolEntryType.TestArea, "Method tests")

            'add some entries
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Filling 3 entries")
            Try
                ' After these three adds the list is [key1,key2,key3] at indices 0 to 2, which the
                ' count, Contains and IndexOf steps verify.
                TestCollection.Add(cEntryList(0))
                TestCollection.Add(cEntryList(1))
                TestCollection.Add(cEntryList(2))
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Filling collection was successful")
                cProtocol.WriteLine(QDeProtocolEntryType.Info, "Collection content:")
                TestCollection.DebugProtocol(cProtocol)
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'chekc number of entries
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Checking number of entries")
            Try
                If TestCollection.Count = 3 Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "3 entries found")
                Else
                    CType(cProtocol, System.IO.TextWriter).WriteLine("{0,-10} Only {1} entries found", "ERROR:", TestCollection.Count)
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'check key existence
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Check for key3")
            Try
                If TestCollection.Contains("key3") Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry is missing")
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Check for Entry2")
            Try
                If TestCollection.Contains(cEntryList(2)) Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry is missing")
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'get index number
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get index for key3")
            Try
                If TestCollection.IndexOf("key3") = 2 Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Index 2 found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong index {0} found", TestCollection.IndexOf("key3"))
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get index for Entry1")
            Try
                If TestCollection.IndexOf(cEntryList(1)) = 1 Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Index 1 found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong index {0} found", TestCollection.IndexOf(cEntryList(1)))
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'insert at index
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Insert Entry4 at index 2")
            Try
                ' Inserting key4 at 2 shifts key3 to 3, giving [key1,key2,key4,key3]; the next
                ' checks expect key4 at 2 and the key3 entry at 3.
                TestCollection.Insert(2, cEntryList(3))
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Insert was successful")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.IndexOf("key4") = 2 Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "New entry is at right position")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "New entry is at position {0}", TestCollection.IndexOf("key4"))
            End If

            'get item details
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get item at index 3")
            Try
                If TestCollection.Item(3) Is cEntryList(2) Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry with key2 found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong entry with {0} found", TestCollection.Item(3).Key)
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get item with key2")
            Try
                If TestCollection.Item("key2") Is cEntryList(1) Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry with key2 found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong entry with {0} found", TestCollection.Item(3).Key)
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'set item details
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- set (exchange) item at index 1 with Entry5")
            Try
                ' Replacing index 1 drops key2 from both stores, giving [key1,key5,key4,key3].
                TestCollection.Item(1) = cEntryList(4)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry5 could be set")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.IndexOf("key5") = 1 Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "New entry is at right position")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "New entry is at position {0}", TestCollection.IndexOf("key5"))
            End If

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- set (exchange) item with key5 with Entry2")
            Try
                ' Replaces the key5 entry with the original key2 object in the same slot,
                ' restoring [key1,key2,key4,key3].
                TestCollection.Item("key5") = cEntryList(1)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry2 could be set")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.IndexOf("key2") = 1 Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "New entry is at right position")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "New entry is at position {0}", TestCollection.IndexOf("key2"))
            End If

            'copy to array
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- all Entries to an array")
            ' The array is sized from the current Count, and the loop below compares each slot
            ' with the collection by identity.
            Dim cTargetArray(TestCollection.Count - 1) As IQDNamedObject
            Try
                TestCollection.CopyTo(cTargetArray, 0)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Array created")
                ArrayOk = True
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If ArrayOk Then
                For CheckIndex As Integer = 0 To TestCollection.Count - 1
                    If cTargetArray(CheckIndex) IsNot TestCollection.Item(CheckIndex) Then
                        cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry at Index {0} not the same in collection and target array")
                        cProtocol.WriteLine(QDeProtocolEntryType.Info, "Entry in collection: {0}, in array: {1}", _
                            TestCollection.Item(CheckIndex).Key, cTargetArray(CheckIndex).Key)
                        ArrayOk = False
                    End If
                Next
                If ArrayOk Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Target array has the same enries as the collection")
                End If
            End If

            'change key of an entry during active existence
            cProtocol.WriteLine(QDeProtocolEntryType.TestArea, "Additional tests of related functionality")
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Renaming key4 and checking key access")
            Try
                ' cEntryList(1) is the entry originally keyed key2, now at index 1. The following
                ' check expects KeyChangedHandler to have re-keyed it as NewKey4.
                cEntryList(1)._Name = "NewKey4"
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Old key4 successful renamed to NewKey4")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Contains("NewKey4") Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry with changed NewKey4 found in collection")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Renamed key not found")
            End If

            'errorneous tests
            cProtocol.WriteLine(QDeProtocolEntryType.TestArea, "Tests of errorneous access")
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Check for nonexisting key")
            Try
                If TestCollection.Contains("keyNone") Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Nonexisting entry found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry not found")
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Check for nonexisting Entry5")
            Try
                ' Entry5 was replaced earlier, so both Contains and IndexOf must report it as
                ' absent.
                If TestCollection.Contains(cEntryList(4)) Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Nonexisting entry found")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry not found")
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- nonexising key")
            Try
                If TestCollection.IndexOf("keyNone") = -1 Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Correct index value -1 returned")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong index {0} found", TestCollection.IndexOf("keyNone"))
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get index for nonexisting Entry5")
            Try
                If TestCollection.IndexOf(cEntryList(4)) = -1 Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Correct index value -1 returned")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Wrong index {0} found", TestCollection.IndexOf(cEntryList(4)))
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Insert Entry5 behind end (index 20)")
            Try
                ' 20 exceeds Count, so CheckListCount throws ArgumentOutOfRangeException, which
                ' counts as the expected outcome.
                TestCollection.Insert(20, cEntryList(4))
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Insert was successful")
            Catch cRangeE As ArgumentOutOfRangeException
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Returned expected Exception: " & cRangeE.GetType.ToString)
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get item at wrong index 20")
            Dim cEntry As IQDNamedObject
            Try
                ' The index getter has no CheckListCount, so here the ArgumentOutOfRangeException
                ' comes from ArrayList.
                cEntry = TestCollection.Item(20)
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry found")
            Catch cRangeE As ArgumentOutOfRangeException
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Returned expected Exception: " & cRangeE.GetType.ToString)
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- get item with nonexisting key")
            Try
                cEntry = TestCollection.Item("keyNone")
                If cEntry Is Nothing Then
                    cProtocol.WriteLine(QDeProtocolEntryType.Success, "Returned nothing as expected")
                Else
                    cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry with keyNone found")
                End If
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- try to add previously fetched key")
            Try
                ' keyNone was only looked up and never stored, so this Add succeeds.
                TestCollection.Add(cEntryList(6))
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry successfully added")
            Catch cE
                cProtocol.WriteException(cE)
            End Try

            'cleanup
            'remove a number of entries
            cProtocol.WriteLine(QDeProtocolEntryType.TestArea, "Cleanup tests")
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- item with index 1")
            Try
                ' Index 1 holds the renamed former key2 entry, so afterwards the key2 check must
                ' come back negative.
                TestCollection.RemoveAt(1)
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry removed")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Contains("key2") Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry with key2 still found")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry with key2 not anymore in collection")
            End If

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- item with key3")
            Try
                TestCollection.Remove("key3")
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry removed")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Contains("key3") Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry with key3 still found")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry with key3 not anymore in collection")
            End If

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Entry4")
            Try
                TestCollection.Remove(cEntryList(3))
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry removed")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Contains(cEntryList(3)) Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry4 still found")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry4 not anymore in collection")
            End If


            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Entry4")
            ' Re-adds Entry4 outside any Try so that its disposal can be observed; the check
            ' afterwards expects IsDisposingHandler to have removed it.
            TestCollection.Add(cEntryList(3))
            Try
                cEntryList(3).Dispose()
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Event sent")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Contains(cEntryList(3)) Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Entry4 still found")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Entry4 not anymore in collection")
            End If

            'all entries
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, QDgGlobal.DisplayClassAndMethod() & "- Get rid all entries")
            Try
                ' Clear must leave Count at 0; otherwise the remaining contents are written to the
                ' protocol.
                TestCollection.Clear()
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Clear successfully called")
            Catch cE
                cProtocol.WriteException(cE)
            End Try
            If TestCollection.Count = 0 Then
                cProtocol.WriteLine(QDeProtocolEntryType.Success, "Zero entries found")
            Else
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Still {0} entries found", TestCollection.Count)
                cProtocol.WriteLine(QDeProtocolEntryType.Info, "Found entries:")
                TestCollection.DebugProtocol(cProtocol)
            End If

            ' The protocol's failure record decides the result, so a step that only wrote Failed
            ' also makes the test fail.
            If cProtocol.ContainsFailed Then
                TestOk = False
            End If
        Catch cE
            cProtocol.WriteException(cE)
            TestOk = False
        Finally
            cProtocol.PopErrorState()
        End Try

        Dim TestResultText As String
        If TestOk Then
            TestResultText = "was successful"
        Else
            TestResultText = "failed"
        End If
        cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, String.Format("Test of {0} {1}!", "QDcCollectionBase", TestResultText))

        Return TestOk
    End Function

    ''' <summary>
    ''' OnViewsGet creates the list because it is passed as Nothing, lets the ViewsGet subscribers
    ''' fill it, and then the list is printed.
    ''' </summary>
    Public Overridable Sub DebugViews() Implements IQDDisplayable.DebugViews
        Dim cViewList As QDcView = Nothing
        OnViewsGet(cViewList)
        cViewList.DebugOutput()
    End Sub

#Region "Debug support"
    ''' <summary>
    ''' Asserts the invariants that the local mutators maintain: equal counts, each listed entry's
    ''' key present in the hashtable, each hashed value listed, and each hash key equal to its
    ''' value's current Key.
    ''' </summary>
    Private Sub CheckSanity()
        Log.Debug.Assert(pHashtable.Count = pList.Count, "Collection hashkey's and items count differs!", "")
        For Each Entry As IQDCollectionEntry In pList
            Log.Debug.Assert(pHashtable.Contains(Entry.Key), String.Format("Key {0} is in collection, but not in hashtable!", Entry.Key), "")
        Next
        Dim DictionaryEntry As DictionaryEntry
        For Each DictionaryEntry In pHashtable
            Log.Debug.Assert(pList.IndexOf(DictionaryEntry.Value) > -1, String.Format("Key {0} is in hashtable, but not in collection!", DictionaryEntry.Key), "")
            Log.Debug.Assert(DictionaryEntry.Key.ToString() = CType(DictionaryEntry.Value, IQDCollectionEntry).Key, "Key in hashtable and key of value differ!", "")
        Next
    End Sub

    Public Overridable ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
        Get
            ' The format is the class name, "/" and the debug id, "#" and the instance id, then ":
            ' Count = " and Count, which in referenced mode is the referenced collection's count.
            Return String.Format("{1}/{2}#{3}: Count = {0}", Count, QDgDebug.DebugClassName(Me.GetType), pDebugId, _Instance)
        End Get
    End Property

    Public Overridable Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
        QDgDebug.DebugOutput(Me)
    End Sub

    ''' <summary>
    ''' Reads the local stores even in referenced mode. More hash keys than list entries is reported
    ''' first, listing each key with its value's text, which assumes the values are QDbNamedObject.
    ''' Entries are then written through their own DebugProtocol when they support it, otherwise by
    ''' name and text or by key alone.
    ''' </summary>
    Public Overridable Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
        If pHashtable.Count > pList.Count Then
            cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Collection is inconsistent, there are more hash keys than entries in collection!")
            For Each DictionaryEntry As DictionaryEntry In pHashtable
                cProtocol.WriteLine("Key: {0}, Value: {1}", DictionaryEntry.Key, CType(DictionaryEntry.Value, QDbNamedObject).Text.Value)
            Next
        End If
        cProtocol.WriteLine("Collection contents of {0}:", _Debug)
        For Each NamedObject As IQDCollectionEntry In pList
            If TypeOf NamedObject Is IQDDebugSupport Then
                CType(NamedObject, IQDDebugSupport).DebugProtocol(cProtocol)
            ElseIf TypeOf NamedObject Is IQDNamedObject Then
                Dim TypedObject As IQDNamedObject = CType(NamedObject, IQDNamedObject)
                cProtocol.WriteLine("Name: {0}, Text: {1}", TypedObject.Name, TypedObject.Text.Value)
            Else
                cProtocol.WriteLine("Key: {0}", NamedObject.Key)
            End If
            If Not pHashtable.Contains(NamedObject.Key) Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Missing above entry's key in local hashtable")
            End If
        Next
    End Sub

    Public Overridable Sub DebugTree() Implements IQDDebugSupport.DebugTree
        QDgDebug.DebugTree(Me)
    End Sub

    ''' <summary>
    ''' Empty: this class adds no nodes of its own to a debug tree.
    ''' </summary>
    Public Overridable Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
    End Sub
#End Region

#Region "IDisposable Support"
    ''' <summary>
    ''' Runs the managed cleanup and suppresses finalization, following the usual dispose pattern.
    ''' </summary>
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

    ''' <summary>
    ''' Managed cleanup is Clear, which detaches this collection's handlers from every stored entry.
    ''' In referenced mode it empties the referenced collection instead.
    ''' </summary>
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            Me.Clear()
        End If
    End Sub
#End Region

#Region "Initialization functionality. ISupportInitialize Interface. Adapted for this base class with debugging support"
    Public Sub BeginInit() Implements ComponentModel.ISupportInitialize.BeginInit
        ' Only the outermost call clears the deferred flag. Changes deferred at any depth lead to
        ' the redisplay when the depth returns to zero.
        If pInitCounter = 0 Then
            pRedisplayNecessaryDeferred = False
        End If
        ' Calls nest: each BeginInit needs a matching EndInit before redisplays are raised again.
        pInitCounter += 1
    End Sub

    Public Sub EndInit() Implements ComponentModel.ISupportInitialize.EndInit
        ' Extra EndInit calls never drive the counter below zero. Only the call that reaches zero
        ' raises a deferred change: Begin, Begin, change, End leaves depth 1 and raises nothing,
        ' and the second End reaches 0 and raises one event.
        If pInitCounter > 0 Then
            pInitCounter -= 1
        End If
        If pInitCounter = 0 And pRedisplayNecessaryDeferred Then
            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
        End If
    End Sub
#End Region

    ''' <summary>
    ''' True marks this collection as one that dispose notices with RemoveQueryElementsOnly must
    ''' purge, as IsDisposingHandler checks.
    ''' </summary>
    Public Property IsContainingQueryElements As Boolean
        Get
            Return mIsContainingQueryElements
        End Get
        Set(value As Boolean)
            mIsContainingQueryElements = value
        End Set
    End Property

End Class
