' Models a query that owns a filter, a sheet, an exceptions area and a conditions area, plus a
' variable-order area kept outside its Using list. The FromTable overloads read server rows: they
' route cross-reference rows to the filter, sheet or variable order by area type and decode
' property rows into the QDp properties. The ToTable overloads write the same properties back with
' matching encodings. UsingAdd, UsingRemove and UsingIndexOf send each element to the area that
' holds its type, and the private filter and sheet setters keep those two registered with each
' other. Priorities are collected per element uid and remapped when the sheet reports exchanged
' elements.
Imports dramevel.bi.et.common.appl

''' <summary>Class to represent a query</summary>
''' 	
''' <remarks>
''' If LoadOnDemand is switched on and a FlatList is a member of RowAxis or ColAxis,
''' this query will not contain all its members in QDbArea.Using but will just display
'''	those members that come from an additional experienced search. All other values of
'''	a query are completely loaded, however.
''' </remarks>
Friend Class QDbQuery
    Inherits QDbElement

#Region "Constants and Member Variables"

    ''' <summary>
    ''' Shared template instance built once by the shared constructor; EmptyInstance returns it and
    ''' Load passes it to LoadCheck as the reference for a loaded element.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbQuery

    ''' <summary>
    ''' Server identifier of the saved component, starting blank; it is filled from GENUNIID on load
    ''' and after a successful save, and written back on save except in copy mode.
    ''' </summary>
    Private mGenUniId As String = ""
    ''' <summary>
    ''' Holds either a constant date value or a variable, depending on the flag read with it; when
    ''' it holds a QDbVariable, UsingRefreshGet reports that variable as used.
    ''' </summary>
    Private mKeyDate As New QDpNamedObject(Me, "KeyDate")

    ''' <summary>
    ''' Display switches stored as QDpBoolean properties owned by this query; several are saved
    ''' inverted or under differently named server fields, as ToTable for ELTPROP shows.
    ''' </summary>
    Private mShowStyles As New QDpBoolean(Me, "ShowStyles")
    Private mShowMultipleTexts As New QDpBoolean(Me, "ShowMultipleTexts")
    Private mShowFormats As New QDpBoolean(Me, "ShowFormats")
    Private mShowBorURL As New QDpBoolean(Me, "ShowBorURL")

    ''' <summary>
    ''' These three link switches are not saved one field each; together they map to the single
    ''' DOKUURL code handled by FromShowDocumentLinks and ToShowDocumentLinks.
    ''' </summary>
    Private mShowDocumentLinksInfoProvider As New QDpBoolean(Me, "ShowDocumentLinksInfoProvider")
    Private mShowDocumentLinksMasterData As New QDpBoolean(Me, "ShowDocumentLinksMasterData")
    Private mShowDocumentLinksMetaData As New QDpBoolean(Me, "ShowDocumentLinksMetaData")

    ''' <summary>
    ''' Result rows and result columns both receive the whole SUMPOSIT field on load and are merged
    ''' back into it by ResultCols.ToAbap on save.
    ''' </summary>
    Private mResultRows As New QDpResultRows(CType(Me, IQDNamedObject))
    Private mResultCols As New QDpResultCols(CType(Me, IQDNamedObject))
    ''' <summary>
    ''' Same pairing as above: ZeroSuppression and ZeroSuppressionUsage both receive NOZERO and are
    ''' merged by ZeroSuppression.ToAbap when saving.
    ''' </summary>
    Private mZeroSuppression As New QDpZeroSuppression(CType(Me, IQDNamedObject))
    Private mZeroSuppressionUsage As New QDpZeroSuppressionUsage(CType(Me, IQDNamedObject))
    Private mSignPresentation As New QDpSignPresentation(CType(Me, IQDNamedObject))
    Private mZeroPresentation As New QDpZeroPresentation(CType(Me, IQDNamedObject))
    ''' <summary>
    ''' Free text saved unchanged to ZEROSTRING.
    ''' </summary>
    Private mZeroString As New QDpText(CType(Me, IQDNamedObject), "ZeroString")
    Private mRfcSupport As New QDpBoolean(Me, "RfcSupport")

    ''' <summary>
    ''' ActualData and AddNLS are either flagged as default, which is saved as the text DEFAULT with
    ''' a constant flag, or hold a value or variable that is saved with its own flag.
    ''' </summary>
    Private mActualData As New QDpNamedObject(Me, "ActualData")
    Private mAddNLS As New QDpNamedObject(Me, "AddNLS")

    ''' <summary>
    ''' On save, a default value here is first resolved from IsPlanningQuery and then encoded into
    ''' INPUT_MODE.
    ''' </summary>
    Private mInputModeQuery As New QDpBoolean(Me, "InputModeQuery")

    ''' <summary>
    ''' Set from FLAT_LIST on load and written to FLAT_LIST on save; the IsFlatMode getter does not
    ''' read it.
    ''' </summary>
    Private mIsFlatMode As Boolean

    '! Prio und Exchange
    Private mPriorities As New QDcPriority("QDbElement-Priorities")

    ''' <summary>
    ''' Area holding input-ready variables in their display order. It is not part of this query's
    ''' Using list, so its rows are written by the cross-reference ToTable overload and its members
    ''' refreshed in OnElementChanged.
    ''' </summary>
    Private mVariableOrder As QDbAreaQueryVariable

    ''' <summary>
    ''' Backing fields for the private mFilter, mSheet, mExceptions and mConditions properties,
    ''' whose setters keep Using and the filter-sheet registration in step; assignments elsewhere go
    ''' through those properties.
    ''' </summary>
    Private gFilter As QDbFilter
    Private gSheet As QDbSheet
    Private gExceptions As QDbArea
    Private gConditions As QDbArea

#End Region

