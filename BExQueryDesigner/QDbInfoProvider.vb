' Holds one data source's metadata for the query designer: its info objects, key figures,
' dimensions, and folder lists for sheets, structures, filters and restricted or calculated key
' figures. Create finds or makes the instance in the global provider collection and can trigger
' Load. Load runs one remote call and rebuilds the info object, key figure and dimension
' collections, then empties every element list. GetValues, GetStructures and GetSelectionObjects
' later fill those lists on demand. AddElement keeps the recent and per-kind lists in step, and
' ToDisplayDetail turns whichever folders have content into the view tree.
Option Strict On
Option Explicit On 

Imports dramevel.bi.et.Communication

Imports Rfc = SAP.Connector
Imports RZX0 = dramevel.bi.et.Communication.RZX0

Friend Class QDbInfoProvider
    Inherits QDbNamedObject
#Region "Class Data"
    ''' <summary>
    ''' Set only at the end of a successful Load, so it names the provider whose metadata was
    ''' rebuilt most recently, not the one created last.
    ''' </summary>
    Private Shared msCurrentInfoProvider As QDbInfoProvider
    ''' <summary>
    ''' When True, Create(name, True) reloads even an already loaded provider; a successful Load
    ''' resets it to False, so each setting forces one reload.
    ''' </summary>
    Private Shared msForceLoad As Boolean
