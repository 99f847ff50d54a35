' Models a filter that holds two areas, FilterSpace and FilterState, which Init creates and adds
' to the Using list. A filter can use another filter as its sub-filter. UsingAdd and UsingRemove
' route such elements to AddFilter and RemoveFilter, which mirror the sub-filter's FilterState
' drilldowns into this filter's FilterState through PropertyProvider links, subscribe to or drop
' its add and remove events, and request a redisplay. Sheets registered through RegisterSheet feed
' their aggregated, row and column elements into FilterState through the same handlers.
' Persistence runs through FromTable, the Load overloads and ToTable overrides that write only
' under IsApolloBeta or in copy mode, while display and command checks depend on Reusable.
Option Explicit On 
Option Strict On
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.IRZX0
Imports dramevel.bi.et.Communication.RZX0
Imports SAP.Connector
Friend Class QDbFilter
    Inherits QDbGroup

#Region "Constructors"
    ''' <summary>
    ''' The shared Empty prototype is built with the private parameterless constructor, which skips
    ''' Init, so it has no FilterSpace or FilterState and carries only a text and the Filter area
    ''' type. EmptyInstance returns this one object on every call.
    ''' </summary>
    Shared Sub New()

        Empty = New QDbFilter()
        Empty.Text.Value = QDgGlobal.TextPool("ZZU", "<New filter>")
        Empty.AreaType = QDeAreaType.Filter

    End Sub

    Public Overrides Function EmptyInstance() As QDbElement

        Return Empty

    End Function

    ''' <summary>
    ''' Handles adds in the sub-filter's FilterState and in registered sheet areas, telling them
    ''' apart by the sender's area type.
    ''' </summary>
    Private Sub ElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)

        Dim sElement As QDbElement
        Dim sDrilldown As QDbDrilldown
        Dim sDrilldownNew As QDbDrilldown

        sElement = iEventArgs.Element
        If QDgGlobal.AreaChecks.AreaIsFilter(iSender.AreaType) Then
            ' In a filter area the element must be a QDbDrilldown, otherwise CType throws
            ' InvalidCastException. A new drilldown for the same characteristic goes into the
            ' matching area of this filter and is then linked to the source through
            ' PropertyProvider. For a filter area type other than FilterSpace or FilterState, the
            ' drilldown is created and linked but added nowhere.
            sDrilldown = CType(sElement, QDbDrilldown)
            sDrilldownNew = CreateDrilldown(sDrilldown.Characteristic, iSender.AreaType)
            If iSender.AreaType = QDeAreaType.FilterSpace Then
                FilterSpace.UsingAdd(sDrilldownNew)
            ElseIf iSender.AreaType = QDeAreaType.FilterState Then
                FilterState.UsingAdd(sDrilldownNew)
            End If
            sDrilldownNew.PropertyProvider = sDrilldown
        ElseIf QDgGlobal.AreaChecks.AreaIsSheet(iSender.AreaType) AndAlso Not TypeOf sElement Is QDbStructure Then
            ' Sheet elements other than structures are added to FilterState only if it does not
            ' already use them, so an element is never added twice.
            If Not FilterState.UsingContains(sElement) Then FilterState.UsingAdd(sElement)
        End If

    End Sub

    ''' <summary>
    ''' Reverses ElementAddHandler for the same two event sources.
    ''' </summary>
    Private Sub ElementRemoveHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)

        Dim sElement As QDbElement
        Dim sSheet As QDbSheet
        Dim sDrilldown As QDbDrilldown
        Dim sDrilldownNew As QDbDrilldown

        sElement = iEventArgs.Element
        sSheet = Nothing
        If QDgGlobal.AreaChecks.AreaIsFilter(iSender.AreaType) Then
            ' Detaches the property provider of the drilldown that CreateDrilldown returns for the
            ' removed element's characteristic.
            sDrilldown = CType(sElement, QDbDrilldown)
            sDrilldownNew = CreateDrilldown(sDrilldown.Characteristic, iSender.AreaType)
            sDrilldownNew.PropertyProvider = Nothing
        ElseIf QDgGlobal.AreaChecks.AreaIsSheet(iSender.AreaType) AndAlso Not TypeOf sElement Is QDbStructure Then
            ' The parent sheet is found only for aggregated and row/column areas; for any other
            ' sender sSheet stays Nothing and FilterState is left unchanged.
            If TypeOf iSender Is QDbAreaAggregated Then
                sSheet = CType(iSender, QDbAreaAggregated).ParentSheet
            ElseIf TypeOf iSender Is QDbAreaRowsCols Then
                sSheet = CType(iSender, QDbAreaRowsCols).ParentSheet
            End If
            ' The element leaves FilterState only when the sheet no longer reports it through
            ' UsingContains; an element the sheet still uses stays.
            If sSheet IsNot Nothing AndAlso Not sSheet.UsingContains(sElement) Then
                If FilterState.UsingContains(sElement) Then FilterState.UsingRemove(sElement)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets the element kinds and required tables, then creates both areas with this filter as
    ''' owner and adds them to Using. Neither area is a QDbFilter, so the UsingAdd override does not
    ''' treat them as sub-filters.
    ''' </summary>
    Private Sub Init()

        pElementType = QDeElementType.Filter
        pElementSubType = QDeElementType.Filter
        pRequiredTables = QueryTableName.QueryDesignerTables
        AreaType = QDeAreaType.Filter

        mRelatedGroups = New QDcElement("QDbFilter::RelatedGroups")

        mFilterSpace = New QDbAreaFilterSpace(Me)
        mFilterState = New QDbAreaFilterState(Me)

        UsingAdd(mFilterSpace)
        UsingAdd(mFilterState)

    End Sub

    Private Sub New()
    End Sub

    ''' <summary>
    ''' This constructor alone runs Init, so every filter except Empty has both areas.
    ''' </summary>
    Private Sub New(ByVal iUid As String)

        MyBase.New(iUid)

        Init()

    End Sub

    Friend Shared Function Create(ByVal iUid As String) As QDbFilter

        Dim sElement As QDbElement

        ' An element already registered under the uid is returned instead of constructing a new
        ' filter. A registered element of another type raises QDxElementException rather than
        ' being replaced.
        sElement = QDgGlobal.Elements(iUid)
        If sElement Is Nothing Then
            sElement = New QDbFilter(iUid)
        ElseIf Not TypeOf sElement Is QDbFilter Then
            Throw New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", sElement.Text.Value, sElement.Uid, sElement.GetType().Name, "QDbSelectionObject")) With {.Uid = sElement.Uid}
        End If

        Return CType(sElement, QDbFilter)

    End Function

