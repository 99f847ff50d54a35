Option Explicit On
Option Strict On

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.IRZX0
Imports System.ComponentModel

#Region " QDbElement "
Partial Friend MustInherit Class QDbElement
    Inherits QDbModelBase
    Implements IQDNamedObject
    Implements ISupportInitialize

#Region "Events"


#End Region

#Region "Event delegates"

    Protected Overrides Sub RemoveEventHandlers()

        'Synchronous element events are removed separately by "GoneAsync"
        MyBase.RemoveEventHandlers()
        ElementAddEvent = Nothing
        ElementRemoveEvent = Nothing
        ElementChangedEvent = Nothing

    End Sub

#Region "Async event delegates"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This method can be used to set some internally used 
    '''     events to "Deferred", so that the event handlers
    '''     will not be called if set to "Deferred". After the object
    '''     has been initialized (Release/Create/Reload), 
    '''     the value of this event will be restored to "Synchronous",
    '''     AfterInitializePrepareEvents because this is the time when all event subscribers will be aware. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub BeforeInitializePrepareEvents()

        ' By Default, all element events are Synchronous'
        ' Exception: ElementAdd/ElementRemove'

        ' The behaviour to defer the "Add" and "Removed" events ' 
        ' results in some side effect. They break the use of the ' 
        ' mechanism to use Add when BeginUpdate to suppress the update. Otherwise ' 
        ' nobody will get the information if refresh is necessary'  

        mElementAddDefered = False
        mElementRemoveDeferred = False

        'RedisplayNecessary'
        mElementChangedDeferred = False


    End Sub

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This method triggers all pending events which have been set
    '''     to "Deferred", and sets them back to "Synchronous". 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub AfterInitializePrepareEvents()

        ' Each event held back during initialization is raised once, with Me as the element.
        If mElementAddDefered Then
            OnElementAdd(New QDaElementEventArgs(Me))
        End If

        If mElementRemoveDeferred Then
            OnElementRemove(New QDaElementEventArgs(Me))
        End If

        If mElementChangedDeferred Then
            ' A held-back change is reported as AllChanged, because no details were kept.
            OnElementChanged(QDaChangeDetailEventArgs.AllChanged)
        End If

        ' All deferred flags are reset, so each pending event is raised at most once.
        BeforeInitializePrepareEvents()

    End Sub

#Region "change of element"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This event is raised whenever an element has been added to 
    '''     this component or formula.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub OnElementAdd(ByVal iEventArgs As QDaElementEventArgs)

        RaiseEvent ElementAdd(Me, iEventArgs)

    End Sub

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''    This event is raised whenever an element has been removed 
    ''' from this component or formula. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub OnElementRemove(ByVal iEventArgs As QDaElementEventArgs)

        RaiseEvent ElementRemove(Me, iEventArgs)

    End Sub

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This event is raised whenever an element is changed,
    '''     for example: 
    '''         If the text has changed
    '''         Z-Order of symbols in a formula changed
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub OnElementChanged(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnRedisplayNecessary(iEventArgs)

        ' ElementChanged is held back while initializing, but the redisplay event above still
        ' fires.
        If Not Initializing Then
            RaiseEvent ElementChanged(Me, iEventArgs)
        End If

    End Sub

#End Region

#Region "Server access"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This event ist raised whenever we are going to communicate with the 
    '''     Backend. This typically should lead to a hour glass cursor.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub OnServerAccess(ByVal iEventArgs As QDaServerAccessEventArgs)

        RaiseEvent ServerAccess(Me, iEventArgs)

    End Sub


#End Region

#Region "Object reloaded"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This event ist raised whenever an element 
    '''     is reloaded because some other user 
    '''     does save an element which is onwed by the present
    '''     user. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub OnReloaded(ByVal iEventArgs As QDaEventArgs)

        RaiseEvent Reloaded(Me, iEventArgs)

    End Sub


#End Region

#End Region

#End Region

    ''' <summary>
    ''' A number is assigned lazily, once per element, from a process-wide counter. Zero means not
    ''' yet assigned. The first element to ask gets "1" and the next gets "2". A number restored by
    ''' FromTable is kept.
    ''' </summary>
    Protected Function GetElementNumber() As String

        If mElementNumber = 0 Then
            sElementNumber += 1
            mElementNumber = sElementNumber
        End If
        Return mElementNumber.ToString

    End Function

#Region "Properties only for elements"
    Protected mAccessAllowed, mAccessAchieved As QDeAccess

#End Region


#Region " private variables "

    ' Necessary since element of type Filter does not always provide '
    ' a REQTAB, on the server. So we have to define a default value '
    ' based on "REQTAB=Undefined", not "REQTAB=Filter. 
    Protected pRequiredTables As QueryTableName = QueryTableName.AllTables

    Protected WithEvents pName As QDpName = New QDpName(Me)

    ''' <summary>
    ''' UsingRefreshSet turns this off while it batches adds and removes.
    ''' </summary>
    Private mRaiseUsingEvents As Boolean = True
    Private ReadOnly mMapName As QDpName = New QDpName(Me, "MapName")

    Private WithEvents mText As QDpText = New QDpText(Me, "Text")

    Protected Overridable Property pAccessAllowed() As QDeAccess
        Get
            ' Offline, an element without rights from the server gets all four.
            If QDgGlobal.IsOfflineMode AndAlso mAccessAllowed = QDeAccess.Nil Then
                Return QDeAccess.Display Or QDeAccess.Use Or QDeAccess.Edit Or QDeAccess.Delete
            End If
            Return mAccessAllowed
        End Get
        Set(ByVal value As QDeAccess)
            mAccessAllowed = value
        End Set
    End Property

#End Region

#Region "Spread"
    Private ReadOnly mScalingFactor As QDpScalingFactor = New QDpScalingFactor(Me)
    Private ReadOnly mDecimalPlaces As QDpDecimalPlaces = New QDpDecimalPlaces(Me)

#End Region

#Region "Display properties"
    Private ReadOnly mHighlight As QDpBoolean = New QDpBoolean(Me, "Highlight")
    Private ReadOnly mSignInversion As QDpBoolean = New QDpBoolean(Me, "SignInversion")
    Private ReadOnly mFormulaCollision As QDpFormulaCollision = New QDpFormulaCollision(Me)

    Private ReadOnly mHidden As QDpHidden = New QDpHidden(Me)

#End Region

#Region "Unit Conversion"

    Private ReadOnly mConversionTypeCurrency As QDpTranslationTypeCurrency = New QDpTranslationTypeCurrency(Me, mTargetCurrency)
    Private ReadOnly mConversionTypeUnit As QDpTranslationTypeUnit = New QDpTranslationTypeUnit(Me, mTargetUnit)

#End Region

    Private ReadOnly mLocalAggregationOnResult As QDpLocalAggregationOnResult = New QDpLocalAggregationOnResult(Me)

    '' Since SPS05 local aggregation can have only 2 values for single cell case '
    Public Overridable ReadOnly Property LocalAggregationOnResultDefault() As String
        Get
            Return "00"
        End Get
    End Property

    Private ReadOnly mLocalAggregationCumulated As QDpBoolean = New QDpBoolean(Me, "LocalAggregationCumulated")
    Private ReadOnly mLocalAggregationOnItems As QDpLocalAggregationOnItems = New QDpLocalAggregationOnItems(Me, mLocalAggregationCumulated, mLocalAggregationWithSubResults)
    Private ReadOnly mLocalAggregationAxis As QDpLocalAggregationAxis = New QDpLocalAggregationAxis(Me)

#Region "Behaviour"
    Private ReadOnly mAggregationReference As QDpAggregationReference = New QDpAggregationReference(Me)
    Private ReadOnly mAggregationException As QDpAggregationException = New QDpAggregationException(Me, mAggregationReference)
    Private ReadOnly mAggregationCallLate As QDpAggregationCallLate = New QDpAggregationCallLate(Me)
#End Region


    Private ReadOnly mInputMode As QDpInputMode = New QDpInputMode(Me)

#Region "Unsorted"

#End Region

#Region " public properties "

#Region "Element properties"

    Public Overridable ReadOnly Property ScalingFactor() As QDpScalingFactor
        Get
            Return mScalingFactor
        End Get
    End Property

    Public Overridable ReadOnly Property DecimalPlaces() As QDpDecimalPlaces
        Get
            Return mDecimalPlaces
        End Get
    End Property

    Public Overridable ReadOnly Property Highlight() As QDpBoolean
        Get
            Return mHighlight
        End Get
    End Property

    Public Overridable ReadOnly Property SignInversion() As QDpBoolean
        Get
            Return mSignInversion
        End Get
    End Property

    Public Overridable ReadOnly Property FormulaCollision() As QDpFormulaCollision
        Get
            Return mFormulaCollision
        End Get
    End Property

    Public Overridable ReadOnly Property Hidden() As QDpHidden
        Get
            Return mHidden
        End Get
    End Property

    Public Overridable ReadOnly Property ConversionTypeCurrency() As QDpTranslationTypeCurrency
        Get
            Return mConversionTypeCurrency
        End Get
    End Property

    Public Overridable ReadOnly Property TargetCurrency() As QDpNamedObject
        Get
            Return mTargetCurrency
        End Get
    End Property

    Public Overridable ReadOnly Property ConversionTypeUnit() As QDpTranslationTypeUnit
        Get
            Return mConversionTypeUnit
        End Get
    End Property

    Public Overridable ReadOnly Property TargetUnit() As QDpNamedObject
        Get
            Return mTargetUnit
        End Get
    End Property

    Public Overridable ReadOnly Property AggregationException() As QDpAggregationException
        Get
            Return mAggregationException
        End Get
    End Property

    Public Overridable ReadOnly Property AggregationReference() As QDpAggregationReference
        Get
            Return mAggregationReference
        End Get
    End Property

    Public Overridable ReadOnly Property AggregationCallLate() As QDpAggregationCallLate
        Get
            Return mAggregationCallLate
        End Get
    End Property

    Public ReadOnly Property InputMode() As QDpInputMode
        Get
            Return mInputMode
        End Get
    End Property

    Public Overridable ReadOnly Property LocalAggregationOnResult() As QDpLocalAggregationOnResult
        Get
            Return mLocalAggregationOnResult
        End Get
    End Property

    Public Overridable ReadOnly Property LocalAggregationOnItems() As QDpLocalAggregationOnItems
        Get
            Return mLocalAggregationOnItems
        End Get
    End Property

    Public Overridable ReadOnly Property LocalAggregationCumulated() As QDpBoolean
        Get
            Return mLocalAggregationCumulated
        End Get
    End Property

    Public Overridable ReadOnly Property LocalAggregationWithSubResults() As QDpBoolean
        Get
            Return mLocalAggregationWithSubResults
        End Get
    End Property

    Public Overridable ReadOnly Property LocalAggregationAxis() As QDpLocalAggregationAxis
        Get
            Return mLocalAggregationAxis
        End Get
    End Property

#End Region

    Public ReadOnly Property _UID As QDpString
        Get
            ' The wrapper is synced with Uid on every read.
            mUID.Value = Uid
            Return mUID
        End Get
    End Property


#Region "State info"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     According to the table pLoadedTables, we check if all
    '''     necessary tables for this element / component are 
    '''     already loaded.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsInconsistent() As Boolean
        Get
            ' This is a bit-mask test: every flag in pRequiredTables must also be set in
            ' pLoadedTables. Example: required EltDir Or CompDir with only EltDir loaded gives And
            ' = EltDir, which differs from the required value, so the element is inconsistent.
            Return (Not ((Me.pLoadedTables And Me.pRequiredTables) = Me.pRequiredTables))
        End Get
    End Property


    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for
    '''     changing. If no degree of authority has {yet, jet} been 
    '''     achieved, the property should return FALSE. The most 
    '''     simple implementation of can change. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsChangeGranted() As Boolean
        Get
            ' Achieved levels are compared by the numeric order of QDeAccess, so Edit and anything
            ' above it grants change.
            Return (Me.AccessAchieved >= QDeAccess.Edit)
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for
    '''     displaying. If no degree of authority has {yet, jet} been 
    '''     achieved, the property should return FALSE. It serves
    '''     as a simple entry point to simplify the implementation of 
    '''     change and edit authority   
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsDisplayGranted() As Boolean
        Get
            Return (Me.AccessAchieved >= QDeAccess.Display)
        End Get
    End Property


    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for
    '''     displaying. It checks AccessAllowed, which can imply 
    '''     a database access, and returns the value of AccessAllowed
    '''     if the element is not reusable.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsDisplayAllowed() As Boolean
        Get
            ' When no rights are known yet, GrantAccess sets all four, whatever level is
            ' requested.
            If Me.pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Display)
            End If
            ' Non-reusable elements are always allowed here; their effective rights come from
            ' their parent through AccessAllowed.
            Return ((Not Me.Reusable) OrElse (((pAccessAllowed And QDeAccess.Display) = QDeAccess.Display)))
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for
    '''     changing. It checks AccessAllowed, which can imply 
    '''     a database access, and returns the value of AccessAllowed
    '''     if the element is not reusable.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsUseAllowed() As Boolean
        Get
            If Me.pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Use)
            End If
            ' Each level also requires the one below: Use needs Display, Change needs Use and
            ' Delete needs Change, each tested as a single bit of pAccessAllowed.
            Return ((Not Me.Reusable) OrElse ((Me.IsDisplayAllowed) AndAlso ((pAccessAllowed And QDeAccess.Use) = QDeAccess.Use)))
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for
    '''     changing. It checks AccessAllowed, which can imply 
    '''     a database access, and returns the value of AccessAllowed
    '''     if the element is not reusable.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsChangeAllowed() As Boolean
        Get
            If Me.pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Edit)
            End If
            Return ((Not Me.Reusable) OrElse ((Me.IsUseAllowed) AndAlso ((pAccessAllowed And QDeAccess.Edit) = QDeAccess.Edit)))
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property implements the generic auth check for deleting. 
    '''     It checks AccessAllowed, which can imply a database access, and 
    '''     returns the value of AccessAllowed if the element is not reusable.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsDeleteAllowed() As Boolean
        Get

            If Me.pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Delete)
            End If

            Return ((Not Me.Reusable) OrElse _
                    ((Me.IsChangeAllowed) AndAlso _
                     ((Me.pAccessAllowed And QDeAccess.Delete) = QDeAccess.Delete)))

        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property returns data which the communication with the server 
    '''     for enqueuing is responsible for
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public ReadOnly Property IsEnqueued() As Boolean Implements IQDNamedObject.IsEnqueued
        Get
            ' Non-reusable elements have no lock of their own and always count as enqueued.
            If (Not Me.pIsEnqueued) AndAlso (Me.Reusable) Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This property returns data which the communication with the server 
    '''     for loading is responsible for
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property Initializing() As Boolean
        Get
            Return mInitializing
        End Get
    End Property

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     A query element is a keyfigure if it is a calculated
    '''     keyfigure, a formula with a keyfigure as a result node 
    '''     of a keyfigure selection / rkf. Result is string.empty, 
    '''     that is, false, for all elements which are no keyfigures
    '''     ever.
    ''' </summary>
    ''' <remarks>
    '''     This property will be overwritten in classes CalculatedKeyfigure,
    '''     Formula and Selection. It means "Is a keyfigure which has been 
    '''     defined within query design", that is, excluding Standard keyfigures 
    ''' </remarks>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property IsInitial() As Boolean
        Get
            ' An element with no usings is initial, and CommandAllowed disables saving it.
            Return [Using].Count = 0
        End Get
    End Property

    Public Overridable ReadOnly Property IsNew() As Boolean
        Get
            Return QDgGlobal.IsVirtualUid(Uid)
        End Get
    End Property

    Private Function ChangedChildGet() As QDbElement
        ' If the "changed" flag is set to False, '
        ' this also implies no using element is "changed" '
        ' If "Changed' would be set, the other elements '
        ' might have changed. Now Find them, and return '
        ' the first one we can find changed'

        Dim iName As QDbElement
        Dim lenum As IEnumerator

        ChangedChildGet = Nothing

        lenum = [Using].GetEnumerator
        Do While lenum.MoveNext
            iName = CType(lenum.Current, QDbElement)
            If iName.Changed Then
                ChangedChildGet = iName
                Exit Do
            End If
        Loop


    End Function

    Private Sub ChangedClear()

        Dim iName As QDbElement
        Dim lenum As IEnumerator

        lenum = [Using].GetEnumerator
        Do While lenum.MoveNext
            iName = CType(lenum.Current, QDbElement)
            iName.Changed() = False
        Loop

    End Sub

    Public Property Changed() As Boolean
        Get
            ' ChangedChildGet reads the usings' Changed recursively, so a change anywhere below in
            ' Using marks this element changed.
            If (Not mChanged) AndAlso (ChangedChildGet() Is Nothing) Then
                Return False
            Else
                Return True
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' While the guard is set, a nested set of Changed on this element returns without
            ' effect.
            If Not cy Then
                cy = True

                mChanged = Value
                If Value Then
                    ' True refreshes the usings from text and variables. False also clears every
                    ' using's flag, which clears theirs in turn.
                    UsingRefresh()
                Else
                    ChangedClear()
                End If
                cy = False
            End If
        End Set
    End Property

    Public Property Uid() As String
        Get
            Return Key
        End Get
        Set(ByVal Value As String)
            Key = Value
        End Set
    End Property
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     A private element will neither be saved nor undone to DB. 
    '''     It serves only as a container for temp data while moving / copying
    '''     elements. It is never being referenced to. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property IsPrivate() As Boolean
        Get
            Return False
        End Get
    End Property

    Public Overridable ReadOnly Property ElementType() As QDeElementType
        Get
            Return pElementType
        End Get
    End Property

    Public Overridable ReadOnly Property ElementSubType() As QDeElementType
        Get
            Return pElementSubType
        End Get
    End Property
    Public ReadOnly Property [Using]() As QDcUsingList
        Get
            Return mUsing
        End Get
    End Property

    Public ReadOnly Property WhereUsed() As QDcUsingList
        Get
            Return mWhereUsed
        End Get
    End Property

    Public Property Reusable() As Boolean
        Get
            Return mReusable
        End Get
        Set(ByVal Value As Boolean)
            mReusable = Value
        End Set
    End Property

    Public Overridable Property AreaType() As QDeAreaType
        Get
            Return mAreaType
        End Get
        Set(ByVal value As QDeAreaType)
            mAreaType = value
        End Set
    End Property
    Public Overridable ReadOnly Property Name() As QDpName
        Get
            Return pName
        End Get
    End Property


    Public ReadOnly Property MapName() As QDpName
        Get
            ' Components use their technical name as map name, and other elements keep a separate
            ' one.
            If Reusable Then
                Return Name
            Else
                Return mMapName
            End If
        End Get
    End Property

    Public Property CorrectionRequest() As String
        Get
            Return mCorrectionRequest
        End Get
        Set(ByVal Value As String)
            mCorrectionRequest = Value
        End Set
    End Property

    Public Overridable ReadOnly Property VersionLoaded() As Integer
        Get
            Return mVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns the version which will be saved, increasing it relative
    ''' to the version which has been loaded.
    ''' </summary>
    Public Overridable ReadOnly Property VersionToSave() As Integer
        Get

            'Default behaviour -> Version unchanged'
            Dim iResult As Integer = VersionLoaded

            ' A loaded version of 0 is written as 15.
            If iResult = 0 Then
                iResult = 15
            End If

            ' A non-default input mode or unit conversion type raises the version to at least 100,
            ' and Math.Max never lowers it. Example: loaded 20 gives 100, and loaded 120 stays
            ' 120.
            If Not CType(Me.InputMode, QDpString).IsDefault Then
                iResult = Math.Max(iResult, 100)
            End If

            If Not CType(ConversionTypeUnit, QDpNamedObject).IsDefault Then
                iResult = Math.Max(iResult, 100)
            End If

            Return iResult

        End Get
    End Property

    Public Property Created() As QDsChangeData
        Get
            Return mCreated
        End Get
        Set(ByVal Value As QDsChangeData)
            mCreated = Value
        End Set
    End Property

    Public Property LastChanged() As QDsChangeData
        Get
            Return mLastChanged
        End Get
        Set(ByVal Value As QDsChangeData)
            mLastChanged = Value
        End Set
    End Property

    Public Overridable Function ParentComponent() As QDbElement

        Dim iParent As QDbElement

        ' The guard stops endless recursion through cyclic WhereUsed links, and a nested call
        ' returns the cached value. The first user that is reusable, or that has a component above
        ' it, wins. The result stays cached until WhereUsedRemove drops it.
        If Not cz Then
            cz = True
            If mParentComponent Is Nothing Then
                For Each iParent In WhereUsed
                    If (iParent.Reusable) Then
                        mParentComponent = iParent
                    Else
                        mParentComponent = iParent.ParentComponent()
                    End If
                    If Not mParentComponent Is Nothing Then
                        Exit For
                    End If
                Next
            End If
            cz = False
        End If
        Return mParentComponent


    End Function


    Private Function ParentInfoProvider() As QDbInfoProvider

        Dim iComponent As QDbElement
        iComponent = ParentComponent()
        ' If the parent component is Me, no provider is copied.
        If (Not iComponent Is Nothing) AndAlso (Not iComponent Is Me) Then
            mInfoProvider = iComponent.InfoProvider
        End If
        Return mInfoProvider
    End Function


    Public Property InfoProvider() As QDbInfoProvider
        Get
            ' The provider is inherited lazily from the parent component and then cached.
            If mInfoProvider Is Nothing Then
                mInfoProvider = ParentInfoProvider()
            End If
            Return mInfoProvider
        End Get
        Set(ByVal Value As QDbInfoProvider)
            mInfoProvider = Value
        End Set
    End Property
    Public ReadOnly Property AssociatedInfoProviders() As QDcInfoProvider
        Get
            Return mAssociatedInfoProviders
        End Get
    End Property


    ''' <summary>
    ''' Returns the default for Input mode.
    ''' </summary>
    Protected ReadOnly Property InputModeDefault() As String
        Get
            Return "N"
        End Get
    End Property



