' Makes a formula element that also acts as a member of a query structure. Formula behaviour comes
' from the QDbFormula base; structure-member behaviour is forwarded to a QDbStructureMember helper
' that each constructor creates with Me as owner. That behaviour covers parent structure, child
' members, access levels, undo tables, deletion, display, paste and menus. Table load and save
' usually run the base step and the helper step one after the other on the same row, and some
' steps run only if the first one succeeds. A shared Empty prototype supplies the default property
' values, and a shared counter numbers the elements. Inverse formulas are built as child members
' of a source formula and grouped through the IQDFormulaInverse members.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0

Friend Class QDbStructureMemberFormula : Inherits QDbFormula : Implements IQDStructureMember, IQDFormulaInverse
    ''' <summary>
    ''' Re-entrancy guard for IsKeyfigure: it is True while the getter runs, so a nested read in
    ''' that time skips the body and returns False.
    ''' </summary>
    Private el As Boolean

#Region " Member Variables & others"
''' <summary>
''' Shared prototype built once by the shared constructor; EmptyInstance returns it and
''' PropertyParent falls back to it, so its values act as the defaults.
''' </summary>
Friend Shared Shadows Empty As QDbStructureMemberFormula
''' <summary>
''' Holds the structure-member state; both constructors set it before Init, because Init's
''' ParentStructure assignment writes through to it.
''' </summary>
Protected mStructureMember As QDbStructureMember
''' <summary>
''' MAPNAME as read by FromTable; it stays empty for elements that were never loaded, and
''' CheckMapNameChanged treats empty as "nothing to compare".
''' </summary>
Protected mMapNameLoaded As String = ""             '2305503

#End Region

#Region " Initialization & Finalization"

''' <summary>
''' Builds the prototype through the public constructor, so Init also runs on it as a non-inverse
''' member before these defaults overwrite its properties.
''' </summary>
Shared Sub New()
    Empty = New QDbStructureMemberFormula()
    Empty.Name.Value = ""
    ' Default text taken from the text pool, with the English fallback used when the pool has no
    ' entry.
    Empty.Text.Value = QDgGlobal.TextPool("228", "New formula")
    Empty.SignInversion.Value = False
    Empty.ScalingFactor.Value = ""
    Empty.DecimalPlaces.Value = ""
    Empty.TargetCurrency.Value = QDbValue.Empty
    Empty.ConversionTypeCurrency.Value = QDbValue.Empty
    Empty.FormulaCollision.Value = "3"

    'Defect 184639: Properties "Hide" & "Highlight" of basic (non-special) computed key figures

    Empty.Hidden.Value = ""
    Empty.Highlight.Value = False

    Empty.AggregationException.Value = ""
    Empty.AggregationReference.Value = ""

    Empty.DrillState.Value = "L"
End Sub

Public Overrides Function EmptyInstance() As QDbElement
    Return Empty
End Function

#Region " Uid Handling "

''' <summary>
''' Sets the shared counter behind psElementNumber back to zero; FromTable later raises it again to
''' the highest number it loads.
''' </summary>
Public Shared Sub ResetElementNumber()
    sElementNumber = 0
End Sub

