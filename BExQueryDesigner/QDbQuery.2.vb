' Represents a query as a database element that owns one filter, one sheet and three areas for
' exceptions, conditions and variable order, and routes added, removed or reindexed children by
' their type to the matching one of these. Loading runs through Create or Load and then the
' FromTable overloads, which spread server table rows over the filter, sheet, variable order,
' priorities and the query's own display settings. Saving runs the ToTable overloads, which write
' the same settings back and merge paired properties into single table fields. The private mFilter
' and mSheet properties keep filter and sheet registered with each other whenever either is
' replaced. Check sends the serialized tables to a server check call, while IsInitial, Changed and
' Reusable decide in CommandAllowed which query commands are enabled.
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.PlanningLibrary

''' Summary
''' The Lifecycle of an element:
''' 1. Creation / Deserialisation: 
'''     Element is created and all attributes / elements are added to corresponding collections
''' 2. Consistency/Lifetime: 
'''     The element is registered at the global list (lifetime>=consistency) )
'''     Internal cross links (UsedBy / Using) are built up and maintained for lifetime of element
'''     External cross links (UsedBy / Using) are built up and maintained while the element exists only

''' Database-Element
Friend Class QDbQuery
    Inherits QDbElement


    ''' Summary
    ''' Default object is shown on first view and by "New". It is used as the property source for settings
    ''' for the DisplayType (Description, Members, Attributes, ...). These settings are copied to query when
    ''' switched to EditHierarchy. And on leaving EditHierarchy, the settings are copied from the query to
    ''' the default object.
    Public Shared ReadOnly Empty As QDbQuery

    ''' <summary>
    ''' Builds the shared Empty instance once per type, before any query is used, and gives it the
    ''' display defaults that a new query starts with.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbQuery()
        Empty.Text.Value = QDgGlobal.TextPool("ZZX", "<New query>")
        '' Settings for new query
        Empty.ShowFormats.Value = True
        Empty.ShowStyles.Value = True
        ' Empty only gets display access, so it is never granted the Delete level that Load
        ' requests for queries read from the server.
        Empty.pAccessAllowed = QDeAccess.Display
    End Sub
    ''' <summary>
    ''' Hands the shared Empty instance to base code that asks for a type-specific blank element.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    ''' <summary>
    ''' Raises the save version to fixed minimums and never lowers it, because only Math.Max is
    ''' applied. Example: a base version of 20 with IsPreApollo true gives Max(20, 15) = 20, and a
    ''' sheet with cells then raises it to Max(20, 101) = 101.
    ''' </summary>
    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim sVersion As Integer
            sVersion = MyBase.VersionToSave
            ' The IsApolloBeta branch takes precedence, so IsPreApollo is checked only when it is
            ' false.
            If QDgCapabilities.IsApolloBeta() Then
                sVersion = Math.Max(sVersion, 101)
            ElseIf QDgCapabilities.IsPreApollo() Then
                sVersion = Math.Max(sVersion, 15)
            End If
            If Sheet.HasCells Then
                sVersion = Math.Max(sVersion, 101)
            End If
            Return sVersion
        End Get
    End Property

#Region "Members"