#End Region

#Region "Set by Load"

#End Region


#End Region

#Region " private procedures "

    Private Sub Init(Optional ByVal iUid As String = "")

        Dim iNewUid As String

        iNewUid = iUid
        If iNewUid = "" Then
            iNewUid = QDgGlobal.NewVirtualUid
        End If
        ' An empty uid produces a new virtual uid, which IsNew reports until SavePostProcess
        ' replaces it with the server uid.
        pKey = iNewUid

        mUsing = New QDcUsingList(Me, False, "Using")
        mWhereUsed = New QDcUsingList(Me, True, "WhereUsed")
        Name.Value = ""
        mParentComponent = Nothing

        ' Put element automatically into object models'
        QDgGlobal.Elements.Add(Me, False)

    End Sub

#End Region

#Region "New/Create/CreateInstanceByHint/Initialize/Release/Reload/Copy"

#Region "New"


    Public Sub New()

        MyBase.New()
        Me.Init()
    End Sub

    Public Sub New(ByVal iUid As String)

        MyBase.New()
        Me.Init(iUid)
    End Sub

#End Region

#Region "Create (by Uid)"

    Private Shared Function Create(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iTables As Hashtable) As QDbElement

        Dim iElement As QDbElement = Nothing
        Dim iElementType As QDeElementType = QDgEnum.ToElementType(isEltDir.DEFTP)

        ' Formula and Selection are built from the directory row and all tables. The other types
        ' are created from the uid alone and filled later by FromTables. FlatMode rows create no
        ' element.
        Select Case iElementType

            Case QDeElementType.Query
                iElement = QDbQuery.Create(isEltDir.ELTUID)
            Case QDeElementType.Attribute
                iElement = QDbAttribute.Create(isEltDir.ELTUID)
            Case QDeElementType.CalculatedKeyfigure
                iElement = QDbCalculatedKeyfigure.Create(isEltDir.ELTUID)
            Case QDeElementType.Cell
                iElement = QDbCellReference.Create(isEltDir.ELTUID)
            Case QDeElementType.Formula
                iElement = QDbFormula.Create(isEltDir, iTables)
            Case QDeElementType.Selection
                iElement = QDbSelection.Create(isEltDir, iTables)
            Case QDeElementType.Structure
                iElement = QDbStructure.Create(isEltDir.ELTUID)
            Case QDeElementType.Variable
                iElement = QDbVariable.Create(isEltDir.ELTUID)
            Case QDeElementType.Filter
                iElement = QDbFilter.Create(isEltDir.ELTUID)
            Case QDeElementType.FlatMode
                '' Skip element. '
            Case QDeElementType.Sheet
                iElement = QDbSheet.Create(isEltDir.ELTUID)
            Case Else
                Trace.Assert(False, QDgGlobal.DisplayClassAndMethod() & _
                    "- Unknown Element-Type: " & iElementType.ToString)
        End Select

        Trace.Assert((Not iElement Is Nothing) OrElse (iElementType = QDeElementType.FlatMode), QDgGlobal.DisplayClassAndMethod() & _
                "- Element not found")

        ' The directory uid is set on the new element whichever Create path was taken.
        If Not iElement Is Nothing Then
            iElement.Uid = isEltDir.ELTUID
        End If

        Return iElement

    End Function

    '********************************************************************************'
    ''' <summary>
    '''  ' Create all elements, and return a collection containing only
    '''  '' the main elements. The Handle-Hashtable will be used to
    '''  '' contain references to all elements. It will have references 
    '''  '' to all elements (Sub- and main elements).
    ''' </summary>
    '********************************************************************************'
    Protected Shared Function CreateElements(ByVal iTables As Hashtable) _
                        As QDcElement

        Dim cElement As QDbElement
        Dim iCreated As QDcElement

        iCreated = New QDcElement("QDbElement::CreateElements")

        ' Views are not redrawn while elements are created and filled, and RedisplayUnblock
        ' follows after FromTables.
        QDbViewManager.RedisplayBlock()

        QDgDebug.WriteTime("Instancing all elements")

        Dim isEltAttr As RSZ_X_ELTATTR
        Dim isEltDir As RSZ_X_ELTDIR


        Dim itEltAttr As RSZ_X_ELTATTRTable
        Dim itEltDir As RSZ_X_ELTDIRTable

        itEltDir = CType(iTables.Item(QueryTableName.EltDir), RSZ_X_ELTDIRTable)

        For Each isEltDir In itEltDir

            ' Create new element according to isEltDir and initialize with values of isEltDir

            cElement = Create(isEltDir, iTables)
            If Not cElement Is Nothing Then
                ' The loaded-table mask starts at zero, and each FromTable override adds its table's
                ' flag. IsInconsistent afterwards reflects exactly the tables this load delivered.
                cElement.pLoadedTables = CType(0, QueryTableName)

                iCreated.Add(cElement, False)
            End If

        Next

        ' Create all remaining elements '

        itEltAttr = CType(iTables.Item(QueryTableName.EltAttr), RSZ_X_ELTATTRTable)


        ' Attributes listed in EltAttr become elements of their own.
        For Each isEltAttr In itEltAttr
            cElement = QDbAttribute.Create(isEltAttr.ATTRUID)
            iCreated.Add(cElement, True)
        Next

        FromTables(iTables, iCreated)

        QDgDebug.WriteTime()
        QDbViewManager.RedisplayUnblock()

        Return iCreated
    End Function


#End Region

#Region "Load"
    '******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     If Reusable is set, Uid and CompUid must not be empty. 
    '''     Load(ComponentGet) is called. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Friend Shared Function Load(ByVal iElementType As QDeElementType, Optional ByVal iName As String = "", Optional ByVal iCompUid As String = "", Optional ByVal iGenUniId As String = "") As QDbElement


        Dim cDeleted As Boolean
        Dim ceMe As System.Collections.Hashtable = Nothing
        Dim cRole As String
        Dim cElement As QDbElement
        Dim cReturn As Integer
        Dim exc As SAP.Connector.RfcException

        cRole = ""
        cElement = Nothing

        QDgDebug.WriteTime("FunctionModule ComponentGet")

        exc = Nothing
        Try
            Call CommunicationFactory.RZX0.rszxComponentGet( _
                iName, _
                iCompUid, _
                iGenUniId, _
                False, _
                QDgEnum.ToAbap(iElementType), _
                Nothing, _
                Nothing, _
                Nothing, _
                cRole, _
                cDeleted, _
                ceMe, _
                cReturn)
        Catch ex As SAP.Connector.RfcException
            ' An RFC failure is turned into a ServerError return, so GetServerError reports it
            ' like an error code from the server.
            exc = ex
            cReturn = CInt(QDeReturn.ServerError)
        End Try

        ' On failure the method returns Nothing.
        If QDbMessageManager.GetServerError(cReturn, exc, 2, "") Then
            QDgDebug.WriteTime()
            If QDgDebug.IsAutomaticTest Then
                QDgDebug.TablesToXML("LoadedFiles", ceMe)
            End If
            cElement = FromTables(ceMe, cRole)
            If Not cElement Is Nothing Then
                ' A freshly loaded element does not count as changed.
                cElement.Changed = False
            End If
        End If

        Return cElement


    End Function

    '******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     If Reusable is set, Uid and CompUid must not be empty. 
    '''     Load(ComponentGet) is called. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider, ByVal iElementType As QDeElementType) As QDcElement

        Dim cDeleted As Boolean
        Dim ceMe As System.Collections.Hashtable = Nothing
        Dim cReturn As Integer
        Dim cElements As QDcElement = QDcElement.Empty
        Dim exc As SAP.Connector.RfcException

        QDgDebug.WriteTime("FunctionModule ComponentGet")


        ' If iElementType equals QDeElementType.RestrictedKeyfigure, '
        ' call the function ComponentGet with QDeElementType.Selection.'
        ' The OAB Function just seemes to need a different interface '
        ' for the purpose.

        If iElementType = QDeElementType.RestrictedKeyfigure Then

            ' Restricted keyfigures are requested as Selection.
            iElementType = QDeElementType.Selection

        End If

        exc = Nothing
        Try
            Call CommunicationFactory.RZX0.rszxComponentGet( _
                          Nothing, _
                          Nothing, _
                          Nothing, _
                          True, _
                          QDgEnum.ToAbap(iElementType), _
                          iInfoProvider.Name.Value, _
                          Nothing, _
                          Nothing, _
                          Nothing, _
                          cDeleted, _
                          ceMe, _
                          cReturn)
        Catch ex As SAP.Connector.RfcException
            exc = ex
            cReturn = CInt(QDeReturn.ServerError)
        End Try

        ' On failure the empty collection is returned.
        If QDbMessageManager.GetServerError(cReturn, exc, 1, "") Then
            QDgDebug.WriteTime()
            cElements = CreateElements(ceMe)
        End If

        Return cElements


    End Function

    '********************************************************************************'
    Protected Shared Sub ElementLookup(ByVal iNewUid As String, _
                                       ByRef cElement As QDbElement, _
                                       ByVal iElements As QDcElement)

        ' Rows for one element usually follow each other. The previous element is kept, and the
        ' collection is searched only when the uid changes.
        If (cElement Is Nothing) OrElse (iNewUid <> cElement.Uid) Then
            cElement = iElements.Item(iNewUid)
        End If

    End Sub

#End Region

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Create all elements, and return the main element. 
    '''     The Handle-Hashtable must have references to all elements
    '''     (Sub- and main elements).
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Shared Function FromTables(ByVal iTables As Hashtable, ByVal iCompUid As String) _
                        As QDbElement

        ' Create all elements, and return the main element.'
        ' The Handle-Hashtable must have references to all elements'
        ' (Sub- and main elements). '

        Dim iReturn As QDbElement
        Dim cElements As QDcElement

        cElements = CreateElements(iTables)

        ' The main element is picked out by uid before the temporary collection is disposed.
        iReturn = cElements.Item(iCompUid)
        cElements.Dispose()

        Return iReturn

    End Function

#End Region

#Region "Persistancy (Load/Save/ToTable/Undo)"