''' <summary>
''' Sends the base class's element-number reads and writes to the shared sElementNumber counter.
''' </summary>
Protected Overrides Property psElementNumber() As Integer
    Get
        Return sElementNumber
    End Get
    Set(ByVal value As Integer)
        sElementNumber = value
    End Set
End Property

''' <summary>
''' Shadows only so the IQDStructureMember.Uid interface member is implemented; values pass to and
''' from the base Uid unchanged.
''' </summary>
Public Shadows Property Uid() As String Implements IQDStructureMember.Uid
    Get
        Return MyBase.Uid
    End Get
    Set(ByVal Value As String)
        MyBase.Uid = Value
    End Set
End Property
#End Region


''' <summary>
''' The helper's parent component is preferred; the formula's own base lookup is used only when the
''' helper returns Nothing.
''' </summary>
Public Overrides Function ParentComponent() As QDbElement
    ParentComponent = mStructureMember.ParentComponent
    If (ParentComponent Is Nothing) Then
        ParentComponent = MyBase.ParentComponent()
    End If
End Function

''' <summary>
''' The parent structure is kept in the helper, not in the base, so every read and write here
''' depends on mStructureMember being set.
''' </summary>
Public Shadows Property ParentStructure() As QDbStructure Implements IQDStructureMember.ParentStructure
    Get
        Return mStructureMember.ParentStructure
    End Get
    Set(ByVal Value As QDbStructure)
        mStructureMember.ParentStructure = Value
    End Set
End Property

Public Shadows Property ParentMember() As IQDStructureMember Implements IQDStructureMember.ParentMember
    Get
        Return mStructureMember.ParentMember
    End Get
    Set(ByVal Value As IQDStructureMember)
        mStructureMember.ParentMember = Value
    End Set
End Property

Public Shadows ReadOnly Property ChildMembers() As QDcElement Implements IQDStructureMember.ChildMembers
    Get
        Return mStructureMember.ChildMembers
    End Get
End Property

Public Overrides ReadOnly Property IsChangeGranted() As Boolean
    Get
        Return mStructureMember.IsChangeGranted()
    End Get
End Property

''' <summary>
''' Builds the default text by putting the element number in place of &amp;1 in the text-pool
''' pattern.
''' </summary>
Private ReadOnly Property TextDefault() As String
    Get
        Return QDgGlobal.TextPool("ZWK", "Formula &1", New String() {GetElementNumber(False)})
    End Get
End Property

''' <summary>
''' Picks the subtype from IsInverse (FormulaInverse or StructureMember) and resets the drill state
''' and parent structure. Create can call it again on an element that already exists, which clears
''' that element's ParentStructure.
''' </summary>
Private Sub Init()
    If IsInverse Then
        pElementSubType = QDeElementType.FormulaInverse
    Else
        pElementSubType = QDeElementType.StructureMember
    End If
    pIconId = QDgConstants.IconId.StructureMemberFormula
    pRequiredTables = Communication.IRZX0.QueryTableName.StructureMember
    DrillState.Value = "L"
    ' Writes through to the helper, which is why the constructors create mStructureMember before
    ' calling Init.
    ParentStructure = Nothing
    pParseTextForVariables = True
End Sub

Public Sub New(Optional ByVal iIsInverse As Boolean = False)
    MyBase.New(iIsInverse)
    mStructureMember = New QDbStructureMember(Me)
    Init()
End Sub

Public Sub New(ByVal iUid As String, Optional ByVal iIsInverse As Boolean = False)
    MyBase.New(iUid, iIsInverse)
    mStructureMember = New QDbStructureMember(Me)
    Init()
End Sub