#End Region
#Region "Instance Data"
    ''' <summary>
    ''' Every info object returned by the server, keyed by name; Load fills it before anything else
    ''' reads it by name.
    ''' </summary>
    Private mInfoObjects As New QDcInfoObject(Me, "QDbInfoProvider-InfoObjects")
    ''' <summary>
    ''' Only the characteristics that Load placed in a named dimension; returned by the InDimensions
    ''' filter of the default property.
    ''' </summary>
    Private mInfoObjectsInDimensions As New QDcInfoObject(Me, "QDbInfoProvider-InfoObjectsInDimensions")
    Private mKeyFigures As New QDcKeyFigure(Me, "QDbInfoProvider-KeyFigures")
    Private mDimensions As New QDcDimensionMeta(Me, "QDbInfoProvider-Dimensions")
    Private mSheets As New QDcNodeMeta("QDbInfoProvider-Sheets")
    ''' <summary>
    ''' The element lists below start empty after Load and are filled later by GetValues,
    ''' GetStructures or GetSelectionObjects; each carries the info object type GetValues switches
    ''' on.
    ''' </summary>
    Private mSheetsRecent As New QDcElementMeta(Me, QDeInfoObjectType.SheetsRecent, "QDbInfoProvider-RecentSheets")
    Private mSheetsOneDimension As New QDcElementMeta(Me, QDeInfoObjectType.SheetsOneDimension, "QDbInfoProvider-SheetOneDimension")
    Private mSheetsTwoDimension As New QDcElementMeta(Me, QDeInfoObjectType.SheetsTwoDimension, "QDbInfoProvider-SheetTwoDimension")
    Private mStructures As New QDcNodeMeta("QDbInfoProvider-Structures")
    Private mStructuresRecent As New QDcElementMeta(Me, QDeInfoObjectType.StructuresRecent, "QDbInfoProvider-RecentStructures")
    Private mStructuresKeyfigure As New QDcElementMeta(Me, QDeInfoObjectType.StructuresKeyfigure, "QDbInfoProvider-KeyfigureStructures")
    Private mStructuresNormal As New QDcElementMeta(Me, QDeInfoObjectType.StructuresNonKeyfigure, "QDbInfoProvider-NormalStructures")
    Private mCalculatedKeyfigures As New QDcElementMeta(Me, QDeInfoObjectType.CalculatedKeyFigures, "QDbInfoProvider-CalculatedKeyfigures")
    Private mRestrictedKeyfigures As New QDcElementMeta(Me, QDeInfoObjectType.RestrictedKeyFigures, "QDbInfoProvider-RestrictedKeyfigures")
    Private mFilters As New QDcNodeMeta("QDbInfoProvider-Filters")
    Private mFilterRecent As New QDcElementMeta(Me, QDeInfoObjectType.FilterRecent, "QDbInfoProvider-RecentFilter")
    Private mFilterAll As New QDcElementMeta(Me, QDeInfoObjectType.FilterAll, "QDbInfoProvider-AllFilter")
    ''' <summary>
    ''' Handed to the server call in Load; each getter below treats a True flag or a non-empty list
    ''' as "exists".
    ''' </summary>
    Private mCalculatedExist As Boolean
    Private mRestrictedExist As Boolean
    Private mStructuresExist As Boolean
    Private mSheetsExist As Boolean
    ''' <summary>
    ''' mSheetsExist, mFilterExist and mInputAllowed come from the capabilities record after a
    ''' successful Load.
    ''' </summary>
    Private mFilterExist As Boolean
    Private mIsLoaded As Boolean
    Private mInputAllowed As Boolean

    ' considered hierarchy of info objects
    Private Shared msHierarchies As New QDcHierarchyMeta("QDbInfoProvider-Hierarchies")

    ''' <summary>
    ''' A shared instance built by the ordinary constructor and never added to the global provider
    ''' collection.
    ''' </summary>
    Public Shared ReadOnly Empty As New QDbInfoProvider
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Builds the folder tree: Sheets holds three child lists, Filters holds two, and Structures
    ''' holds the key figure and normal lists. mStructuresRecent gets a caption but is not added
    ''' under mStructures.
    ''' </summary>
    Public Sub New()
        pIconId = QDgConstants.IconId.InfoProvider

        Text.Value = QDgGlobal.TextPool("020", "InfoProvider")

        mSheets.Add(mSheetsRecent)
        mSheets.Add(mSheetsOneDimension)
        mSheets.Add(mSheetsTwoDimension)
        mSheets.Text = QDgGlobal.TextPool("077", "Sheets")
        mSheetsRecent.Text = QDgGlobal.TextPool("078", "Recent sheets")
        mSheetsOneDimension.Text = QDgGlobal.TextPool("079", "With one structure")
        mSheetsTwoDimension.Text = QDgGlobal.TextPool("080", "With two structures")

        ' Expander is set on each list that is filled lazily.
        mSheetsRecent.Expander = True
        mSheetsOneDimension.Expander = True
        mSheetsTwoDimension.Expander = True

        mFilters.Add(mFilterRecent)
        mFilters.Add(mFilterAll)
        mFilters.Text = QDgGlobal.TextPool("081", "Filter")
        mFilterRecent.Text = QDgGlobal.TextPool("082", "Recent filter")
        mFilterAll.Text = QDgGlobal.TextPool("083", "All available filter")
        mFilterRecent.Expander = True
        mFilterAll.Expander = True

        ' mFilterAll takes the Filters caption because ToDisplayDetail shows mFilterAll itself as
        ' the filter folder, not the mFilters node.
        mFilterAll.Text = mFilters.Text

        mStructures.Add(mStructuresKeyfigure)
        mStructures.Add(mStructuresNormal)
        mStructures.Text = QDgGlobal.TextPool("064", "Structures")
        mStructuresRecent.Text = QDgGlobal.TextPool("065", "Recent structures")
        mStructuresKeyfigure.Text = QDgGlobal.TextPool("066", "With key figures")
        mStructuresNormal.Text = QDgGlobal.TextPool("067", "Without key figures")
        mStructuresRecent.Expander = True
        mStructuresKeyfigure.Expander = True
        mStructuresNormal.Expander = True

        mKeyFigures.Text = QDgGlobal.TextPool("068", "Keyfigures")
        mRestrictedKeyfigures.Text = QDgGlobal.TextPool("069", "Restricted key figures")
        mCalculatedKeyfigures.Text = QDgGlobal.TextPool("070", "Calculated key figures")
        mRestrictedKeyfigures.Expander = True
        mCalculatedKeyfigures.Expander = True

        mDimensions.Text = QDgGlobal.TextPool("071", "Dimensions")
    End Sub
