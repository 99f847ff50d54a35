' Defines two kinds of structure member that can sit in a query structure: a selection, derived
' from QDbSelection, and a formula, derived from QDbFormula. Each embeds its own
' QDbStructureMember helper, built with the element itself as owner. The helper holds the parent
' structure, parent member and child list, and the structure-specific behaviour is forwarded to
' it: access levels, undo of child links, display overrides, paste, context menu and delete
' handling. Most overrides run the inherited logic and the helper side by side. Some give the
' helper the first word and use the base only as a fallback, so the order of the two calls matters
' in each method. Each class also builds a shared Empty prototype in its shared constructor.
' EmptyInstance returns that prototype, and PropertyParent falls back to it.
Imports dramevel.bi.et.Communication.IRZX0
Imports dramevel.bi.et.Communication.RZX0

#Region "QDbStructureMemberSelection"

''' <summary>
''' Selection element that also satisfies IQDStructureMember, so it can be placed in a structure and
''' keep parent and child links while still behaving as a selection or filter.
''' </summary>
Friend Class QDbStructureMemberSelection
  Inherits QDbSelection
  Implements IQDStructureMember

  ''' <summary>
  ''' Per-instance helper that receives this element as its owner. It holds the parent structure,
  ''' parent member and child list, and receives every structure-related call below.
  ''' </summary>
  Private mStructureMember As New QDbStructureMember(Me)
  ''' <summary>
  ''' Boolean property registered on this element under the name "ConstantSelection". It is loaded
  ''' from and saved to the CONSTSEL field of the element property row.
  ''' </summary>
  Private mConstantSelection As New QDpBoolean(Me, "ConstantSelection")

  ''' <summary>
  ''' Runs once per type before the class is first used. It fills the shared Empty prototype with
  ''' the defaults for a new selection. EmptyInstance returns that prototype, and PropertyParent
  ''' uses it as its last fallback.
  ''' </summary>
  Shared Sub New()
    Empty = New QDbStructureMemberSelection
    Empty.Name.Value = ""
    ' The caption is looked up in the text pool by key, with the given English text as the default
    ' when no entry exists.
    Empty.Text.Value = QDgGlobal.TextPool("219", "New selection")
    Empty.SignInversion.Value = False
    Empty.ScalingFactor.Value = ""
    Empty.DecimalPlaces.Value = ""
    Empty.TargetCurrency.Value = QDbValue.Empty
    Empty.ConversionTypeCurrency.Value = QDbValue.Empty
    Empty.ConstantSelection.Value = False
    Empty.FormulaCollision.Value = "3"
    Empty.Hidden.Value = QDeHidden.Show
    Empty.Highlight.Value = False
  End Sub
  ''' <summary>
  ''' Returns the shared prototype, not a fresh object, so every caller gets the same instance and
  ''' must not change it.
  ''' </summary>
  Public Overrides Function EmptyInstance() As QDbElement
    Return Empty
  End Function

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Shadows Property Uid() As String Implements IQDStructureMember.Uid
    Get
      Return (MyBase.Uid)
    End Get
    Set(ByVal Value As String)
      MyBase.Uid = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Property ParentStructure() As QDbStructure Implements IQDStructureMember.ParentStructure
    Get
      Return (mStructureMember.ParentStructure)
    End Get
    Set(ByVal Value As QDbStructure)
      mStructureMember.ParentStructure = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Shadows Property ParentMember() As IQDStructureMember Implements IQDStructureMember.ParentMember
    Get
      Return (mStructureMember.ParentMember)
    End Get
    Set(ByVal Value As IQDStructureMember)
      mStructureMember.ParentMember = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public ReadOnly Property ChildMembers() As QDcElement Implements IQDStructureMember.ChildMembers
    Get
      Return (mStructureMember.ChildMembers)
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: Is the Selection of a Keyfigure a Keyfigure selection ?
  ' --------------------------------------------------------------------------------
  ' This property is needed to provide an own text for StructureMember, the function of 
  ' the base selection / filter will still work
  Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDStructureMember.IsKeyfigure
    Get
      Return MyBase.IsKeyfigure
    End Get
  End Property

  ''' <summary>
  ''' Exposes the constant-selection flag, whose default is False in the Empty prototype.
  ''' </summary>
  Public ReadOnly Property ConstantSelection() As QDpBoolean
    Get
      Return (mConstantSelection)
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Overrides ReadOnly Property IsChangeGranted() As Boolean Implements IQDStructureMember.IsChangeGranted
    Get
      Return (mStructureMember.IsChangeGranted)
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: Default text (used for new element)
  ' --------------------------------------------------------------------------------
  Private ReadOnly Property TextDefault() As String
    Get
      ' The element number is passed as the argument for the &1 placeholder in the pooled text.
      Return (QDgGlobal.TextPool("ZWJ", "Selection &1", GetElementNumber))
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub FromTable( _
                              ByVal isEltProp As RSZ_X_ELTPROP, _
                              ByVal iElements As QDcElement)
    ' The base reads the selection part of the property row first. The helper then reads the
    ' structure-member part of the same row, and CONSTSEL is read last into the constant-selection
    ' flag.
    MyBase.FromTable(isEltProp, iElements)
    mStructureMember.FromTable(isEltProp, iElements)
    mConstantSelection.AbapValue = isEltProp.CONSTSEL

  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub FromUndoStrMemChildTable( _
                              ByVal isStrMemChild As RSZ_X_ELTXREF, _
                              ByVal iElements As QDcElement)
    ' Restoring child-member links from an undo row is handled only by the helper; the base is not
    ' called.
    mStructureMember.FromUndoStrMemChildTable(isStrMemChild, iElements)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function UidGet(ByVal iToTableInfo As QDbToTableInfo) As String
    ' Passes straight through to the base.
    Return (MyBase.UidGet(iToTableInfo))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Whatever the base returned, MAPNAME is overwritten with this element's MapName value, and
    ' the base result is what gets returned.
    Dim mToTableResult As Boolean = MyBase.ToTable(isEltDir, iToTableInfo)
    isEltDir.MAPNAME = MapName.Value
    Return (mToTableResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' The helper writes its fields only if the base succeeded, and its result then becomes the
    ' overall result. For example, if the base returns False, the helper is skipped and False is
    ' returned.
    Dim mToTableResult As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)

    If mToTableResult Then
      mToTableResult = (mStructureMember.ToTable(isEltProp, iToTableInfo))
    End If
    ' CONSTSEL is written on both the success and the failure path, so the flag reaches the row
    ' even when the earlier steps report False.
    isEltProp.CONSTSEL = mConstantSelection.AbapValue
    Return (mToTableResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: ToTable - Edit RSZ_X_ELTXREF Table
  ' Vorgänger: ACTTS_EX_ELTXREF
  ' --------------------------------------------------------------------------------
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                              ByVal iTarget As QDbElement, _
                                              ByRef cPosition As Integer, _
                                              ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' When the target is a cell, no cross-reference rows are written and True is reported. Any
    ' other target goes to the base, which decides both the rows and the result.
    If TypeOf iTarget Is IQDCell Then
      Return (True)
    Else
      Return (MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo))
    End If
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: ToTable - Edit RSZ_X_ELTXREF Line
  ' Vorgänger: ACTTS_EX_ELTXREF_LINE
  ' --------------------------------------------------------------------------------
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                              ByVal isEltXRef As RSZ_X_ELTXREF, _
                                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Both the base and the helper write into the same row. Their results are ignored, and the
    ' method returns True unconditionally.
    MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
    mStructureMember.ToTable(iSource, isEltXRef, iToTableInfo)
    Return True
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Function ToUndoStrMemTable( _
                              ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable, _
                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Child links for undo are written only by the helper.
    Return (mStructureMember.ToUndoStrMemTable(itStrMemChildMembers, iToTableInfo))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Private Sub Init()
    ' Every constructor calls this after base construction. It sets the element subtype and the
    ' default icon id; the IconId property below chooses its own value independently of pIconId.
    pElementSubType = QDeElementType.StructureMember
    pIconId = QDgConstants.IconId.StructureMemberSelection
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: Constructor - A StructureMember that is a Selection
  ' --------------------------------------------------------------------------------
  Public Sub New()
    Init()
  End Sub

  ''' <summary>
  ''' Passes the uid to the base constructor before Init sets the subtype and icon.
  ''' </summary>
  Public Sub New(ByVal iUid As String)
    MyBase.New(iUid)
    Init()
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: Constructor - A StructureMember that is a Selection for a given chracteristic 
  ' --------------------------------------------------------------------------------
  Public Sub New(ByVal iDisplayable As IQDDisplayable)
    ' Init runs before anything else. The DirectCast below throws InvalidCastException for any
    ' displayable that does not implement IQDNamedObject, even one that would skip the value-type
    ' branch.
    Init()

    Dim uIInfoProviderCharacteristic As IQDNamedObject
    Dim uSelectionLine As QDbSelectionLine = Nothing

    ' add characteristic to selection and create restrictions
    uIInfoProviderCharacteristic = DirectCast(iDisplayable, IQDNamedObject)


    ' Only value types produce content: a space-filter selection line for their characteristic,
    ' with a range of Include, Equal and the object itself as Low. Any other displayable leaves an
    ' empty selection that has only what Init set.
    If TypeOf iDisplayable Is IQDValueType Then
      uSelectionLine = CreateSelectionLine(QDeFilterType.Space, DirectCast(iDisplayable, IQDValueType).Characteristic)

      Dim uNewRange As QDbRange = New QDbRange(uSelectionLine.Ranges)

      uNewRange.Sign = QDeSign.Include
      uNewRange.Operator = QDeOpt.Equal
      uNewRange.Low = uIInfoProviderCharacteristic

      ' When the value is also a query element, it is recorded through UsingAdd as used by this
      ' selection.
      If TypeOf uIInfoProviderCharacteristic Is QDbElement Then
        UsingAdd(CType(uIInfoProviderCharacteristic, QDbElement))
      End If
    End If

  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: Create - 
  ' --------------------------------------------------------------------------------
  Friend Overloads Shared Function Create(ByVal iUid As String) As QDbStructureMemberSelection
    ' The element is looked up in the global element registry by uid. If none exists, a new
    ' selection is constructed with that uid. If the uid belongs to an element of another type, a
    ' QDxElementException carrying that uid is thrown. Otherwise the existing instance is
    ' returned.
    Dim cElement As QDbElement = QDgGlobal.Elements(iUid)

    If cElement Is Nothing Then
      cElement = New QDbStructureMemberSelection(iUid)
    ElseIf Not (TypeOf cElement Is QDbStructureMemberSelection) Then
      Throw _
          (New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                 cElement.Text.Value, _
                                                 cElement.Uid, _
                                                 cElement.GetType.Name, _
                                                 "QDbStructureMemberSelection")) With {.Uid = cElement.Uid})
    End If

    Return (CType(cElement, QDbStructureMemberSelection))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                        ByVal cDeleteList As QDcElement)
    ' The helper gets the first chance to build the delete list. The base list is added only when
    ' the helper returns False; a True result means the base is skipped entirely.
    If Not (mStructureMember.DeleteListGet(iDeleteInfo, cDeleteList)) Then
      MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
    End If
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                              ByVal cIgnoreList As QDcElement)
    ' Both contribute to the ignore list, the base first and then the helper.
    MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    mStructureMember.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: WhereUsedAdd - Add iElement to the WhereUsed List
  ' --------------------------------------------------------------------------------
  Public Overrides Sub WhereUsedAdd(ByVal iElement As QDbElement)
    ' The referencing element is registered with both the selection base and the helper, so either
    ' side can report the usage.
    MyBase.WhereUsedAdd(iElement)
    mStructureMember.WhereUsedAdd(iElement)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: WhereUsedRemove - Remove iElement from the WhereUsed List
  ' --------------------------------------------------------------------------------
  Public Overrides Sub WhereUsedRemove(ByVal iElement As QDbElement)
    ' Removal mirrors WhereUsedAdd and clears the entry on both sides.
    MyBase.WhereUsedRemove(iElement)
    mStructureMember.WhereUsedRemove(iElement)
  End Sub
#Region "Display"


  ' --------------------------------------------------------------------------------
  ' Function: Represents the IconId in the Tree
  ' --------------------------------------------------------------------------------
  Public Overrides ReadOnly Property IconId() As Integer
    Get
      ' The icon is chosen from IsKeyfigure each time it is read, so it follows later changes to
      ' the selection.
      If IsKeyfigure Then
        Return QDgConstants.IconId.StructureMemberKeyfigSelection
      Else
        Return (QDgConstants.IconId.StructureMemberSelection)
      End If
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, _
                                            ByVal iDisplayContext As QDbDisplayContext) _
                                            As QDeToDisplayResult
    ' The result starts as Dispose, and the helper reports a three-state verdict through
    ' mToDisplay. Inherited hands the decision to the base and then sets the view name. True
    ' forces Display and False forces Suppress. Any other value leaves Dispose.
    Dim mToDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
    Dim mAreaType As QDeAreaType = iDisplayContext.AreaType
    Dim mToDisplay As QDeThreeState

    mStructureMember.ToDisplayHeader(cView, iDisplayContext, mToDisplay)
    If (mToDisplay = QDeThreeState.Inherited) Then
      mToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

      ' The keyfigure name is shown only for a keyfigure selection with exactly one space
      ' selection line. For example, a keyfigure with two space lines gets an empty name.
      If IsKeyfigure AndAlso SelectionLinesSpace.Count = 1 Then
        cView.Name = Keyfigure.Name
      Else
        cView.Name = ""
      End If
    ElseIf (mToDisplay = QDeThreeState.True) Then
      mToDisplayResult = QDeToDisplayResult.Display
    ElseIf (mToDisplay = QDeThreeState.False) Then
      mToDisplayResult = QDeToDisplayResult.Suppress
    End If

    Return (mToDisplayResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                            ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

    Dim mSL As QDcSelectionLine = Nothing
    Dim mToDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
    Dim mAreaType As QDeAreaType = iDisplayContext.AreaType
    Dim mToDisplay As QDeThreeState

    ' Same delegation as the header, except that a False verdict is not mapped here, so it leaves
    ' the result at Dispose.
    mStructureMember.ToDisplayDetail(cView, iDisplayContext, mToDisplay)
    If (mToDisplay = QDeThreeState.Inherited) Then
      mToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
    ElseIf (mToDisplay = QDeThreeState.True) Then
      mToDisplayResult = QDeToDisplayResult.Display
    End If

    ' In the selection detail and property selector areas the view is expanded whatever display
    ' result was chosen.
    If mAreaType = QDeAreaType.SelectionDetail OrElse _
      mAreaType = QDeAreaType.PropertySelector Then
      cView.Expanded = True
    End If

    Return (mToDisplayResult)
  End Function
#End Region

  ' --------------------------------------------------------------------------------
  ' Function: Determine if a command is allowed or not
  ' --------------------------------------------------------------------------------
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                      ByVal iCommandContext As QDbCommandContext, _
                                      ByRef cResult As QDeCommandAllowed)
    ' Both calls share the same ByRef result. The helper writes first, so the base sees and may
    ' overwrite the helper's verdict.
    mStructureMember.CommandAllowed(iCommand, iCommandContext, cResult)
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                   ByRef cPopupMenu As QDePopupMenu)
    ' The helper adds its structure entries except in the selection detail area. The base always
    ' contributes, and any info-provider area then resets the menu to Nil, discarding what both
    ' added.
    If iCommandContext.AreaType <> QDeAreaType.SelectionDetail Then
      mStructureMember.ContextMenu(iCommandContext, cPopupMenu)
    End If
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
      cPopupMenu = QDePopupMenu.Nil
    End If
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
    ' Multi-selection is decided only by the helper.
    Return (mStructureMember.IsMultiSelectAllowed(iIQDDisplayable, iAreaType))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Determine if Paste can be invoked 
  ' --------------------------------------------------------------------------------
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    Dim mResult As QDeRelativePositions

    ' Allowed paste positions come only from the helper; the selection base is not asked.
    mResult = mStructureMember.PasteAllowed(cPasteInfo)
    Return (mResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Purpose: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    ' Pasting onto a sheet or flat area is a structure operation handled by the helper; any other
    ' target area is pasted by the selection base.
    If iPasteInfo.TargetAreaIsSheet OrElse iPasteInfo.TargetAreaIsFlat Then
      Return mStructureMember.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
    Else
      Return MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
    End If
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean
    Dim mResult As Boolean

    ' The helper undoes first, and the base undo runs only if the helper succeeded. A helper
    ' failure returns False with the base state untouched.
    mResult = mStructureMember.Undo(cUndoBuffer, cRedoBuffer)
    If mResult Then
      mResult = MyBase.Undo(cUndoBuffer, cRedoBuffer)
    End If

    Return (mResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
    ' Writes the element's _Debug text as a single protocol line.
    cProtocol.WriteLine(_Debug)
  End Sub

#Region "Properties"
  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
    ' Lookup order: the keyfigure first. If there is none, a space selection uses its first space
    ' selection line. Otherwise the helper is asked, and the Empty prototype is used when the
    ' helper also returns Nothing.
    Dim mParent As Object

    mParent = Keyfigure
    If mParent Is Nothing Then
      If IsSelectionSpace Then
        Return SelectionLinesSpace(0)
      Else
        mParent = mStructureMember.PropertyParent(iProperty)
        If mParent Is Nothing Then
          mParent = Empty
        End If
      End If
    End If

    Return (mParent)
  End Function

#End Region

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Sub Clear()
    ' Clears the selection data first and then the structure-member data held by the helper.
    MyBase.Clear()
    mStructureMember.Clear()
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: Access Achieved
  ' --------------------------------------------------------------------------------
  Public Overrides Function AccessAchieved() As QDeAccess
    ' Access levels come from the helper only.
    Return (mStructureMember.AccessAchieved)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Access Allowed
  ' --------------------------------------------------------------------------------
  Public Overrides Function AccessAllowed() As QDeAccess
    ' The allowed access level also comes from the helper only, never from the selection base.
    Return (mStructureMember.AccessAllowed)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Request for access level
  ' --------------------------------------------------------------------------------
  Public Overrides Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean
    ' The access-level request is handled by the helper, and its answer is returned unchanged.
    Return (mStructureMember.RequestAccessLevel(iLevel))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Is 'this' Element child of 'iParent'?
  ' --------------------------------------------------------------------------------
  Public Overridable Function IsChild(ByVal iParent As IQDStructureMember) As Boolean Implements IQDStructureMember.IsChild
    ' Parentage is judged by the helper's parent and child links.
    Return (mStructureMember.IsChild(iParent))
  End Function
End Class

#End Region

#Region "QDbStructureMemberFormula"

''' <summary>
''' Formula element that also satisfies IQDStructureMember. It mirrors the selection class above but
''' differs in cross-reference writing, keyfigure detection, paste and menus.
''' </summary>
Friend Class QDbStructureMemberFormula
  Inherits QDbFormula
  Implements IQDStructureMember

  ''' <summary>
  ''' Per-instance helper owning the parent structure, parent member and child list, in the same way
  ''' as the selection's helper.
  ''' </summary>
  Private mStructureMember As New QDbStructureMember(Me)

  ''' <summary>
  ''' Builds the shared formula prototype. It has no constant-selection flag, but it also blanks the
  ''' aggregation exception and aggregation reference.
  ''' </summary>
  Shared Sub New()
    Empty = New QDbStructureMemberFormula
    Empty.Name.Value = ""
    Empty.Text.Value = QDgGlobal.TextPool("228", "New formula")
    Empty.SignInversion.Value = False
    Empty.ScalingFactor.Value = ""
    Empty.DecimalPlaces.Value = ""
    Empty.TargetCurrency.Value = QDbValue.Empty
    Empty.ConversionTypeCurrency.Value = QDbValue.Empty
    Empty.FormulaCollision.Value = "3"
    Empty.Hidden.Value = QDeHidden.Show
    Empty.Highlight.Value = False
    Empty.AggregationException.Value = ""
    Empty.AggregationReference.Value = ""
  End Sub
  ''' <summary>
  ''' Returns the shared prototype that the shared constructor built, not a new object.
  ''' </summary>
  Public Overrides Function EmptyInstance() As QDbElement
    Return Empty
  End Function

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Shadows Property Uid() As String Implements IQDStructureMember.Uid
    Get
      Return (MyBase.Uid)
    End Get
    Set(ByVal Value As String)
      MyBase.Uid = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Property ParentStructure() As QDbStructure Implements IQDStructureMember.ParentStructure
    Get
      Return (mStructureMember.ParentStructure)
    End Get
    Set(ByVal Value As QDbStructure)
      mStructureMember.ParentStructure = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Shadows Property ParentMember() As IQDStructureMember Implements IQDStructureMember.ParentMember
    Get
      Return (mStructureMember.ParentMember)
    End Get
    Set(ByVal Value As IQDStructureMember)
      mStructureMember.ParentMember = Value
    End Set
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public ReadOnly Property ChildMembers() As QDcElement Implements IQDStructureMember.ChildMembers
    Get
      Return (mStructureMember.ChildMembers)
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Public Overrides ReadOnly Property IsChangeGranted() As Boolean Implements IQDStructureMember.IsChangeGranted
    Get
      Return (mStructureMember.IsChangeGranted)
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Property: Default text (used for new element)
  ' --------------------------------------------------------------------------------
  Private ReadOnly Property TextDefault() As String
    Get
      ' The element number fills the &1 placeholder of the pooled default caption.
      Return (QDgGlobal.TextPool("ZWK", "Formula &1", GetElementNumber))
    End Get
  End Property

  Private Sub Init()
    pElementSubType = QDeElementType.StructureMember
    pIconId = QDgConstants.IconId.StructureMemberFormula
    ' Unlike the selection's Init, this also sets pRequiredTables, from a numeric value converted
    ' to the QueryTableName type.
    pRequiredTables = CType(1025, QueryTableName)
  End Sub

  Public Sub New()
    Init()
  End Sub


  Public Sub New(ByVal iUid As String)
    MyBase.New(iUid)
    Init()
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Friend Overloads Shared Function Create(ByVal iUid As String) As QDbStructureMemberFormula
    ' Same find-or-create rule as the selection: a new formula for an unknown uid, an exception
    ' for a uid of another type, otherwise the existing instance.
    Dim cElement As QDbElement = QDgGlobal.Elements(iUid)

    If cElement Is Nothing Then
      cElement = New QDbStructureMemberFormula(iUid)
    ElseIf Not (TypeOf cElement Is QDbStructureMemberFormula) Then
      Throw _
          (New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                 cElement.Text.Value, _
                                                 cElement.Uid, _
                                                 cElement.GetType.Name, _
                                                 "QDbStructureMemberFormula")) With {.Uid = cElement.Uid})
    End If

    Return (CType(cElement, QDbStructureMemberFormula))
  End Function

  Protected Overrides Sub FromTable( _
                              ByVal isEltProp As RSZ_X_ELTPROP, _
                              ByVal iElements As QDcElement)
    ' The base reads the formula data and the helper reads the structure-member part of the same
    ' row; unlike the selection, no constant-selection field is read.
    MyBase.FromTable(isEltProp, iElements)
    mStructureMember.FromTable(isEltProp, iElements)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub FromUndoStrMemChildTable( _
                              ByVal isStrMemChild As RSZ_X_ELTXREF, _
                              ByVal iElements As QDcElement)
    mStructureMember.FromUndoStrMemChildTable(isStrMemChild, iElements)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function UidGet(ByVal iToTableInfo As QDbToTableInfo) As String
    Return (MyBase.UidGet(iToTableInfo))
  End Function

  ''' <summary>
  ''' MAPNAME is set from MapName regardless of the base result, and the base result is returned.
  ''' </summary>
  Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    Dim mToTableResult As Boolean = MyBase.ToTable(isEltDir, iToTableInfo)
    isEltDir.MAPNAME = MapName.Value
    Return (mToTableResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' The helper writes only if the base succeeded, and its result then becomes the overall
    ' result.
    Dim mToTableResult As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)

    If mToTableResult Then
      mToTableResult = (mStructureMember.ToTable(isEltProp, iToTableInfo))
    End If

    Return (mToTableResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: ToTable - Edit RSZ_X_ELTXREF Table
  ' Vorgänger: ACTTS_EX_ELTXREF
  ' --------------------------------------------------------------------------------
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                              ByVal iTarget As QDbElement, _
                                              ByRef cPosition As Integer, _
                                              ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' The logic is the inverse of the selection's. Non-cell targets write nothing and return True.
    ' A cell target is written by the base only if this formula's lines reference it.
    Dim mToTableResult As Boolean = True

    If TypeOf iTarget Is IQDCell Then
      ' The elements referenced by the formula lines are gathered into a temporary collection.
      ' When FormulaLines is Nothing the collection stays empty, so any cell target is skipped and
      ' True is returned.
      Dim cElements As New QDcElement(QDgGlobal.DisplayClassAndMethod)
      If Not FormulaLines Is Nothing Then
        FormulaLines.ElementsGet(cElements, GetType(QDbElement))
      End If

      If cElements.Contains(iTarget) Then
        mToTableResult = MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
      End If
    End If

    Return (mToTableResult)

  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Global:ToTable - Edit RSZ_X_ELTXREF Table
  ' Vorgänger: ACTTS_EX_ELTXREF_LINE
  ' --------------------------------------------------------------------------------
  Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                              ByVal isEltXRef As RSZ_X_ELTXREF, _
                                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Base and helper both write the row. Their results are ignored and True is returned.
    MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
    mStructureMember.ToTable(iSource, isEltXRef, iToTableInfo)
    Return True
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Function ToUndoStrMemTable( _
                              ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable, _
                              ByVal iToTableInfo As QDbToTableInfo) As Boolean
    ' Child links for undo are written only by the helper.
    Return (mStructureMember.ToUndoStrMemTable(itStrMemChildMembers, iToTableInfo))
  End Function

  Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                        ByVal cDeleteList As QDcElement)
    ' As in the selection, the helper can take over the delete list; the base runs only when the
    ' helper returns False.
    If Not (mStructureMember.DeleteListGet(iDeleteInfo, cDeleteList)) Then
      MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
    End If
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
                                              ByVal cIgnoreList As QDcElement)
    ' The base adds its ignore entries first, then the helper adds its own.
    MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    mStructureMember.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Sub Clear()
    ' Resets the formula data and then the helper's structure-member data.
    MyBase.Clear()
    mStructureMember.Clear()
  End Sub

  ' --------------------------------------------------------------------------------
  ' Property: 
  ' --------------------------------------------------------------------------------
  Private mInIsKeyfigure As Boolean
  Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDStructureMember.IsKeyfigure
    Get
      Dim mIsKeyfigure As Boolean

      If Not mInIsKeyfigure Then
        mInIsKeyfigure = True

        ' A formula that references a characteristic selection takes the keyfigure verdict of the
        ' formula base. Any other formula inherits the verdict of its parent structure.
        If ContainsSelectionReference() Then   'if we have a formula with at least one characteristic selection reference
          '(and thus a formula with char org -> lead keyfigure) use is keyfigure of formula
          mIsKeyfigure = MyBase.IsKeyfigure
        Else
          mIsKeyfigure = ParentStructure.IsKeyfigure
        End If
        mInIsKeyfigure = False
      End If

      Return mIsKeyfigure
    End Get
  End Property

  ' --------------------------------------------------------------------------------
  ' Function: Access Achieved
  ' --------------------------------------------------------------------------------
  Public Overrides Function AccessAchieved() As QDeAccess
    ' Access levels are answered by the helper.
    Return (mStructureMember.AccessAchieved)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Access Allowed
  ' --------------------------------------------------------------------------------
  Public Overrides Function AccessAllowed() As QDeAccess
    ' The allowed access level is taken from the helper.
    Return (mStructureMember.AccessAllowed)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Request for access level
  ' --------------------------------------------------------------------------------
  Public Overrides Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean
    ' The access request is decided by the helper.
    Return (mStructureMember.RequestAccessLevel(iLevel))
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: Is 'this' Element child of 'iParent'?
  ' --------------------------------------------------------------------------------
  Public Overridable Function IsChild(ByVal iParent As IQDStructureMember) As Boolean Implements IQDStructureMember.IsChild
    ' Parentage comes from the helper's links.
    Return (mStructureMember.IsChild(iParent))
  End Function


#Region "Display"

  ' --------------------------------------------------------------------------------
  ' Function: Represents the IconId in the Tree
  ' --------------------------------------------------------------------------------
  Public Overrides ReadOnly Property IconId() As Integer
    Get
      ' The icon follows IsKeyfigure, so it can change with the parent structure or with the
      ' formula's references.
      If IsKeyfigure Then
        Return QDgConstants.IconId.StructureMemberKeyfigFormula
      Else
        Return (QDgConstants.IconId.StructureMemberFormula)
      End If
    End Get
  End Property

  ''' <summary>
  ''' Same three-state mapping as the selection header, but the view name is not changed when the
  ''' decision goes to the base.
  ''' </summary>
  Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, _
                                            ByVal iDisplayContext As QDbDisplayContext) _
                                            As QDeToDisplayResult
    Dim mToDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
    Dim mAreaType As QDeAreaType = iDisplayContext.AreaType
    Dim mToDisplay As QDeThreeState

    mStructureMember.ToDisplayHeader(cView, iDisplayContext, mToDisplay)
    If (mToDisplay = QDeThreeState.Inherited) Then
      mToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

    ElseIf (mToDisplay = QDeThreeState.True) Then
      mToDisplayResult = QDeToDisplayResult.Display
    ElseIf (mToDisplay = QDeThreeState.False) Then
      mToDisplayResult = QDeToDisplayResult.Suppress
    End If

    Return (mToDisplayResult)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                            ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

    ' Inherited goes to the base and True gives Display. A False verdict leaves Dispose, and no
    ' view is expanded here.
    Dim mToDisplayResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
    Dim mToDisplay As QDeThreeState

    mStructureMember.ToDisplayDetail(cView, iDisplayContext, mToDisplay)
    If (mToDisplay = QDeThreeState.Inherited) Then
      mToDisplayResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
    ElseIf (mToDisplay = QDeThreeState.True) Then
      mToDisplayResult = QDeToDisplayResult.Display
    End If

    Return (mToDisplayResult)
  End Function
#End Region


  ' --------------------------------------------------------------------------------
  ' Function: Determine if a command is allowed or not
  ' --------------------------------------------------------------------------------
  Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                      ByVal iCommandContext As QDbCommandContext, _
                                      ByRef cResult As QDeCommandAllowed)
    ' The helper sets cResult first, and the base then sees that value and may change it.
    mStructureMember.CommandAllowed(iCommand, iCommandContext, cResult)
    MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: Determine if Paste can be invoked 
  ' --------------------------------------------------------------------------------
  Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    ' Paste positions come only from the helper.
    Dim mResult As QDeRelativePositions

    mResult = mStructureMember.PasteAllowed(cPasteInfo)
    Return (mResult)
  End Function

  ''' <summary>
  ''' Unlike the selection, the helper contributes in every area, including selection detail.
  ''' Info-provider areas still end with a Nil menu.
  ''' </summary>
  Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                   ByRef cPopupMenu As QDePopupMenu)
    mStructureMember.ContextMenu(iCommandContext, cPopupMenu)
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
      cPopupMenu = QDePopupMenu.Nil
    End If
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: 
  ' --------------------------------------------------------------------------------
  Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
    ' Multi-selection is decided by the helper.
    Return mStructureMember.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)
  End Function

  ''' <summary>
  ''' The helper is asked first, with the Empty prototype as the fallback. Unlike the selection,
  ''' there is no keyfigure or selection-line step.
  ''' </summary>
  Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
    Dim mParent As Object

    mParent = mStructureMember.PropertyParent(iProperty)
    If mParent Is Nothing Then
      mParent = Empty
    End If

    Return (mParent)
  End Function

  ''' <summary>
  ''' Every paste goes to the helper, whatever the target area; the formula base is not used.
  ''' </summary>
  Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    Return mStructureMember.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
  End Function

  ' --------------------------------------------------------------------------------
  ' Function: WhereUsedAdd - Add iElement to the WhereUsed List
  ' --------------------------------------------------------------------------------
  Public Overrides Sub WhereUsedAdd(ByVal iElement As QDbElement)
    ' Registers the referencing element with both the formula base and the helper.
    MyBase.WhereUsedAdd(iElement)
    mStructureMember.WhereUsedAdd(iElement)
  End Sub

  ' --------------------------------------------------------------------------------
  ' Function: WhereUsedRemove - Remove iElement from the WhereUsed List
  ' --------------------------------------------------------------------------------
  Public Overrides Sub WhereUsedRemove(ByVal iElement As QDbElement)
    ' Removes the referencing element from both the formula base and the helper.
    MyBase.WhereUsedRemove(iElement)
    mStructureMember.WhereUsedRemove(iElement)
  End Sub


End Class

#End Region