#Region "FromTable"


    Private Shared Sub FromTables(ByVal iTables As Hashtable, ByVal iElements As QDcElement)

        Dim cPosInt As Integer
        Dim ceElement As QDbElement
        Dim cQDbHierarchyMeta As QDbHierarchyMeta

        Dim isCalc As RSZ_X_CALC
        Dim isCel As RSZ_X_CEL
        Dim isCompDir As RSZ_X_COMPDIR
        Dim isCompIc As RSZ_X_COMPIC
        Dim isEltAttr As RSZ_X_ELTATTR
        Dim isEltDir As RSZ_X_ELTDIR
        Dim isEltPrio As RSZ_X_ELTPRIO
        Dim isEltProp As RSZ_X_ELTPROP
        Dim isEltXRef As RSZ_X_ELTXREF
        Dim isHier_Info As RSZ_X_HIER_INFO
        Dim isRange As RSZ_X_RANGE
        Dim isSelect As RSZ_X_SELECT
        Dim isVar As RSZ_X_VAR

        Dim cNewElement As QDbElement

        Dim itCalc As RSZ_X_CALCTable
        Dim itCel As RSZ_X_CELTable
        Dim itCompDir As RSZ_X_COMPDIRTable
        Dim itCompIc As RSZ_X_COMPICTable
        Dim itEltAttr As RSZ_X_ELTATTRTable
        Dim itEltDir As RSZ_X_ELTDIRTable
        Dim itEltPrio As RSZ_X_ELTPRIOTable
        Dim itEltProp As RSZ_X_ELTPROPTable
        Dim itEltXRef As RSZ_X_ELTXREFTable
        Dim itHier_Info As RSZ_X_HIER_INFOTable
        Dim itRange As RSZ_X_RANGETable
        Dim itSelect As RSZ_X_SELECTTable
        Dim itStrMemChildMembers As RSZ_X_ELTXREFTable
        Dim itUndoEltXRef As RSZ_X_ELTXREFTable
        Dim itVar As RSZ_X_VARTable


        itUndoEltXRef = Nothing
        itStrMemChildMembers = Nothing
        ceElement = Nothing
        cNewElement = Nothing

        itEltDir = CType(iTables.Item(QueryTableName.EltDir), RSZ_X_ELTDIRTable)
        itEltXRef = CType(iTables.Item(QueryTableName.EltXRef), RSZ_X_ELTXREFTable)
        itEltProp = CType(iTables.Item(QueryTableName.EltProp), RSZ_X_ELTPROPTable)
        itEltPrio = CType(iTables.Item(QueryTableName.EltPrio), RSZ_X_ELTPRIOTable)
        itEltAttr = CType(iTables.Item(QueryTableName.EltAttr), RSZ_X_ELTATTRTable)
        itCompDir = CType(iTables.Item(QueryTableName.CompDir), RSZ_X_COMPDIRTable)
        itCompIc = CType(iTables.Item(QueryTableName.CompIc), RSZ_X_COMPICTable)
        itSelect = CType(iTables.Item(QueryTableName.Select), RSZ_X_SELECTTable)
        itRange = CType(iTables.Item(QueryTableName.Range), RSZ_X_RANGETable)
        itCalc = CType(iTables.Item(QueryTableName.Calc), RSZ_X_CALCTable)
        itCel = CType(iTables.Item(QueryTableName.Cel), RSZ_X_CELTable)
        itVar = CType(iTables.Item(QueryTableName.Var), RSZ_X_VARTable)

        ' These two tables are optional, and when one is absent its pass below is skipped.
        ' ToTables always adds both but fills them only outside copy mode.
        If iTables.Contains(QDeTableName.WhereUsed) Then
            itUndoEltXRef = CType(iTables.Item(QDeTableName.WhereUsed), RSZ_X_ELTXREFTable)
        End If

        If iTables.Contains(QDeTableName.StrMemChildMembers) Then
            itStrMemChildMembers = CType(iTables.Item(QDeTableName.StrMemChildMembers), RSZ_X_ELTXREFTable)
        End If

        itHier_Info = Nothing
        If iTables.Contains(QueryTableName.Hier_Info) Then
            itHier_Info = CType(iTables.Item(QueryTableName.Hier_Info), RSZ_X_HIER_INFOTable)
        End If

        If Not itHier_Info Is Nothing Then
            For Each isHier_Info In itHier_Info
                cQDbHierarchyMeta = QDbHierarchyMeta.Create(isHier_Info)
            Next
        End If


        ' Fill all elements with information from their db-table entries '

        For Each isEltDir In itEltDir
            ' Only the directory pass calls BeginInit. Every other table is therefore read while
            ' the element is initializing, when ElementChanged is held back and UsingRefresh does
            ' nothing. The matching EndInit runs in the last loop.
            If QDgEnum.ToElementType(isEltDir.DEFTP) <> QDeElementType.FlatMode Then
                Call ElementLookup(isEltDir.ELTUID, ceElement, iElements)
                ceElement.BeginInit()
                ceElement.FromTable(isEltDir, iElements)
            End If
        Next

        For Each isCompDir In itCompDir
            Call ElementLookup(isCompDir.COMPUID, ceElement, iElements)
            ceElement.FromTable(isCompDir, iElements)
        Next

        For Each isCompIc In itCompIc
            Call ElementLookup(isCompIc.COMPUID, ceElement, iElements)
            ceElement.FromTable(isCompIc, iElements)
        Next

        If Not itUndoEltXRef Is Nothing Then
            For Each isEltXRef In itUndoEltXRef
                Call ElementLookup(isEltXRef.SELTUID, ceElement, iElements)
                ceElement.FromUndoTable(isEltXRef, iElements)
            Next
        End If

        If Not itStrMemChildMembers Is Nothing Then
            For Each isEltXRef In itStrMemChildMembers
                Call ElementLookup(isEltXRef.SELTUID, ceElement, iElements)
                ceElement.FromUndoStrMemChildTable(isEltXRef, iElements)
            Next
        End If

        For Each isEltPrio In itEltPrio
            Call ElementLookup(isEltPrio.COMPUID, ceElement, iElements)
            ceElement.FromTable(isEltPrio, iElements)
        Next

        ' Select rows reach the elements in ascending SORT order, so overrides receive them in
        ' their stored sequence.
        itSelect.SortBy("SORT", "A")
        For Each isSelect In itSelect
            Call ElementLookup(isSelect.ELTUID, ceElement, iElements)
            ceElement.FromTable(isSelect, iElements)
        Next

        For Each isRange In itRange
            Call ElementLookup(isRange.ELTUID, ceElement, iElements)
            ceElement.FromTable(isRange, iElements)
        Next

        For Each isEltAttr In itEltAttr
            Call ElementLookup(isEltAttr.ATTRUID, ceElement, iElements)
            ceElement.FromTable(isEltAttr, iElements)
        Next

        ' The Calc rows are walked twice. FromTableInit runs for every row before any FromTable
        ' call, so a FromTable override can rely on everything the init pass set up on all
        ' elements.
        For Each isCalc In itCalc
            Call ElementLookup(isCalc.ELTUID, ceElement, iElements)
            ' FromTableInit((E) must be called for all Calc records because 
            ' it is necessary within filling the structure of a formula. 
            ' This mut be done before further information will be loaded 
            ' from any Cal record.
            ceElement.FromTableInit(isCalc, iElements)
        Next

        For Each isCalc In itCalc
            Call ElementLookup(isCalc.ELTUID, ceElement, iElements)
            ' FromTable((E) must be called for all Calc records because 
            ' it is necessary within filling the structure of a formula. 
            ' This mut be done before further information will be loaded 
            ' from any Cal record.
            ceElement.FromTable(isCalc, iElements)
        Next

        For Each isCel In itCel
            Call ElementLookup(isCel.ELTUID, ceElement, iElements)
            ceElement.FromTable(isCel, iElements)
        Next

        For Each isVar In itVar

            Call ElementLookup(isVar.VARUNIID, ceElement, iElements)
            ceElement.FromTable(isVar, iElements)

        Next isVar

        For Each isEltXRef In itEltXRef
            Call ElementLookup(isEltXRef.SELTUID, ceElement, iElements)
            ceElement.FromTable(isEltXRef, iElements)

        Next


        For Each isEltProp In itEltProp
            Call ElementLookup(isEltProp.ELTUID, ceElement, iElements)
            ceElement.FromTable(isEltProp, iElements)
        Next

        ' Positions are applied only after every XREF row has been added as a using. POSN is
        ' 1-based on the server, and zero means no position. A row with POSN 3 moves its target to
        ' index 2, and a row with POSN 0 stays where the add order put it. Sorting ascending first
        ' places targets from the front towards the back.
        itEltXRef.SortBy("POSN", "A")
        For Each isEltXRef In itEltXRef
            cPosInt = CInt(isEltXRef.POSN)
            If cPosInt > 0 Then
                Call ElementLookup(isEltXRef.SELTUID, ceElement, iElements)
                Call ElementLookup(isEltXRef.TELTUID, cNewElement, iElements)
                ceElement.UsingIndexOf(cNewElement) = Math.Max(0, cPosInt - 1)
            End If
        Next
        ' The FLAT_POSN pass runs after the POSN pass, so where a row carries both, the flat
        ' position decides the final index.
        itEltXRef.SortBy("FLAT_POSN", "A")
        For Each isEltXRef In itEltXRef
            cPosInt = CInt(isEltXRef.FLAT_POSN)
            If cPosInt > 0 Then
                Call ElementLookup(isEltXRef.SELTUID, ceElement, iElements)
                Call ElementLookup(isEltXRef.TELTUID, cNewElement, iElements)
                ceElement.UsingIndexOf(cNewElement) = Math.Max(0, cPosInt - 1)
            End If
        Next

        ' EndInit raises the held-back events and runs UsingRefresh. Changed is cleared only
        ' afterwards, so neither filling from tables nor that refresh leaves the element marked
        ' changed. Clearing also resets the flags of its usings.
        For Each isEltDir In itEltDir
            If QDgEnum.ToElementType(isEltDir.DEFTP) <> QDeElementType.FlatMode Then
                Call ElementLookup(isEltDir.ELTUID, ceElement, iElements)
                ceElement.EndInit()
                ceElement.Changed = False
            End If
        Next

    End Sub

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     general initializations (elements without DB-Tables)
    '''     Initialization for all classes which is elements which do not have their
    '''     own set of data from the server. The object will be fully instanciated
    '''     at the end of this procedure, since its Key-Attribute is set.
    '''     This method is only called within a Create.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Friend Overridable Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.EltDir)
        If isEltDir.DEFAULTTEXT = "X" Then
            CType(Text, QDpString).IsDefault = True
        Else
            Text.Value = isEltDir.TXTLG
        End If

        Reusable = QDgEnum.ToBoolean(isEltDir.REUSABLE)
        ' Reusable is set on the line before on purpose, because MapName returns Name for reusable
        ' elements. For a component this writes the map name into Name until the later CompDir
        ' pass sets COMPID.
        MapName.AbapValue = isEltDir.MAPNAME
        CorrectionRequest = isEltDir.TRKORR

        If QDgEnum.ToLowHighFlag(isEltDir.DEFAULTHINTFLAG) = QDeLowHighFlag.Constant Then
            ' A constant default hint carries the element number used for the default text. The
            ' shared counter is raised to at least that number, so numbers handed out later come
            ' after it. With the counter at 3 and a loaded hint of 7, the next new element gets 8.
            mElementNumber = QDgEnum.ToInteger(isEltDir.DEFAULTHINT)
            sElementNumber = Math.Max(sElementNumber, mElementNumber)
        End If

    End Sub

    Friend Overridable Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        Dim cElement As QDbElement

        pLoadedTables = (pLoadedTables Or QueryTableName.EltXRef)

        ' Add using references from database to model object '

        cElement = iElements.Item(isEltXRef.TELTUID)
        UsingAdd(cElement)

        ' The layout type travels with the reference but is stored as the target's AreaType, so
        ' the last row read for a target decides it.
        cElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)

    End Sub

    Friend Overridable Sub FromUndoTable(ByVal isWhereUsed As RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        Dim cElement As QDbElement

        cElement = iElements.Item(isWhereUsed.TELTUID)

        ' Only rows marked WhereUsedInfo are where-used entries, and other rows in this table are
        ' ignored.
        If QDgEnum.ToAreaType(isWhereUsed.LAYTP) = QDeAreaType.WhereUsedInfo Then

            WhereUsedAdd(cElement)
            ' OPTIONAL holds the expanded state written by ToUndoTable.
            Expanded(QDeAreaType.Nil) = QDgEnum.ToBoolean(isWhereUsed.OPTIONAL)

        End If

    End Sub

    Protected Overridable Sub FromUndoStrMemChildTable(ByVal isStrMemChild As RSZ_X_ELTXREF, ByVal iElements As QDcElement)

    End Sub

    Protected Overridable Sub FromTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iElements As QDcElement)

        Dim cCreated As QDsChangeData

        pLoadedTables = (pLoadedTables Or QueryTableName.CompDir)

        Name.AbapValue = isCompDir.COMPID
        mVersion = QDgEnum.ToInteger(isCompDir.VERSION)
        ' A missing timestamp is stored as "", so ToTable and Reload always get a string.
        If isCompDir.TIMESTMP Is Nothing Then
            mTimeStamp = ""
        Else
            mTimeStamp = isCompDir.TIMESTMP
        End If

        cCreated.Name = isCompDir.OWNER
        cCreated.Date = QDgEnum.ToDate(isCompDir.CREATEDDAT)
        cCreated.Time = QDgEnum.ToTime(isCompDir.CREATEDTIM)
        Created = cCreated

        cCreated.Name = isCompDir.TSTPNM
        cCreated.Date = QDgEnum.ToDate(isCompDir.TSTPDAT)
        cCreated.Time = QDgEnum.ToTime(isCompDir.TSTPTIM)
        LastChanged = cCreated
        ' Rights come from the header. Elements without a header keep Nil, and the Is...Allowed
        ' checks then grant all four rights.
        pAccessAllowed = QDgEnum.ToAccess(isCompDir.ACCESS)

    End Sub

    Protected Overridable Sub FromTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.CompIc)

        ' The cube row sets the provider directly; without it, the getter falls back to the parent
        ' component's provider.
        InfoProvider = QDbInfoProvider.Create(isCompIc.INFOCUBE, False)

    End Sub


    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All Element-
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)


        pLoadedTables = (pLoadedTables Or QueryTableName.EltProp)

        ' Spread '

        mScalingFactor.AbapValue = isEltProp.NUM_SCALE
        mDecimalPlaces.AbapValue = isEltProp.NUM_PREC

        ' Display '

        mHighlight.AbapValue = isEltProp.EMPHASIS

        mSignInversion.AbapValue = isEltProp.SIGNINV

        mFormulaCollision.AbapValue = isEltProp.FORMULACOLLSN

        mHidden.Value = QDgEnum.ToHidden(isEltProp.HIDDEN)

        ' Unit Conversion '

        mConversionTypeCurrency.Value = _
            QDgGlobal.CreateValue(QDeLowHighFlag.Value, _
                                   isEltProp.CTTNM, CType(QDmMetaBase.MetaTranslationTypeCurrency, QDbCharacteristic))

        mConversionTypeUnit.Value = _
            QDgGlobal.CreateValue(QDeLowHighFlag.Value, _
                                   isEltProp.UOMNM, CType(QDmMetaBase.MetaTranslationTypeUnit, QDbCharacteristic))

        ' Target currency and unit keep the flag stored with them, so their kind round-trips. The
        ' conversion types are always read as plain values.
        mTargetCurrency.Value = _
            QDgGlobal.CreateValue(isEltProp.TCURFLAG, _
                                  isEltProp.TCUR, CType(QDmMetaBase.MetaCurrency, QDbCharacteristic))

        mTargetUnit.Value = _
            QDgGlobal.CreateValue(isEltProp.TUOMFLAG, _
                                  isEltProp.TUOM, CType(QDmMetaBase.MetaUnit, QDbCharacteristic))

        ' Behaviour '
        mInputMode.AbapValue = isEltProp.INPUT_MODE
        mLocalAggregationOnResult.AbapValue = isEltProp.STRMEM_LAGGR
        mLocalAggregationOnItems.AbapValue = isEltProp.STRMEM_PLEVEL
        mLocalAggregationAxis.AbapValue = isEltProp.LAGGR_DIR

        mLocalAggregationCumulated.AbapValue = isEltProp.STRMEM_CUMUL
        ' This is inverted on load, so NSUBR true gives False here.
        mLocalAggregationWithSubResults.Value = Not QDgEnum.ToBoolean(isEltProp.NSUBR)


    End Sub

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All Select-element-
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isSelect As RSZ_X_SELECT, ByVal iElements As QDcElement)
        pLoadedTables = (pLoadedTables Or QueryTableName.Select)
    End Sub

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All Range element-
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.Range)

    End Sub

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This procedure initializes all property attributes with values. 
    '''     They originate from properties in the dialog. All element attribute-
    '''     properties which are defined in the dialogs are handled with this procedure.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isEltAttr As RSZ_X_ELTATTR, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.EltAttr)

    End Sub

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   These procedures initialize all property attributes with values. 
    '''   They originate from properties in the dialog. All Calc
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''
    '''   Note: FromTableInit((E) will be called for all FromTable((E) calls, and the whole
    '''         initialization for all FromTable((E) calls will be done before any FromTable((E)
    '''         will be called. The methods need not be refined to the necessary amount
    '''         (e.g. local Aggregation direction will only be defined if hierarchy node
    '''         locking is set), but just broken in two parts. 
    '''
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTableInit(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)

    End Sub

    Protected Overridable Sub FromTable(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.Calc)

    End Sub
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All Cel
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isCel As RSZ_X_CEL, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.Cel)

    End Sub
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All Var
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isVar As RSZ_X_VAR, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.Var)

    End Sub
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    '''  <summary>
    '''   This procedure initializes all property attributes with values. 
    '''   They originate from properties in the dialog. All EltPrio
    '''   properties which are defined in the dialogs are handled with this procedure.
    '''  </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub FromTable(ByVal isEltPrio As RSZ_X_ELTPRIO, ByVal iElements As QDcElement)

        pLoadedTables = (pLoadedTables Or QueryTableName.EltPrio)

    End Sub
    '********************************************************************************'

#End Region

#Region "ToTable"

    Protected Overridable Function ElementsToSave() As QDcElement

        ' By default everything reachable through Using is saved, copied and snapshotted for undo
        ' together with the element.
        Return UsingDeep()

    End Function

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Save Component / Save Element
    '''     we communicate with the backend to save the current element
    '''     We fill in the parameters (using ToTable). After proceeding the
    '''     parameters using ToTable, we proceed the communication.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Function Save(Optional ByVal iRole As String = Nothing, _
                         Optional ByVal iNode As String = "0000000000") _
                                        As Boolean


        Dim iElements As QDcElement
        Dim ItServer As RSZ_X_UID_SERVER
        Dim ceMe As New Hashtable
        Dim cUidServer As New RSZ_X_UID_SERVERTable
        Dim cNewUid As String
        Dim cReturn As Integer
        Dim Success As Boolean
        Dim cReusableBackup As Boolean
        Dim cOK As Boolean
        Dim m As DictionaryEntry

        cNewUid = ""

        Success = True

        ' Remember original reusable state in '
        ' case save fails. '

        cReusableBackup = Me.Reusable

        iElements = ElementsToSave()


        If (Me.IsChangeGranted) Then

            Call OnServerAccess(New QDaServerAccessEventArgs(True))


            ' Forcing Changed to True first makes CompDir be written with NOT_CHANGED false. The
            ' setter also runs UsingRefresh, so the usings match the text and variables before
            ' serialization.
            Me.Changed = True


            ' Save may be executed on element with reusable property set '
            ' to false. Therefore the element must be set to reusable before '
            ' calling each of the To... methods.  '
            ' Than it will be set to the original value within Save.... '

            Me.Reusable = True

            ' An element without a technical name cannot be saved. Success stays false, and
            ' everything up to restoring the reusable flag is skipped.
            If (Me.Name.Value = "") Then
                Success = False
                Trace.Assert(Success, QDgGlobal.DisplayClassAndMethod() & _
                        "- Cannot save without a technical name")
            End If


            If Success Then
                Success = (SavePreProcess(iElements))
                Trace.Assert(Success, QDgGlobal.DisplayClassAndMethod() & _
                    "- Not saved, SavePreProcess failed")
            End If

            If Success AndAlso _
                        (ToTables(ceMe, iElements, Nothing)) Then

                ' Fill uid servers which will contain entries only after save '

                ceMe.Add(QueryTableName.UidServer, cUidServer)

                ' In automatic test mode the tables go to XML and the method returns without a
                ' server call. The uid table comes from QDgDebug.UidConversions, SavePostProcess
                ' does not run, Changed is not cleared and Reusable stays True.
                If QDgDebug.IsAutomaticTest Then
                    If Not QDgDebug.UidConversions Is Nothing Then
                        For Each m In QDgDebug.UidConversions
                            ItServer = New RSZ_X_UID_SERVER
                            ItServer.ACTUAL = m.Key.ToString
                            ItServer.VIRTUAL = m.Value.ToString
                            cUidServer.Add(ItServer)
                        Next
                    End If
                    QDgDebug.TablesToXML("SavedFiles", ceMe)
                    Call OnServerAccess(New QDaServerAccessEventArgs(False))
                    Return True
                Else
                    QDgDebug.WriteTime("FunctionModule ComponentSet")

                    Dim exc As SAP.Connector.RfcException
                    exc = Nothing
                    Try
                        ' The server fills cUidServer with pairs of virtual and actual uids, and
                        ' SavePostProcess uses that table to rename elements.
                        Call CommunicationFactory.RZX0.rszxComponentSetNew( _
                                Me.Uid, Nothing, Nothing, iRole, iNode, _
                                ceMe, cNewUid, cReturn)
                    Catch ex As SAP.Connector.RfcException
                        exc = ex
                        cReturn = CInt(QDeReturn.ServerError)
                    End Try
                    Success = QDbMessageManager.GetServerError(cReturn, exc, 1, "")

                End If

            Else
                Trace.Assert(False, QDgGlobal.DisplayClassAndMethod() & _
                         "- ToTables failed")
            End If


            If Success Then
                ' Uids are swapped before Changed is cleared.
                Call SavePostProcess(cNewUid, cUidServer)
                Me.Changed = False
            End If

            QDgDebug.WriteTime()

            Call OnServerAccess(New QDaServerAccessEventArgs(False))

            cOK = Success

        Else

            Trace.Assert(False, QDgGlobal.DisplayClassAndMethod() & "- Not saved because object is not changeable")
            cOK = False

        End If

        ' Reusable was forced to True so that the header rows get written. It is put back only
        ' when saving fails, so a successfully saved element stays reusable.
        If Not cOK Then
            Me.Reusable = cReusableBackup
        End If

        Save = cOK


    End Function

    '***************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This method will replace all temporary names by model objects
    '''     according to the Names-Collection to make object persistant in
    '''     the target system. It there exists another entry in the names
    '''     collection with the same original text, REUSEDITEM must be 
    '''     filled with the name of the other component.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Function SavePreProcess(iElements As QDcElement) As Boolean

        Dim cSuccess As Boolean = True
        Dim item As QDbElement

        ' This stops at the first element whose SavePreProcess fails, so later elements are not
        ' preprocessed.
        For Each item In iElements.ToArray
            cSuccess = (cSuccess AndAlso item.SavePreProcess())
            If (Not cSuccess) Then
                Exit For
            End If
        Next

        Return cSuccess

    End Function

    '' Redefine by objects if SavePreProccess needs '
    '' some special action. '

    Protected Overridable Function SavePreProcess() As Boolean

        Dim result As Boolean

        result = True

        Return result

    End Function

    '***************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <param name="iGenUniId">
    ''' New unique id of the main element which has just been persisted. 
    ''' All virtual uids within the data which has just been persisted 
    ''' (original values) will be substituded by their values in the target 
    ''' system within the model objects.
    ''' </param>

    '''--------------------------------------------------------------------------------'
    Protected Overridable Sub SavePostProcess(ByVal iGenUniId As String, _
                                              ByVal itUidServer As RSZ_X_UID_SERVERTable)

        Dim iElement As QDbElement
        Dim isUidServer As RSZ_X_UID_SERVER
        Dim cOldUid As String

        For Each isUidServer In itUidServer
            cOldUid = isUidServer.VIRTUAL
            ' Rows whose VIRTUAL uid is already real are skipped. Each virtual uid is looked up in
            ' the global registry, and that element takes the ACTUAL uid assigned by the server.
            If QDgGlobal.IsVirtualUid(cOldUid) Then
                iElement = QDgGlobal.Elements.Item(cOldUid)
                iElement.Uid = isUidServer.ACTUAL
            End If
        Next

    End Sub


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This function returns the virtual value of the Key-property
    '''     if we are within an copy-procedure operation, since the copied object
    '''     will substitute the substitute-value in the previously built
    '''     internal objects of the hash table. At all other times the real
    '''     value will be returned
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Function UidGet(ByVal iToTableInfo As QDbToTableInfo) As String

        UidGet = ""
        ' In copy mode each copied element maps to a fresh virtual uid. An element missing from
        ' the hash yields Nothing, which VB compares equal to "". It then keeps its real uid, so
        ' references to elements that are not copied still point at them.
        If iToTableInfo.IsCopyMode Then
            UidGet = CType(iToTableInfo.CopyHash.Item(Me), String)
        End If
        If UidGet = "" Then
            UidGet = Me.Uid
        End If

    End Function

    Public Function ToTables(ByVal iTables As Hashtable, ByVal iElementsToSave As QDcElement, Optional ByVal iCopyHash As Hashtable = Nothing) As Boolean

        Dim iCel As RSZ_X_CEL
        Dim iCompDir As RSZ_X_COMPDIR
        Dim iCompIc As RSZ_X_COMPIC
        Dim iEltDir As RSZ_X_ELTDIR
        Dim iEltProp As RSZ_X_ELTPROP
        Dim iVar As RSZ_X_VAR


        Dim itCalc As RSZ_X_CALCTable
        Dim itCel As RSZ_X_CELTable
        Dim itCompDir As RSZ_X_COMPDIRTable
        Dim itCompIc As RSZ_X_COMPICTable
        Dim itEltAttr As RSZ_X_ELTATTRTable
        Dim itEltDir As RSZ_X_ELTDIRTable
        Dim itEltPrio As RSZ_X_ELTPRIOTable
        Dim itEltProp As RSZ_X_ELTPROPTable
        Dim itEltXRef As RSZ_X_ELTXREFTable
        Dim itRange As RSZ_X_RANGETable
        Dim itSelect As RSZ_X_SELECTTable
        Dim itStrMemChildMembers As RSZ_X_ELTXREFTable
        Dim itUndoEltXRef As RSZ_X_ELTXREFTable
        Dim itVar As RSZ_X_VARTable

        itEltDir = New RSZ_X_ELTDIRTable
        itEltXRef = New RSZ_X_ELTXREFTable
        itEltProp = New RSZ_X_ELTPROPTable
        itEltPrio = New RSZ_X_ELTPRIOTable
        itEltAttr = New RSZ_X_ELTATTRTable
        itCompDir = New RSZ_X_COMPDIRTable
        itCompIc = New RSZ_X_COMPICTable
        itSelect = New RSZ_X_SELECTTable
        itRange = New RSZ_X_RANGETable
        itCalc = New RSZ_X_CALCTable
        itCel = New RSZ_X_CELTable
        itVar = New RSZ_X_VARTable
        itUndoEltXRef = New RSZ_X_ELTXREFTable
        itStrMemChildMembers = New RSZ_X_ELTXREFTable

        Dim iToTableInfo As New QDbToTableInfo(iCopyHash)

        ' The caller's table is emptied first. All fourteen tables are then added even if they
        ' stay empty, because FromTables reads most of them without checking that they exist.
        iTables.Clear()


        ' Fill in tables into hashtable (all except WhereUsed, which must be filled (empty))  '
        iTables.Add(QueryTableName.EltDir, itEltDir)            ' Element-Header
        iTables.Add(QueryTableName.EltXRef, itEltXRef)          ' Using References
        iTables.Add(QueryTableName.EltProp, itEltProp)          ' Element properties
        iTables.Add(QueryTableName.EltPrio, itEltPrio)          ' Element Priority
        iTables.Add(QueryTableName.EltAttr, itEltAttr)          ' Element Attributes
        iTables.Add(QueryTableName.CompDir, itCompDir)          ' Component Header
        iTables.Add(QueryTableName.CompIc, itCompIc)            ' Component Cube table
        iTables.Add(QueryTableName.Select, itSelect)            ' Formula nodes and result nodes
        iTables.Add(QueryTableName.Range, itRange)              ' Ranges within Variable Dialog
        iTables.Add(QueryTableName.Calc, itCalc)                ' Aggregations
        iTables.Add(QueryTableName.Cel, itCel)                  ' Cells (Column, row and free)
        iTables.Add(QueryTableName.Var, itVar)                  ' VAR Table for Variable Dialog

        iTables.Add(QDeTableName.WhereUsed, itUndoEltXRef)                      ' WhereUsed List
        iTables.Add(QDeTableName.StrMemChildMembers, itStrMemChildMembers)      ' StrMemChildMembers List


        Dim cElement As QDbElement

        For Each cElement In iElementsToSave
            ' Private elements are only temporary containers and get no rows of their own.
            If Not (cElement.IsPrivate) Then

                iEltDir = New RSZ_X_ELTDIR
                iEltDir.ELTUID = cElement.UidGet(iToTableInfo)

                ' A row is added only when the element's ToTable returns True. The base versions
                ' for Cel and Var return False, so only overriding types write those rows.
                If cElement.ToTable(iEltDir, iToTableInfo) Then
                    itEltDir.Add(iEltDir)
                End If

                iEltProp = New RSZ_X_ELTPROP
                iEltProp.ELTUID = cElement.UidGet(iToTableInfo)

                If cElement.ToTable(iEltProp, iToTableInfo) Then
                    itEltProp.Add(iEltProp)
                End If

                iCel = New RSZ_X_CEL
                iCel.ELTUID = cElement.UidGet(iToTableInfo)

                If cElement.ToTable(iCel, iToTableInfo) Then
                    itCel.Add(iCel)
                End If

                iVar = New RSZ_X_VAR
                iVar.VARUNIID = cElement.UidGet(iToTableInfo)

                If cElement.ToTable(iVar, iToTableInfo) Then
                    itVar.Add(iVar)
                End If

                ' Header and cube rows exist only for reusable elements, and their ToTable methods
                ' also return Reusable.
                If cElement.Reusable Then
                    iCompDir = New RSZ_X_COMPDIR
                    iCompDir.COMPUID = cElement.UidGet(iToTableInfo)

                    If cElement.ToTable(iCompDir, iToTableInfo) Then
                        itCompDir.Add(iCompDir)
                    End If

                    iCompIc = New RSZ_X_COMPIC
                    iCompIc.COMPUID = cElement.UidGet(iToTableInfo)

                    If cElement.ToTable(iCompIc, iToTableInfo) Then
                        itCompIc.Add(iCompIc)
                    End If

                End If

                cElement.ToTable(itEltXRef, iToTableInfo)

                cElement.ToTable(itSelect, iToTableInfo)
                cElement.ToTable(itRange, iToTableInfo)
                cElement.ToTable(itEltAttr, iToTableInfo)
                cElement.ToTable(itCalc, iToTableInfo)
                cElement.ToTable(itEltPrio, iToTableInfo)

                ' Where-used rows are left out when copying, so a copy does not inherit the users
                ' of the element it was made from.
                If Not iToTableInfo.IsCopyMode Then
                    cElement.ToUndoTable(itUndoEltXRef, iToTableInfo)
                    cElement.ToUndoStrMemTable(itStrMemChildMembers, iToTableInfo)
                End If

            End If
        Next

        ToTables = True


    End Function


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fills fields of the structure '<b>isEltDir</b>' as a return parameter 
    '''     of the structure table. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        Dim iHint As IQDNamedObject

        ' This is the per-element copy flag; when true, the row describes a copy of this element.
        Dim cCopyMode As Boolean = iToTableInfo(Me)
        Dim ciText As QDpText = Me.Text

        isEltDir.DELETED = QDgEnum.ToAbap(False)

        ' Since the reusable flag must be written as false in copy mode,
        ' cReusable refers to the value to be written in abap here. 

        isEltDir.REUSABLE = QDgEnum.ToAbap(Reusable AndAlso (Not cCopyMode))

        isEltDir.DEFTP = QDgEnum.ToAbap(ElementType)
        isEltDir.ISCELL = QDgEnum.ToAbap(False)

        ' A copy gets an empty map name instead of the source's one.
        If cCopyMode Then
            isEltDir.MAPNAME = ""
        Else
            isEltDir.MAPNAME = MapName.AbapValue
        End If

        isEltDir.TRKORR = CorrectionRequest

        ' When the default text refers to the element itself, its element number is written as a
        ' constant, which FromTable reads back into mElementNumber. An info object is flagged as
        ' such, and any other object uses its own value flag.
        iHint = ciText.GetDefaultObject
        If iHint Is Me Then
            isEltDir.DEFAULTHINT = GetElementNumber()
            isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
        Else
            If (TypeOf iHint Is QDbInfoObject) Then
                isEltDir.DEFAULTHINT = QDgGlobal.GetValue(iHint)
                isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.InfoObject)
            Else
                isEltDir.DEFAULTHINT = QDgGlobal.GetValue(iHint)
                isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(iHint))
            End If
        End If

        ' A default text is written as DEFAULTTEXT with an empty TXTLG. On load, DEFAULTTEXT "X"
        ' keeps the default and ignores TXTLG.
        If CType(ciText, QDpString).IsDefault Then
            isEltDir.DEFAULTTEXT = QDgEnum.ToAbap(True)
            isEltDir.TXTLG = ""
        Else
            isEltDir.DEFAULTTEXT = QDgEnum.ToAbap(False)
            isEltDir.TXTLG = ciText.Value
        End If


        isEltDir.TXTSH = ""

        ' Write sub element type.(e.g. attribute)

        isEltDir.SUBDEFTP = QDgEnum.ToAbap(ElementSubType)

        ToTable = True


    End Function

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields in the structure for the Component Header into
    '''     ' the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        Dim iVersion As Integer

        ' Copy mode writes a fresh header: empty name and timestamp, the current user as owner and
        ' last changer, the current date and time, and the current allowed access.
        If iToTableInfo(Me) Then
            isCompDir.COMPID = ""
            isCompDir.CHANGED_WITH = ""
            isCompDir.NOT_CHANGED = QDgEnum.ToAbap(False)
            isCompDir.OWNER = QDgGlobal.UserName.ToUpper
            isCompDir.CREATEDDAT = QDgEnum.ToAbap(Date.Now.Date)
            isCompDir.CREATEDTIM = QDgEnum.ToAbap(Date.Now.TimeOfDay)
            isCompDir.TIMESTMP = ""
            isCompDir.TSTPNM = QDgGlobal.UserName.ToUpper
            isCompDir.TSTPDAT = QDgEnum.ToAbap(Now.Date)
            isCompDir.TSTPTIM = QDgEnum.ToAbap(Now.TimeOfDay)

            isCompDir.ACCESS = QDgEnum.ToAbap(CType(Me.AccessAllowed, Integer))

        Else

            ' Write back main attributes of component '
            ' which are not passed within attributes. '

            isCompDir.COMPID = Name.AbapValue
            isCompDir.CHANGED_WITH = ""
            isCompDir.NOT_CHANGED = QDgEnum.ToAbap(Not Me.Changed)
            isCompDir.OWNER = Created.Name
            isCompDir.CREATEDDAT = QDgEnum.ToAbap(Created.Date)
            isCompDir.CREATEDTIM = QDgEnum.ToAbap(Created.Time)
            ' The timestamp read by FromTable is written back unchanged, and Reload compares it
            ' with the server's.
            isCompDir.TIMESTMP = mTimeStamp
            isCompDir.TSTPNM = LastChanged.Name
            isCompDir.TSTPDAT = QDgEnum.ToAbap(LastChanged.Date)
            isCompDir.TSTPTIM = QDgEnum.ToAbap(LastChanged.Time)

        End If

        isCompDir.COMPDIM = CStr(0)

        isCompDir.OBJSTAT = "ACT"

        iVersion = Me.VersionToSave
        ' The version written never falls below the one that was loaded, even if an override of
        ' VersionToSave returns less.
        If iVersion < VersionLoaded Then
            isCompDir.VERSION = QDgEnum.ToAbap(VersionLoaded)
        Else
            isCompDir.VERSION = QDgEnum.ToAbap(iVersion)
        End If

        ' Only reusable elements produce a header row.
        ToTable = Reusable

    End Function

    Protected Overridable Function ToTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        ' InfoProvider must be set here; its getter falls back to the parent component's provider.
        isCompIc.INFOCUBE = Me.InfoProvider.Name.Value

        ToTable = Me.Reusable

    End Function

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the property table into
    '''     the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        isEltProp.NUM_SCALE = mScalingFactor.AbapValue
        isEltProp.NUM_PREC = mDecimalPlaces.AbapValue

        isEltProp.EMPHASIS = mHighlight.AbapValue
        isEltProp.SIGNINV = mSignInversion.AbapValue
        isEltProp.FORMULACOLLSN = mFormulaCollision.AbapValue

        isEltProp.HIDDEN = QDgEnum.ToAbap(mHidden.Value)

        ' Unit Conversion '

        isEltProp.CTTNM = QDgGlobal.GetValue(mConversionTypeCurrency.Value)
        isEltProp.TCUR = QDgGlobal.GetValue(mTargetCurrency.Value, iToTableInfo)
        isEltProp.TCURFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mTargetCurrency.Value))

        isEltProp.UOMNM = QDgGlobal.GetValue(mConversionTypeUnit.Value)
        isEltProp.TUOM = QDgGlobal.GetValue(mTargetUnit.Value, iToTableInfo)
        isEltProp.TUOMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mTargetUnit.Value))

        ' Formula '

        isEltProp.INPUT_MODE = mInputMode.AbapValue
        isEltProp.STRMEM_LAGGR = mLocalAggregationOnResult.AbapValue
        isEltProp.STRMEM_PLEVEL = mLocalAggregationOnItems.AbapValue
        isEltProp.STRMEM_CUMUL = mLocalAggregationCumulated.AbapValue
        ' NSUBR stores the inverse of LocalAggregationWithSubResults, so true means without
        ' subresults. FromTable inverts it back.
        isEltProp.NSUBR = QDgEnum.ToAbap(Not mLocalAggregationWithSubResults.Value)
        isEltProp.LAGGR_DIR = mLocalAggregationAxis.AbapValue

        ToTable = True

    End Function

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the characteristic selection
    '''     table into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal isCel As RSZ_X_CEL, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the variable dialog
    '''     table into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal isVar As RSZ_X_VAR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function

    '********************************************************************************'

    Protected Overridable Function ToTable(ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        Dim cPosition As Integer

        ' cPosition starts at 0 and is passed by reference, so the numbering runs on as 1, 2, 3
        ' across all usings of this element.
        ToTable = Me.ToTable(Me, cPosition, itEltXRef, iToTableInfo)

    End Function
    '********************************************************************************'

    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, _
                                                  ByRef cPosition As Integer, _
                                                  ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                                  ByVal iToTableInfo As QDbToTableInfo) As Boolean

        ' Output using directly related elements only '

        Dim cElement As QDbElement

        For Each cElement In [Using]
            ToTable(iSource, cElement, cPosition, itEltXRef, iToTableInfo)
        Next

        ToTable = True

    End Function

    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, _
                                                  ByVal iTarget As QDbElement, _
                                                  ByRef cPosition As Integer, _
                                                  ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                                  ByVal iToTableInfo As QDbToTableInfo) _
               As Boolean

        Dim iEltXRef As RSZ_X_ELTXREF = Nothing


        ' Output using directly related elements only '
        If iTarget.IsPrivate Then

            ' A private target writes no row of its own. Its usings are written with iSource as
            ' source, so they appear as direct usings of iSource.
            iTarget.ToTable(iSource, 0, itEltXRef, iToTableInfo)

        Else

            ' For a source/target pair already written, CreateXREFLine returns that row, so the
            ' pair keeps one row and its POSN becomes the latest position.
            iEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)
            ' POSN is 1-based, and FromTables subtracts one when reading it back.
            cPosition += 1
            iEltXRef.POSN = QDgEnum.ToAbap(cPosition, 10)

            iTarget.ToTable(iSource, iEltXRef, iToTableInfo)

        End If

        ToTable = True

    End Function


    '********************************************************************************'

    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbToTableInfo) As Boolean

        ' The target writes its uid (its copy uid in copy mode) and its area type, which FromTable
        ' for EltXRef sets back on the target.
        isEltXRef.TELTUID = UidGet(iToTableInfo)
        isEltXRef.LAYTP = QDgEnum.ToAbap(AreaType)

        ToTable = True

    End Function


    '*******************************************************************************
    ''' <summary>
    ''' ToUndoTable writes unchained XREF records. WhereUsed list is stored.
    ''' </summary>
    Protected Overridable Function ToUndoTable(ByVal itWhereUsed As RSZ_X_ELTXREFTable, _
                                              ByVal iToTableInfo As QDbToTableInfo) As Boolean

        Dim cExists As Boolean
        Dim ixElementWhereUsed As QDbElement
        Dim isEltXRef As RSZ_X_ELTXREF

        For Each ixElementWhereUsed In WhereUsed
            cExists = False
            ' This skips a source/target pair that is already in the table.
            For Each isEltXRef In itWhereUsed
                If (isEltXRef.SELTUID = Me.Uid) AndAlso (isEltXRef.TELTUID = ixElementWhereUsed.Uid) Then
                    cExists = True
                    Exit For
                End If
            Next

            If Not cExists Then
                isEltXRef = New RSZ_X_ELTXREF
                itWhereUsed.Add(isEltXRef)
                isEltXRef.SELTUID = Uid
                isEltXRef.TELTUID = ixElementWhereUsed.Uid
                isEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.WhereUsedInfo)
                ' OPTIONAL carries the expanded state, and FromUndoTable reads it back into
                ' Expanded.
                isEltXRef.OPTIONAL = QDgEnum.ToAbap(pUndoExpanded)
            End If
        Next

    End Function

    Protected Overridable Function ToUndoStrMemTable(ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return True
    End Function


    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the selection table
    '''     into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal itSelect As RSZ_X_SELECTTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the range table
    '''     into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal itRange As RSZ_X_RANGETable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the meta objects
    '''     into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal itEltAttr As RSZ_X_ELTATTRTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the aggregations (calculation)
    '''     into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal itCalc As RSZ_X_CALCTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function
    '********************************************************************************'

    '********************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Fill the fields of the structure for the element priority
    '''     into the internal table.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function ToTable(ByVal itEltPrio As RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return False
    End Function
    '********************************************************************************'

#End Region

#End Region

#Region "Update of Using/WhereUsed"

#Region "Notifications"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     RaiseUsingEvents must be set to false to avoid Using related events
    '''     while a method which will suppress the event in the end 
    '''     (like UsingRemove, or UsingRefresh) is called. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Property RaiseUsingEvents() As Boolean
        Get
            Return mRaiseUsingEvents
        End Get
        Set(ByVal Value As Boolean)
            mRaiseUsingEvents = Value
        End Set
    End Property

    ''' <summary>
    ''' Using changes of lower elements are passed upward as UsingOnly changes, unless a batch
    ''' refresh has events switched off.
    ''' </summary>
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, _
                                          ByVal iEventArgs As QDaChangeDetailEventArgs) _
                                        Handles mUsing.RedisplayNecessary


        ' Since the Using of a lower level (like a formula node) '
        ' can effect to the looks of its parents, we propagate '
        ' Using-Events upwards. '

        If RaiseUsingEvents Then
            OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
        End If

    End Sub