#End Region
#Region "Structure"
    Public ReadOnly Property SubFilter() As QDbFilter
        Get
            Return Me.mSubFilter
        End Get
    End Property
    Public ReadOnly Property WithSubFilter() As Boolean
        Get
            Return Me.SubFilter IsNot Nothing
        End Get
    End Property
    Public Overloads Overrides ReadOnly Property IsInitial() As Boolean
        Get
            Dim sElement As QDbElement
            Dim sIsInitial As Boolean

            ' Starts as True, so a filter with no areas counts as initial. Only QDbArea children
            ' are checked, so a sub-filter in Using does not count, and the loop stops at the
            ' first area that is not initial.
            sIsInitial = True
            For Each sElement In Me.Using
                Select Case True
                    Case TypeOf sElement Is QDbArea
                        sIsInitial = sElement.IsInitial
                End Select
                If Not sIsInitial Then Exit For
            Next
            Return sIsInitial
        End Get
    End Property
    Public Overrides ReadOnly Property IsPrivate() As Boolean
        Get
            ' Depends only on the capability check, not on this filter's contents.
            Return QDgCapabilities.IsPreApollo()
        End Get
    End Property
#End Region
#Region "Areas"
    Public ReadOnly Property FilterSpace() As QDbAreaFilterSpace
        Get
            Return Me.mFilterSpace
        End Get
    End Property
    Public ReadOnly Property FilterState() As QDbAreaFilterState
        Get
            Return Me.mFilterState
        End Get
    End Property
    Public ReadOnly Property IsFilterStateRestricted() As Boolean
        Get
            Dim sElement As QDbElement

            ' When no restricted selection is found, the getter falls off the end and returns the
            ' Boolean default, False.
            For Each sElement In Me.FilterState.Using
                If TypeOf sElement Is QDbSelection AndAlso CType(sElement, QDbSelection).IsSelectionStateRestricted Then
                    Return True
                End If
            Next
        End Get
    End Property