#Region "Constructor / Destructor Region"

    ''' <summary>
    ''' Builds the shared Empty template: a new query whose text comes from the text pool, with
    ''' formats and styles shown and access set to display.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbQuery
        ' The text pool entry supplies the label, with the given English text as its fallback.
        Empty.Text.Value = QDgGlobal.TextPool("ZZX", "<New query>")
        Empty.ShowFormats.Value = True
        Empty.ShowStyles.Value = True
        Empty.pAccessAllowed = QDeAccess.Display
    End Sub

    ''' <summary>
    ''' Returns the one shared template instead of building a new instance.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement
        Return QDbQuery.Empty
    End Function

    ''' <summary>
    ''' Highest version number this class reports.
    ''' </summary>
    Public Overrides ReadOnly Property VersionMax() As Integer
        Get
            Return 120
        End Get
    End Property

    ''' <summary>
    ''' Starts from the base version to save and raises it to the largest number that any feature
    ''' present here needs. Example: base 90 with IsApolloBeta gives 101; a sheet with cells makes
    ''' it 102; a non-reusable first structure reporting 105 raises it to 105; a drilldown whose
    ''' VisualizationLevel is "03" then raises it to 110.
    ''' </summary>
    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim iResult As Integer = MyBase.VersionToSave
            If QDgCapabilities.IsApolloBeta Then
                iResult = Math.Max(iResult, 101)
            ElseIf QDgCapabilities.IsPreApollo Then
                iResult = Math.Max(iResult, 15)
            End If
            If Sheet.HasCells Then
                iResult = Math.Max(iResult, 102)
            End If
            ' Reusable structures are skipped here; only a structure that is not reusable
            ' contributes its own version.
            If Not Sheet.FirstStructure Is Nothing Then
                If Not Sheet.FirstStructure.Reusable Then
                    iResult = Math.Max(iResult, Sheet.FirstStructure.VersionToSave)
                End If
            End If
            If Not Sheet.SecondStructure Is Nothing Then
                If Not Sheet.SecondStructure.Reusable Then
                    iResult = Math.Max(iResult, Sheet.SecondStructure.VersionToSave)
                End If
            End If
            ' The filter contributes its own version before its drilldowns are inspected below.
            iResult = Math.Max(iResult, Filter.VersionToSave)
            '---- drilldown check
            Dim aDrilldown As QDbDrilldown = Nothing
            Dim aElement As QDbElement = Nothing
            ' Both filter areas are scanned the same way: any drilldown whose VisualizationLevel
            ' is "01" or "03" forces at least 110, other levels leave the result as it was, and
            ' non-drilldown members are ignored.
            For Each aElement In Filter.FilterSpace.Using
                If TypeOf aElement Is QDbDrilldown Then
                    aDrilldown = aElement
                    If aDrilldown.VisualizationLevel.Value = "01" OrElse aDrilldown.VisualizationLevel.Value = "03" Then
                        iResult = Math.Max(iResult, 110)
                    End If
                End If
            Next
            For Each aElement In Filter.FilterState.Using
                If TypeOf aElement Is QDbDrilldown Then
                    aDrilldown = aElement
                    If aDrilldown.VisualizationLevel.Value = "01" OrElse aDrilldown.VisualizationLevel.Value = "03" Then
                        iResult = Math.Max(iResult, 110)
                    End If
                End If
            Next

            Return iResult
        End Get
    End Property


    ''' <summary>
    ''' Initializes the query with its default areas and settings
    ''' </summary>
    Private Sub Init()
        ' Sets the element type, subtype, default info provider and the server tables it needs,
        ' then builds its child areas. Both constructors call this, and so does Create when iInit
        ' asks for an existing query to be reinitialized.
        Me.AreaType = QDeAreaType.Report
        Me.InfoProvider = QDbInfoProvider.Empty
        Me.pElementType = QDeElementType.Query
        Me.pElementSubType = QDeElementType.Query
        Me.pRequiredTables = Communication.IRZX0.QueryTableName.RSZCOMPDIR Or _
                                        Communication.IRZX0.QueryTableName.RSZCOMPIC Or _
                                        Communication.IRZX0.QueryTableName.RSZELTDIR Or _
                                        Communication.IRZX0.QueryTableName.RSZELTPROP Or _
                                        Communication.IRZX0.QueryTableName.RSZELTTEXT Or _
                                        Communication.IRZX0.QueryTableName.RSZELTXREF Or _
                                        Communication.IRZX0.QueryTableName.RSZXVARV Or _
                                        Communication.IRZX0.QueryTableName.RSZELTPRIO_2
        ' Using events stay switched off from here until RaiseUsingEventsAllow below, which covers
        ' the whole attachment of the child areas.
        Me.RaiseUsingEventsForbid()
        '-- exception Area
        Me.mExceptions = New QDbArea(QDgGlobal.TextPool("013", "Exceptions"), QDgConstants.IconId.Exceptions, QDeAreaType.Exception)
        Me.mConditions = New QDbArea(QDgGlobal.TextPool("008", "Conditions"), QDgConstants.IconId.Conditions, QDeAreaType.Condition)
        Me.mVariableOrder = New QDbAreaQueryVariable(QDgGlobal.TextPool("274", "Variable order"), QDgConstants.IconId.Variable, _
                                            QDeAreaType.QueryVariable, Me)
        ' These fixed names are how UsingAdd recognises an incoming QDbArea as the exceptions or
        ' conditions area; an area arriving with any other name is not stored.
        Me.mExceptions.Name.Value = "1EXCEPTION"
        Me.mConditions.Name.Value = "1CONDITION"
        Me.mVariableOrder.Name.Value = "VARIABLES"

        ' mFilter is assigned while no sheet exists yet, so its setter only adds it to Using; the
        ' mSheet assignment that follows finds the filter and registers the two with each other in
        ' both directions.
        Me.mFilter = QDbFilter.Create(QDgGlobal.NewVirtualUid())
        Me.mSheet = QDbSheet.Create(QDgGlobal.NewVirtualUid())
        ' The private setters above have already added these children. UsingAdd routes each one
        ' back to the same setter, whose identity check turns the call into a no-op.
        Me.UsingAdd(Me.mFilter)
        Me.UsingAdd(Me.mSheet)
        Me.UsingAdd(Me.mExceptions)
        Me.UsingAdd(Me.mConditions)

        ' Styles and multiple texts are switched on for a fresh query; ShowFormats stays as
        ' constructed except on the Empty template.
        Me.ShowStyles.Value = True
        Me.ShowMultipleTexts.Value = True
        ' Resets the changed state after all the setup above, and marks the new query reusable.
        Me.Changed(True) = False
        Me.Reusable = True

        ' Creation data is captured once and also used as the last-change data.
        Me.Created = QDsChangeData.Create()
        Me.LastChanged = Me.Created

        Me.RaiseUsingEventsAllow()
        Me.pParseTextForVariables = True
    End Sub

    ''' <summary>
    ''' Parameterless constructor, called only by the shared constructor to build the Empty
    ''' template; Create uses the uid overload below.
    ''' </summary>
    Private Sub New()
        Me.Init()
    End Sub


    ''' <summary>
    ''' Registers the element under iUid through the base constructor before Init builds its
    ''' children.
    ''' </summary>
    Private Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Me.Init()
    End Sub

    ''' <summary>
    ''' Returns the query registered under iUid in the global element registry and creates it when
    ''' absent. With iInit True the query is reinitialized through Init, which replaces its filter,
    ''' sheet and areas with fresh ones.
    ''' </summary>
    Friend Shared Overloads Function Create(ByVal iUid As String, ByVal iInit As Boolean) As QDbQuery
        Dim aElement As QDbElement = QDgGlobal.Elements(iUid)
        If aElement Is Nothing Then
            ' The uid constructor already runs Init, so with iInit True a newly created query runs
            ' Init a second time.
            aElement = New QDbQuery(iUid)
        ElseIf Not TypeOf aElement Is QDbQuery Then
            ' An existing element of another type is not converted; the exception names its text,
            ' uid and actual type and carries the uid for the caller.
            Dim aException As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", aElement.Text.Value, aElement.Uid, aElement.GetType.Name, "QDbQuery"))
            aException.Uid = aElement.Uid()
            Throw aException
        End If
        If iInit Then
            CType(aElement, QDbQuery).Init()
        End If
        Return CType(aElement, QDbQuery)
    End Function

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Set from GENUNIID by the COMPIC FromTable overload and by SavePostProcess.
    ''' </summary>
    Public Property GenUniId() As String
        Get
            Return mGenUniId
        End Get
        Set(ByVal Value As String)
            mGenUniId = Value
        End Set
    End Property

    ''' <summary>
    ''' The setter replaces the whole property object rather than assigning its value.
    ''' </summary>
    Public Property KeyDate() As QDpNamedObject
        Get
            Return mKeyDate
        End Get
        Set(ByVal Value As QDpNamedObject)
            mKeyDate = Value
        End Set
    End Property

    Public ReadOnly Property ActualData() As QDpNamedObject
        Get
            Return mActualData
        End Get
    End Property

    ''' <summary>
    ''' Default for ActualData: the constant value of the 0ACTUALDATA characteristic in the current
    ''' info provider, or Nothing when that provider has no such characteristic.
    ''' </summary>
    Private ReadOnly Property ActualDataDefault() As QDbValue
        Get
            Dim aCharacteristic As QDbCharacteristic = CType(QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All)("0ACTUALDATA"), QDbCharacteristic)
            Dim aValue As QDbValue = Nothing
            If Not aCharacteristic Is Nothing Then
                aValue = CType(QDgGlobal.CreateValue(QDeLowHighFlag.Value, aCharacteristic.ConstantValue.Name, aCharacteristic), QDbValue)
            End If
            Return aValue
        End Get
    End Property

    Public ReadOnly Property AddNLS() As QDpNamedObject
        Get
            Return mAddNLS
        End Get
    End Property

    ''' <summary>
    ''' Default for AddNLS, built the same way from the 0NEARLINE characteristic, with Nothing when
    ''' it is absent.
    ''' </summary>
    Private ReadOnly Property AddNLSDefault() As QDbValue
        Get
            Dim aCharacteristic As QDbCharacteristic = CType(QDbInfoProvider.CurrentInfoProvider(QDeInfoObjectFilter.All)("0NEARLINE"), QDbCharacteristic)
            Dim aValue As QDbValue = Nothing
            If Not aCharacteristic Is Nothing Then
                aValue = CType(QDgGlobal.CreateValue(QDeLowHighFlag.Value, aCharacteristic.ConstantValue.Name, aCharacteristic), QDbValue)
            End If
            Return aValue
        End Get
    End Property

    ''' <summary>
    ''' Reads and writes go straight to the sheet, which owns the first structure.
    ''' </summary>
    Public Property FirstStructure() As QDbStructure
        Get
            Return mSheet.FirstStructure
        End Get
        Set(ByVal Value As QDbStructure)
            mSheet.FirstStructure = Value
        End Set
    End Property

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
    ''' Default codes for result rows, result columns and zero presentation are returned as raw
    ''' server strings, in the same form as the AbapValue fields.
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
    ''' The input mode default follows whether any structure element or cell is input-ready; ToTable
    ''' applies it when the property is still default.
    ''' </summary>
    Public ReadOnly Property InputModeQueryDefault() As Boolean
        Get
            Return Me.IsPlanningQuery()
        End Get
    End Property

    ''' <summary>
    ''' The getter returns False whatever was stored; mIsFlatMode is what the ELTPROP ToTable writes
    ''' to FLAT_LIST.
    ''' </summary>
    Public Property IsFlatMode() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
            mIsFlatMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Filter, sheet and the two areas are exposed read-only; they can be replaced only through
    ''' UsingAdd or Init, which use the private setters.
    ''' </summary>
    Public ReadOnly Property Filter() As QDbFilter
        Get
            Return mFilter
        End Get
    End Property

    Public ReadOnly Property Sheet() As QDbSheet
        Get
            Return mSheet
        End Get
    End Property

    Public ReadOnly Property Exceptions() As QDbArea
        Get
            Return mExceptions
        End Get
    End Property

    Public ReadOnly Property Conditions() As QDbArea
        Get
            Return mConditions
        End Get
    End Property

    ''' <summary>
    ''' True as soon as the area holds one member; IsEmptyQuery relies on these checks.
    ''' </summary>
    Public ReadOnly Property HasExceptions() As Boolean
        Get
            Return Exceptions.Using.Count > 0
        End Get
    End Property

    Public ReadOnly Property HasConditions() As Boolean
        Get
            Return Conditions.Using.Count > 0
        End Get
    End Property

    Public ReadOnly Property HasCells() As Boolean
        Get
            Return Sheet.HasCells
        End Get
    End Property

    ''' <summary>
    ''' Starts True and stops at the first filter, sheet or area member that is not initial. Other
    ''' member types, such as variables, leave the result unchanged. Example: an initial filter
    ''' followed by a sheet with content gives False; a query whose only non-initial member is a
    ''' variable still counts as initial.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            Dim aElement As QDbElement
            Dim aResult As Boolean = True
            For Each aElement In Me.Using
                Select Case True
                    Case TypeOf aElement Is QDbArea
                        aResult = aElement.IsInitial
                    Case TypeOf aElement Is QDbFilter
                        aResult = aElement.IsInitial
                    Case TypeOf aElement Is QDbSheet
                        aResult = aElement.IsInitial
                End Select
                If Not aResult Then
                    Exit For
                End If
            Next
            Return aResult
        End Get
    End Property

    Public ReadOnly Property Priorities() As QDcPriority
        Get
            Return mPriorities
        End Get
    End Property

    ''' <summary>
    ''' Replacing the filter removes the old one from Using and unregisters it from the current
    ''' sheet in both directions, then adds and registers the new one. Assigning the same instance
    ''' does nothing, and Nothing only detaches the old filter.
    ''' </summary>
    Private Property mFilter() As QDbFilter
        Get
            Return gFilter
        End Get
        Set(ByVal Value As QDbFilter)
            If Not gFilter Is Value Then
                If Not gFilter Is Nothing Then
                    MyBase.UsingRemove(gFilter)
                    If Not Sheet Is Nothing Then
                        Sheet.UnregisterFilter(gFilter)
                        gFilter.UnregisterSheet(Sheet)
                    End If
                End If
                gFilter = Value
                If Not gFilter Is Nothing Then
                    MyBase.UsingAdd(gFilter)
                    If Not Sheet Is Nothing Then
                        Sheet.RegisterFilter(gFilter)
                        gFilter.RegisterSheet(Sheet)
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as the filter setter, with the PrioExChanged subscription also moved, so only
    ''' the current sheet's exchanges remap priorities.
    ''' </summary>
    Private Property mSheet() As QDbSheet
        Get
            Return gSheet
        End Get
        Set(ByVal Value As QDbSheet)
            If Not gSheet Is Value Then
                If Not gSheet Is Nothing Then
                    MyBase.UsingRemove(gSheet)
                    If Not Filter Is Nothing Then
                        Filter.UnregisterSheet(gSheet)
                        gSheet.UnregisterFilter(Filter)
                    End If
                    ' The handler is removed before the field changes, so a replaced sheet no
                    ' longer reaches PrioExchanged_Handler.
                    RemoveHandler gSheet.PrioExChanged, AddressOf PrioExchanged_Handler
                End If
                gSheet = Value
                If Not gSheet Is Nothing Then
                    MyBase.UsingAdd(gSheet)
                    If Not Filter Is Nothing Then
                        Filter.RegisterSheet(gSheet)
                        gSheet.RegisterFilter(Filter)
                    End If
                    AddHandler gSheet.PrioExChanged, AddressOf PrioExchanged_Handler
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' The exceptions and conditions areas are only swapped in Using; they take part in no filter
    ''' or sheet registration.
    ''' </summary>
    Private Property mExceptions() As QDbArea
        Get
            Return gExceptions
        End Get
        Set(ByVal Value As QDbArea)
            If Not gExceptions Is Value Then
                If Not gExceptions Is Nothing Then
                    MyBase.UsingRemove(gExceptions)
                End If
                gExceptions = Value
                If Not gExceptions Is Nothing Then
                    MyBase.UsingAdd(gExceptions)
                End If
            End If
        End Set
    End Property

    Private Property mConditions() As QDbArea
        Get
            Return gConditions
        End Get
        Set(ByVal Value As QDbArea)
            If Not gConditions Is Value Then
                If Not gConditions Is Nothing Then
                    MyBase.UsingRemove(gConditions)
                End If
                gConditions = Value
                If Not gConditions Is Nothing Then
                    MyBase.UsingAdd(gConditions)
                End If
            End If
        End Set
    End Property

#End Region

#Region "Functions"

    ''' <summary>
    ''' Loads through the generic element loader with the query type. A result that fails LoadCheck
    ''' against the Empty template yields Nothing; otherwise edit access is requested before it is
    ''' returned.
    ''' </summary>
    Public Shared Function Load(Optional ByVal iName As String = "", Optional ByVal iCompUid As String = "", Optional ByVal iGenUniId As String = "") As QDbQuery
        Dim aQDbQuery As QDbQuery = Nothing
        Dim aElement As QDbElement = QDbElement.Load(QDeElementType.Query, iName, iCompUid, iGenUniId)
        If QDbElement.LoadCheck(aElement, QDbQuery.Empty) Then
            aQDbQuery = aElement
        End If
        If Not aQDbQuery Is Nothing Then
            aQDbQuery.RequestAccessLevel(QDeAccess.Edit)
        End If
        Return aQDbQuery
    End Function

    ''' <summary>
    ''' Routes one cross-reference row by its layer type. Row, column and aggregated rows go to both
    ''' filter and sheet, filter-space rows to the filter only, and cell rows to the sheet. Flat
    ''' rows are skipped here; positions in the flat area are set by FromTableFlatPosn.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim aElement As QDbElement = iElements.Item(isEltXRef.TELTUID)
        Dim aLayerType As QDeAreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        Select Case aLayerType
            Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                Me.mFilter.FromTable(isEltXRef, iElements)
                Me.mSheet.FromTable(isEltXRef, iElements)
            Case QDeAreaType.FilterSpace
                Me.mFilter.FromTable(isEltXRef, iElements)
            Case QDeAreaType.Flat
            Case QDeAreaType.CellNormal
                Me.mSheet.FromTable(isEltXRef, iElements)
            ' Variable rows enter the variable order only when the target element is an
            ' input-ready variable. Query-variable rows are also passed to the base class, while
            ' plain variable rows are not.
            Case QDeAreaType.Variable, QDeAreaType.QueryVariable
                If TypeOf aElement Is QDbVariable AndAlso CType(aElement, QDbVariable).VarInput.Value Then
                    Me.mVariableOrder.FromTable(isEltXRef, iElements)
                End If
                If aLayerType = QDeAreaType.QueryVariable Then
                    MyBase.FromTable(isEltXRef, iElements)
                End If
            ' Any other layer type is handled by the base class.
            Case Else
                MyBase.FromTable(isEltXRef, iElements)
        End Select
    End Sub

    Protected Overrides Sub FromTable(ByVal isCompIc As Communication.RZX0.RSZ_X_COMPIC, ByVal iElements As QDcElement)
        MyBase.FromTable(isCompIc, iElements)
        ' After the base reads the row, the info provider named in INFOCUBE is bound, and GENUNIID
        ' is kept for later saves.
        Me.InfoProvider = QDbInfoProvider.Create(isCompIc.INFOCUBE, True)
        Me.GenUniId = isCompIc.GENUNIID
    End Sub

    Protected Overrides Sub FromTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltProp, iElements)

        ' The key date is built from its flag and value, so it may come back as a constant or as a
        ' variable.
        Me.KeyDate.Value = QDgGlobal.CreateValue(isEltProp.KEYDATEFLAG, isEltProp.KEYDATE, QDmMetaBase.MetaDate)
        '---- first structure move (PaM and pre-apollo compatibility) 
        If VersionLoaded < 100 AndAlso isEltProp.HIENM <> "" Then
            ' Rows loaded with a version below 100 carry the first structure in HIENM, and this
            ' step moves it onto the sheet. Newer rows, or an empty HIENM, leave the first
            ' structure as it is.
            Me.FirstStructure = CType(QDgGlobal.CreateValue(isEltProp.HIENMFLAG, isEltProp.HIENM, iElements), QDbStructure)
        End If
        ' NOMULTTXT is taken as it is, while NOSTYLES is inverted; ToTable applies the same
        ' mappings, so each flag survives a load and a save.
        Me.ShowMultipleTexts.Value = QDgEnum.ToBoolean(isEltProp.NOMULTTXT)
        Me.ShowFormats.Value = QDgEnum.ToBoolean(isEltProp.SHOWFORMATS)
        Me.ShowStyles.Value = Not QDgEnum.ToBoolean(isEltProp.NOSTYLES)
        Me.ShowBorURL.Value = QDgEnum.ToBoolean(isEltProp.BORURL)
        ' DOKUURL holds one code for all three document link switches; see FromShowDocumentLinks
        ' for the table.
        Me.FromShowDocumentLinks(isEltProp.DOKUURL)
        ' Both members of each pair receive the same whole field.
        Me.ResultCols.AbapValue = isEltProp.SUMPOSIT
        Me.ResultRows.AbapValue = isEltProp.SUMPOSIT
        Me.ZeroSuppression.AbapValue = isEltProp.NOZERO
        Me.ZeroSuppressionUsage.AbapValue = isEltProp.NOZERO
        Me.SignPresentation.AbapValue = isEltProp.SIGNPRSNT
        Me.ZeroPresentation.AbapValue = isEltProp.ZEROPRSNT
        Me.ZeroString.Value = isEltProp.ZEROSTRING
        Me.RfcSupport.AbapValue = isEltProp.RFCSUPPORT
        Me.IsFlatMode = QDgEnum.ToBoolean(isEltProp.FLAT_LIST)
        ' A constant flag marks the property as default instead of storing a value; ToTable writes
        ' such a default back as DEFAULT with a constant flag.
        Dim aValueFlag As QDeLowHighFlag = QDgEnum.ToLowHighFlag(isEltProp.ACTUALDATAFLAG)
        '-- ActualData
        If aValueFlag = QDeLowHighFlag.Constant Then
            Me.ActualData.IsDefault = True
        Else
            ' Any other flag stores a value or variable built from ACTUALDATA.
            Me.ActualData.Value = QDgGlobal.CreateValue(isEltProp.ACTUALDATAFLAG, isEltProp.ACTUALDATA, QDmMetaBase.MetaActualData)
        End If
        aValueFlag = QDgEnum.ToLowHighFlag(isEltProp.ADDNLSFLAG)
        '-- AddNLS
        If aValueFlag = QDeLowHighFlag.Constant Then
            Me.AddNLS.IsDefault = True
        Else
            Me.AddNLS.Value = QDgGlobal.CreateValue(isEltProp.ADDNLSFLAG, isEltProp.ADDNLS, QDmMetaBase.MetaAddNLS)
        End If
        '-- BW Input
        Select Case isEltProp.INPUT_MODE
            ' "U" is the only code that enables input mode; every other code, including blank,
            ' sets read mode.
            Case "U"
                Me.InputModeQuery.Value = True
            Case Else 'set to query read mode if the query has no input enabled structures
                Me.InputModeQuery.Value = False
        End Select
        '-- Rows and Columns 
        Me.Sheet.Rows.FromTable(isEltProp)
        ' Rows and columns read their own fields from the same property row.
        Me.Sheet.Columns.FromTable(isEltProp)
    End Sub

    ''' <summary>
    ''' Creates one priority for each row whose element can be found, and skips a priority the
    ''' collection already contains. An unknown element uid only logs a debug failure.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltPrio As Communication.RZX0.RSZ_X_ELTPRIO, ByVal iElements As QDcElement)
        Dim aElement As QDbElement = Nothing
        QDbElement.ElementLookup(isEltPrio.ELTUID, aElement, iElements)
        If Not aElement Is Nothing Then
            Dim aPrio As New QDbPriority(Me, aElement)
            aPrio.FromTable(isEltPrio, iElements)
            If Not Me.mPriorities.Contains(aPrio) Then
                Me.mPriorities.Add(aPrio, False)
            End If
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " prio entry element " & isEltPrio.ELTUID & " does not exist")
        End If
    End Sub

    ''' <summary>
    ''' Second-table rows only update priorities that already exist for the same element, so they
    ''' take effect only after the matching ELTPRIO rows were read; rows for other elements are
    ''' ignored.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltPrio_2 As Communication.RZX0.RSZ_X_ELTPRIO_2, ByVal iElements As QDcElement)
        Dim aElement As QDbElement = Nothing
        QDbElement.ElementLookup(isEltPrio_2.ELTUID, aElement, iElements)
        If Not aElement Is Nothing Then
            Dim aPrio As QDbPriority
            For Each aPrio In Me.mPriorities
                If aPrio.Element Is aElement Then
                    aPrio.FromTable(isEltPrio_2, iElements)
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Read the position of elements in flat list of area from a table
    ''' </summary>
    ''' <param name="isEltXRef">Element reference table potentially containing position</param>
    ''' <param name="iElements">The elements that have already been de-serialized</param>
    ''' <remarks> defines flat area if in query flat list is set and if flatlist element is reference
    ''' calls FlatFromTable with position of element
    ''' needed with release 3.1 LoadonDemand
    ''' </remarks>
    Friend Overrides Sub FromTableFlatPosn(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        Dim aElement As QDbElement = Nothing
        ' FLAT_POSN is one-based, and zero or a negative value means no position. Example: a value
        ' of 3 places the element at index 2 of the sheet's flat area.
        Dim aPosn As Integer = CInt(isEltXRef.FLAT_POSN)
        If aPosn > 0 Then
            QDbElement.ElementLookup(isEltXRef.TELTUID, aElement, iElements)
            Me.Sheet.Flat.UsingIndexOf(aElement) = Math.Max(0, aPosn - 1)
        End If
    End Sub

    ''' <summary>
    ''' Convenience overload that forwards its arguments and passes Nothing as the third argument;
    ''' iNode defaults to a ten-digit zero string.
    ''' </summary>
    Public Overloads Function Save(Optional ByVal iRole As String = Nothing, Optional ByVal iNode As String = "0000000000") As Boolean
        Return Save(iRole, iNode, Nothing)
    End Function


    ''' <summary>
    ''' Set query specific visibility attributes after successfull save
    ''' </summary>
    ''' <param name="iGenUniId">Original UUID values returned from save (OK). This value reports the UUUI of the QC.</param>
    ''' <param name="itUidServer">Table containing new created uids</param>
    Protected Overrides Sub SavePostProcess(ByVal iGenUniId As String, ByVal itUidServer As Communication.RZX0.RSZ_X_UID_SERVERTable)
        ' The base handles the returned uids first; then the server's component id is stored so
        ' the next save sends it back.
        MyBase.SavePostProcess(iGenUniId, itUidServer)
        Me.GenUniId = iGenUniId
    End Sub

    Protected Overrides Function ToTable(ByVal itEltXRef As Communication.RZX0.RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' AndAlso writes the variable order rows only when the base rows succeeded; the variable
        ' order writes them starting at position 0.
        Return MyBase.ToTable(itEltXRef, iToTableInfo) AndAlso Me.VariableOrder.ToTable(Me, 0, itEltXRef, iToTableInfo)
    End Function


    Protected Overrides Function ToTable(ByVal isCompDir As Communication.RZX0.RSZ_X_COMPDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ToTable = MyBase.ToTable(isCompDir, iToTableInfo)
        ' COMPDIM records the number of structures on the sheet.
        isCompDir.COMPDIM = QDgEnum.ToAbap(Me.Sheet.StructureCount)
    End Function

    Protected Overrides Function ToTable(ByVal isCompIc As Communication.RZX0.RSZ_X_COMPIC, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' A copy leaves GENUNIID blank so it does not carry the source's server id. The result is
        ' Reusable, not the base outcome.
        MyBase.ToTable(isCompIc, iToTableInfo)
        If iToTableInfo.IsCopyMode Then
            isCompIc.GENUNIID = ""
        Else
            isCompIc.GENUNIID = Me.GenUniId
        End If
        Return Me.Reusable
    End Function

    Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        MyBase.ToTable(isEltProp, iToTableInfo)

        ' KEYDATE and KEYDATEFLAG are written from the same value, so a variable key date keeps
        ' its variable flag.
        isEltProp.KEYDATE = QDgGlobal.GetValue(Me.mKeyDate.Value, iToTableInfo)
        isEltProp.KEYDATEFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.mKeyDate.Value))
        isEltProp.NOMULTTXT = QDgEnum.ToAbap(Me.mShowMultipleTexts.Value)
        isEltProp.SHOWFORMATS = QDgEnum.ToAbap(Me.mShowFormats.Value)
        isEltProp.NOSTYLES = QDgEnum.ToAbap(Not Me.mShowStyles.Value)
        isEltProp.BORURL = QDgEnum.ToAbap(Me.mShowBorURL.Value)
        isEltProp.DOKUURL = ToShowDocumentLinks()
        isEltProp.SIGNPRSNT = Me.SignPresentation.AbapValue
        isEltProp.ZEROPRSNT = Me.mZeroPresentation.AbapValue
        isEltProp.ZEROSTRING = Me.mZeroString.Value
        ' Result columns merge result rows into the one SUMPOSIT code, the inverse of the shared
        ' read in FromTable; NOZERO below works the same way.
        isEltProp.SUMPOSIT = Me.mResultCols.ToAbap(Me.mResultRows)
        isEltProp.NOZERO = Me.mZeroSuppression.ToAbap(Me.mZeroSuppressionUsage)
        isEltProp.RFCSUPPORT = QDgEnum.ToAbap(Me.mRfcSupport.Value)
        ' Writes the stored field, not the IsFlatMode getter.
        isEltProp.FLAT_LIST = QDgEnum.ToAbap(Me.mIsFlatMode)

        ' The default case is written as the text DEFAULT with a constant flag, which FromTable
        ' reads back as IsDefault.
        If Me.ActualData.IsDefault Then
            isEltProp.ACTUALDATA = "DEFAULT"
            isEltProp.ACTUALDATAFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
        Else
            isEltProp.ACTUALDATA = QDgGlobal.GetValue(Me.mActualData.Value, iToTableInfo)
            isEltProp.ACTUALDATAFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.mActualData.Value))
        End If
        If Me.AddNLS.IsDefault Then
            isEltProp.ADDNLS = "DEFAULT"
            isEltProp.ADDNLSFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
        Else
            isEltProp.ADDNLS = QDgGlobal.GetValue(Me.mAddNLS.Value, iToTableInfo)
            isEltProp.ADDNLSFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.mAddNLS.Value))
        End If

        '---- First structure
        If QDgCapabilities.IsPreApollo OrElse iToTableInfo.IsCopyMode Then
            ' HIENM is filled only for pre-Apollo targets or for copies; otherwise it stays as the
            ' base left it.
            isEltProp.HIENM = QDgGlobal.GetValue(Me.FirstStructure, iToTableInfo)
            isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.FirstStructure))
        End If

        '-- BW Input
        If Me.mInputModeQuery.IsDefault Then
            ' A default input mode is resolved here from IsPlanningQuery, so it reflects the
            ' structures and cells at save time.
            Me.mInputModeQuery.Value = Me.IsPlanningQuery()
        End If
        ' Input mode on with input-ready elements writes "U", and input mode off writes "N". When
        ' input mode is on but nothing is input-ready, the property is switched off and INPUT_MODE
        ' keeps what the base wrote.
        If Me.mInputModeQuery.Value Then
            If Me.IsPlanningQuery() Then
                isEltProp.INPUT_MODE = "U"
            Else 'set to query read mode if the query has no input enabled structures
                Me.mInputModeQuery.Value = False
            End If
        Else
            isEltProp.INPUT_MODE = "N"
        End If
        'columns and rows
        Me.Sheet.Columns.ToTable(isEltProp)
        ' Columns and rows add their own fields to the same row.
        Me.Sheet.Rows.ToTable(isEltProp)
        Return True
    End Function

    ''' <summary>
    ''' Writes one row per priority, each stamped with this query's uid for the copy context; a
    ''' priority whose ToTable returns False is left out.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itEltPrio As Communication.RZX0.RSZ_X_ELTPRIOTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        MyBase.ToTable(itEltPrio, iToTableInfo)
        Dim aPrio As QDbPriority
        For Each aPrio In Me.mPriorities
            Dim aEltPrio As New Communication.RZX0.RSZ_X_ELTPRIO
            aEltPrio.COMPUID = Me.UidGet(iToTableInfo)
            If aPrio.ToTable(aEltPrio, iToTableInfo) Then
                itEltPrio.Add(aEltPrio)
            End If
        Next aPrio
    End Function

    ''' <summary>
    ''' Same loop as the first priority table, writing the second priority table.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itEltPrio_2 As Communication.RZX0.RSZ_X_ELTPRIO_2Table, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        MyBase.ToTable(itEltPrio_2, iToTableInfo)
        Dim aPrio As QDbPriority
        For Each aPrio In Me.mPriorities
            Dim aEltPrio_2 As New Communication.RZX0.RSZ_X_ELTPRIO_2
            aEltPrio_2.COMPUID = Me.UidGet(iToTableInfo)
            If aPrio.ToTable(aEltPrio_2, iToTableInfo) Then
                itEltPrio_2.Add(aEltPrio_2)
            End If
        Next aPrio
    End Function

    ''' <summary>
    ''' After the base collects its lists, KeyDate, ActualData and AddNLS are added to the new list
    ''' when they hold variables, because these properties refer to variables outside Using.
    ''' </summary>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)

        If TypeOf Me.KeyDate.Value Is QDbVariable Then
            eElementsNew.Add(CType(Me.KeyDate.Value, QDbElement))
        End If
        If TypeOf Me.ActualData.Value Is QDbVariable Then
            eElementsNew.Add(CType(Me.ActualData.Value, QDbElement))
        End If
        If TypeOf Me.AddNLS.Value Is QDbVariable Then
            eElementsNew.Add(CType(Me.AddNLS.Value, QDbElement))
        End If

        ' Only the first Using variable with VariableType "1" is moved to the old list; the method
        ' returns at once, so later ones are not checked.
        For Each aElement As QDbElement In Me.Using
            If TypeOf aElement Is QDbVariable AndAlso CType(aElement, QDbVariable).VariableType.Value = "1" Then
                eElementsOld.Add(aElement)
                Exit Sub
            End If
        Next
    End Sub