#Region "Properties"
    ' Exposing the query's genuniid for monitoring purposes
    Private mGenUniId As String = ""
    ''' <summary>
    ''' Holds the identifier returned by the server; FromTable(RSZ_X_COMPIC) and SavePostProcess set
    ''' it, and ToTable(RSZ_X_COMPIC) writes it back except in copy mode.
    ''' </summary>
    Public Property GenUniId() As String
        Get
            Return Me.mGenUniId
        End Get
        Set(ByVal Value As String)
            Me.mGenUniId = Value
        End Set
    End Property
    ''' <summary>
    ''' The key date value may be a QDbVariable, which UsingRefreshGet then treats as an element the
    ''' query uses.
    ''' </summary>
    Private mKeyDate As New QDpNamedObject(Me, "KeyDate")
    Public Property KeyDate() As QDpNamedObject
        Get
            Return mKeyDate
        End Get
        Set(ByVal Value As QDpNamedObject)
            mKeyDate = Value
        End Set
    End Property
    ''' <summary>
    ''' Has no storage of its own and always reads and writes the first structure of the current
    ''' sheet.
    ''' </summary>
    Public Property FirstStructure() As QDbStructure
        Get
            Return mSheet.FirstStructure
        End Get
        Set(ByVal iNewFirstStructure As QDbStructure)
            mSheet.FirstStructure = iNewFirstStructure
        End Set
    End Property

    ''' <summary>
    ''' Each display flag is a named property object owned by this query; FromTable(RSZ_X_ELTPROP)
    ''' fills them and ToTable(RSZ_X_ELTPROP) writes them back.
    ''' </summary>
    Private ReadOnly mShowStyles As New QDpBoolean(Me, "ShowStyles")
    Private ReadOnly mShowMultipleTexts As New QDpBoolean(Me, "ShowMultipleTexts")
    Private ReadOnly mShowFormats As New QDpBoolean(Me, "ShowFormats")
    Private ReadOnly mShowBorURL As New QDpBoolean(Me, "ShowBorURL")

    ''' <summary>
    ''' These three flags travel to the server as one DOKUURL character; see FromShowDocumentLinks
    ''' and ToShowDocumentLinks.
    ''' </summary>
    Private ReadOnly mShowDocumentLinksInfoProvider As New QDpBoolean(Me, "ShowDocumentLinksInfoProvider")
    Private ReadOnly mShowDocumentLinksMasterData As New QDpBoolean(Me, "ShowDocumentLinksMasterData")
    Private ReadOnly mShowDocumentLinksMetaData As New QDpBoolean(Me, "ShowDocumentLinksMetaData")

    ' ZeroSuppression - Variables for the new architecture

    Private ReadOnly mResultRows As New QDpResultRows(Me)
    ''' <summary>
    ''' Rows and columns share the SUMPOSIT field, and zero suppression and its usage share NOZERO;
    ''' each pair is loaded from the same value and saved through one combining ToAbap call.
    ''' </summary>
    Private ReadOnly mResultCols As New QDpResultCols(Me)
    Private ReadOnly mZeroSuppression As New QDpZeroSuppression(Me)
    Private ReadOnly mZeroSuppressionUsage As New QDpZeroSuppressionUsage(Me)

    ''' <summary>
    ''' Sign and zero presentation and the zero string are saved to SIGNPRSNT, ZEROPRSNT and
    ''' ZEROSTRING on their own.
    ''' </summary>
    Private ReadOnly mSignPresentation As New QDpSignPresentation(Me)
    Private ReadOnly mZeroPresentation As New QDpZeroPresentation(Me)
    Private ReadOnly mZeroString As New QDpText(Me, "ZeroString")

    Private ReadOnly mRfcSupport As New QDpBoolean(Me, "RfcSupport")

    ''' <summary>
    ''' When this flag is still at its default at save time, ToTable resolves it from
    ''' IsPlanningQuery and stores the result in it.
    ''' </summary>
    Private ReadOnly mInputModeQuery As New QDpBoolean(Me, "InputModeQuery")

    Public ReadOnly Property ShowMultipleTexts() As QDpBoolean
        Get
            Return mShowMultipleTexts
        End Get
    End Property
    Public ReadOnly Property ShowFormats() As QDpBoolean
        Get
            Return mShowFormats
        End Get
    End Property
    Public ReadOnly Property ShowStyles() As QDpBoolean
        Get
            Return mShowStyles
        End Get
    End Property
    Public ReadOnly Property ShowBorURL() As QDpBoolean
        Get
            Return mShowBorURL
        End Get
    End Property
    Public ReadOnly Property ShowDocumentLinksInfoProvider() As QDpBoolean
        Get
            Return mShowDocumentLinksInfoProvider
        End Get
    End Property
    Public ReadOnly Property ShowDocumentLinksMasterData() As QDpBoolean
        Get
            Return mShowDocumentLinksMasterData
        End Get
    End Property
    Public ReadOnly Property ShowDocumentLinksMetaData() As QDpBoolean
        Get
            Return mShowDocumentLinksMetaData
        End Get
    End Property
    Public ReadOnly Property ResultRows() As QDpResultRows
        Get
            Return mResultRows
        End Get
    End Property
    ''' <summary>
    ''' Fixed default text, returned for every query regardless of the loaded SUMPOSIT value.
    ''' </summary>
    Public ReadOnly Property ResultRowsDefault() As String
        Get
            Return "1"
        End Get
    End Property
    Public ReadOnly Property ResultCols() As QDpResultCols
        Get
            Return mResultCols
        End Get
    End Property
    Public ReadOnly Property ResultColsDefault() As String
        Get
            Return "1"
        End Get
    End Property
    Public ReadOnly Property ZeroSuppression() As QDpZeroSuppression
        Get
            Return mZeroSuppression
        End Get
    End Property
    Public ReadOnly Property ZeroSuppressionUsage() As QDpZeroSuppressionUsage
        Get
            Return mZeroSuppressionUsage
        End Get
    End Property
    Public ReadOnly Property SignPresentation() As QDpSignPresentation
        Get
            Return mSignPresentation
        End Get
    End Property
    Public ReadOnly Property ZeroPresentation() As QDpZeroPresentation
        Get
            Return mZeroPresentation
        End Get
    End Property
    ''' <summary>
    ''' Fixed default text for zero presentation, independent of the loaded ZEROPRSNT value.
    ''' </summary>
    Public ReadOnly Property ZeroPresentationDefault() As String
        Get
            Return "0"
        End Get
    End Property
    Public ReadOnly Property ZeroString() As QDpText
        Get
            Return mZeroString
        End Get
    End Property
    Public ReadOnly Property RfcSupport() As QDpBoolean
        Get
            Return mRfcSupport
        End Get
    End Property
    Public ReadOnly Property InputModeQuery() As QDpBoolean
        Get
            Return mInputModeQuery
        End Get
    End Property
    ''' <summary>
    ''' Computed on every read by scanning all sheet structures, so it follows structure changes
    ''' without being stored.
    ''' </summary>
    Public ReadOnly Property InputModeQueryDefault() As Boolean
        Get
            Return Me.IsPlanningQuery
        End Get
    End Property

    ' Flat list display
    Private mIsFlatMode As Boolean
    ''' <summary>
    ''' Loaded from and saved to FLAT_LIST; FromTable ignores cross references of the flat layout
    ''' type, which carry only cell information.
    ''' </summary>
    Public Property IsFlatMode() As Boolean
        Get
            Return Me.mIsFlatMode
        End Get
        Set(ByVal Value As Boolean)
            Me.mIsFlatMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Backing field of the private mFilter property; assign through mFilter so the Using list and
    ''' the filter-sheet registration stay in step.
    ''' </summary>
    Private gFilter As QDbFilter
    Public ReadOnly Property Filter() As QDbFilter
        Get
            Return Me.mFilter
        End Get
    End Property
    ''' <summary>
    ''' Backing field of the private mSheet property, kept for the same reason as gFilter.
    ''' </summary>
    Private gSheet As QDbSheet
    Public ReadOnly Property Sheet() As QDbSheet
        Get
            Return Me.mSheet
        End Get
    End Property
    Private mExceptions As QDbArea
    Public ReadOnly Property Exceptions() As QDbArea
        Get
            Return Me.mExceptions
        End Get
    End Property
    ''' <summary>
    ''' Stored with its specific area type, which Init needs to pass the query into its constructor,
    ''' but exposed only as a QDbArea.
    ''' </summary>
    Private mVariableOrder As QDbAreaQueryVariable
    Public ReadOnly Property VariableOrder() As QDbArea
        Get
            Return Me.mVariableOrder
        End Get
    End Property
    Private mConditions As QDbArea
    Public ReadOnly Property Conditions() As QDbArea
        Get
            Return Me.mConditions
        End Get
    End Property
    ''' <summary>
    ''' True once at least one exception has been added to the exceptions area, for example through
    ''' ExceptionCreate.
    ''' </summary>
    Public ReadOnly Property HasExceptions() As Boolean
        Get
            Return Me.Exceptions.Using.Count > 0
        End Get
    End Property
    Public ReadOnly Property HasConditions() As Boolean
        Get
            Return Me.Conditions.Using.Count > 0
        End Get
    End Property
    ''' <summary>
    ''' Delegates to the sheet; VersionToSave uses the same test to raise the save version.
    ''' </summary>
    Public ReadOnly Property HasCells() As Boolean
        Get
            Return Me.Sheet.HasCells
        End Get
    End Property

    ''' <summary>
    ''' Priorities per referenced element, created in both constructors before Init and filled by
    ''' FromTable(RSZ_X_ELTPRIO).
    ''' </summary>
    Private mPriorities As QDcPriority

    ''' <summary>
    ''' A query counts as initial while every area, filter and sheet it uses reports itself initial;
    ''' children of other types never change the result. With an empty Using list the result stays
    ''' True.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' analog to the overridden methods
            ' Changed - IsChangeAllowed - CommandAllowed - IsLocked
            ' E.g.a query with a cell reference to a single hierarchy node is an initial query
            Dim lIsInitial As Boolean = True
            For Each lcnt As QDbElement In Me.Using
                Select Case True
                    Case TypeOf lcnt Is QDbArea
                        lIsInitial = lcnt.IsInitial
                    Case TypeOf lcnt Is QDbFilter
                        lIsInitial = lcnt.IsInitial
                    Case TypeOf lcnt Is QDbSheet
                        lIsInitial = lcnt.IsInitial
                End Select
                ' The first non-initial child decides the result, so the loop stops there.
                If Not lIsInitial Then Exit For
            Next
            Return lIsInitial
        End Get
    End Property

    ''' <summary>
    ''' Delegates to the sheet's key figure test.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return Me.Sheet.IsKeyfigure
        End Get
    End Property

