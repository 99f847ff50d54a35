' Adds structure-member behaviour to an owning query element passed to the constructor: parent and
' child links, reading and writing RSZ table rows, delete and paste rules, priority entries and
' access checks. Nearly every member casts mStructureMember to QDbElement or IQDStructureMember,
' so the constructor must receive an object that implements both. The parent structure link is
' kept in step with the element's where-used list: the ParentStructure setter calls
' WhereUsedRemove and WhereUsedAdd on the element, and WhereUsedAdd and WhereUsedRemove here set
' ParentStructure again. Parent and child members form a tree, and the ParentMember setter keeps
' both sides of each link. Most IQDDisplayable members return empty or neutral values. The display
' logic is in the public ToDisplayHeader and ToDisplayDetail overloads, which return a three-state
' result ByRef.
Imports System.Collections

Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.Communication.RZX0

'''-----------------------------------------------------------------------
''' QDbStructureMember
''' Pendant gegen ABAP Typen RSZ_XELT_STRUC
'''-----------------------------------------------------------------------
Class QDbStructureMember
Implements IQDStructureMember
Implements IQDPropertyProvider

#Region "IQDDisplayable - Interface declarations"

   Public Event RedisplayNecessary As IQDDisplayable.RedisplayNecessaryEventHandler Implements IQDDisplayable.RedisplayNecessary

   Public Event ViewsGet As IQDDisplayable.ViewsGetEventHandler Implements IQDDisplayable.ViewsGet

#End Region

#Region "IQDCollectionEntry - Event declarations"

   Public Event KeyChanged As IQDCollectionEntry.KeyChangedEventHandler Implements IQDCollectionEntry.KeyChanged

#End Region

   Public Event IsDisposing As IQDDisposable.IsDisposingEventHandler Implements IQDDisposable.IsDisposing

   ''' <summary>
   ''' Empty handler: no views are added for this helper.
   ''' </summary>
   Public Sub OnViewsGet(ByRef cViewList As QDcView) Implements IQDDisplayable.OnViewsGet
   End Sub

#Region "Variables"

   ''' <summary>
   ''' The owning element, set once in the constructor. Its Uid, Text, Expanded, ChildMembers, Using
   ''' and WhereUsed are what the methods below read and write.
   ''' </summary>
   Dim mStructureMember As IQDStructureMember   ' Interface auf sich selbst - wg Klassenhierarchie
   ''' <summary>
   ''' Changed only through the ParentStructure setter, which also updates the owning element's
   ''' where-used entries. Methods that use it without a Nothing check (IsChangeGranted,
   ''' CommandAllowed for "ChangeEditDisplay") need a parent to be set.
   ''' </summary>
   Dim mParentStructure As QDbStructure
   ''' <summary>
   ''' Read through ParentMember; assigned only by the ParentMember setter, which also registers the
   ''' owning element in the parent's ChildMembers.
   ''' </summary>
   Dim mParentMember As IQDStructureMember
   ''' <summary>
   ''' Filled from the child side: a child's ParentMember setter adds the child's owning element
   ''' here and removes it again when it is detached.
   ''' </summary>
   Dim mChildMembers As New QDcElement("QDbStructureMember-ChildMembers")

#End Region

#Region "Constructor"
   ''' <summary>
   ''' Links the child collection to the owning element, so entries added to mChildMembers report
   ''' that element as their collection parent.
   ''' </summary>
   Public Sub New(ByVal iStructureMember As IQDStructureMember)
      mStructureMember = iStructureMember
      mChildMembers.CollectionParent = mStructureMember
   End Sub
#End Region

#Region "ParentComponent"
   ''' <summary>
   ''' Walks up from the parent structure. A reusable structure is the component itself; otherwise
   ''' the structure's own ParentComponent is returned. The result is Nothing when there is no
   ''' parent structure.
   ''' </summary>
   Function ParentComponent() As QDbElement
      Dim lStructure As QDbStructure = ParentStructure
      ParentComponent = Nothing
      If Not lStructure Is Nothing Then
         If lStructure.Reusable Then
            ParentComponent = lStructure
         Else
            ParentComponent = lStructure.ParentComponent
         End If
      End If
   End Function
#End Region

#Region "ParentStructure"
   Public Property ParentStructure() As QDbStructure Implements IQDStructureMember.ParentStructure
      Get
         Return mParentStructure
      End Get
      Set(ByVal iStructure As QDbStructure)
         ' A Static local in an instance property is kept per instance. It blocks re-entry while
         ' the element's WhereUsedRemove or WhereUsedAdd calls back into WhereUsedRemove or
         ' WhereUsedAdd here, which set ParentStructure again.
         Static mInParentStructure As Boolean
         Dim lElement As QDbElement

         ' Assigning the current value, the object itself, or assigning during a nested call does
         ' nothing.
         If Not mParentStructure Is iStructure AndAlso Not iStructure Is Me AndAlso Not mInParentStructure Then
            mInParentStructure = True
            lElement = mStructureMember  'Member: assigned by explicit (!) derived class
            ' The old structure is detached before the field changes and the new one is attached
            ' afterwards. Because the field already holds the new value when WhereUsedAdd runs, a
            ' callback into WhereUsedAdd sees the structure as the current parent and does not
            ' reassign it.
            If Not mParentStructure Is Nothing Then
               lElement.WhereUsedRemove(mParentStructure)
            End If
            mParentStructure = iStructure
            If Not mParentStructure Is Nothing Then
               lElement.WhereUsedAdd(iStructure)
            End If
            mInParentStructure = False
         End If
      End Set
   End Property
#End Region

#Region "Expanded"
   ''' <summary>
   ''' Forwarded to the owning element. FromTable and ToTable use only QDeAreaType.Nil when they
   ''' read and write the drill state.
   ''' </summary>
   Public Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean Implements IQDDisplayable.Expanded
      Get
         Return mStructureMember.Expanded(iAreaType)
      End Get
      Set(ByVal Value As Boolean)
         mStructureMember.Expanded(iAreaType) = Value
      End Set
   End Property
#End Region

#Region "ParentMember"
   ''' <summary>
   ''' The setter first detaches from the old parent, then cleans up the new value. A parent equal
   ''' to the owning element itself, or one found among its direct children, becomes Nothing, so the
   ''' member ends up as a root.
   ''' </summary>
   Public Property ParentMember() As IQDStructureMember Implements IQDStructureMember.ParentMember
      Get
         Return mParentMember
      End Get
      Set(ByVal iParentMember As IQDStructureMember)
         If Not mParentMember Is Nothing Then
            mParentMember.ChildMembers.Remove(CType(mStructureMember, QDbElement))
         End If
         If Not iParentMember Is Nothing AndAlso iParentMember Is mStructureMember Then
            iParentMember = Nothing
         End If
         If Not iParentMember Is Nothing AndAlso mChildMembers.Contains(iParentMember) Then
            iParentMember = Nothing
         End If
         mParentMember = iParentMember
         'Setzen benötigt Vorhandensein StructureMember (weiter oben) !!!
         If Not iParentMember Is Nothing Then
            ' The owning element, not this helper, is added to the new parent's child list, which
            ' is why mStructureMember has to be assigned before any parent is set.
            mParentMember.ChildMembers.Add(mStructureMember, True)
         End If
      End Set
   End Property

   Public ReadOnly Property ChildMembers() As QDcElement Implements IQDStructureMember.ChildMembers
      Get
         Return mChildMembers
      End Get
   End Property
#End Region

#Region "ChildMembersDeep"
   ''' <summary>
   ''' Recurses into each child that implements IQDStructureMember and passes along the same
   ''' collection. The loop runs over a ToArray snapshot, so a child list that changes during the
   ''' recursion does not break the enumeration.
   ''' </summary>
   Public Sub ChildMembersDeep(ByVal cMembers As QDcElement) Implements IQDStructureMember.ChildMembersDeep

      Dim lMember As IQDStructureMember = Nothing
      Dim lMemb As QDbElement = Nothing

      If Not ChildMembers Is Nothing Then
         For Each lMemb In ChildMembers.ToArray()
            If TypeOf (lMemb) Is IQDStructureMember Then
               lMember = CType(lMemb, IQDStructureMember)
               lMember.ChildMembersDeep(cMembers)
            End If
         Next
      End If
   End Sub
#End Region

#Region "Uid"
   ''' <summary>
   ''' Returns an empty Uid. The code in this class reads the real Uid from mStructureMember.Uid.
   ''' </summary>
   Private Property Uid() As String Implements IQDStructureMember.Uid
      Get
         Return ""
      End Get
      Set(ByVal Value As String)
      End Set
   End Property
#End Region

   Private ReadOnly Property IsKeyfigure() As Boolean Implements IQDStructureMember.IsKeyfigure
      Get
         Return False
      End Get
   End Property

#Region "QDbElement - implementierte Interfaces"

   ''' <summary>
   ''' Access is decided by the parent structure, so a parent must be set before this is read.
   ''' </summary>
   Public ReadOnly Property IsChangeGranted() As Boolean
      Get
         Return mParentStructure.IsChangeGranted
      End Get
   End Property
#End Region

#Region "FromTable"

   ''' <summary>
   ''' PARENT is looked up in iElements and assigned through the ParentMember setter, which also
   ''' registers this member as that parent's child. Only an Expanded drill state gives True;
   ''' Compressed and Leaf both store False.
   ''' </summary>
   Public Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement) Implements IQDStructureMember.FromTable
      ParentMember = iElements.Item(isEltProp.PARENT)
      Expanded(QDeAreaType.Nil) = (QDgEnum.ToDrillstate(isEltProp.DRILLSTATE) = QDeDrillstate.Expanded)
   End Sub

