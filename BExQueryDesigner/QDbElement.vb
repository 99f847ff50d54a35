' Defines the abstract base for query-designer model elements. Each element holds a set of
' presentation property objects, a Using list of the elements it references and a mirrored
' WhereUsed list of the elements that reference it, and an access level tied to a server lock.
' Elements are built from a Hashtable of server tables by FromTables in a fixed sequence of
' passes, each pass handing rows to overridable FromTable overloads that also record which tables
' arrived. They are written back by ToTables and the ToTable overloads, which serialize the
' UsingDeep closure; Save, Copy and Undo all round-trip through this same table format. Using and
' WhereUsed edits keep both sides symmetric through paired calls guarded by per-instance recursion
' flags, while a shared counter holds back using-refresh events during bulk loads.
#Region "Imports"

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common

Imports System.Runtime.InteropServices
Imports Syncfusion.Windows.Forms.Grid

#End Region

<System.Diagnostics.DebuggerDisplay("{_Debug()}")> Partial Friend MustInherit Class QDbElement
    Inherits QDbModelBase
    Implements IQDNamedObject
    Implements System.ComponentModel.ISupportInitialize
    Protected pFilterType As QDeFilterType

#Region "$.QDbElement.Local Modelonly Variables"
    ''' <summary>The shared template of the element's type that holds its default values; types without one return Nothing.</summary>
    Public Overridable Function EmptyInstance() As QDbElement
        Return Nothing
    End Function


    ''' <summary>
    ''' Shared nesting counter behind RaiseUsingEventsForbid and RaiseUsingEventsAllow.
    ''' Using-refresh events and UsingRefresh calls from the add and remove paths fire only while it
    ''' is zero, so two nested forbids need two allows before events resume for every element.
    ''' </summary>
    Private Shared msRaiseUsingEvents As Integer = 0

    ' Elements 
    Protected Shared sElementNumber As Integer
    Protected mElementNumber As Integer

    ''' <summary>
    ''' Set of table flags an element must have loaded to count as consistent. IsInconsistent
    ''' compares it with pLoadedTables, and derived types can replace it because it is Protected.
    ''' </summary>
    Protected pRequiredTables As IRZX0.QueryTableName = CType(131071, IRZX0.QueryTableName)
    ''' <summary>
    ''' Built up by OR-ing one flag per FromTable overload that receives a row for this element.
    ''' CreateElements resets it to zero before the load passes run.
    ''' </summary>
    Protected pLoadedTables As IRZX0.QueryTableName
    Protected pElementType As QDeElementType
    Protected pElementSubType As QDeElementType
    ''' <summary>
    ''' Set or cleared by Enqueue and Dequeue from the server's answer. IsEnqueued also reports True
    ''' for non-reusable elements whatever this holds.
    ''' </summary>
    Protected pIsEnqueued As Boolean
    ''' <summary>
    ''' True when the element's ELTDIR row carried DELETED = "E".
    ''' </summary>
    Protected pIsExtended As Boolean
    ''' <summary>
    ''' mAccessAllowed is the maximum right set taken from the server (or granted locally).
    ''' mAccessAchieved is the level currently obtained through RequestAccessLevel, where Nil means
    ''' it has not been worked out yet.
    ''' </summary>
    Protected mAccessAllowed, mAccessAchieved As QDeAccess
    Private mInitializing As Boolean
    ''' <summary>
    ''' Server timestamp read from COMPDIR. It is written back unchanged on a normal save and handed
    ''' to the timestamp check in Reload.
    ''' </summary>
    Private mTimeStamp As String = ""
    Private mAreaType As QDeAreaType
    ''' <summary>
    ''' Transport task number, filled from ELTDIR on load and from the enqueue answer in Enqueue,
    ''' and written back to ELTDIR on save.
    ''' </summary>
    Private mCorrectionRequest As String = ""
    Private mCreated As QDsChangeData
    Private mLastChanged As QDsChangeData
    Private mReusable As Boolean
    Private mVersion As Integer
    Private mWhereUsed As QDcUsingList
    ''' <summary>
    ''' Flags read by AfterInitializePrepareEvents to replay events that were held back while
    ''' Initializing. OnElementChanged sets the change flag during initialization, and
    ''' BeforeInitializePrepareEvents clears all three.
    ''' </summary>
    Private mElementAddDefered As Boolean
    Private mElementChangedDeferred As Boolean
    Private mElementRemoveDeferred As Boolean

    ''' <summary>
    ''' Technical name of the element. Its NameChanged event is handled below and raises a text-only
    ''' redisplay.
    ''' </summary>
    Protected WithEvents pName As QDpName = New QDpName(CType(Me, IQDNamedObject))
    ''' <summary>
    ''' Separate map name that is used only while the element is not reusable; reusable elements
    ''' expose Name as their MapName.
    ''' </summary>
    Private mMapName As QDpName = New QDpName(CType(Me, IQDNamedObject), "MapName")
    Protected ReadOnly mAssociatedInfoProviders As New QDcInfoProvider("QDbElement-AssociatedInfoProviders")
    ''' <summary>
    ''' Set by FromTable for ELTDIR when both DEFAULTTEXT and TXTLG are empty. The final load pass
    ''' then resets Text to its default value.
    ''' </summary>
    Protected mClearDefaultFlag As Boolean = False
    ''' <summary>
    ''' When True, UsingRefreshGet parses the resolved text for variables, so that variables named
    ''' in the text are kept in Using automatically.
    ''' </summary>
    Protected pParseTextForVariables As Boolean = False

    ''' <summary>
    ''' Text property. Its ValueChanged event runs TextChangedHandler, which can trigger a
    ''' UsingRefresh.
    ''' </summary>
    Protected WithEvents pText As QDpTextStructureMember = New QDpTextStructureMember(CType(Me, IQDNamedObject), "Text")

    ' Presentation properties.
    Protected WithEvents mScalingFactor As QDpScalingFactor = New QDpScalingFactor(CType(Me, IQDNamedObject))
    Protected mDecimalPlaces As QDpDecimalPlaces = New QDpDecimalPlaces(CType(Me, IQDNamedObject))
    Protected mHighlight As QDpBoolean = New QDpHighlight(CType(Me, IQDNamedObject), "Highlight")
    Protected mSignInversion As QDpBooleanNewDefault = New QDpSignInversion(CType(Me, IQDNamedObject), "SignInversion")
    Protected mFormulaCollision As QDpFormulaCollision = New QDpFormulaCollision(CType(Me, IQDCollectionEntry))
    Protected mHidden As QDpHidden = New QDpHidden(CType(Me, IQDNamedObject))
    Protected mTargetCurrency As QDpNamedObject = New QDpNamedObject(Me, "TargetCurrency")
    ''' <summary>
    ''' The conversion type gets the target currency object, so both are wired to the same instance
    ''' that FromTable and ToTable for ELTPROP read and write.
    ''' </summary>
    Protected mConversionTypeCurrency As QDpTranslationTypeCurrency = New QDpTranslationTypeCurrency(CType(Me, IQDNamedObject), mTargetCurrency)
    Protected mTargetUnit As QDpNamedObject = New QDpNamedObject(Me, "TargetUnit")
    Protected mConversionTypeUnit As QDpTranslationTypeUnit = New QDpTranslationTypeUnit(CType(Me, IQDNamedObject), mTargetUnit)
    Protected mLocalAggregationOnResult As QDpLocalAggregationOnResult = New QDpLocalAggregationOnResult(CType(Me, IQDNamedObject))
    Protected mLocalAggregationCumulated As QDpLocalAggregationCumulated = New QDpLocalAggregationCumulated(CType(Me, IQDNamedObject), "LocalAggregationCumulated")
    Protected mLocalAggregationWithSubResults As QDpBoolean = New QDpBoolean(Me, "LocalAggregationWithSubResults")
    ''' <summary>
    ''' Built from the cumulated and with-subresults properties created just above, so those two
    ''' fields must be initialized first; field initializers run in declaration order.
    ''' </summary>
    Protected mLocalAggregationOnItems As QDpLocalAggregationOnItems = New QDpLocalAggregationOnItems(CType(Me, IQDNamedObject), CType(mLocalAggregationCumulated, QDpBoolean), mLocalAggregationWithSubResults)
    Protected mLocalAggregationAxis As QDpLocalAggregationAxis = New QDpLocalAggregationAxis(CType(Me, IQDNamedObject))
    Protected mAggregationReference As QDpAggregationReference = New QDpAggregationReference(CType(Me, IQDNamedObject))
    ''' <summary>
    ''' Receives the aggregation reference created on the previous line, so the reference must be
    ''' declared before it.
    ''' </summary>
    Protected mAggregationException As QDpAggregationException = New QDpAggregationException(CType(Me, IQDNamedObject), mAggregationReference)
    Protected mAggregationCallLate As QDpAggregationCallLate = New QDpAggregationCallLate(CType(Me, IQDNamedObject))
    Protected WithEvents pInputMode As QDpInputMode = New QDpInputMode(CType(Me, IQDNamedObject))
    ''' <summary>
    ''' Exposed through _UID, which copies the current Uid into it on every read.
    ''' </summary>
    Protected mUID As QDpString = New QDpString(Me, "_UID")
    Protected mDrillState As QDpDrillstate = New QDpDrillstate(CType(Me, IQDNamedObject))
    Protected mDisaggregation As QDpDisaggregation = New QDpDisaggregation(CType(Me, IQDNamedObject))
    Protected mDisaggregationFunction As QDpDisaggregationFunction = New QDpDisaggregationFunction(CType(Me, IQDNamedObject))
    Protected mDisaggregationReference As QDpStructureMember = New QDpStructureMember(CType(Me, IQDNamedObject), "DisaggregationReference")
    ''' <summary>
    ''' Switch value. Changes are handled by SwitchValueChangedHandler, which copies the value to
    ''' the dependent elements.
    ''' </summary>
    Private WithEvents mSwitch As QDpString = New QDpString(Me, "Switch")

    ''' <summary>
    ''' All  Elements used by this one.
    ''' </summary>
    Private WithEvents mUsing As QDcUsingList

    ''' <summary>
    ''' Cached info provider. The InfoProvider getter fills it lazily from the first reusable
    ''' ancestor when it is still Nothing.
    ''' </summary>
    Private mInfoProvider As QDbInfoProvider

    ' recursion locks
    Private mChangedLocked As Boolean
    ''' <summary>
    ''' Each lock flag is set for the duration of its matching method. Because an element and its
    ''' partners call each other (UsingAdd and WhereUsedAdd, UsingRemove and WhereUsedRemove) and
    ''' because the Using graph can loop back, a re-entered call returns at once instead of
    ''' recursing without end.
    ''' </summary>
    Private mParentComponentLocked As Boolean
    Private mUsingAddLocked As Boolean
    Private mUsingClearLocked As Boolean
    Private mUsingRemoveLocked As Boolean
    Private mWhereUsedAddLocked As Boolean
    Private mWhereUsedClearLocked As Boolean
    Private mWhereUsedRemoveLocked As Boolean
    Private mCopyListLocked As Boolean
    Private mRemoveInternalLocked As Boolean
    Private mParentLocked As Boolean
    Private mSwitchChangingLocked As Boolean

    ''' <summary>
    ''' Scratch collections reused across UsingRefresh calls and created on first need.
    ''' UsingRefreshGet clears and refills them and UsingRefreshSet consumes them.
    ''' </summary>
    Private mUsingRefreshOld As QDcElement
    Private mUsingRefreshNew As QDcElement
#End Region

#Region "$.QDbElement.Base Overrides"
    ''' <summary>
    ''' Besides the base handlers, drops the backing delegates of the three element events so that
    ''' no subscriber stays attached to a discarded element.
    ''' </summary>
    Protected Overrides Sub RemoveEventHandlers()
        MyBase.RemoveEventHandlers()
        ElementAddEvent = Nothing
        ElementRemoveEvent = Nothing
        ElementChangedEvent = Nothing
    End Sub
#End Region

#Region "$.QDbElement.Local Modelonly Variables.Methods"
    ''' <summary>
    ''' Resets the deferred-event flags. It runs on BeginInit and again at the end of
    ''' AfterInitializePrepareEvents, so a flag from one initialization cycle cannot replay in the
    ''' next.
    ''' </summary>
    Protected Overridable Sub BeforeInitializePrepareEvents()
        mElementAddDefered = False
        mElementRemoveDeferred = False
        mElementChangedDeferred = False
    End Sub

    ''' <summary>
    ''' Called from EndInit after mInitializing has been cleared, so OnElementChanged below raises
    ''' the event instead of deferring it again. Replay order is add, remove, changed, and each
    ''' event fires at most once however many were held back.
    ''' </summary>
    Protected Overridable Sub AfterInitializePrepareEvents()
        If mElementAddDefered Then
            OnElementAdd(New QDaElementEventArgs(Me))
        End If
        If mElementRemoveDeferred Then
            OnElementRemove(New QDaElementEventArgs(Me))
        End If
        If mElementChangedDeferred Then
            ' AllChanged is used because the details of the individual suppressed changes were not
            ' kept.
            OnElementChanged(QDaChangeDetailEventArgs.AllChanged)
        End If
        BeforeInitializePrepareEvents()
    End Sub
#End Region

#Region "$.QDbElement.Model Events"

    ''' <summary>
    ''' A new Element/CollectionEntry was added to the collection
    ''' </summary>
    Public Event ElementAdd(ByVal iSender As Object, ByVal iEventArgs As QDaElementEventArgs)

    ''' <summary>
    ''' Raised by UsingAdd with the newly used element as argument. Unlike ElementChanged it is not
    ''' held back during initialization.
    ''' </summary>
    Public Overridable Sub OnElementAdd(ByVal iEventArgs As QDaElementEventArgs)
        RaiseEvent ElementAdd(Me, iEventArgs)
    End Sub

    ''' <summary>
    ''' An  Element/CollectionEntry was removed from the collection
    ''' </summary>
    Public Event ElementRemove(ByVal Sender As Object, ByVal iEventArgs As QDaElementEventArgs)

    ''' <summary>
    ''' Raised by UsingRemove with the element that was dropped from Using.
    ''' </summary>
    Public Overridable Sub OnElementRemove(ByVal iEventArgs As QDaElementEventArgs)
        RaiseEvent ElementRemove(Me, iEventArgs)
    End Sub

    ' RedisplayNecessary of the Element/Collection has changed
    Private Event ElementChanged As IQDNamedObject.RedisplayNecessaryEventHandler Implements IQDNamedObject.RedisplayNecessary

    ' use this to raise inside PropertyChanged Events
    Protected Overridable Sub OnElementChanged(ByVal iEventArgs As QDaChangeDetailEventArgs)
        ' The base redisplay notification always goes out. Only the IQDNamedObject
        ' RedisplayNecessary event is held back during initialization, and in that case the
        ' deferred flag makes EndInit raise it once with AllChanged.
        MyBase.OnRedisplayNecessary(iEventArgs)
        If Not Initializing Then
            RaiseEvent ElementChanged(Me, iEventArgs)
        Else
            mElementChangedDeferred = True
        End If
    End Sub

    ''' <summary>
    ''' Save raises this with True before talking to the server and with False after the round trip,
    ''' including the failure paths inside the granted branch.
    ''' </summary>
    Public Event ServerAccess(ByVal iSender As Object, ByVal iEventArgs As QDaServerAccessEventArgs)

    Protected Overridable Sub OnServerAccess(ByVal iEventArgs As QDaServerAccessEventArgs)
        RaiseEvent ServerAccess(Me, iEventArgs)
    End Sub

    ''' <summary>
    ''' Raised by Reload after the component has been fetched again from the server.
    ''' </summary>
    Public Event Reloaded(ByVal iSender As Object, ByVal iEventArgs As QDaEventArgs)

    Public Overridable Sub OnReloaded(ByVal iEventArgs As QDaEventArgs)
        RaiseEvent Reloaded(Me, iEventArgs)
    End Sub

#End Region

#Region "$.QDbElement.Element Variables/Properties"

    ''' <summary>
    ''' Overridable indirection over the shared counter, so a derived type can redirect which
    ''' counter GetElementNumber advances.
    ''' </summary>
    Protected Overridable Property psElementNumber() As Integer
        Get
            Return sElementNumber
        End Get
        Set(ByVal Value As Integer)
            sElementNumber = Value
        End Set
    End Property

    ''' <summary>
    ''' Restarts phantom numbering for all elements. FromTables also zeroes the counter before
    ''' loading and then raises it to the highest number found.
    ''' </summary>
    Public Shared Sub ResetElementNumber()
        sElementNumber = 0
    End Sub

    ''' <summary>
    ''' Get the Phantom Name of this Element. The phantomname is an index, which is given for the Element for the
    ''' exclusive use in this query (for Phantomnames).
    ''' </summary>
    ''' <remarks>
    ''' When the phantom name is provided, the number will be added to the last index used during this runtime
    ''' of the query.
    ''' </remarks>
    Public Function GetElementNumber(Optional ByVal iForceNew As Boolean = False) As String
        ' Hands out a number once and keeps it. Example: shared counter 4 and this element at 0,
        ' so the counter becomes 5 and "5" is returned; a second call returns "5" again, while
        ' iForceNew advances the counter and returns "6".
        If (mElementNumber = 0) OrElse iForceNew Then
            psElementNumber += 1
            mElementNumber = psElementNumber
        End If
        Return mElementNumber.ToString()
    End Function

    ''' <summary>
    ''' Backing store for mChanged. It holds only this element's own flag; the public Changed getter
    ''' adds the children and messages.
    ''' </summary>
    Private gChanged As Boolean
    ''' <summary>
    ''' Flag signaling that this Element is changed (not saved!)
    ''' </summary>
    Private Property mChanged() As Boolean
        Get
            Return gChanged
        End Get
        Set(ByVal Value As Boolean)
            gChanged = Value
        End Set
    End Property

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

    Public Overridable ReadOnly Property SignInversion() As QDpBooleanNewDefault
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

    ''' <summary>
    ''' Constant default values used at this level; the Overridable ones can be replaced by derived
    ''' types.
    ''' </summary>
    Public Overridable ReadOnly Property HiddenDefault() As String
        Get
            Return ""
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

    ''' <summary>
    ''' Default for late aggregation, True at this level and overridable.
    ''' </summary>
    Public Overridable ReadOnly Property AggregationCallLateDefault() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property InputMode() As QDpInputMode
        Get
            Return pInputMode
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

    Public ReadOnly Property _UID() As QDpString
        Get
            ' The property object is refreshed from Uid on every read, so it reflects a UID that
            ' was replaced later, for example by SavePostProcess after a save.
            mUID.Value = Uid
            Return mUID
        End Get
    End Property

    Public Overridable ReadOnly Property DrillState() As QDpDrillstate
        Get
            Return mDrillState
        End Get
    End Property

    Public Overridable ReadOnly Property Disaggregation() As QDpDisaggregation
        Get
            Return mDisaggregation
        End Get
    End Property

    Public Overridable ReadOnly Property DisaggregationFunction() As QDpDisaggregationFunction
        Get
            Return mDisaggregationFunction
        End Get
    End Property

    Public Overridable ReadOnly Property DisaggregationReference() As QDpStructureMember
        Get
            Return mDisaggregationReference
        End Get
    End Property

#Region "$.QDbElement.Element Variables/Properties.Methods.allow states"
    ''' <summary>
    ''' Element was loaded with inconsistencies, i.e. component version or elementary tables were missing.
    ''' </summary>
    Public Overridable ReadOnly Property IsInconsistent() As Boolean
        Get
            ' Compares the loaded flags with the required ones. Example: required A or B and
            ' loaded only A gives (A And (A Or B)) = A, which differs from A Or B, so the element
            ' reports inconsistent.
            Return (pLoadedTables And pRequiredTables) <> pRequiredTables
        End Get
    End Property

    ''' <summary>
    ''' Am I allowed to change the Element 'Access' states:
    ''' - Reusable Elements: according to component authorization
    ''' - BICS Elements (not reusable): according to their owner (Query/Formulasheet/Cell/...)
    ''' </summary>
    Public Overridable ReadOnly Property IsChangeGranted() As Boolean
        Get
            ' Granted means the level obtained so far (AccessAchieved), which can be lower than
            ' what is allowed; IsChangeAllowed checks permission instead.
            Return AccessAchieved() >= QDeAccess.Edit
        End Get
    End Property

    ''' <summary>
    ''' Am I allowed to display this  Element.
    ''' </summary>
    Public Overridable ReadOnly Property IsDisplayGranted() As Boolean
        Get
            ' Same comparison as IsChangeGranted but against Display, so an element whose obtained
            ' level is None is not shown.
            Return AccessAchieved() >= QDeAccess.Display
        End Get
    End Property

    ''' <summary>
    ''' Am I allowed to display this  Element.
    ''' </summary>
    Public Overridable ReadOnly Property IsDisplayAllowed() As Boolean
        Get
            ' When no rights are set, GrantAccess fills in all four, so an element without access
            ' data counts as fully permitted. The If returns 0 (False) only for a reusable element
            ' lacking the Display bit; a non-reusable element short-circuits to 1 and is always
            ' allowed.
            If pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Display)
            End If
            Return CBool(If(Reusable AndAlso ((pAccessAllowed And QDeAccess.Display) <> QDeAccess.Display), 0, 1))
        End Get
    End Property

    ''' <summary>
    ''' Am I allowed to use this Element (e.g. Structuremember or Struktur members?.
    ''' </summary>
    Public Overridable ReadOnly Property IsUseAllowed() As Boolean
        Get
            ' Use requires Display as well as the Use bit. Together with the next two properties
            ' this forms a chain: change requires use and delete requires change, so one missing
            ' lower right denies every higher one for a reusable element.
            If pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Use)
            End If
            Return CBool(If(Reusable AndAlso ((Not IsDisplayAllowed) OrElse ((pAccessAllowed And QDeAccess.Use) <> QDeAccess.Use)), 0, 1))
        End Get
    End Property

    ''' <summary>
    ''' Am I allowed to change this Element.
    ''' </summary>
    Public Overridable ReadOnly Property IsChangeAllowed() As Boolean
        Get
            ' Example: a reusable element with Display and Edit but no Use gets False here,
            ' because IsUseAllowed fails first.
            If pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Edit)
            End If
            Return CBool(If(Reusable AndAlso ((Not IsUseAllowed) OrElse ((pAccessAllowed And QDeAccess.Edit) <> QDeAccess.Edit)), 0, 1))
        End Get
    End Property

    ''' <summary>
    ''' Last link of the permission chain; for non-reusable elements it returns True like the
    ''' others.
    ''' </summary>
    Public Overridable ReadOnly Property IsDeleteAllowed() As Boolean
        Get
            If pAccessAllowed = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Delete)
            End If
            Return CBool(If(Reusable AndAlso ((Not IsChangeAllowed) OrElse ((pAccessAllowed And QDeAccess.Delete) <> QDeAccess.Delete)), 0, 1))
        End Get
    End Property

    Public ReadOnly Property IsEnqueued() As Boolean
        Get
            ' Non-reusable elements report themselves as enqueued because Enqueue only locks
            ' reusable ones; this lets RequestAccessLevel raise their level without a server call.
            Return If(pIsEnqueued OrElse Not Reusable, True, False)
        End Get
    End Property
#End Region

#Region "$.QDbElement.Element Variables/Properties.Method (readonly)"
    ''' <summary>
    ''' True between BeginInit and EndInit. It holds back ElementChanged events, UsingRefresh and
    ''' the input-mode and switch handlers.
    ''' </summary>
    Public Overridable ReadOnly Property Initializing() As Boolean
        Get
            Return mInitializing
        End Get
    End Property

    Public Overridable ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Is the element empty , i.e. not using anything.
    ''' Especially important for NewCalculated formula and Restricted Keyfigures.
    ''' </summary>
    Public Overridable ReadOnly Property IsInitial() As Boolean
        Get
            ' An element with no entries in Using counts as initial; CommandAllowed uses this to
            ' block saving empty components.
            Return [Using].Count = 0
        End Get
    End Property

    ''' <summary>
    ''' Is the element new, i.e. it has no server UID yet.
    ''' </summary>
    Public Overridable ReadOnly Property IsNew() As Boolean
        Get
            ' A UID stays virtual from Init until SavePostProcess swaps in the server UID after a
            ' save, so IsNew is True for everything never saved.
            Return QDgGlobal.IsVirtualUid(Uid)
        End Get
    End Property