#Region "Links"
    ''' <summary>
    ''' Replacing the filter removes the old one from Using and unregisters it from the sheet in
    ''' both directions, then adds and registers the new one. The base UsingAdd and UsingRemove are
    ''' called directly, bypassing this class's type routing, which would assign mFilter again.
    ''' </summary>
    Private Property mFilter() As QDbFilter
        Get
            Return gFilter
        End Get
        Set(ByVal Value As QDbFilter)
            ' Assigning the same instance does nothing, so the redundant UsingAdd calls in Init do
            ' not register twice.
            If gFilter Is Value Then Exit Property
            If Not (gFilter Is Nothing) Then
                MyBase.UsingRemove(gFilter)
                ' While the sheet does not yet exist, as in Init when the filter is created first,
                ' no cross registration is done; the sheet setter does it later.
                If Not (Me.Sheet Is Nothing) Then
                    Me.Sheet.UnregisterFilter(gFilter)
                    gFilter.UnregisterSheet(Sheet)
                End If
            End If
            gFilter = Value
            If Not (gFilter Is Nothing) Then
                MyBase.UsingAdd(gFilter)
                If Not (Me.Sheet Is Nothing) Then
                    Me.Sheet.RegisterFilter(gFilter)
                    gFilter.RegisterSheet(Me.Sheet)
                End If
            End If
        End Set
    End Property
    ''' <summary>
    ''' Mirror of the mFilter setter for the sheet: old sheet out of Using and unregistered from the
    ''' filter, new sheet added and registered in both directions.
    ''' </summary>
    Private Property mSheet() As QDbSheet
        Get
            Return gSheet
        End Get
        Set(ByVal Value As QDbSheet)
            If gSheet Is Value Then Exit Property
            If Not (gSheet Is Nothing) Then
                MyBase.UsingRemove(gSheet)
                If Not (Me.Filter Is Nothing) Then
                    Me.Filter.UnregisterSheet(gSheet)
                    gSheet.UnregisterFilter(Me.Filter)
                End If
            End If
            gSheet = Value
            If Not (gSheet Is Nothing) Then
                MyBase.UsingAdd(gSheet)
                ' In Init this branch runs, because the filter is already set, and creates the
                ' filter-sheet link for a new query.
                If Not (Me.Filter Is Nothing) Then
                    Me.Filter.RegisterSheet(gSheet)
                    gSheet.RegisterFilter(Me.Filter)
                End If
            End If
        End Set
    End Property
#End Region

#End Region

#End Region

#Region "Methods"

#Region "~ New"
    ''' <summary>
    ''' Must run from every constructor. The three areas are created before any UsingAdd, because
    ''' the override routes variables, conditions and exceptions into them. The filter and sheet are
    ''' assigned after the areas, and Changed is reset last, so that building the default structure
    ''' does not mark the query as modified.
    ''' </summary>
    Private Sub Init()
        ' Reset inherited attributes
        Me.AreaType = QDeAreaType.Report
        Me.InfoProvider = QDbInfoProvider.Empty
        Me.pElementType = QDeElementType.Query
        Me.pElementSubType = QDeElementType.Query
        ' Attributes requested/returned by server
        Me.pRequiredTables = IRZX0.QueryTableName.E101
        ' Add specific subelements (needed for UsingAdd)
        mExceptions = New QDbArea(QDgGlobal.TextPool("013", "Exceptions"), QDgConstants.IconId.Exceptions, QDeAreaType.Exception)
        mConditions = New QDbArea(QDgGlobal.TextPool("008", "Conditions"), QDgConstants.IconId.Conditions, QDeAreaType.Condition)
        mVariableOrder = New QDbAreaQueryVariable(QDgGlobal.TextPool("274", "Variable order"), QDgConstants.IconId.Variable, QDeAreaType.QueryVariable, Me)
        Me.mExceptions.Name.Value = "EXCEPTIONS"
        Me.mConditions.Name.Value = "CONDITIONS"
        Me.mVariableOrder.Name.Value = "VARIABLES"
        ' Load / Deserialisation: subelements of Query

        Me.mFilter = QDbFilter.Create(QDgGlobal.NewVirtualUid())
        Me.mSheet = QDbSheet.Create(QDgGlobal.NewVirtualUid())
        ' These calls for filter and sheet go through the UsingAdd override, which assigns the
        ' same instances again and is stopped by the setters' identity check.
        UsingAdd(Me.mFilter)
        UsingAdd(Me.mSheet)
        UsingAdd(Me.mExceptions)
        UsingAdd(Me.mConditions)
        UsingAdd(Me.mVariableOrder)
        ' Set Defaults
        Me.ShowStyles.Value = True
        Me.Changed = False
    End Sub
    ''' <summary>
    ''' The parameterless constructor is used only for the shared Empty instance within this class.
    ''' </summary>
    Private Sub New()
        Me.mPriorities = New QDcPriority("QDbElement-Priorities")
        Init()
    End Sub
    Private Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Me.mPriorities = New QDcPriority("QDbElement-Priorities")
        Init()
    End Sub

    '' Summary
    '' Gets reference to existing query.
    '' <param/>iName: Unique name 
    Friend Shared Overloads Function Create(ByVal iUid As String) As QDbQuery
        ' Returns the element already registered under iUid, or creates a new query for an unknown
        ' uid. A registered element of another type raises QDxElementException carrying that
        ' element's uid.
        Dim cElement As QDbElement

        cElement = QDgGlobal.Elements.Item(iUid)
        If cElement Is Nothing Then
            cElement = New QDbQuery(iUid)
        ElseIf Not (TypeOf cElement Is QDbQuery) Then
            Dim lException As QDxElementException
            lException = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", cElement.Text.Value, cElement.Uid, cElement.GetType.Name, "QDbQuery"))
            lException.Uid = cElement.Uid
            Throw lException
        End If
        Return CType(cElement, QDbQuery)
    End Function

    '' Summary
    '' Retrieve an item from the database.
    '' <param/>UniqueName: Unique name 
    '' <returns>Reference to the created element. If already exists reference to existing element </returns>
    Public Shared Function Load(Optional ByVal iName As String = "", Optional ByVal iCompUid As String = "", _
     Optional ByVal iGenUniId As String = "") As QDbQuery
        ' Delegates the server read to the generic element loader for the query type and requests
        ' Delete access only when a query came back; Nothing is passed through to the caller
        ' unchanged.
        Dim lDbQuery As QDbQuery
        ' no base call
        lDbQuery = CType(QDbElement.Load(QDeElementType.Query, iName, iCompUid, iGenUniId), QDbQuery)
        If Not lDbQuery Is Nothing Then lDbQuery.RequestAccessLevel(QDeAccess.Delete)
        Return lDbQuery
    End Function