#Region "FromTableChildMembersSort"
   ''' <summary>
   ''' Reorders the owning element's children to match their positions in the parent structure's
   ''' Using list. For example, children B and A with Using indices 3 and 1 give the sorted list {1:
   ''' A, 3: B}, so A is removed and added again first, then B. Children that the structure does not
   ''' use are left where they are.
   ''' </summary>
   Friend Sub FromTableChildMembersSort()
      Dim lClosure As QDbElement
      Dim lList As New SortedList

      lClosure = Nothing
      If Not mStructureMember Is Nothing Then   'hierarchical structure member
         ' With no parent structure the sorted list stays empty, so the reordering loop below does
         ' nothing.
         If Not ParentStructure Is Nothing Then   'nothing if kyf in hier.struc
            For Each lClosure In mStructureMember.ChildMembers
               If ParentStructure.UsingContains(lClosure) Then
                  ' SortedList.Add throws on a duplicate key, so each child found has to have its
                  ' own index in the structure's Using list.
                  lList.Add(ParentStructure.UsingIndexOf(lClosure), lClosure)
               End If
            Next
         End If
         'umsortieren
         For Each lClosure In lList.Values
            If mStructureMember.ChildMembers.Contains(lClosure) Then
               mStructureMember.ChildMembers.Remove(lClosure)
            End If
            mStructureMember.ChildMembers.Add(lClosure, True)
         Next
      End If
   End Sub

#End Region

#End Region

#Region "FromUndoStrMemTable"

   ''' <summary>
   ''' Restores one parent link from an undo row: TELTUID names the child and SELTUID the parent,
   ''' the same layout that ToUndoStrMemTable writes. The assignment goes through the ParentMember
   ''' setter, so the child lists are updated as well.
   ''' </summary>
   Friend Sub FromUndoStrMemChildTable(ByVal isStrMemChild As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
      Dim lElementChild As IQDStructureMember
      Dim lElementParent As IQDStructureMember
      lElementChild = iElements(isStrMemChild.TELTUID)
      lElementParent = iElements(isStrMemChild.SELTUID)
      lElementChild.ParentMember = lElementParent
   End Sub

#End Region

#Region "FromUndoStrMemPrioTable"

   ''' <summary>
   ''' Adds a priority entry for iStrMem to the query that contains the parent structure, unless the
   ''' query's Priorities already holds one keyed by iStrMem.Uid. Without a parent structure or a
   ''' query, nothing happens.
   ''' </summary>
   Friend Sub FromUndoStrMemPrioTable(ByVal isStrMemPrio As RSZ_X_ELTPRIO _
                                      , ByVal iElements As QDcElement _
                                      , ByVal iStrMem As IQDStructureMember _
                                     )
      Dim lQuery As QDbQuery = Nothing
      Dim lPriority As QDbPriority = Nothing

      'Priority anlegen wenn noch nicht vorhanden
      If Not ParentStructure Is Nothing Then
         lQuery = ParentStructure.Parent(QDeElementType.Query)
         If Not lQuery Is Nothing Then
            lPriority = New QDbPriority(lQuery, CType(iStrMem, QDbElement))
            If Not lQuery.Priorities.Contains(iStrMem.Uid) Then
               lQuery.Priorities.Add(lPriority, False)
            End If
         End If
      End If

   End Sub

#End Region