#End Region
#Region "Load/Save"
    Public Shared Function Load(ByVal iName As String) As QDbFilter
        Return CType(QDbElement.Load(QDeElementType.Filter, iName), QDbFilter)
    End Function
    Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider, ByVal iSelectionObjectType As QDeInfoObjectType) As QDcElement

        Dim sVersion As String

        Dim sElements As Hashtable = Nothing
        Dim sCollection As QDcElement
        Dim sElement As QDbElement

        sCollection = New QDcElement("QDbSelectionObject::Load")

        ' FilterRecent requests version R; every other type, including Nil from the one-argument
        ' overload, requests a single blank.
        Select Case iSelectionObjectType
            Case QDeInfoObjectType.FilterRecent
                sVersion = "R"
            Case Else
                sVersion = " "
        End Select

        Dim sIsChanged As Boolean
        Dim sException As RfcException
        Dim sRetCode As Integer
        QDgDebug.WriteTime(QDgGlobal.DisplayClassAndMethod & "- FunctionModule ComponentGet")
        sException = Nothing
        ' An RFC failure is caught into sException and given return code 20000, so both outcomes
        ' are judged by GetServerError.
        Try
            CommunicationFactory.RZX0.rszxComponentGet(Nothing, Nothing, Nothing, True, QDgEnum.ToAbap(QDeElementType.Filter),
                                                       iInfoProvider.Name.Value, Nothing, sVersion, Nothing, sIsChanged, sElements, sRetCode)
        Catch sException
            sRetCode = 20000
        End Try
        ' Elements are created only when GetServerError returns True; otherwise the empty
        ' collection is returned. Only filters are kept, and the temporary collection from
        ' CreateElements is disposed afterwards.
        If QDbMessageManager.GetServerError(sRetCode, sException) Then
            QDgDebug.WriteTime()
            Dim sResult As QDcElement = QDbElement.CreateElements(sElements)
            For Each sElement In sResult
                If TypeOf sElement Is QDbFilter Then
                    sCollection.Add(sElement, False)
                End If
            Next
            sResult.Dispose()
        End If

        Return sCollection

    End Function
    Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
        Return Load(iInfoProvider, QDeInfoObjectType.Nil)
    End Function
    Friend Overrides Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        Dim sElement As QDbElement

        ' A referenced filter becomes the sub-filter through UsingAdd, and structures are skipped.
        ' Anything else, including a uid not found in iElements (TypeOf on Nothing is False), is
        ' passed to both areas to load.
        sElement = iElements.Item(isEltXRef.TELTUID)
        If TypeOf sElement Is QDbFilter Then
            UsingAdd(sElement)
        ElseIf Not TypeOf sElement Is QDbStructure Then
            mFilterSpace.FromTable(isEltXRef, iElements)
            mFilterState.FromTable(isEltXRef, iElements)
        End If

    End Sub
    Public Function Save(Optional ByVal iRole As String = Nothing,
                         Optional ByVal iNode As String = "0000000000") As Boolean
        Return MyBase.Save(iRole, iNode)
    End Function
    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' AndAlso short-circuits, so outside IsApolloBeta and copy mode the base is not called and
        ' False is returned. The other ToTable overrides below follow the same rule.
        Return (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) AndAlso MyBase.ToTable(isEltDir, iToTableInfo)
    End Function
    Protected Overrides Function ToTable(ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) AndAlso MyBase.ToTable(itEltXRef, iToTableInfo)
    End Function
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable,
                                                ByVal iToTableInfo As QDbToTableInfo) As Boolean

        Dim sElement As QDbElement

        ' Outside those modes the filter writes no cross-reference rows for itself. Each used
        ' element, such as the two areas, is written through the per-element overload with the
        ' shared ByRef cPosition, and this branch always returns True.
        If QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode Then
            Return MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)
        Else
            For Each sElement In Me.Using
                ToTable(iSource, sElement, cPosition, itEltXRef, iToTableInfo)
            Next
        End If

        Return True

    End Function
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF,
                                                ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) AndAlso MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
    End Function
    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Return (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) AndAlso MyBase.ToTable(isEltProp, iToTableInfo)
    End Function