#End Region

#End Region

#Region "$.QDbElement.Methods"
    ''' <summary>
    ''' Looks only at direct children, but each child's Changed getter calls its own
    ''' ChangedChildGet, so the search reaches all descendants. It returns the first changed child,
    ''' or Nothing.
    ''' </summary>
    Protected Overridable Function ChangedChildGet() As QDbElement
        Dim uChildElement As QDbElement = Nothing

        ' Check, whether one of the Elements in the Element class is changed.
        For Each uSub As QDbElement In [Using]
            If uSub.Changed Then
                uChildElement = uSub
                Exit For
            End If
        Next

        Return uChildElement
    End Function

    ''' <summary>
    ''' Reset the changed status of the query design child Elements.
    ''' </summary>
    Protected Overridable Sub ChangedClear(ByVal iResetRepair As Boolean)
        ' remove changed status from all child Elements.
        For Each uSub As QDbElement In [Using]
            ' Clears each direct child through its Changed setter, which in turn calls the child's
            ' ChangedClear, so the whole Using tree is reset. With iResetRepair the repair state
            ' of each child is reset as well.
            uSub.Changed(iResetRepair) = False
            If iResetRepair Then
                uSub.RepairReset()
            End If
        Next
    End Sub
#End Region

#Region "$.QDbElement.Properties.Changed"
    ''' <summary>
    ''' Am I changed or is one of my child Elements changed.
    ''' </summary>
    Public Property Changed(Optional ByVal iResetRepair As Boolean = False) As Boolean
        Get
            ' Reports True when the own flag is set, when the element has messages, or when any
            ' descendant is changed. Example: an unchanged element whose grandchild is changed
            ' returns True through ChangedChildGet.
            If Not mChanged Then
                If Not HasMessages AndAlso (ChangedChildGet() Is Nothing) Then
                    Return False
                End If
            End If
            Return True
        End Get
        Set(ByVal Value As Boolean)
            ' The lock stops re-entry when a cyclic Using graph leads back here. Setting True also
            ' runs UsingRefresh, when events are allowed, to resync variable references; setting
            ' False clears all children.
            If Not mChangedLocked Then
                mChangedLocked = True   ' lock out recursion
                mChanged = Value
                If Value Then
                    If RaiseUsingEvents Then
                        UsingRefresh()
                    End If
                Else
                    ChangedClear(iResetRepair)
                End If
                mChangedLocked = False  ' release from lock
            End If
        End Set
    End Property
#End Region

#Region "$.QDbElement.Properties.Identification"
    Public Property Uid() As String
        Get
            ' The UID is the Key inherited from the model base; Init writes it through pKey and
            ' the setter goes through Key.
            Return Key
        End Get
        Set(ByVal Value As String)
            Key = Value
        End Set
    End Property

    Public Overridable ReadOnly Property IsPrivate() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Element Type of this Element.
    ''' </summary>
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

    ''' <summary>
    ''' All Elements used by this one.
    ''' </summary>
    Public ReadOnly Property [Using]() As QDcUsingList
        Get
            Return mUsing
        End Get
    End Property

    ''' <summary>
    ''' All Elements that use this one.
    ''' </summary>
    Public ReadOnly Property WhereUsed() As QDcUsingList
        Get
            Return mWhereUsed
        End Get
    End Property

    ''' <summary>
    ''' Setting True is turned into False unless ReusableAllowed, which is False at this level, so
    ''' only derived types that allow it can become reusable. Save sets Reusable to True temporarily
    ''' and restores the old value if the save fails.
    ''' </summary>
    Public Overridable Property Reusable() As Boolean
        Get
            Return mReusable
        End Get
        Set(ByVal Value As Boolean)
            If Value AndAlso Not ReusableAllowed Then
                Value = False
            End If
            mReusable = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns whether or not this Element is reusable; Elements are not reusable in:
    ''' -> New calculated formulas, thus calculated formula in new calculated formulas, formula variables, ...
    ''' </summary>
    Protected Overridable ReadOnly Property ReusableAllowed() As Boolean
        Get
            ' Base answer is False; derived types that may be saved as components override it.
            Return False
        End Get
    End Property

    Public Overridable Property AreaType() As QDeAreaType
        Get
            Return mAreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            mAreaType = Value
        End Set
    End Property
#End Region

#Region "$.QDbElement.Name, Text and Description.Properties"
    ' Elements are identified by TechnicalName.
    Public Overridable ReadOnly Property Name() As QDpName
        Get
            Return pName
        End Get
    End Property

    Public ReadOnly Property MapName() As QDpName
        Get
            ' Reusable elements map under their technical name, while non-reusable ones keep their
            ' own map-name property loaded from ELTDIR.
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

    Public Overridable ReadOnly Property VersionToSave() As Integer
        Get
            ' Worked values: with no switch the result is 11; with a switch set, Math.Max(11, 120)
            ' gives 120.
            Dim uVersion As Integer = 11
            If uVersion = 0 Then
                uVersion = 15
            End If
            If WithSwitch(False) Then
                uVersion = Math.Max(uVersion, 120)
            End If
            Return uVersion
        End Get
    End Property

    Public Overridable ReadOnly Property VersionMax() As Integer
        Get
            ' FromTable for COMPDIR compares the loaded version with this value; a higher loaded
            ' version limits the allowed access to Display.
            Return 100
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
#End Region

#Region "$.QDbElement.Metadata.Meta infoprovider information"
    ''' <summary>
    ''' First reusable Element that uses this Element.
    ''' </summary>
    Public Overridable Function ParentComponent() As QDbElement
        ' Walks up WhereUsed depth first, and the first reusable ancestor wins. Example: A used by
        ' non-reusable B, which is used by reusable C, returns C. The lock makes a re-entered call
        ' return Nothing, so a cycle in the graph ends the walk.
        Dim uParentComponent As QDbElement = Nothing
        If Not mParentComponentLocked Then
            mParentComponentLocked = True
            For Each uElement As QDbElement In WhereUsed
                If uElement.Reusable Then
                    uParentComponent = uElement
                Else
                    uParentComponent = uElement.ParentComponent()
                End If
                If uParentComponent IsNot Nothing Then
                    Exit For
                End If
            Next
            mParentComponentLocked = False
        End If
        Return uParentComponent
    End Function

    ''' <summary>
    ''' Takes the provider from the nearest reusable ancestor when there is one. Otherwise it falls
    ''' back to the cached field, which may still be Nothing.
    ''' </summary>
    Private Function ParentInfoProvider() As QDbInfoProvider
        ' Get information provider. If the element is changed the information provider is deleted
        ' from the element. Therefore the information provider is determined again from the parent

        Dim uParentElement As QDbElement = ParentComponent()
        If Not uParentElement Is Nothing AndAlso uParentElement IsNot Me Then
            mInfoProvider = uParentElement.InfoProvider
        End If

        Return mInfoProvider
    End Function

    Public Property InfoProvider() As QDbInfoProvider
        Get
            ' If the information provider is not set the first time or has been deleted from the element
            ' then determine the new information provider for the Element
            If mInfoProvider Is Nothing Then
                ' Lazy lookup: as long as nothing is cached, every read asks the parent chain
                ' again, so a provider assigned to an ancestor later is picked up.
                mInfoProvider = ParentInfoProvider()
            End If

            ' Return the information provider of the element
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

    Public ReadOnly Property Switch() As QDpString
        Get
            Return mSwitch
        End Get
    End Property

    Protected ReadOnly Property InputModeDefault() As String
        Get
            ' Constant defaults for input mode, local aggregation and disaggregation.
            Return "N"
        End Get
    End Property

    Public ReadOnly Property LocalAggregationOnResultDefault() As String
        Get
            Return "00"
        End Get
    End Property

    Public ReadOnly Property LocalAggregationCumulatedDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LocalAggregationWithSubResultsDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property LocalAggregationAxisDefault() As String
        Get
            Return "0"
        End Get
    End Property

    Public ReadOnly Property DisaggregationDefault() As String
        Get
            Return "0"
        End Get
    End Property

    Public ReadOnly Property DisaggregationFunctionDefault() As String
        Get
            Return "0000000000000000000000000"
        End Get
    End Property
#End Region