#Region "RepairFinish"

   ''' <summary>
   ''' Completes a repair. When the owning element is marked repaired and its ErrorBag holds the
   ''' structure it belonged to under "AddToStructure", that entry is removed and the element is
   ''' attached to that structure again. The structure gets information message 980 only if it has
   ''' no messages yet, and only after edit access has been requested. The element always gets
   ''' warning 979.
   ''' </summary>
   Public Sub RepairFinish()
      Dim lElement As QDbElement
      Dim lStructure As QDbStructure

      lElement = mStructureMember  'Member: assigned by explicit (!) derived class

      If lElement.IsRepaired AndAlso lElement.ErrorBag.Contains("AddToStructure") Then
         ' The bag entry is removed before ParentStructure is set. The setter's WhereUsedAdd
         ' callback would otherwise find the same structure as parent and remove the entry itself.
         lStructure = CType(lElement.ErrorBag.Item("AddToStructure"), QDbStructure)
         lElement.ErrorBag.Remove("AddToStructure")
         If Not lStructure.HasMessages Then
            lStructure.RequestAccessLevel(QDeAccess.Edit)
            lStructure.MessageList.Add(lStructure, QDeAreaType.Nil, QDeMessageType.Information, 980 _
                                    , lStructure(QDeDescriptionType.ObjectName) _
                                    , lStructure(QDeDescriptionType.Text) _
                                    , "", "" _
                                    )
         End If
         CType(lElement, IQDStructureMember).ParentStructure = lStructure
         lElement.MessageList.Add(lElement, QDeAreaType.Nil, QDeMessageType.Warning, 979 _
                                  , lElement.Description(QDeDescriptionType.ObjectName) _
                                  , lElement.Description(QDeDescriptionType.Text) _
                                  , "", "" _
                                  )
      End If
   End Sub
#End Region

#Region "ToTable"
   ''' <summary>
   ''' Returns an empty string for every copy info; the Uid written to tables comes from the owning
   ''' element.
   ''' </summary>
   Public Function UidGet(ByVal iToTableInfo As QDbCopyInfo) As String _
                      Implements IQDStructureMember.UidGet
      Return ""
   End Function

   ''' <summary>
   ''' Writes the parent reference and the drill state. A member with no children is Leaf; otherwise
   ''' Expanded(Nil) chooses between Expanded and Compressed. For example, two children and Expanded
   ''' False give Compressed. Returns True in every case.
   ''' </summary>
   Public Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP _
                           , ByVal iToTableInfo As QDbCopyInfo _
                          ) As Boolean Implements IQDStructureMember.ToTable
      Dim lDrillment As QDeDrillstate

      isEltProp.PARENT = QDgGlobal.GetValue(mParentMember, iToTableInfo)
      If mChildMembers.Count > 0 Then
         If Expanded(QDeAreaType.Nil) Then
            lDrillment = QDeDrillstate.Expanded
         Else
            lDrillment = QDeDrillstate.Compressed
         End If
      Else
         lDrillment = QDeDrillstate.Leaf
      End If
      isEltProp.DRILLSTATE = QDgEnum.ToAbap(lDrillment)
      ToTable = True
   End Function
#End Region

#Region "ToTableStructureXRef"

   ''' <summary>
   ''' Fills in a cross-reference row. When the source is a sheet, the row is marked with the Flat
   ''' layout type and as optional; for other sources the row is left as it is. Returns True in
   ''' every case.
   ''' </summary>
   Public Function ToTable(ByVal iSource As QDbElement _
                           , ByVal isEltXRef As RSZ_X_ELTXREF _
                           , ByVal iToTableInfo As QDbCopyInfo _
                          ) As Boolean
      If TypeOf (iSource) Is QDbSheet Then
         isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Flat)
         isEltXRef.OPTIONAL = QDgEnum.ToAbap(True)
      End If
      Return True
   End Function
#End Region

#Region "ToUndoStrMemTable"
   ''' <summary>
   ''' Adds one row per direct child, with SELTUID set to this member's Uid, TELTUID to the child's
   ''' Uid and LAYTP Nil. A pair already in the table is skipped, so repeated calls for the same
   ''' member add no duplicates. The check is a linear scan of the table for each child.
   ''' </summary>
   Public Overridable Function ToUndoStrMemTable(ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable _
                                                , ByVal iToTableInfo As QDbCopyInfo _
                                               ) As Boolean
      Dim lIsEltXRef As RSZ_X_ELTXREF
      Dim lChild As QDbElement
      Dim lFound As Boolean
      Dim lResult As Boolean = True

      For Each lChild In mChildMembers
         lFound = False
         For Each lIsEltXRef In itStrMemChildMembers
            If lIsEltXRef.SELTUID = mStructureMember.Uid AndAlso lIsEltXRef.TELTUID = lChild.Uid Then
               lFound = True
               Exit For
            End If
         Next lIsEltXRef

         If Not lFound Then
            lIsEltXRef = New RSZ_X_ELTXREF
            itStrMemChildMembers.Add(lIsEltXRef)
            lIsEltXRef.SELTUID = mStructureMember.Uid
            lIsEltXRef.TELTUID = lChild.Uid
            lIsEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Nil)
         End If
      Next lChild

      Return lResult
   End Function
#End Region