#End Region

#Region "FromTable"
    ''' <summary>
    ''' Dispatches each cross reference row by its layout type: row, column and aggregated rows go
    ''' to both filter and sheet, filter space rows go only to the filter, cell rows go only to the
    ''' sheet, variable rows go to the variable order, flat rows are skipped, and all other types go
    ''' to the base.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim lCellElement As QDbElement = iElements.Item(isEltXRef.TELTUID)
        Select Case QDgEnum.ToAreaType(isEltXRef.LAYTP)
            Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                Me.mFilter.FromTable(isEltXRef, iElements)
                Me.mSheet.FromTable(isEltXRef, iElements)
            Case QDeAreaType.FilterSpace
                Me.mFilter.FromTable(isEltXRef, iElements)
            Case QDeAreaType.Flat
                ' Flat list report, has only cell information
            Case QDeAreaType.CellNormal
                Me.mSheet.FromTable(isEltXRef, iElements)
            Case QDeAreaType.Variable, QDeAreaType.QueryVariable
                Me.mVariableOrder.FromTable(isEltXRef, iElements)
            Case Else
                MyBase.FromTable(isEltXRef, iElements)
        End Select
    End Sub
    ''' <summary>
    ''' After the base reads the component row, the InfoProvider is created from the INFOCUBE field
    ''' and the server identifier is kept in GenUniId.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iElements As QDcElement)
        MyBase.FromTable(isCompIc, iElements)
        Me.InfoProvider = QDbInfoProvider.Create(isCompIc.INFOCUBE, True)
        Me.GenUniId = isCompIc.GENUNIID
    End Sub
    ''' <summary>
    ''' Maps one property row onto the query's settings. Note the inversions: ShowStyles is the
    ''' negation of NOSTYLES, and INPUT_MODE turns the input-mode flag on only for "U", with every
    ''' other value, blank included, giving False.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltProp, iElements)
        Me.KeyDate.Value = QDgGlobal.CreateValue(isEltProp.KEYDATEFLAG, isEltProp.KEYDATE, QDmMetaBase.MetaDate)
        ' The first structure is read from HIENM only for data saved with a version below 100 and
        ' a non-empty name; newer data leaves the sheet's first structure as it is.
        If VersionLoaded < 100 AndAlso isEltProp.HIENM <> "" Then
            Me.FirstStructure = CType(QDgGlobal.CreateValue(isEltProp.HIENMFLAG, isEltProp.HIENM, iElements), QDbStructure)
        End If
        Me.ShowMultipleTexts.Value = QDgEnum.ToBoolean(isEltProp.NOMULTTXT)
        Me.ShowFormats.Value = QDgEnum.ToBoolean(isEltProp.SHOWFORMATS)
        Me.ShowStyles.Value = Not QDgEnum.ToBoolean(isEltProp.NOSTYLES)
        Me.ShowBorURL.Value = QDgEnum.ToBoolean(isEltProp.BORURL)
        Me.FromShowDocumentLinks(isEltProp.DOKUURL)

        ' One SUMPOSIT value feeds both result properties, which ToTable later merges back through
        ' ResultCols.ToAbap(ResultRows); NOZERO is split the same way.
        Me.ResultCols.AbapValue = isEltProp.SUMPOSIT
        Me.ResultRows.AbapValue = isEltProp.SUMPOSIT
        Me.ZeroSuppression.AbapValue = isEltProp.NOZERO
        Me.ZeroSuppressionUsage.AbapValue = isEltProp.NOZERO
        Me.SignPresentation.AbapValue = isEltProp.SIGNPRSNT
        Me.ZeroPresentation.AbapValue = isEltProp.ZEROPRSNT
        Me.ZeroString.Value = isEltProp.ZEROSTRING
        Me.RfcSupport.AbapValue = isEltProp.RFCSUPPORT


        Me.IsFlatMode = QDgEnum.ToBoolean(isEltProp.FLAT_LIST)
        Dim lInputMode As String = isEltProp.INPUT_MODE
        If lInputMode = "U" Then
            Me.InputModeQuery.Value = True
        Else
            Me.InputModeQuery.Value = False
        End If


        ' Interpretation of the data from RSZ_X_ELTPROP
        Me.Sheet.Rows.FromTable(isEltProp)
        Me.Sheet.Columns.FromTable(isEltProp)
    End Sub

    ''' <summary>
    ''' Adds one priority per referenced element; a row for an element that mPriorities already
    ''' reports as contained is ignored, so the first row for an element wins.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isEltPrio As RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
        Dim lElement As QDbElement = Nothing
        ElementLookup(isEltPrio.ELTUID, lElement, iElements)
        Dim lPrio As QDbPriority
        If Not Me.mPriorities.Contains(lElement) Then
            lPrio = New QDbPriority(Me, lElement)
            Me.mPriorities.Add(lPrio, False)
            lPrio.FromTable(isEltPrio, iElements)
        End If
    End Sub

#End Region

#Region "Save"
    '' Summary
    '' RFC_FUNCTION_SEARCH for error "GENUNIID is same".
    '' <param/>iRole: Role for 'Publish to Role' functionality
    Public Overloads Function Save(Optional ByVal iRole As String = Nothing, Optional ByVal iNode As String = "0000000000") As Boolean
        ' Forwards to the base save; the parameter defaults are the only addition.
        Return MyBase.Save(iRole, iNode)
    End Function
    ''' <summary>
    ''' After the base save processing, stores the identifier returned by the server so later saves
    ''' write it back.
    ''' </summary>
    Protected Overrides Sub SavePostProcess(ByVal iGenUniId As String, ByVal itUidServer As RSZ_X_UID_SERVERTable)
        MyBase.SavePostProcess(iGenUniId, itUidServer)
        Me.GenUniId = iGenUniId
    End Sub

#End Region

#Region "ToTable"
    ''' <summary>
    ''' Keeps the base result and only overwrites COMPDIM with the sheet's structure count.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim lRC As Boolean = MyBase.ToTable(isCompDir, iToTableInfo)
        isCompDir.COMPDIM = QDgEnum.ToAbap(Me.Sheet.StructureCount)
        Return lRC
    End Function

    ''' <summary>
    ''' In copy mode GENUNIID is cleared so the copy does not reuse this query's identifier. The
    ''' function returns Reusable and discards the base result.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isCompIc As RSZ_X_COMPIC, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        MyBase.ToTable(isCompIc, iToTableInfo)
        If iToTableInfo.IsCopyMode Then
            isCompIc.GENUNIID = "" 'via RFC_FUNCTION_SEARCH
        Else
            isCompIc.GENUNIID = Me.GenUniId
        End If
        Return Me.Reusable
    End Function
    ''' <summary>
    ''' Writes the same settings that FromTable(RSZ_X_ELTPROP) reads, with the same inversion of
    ''' ShowStyles into NOSTYLES and merged fields for SUMPOSIT and NOZERO.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        MyBase.ToTable(isEltProp, iToTableInfo)
        isEltProp.KEYDATE = QDgGlobal.GetValue(Me.mKeyDate.Value, iToTableInfo)
        isEltProp.KEYDATEFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.mKeyDate.Value))
        isEltProp.NOMULTTXT = QDgEnum.ToAbap(Me.mShowMultipleTexts.Value)
        isEltProp.SHOWFORMATS = QDgEnum.ToAbap(Me.mShowFormats.Value)
        isEltProp.NOSTYLES = QDgEnum.ToAbap(Not Me.mShowStyles.Value)
        isEltProp.BORURL = QDgEnum.ToAbap(Me.mShowBorURL.Value)
        ' The three document link flags are packed into one character; for example InfoProvider
        ' on, MasterData off and MetaData on is written as "5".
        isEltProp.DOKUURL = Me.ToShowDocumentLinks

        isEltProp.SIGNPRSNT = Me.SignPresentation.AbapValue
        isEltProp.ZEROPRSNT = Me.mZeroPresentation.AbapValue
        isEltProp.ZEROSTRING = Me.mZeroString.Value

        isEltProp.SUMPOSIT = Me.mResultCols.ToAbap(mResultRows)
        isEltProp.NOZERO = Me.mZeroSuppression.ToAbap(Me.mZeroSuppressionUsage)
        isEltProp.RFCSUPPORT = QDgEnum.ToAbap(Me.mRfcSupport.Value)
        isEltProp.FLAT_LIST = QDgEnum.ToAbap(Me.mIsFlatMode)
        ' HIENM and its flag are written only when IsPreApollo holds or when copying; otherwise
        ' the fields keep whatever the base wrote.
        If QDgCapabilities.IsPreApollo OrElse iToTableInfo.IsCopyMode Then
            isEltProp.HIENM = QDgGlobal.GetValue(CType(Me.FirstStructure, IQDNamedObject), iToTableInfo)
            isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.FirstStructure))
        End If
        ' Resolving the default here has a side effect: the computed value is stored in the
        ' property, so saving can change InputModeQuery.
        If mInputModeQuery.IsDefault Then mInputModeQuery.Value = IsPlanningQuery()
        If mInputModeQuery.Value Then
            isEltProp.INPUT_MODE = "U"
        Else
            isEltProp.INPUT_MODE = "N"
        End If
        ' Interpretation of the data from RSZ_X_ELTPROP
        Me.Sheet.Columns.ToTable(isEltProp)
        Me.Sheet.Rows.ToTable(isEltProp)
        Return True
    End Function
    ''' <summary>
    ''' Appends one row per priority, stamped with this query's uid for the current save, and only
    ''' when the priority's own ToTable succeeds. The function returns False whatever was added.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itEltPrio As RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        MyBase.ToTable(itEltPrio, iToTableInfo)
        For Each lPriority As QDbPriority In Me.mPriorities
            Dim isEltPrio As New RSZ_X_ELTPRIO
            isEltPrio.COMPUID = Me.UidGet(iToTableInfo)
            If lPriority.ToTable(isEltPrio, iToTableInfo) Then
                itEltPrio.Add(isEltPrio)
            End If
        Next
        Return False
    End Function