#End Region
#Region "Display"
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim sAreaType As QDeAreaType

        sAreaType = iDisplayContext.AreaType
        ' A non-reusable filter is always shown as a header in filter areas, without asking the
        ' base.
        If Not Reusable AndAlso QDgGlobal.AreaChecks.AreaIsFilter(sAreaType) Then
            Return QDeToDisplayResult.Display
        End If

        Return MyBase.ToDisplayHeader(cView, iDisplayContext)

    End Function
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        Dim sAreaType As QDeAreaType
        Dim sCheckReq As Boolean
        Dim sResult As QDeToDisplayResult

        sAreaType = iDisplayContext.AreaType
        sCheckReq = True
        ' A non-reusable filter displays only the area that matches the context; in other areas it
        ' falls through to the base.
        If Not Reusable Then
            If sAreaType = QDeAreaType.FilterSpace Then
                sResult = CType(Me.FilterSpace, IQDDisplayable).ToDisplay(cView, iDisplayContext)
                sCheckReq = False
            ElseIf sAreaType = QDeAreaType.FilterState Then
                sResult = CType(Me.FilterState, IQDDisplayable).ToDisplay(cView, iDisplayContext)
                sCheckReq = False
            End If
        Else
            ' A reusable filter marks the matching area as a skip entry with True and the other
            ' area with False, then leaves display to the base. In info-provider areas it is shown
            ' directly. Every path sets sResult, either here or through the base below.
            If sAreaType = QDeAreaType.FilterSpace Then
                iDisplayContext.SkipElementAdd(Me.FilterSpace, True)
                iDisplayContext.SkipElementAdd(Me.FilterState, False)
            ElseIf sAreaType = QDeAreaType.FilterState Then
                iDisplayContext.SkipElementAdd(Me.FilterState, True)
                iDisplayContext.SkipElementAdd(Me.FilterSpace, False)
            ElseIf QDgGlobal.AreaChecks.AreaIsInfoProvider(sAreaType) Then
                sCheckReq = False
                sResult = QDeToDisplayResult.Display
            End If
        End If
        If sCheckReq Then
            sResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If

        Return sResult

    End Function
#End Region
#Region "IQDNamedObject"
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Three description types come from the text pool with an English fallback; all other
            ' types go to the base.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("159", "Selection object")
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("ZVT", "Save filter")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("ZVF", "Save filter as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            If Me.Reusable Then
                Return QDgConstants.IconId.SelectionObjectShared
            Else
                Return QDgConstants.IconId.SelectionObjectLocal
            End If
        End Get
    End Property
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return Me.FilterSpace.IsKeyfigure
        End Get
    End Property
#End Region
#Region "Command"
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase,
                                        ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)

        Dim sHasContent As Boolean
        Dim sInfoProvider As Boolean
        Dim sElement As QDbElement

        sInfoProvider = QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)
        ' Saving requires content, meaning the context is not an info-provider area, the filter is
        ' not initial, it has no sub-filter and it is not a key figure. For example, a changed
        ' filter with a non-initial area in a sheet context passes True for both save commands; if
        ' unchanged, only SaveAsElement gets True; with a sub-filter, neither does.
        sHasContent = Not sInfoProvider AndAlso Not Me.IsInitial AndAlso Not Me.WithSubFilter AndAlso Not Me.IsKeyfigure
        Select Case iCommand.Name
            Case "Copy"
                ' Copy is decided only by whether the context is an info-provider area.
                ToCommandAllowed(sInfoProvider, cResult)
            Case "SaveElement"
                ToCommandAllowed(Me.Changed AndAlso sHasContent, cResult)
            Case "SaveAsElement"
                ToCommandAllowed(sHasContent, cResult)
            Case Else
                ' An AskArea answer is reset to Nil and handed to the parent query, if there is
                ' one; without a parent query it stays Nil.
                If cResult = QDeCommandAllowed.AskArea Then
                    cResult = QDeCommandAllowed.Nil
                    sElement = Me.Parent(QDeElementType.Query)
                    If sElement IsNot Nothing Then
                        sElement.CommandAllowed(iCommand, iCommandContext, cResult)
                    End If
                End If
        End Select
        ' The base check runs last for every command and sees the result set above.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub
#End Region
#Region "ElementList"
    ''' <summary>
    ''' Subscribing twice would run the handlers twice per event, so each register call must be
    ''' matched by exactly one unregister call.
    ''' </summary>
    Public Sub RegisterFilter(ByVal iFilter As QDbFilter)

        AddHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        AddHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler

    End Sub
    Public Sub UnregisterFilter(ByVal iFilter As QDbFilter)

        RemoveHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler

    End Sub
    Public Sub RegisterSheet(ByVal iSheet As QDbSheet)

        ' Sheet areas are watched for both adds and removes. The sheet is also recorded in
        ' RelatedGroups, from which UnregisterSheet removes it.
        AddHandler iSheet.Aggregated.ElementAdd, AddressOf ElementAddHandler
        AddHandler iSheet.Aggregated.ElementRemove, AddressOf ElementRemoveHandler
        AddHandler iSheet.Rows.ElementAdd, AddressOf ElementAddHandler
        AddHandler iSheet.Rows.ElementRemove, AddressOf ElementRemoveHandler
        AddHandler iSheet.Columns.ElementAdd, AddressOf ElementAddHandler
        AddHandler iSheet.Columns.ElementRemove, AddressOf ElementRemoveHandler
        RelatedGroups.Add(iSheet, False)

    End Sub
    Public Sub UnregisterSheet(ByVal iSheet As QDbSheet)

        RemoveHandler iSheet.Aggregated.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iSheet.Aggregated.ElementRemove, AddressOf ElementRemoveHandler
        RemoveHandler iSheet.Rows.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iSheet.Rows.ElementRemove, AddressOf ElementRemoveHandler
        RemoveHandler iSheet.Columns.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iSheet.Columns.ElementRemove, AddressOf ElementRemoveHandler
        RelatedGroups.Remove(iSheet)

    End Sub
    Public Overrides Function RelatedGroups() As QDcElement
        Return Me.mRelatedGroups
    End Function
    Public Overrides Sub Clear()
        ' Only the two areas are cleared; the sub-filter link is left in place.
        Me.mFilterSpace.Clear()
        Me.mFilterState.Clear()
    End Sub
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)

        ' The base add runs first, so the sub-filter is already in Using when AddFilter copies
        ' drilldowns and subscribes.
        MyBase.UsingAdd(iElement)

        If TypeOf iElement Is QDbFilter Then
            AddFilter(CType(iElement, QDbFilter))
        End If

    End Sub
    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)

        ' Mirrors UsingAdd: the base removal runs first, then the sub-filter links are dropped.
        MyBase.UsingRemove(iElement)

        If TypeOf iElement Is QDbFilter Then
            RemoveFilter(CType(iElement, QDbFilter))
        End If

    End Sub
    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)

        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
        ' A reusable filter nested in another filter puts that parent filter on the ignore list.
        If Me.Reusable AndAlso TypeOf Me.Parent() Is QDbFilter Then
            cIgnoreList.Add(Me.Parent, True)
        End If

    End Sub
    Protected Overrides Sub OnIsDisposing(ByVal iEventArgs As QDaDisposeEventArgs)

        Dim sFilter As QDbFilter

        MyBase.OnIsDisposing(iEventArgs)

        ' When the parent is a QDbFilter, it drops this sub-filter and clears its provider
        ' links.
        If Me.Reusable AndAlso iEventArgs.RemoveModelObjectOnly AndAlso TypeOf Me.Parent() Is QDbFilter Then
            sFilter = CType(Me.Parent(), QDbFilter)
            ' RemoveFilter also unregisters the parent's handlers from this filter's FilterState
            ' and requests a full redisplay of the parent's areas.
            sFilter.RemoveFilter(Me)
        End If

    End Sub