#End Region

#Region "Set Using/WhereUsed"


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     UsingAdd - used by load (Using-attribute from server) and
    '''     Editor (reuse). Calls WhereUsedAdd for the element to be added. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private da As Boolean
    Public Overridable Sub UsingAdd(ByVal iElement As QDbElement)


        ' The guard and the Contains check end the mutual recursion: WhereUsedAdd calls back into
        ' UsingAdd, which finds the element already present and returns. The list is made writable
        ' just before adding.
        If (Not da) AndAlso (Not [Using].Contains(iElement)) Then
            da = True
            [Using].IsReadOnly = False
            [Using].Add(iElement, False)
            OnElementAdd(New QDaElementEventArgs(iElement))
            ' mChanged is set directly instead of Changed, so neither the setter's UsingRefresh
            ' nor its clearing of the usings runs here.
            mChanged = True
            iElement.WhereUsedAdd(Me)
            da = False

            ' UsingRefreshSet switches this off, so adds made during a refresh do not start
            ' another refresh.
            If RaiseUsingEvents Then
                UsingRefresh()
            End If
        End If

    End Sub

    Private db As Boolean = False
    Public Overridable Sub UsingClear()
        ' The list is copied first because each UsingRemove shrinks Using during the loop.
        Dim cUsingList As New ArrayList(Me.Using)
        If Not db Then
            db = True
            For Each cElement As QDbElement In cUsingList
                UsingRemove(cElement)
            Next
            db = False
        End If
    End Sub

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     UsingRemove - used by Editor (reuse). Calls WhereUsedRemove for the element to be removed.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private dc As Boolean
    Public Overridable Sub UsingRemove(ByVal iElement As QDbElement)


        If (Not dc) Then
            dc = True
            ' The overridable UsingContains decides whether anything happens, and the second
            ' Contains check only guards the removal from the list itself.
            If UsingContains(iElement) Then

                [Using].IsReadOnly = False
                If Me.Using.Contains(iElement) Then
                    [Using].Remove(iElement)
                End If
                OnElementRemove(New QDaElementEventArgs(iElement))
                mChanged = True
                ' WhereUsedRemove calls back into UsingRemove, and the guard set above makes that
                ' inner call return at once.
                iElement.WhereUsedRemove(Me)
            End If
            dc = False

        End If

    End Sub
    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''      WhereUsedAdd - Used by UsingAdd
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private dd As Boolean
    Public Overridable Sub WhereUsedAdd(ByVal iElement As QDbElement)

        If Not dd AndAlso Not WhereUsed.Contains(iElement) Then
            dd = True
            WhereUsed.IsReadOnly = False
            WhereUsed.Add(iElement, False)
            ' This keeps both sides in step; the reverse UsingAdd finds the link already made or
            ' is stopped by its own guard.
            iElement.UsingAdd(Me)
            dd = False

        End If

    End Sub

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''      WhereUsedClear - Used by dispose / delete
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private de As Boolean
    Public Overridable Sub WhereUsedClear()

        If Not de Then
            de = True
            ' Each call removes the entry at index 0 and also removes this element from that
            ' element's Using, so the list shrinks by one per pass.
            While WhereUsed.Count > 0
                WhereUsedRemove(WhereUsed.Item(0))
            End While
            de = False
        End If

    End Sub


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''      WhereUsedRemove - Used by UsingRemove
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private df As Boolean
    Public Overridable Sub WhereUsedRemove(ByVal iElement As QDbElement)

        If Not df Then
            df = True
            If WhereUsed.Contains(iElement) Then
                WhereUsed.IsReadOnly = False
                WhereUsed.Remove(iElement)
                ' The cached parent component is dropped when its link goes away, so
                ' ParentComponent searches again next time.
                If (iElement Is mParentComponent) Then
                    mParentComponent = Nothing
                End If
                iElement.UsingRemove(Me)
            End If
            df = False
        End If

    End Sub


    Protected Overridable Sub UsingDeep(ByVal cElements As QDcElement)

        ' Compile a list of all deep dereferenced elements. '
        ' This attribute will be filled only, if the element is reusable. '
        ' This must be guaranteed while programming. '

        If Not cElements.Contains(Me) Then
            ' Me comes first, followed by its usings depth-first, and an element reached along
            ' several paths appears once.
            cElements.Add(Me, False)
        Else
            Exit Sub
        End If

        Dim iElement As QDbElement

        For Each iElement In [Using]
            iElement.UsingDeep(cElements)
        Next

    End Sub

    Public Function UsingDeep() _
                            As QDcElement

        Dim iElements As New QDcElement("QDbElement::UsingDereferenced")
        Me.UsingDeep(iElements)
        UsingDeep = iElements

    End Function

    Default Public Overridable Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            Return [Using].IndexOf(iElement)
        End Get
        Set(ByVal Value As Integer)
            ' Reordering also sets Changed, and the setter then runs UsingRefresh.
            [Using].IndexOf(iElement) = Value
            Changed = True
        End Set
    End Property


    Default Public Overridable Property UsingIndexOf(ByVal iUid As String) As Integer
        Get
            Return CType([Using], QDcCollectionBase).IndexOf(iUid)
        End Get
        Set(ByVal Value As Integer)
            CType([Using], QDcCollectionBase).IndexOf(iUid) = Value
            Changed() = True
        End Set
    End Property


    Public Overridable Function UsingReplace(ByVal iElementOld As QDbElement, _
                                             ByVal iElementNew As QDbElement) As Boolean

        ' Replaces the element in iElementOld by iElementNew. '
        ' if the element is not contained in the collection Using, '
        ' nothing will be done and FALSE will be returned. '
        ' In all other cases TRUE will be returned. '

        Dim iIndex As Integer

        iIndex = Me.UsingIndexOf(iElementOld)

        If (iIndex >= 0) Then

            ' Write code for notification about Using-Change here. '
            ' Is the order of the using-o  important?'
            ' No. Even so it will be converted into "4,1" instead of "1,4"'

            Me.UsingRemove(iElementOld)
            ' UsingAdd appends the new element, and the next line moves it to the old element's
            ' index.
            Me.UsingAdd(iElementNew)
            Me.UsingIndexOf(iElementNew) = iIndex
            UsingReplace = True

        End If


    End Function

    Public Overridable Function UsingContains(ByVal iElement As QDbElement) _
                                   As Boolean

        UsingContains = ((Me.Using.Contains(iElement)))

    End Function

    '*******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Will update all using references. Much quicker than calling every single 
    '''     update method. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Sub UsingRefreshSet(ByVal iOldElements As QDcElement, _
                                  ByVal iNewElements As QDcElement)

        ' No events during the procedure, '
        ' only afterwards '

        RaiseUsingEvents = False

        Dim cChanged As Boolean
        Dim iElement As QDbElement
        Dim i As Integer

        i = 0
        ' Elements found in both lists need no change and are removed from both. i is stepped back
        ' because the new list shrinks under the index. Example: old {A, B} and new {B, C} leave
        ' old {A} and new {C}, so A is removed and C is added.
        Do While i < iNewElements.Count
            iElement = iNewElements.Item(i)
            If iOldElements.Contains(iElement) Then
                iOldElements.Remove(iElement)
                iNewElements.Remove(iElement)
                i -= 1
            End If
            i += 1
        Loop

        For Each iElement In iOldElements
            UsingRemove(iElement)
            cChanged = True
        Next

        For Each iElement In iNewElements
            UsingAdd(iElement)
            cChanged = True
        Next

        ' One UsingOnly event stands in for the per-element events suppressed while
        ' RaiseUsingEvents was off.
        If cChanged Then
            OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
        End If

        RaiseUsingEvents = True

    End Sub

    Protected Overridable Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, _
                                               ByVal eElementsNew As QDcElement)

        Dim Variable As QDbVariable

        ' Both lists are reused across calls and must start empty.
        eElementsOld.Clear()
        eElementsNew.Clear()

        ' Add text based variables '

        eElementsNew.AddRange(CType(QDbVariable.Parse(Me.Text.ValueResolved, "3"), QDcElement), True)

        ' A variable set as target currency or unit counts as a using.
        If TypeOf Me.TargetCurrency.Value Is QDbVariable Then
            eElementsNew.Add(CType(Me.TargetCurrency.Value, QDbElement), False)
        End If

        If TypeOf Me.TargetUnit.Value Is QDbVariable Then
            eElementsNew.Add(CType(Me.TargetUnit.Value, QDbElement), False)
        End If

        ' Only variables managed here enter the old list: VariableType "3", and VariableType "1"
        ' on a currency or unit characteristic. Other usings are in neither list, so a refresh
        ' never removes them.
        For Each se As QDbElement In Me.Using
            If TypeOf se Is QDbVariable Then
                Variable = CType(se, QDbVariable)
                If Variable.VariableType.ValueResolved = "3" Then
                    eElementsOld.Add(Variable, False)
                End If

                If Variable.VariableType.ValueResolved = "1" Then
                    If TypeOf Variable.Characteristic Is QDmCurrency Then
                        eElementsOld.Add(Variable, False)
                    End If

                    If TypeOf Variable.Characteristic Is QDmUnit Then
                        eElementsOld.Add(Variable, False)
                    End If
                End If
            End If
        Next
    End Sub

    '*******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     UsingRefresh - Make sure that all references which the Using-objects
    '''     may have, only, if properly initialized, and if all data is loaded,
    '''     which may consist of only a text or a reference in one of the
    '''     formulas, variables, or formula nodes. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private di, dj As QDcElement

    Public Sub UsingRefresh()

        ' Nothing happens while initializing; EndInit calls this once all tables have been read.
        If Not mInitializing Then
            If di Is Nothing Then
                di = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- old Elements")
            End If

            If dj Is Nothing Then
                dj = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- new Elements")
            End If

            UsingRefreshGet(di, dj)
            UsingRefreshSet(di, dj)
        End If
    End Sub

    ''' <summary>
    ''' The base class's dependency collection is the Using list.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return mUsing
        End Get
    End Property

#End Region

#Region "Copy"


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     As the synonym for copy, we use the Clone() method.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Function Copy(ByVal iCopyMode As QDeMode) As QDbElement

        Dim iNewComponent As QDbElement
        Dim iCopyList As QDcElement
        Dim cCopyHash As Hashtable

        Dim cUid As String
        Dim cElementsToSave As QDcElement
        Dim ceMe As Hashtable


        iCopyList = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- CopyList")

        cCopyHash = New Hashtable

        ceMe = New Hashtable

        cElementsToSave = ElementsToSave()

        Call CopyListGetCore(iCopyMode, iCopyList)
        ' Each element in the copy list gets a fresh virtual uid, and ToTables writes those
        ' instead of the real ones. FromTables then builds new elements from the rows, leaving the
        ' sources untouched.
        For Each iNewComponent In iCopyList
            cCopyHash.Add(iNewComponent, QDgGlobal.NewVirtualUid)
        Next

        ToTables(ceMe, cElementsToSave, cCopyHash)

        ' The result is the element created under Me's new uid.
        cUid = CType(cCopyHash(Me), String)
        iNewComponent = FromTables(ceMe, cUid)

        Return iNewComponent

    End Function


    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     This method initializes a qulaified element list to start copying
    '''     with. It does not fill the copy list itself, but calls CopyListGetCore 
    '''     with a pre-qualified list, and the copy mode. (Single, Deep or Flat).
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private dg As Boolean
    Private Sub CopyListGetCore(ByVal iCopyMode As QDeMode, _
                                ByVal cCopyList As QDcElement)

        Dim iElementLoopMode As QDeMode
        Dim iElement As QDbElement


        ' The guard and the Contains check stop recursion on cycles and on elements reached twice.
        If Not dg AndAlso Not cCopyList.Contains(Me) Then
            dg = True
            ' If a method tries to copy a reusable structure, '
            ' it never will. It must be ensured that reusable structures '
            ' will never be copied.'
            If (Not Me.Reusable) OrElse (iCopyMode = QDeMode.Deep) OrElse (iCopyMode = QDeMode.FlatWithRoot) Then
                cCopyList.Add(Me, False)

                If iCopyMode = QDeMode.FlatWithRoot Then
                    iElementLoopMode = QDeMode.Flat
                Else
                    iElementLoopMode = iCopyMode
                End If

                If iElementLoopMode <> QDeMode.Single Then

                    For Each iElement In Me.Using
                        iElement.CopyListGetCore(iElementLoopMode, cCopyList)
                    Next

                End If

            End If
            dg = False
        End If

    End Sub

    Protected Overridable Sub CopyListGet(ByVal iCopyMode As QDeMode, _
                                          ByVal cCopyList As QDcElement)

        cCopyList.AddRange(Me.Using, True)

    End Sub

#End Region

#Region "Delete"

    Public Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, _
                        Optional ByRef eWhereUsed As QDcElement = Nothing) _
                        As Boolean

        Dim cRemoveList As QDcElement
        Dim cSuccess As Boolean

        cRemoveList = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- RemoveList")

        cSuccess = DeletePrepare(iRemoveInfo, cRemoveList, eWhereUsed)

        If cSuccess Then
            ' A reusable element is only announced as disposing, and nothing in its delete list is
            ' deleted. Non-reusable elements are deleted together with their cascade.
            If (Me.Reusable) Then
                OnIsDisposing(New QDaDisposeEventArgs(True))
            Else
                DeleteInternal(iRemoveInfo, cRemoveList)
            End If
        End If

        Remove = cSuccess

    End Function

    Public Function Delete(ByVal iDeleteInfo As QDbDeleteInfo, _
                       Optional ByRef eWhereUsed As QDcElement = Nothing) _
                       As Boolean

        Dim cDeleteList As QDcElement
        Dim cSuccess As Boolean

        cDeleteList = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- DeleteList")

        cSuccess = DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)

        If cSuccess Then
            DeleteInternal(iDeleteInfo, cDeleteList)
        End If

        Delete = cSuccess

    End Function

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Do not delete the element yet, but compute delete and ignore lists. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function DeletePrepare(ByVal iDeleteInfo As QDbDeleteInfo, _
                                                 ByRef cDeleteList As QDcElement, _
                                                 ByRef eWhereUsed As QDcElement) _
                                                As Boolean

        Dim cSuccess As Boolean
        Dim cIgnoreList As QDcElement
        Dim iParentArea As QDbArea

        cIgnoreList = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- IgnoreList")
        ' The parent area of the requested type goes on the ignore list, so being used by that
        ' area does not block deletion.
        If (iDeleteInfo.AreaType <> QDeAreaType.Nil) Then
            iParentArea = ParentArea(iDeleteInfo.AreaType)
            If (iParentArea IsNot Nothing) Then
                cIgnoreList.Add(iParentArea, False)
            End If
        End If

        DeleteListGetCore(iDeleteInfo, cDeleteList)

        If eWhereUsed Is Nothing Then
            eWhereUsed = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- WhereUsed return")
        End If

        cSuccess = DeleteCheck(iDeleteInfo, cDeleteList, cIgnoreList, eWhereUsed)

        DeletePrepare = cSuccess

    End Function

    '*******************************************************************************
    ''' <summary>
    ''' Has to be overwritten by any element which should be able to delete 
    ''' an object, which can be connected with a parent, but which should not 
    ''' be deleted (like an area, which could have been independently 
    ''' integrated into a sheet of a filter).  
    ''' </summary>
    Protected Overridable Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
    End Sub

    '*******************************************************************************
    ''' <summary>
    ''' Adds the Me element to the DeleteList only. 
    ''' Cascade the deletion  by iterating through the DeleteList recursively
    ''' </summary>
    Private Sub DeleteListGetCore(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)

        ' change is if we can delete all elements, or not. If we are '
        ' trying to delete an element which is the only object of an '
        ' area, a component, or a filter, we only call the resp. ParentDispose (E) ' 
        ' method. This wil result in, eg. an element will be deleted '
        ' exactly then, when the sheet will be deleted, the query or '
        ' the DB-Designer (main view) will be closed. The user cannot '
        ' delete a query, for example! '

        Dim i As Integer

        ' Reusable elements join the delete list only in Deep or FlatWithRoot mode. FlatWithRoot
        ' deletes the root and cascades in Flat mode.
        If (Not Me.Reusable) OrElse (iDeleteInfo.DeleteType = QDeMode.Deep) OrElse (iDeleteInfo.DeleteType = QDeMode.FlatWithRoot) Then
            cDeleteList.Add(Me, True)

            Dim iLoopDeleteInfo As QDbDeleteInfo

            ' Only cascade the deletion by iterating     '
            If iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
                iLoopDeleteInfo = New QDbDeleteInfo(QDeMode.Flat, iDeleteInfo.AreaType)
            Else
                iLoopDeleteInfo = iDeleteInfo
            End If

            If (iLoopDeleteInfo.DeleteType <> QDeMode.Single) Then
                ' i starts at 0 and cDeleteList grows inside the loop, so elements added by
                ' DeleteListGet are visited too. This walks the cascade breadth-first, starting
                ' with Me, without recursion.
                Do While i < cDeleteList.Count
                    cDeleteList.Item(i).DeleteListGet(iLoopDeleteInfo, cDeleteList)
                    i += 1
                Loop
            End If
        End If

    End Sub
    '*******************************************************************************
    ''' <summary>
    ''' Has to be overwritten by any element which should be couple another element 
    ''' to the delete (only) if it is in the list of elements to be deleted. 
    ''' </summary>
    ''' <param name="iDeleteInfo">The element list which specifies wether an element 
    ''' must be in iDeleteList to be contained within cDeleteList</param>
    Protected Overridable Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)

        cDeleteList.AddRange(Me.Using, True)

    End Sub

    '*******************************************************************************
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     The DeleteCheck-procedure will check each element which 
    '''     should be deleted (within cDeleteList, or iIgnoreList) 
    '''     with each element which is a member of the usingCollection.
    '''     If DeleteCheck cannot check all iDeleteListoperations,
    '''     The DeleteCheck-operation will be canceled, and
    '''     all WhereUsed entries which are caused by
    '''     incomplete Using-References, and are still
    '''     in cDeleteList will be copied into cWhereUsed
    '''     If DeleteCheck checks all elements, and if all of
    '''     them allow the deletion, Delete returns TRUE if
    '''     all checks allow the deletion of the element.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Protected Overridable Function DeleteCheck(ByVal iDeleteInfo As QDbDeleteInfo, _
                                               ByVal iDeleteList As QDcElement, _
                                               ByVal iIgnoreList As QDcElement, _
                                               ByRef cWhereUsed As QDcElement) As Boolean

        Dim cElement As QDbElement

        DeleteCheck = True


        ' first, we compile a list of as much information about '
        ' entries which will be not processed, like formulas of '
        ' Sn which will still be active although the Scs will be '
        ' closed. So, as many as possible elements should be '
        ' contained within DeleteList. In all cases (FullWhereUsed  '
        ' the full WhereUsed list is provided. If the user deletes a '
        ' element which is marked for deletion, and if all its using '
        ' elements will be deleted as weel, the deletion of that element '
        ' will be possible. Sometimes, the INA-State is not returned, '
        ' although the element should be used. It is produced, so at least '
        ' the deletion of the Cube can be prevented.

        DeleteIgnoreListGet(iDeleteInfo, iIgnoreList)

        For Each cElement In WhereUsed
            If (Not iDeleteList.Contains(cElement)) AndAlso _
                (Not iIgnoreList.Contains(cElement)) Then

                ' And is used instead of AndAlso, so every blocking user is checked and added to
                ' cWhereUsed even after the first failure.
                DeleteCheck = (DeleteCheck And _
                        DeleteCheckFailed(cElement, iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed))

            End If
        Next

        ' The state going beyond calls only the Using states. '

        If (DeleteCheck) Then
            ' all usings must go with this, if checks are successful '
            For Each cElement In [Using]
                ' Usings are checked only when every user of this element is going away too, and
                ' only those usings that are themselves in the delete list.
                If iDeleteList.Contains(cElement) Then
                    DeleteCheck = (DeleteCheck And _
                            cElement.DeleteCheck(iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed))
                End If
            Next
        End If

    End Function

    Protected Overridable Function DeleteCheckFailed(ByVal iElement As QDbElement, _
                                                     ByVal iDeleteInfo As QDbDeleteInfo, _
                                                     ByVal iDeleteList As QDcElement, _
                                                     ByVal iIgnoreList As QDcElement, _
                                                     ByRef cWhereUsed As QDcElement) As Boolean

        ' Whenever a WhereUsed element gets elements which will no more be used'
        ' or deleted (thus, will not be contained in the DeleteList, Dispose '
        ' must ignore this WhereUsed element - aka. it must remain here.'

        DeleteCheckFailed = True

        ' A user that remains blocks the deletion, except in a deep delete of a reusable element.
        ' The blocking user is reported in cWhereUsed.
        If (iDeleteInfo.DeleteType <> QDeMode.Deep) OrElse (Not Me.Reusable) Then
            cWhereUsed.Add(iElement, True)
            DeleteCheckFailed = False
        End If

    End Function

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     In this method cascades for deletion are implemented. If an element is moved,
    '''     it only can be done, if level information is processed, and levels are moved
    '''     with the element (id you move a keyfigure with columnsplach, or cascade
    '''     deletion, and translate "Me".Key. (Like splash transfer.)
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Private Sub DeleteInternal(ByVal iDeleteInfo As QDbDeleteInfo, ByVal iDeleteList As QDcElement)

        Dim cElement As QDbElement
        Dim iElements As ArrayList

        ' Since elements while being a row, a column, or a free '
        ' cell are weak references, element deleting will not '
        ' change the areas which contain them. For example, all '
        ' cells in a Column area could be deleted. The area itself, '
        ' being persistant, will remain existing, and will have a '
        ' zero-member list. Columns area consisting of zero members '
        ' will be deleted after the operation to keep the logical '
        ' consistency! '


        iElements = New ArrayList(iDeleteList)
        ' This walks a copy of the list taken before any element is disposed.
        For Each cElement In iElements
            cElement.DeleteInternalSingle(iDeleteInfo)
        Next

        iElements.Clear()

    End Sub

    '*******************************************************************************
    ''' <summary>
    ''' Do not change this method, but the ones which overwrite it. 
    ''' </summary>
    Protected Overridable Sub DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo)


        ' Links to users are removed before Dispose, so no remaining element keeps this one in its
        ' Using list.
        WhereUsedClear()
        Dispose()

    End Sub
#End Region
#End Region

#Region "Interface to class QDbModelBase"
    Public Overrides Function Clone() As Object
        Clone = MyBase.Clone()
        ' Init gives the clone a new virtual uid, new Using and WhereUsed lists, an empty name and
        ' its own entry in the global registry.
        CType(Clone, QDbElement).Init()
    End Function
#End Region

#Region "Interface to object QDbNamedObject - Name, Text"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     The LowHighFlag property will be overriden by objects which will have
    '''     a default value besides the UID (Definitions of elements with only their
    '''     id of an info-object, characteristic, Variable, Aggregation, or Attribute 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property LowHighFlag() As QDeLowHighFlag
        Get
            Return QDeLowHighFlag.UID
        End Get
    End Property

    Private Property IQDNamedObject_Name() As String Implements IQDNamedObject.Name
        Get
            Return pName.Value
        End Get
        Set(ByVal Value As String)
            pName.Value = Value
        End Set
    End Property

    '**************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Attach the text property of the element to all variables 
    '''     within Text. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable ReadOnly Property Text() As QDpText

        Get
            Return mText
        End Get

    End Property

    Private Sub TextChangedHandler(ByVal source As Object, _
                        ByVal e As QDaEventArgs) Handles mText.TextChanged

        ' A text may name variables, so a text change also refreshes the usings.
        OnElementChanged(QDaChangeDetailEventArgs.TextOnly)

        UsingRefresh()

    End Sub

    Private Sub NameChangedHandler(ByVal source As Object, _
                        ByVal e As QDaEventArgs) Handles pName.NameChanged

        OnElementChanged(QDaChangeDetailEventArgs.TextOnly)

    End Sub


    Protected Overrides ReadOnly Property _Text() As String
        Get
            Return (Text.ValueResolved)
        End Get
    End Property

#End Region


#Region "ToDisplayObject"

    Public Overrides Function ToString() As String

        Return QDgGlobal.GetDisplayText(Name.Value, Text.ValueResolved, QDeTechnicalNamePresentation.Nil)

    End Function

    Public Overridable Function ToDisplay(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As IQDView

        Dim iUsedAreaType As QDeAreaType
        Dim iDisplayContext As QDbDisplayContext

        iUsedAreaType = iAreaType
        If iUsedAreaType = QDeAreaType.Nil Then
            iUsedAreaType = Me.AreaType
        End If

        iDisplayContext = New QDbDisplayContext(iUsedAreaType)

        Return ToDisplay(iDisplayContext)

    End Function

    Public Overridable Function ToDisplay(ByVal iDisplayContext As QDbDisplayContext) As IQDView

        Dim iView As IQDView
        iView = ToDisplayViewGet(iDisplayContext, "")
        ToDisplay(iView, iDisplayContext)
        Return iView

    End Function

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) _
                                As QDeToDisplayResult
        Dim iToDisplayResult As QDeToDisplayResult

        iToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)

        cView.Name = Name.Value

        cView.IsHidden = (Hidden.ValueResolved > 0)
        ' Views are read-only below the Edit level.
        cView.ReadOnly = (AccessAchieved() < QDeAccess.Edit)

        ' Without the display right, only a placeholder text is shown and details are suppressed.
        If (AccessAllowed() >= QDeAccess.Display) Then

            If QDgConstants.InstanceDebug Then
                cView.Text = Text.ValueResolved & "-" & CType(cView, IQDCollectionEntry).Key
            Else
                If (iDisplayContext.AreaType = QDeAreaType.PropertySelector) Then
                    cView.Text = Description(QDeDescriptionType.PropertySelector)
                Else
                    cView.Text = Text.ValueResolved
                End If
            End If

        Else
            cView.Text = QDgGlobal.TextPool("ZWD", "(Display not allowed)")
            iToDisplayResult = QDeToDisplayResult.NoDetails
        End If

        Return iToDisplayResult

    End Function

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
                                              ByVal iDisplayContext As QDbDisplayContext) _
                                As QDeToDisplayResult
        Dim iControl As Windows.Forms.Control
        Dim ixComp As QDbElement
        Dim iCommandManager As QDbCommandManager
        Dim iMainForm As QDfMain


        'test :: If we are within a property selection, '
        'then all elements which the current user '
        'is not allowed to change should not be added '
        'to the view. '

        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            ' In the property selector, usings are skipped when the query is still initial or the
            ' main form cannot show their properties.
            iControl = CType(cView.RedisplayControl, Windows.Forms.Control)
            iCommandManager = QDgGlobal.CommandManager(iControl)
            iMainForm = iCommandManager.ApplicationData.MainWindow
            For Each ixComp In Me.Using
                If iCommandManager.ApplicationData.Query.IsInitial Then
                    iDisplayContext.SkipElementAdd(ixComp, True)
                End If
                If Not (iMainForm.CanDisplayProperty(ixComp)) Then
                    If Not iDisplayContext.SkipElements(True).Contains(ixComp) Then
                        iDisplayContext.SkipElementAdd(ixComp, True)
                    End If
                End If
            Next

        End If

        ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)

    End Function