#End Region

#Region "Using ..."

    ''' <summary>
    ''' Routes a child by the first matching type: variables, conditions and exceptions go to their
    ''' areas, cells go to the sheet's cell list, and a sheet or filter replaces the current one
    ''' through the linking setters. Anything else goes to the base Using list.
    ''' </summary>
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        Select Case True
            Case TypeOf iElement Is QDbVariable
                Me.mVariableOrder.UsingAdd(iElement)
            Case TypeOf iElement Is QDbCondition
                Me.mConditions.UsingAdd(iElement)
            Case TypeOf iElement Is QDbException
                Me.mExceptions.UsingAdd(iElement)
            Case TypeOf iElement Is IQDCell
                Me.Sheet.Cells.UsingAdd(iElement)
            Case TypeOf iElement Is QDbSheet
                Me.mSheet = CType(iElement, QDbSheet)
            Case TypeOf iElement Is QDbFilter
                Me.mFilter = CType(iElement, QDbFilter)
            Case Else
                MyBase.UsingAdd(iElement)
        End Select
    End Sub
    ''' <summary>
    ''' Unlike UsingAdd, there are no cases for sheet or filter here, so those go to the base
    ''' removal.
    ''' </summary>
    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
        Select Case True
            Case TypeOf iElement Is QDbVariable
                Me.mVariableOrder.UsingRemove(iElement)
            Case TypeOf iElement Is QDbCondition
                Me.mConditions.UsingRemove(iElement)
            Case TypeOf iElement Is QDbException
                Me.mExceptions.UsingRemove(iElement)
            Case TypeOf iElement Is IQDCell
                Me.Sheet.Cells.UsingRemove(iElement)
            Case Else
                MyBase.UsingRemove(iElement)
        End Select
    End Sub
    ''' <summary>
    ''' Both the getter and the setter use the same type routing as UsingAdd, so positions are
    ''' relative to the area that actually holds the element, not to the query's own Using list.
    ''' </summary>
    Default Public Overloads Overrides Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            Select Case True
                Case TypeOf iElement Is QDbVariable
                    Return Me.mVariableOrder.UsingIndexOf(iElement)
                Case TypeOf iElement Is QDbCondition
                    Return Me.mConditions.UsingIndexOf(iElement)
                Case TypeOf iElement Is QDbException
                    Return Me.mExceptions.UsingIndexOf(iElement)
                Case TypeOf iElement Is IQDCell
                    Return Me.Sheet.Cells.UsingIndexOf(iElement)
                Case Else
                    Return MyBase.UsingIndexOf(iElement)
            End Select
        End Get
        Set(ByVal Value As Integer)
            Select Case True
                Case TypeOf iElement Is QDbVariable
                    Me.mVariableOrder.UsingIndexOf(iElement) = Value
                Case TypeOf iElement Is QDbCondition
                    Me.mConditions.UsingIndexOf(iElement) = Value
                Case TypeOf iElement Is QDbException
                    Me.mExceptions.UsingIndexOf(iElement) = Value
                Case TypeOf iElement Is IQDCell
                    Me.Sheet.Cells.UsingIndexOf(iElement) = Value
                Case Else
                    MyBase.UsingIndexOf(iElement) = Value
            End Select
        End Set
    End Property
    ''' <summary>
    ''' Resolves the uid in the global element list and uses MyClass, so this class's element
    ''' overload runs even if a subclass overrides it.
    ''' </summary>
    Default Public Overloads Overrides Property UsingIndexOf(ByVal iUid As String) As Integer
        Get
            Return MyClass.UsingIndexOf(QDgGlobal.Elements.Item(iUid))
        End Get
        Set(ByVal Value As Integer)
            MyClass.UsingIndexOf(QDgGlobal.Elements.Item(iUid)) = Value
        End Set
    End Property
    ''' <summary>
    ''' After the base has filled both collections, a key date given as a variable is added to the
    ''' new collection. Variables used directly whose VariableType resolves to "1" and whose
    ''' characteristic is based on QDmDataChange are added to the old collection.
    ''' </summary>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        If TypeOf KeyDate.Value Is QDbVariable Then
            eElementsNew.Add(CType(KeyDate.Value, QDbElement), False)
        End If
        Dim lVariable As QDbVariable
        For Each lElement As QDbElement In Me.Using
            If TypeOf lElement Is QDbVariable Then
                lVariable = CType(lElement, QDbVariable)
                If lVariable.VariableType.ValueResolved = "1" _
                AndAlso TypeOf lVariable.Characteristic.BaseCharacteristic Is QDmDataChange Then
                    eElementsOld.Add(lVariable, False)
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each change in the query's Using list refreshes the variable order, so variables brought in
    ''' by new children appear there.
    ''' </summary>
    Protected Overrides Sub OnElementChanged(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnElementChanged(iEventArgs)
        If iEventArgs.UsingChanged Then
            VariableOrder.UsingRefresh() ' reflect new conditions in the variable order
        End If
    End Sub
#End Region

#Region "User Commands"
    ' Copy query
    Public Shadows Function Copy(ByVal iCopyMode As QDeMode) As QDbQuery
        ' Shadows the base Copy only to return the copy typed as a query.
        Return CType(MyBase.Copy(iCopyMode), QDbQuery)
    End Function
    ' Check query
    Public Function Check() As Boolean
        ' Follows the save sequence without saving: collect the elements, let them pre-process,
        ' serialize them to tables, then ask the server to check the query. Listeners get a server
        ' access start event first and an end event at the end.
        Dim tuUidServer As New Hashtable
        Dim eElements As QDcElement
        Dim rc As Boolean = True

        eElements = Me.ElementsToSave()
        Me.OnServerAccess(New QDaServerAccessEventArgs(True))
        rc = Me.SavePreProcess(eElements)
        Trace.Assert(rc, QDgGlobal.DisplayClassAndMethod() & "- not checked, SavePreProcess failed")

        ' If serialization fails, the server is not called and the result of SavePreProcess is
        ' returned.
        If Me.ToTables(tuUidServer, eElements, Nothing) Then
            QDgDebug.WriteTime("FunctionModule ComponentSet")
            Dim lRfcException As Global.SAP.Connector.RfcException = Nothing
            Dim lErrorNumber As Integer
            Try
                dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxQueryCheck(Me.Uid, True, tuUidServer, lErrorNumber)
            Catch e As Global.SAP.Connector.RfcException
                lRfcException = e
                lErrorNumber = 20000
            End Try
            rc = QDbMessageManager.GetServerError(lErrorNumber, lRfcException, QDgConstants.ErrorButtonSet.None, "")
        Else
            Trace.Assert(False, QDgGlobal.DisplayClassAndMethod() & "- ToTables failed")
        End If
        QDgDebug.WriteTime()
        Me.OnServerAccess(New QDaServerAccessEventArgs(False))
        Return rc
    End Function

    ''' <summary>
    ''' Sets the state for the query's own commands from IsInitial, Changed, Reusable and
    ''' IsChangeAllowed, then always calls the base, which sees and may further change cResult.
    ''' Commands not listed are left to the base alone.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "SaveQuery", "Check", "PropertiesQuery", "DeleteQuery"
                With Me
                    .ToCommandAllowed(Not .IsInitial AndAlso .Changed, cResult)
                End With
            Case "SaveAsQuery"
                With Me
                    ' Save as needs only a reusable query and not a change, so a named query that
                    ' has not been modified can still be saved under a new name.
                    .ToCommandAllowed(Not .IsInitial AndAlso .Reusable, cResult)
                End With
            Case "PublishInRole"
                With Me
                    .ToCommandAllowed(Not .IsInitial AndAlso .Changed, cResult)
                End With
            Case "ChangeEditDisplay"
                With Me
                    .ToCommandAllowed(.Reusable AndAlso .IsChangeAllowed, cResult)
                End With
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
#End Region

#Region "Display"
    ''' <summary>
    ''' In the query-variable context the variable order's children are shown directly, in the order
    ''' the area holds them; all other contexts use the base display.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim lcnt As QDbElement = Nothing
        If iDisplayContext.AreaType = QDeAreaType.QueryVariable Then
            For Each lcnt In Me.mVariableOrder.Using
                cView.Add(lcnt.ToDisplay(iDisplayContext), -1)
            Next
            lResult = QDeToDisplayResult.Display
        Else
            lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
        Return lResult
    End Function
#End Region

#Region "Debug"
    ''' <summary>
    ''' Gives query-specific texts for the object name and the save commands; all other description
    ''' types come from the base.
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName : Return QDgGlobal.TextPool("164", "Query")
                Case QDeDescriptionType.SaveCommandText : Return QDgGlobal.TextPool("117", "Save query")
                Case QDeDescriptionType.SaveAsCommandText : Return QDgGlobal.TextPool("114", "Save query as...")
                Case Else : Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        cProtocol.WriteLine(Me._Debug)
    End Sub

#End Region

#Region "Check self"
    ''' <summary>
    ''' Loads a sample query, saves it and compares loaded with saved tables; copying and saving
    ''' three more samples runs only when ForceAllTests is set. Any False comparison, any failure in
    ''' the protocol or any exception makes the result False, and the protocol's error state is
    ''' restored in every case.
    ''' </summary>
    Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
        Dim rc As Boolean = True
        Dim lFailed As Boolean
        cProtocol.PushErrorState()
        cProtocol.WriteLine(QDeProtocolEntryType.TestClass, "*** QDbQuery ***")
        Try
            ' ### Load query from database / restitute it to the database with same uid ###
            '(copy to empty table, compare old /new and display result)

            QDgDebug.AutomaticTestInit(IO.Path.Combine("QDbQuery", "Simple_30"), False)
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query SIMPLE and save it")
            Dim lQuerySimple As QDbQuery = QDbQuery.Load("SIMPLE_30")
            lQuerySimple.Save(Nothing)
            lFailed = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
            ' The comparison result is combined with And, so one False comparison keeps rc False
            ' for the rest of the test.
            rc = rc And lFailed

            If QDgDebug.ForceAllTests Then
                QDgDebug.AutomaticTestInit(IO.Path.Combine("QDbQuery", "Big_Structures_30"), False)
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query BIG_STRUCTURES, copy and save it")
                Dim lQueryBigStructures As QDbQuery = QDbQuery.Load("BIG_STRUCTURES_30")
                ' The copies are renamed before saving so they are not saved under the sample's
                ' own name.
                Dim lQueryCopy As QDbQuery = lQueryBigStructures.Copy(QDeMode.FlatWithRoot)
                lQueryCopy.Name.Value = "AUTOMATIC_TEST"
                lQueryCopy.Save(Nothing)
                lFailed = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                rc = rc And lFailed

                QDgDebug.AutomaticTestInit(IO.Path.Combine("QDbQuery", "Polish_30"), False)
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query POLISH, copy and save it")
                Dim lQueryPolish As QDbQuery = QDbQuery.Load("POLISH_30")
                lQueryCopy = lQueryPolish.Copy(QDeMode.FlatWithRoot)
                lQueryCopy.Name.Value = "AUTOMATIC_TEST"
                lQueryCopy.Save(Nothing)
                lFailed = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                rc = rc And lFailed

                QDgDebug.AutomaticTestInit(IO.Path.Combine("QDbQuery", "Langsam_30"), False)
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query LANGSAM, copy and save it")
                Dim lQueryLangsam As QDbQuery = QDbQuery.Load("LANGSAM_30")
                lQueryCopy = lQueryLangsam.Copy(QDeMode.FlatWithRoot)
                lQueryCopy.Name.Value = "AUTOMATIC_TEST"
                lQueryCopy.Save(Nothing)
                lFailed = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                rc = rc And lFailed
            End If
            If cProtocol.ContainsFailed Then
                rc = False
            End If
        Catch ee As Exception
            cProtocol.WriteException(ee)
            rc = False
        Finally
            cProtocol.PopErrorState()
        End Try
        Dim ltestInfo As String
        If rc Then
            ltestInfo = "was successful"
        Else
            ltestInfo = "failed"
        End If
        cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, String.Format("Test of {0} {1}!", "QDbQuery", ltestInfo))
        Return rc
    End Function