#End Region

#Region "Methods and Classes related to QDcUsing"

    ''' <summary>
    ''' Dispatches by type. Input-ready variables go both to the variable order and to Using, other
    ''' variables only to Using. Conditions, exceptions and cells go into their areas. Sheets,
    ''' filters and the two named areas replace the current child through the private setters; any
    ''' other QDbArea is ignored, and everything else goes to the base Using.
    ''' </summary>
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        If TypeOf iElement Is QDbVariable Then
            If CType(iElement, QDbVariable).VarInput.Value Then
                Me.mVariableOrder.UsingAdd(iElement)
            End If
            MyBase.UsingAdd(iElement)
        ElseIf TypeOf iElement Is QDbCondition Then
            Me.mConditions.UsingAdd(iElement)
        ElseIf TypeOf iElement Is QDbException Then
            Me.mExceptions.UsingAdd(iElement)
        ElseIf TypeOf iElement Is IQDCell Then
            Me.Sheet.Cells.UsingAdd(iElement)
        ElseIf TypeOf iElement Is QDbSheet Then
            Me.mSheet = CType(iElement, QDbSheet)
        ElseIf TypeOf iElement Is QDbFilter Then
            Me.mFilter = CType(iElement, QDbFilter)
        ElseIf TypeOf iElement Is QDbArea Then
            ' The name decides which area slot is replaced, matching the fixed names set in Init.
            If iElement.Name.Value = "1EXCEPTION" Then
                Me.mExceptions = CType(iElement, QDbArea)
            ElseIf iElement.Name.Value = "1CONDITION" Then
                Me.mConditions = CType(iElement, QDbArea)
            End If
        Else
            MyBase.UsingAdd(iElement)
        End If
    End Sub

    ''' <summary>
    ''' Removal mirrors UsingAdd, except that variables leave the variable order whether or not they
    ''' are input-ready, drilldowns are removed from the filter, and sheets, filters and areas fall
    ''' through to the base.
    ''' </summary>
    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
        If TypeOf iElement Is QDbVariable Then
            Me.mVariableOrder.UsingRemove(iElement)
            MyBase.UsingRemove(iElement)
        ElseIf TypeOf iElement Is QDbCondition Then
            Me.mConditions.UsingRemove(iElement)
        ElseIf TypeOf iElement Is QDbException Then
            Me.mExceptions.UsingRemove(iElement)
        ElseIf TypeOf iElement Is IQDCell Then
            Me.Sheet.Cells.UsingRemove(iElement)
        ElseIf TypeOf iElement Is QDbDrilldown Then
            Me.Filter.UsingRemove(iElement)
        Else
            MyBase.UsingRemove(iElement)
        End If
    End Sub

    ''' <summary>
    ''' Index reads and moves go to the area that holds the element's type, so a condition's index
    ''' is its place among the conditions only, not in Using.
    ''' </summary>
    Public Overrides Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            If TypeOf iElement Is QDbVariable Then
                Return Me.mVariableOrder.UsingIndexOf(iElement)
            ElseIf TypeOf iElement Is QDbCondition Then
                Return Me.mConditions.UsingIndexOf(iElement)
            ElseIf TypeOf iElement Is QDbException Then
                Return Me.mExceptions.UsingIndexOf(iElement)
            ElseIf TypeOf iElement Is IQDCell Then
                Return Me.Sheet.Cells.UsingIndexOf(iElement)
            Else
                Return MyBase.UsingIndexOf(iElement)
            End If
        End Get
        Set(ByVal Value As Integer)
            If TypeOf iElement Is QDbVariable Then
                Me.mVariableOrder.UsingIndexOf(iElement) = Value
            ElseIf TypeOf iElement Is QDbCondition Then
                Me.mConditions.UsingIndexOf(iElement) = Value
            ElseIf TypeOf iElement Is QDbException Then
                Me.mExceptions.UsingIndexOf(iElement) = Value
            ElseIf TypeOf iElement Is IQDCell Then
                Me.Sheet.Cells.UsingIndexOf(iElement) = Value
            Else
                MyBase.UsingIndexOf(iElement) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Resolves the uid through the global registry and reuses the element overload.
    ''' </summary>
    Public Overrides Property UsingIndexOf(ByVal iUid As String) As Integer
        Get
            Return Me.UsingIndexOf(QDgGlobal.Elements(iUid))
        End Get
        Set(ByVal Value As Integer)
            Me.UsingIndexOf(QDgGlobal.Elements(iUid)) = Value
        End Set
    End Property