#Region "$.QDbElement.Helper.All.Classes and Tables"

    ''' <summary>
    ''' Gives the element an identity and empty relation lists: an empty UID becomes a fresh virtual
    ''' UID, Using and WhereUsed are created with this element as owner, and the element is
    ''' registered in the global Elements registry. ElementLookup, SavePostProcess, Exchange and the
    ''' disaggregation reference all find elements through that registry. Clone calls it too, so a
    ''' clone gets its own UID and lists.
    ''' </summary>
    Private Sub Init(Optional ByVal iUid As String = "")
        Dim uUid As String = iUid
        If uUid = "" Then
            uUid = QDgGlobal.NewVirtualUid()
        End If
        pKey = uUid
        mUsing = New QDcUsingList(Me, False, "Using")
        mWhereUsed = New QDcUsingList(Me, True, "WhereUsed")
        Name.Value = ""
        QDgGlobal.Elements.Add(Me, False)
    End Sub

    Public Sub New()
        Init("")
    End Sub

    Public Sub New(ByVal iUid As String)
        Init(iUid)
    End Sub

    ''' <summary>
    ''' Factory keyed on the ELTDIR type. Formulas and selections receive the full table set and the
    ''' init flag, while the other types get only the UID. An unknown type is reported through
    ''' Log.Trace.Fail. The disposing flags are cleared and Uid is set from ELTUID before the
    ''' element is returned.
    ''' </summary>
    Private Shared Function Create(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iTables As Hashtable, ByVal iWithInit As Boolean) As QDbElement
        Dim uElement As QDbElement = Nothing
        Dim uElementType As QDeElementType = QDgEnum.ToElementType(isEltDir.DEFTP)
        Select Case uElementType
            Case QDeElementType.Query
                uElement = QDbQuery.Create(isEltDir.ELTUID, iWithInit)
            Case QDeElementType.Attribute
                uElement = QDbAttribute.Create(isEltDir.ELTUID, iWithInit)
            Case QDeElementType.CalculatedKeyfigure
                uElement = QDbCalculatedKeyfigure.Create(isEltDir.ELTUID)
            Case QDeElementType.Cell
                uElement = QDbCellReference.Create(isEltDir.ELTUID)
            Case QDeElementType.Formula
                uElement = QDbFormula.Create(isEltDir, iTables, iWithInit)
            Case QDeElementType.Selection
                uElement = QDbSelection.Create(isEltDir, iTables, iWithInit)
            Case QDeElementType.Structure
                uElement = QDbStructure.Create(isEltDir.ELTUID)
            Case QDeElementType.Variable
                uElement = QDbVariable.Create(isEltDir.ELTUID)
            Case QDeElementType.Filter
                uElement = QDbFilter.Create(isEltDir.ELTUID)
            Case QDeElementType.FlatMode
            Case QDeElementType.Sheet
                uElement = QDbSheet.Create(isEltDir.ELTUID)
            Case Else
                Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod() & "- Unknown Element-Type: " & uElementType.ToString(), "")
        End Select
        Log.Trace.Assert(Not uElement Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- Element not found")
        uElement.pIsDisposing = False
        uElement.pIsDisposed = False
        uElement.Uid = isEltDir.ELTUID
        Return uElement
    End Function

    ''' <summary>
    ''' Builds three lookup tables and stores them in iTables under the QDeTableName keys for later
    ''' passes. Each ELTUID must be unique and the keys must not be in iTables yet, because
    ''' Hashtable.Add throws ArgumentException on a duplicate key.
    ''' </summary>
    Private Shared Sub HashIndexCreate(ByVal iTables As Hashtable)

        QDgDebug.WriteTime("Creating EltDirHash")

        Dim uHashedEltDir As New Hashtable
        Dim uEltDir As RSZ_X_ELTDIR
        Dim uEltSelect As RSZ_X_SELECT
        For Each uEltDir In CType(iTables.Item(IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR), RSZ_X_ELTDIRTable)
            uHashedEltDir.Add(uEltDir.ELTUID, uEltDir)
        Next
        iTables.Add(QDeTableName.HashedEltDir, uHashedEltDir)
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("Creating SelectHash")
        Dim uSelect As RSZ_X_SELECTTable = CType(iTables.Item(IRZX0.QueryTableName.Cast_RSZ_X_SELECT), RSZ_X_SELECTTable)
        Dim uHashedSelect As New Hashtable
        For Each uEltSelect In uSelect
            ' Keeps only SELECT rows whose SORT value is 1, or whose IOBJNM is "1KYFNM", keyed by
            ' ELTUID followed by IOBJNM. Val reads the leading number, so "0001" counts as 1.
            If Val(uEltSelect.SORT) = 1 OrElse uEltSelect.IOBJNM = "1KYFNM" Then
                uHashedSelect.Add(uEltSelect.ELTUID & uEltSelect.IOBJNM, uEltSelect)
            End If
        Next
        iTables.Add(QDeTableName.HashedSelect, uHashedSelect)
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("Creating EltXRefHash")
        Dim uEltXRef As RSZ_X_ELTXREFTable = CType(iTables.Item(IRZX0.QueryTableName.Cast_RSZ_X_ELTXREF), RSZ_X_ELTXREFTable)
        Dim uHashedEltXRef As New Hashtable
        Dim uEltUid As String
        For Each uEltXRefLine As RSZ_X_ELTXREF In uEltXRef
            uEltUid = uEltXRefLine.TELTUID
            ' The source row's type decides the marker key placed for the target UID. Structures
            ' use the plain UID, formulas append "F", and selections append "R" only when the
            ' target has a "1KYFNM" SELECT row. The stored values are Nothing, so only the
            ' presence of a key carries information.
            uEltDir = CType(uHashedEltDir.Item(uEltXRefLine.SELTUID), RSZ_X_ELTDIR)
            Select Case QDgEnum.ToElementType(uEltDir.DEFTP)
                Case QDeElementType.Structure
                    uHashedEltXRef.Item(uEltUid) = Nothing
                Case QDeElementType.Formula
                    uHashedEltXRef.Item(uEltUid & "F") = Nothing
                Case QDeElementType.Selection
                    uEltSelect = CType(uHashedSelect.Item(uEltUid & "1KYFNM"), RSZ_X_SELECT)    ' Restricted Keyfigure
                    If uEltSelect IsNot Nothing Then
                        uHashedEltXRef.Item(uEltUid & "R") = Nothing
                    End If
            End Select
        Next
        iTables.Add(QDeTableName.HashedEltXRef, uHashedEltXRef)
        QDgDebug.WriteTime()
    End Sub

    ''' <summary>
    ''' First phase of loading: instantiates an element for every ELTDIR row and every ELTATTR row,
    ''' then lets FromTables fill them all. Redisplay stays blocked for the whole run. The caller's
    ''' iElements are merged into the lookup set so references to existing elements resolve, but
    ''' only the newly created elements are returned.
    ''' </summary>
    Protected Shared Function CreateElements(ByVal iTables As Hashtable, Optional ByVal iElements As QDcElement = Nothing) As QDcElement
        Dim uElement As QDbElement
        Dim uElements As New QDcElement("QDbElement::CreateElements")
        Dim uEltAttr As RSZ_X_ELTATTR
        Dim uEltDir As RSZ_X_ELTDIR
        Dim uEltAttrTable As RSZ_X_ELTATTRTable
        Dim uEltDirTable As RSZ_X_ELTDIRTable
        Dim uAllElements As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- ToTableElements")

        QDbViewManager.RedisplayBlock()
        QDgDebug.WriteTime("Instancing all elements")
        HashIndexCreate(iTables)
        uEltDirTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR), RSZ_X_ELTDIRTable)
        For Each uEltDir In uEltDirTable
            uElement = Create(uEltDir, iTables, True)
            ' The loaded-table flags start from zero here and each FromTable pass adds its flag,
            ' which is what IsInconsistent later checks.
            uElement.pLoadedTables = CType(0, IRZX0.QueryTableName)
            uElement.RepairReset()
            uElements.Add(uElement, False)
        Next
        uEltAttrTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTATTR), RSZ_X_ELTATTRTable)
        For Each uEltAttr In uEltAttrTable
            ' An attribute row without a UID gets a virtual one written back into the row, so the
            ' later ELTATTR pass in FromTables finds the element under the same UID.
            If uEltAttr.ATTRUID = "" Then
                uEltAttr.ATTRUID = QDgGlobal.NewVirtualUid()
            End If
            uElement = QDbAttribute.Create(uEltAttr.ATTRUID, True)
            uElements.Add(uElement, True)
        Next
        uAllElements.AddRange(uElements, True)
        If iElements IsNot Nothing Then
            uAllElements.AddRange(iElements, True)
        End If
        FromTables(iTables, uAllElements)
        QDgDebug.WriteTime()
        QDbViewManager.RedisplayUnblock()
        Return uElements
    End Function

    ''' <summary>
    ''' Returns False for a missing element. When the type does not match, error message 978 is
    ''' posted with the loaded element's name and the two object descriptions, and False is returned
    ''' as well.
    ''' </summary>
    Public Shared Function LoadCheck(ByVal iLoadedElement As QDbElement, ByVal iRequestedTypeEmpty As QDbElement) As Boolean
        If iLoadedElement Is Nothing Then
            Return False
        End If
        If Not QDgGlobal.TypeChecks.IsType(iLoadedElement, iRequestedTypeEmpty.GetType(), False) Then
            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 978, "R9E", iLoadedElement.Name.Value, iRequestedTypeEmpty.Description(QDeDescriptionType.ObjectName), iLoadedElement.Description(QDeDescriptionType.ObjectName), "", False)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fetches one component from the server by name, component UID or generated ID, then builds it
    ''' and its dependencies through FromTables and returns the element whose UID the server
    ''' reported. An RFC exception is turned into the RfcErrorCall return code so that
    ''' GetServerError handles both failure paths the same way.
    ''' </summary>
    Friend Shared Function Load(ByVal iElementType As QDeElementType, Optional ByVal iName As String = "", Optional ByVal iCompUid As String = "", Optional ByVal iGenUniId As String = "") As QDbElement
        Dim uException As SAP.Connector.RfcException
        Dim uLocked As Boolean
        Dim uCompUid As String
        Dim uElement As QDbElement
        Dim uFrontendVersion As String
        Dim uSubrc As Integer
        Dim uTables As Hashtable = Nothing
        uCompUid = ""
        uElement = Nothing
        uFrontendVersion = ""
        uFrontendVersion = QDgCapabilities.FrontendVersion.Max
        QDgDebug.WriteTime("FunctionModule ComponentGet")
        uException = Nothing
        Try
            CommunicationFactory.RZX0.rszxComponentGet(iName, iCompUid, iGenUniId, False, QDgEnum.ToAbap(iElementType), Nothing, Nothing, Nothing, uCompUid, uLocked, uTables, uSubrc, uFrontendVersion)
        Catch ex As SAP.Connector.RfcException
            uException = ex
            uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
        End Try
        If QDbMessageManager.GetServerError(uSubrc, uException, 2, "") Then
            QDgDebug.WriteTime()
            If QDgDebug.IsAutomaticTest Then
                QDgDebug.TablesToXML("LoadedFiles", uTables)
            End If
            ' The Changed flag is cleared because a freshly loaded component is the baseline for
            ' later edits.
            uElement = FromTables(uTables, uCompUid, Nothing)
            If uElement IsNot Nothing Then
                uElement.Changed(False) = False
            End If
        End If
        Return uElement
    End Function

    ''' <summary>
    ''' Fetches all components of one type for an info provider. Requests for restricted keyfigures
    ''' are sent as Selection. On an error QDcElement.Empty is returned; otherwise every element
    ''' created from the answer.
    ''' </summary>
    Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider, ByVal iElementType As QDeElementType) As QDcElement
        Dim uException As SAP.Connector.RfcException
        Dim uLocked As Boolean
        Dim uElements As QDcElement
        Dim uSubrc As Integer
        Dim uTables As Hashtable = Nothing
        uElements = QDcElement.Empty
        QDgDebug.WriteTime("FunctionModule ComponentGet")
        If iElementType = QDeElementType.RestrictedKeyfigure Then
            iElementType = QDeElementType.Selection
        End If
        uException = Nothing
        Try
            Dim uCompUid As String = Nothing
            CommunicationFactory.RZX0.rszxComponentGet(Nothing, Nothing, Nothing, True, QDgEnum.ToAbap(iElementType), iInfoProvider.Name.Value, Nothing, Nothing, uCompUid, uLocked, uTables, uSubrc, "")
        Catch ex As SAP.Connector.RfcException
            uException = ex
            uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
        End Try
        If QDbMessageManager.GetServerError(uSubrc, uException, 1, "") Then
            QDgDebug.WriteTime()
            uElements = CreateElements(uTables, Nothing)
        End If
        Return uElements
    End Function

    ''' <summary>
    ''' One-entry cache for the load passes: when the row belongs to the same UID as the previous
    ''' row, the element already in cElement is reused and the registry lookup is skipped. cElement
    ''' is ByRef, so the caller's variable carries the cache between calls.
    ''' </summary>
    Protected Shared Sub ElementLookup(ByVal iNewUid As String, ByRef cElement As QDbElement, ByVal iElements As QDcElement)
        If cElement Is Nothing OrElse iNewUid <> cElement.Uid Then
            cElement = iElements(iNewUid)
        End If
    End Sub

    ''' <summary>
    ''' Builds all elements from the tables, picks the one with iCompUid and disposes only the
    ''' temporary collection that held them.
    ''' </summary>
    Protected Shared Function FromTables(ByVal iTables As Hashtable, ByVal iCompUid As String, Optional ByVal iElements As QDcElement = Nothing) As QDbElement
        Dim uElement As QDbElement
        Dim uElements As QDcElement = CreateElements(iTables, iElements)
        uElement = uElements(iCompUid)
        uElements.Dispose()
        Return uElement
    End Function

    ''' <summary>
    ''' Fills elements that already exist from the tables, in a fixed order of passes. Each pass
    ''' looks its element up by the row's UID and calls the matching FromTable overload. Later
    ''' passes rely on earlier ones: names, versions and providers first, then selections, ranges
    ''' and calculations, then references, positions and finally EndInit.
    ''' </summary>
    Private Shared Sub FromTables(ByVal iTables As Hashtable, ByVal iElements As QDcElement)
        Dim uElement As QDbElement
        Dim uHierarchyMeta As QDbHierarchyMeta
        Dim uQuery As QDbQuery
        Dim uCalc As RSZ_X_CALC
        Dim uCel As RSZ_X_CEL
        Dim uCompDir As RSZ_X_COMPDIR
        Dim uCompIc As RSZ_X_COMPIC
        Dim uEltAttr As RSZ_X_ELTATTR
        Dim uEltDir As RSZ_X_ELTDIR
        Dim uEltPrio As RSZ_X_ELTPRIO
        Dim uEltPrio2 As RSZ_X_ELTPRIO_2
        Dim uEltProp As RSZ_X_ELTPROP
        Dim uEltXRef As RSZ_X_ELTXREF
        Dim uSheet As QDbSheet
        Dim uHierInfo As RSZ_X_HIER_INFO
        Dim uRange As RSZ_X_RANGE
        Dim uSelect As RSZ_X_SELECT
        Dim uVar As RSZ_X_VAR
        Dim uCalcTable As RSZ_X_CALCTable
        Dim uCelTable As RSZ_X_CELTable
        Dim uCompDirTable As RSZ_X_COMPDIRTable
        Dim uCompIcTable As RSZ_X_COMPICTable
        Dim uEltAttrTable As RSZ_X_ELTATTRTable
        Dim uEltDirTable As RSZ_X_ELTDIRTable
        Dim uEltPrioTable As RSZ_X_ELTPRIOTable
        Dim uEltPrio2Table As RSZ_X_ELTPRIO_2Table
        Dim uEltPropTable As RSZ_X_ELTPROPTable
        Dim uEltXRefTable As RSZ_X_ELTXREFTable
        Dim uHierInfoTable As RSZ_X_HIER_INFOTable
        Dim uRangeTable As RSZ_X_RANGETable
        Dim uSelectTable As RSZ_X_SELECTTable
        Dim uStrMemChildTable As RSZ_X_ELTXREFTable
        Dim uStrMemPrioTable As RSZ_X_ELTPRIOTable
        Dim uVarTable As RSZ_X_VARTable
        Dim uWhereUsedTable As RSZ_X_ELTXREFTable = Nothing
        uStrMemChildTable = Nothing
        uStrMemPrioTable = Nothing
        uElement = Nothing
        uSheet = Nothing
        uQuery = Nothing
        uEltDirTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR), RSZ_X_ELTDIRTable)
        uEltXRefTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTXREF), RSZ_X_ELTXREFTable)
        uEltPropTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTPROP), RSZ_X_ELTPROPTable)
        uEltPrioTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO), RSZ_X_ELTPRIOTable)
        uEltPrio2Table = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO_2), RSZ_X_ELTPRIO_2Table)
        uEltAttrTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTATTR), RSZ_X_ELTATTRTable)
        uCompDirTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_COMPDIR), RSZ_X_COMPDIRTable)
        uCompIcTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_COMPIC), RSZ_X_COMPICTable)
        uSelectTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_SELECT), RSZ_X_SELECTTable)
        uRangeTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_RANGE), RSZ_X_RANGETable)
        uCalcTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_CALC), RSZ_X_CALCTable)
        uCelTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_CEL), RSZ_X_CELTable)
        uVarTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_VAR), RSZ_X_VARTable)
        If iTables.Contains(QDeTableName.WhereUsed) Then
            uWhereUsedTable = CType(iTables(QDeTableName.WhereUsed), RSZ_X_ELTXREFTable)
        End If
        If iTables.Contains(QDeTableName.StrMemChildMembers) Then
            uStrMemChildTable = CType(iTables(QDeTableName.StrMemChildMembers), RSZ_X_ELTXREFTable)
        End If
        If iTables.Contains(QDeTableName.StrMemPrio) Then
            uStrMemPrioTable = CType(iTables(QDeTableName.StrMemPrio), RSZ_X_ELTPRIOTable)
        End If
        uHierInfoTable = Nothing
        If iTables.Contains(IRZX0.QueryTableName.Cast_RSZ_X_HIER_INFO) Then
            uHierInfoTable = CType(iTables(IRZX0.QueryTableName.Cast_RSZ_X_HIER_INFO), RSZ_X_HIER_INFOTable)
        End If
        ' Hierarchy metadata is created for each row. The returned object is not kept here.
        If uHierInfoTable IsNot Nothing Then
            For Each uHierInfo In uHierInfoTable
                uHierarchyMeta = QDbHierarchyMeta.Create(uHierInfo)
            Next
        End If
        ' The counter is reset so that FromTable for ELTDIR can raise it to the highest phantom
        ' number among the loaded elements.
        sElementNumber = 0
        sElementNumber = 0
        ' Using-refresh events stay off until all cross references and positions are loaded; the
        ' matching allow comes just before the finalize pass.
        RaiseUsingEventsForbid()

        QDgDebug.WriteTime("From EltDir prepare")
        For Each uEltDir In uEltDirTable
            ElementLookup(uEltDir.ELTUID, uElement, iElements)
            ' BeginInit on every element before any other pass means that property changes during
            ' loading are deferred instead of firing redisplays one by one.
            uElement.BeginInit()
            uElement.FromTable(uEltDir, iElements)
            ' The last sheet and the last query seen are remembered; the priority pass and the
            ' cell pass use them.
            If TypeOf uElement Is QDbSheet Then
                uSheet = CType(uElement, QDbSheet)
            ElseIf TypeOf uElement Is QDbQuery Then
                uQuery = CType(uElement, QDbQuery)
            End If
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From CompDir")
        For Each uCompDir In uCompDirTable
            ElementLookup(uCompDir.COMPUID, uElement, iElements)
            uElement.FromTable(uCompDir, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From CompIC")
        For Each uCompIc In uCompIcTable
            ElementLookup(uCompIc.COMPUID, uElement, iElements)
            uElement.FromTable(uCompIc, iElements)
        Next
        QDgDebug.WriteTime()

        ' WhereUsed, child-member and priority undo tables are present only in snapshots written
        ' by ToTables with IsToUndo, so a normal server load skips these passes.
        If uWhereUsedTable IsNot Nothing Then
            For Each uEltXRef In uWhereUsedTable
                ElementLookup(uEltXRef.SELTUID, uElement, iElements)
                uElement.FromUndoTable(uEltXRef, iElements)
            Next
        End If

        If uStrMemChildTable IsNot Nothing Then
            For Each uEltXRef In uStrMemChildTable
                ElementLookup(uEltXRef.SELTUID, uElement, iElements)
                uElement.FromUndoStrMemChildTable(uEltXRef, iElements)
            Next
        End If

        ' Priority rows are applied to the query element, whatever UID each row carries.
        If uQuery IsNot Nothing Then
            uElement = uQuery
            For Each uEltPrio In uEltPrioTable
                uElement.FromTable(uEltPrio, iElements)
            Next
            ' The second priority table is read only when the capability is on and the table was
            ' supplied.
            If QDgCapabilities.IsPropertyPrio_New() AndAlso uEltPrio2Table IsNot Nothing Then
                For Each uEltPrio2 In uEltPrio2Table
                    uElement.FromTable(uEltPrio2, iElements)
                Next
            End If
        End If

        If uStrMemPrioTable IsNot Nothing Then
            For Each uEltPrio In uStrMemPrioTable
                ElementLookup(uEltPrio.ELTUID, uElement, iElements)
                uElement.FromUndoStrMemPrioTable(uEltPrio, iElements)
            Next
        End If

        QDgDebug.WriteTime("From Select")
        ' Sorted by SORT ascending so that each element receives its selection rows in their
        ' stored order.
        uSelectTable.SortBy("SORT", "A")
        For Each uSelect In uSelectTable
            ElementLookup(uSelect.ELTUID, uElement, iElements)
            uElement.FromTable(uSelect, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From Range")
        For Each uRange In uRangeTable
            ElementLookup(uRange.ELTUID, uElement, iElements)
            uElement.FromTable(uRange, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From EltAttr")
        For Each uEltAttr In uEltAttrTable
            ElementLookup(uEltAttr.ATTRUID, uElement, iElements)
            uElement.FromTable(uEltAttr, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From Calc prepare")
        ' Calculation rows are read twice: every element gets FromTableInit for all its rows
        ' before any element receives FromTable, so the second pass can rely on the first having
        ' run for all of them.
        For Each uCalc In uCalcTable
            ElementLookup(uCalc.ELTUID, uElement, iElements)
            uElement.FromTableInit(uCalc, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From Calc")
        For Each uCalc In uCalcTable
            ElementLookup(uCalc.ELTUID, uElement, iElements)
            uElement.FromTable(uCalc, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From Cell")
        For Each uCel In uCelTable
            ElementLookup(uCel.ELTUID, uElement, iElements)
            uElement.FromTable(uCel, iElements)
            ' Each cell element is also handed to the sheet found in the ELTDIR pass.
            If uSheet IsNot Nothing Then
                uSheet.FromTable(uElement, iElements)
            End If
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From Var")
        For Each uVar In uVarTable
            ' Variable rows are keyed by VARUNIID rather than ELTUID.
            ElementLookup(uVar.VARUNIID, uElement, iElements)
            uElement.FromTable(uVar, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From EltXRef")
        ' Each row makes its source element use its target, which also sets the target's WhereUsed
        ' and AreaType.
        For Each uEltXRef In uEltXRefTable
            ElementLookup(uEltXRef.SELTUID, uElement, iElements)
            uElement.FromTable(uEltXRef, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From EltProp")
        For Each uEltProp In uEltPropTable
            ElementLookup(uEltProp.ELTUID, uElement, iElements)
            uElement.FromTable(uEltProp, iElements)
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From EltXRef (sorting)")
        ' After sorting by POSN ascending, each row with a positive position moves its target
        ' within the source's Using list. Positions are stored 1-based, so POSN 1, 2, 3 become
        ' indices 0, 1, 2; rows with POSN 0 keep the order from the reference pass.
        uEltXRefTable.SortBy("POSN", "A")
        For Each uEltXRef In uEltXRefTable
            If CInt(uEltXRef.POSN) > 0 Then
                ElementLookup(uEltXRef.SELTUID, uElement, iElements)
                uElement.FromTablePosn(uEltXRef, iElements)
            End If
        Next
        QDgDebug.WriteTime()

        QDgDebug.WriteTime("From EltXRef (flat sorting)")
        ' Same idea for FLAT_POSN, which is handed to FromTableFlatPosn only for rows with a
        ' positive value.
        uEltXRefTable.SortBy("FLAT_POSN", "A")
        For Each uEltXRef In uEltXRefTable
            If CInt(uEltXRef.FLAT_POSN) > 0 Then
                ElementLookup(uEltXRef.SELTUID, uElement, iElements)
                uElement.FromTableFlatPosn(uEltXRef, iElements)
            End If
        Next
        QDgDebug.WriteTime()

        ' Events are allowed again before the finalize pass, so the UsingRefresh run by EndInit is
        ' not blocked.
        RaiseUsingEventsAllow()

        QDgDebug.WriteTime("From EltDir finalize")
        For Each uEltDir In uEltDirTable
            ElementLookup(uEltDir.ELTUID, uElement, iElements)
            ' Finalize each element: sort child members, finish repair, restore the default text
            ' when the loaded text was empty, run EndInit to replay deferred events and refresh
            ' variable references, and clear Changed so the loaded state becomes the baseline.
            uElement.FromTableChildMembersSort()
            uElement.RepairFinish()
            If uElement.mClearDefaultFlag Then
                uElement.Text.Value = uElement.Text.ValueDefault()
            End If
            uElement.EndInit()
            uElement.Changed(False) = False
        Next
        QDgDebug.WriteTime()
    End Sub

    Protected Overridable Sub FromTableChildMembersSort()
    End Sub

    ''' <summary>
    ''' Converts the stored 1-based POSN into a Using index; Math.Max keeps the index at 0 or above.
    ''' </summary>
    Friend Overridable Sub FromTablePosn(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim uPosition As Integer
        Dim uElement As QDbElement = Nothing
        uPosition = CInt(isEltXRef.POSN)
        If uPosition > 0 Then
            ElementLookup(isEltXRef.TELTUID, uElement, iElements)
            UsingIndexOf(uElement) = Math.Max(0, uPosition - 1)
        End If
    End Sub

    Friend Overridable Sub FromTableFlatPosn(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        ' Base implementation of the flat-position hook; the assertion message names the types
        ' meant to handle these rows.
        Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "call this method only on Query (3x) or Sheet (2004s) objects", "")
    End Sub

    ''' <summary>
    ''' Reads the element directory row: text or default-text flag, reusability, map name and
    ''' transport task. A DEFAULTHINTFLAG of Constant restores the phantom number and raises the
    ''' shared counter. Example: loaded hints 3 and 7 leave the counter at 7, so the next new
    ''' element gets "8".
    ''' </summary>
    Friend Overridable Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR
        If isEltDir.DEFAULTTEXT = "X" Then
            CType(Text, QDpString).IsDefault = True
        Else
            Text.Value = isEltDir.TXTLG
            CType(Text, QDpString).IsDefault = False
        End If
        Reusable = QDgEnum.ToBoolean(isEltDir.REUSABLE)
        MapName.AbapValue = isEltDir.MAPNAME
        CorrectionRequest = isEltDir.TRKORR
        If QDgEnum.ToLowHighFlag(isEltDir.DEFAULTHINTFLAG) = QDeLowHighFlag.Constant Then
            mElementNumber = QDgEnum.ToInteger(isEltDir.DEFAULTHINT)
            sElementNumber = Math.Max(sElementNumber, mElementNumber)
        End If
        ' True only when both DEFAULTTEXT and TXTLG are empty; the finalize pass of FromTables
        ' then resets Text to its default.
        mClearDefaultFlag = Not (isEltDir.DEFAULTTEXT <> "" OrElse isEltDir.TXTLG <> "")
        pIsExtended = (isEltDir.DELETED = "E")
    End Sub

    ''' <summary>
    ''' Called on the source element of a reference row. It adds the target to Using, which mirrors
    ''' into the target's WhereUsed, and sets the target's AreaType from LAYTP. When a target
    ''' appears in several rows, the last row processed decides its AreaType.
    ''' </summary>
    Friend Overridable Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTXREF
        Dim uElement As QDbElement = iElements(isEltXRef.TELTUID)
        Log.Trace.Assert(Not uElement Is Nothing, QDgGlobal.DisplayClassAndMethod() & " isWhereUsed.TELTUID not found")
        If uElement IsNot Nothing Then
            UsingAdd(uElement)
            uElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        End If
    End Sub

    ''' <summary>
    ''' Only rows whose LAYTP is WhereUsedInfo are applied. They restore a WhereUsed link together
    ''' with the expanded state that ToUndoTable stored in OPTIONAL.
    ''' </summary>
    Friend Overridable Sub FromUndoTable(ByVal isWhereUsed As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim uElement As QDbElement = iElements(isWhereUsed.TELTUID)
        Log.Debug.Assert(Not uElement Is Nothing, QDgGlobal.DisplayClassAndMethod() & " isWhereUsed.TELTUID not found", "")
        If uElement IsNot Nothing AndAlso QDgEnum.ToAreaType(isWhereUsed.LAYTP) = QDeAreaType.WhereUsedInfo Then
            WhereUsedAdd(uElement)
            Expanded(QDeAreaType.Nil) = QDgEnum.ToBoolean(isWhereUsed.OPTIONAL)
        End If
    End Sub

    Protected Overridable Sub FromUndoStrMemChildTable(ByVal isStrMemChild As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
    End Sub

    ''' <summary>
    ''' Reads the component directory row: technical name, version, timestamp (Nothing becomes ""),
    ''' creation and last-change data, and access. When the loaded version is above VersionMax,
    ''' access is limited to Display; otherwise the server's ACCESS value is taken.
    ''' </summary>
    Protected Overridable Sub FromTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_COMPDIR
        Name.AbapValue = isCompDir.COMPID
        mVersion = QDgEnum.ToInteger(isCompDir.VERSION)
        If isCompDir.TIMESTMP Is Nothing Then
            mTimeStamp = ""
        Else
            mTimeStamp = isCompDir.TIMESTMP
        End If
        Dim uChangeData As QDsChangeData
        uChangeData.Name = isCompDir.OWNER
        uChangeData.Date = QDgEnum.ToDate(isCompDir.CREATEDDAT)
        uChangeData.Time = QDgEnum.ToTime(isCompDir.CREATEDTIM)
        Created = uChangeData
        uChangeData.Name = isCompDir.TSTPNM
        uChangeData.Date = QDgEnum.ToDate(isCompDir.TSTPDAT)
        uChangeData.Time = QDgEnum.ToTime(isCompDir.TSTPTIM)
        LastChanged = uChangeData
        If VersionLoaded > VersionMax Then
            mAccessAllowed = QDeAccess.Display
        Else
            pAccessAllowed = QDgEnum.ToAccess(isCompDir.ACCESS)
        End If
    End Sub

    Protected Overridable Sub FromTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_COMPIC
        ' The info provider is created from the INFOCUBE column.
        InfoProvider = QDbInfoProvider.Create(isCompIc.INFOCUBE, False)
    End Sub

    ''' <summary>
    ''' Copies the stored presentation properties into the property objects. NSUBR is stored
    ''' negated: WithSubResults is Not ToBoolean(NSUBR), and ToTable for ELTPROP writes the inverse
    ''' again.
    ''' </summary>
    Protected Overridable Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTPROP
        mScalingFactor.AbapValue = isEltProp.NUM_SCALE
        mDecimalPlaces.AbapValue = isEltProp.NUM_PREC
        mHighlight.AbapValue = isEltProp.EMPHASIS
        mFormulaCollision.AbapValue = isEltProp.FORMULACOLLSN
        mHidden.AbapValue = isEltProp.HIDDEN
        mSignInversion.AbapValue = isEltProp.SIGNINV
        mConversionTypeCurrency.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isEltProp.CTTNM, CType(QDmMetaBase.MetaTranslationTypeCurrency, QDbCharacteristic))
        mTargetCurrency.Value = QDgGlobal.CreateValue(isEltProp.TCURFLAG, isEltProp.TCUR, CType(QDmMetaBase.MetaCurrency, QDbCharacteristic))
        mConversionTypeUnit.Value = QDgGlobal.CreateValue(QDeLowHighFlag.Value, isEltProp.UOMNM, CType(QDmMetaBase.MetaTranslationTypeUnit, QDbCharacteristic))
        mTargetUnit.Value = QDgGlobal.CreateValue(isEltProp.TUOMFLAG, isEltProp.TUOM, CType(QDmMetaBase.MetaUnit, QDbCharacteristic))
        pInputMode.AbapValue = isEltProp.INPUT_MODE
        mLocalAggregationOnResult.AbapValue = isEltProp.STRMEM_LAGGR
        mLocalAggregationOnItems.AbapValue = isEltProp.STRMEM_PLEVEL
        mLocalAggregationAxis.AbapValue = isEltProp.LAGGR_DIR
        mLocalAggregationCumulated.AbapValue = isEltProp.STRMEM_CUMUL
        mLocalAggregationWithSubResults.Value = Not QDgEnum.ToBoolean(isEltProp.NSUBR)
        If QDgCapabilities.IsDrillState() Then
            ' When DRILLSTATE_EXEC is empty, the older DRILLSTATE column is used instead: "E"
            ' stays "E" and any other value becomes "C".
            If isEltProp.DRILLSTATE_EXEC = "" Then
                If isEltProp.DRILLSTATE = "E" Then
                    mDrillState.AbapValue = "E"
                Else
                    mDrillState.AbapValue = "C"
                End If
            Else
                mDrillState.AbapValue = isEltProp.DRILLSTATE_EXEC
            End If
        End If
        If QDgCapabilities.IsDisaggregation() Then
            mDisaggregation.AbapValue = isEltProp.STRMEM_DIS
            ' STRMEM_DISREF holds either the function value or, when the function reads as THIS or
            ' FOLLOWING, the reference UID, so the same column feeds both properties.
            mDisaggregationFunction.AbapValue = isEltProp.STRMEM_DISREF
            If mDisaggregationFunction.Value = "THIS" OrElse mDisaggregationFunction.Value = "FOLLOWING" Then
                mDisaggregationReference.AbapValue = isEltProp.STRMEM_DISREF
            End If
        End If
        ' An empty SWITCHID leaves the switch untouched, which avoids firing
        ' SwitchValueChangedHandler during load.
        If isEltProp.SWITCHID <> "" Then
            mSwitch.Value = QDgGlobal.Normalize(isEltProp.SWITCHID)
        End If
    End Sub

    ''' <summary>
    ''' At this level the SELECT, RANGE, ELTATTR, CALC, CEL, VAR and priority overloads only record
    ''' that the table was seen, which feeds IsInconsistent; derived types override them to read the
    ''' row.
    ''' </summary>
    Protected Overridable Sub FromTable(ByVal isSelect As RSZ_X_SELECT, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_SELECT
    End Sub

    Protected Overridable Sub FromTable(ByVal isRange As RSZ_X_RANGE, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_RANGE
    End Sub

    Protected Overridable Sub FromTable(ByVal isEltAttr As RSZ_X_ELTATTR, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTATTR
    End Sub

    ''' <summary>
    ''' Hook for the first calculation pass in FromTables; empty at this level.
    ''' </summary>
    Protected Overridable Sub FromTableInit(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)
    End Sub

    Protected Overridable Sub FromTable(ByVal isCalc As RSZ_X_CALC, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_CALC
    End Sub

    Protected Overridable Sub FromTable(ByVal isCel As RSZ_X_CEL, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_CEL
    End Sub

    Protected Overridable Sub FromTable(ByVal isVar As RSZ_X_VAR, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_VAR
    End Sub

    Friend Overridable Sub FromTable(ByVal isEltPrio As RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO
    End Sub

    Friend Overridable Sub FromTable(ByVal isEltPrio2 As RSZ_X_ELTPRIO_2, ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO_2
    End Sub

    Protected Overridable Sub FromUndoStrMemPrioTable(ByVal isStrMemPrio As RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
    End Sub

    ''' <summary>
    ''' Handles the "AddToRKF" entry in ErrorBag after a repair: the element gets a provider (the
    ''' current one when missing) and a generated technical name when it has none, is inserted at
    ''' the top of the provider's restricted keyfigures, and message 57 is posted. The entry is then
    ''' removed so the insertion happens only once.
    ''' </summary>
    Public Overrides Sub RepairFinish()
        MyBase.RepairFinish()
        If IsRepaired AndAlso ErrorBag.Contains("AddToRKF") Then
            If InfoProvider Is Nothing Then
                InfoProvider = QDbInfoProvider.CurrentInfoProvider
            End If
            If Name.Value = "" Then
                Name.Value = QDpName.TechnicalNameGenerate(InfoProvider, Me)
            End If
            Dim uRestrictedKeyfigures As QDcElementMeta = InfoProvider.RestrictedKeyfigures
            uRestrictedKeyfigures.ExpandOnNextRefresh = True
            CType(uRestrictedKeyfigures, QDcCollectionBase).Expanded(QDeAreaType.Nil) = True
            uRestrictedKeyfigures.Insert(0, Me)
            MessageList.Add(CType(Me, QDbModelBase), QDeAreaType.InfoProvider, QDeMessageType.Information, 57, Description(QDeDescriptionType.ObjectName), Name.Value, "", "")
            ErrorBag.Remove("AddToRKF")
        End If
    End Sub

    ''' <summary>
    ''' Save and ToUndo serialize this list, the element itself plus everything reachable through
    ''' Using.
    ''' </summary>
    Protected Overridable Function ElementsToSave() As QDcElement
        Return UsingDeep()
    End Function

    ''' <summary>
    ''' Saves this element and its UsingDeep closure as a component. It needs change access and a
    ''' technical name; each element's SavePreProcess must pass. Reusable is set to True for the
    ''' save and restored when the result is False. The return value reports whether the server
    ''' accepted the save.
    ''' </summary>
    Public Function Save(Optional ByVal iRole As String = Nothing, Optional ByVal iNode As String = "0000000000", Optional ByVal iCopyInfo As QDbCopyInfo = Nothing) As Boolean
        Dim uElement As QDbElement
        Dim uNotSaveList As QDcElement
        Dim uSaveList As QDcElement
        Dim uGenUniId As String
        Dim uOk As Boolean
        Dim uMessage As System.IO.StringWriter
        Dim uReusable As Boolean
        Dim uResult As Boolean
        Dim uSubrc As Integer
        Dim uTables As New Hashtable
        Dim uUidServer As New RSZ_X_UID_SERVERTable
        uGenUniId = ""
        uOk = True
        uReusable = Reusable
        uSaveList = ElementsToSave()
        uMessage = New System.IO.StringWriter
        uNotSaveList = New QDcElement(QDgGlobal.DisplayClassAndMethod())
        uElement = Nothing
        Dim uException As SAP.Connector.RfcException
        If IsChangeGranted Then
            OnServerAccess(New QDaServerAccessEventArgs(True))
            ' The own flag is set so that the change state written by ToTable for COMPDIR reflects
            ' this save.
            Changed(False) = True
            Reusable = True
            ' Without a technical name nothing is sent; the message box below names the element.
            uOk = Not (Name.Value = "")
            If uOk Then
                uOk = SavePreProcess(uSaveList, uNotSaveList)
                If uOk Then
                    If ToTables(uTables, uSaveList, iCopyInfo) Then
                        ' Empty UID table added for the call; SavePostProcess reads its
                        ' virtual-to-actual pairs afterwards.
                        uTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_UID_SERVER, uUidServer)
                        QDgDebug.WriteTime("FunctionModule ComponentSet")
                        uException = Nothing
                        Try
                            CommunicationFactory.RZX0.rszxComponentSetNew(Uid, Nothing, Nothing, iRole, iNode, uTables, uGenUniId, uSubrc)
                        Catch ex As SAP.Connector.RfcException
                            uException = ex
                            uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
                        End Try
                        uOk = QDbMessageManager.GetServerError(uSubrc, uException, 1, "")
                    Else
                        uOk = False
                    End If
                Else
                    uMessage.WriteLine("The following elements can not be saved:")
                    uMessage.WriteLine()
                    For Each uElement In uNotSaveList
                        uMessage.WriteLine("  - {0} {1}", uElement.Description(QDeDescriptionType.ObjectName), uElement.Text.ValueResolvedPlain())
                    Next
                    uMessage.WriteLine()
                    uMessage.WriteLine("Saving was cancelled!")
                    QDgGlobal.MessageBox(uMessage.ToString(), QDgGlobal.TextPool("031", "Save"), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                End If
            Else
                uMessage.WriteLine("Cannot save without a technical name for:")
                uMessage.WriteLine()
                uMessage.WriteLine("  - {0} {1}", Description(QDeDescriptionType.ObjectName), Text.ValueResolvedPlain())
                uMessage.WriteLine()
                QDgGlobal.MessageBox(uMessage.ToString(), QDgGlobal.TextPool("031", "Save"), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
                uResult = False
            End If
            If uOk Then
                ' A return code of 4 that got past GetServerError still counts as not saved, so
                ' SavePostProcess and clearing Changed are skipped.
                uOk = Not (uSubrc = 4)
                If uOk Then
                    SavePostProcess(uGenUniId, uUidServer)
                    ' Clears own and descendant change flags and resets their repair state, since
                    ' the saved state is the new baseline.
                    Changed(True) = False
                    QDgDebug.WriteTime()
                End If
            End If
            OnServerAccess(New QDaServerAccessEventArgs(False))
            uResult = uOk
        Else
            uMessage.WriteLine("Not saved because the object:")
            uMessage.WriteLine()
            uMessage.WriteLine("  - {0} {1}", Description(QDeDescriptionType.ObjectName), Text.ValueResolvedPlain())
            uMessage.WriteLine()
            uMessage.WriteLine("is not changeable.")
            QDgGlobal.MessageBox(uMessage.ToString(), QDgGlobal.TextPool("031", "Save"), MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1, MessageBoxOptions.DefaultDesktopOnly)
            uResult = False
        End If
        If Not uResult Then
            Reusable = uReusable
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' Runs every element's check over an array snapshot, so a check that edits the list is not
    ''' affected. All elements are checked even after a failure, so iNotSaveList names every element
    ''' that blocks the save.
    ''' </summary>
    Protected Function SavePreProcess(ByVal iSaveList As QDcElement, ByVal iNotSaveList As QDcElement) As Boolean
        Dim uElement As QDbElement
        Dim uResult As Boolean = True
        Dim uOk As Boolean
        For Each uElement In iSaveList.ToArray()
            uOk = uElement.SavePreProcess()
            If Not uOk Then
                iNotSaveList.Add(uElement, False)
            End If
            uResult = uResult AndAlso uOk
        Next
        Return uResult
    End Function

    Protected Overridable Function SavePreProcess() As Boolean
        Return True
    End Function

    ''' <summary>
    ''' For each returned pair whose VIRTUAL value is a virtual UID, the registered element takes
    ''' the ACTUAL server UID. IsNew turns False for it afterwards.
    ''' </summary>
    Protected Overridable Sub SavePostProcess(ByVal iGenUniId As String, ByVal itUidServer As RSZ_X_UID_SERVERTable)
        Dim uElement As QDbElement
        Dim uVirtualUid As String
        For Each uUidServer As RSZ_X_UID_SERVER In itUidServer
            uVirtualUid = uUidServer.VIRTUAL
            If QDgGlobal.IsVirtualUid(uVirtualUid) Then
                uElement = QDgGlobal.Elements(uVirtualUid)
                uElement.Uid = uUidServer.ACTUAL
            End If
        Next
    End Sub

    ''' <summary>
    ''' In copy mode the UID comes from the copy map. An element not in the map yields a value that
    ''' compares equal to "" in a VB string comparison, so it keeps its own Uid. Example: copying a
    ''' formula that uses a reusable variable outside the copy list writes the variable's original
    ''' UID.
    ''' </summary>
    Public Overridable Function UidGet(ByVal iToTableInfo As QDbCopyInfo) As String
        Dim uUid As String = ""
        If iToTableInfo.IsCopyMode Then
            uUid = CStr(iToTableInfo.CopyHash(Me))
        End If
        If uUid = "" Then
            uUid = Uid
        End If
        Return uUid
    End Function

    ''' <summary>
    ''' Clears iTables and fills it with one fresh table per kind, then lets every non-private
    ''' element in iElementsToSave write its rows. Single-row kinds (ELTDIR, ELTPROP, CEL, VAR) are
    ''' added only when their ToTable returns True. Component rows are written only for reusable
    ''' elements, and the undo-only tables only when IsToUndo. The result is True.
    ''' </summary>
    Public Function ToTables(ByVal iTables As Hashtable, ByVal iElementsToSave As QDcElement, Optional ByVal iCopyInfo As QDbCopyInfo = Nothing) As Boolean
        Dim uElement As QDbElement
        Dim uCel As RSZ_X_CEL
        Dim uCompDir As RSZ_X_COMPDIR
        Dim uCompIc As RSZ_X_COMPIC
        Dim uEltDir As RSZ_X_ELTDIR
        Dim uEltProp As RSZ_X_ELTPROP
        Dim uVar As RSZ_X_VAR
        Dim uEltDirTable As New RSZ_X_ELTDIRTable
        Dim uEltXRefTable As New RSZ_X_ELTXREFTable
        Dim uEltPropTable As New RSZ_X_ELTPROPTable
        Dim uEltPrioTable As New RSZ_X_ELTPRIOTable
        Dim uEltPrio2Table As New RSZ_X_ELTPRIO_2Table
        Dim uEltAttrTable As New RSZ_X_ELTATTRTable
        Dim uCompDirTable As New RSZ_X_COMPDIRTable
        Dim uCompIcTable As New RSZ_X_COMPICTable
        Dim uSelectTable As New RSZ_X_SELECTTable
        Dim uRangeTable As New RSZ_X_RANGETable
        Dim uCalcTable As New RSZ_X_CALCTable
        Dim uCelTable As New RSZ_X_CELTable
        Dim uVarTable As New RSZ_X_VARTable
        Dim uWhereUsedTable As New RSZ_X_ELTXREFTable
        Dim uStrMemChildTable As New RSZ_X_ELTXREFTable
        Dim uStrMemPrioTable As New RSZ_X_ELTPRIOTable

        iTables.Clear()
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR, uEltDirTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTXREF, uEltXRefTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTPROP, uEltPropTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO, uEltPrioTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTPRIO_2, uEltPrio2Table)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_ELTATTR, uEltAttrTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_COMPDIR, uCompDirTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_COMPIC, uCompIcTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_SELECT, uSelectTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_RANGE, uRangeTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_CALC, uCalcTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_CEL, uCelTable)
        iTables.Add(IRZX0.QueryTableName.Cast_RSZ_X_VAR, uVarTable)
        iTables.Add(QDeTableName.WhereUsed, uWhereUsedTable)
        iTables.Add(QDeTableName.StrMemChildMembers, uStrMemChildTable)
        iTables.Add(QDeTableName.StrMemPrio, uStrMemPrioTable)

        ' Without copy info a default instance is used, so UidGet falls back to real UIDs.
        If iCopyInfo Is Nothing Then
            iCopyInfo = New QDbCopyInfo(Nothing)
        End If

        For Each uElement In iElementsToSave
            ' Private elements get no rows of their own; their references are flattened into their
            ' users by the position-aware ToTable.
            If Not uElement.IsPrivate Then
                uEltDir = New RSZ_X_ELTDIR
                uEltDir.ELTUID = uElement.UidGet(iCopyInfo)
                If uElement.ToTable(uEltDir, iCopyInfo) Then
                    uEltDirTable.Add(uEltDir)
                End If
                uEltProp = New RSZ_X_ELTPROP
                uEltProp.ELTUID = uElement.UidGet(iCopyInfo)
                If uElement.ToTable(uEltProp, iCopyInfo) Then
                    uEltPropTable.Add(uEltProp)
                End If
                uCel = New RSZ_X_CEL
                uCel.ELTUID = uElement.UidGet(iCopyInfo)
                If uElement.ToTable(uCel, iCopyInfo) Then
                    uCelTable.Add(uCel)
                End If
                uVar = New RSZ_X_VAR
                uVar.VARUNIID = uElement.UidGet(iCopyInfo)
                If uElement.ToTable(uVar, iCopyInfo) Then
                    uVarTable.Add(uVar)
                End If
                If uElement.Reusable Then
                    uCompDir = New RSZ_X_COMPDIR
                    uCompDir.COMPUID = uElement.UidGet(iCopyInfo)
                    If uElement.ToTable(uCompDir, iCopyInfo) Then
                        uCompDirTable.Add(uCompDir)
                    End If
                    uCompIc = New RSZ_X_COMPIC
                    uCompIc.COMPUID = uElement.UidGet(iCopyInfo)
                    If uElement.ToTable(uCompIc, iCopyInfo) Then
                        uCompIcTable.Add(uCompIc)
                    End If
                End If
                uElement.ToTable(uEltXRefTable, iCopyInfo)
                uElement.ToTable(uSelectTable, iCopyInfo)
                uElement.ToTable(uRangeTable, iCopyInfo)
                uElement.ToTable(uEltAttrTable, iCopyInfo)
                uElement.ToTable(uCalcTable, iCopyInfo)
                uElement.ToTable(uEltPrioTable, iCopyInfo)
                If QDgCapabilities.IsPropertyPrio_New() Then
                    uElement.ToTable(uEltPrio2Table, iCopyInfo)
                End If
                If iCopyInfo.IsToUndo Then
                    uElement.ToUndoTable(uWhereUsedTable, iCopyInfo)
                    uElement.ToUndoStrMemTable(uStrMemChildTable, iCopyInfo)
                    uElement.ToUndoStrMemPrioTable(uStrMemPrioTable, iCopyInfo)
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Writes the element directory row. A copy loses its reusable flag and its map name. The
    ''' default hint records either this element's phantom number, an InfoObject value or another
    ''' value with its flag, depending on what the text's default object is. The DEFAULTTEXT and
    ''' TXTLG pair mirrors what FromTable for ELTDIR reads.
    ''' </summary>
    Protected Overridable Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim uDefaultObject As IQDNamedObject
        Dim uIsCopy As Boolean = iToTableInfo(Me)
        Dim uText As QDpText = Text
        isEltDir.DELETED = QDgEnum.ToAbap(False)
        isEltDir.REUSABLE = QDgEnum.ToAbap(Reusable AndAlso Not uIsCopy)
        isEltDir.DEFTP = QDgEnum.ToAbap(ElementType)
        isEltDir.ISCELL = QDgEnum.ToAbap(False)
        If uIsCopy Then
            isEltDir.MAPNAME = ""
        Else
            isEltDir.MAPNAME = MapName.AbapValue
        End If
        isEltDir.TRKORR = CorrectionRequest
        uDefaultObject = uText.GetDefaultObject()
        If uDefaultObject Is Me Then
            isEltDir.DEFAULTHINT = GetElementNumber(False)
            isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
        ElseIf TypeOf uDefaultObject Is QDbInfoObject Then
            isEltDir.DEFAULTHINT = QDgGlobal.GetValue(uDefaultObject)
            isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.InfoObject)
        Else
            isEltDir.DEFAULTHINT = QDgGlobal.GetValue(uDefaultObject)
            isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(uDefaultObject))
        End If
        If CType(uText, QDpString).IsDefault Then
            isEltDir.DEFAULTTEXT = QDgEnum.ToAbap(True)
            isEltDir.TXTLG = ""
        Else
            isEltDir.DEFAULTTEXT = QDgEnum.ToAbap(False)
            isEltDir.TXTLG = uText.Value
        End If
        isEltDir.TXTSH = ""
        isEltDir.SUBDEFTP = QDgEnum.ToAbap(ElementSubType)
        Return True
    End Function

    ''' <summary>
    ''' For a copy, fresh owner and change data are taken from the current user and clock and the
    ''' name and timestamp are cleared; otherwise the loaded values are written back. NOT_CHANGED is
    ''' set only for an element that is neither changed nor new. The return value is Reusable, so
    ''' only reusable elements get a component row.
    ''' </summary>
    Protected Overridable Function ToTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim uVersion As Integer
        If iToTableInfo(Me) Then
            isCompDir.COMPID = ""
            isCompDir.CHANGED_WITH = ""
            isCompDir.NOT_CHANGED = QDgEnum.ToAbap(False)
            isCompDir.OWNER = QDgGlobal.UserName.ToUpper()
            isCompDir.CREATEDDAT = QDgEnum.ToAbap(DateTime.Now.Date)
            isCompDir.CREATEDTIM = QDgEnum.ToAbap(DateTime.Now.TimeOfDay)
            isCompDir.TIMESTMP = ""
            isCompDir.TSTPNM = QDgGlobal.UserName.ToUpper()
            isCompDir.TSTPDAT = QDgEnum.ToAbap(Now.Date)
            isCompDir.TSTPTIM = QDgEnum.ToAbap(Now.TimeOfDay)
            isCompDir.ACCESS = QDgEnum.ToAbap(CInt(AccessAllowed()))
        Else
            isCompDir.COMPID = Name.AbapValue
            isCompDir.CHANGED_WITH = ""
            isCompDir.NOT_CHANGED = QDgEnum.ToAbap(Not (Changed(False) OrElse IsNew))
            isCompDir.OWNER = Created.Name
            isCompDir.CREATEDDAT = QDgEnum.ToAbap(Created.Date)
            isCompDir.CREATEDTIM = QDgEnum.ToAbap(Created.Time)
            isCompDir.TIMESTMP = mTimeStamp
            isCompDir.TSTPNM = LastChanged.Name
            isCompDir.TSTPDAT = QDgEnum.ToAbap(LastChanged.Date)
            isCompDir.TSTPTIM = QDgEnum.ToAbap(LastChanged.Time)
            isCompDir.ACCESS = QDgEnum.ToAbap(CInt(AccessAllowed()))
        End If
        isCompDir.COMPDIM = CStr(0)
        isCompDir.OBJSTAT = "ACT"
        uVersion = VersionToSave
        isCompDir.VERSION = QDgEnum.ToAbap(uVersion)
        Return Reusable
    End Function

    ''' <summary>
    ''' Writes the provider name; like COMPDIR the row is kept only for reusable elements.
    ''' </summary>
    Protected Overridable Function ToTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isCompIc.INFOCUBE = InfoProvider.Name.Value
        Return Reusable
    End Function

    ''' <summary>
    ''' Writes the presentation properties. The target currency and unit are written only when a
    ''' conversion type is set and the target is a fixed value, not one coming from a variable or
    ''' InfoObject and not empty; otherwise both columns stay empty.
    ''' </summary>
    Protected Overridable Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isEltProp.NUM_SCALE = mScalingFactor.AbapValue
        isEltProp.NUM_PREC = mDecimalPlaces.AbapValue
        isEltProp.EMPHASIS = mHighlight.AbapValue
        isEltProp.FORMULACOLLSN = mFormulaCollision.AbapValue
        isEltProp.HIDDEN = mHidden.AbapValue
        isEltProp.SIGNINV = mSignInversion.AbapValue
        If QDgConstants.Values.IsDefaultNotDeterminable(mConversionTypeCurrency.Value) OrElse QDgConstants.Values.IsEmpty(mConversionTypeCurrency.Value) Then
            isEltProp.CTTNM = ""
        Else
            isEltProp.CTTNM = QDgGlobal.GetValue(mConversionTypeCurrency.Value)
        End If
        If isEltProp.CTTNM <> "" Then
            If QDgConstants.Values.IsFromVariable(mTargetCurrency.Value) OrElse QDgConstants.Values.IsFromInfoObject(mTargetCurrency.Value) OrElse QDgConstants.Values.IsEmpty(mTargetCurrency.Value) Then
                isEltProp.TCUR = ""
                isEltProp.TCURFLAG = ""
            Else
                isEltProp.TCUR = QDgGlobal.GetValue(mTargetCurrency.Value, iToTableInfo)
                isEltProp.TCURFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mTargetCurrency.Value))
            End If
        Else
            isEltProp.TCUR = ""
            isEltProp.TCURFLAG = ""
        End If
        If QDgConstants.Values.IsDefaultNotDeterminable(mConversionTypeUnit.Value) OrElse QDgConstants.Values.IsEmpty(mConversionTypeUnit.Value) Then
            isEltProp.UOMNM = ""
        Else
            isEltProp.UOMNM = QDgGlobal.GetValue(mConversionTypeUnit.Value)
        End If
        If isEltProp.UOMNM <> "" Then
            If QDgConstants.Values.IsFromVariable(mTargetUnit.Value) OrElse QDgConstants.Values.IsFromInfoObject(mTargetUnit.Value) OrElse QDgConstants.Values.IsEmpty(mTargetUnit.Value) Then
                isEltProp.TUOM = ""
                isEltProp.TUOMFLAG = ""
            Else
                isEltProp.TUOM = QDgGlobal.GetValue(mTargetUnit.Value, iToTableInfo)
                isEltProp.TUOMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(mTargetUnit.Value))
            End If
        Else
            isEltProp.TUOM = ""
            isEltProp.TUOMFLAG = ""
        End If
        isEltProp.INPUT_MODE = pInputMode.AbapValue
        isEltProp.STRMEM_LAGGR = mLocalAggregationOnResult.AbapValue
        isEltProp.STRMEM_PLEVEL = mLocalAggregationOnItems.AbapValue
        isEltProp.STRMEM_CUMUL = mLocalAggregationCumulated.AbapValue
        isEltProp.NSUBR = QDgEnum.ToAbap(Not mLocalAggregationWithSubResults.Value)
        isEltProp.LAGGR_DIR = mLocalAggregationAxis.AbapValue
        isEltProp.PLEVEL = ""
        If QDgCapabilities.IsDrillState() Then
            isEltProp.DRILLSTATE_EXEC = mDrillState.AbapValue
        End If
        If QDgCapabilities.IsDisaggregation() Then
            isEltProp.STRMEM_DIS = mDisaggregation.AbapValue
            ' A disaggregation of "0" writes no reference. Otherwise a default function, or the
            ' same value as DisaggregationFunctionDefault, is written as is. THIS writes this
            ' element's UID, possibly copy-mapped. FOLLOWING writes the UID of the element found
            ' in the registry under the reference value; when none is found the column is left
            ' untouched.
            If mDisaggregation.Value <> "0" Then
                If CType(mDisaggregationFunction, QDpString).IsDefault OrElse mDisaggregationFunction.AbapValue = "0000000000000000000000000" Then
                    isEltProp.STRMEM_DISREF = mDisaggregationFunction.Value
                ElseIf mDisaggregationFunction.Value = "THIS" Then
                    isEltProp.STRMEM_DISREF = UidGet(iToTableInfo)
                ElseIf mDisaggregationFunction.Value = "FOLLOWING" Then
                    Dim uReference As QDbElement = QDgGlobal.Elements(mDisaggregationReference.Value)
                    If uReference IsNot Nothing Then
                        isEltProp.STRMEM_DISREF = uReference.UidGet(iToTableInfo)
                    End If
                End If
            End If
        End If
        ' PROPVERS depends on the two capability checks and is written only when the new priority
        ' format is active.
        If QDgCapabilities.IsPropertyPrio_New() Then
            If Not QDgCapabilities.IsNewPropertyDefaultValue() Then
                isEltProp.PROPVERS = "1"
            Else
                isEltProp.PROPVERS = "3"
            End If
        End If
        isEltProp.SWITCHID = Switch.Value
        Return True
    End Function

    Protected Overridable Function ToTable(ByVal isCel As RSZ_X_CEL, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal isVar As RSZ_X_VAR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Position numbering starts at 0 for each source element, so its first reference row gets POSN
    ''' 1.
    ''' </summary>
    Protected Overridable Function ToTable(ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim uPosition As Integer = 0
        Return Me.ToTable(Me, uPosition, itEltXRef, iToTableInfo)
    End Function

    ''' <summary>
    ''' Walks the direct Using list, and cPosition is shared across the list so the positions are
    ''' consecutive.
    ''' </summary>
    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        For Each uElement As QDbElement In [Using]
            ToTable(iSource, uElement, cPosition, itEltXRef, iToTableInfo)
        Next
        Return True
    End Function

    ''' <summary>
    ''' A private target is not written as a row; instead its own Using entries are written as if
    ''' the source used them directly, with their own counter starting at 0. A public target gets a
    ''' row with the next 1-based position, padded to 10 digits. Example: Using [A, B] writes POSN 1
    ''' and 2, which FromTablePosn turns back into indices 0 and 1.
    ''' </summary>
    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim uEltXRef As RSZ_X_ELTXREF = Nothing
        Dim uFlatPosition As Integer
        If iTarget.IsPrivate Then
            Dim uPosition As Integer = 0
            iTarget.ToTable(iSource, uPosition, itEltXRef, iToTableInfo)
        Else
            uEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)
            cPosition += 1
            uEltXRef.POSN = QDgEnum.ToAbap(cPosition, 10)
            iTarget.ToTable(iSource, uEltXRef, iToTableInfo)
            ' In undo snapshots a second row is written from the query's sheet to the target,
            ' holding its 1-based index in the sheet's flat list as FLAT_POSN.
            If iToTableInfo.IsToUndo AndAlso iToTableInfo.Query IsNot Nothing Then
                uFlatPosition = iToTableInfo.Query.Sheet.Flat.Using.IndexOf(iTarget)
                If uFlatPosition > -1 Then
                    uFlatPosition += 1
                    uEltXRef = CreateXREFLine(itEltXRef, iToTableInfo.Query.Sheet, iTarget, iToTableInfo)
                    uEltXRef.FLAT_POSN = QDgEnum.ToAbap(uFlatPosition, 10)
                    iTarget.ToTable(CType(iToTableInfo.Query.Sheet, QDbElement), uEltXRef, iToTableInfo)
                End If
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' The target fills the row with its UID and AreaType; FromTable for ELTXREF reads LAYTP back
    ''' into AreaType.
    ''' </summary>
    Protected Friend Overridable Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        isEltXRef.TELTUID = UidGet(iToTableInfo)
        isEltXRef.LAYTP = QDgEnum.ToAbap(AreaType)
        Return True
    End Function

    ''' <summary>
    ''' Writes one WhereUsedInfo row per user, storing the expanded state in OPTIONAL; a linear
    ''' search skips pairs already present. Raw UIDs are used here, not UidGet. ToTables ignores the
    ''' False result.
    ''' </summary>
    Protected Overridable Function ToUndoTable(ByVal itWhereUsed As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        For Each uElement As QDbElement In WhereUsed
            Dim uFound As Boolean = False
            Dim uEltXRef As RSZ_X_ELTXREF
            For Each uEltXRef In itWhereUsed
                If uEltXRef.SELTUID = Uid AndAlso uEltXRef.TELTUID = uElement.Uid Then
                    uFound = True
                    Exit For
                End If
            Next
            If Not uFound Then
                uEltXRef = New RSZ_X_ELTXREF
                itWhereUsed.Add(uEltXRef)
                uEltXRef.SELTUID = Uid
                uEltXRef.TELTUID = uElement.Uid
                uEltXRef.LAYTP = QDgEnum.ToAbap(QDeAreaType.WhereUsedInfo)
                uEltXRef.OPTIONAL = QDgEnum.ToAbap(pUndoExpanded)
            End If
        Next
        Return False
    End Function

    Protected Overridable Function ToUndoStrMemTable(ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return True
    End Function

    Protected Overridable Function ToTable(ByVal itSelect As RSZ_X_SELECTTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal itRange As RSZ_X_RANGETable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal itEltAttr As RSZ_X_ELTATTRTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal itCalc As RSZ_X_CALCTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal itEltPrio As RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToTable(ByVal itEltPrio2 As RSZ_X_ELTPRIO_2Table, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return False
    End Function

    Protected Overridable Function ToUndoStrMemPrioTable(ByVal itStrMemPrio As RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Return True
    End Function
#End Region

#Region "$.QDbElement.Reusability and cross references"
    ''' <summary>
    ''' True only while no forbid is outstanding, meaning the counter is zero.
    ''' </summary>
    Protected Shared ReadOnly Property RaiseUsingEvents() As Boolean
        Get
            Return msRaiseUsingEvents = 0
        End Get
    End Property

    ''' <summary>
    ''' Clamps at zero so an extra allow cannot push the counter below zero. Example: forbid, forbid
    ''' gives 2; one allow gives 1, and events stay blocked until the next allow.
    ''' </summary>
    Protected Shared Sub RaiseUsingEventsAllow()
        msRaiseUsingEvents -= 1
        If msRaiseUsingEvents < 0 Then
            msRaiseUsingEvents = 0
        End If
    End Sub

    Protected Shared Sub RaiseUsingEventsForbid()
        msRaiseUsingEvents += 1
    End Sub

    ''' <summary>
    ''' Changes inside the Using collection are forwarded as a using-only change, except while
    ''' events are forbidden.
    ''' </summary>
    Private Sub RedisplayNecessaryHandler(ByVal iSender As Object, ByVal iEventArgs As QDaChangeDetailEventArgs) Handles mUsing.RedisplayNecessary
        If RaiseUsingEvents Then
            OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
        End If
    End Sub

    ''' <summary>
    ''' Adds a reference when it is new, then raises ElementAdd, marks this element changed and
    ''' mirrors the link into the target's WhereUsed. The mirror calls back into this UsingAdd,
    ''' which the lock and the Contains check both stop. The list's read-only flag is lifted before
    ''' the edit. UsingRefresh runs last, unless events are forbidden.
    ''' </summary>
    Public Overridable Sub UsingAdd(ByVal iElement As QDbElement)
        If Not mUsingAddLocked AndAlso Not [Using].Contains(iElement) Then
            mUsingAddLocked = True
            [Using].IsReadOnly = False
            [Using].Add(iElement, False)
            OnElementAdd(New QDaElementEventArgs(iElement))
            UsingChanged(iElement)
            iElement.WhereUsedAdd(Me)
            mUsingAddLocked = False
            If RaiseUsingEvents Then
                UsingRefresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works on an ArrayList copy because each UsingRemove shrinks Using during the loop.
    ''' </summary>
    Public Overridable Sub UsingClear()
        Dim uElement As QDbElement
        Dim uUsing As New ArrayList([Using])
        If Not mUsingClearLocked Then
            mUsingClearLocked = True
            For Each uElement In uUsing
                UsingRemove(uElement)
            Next
            mUsingClearLocked = False
        End If
    End Sub

    ''' <summary>
    ''' Inverse of UsingAdd: removes the entry, raises ElementRemove, marks the change and removes
    ''' this element from the target's WhereUsed. The inner Contains check repeats the test after
    ''' the lock is set.
    ''' </summary>
    Public Overridable Sub UsingRemove(ByVal iElement As QDbElement)
        If Not mUsingRemoveLocked AndAlso UsingContains(iElement) Then
            mUsingRemoveLocked = True
            [Using].IsReadOnly = False
            If [Using].Contains(iElement) Then
                [Using].Remove(iElement)
            End If
            OnElementRemove(New QDaElementEventArgs(iElement))
            UsingChanged(iElement)
            iElement.WhereUsedRemove(Me)
            mUsingRemoveLocked = False
            If RaiseUsingEvents Then
                UsingRefresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the raw flag rather than the Changed property, so no UsingRefresh or child recursion
    ''' starts from inside an add or remove.
    ''' </summary>
    Protected Overridable Sub UsingChanged(ByVal iElement As QDbElement)
        mChanged = True
    End Sub

    ''' <summary>
    ''' Adds the user and then makes it use this element. The user's UsingAdd calls back here and is
    ''' stopped by the Contains check, and it also raises the ElementAdd event, since this method
    ''' raises none itself.
    ''' </summary>
    Public Overridable Sub WhereUsedAdd(ByVal iElement As QDbElement)
        If Not mWhereUsedAddLocked AndAlso Not WhereUsed.Contains(iElement) Then
            mWhereUsedAddLocked = True
            WhereUsed.IsReadOnly = False
            WhereUsed.Add(iElement, False)
            iElement.UsingAdd(Me)
            mWhereUsedAddLocked = False
        End If
    End Sub

    ''' <summary>
    ''' Removes the first entry until the list is empty, because each removal shrinks WhereUsed.
    ''' Events are forbidden meanwhile, so the users do not run UsingRefresh for every link.
    ''' </summary>
    Public Overridable Sub WhereUsedClear()
        If Not mWhereUsedClearLocked Then
            mWhereUsedClearLocked = True
            RaiseUsingEventsForbid()
            While WhereUsed.Count > 0
                WhereUsedRemove(WhereUsed(0))
            End While
            RaiseUsingEventsAllow()
            mWhereUsedClearLocked = False
        End If
    End Sub

    ''' <summary>
    ''' The partner's UsingRemove calls back here, and the lock stops that second entry.
    ''' </summary>
    Public Overridable Sub WhereUsedRemove(ByVal iElement As QDbElement)
        If Not mWhereUsedRemoveLocked Then
            mWhereUsedRemoveLocked = True
            If WhereUsed.Contains(iElement) Then
                WhereUsed.IsReadOnly = False
                WhereUsed.Remove(iElement)
                iElement.UsingRemove(Me)
            End If
            mWhereUsedRemoveLocked = False
        End If
    End Sub

    ''' <summary>
    ''' Pre-order walk that adds this element first and then descends into Using over an array
    ''' snapshot. An element already in cElements ends the branch, which handles shared children and
    ''' cycles. Query-variable areas directly under a query are not descended into.
    ''' </summary>
    Protected Overridable Sub UsingDeep(ByVal cElements As QDcElement)
        If Not cElements.Contains(Me) Then
            cElements.Add(Me, False)
        Else
            Exit Sub
        End If
        For Each uElement As QDbElement In [Using].ToArray()
            If Not (TypeOf Me Is QDbQuery) OrElse Not (TypeOf uElement Is QDbAreaQueryVariable) Then
                uElement.UsingDeep(cElements)
            Else
                Debugger.Break()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the element itself plus everything reachable through Using, each element once.
    ''' </summary>
    Public Function UsingDeep() As QDcElement
        Dim uElements As New QDcElement("QDbElement::UsingDereferenced")
        UsingDeep(uElements)
        Return uElements
    End Function

    ''' <summary>
    ''' The setter moves the entry and marks the element changed through the Changed property, which
    ''' also runs UsingRefresh when events are allowed.
    ''' </summary>
    Public Overridable Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            Return [Using].IndexOf(iElement)
        End Get
        Set(ByVal Value As Integer)
            [Using].IndexOf(iElement) = Value
            Changed = True
        End Set
    End Property

    ''' <summary>
    ''' Same as the element overload but keyed by UID through the collection base.
    ''' </summary>
    Public Overridable Property UsingIndexOf(ByVal iUid As String) As Integer
        Get
            Return CType([Using], QDcCollectionBase).IndexOf(iUid)
        End Get
        Set(ByVal Value As Integer)
            CType([Using], QDcCollectionBase).IndexOf(iUid) = Value
            Changed = True
        End Set
    End Property

    ''' <summary>
    ''' Replaces a reference in place. Example: Using [A, B, C], replacing B by D: remove gives [A,
    ''' C], add gives [A, C, D], and moving D to the old index 1 gives [A, D, C]. When the old
    ''' element is absent nothing changes and False is returned.
    ''' </summary>
    Public Overridable Function UsingReplace(ByVal iElementOld As QDbElement, ByVal iElementNew As QDbElement) As Boolean
        Dim uIndex As Integer = UsingIndexOf(iElementOld)
        If uIndex >= 0 Then
            UsingRemove(iElementOld)
            UsingAdd(iElementNew)
            UsingIndexOf(iElementNew) = uIndex
            Return True
        End If
        Return False
    End Function

    Public Overridable Function UsingContains(ByVal iElement As QDbElement) As Boolean
        Return [Using].Contains(iElement)
    End Function

    ''' <summary>
    ''' Applies a diff between the current and the wanted auto-managed references. Elements in both
    ''' lists are removed from both, with the index stepped back to stay on the same slot. The
    ''' remaining old ones are removed and the remaining new ones added. Example: old {V1, V2} and
    ''' new {V2, V3} remove V1 and add V3. Both lists are consumed. Events are forbidden meanwhile
    ''' and one using-only change is raised at the end.
    ''' </summary>
    Protected Function UsingRefreshSet(ByVal iOldElements As QDcElement, ByVal iNewElements As QDcElement) As Boolean
        RaiseUsingEventsForbid()
        Dim uChanged As Boolean
        Dim uElement As QDbElement
        Dim uIndex As Integer
        uIndex = 0
        While uIndex < iNewElements.Count
            uElement = iNewElements(uIndex)
            If iOldElements.Contains(uElement) Then
                iOldElements.Remove(uElement)
                iNewElements.Remove(uElement)
                uIndex -= 1
            End If
            uIndex += 1
        End While
        For Each uElement In iOldElements
            UsingRemove(uElement)
            uChanged = True
        Next
        For Each uElement In iNewElements
            UsingAdd(uElement)
            uChanged = True
        Next
        If uChanged Then
            OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
        End If
        RaiseUsingEventsAllow()
        Return uChanged
    End Function

    ''' <summary>
    ''' Collects the wanted and the current auto-managed references. Wanted: variables parsed from
    ''' the resolved text when pParseTextForVariables is set, plus variables used as target currency
    ''' or unit. Current: Using variables of type "3", and type "1" variables whose characteristic
    ''' is a currency or unit. Other Using entries are never touched by the refresh.
    ''' </summary>
    Protected Overridable Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        eElementsOld.Clear()
        eElementsNew.Clear()
        If pParseTextForVariables Then
            eElementsNew.AddRange(CType(QDbVariable.Parse(Text.ValueResolved(), "3"), QDcElement), True)
        End If
        If TypeOf TargetCurrency.Value Is QDbVariable Then
            eElementsNew.Add(CType(TargetCurrency.Value, QDbElement), False)
        End If
        If TypeOf TargetUnit.Value Is QDbVariable Then
            eElementsNew.Add(CType(TargetUnit.Value, QDbElement), False)
        End If
        Dim uVariable As QDbVariable
        For Each uElement As QDbElement In [Using]
            If TypeOf uElement Is QDbVariable Then
                uVariable = CType(uElement, QDbVariable)
                If uVariable.VariableType.ValueResolved() = "3" Then
                    eElementsOld.Add(uVariable, False)
                End If
                If uVariable.VariableType.ValueResolved() = "1" Then
                    If TypeOf uVariable.Characteristic Is QDmCurrency Then
                        eElementsOld.Add(uVariable, False)
                    End If
                    If TypeOf uVariable.Characteristic Is QDmUnit Then
                        eElementsOld.Add(uVariable, False)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Skipped while initializing or disposing, because references are then incomplete or being
    ''' torn down; EndInit calls it once loading is done.
    ''' </summary>
    Public Sub UsingRefresh()
        If Not mInitializing AndAlso Not pIsDisposing Then
            If mUsingRefreshOld Is Nothing Then
                mUsingRefreshOld = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- old Elements")
            End If
            If mUsingRefreshNew Is Nothing Then
                mUsingRefreshNew = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- new Elements")
            End If
            UsingRefreshGet(mUsingRefreshOld, mUsingRefreshNew)
            UsingRefreshSet(mUsingRefreshOld, mUsingRefreshNew)
        End If
    End Sub

    ''' <summary>
    ''' Dependencies reported to the model base are the Using list.
    ''' </summary>
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return mUsing
        End Get
    End Property