''' <summary>
''' Reuses the element registered under iUid when it has this type, and otherwise makes a new
''' non-inverse one. A uid held by another type throws QDxElementException carrying that uid, e.g.
''' "Element Sales (U1) is of type QDbSelection, requested type is QDbStructureMemberFormula".
''' </summary>
Friend Overloads Shared Function Create(ByVal iUid As String, ByVal iWithInit As Boolean) As QDbStructureMemberFormula
    Dim Result As QDbElement
    Result = QDgGlobal.Elements.Item(iUid)
    If Result Is Nothing Then
        Result = New QDbStructureMemberFormula(iUid)
    ElseIf Not TypeOf Result Is QDbStructureMemberFormula Then
        Dim lException As QDxElementException
        lException = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                            Result.Text.Value, Result.Uid, _
                                                            Result.GetType.Name, "QDbStructureMemberFormula"))
        lException.Uid = Result.Uid
        Throw lException
    End If
    If iWithInit Then
        ' Runs Init on both new and existing elements, so the parent structure is cleared and the
        ' drill state is reset to "L".
        DirectCast(Result, QDbStructureMemberFormula).Init()
    End If
    Return DirectCast(Result, QDbStructureMemberFormula)
End Function

#End Region

#Region " Table handling"

Friend Overrides Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)
    MyBase.FromTable(isEltDir, iElements)
    ' Keeps the shared counter at or above every loaded element's number; e.g. with the counter at
    ' 3 and a loaded number of 7, the counter becomes 7.
    sElementNumber = Math.Max(sElementNumber, mElementNumber)
    mMapNameLoaded = isEltDir.MAPNAME                       '2305503
    ' DEFAULTTEXT "E" is the marker that ToTable(RSZ_X_ELTDIR) writes for a text the user
    ' deliberately left empty; reading it back flags the text as not default.
    If QDgCapabilities.IsEmptyStrMemText AndAlso isEltDir.DEFAULTTEXT = "E" Then
        Text.IsDefault = False
    End If
End Sub

Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement) Implements IQDStructureMember.FromTable
    ' The base reads the formula properties first, then the helper reads the structure-member
    ' properties from the same property row.
    MyBase.FromTable(isEltProp, iElements)
    mStructureMember.FromTable(isEltProp, iElements)
End Sub

Protected Overrides Sub FromTableChildMembersSort()
    mStructureMember.FromTableChildMembersSort()
End Sub

Protected Overrides Sub FromUndoStrMemChildTable(ByVal isStrMemChild As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
    mStructureMember.FromUndoStrMemChildTable(isStrMemChild, iElements)
End Sub

Protected Overrides Sub FromUndoStrMemPrioTable(ByVal isStrMemPrio As RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
    mStructureMember.FromUndoStrMemPrioTable(isStrMemPrio, iElements, Me)
End Sub

Public Overrides Sub RepairFinish()
    MyBase.RepairFinish()
    mStructureMember.RepairFinish()
End Sub

Public Overrides Function UidGet(ByVal iToTableInfo As QDbCopyInfo) As String Implements IQDStructureMember.UidGet

    Return MyBase.UidGet(iToTableInfo)
End Function

Protected Overrides Function ToTable(ByVal isEltDir As Communication.RZX0.RSZ_X_ELTDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    ToTable = MyBase.ToTable(isEltDir, iToTableInfo)
    ' The marker is written only when the capability is on and the text is user-set but empty; the
    ' return value is the base result either way.
    If QDgCapabilities.IsEmptyStrMemText AndAlso Not Text.IsDefault AndAlso Text.Value = "" Then
        isEltDir.DEFAULTTEXT = "E"
    End If
End Function

Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDStructureMember.ToTable
    ToTable = MyBase.ToTable(isEltProp, iToTableInfo)
    ' The helper writes only if the base write succeeded.
    If ToTable Then
        ToTable = mStructureMember.ToTable(isEltProp, iToTableInfo)
    End If
    ' Inverse members also record their position among the parent member's child members in
    ' MA_POSIT; this needs ParentMember to be set.
    If ToTable AndAlso IsInverse Then
        isEltProp.MA_POSIT = ParentMember.ChildMembers.IndexOf(Me).ToString
    End If
End Function

Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As Communication.RZX0.RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean

#If DEBUG Then
    System.Diagnostics.Debug.Assert(Not iToTableInfo Is Nothing)
#End If
    ToTable = True
    ' A cell is written only if it is one of the elements referenced by FormulaLines; otherwise
    ' the method returns True and writes nothing. Targets that are not cells always go to the
    ' base.
    If TypeOf iTarget Is IQDCell Then        'Inverse members are copied by the targets
        Dim cInverseMembers As New QDcElement(QDgGlobal.DisplayClassAndMethod())
        If Not FormulaLines Is Nothing Then FormulaLines.ElementsGet(cInverseMembers, GetType(QDbElement))
        If cInverseMembers.Contains(iTarget) Then
            ToTable = MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
        End If
    Else
        ToTable = MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
    End If
End Function

Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbCopyInfo) As Boolean
#If DEBUG Then
    System.Diagnostics.Debug.Assert(Not iToTableInfo Is Nothing)
#End If
    ' The base and the helper both fill the same cross-reference row; their results are not
    ' checked, and True is always returned.
    MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
    mStructureMember.ToTable(iSource, isEltXRef, iToTableInfo)
    Return True
End Function

Protected Overrides Function ToUndoStrMemTable(ByVal itStrMemChildMembers As Communication.RZX0.RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Return mStructureMember.ToUndoStrMemTable(itStrMemChildMembers, iToTableInfo)
End Function

Protected Overrides Function ToUndoStrMemPrioTable(ByVal itStrMemPrio As Communication.RZX0.RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
    Return mStructureMember.ToUndoStrMemPrioTable(itStrMemPrio, iToTableInfo, Me)
End Function


Protected Overrides Function CopyListAdd(ByVal iCopyMode As QDeMode, ByVal cCopyList As QDcElement) As Boolean
    ' The base adds to the copy list only if the helper accepts; otherwise the result stays False.
    If mStructureMember.CopyListAdd(iCopyMode, cCopyList) Then
        CopyListAdd = MyBase.CopyListAdd(iCopyMode, cCopyList)
    End If
End Function

Public Overrides Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, Optional ByRef eWhereUsedInfo As QDcWhereUsedInfo = Nothing) As Boolean
    Dim lRemovalOK As Boolean = False

    ' The priority entry is dropped through the helper before the base removal runs.
    mStructureMember.RemovePriorityEntry(Me)
    lRemovalOK = MyBase.Remove(iRemoveInfo, eWhereUsedInfo)
    Return lRemovalOK
End Function

'3407132
Public Function RemovePriorityEntry() As Boolean
    ' Returns True when no helper exists; otherwise the result is whatever the helper returns for
    ' removing this element's priority entry.
    RemovePriorityEntry = True
    If Not mStructureMember Is Nothing Then RemovePriorityEntry = mStructureMember.RemovePriorityEntry(Me)

End Function
'3407132


Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
    ' When the helper reports that it has handled the delete list, the base list is not built.
    If mStructureMember.DeleteListGet(iDeleteInfo, cDeleteList) Then Return
    MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
End Sub

Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement) Implements IQDStructureMember.DeleteIgnoreListGet
    MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
    mStructureMember.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
End Sub

Protected Overrides Function DeletePrepare(ByVal iDeleteInfo As QDbDeleteInfo, ByRef cDeleteList As QDcElement, _
  ByRef eWhereUsed As QDcWhereUsedInfo) As Boolean
    DeletePrepare = MyBase.DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
    If DeletePrepare Then
        ' The helper's preparation runs only when the base preparation succeeded.
        DeletePrepare = mStructureMember.DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
    End If
End Function

Protected Overrides Sub DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo)
    ' The helper deletes its structure part before the base deletes the formula part.
    mStructureMember.DeleteInternalSingle(iDeleteInfo)
    MyBase.DeleteInternalSingle(iDeleteInfo)
End Sub


''' <summary>
''' Changed-child tracking and change clearing both go to the helper alone; the base versions are
''' not called.
''' </summary>
Protected Overrides Function ChangedChildGet() As QDbElement
    Return mStructureMember.ChangedChildGet
End Function

Protected Overrides Sub ChangedClear(ByVal iResetRepair As Boolean)
    mStructureMember.ChangedClear(iResetRepair)
End Sub

Public Overrides Sub Clear() Implements IQDStructureMember.Clear
    MyBase.Clear()
    mStructureMember.Clear()
End Sub

#End Region


Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDStructureMember.IsKeyfigure
    Get
        ' A formula that references a selection uses the base's own answer; any other formula
        ' takes its parent structure's flag, which needs ParentStructure to be set.
        If Not el Then
            el = True
            If ContainsSelectionReference() Then    '2386095
                IsKeyfigure = MyBase.IsKeyfigure
            Else
                IsKeyfigure = ParentStructure.IsKeyfigure
            End If
            el = False
        End If
    End Get
End Property

Public Overrides Function AccessAchieved() As QDeAccess Implements IQDStructureMember.AccessAchieved
    Return mStructureMember.AccessAchieved()
End Function

Public Overrides Function AccessAllowed() As QDeAccess Implements IQDStructureMember.AccessAllowed
    Return mStructureMember.AccessAllowed
End Function

Public Overrides Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean Implements IQDStructureMember.RequestAccessLevel
    Return mStructureMember.RequestAccessLevel(iLevel)
End Function

Public Overrides Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) As Boolean Implements IQDStructureMember.ReleaseAccessLevel
    Return mStructureMember.ReleaseAccessLevel(iLevel)
End Function

Public Overridable Function IsChild(ByVal iParent As IQDStructureMember) As Boolean Implements IQDStructureMember.IsChild
    Return mStructureMember.IsChild(iParent)
End Function

Public Sub ChildMembersDeep(ByVal cMembers As QDcElement) Implements IQDStructureMember.ChildMembersDeep
    If Not cMembers.Contains(Me) Then cMembers.Add(Me, False)
    mStructureMember.ChildMembersDeep(cMembers)
End Sub

Public Overrides Function GetSwitchDependencies() As QDcElement Implements IQDStructureMember.GetSwitchDependencies
    Return MyBase.GetSwitchDependencies
End Function

Protected Overrides Sub GetSwitchDependencies(ByVal cElements As QDcElement)
    MyBase.GetSwitchDependencies(cElements)
    mStructureMember.GetSwitchDependencies(cElements)
End Sub

Public Overrides ReadOnly Property IconId() As Integer
    Get
        ' For key figures, inverse takes priority over switched, and switched over plain; for
        ' other members IsInverse is not checked.
        If IsKeyfigure Then
            If IsInverse Then
                Return QDgConstants.IconId.StructureMemberKeyfigFormulaInverse
            ElseIf WithSwitch Then
                Return QDgConstants.IconId.StructureMemberKeyfigFormulaSwitched
            Else
                Return QDgConstants.IconId.StructureMemberKeyfigFormula
            End If
        Else
            If WithSwitch Then
                Return QDgConstants.IconId.StructureMemberFormulaSwitched
            Else
                Return QDgConstants.IconId.StructureMemberFormula
            End If
        End If
    End Get
End Property


Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    Dim Result As QDeToDisplayResult = QDeToDisplayResult.Dispose
    Dim lAreaType As QDeAreaType = iDisplayContext.AreaType

    Dim iShowDefault As QDeThreeState

    ' The helper fills iShowDefault: Inherited defers to the base, True means Display and False
    ' means Suppress; any other value keeps Dispose.
    mStructureMember.ToDisplayHeader(cView, iDisplayContext, iShowDefault)

    If iShowDefault = QDeThreeState.Inherited Then
        Result = MyBase.ToDisplayHeader(cView, iDisplayContext)
    ElseIf iShowDefault = QDeThreeState.True Then
        Result = QDeToDisplayResult.Display
    ElseIf iShowDefault = QDeThreeState.False Then
        Result = QDeToDisplayResult.Suppress
    End If
    Return Result
End Function

Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
    ToDisplayDetail = QDeToDisplayResult.Dispose
    Dim iShowDefault As QDeThreeState
    ' Unlike the header, a False answer is not mapped here, so it leaves the result at Dispose.
    mStructureMember.ToDisplayDetail(cView, iDisplayContext, iShowDefault)
    If iShowDefault = QDeThreeState.Inherited Then
        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
    ElseIf iShowDefault = QDeThreeState.True Then
        ToDisplayDetail = QDeToDisplayResult.Display
    End If
End Function

Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
    ' The helper always sees the command first; for QDbCommandChangeEditDisplay the base is
    ' skipped, so the helper's answer stands.
    mStructureMember.CommandAllowed(iCommand, iCommandContext, cResult)
    If Not TypeOf iCommand Is QDbCommandChangeEditDisplay Then
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End If
End Sub

Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
    PasteAllowed = mStructureMember.PasteAllowed(cPasteInfo)
End Function

Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
    mStructureMember.ContextMenu(iCommandContext, cPopupMenu)
    MyBase.ContextMenu(iCommandContext, cPopupMenu)
    ' The menu built by the helper and the base is replaced with Nil in InfoProvider areas.
    If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
        cPopupMenu = QDePopupMenu.Nil
    End If
End Sub

Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As IQDDisplayable, Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
    Return mStructureMember.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)
End Function

Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
    PropertyParent = mStructureMember.PropertyParent(iProperty)
    If PropertyParent Is Nothing Then
        ' Falls back to the Empty prototype so that property values resolve against the shared
        ' defaults.
        PropertyParent = Empty
    End If
End Function

Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
    Return mStructureMember.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
End Function

Public Overrides Sub WhereUsedAdd(ByVal iElement As QDbElement)
    MyBase.WhereUsedAdd(iElement)
    mStructureMember.WhereUsedAdd(iElement)
End Sub

Public Overrides Sub WhereUsedRemove(ByVal iElement As QDbElement)
    MyBase.WhereUsedRemove(iElement)
    mStructureMember.WhereUsedRemove(iElement)
End Sub

Protected Overrides Sub UsingChanged(ByVal iElement As QDbElement)
    ' Changes coming from cells do not count as changes to this formula.
    If Not TypeOf iElement Is IQDCell Then 'cells are not considered as using changes

        MyBase.UsingChanged(iElement)
    End If
End Sub

#Region " Save & Restore"

Public Overrides ReadOnly Property VersionToSave() As Integer
    Get
        VersionToSave = MyBase.VersionToSave
        ' The saved version is the highest of those required by the base and the helper, 103 for a
        ' user-set empty text, and 112 for input mode "U". E.g. base 100, helper 105, empty user
        ' text and mode "U" give 112.
        VersionToSave = Math.Max(VersionToSave, mStructureMember.VersionToSave(Me))
        If Not Text.IsDefault AndAlso Text.Value = "" Then
            VersionToSave = Math.Max(VersionToSave, 103)
        End If
        If InputMode.Value = "U" Then
            VersionToSave = Math.Max(VersionToSave, 112)
        End If
    End Get
End Property


Public Function CheckMapNameChanged() As Boolean
    CheckMapNameChanged = True
    ' Returns True when no map name was loaded; otherwise it returns True only if the current
    ' MapName still equals the loaded one.
    If mMapNameLoaded <> "" Then
        CheckMapNameChanged = (MapName.Value = mMapNameLoaded)
    End If
End Function

#End Region

Public ReadOnly Property WithCells() As Boolean
    Get
        Dim Result = False
        Dim Hit As IQDCell = Nothing
        Dim lElement As QDbElement = Nothing
        ' True only if Using holds a cell that has this formula as neither of its coordinates;
        ' cells placed on this formula itself do not count.
        For Each lElement In [Using]
            If TypeOf lElement Is IQDCell Then
                Hit = DirectCast(lElement, IQDCell)
                If Hit.Coordinate1 IsNot Me AndAlso Hit.Coordinate2 IsNot Me Then
                    Result = True
                    Exit For
                End If
            End If
        Next
        Return Result
    End Get
End Property

#Region "IQDFormulaInverse"



Private Function CreateInverse() As IQDFormulaInverse Implements IQDFormulaInverse.CreateInverse
    ' The new inverse formula shares this formula's parent structure but is not added to
    ' ChildMembers here.
    Dim Result As New QDbStructureMemberFormula(True)
    Result.ParentStructure = ParentStructure
    Return Result
End Function

Public Function GetInvertableTokens() As QDcElement Implements IQDFormulaInverse.GetInvertableTokens
    GetInvertableTokens = New QDcElement(QDgGlobal.DisplayClassAndMethod())

    ' Collects the element behind each token that is a structure member and has resolved input
    ' mode "U".
    For Each lToken As QDbFormulaToken In Tokens
        If TypeOf lToken.ModelObject Is IQDStructureMember Then
            Dim lElement As QDbElement = DirectCast(lToken.ModelObject, QDbElement)
            If lElement.InputMode.ValueResolved() = "U" Then
                GetInvertableTokens.Add(lElement, True)
            End If
        End If
    Next
End Function

Public Function Group() As QDcElement Implements IQDFormulaInverse.Group
    Group = New QDcElement("QDbStructureMemberFormula::Group")
    ' Keeps only the inverse child members whose ParentMember is this formula itself.
    For Each lStructureMember As IQDStructureMember In ChildMembers
        If TypeOf lStructureMember Is IQDFormulaInverse _
        AndAlso lStructureMember.ParentMember Is Me _
        AndAlso DirectCast(lStructureMember, IQDFormulaInverse).IsInverse Then
            Group.Add(lStructureMember, False)
        End If
    Next
End Function

Public Sub GroupAdd(ByVal iFormulaInverse As IQDFormulaInverse) Implements IQDFormulaInverse.GroupAdd
    ' Registers the inverse in the parent structure's Using list, not in ChildMembers.
    ParentStructure.UsingAdd(iFormulaInverse)
End Sub

Public Property GroupIndexOf(ByVal iFormulaInverse As IQDFormulaInverse) As Integer Implements IQDFormulaInverse.GroupIndexOf
    Get
        Return ChildMembers.IndexOf(CType(iFormulaInverse, QDbElement))
    End Get
    Set(ByVal value As Integer)
        ' Moves the element to the new group index and shifts it in the structure's Using list by
        ' the same amount; e.g. group index 1 to 3 with structure index 5 moves it to 7.
        Dim lCurrentGroupIndex As Integer = ChildMembers.IndexOf(CType(iFormulaInverse, QDbElement))
        Dim lCurrentStructureIndex As Integer = ParentStructure.Using.IndexOf(CType(iFormulaInverse, QDbElement))
        Dim lDiffShift As Integer = value - lCurrentGroupIndex
        ChildMembers.IndexOf(CType(iFormulaInverse, QDbElement)) = value
        ParentStructure.Using.IndexOf(CType(iFormulaInverse, QDbElement)) = lCurrentStructureIndex + lDiffShift
    End Set
End Property

Public Property GroupParent() As IQDFormulaInverse Implements IQDFormulaInverse.GroupParent
    Get
        ' The group parent is stored as the structure parent member.
        Return ParentMember
    End Get
    Set(ByVal Value As IQDFormulaInverse)
        ParentMember = Value
    End Set
End Property

Public Overrides Property InversionReference() As QDbElement Implements IQDFormulaInverse.InversionReference
    Get
        Return MyBase.InversionReference
    End Get
    Set(ByVal iValue As QDbElement)
        ' Setting the reference marks the subtype as FormulaInverse when the formula is now
        ' inverse; otherwise the subtype is left unchanged.
        MyBase.InversionReference = iValue
        If IsInverse Then
            pElementSubType = QDeElementType.FormulaInverse
        End If
    End Set
End Property

Public Overrides ReadOnly Property IsInverse() As Boolean Implements IQDFormulaInverse.IsInverse
    Get
        Return MyBase.IsInverse
    End Get
End Property

Public Overrides Function IsInvertable() As Boolean Implements IQDFormulaInverse.IsInvertable
    ' Inversion is possible only in key-figure structures; there the base decides.
    If Not ParentStructure.IsKeyfigure() Then
        Return False
    End If
    Return MyBase.IsInvertable()
End Function
''' <summary>
''' Cells are never treated as invertable tokens.
''' </summary>
Protected Overrides Function IsInvertableToken(ByVal iElement As QDbElement) As Boolean
    'Interdependency for source and targets from QQU # 892, so added check
    Return Not TypeOf iElement Is IQDCell
End Function

#End Region

#Region "IQDFormulaInverse"
Private Function AutoInversionPossible() As Boolean Implements IQDFormulaInverse.AutoInversionPossible
    Return MyBase.AutoInversionPossible()
End Function
#End Region

End Class