#End Region
#Region "ShowDocumentLinks"
    ''' <summary>
    ''' Decodes the one-character DOKUURL field into the three link flags: "1" to "3" turn on a
    ''' single flag, "4" to "6" turn on pairs, "X" turns on all three and a blank turns all off. Any
    ''' other value leaves the flags unchanged.
    ''' </summary>
    Private Sub FromShowDocumentLinks(ByVal iDokuUrl As String)
        Select Case iDokuUrl
            Case " "
                Me.mShowDocumentLinksInfoProvider.Value = False
                Me.mShowDocumentLinksMasterData.Value = False
                Me.mShowDocumentLinksMetaData.Value = False
            Case "1"
                Me.mShowDocumentLinksInfoProvider.Value = True
                Me.mShowDocumentLinksMasterData.Value = False
                Me.mShowDocumentLinksMetaData.Value = False
            Case "2"
                Me.mShowDocumentLinksInfoProvider.Value = False
                Me.mShowDocumentLinksMasterData.Value = True
                Me.mShowDocumentLinksMetaData.Value = False
            Case "3"
                Me.mShowDocumentLinksInfoProvider.Value = False
                Me.mShowDocumentLinksMasterData.Value = False
                Me.mShowDocumentLinksMetaData.Value = True
            Case "4"
                Me.mShowDocumentLinksInfoProvider.Value = True
                Me.mShowDocumentLinksMasterData.Value = True
                Me.mShowDocumentLinksMetaData.Value = False
            Case "5"
                Me.mShowDocumentLinksInfoProvider.Value = True
                Me.mShowDocumentLinksMasterData.Value = False
                Me.mShowDocumentLinksMetaData.Value = True
            Case "6"
                Me.mShowDocumentLinksInfoProvider.Value = False
                Me.mShowDocumentLinksMasterData.Value = True
                Me.mShowDocumentLinksMetaData.Value = True
            Case "X"
                Me.mShowDocumentLinksInfoProvider.Value = True
                Me.mShowDocumentLinksMasterData.Value = True
                Me.mShowDocumentLinksMetaData.Value = True
        End Select
    End Sub
    ''' <summary>
    ''' Inverse of FromShowDocumentLinks, choosing the code by testing InfoProvider, MasterData and
    ''' MetaData in turn. Example: MasterData and MetaData on with InfoProvider off reach the "6"
    ''' branch, which FromShowDocumentLinks maps back to the same flags.
    ''' </summary>
    Private Function ToShowDocumentLinks() As String
        Dim result As String = " "
        If Me.mShowDocumentLinksInfoProvider.Value Then
            If Me.mShowDocumentLinksMasterData.Value Then
                If Me.mShowDocumentLinksMetaData.Value Then
                    result = "X"
                Else
                    result = "4"
                End If
            Else
                If Me.mShowDocumentLinksMetaData.Value Then
                    result = "5"
                Else
                    result = "1"
                End If
            End If
        Else
            If Me.mShowDocumentLinksMasterData.Value Then
                If Me.mShowDocumentLinksMetaData.Value Then
                    result = "6"
                Else
                    result = "2"
                End If
            Else
                If Me.mShowDocumentLinksMetaData.Value Then
                    result = "3"
                Else
                    result = " "
                End If
            End If
        End If
        Return result
    End Function