#End Region

#Region "$.QDbElement.Copy, Remove and Delete"
    ''' <summary>
    ''' Collects the elements to copy for the given mode and maps each to a fresh virtual UID; cells
    ''' keep their own UID unless CopyWithCells is set. The list is serialized with UidGet
    ''' substituting the mapped UIDs and rebuilt through FromTables against the global registry, so
    ''' references to elements left out of the copy resolve. The copy of this element is returned,
    ''' and eCopyInfo comes back holding the map.
    ''' </summary>
    Public Function Copy(ByVal iCopyMode As QDeMode, Optional ByRef eCopyInfo As QDbCopyInfo = Nothing) As QDbElement
        Dim uCopyHash As Hashtable
        Dim uCopyList As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- CopyList")
        Dim uElement As QDbElement
        Dim uCopyUid As String
        Dim uTables As New Hashtable
        If eCopyInfo Is Nothing Then
            uCopyHash = New Hashtable
            eCopyInfo = New QDbCopyInfo(uCopyHash)
        Else
            uCopyHash = eCopyInfo.CopyHash
        End If
        CopyListGetCore(iCopyMode, uCopyList)
        For Each uElement In uCopyList
            If TypeOf uElement Is IQDCell AndAlso Not eCopyInfo.CopyWithCells Then
                uCopyHash.Add(uElement, uElement.Uid)
            Else
                uCopyHash.Add(uElement, QDgGlobal.NewVirtualUid())
            End If
        Next
        ToTables(uTables, uCopyList, eCopyInfo)
        uCopyUid = CStr(uCopyHash(Me))
        uElement = FromTables(uTables, uCopyUid, QDgGlobal.Elements)
        Return uElement
    End Function

    ''' <summary>
    ''' A reusable element is included only in Deep or FlatWithRoot mode. FlatWithRoot becomes Flat
    ''' for the children, so a reusable root is copied but its reusable children are shared. Single
    ''' mode stops after this element. The lock and the Contains check keep cycles from repeating.
    ''' </summary>
    Protected Sub CopyListGetCore(ByVal iCopyMode As QDeMode, ByVal cCopyList As QDcElement)
        Dim uCopyMode As QDeMode
        If Not mCopyListLocked AndAlso Not cCopyList.Contains(Me) Then
            mCopyListLocked = True
            Log.Debug.Assert(Not cCopyList Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- cCopyList can't be nothing", "")
            If Not Reusable OrElse iCopyMode = QDeMode.Deep OrElse iCopyMode = QDeMode.FlatWithRoot Then
                If CopyListAdd(iCopyMode, cCopyList) Then
                    If iCopyMode = QDeMode.FlatWithRoot Then
                        uCopyMode = QDeMode.Flat
                    Else
                        uCopyMode = iCopyMode
                    End If
                    If uCopyMode <> QDeMode.Single Then
                        For Each uElement As QDbElement In [Using]
                            uElement.CopyListGetCore(uCopyMode, cCopyList)
                        Next
                    End If
                End If
            End If
            mCopyListLocked = False
        End If
    End Sub

    ''' <summary>
    ''' Extension point that decides whether and how an element joins the copy list; True lets the
    ''' walk descend into Using.
    ''' </summary>
    Protected Overridable Function CopyListAdd(ByVal iCopyMode As QDeMode, ByVal cCopyList As QDcElement) As Boolean
        cCopyList.Add(Me, False)
        Return True
    End Function

    ''' <summary>
    ''' Redirects users from the source elements in the copy map to their copies, found in the
    ''' registry by mapped UID. Entries of this element's own type are handled in a first pass and
    ''' all others in a second. A copy missing from the registry makes the result False.
    ''' </summary>
    Public Function Exchange(ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo) As Boolean
        Dim uResult As Boolean = True
        Dim uSource As QDbElement
        Dim uTarget As QDbElement
        For Each uEntry As DictionaryEntry In iCopyInfo.CopyHash
            uSource = CType(uEntry.Key, QDbElement)
            uTarget = QDgGlobal.Elements(uEntry.Value.ToString())
            If uSource.GetType() Is Me.GetType() Then
                uSource.ExchangeElement(uTarget, iCopyInfo)
            End If
        Next
        For Each uEntry As DictionaryEntry In iCopyInfo.CopyHash
            uSource = CType(uEntry.Key, QDbElement)
            uTarget = QDgGlobal.Elements(uEntry.Value.ToString())
            If uTarget Is Nothing Then
                uResult = False
            ElseIf uSource.GetType() IsNot Me.GetType() Then
                uResult = uResult AndAlso uSource.ExchangeElement(uTarget, iCopyInfo)
            End If
        Next
        Return uResult
    End Function

    ''' <summary>
    ''' For every user that is not part of the copy, the reference is swapped to the target. An
    ''' array snapshot is used because the swap edits WhereUsed.
    ''' </summary>
    Protected Overridable Function ExchangeElement(ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo) As Boolean
        For Each uElement As QDbElement In WhereUsed.ToArray()
            If Not iCopyInfo(uElement) Then
                uElement.ExchangeElementDetail(Me, iElementTarget, iCopyInfo)
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' The swap removes the source and adds the target, so the target is appended at the end of
    ''' Using rather than at the source's old position.
    ''' </summary>
    Protected Overridable Sub ExchangeElementDetail(ByVal iElementSource As QDbElement, ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo)
        UsingRemove(iElementSource)
        UsingAdd(iElementTarget)
    End Sub

    ''' <summary>
    ''' Builds and checks the removal list. Reusable non-query elements are only detached from their
    ''' users, while other elements are torn down through DeleteInternal, which disposes them.
    ''' Returns the check result.
    ''' </summary>
    Public Overridable Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, Optional ByRef eWhereUsed As QDcWhereUsedInfo = Nothing) As Boolean
        Dim uResult As Boolean
        Dim uRemoveList As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- RemoveList")
        uResult = DeletePrepare(iRemoveInfo, uRemoveList, eWhereUsed)
        If uResult Then
            If Reusable AndAlso Not (TypeOf Me Is QDbQuery) Then
                RemoveInternal(iRemoveInfo, uRemoveList)
            Else
                DeleteInternal(iRemoveInfo, uRemoveList)
            End If
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' Detaches this element from all its users, then lets each element in the list drop the users
    ''' that are not in the list, so links inside the removed group stay.
    ''' </summary>
    Private Sub RemoveInternal(ByVal iRemoveInfo As QDbDeleteInfo, ByVal iRemoveList As QDcElement)
        Dim uElement As QDbElement
        Dim uRemove As Boolean
        Dim uRemoveList As New ArrayList(iRemoveList)
        uRemove = True
        If uRemove Then
            WhereUsedClear()
            For Each uElement In uRemoveList
                uElement.RemoveInternalSingle(iRemoveInfo, iRemoveList)
            Next
        End If
        uRemoveList.Clear()
    End Sub

    ''' <summary>
    ''' Drops every user that is not itself being removed; an array snapshot is used because
    ''' WhereUsedRemove edits the list.
    ''' </summary>
    Protected Overridable Sub RemoveInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo, ByVal iRemoveList As QDcElement)
        If Not mRemoveInternalLocked Then
            mRemoveInternalLocked = True
            For Each uElement As QDbElement In WhereUsed.ToArray()
                If Not iRemoveList.Contains(uElement) Then
                    WhereUsedRemove(uElement)
                End If
            Next
            mRemoveInternalLocked = False
        End If
    End Sub

    ''' <summary>
    ''' Delete is asserted to apply only to reusable elements in FlatWithRoot mode. IsDelete makes
    ''' DeletePrepare also ask the server for external references and makes DeleteInternal call the
    ''' server delete.
    ''' </summary>
    Public Function Delete(ByVal iDeleteInfo As QDbDeleteInfo, Optional ByRef eWhereUsed As QDcWhereUsedInfo = Nothing) As Boolean
        Dim uResult As Boolean
        Dim uDeleteList As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- DeleteList")
        Log.Trace.Assert(Reusable, QDgGlobal.DisplayClassAndMethod() & "- DELETE on non reusable object is not supported!")
        Log.Trace.Assert(iDeleteInfo.DeleteType = QDeMode.FlatWithRoot, QDgGlobal.DisplayClassAndMethod() & "- DELETE mode " & iDeleteInfo.DeleteType.ToString() & " not supported yet")
        iDeleteInfo.IsDelete = True
        uResult = DeletePrepare(iDeleteInfo, uDeleteList, eWhereUsed)
        If uResult Then
            DeleteInternal(iDeleteInfo, uDeleteList)
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' Builds the delete list and an ignore list that starts with the parent area of the requested
    ''' area type. It then checks the internal users and, for a real delete, external references.
    ''' eWhereUsed is created when the caller passes Nothing and collects the blocking users.
    ''' </summary>
    Protected Overridable Function DeletePrepare(ByVal iDeleteInfo As QDbDeleteInfo, ByRef cDeleteList As QDcElement, ByRef eWhereUsed As QDcWhereUsedInfo) As Boolean
        Dim uResult As Boolean
        Dim uIgnoreList As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- IgnoreList")
        If iDeleteInfo.AreaType <> QDeAreaType.Nil Then
            Dim uArea As QDbArea = ParentArea(iDeleteInfo.AreaType)
            If uArea IsNot Nothing Then
                uIgnoreList.Add(uArea, False)
            End If
        End If
        DeleteListGetCore(iDeleteInfo, cDeleteList)
        If eWhereUsed Is Nothing Then
            eWhereUsed = New QDcWhereUsedInfo(QDgGlobal.DisplayClassAndMethod() & "- WhereUsed return")
        End If
        uResult = DeleteCheck(iDeleteInfo, cDeleteList, uIgnoreList, eWhereUsed)
        If uResult AndAlso iDeleteInfo.IsDelete Then
            uResult = Not QDbWhereUsedManager.ExternalReferencesGet(Me, eWhereUsed, uIgnoreList)
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' Public entry point that runs the same checks as DeletePrepare without deleting anything.
    ''' </summary>
    Public Function DeleteAllowed(ByVal iDeleteInfo As QDbDeleteInfo, ByRef cDeleteList As QDcElement, ByRef eWhereUsed As QDcWhereUsedInfo) As Boolean
        Return DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
    End Function

    ''' <summary>
    ''' Users that are areas are ignored; in the InfoProvider area only flat areas are ignored. When
    ''' a removal (not a delete) is made from a report, every user is ignored.
    ''' </summary>
    Protected Overridable Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
        Log.Debug.Assert(Not cIgnoreList Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- cIgnoreList can't be nothing", "")
        Dim uElement As QDbElement
        If iDeleteInfo.AreaType <> QDeAreaType.InfoProvider Then
            For Each uElement In WhereUsed
                If TypeOf uElement Is QDbArea Then
                    cIgnoreList.Add(uElement, True)
                End If
            Next
        Else
            For Each uElement In WhereUsed
                If TypeOf uElement Is QDbAreaFlat Then
                    cIgnoreList.Add(uElement, True)
                End If
            Next
        End If
        If iDeleteInfo.AreaType = QDeAreaType.Report AndAlso Not iDeleteInfo.IsDelete Then
            For Each uElement In WhereUsed
                If uElement IsNot Nothing Then
                    cIgnoreList.Add(uElement, True)
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds the delete list breadth first: the loop index runs over a list that keeps growing as
    ''' each entry appends its Using. FlatWithRoot is narrowed to Flat on a clone, so the caller's
    ''' info is unchanged and only the root escapes the reusable rule. Single mode stops after the
    ''' root.
    ''' </summary>
    Protected Overridable Sub DeleteListGetCore(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        Log.Debug.Assert(Not cDeleteList Is Nothing, QDgGlobal.DisplayClassAndMethod() & "- cDeleteList can't be nothing", "")
        Dim uIndex As Integer = 0
        If Not Reusable OrElse iDeleteInfo.DeleteType = QDeMode.Deep OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
            cDeleteList.Add(Me, True)
            Dim uDeleteInfo As QDbDeleteInfo
            If iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
                uDeleteInfo = CType(iDeleteInfo.Clone(), QDbDeleteInfo)
                uDeleteInfo.DeleteType = QDeMode.Flat
            Else
                uDeleteInfo = iDeleteInfo
            End If
            If uDeleteInfo.DeleteType <> QDeMode.Single Then
                While uIndex < cDeleteList.Count
                    cDeleteList(uIndex).DeleteListGet(uDeleteInfo, cDeleteList)
                    uIndex += 1
                End While
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends all direct Using entries; the True argument is passed through to the collection's
    ''' AddRange.
    ''' </summary>
    Protected Overridable Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        cDeleteList.AddRange(CType([Using], QDcElement), True)
    End Sub

    ''' <summary>
    ''' Every user outside both the delete list and the ignore list is handed to DeleteCheckFailed.
    ''' The non-short-circuit And runs every call, so all blocking users are recorded. Only when no
    ''' user blocks are the listed children checked recursively.
    ''' </summary>
    Protected Overridable Function DeleteCheck(ByVal iDeleteInfo As QDbDeleteInfo, ByVal iDeleteList As QDcElement, ByVal iIgnoreList As QDcElement, ByRef cWhereUsed As QDcWhereUsedInfo) As Boolean
        Dim uResult As Boolean = True
        DeleteIgnoreListGet(iDeleteInfo, iIgnoreList)
        Dim uElement As QDbElement
        For Each uElement In WhereUsed
            If Not iDeleteList.Contains(uElement) AndAlso Not iIgnoreList.Contains(uElement) Then
                uResult = uResult And DeleteCheckFailed(uElement, iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
            End If
        Next
        If uResult Then
            For Each uElement In [Using]
                If iDeleteList.Contains(uElement) Then
                    uResult = uResult And uElement.DeleteCheck(iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
                End If
            Next
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' A Deep delete of a reusable element tolerates outside users. Otherwise the user is recorded
    ''' as UsingNodeInternal and the check fails.
    ''' </summary>
    Protected Overridable Function DeleteCheckFailed(ByVal iElement As QDbElement, ByVal iDeleteInfo As QDbDeleteInfo, ByVal iDeleteList As QDcElement, ByVal iIgnoreList As QDcElement, ByRef cWhereUsed As QDcWhereUsedInfo) As Boolean
        Dim uResult As Boolean = True
        If Not (iDeleteInfo.DeleteType = QDeMode.Deep AndAlso Reusable) Then
            cWhereUsed.Add(iElement, QDeWhereUsedType.UsingNodeInternal)
            uResult = False
        End If
        Return uResult
    End Function

    ''' <summary>
    ''' A new element was never on the server, so it is dropped locally. A real delete first asks
    ''' the server, and when that fails nothing is disposed. Every listed element is marked
    ''' disposing before any is torn down, so the UsingRefresh calls triggered by unlinking are
    ''' skipped.
    ''' </summary>
    Private Sub DeleteInternal(ByVal iDeleteInfo As QDbDeleteInfo, ByVal iDeleteList As QDcElement)
        Dim uDeleted As Boolean
        Dim uDeleteList As New ArrayList(iDeleteList)
        uDeleted = True
        Dim uElement As QDbElement
        Dim uException As SAP.Connector.RfcException
        Dim uSubrc As Integer
        If IsNew Then
            uDeleted = True
        ElseIf iDeleteInfo.IsDelete Then
            uDeleted = False
            uException = Nothing
            Try
                CommunicationFactory.RZX0.rszxComponentDelete(Uid, "E", TypeOf Me Is QDbVariable, uSubrc)
            Catch ex As SAP.Connector.RfcException
                uException = ex
                uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            If QDbMessageManager.GetServerError(uSubrc, uException, 1, "") Then
                uDeleted = True
            End If
        End If
        If uDeleted Then
            For Each uElement In uDeleteList
                uElement.pIsDisposing = True
            Next
            For Each uElement In uDeleteList
                uElement.DeleteInternalSingle(iDeleteInfo)
            Next
        End If
        uDeleteList.Clear()
    End Sub

    ''' <summary>
    ''' Marks the element disposing, unlinks it from all users and disposes it.
    ''' </summary>
    Protected Overridable Sub DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo)
        pIsDisposing = True
        WhereUsedClear()
        Dispose()
    End Sub

    ''' <summary>
    ''' After the base clone, Init gives the clone a new virtual UID, its own Using and WhereUsed
    ''' lists and a registry entry, so it does not share lists with the original.
    ''' </summary>
    Public Overrides Function Clone() As Object
        Dim uElement As QDbElement = CType(MyBase.Clone(), QDbElement)
        uElement.Init("")
        Return uElement
    End Function

    ''' <summary>
    ''' Elements present themselves as UID-flagged values.
    ''' </summary>
    Public Overridable ReadOnly Property LowHighFlag() As QDeLowHighFlag Implements IQDNamedObject.LowHighFlag
        Get
            Return QDeLowHighFlag.UID
        End Get
    End Property
#End Region

#Region "$.QDbElement.Name, Text and Description"
    Private Property IQDNamedObject_Name() As String Implements IQDNamedObject.Name
        Get
            Return pName.Value
        End Get
        Set(ByVal Value As String)
            pName.Value = Value
        End Set
    End Property

    Public Overridable ReadOnly Property Text() As QDpText Implements IQDNamedObject.Text
        Get
            Return pText
        End Get
    End Property

    ''' <summary>
    ''' A text edit raises a text-only change. When the text contains an ampersand or Using already
    ''' holds a variable, UsingRefresh resyncs the variable references parsed from the text. Nothing
    ''' happens while using events are forbidden.
    ''' </summary>
    Private Sub TextChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles pText.ValueChanged
        If RaiseUsingEvents Then
            OnElementChanged(QDaChangeDetailEventArgs.TextOnly)
            If pText.Value.IndexOf("&") <> -1 OrElse [Using].Contains(QDeElementType.Variable) Then
                UsingRefresh()
            End If
        End If
    End Sub

    Private Sub NameChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles pName.NameChanged
        OnElementChanged(QDaChangeDetailEventArgs.TextOnly)
    End Sub

    Protected Overrides ReadOnly Property _Text() As String
        Get
            Return Text.ValueResolved()
        End Get
    End Property

    ''' <summary>
    ''' The UID is included only when the technical-name presentation capability asks for it.
    ''' </summary>
    Public Overrides Function ToString() As String
        If QDgCapabilities.IsTechnicalNamePresentationUID() Then
            Return QDgGlobal.GetDisplayText(Name.Value, Text.ValueResolved(), Uid, QDeTechnicalNamePresentation.Nil)
        Else
            Return QDgGlobal.GetDisplayText(Name.Value, Text.ValueResolved(), QDeTechnicalNamePresentation.Nil)
        End If
    End Function

    ''' <summary>
    ''' Request a display element (IQDView) for this element
    ''' </summary>
    Public Overridable Overloads Function ToDisplay(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As IQDView
        ' An area of Nil falls back to the element's own AreaType.
        Dim uAreaType As QDeAreaType = iAreaType
        If uAreaType = QDeAreaType.Nil Then
            uAreaType = AreaType
        End If
        Dim uDisplayContext As New QDbDisplayContext(uAreaType)

        Return ToDisplay(uDisplayContext)
    End Function

    Public Overridable Overloads Function ToDisplay(ByVal iDisplayContext As QDbDisplayContext) As IQDView
        ' The view is obtained first and then filled through the view-filling overload.
        Dim uDisplay As IQDView = ToDisplayViewGet(iDisplayContext, "")
        ToDisplay(uDisplay, iDisplayContext)
        Return uDisplay
    End Function

    ''' <summary>
    ''' Fill view with values to display as header
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Fills the header view: the name, hidden when the resolved Hidden value is non-empty,
        ' read-only below Edit access. Without display permission a placeholder text is shown and
        ' NoDetails is returned. In the property selector the main window decides whether the
        ' entry is listed and active.
        ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)

        cView.Name = Name.Value
        cView.IsHidden = If(Hidden.ValueResolved() = "", False, True)
        cView.ReadOnly = CInt(AccessAchieved()) < CInt(QDeAccess.Edit)
        If (AccessAllowed() >= QDeAccess.Display) Then
            If QDgConstants.InstanceDebug = True Then
                cView.Text = Text.ValueResolved() & "-" & cView.Key
            ElseIf iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
                cView.Text = Description(QDeDescriptionType.PropertySelector)
            Else
                cView.Text = Text.ValueResolved()
            End If
        Else
            ' Display of object is not allowed -> hightlight
            cView.Text = QDgGlobal.TextPool("ZWD", "(Display not allowed)")
            ToDisplayHeader = QDeToDisplayResult.NoDetails
        End If

        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            Dim uInDisplayList As Boolean = CanDisplayProperty(cView)
            cView.IsHidden = Not uInDisplayList
            cView.IsInactive = Not uInDisplayList
        End If
    End Function

    ''' <summary>
    ''' Walks from the view's control to its command manager and main window, which gives the
    ''' answer.
    ''' </summary>
    Private Shared Function CanDisplayProperty(ByVal iView As IQDView) As Boolean
        Dim uCanDisplayProperty As Boolean = False
        Dim uControl As Control = CType(iView.RedisplayControl, Control)
        Dim uCommandManager As QDbCommandManager = QDgGlobal.CommandManager(uControl)
        Dim uMainWindow As QDfMain = uCommandManager.ApplicationData.MainWindow
        uCanDisplayProperty = uMainWindow.CanDisplayProperty(iView.ModelObject)
        Return uCanDisplayProperty
    End Function

    ''' <summary>
    ''' In the property selector every used element is skipped while the current query is initial.
    ''' The test looks only at the query, so either all elements are skipped or none.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            Dim uControl As Control = CType(cView.RedisplayControl, Control)
            Dim uCommandManager As QDbCommandManager = QDgGlobal.CommandManager(uControl)
            Dim uMainWindow As QDfMain = uCommandManager.ApplicationData.MainWindow

            For Each uElement As QDbElement In [Using]
                If uCommandManager.ApplicationData.Query.IsInitial Then
                    iDisplayContext.SkipElementAdd(uElement, True)
                End If
            Next
        End If

        Return MyBase.ToDisplayDetail(cView, iDisplayContext)
    End Function

    ''' <summary>
    ''' Clipboard entries are always offered; document entries only with the capability and for a
    ''' reusable element that has been saved.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.Clipboard
        If QDgCapabilities.IsDocumentIntegration() Then
            If Reusable AndAlso Not IsNew Then
                cPopupMenu = cPopupMenu Or QDePopupMenu.Document
            End If
        End If
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Returns the object's description
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Builds the texts for the various description kinds from the name, the resolved text,
            ' the change data and text-pool entries; other kinds go to the base.
            Select Case iDescriptionType
                Case QDeDescriptionType.Text
                    Return Text.ValueResolvedPlain()
                Case QDeDescriptionType.TaskBarDetails
                    Return _
                        QDgGlobal.DetailsEntry("130", "Selected", Description(QDeDescriptionType.ObjectName)) & _
                        Description(QDeDescriptionType.TaskBarNameAndText) & _
                        QDgGlobal.DetailsEntry("133", "Reusable", Reusable)
                Case QDeDescriptionType.TaskBarNameAndText
                    Return _
                        QDgGlobal.DetailsEntry("131", "Name", Name.Value) & _
                        QDgGlobal.DetailsEntry("132", "Text", Text.ValueResolved())
                Case QDeDescriptionType.PropertySelector
                    Return Text.ValueResolved() & " (" & Description(QDeDescriptionType.ObjectName) & ")"
                Case QDeDescriptionType.EditorTitle
                    Return QDgGlobal.TextPool("ZZE", "Edit &1", Description(QDeDescriptionType.ObjectName))
                Case QDeDescriptionType.EditorDisplayTitle
                    Return QDgGlobal.TextPool("588", "Display &1 '&2'", Description(QDeDescriptionType.ObjectName), Description(QDeDescriptionType.Text))
                Case QDeDescriptionType.LastChanged
                    Return String.Format("{0}: {1}" & vbCrLf & "{2}: {3}" & vbCrLf & "{4}: {5}", QDgGlobal.TextPool("435", "Owner"), Created.Name, QDgGlobal.TextPool("436", "Last Changed By"), LastChanged.Name, QDgGlobal.TextPool("437", "Date/Time"), LastChanged.DateTime.ToString())
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("031", "Save")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("032", "Save as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Applies rules in layers on top of the base result: no display access denies everything, and
    ''' a query below Edit restricts non-reusable elements to display mode. Only for queries above
    ''' Display or for reusable elements is each command decided by name or type. An AskArea result
    ''' is passed to the parent area, or becomes Nil when there is none.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
        If CInt(AccessAchieved()) < CInt(QDeAccess.Display) Then
            ToCommandAllowed(False, cResult)
        End If

        If CInt(iCommand.CurrentQuery.AccessAchieved()) < CInt(QDeAccess.Edit) AndAlso Not Reusable Then
            ToCommandAllowed(iCommand.IsQueryDisplayModeEnabled, cResult)
        End If

        If (CInt(iCommand.CurrentQuery.AccessAchieved()) > CInt(QDeAccess.Display)) OrElse Reusable Then
            Dim uArea As QDbArea

            Select Case True
                Case iCommand.Name = "ChangeEditDisplay"
                    ToCommandAllowed(If(Reusable AndAlso IsChangeAllowed, True, False), cResult)

                Case iCommand.Name = "SaveElement"
                    Dim uAllowed As Boolean = False
                    ' Save is offered for a reusable element with change access that uses
                    ' something, or for a new reusable element that is not a query.
                    uAllowed = (Reusable AndAlso IsChangeGranted AndAlso Not IsInitial) OrElse _
                               (Reusable AndAlso IsNew AndAlso Not TypeOf Me Is QDbQuery)
                    ToCommandAllowed(uAllowed, cResult)

                Case iCommand.Name = "SaveAsElement"
                    ToCommandAllowed(Not IsInitial, cResult)
                Case iCommand.Name = "EditText"
                    ToCommandAllowed(If(IsChangeGranted = True AndAlso QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), True, False), cResult)
                Case iCommand.Name = "NewCalculated"
                    ToCommandAllowed(True, cResult)
                Case iCommand.Name = "NewRestricted"
                    ToCommandAllowed(True, cResult)
                Case TypeOf iCommand Is QDbCommandNewBase
                    ToCommandAllowed(IsDisplayAllowed, cResult)

                Case TypeOf iCommand Is QDbCommandEdit
                    ToCommandAllowed(CInt(AccessAchieved()) >= CInt(QDeAccess.Display), cResult)

                Case iCommand.Name = "WhereUsed"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "Document"
                    ToCommandAllowed(If(Reusable AndAlso Not IsNew, True, False), cResult)

                Case iCommand.Name = "Cut"
                    ToCommandAllowed(True, cResult)
                Case iCommand.Name = "Copy"
                    ToCommandAllowed(True, cResult)

                Case iCommand.Name = "RemoveModelObject"
                    ToCommandAllowed(Not QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), cResult)

                Case iCommand.Name = "Delete"
                    ToCommandAllowed(CInt(AccessAllowed()) >= CInt(QDeAccess.Delete), cResult)
                Case iCommand.Name = "DeleteQuery"
                    ToCommandAllowed(CInt(AccessAllowed()) >= CInt(QDeAccess.Delete), cResult)
                Case iCommand.Name = "CreateInverseFormulas"
                    ToCommandAllowed(False, cResult)
                Case Else
                    ToCommandAllowed(IsDisplayAllowed, cResult)
            End Select
            If cResult = QDeCommandAllowed.AskArea Then
                uArea = ParentArea(iCommandContext.AreaType)
                If uArea Is Nothing Then
                    cResult = QDeCommandAllowed.Nil
                Else
                    uArea.CommandAllowed(iCommand, iCommandContext, cResult)
                End If
            End If

        End If
    End Sub
