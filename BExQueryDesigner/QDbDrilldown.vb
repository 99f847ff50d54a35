' Models a drilldown characteristic in a query design. It holds the selection lines for the
' drilled characteristic, plus a set of presentation, sort and hierarchy property objects, each
' bound to the owning instance. Data comes in through the FromTable overloads, which map a
' property record onto those objects and onto the presentation hierarchy. It goes out through the
' ToTable overloads, which write the values back, and QDgCapabilities flags gate several fields
' the same way in both directions. An optional PropertyProvider, another QDbDrilldown, is
' connected through event handlers and takes part in property-parent lookup, deletion checks and
' the hierarchy consistency checks. Paste, remove, delete and display overrides send work to the
' first space or state selection line, to the parent area or to the base class, depending on the
' area type involved.
Option Explicit On 

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

Friend Class QDbDrilldown

    Inherits QDbSelection

    ''' <summary>
    ''' The single placeholder instance handed out by EmptyInstance; it is built once in the shared
    ''' constructor, so every caller receives the same object.
    ''' </summary>
    Private Shared Empty As QDbDrilldown

    ''' <summary>
    ''' Field initializers run after MyBase.New and before the rest of each constructor, so Init and
    ''' any later code already see these objects bound to Me. They run in textual order, which is
    ''' why mValuePresentation and mSortObject are declared before the fields that receive them as a
    ''' second argument; declared later, those fields would be given Nothing.
    ''' </summary>
    Private mDisplayResult As New QDpDisplayResult(Me)
    Private mValuePresentation As New QDpValuePresentation(Me)
    ''' <summary>
    ''' FromTable fills this object and mValuePresentation from the same record field, and ToTable
    ''' writes both back into one field through mValuePresentation.ToAbap(mValuePresentationText).
    ''' </summary>
    Private mValuePresentationText As New QDpValuePresentationText(Me, mValuePresentation)
    ''' <summary>
    ''' The HierarchyText getter overwrites this value from the presentation hierarchy on every
    ''' read, so anything assigned to it directly does not survive the next read.
    ''' </summary>
    Private mHierarchyText As New QDpString(Me, "HierarchyText")
    Private mHierarchyActive As New QDpHierarchyActive(Me, "HierarchyActive")
    Private mHierarchyExpandLevel As New QDpHierarchyExpandLevel(Me)
    Private mHierarchySuppressParentsWithOneChild As New QDpHierarchySuppressParentsWithOneChild(Me)
    Private mHierarchyChildPosition As New QDpHierarchyChildPosition(Me)
    Private mHierarchySuppressPostableNodes As New QDpHierarchySuppressPostableNodes(Me)
    Private mHierarchySortDirection As New QDpHierarchySortDirection(Me)
    Private mHierarchySortType As New QDpHierarchySortType(Me)
    Private mSortObject As New QDpSortObject(Me)
    Private mSortDirection As New QDpSortDirection(Me, mSortObject)
    Private mSortType As New QDpSortType(Me, mSortObject)
    Private mIsEmpty As New QDpIsEmpty(Me)
    ''' <summary>
    ''' F4QueryDesign and F4QueryExec share one class and differ only by the name string; only
    ''' F4QueryExec is mapped in FromTable and ToTable, while F4QueryDesign is copied only by
    ''' ResolveProperties.
    ''' </summary>
    Private mF4QueryDesign As New QDpMemberAccessMode(Me, "F4QueryDesign")
    Private mF4QueryExec As New QDpMemberAccessMode(Me, "F4QueryExec")
    ''' <summary>
    ''' This flag is not part of the table mapping below; ResolveProperties copies it and
    ''' PropertyParent treats it specially.
    ''' </summary>
    Private mRestrictOnlyOneValue As New QDpBoolean(Me, "RestrictOnlyOneValue")
    Private mHierarchyDisaggregation As New QDpHierarchyDisaggregation(Me)
    Private mIniViewPrio As New QDpIniViewPrio(Me)
    Private mVisualizationLevel As New QDpVisualizationLevel(Me)

    ''' <summary>
    ''' No initializer here, yet WithHierarchy, HierarchyText, FromTable, ToTable, IconId and the
    ''' hierarchy checks all dereference it without a null test, so it must be assigned before any
    ''' of them runs.
    ''' </summary>
    Private mPresentationHierarchy As QDsHierarchy
    ''' <summary>
    ''' Change this only through the PropertyProvider property, which keeps the event subscriptions
    ''' on the provider in step with the field.
    ''' </summary>
    Private mPropertyProvider As QDbDrilldown
    Private mDirectDrop As Boolean

    '/---------------------------------------------------------------------*
    '/*   Empty                                                             *
    '/*---------------------------------------------------------------------*
    Shared Sub New()
        ' The shared constructor runs once, before the class is first used. It builds Empty
        ' through the public parameterless constructor, so Init runs for the placeholder as well.
        Empty = New QDbDrilldown
        ' Gives the shared placeholder its caption, read from QDgGlobal.TextPool and set through
        ' the QDbSelection view of Text.
        CType(Empty, QDbSelection).Text.Value = QDgGlobal.TextPool("ZZW", "<New drilldown characteristic>")
    End Sub

    ''' <summary>
    ''' Returns the shared object rather than a new instance, so changes made by one caller are
    ''' visible to every other caller.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement

        Return Empty

    End Function

    '/---------------------------------------------------------------------*
    '/*   Properties                                                      */

    'Overrides name, to take the name of the drilled characteristic any time the object is being used
    Public Overrides ReadOnly Property Name() As QDpName
        Get
            ' Reading Name has a side effect: the base name is overwritten with the
            ' characteristic's name each time. When Characteristic is Nothing, the stored name is
            ' returned unchanged. When the selection counts are not 1, Characteristic yields the
            ' placeholder info object, and its name is copied instead.
            If Characteristic IsNot Nothing Then
                MyBase.Name.Value = Characteristic.Name.Value
            End If
            Return MyBase.Name
        End Get
    End Property
    'presentation hierarchy
    Public Property PresentationHierarchy() As QDsHierarchy
        Get
            Return mPresentationHierarchy
        End Get
        Set(ByVal Value As QDsHierarchy)
            mPresentationHierarchy = Value
        End Set
    End Property
    'With Hierarchy
    Public ReadOnly Property WithHierarchy() As Boolean
        Get
            ' True only when the presentation hierarchy reports IsHierarchy; ResolveProperties and
            ' the filter-state checks use this to decide whether a hierarchy is in play.
            Return mPresentationHierarchy.IsHierarchy
        End Get
    End Property
    'Hierarchy maint
    Public ReadOnly Property HierarchyText() As QDpString
        Get
            ' The text is recomputed from the current presentation hierarchy on every read, with
            ' True passed to Text.
            mHierarchyText.Value = mPresentationHierarchy.Text(True)
            Return mHierarchyText
        End Get
    End Property
    'Hierarchy active
    Public ReadOnly Property HierarchyActive() As QDpHierarchyActive
        Get
            Return mHierarchyActive
        End Get
    End Property
    'Level to which tree structure is expanded
    Public ReadOnly Property HierarchyExpandLevel() As QDpHierarchyExpandLevel
        Get
            Return mHierarchyExpandLevel
        End Get
    End Property
    'Suppress parents with only one child
    Public ReadOnly Property HierarchySuppressParentsWithOneChild() As QDpHierarchySuppressParentsWithOneChild
        Get
            Return mHierarchySuppressParentsWithOneChild
        End Get
    End Property
    'Node Position
    Public ReadOnly Property HierarchyChildPosition() As QDpHierarchyChildPosition
        Get
            Return mHierarchyChildPosition
        End Get
    End Property
    ''' <summary>
    ''' Like the other ...Default properties in this class, this returns a fixed literal that does
    ''' not depend on instance state.
    ''' </summary>
    Public ReadOnly Property HierarchyChildPositionDefault() As String
        Get
            Return "2"
        End Get
    End Property
    'Suppress postable nodes
    Public ReadOnly Property HierarchySuppressPostableNodes() As QDpHierarchySuppressPostableNodes
        Get
            Return mHierarchySuppressPostableNodes
        End Get
    End Property
    Public ReadOnly Property HierarchySuppressPostableNodesChangeable() As Boolean
        Get
            Dim lHierarchyMeta As QDbHierarchyMeta
            ' Looks up the hierarchy meta for the current characteristic on each read, with the
            ' same True argument that PropertyParent uses, and dereferences the result directly.
            lHierarchyMeta = Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            Return lHierarchyMeta.HierarchySuppressPostableNodesChangeable
        End Get
    End Property
    'Sort Direction
    Public ReadOnly Property HierarchySortDirection() As QDpHierarchySortDirection
        Get
            Return mHierarchySortDirection
        End Get
    End Property
    Public ReadOnly Property HierarchySortDirectionDefault() As String
        Get
            Return "A"
        End Get
    End Property
    'Sort Type
    Public ReadOnly Property HierarchySortType() As QDpHierarchySortType
        Get
            Return mHierarchySortType
        End Get
    End Property
    Public ReadOnly Property HierarchySortTypeDefault() As String
        Get
            Return "H"
        End Get
    End Property

    'drilled characteristic
    Public Overridable Property Characteristic() As QDbCharacteristic
        Get
            Dim lCharacteristic As QDbCharacteristic
            ' Returns Nothing only when the element has neither a space nor a state selection.
            If Not IsSelectionSpace And Not IsSelectionState Then
                Return Nothing
            End If
            ' Exactly one space line wins; otherwise exactly one state line is used. For example,
            ' space count 0 and state count 1 yields the state line's characteristic. Space count
            ' 2 falls through to the state test, and when neither count is exactly 1, an info
            ' object named "1ERROR_IOBJ" of type Meta is created and returned instead.
            If SelectionLinesSpace.Count = 1 Then
                Return SelectionLinesSpace(0).Characteristic
            Else
                If SelectionLinesState.Count = 1 Then
                    Return SelectionLinesState(0).Characteristic
                Else
                    lCharacteristic = QDbInfoObject.Create("1ERROR_IOBJ", QDeInfoObjectType.Meta)
                    Return lCharacteristic
                End If
            End If
        End Get
        Set(ByVal Value As QDbCharacteristic)
            ' The comparison is by reference, so assigning the current object again changes
            ' nothing. Any other value clears both collections, dropping existing state lines, and
            ' creates a single space line for the new characteristic.
            If Characteristic Is Value Then Exit Property
            SelectionLinesSpace.Clear()
            SelectionLinesState.Clear()
            CreateSelectionLine(QDeFilterType.Space, Value)
        End Set
    End Property


    'presentation key and text
    Public ReadOnly Property SortDirection() As QDpSortDirection
        Get
            Return mSortDirection
        End Get
    End Property
    Public ReadOnly Property SortType() As QDpSortType
        Get
            Return mSortType
        End Get
    End Property
    Public ReadOnly Property SortObject() As QDpSortObject
        Get
            Return mSortObject
        End Get
    End Property
    Public Overridable Property ValuePresentation() As QDpValuePresentation
        Get
            Return mValuePresentation
        End Get
        Set(ByVal Value As QDpValuePresentation)
            mValuePresentation = Value
        End Set
    End Property
    Public Overridable Property ValuePresentationText() As QDpValuePresentationText
        Get
            Return mValuePresentationText
        End Get
        Set(ByVal Value As QDpValuePresentationText)
            mValuePresentationText = Value
        End Set
    End Property

    'Visualization Level
    Public ReadOnly Property VisualizationLevel() As QDpVisualizationLevel
        Get
            Return mVisualizationLevel
        End Get
    End Property
    Public ReadOnly Property VisualizationLevelDefault() As String
        Get
            Return "02"
        End Get
    End Property


    'display result
    Public Property DisplayResult() As QDpDisplayResult
        Get
            Return mDisplayResult
        End Get
        Set(ByVal Value As QDpDisplayResult)
            mDisplayResult = Value
        End Set
    End Property
    Public ReadOnly Property DisplayResultDefault() As String
        Get
            Return "Z"
        End Get
    End Property

    Public Property PropertyProvider() As QDbDrilldown
        Get
            Return mPropertyProvider
        End Get
        Set(ByVal Value As QDbDrilldown)
            ' Assigning the same provider again returns early, which prevents subscribing the
            ' handlers twice.
            If mPropertyProvider Is Value Then Exit Property
            ' Handlers are detached from the old provider before the new one is stored, so a
            ' replaced provider no longer raises RedisplayNecessary or IsDisposing into this
            ' drilldown. Assigning Nothing only detaches.
            If mPropertyProvider IsNot Nothing Then
                RemoveHandler mPropertyProvider.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
                RemoveHandler mPropertyProvider.IsDisposing, AddressOf IsDisposingHandler
            End If
            mPropertyProvider = Value
            If mPropertyProvider IsNot Nothing Then
                AddHandler mPropertyProvider.RedisplayNecessary, AddressOf RedisplayNecessaryHandler
                AddHandler mPropertyProvider.IsDisposing, AddressOf IsDisposingHandler
            End If
        End Set
    End Property


    Public Property DirectDrop() As Boolean
        Get
            Return mDirectDrop
        End Get
        Set(ByVal Value As Boolean)
            mDirectDrop = Value
        End Set
    End Property


    'empty indicator
    Public Property IsEmpty() As QDpIsEmpty
        Get
            Return mIsEmpty
        End Get
        Set(ByVal Value As QDpIsEmpty)
            mIsEmpty = Value
        End Set
    End Property
    Public ReadOnly Property IsEmptyDefault() As String
        Get
            Return "0"
        End Get
    End Property


    'valid list read mode
    Public ReadOnly Property F4QueryDesign() As QDpMemberAccessMode
        Get
            Return mF4QueryDesign
        End Get
    End Property

    Public ReadOnly Property F4QueryExec() As QDpMemberAccessMode
        Get
            Return mF4QueryExec
        End Get
    End Property

    'Show only one value
    Public ReadOnly Property RestrictOnlyOneValue() As QDpBoolean
        Get
            Return mRestrictOnlyOneValue
        End Get
    End Property
    Public ReadOnly Property RestrictOnlyOneValueDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property HierarchyDisaggregation() As QDpHierarchyDisaggregation

        Get

            Return mHierarchyDisaggregation

        End Get

    End Property

    Public ReadOnly Property IniViewPrio() As QDpIniViewPrio

        Get

            Return mIniViewPrio

        End Get

    End Property

    Public ReadOnly Property IniViewPrioDefault() As String

        Get

            Return "1"

        End Get

    End Property

    '/---------------------------------------------------------------------*
    '/*   Instance Methods                                                  */

    ' Initializer
    Private Sub Init()

        ' Each constructor calls Init right after MyBase.New, so the subtype and icon fields used
        ' by the base class are set before any further setup.
        pElementSubType = QDeElementType.Drilldown
        pIconId = QDgConstants.IconId.Drilldown
        ' This goes through the overridden Expanded setter defined further down in this class.
        Me.Expanded(QDeAreaType.Nil) = True

    End Sub

    ' Constructors
    Public Sub New()

        MyBase.New()
        Init()

    End Sub
    Public Sub New(ByVal iUid As String)

        ' Create uses this overload so that the element carries the requested uid.
        MyBase.New(iUid)
        Init()

    End Sub
    'constructor for r3out selection
    Public Sub New(ByVal iCharacteristic As QDbCharacteristic, ByVal iType As QDeAreaType)

        MyBase.New()
        Init()

        ' The default indexer, fed with the key that MyBase.ToType derives from the area type,
        ' picks the space or state collection. A new line for the characteristic is then appended
        ' to it.
        Dim lSelection As QDcSelectionLine = Me(MyBase.ToType(iType))
        Dim lSelectionLine As New QDbSelectionLine(lSelection, iCharacteristic)
        lSelection.Add(lSelectionLine)

    End Sub

    Friend Shared Function Create(ByVal iUid As String) As QDbDrilldown

        ' Looks up the global element table first. An existing drilldown is returned as is, a
        ' missing uid yields a new drilldown with that uid, and an element of any other type
        ' raises an exception.
        Dim lElement As QDbElement = QDgGlobal.Elements.Item(iUid)
        If lElement Is Nothing Then
            lElement = New QDbDrilldown(iUid)
        ElseIf TypeOf lElement IsNot QDbDrilldown Then
            ' The message names the element's text, uid, actual type and requested type, and the
            ' uid is also stored on the exception so callers can identify the element.
            Dim lE As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", lElement.Text.Value, lElement.Uid, lElement.GetType.Name, "QDbDrilldown"))
            lE.Uid = lElement.Uid
            Throw lE
        End If
        Return CType(lElement, QDbDrilldown)

    End Function

    'to avoid reading n x 0PA in sheet
    Protected Friend Overrides Sub FromTable(ByVal iLaytp As String, ByVal iElements As QDcElement)
        ' The filter type is captured before the base load, so the conversion test below sees the
        ' type the element had before loading rather than after.
        Dim lFilterTypeStored As QDeFilterType = pFilterType
        MyBase.FromTable(iLaytp, iElements)
        ' Turns a single variable space restriction into a state restriction. It happens only when
        ' the previous filter type was As30, the area is a sheet, there is exactly one space line
        ' holding exactly one range, and that range has a variable low value with Equal and
        ' Include. Finally, the variable must report DynamicChange; if any of these fails, the
        ' loaded lines stay as they are.
        If lFilterTypeStored = QDeFilterType.As30 AndAlso QDgGlobal.AreaChecks.AreaIsSheet(AreaType) AndAlso SelectionLinesSpace.Count = 1 Then
            Dim lSelectionLine As QDbSelectionLine = SelectionLinesSpace(0)
            Dim lRanges As QDcRange = lSelectionLine.Ranges
            If lRanges.Count = 1 Then
                Dim lRange As QDbRange = lRanges(0)
                If lRange.LowIsVariable AndAlso lRange.Operator = QDeOpt.Equal AndAlso lRange.Sign = QDeSign.Include Then
                    Dim lVariable As QDbVariable = CType(lRange.Low, QDbVariable)
                    If lVariable.DynamicChange Then
                        ' The state line is created before the space lines are cleared because
                        ' Me.Characteristic is read from the single space line at this point. The
                        ' range is removed from its old collection before being added to the new
                        ' one, so it lives in only one.
                        Dim lSelectionLineAs As QDbSelectionLine = Me.CreateSelectionLine(QDeFilterType.State, Me.Characteristic)
                        lRanges.Remove(lRange)
                        lSelectionLineAs.Ranges.Add(lRange)
                        SelectionLinesSpace.Clear()
                        ' pFilterType is switched to State so the element's filter type agrees
                        ' with the line that now holds the range.
                        pFilterType = QDeFilterType.State
                    End If
                End If
            End If
        End If
    End Sub

    Protected Overloads Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        ' The base class loads its part of the record first; the drilldown-specific fields are
        ' applied on top of that.
        MyBase.FromTable(isEltProp, iElements)
        'display result
        mDisplayResult.AbapValue = isEltProp.NOSUMS
        'presentations key, text and subsequent values (all in IOBJPRSNT!)
        mValuePresentation.AbapValue = isEltProp.IOBJPRSNT
        mValuePresentationText.AbapValue = isEltProp.IOBJPRSNT
        'Hierarchy from isEltProp
        mPresentationHierarchy.Name = QDgGlobal.CreateValue(isEltProp.HIENMFLAG, isEltProp.HIENM, isEltProp.HIETXTLG, iElements)
        ' The first attempt uses the flag stored in the record. If that yields Nothing but a name
        ' is present, a 25-character name is retried as a variable, and any name still unresolved
        ' is then tried as a plain value. For example, a 10-character name goes straight to the
        ' value attempt.
        If isEltProp.HIENM <> "" Then
            If mPresentationHierarchy.Name Is Nothing Then
                If isEltProp.HIENM.Length = 25 Then
                    mPresentationHierarchy.Name = QDgGlobal.CreateValue(QDgEnum.ToAbap(QDeLowHighFlag.Variable), isEltProp.HIENM, isEltProp.HIETXTLG, iElements)
                End If
                If mPresentationHierarchy.Name Is Nothing Then
                    mPresentationHierarchy.Name = QDgGlobal.CreateValue(QDgEnum.ToAbap(QDeLowHighFlag.Value), isEltProp.HIENM, isEltProp.HIETXTLG, iElements)
                End If
            End If
        End If
        ' Version, date-to and join type are loaded only when a hierarchy name resolved; otherwise
        ' the hierarchy keeps its previous values for them.
        If mPresentationHierarchy.Name IsNot Nothing Then
            mPresentationHierarchy.Version = QDgGlobal.CreateValue(isEltProp.VERSIONFLAG, isEltProp.VERSION, QDmMetaBase.MetaHierarchyVersion)
            mPresentationHierarchy.DateTo = QDgGlobal.CreateValue(isEltProp.DATETOFLAG, isEltProp.DATETO, QDmMetaBase.MetaDate)
            mPresentationHierarchy.TempHierJoinType = isEltProp.THJT
        End If
        'sort object
        mSortObject.AbapValue = isEltProp.S_OBJ
        ' When the sort object names a field other than the characteristic itself, an attribute
        ' meta for that field is created and added to the characteristic if it is missing, so
        ' sorting has an attribute to refer to. This dereferences Characteristic, so it relies on
        ' MyBase.FromTable having left a selection line in place.
        If mSortObject.AbapValue <> "" AndAlso mSortObject.AbapValue <> Characteristic.Name.Value Then
            Dim lAttributeMetaS_FIELD As QDbAttributeMeta = QDbAttributeMeta.Create(Characteristic.Name.Value, mSortObject.AbapValue, "")
            If Not Characteristic.Attributes.Contains(lAttributeMetaS_FIELD) Then
                Characteristic.AttributeAdd(lAttributeMetaS_FIELD)
            End If
        End If
        mSortDirection.AbapValue = isEltProp.S_DIR
        mSortType.AbapValue = isEltProp.S_TYP
        'hierarchy active
        mHierarchyActive.AbapValue = isEltProp.HRY_ACTIVE
        'hierarchy node position
        mHierarchyChildPosition.AbapValue = isEltProp.HRY_NODE_POSIT
        'hierarchy expand level
        mHierarchyExpandLevel.AbapValue = isEltProp.STRT_LVL
        'hierarchy suppress parents with one child
        mHierarchySuppressParentsWithOneChild.AbapValue = isEltProp.SPOC
        'hierarchy suppress postable nodes
        mHierarchySuppressPostableNodes.AbapValue = isEltProp.ALEAFNODSP
        'hierarchy sort type
        mHierarchySortType.AbapValue = isEltProp.HS_TYP
        'hierarchy sort direction
        mHierarchySortDirection.AbapValue = isEltProp.HS_DIR
        'characteristic is empty
        mIsEmpty.AbapValue = isEltProp.IS_EMPTY
        'valid list read mode for exec
        mF4QueryExec.AbapValue = isEltProp.MA_READ_MODE
        'Disaggregation
        If QDgCapabilities.IsDisaggregation() Then
            ' Capability-gated fields are left untouched when the capability is off, so they keep
            ' whatever value they already had; ToTable applies the same gates.
            mHierarchyDisaggregation.AbapValue = isEltProp.HIER_DIS
        End If
        'IniviewPrio   
        If QDgCapabilities.IsIniviewPio Then
            ' Read only when QDgCapabilities.IsIniviewPio is true, matching the gate in ToTable;
            ' VersionToSave also counts this property when it is not at its default.
            mIniViewPrio.AbapValue = isEltProp.INIVIEW_PRIO
        End If
        If QDgCapabilities.IsFilterWithSortInfo Then
            ' A stored "00" is turned into "02" through Value, while any other code is taken
            ' through AbapValue. For example, "00" becomes "02" and "03" stays "03". ToTable does
            ' not reverse this, so a level loaded as "00" is saved as "02".
            If isEltProp.HIERROWSLEVEL = "00" Then
                mVisualizationLevel.Value = "02"
            Else
                mVisualizationLevel.AbapValue = isEltProp.HIERROWSLEVEL
            End If
        End If

    End Sub

    Protected Overrides Function SavePreProcess() As Boolean
        ' The base pre-processing must succeed first; the extra step below runs only when it did.
        Dim lContinue As Boolean = MyBase.SavePreProcess()
        If Not QDgCapabilities.IsFilterWithSortInfo Then
            ' Without the sort-info capability, an unrestricted space selection is removed from
            ' the filter space before saving, and the result of Remove becomes the continue flag.
            If lContinue AndAlso IsSelectionSpace AndAlso Not Me.IsSelectionSpaceRestricted Then
                lContinue = Me.Remove(New QDbDeleteInfo(QDeMode.Single, QDeAreaType.FilterSpace), Nothing)
            End If
        End If
        Return lContinue
    End Function

    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' If the target is an attribute and the copy info excludes attributes, the base call is
        ' skipped and False is returned. In every other case the base result is returned.
        Dim lContinue As Boolean = True
        Dim lDummy As Boolean = Nothing
        If TypeOf iTarget Is QDbAttribute Then
            If Not iToTableInfo.CopyWithAttributes Then
                lContinue = False
            End If
        End If
        If lContinue Then
            lDummy = MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
        End If
        Return lDummy

    End Function

    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)

        Dim lFilter As QDbFilter
        Dim lContinue As Boolean

        lFilter = Nothing
        lContinue = True
        If TypeOf iElement Is QDbAttribute Then
            lFilter = CType(Me.Parent(QDeElementType.Filter), QDbFilter)
            If lFilter IsNot Nothing AndAlso lFilter.Reusable Then
                lContinue = False
            End If
        End If
        If lContinue Then
            MyBase.UsingAdd(iElement)
        End If

    End Sub

    Protected Friend Overloads Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' The layout type is adjusted only after the base call succeeds. A filter source outside
        ' copy mode is written as Aggregated, and a sheet source takes the type of the nearest
        ' sheet parent area, if there is one. The function returns True even when the base call
        ' fails.
        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) Then
            If TypeOf iSource Is QDbFilter Then
                If Not iToTableInfo.IsCopyMode Then
                    isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.Aggregated)
                End If
            ElseIf TypeOf iSource Is QDbSheet Then
                Dim lArea As QDbArea = Me.ParentArea(AddressOf QDgGlobal.AreaChecks.AreaIsSheet)
                If lArea IsNot Nothing Then
                    isEltXRef.LAYTP = QDgEnum.ToAbap(lArea.AreaType)
                End If
            End If
        End If
        Return True
    End Function

    Protected Overloads Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' Mirrors the property-record FromTable: the base fills its part first, and the capability
        ' gates match on both sides.
        MyBase.ToTable(isEltProp, iToTableInfo)
        'display result
        isEltProp.NOSUMS = mDisplayResult.AbapValue
        'presentation key and text
        isEltProp.IOBJPRSNT = mValuePresentation.ToAbap(mValuePresentationText)
        'hierarchy name, subsequent values
        isEltProp.HIENM = QDgGlobal.GetValue(mPresentationHierarchy.Name, iToTableInfo)
        ' The hierarchy fields are written only when the serialized name is non-empty. Otherwise
        ' only HRY_ACTIVE is cleared, and the other hierarchy fields keep whatever the record
        ' already held.
        If isEltProp.HIENM <> "" Then
            isEltProp.HRY_ACTIVE = mHierarchyActive.AbapValue
            isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mPresentationHierarchy.Name))
            isEltProp.VERSION = QDgGlobal.GetValue(mPresentationHierarchy.Version, iToTableInfo)
            isEltProp.VERSIONFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mPresentationHierarchy.Version))
            'If the hierarchy date to is variable, save the variable first and then write the date that was used at the technical backend
            If mPresentationHierarchy.DateToIsVariable Then
                ' Only the variable case passes iToTableInfo to GetValue; a fixed date uses the
                ' overload without it.
                isEltProp.DATETO = QDgGlobal.GetValue(mPresentationHierarchy.DateTo, iToTableInfo)
            Else
                isEltProp.DATETO = QDgGlobal.GetValue(mPresentationHierarchy.DateTo)
            End If
            isEltProp.DATETOFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mPresentationHierarchy.DateTo))
            isEltProp.THJT = mPresentationHierarchy.TempHierJoinType
        Else
            isEltProp.HRY_ACTIVE = ""
        End If
        'sort object
        If mSortObject.Value = "AS_IN_QUERY" Then
            ' Saving changes the in-memory object as well: an "AS_IN_QUERY" sort object is reset
            ' to empty before it is written.
            mSortObject.Value = ""
        End If
        isEltProp.S_OBJ = mSortObject.AbapValue
        isEltProp.S_DIR = mSortDirection.AbapValue
        isEltProp.S_TYP = mSortType.AbapValue
        'hierarchy node position
        isEltProp.HRY_NODE_POSIT = mHierarchyChildPosition.AbapValue
        'hierarchy expand level
        isEltProp.STRT_LVL = mHierarchyExpandLevel.AbapValue
        'hierarchy suppress parents with one child
        isEltProp.SPOC = mHierarchySuppressParentsWithOneChild.AbapValue
        'hierarchy suppress postable nodes
        isEltProp.ALEAFNODSP = mHierarchySuppressPostableNodes.AbapValue
        'hierarchy sort type
        isEltProp.HS_TYP = mHierarchySortType.AbapValue
        'hierarchy sort direction
        isEltProp.HS_DIR = mHierarchySortDirection.AbapValue
        'characteristic is empty
        isEltProp.IS_EMPTY = mIsEmpty.AbapValue
        'valid list read mode for exec
        isEltProp.MA_READ_MODE = mF4QueryExec.AbapValue
        If QDgCapabilities.IsDisaggregation() Then
            isEltProp.HIER_DIS = mHierarchyDisaggregation.AbapValue
        End If
        If QDgCapabilities.IsIniviewPio Then
            isEltProp.INIVIEW_PRIO = mIniViewPrio.AbapValue
        End If
        If QDgCapabilities.IsFilterWithSortInfo Then
            ' The level is written as held. A value that FromTable turned from "00" into "02" is
            ' therefore saved as "02".
            isEltProp.HIERROWSLEVEL = mVisualizationLevel.AbapValue
        End If
        Return True

    End Function
    '/*   Methods
    '/*---------------------------------------------------------------------*
    Public Overloads Overrides Property Expanded(ByVal iAreaType As QDeAreaType) As Boolean
        Get
            ' Filter areas delegate to the first selection line of the matching collection, and
            ' rows, columns and aggregated go to the base. Any other area type, or a filter area
            ' without its selection, leaves the getter with the Boolean default False.
            Select Case iAreaType
                Case QDeAreaType.FilterSpace
                    If IsSelectionSpace Then
                        Return SelectionLinesSpace.Item(0).Expanded(iAreaType)
                    End If
                Case QDeAreaType.FilterState
                    If IsSelectionState Then
                        Return SelectionLinesState.Item(0).Expanded(iAreaType)
                    End If
                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    Return MyBase.Expanded(iAreaType)
            End Select
        End Get
        Set(ByVal Value As Boolean)
            ' The setter follows the same routing; an area type that has no case here is ignored.
            Select Case iAreaType
                Case QDeAreaType.FilterSpace
                    If IsSelectionSpace Then
                        SelectionLinesSpace.Item(0).Expanded(iAreaType) = Value
                    End If
                Case QDeAreaType.FilterState
                    If IsSelectionState Then
                        SelectionLinesState.Item(0).Expanded(iAreaType) = Value
                    End If
                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    MyBase.Expanded(iAreaType) = Value
            End Select
        End Set
    End Property

    Public Overloads Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only ObjectName is overridden, with a text-pool caption; every other description
            ' type falls through to the base.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("170", "Drilldown")
            End Select
            Return MyBase.Description(iDescriptionType)
        End Get
    End Property

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        ' The cases adjust cResult per command, and the base call always runs afterwards on the
        ' same cResult. Copy and EditText are refused only for key figures, ConstantSelection is
        ' always refused, and Paste is allowed with its position set to OnAndBelow. SelectValues
        ' needs access above Display and a characteristic that is not a key figure.
        Select Case iCommand.Name
            Case "Copy"
                If TypeOf Characteristic Is QDmKeyfigure Then
                    ToCommandAllowed(False, cResult)
                End If
            Case "ConstantSelection"
                ToCommandAllowed(False, cResult)
            Case "Paste"
                CType(iCommand, QDbCommandPaste).RelativePosition = QDeRelativePositions.OnAndBelow
                ToCommandAllowed(True, cResult)
            Case "SelectValues"
                ToCommandAllowed(AccessAllowed() > QDeAccess.Display AndAlso Not Me.IsKeyfigure, cResult)
            Case "EditText"
                If Me.IsKeyfigure Then
                    ToCommandAllowed(False, cResult)
                End If
            Case "NewStructure"
                Dim lAllowed As QDeCommandAllowed

                ' NewStructure starts at No and becomes Yes only when the info provider is loaded
                ' and the sheet exists with fewer than two structures. For example, a count of 1
                ' allows it and a count of 2 does not.
                lAllowed = QDeCommandAllowed.No
                If iCommand.ApplicationData.InfoProvider.IsLoaded AndAlso iCommand.CurrentQuery.Sheet IsNot Nothing _
                        AndAlso iCommand.CurrentQuery.Sheet.StructureCount < 2 Then
                    lAllowed = QDeCommandAllowed.Yes
                End If
                ToCommandAllowed(lAllowed, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

        ' Menu flags are combined with Or, so flags already set by the caller are kept, and the
        ' base still adds its own afterwards.
        Select Case iCommandContext.AreaType
            Case QDeAreaType.FilterSpace, QDeAreaType.FilterState
                If Not Me.IsKeyfigure Then
                    cPopupMenu = cPopupMenu Or QDePopupMenu.Range
                End If
            Case QDeAreaType.Row, QDeAreaType.Column
                cPopupMenu = cPopupMenu Or QDePopupMenu.RowsColsArea
        End Select
        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' An active presentation hierarchy picks one of the two hierarchy icons, depending on
            ' WithSwitch(False). Without one, the extended state is checked before the switch, so
            ' an extended drilldown shows the extended icon even when it is switched.
            If Me.PresentationHierarchy.IsHierarchy AndAlso Me.HierarchyActive.Value Then
                If WithSwitch(False) Then
                    Return QDgConstants.IconId.DrilldownHierarchySwitched
                Else
                    Return QDgConstants.IconId.DrilldownHierarchy
                End If
            Else
                If pIsExtended Then
                    Return QDgConstants.IconId.DrilldownExtended
                ElseIf WithSwitch(False) Then
                    Return QDgConstants.IconId.DrilldownSwitched
                Else
                    Return QDgConstants.IconId.Drilldown
                End If
            End If
        End Get
    End Property

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim lResult As QDeToDisplayResult

        Select Case iDisplayContext.AreaType
            Case QDeAreaType.FilterSpace
                If IsSelectionSpace Then
                    ' In the filter areas the first selection line's ExpandOnNextRefresh is copied
                    ' onto this element before the base renders the header, and the view's
                    ' expansion is then synchronised from the routed Expanded property.
                    ExpandOnNextRefresh = SelectionLinesSpace(0).ExpandOnNextRefresh
                    lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
                    cView.Expanded = Expanded(iDisplayContext.AreaType)
                End If
            Case QDeAreaType.FilterState
                If IsSelectionState Then
                    Dim lSelectionLine As QDbSelectionLine = Me.SelectionLinesState(0)
                    Dim lDisplay As Boolean = True
                    If Not lDisplay Then
                        Dim lFilter As QDbFilter = Me.ParentFilter
                        If lFilter IsNot Nothing Then
                            lDisplay = lFilter.Reusable
                        End If
                    End If
                    If lDisplay Then
                        ExpandOnNextRefresh = lSelectionLine.ExpandOnNextRefresh
                        lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
                        cView.Expanded = Expanded(iDisplayContext.AreaType)
                    End If
                End If
            Case Else
                lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
        End Select
        ' With the sort-info capability, a provider present and an unrestricted space selection,
        ' the header in the filter space is suppressed while the parent area's SortedDisplay has
        ' not resolved.
        If QDgCapabilities.IsFilterWithSortInfo AndAlso iDisplayContext.AreaType = QDeAreaType.FilterSpace _
                    AndAlso Me.PropertyProvider IsNot Nothing AndAlso Not IsSelectionSpaceRestricted Then
            Dim lAreaFilterSpace As QDbAreaFilterSpace = DirectCast(ParentArea(QDeAreaType.FilterSpace), QDbAreaFilterSpace)
            If lAreaFilterSpace IsNot Nothing AndAlso Not lAreaFilterSpace.SortedDisplay.ValueResolved Then
                lResult = QDeToDisplayResult.Suppress
            End If
        End If
        Return lResult
    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' Starts at Dispose, so a filter area with no selection lines yields Dispose.
        Dim lResult As QDeToDisplayResult = QDeToDisplayResult.Dispose

        Select Case iDisplayContext.AreaType
            Case QDeAreaType.FilterSpace
                ' Both filter cases read the protected collections directly and let the ranges of
                ' the first line render the detail.
                Dim lSelectionLines As QDcSelectionLine = pSelectionLinesSpace
                If lSelectionLines.Count > 0 Then
                    Dim lRanges As QDcRange = lSelectionLines.Item(0).Ranges
                    lResult = lRanges.ToDisplay(cView, iDisplayContext)
                End If
            Case QDeAreaType.FilterState
                Dim lSelectionLines As QDcSelectionLine = pSelectionLinesState
                If lSelectionLines.Count > 0 Then
                    Dim lRanges As QDcRange = lSelectionLines.Item(0).Ranges
                    lResult = lRanges.ToDisplay(cView, iDisplayContext)
                End If
            Case Else
                ' Flat areas just report Display. Sheet areas let the base render but discard its
                ' result, returning the result from the Using collection instead.
                If QDgGlobal.AreaChecks.AreaIsFlat(iDisplayContext) Then
                    lResult = QDeToDisplayResult.Display
                ElseIf (QDgGlobal.AreaChecks.AreaIsSheet(iDisplayContext)) Then
                    MyBase.ToDisplayDetail(cView, iDisplayContext)
                    lResult = Me.[Using].ToDisplay(cView, iDisplayContext)
                Else
                    lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
                End If
        End Select

        Return lResult

    End Function

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim lArea As QDbArea
        Dim lValueType As IQDValueType
        Dim lAttribute As QDbAttribute
        Dim lElement As QDbElement
        Dim lLocalAttributeFound As Boolean
        Dim lAttributeMeta As QDbAttributeMeta
        Dim lRange As QDbRange
        Dim lPasteAllowed As QDeRelativePositions = QDeRelativePositions.Nil

        ' Nothing may be pasted onto an element that the source itself contains. Select Case True
        ' tests the cases in order and takes the first one that holds.
        If Not cPasteInfo.SourceContains(Me) Then
            lArea = ParentArea(cPasteInfo.TargetAreaType)
            Select Case True
                Case cPasteInfo.TargetAreaIsFlat
                    ' Flat targets are handed to the parent area, with IsForwarded set so that the
                    ' area can tell the request came through this element.
                    cPasteInfo.IsForwarded = True
                    lPasteAllowed = lArea.PasteAllowed(cPasteInfo)
                Case cPasteInfo.SourceIsValueType
                    If cPasteInfo.TargetAreaIsFilter Then
                        lValueType = DirectCast(cPasteInfo.Source, IQDValueType)
                        ' A value can be dropped onto a filter entry only when its display
                        ' characteristic is this drilldown's characteristic; the result is then
                        ' OnItem.
                        If lValueType.DisplayCharacteristic(cPasteInfo.SourceView) Is Characteristic Then
                            lPasteAllowed = QDeRelativePositions.OnItem
                        End If
                    End If
                Case cPasteInfo.SourceIsAttribute
                    If cPasteInfo.TargetAreaIsSheet Then
                        If TypeOf cPasteInfo.Source Is QDbAttributeMeta Then
                            lAttributeMeta = DirectCast(cPasteInfo.Source, QDbAttributeMeta)
                            If lAttributeMeta.DisplayCharacteristic(cPasteInfo.SourceView) Is Characteristic Then
                                ' An attribute meta is refused when an attribute in Using already
                                ' refers to it, so the same attribute is not added twice to this
                                ' drilldown. An attribute instance is accepted whenever it belongs
                                ' to the same characteristic.
                                For Each lElement In Me.Using
                                    If TypeOf lElement Is QDbAttribute Then
                                        lAttribute = DirectCast(lElement, QDbAttribute)
                                        If lAttribute.AttributeMeta Is lAttributeMeta Then
                                            lLocalAttributeFound = True
                                            Exit For
                                        End If
                                    End If
                                Next lElement
                                If Not lLocalAttributeFound Then
                                    lPasteAllowed = QDeRelativePositions.OnAndBelow
                                End If
                            End If
                        ElseIf TypeOf cPasteInfo.Source Is QDbAttribute Then
                            lAttribute = DirectCast(cPasteInfo.Source, QDbAttribute)
                            If lAttribute.Characteristic Is Characteristic Then
                                lPasteAllowed = QDeRelativePositions.OnAndBelow
                            End If
                        End If
                    End If
                Case cPasteInfo.SourceIsRange
                    If cPasteInfo.TargetAreaIsFilter Then
                        lRange = DirectCast(cPasteInfo.Source, QDbRange)
                        ' A range is accepted onto a filter entry only when its selection line's
                        ' characteristic is this drilldown's characteristic.
                        If lRange.Ranges.SelectionLine.Characteristic Is Characteristic Then
                            lPasteAllowed = QDeRelativePositions.OnItem
                        End If
                    End If
                Case cPasteInfo.SourceIsAllowedInQueryView
                    If lArea IsNot Nothing Then
                        ' The parent area decides. NewTargetView is cleared, and any non-Nil
                        ' answer is widened to AboveAndBelow.
                        lPasteAllowed = lArea.PasteAllowed(cPasteInfo)
                        cPasteInfo.NewTargetView = Nothing
                        If lPasteAllowed <> QDeRelativePositions.Nil Then
                            lPasteAllowed = QDeRelativePositions.AboveAndBelow
                        End If
                    End If
            End Select
        End If

        Return lPasteAllowed

    End Function

    'Paste
    Public Overrides Function Paste _
       (ByVal iPasteInfo As QDbPasteInfo, _
        ByVal iRelativePosition As QDeRelativePositions, _
        ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        Dim lArea As QDbArea
        Dim lCharacteristic As QDbCharacteristic
        Dim lPasteDone As Boolean

        lArea = ParentArea(iPasteInfo.TargetAreaType)
        ' The cases are tested in order, and when none matches, the result is False. An attribute
        ' source that also satisfies the query-view, key-figure or flat-target case goes to the
        ' area paste, not to the local attribute branch.
        Select Case True
            Case iPasteInfo.SourceIsValueType
                lCharacteristic = CType(iPasteInfo.Source, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)
                If lCharacteristic Is Characteristic Then
                    ' A value of the same characteristic is pasted into this element at position 0
                    ' through the inherited overload that takes a characteristic; values of other
                    ' characteristics become an area paste next to this element.
                    lPasteDone = Paste(Characteristic, 0, iPasteInfo, eUndoBuffer)
                Else
                    lPasteDone = lArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                End If
            Case iPasteInfo.SourceIsRange
                lCharacteristic = CType(iPasteInfo.Source, QDbRange).Ranges.SelectionLine.Characteristic
                If lCharacteristic Is Characteristic Then
                    lPasteDone = Paste(0, iPasteInfo, eUndoBuffer)
                Else
                    lPasteDone = lArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                End If
            Case iPasteInfo.SourceIsAllowedInQueryView, iPasteInfo.SourceIsKeyfigure, iPasteInfo.TargetAreaIsFlat
                lPasteDone = lArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
            Case iPasteInfo.SourceIsAttribute
                lPasteDone = Paste(0, iPasteInfo, eUndoBuffer)
        End Select

        Return lPasteDone

    End Function

    Public Overloads Function Paste _
       (ByVal iPosition As Integer, _
        ByVal iPasteInfo As QDbPasteInfo, _
        ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        ' Shortcut that supplies the current characteristic to the base paste, so the pasted
        ' content always targets this drilldown's characteristic.
        Return MyBase.Paste(Characteristic, iPosition, iPasteInfo, eUndoBuffer)

    End Function

    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)

        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        ' After the base fills the lists, the variables of the presentation hierarchy are added to
        ' the new list, so hierarchy variables count as used by this element.
        PresentationHierarchy.ElementsGet(eElementsNew, GetType(QDbVariable))

    End Sub

    Protected Overrides Function CopyListAdd(ByVal iCopyMode As QDeMode, ByVal cCopyList As QDcElement) As Boolean
        Dim lFilter As QDbFilter
        lFilter = Me.ParentFilter
        ' AndAlso binds tighter than OrElse, so the test reads as Single mode, or a parent filter
        ' that is already in the copy list. When neither holds, the element is not added, and the
        ' function returns the Boolean default False.
        If iCopyMode = QDeMode.Single OrElse lFilter IsNot Nothing AndAlso cCopyList.Contains(lFilter) Then
            Return MyBase.CopyListAdd(iCopyMode, cCopyList)
        End If
    End Function

    Protected Overrides Function DeletePrepare _
       (ByVal iDeleteInfo As QDbDeleteInfo, _
        ByRef cDeleteList As QDcElement, _
        ByRef eWhereUsed As QDcWhereUsedInfo) As Boolean

        Dim lContinue As Boolean
        Dim lSelectionCount As Integer

        lContinue = True
        ' The provider check applies to deletes from sheet areas and from the filter state, and
        ' from the filter space only with the sort-info capability.
        If QDgGlobal.AreaChecks.AreaIsSheet(iDeleteInfo.AreaType) _
        OrElse iDeleteInfo.AreaType = QDeAreaType.FilterState _
        OrElse (QDgCapabilities.IsFilterWithSortInfo AndAlso iDeleteInfo.AreaType = QDeAreaType.FilterSpace) Then
            If Me.PropertyProvider IsNot Nothing Then
                ' Filter-space deletes look at the provider's space lines; all other cases covered
                ' here look at its state lines.
                If QDgCapabilities.IsFilterWithSortInfo AndAlso iDeleteInfo.AreaType = QDeAreaType.FilterSpace Then
                    lSelectionCount = Me.PropertyProvider.SelectionLinesSpace.Count
                Else
                    lSelectionCount = Me.PropertyProvider.SelectionLinesState.Count
                End If
                If lSelectionCount > 0 Then
                    Dim lFilter As QDbFilter = Me.PropertyProvider.ParentFilter
                    If lFilter IsNot Nothing Then
                        ' A provider with lines is added to the delete list only if its filter
                        ' grants edit access. When access is refused, the whole delete stops and
                        ' the base preparation is skipped. A provider without a parent filter is
                        ' neither added nor blocking.
                        If lFilter.RequestAccessLevel(QDeAccess.Edit) Then
                            cDeleteList.Add(Me.PropertyProvider, True)
                        Else
                            lContinue = False
                        End If
                    End If
                End If
            End If
        End If

        If lContinue Then
            lContinue = MyBase.DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
        End If

        Return lContinue

    End Function

    Protected Overrides Function DeleteCheck _
       (ByVal iDeleteInfo As QDbDeleteInfo, _
        ByVal iDeleteList As QDcElement, _
        ByVal iIgnoreList As QDcElement, _
        ByRef cWhereUsed As QDcWhereUsedInfo) As Boolean

        Dim lContinue As Boolean = True
        ' The full check runs for report and filter-space deletes, and also when there is no
        ' provider or the provider is being deleted as well. Otherwise only the filter-state case
        ' below can block.
        If iDeleteInfo.AreaType = QDeAreaType.Report OrElse iDeleteInfo.AreaType = QDeAreaType.FilterSpace OrElse Me.PropertyProvider Is Nothing OrElse iDeleteList.Contains(Me.PropertyProvider) Then
            lContinue = MyBase.DeleteCheck(iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
            If lContinue Then
                Dim lFilter As QDbFilter
                Dim lQuery As QDbQuery
                lQuery = Nothing
                lFilter = Me.ParentFilter()
                If lFilter IsNot Nothing Then
                    If Not lFilter.Reusable Then
                        'Selection conditions in the same filter, used in conditions, can be blocked
                        lQuery = CType(Me.Parent(QDeElementType.Query), QDbQuery)
                        If lQuery IsNot Nothing Then
                            ' The loop does not exit early, so every condition that uses this
                            ' characteristic and is not being deleted itself is recorded as a
                            ' blocker in cWhereUsed. The check applies only inside a non-reusable
                            ' filter.
                            For Each lCondition As QDbCondition In lQuery.Conditions.Using
                                If lCondition.Characteristics.Contains(Me.Characteristic) AndAlso Not iDeleteList.Contains(lCondition) Then
                                    cWhereUsed.Add(lCondition, QDeWhereUsedType.UsingNodeInternal)
                                    lContinue = False
                                End If
                            Next lCondition
                        End If
                    End If
                End If
            End If
        Else
            ' Deleting from the filter state while the provider still holds state lines is
            ' blocked, and the provider is recorded as the reason.
            If iDeleteInfo.AreaType = QDeAreaType.FilterState AndAlso Me.PropertyProvider IsNot Nothing AndAlso Me.PropertyProvider.SelectionLinesState.Count > 0 Then
                cWhereUsed.Add(Me.PropertyProvider, QDeWhereUsedType.UsingNodeInternal)
                lContinue = False
            End If
        End If
        Return lContinue

    End Function


    Protected Overrides Sub DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo)

        ' We want to change the following behaviour:
        ' If a drilldown is in the filter (selectionspace AND selectionstate), and it is removed at once, only the filterspace should be removed. if thekeyfiguer is removed, the selection line in the state should be kept otherwise we don't know about it, when the condition is copied. 
        ' But if the keyfigure is switch off, the selection line in the state should be removed.
        ' Only in this case! So if the command starts universal signed (iDeleteInfo.AreaType = QDeAreaType.Nil)
        ' or already with the state (IsSelectionState), the removal behaviour is not changed (imho)

        Dim lArea As QDbArea
        Dim lView As IQDView
        ' The base delete runs when the command is area-neutral or when the element lacks either a
        ' space or a state selection.
        If iDeleteInfo.AreaType = QDeAreaType.Nil OrElse Not Me.IsSelectionSpace OrElse Not Me.IsSelectionState Then
            MyBase.DeleteInternalSingle(iDeleteInfo)
        Else
            ' Only the first line of the collection that matches the area is removed: space for
            ' FilterSpace, and state for sheet areas and FilterState. The view for that area is
            ' then disposed and the element is removed from the area's using list, while the
            ' element itself survives with its other line.
            lArea = ParentArea(iDeleteInfo.AreaType)
            If iDeleteInfo.AreaType = QDeAreaType.FilterSpace Then
                SelectionLinesSpace.RemoveAt(0)
            ElseIf QDgGlobal.AreaChecks.AreaIsSheet(iDeleteInfo.AreaType) OrElse iDeleteInfo.AreaType = QDeAreaType.FilterState Then
                SelectionLinesState.RemoveAt(0)
            End If
            lView = Me.FindMyView(iDeleteInfo.AreaType)
            If lView IsNot Nothing Then
                lView.Dispose()
            End If
            If lArea IsNot Nothing Then
                lArea.UsingRemove(Me)
            End If
        End If

    End Sub
    Protected Overrides Sub DeleteIgnoreListGet _
       (ByVal iDeleteInfo As QDbDeleteInfo, _
        ByVal cIgnoreList As QDcElement)

        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

    End Sub
    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object

        ' With a provider, every property resolves to the provider. Without one, the hierarchy
        ' layout properties and disaggregation resolve to the hierarchy meta of the current
        ' characteristic, and properties not listed resolve to Characteristic.
        If Me.PropertyProvider Is Nothing Then
            'special treatment since these properties are not on the queryview
            If iProperty Is mHierarchyChildPosition Then
                Return Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            ElseIf iProperty Is mHierarchyExpandLevel Then
                Return Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            ElseIf iProperty Is mHierarchySuppressPostableNodes Then
                Return Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            ElseIf iProperty Is mHierarchySuppressParentsWithOneChild Then
                Return Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            ElseIf iProperty Is mIsEmpty Then
                Return Me.PropertyProvider
            ElseIf iProperty Is mRestrictOnlyOneValue Then
                Return Me.PropertyProvider
            ElseIf iProperty Is mHierarchyDisaggregation Then
                Return Me.PresentationHierarchy.GetHierachyMeta(Characteristic, True)
            ElseIf iProperty Is mIniViewPrio Then
                Return Me.PropertyProvider
            Else
                Return Characteristic
            End If
        Else
            Return Me.PropertyProvider
        End If

    End Function
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iE As QDaChangeDetailEventArgs)

        ' Only text changes are passed on from the provider; other change details do not trigger a
        ' redisplay here.
        If iE.TextChanged Then
            Me.OnRedisplayNecessary(iE)
        End If

    End Sub
    Private Sub IsDisposingHandler(ByVal iSender As IQDCollectionEntry, ByVal iE As QDaDisposeEventArgs)

        'If this drilldown is extended, disconnect it from its property provider and trigger a redisplay
        If Me.PropertyProvider Is iSender Then
            ' Clearing through the property also removes both handlers from the disposing provider
            ' before the redisplay is raised.
            Me.PropertyProvider = Nothing
            OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
        End If

    End Sub

    Public Function ParentFilter() As QDbFilter

        Dim lAreaFS As QDbArea
        Dim lAreaFT As QDbArea
        Dim lFilter As QDbFilter = Nothing

        ' The filter-space area is tried first, and the filter-state area is used only when there
        ' is none. DirectCast requires those parents to be the matching area classes. Without
        ' either area, the result is Nothing.
        lAreaFS = Me.ParentArea(QDeAreaType.FilterSpace)
        If lAreaFS Is Nothing Then
            lAreaFT = Me.ParentArea(QDeAreaType.FilterState)
            If lAreaFT IsNot Nothing Then
                lFilter = DirectCast(lAreaFT, QDbAreaFilterState).ParentFilter()
            End If
        Else
            lFilter = DirectCast(lAreaFS, QDbAreaFilterSpace).ParentFilter()
        End If
        'this happens when saving a query view with variables,
        'because only a copy is saved and then all variables must be checked for local variable values
        Log.Debug.Assert(lFilter IsNot Nothing OrElse TypeOf Me Is QDbVariable, QDgGlobal.DisplayClassAndMethod & "- No filter area found", "")
        Return lFilter

    End Function

    Public Function CheckHierarchiesInFilterState() As Boolean

        Dim lContinue As Boolean = True
        Dim lSelectionLine As QDbSelectionLine = Nothing
        Dim lRange As QDbRange = Nothing
        Dim lHierarchyActive As String = ""
        Dim lNameActive As String = ""

        ' Only the first state line is examined. Its fixed hierarchy ranges must all share one
        ' key, and fixed hierarchy ranges may not be mixed with other ranges; ranges on a variable
        ' hierarchy count as other ranges.
        If SelectionLinesState.Count > 0 Then
            lSelectionLine = SelectionLinesState(0)
            For Each lRange In lSelectionLine.Ranges
                If lRange.Hierarchy.IsHierarchy AndAlso Not lRange.Hierarchy.HierarchyIsVariable Then
                    ' Worked cases: H1 then H1 passes, H1 then H2 fails, and a plain range
                    ' followed by H1 fails, as does H1 followed by a plain range. A plain range
                    ' whose Name(False) is empty leaves lNameActive empty, so it does not block a
                    ' later hierarchy range.
                    If lHierarchyActive <> "" Then
                        lContinue = (lHierarchyActive = lRange.Hierarchy.Key)
                        If Not lContinue Then Exit For
                    ElseIf lNameActive <> "" Then
                        lContinue = False
                        Exit For
                    Else
                        lHierarchyActive = lRange.Hierarchy.Key
                    End If
                Else
                    If lHierarchyActive <> "" Then
                        lContinue = False
                        Exit For
                    Else
                        lNameActive = lRange.Name(False)
                    End If
                End If
            Next lRange
        End If

        Return lContinue

    End Function

    Public Function CheckPresentationHierarchyForFilterState() As Boolean

        Dim lContinue As Boolean = True
        Dim lSelectionLine As QDbSelectionLine = Nothing
        Dim lRange As QDbRange = Nothing
        Dim lNameActive As String = ""

        ' Every fixed hierarchy range in the first state line needs an active presentation
        ' hierarchy. When that hierarchy is fixed as well, the names must match, while a variable
        ' presentation hierarchy accepts any name. Ranges without a fixed hierarchy are not
        ' checked.
        If SelectionLinesState.Count > 0 Then
            lSelectionLine = SelectionLinesState(0)
            For Each lRange In lSelectionLine.Ranges
                If lRange.Hierarchy.IsHierarchy AndAlso Not lRange.Hierarchy.HierarchyIsVariable Then
                    If Not Me.WithHierarchy OrElse Not Me.HierarchyActive.Value Then
                        lContinue = False
                        Exit For
                    ElseIf Not Me.PresentationHierarchy.HierarchyIsVariable Then
                        If lRange.Hierarchy.Name.Name <> Me.PresentationHierarchy.Name.Name Then
                            lContinue = False
                            Exit For
                        End If
                    End If
                End If
            Next lRange
        End If

        'Check if there is a existing hierarchy name delta to the filter state selection line
        If lContinue AndAlso Me.PropertyProvider IsNot Nothing AndAlso Me.PropertyProvider.SelectionLinesState.Count > 0 Then
            lSelectionLine = Me.PropertyProvider.SelectionLinesState(0)
            For Each lRange In lSelectionLine.Ranges
                If lRange.Hierarchy.IsHierarchy AndAlso Not lRange.Hierarchy.HierarchyIsVariable Then
                    If Not Me.WithHierarchy OrElse Not Me.HierarchyActive.Value Then
                        lContinue = False
                        Exit For
                    ElseIf Not Me.PresentationHierarchy.HierarchyIsVariable Then
                        If lRange.Hierarchy.Name.Name <> Me.PresentationHierarchy.Name.Name Then
                            lContinue = False
                            Exit For
                        End If
                    End If
                End If
            Next lRange
        End If

        Return lContinue

    End Function

    Public Function CheckFilterStateForPresentationHierarchy() As Boolean

        Dim lContinue As Boolean = True
        Dim lSelectionLine As QDbSelectionLine = Nothing
        Dim lRange As QDbRange = Nothing

        ' When no active presentation hierarchy exists, nothing is checked and the result is True.
        If Me.WithHierarchy AndAlso HierarchyActive.Value Then

            If SelectionLinesState.Count > 0 Then
                lSelectionLine = SelectionLinesState(0)
                For Each lRange In lSelectionLine.Ranges
                    ' With an active presentation hierarchy, any range without a hierarchy fails.
                    ' Hierarchy ranges fail only when both sides are fixed and the names differ.
                    If lRange.Hierarchy.IsHierarchy Then
                        If Not lRange.Hierarchy.HierarchyIsVariable Then
                            If Not PresentationHierarchy.HierarchyIsVariable Then
                                If lRange.Hierarchy.Name.Name <> PresentationHierarchy.Name.Name Then
                                    lContinue = False
                                    Exit For
                                End If
                            End If
                        End If
                        lContinue = Not (Not lRange.Hierarchy.IsHierarchy AndAlso lRange.High IsNot Nothing)
                    Else
                        lContinue = False
                        Exit For
                    End If

                Next lRange

            End If

            'Check if there is a existing hierarchy name delta to the filter state selection line
            If lContinue AndAlso Me.PropertyProvider IsNot Nothing AndAlso Me.PropertyProvider.SelectionLinesState.Count > 0 Then
                lSelectionLine = Me.PropertyProvider.SelectionLinesState(0)
                For Each lRange In lSelectionLine.Ranges
                    If lRange.Hierarchy.IsHierarchy Then
                        If Not lRange.Hierarchy.HierarchyIsVariable Then
                            If Not PresentationHierarchy.HierarchyIsVariable Then
                                If lRange.Hierarchy.Name.Name <> PresentationHierarchy.Name.Name Then
                                    lContinue = False
                                    Exit For
                                End If
                            End If
                        End If
                        lContinue = Not (Not lRange.Hierarchy.IsHierarchy AndAlso lRange.High IsNot Nothing)
                    Else
                        lContinue = False
                        Exit For
                    End If
                Next lRange
            End If

        End If

        Return lContinue

    End Function

    Public Function CheckExcludedHierarchiesInFilterState() As Boolean

        Dim lContinue As Boolean = True
        Dim lSelectionLine As QDbSelectionLine = Nothing
        Dim lRange As QDbRange = Nothing
        Dim lHierarchyActive As String = ""
        Dim lNameActive As String = ""


        If SelectionLinesState.Count > 0 Then
            lSelectionLine = SelectionLinesState(0)
            For Each lRange In lSelectionLine.Ranges
                ' Fails as soon as any hierarchy range uses Equal with Exclude. The loop keeps
                ' running after that, but the result stays False.
                If lRange.Hierarchy.IsHierarchy AndAlso lRange.Operator = QDeOpt.Equal AndAlso lRange.Sign = QDeSign.Exclude Then
                    lContinue = False
                End If
            Next lRange
        End If

        Return lContinue

    End Function

    Public Overrides Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, Optional ByRef eWhereUsed As QDcWhereUsedInfo = Nothing) As Boolean
        Dim lRemoved As Boolean = False
        Dim lArea As QDbAreaFilterSpace = Nothing

        ' Removal from the filter space has three outcomes. With the sort-info capability and a
        ' resolved sorted display, the base removes the element and the space lines are then
        ' cleared. If there is also a state selection, only the area link and the space lines are
        ' dropped, and True is reported without calling the base, so the element lives on through
        ' its state line. Otherwise the base handles the whole removal.
        If Me.IsSelectionSpace AndAlso iRemoveInfo.AreaType = QDeAreaType.FilterSpace Then
            lArea = DirectCast(Me.ParentArea(QDeAreaType.FilterSpace), QDbAreaFilterSpace)
            If QDgCapabilities.IsFilterWithSortInfo AndAlso lArea IsNot Nothing AndAlso lArea.SortedDisplay.ValueResolved Then
                lRemoved = MyBase.Remove(iRemoveInfo, eWhereUsed)
                If lRemoved Then
                    SelectionLinesSpace.Clear()
                End If
            ElseIf Me.IsSelectionState Then
                If lArea IsNot Nothing Then
                    lArea.UsingRemove(Me)
                End If
                Me.SelectionLinesSpace.Clear()
                lRemoved = True
            Else
                lRemoved = MyBase.Remove(iRemoveInfo, eWhereUsed)
            End If
        ElseIf Me.IsSelectionState AndAlso iRemoveInfo.AreaType = QDeAreaType.FilterState Then
            ' The state lines are cleared only when the base removal succeeded.
            lRemoved = MyBase.Remove(iRemoveInfo, eWhereUsed)
            If lRemoved Then
                Me.SelectionLinesState.Clear()
            End If
        Else
            lRemoved = MyBase.Remove(iRemoveInfo, eWhereUsed)
        End If
        Return lRemoved

    End Function

    Public Overrides ReadOnly Property VersionToSave() As Integer

        Get
            Dim lVersion As Integer
            Dim lElement As QDbElement

            ' Math.Max never lowers the version. Each non-default property lifts it to the level
            ' coded here, and IniViewPrio lifts it furthest. For example, a base result of 101
            ' with only IsEmpty changed gives 102.
            lVersion = MyBase.VersionToSave
            If QDgGlobal.TypeChecks.IsDrilldown(Me) Then
                If Not Me.IsEmpty.IsDefault Then
                    lVersion = Math.Max(lVersion, 102)
                End If
                If Not Me.F4QueryExec.IsDefault Then
                    lVersion = Math.Max(lVersion, 102)
                End If
                If Not Me.HierarchyDisaggregation.IsDefault Then
                    lVersion = Math.Max(lVersion, 102)
                End If
                If Not Me.IniViewPrio.IsDefault Then
                    lVersion = Math.Max(lVersion, 103)
                End If
            End If

            ' Attributes in Using can raise the version further. An attribute reporting a higher
            ' version than the drilldown sets the final value.
            For Each lElement In Me.Using
                If TypeOf lElement Is QDbAttribute Then
                    lVersion = Math.Max(lVersion, lElement.VersionToSave)
                End If
            Next lElement

            Return lVersion
        End Get

    End Property
    Public Sub ResolveProperties(ByVal iDrilldown As QDbDrilldown)

        ' Merging happens only between drilldowns that share the same characteristic object. A
        ' property is copied only when it is still at its default here and not at its default on
        ' the other side, so values already set on this drilldown win. VisualizationLevel and
        ' IniViewPrio are not merged.
        If iDrilldown.Characteristic Is Me.Characteristic Then
            If Me.Text.IsDefault AndAlso Not iDrilldown.Text.IsDefault Then
                Me.Text.Value = iDrilldown.Text.Value
            End If
            If Me.ValuePresentation.IsDefault AndAlso Not iDrilldown.ValuePresentation.IsDefault Then
                Me.ValuePresentation.Value = iDrilldown.ValuePresentation.Value
            End If
            If Me.ValuePresentationText.IsDefault AndAlso Not iDrilldown.ValuePresentationText.IsDefault Then
                Me.ValuePresentationText.Value = iDrilldown.ValuePresentationText.Value
            End If
            If Me.SortObject.IsDefault AndAlso Not iDrilldown.SortObject.IsDefault Then
                Me.SortObject.Value = iDrilldown.SortObject.Value
            End If
            If Me.SortDirection.IsDefault AndAlso Not iDrilldown.SortDirection.IsDefault Then
                Me.SortDirection.Value = iDrilldown.SortDirection.Value
            End If
            If Me.SortType.IsDefault AndAlso Not iDrilldown.SortType.IsDefault Then
                Me.SortType.Value = iDrilldown.SortType.Value
            End If
            If Me.DisplayResult.IsDefault AndAlso Not iDrilldown.DisplayResult.IsDefault Then
                Me.DisplayResult.Value = iDrilldown.DisplayResult.Value
            End If
            ' The hierarchy is taken over together with its active flag, and only when this
            ' drilldown has none and the other one has one. WithHierarchy dereferences both
            ' presentation hierarchies, so both must be set.
            If Not Me.WithHierarchy AndAlso iDrilldown.WithHierarchy Then
                Me.PresentationHierarchy = iDrilldown.PresentationHierarchy
                Me.HierarchyActive.Value = iDrilldown.HierarchyActive.Value
            End If

            If Me.HierarchyChildPosition.IsDefault AndAlso Not iDrilldown.HierarchyChildPosition.IsDefault Then
                Me.HierarchyChildPosition.Value = iDrilldown.HierarchyChildPosition.Value
            End If

            If Me.HierarchyExpandLevel.IsDefault AndAlso Not iDrilldown.HierarchyExpandLevel.IsDefault Then
                Me.HierarchyExpandLevel.Value = iDrilldown.HierarchyExpandLevel.Value
            End If

            If Me.HierarchySuppressParentsWithOneChild.IsDefault AndAlso Not iDrilldown.HierarchySuppressParentsWithOneChild.IsDefault Then
                Me.HierarchySuppressParentsWithOneChild.Value = iDrilldown.HierarchySuppressParentsWithOneChild.Value
            End If

            If Me.HierarchySuppressPostableNodes.IsDefault AndAlso Not iDrilldown.HierarchySuppressPostableNodes.IsDefault Then
                Me.HierarchySuppressPostableNodes.Value = iDrilldown.HierarchySuppressPostableNodes.Value
            End If

            If Me.HierarchySortDirection.IsDefault AndAlso Not iDrilldown.HierarchySortDirection.IsDefault Then
                Me.HierarchySortDirection.Value = iDrilldown.HierarchySortDirection.Value
            End If

            If Me.HierarchySortType.IsDefault AndAlso Not iDrilldown.HierarchySortType.IsDefault Then
                Me.HierarchySortType.Value = iDrilldown.HierarchySortType.Value
            End If

            If Me.HierarchyDisaggregation.IsDefault AndAlso Not iDrilldown.HierarchyDisaggregation.IsDefault Then
                Me.HierarchyDisaggregation.Value = iDrilldown.HierarchyDisaggregation.Value
            End If

            If Me.IsEmpty.IsDefault AndAlso Not iDrilldown.IsEmpty.IsDefault Then
                Me.IsEmpty.Value = iDrilldown.IsEmpty.Value
            End If

            If Me.F4QueryDesign.IsDefault AndAlso Not iDrilldown.F4QueryDesign.IsDefault Then
                Me.F4QueryDesign.Value = iDrilldown.F4QueryDesign.Value
            End If

            If Me.F4QueryExec.IsDefault AndAlso Not iDrilldown.F4QueryExec.IsDefault Then
                Me.F4QueryExec.Value = iDrilldown.F4QueryExec.Value
            End If

            If Me.RestrictOnlyOneValue.IsDefault AndAlso Not iDrilldown.RestrictOnlyOneValue.IsDefault Then
                Me.RestrictOnlyOneValue.Value = iDrilldown.RestrictOnlyOneValue.Value
            End If

        End If
    End Sub

    Protected Overrides Sub GetSwitchDependencies(ByVal cElements As QDcElement)
        ' Conditions and exceptions from WhereUsed, and attributes from Using, are added after the
        ' base entries, so that switching or resetting the drilldown also takes them into account.
        MyBase.GetSwitchDependencies(cElements)
        'conditions will be removed if drilldown is reset
        Dim lElement As QDbElement
        For Each lElement In Me.WhereUsed
            Select Case True
                Case TypeOf lElement Is QDbCondition
                    cElements.Add(lElement, True)
                Case TypeOf lElement Is QDbException
                    cElements.Add(lElement, True)
            End Select
        Next lElement
        'take the attributes into the list
        For Each lElement In Me.Using
            If TypeOf lElement Is QDbAttribute Then
                cElements.Add(lElement, True)
            End If
        Next lElement
    End Sub
End Class