#End Region

#Region "ContextMenu"

    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)

        cPopupMenu = (cPopupMenu Or QDePopupMenu.Clipboard)
        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub


#End Region

#Region "Description"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     The description property is used instead of the ToString() property because 
    '''     dividing ToString() into 5 sub methods is not applicable.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.Text
                    Return Text.ValueResolvedPlain
                Case QDeDescriptionType.TaskBarDetails
                    Return QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName)) & _
                           Description(QDeDescriptionType.TaskBarNameAndText) & _
                           QDgGlobal.DetailsEntry("133", "Reusable", Reusable)
                Case QDeDescriptionType.TaskBarNameAndText
                    Return QDgGlobal.DetailsEntry("131", "Name", Name.Value) & _
                           QDgGlobal.DetailsEntry("132", "Text", Me.Text.ValueResolved)
                Case QDeDescriptionType.PropertySelector
                    Return Text.ValueResolved & " (" & Description(QDeDescriptionType.ObjectName) & ")"
                Case QDeDescriptionType.EditorTitle
                    Return QDgGlobal.TextPool("ZZE", "Edit &1", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.LastChanged
                    Return String.Format("{0}: {1}" & vbCrLf & _
                                            "{2}: {3}" & vbCrLf & _
                                            "{4}: {5}", _
                                            QDgGlobal.TextPool("435", "Owner"), Created.Name, _
                                            QDgGlobal.TextPool("436", "Last Changed By"), LastChanged.Name, _
                                            QDgGlobal.TextPool("437", "Date/Time"), LastChanged.DateTime.ToString)
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("031", "Save")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("032", "Save as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
#End Region

#Region "Command Support"

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        Dim cParentArea As QDbArea

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

        ' These rules apply only when the current query is held above Display; otherwise the base
        ' result stands.
        If iCommand.CurrentQuery.AccessAchieved() > QDeAccess.Display Then
            ' Select Case True takes the first matching case, so the named cases win over the
            ' QDbCommandNewBase and QDbCommandEdit type cases below them.
            Select Case True

                ' display control 
                ' The kind of Command, which take place at the complete top of 
                ' the view must do a "True" or "False" here! If you leave
                ' them uncommented, nothing will change, since Nil means
                ' the same as TRUE!
                Case iCommand.Name = "ChangeEditDisplay"
                    ToCommandAllowed((Me.Reusable AndAlso IsChangeAllowed), cResult)

                Case iCommand.Name = "SaveElement"
                    ' Save needs a reusable, changed, non-initial element held at Edit or above.
                    ToCommandAllowed((Me.Reusable AndAlso (Me.Changed AndAlso (Me.IsChangeGranted AndAlso (Not Me.IsInitial)))), cResult)

                Case iCommand.Name = "SaveAsElement"
                    ToCommandAllowed(Not Me.IsInitial, cResult)

                Case iCommand.Name = "EditText"
                    ToCommandAllowed((Me.IsChangeGranted AndAlso QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)), cResult)

                Case iCommand.Name = "NewCalculated"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "NewRestricted"
                    ToCommandAllowed(True, cResult)

                Case TypeOf iCommand Is QDbCommandNewBase
                    ToCommandAllowed(IsDisplayAllowed, cResult)

                Case TypeOf iCommand Is QDbCommandEdit
                    ToCommandAllowed(Me.IsChangeAllowed, cResult)

                Case iCommand.Name = "WhereUsed"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "Cut"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "Copy"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "RemoveModelObject"
                    ToCommandAllowed(True, cResult)

                Case Else
                    ToCommandAllowed(Me.IsDisplayAllowed, cResult)

            End Select

            ' AskArea hands the decision to the parent area of the context's type. With no such
            ' area, the result is Nil.
            If (cResult = QDeCommandAllowed.AskArea) Then

                cParentArea = ParentArea(iCommandContext.AreaType)

                If (cParentArea Is Nothing) Then
                    cResult = QDeCommandAllowed.Nil
                Else
                    cParentArea.CommandAllowed(iCommand, iCommandContext, cResult)
                End If
            End If
        End If
    End Sub

#End Region

#Region "Undo/Redo"

    Public Overridable Sub ToUndo(ByRef cUndoBuffer As QDbUndoRedoBuffer, _
                                  Optional ByVal iCommandContext As QDbCommandContext = Nothing)

        Dim cElement As QDcElement
        Dim cNewElement As Hashtable
        Dim iView As IQDView

        ' An existing buffer is kept, so repeated calls keep the first snapshot.
        If cUndoBuffer Is Nothing Then

            cUndoBuffer = New QDbUndoRedoBuffer(Me)

            If Not iCommandContext Is Nothing Then
                cUndoBuffer.CommandContext = iCommandContext
                iView = FindMyView(iCommandContext.AreaType)
                If Not iView Is Nothing Then
                    iView.PrepareUndo()
                End If
            End If

            cNewElement = New Hashtable
            cElement = Me.ElementsToSave

            ' pIsToUndo marks this serialization as an undo snapshot for the overriding ToTable
            ' methods.
            pIsToUndo = True
            ToTables(cNewElement, cElement, Nothing)
            pIsToUndo = False

            cUndoBuffer.SerializedContent = cNewElement

        End If

    End Sub

    '*******************************************************************************'
    ''' <param name="cUndoBuffer">Buffer to restore old state to. The method will store
    ''' the state before any changes to Me were applied</param>
    ''' <param name="cRedoBuffer">Buffer to store the state before the change to.</param>
    '''--------------------------------------------------------------------------------'
    Public Overrides Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, ByRef cRedoBuffer As QDbUndoRedoBuffer) _
                            As Boolean

        ' The current state goes into the redo buffer before the undo state is restored.
        ToUndo(cRedoBuffer, cUndoBuffer.CommandContext)

        ' Usings are cleared so the list is rebuilt only from the XREF rows in the snapshot.
        UsingClear()

        ' Reading into the global registry updates the existing objects in place.
        FromTables(cUndoBuffer.SerializedContent, QDgGlobal.Elements)

        OnElementChanged(QDaChangeDetailEventArgs.TextAndUsing)

        Return True

    End Function

#End Region

#Region "View Access"

    '*******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Get all views except message views
    '''     Iterate through the result, and remove all message views.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Function FindMessageViews() As QDcView

        Dim iView As IQDView
        Dim ceView As QDcView = Nothing
        Dim eAreaType As QDeAreaType

        ' The result holds all views of this element except message, property-selector, debug and
        ' where-used views.
        OnViewsGet(ceView)

        For Each iView In ceView.ToArray
            eAreaType = iView.DisplayContext.AreaType
            Select Case eAreaType
                Case QDeAreaType.Message, _
                            QDeAreaType.PropertySelector, _
                            QDeAreaType.DebugView, _
                            QDeAreaType.WhereUsedInfo
                    ceView.Remove(iView)
            End Select
        Next

        Return ceView

    End Function
    '*******************************************************************************'
    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Find the view of a certain area type. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView

        Dim iReturn As IQDView = Nothing
        Dim iView As IQDView
        Dim cViews As QDcView = Nothing

        OnViewsGet(cViews)

        ' The first view of the area type wins, and Nothing is returned if there is none.
        For Each iView In cViews
            If iView.DisplayContext.AreaType = iAreaType Then
                iReturn = iView
                Exit For
            End If
        Next

        FindMyView = iReturn

    End Function