#End Region

#Region "$.QDbElement.Name, Text and Description.Method.Undo/Redo"
    ''' <summary>
    ''' Only acts when no buffer exists yet, so one command yields one snapshot. The view is asked
    ''' to prepare first. The snapshot serializes ElementsToSave with IsToUndo set and the owning
    ''' query attached, so the undo-only tables and flat positions are written too.
    ''' </summary>
    Public Overridable Sub ToUndo(ByRef cUndoBuffer As QDbUndoRedoBuffer, Optional ByVal iCommandContext As QDbCommandContext = Nothing)
        If cUndoBuffer Is Nothing Then
            cUndoBuffer = New QDbUndoRedoBuffer(Me)
            If iCommandContext IsNot Nothing Then
                cUndoBuffer.CommandContext = iCommandContext

                Dim uView As IQDView = FindMyView(iCommandContext.AreaType)
                If Not uView Is Nothing Then
                    uView.PrepareUndo()
                End If
            End If

            Dim uTables As New Hashtable
            Dim uElementsToUndo As QDcElement = ElementsToSave()
            Dim uCopyInfo As New QDbCopyInfo(Nothing)
            uCopyInfo.IsToUndo = True
            If TypeOf Me Is QDbQuery Then
                uCopyInfo.Query = CType(Me, QDbQuery)
            Else
                uCopyInfo.Query = CType(Parent(QDeElementType.Query), QDbQuery)
            End If
            Me.ToTables(uTables, uElementsToUndo, uCopyInfo)
            cUndoBuffer.SerializedContent = uTables
        End If

    End Sub

    ''' <summary>
    ''' Basic Undo method for reusable  Elements (restore of component from table data with UsingClear)
    ''' </summary>
    Public Overrides Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean
        ' The current state is saved into the redo buffer first, then Using is cleared. An element
        ' is instantiated for each stored ELTDIR row and all rows are replayed through FromTables
        ' against the global registry. A text-and-using change is raised at the end.
        ToUndo(cRedoBuffer, cUndoBuffer.CommandContext)

        UsingClear()

        Dim uElement As QDbElement
        Dim uTables As Hashtable = cUndoBuffer.SerializedContent

        Dim uEltDirUndoTable As RSZ_X_ELTDIRTable = CType(uTables(IRZX0.QueryTableName.Cast_RSZ_X_ELTDIR), RSZ_X_ELTDIRTable)
        For Each uEltDir As RSZ_X_ELTDIR In uEltDirUndoTable
            uElement = Create(uEltDir, uTables, False)
        Next

        FromTables(cUndoBuffer.SerializedContent, QDgGlobal.Elements)

        OnElementChanged(QDaChangeDetailEventArgs.TextAndUsing)
        Return True
    End Function

    ''' <summary>
    ''' Returns the views of this element except the message, property selector, debug and
    ''' where-used views; removal runs over an array snapshot.
    ''' </summary>
    Public Overridable Function FindMessageViews() As QDcView
        Dim uViews As QDcView = Nothing
        Dim uAreaType As QDeAreaType
        Dim uView As IQDView

        OnViewsGet(uViews)

        For Each uView In uViews.ToArray()
            uAreaType = uView.DisplayContext.AreaType
            Select Case uAreaType
                Case QDeAreaType.Message, QDeAreaType.PropertySelector, QDeAreaType.DebugView, QDeAreaType.WhereUsedInfo
                    uViews.Remove(uView)
            End Select
        Next

        Return uViews
    End Function

    ''' <summary>
    ''' Return the View of the Element or CollectionEntry for specified window
    ''' </summary>
    ''' <param name="iAreaType">which window AreaType</param>
    ''' <returns>Window with Element or CollectionEntry as ModelObject, Nothing if the Element is not displayed</returns>
    Public Overridable Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView
        ' Returns the first view whose display context matches the area, or Nothing.
        Dim uMyView As IQDView = Nothing
        Dim uView As IQDView
        Dim uViews As QDcView = Nothing
        OnViewsGet(uViews)
        For Each uView In uViews
            If uView.DisplayContext.AreaType = iAreaType Then
                uMyView = uView
                Exit For
            End If
        Next
        Return uMyView
    End Function
#End Region

#Region "$.QDbElement.Name, Text and Description.Method.Content.PasteEntries (common buffer clipboard)"
    ''' <summary>
    ''' Paste/insert  Elements from bufferList into clipboard-Element with given position
    ''' </summary>
    ''' <param name="iEntries">keys to move or insert</param>
    ''' <param name="iPosition">new position in the collection</param>
    ''' <param name="iMove">move (i.e. remove and insert) or insert only</param>
    ''' <returns>True = successful, i.e. position has been adjusted</returns>
    Public Function PasteEntries(ByVal iPasteInfo As QDbPasteInfo, ByVal iEntries As QDcElement, _
            ByVal iPosition As Integer, ByVal iRelativePosition As QDeRelativePositions, _
            ByVal iMove As Boolean, ByVal iFocusOnNextRefresh As QDeAreaType) As Boolean

        ' Move mode first looks for an anchor, the first entry at or after the insert position
        ' that is not being moved. Example: Using [A, B, C, D] with A and B moved to position 0
        ' reads A, B, then C, so C is the anchor. The moved entries are set to the old list
        ' length, and the insert position becomes the anchor's new index, which places them before
        ' the anchor.
        If iMove Then
            ' Move mode
            Dim uMovedEntry As QDbElement = Nothing

            ' Remember length
            Dim uLastEntryPosition As Integer = [Using].Count

            ' If not last position:
            ' Try to find the first of the moved entries after the insert position.
            If iPosition < [Using].Count Then
                Do
                    uMovedEntry = [Using](iPosition)
                    iPosition += 1
                Loop While iEntries.Contains(uMovedEntry) AndAlso iPosition < uLastEntryPosition
            End If

            ' Move the entries
            iPosition = uLastEntryPosition

            For Each uEntry As QDbElement In iEntries ' from Start
                UsingIndexOf(uEntry) = iPosition
            Next

            ' Was there an entry after the insert position remember and use its position
            If Not uMovedEntry Is Nothing Then
                iPosition = UsingIndexOf(uMovedEntry)
            End If

        Else
            ' Insert mode
            For Each uEntry As QDbElement In iEntries ' from Start
                ' Insert mode: drilldowns pasted into a sheet area take on the sheet's area type
                ' before being added.
                If TypeOf uEntry Is QDbDrilldown AndAlso QDgGlobal.AreaChecks.AreaIsSheet(AreaType) Then
                    uEntry.AreaType = AreaType
                End If
                UsingAdd(uEntry)
            Next

        End If

        ' Set positions
        Dim uDisposition As Integer = -1
        ' Entries are placed at consecutive positions from the insert position on. Structure
        ' members are also re-parented: pasted on a structure they become top-level, on an item
        ' they become its children at indices 0, 1, 2 in paste order, and above or below a member
        ' they join that member's parent. Below advances the index per entry, so entries follow
        ' the target in paste order.
        For Each uEntry As QDbElement In iEntries ' from Start
            UsingIndexOf(uEntry) = iPosition
            uEntry.FocusOnNextRefresh = iFocusOnNextRefresh
            iPosition += 1  ' next position
            If TypeOf uEntry Is IQDStructureMember Then
                Dim uStructureMember As IQDStructureMember = CType(uEntry, IQDStructureMember)  ' Member to paste
                If TypeOf iPasteInfo.Target Is QDbStructure Then
                    uStructureMember.ParentMember = Nothing
                    iPasteInfo.Target.Expanded(QDeAreaType.Nil) = True
                ElseIf iPasteInfo.TargetIsStructureMember() Then
                    Dim uTargetMember As IQDStructureMember = CType(iPasteInfo.Target, IQDStructureMember)
                    Select Case iRelativePosition
                        Case QDeRelativePositions.OnItem   ' as a Childmember of iPasteInfo.Target
                            ' insert as child member of target
                            uStructureMember.ParentMember = uTargetMember
                            uTargetMember.Expanded(QDeAreaType.Nil) = True
                            uDisposition += 1
                            uTargetMember.ChildMembers.IndexOf(uEntry) = uDisposition

                        Case QDeRelativePositions.Above    ' as a member above iPasteInfo.Target
                            ' insert as member before the target
                            uStructureMember.ParentMember = uTargetMember.ParentMember
                            If uTargetMember.ParentMember IsNot Nothing Then
                                ' insert after the first entry above the target
                                If uDisposition < 0 Then uDisposition = uTargetMember.ParentMember.ChildMembers.IndexOf(CType(uTargetMember, QDbElement))
                                uTargetMember.ParentMember.ChildMembers.IndexOf(uEntry) = uDisposition
                            End If

                        Case QDeRelativePositions.Below    ' as a member below iPasteInfo.Target
                            ' insert as member behind the target
                            uStructureMember.ParentMember = uTargetMember.ParentMember
                            If uTargetMember.ParentMember IsNot Nothing Then
                                ' insert after the first entry behind the target
                                If uDisposition < 0 Then uDisposition = uTargetMember.ParentMember.ChildMembers.IndexOf(CType(uTargetMember, QDbElement))
                                uDisposition += 1
                                uTargetMember.ParentMember.ChildMembers.IndexOf(uEntry) = uDisposition
                            End If

                    End Select
                End If
                ' The owning structure is expanded so the pasted members become visible.
                If uStructureMember IsNot Nothing Then
                    uStructureMember.ParentStructure.Expanded(QDeAreaType.Nil) = True
                End If
            End If
        Next

        Return True
    End Function