#Region "ToUndoStrMemPrioTable"
   ''' <summary>
   ''' Appends every priority of the query that contains the parent structure, not only this
   ''' member's own, unless CompareTo finds a matching row. A priority is added only when its own
   ''' ToTable call returns True. Without a parent structure or a query the table is left unchanged.
   ''' </summary>
   Public Overridable Function ToUndoStrMemPrioTable(ByVal itStrMemPrio As RSZ_X_ELTPRIOTable _
                                                     , ByVal iToTableInfo As QDbCopyInfo _
                                                     , ByVal iStrMem As IQDStructureMember _
                                                    ) As Boolean

      Dim lPriority As QDbPriority
      Dim lTabPrio As RSZ_X_ELTPRIO
      Dim lFound As Boolean
      Dim lResult As Boolean = True
      Dim lQuery As QDbQuery = Nothing

      lPriority = Nothing

      If Not ParentStructure Is Nothing Then
         lQuery = ParentStructure.Parent(QDeElementType.Query)

         If Not lQuery Is Nothing Then

            For Each lPriority In lQuery.Priorities
               'exist in table?
               lFound = False
               For Each lTabPrio In itStrMemPrio
                  If lPriority.CompareTo(lTabPrio) = 0 Then
                     lFound = True
                     Exit For
                  End If
               Next lTabPrio

               If Not lFound Then
                  lTabPrio = New RSZ_X_ELTPRIO
                  If lPriority.ToTable(lTabPrio, iToTableInfo) Then
                     itStrMemPrio.Add(lTabPrio)
                  End If
               End If
            Next lPriority

         End If
      End If

      Return lResult
   End Function
#End Region

#Region "CopyListAdd"
   ''' <summary>
   ''' Single mode always allows the member. Other modes allow it only when its parent structure is
   ''' already in the copy list, and never when there is no parent structure.
   ''' </summary>
   Public Function CopyListAdd(ByVal iCopyMode As QDeMode _
                        , ByVal cCopyList As QDcElement _
                       ) As Boolean
      ' Same logic for cut and copy

      CopyListAdd = (iCopyMode = QDeMode.Single)
      If Not CopyListAdd AndAlso Not mParentStructure Is Nothing Then
         ' nothing on management level (e.g. value type members)
         CopyListAdd = cCopyList.Contains(mParentStructure)
      End If
   End Function
#End Region

#Region "DeleteListGet"

   ''' <summary>
   ''' Deletion is supported only in the Flat and FlatWithRoot modes. It adds the owning element and
   ''' every cell among its Using entries that has this member as either coordinate. Other modes
   ''' return False and leave the list unchanged.
   ''' </summary>
   Public Overridable Function DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo _
                                      , ByVal cDeleteList As QDcElement _
                                     ) As Boolean
      Dim lElement As QDbElement
      Dim lElement1 As QDbElement
      Dim lCell As IQDCell
      Dim lOK As Boolean

      '1. logisches Loeschen des Elements immer vorausgesetzt
      If iDeleteInfo.DeleteType = QDeMode.Flat OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
         lElement = mStructureMember  'Member: assigned by explicit (!) derived class
         cDeleteList.Add(lElement, True)

         For Each lElement1 In lElement.Using
            lOK = False
            If TypeOf lElement1 Is IQDCell Then
               lCell = CType(lElement1, IQDCell)
               lOK = lCell.Coordinate1 Is mStructureMember OrElse lCell.Coordinate2 Is mStructureMember
            End If
            If lOK Then
               cDeleteList.Add(lElement1, True)
            End If
         Next lElement1
         DeleteListGet = True
      Else
         DeleteListGet = False
      End If
   End Function

#End Region

#Region "DeleteIgnoreListGet"

   ''' <summary>
   ''' Lists the elements whose references should not block a delete: each structure in the member's
   ''' WhereUsed list and the query that contains the member.
   ''' </summary>
   Public Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo _
                           , ByVal cIgnoreList As QDcElement _
                          ) Implements IQDStructureMember.DeleteIgnoreListGet
      Dim lElement As QDbElement

      For Each lElement In CType(mStructureMember, QDbElement).WhereUsed
         If TypeOf (lElement) Is QDbStructure Then
            cIgnoreList.Add(lElement, True)
         End If
      Next lElement

      lElement = mStructureMember
      lElement = lElement.Parent(QDeElementType.Query)  'query stays
      If Not lElement Is Nothing Then
         cIgnoreList.Add(lElement, True)
      End If

   End Sub

#End Region

#Region "DeletePrepare"
   ''' <summary>
   ''' A member of a reusable structure may be deleted only when QDbWhereUsedManager reports no
   ''' references outside the ignore list; any it finds are returned in eWhereUsed. A member of a
   ''' non-reusable structure is always prepared. ParentStructure must be set, because Reusable is
   ''' read without a check.
   ''' </summary>
   Public Function DeletePrepare(ByVal iDeleteInfo As QDbDeleteInfo _
                          , ByRef cDeleteList As QDcElement _
                          , ByRef eWhereUsed As QDcWhereUsedInfo _
                         ) As Boolean
      Dim lIgnoreList As New QDcElement(QDgGlobal.DisplayClassAndMethod())
      Dim lPrepared As Boolean = True

      DeleteIgnoreListGet(iDeleteInfo, lIgnoreList)
      If ParentStructure.Reusable Then
         lPrepared = Not QDbWhereUsedManager.ExternalReferencesGet(mStructureMember, eWhereUsed, lIgnoreList)
      End If
      DeletePrepare = lPrepared
   End Function
#End Region