#End Region
#Region "Class Methods"
    ''' <summary>
    ''' Returns the cached provider when the global collection holds one with this name. Otherwise
    ''' it clears that collection before adding the new instance, so at most one newly created
    ''' provider is held there at a time. Blank or whitespace-only names throw.
    ''' </summary>
    Public Shared Function Create(ByVal iInfoProviderName As String) As QDbInfoProvider
        If iInfoProviderName.Trim() = "" Then
            Throw New QDxExceptionBase("No InfoProviderName")
        End If
        Create = QDgGlobal.InfoProviders.Item(iInfoProviderName)
        If Create Is Nothing Then
            Create = New QDbInfoProvider
            Create._Name = iInfoProviderName
            QDgGlobal.InfoProviders.Clear()
            QDgGlobal.InfoProviders.Add(Create)
        End If
    End Function
    ''' <summary>
    ''' Redisplay is blocked for the lookup and any load, and the Finally unblocks it even if Load
    ''' throws. With iLoadOnDemand False, an unloaded provider comes back with empty collections.
    ''' </summary>
    Public Shared Function Create(ByVal iInfoProviderName As String, ByVal iLoadOnDemand As Boolean) As QDbInfoProvider
        QDbViewManager.RedisplayBlock()
        Try
            Create = Create(iInfoProviderName)
            If iLoadOnDemand AndAlso (msForceLoad OrElse Not Create.IsLoaded) Then
                Create.Load()
            End If
        Finally
            QDbViewManager.RedisplayUnblock()
        End Try
    End Function
    ''' <summary>
    ''' Converts the server's type code through QDgEnum and passes it on; the provider itself is not
    ''' involved in building the object.
    ''' </summary>
    Public Function CreateInfoObject(ByVal isInfoObject As RZX0.RSZ_X_COBPRO) As QDbInfoObject
        CreateInfoObject = CreateInfoObject(isInfoObject.IOBJNM, QDgEnum.ToInfoObjectType(isInfoObject.IOBJTP))
    End Function
    Public Function CreateInfoObject(ByVal iInfoObjectName As String, ByVal iInfoObjectType As QDeInfoObjectType) As QDbInfoObject
        CreateInfoObject = QDbInfoObject.Create(iInfoObjectName, iInfoObjectType)
    End Function
#End Region
#Region "Properties Overridden"
#End Region
#Region "Properties Class"
    Public Shared ReadOnly Property CurrentInfoProvider() As QDbInfoProvider
        Get
            Return msCurrentInfoProvider
        End Get
    End Property
    ''' <summary>
    ''' True if the server flag is set or the list already has entries. For example, a flag of False
    ''' with two entries gives True.
    ''' </summary>
    Public ReadOnly Property CalculatedExist() As Boolean
        Get
            If Not mCalculatedExist AndAlso CalculatedKeyfigures.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property RestrictedExist() As Boolean
        Get
            If Not mRestrictedExist AndAlso mRestrictedKeyfigures.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property StructuresExist() As Boolean
        Get
            If Not mStructuresExist AndAlso mStructuresNormal.Count <= 0 AndAlso mStructuresKeyfigure.Count <= 0 Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property SheetsExist() As Boolean
        Get
            ' AndAlso binds tighter than OrElse, so the getter returns False whenever sheets are
            ' not enabled by QDgCapabilities, whatever the flag and counts say.
            If Not mSheetsExist AndAlso mSheetsOneDimension.Count <= 0 AndAlso mSheetsTwoDimension.Count <= 0 OrElse Not QDgCapabilities.IsWithSheets Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    Public ReadOnly Property FilterExist() As Boolean
        Get
            ' As with sheets, a disabled IsApolloBeta capability gives False regardless of flag
            ' and filter count.
            If Not mFilterExist AndAlso mFilterAll.Count <= 0 OrElse Not QDgCapabilities.IsApolloBeta Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''' <summary>
    ''' Any filter value other than All or InDimensions returns Nothing.
    ''' </summary>
    Default Public ReadOnly Property InfoObjects(ByVal iFilter As QDeInfoObjectFilter) As QDcInfoObject
        Get
            InfoObjects = Nothing
            If iFilter = QDeInfoObjectFilter.All Then
                InfoObjects = _
                    mInfoObjects
            ElseIf iFilter = QDeInfoObjectFilter.InDimensions Then
                InfoObjects = _
                    mInfoObjectsInDimensions
            End If
        End Get
    End Property
    Public ReadOnly Property Dimensions() As QDcDimensionMeta
        Get
            Return mDimensions
        End Get
    End Property
    Public Shared ReadOnly Property Hierarchies() As QDcHierarchyMeta
        Get
            Return msHierarchies
        End Get
    End Property
    Public ReadOnly Property IsLoaded() As Boolean
        Get
            Return mIsLoaded
        End Get
    End Property
    Public ReadOnly Property KeyFigures() As QDcKeyFigure
        Get
            Return mKeyFigures
        End Get
    End Property
    Public ReadOnly Property CalculatedKeyfigures() As QDcElementMeta
        Get
            Return mCalculatedKeyfigures
        End Get
    End Property
    Public ReadOnly Property RestrictedKeyfigures() As QDcElementMeta
        Get
            Return mRestrictedKeyfigures
        End Get
    End Property
    Public ReadOnly Property InputAllowed() As Boolean
        Get
            Return mInputAllowed
        End Get
    End Property
    Public Shared Property ForceLoad() As Boolean
        Get
            Return msForceLoad
        End Get
        Set(ByVal Value As Boolean)
            msForceLoad = Value
        End Set
    End Property