#End Region

#Region "$.QDbElement.Name, Text and Description.Method.Content.BeginInit/EndInit"
    ''' <summary>
    ''' Starts a load or edit cycle: events are held back and the deferred flags are reset.
    ''' </summary>
    Public Overridable Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        mInitializing = True
        BeforeInitializePrepareEvents()
    End Sub

    ''' <summary>
    ''' The flag is cleared first so the replayed events really fire and UsingRefresh is not
    ''' skipped.
    ''' </summary>
    Public Overridable Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        mInitializing = False
        AfterInitializePrepareEvents()
        UsingRefresh()
    End Sub
#End Region

#Region "$.QDbElement.Debug/Footprint.Methods.Debug"
    Public Overrides ReadOnly Property _Debug() As String
        Get
            ' Debugger display showing the class name, text, technical name and UID.
            Return String.Format("{3:10}: {0} ({1}) [{2}]", Text.Value, Name.Value, Uid, QDgDebug.DebugClassName(Me.GetType()))
        End Get
    End Property
#End Region

#Region "$.QDbElement.Metadata.Query related.Methods"
    ''' <summary>
    ''' First looks for a direct user that is an area passing the delegate check. Failing that, it
    ''' recurses through users that are not areas, sheets, filters or queries, so the search stops
    ''' at those containers.
    ''' </summary>
    Public Overridable Function ParentArea(ByVal iAreaCheckDelegate As QDgGlobal.DelegateForAreaCheck) As QDbArea
        Dim uUsedElement As QDbElement

        ' Check only direct parents
        Dim uRetValue As QDbArea = Nothing
        For Each uUsedElement In WhereUsed
            If TypeOf uUsedElement Is QDbArea Then
                If iAreaCheckDelegate.Invoke(uUsedElement.AreaType) Then
                    uRetValue = CType(uUsedElement, QDbArea)
                    Exit For
                End If
            End If
        Next

        If uRetValue Is Nothing Then
            For Each uUsedElement In WhereUsed
                If Not TypeOf uUsedElement Is QDbArea AndAlso _
                   Not TypeOf uUsedElement Is QDbSheet AndAlso _
                   Not TypeOf uUsedElement Is QDbFilter AndAlso _
                   Not TypeOf uUsedElement Is QDbQuery Then
                    uRetValue = uUsedElement.ParentArea(iAreaCheckDelegate)
                    If Not uRetValue Is Nothing Then
                        Exit For
                    End If
                End If
            Next
        End If
        Return uRetValue
    End Function

    ''' <summary>
    ''' Get the Area where the Element is displayed.
    ''' </summary>
    Public Overridable Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
        ' Looks at direct users only and has no early exit, so when several areas match, the last
        ' one in WhereUsed is returned.
        Dim uParentArea As QDbArea = Nothing
        Dim uElement As QDbElement

        ' Check only direct parents
        For Each uElement In WhereUsed
            If TypeOf uElement Is QDbArea Then
                If iAreaType = QDeAreaType.Nil OrElse iAreaType = uElement.AreaType Then
                    uParentArea = CType(uElement, QDbArea)
                End If
            End If
        Next

        Return uParentArea
    End Function

    ''' <summary>
    ''' Get the parent Element of this Element (the first Element using this one).
    ''' </summary>
    Public Overridable Function Parent() As QDbElement
        ' The first user in WhereUsed counts as the parent, or Nothing when there is none.
        Dim uParentComponent As QDbElement = Nothing

        If WhereUsed.Count > 0 Then
            uParentComponent = WhereUsed(0)
        End If
        Return uParentComponent
    End Function

    ''' <summary>
    ''' Look up the first parent element, e.g. Drilldown -> Sheet
    ''' </summary>
    Public Overridable Function Parent(ByVal iElementType As QDeElementType) As QDbElement
        ' Depth-first search up WhereUsed for the first element of the requested type. The lock
        ' returns Nothing when the walk re-enters this element, which ends cycles.
        Dim uParentComponent As QDbElement = Nothing
        If Not mParentLocked Then
            mParentLocked = True
            If WhereUsed.Count = 0 Then
                uParentComponent = Nothing
            Else
                For Each uElement As QDbElement In WhereUsed
                    If uElement.ElementType = iElementType Then
                        uParentComponent = uElement
                    Else
                        uParentComponent = uElement.Parent(iElementType)
                    End If
                    If Not uParentComponent Is Nothing Then
                        Exit For
                    End If
                Next
            End If
            mParentLocked = False
        End If
        Return uParentComponent
    End Function

    ''' <summary>
    ''' Reuses an existing row for the same source and target UID pair, so an element reached twice,
    ''' for example through a private element, gets one row whose position is overwritten by the
    ''' later visit. New rows start with zero positions and OPTIONAL false.
    ''' </summary>
    Protected Overridable Function CreateXREFLine(ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByVal iToTableInfo As QDbCopyInfo) As RSZ_X_ELTXREF
        Dim uFound As Boolean
        Dim uEltXRef As RSZ_X_ELTXREF = Nothing
        Dim uSourceUid As String = iSource.UidGet(iToTableInfo)
        Dim uTargetUid As String = iTarget.UidGet(iToTableInfo)
        uFound = False
        For Each uEltXRef In itEltXRef
            If uEltXRef.SELTUID = uSourceUid AndAlso uEltXRef.TELTUID = uTargetUid Then
                uFound = True
                Exit For
            End If
        Next
        If Not uFound Then
            uEltXRef = New RSZ_X_ELTXREF
            itEltXRef.Add(uEltXRef)
            uEltXRef.SELTUID = uSourceUid
            uEltXRef.TELTUID = uTargetUid
            uEltXRef.OPTIONAL = QDgEnum.ToAbap(False)
            uEltXRef.POSN = QDgEnum.ToAbap(0, 10)
            uEltXRef.FLAT_POSN = QDgEnum.ToAbap(0, 10)
        End If
        Return uEltXRef
    End Function

    ''' <summary>
    ''' Clearing an element means dropping all its references through UsingClear.
    ''' </summary>
    Public Overridable Sub Clear()
        UsingClear()
    End Sub
#End Region

#Region "$.QDbElement.Access"
    ''' <summary>
    ''' Only reusable elements are locked on the server. On success each returned task is copied
    ''' into the CorrectionRequest of the element it names, looked up in the global registry. The
    ''' result is IsEnqueued, which non-reusable elements always report as True.
    ''' </summary>
    Protected Overridable Function Enqueue() As Boolean
        Dim uException As SAP.Connector.RfcException
        Dim uLocked As Boolean
        Dim uSubrc As Integer
        Dim uEltTasks As RSZ_X_ELTTASKTable
        Dim uElement As QDbElement
        If Reusable Then
            uEltTasks = New RSZ_X_ELTTASKTable
            uException = Nothing
            Try
                CommunicationFactory.RZX0.rszxComponentEnqueue(Name.Value, Uid, "", "E", uLocked, uEltTasks, uSubrc)
            Catch ex As SAP.Connector.RfcException
                uException = ex
                uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            If QDbMessageManager.GetServerError(uSubrc, uException, 1, "") Then
                uElement = Nothing
                For Each uEltTask As RSZ_X_ELTTASK In uEltTasks
                    If uEltTask.TASK <> "" Then
                        ElementLookup(uEltTask.ELTUID, uElement, QDgGlobal.Elements)
                        uElement.CorrectionRequest = uEltTask.TASK
                    End If
                Next
                pIsEnqueued = True
            Else
                pIsEnqueued = False
            End If
        End If
        Return IsEnqueued
    End Function

    ''' <summary>
    ''' Releases the server lock. The flag stays set when the server reports an error.
    ''' </summary>
    Protected Overridable Sub Dequeue()
        Dim uException As SAP.Connector.RfcException
        Dim uSubrc As Integer
        If pIsEnqueued Then
            uException = Nothing
            Try
                CommunicationFactory.RZX0.rszxComponentDequeue("", Uid, "", "E", uSubrc)
            Catch ex As SAP.Connector.RfcException
                uException = ex
                uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            pIsEnqueued = Not QDbMessageManager.GetServerError(uSubrc, uException, 1, "")
        End If
    End Sub

    ''' <summary>
    ''' With the capability, the stored timestamp is checked against the server and a failed check
    ''' counts as outdated; without it the component is always treated as outdated. An outdated
    ''' component is loaded again through Load and Reloaded is raised. Returns True on every path.
    ''' </summary>
    Protected Function Reload() As Boolean
        Dim uElement As QDbElement = Nothing
        Dim uTimeStamp As String = ""
        Dim uOutdated As Boolean
        Dim uException As SAP.Connector.RfcException
        Dim uSubrc As Integer
        If Reusable Then
            If QDgCapabilities.IsApolloBeta() Then
                uException = Nothing
                Try
                    CommunicationFactory.RZX0.rszxComponentTimestampChk(Name.Value, Uid, "", mTimeStamp, uTimeStamp, uOutdated, uSubrc)
                Catch ex As SAP.Connector.RfcException
                    uException = ex
                    uSubrc = CommunicationFactory.CRfcError.RfcErrorCall
                End Try
                If Not QDbMessageManager.GetServerError(uSubrc, uException, 1, "") Then
                    uOutdated = True
                End If
            Else
                uOutdated = True
            End If
            If uOutdated Then
                uElement = Load(ElementType, "", Uid, "")
                OnReloaded(QDaEventArgs.Empty)
            End If
        End If
        Return True
    End Function

    Protected Overridable Function ModelParent() As QDbElement
        Return ParentComponent()
    End Function

    ''' <summary>
    ''' In offline mode an unset value reads as the full right set, without being stored.
    ''' </summary>
    Protected Overridable Property pAccessAllowed() As QDeAccess
        Get
            If QDgGlobal.IsOfflineMode AndAlso mAccessAllowed = QDeAccess.Nil Then
                Return QDeAccess.Display Or QDeAccess.Use Or QDeAccess.Edit Or QDeAccess.Delete
            End If
            Return mAccessAllowed
        End Get
        Set(ByVal Value As QDeAccess)
            mAccessAllowed = Value
        End Set
    End Property

    ''' <summary>
    ''' Whatever level is requested, an unset value becomes the full right set, Display, Use, Edit
    ''' and Delete.
    ''' </summary>
    Private Sub GrantAccess(ByVal iRequestedAuthority As QDeAccess)
        If pAccessAllowed = QDeAccess.Nil Then
            pAccessAllowed = QDeAccess.Display Or QDeAccess.Use Or QDeAccess.Edit Or QDeAccess.Delete
        End If
    End Sub

    ''' <summary>
    ''' A reusable element uses its own rights, granting the full set when none is stored. A
    ''' non-reusable element inherits from its model parent, and at the top of a chain with no
    ''' parent the result is Delete.
    ''' </summary>
    Public Overridable Function AccessAllowed() As QDeAccess
        Dim uAccess As QDeAccess = pAccessAllowed
        If Reusable Then
            If uAccess = QDeAccess.Nil Then
                GrantAccess(QDeAccess.Delete)
            End If
            uAccess = pAccessAllowed
        Else
            Dim uModelParent As QDbElement = ModelParent()
            If uModelParent Is Nothing Then
                uAccess = QDeAccess.Delete
            Else
                uAccess = uModelParent.AccessAllowed()
            End If
        End If
        Return uAccess
    End Function

    ''' <summary>
    ''' For a saved reusable element the obtained level is worked out once: Display when any right
    ''' is allowed, otherwise None. New or non-reusable elements take the parent's level, or Delete
    ''' without a parent.
    ''' </summary>
    Public Overridable Function AccessAchieved() As QDeAccess
        If Reusable AndAlso Not IsNew Then
            If mAccessAchieved = QDeAccess.Nil Then
                If AccessAllowed() > QDeAccess.None Then
                    mAccessAchieved = QDeAccess.Display
                Else
                    mAccessAchieved = QDeAccess.None
                End If
            End If
            Return mAccessAchieved
        End If
        Dim uModelParent As QDbElement = ModelParent()
        If uModelParent Is Nothing Then
            Return QDeAccess.Delete
        End If
        Return uModelParent.AccessAchieved()
    End Function

    ''' <summary>
    ''' Raises the obtained level when it is allowed. Example: obtained Display, requested Edit and
    ''' Edit allowed: a reusable element that is not locked is enqueued; on success it is reloaded,
    ''' set to Edit and redisplayed, and when the lock fails it ends at Use. A level above the
    ''' allowed one posts error 48 naming the next step up from the current level.
    ''' </summary>
    Public Overridable Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean
        If iLevel > AccessAchieved() Then
            If iLevel <= AccessAllowed() Then
                If iLevel >= QDeAccess.Edit Then
                    If IsEnqueued Then
                        mAccessAchieved = iLevel
                    ElseIf Enqueue() Then
                        If Reload() Then
                            mAccessAchieved = iLevel
                            OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
                        End If
                    Else
                        mAccessAchieved = QDeAccess.Use
                    End If
                Else
                    mAccessAchieved = iLevel
                End If
            Else
                Dim uAccessText As String = ""
                Dim uObjectName As String = Description(QDeDescriptionType.ObjectName)
                Dim uText As String = Description(QDeDescriptionType.Text)
                Select Case mAccessAchieved
                    Case QDeAccess.None
                        uAccessText = QDgGlobal.TextPool("ZUD", "Display")
                    Case QDeAccess.Display, QDeAccess.Use
                        uAccessText = QDgGlobal.TextPool("ZUC", "Change")
                    Case QDeAccess.Edit
                        uAccessText = QDgGlobal.TextPool("ZUB", "Delete")
                End Select
                QDbMessageManager.MessageList = New QDcMessage("")
                QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 48, "R9E", uAccessText, uObjectName, uText, "", False)
            End If
        End If
        Return AccessAchieved() >= iLevel
    End Function

    ''' <summary>
    ''' Dropping below Edit while locked reloads the component when it is changed, dequeues it and
    ''' redisplays. The requested level is stored in every case and True is returned.
    ''' </summary>
    Public Overridable Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) As Boolean
        If iLevel < AccessAchieved() AndAlso iLevel < QDeAccess.Edit AndAlso IsEnqueued Then
            If Changed Then
                Reload()
            End If
            mAccessAchieved = iLevel
            Dequeue()
            OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        End If
        mAccessAchieved = iLevel
        Return True
    End Function

    ''' <summary>
    ''' Applies the release to every reusable element in the UsingDeep closure.
    ''' </summary>
    Public Sub ReleaseAccessLevelDeep(ByVal iLevel As QDeAccess)
        For Each uElement As QDbElement In UsingDeep()
            If uElement.Reusable Then
                uElement.ReleaseAccessLevel(iLevel)
            End If
        Next
    End Sub
