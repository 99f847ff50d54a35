Imports System
Imports dramevel.bi.et.selector.api

''' <summary>
''' Summary of SelUIToolControllerBase.
''' </summary>
Friend MustInherit Class SelUIToolControllerBase
    ' Events
    Public Event ThreadOperationFinished() ' Sent when data fetch is finished.
    Public Event ThreadOperationStarted() ' Sent when data fetch is started.
    Public Event CurrentViewChanged() '  Sent when current view is changed.

    ' Members
    Protected mTool As SelUITool ' Type of controlled tool.
    Protected mContext As ISelContext ' Current SelectionContext.
    Protected mViews As SelUIViews ' All possible views for given tool.
    Protected mCurrentView As SelUIView ' Current view.
    Protected mAllowMultiSelection As Boolean ' Does type of info object and context opti allow multi selection?
    Protected mDataCache As New SelUIDataCache ' Data cache.
    Protected mDisplayMode As SelUIDisplayMode ' Current display mode.

    ' Constructor.
    Protected Sub New(ByVal pTool As SelUITool, ByVal pContext As ISelContext)
        MyBase.New()

        mTool = pTool
        mContext = pContext
        With mContext.SelectionObject
            ' True when any one of value, range or hierarchy multiplicity is Multi. Single
            ' selection holds only when none of the three is Multi.
            mAllowMultiSelection = .ValueMultiplicity = SELTMultiplicity.Multi Or _
                                        .RangeMultiplicity = SELTMultiplicity.Multi Or _
                                        .HierMultiplicity = SELTMultiplicity.Multi
        End With

        ' This override runs from the base constructor, before the derived class's field
        ' initializers and constructor body. It can rely only on base members such as mTool and
        ' mContext.
        CreateFromContext()
    End Sub

    ' Don't wan't this.
    Private Sub New()
    End Sub

    ' MustOverrides.
    ''' <summary>
    ''' Reads Tool's views from context and creates all needed informations.
    ''' </summary>
    Protected MustOverride Sub CreateFromContext()

    ''' <summary>
    ''' Gets data read params that describe currently needed data.
    ''' </summary>
    Protected MustOverride Function GetDataReadParamsForCurrentState() As SelUIDataReadParams

    ''' <summary>
    ''' Gets data (-> SelUICacheEntry) for given params.
    ''' </summary>
    ''' <param name="pReadParams">Params describing needed data (Can't be nothing)</param>
    ''' <returns>SelUICacheEntry</returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetData(ByVal pReadParams As SelUIDataReadParams) As SelUICacheEntry

    ''' <summary>
    ''' Checks if needed data is read, and if it is read creates affected UI Element.
    ''' </summary>
    ''' <remarks></remarks>
    Protected MustOverride Sub NotifyUIWithDataIfNeeded(ByVal lCacheEntry As SelUICacheEntry, ByVal lIsNewEntry As Boolean)

    ' Properties.
    ''' <summary>
    ''' Tool currently handled by controller.
    ''' </summary>
    Public ReadOnly Property Tool() As SelUITool
        Get
            Return mTool
        End Get
    End Property

    ''' <summary>
    ''' Gets all possible views to display the tool data.
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property Views() As SelUIViews
        Get
            Return mViews
        End Get
    End Property

    ''' <summary>
    ''' Gets or sets current view.
    ''' </summary>
    ''' <remarks></remarks>
    Public Property CurrentView() As SelUIView
        Get
            Return mCurrentView
        End Get
        Set(ByVal Value As SelUIView)
            ' Setting the current view again does nothing: no event is raised and no data is
            ' fetched.
            If Value Is mCurrentView Then
                Exit Property
            End If
            ChangeView(Value)
        End Set
    End Property

    ''' <summary>
    ''' Does type of info object and context opti allow multi selection?
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property AllowMultiSelection() As Boolean
        Get
            Return mAllowMultiSelection
        End Get
    End Property

    ''' <summary>
    ''' Updates data if needed.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateData()
        Call UpdateDataIfNeeded()
    End Sub

    Friend Sub ClearCache()
        mDataCache.Clear()
    End Sub

    ''' <summary>
    ''' Sets or gets the current displaymode.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property DisplayMode() As SelUIDisplayMode
        Get
            Return mDisplayMode
        End Get
        Set(ByVal Value As SelUIDisplayMode)
            mDisplayMode = Value
        End Set
    End Property

    ' Functions
    Private Sub ChangeView(ByVal pView As SelUIView)
        ' A view that is not in Views is ignored silently, and the current view stays unchanged.
        If Not mViews.Contains(pView) Then
            Exit Sub
        End If
        mCurrentView = pView
        ' Listeners hear of the new view before its data is fetched.
        RaiseCurrentViewChanged()

        ' Returns at once. The data arrives later from the fetch thread.
        Call UpdateData()
    End Sub

    ''' <summary>
    ''' Raises CurrentViewChanged event.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub RaiseCurrentViewChanged()
        RaiseEvent CurrentViewChanged()
    End Sub

#Region "Fetch Data"
    ''' <summary>
    ''' Fetches data(needed for open tool) if needed. Handles all needed cache processing.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Sub UpdateDataIfNeeded()
        ' Always threaded, so every fetch runs off the UI thread.
        Dim lFetchData As ISelThreadExecutable = New FetchData(Me)
        SelUIThreadController.ExecuteInSeparateThread(lFetchData, True)
    End Sub

    ''' <summary>
    ''' Creates a UI hierarchy for the given hierarchy.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Function CreateHierarchy(ByVal pHier As ISelHierarchy) As SelUIHierarchy
        Return New SelUIHierarchy(pHier, mContext.SelectionObject)
    End Function

    ''' <summary>
    ''' Fetch data and update UI, base of the fetch data process.
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overridable Sub GetDataAndNotifyUIIfNeeded(ByVal pReadParams As SelUIDataReadParams)
        ' Without read params there is nothing to fetch, and the UI is not notified.
        If pReadParams Is Nothing Then
            Exit Sub
        End If

        ' A cached entry is reused and reported with lIsNewEntry False.
        Dim lCacheEntry As SelUICacheEntry = mDataCache(pReadParams)
        If lCacheEntry Is Nothing Then
            lCacheEntry = GetData(pReadParams)
            ' A Nothing result is not cached and the UI is not notified, so the next update tries
            ' again.
            If Not lCacheEntry Is Nothing Then
                mDataCache.Add(lCacheEntry)
                NotifyUIWithDataIfNeeded(lCacheEntry, True)
            End If
        Else
            NotifyUIWithDataIfNeeded(lCacheEntry, False)
        End If
    End Sub
#End Region

#Region "Helper Classes"
    ' Used to fetch data in separate thread.
    Private Class FetchData : Implements ISelThreadExecutable

        ' Members
        Private pController As SelUIToolControllerBase

        ' Constructor
        Public Sub New(ByVal iController As SelUIToolControllerBase)
            MyBase.New()
            pController = iController
        End Sub

        ' Thread Method
        Public Sub Execute() Implements ISelThreadExecutable.Execute
            ' Runs on the fetch thread. Handlers of these events must marshal to the UI thread
            ' before they touch controls.
            Try
                pController.OnThreadStarted()
                Dim lReadParams As SelUIDataReadParams = _
                    pController.GetDataReadParamsForCurrentState()
                ' If reading throws, the error is logged and OnThreadFinished is still raised. An
                ' abort (DisposeAll on close) rethrows at the end of Catch and raises nothing.
                pController.GetDataAndNotifyUIIfNeeded(lReadParams)
            Catch ex As Exception
                SELErrorHandler.LogError("SelUIToolControllerBase", "Execute", ex.ToString())
            End Try
            pController.OnThreadFinished()
        End Sub
    End Class
#End Region

    Protected Overridable Sub OnThreadFinished()
        RaiseEvent ThreadOperationFinished()
    End Sub

    Protected Overridable Sub OnThreadStarted()
        RaiseEvent ThreadOperationStarted()
    End Sub
End Class