#End Region

#Region "Events Query"

    ''' <summary>
    ''' A query is reusable exactly when it has a non-empty name; this feeds the SaveAsQuery and
    ''' ChangeEditDisplay decisions in CommandAllowed and the return of ToTable(RSZ_X_COMPIC).
    ''' </summary>
    Private Overloads Sub NameChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles pName.NameChanged
        Me.Reusable = (Me.Name.Value <> "")
    End Sub
#End Region

#Region "Condition"
    ''' <summary>
    ''' Adding through UsingAdd puts the new condition into the conditions area, which makes
    ''' HasConditions true.
    ''' </summary>
    Public Function ConditionCreate() As QDbCondition
        Dim lCondition As New QDbCondition
        UsingAdd(lCondition)
        Return lCondition
    End Function
#End Region

#Region "Exception"
    Public Function ExceptionCreate() As QDbException
        ' New exceptions are set to display on data cells before being added to the exceptions
        ' area.
        Dim lException As New QDbException
        lException.DisplayOnDataCells.Value = True
        UsingAdd(lException)
        Return lException
    End Function
#End Region

    ''' <summary>
    ''' Scans every child of every sheet structure and reports True if any has input mode "F" or
    ''' "U"; a sheet without structures yields False. No early exit is taken, so all children are
    ''' visited.
    ''' </summary>
    Public Function IsPlanningQuery() As Boolean
        Dim lIsPlaQu As Boolean = False
        Dim lStructure As QDbStructure = Nothing
        Dim lCnt As QDbElement = Nothing
        For Each lStructure In Me.Sheet.Structures
            For Each lCnt In lStructure.Using
                If lCnt.InputMode.Value = "F" OrElse lCnt.InputMode.Value = "U" Then
                    lIsPlaQu = True
                End If
            Next
        Next
        Return lIsPlaQu
    End Function

    ''' <summary>
    ''' Any content makes the query non-empty: filter space, filter state, rows, columns, aggregated
    ''' area, conditions, exceptions or cells. The first filled item returns False at once, and True
    ''' is returned only when all are empty.
    ''' </summary>
    Public Function IsEmptyQuery() As Boolean
        If Me.Filter.FilterSpace.Using.Count > 0 Then
            Return False
        End If
        If Me.Filter.FilterState.Using.Count > 0 Then
            Return False
        End If
        If Me.Sheet.Rows.Using.Count > 0 Then
            Return False
        End If
        If Me.Sheet.Columns.Using.Count > 0 Then
            Return False
        End If
        If Me.Sheet.Aggregated.Using.Count > 0 Then
            Return False
        End If
        If Me.HasConditions Then
            Return False
        End If
        If Me.HasExceptions Then
            Return False
        End If
        If Me.HasCells Then
            Return False
        End If
        Return True
    End Function

#End Region

End Class