#End Region
#Region "Methods Overridden"
#End Region
#Region "Methods Class"
    ''' <summary>
    ''' The remote call fills four tables and the capabilities record. On an RfcException the return
    ''' code is set to RfcErrorCall, so GetServerError sees the failure. The state is rebuilt only
    ''' when GetServerError returns True; otherwise every collection, IsLoaded and
    ''' CurrentInfoProvider stay as they were.
    ''' </summary>
    Public Sub Load()
        Dim lException As Rfc.RfcException = Nothing
        Dim lInfoObjects As RZX0.RSZ_X_COBPROTable = Nothing
        Dim lElements As RZX0.RSZ_X_IOBJ_CMPTable = Nothing
        Dim lDimensions As RZX0.RSZ_X_DIMETTable = Nothing
        Dim lDimension As RZX0.RSZ_X_DIMET
        Dim lDimensionMeta As QDbDimensionMeta
        Dim lInfoObject As QDbInfoObject
        Dim lInfoObjectDefinition As RZX0.RSZ_X_COBPRO
        Dim lHierarchies As RZX0.RSZ_X_IOBJ_HIETable = Nothing
        Dim lCapabilities As New RZX0.RSZ_X_INFOPROV_CAPABILITIES
        Dim lReturncode As Integer

        QDgDebug.WriteTime("FunctionModule InfoObjectsGet")

        Try 'RfcException
            CommunicationFactory.RZX0.rszxInfoObjectsGet(Name.Value, Text.Value, mCalculatedExist, mRestrictedExist, mStructuresExist, lCapabilities, lInfoObjects, lElements, lDimensions, lHierarchies, lReturncode)
        Catch Ex As Rfc.RfcException
            lException = Ex
            lReturncode = CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        If QDbMessageManager.GetServerError(lReturncode, lException, 1, "") Then

            'Get flags
            mSheetsExist = QDgEnum.ToBoolean(lCapabilities.SHEET_EXIST)
            mFilterExist = QDgEnum.ToBoolean(lCapabilities.FILTER_EXIST)
            mInputAllowed = QDgEnum.ToBoolean(lCapabilities.INPUT_ALLOWED)

            'Initialize InfoObjects
            QDgDebug.WriteTime()
            QDgDebug.WriteTime("Instancing InfoObjects")
            mInfoObjects.Clear()
            mInfoObjectsInDimensions.Clear()
            mKeyFigures.Clear()
            ' The first pass only creates objects and registers them, sending key figures also to
            ' mKeyFigures.
            For Each lInfoObjectDefinition In lInfoObjects
                lInfoObject = CreateInfoObject(lInfoObjectDefinition)
                mInfoObjects.Add(lInfoObject, False)
                If TypeOf lInfoObject Is QDbKeyFigure Then
                    mKeyFigures.Add(CType(lInfoObject, QDbKeyFigure))
                End If
            Next
            'Set InfoObject char list
            For Each lInfoObjectDefinition In lInfoObjects
                mInfoObjects.Item(lInfoObjectDefinition.IOBJNM).FromTable(lInfoObjectDefinition, lElements)
            Next

            'Build up the dimension meta
            mDimensions.Clear()
            ' Dimensions are created from the dimension table alone, using its technical name and
            ' long text.
            For Each lDimension In lDimensions
                lDimensionMeta = New QDbDimensionMeta(lDimension.DIMENSION, lDimension.TXTLG)
                mDimensions.Add(lDimensionMeta)
            Next
            'If there is no explicite dimension in the dimensions table RSZ_X_DIMET
            'then the InfoObjects without explicite dimension is assigned to a dummy dimension
            'e.g. "" or "IOBJ" this depends on the Capabilities flag of the query type (OLTP or CUBE)
            'But the dummy dimensions will not be visible for the end-user.
            '
            For Each lInfoObjectDefinition In lInfoObjects
                ' Rows with an empty DIMENSION and non-characteristics are skipped, so they never
                ' appear in mInfoObjectsInDimensions.
                If lInfoObjectDefinition.DIMENSION <> "" Then
                    lInfoObject = mInfoObjects.Item(lInfoObjectDefinition.IOBJNM)
                    If TypeOf lInfoObject Is QDbCharacteristic Then
                        lDimensionMeta = mDimensions.Item(lInfoObjectDefinition.DIMENSION)
                        If lDimensionMeta Is Nothing Then
                            ' A dimension name missing from the dimension table still gets a
                            ' QDbDimensionMeta here, built from the name only.
                            lDimensionMeta = New QDbDimensionMeta(lInfoObjectDefinition.DIMENSION)
                        End If
                        lDimensionMeta.Characteristics.Add(CType(lInfoObject, QDbCharacteristic))
                        mInfoObjectsInDimensions.Add(lInfoObject, False)
                    End If
                End If
            Next

            'Initialize hierachy list for infoobject
            If QDgCapabilities.IsApolloBeta Then
                ' Hierarchy rows are applied to the key figures only when the IsApolloBeta
                ' capability is on.
                mKeyFigures.FromTable(lHierarchies)
            End If

            'Initialize Meta
            mStructuresNormal.Clear()
            mStructuresKeyfigure.Clear()
            mStructuresRecent.Clear()
            mCalculatedKeyfigures.Clear()
            mRestrictedKeyfigures.Clear()
            mFilterAll.Clear()
            mFilterRecent.Clear()
            mSheetsOneDimension.Clear()
            mSheetsTwoDimension.Clear()
            mSheetsRecent.Clear()
            ' The last steps run only after every collection is rebuilt, so CurrentInfoProvider
            ' never points at a half-built provider.
            QDmMetaBase.OnInitializeMeta()
            mIsLoaded = True
            msCurrentInfoProvider = Me
            msForceLoad = False
        End If
        QDgDebug.WriteTime()
    End Sub
    ''' <summary>
    ''' One structure load feeds both lists, with True selecting key figure structures and False the
    ''' others. The plain And evaluates both calls, so the normal list is filled even if the key
    ''' figure list reports False. The result is False when nothing is loaded or the load returns
    ''' Nothing.
    ''' </summary>
    Public Function GetStructures(ByVal iReload As Boolean) As Boolean
        Dim lElements As QDcElement
        'If not loaded or forced, reload
        If iReload OrElse (Not mStructuresKeyfigure.Loaded AndAlso Not mStructuresNormal.Loaded) Then
            lElements = QDbStructure.Load(Me)
            If lElements IsNot Nothing Then
                GetStructures = mStructuresKeyfigure.GetStructures(lElements, True, iReload)
                GetStructures = GetStructures And mStructuresNormal.GetStructures(lElements, False, iReload)
            End If
        End If
    End Function
    Public Function GetSelectionObjects(ByVal iReload As Boolean) As Boolean
        Dim lElements As QDcElement
        'If not loaded or forced, reload
        If iReload OrElse Not mFilterAll.Loaded Then
            lElements = QDbFilter.Load(Me)
            If lElements IsNot Nothing Then
                ' Without iReload the new elements are added to the existing list rather than
                ' replacing it.
                If iReload Then
                    mFilterAll.Clear()
                End If
                mFilterAll.AddRange(lElements, True)
                mFilterAll.Loaded = True
                GetSelectionObjects = True
                ' The temporary collection is disposed once its elements have been copied into
                ' mFilterAll.
                lElements.Dispose()
            End If
        End If
    End Function
    ''' <summary>
    ''' Fills the given list according to its InfoObjectType. Before the Apollo capability, the two
    ''' structure kinds go through GetStructures, which fetches both together. The other types load
    ''' through their element class and share the add step at the end. Types with no Case, such as
    ''' the sheet lists, leave the result False.
    ''' </summary>
    Public Function GetValues(ByVal iValuesCollection As QDcElementMeta, ByVal iReload As Boolean) As Boolean
        'If not loaded or forced, reload
        'RFC call for structures and filter may call "Get not all": consider it here
        Dim lElements As QDcElement = Nothing
        Dim lGetSpecific As Boolean

        lGetSpecific = True
        If QDgCapabilities.IsPreApollo Then
            If iValuesCollection.InfoObjectType = QDeInfoObjectType.StructuresKeyfigure _
            OrElse iValuesCollection.InfoObjectType = QDeInfoObjectType.StructuresNonKeyfigure Then
                lGetSpecific = False
                GetValues = GetStructures(iReload)
            End If
        End If

        If lGetSpecific Then
            With iValuesCollection
                Select Case .InfoObjectType
                    Case QDeInfoObjectType.FilterRecent
                        ' In offline mode the recent list is reported as available without any
                        ' server load.
                        If QDgGlobal.IsOfflineMode Then
                            GetValues = True
                        Else
                            lElements = QDbFilter.Load(Me, .InfoObjectType)
                        End If
                    Case QDeInfoObjectType.FilterAll
                        'All filter are always available
                        lElements = QDbFilter.Load(Me, .InfoObjectType)
                    Case QDeInfoObjectType.StructuresRecent
                        If QDgGlobal.IsOfflineMode Then
                            GetValues = True
                        Else
                            lElements = QDbStructure.Load(Me, .InfoObjectType)
                        End If
                    Case QDeInfoObjectType.StructuresKeyfigure
                        lElements = QDbStructure.Load(Me, .InfoObjectType)
                        ' These cases fill their list through GetStructures and set lElements to
                        ' Nothing, so the common add step below does not add the same elements a
                        ' second time.
                        If lElements IsNot Nothing Then
                            GetValues = mStructuresKeyfigure.GetStructures(lElements, True, iReload)
                            lElements.Dispose()
                            lElements = Nothing
                        End If
                    Case QDeInfoObjectType.StructuresNonKeyfigure
                        lElements = QDbStructure.Load(Me, .InfoObjectType)
                        If lElements IsNot Nothing Then
                            GetValues = mStructuresNormal.GetStructures(lElements, False, iReload)
                            lElements.Dispose()
                            lElements = Nothing
                        End If
                    Case QDeInfoObjectType.CalculatedKeyFigures
                        lElements = QDbCalculatedKeyfigure.Load(Me)
                    Case QDeInfoObjectType.RestrictedKeyFigures
                        lElements = QDbRestrictedKeyfigure.Load(Me)
                End Select
            End With
        End If
        If lElements IsNot Nothing Then
            ' The clear happens only after a load succeeded, so a failed reload leaves the old
            ' contents in place.
            If iReload Then
                iValuesCollection.Clear()
            End If
            iValuesCollection.AddRange(lElements, True)
            GetValues = True
            lElements.Dispose()
        End If
    End Function
    ''' <summary>
    ''' Dispatches on the runtime type. Variables are registered through their characteristic.
    ''' Unsupported non-reusable elements trigger a debug failure, and reusable ones return False
    ''' silently.
    ''' </summary>
    Public Function AddElement(ByVal iElement As QDbElement) As Boolean
        Dim lVariable As QDbVariable

        If TypeOf iElement Is QDbStructure Then
            AddElement = AddStructure(CType(iElement, QDbStructure))
        ElseIf TypeOf iElement Is QDbFilter Then
            AddElement = AddFilter(CType(iElement, QDbFilter))
        ElseIf TypeOf iElement Is QDbVariable Then
            lVariable = CType(iElement, QDbVariable)
            AddElement = lVariable.Characteristic.VariableAdd(lVariable)
        ElseIf Not iElement.Reusable Then
            dramevel.bi.et.common.appl.Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & "- Element type is not supported", "")
        End If
    End Function
    ''' <summary>
    ''' Moves the structure to the front of the recent list. Removing it first prevents duplicates:
    ''' recent [A, B, C] plus C gives [C, A, B]. The three lists are bracketed by BeginInit and
    ''' EndInit so their changes complete together.
    ''' </summary>
    Private Function AddStructure(ByVal iStructure As QDbStructure) As Boolean
        'Add structure at the beginning of the recent structures list
        'Remove structure if already contained in list
        mStructuresRecent.BeginInit()
        mStructuresNormal.BeginInit()
        mStructuresKeyfigure.BeginInit()
        If mStructuresRecent.Contains(iStructure) Then
            mStructuresRecent.Remove(iStructure)
        End If
        mStructuresRecent.Insert(0, iStructure)
        ' StructuresExist does not look at the recent list and runs before the kind lists change,
        ' so it is False only when this is the first structure. A redisplay then lets
        ' ToDisplayDetail add the Structures folder.
        If Not StructuresExist Then
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If

        ' IsKeyfigure decides the list, and the structure is removed from the other one, so it
        ' ends up in exactly one of the two kind lists.
        If iStructure.IsKeyfigure Then
            If Not mStructuresKeyfigure.Contains(iStructure) Then
                mStructuresKeyfigure.Insert(0, iStructure)
            End If
            If mStructuresNormal.Contains(iStructure) Then
                mStructuresNormal.Remove(iStructure)
            End If
        Else
            If Not mStructuresNormal.Contains(iStructure) Then
                mStructuresNormal.Insert(0, iStructure)
            End If
            If mStructuresKeyfigure.Contains(iStructure) Then
                mStructuresKeyfigure.Remove(iStructure)
            End If
        End If

        mStructuresRecent.EndInit()
        mStructuresNormal.EndInit()
        mStructuresKeyfigure.EndInit()

        AddStructure = True
    End Function
    ''' <summary>
    ''' Works like AddStructure. The filter goes to the front of the recent list and is added to the
    ''' front of the full list if it is not already there.
    ''' </summary>
    Private Function AddFilter(ByVal iFilter As QDbFilter) As Boolean
        'Add filter at the beginning of the recent filter list
        mFilterRecent.BeginInit()
        mFilterAll.BeginInit()
        If mFilterRecent.Contains(iFilter) Then
            mFilterRecent.Remove(iFilter)
        End If
        mFilterRecent.Insert(0, iFilter)
        ' Checked before mFilterAll gains the filter, so a redisplay happens when the filter
        ' folder was hidden for lack of content.
        If Not FilterExist Then
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If

        If Not mFilterAll.Contains(iFilter) Then
            mFilterAll.Insert(0, iFilter)
        End If

        mFilterAll.EndInit()
        mFilterRecent.EndInit()

        AddFilter = True
    End Function

    ''' <summary>
    ''' Appends, and does not clear, into the caller's collection: first each dimension's own
    ''' elements, then the provider's element lists, then the shared formula and text variables. The
    ''' recent lists are not added.
    ''' </summary>
    Public Sub GetElementsDeep(ByVal cElements As QDcElement)
        Dim lDimension As QDbDimensionMeta

        For Each lDimension In mDimensions
            lDimension.GetElementsDeep(cElements)
        Next

        cElements.AddRange(CalculatedKeyfigures, True)
        cElements.AddRange(RestrictedKeyfigures, True)
        cElements.AddRange(mStructuresNormal, True)
        cElements.AddRange(mStructuresKeyfigure, True)
        cElements.AddRange(mFilterAll, True)

        cElements.AddRange(mSheetsOneDimension, True)
        cElements.AddRange(mSheetsTwoDimension, True)
        cElements.AddRange(QDmMetaBase.MetaFormula.Variables, True)
        cElements.AddRange(QDmMetaBase.MetaText.Variables, True)
    End Sub
#End Region
#Region "Overrides"
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("166", "InfoProvider")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    ''' <summary>
    ''' Builds a display context for the InfoProvider area, gets or creates the view, then fills it
    ''' through the view-and-context overload.
    ''' </summary>
    Public Overridable Overloads Function ToDisplay() As IQDView
        Dim lDisplayContext As New QDbDisplayContext(QDeAreaType.InfoProvider)
        ToDisplay = ToDisplayViewGet(lDisplayContext, "")
        ToDisplay(ToDisplay, lDisplayContext)
    End Function
    ''' <summary>
    ''' Styling applies only when the base class decided the header is displayed. The caption
    ''' combines technical name and text according to the global presentation setting.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ToDisplayHeader = MyBase.ToDisplayHeader(cView, iDisplayContext)
        If ToDisplayHeader = QDeToDisplayResult.Display Then
            cView.Bold = True
            cView.Expanded = True
            cView.Text = QDgGlobal.GetDisplayText(Name.Value, Text.Value, QDgGlobal.TechnicalNamePresentation)
        End If
    End Function
    'Place the folders for the the InfoProvider objects
    '  1. InfoProvider
    '      1. Sheets
    '      2. Structures
    '      3. Filters
    '      4. Key figures
    '      5. Dimensions
    '         (Containing the folders for the various InfoObject types)
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Dependent views are cleared first, so each call rebuilds the folder children from
        ' scratch. Tags "1" to "5" number the folders in the order listed above. Sheets,
        ' Structures and Filters appear only in the InfoProvider area.
        Dim lAreaType As QDeAreaType
        Dim lView As IQDView

        lAreaType = iDisplayContext.AreaType

        cView.Deps.Clear()

        If lAreaType = QDeAreaType.InfoProvider AndAlso SheetsExist Then
            lView = mSheets.ToDisplay(iDisplayContext)
            CType(lView, QDbViewNode).Tag = "1"
            cView.Add(lView, -1)
        End If
        If lAreaType = QDeAreaType.InfoProvider AndAlso StructuresExist Then
            lView = mStructures.ToDisplay(iDisplayContext)
            CType(lView, QDbViewNode).Tag = "2"
            cView.Add(lView, -1)
        End If
        If lAreaType = QDeAreaType.InfoProvider AndAlso FilterExist Then
            lView = mFilterAll.ToDisplay(iDisplayContext)
            CType(lView, QDbViewNode).Tag = "3"
            lView.Bold = True
            cView.Add(lView, -1)
        End If

        ' The key figure folder appears if there are plain key figures or restricted or calculated
        ' ones, and only in three area types. In the FormulaOperands area, for example, it is the
        ' only folder shown, because Dimensions is excluded there.
        If mKeyFigures.Count > 0 OrElse RestrictedExist OrElse CalculatedExist Then
            Select Case lAreaType
                Case QDeAreaType.InfoProvider, QDeAreaType.SelectionInfoProviderKeyfigure, QDeAreaType.FormulaOperands
                    lView = mKeyFigures.ToDisplay(iDisplayContext)
                    lView.Expanded = True
                    CType(lView, QDbViewNode).Tag = "4"
                    cView.Add(lView, -1)
            End Select
        End If

        If mDimensions.Count > 0 AndAlso lAreaType <> QDeAreaType.FormulaOperands Then
            lView = mDimensions.ToDisplay(iDisplayContext)
            lView.Expanded = True
            CType(lView, QDbViewNode).Tag = "5"
            cView.Add(lView, -1)
        End If

        ToDisplayDetail = QDeToDisplayResult.Display
    End Function
    ''' <summary>
    ''' Collapse is refused, matching the Expanded flag set in ToDisplayHeader. The base class still
    ''' runs afterwards and may change cResult further.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "Collapse"
                QDgGlobal.ToCommandAllowed(False, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
#End Region
#Region "Collection class definition(s)"
#End Region
#Region "Debug"
    ''' <summary>
    ''' Error state is pushed and always popped in Finally. Create is called without loading, so the
    ''' protocol shows whatever the provider already holds. The test fails if any Failed entry was
    ''' written or an exception escaped.
    ''' </summary>
    Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
        Dim lResult As String
        Dim lInfoProvider As QDbInfoProvider

        SelfTest = True
        cProtocol.PushErrorState()
        cProtocol.WriteLine(QDeProtocolEntryType.TestClass, "*** QDbInfoProvider ***")
        Try 'Catch all errors here
            QDgDebug.AutomaticTestInit("QDbInfoProvider", True)

            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Creation of an InfoProvider")
            lInfoProvider = QDbInfoProvider.Create("0D_DX_M01")
            If lInfoProvider Is Nothing Then
                cProtocol.WriteLine(QDeProtocolEntryType.Failed, "Could not create InfoProvider (QDbInfoProvider::New)")
            Else
                lInfoProvider.DebugProtocol(cProtocol)
            End If

            If cProtocol.ContainsFailed Then
                SelfTest = False
            End If
        Catch Ex As Exception
            cProtocol.WriteException(Ex)
            SelfTest = False
        Finally
            cProtocol.PopErrorState()
        End Try
        If SelfTest Then
            lResult = "was successful"
        Else
            lResult = "failed"
        End If
        cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, String.Format("Test of {0} {1}!", "QDbInfoProvider", lResult))
    End Function
    ''' <summary>
    ''' Writes a two-level hierarchy; the key figure and dimension sections are written only when
    ''' they have entries.
    ''' </summary>
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        Dim lDimension As QDbDimensionMeta
        Dim lKeyFigure As QDbKeyFigure

        cProtocol.IsHierarchy = True

        cProtocol.WriteLine("InfoProvider: " & Name.Value & "  " & "[" & Text.ValueResolved & "]")
        cProtocol.Indent()
        If mKeyFigures.Count > 0 Then
            cProtocol.WriteLine("KeyFigures")
            cProtocol.Indent()
            For Each lKeyFigure In mKeyFigures
                lKeyFigure.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
        If mDimensions.Count > 0 Then
            cProtocol.WriteLine("Dimensions")
            cProtocol.Indent()
            For Each lDimension In mDimensions
                lDimension.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
    End Sub
    ''' <summary>
    ''' The node is passed straight through as the protocol output, so the tree gets the same
    ''' content as DebugProtocol.
    ''' </summary>
    Public Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        DebugProtocol(iParent)
    End Sub
#End Region
End Class