#Region "DeleteInternalSingle"

   ''' <summary>
   ''' Deleting a single member only detaches its children through Clear, and then reports success.
   ''' </summary>
   Public Function DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo _
                                ) As Boolean
      Clear()
      DeleteInternalSingle = True
   End Function
#End Region

#Region "ChangedChildGet / ChangedClear"
   Public Function ChangedChildGet() As QDbElement
      Dim lElement As QDbElement
      Dim lMember As QDbElement = Nothing

      For Each lElement In CType(mStructureMember, QDbElement).Using
         ' Cells are skipped. The result is the first other using element that was changed, or Nothing if there is none.
         If Not TypeOf (lElement) Is IQDCell AndAlso lElement.Changed(False) Then
            lMember = lElement
            Exit For
         End If
      Next lElement
      ChangedChildGet = lMember
   End Function

   ''' <summary>
   ''' Resets the Changed flag on the same non-cell Using entries that ChangedChildGet inspects.
   ''' iResetRepair is passed along as the property argument.
   ''' </summary>
   Public Sub ChangedClear(ByVal iResetRepair As Boolean)
      Dim lElement As QDbElement
      For Each lElement In CType(mStructureMember, QDbElement).Using
         If Not TypeOf lElement Is IQDCell Then
            lElement.Changed(iResetRepair) = False
         End If
      Next lElement
   End Sub
#End Region

#Region "WhereUsedAdd / Remove"

   ''' <summary>
   ''' Called when an element starts using the owning element. Only structures matter here. If the
   ''' structure is already the parent, this confirms a repaired link and removes the
   ''' "AddToStructure" marker. Any other structure becomes the new parent structure through the
   ''' setter.
   ''' </summary>
   Public Sub WhereUsedAdd(ByVal iElement As QDbElement)
      Dim lBag As Hashtable
      Dim lElement As QDbElement

      If TypeOf (iElement) Is QDbStructure Then

         If ParentStructure Is iElement Then
            lElement = mStructureMember  'Member: assigned by explicit (!) derived class
            If lElement.IsRepaired Then
               lBag = lElement.ErrorBag
               If lBag.Contains("AddToStructure") Then
                  lBag.Remove("AddToStructure")
               End If
            End If
         Else
            'Hier wird angenommen, dass es sich um einen Member einer variablen Struktur handelt !
            ParentStructure = iElement
         End If
      End If

   End Sub

   ''' <summary>
   ''' Only removing the current parent structure clears the link; removing any other user leaves it
   ''' unchanged.
   ''' </summary>
   Public Sub WhereUsedRemove(ByVal iElement As QDbElement)

      If iElement Is ParentStructure Then
         ParentStructure = Nothing  'Member: set by explicit (!) derived class
      End If
   End Sub
#End Region

#Region "ToDisplayHeader, ToDisplayDetail, ToDisplayViewGet, ContextMenu, IsMultiSelectAllowed"
   ''' <summary>
   ''' Every private IQDDisplayable and IQDCollectionEntry member below returns an empty or neutral
   ''' value, and its setter does nothing.
   ''' </summary>
   Private ReadOnly Property Item(ByVal iDisplayContext As QDbDisplayContext) As String
      Get
         Return ""
      End Get
   End Property

   Private ReadOnly Property Text() As String Implements IQDDisplayable.Text
      Get
         Return ""
      End Get
   End Property

   Private Property ExpandOnNextRefresh() As Boolean Implements IQDDisplayable.ExpandOnNextRefresh
      Get
         Return False
      End Get
      Set(ByVal Value As Boolean)
      End Set
   End Property

   Private ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String Implements IQDDisplayable.Description
      Get
         Return ""
      End Get
   End Property

   Private ReadOnly Property IconId() As Integer Implements IQDDisplayable.IconId
      Get
         Return -1
      End Get
   End Property

   'Actual area type
   Private Property EditOnNextRefresh() As QDeAreaType Implements IQDDisplayable.EditOnNextRefresh
      Get
         EditOnNextRefresh = QDeAreaType.Nil
      End Get
      Set(ByVal Value As QDeAreaType)
      End Set
   End Property
   Private Property FocusOnNextRefresh() As QDeAreaType Implements IQDDisplayable.FocusOnNextRefresh
      Get
         FocusOnNextRefresh = QDeAreaType.Nil
      End Get
      Set(ByVal Value As QDeAreaType)
      End Set
   End Property


   Private ReadOnly Property ActionSource() As IQDDisplayable
      Get
         Return Nothing
      End Get
   End Property

   Private ReadOnly Property Key() As String Implements IQDDisplayable.Key
      Get
         Return ""
      End Get
   End Property

   Private Property CollectionEntryKey() As String Implements IQDCollectionEntry.Key
      Get
         Return ""
      End Get
      Set(ByVal Value As String)
      End Set
   End Property

   ''' <summary>
   ''' Starts from AskArea, then applies a rule per command name. "ChangeEditDisplay" is delegated
   ''' to the parent structure, which must be set. The InfoProvider check runs last, so it overrides
   ''' every earlier rule for that area.
   ''' </summary>
   Public Sub CommandAllowed(ByVal iCommand As QDbCommandBase _
                             , ByVal iCommandContext As QDbCommandContext _
                             , ByRef cResult As QDeCommandAllowed _
                            ) Implements IQDDisplayableBase.CommandAllowed
      QDgGlobal.ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)

      Select Case iCommand.Name
         Case "PasteAsChild"
            QDgGlobal.ToCommandAllowed((iCommandContext.AreaType <> QDeAreaType.SelectionDetail), cResult)
         Case "ViewProperties"
            QDgGlobal.ToCommandAllowed(True, cResult)
         Case "EditElement"
            QDgGlobal.ToCommandAllowed(True, cResult)
         Case "NewSelection"
            QDgGlobal.ToCommandAllowed(True, cResult)
         Case "NewFormula"
            QDgGlobal.ToCommandAllowed(True, cResult)
         Case "ChangeEditDisplay"
            mParentStructure.CommandAllowed(iCommand, iCommandContext, cResult)
      End Select

      If iCommandContext.AreaType = QDeAreaType.InfoProvider Then
         QDgGlobal.ToCommandAllowed(False, cResult)
      End If

   End Sub
   ''' <summary>
   ''' EditElement is always added. In FormulaOperands the StructureMember and InsertToken entries
   ''' are added, in FormulaEdit nothing else is added, and in every other area StructureMember is
   ''' added.
   ''' </summary>
   Public Overridable Sub ContextMenu(ByVal iCommandContext As QDbCommandContext _
                                      , ByRef cPopupMenu As QDePopupMenu _
                                     ) Implements IQDDisplayableBase.ContextMenu
      cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement

      Select Case iCommandContext.AreaType
      Case QDeAreaType.FormulaOperands
         cPopupMenu = cPopupMenu _
         Or QDePopupMenu.StructureMember _
         Or QDePopupMenu.InsertToken
      Case QDeAreaType.FormulaEdit
         cPopupMenu = cPopupMenu  'disable edit formula button
      Case Else
         cPopupMenu = cPopupMenu _
         Or QDePopupMenu.StructureMember
      End Select
   End Sub

   ''' <summary>
   ''' The interface display entry points return Dispose; the actual rendering is done by the public
   ''' overloads that return a three-state result.
   ''' </summary>
   Private Function ToDisplay(ByVal cView As IQDView _
                              , ByVal iDisplayContext As QDbDisplayContext _
                             ) As QDeToDisplayResult Implements IQDDisplayable.ToDisplay
      Return QDeToDisplayResult.Dispose
   End Function

   Private Function ToDisplayHeader(ByVal cView As IQDView _
                                    , ByVal iDisplayContext As QDbDisplayContext _
                                   ) As QDeToDisplayResult Implements IQDDisplayable.ToDisplayHeader
      Return QDeToDisplayResult.Dispose
   End Function

   Private Function ToDisplayDetail(ByVal cView As IQDView _
                                    , ByVal iDisplayContext As QDbDisplayContext _
                                   ) As QDeToDisplayResult Implements IQDDisplayableBase.ToDisplayDetail
      Return QDeToDisplayResult.Dispose
   End Function

   ''' <summary>
   ''' The result defaults to Inherited. In the selection detail, dependent views are cleared and a
   ''' text-and-using redisplay is requested. In sheet, InfoProvider and FormulaOperands areas, a
   ''' member that has a parent but is shown outside a hierarchical structure gets False only when
   ''' its usage changed, and takes the owning element's text when the text changed.
   ''' </summary>
   Public Sub ToDisplayHeader(ByVal cView As IQDView _
                              , ByVal iDisplayContext As QDbDisplayContext _
                              , ByRef eResult As QDeThreeState _
                             )
      Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

      eResult = QDeThreeState.Inherited

      If lAreaType = QDeAreaType.SelectionDetail Then
         cView.Deps.Clear()
         iDisplayContext.RedisplayDetails = QDaChangeDetailEventArgs.TextAndUsing
      End If

      If QDgGlobal.AreaChecks.AreaIsSheet(iDisplayContext) OrElse QDgGlobal.AreaChecks.AreaIsInfoProvider(iDisplayContext) OrElse lAreaType = QDeAreaType.FormulaOperands Then
         If Not ParentMember Is Nothing AndAlso Not iDisplayContext.IsHierarchicalStructure Then
            eResult = QDeThreeState.False
            If Not iDisplayContext.RedisplayDetails.UsingChanged Then
               eResult = QDeThreeState.Inherited
            End If
            If iDisplayContext.RedisplayDetails.TextChanged Then
               cView.Text = mStructureMember.Text
            End If
         ElseIf iDisplayContext.RedisplayDetails.UsingChanged Then
            cView.Deps.Clear()
         End If
      End If

   End Sub
   ''' <summary>
   ''' A member without children is always selectable. Otherwise the context is flagged as
   ''' hierarchical only while the children render; the flag is set and cleared in pairs, so each
   ''' True must be followed by a False. The view then takes over the member's expansion state.
   ''' </summary>
   Public Sub ToDisplayDetail(ByVal cView As IQDView _
                              , ByVal iDisplayContext As QDbDisplayContext _
                              , ByRef eResult As QDeThreeState _
                             )
      Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

      eResult = QDeThreeState.Inherited
      If QDgGlobal.AreaChecks.AreaIsSheet(iDisplayContext) OrElse QDgGlobal.AreaChecks.AreaIsInfoProvider(iDisplayContext) OrElse lAreaType = QDeAreaType.FormulaOperands Then
         If ChildMembers.Count = 0 Then
            eResult = QDeThreeState.True ' allow selecting a childless member in structure
         Else
            iDisplayContext.HierarchicalStructure(True)
            If ChildMembers.ToDisplay(cView, iDisplayContext) = QDeToDisplayResult.Display Then
               eResult = QDeThreeState.True
            End If
            iDisplayContext.HierarchicalStructure(False)
            cView.Expanded = Expanded(QDeAreaType.Nil)
         End If
      ElseIf lAreaType = QDeAreaType.FormulaEdit Then
         eResult = QDeThreeState.True ' allow selecting last node in selection area
      ElseIf iDisplayContext.AreaType = QDeAreaType.CellNormal Then
         ' The implicit conversion needs the view to be a QDbViewCell in the CellNormal area, and
         ' ParentStructure must be set.
         Dim lVar As QDbViewCell = cView
         Dim lStruc As QDbStructure = ParentStructure
         'Column Structure Member: 
         'Row Structure member: add 1 since 0 is keyfigure 
         Dim lColumnModel As Integer = lStruc.UsingIndexOf(CType(mStructureMember, QDbElement))
         If lStruc Is iDisplayContext.ColumnStructure Then
            lVar.RowModel = 0
            lVar.ColumnModel = lColumnModel + 1
         ElseIf Not iDisplayContext.ColumnStructure Is Nothing Then
            lVar.RowModel = lColumnModel + 1
            lVar.ColumnModel = 0
         End If
         eResult = QDeThreeState.True
      End If

   End Sub

   Public Overridable Function ToDisplayViewGet(ByVal iDisplayContext As QDbDisplayContext _
                                         , Optional ByVal iKeyExtension As String = "" _
                                        ) As IQDView Implements IQDDisplayable.ToDisplayViewGet

      Return Nothing
   End Function