#End Region

#Region "$.QDbElement.InputMode and Switch"
    ''' <summary>
    ''' When this element's input mode changes, every user that is a non-inverse formula in input
    ''' mode "U" follows it: an inverse formula is created when this element's mode is "U", and
    ''' otherwise empty inverse formulas are removed. Ignored while initializing.
    ''' </summary>
    Private Sub InputModeChangedHandler(ByVal iSource As Object, ByVal iE As QDaEventArgs) Handles pInputMode.ValueChanged
        If Not Initializing Then
            For Each uElement As QDbElement In WhereUsed
                If TypeOf uElement Is IQDFormulaInverse AndAlso Not CType(uElement, IQDFormulaInverse).IsInverse AndAlso uElement.InputMode.ValueResolved() = "U" Then
                    If InputMode.ValueResolved() = "U" Then
                        CType(uElement, QDbFormula).CreateInverseFormula(QDeAreaType.Nil)
                    Else
                        CType(uElement, QDbFormula).RemoveEmptyInverseFormula(False)
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Collects the elements that must carry the same switch value; the collecting overload is
    ''' empty at this level.
    ''' </summary>
    Public Overridable Function GetSwitchDependencies() As QDcElement
        Dim uElements As New QDcElement("QDbElement::GetSwitchDependencies")
        GetSwitchDependencies(uElements)
        Return uElements
    End Function

    Protected Overridable Sub GetSwitchDependencies(ByVal cElements As QDcElement)
    End Sub

    ''' <summary>
    ''' Copies a new switch value to every dependent element and marks this element changed. The
    ''' lock stops the bounce when a dependent's own handler writes back, and nothing is copied
    ''' while initializing.
    ''' </summary>
    Private Sub SwitchValueChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles mSwitch.ValueChanged
        Dim uDependencies As QDcElement
        Dim uSwitch As String
        If Not mSwitchChangingLocked Then
            mSwitchChangingLocked = True
            If Not Initializing Then
                uDependencies = GetSwitchDependencies()
                uSwitch = Switch.Value
                Changed = True
                OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
                For Each uElement As QDbElement In uDependencies
                    If uElement.Switch.Value <> uSwitch Then
                        uElement.Switch.Value = uSwitch
                    End If
                Next
            End If
            mSwitchChangingLocked = False
        End If
    End Sub

    ''' <summary>
    ''' An element without a switch adopts the switch of the first used element whose dependencies
    ''' include it, then stops.
    ''' </summary>
    Public Sub SwitchValueUpdate()
        If Not WithSwitch(False) Then
            For Each uElement As QDbElement In [Using]
                If uElement.WithSwitch(False) Then
                    Dim uDependencies As QDcElement = uElement.GetSwitchDependencies()
                    If uDependencies.Contains(Me) Then
                        Switch.Value = uElement.Switch.Value
                        Return
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Without iDeep, or when this element has its own switch, only the own value counts. With
    ''' iDeep and an empty own switch, any non-empty switch in the UsingDeep closure makes the
    ''' result True.
    ''' </summary>
    Public Overridable ReadOnly Property WithSwitch(Optional ByVal iDeep As Boolean = False) As Boolean
        Get
            Dim uWithSwitch As Boolean = False
            If Switch.Value = "" AndAlso iDeep <> False Then
                For Each uElement As QDbElement In UsingDeep()
                    If uElement.Switch.Value <> "" Then
                        uWithSwitch = True
                        Exit For
                    End If
                Next
            Else
                uWithSwitch = Not (Switch.Value = "")
            End If
            Return uWithSwitch
        End Get
    End Property
#End Region

End Class   'QDbElement