#End Region

#Region "Paste entries"

    ''' <summary>
    ''' This method will add a list of items to the collection. 
    ''' The return value is zero if the add succeded.
    ''' </summary>
    ''' <param name="iEntries">The item list to be added</param>
    ''' <param name="iPosition">the position the items are added to</param>
    ''' <param name="iMove">Wether the elements are part of this collection' elements</param>
    Public Function PasteEntries(ByVal iPasteInfo As QDbPasteInfo, _
                                             ByVal iEntries As QDcElement, _
                                             ByVal iPosition As Integer, _
                                             ByVal iRelativePosition As QDeRelativePositions, _
                                             ByVal iMove As Boolean, _
                                             ByVal iFocusOnNextRefresh As QDeAreaType) As Boolean


        Dim iElement As QDbElement
        Dim iMember As IQDStructureMember
        Dim iRefMember As IQDStructureMember
        Dim i As Integer


        ' Calculate Position within the using list where the passed entries '
        ' have to be moved to '

        If (iMove) Then
            Dim cCurrentElement As QDbElement = Nothing
            Dim uc As Integer
            uc = [Using].Count
            ' When moving, the anchor is the first element at or after iPosition that is not being
            ' moved. The moved entries go to the end and are then placed before the anchor.
            ' Example: A, B, C, D with B moved to 3 gives anchor D, then A, C, D, B, then B at D's
            ' index 2, giving A, C, B, D.
            If (iPosition < [Using].Count) Then
                Do
                    cCurrentElement = [Using].Item(iPosition)
                    iPosition += 1
                Loop While (iEntries.Contains(cCurrentElement) AndAlso (iPosition < uc))
            End If
            iPosition = uc
            For Each iElement In iEntries
                UsingIndexOf(iElement) = iPosition
            Next
            If (Not cCurrentElement Is Nothing) Then
                iPosition = UsingIndexOf(cCurrentElement)
            End If
        Else
            ' Pasted entries are appended first, and the loop below moves them into place.
            For Each iElement In iEntries
                UsingAdd(iElement)
            Next
        End If

        ' i tracks the index among the target's child members and is shared by all entries, so
        ' several pasted members stay together.
        i = -1

        For Each iElement In iEntries
            ' Entries keep their given order, each one index after the previous.
            UsingIndexOf(iElement) = iPosition
            iElement.FocusOnNextRefresh = iFocusOnNextRefresh
            iPosition += 1
            If (TypeOf iElement Is IQDStructureMember) Then
                iMember = CType(iElement, IQDStructureMember)
                If (TypeOf iPasteInfo.Target Is QDbStructure) Then
                    ' Pasted onto the structure itself, the entry becomes a top-level member.
                    iMember.ParentMember = Nothing
                    iPasteInfo.Target.Expanded(QDeAreaType.Nil) = True
                ElseIf (iPasteInfo.TargetIsStructureMember()) Then
                    iRefMember = CType(iPasteInfo.Target, IQDStructureMember)
                    Select Case iRelativePosition
                        Case QDeRelativePositions.OnItem
                            ' Pasted onto a member, the entries become its children at 0, 1, 2 in
                            ' order.
                            iMember.ParentMember = iRefMember
                            CType(iRefMember, IQDDisplayable).Expanded(QDeAreaType.Nil) = True
                            i += 1
                            iRefMember.ChildMembers.IndexOf(iElement) = i
                        Case QDeRelativePositions.Above
                            iMember.ParentMember = iRefMember.ParentMember
                            If Not iRefMember.ParentMember Is Nothing Then
                                If (i < 0) Then
                                    ' Pasted above a member, the entries take that member's index
                                    ' among its siblings.
                                    i = iRefMember.ParentMember.ChildMembers.IndexOf(CType(iRefMember, QDbElement))
                                End If
                                iRefMember.ParentMember.ChildMembers.IndexOf(iElement) = i
                            End If
                        Case QDeRelativePositions.Below
                            iMember.ParentMember = iRefMember.ParentMember
                            If Not iRefMember.ParentMember Is Nothing Then
                                If (i < 0) Then
                                    i = iRefMember.ParentMember.ChildMembers.IndexOf(CType(iRefMember, QDbElement))
                                End If
                                ' Pasted below a member, the entries go after it, one further for
                                ' each later entry.
                                i += 1
                                iRefMember.ParentMember.ChildMembers.IndexOf(iElement) = i
                            End If

                    End Select
                End If

                If iMember IsNot Nothing Then
                    iMember.ParentStructure.Expanded(QDeAreaType.Nil) = True
                End If
            End If
        Next

        PasteEntries = True

    End Function
    '''--------------------------------------------------------------------------------'