#End Region

#Region "IsReloaded"
   Private Property IsReloaded() As Boolean
      Get
         Return False
      End Get
      Set(ByVal Value As Boolean)
      End Set
   End Property
#End Region

   ''' <summary>
   ''' Multi-selection is allowed only when every other selected object is also a structure member.
   ''' </summary>
   Public Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean Implements IQDDisplayable.IsMultiSelectAllowed
      IsMultiSelectAllowed = TypeOf (iIQDDisplayable) Is IQDStructureMember
   End Function

#Region "PrepareUndo"
   Public Sub PrepareUndo(ByVal iView As IQDView) Implements IQDChangeable.PrepareUndo
   End Sub
#End Region

#Region "PasteAllowed / Paste"

   ''' <summary>
   ''' A flat target area is forwarded to the member's flat area and marked as IsForwarded. For
   ''' other targets, local rules run first and the parent structure has the final say. When no
   ''' source is available, the return value is never set.
   ''' </summary>
   Public Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions Implements IQDChangeable.PasteAllowed
      Dim lArea As QDbArea
      Dim lElement As QDbElement
      Dim lAllowed As Boolean

      If cPasteInfo.SourceAvailable Then
         If cPasteInfo.TargetAreaIsFlat Then
            lElement = mStructureMember  'Member: assigned by explicit (!) derived class
            lArea = lElement.ParentArea(QDeAreaType.Flat)
            cPasteInfo.IsForwarded = True
            PasteAllowed = lArea.PasteAllowed(cPasteInfo)
         Else
            ' AndAlso binds more tightly than OrElse: a value type is always allowed, and any
            ' other source only when it is neither a drilldown nor a structure.
            lAllowed = cPasteInfo.SourceIsValueType OrElse Not cPasteInfo.SourceIsDrilldown AndAlso Not cPasteInfo.SourceIsStructure
            If cPasteInfo.SourceIsCharacteristic AndAlso cPasteInfo.TargetAreaIsSheet Then
               lAllowed = False
            End If
            If cPasteInfo.SourceIsStructureMember AndAlso cPasteInfo.TargetIsStructureMember Then
               If cPasteInfo.IsCut Then
                  ' A cut is refused when the target is the source itself or lies below it;
                  ' IsChild walks up the target's parent chain.
                  lAllowed = Not CType(cPasteInfo.Target, IQDStructureMember).IsChild(cPasteInfo.Source) AndAlso Not cPasteInfo.Target Is cPasteInfo.Source
               Else
                  lAllowed = True
               End If
            End If
            If lAllowed Then
               ' For inverse formulas: two inverse formulas may only go above or below each other,
               ' and an inverse source that is already a direct child may only be dropped on the
               ' item. Either case skips the parent structure check.
               If TypeOf cPasteInfo.Source Is IQDFormulaInverse AndAlso TypeOf cPasteInfo.Target Is IQDFormulaInverse Then
                  Dim lSource As IQDFormulaInverse = cPasteInfo.Source
                  Dim lTarget As IQDFormulaInverse = cPasteInfo.Target
                  If lSource.IsInverse Then
                     If lTarget.IsInverse Then
                        PasteAllowed = QDeRelativePositions.AboveAndBelow
                        lAllowed = False
                     Else
                        If mChildMembers.Contains(TryCast(cPasteInfo.Source, QDbElement)) Then
                           PasteAllowed = QDeRelativePositions.OnItem
                           lAllowed = False
                        End If
                     End If
                  End If
               End If
            End If
            ' Any position the parent structure accepts is widened to All.
            If lAllowed Then
               PasteAllowed = ParentStructure.PasteAllowed(cPasteInfo)
               If PasteAllowed <> QDeRelativePositions.Nil Then
                  PasteAllowed = QDeRelativePositions.All
               End If
            End If
         End If
      End If
   End Function

   ''' <summary>
   ''' For a sheet target, the insert index is the member's own position in its parent structure,
   ''' plus one unless the Above bit is set. For example, index 4 with Below inserts at 5. A flat
   ''' target is handled by the flat area. Any other target returns False.
   ''' </summary>
   Public Function Paste(ByVal iPasteInfo As QDbPasteInfo _
                  , ByVal iRelativePosition As QDeRelativePositions _
                  , ByRef eUndoBuffer As QDbUndoRedoBuffer _
                 ) As Boolean Implements IQDChangeable.Paste
      Dim lIndex As Integer
      Dim lArea As QDbArea
      Dim lElement As QDbElement

      If iPasteInfo.TargetAreaIsSheet Then
         lIndex = mStructureMember.ParentStructure.UsingIndexOf(CType(mStructureMember, QDbElement))
         If (iRelativePosition And QDeRelativePositions.Above) <> QDeRelativePositions.Above Then
            lIndex = lIndex + 1
         End If
         Paste = mStructureMember.ParentStructure.Paste(lIndex, iPasteInfo, iRelativePosition, eUndoBuffer)
      ElseIf iPasteInfo.TargetAreaIsFlat Then
         lElement = mStructureMember  'Member: assigned by explicit (!) derived class
         lArea = lElement.ParentArea(QDeAreaType.Flat)
         Paste = lArea.DoAreaPaste(lElement, iRelativePosition, iPasteInfo, eUndoBuffer)
      End If
   End Function
#End Region

#Region "Undo / Redo"
   ''' <summary>
   ''' Undo and Redo report success and change nothing; PrepareUndo stores no state either.
   ''' </summary>
   Public Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer _
                 , ByRef cRedoBuffer As QDbUndoRedoBuffer _
                ) As Boolean _
                    Implements IQDChangeable.Undo
      Undo = True
   End Function

   Public Function Redo(ByVal cRedoBuffer As QDbUndoRedoBuffer) As Boolean _
           Implements IQDChangeable.Redo
      Redo = True
   End Function