#End Region
#Region "Private"
    Private Sub AddFilter(ByVal iFilter As QDbFilter)

        ' Only one sub-filter is held, and a new one replaces the reference. While initializing,
        ' copying is deferred to EndInit.
        Me.mSubFilter = iFilter
        If Not Me.Initializing Then
            CopyDrilldowns()
        End If
        ' Handlers are registered after the copy, so later adds in the sub-filter's FilterState
        ' are mirrored one by one by ElementAddHandler.
        RegisterFilter(iFilter)
        ' Both areas are redrawn in full because their drilldown links changed.
        Me.FilterSpace.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        Me.FilterState.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)

    End Sub
    Private Sub CopyDrilldowns()

        Dim sElement As QDbElement
        Dim sDrilldown As QDbDrilldown
        Dim sDrilldownNew As QDbDrilldown

        ' Mirrors each non-variable drilldown of the sub-filter's FilterState into this filter's
        ' FilterState and links it back through PropertyProvider. For example, a sub-filter
        ' FilterState with two characteristic drilldowns and one variable yields two new
        ' drilldowns here.
        For Each sElement In Me.mSubFilter.FilterState.Using
            If TypeOf sElement Is QDbDrilldown AndAlso Not TypeOf sElement Is QDbVariable Then
                sDrilldown = CType(sElement, QDbDrilldown)
                sDrilldownNew = Me.FilterState.CreateDrilldown(sDrilldown.Characteristic, QDeAreaType.FilterState)
                Me.FilterState.UsingAdd(sDrilldownNew)
                sDrilldownNew.PropertyProvider = sDrilldown
            End If
        Next

    End Sub
    Private Sub RemoveFilter(ByVal iFilter As QDbFilter)

        Dim sElement As QDbElement
        Dim sDrilldown As QDbDrilldown

        ' Provider links are dropped on every non-variable drilldown in both areas, not only those
        ' copied from the sub-filter; the drilldowns themselves stay.
        Me.mSubFilter = Nothing
        For Each sElement In Me.FilterSpace.Using
            If TypeOf sElement Is QDbDrilldown AndAlso Not TypeOf sElement Is QDbVariable Then
                sDrilldown = CType(sElement, QDbDrilldown)
                sDrilldown.PropertyProvider = Nothing
            End If
        Next
        For Each sElement In Me.FilterState.Using
            If TypeOf sElement Is QDbDrilldown AndAlso Not TypeOf sElement Is QDbVariable Then
                sDrilldown = CType(sElement, QDbDrilldown)
                sDrilldown.PropertyProvider = Nothing
            End If
        Next
        UnregisterFilter(iFilter)
        Me.FilterSpace.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)
        Me.FilterState.OnRedisplayNecessary(QDaChangeDetailEventArgs.AllChanged)

    End Sub
    Public Overrides Sub EndInit()

        ' Completes the copy that AddFilter deferred during initialization, and only if that
        ' sub-filter is still in Using; this runs before MyBase.EndInit.
        If Me.Initializing AndAlso Me.mSubFilter IsNot Nothing AndAlso UsingContains(Me.mSubFilter) Then
            CopyDrilldowns()
        End If
        MyBase.EndInit()

    End Sub

#End Region
#Region "Members"
    ''' <summary>
    ''' Sheets added through RegisterSheet.
    ''' </summary>
    Private mRelatedGroups As QDcElement
    Private mFilterSpace As QDbAreaFilterSpace
    Private mFilterState As QDbAreaFilterState
    ''' <summary>
    ''' Set by AddFilter and cleared by RemoveFilter; SubFilter and WithSubFilter read it.
    ''' </summary>
    Private mSubFilter As QDbFilter

#End Region
End Class