#End Region

#Region "ISupportInitialize.i... methods - begin/end block for init"

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Set the inialiazation flag to true, which prevents that 
    '''     events are fired, since the object is not completely
    '''     initialized and consistent during the initialization. 
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

        mInitializing = True

        Call BeforeInitializePrepareEvents()

        ' The behaviour to defer the "Add" and "Removed" events ' 
        ' results in some side effect. They break the use of the ' 
        ' mechanism to use Add when BeginUpdate to suppress the update. Otherwise ' 
        ' nobody will be informed if refresh is necessary'


    End Sub

    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Set the inialiazation flag to false, which enable
    '''     the generation of events again. Update the "Using"-
    '''     collection
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

        mInitializing = False
        Call AfterInitializePrepareEvents()

        ' since all sub elements have been set up now '
        ' we can create the using list more correctlly '
        UsingRefresh()

    End Sub
#End Region


#Region "Debug"
    Public Overrides ReadOnly Property _Debug() As String
        Get
            Return String.Format("{3:10}: {0} ({1}) [{2}]", Text.Value, Name.Value, Me.Uid, QDgDebug.DebugClassName(Me.GetType))
        End Get
    End Property

#End Region

#Region "Extended public properties"

    ''' <summary>
    ''' Walks cyclically all objects in "Where Used" hierarchy
    ''' to find a parent which is an area. After that, walks through
    ''' the resulting parent elements and tries to find a parent
    ''' area again, recursively, until an area is found. Stops itself after the 
    ''' first hierarchy has been walke thru, which descended from an element which
    ''' is an area. 
    ''' </summary>
    ''' <param name="iAreaCheckDelegate">Method which returns true if a passed area type is of a certain area 
    ''' type, for example, all area types, area types as filters, and so on.</param>
    ''' <returns>The next parent area, or nothing of no area is a parent with the desired property</returns>
    Public Overridable Function ParentArea(ByVal iAreaCheckDelegate As QDgGlobal.DelegateForAreaCheck) As QDbArea

        ' Step 1 , find hierarchy'
        Dim iArea As QDbArea = Nothing
        Dim iElement As QDbElement
        ' An area is first looked for among the direct users. Only if none matches does the search
        ' climb through users that are not areas, sheets, filters or queries, so it ends at those
        ' containers.
        For Each iElement In WhereUsed
            If (TypeOf iElement Is QDbArea AndAlso _
                iAreaCheckDelegate(iElement.AreaType)) Then
                iArea = CType(iElement, QDbArea)
                Exit For
            End If
        Next

        If (iArea Is Nothing) Then
            For Each iElement In WhereUsed
                If (Not TypeOf iElement Is QDbArea AndAlso _
                    Not TypeOf iElement Is QDbSheet AndAlso _
                    Not TypeOf iElement Is QDbFilter AndAlso _
                    Not TypeOf iElement Is QDbQuery) Then

                    iArea = iElement.ParentArea(iAreaCheckDelegate)
                    If (Not iArea Is Nothing) Then
                        Exit For
                    End If
                End If
            Next
        End If

        Return iArea

    End Function


    Public Overridable Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
        Dim cResult As QDbArea = Nothing
        Dim iElement As QDbElement
        For Each iElement In WhereUsed
            ' Only direct users are checked. If several areas match, the last one in WhereUsed is
            ' returned.
            If TypeOf iElement Is QDbArea Then
                If (iAreaType = QDeAreaType.Nil) OrElse _
                            (iAreaType = iElement.AreaType) Then
                    cResult = CType(iElement, QDbArea)
                End If
            End If
        Next
        Return cResult
    End Function

    Public Overridable Function Parent() As QDbElement
        Parent = Nothing
        If (WhereUsed.Count > 0) Then
            ' The first user is taken as the parent.
            Parent = WhereUsed.Item(0)
        End If

    End Function 'Parent

    Private dh As Boolean
    Public Overridable Function Parent(ByVal iElementType As QDeElementType) As QDbElement

        Dim iElement As QDbElement


        Parent = Nothing

        ' The guard stops recursion through cyclic WhereUsed links, and a nested call returns
        ' Nothing. The search goes depth-first through each user, so the first user leading to a
        ' match decides.
        If Not dh Then
            dh = True

            If (WhereUsed.Count = 0) Then
                Parent = Nothing
            Else
                For Each iElement In WhereUsed
                    If (iElement.ElementType = iElementType) Then
                        Parent = iElement
                    Else
                        Parent = iElement.Parent(iElementType)
                    End If
                    If Not Parent Is Nothing Then
                        Exit For
                    End If
                Next
            End If
            dh = False
        End If

    End Function 'Parent
#End Region

#Region "Help Functions"

    Protected Overridable Function CreateXREFLine(ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                                  ByVal iSource As QDbElement, _
                                                  ByVal iTarget As QDbElement, _
                                                  ByVal iToTableInfo As QDbToTableInfo) _
                                        As RSZ_X_ELTXREF


        Dim iEltXRef As RSZ_X_ELTXREF = Nothing
        Dim cSource As String
        Dim cTarget As String
        Dim cExists As Boolean

        cSource = iSource.UidGet(iToTableInfo)
        cTarget = iTarget.UidGet(iToTableInfo)

        ' This 'like'-condition copes with the case '
        ' that two usings are related, and '
        ' the Formula or Filter were copied. '
        ' In this case, the usings would be cut'
        ' and would cause DB-Integrity errors.'

        cExists = False
        ' Every row written so far is scanned, so a pair already present is not added twice.
        For Each iEltXRef In itEltXRef
            If (iEltXRef.SELTUID = cSource) AndAlso (iEltXRef.TELTUID = cTarget) Then
                cExists = True
                Exit For
            End If
        Next iEltXRef

        ' New rows start with POSN and FLAT_POSN at zero, which FromTables treats as having no
        ' position.
        If Not cExists Then
            iEltXRef = New RSZ_X_ELTXREF
            itEltXRef.Add(iEltXRef)
            iEltXRef.SELTUID = cSource
            iEltXRef.TELTUID = cTarget
            iEltXRef.OPTIONAL = QDgEnum.ToAbap(False)
            iEltXRef.POSN = QDgEnum.ToAbap(0, 10)
            iEltXRef.FLAT_POSN = QDgEnum.ToAbap(0, 10)
        End If

        CreateXREFLine = iEltXRef

    End Function

#End Region


#Region "Friend Members"


    '''--------------------------------------------------------------------------------'
    ''' <summary>
    '''     Clear all object model relations. The element is not
    '''     part of a model now.
    ''' </summary>
    '''--------------------------------------------------------------------------------'
    Public Overridable Sub Clear()

        UsingClear()

    End Sub
#End Region

#Region " not used"

#Region "Grant the Access Right"

    Private Sub GrantAccess(ByVal iRequestedAuthority As QDeAccess)

        If pAccessAllowed = QDeAccess.Nil Then
            ' Nil means no rights are known yet; it becomes all four rights, not just the
            ' requested one.
            pAccessAllowed = QDeAccess.Display Or QDeAccess.Use Or QDeAccess.Edit Or QDeAccess.Delete
        End If

    End Sub

#End Region

#Region "Enqueue/Dequeue/Reload"

    Protected Overridable Function Enqueue() As Boolean

        Dim tEnqueuedList As RSZ_X_ELTTASKTable
        Dim isEnqueuedList As RSZ_X_ELTTASK
        Dim excs As SAP.Connector.RfcException
        Dim cOk As Boolean
        Dim ciElement As QDbElement
        Dim cResult As Integer


        ' Only components are locked on the server.
        If Reusable Then
            tEnqueuedList = New RSZ_X_ELTTASKTable
            excs = Nothing
            Try
                Call CommunicationFactory.RZX0.rszxComponentEnqueue( _
                                            Me.Name.Value, Me.Uid, "", "E", cOk, tEnqueuedList, cResult)
            Catch ex As SAP.Connector.RfcException
                excs = ex
                cResult = CInt(QDeReturn.ServerError)
            End Try

            If QDbMessageManager.GetServerError(cResult, excs, 1, "") Then

                ciElement = Nothing
                ' The server returns the locked elements with their correction requests, which are
                ' stored on the matching elements.
                For Each isEnqueuedList In tEnqueuedList
                    Call ElementLookup(isEnqueuedList.ELTUID, ciElement, QDgGlobal.Elements)
                    ciElement.CorrectionRequest = isEnqueuedList.TASK
                Next

                Me.pIsEnqueued = True

            Else

                Me.pIsEnqueued = False
            End If
        End If

        Return IsEnqueued

    End Function

    Protected Overridable Sub Dequeue()

        Dim excs As SAP.Connector.RfcException
        Dim cReturn As Integer

        If pIsEnqueued Then
            excs = Nothing
            Try
                Call CommunicationFactory.RZX0.rszxComponentDequeue("", _
                                                                    Me.Uid, "", "E", cReturn)
            Catch ex As SAP.Connector.RfcException
                excs = ex
                cReturn = CInt(QDeReturn.ServerError)
            End Try

            ' The lock flag is cleared only when the server confirms the release.
            pIsEnqueued = Not (QDbMessageManager.GetServerError(cReturn, excs, 1, ""))
        End If

    End Sub

    Protected Function Reload() As Boolean

        Dim ci As QDbElement = Nothing
        Dim cTimeStamp As String = ""
        Dim cOk As Boolean
        Dim cExc As SAP.Connector.RfcException
        Dim cResult As Integer

        If Reusable Then

            If QDgCapabilities.IsApolloBeta Then
                cExc = Nothing
                Try
                    Call CommunicationFactory.RZX0.rszxComponentTimestampChk(Name.Value, Uid, "", mTimeStamp, cTimeStamp, cOk, cResult)
                Catch ex As SAP.Connector.RfcException
                    cExc = ex
                    cResult = CInt(QDeReturn.ServerError)
                End Try

                ' If the timestamp check itself fails, the element is reloaded anyway.
                If Not QDbMessageManager.GetServerError(cResult, cExc, 1, "") Then
                    cOk = True
                End If
            Else
                'SPS07 c 2003/04/30'
                ' Reload data from server in Apollo, release '
                ' all objects created. (Reset of DB-Status - '
                ' objects with a valid INA-Status, but which don't exist'
                ' in the db do not get the changed timestamp.) 
                cOk = True
            End If

            If cOk Then
                ci = Load(ElementType, , Uid)
                OnReloaded(QDaEventArgs.Empty)
            End If
        End If

        ' Reload reports True in every case.
        Return True

    End Function


#End Region

#End Region

#Region "MustOverride Deklarations"

#Region "ISupportInitialize.I... methods - begin/end block for init"

    ''' <summary>
    ''' This is the parent used for inherited access rights, by default the parent component.
    ''' </summary>
    Protected Overridable Function ModelParent() As QDbElement
        Return ParentComponent()
    End Function

    Public Overridable Function AccessAllowed() As QDeAccess

        ' Components use their own rights. Other elements inherit them from ModelParent, or get
        ' Delete when there is none.
        AccessAllowed = pAccessAllowed
        If Me.Reusable Then
            If AccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Delete)
            End If
            AccessAllowed = pAccessAllowed
        Else
            Dim iParent As QDbElement = ModelParent()
            If iParent Is Nothing Then
                AccessAllowed = QDeAccess.Delete
            Else
                AccessAllowed = iParent.AccessAllowed
            End If
        End If

    End Function

    Public Overridable Function AccessAchieved() As QDeAccess
        ' A saved component starts at Display if it has any right above None, otherwise at None,
        ' and the level is cached. New or parentless elements get Delete, and others take their
        ' parent's level.
        If (Reusable AndAlso Not IsNew) Then
            If (mAccessAchieved = QDeAccess.Nil) Then
                If (AccessAllowed() > QDeAccess.None) Then
                    mAccessAchieved = QDeAccess.Display
                Else
                    mAccessAchieved = QDeAccess.None
                End If
            End If
            Return mAccessAchieved
        Else
            Dim iParent As QDbElement = ModelParent()
            If (IsNew OrElse (iParent Is Nothing)) Then
                Return QDeAccess.Delete
            Else
                Return iParent.AccessAchieved
            End If
        End If
    End Function

    Public Overridable Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean

        ' The level is only ever raised, and never above what is allowed.
        If (iLevel > AccessAchieved() AndAlso (iLevel <= AccessAllowed())) Then
            ' Edit and above need the server lock. Without it the element is first locked and
            ' reloaded, so editing starts from the stored state. If either step fails, the level
            ' stays unchanged.
            If iLevel >= QDeAccess.Edit Then
                If IsEnqueued Then
                    mAccessAchieved = iLevel
                ElseIf Enqueue() AndAlso Reload() Then
                    mAccessAchieved = iLevel
                    OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                End If
            Else
                mAccessAchieved = iLevel
            End If
        End If

        ' The result reflects the level actually reached, so False means the request was refused
        ' or locking failed.
        Return (AccessAchieved() >= iLevel)

    End Function

    Public Overridable Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) As Boolean

        ' Dropping below Edit releases a held lock and asks for a redisplay.
        If (iLevel < AccessAchieved() AndAlso (iLevel < QDeAccess.Edit) AndAlso IsEnqueued) Then
            mAccessAchieved = iLevel
            Dequeue()
            OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        End If
        ' The level is set in every case.
        mAccessAchieved = iLevel

        Return True

    End Function

#End Region

#End Region

End Class

#End Region