#End Region

#Region "Dispose"
   ''' <summary>
   ''' Standard dispose pattern; the overridable Dispose(Boolean) does nothing here.
   ''' </summary>
   Public Sub Dispose() Implements IDisposable.Dispose
      Dispose(True)
      GC.SuppressFinalize(Me)
   End Sub

   Protected Overridable Sub Dispose(ByVal disposing As Boolean)
   End Sub
#End Region

#Region "DebugViews"
   Public Overridable Sub DebugViews() Implements IQDDisplayable.DebugViews
   End Sub
#End Region

#Region "_Debug, DebugOutput, DebugProtocol, DebugTree, DebugTreenode"
   ''' <summary>
   ''' Reads the parent structure's debug text, so a parent must be set.
   ''' </summary>
   Public ReadOnly Property _Debug() As String Implements IQDDebugSupport._Debug
      Get
         _Debug = String.Format("- ParentStr: {0}", DirectCast(ParentStructure, QDbElement)._Debug)
      End Get
   End Property
   Public Sub DebugOutput() Implements IQDDebugSupport.DebugOutput
      QDgDebug.DebugOutput(Me)
   End Sub
   Public Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput) Implements IQDDebugSupport.DebugProtocol
      cProtocol.WriteLine(_Debug)
   End Sub
   Public Sub DebugTree() Implements IQDDebugSupport.DebugTree
      QDgDebug.DebugTree(Me)
   End Sub
   Public Sub DebugTreeNode(ByVal iParent As QDbProtocolNode) Implements IQDDebugSupport.DebugTreeNode
      iParent.WriteLine(_Debug)
   End Sub

   ''' <summary>
   ''' Text and input mode properties belong to the owning element; every other property returns
   ''' Nothing.
   ''' </summary>
   Public Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
      PropertyParent = Nothing

      Select Case True
         Case TypeOf iProperty Is QDpText
            PropertyParent = mStructureMember
         Case TypeOf iProperty Is QDpInputMode
            PropertyParent = mStructureMember
      End Select
   End Function
#End Region

#Region "ChangePriorityEntry"
   ''' <summary>
   ''' Removes the priority keyed by iStrMem.Uid from the query that contains this member's parent
   ''' structure. Returns True only when such an entry existed and was removed.
   ''' </summary>
   Public Function RemovePriorityEntry(ByVal iStrMem As IQDStructureMember) As Boolean
      Dim lResult As Boolean = False
      Dim lStruc As QDbStructure = Nothing
      Dim lQuery As QDbQuery = Nothing

      If Not iStrMem Is Nothing Then
         lStruc = Me.ParentStructure
         If Not lStruc Is Nothing Then
            lQuery = lStruc.Parent(QDeElementType.Query)
            If Not lQuery Is Nothing Then
               If lQuery.Priorities.Contains(iStrMem.Uid) Then
                  lQuery.Priorities.Remove(iStrMem.Uid)
                  lResult = True
               End If
            End If
         End If
      End If

      Return (lResult)
   End Function

   ''' <summary>
   ''' Looks up iStrMem's priority in the query, creating one for the element in the event args when
   ''' there is none. It then applies the changed property so that the priority raises its own
   ''' change handling.
   ''' </summary>
   Public Function ChangePriorityEntry(ByVal iStrMem As IQDStructureMember, ByVal iEventArgs As QDaPrioChangedEventArgs) As Boolean
      Dim lResult As Boolean = False
      Dim lStruc As QDbStructure = Nothing
      Dim lQuery As QDbQuery = Nothing
      Dim lPriority As QDbPriority = Nothing
      Dim lElement As QDbElement

      If Not iStrMem Is Nothing Then
         lStruc = Me.ParentStructure
         If Not lStruc Is Nothing Then
            lQuery = lStruc.Parent(QDeElementType.Query)
            If Not lQuery Is Nothing Then
               lPriority = lQuery.Priorities.Item(iStrMem.Uid)
               If lPriority Is Nothing Then
                  lElement = iEventArgs.Element
                  lPriority = New QDbPriority(lQuery, lElement)
                  lQuery.Priorities.Add(lPriority, False)
               End If

               lPriority.PropChange(iEventArgs.PrioProperty) 'call the proptpe to trigger save flag and changeevent
            End If
         End If
      End If

      Return (lResult)
   End Function
#End Region

#Region "ExChangePriorityEntry"
   ''' <summary>
   ''' Moves the existing priority keyed by iStrMem.Uid to iTarget. Nothing happens when there is no
   ''' priority or no target.
   ''' </summary>
   Public Function ExChangePriorityEntry(ByVal iStrMem As IQDStructureMember, ByVal iTarget As QDbElement) As Boolean
      Dim lResult As Boolean = False
      Dim lStruc As QDbStructure = Nothing
      Dim lQuery As QDbQuery = Nothing
      Dim lPriority As QDbPriority = Nothing

      If Not iStrMem Is Nothing Then
         lStruc = Me.ParentStructure
         If Not lStruc Is Nothing Then
            lQuery = lStruc.Parent(QDeElementType.Query)
            If Not lQuery Is Nothing Then
               lPriority = lQuery.Priorities.Item(iStrMem.Uid)
               If Not lPriority Is Nothing AndAlso Not iTarget Is Nothing Then
                  lPriority.ExchangeElement(iTarget)
               End If

            End If
         End If
      End If

      Return (lResult)
   End Function

   ''' <summary>
   ''' Each pass detaches the first child through its ParentMember setter, which removes the child
   ''' from this collection. The loop depends on that removal to end. The final Clear empties
   ''' anything left.
   ''' </summary>
   Public Sub Clear() Implements IQDStructureMember.Clear
      While ChildMembers.Count > 0
         Dim lStructureMember As IQDStructureMember = DirectCast(ChildMembers.Item(0), IQDStructureMember)
         lStructureMember.ParentMember = Nothing
      End While
      ChildMembers.Clear()
   End Sub