#End Region

#Region "OnChange"

    ''' <summary>
    ''' When members were added or removed, the variable order is refreshed so it follows the
    ''' current variables.
    ''' </summary>
    Protected Overrides Sub OnElementChanged(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnElementChanged(iEventArgs)
        If iEventArgs.UsingChanged Then
            Me.VariableOrder.UsingRefresh()
        End If
    End Sub

#End Region


#Region "Copy Methods and Classes"

    ''' <summary>
    ''' Copies with no extra copy information and casts the result back to a query.
    ''' </summary>
    Public Overloads Function Copy(ByVal iCopyMode As QDeMode) As QDbQuery
        Return CType(Me.Copy(iCopyMode, Nothing), QDbQuery)
    End Function

    ''' <summary>
    ''' Flat delete modes collect the same elements as a flat copy; other delete types use the base
    ''' list.
    ''' </summary>
    Protected Overrides Sub DeleteListGetCore(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        If iDeleteInfo.DeleteType = QDeMode.Flat OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
            CopyListGetCore(iDeleteInfo.DeleteType, cDeleteList)
        Else 'default from LayouythElementBase
            MyBase.DeleteListGetCore(iDeleteInfo, cDeleteList)
        End If
    End Sub

#End Region


#Region "Methods and Classes related to Server Access"

    ''' <summary>
    ''' Raises the server access event, prepares the elements to save, converts them into tables and
    ''' calls the server check. An RFC exception becomes the RFC error return code, so
    ''' GetServerError evaluates both outcomes the same way. The closing access event follows
    ''' whether or not the preparation succeeded.
    ''' </summary>
    Public Function Check() As Boolean
        Dim aToTablesHash As New Hashtable ' tables to be transfered to the Ableitung
        Dim aResult As Boolean = True
        Dim aElementsToSave As QDcElement = Me.ElementsToSave()

        Me.OnServerAccess(New QDaServerAccessEventArgs(True))
        aResult = Me.SavePreProcess(aElementsToSave, New QDcElement(QDgGlobal.DisplayClassAndMethod))
        Log.Debug.Assert(aResult, QDgGlobal.DisplayClassAndMethod & "- not checked, SavePreProcess failed")
        If aResult Then
            ' When the table conversion fails, the server is not called and the check reports
            ' False.
            If Me.ToTables(aToTablesHash, aElementsToSave, Nothing) Then
                QDgDebug.WriteTime("FunctionModule ComponentCheck")
                Dim aRfcException As Global.SAP.Connector.RfcException = Nothing
                Dim aReturncode As Integer
                Try
                    Communication.CommunicationFactory.RZX0.rszxQueryCheck(Me.Uid, False, aToTablesHash, aReturncode)
                Catch ex As Global.SAP.Connector.RfcException
                    aRfcException = ex
                    aReturncode = Communication.CommunicationFactory.CRfcError.RfcErrorCall
                End Try
                aResult = QDbMessageManager.GetServerError(aReturncode, aRfcException)
            Else
                ' The conversion failure is only traced, and no server message is produced.
                Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- ToTables failed")
                aResult = False
            End If
            QDgDebug.WriteTime()
        End If
        Me.OnServerAccess(New QDaServerAccessEventArgs(False))
        Check = aResult

    End Function

#End Region

#Region "Methods and Classes related to QDbDisplay"

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            Return QDgConstants.IconId.Query
        End Get
    End Property


    ''' <summary>
    ''' In the query-variable context the view lists the variable order members directly and skips
    ''' the base. In the property selector context the variable order view is appended once the
    ''' query is no longer initial.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim aResult As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim aElement As QDbElement = Nothing
        If iDisplayContext.AreaType = QDeAreaType.QueryVariable Then
            For Each aElement In Me.mVariableOrder.Using
                Dim aDisplayElement As IQDView = aElement.ToDisplay(iDisplayContext)
                cView.Add(aDisplayElement)
            Next aElement
            aResult = QDeToDisplayResult.Display
        Else
            aResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
            If iDisplayContext.AreaType = QDeAreaType.PropertySelector AndAlso Not Me.IsInitial Then
                Dim aPropertySelector As IQDView = Me.mVariableOrder.ToDisplay(iDisplayContext)
                cView.Add(aPropertySelector)
            End If
        End If
        Return aResult
    End Function

#End Region

#Region "Methods and classes dealing with type dependent functionality"

    ''' <summary>
    ''' Query-specific names for the object and its save commands come from the text pool; other
    ''' description types use the base.
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("164", "Query")
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("117", "Save query")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("114", "Save query as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Taken from the sheet.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            Return Me.mSheet.IsKeyfigure
        End Get
    End Property

    ''' <summary>
    ''' Exposes the variable order area built in Init.
    ''' </summary>
    Public ReadOnly Property VariableOrder() As QDbArea
        Get
            Return mVariableOrder
        End Get
    End Property

#End Region


#Region "CommandAllowed"

    ''' <summary>
    ''' Save, check, properties, delete and publishing need a non-initial query and Me(False); Save
    ''' As needs a non-initial, reusable query; switching edit or display needs Reusable and
    ''' IsChangeAllowed; collapse, copy and cut are set to not allowed. The base then runs on the
    ''' same result for every command.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "SaveQuery", "Check", "PropertiesQuery", "DeleteQuery"
                Me.ToCommandAllowed(Not Me.IsInitial AndAlso Me(False), cResult)
            Case "SaveAsQuery"
                Me.ToCommandAllowed(Not Me.IsInitial AndAlso Me.Reusable, cResult)
            Case "PublishInRole"
                Me.ToCommandAllowed(Not Me.IsInitial AndAlso Me(False), cResult)
            Case "ChangeEditDisplay"
                Me.ToCommandAllowed(Me.Reusable AndAlso Me.IsChangeAllowed, cResult)
            Case "Collapse"
                Me.ToCommandAllowed(False, cResult)
            Case "Copy", "Cut"
                Me.ToCommandAllowed(False, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

#End Region

#Region "Debug Region"

    ''' <summary>
    ''' A text-only change stops after the base; any other change is also passed on to the filter,
    ''' sheet, exceptions and conditions.
    ''' </summary>
    Public Overrides Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnRedisplayNecessary(iEventArgs)
        If iEventArgs IsNot QDaChangeDetailEventArgs.TextOnly Then
            Me.Filter.OnRedisplayNecessary(iEventArgs)
            Me.Sheet.OnRedisplayNecessary(iEventArgs)
            Me.mExceptions.OnRedisplayNecessary(iEventArgs)
            Me.mConditions.OnRedisplayNecessary(iEventArgs)
        End If
    End Sub


    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        cProtocol.WriteLine(CType(Me, QDbElement)._Debug)
    End Sub

    ''' <summary>
    ''' Round-trip test: each case initialises its test data, loads a query, saves it and compares
    ''' the loaded tables with the saved ones. With ForceAllTests it also copies three more queries
    ''' with FlatWithRoot, renames each copy to AUTOMATIC_TEST and saves it. A failed protocol entry
    ''' or an exception fails the whole test.
    ''' </summary>
    Public Shared Function SelfTest(ByVal cProtocol As QDbProtocolWriter) As Boolean
        Dim aResult As Boolean = True
        cProtocol.PushErrorState()

        cProtocol.WriteLine(QDeProtocolEntryType.TestClass, "*** QDbQuery ***")
        Try
            QDgDebug.AutomaticTestInit(System.IO.Path.Combine("QDbQuery", "Simple_30"))
            cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query SIMPLE and save it")
            Dim aQDbQuery As QDbQuery = QDbQuery.Load("SIMPLE_30")
            aQDbQuery.Save()
            Dim aResult2 As Boolean = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
            ' And evaluates both sides, so a failure in an earlier case is kept while later cases
            ' still run.
            aResult = aResult And aResult2

            If QDgDebug.ForceAllTests Then
                QDgDebug.AutomaticTestInit(System.IO.Path.Combine("QDbQuery", "Big_Structures_30"))
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query BIG_STRUCTURES, copy and save it")
                aQDbQuery = QDbQuery.Load("BIG_STRUCTURES_30")
                Dim aCopy As QDbQuery = aQDbQuery.Copy(QDeMode.FlatWithRoot)
                aCopy.Name.Value = "AUTOMATIC_TEST"
                aCopy.Save()
                aResult2 = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                aResult = aResult And aResult2

                QDgDebug.AutomaticTestInit(System.IO.Path.Combine("QDbQuery", "Polish_30"))
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query POLISH, copy and save it")
                aQDbQuery = QDbQuery.Load("POLISH_30")
                aCopy = aQDbQuery.Copy(QDeMode.FlatWithRoot)
                aCopy.Name.Value = "AUTOMATIC_TEST"
                aCopy.Save()
                aResult2 = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                aResult = aResult And aResult2

                QDgDebug.AutomaticTestInit(System.IO.Path.Combine("QDbQuery", "Langsam_30"))
                cProtocol.WriteLine(QDeProtocolEntryType.TestMethod, "Load query LANGSAM, copy and save it")
                aQDbQuery = QDbQuery.Load("LANGSAM_30")
                aCopy = aQDbQuery.Copy(QDeMode.FlatWithRoot)
                aCopy.Name.Value = "AUTOMATIC_TEST"
                aCopy.Save()
                aResult2 = QDgTableServices.TablesCompare("LoadedFiles", "SavedFiles", cProtocol, True)
                aResult = aResult And aResult2
            End If
            If cProtocol.ContainsFailed Then
                aResult = False
            End If

        Catch aException As System.Exception
            cProtocol.WriteException(aException)
            aResult = False
        Finally
            ' The error state pushed at the start is popped on every path, including after an
            ' exception.
            cProtocol.PopErrorState()
        End Try

        Dim aTestResult As String
        If aResult Then
            aTestResult = "was successful"
        Else
            aTestResult = "failed"
        End If
        cProtocol.WriteLine(QDeProtocolEntryType.TestSummary, String.Format("Test of {0} {1}!", "QDbQuery", aTestResult))

        Return aResult
    End Function

#End Region

#Region "Methods and classes related to ShowBorURL"

    ''' <summary>
    ''' Decodes DOKUURL into the three link switches. Blank turns all off; 1, 2 and 3 turn on info
    ''' provider, master data or metadata alone; 4, 5 and 6 turn on two of them; X turns on all
    ''' three. Any other code leaves the switches unchanged. Trimming first makes the single blank
    ''' written on save read back as all off.
    ''' </summary>
    Private Sub FromShowDocumentLinks(ByVal iDokuUrl As String)
        Select Case iDokuUrl.Trim
            Case ""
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
    ''' Inverse of FromShowDocumentLinks. Example: info provider and metadata on with master data
    ''' off gives "5"; all switches off gives a single blank.
    ''' </summary>
    Private Function ToShowDocumentLinks() As String
        ToShowDocumentLinks = " "
        If Me.mShowDocumentLinksInfoProvider.Value Then
            If Me.mShowDocumentLinksMasterData.Value Then
                If Me.mShowDocumentLinksMetaData.Value Then
                    ToShowDocumentLinks = "X"
                Else
                    ToShowDocumentLinks = "4"
                End If
            Else
                If Me.mShowDocumentLinksMetaData.Value Then
                    ToShowDocumentLinks = "5"
                Else
                    ToShowDocumentLinks = "1"
                End If
            End If
        Else
            If Me.mShowDocumentLinksMasterData.Value Then
                If Me.mShowDocumentLinksMetaData.Value Then
                    ToShowDocumentLinks = "6"
                Else
                    ToShowDocumentLinks = "2"
                End If
            Else
                If Me.mShowDocumentLinksMetaData.Value Then
                    ToShowDocumentLinks = "3"
                Else
                    ToShowDocumentLinks = " "
                End If
            End If
        End If
    End Function


#End Region


    ''' <summary>
    ''' An empty name makes the query not reusable, which CommandAllowed then uses for Save As and
    ''' for switching between edit and display.
    ''' </summary>
    Private Sub NameChangedHandler(ByVal source As Object, ByVal e As QDaEventArgs) Handles pName.NameChanged
        Me.Reusable = Me.Name.Value <> ""
    End Sub

    ''' <summary>Create new condition and add it to query</summary>
    Public Function ConditionCreate() As QDbCondition
        ' The new condition goes through UsingAdd, so it lands in the conditions area.
        Dim aCondition As New QDbCondition
        Me.UsingAdd(aCondition)
        Return aCondition
    End Function

    ''' <summary>Create new exception and add it to query</summary>
    Public Function ExceptionCreate() As QDbException
        ' DisplayOnDataCells is switched on before the exception is added; UsingAdd then places it
        ' in the exceptions area.
        Dim aException As New QDbException
        aException.DisplayOnDataCells.Value = True
        Me.UsingAdd(aException)
        Return aException
    End Function

    ''' <summary>Checks if a query is a planning or a reporting query.</summary>
    ''' <returns>True if the query is a planning query</returns>
    Public Function IsPlanningQuery() As Boolean
        ' A query counts as a planning query when any element of any sheet structure, or any cell,
        ' has input mode "F" or "U". Exit For leaves only the inner loop, so the outer loop
        ' continues but the result stays True. Cells are examined only when no structure matched.
        Dim aQDbElement As QDbElement
        Dim aQDbStructureReport As QDbStructure = Nothing
        Dim aResult As Boolean = False

        For Each aQDbStructureReport In Me.Sheet.Structures
            For Each aQDbElement In aQDbStructureReport.Using
                If aQDbElement.InputMode.Value = "F" OrElse aQDbElement.InputMode.Value = "U" Then
                    aResult = True
                    Exit For
                Else
                    Continue For
                End If
            Next

        Next
        'check cell elements
        If Not aResult Then
            For Each aQDbElement In Me.Sheet.Cells.Using
                If aQDbElement.InputMode.Value = "F" OrElse aQDbElement.InputMode.Value = "U" Then
                    aResult = True
                    Exit For
                Else
                    Continue For
                End If
            Next
        End If
        Return aResult
    End Function

    ''' <summary>
    ''' Empty means both filter areas, all three sheet axes, conditions, exceptions and cells have
    ''' no members; the first one that has members returns False.
    ''' </summary>
    Public Function IsEmptyQuery() As Boolean
        If Me.Filter.FilterSpace.Using.Count > 0 Then Return False
        If Me.Filter.FilterState.Using.Count > 0 Then Return False

        If Me.Sheet.Rows.Using.Count > 0 Then Return False
        If Me.Sheet.Columns.Using.Count > 0 Then Return False
        If Me.Sheet.Aggregated.Using.Count > 0 Then Return False
        If Me.HasConditions Then Return False
        If Me.HasExceptions Then Return False
        If Me.HasCells Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Looks up the priority by the element's uid. When none exists, one is built from the property
    ''' and added, and then the change is applied. A property without an element is ignored.
    ''' </summary>
    Public Sub PrioChanged(ByVal iProperty As IQDPropertyPrio)
        Dim aPriority As QDbPriority = Nothing
        If Not iProperty.Element Is Nothing Then
            'Prio auf Key mappen
            aPriority = Me.mPriorities(iProperty.Element.Uid)
            If aPriority Is Nothing Then
                aPriority = New QDbPriority(Me, iProperty)
                Me.mPriorities.Add(aPriority, False)
            End If
            aPriority.PropChange(iProperty)
        End If
    End Sub

    ''' <summary>
    ''' For each old-to-new pair in the copy hash, a priority held under the old element's uid is
    ''' pointed at the new element, which is looked up in the global registry using the hash value
    ''' as its uid. Entries missing on either side are skipped.
    ''' </summary>
    Private Sub PrioExchanged_Handler(ByVal iSender As Object, ByVal iCopyList As QDbCopyInfo)
        Dim aHashEntry As New DictionaryEntry
        Dim aOldElement As QDbElement = Nothing
        Dim aNewElement As QDbElement = Nothing
        Dim aPriority As QDbPriority = Nothing
        For Each aHashEntry In iCopyList.CopyHash
            aOldElement = CType(aHashEntry.Key, QDbElement)
            If Not aOldElement Is Nothing Then
                aPriority = mPriorities(aOldElement.Uid)
                If Not aPriority Is Nothing Then
                    aNewElement = QDgGlobal.Elements(aHashEntry.Value.ToString)
                    If Not aNewElement Is Nothing Then
                        aPriority.ExchangeElement(aNewElement)
                    End If
                End If
            End If
        Next
    End Sub

    '-- ReusableAllowed
    Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
        Get
            ' A query always allows reuse.
            Return True
        End Get
    End Property

End Class