#End Region

#Region "Access"

   'Invokes the parent's active access
   Public Function AccessAchieved() As QDeAccess Implements IQDStructureMember.AccessAchieved
      ' Access is read from the parent structure. With no parent the result is Nil and a debug
      ' failure is logged; AccessAllowed below returns Nil without logging.
      Dim lAccess As QDeAccess = QDeAccess.Nil
      If Not (mParentStructure Is Nothing) Then
         lAccess = mParentStructure.AccessAchieved
      Else
         Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "mParentStructure is nothing", "")
      End If
      Return lAccess
   End Function

   Public Function AccessAllowed() As QDeAccess Implements IQDStructureMember.AccessAllowed
      Dim lAccess As QDeAccess = QDeAccess.Nil
      If Not (mParentStructure Is Nothing) Then
         lAccess = mParentStructure.AccessAllowed
      End If
      Return lAccess
   End Function

   ''' <summary>
   ''' Requesting and releasing access is delegated to the parent structure. Without a parent, both
   ''' return False and log a debug failure.
   ''' </summary>
   Public Function RequestAccessLevel(ByVal iLevel As QDeAccess) _
                                     As Boolean Implements IQDStructureMember.RequestAccessLevel
      Dim lAccessReached As Boolean = False
      If Not (mParentStructure Is Nothing) Then
         lAccessReached = mParentStructure.RequestAccessLevel(iLevel)
      Else
         Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "mParentStructure is nothing", "")
      End If
      RequestAccessLevel = lAccessReached
   End Function

   Public Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) _
                                     As Boolean Implements IQDStructureMember.ReleaseAccessLevel
      Dim lReleased As Boolean = False
      If Not (mParentStructure Is Nothing) Then
         lReleased = mParentStructure.ReleaseAccessLevel(iLevel)
      Else
         Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "mParentStructure is nothing", "")
      End If
      Return lReleased
   End Function
#End Region

#Region " IsChild"
   ''' <summary>
   ''' Reports whether iParent is any ancestor, checked recursively up the parent chain. For
   ''' example, with C under B under A, C.IsChild(A) finds B, which is not A, then B.IsChild(A)
   ''' returns True. The checks in the ParentMember setter keep a member from being its own parent
   ''' or the parent of its parent.
   ''' </summary>
   Public Function IsChild(ByVal iParent As IQDStructureMember) As Boolean Implements IQDStructureMember.IsChild
      If ParentMember Is Nothing Then
         Return False
      End If

      If ParentMember Is iParent Then
         Return True
      End If

      Return ParentMember.IsChild(iParent)
   End Function
#End Region

#Region "GetSwitchDependencies"
   ''' <summary>
   ''' This overload returns a new empty collection; the Sub overload below collects the actual
   ''' dependencies.
   ''' </summary>
   Public Function GetSwitchDependencies() As QDcElement Implements IQDStructureMember.GetSwitchDependencies
      GetSwitchDependencies = New QDcElement("QDbElement::GetSwitchDependencies")
   End Function
   ''' <summary>
   ''' Collects the formulas, conditions and exceptions that use this member, plus the cells that
   ''' have it as a coordinate. The cell filter is the same as in DeleteListGet.
   ''' </summary>
   Public Sub GetSwitchDependencies(ByVal cElements As QDcElement)
      Dim lElement As QDbElement
      Dim lElement1 As QDbElement
      Dim lCell As IQDCell

      For Each lElement In CType(mStructureMember, QDbElement).WhereUsed
         Select Case True
            Case TypeOf lElement Is QDbFormula
               cElements.Add(lElement, True)
            Case TypeOf lElement Is QDbCondition
               cElements.Add(lElement, True)
            Case TypeOf lElement Is QDbException
               cElements.Add(lElement, True)
         End Select
      Next lElement

      For Each lElement1 In CType(mStructureMember, QDbElement).Using
         If TypeOf lElement1 Is IQDCell Then
            lCell = CType(lElement1, IQDCell)
            If lCell.Coordinate1 Is mStructureMember OrElse lCell.Coordinate2 Is mStructureMember Then
               cElements.Add(lElement1, True)
            End If
         End If
      Next lElement1

   End Sub


#End Region


#Region "VersionToSave"
   ''' <summary>
   ''' Starts at 0. A non-default input mode other than "N", or a non-default conversion type unit,
   ''' raises the value to 100.
   ''' </summary>
   Public ReadOnly Property VersionToSave(ByVal iStrMem As QDbElement) As Integer
      Get
         Dim lVersionToSave As Integer = 0
         With iStrMem
            If Not .InputMode.IsDefault AndAlso .InputMode.Value <> "N" Then
               lVersionToSave = Math.Max(lVersionToSave, 100)
            End If

            If Not .ConversionTypeUnit.IsDefault Then
               lVersionToSave = Math.Max(lVersionToSave, 100)
            End If

            If Not .Disaggregation.IsDefault Then
               lVersionToSave = Math.Max(102, 100)
            End If
         End With
         Return lVersionToSave
      End Get
   End Property

#End Region

End Class
