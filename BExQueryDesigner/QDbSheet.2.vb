' Models one sheet of a query as a group of six areas (aggregated, rows, columns, flat, normal
' cells, external cells) plus at most two structures held in the first and second slots. Event
' handlers keep the areas consistent: an element added to aggregated, rows or columns is taken out
' of the other areas, and drilldowns, attributes and members of the first structure in rows or
' columns are mirrored into the flat area. Additions made directly to the flat area flow back into
' rows, into the first structure or into a drilldown. Each handler blocks its own re-entry with a
' static flag. Table rows are read back through FromTable, and ToTable writes them only when
' IsApolloBeta is set or a copy is being made.
Imports dramevel.bi.et.Communication.IRZX0
Imports dramevel.bi.et.Communication.RZX0

#Region "Class QDbSheet"
Friend Class QDbSheet
    Inherits QDbGroup

#Region "Class state"
    ' Caches structure count.
    ' The reason may only call StructureCount if necessary
    Private mStructureCount As Integer
#End Region

#Region "Initialization"

    ' Check '''QDbElement.Empty''' for an overview of empty property instances.
    Public Shared ReadOnly Empty As New QDbSheet()

    ''' <summary>
    ''' Shared field initializers run before this body, so Empty already exists here; it was built
    ''' by the private constructor, which skips Init, so only its text and area type are set and it
    ''' has no areas.
    ''' </summary>
    Shared Sub New()
        Empty.Text.Value = QDgGlobal.TextPool("ZZT", "<New sheet>")
        Empty.AreaType = QDeAreaType.Sheet
    End Sub

    ''' <summary>
    ''' Every caller gets the same shared object, so a change made through it is seen by all
    ''' callers.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

    ' Element initialization here to be used for both constructors
    Private Sub Init()
        ' Sets the type markers, then creates the six areas and two private collections, each area
        ' taking this sheet as its owner; assigning the WithEvents fields is what attaches the
        ' Handles-clause handlers further down.
        pElementType = QDeElementType.Sheet
        pElementSubType = QDeElementType.Sheet
        pRequiredTables = QueryTableName.Sheet
        AreaType = QDeAreaType.Sheet

        mAggregated = New QDbAreaAggregated(Me)
        mRows = New QDbAreaRowsCols(Me, QDgGlobal.TextPool("057", "Rows"), QDeAreaType.Row, QDgConstants.IconId.Rows)
        mColumns = New QDbAreaRowsCols(Me, QDgGlobal.TextPool("056", "Columns"), QDeAreaType.Column, QDgConstants.IconId.Columns)
        mFlat = New QDbAreaFlat(Me)
        mCellsNormal = New QDbAreaCellNormal(Me)
        mCellsExternal = New QDbAreaCellExternal(Me)
        mStructures = New QDcElement("QDbSheet::Structures")
        mRelatedGroups = New QDcElement("QDbSheet::RelatedGroups")

        ' Each area gets a fixed upper-case name, separate from the translated display texts
        ' passed to the rows and columns constructors.
        Name.Value = "SHEET"
        mAggregated.Name.Value = "AGGREGATED"
        mRows.Name.Value = "ROWS"
        mColumns.Name.Value = "COLUMNS"
        mFlat.Name.Value = "FLAT"
        mCellsNormal.Name.Value = "NORMAL_CELLS"
        mCellsExternal.Name.Value = "EXTERNAL_CELLS"

        ' This order sets the order of [Using], which IsInitial, AreaElementAddHandler and the
        ' non-copy ToTable loop walk through.
        UsingAdd(mAggregated)
        UsingAdd(mRows)
        UsingAdd(mColumns)
        UsingAdd(mFlat)
        UsingAdd(mCellsNormal)
        UsingAdd(mCellsExternal)
    End Sub

    ''' <summary>
    ''' In this class it is used only for Empty; it skips Init, so Aggregated, Rows and the other
    ''' area properties of Empty return Nothing.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' The base constructor takes the uid first, and Init then builds the areas on the new
    ''' instance.
    ''' </summary>
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub

    ''' <summary>
    ''' Looks the uid up in the global element registry. A missing uid gives a new sheet, an
    ''' existing sheet is returned as is, and a uid held by another type throws. For example, a uid
    ''' that belongs to a QDbStructure raises QDxElementException naming "QDbStructure" and
    ''' "QDbSheet", with Uid set to that uid.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbSheet
        Dim mElement As QDbElement = QDgGlobal.Elements(iUid)
        If mElement Is Nothing Then
            mElement = New QDbSheet(iUid)
        Else
            If Not TypeOf mElement Is QDbSheet Then
                Throw New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}." _
                    , mElement.Text.Value, mElement.Uid, mElement.GetType().Name, "QDbSheet")) With {.Uid = mElement.Uid}
            End If
        End If
        ' Both branches leave mElement holding a QDbSheet, so this DirectCast does not throw.
        Return DirectCast(mElement, QDbSheet)
    End Function
#End Region

#Region "Private"
    ''' <summary>
    ''' The areas and the two structure fields are declared WithEvents, so when a field is
    ''' reassigned the Handles clauses move to the new object. The cell areas and the collections
    ''' are plain fields whose events are not handled here.
    ''' </summary>
    Private WithEvents mAggregated As QDbAreaAggregated
    Private WithEvents mRows As QDbAreaRowsCols
    Private WithEvents mColumns As QDbAreaRowsCols
    Private WithEvents mFlat As QDbAreaFlat
    ''' <summary>
    ''' ElementAdd, ElementRemove and IsDisposing of the first structure are all handled, so
    ''' changing FirstStructure changes which structure feeds the flat area; for the second
    ''' structure only IsDisposing is handled.
    ''' </summary>
    Private WithEvents mFirstStructure As QDbStructure
    Private WithEvents mSecondStructure As QDbStructure
    Private mCellsNormal As QDbAreaCell
    Private mCellsExternal As QDbAreaCellExternal
    ''' <summary>
    ''' Structures clears and refills mStructures on every read; mRelatedGroups holds the filters
    ''' passed to RegisterFilter.
    ''' </summary>
    Private mStructures As QDcElement
    Private mRelatedGroups As QDcElement
#End Region

#Region "Events: Element remove and add"
    ''' <summary>
    ''' Hooked to a registered filter's FilterState.ElementAdd. An element the filter gains goes
    ''' into the aggregated area unless aggregated, rows or columns already holds it, which is what
    ''' the overridden UsingContains checks.
    ''' </summary>
    Private Sub ElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)
        Dim tElement As QDbElement = iEventArgs.Element
        If Not UsingContains(tElement) Then
            Aggregated.UsingAdd(tElement)
        End If
    End Sub

    ''' <summary>
    ''' Hooked to FilterState.ElementRemove. The element leaves every one of the three layout areas
    ''' that holds it; removals from rows or columns then reach SubElementRemoveHandler, which
    ''' tidies the flat area.
    ''' </summary>
    Private Sub ElementRemoveHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)
        Dim tElement As QDbElement = iEventArgs.Element

        If Aggregated.UsingContains(tElement) Then
            Aggregated.UsingRemove(tElement)
        End If
        If Rows.UsingContains(tElement) Then
            Rows.UsingRemove(tElement)
        End If
        If Columns.UsingContains(tElement) Then
            Columns.UsingRemove(tElement)
        End If
    End Sub
#End Region

#Region "Events: Subelement and area element add,  subelement remove"
    ' Element "Structure" may only be used in one area of a sheet.
    ' In each area only Structure or one element different of Structure may be used.
    '
    Private Sub AreaElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs) _
        Handles mAggregated.ElementAdd, mRows.ElementAdd, mColumns.ElementAdd
        ' Static locals in an instance method are kept per instance. The flag stops the
        ' UsingRemove and UsingAdd calls below from re-entering this handler through the area
        ' events they raise.
        Static sFlag As Boolean
        If sFlag Then
            Return
        End If
        sFlag = True

        Dim tElement As QDbElement = iEventArgs.Element
        Dim tArea As QDbArea = DirectCast(iSender, QDbArea)

        ' Remove element from all other areas
        For Each tArea2 As QDbElement In [Using]
            ' Structures in [Using] fail the QDbArea test, and flat is skipped because it mirrors
            ' rows and columns. Example: a drilldown added to Columns is removed here from Rows;
            ' that removal runs SubElementRemoveHandler, which sees the drilldown still in Columns
            ' and leaves it in flat.
            If TypeOf tArea2 Is QDbArea AndAlso tArea2 IsNot tArea AndAlso tArea2 IsNot mFlat Then
                If tArea2.UsingContains(tElement) Then
                    tArea2.UsingRemove(tElement)
                End If
            End If
        Next

        ' The rest runs only when the target is rows or columns; an addition to aggregated ends
        ' after the removals above.
        If QDgGlobal.AreaChecks.AreaIsRowsCols(tArea.AreaType) Then
            If TypeOf tElement Is QDbStructure Then
                ' StructureAdd fills a free structure slot; when the structure is, or becomes, the
                ' first one, its members are copied into flat.
                StructureAdd(DirectCast(tElement, QDbStructure), tArea.AreaType)
                If tElement Is mFirstStructure Then
                    AddStructureMembers()
                End If
            ElseIf TypeOf tElement Is QDbDrilldown AndAlso _
                Not Flat.UsingContains(tElement) Then
                ' The flat check stops a drilldown that moves between rows and columns from being
                ' subscribed twice. The hooked handlers then carry the drilldown's later attribute
                ' additions and removals into flat.
                Flat.UsingAdd(tElement)
                AddHandler tElement.ElementAdd, AddressOf SubElementAddHandler
                AddHandler tElement.ElementRemove, AddressOf SubElementRemoveHandler
                ' Check whether drilldown has already attributes
                For Each tSub As QDbElement In tElement.Using
                    If TypeOf tSub Is QDbAttribute AndAlso _
                            Not Flat.UsingContains(tSub) Then
                        Flat.UsingAdd(tSub)
                    End If
                Next
            End If
        End If
        ' Clearing the flag lets the next area addition be processed.
        sFlag = False
    End Sub

    ''' <summary>
    ''' Copies every child of the first structure into flat; with no first structure it does
    ''' nothing. It is called after a structure becomes first and after the property row has been
    ''' read.
    ''' </summary>
    Private Sub AddStructureMembers()
        If mFirstStructure IsNot Nothing Then
            For Each tElement As QDbElement In mFirstStructure.Using
                mFlat.UsingAdd(tElement)
            Next
        End If
    End Sub
    ''' <summary>
    ''' Setting FirstStructure to Nothing goes through the setter, which promotes the second
    ''' structure. Example: with A first and B second, disposing A removes A from Using and leaves B
    ''' first and no second.
    ''' </summary>
    Private Sub mFirstStructure_IsDisposing(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs) Handles mFirstStructure.IsDisposing
        FirstStructure = Nothing
    End Sub
    ''' <summary>
    ''' Clearing through the setter also removes the disposed structure from the sheet's Using list.
    ''' </summary>
    Private Sub mSecondStructure_IsDisposing(ByVal iSender As IQDCollectionEntry, ByVal iEventArgs As QDaDisposeEventArgs) Handles mSecondStructure.IsDisposing
        SecondStructure = Nothing
    End Sub

    ''' <summary>
    ''' Runs for additions to the first structure and, through AddHandler, for additions to each
    ''' drilldown placed in rows or columns; attributes and structure members not yet in flat are
    ''' put there.
    ''' </summary>
    Private Sub SubElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs) _
        Handles mFirstStructure.ElementAdd
        Static sFlag As Boolean
        If sFlag Then
            Return
        End If
        sFlag = True
        Dim tElement As QDbElement = iEventArgs.Element

        ' Select Case True runs only the first case whose condition holds; the structure-member
        ' case carries its flat check inside its condition.
        Select Case True
            Case TypeOf tElement Is QDbAttribute
                If Not Flat.UsingContains(tElement) Then
                    Flat.UsingAdd(tElement)
                End If
            Case TypeOf tElement Is IQDStructureMember AndAlso _
                    Not Flat.UsingContains(tElement)
                'structure member
                mFlat.UsingAdd(tElement)
        End Select

        sFlag = False
    End Sub

    ''' <summary>
    ''' Handles removals from rows, columns and the first structure, and, through AddHandler, from
    ''' each hooked drilldown; what leaves flat depends on the type of the removed element.
    ''' </summary>
    Private Sub SubElementRemoveHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs) _
        Handles mRows.ElementRemove, mColumns.ElementRemove, mFirstStructure.ElementRemove
        Static sFlag As Boolean
        If sFlag Then
            Return
        End If
        sFlag = True
        Dim tElement As QDbElement = iEventArgs.Element

        Select Case True
            ' A drilldown leaves flat only when it is in neither rows nor columns, so a move from
            ' one to the other keeps it. Its handlers are then detached and its attributes leave
            ' flat.
            Case TypeOf tElement Is QDbDrilldown
                If Not Rows.UsingContains(tElement) AndAlso _
                        Not Columns.UsingContains(tElement) Then
                    Flat.UsingRemove(tElement)
                    RemoveHandler tElement.ElementAdd, AddressOf SubElementAddHandler
                    RemoveHandler tElement.ElementRemove, AddressOf SubElementRemoveHandler
                    ' Remove attributes
                    For Each tSub As QDbElement In tElement.Using
                        If TypeOf tSub Is QDbAttribute Then
                            Flat.UsingRemove(tSub)
                        End If
                    Next
                End If
            ' A member removed from rows, columns or a drilldown stays in flat while the first
            ' structure still holds it; once it leaves the first structure itself, it leaves flat.
            Case TypeOf tElement Is IQDStructureMember
                ' Check whether structure member is also used by other element
                If Not mFirstStructure.UsingContains(tElement) Then
                    Flat.UsingRemove(tElement)
                End If
            ' An attribute leaves flat whenever it is removed from any watched source, for example
            ' from its drilldown.
            Case TypeOf tElement Is QDbAttribute
                Dim tAttribute As QDbAttribute = DirectCast(tElement, QDbAttribute)
                Flat.UsingRemove(tElement)
            ' Only the structure's children leave flat; FirstStructure and SecondStructure keep
            ' pointing at the structure.
            Case TypeOf tElement Is QDbStructure
                ' Structure may be removed from area but content still independent from area
                For Each tSub As QDbElement In tElement.Using
                    Flat.UsingRemove(tSub)
                Next
        End Select

        sFlag = False
    End Sub

    ''' <summary>
    ''' Works in the opposite direction: entries added straight to flat are pushed back into the
    ''' layout. It does nothing while Initializing, so flat entries loaded from tables are not
    ''' pushed back. Each handler has its own flag, so the handlers called from here still run.
    ''' </summary>
    Private Sub FlatElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs) _
        Handles mFlat.ElementAdd
        Static sFlag As Boolean
        If sFlag OrElse Initializing Then
            Return
        End If
        sFlag = True
        Dim tElement As QDbElement = iEventArgs.Element
        Dim tAttribute As QDbAttribute

        Select Case True
            ' A drilldown that is not yet in aggregated, rows or columns goes into rows by
            ' default.
            Case TypeOf tElement Is QDbDrilldown
                If Not UsingContains(tElement) Then
                    Rows.UsingAdd(tElement)
                End If
            Case TypeOf tElement Is IQDStructureMember
                If Not mFirstStructure.UsingContains(tElement) Then
                    mFirstStructure.UsingAdd(tElement)
                End If
            Case TypeOf tElement Is QDbAttribute
                ' If attributes are added to the area, add them also to the drilldown
                tAttribute = DirectCast(tElement, QDbAttribute)
                ' The attribute is attached to the drilldown whose characteristic equals its own,
                ' as found by FindDrilldown over rows, then columns, then aggregated.
                tElement = FindDrilldown(tAttribute.Characteristic)
                If Not tElement.UsingContains(tAttribute) Then
                    tElement.UsingAdd(tAttribute)
                End If
        End Select

        sFlag = False
    End Sub
#End Region

#Region "Properties"
    ''' <summary>
    ''' True only when every area reports initial; non-area entries such as structures leave the
    ''' value as it is, and the loop stops at the first area that is not initial. Example: rows
    ''' initial and columns not gives False; no areas at all gives True.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            Dim tBool As Boolean = True

            For Each tElement As QDbElement In [Using]
                Select Case True
                    Case TypeOf tElement Is QDbArea
                        tBool = tElement.IsInitial
                End Select

                ' All areas must be initial
                If Not tBool Then
                    Exit For
                End If
            Next
            Return tBool
        End Get
    End Property
    ''' <summary>
    ''' Depends only on the global capability flag, not on the contents of the sheet.
    ''' </summary>
    Public Overrides ReadOnly Property IsPrivate() As Boolean
        Get
            return QDgCapabilities.IsPreApollo
        End Get
    End Property
    ''
    ''   Area Aggregated 
    ''
    Public ReadOnly Property Aggregated() As QDbAreaAggregated
        Get
            Return mAggregated
        End Get
    End Property
    ''
    ''    Area rows 
    ''
    Public ReadOnly Property Rows() As QDbAreaRowsCols
        Get
            Return mRows
        End Get
    End Property
    ''
    ''    Area columns 
    ''
    Public ReadOnly Property Columns() As QDbAreaRowsCols
        Get
            Return mColumns
        End Get
    End Property
    ''
    ''    Area Flat 
    ''
    Public ReadOnly Property Flat() As QDbArea
        Get
            ' Exposed through the base QDbArea type, although the field holds a QDbAreaFlat.
            Return mFlat
        End Get
    End Property
    ''
    ''    Area Cells 
    ''
    Public ReadOnly Property Cells() As QDbAreaCell
        Get
            ' Returns only the normal-cell area; external cells have their own property.
            Return mCellsNormal
        End Get
    End Property
    ''
    ''    Area Cells_External
    ''
    Public ReadOnly Property CellsExternal() As QDbAreaCellExternal
        Get
            Return mCellsExternal
        End Get
    End Property
    ''
    ''    Structure Count
    ''
    Public ReadOnly Property StructureCount() As Integer
        Get
            ' Derived from the two slots and cached in mStructureCount on each read. An empty
            ' first slot gives 0 even if the second slot is set, so both setters keep the second
            ' slot in use only alongside a first.
            If mFirstStructure Is Nothing Then
                mStructureCount = 0
            ElseIf mSecondStructure Is Nothing Then
                mStructureCount = 1
            Else
                mStructureCount = 2
            End If
            Return mStructureCount
        End Get
    End Property
    ''
    ''    Structure First 
    ''
    Public Property FirstStructure() As QDbStructure
        Get
            Return mFirstStructure
        End Get
        Set(ByVal Value As QDbStructure)
            ' Nothing removes the current first structure from Using and promotes the second one.
            ' A non-Nothing value is added to Using and put in the first slot; if it was the
            ' second structure, the slots swap. Example: A first and B second, then FirstStructure
            ' = B gives B first and A second.
            If Value Is Nothing Then
                If mFirstStructure IsNot Nothing Then
                    UsingRemove(mFirstStructure)
                End If
                ' The fields are still unchanged at this point, so the count still includes the
                ' structure just removed from Using.
                If StructureCount = 2 Then
                    mFirstStructure = mSecondStructure
                    mSecondStructure = Nothing
                Else
                    mFirstStructure = Nothing
                End If
            Else
                UsingAdd(Value)
                If StructureCount = 2 AndAlso mSecondStructure Is Value Then
                    mSecondStructure = mFirstStructure
                End If
                mFirstStructure = Value
            End If
            mStructureCount = StructureCount
        End Set
    End Property
    ''' <summary>
    ''' Both overrides only forward to the base; the structure setters and Init call them.
    ''' </summary>
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        MyBase.UsingAdd(iElement)
    End Sub
    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
        MyBase.UsingRemove(iElement)
    End Sub

    ''
    ''    Structure Second 
    ''
    Public Property SecondStructure() As QDbStructure
        Get
            Return mSecondStructure
        End Get
        Set(ByVal Value As QDbStructure)
            ' Nothing removes the current second structure from Using, and any other value is
            ' added to Using; the slot is then overwritten without checking the first structure.
            If Value Is Nothing Then
                UsingRemove(mSecondStructure)
            Else
                UsingAdd(Value)
            End If
            mSecondStructure = Value
            mStructureCount = StructureCount
        End Set
    End Property
  
    '''**Workaround**Algorithm changed use of the 2 structures "StructureRow" and "StructureColumn" 

    Public ReadOnly Property StructureRow() As QDbStructure
        Get
            ' Prefers the second structure if it is of row type, then the first. If neither is a
            ' row structure, it takes the structure other than the key-figure one, or the second
            ' when no structure holds key figures. Example: first K (column, key figure) and
            ' second N (column) gives OtherStructure(K) = N. With no structures the result is
            ' Nothing.
            Dim tStructure As QDbStructure = SecondStructure
            If tStructure Is Nothing OrElse Not tStructure.AreaType = QDeAreaType.Row Then
                tStructure = FirstStructure
            End If   
            If tStructure IsNot Nothing AndAlso Not tStructure.AreaType = QDeAreaType.Row Then
                tStructure = StructureKeyfigure
                If tStructure Is Nothing Then
                    tStructure = SecondStructure
                Else
                    tStructure = OtherStructure(tStructure)
                End If
            End If
            Return tStructure
        End Get
    End Property
    Public ReadOnly Property StructureColumn() As QDbStructure
        Get
            ' Prefers the first structure if it is of column type, then the second. If neither is
            ' a column structure, it takes the key-figure structure itself, or the first when none
            ' holds key figures. Example: first K (row, key figure) and second N (row) gives K.
            ' Unlike StructureRow, this does not take the other structure.
            Dim tStructure As QDbStructure = FirstStructure
            If tStructure IsNot Nothing AndAlso Not tStructure.AreaType = QDeAreaType.Column Then
                tStructure = SecondStructure
            End If
            If tStructure IsNot Nothing AndAlso Not tStructure.AreaType = QDeAreaType.Column Then
                tStructure = StructureKeyfigure
                If tStructure Is Nothing Then
                    tStructure = FirstStructure
                End If
            End If
            Return tStructure
        End Get
    End Property
    '''** end of the workaround
    Public ReadOnly Property StructureKeyfigure() As QDbStructure
        Get
            ' When both structures hold key figures the first one wins; Nothing when neither does.
            Dim tStructureKeyfigure As QDbStructure = Nothing
            If mFirstStructure IsNot Nothing AndAlso FirstStructure.IsKeyfigure Then
                tStructureKeyfigure = FirstStructure
            ElseIf mSecondStructure IsNot Nothing AndAlso SecondStructure.IsKeyfigure Then
                tStructureKeyfigure = SecondStructure
            End If
            Return tStructureKeyfigure
        End Get
    End Property
    ''
    ''    Get structures
    ''
    Public ReadOnly Property Structures() As QDcElement
        Get
            ' The same collection object is cleared and refilled on each read, so a reference kept
            ' from an earlier read shows the new contents. The order is first, then second.
            mStructures.Clear()
            If mFirstStructure IsNot Nothing Then
                mStructures.Add(mFirstStructure, False)
            End If
            If mSecondStructure IsNot Nothing Then
                mStructures.Add(mSecondStructure, False)
            End If
            mStructureCount = mStructures.Count
            Return mStructures
        End Get
    End Property
    ''
    ''    Get other structure
    ''
    Public Function OtherStructure(ByVal iStructure As QDbStructure) As QDbStructure
        ' With fewer than two structures the result is Nothing; otherwise any argument that is not
        ' the first, including a structure from another sheet, returns the first.
        If StructureCount < 2 Then
            Return Nothing
        Else
            If iStructure Is FirstStructure Then
                Return SecondStructure
            Else
                Return FirstStructure
            End If
        End If
    End Function
    ''
    ''    Check availability of cells 
    ''
    Public ReadOnly Property HasCells() As Boolean
        Get
            ' True when either cell area holds at least one element.
            If Not HasCellsNormal AndAlso Not HasCellsExternal Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property
    ''
    ''    Check availability of cells 
    ''
    Public ReadOnly Property HasCellsNormal() As Boolean
        Get
            Return Cells.Using.Count > 0
        End Get
    End Property
    ''
    ''    Check availability of cells 
    ''
    Public ReadOnly Property HasCellsExternal() As Boolean
        Get
            Return CellsExternal.Using.Count > 0
        End Get
    End Property
    ''
    ''    Get all characteristics 
    ''
    Private ReadOnly Property CharacteristicsRow() As QDcCharacteristic
        Get
            ' Each call builds a new collection from the drilldowns in rows; the column and
            ' aggregated variants below do the same for their own areas.
            Dim tCharacteristics As QDcCharacteristic
            Dim tElement As QDbElement = Nothing
            tCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Rows.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tCharacteristics.Add(DirectCast(tElement, QDbDrilldown).Characteristic)
                End If
            Next
            Return tCharacteristics
        End Get
    End Property
    Private ReadOnly Property CharacteristicsColumn() As QDcCharacteristic
        Get
            Dim tCharacteristics As QDcCharacteristic
            Dim tElement As QDbElement = Nothing
            tCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Columns.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tCharacteristics.Add(DirectCast(tElement, QDbDrilldown).Characteristic)
                End If
            Next
            Return tCharacteristics
        End Get
    End Property
    Private ReadOnly Property CharacteristicsAggregated() As QDcCharacteristic
        Get
            Dim tCharacteristics As QDcCharacteristic
            Dim tElement As QDbElement = Nothing
            tCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Aggregated.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tCharacteristics.Add(DirectCast(tElement, QDbDrilldown).Characteristic)
                End If
            Next
            Return tCharacteristics
        End Get
    End Property
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            ' Combines rows, then columns, then aggregated into newly built collections, so
            ' changing the result does not change any area.
            Dim tCharacteristics As QDcCharacteristic = CharacteristicsRow
            tCharacteristics.AddRange(CharacteristicsColumn, False)
            tCharacteristics.AddRange(CharacteristicsAggregated, False)
            Return tCharacteristics
        End Get
    End Property
    ''
    ''    Get all drilldowns 
    ''
    Private ReadOnly Property DrilldownsRow() As QDcElement
        Get
            Dim tDrilldowns As QDcElement
            Dim tElement As QDbElement = Nothing
            tDrilldowns = New QDcElement(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Rows.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tDrilldowns.Add(tElement, False)
                End If
            Next
            Return tDrilldowns
        End Get
    End Property
    Private ReadOnly Property DrilldownsColumn() As QDcElement
        Get
            Dim tDrilldowns As QDcElement
            Dim tElement As QDbElement = Nothing
            tDrilldowns = New QDcElement(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Columns.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tDrilldowns.Add(tElement, False)
                End If
            Next
            Return tDrilldowns
        End Get
    End Property
    Private ReadOnly Property DrilldownsAggregated() As QDcElement
        Get
            Dim tDrilldowns As QDcElement
            Dim tElement As QDbElement = Nothing
            tDrilldowns = New QDcElement(QDgGlobal.DisplayClassAndMethod)
            For Each tElement In Aggregated.Using
                If TypeOf tElement Is QDbDrilldown Then
                    tDrilldowns.Add(tElement, False)
                End If
            Next
            Return tDrilldowns
        End Get
    End Property
    Public ReadOnly Property Drilldowns() As QDcElement
        Get
            ' Same order as Characteristics: rows, then columns, then aggregated, built fresh on
            ' every call.
            Dim tDrilldowns As QDcElement = DrilldownsRow
            tDrilldowns.AddRange(DrilldownsColumn)
            tDrilldowns.AddRange(DrilldownsAggregated)
            Return tDrilldowns
        End Get
    End Property
#End Region

#Region "Shared Methods"
    '
    ' Load specified element
    '
    Public Shared Function Load(ByVal iName As String) As QDbSheet
        ' Delegates to the generic loader with the sheet type and the name, passing empty strings
        ' for the other two arguments; DirectCast throws if the loaded element is not a sheet.
        Dim tElement As QDbSheet = DirectCast(QDbElement.Load(QDeElementType.Sheet, iName, "", ""), QDbSheet)
        Return tElement
    End Function
#End Region

#Region "Overriden methods"
    '
    ' Transfer information to element.
    '
    ' Assign data from table to element
    '
    Friend Overrides Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        ' Handles one cross-reference row. The target element is looked up by TELTUID, and LAYTP
        ' is converted to an area type that picks the area which reads the row.
        Dim tElement As QDbElement = iElements(isEltXRef.TELTUID)
        Dim tAreaType As QDeAreaType

        tAreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)

        Select Case tAreaType
            Case QDeAreaType.Aggregated
                mAggregated.FromTable(isEltXRef, iElements)
            Case QDeAreaType.Row
                mRows.FromTable(isEltXRef, iElements)
            Case QDeAreaType.Column
                mColumns.FromTable(isEltXRef, iElements)
            ' Flat membership comes from FLAT_POSN at the end of this method, so flat and
            ' attribute rows need no area here.
            Case QDeAreaType.Flat, QDeAreaType.Attribute
                ' handled via sheet --> area flat
            Case QDeAreaType.CellNormal
                ' Normal-cell rows are passed to both cell areas.
                mCellsNormal.FromTable(isEltXRef, iElements)
                mCellsExternal.FromTable(isEltXRef, iElements)
            Case Else
                ' Structure members are skipped here because their structure adds them when it
                ' reads its own rows.
                If Not TypeOf tElement Is IQDStructureMember Then
                    ' sub elements added implicitely via FromTable()
                    MyBase.FromTable(isEltXRef, iElements)
                End If
        End Select

        ' A structure not yet held fills the first slot if it is empty, otherwise the second.
        ' Example: a row-area row whose target is S, on a sheet with no structures, makes S the
        ' first structure.
        If TypeOf tElement Is QDbStructure AndAlso _
           tElement IsNot FirstStructure AndAlso tElement IsNot SecondStructure Then
            If FirstStructure Is Nothing Then
                FirstStructure = DirectCast(tElement, QDbStructure)
            Else
                SecondStructure = DirectCast(tElement, QDbStructure)
            End If
        End If

        ' A positive flat position adds the target to flat only if the type check allows that
        ' element there; a zero or missing position leaves flat unchanged.
        Dim tFlatPosition As Integer = QDgEnum.ToInteger(isEltXRef.FLAT_POSN)
        If tFlatPosition > 0 AndAlso QDgGlobal.TypeChecks.IsAllowedInFlat(tElement) Then
            ' Structure member shouldn't appear in aggregated area
            mFlat.UsingAdd(tElement)
        End If
    End Sub
    '
    ' Assign data from table ABAP to element QD
    '
    Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        ' The base reads the property row first. HIENM then sets the first structure, every cell
        ' element in iElements is sorted by CellType into the external or normal area, and only
        ' then are the first structure's members copied into flat.
        MyBase.FromTable(isEltProp, iElements)

        If isEltProp.HIENM <> "" Then
            FirstStructure = DirectCast(QDgGlobal.CreateValue(isEltProp.HIENMFLAG, isEltProp.HIENM, iElements), QDbStructure)
        End If

        Dim tCell As IQDCell
        For Each tElement As QDbElement In iElements
            If TypeOf tElement Is IQDCell Then
                tCell = DirectCast(tElement, IQDCell)
                If tCell.CellType = QDeCellType.External Then
                    mCellsExternal.UsingAdd(tElement)
                Else
                    mCellsNormal.UsingAdd(tElement)
                End If
            End If
        Next

        AddStructureMembers()
    End Sub
    '
    ' Transfer information of element.
    '
    ' Assign data of element to table.
    '
    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' Without IsApolloBeta or copy mode nothing is written and False is returned; the
        ' cross-reference table and property overloads below use the same gate.
        If Not (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            Return False
        End If
        Return (MyBase.ToTable(isEltDir, iToTableInfo))
    End Function
    '
    Protected Overrides Function ToTable(ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        If Not (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            Return False
        End If
        Return (MyBase.ToTable(itEltXRef, iToTableInfo))
    End Function
    '
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' Under the gate the base writes everything. Otherwise aggregated, rows and columns write
        ' themselves with the sheet as source and position 0, and every other entry goes through
        ' the five-argument overload, which skips structures. The result is True either way.
        If (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)
        Else
            For Each tElement As QDbElement In [Using]
                If tElement Is mAggregated Or tElement Is mRows Or tElement Is mColumns Then
                    ' Do not copy area if empty and not external dependend
                    tElement.ToTable(Me, 0, itEltXRef, iToTableInfo)
                Else
                    MyBase.ToTable(iSource, tElement, cPosition, itEltXRef, iToTableInfo)
                End If
            Next
        End If

        Return True
    End Function
    '
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' Without the capability the function reaches its end and returns the Boolean default,
        ' False.
        If (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            Return MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
        End If
    End Function
    '
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement, ByRef cPosition As Integer, ByVal itEltXRef As RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' Structures are not written as cross-references here; the first structure goes into HIENM
        ' of the property row instead.
        If Not TypeOf iTarget Is QDbStructure Then
            Return MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
        End If
    End Function
    '
    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        If Not (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            Return False
        End If
        Dim tReturn As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)

        ' Writes the pair that FromTable for the property row reads back into FirstStructure.
        isEltProp.HIENM = QDgGlobal.GetValue(FirstStructure, iToTableInfo)
        isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(FirstStructure))

        Return tReturn
    End Function
#End Region

#Region "Copy"
    ''' <summary>
    ''' Calls the base copy and casts the result, so callers get a QDbSheet back.
    ''' </summary>
    Public Overloads Function Copy(ByVal iCopyMode As QDeMode) As QDbSheet
        Return DirectCast(MyBase.Copy(iCopyMode), QDbSheet)
    End Function
#End Region

#Region "Related Groups"
    ''' <summary>
    ''' Subscribes to the filter's state so its additions and removals reach the layout areas
    ''' through ElementAddHandler and ElementRemoveHandler, and records the filter in RelatedGroups.
    ''' </summary>
    Public Sub RegisterFilter(ByVal iFilter As QDbFilter)
        AddHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        AddHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler
        RelatedGroups().Add(iFilter, False)
    End Sub

    ''' <summary>
    ''' To detach, the same filter instance that was registered must be passed.
    ''' </summary>
    Public Sub UnregisterFilter(ByVal iFilter As QDbFilter)
        RemoveHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler
        RelatedGroups().Remove(iFilter)
    End Sub

    Public Overrides Function RelatedGroups() As QDcElement
        Return mRelatedGroups
    End Function
#End Region
#Region "sheet using"
    Default Public Overrides Overloads Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            ' Default indexer for the position of an element inside whichever of rows, columns and
            ' aggregated holds it, checked in that order. For an element in none of them the
            ' getter returns 0 and the setter does nothing.
            If Rows.UsingContains(iElement) Then
                Return mRows(iElement)
            ElseIf Columns.UsingContains(iElement) Then
                Return mColumns(iElement)
            ElseIf Aggregated.UsingContains(iElement) Then
                Return mAggregated(iElement)
            End If
        End Get
        Set(ByVal Value As Integer)
            If Rows.UsingContains(iElement) Then
                mRows(iElement) = Value
            ElseIf Columns.UsingContains(iElement) Then
                mColumns(iElement) = Value
            ElseIf Aggregated.UsingContains(iElement) Then
                mAggregated(iElement) = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the three layout areas count, so the areas themselves, structures held only in Using,
    ''' flat and cell contents are not seen as contained; ElementAddHandler and StructureAdd rely on
    ''' this.
    ''' </summary>
    Public Overloads Overrides Function UsingContains(ByVal iElement As QDbElement) As Boolean
        If Aggregated.UsingContains(iElement) OrElse Columns.UsingContains(iElement) OrElse Rows.UsingContains(iElement) Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' A Row area type targets rows and any other type targets columns. With a free slot a new
    ''' structure is placed there at iPosition and recorded as first or second. With both slots
    ''' full, the existing row or column structure is returned instead, and Nothing for any other
    ''' area type.
    ''' </summary>
    Public Function StructureCreate(ByVal iAreaType As QDeAreaType, ByVal iPosition As Integer) As QDbStructure
        Dim tArea As QDbArea
        Dim tStructure As QDbStructure = Nothing

        ' Area
        If iAreaType = QDeAreaType.Row Then
            tArea = mRows
        Else
            tArea = mColumns
        End If

        If StructureCount < 2 Then
            ' Structure
            tStructure = New QDbStructure()
            tArea.UsingAdd(tStructure)
            tArea(tStructure) = iPosition
            If StructureCount = 0 Then
                FirstStructure = tStructure
            Else
                SecondStructure = tStructure
            End If
        Else
            If iAreaType = QDeAreaType.Row Then
                tStructure = StructureRow
            ElseIf iAreaType = QDeAreaType.Column Then
                tStructure = StructureColumn 
            End If
        End If
        Return tStructure
    End Function
    '
    ' Add specified structure if not already defined
    '
    Public Sub StructureAdd(ByVal iStructure As QDbStructure, ByVal iAreaType As QDeAreaType)
        ' Acts only on a structure that is not in aggregated, rows or columns. It fills the first
        ' free slot and then places the structure in rows or columns; with both slots taken it
        ' does nothing. The static flag blocks re-entry through the area events.
        Static sFlag As Boolean
        If sFlag Then
            Return
        End If
        sFlag = True
        Dim tNew As Boolean

        ' Try to add new structure
        If Not UsingContains(iStructure) Then
            If StructureCount = 0 Then
                FirstStructure = iStructure
                tNew = True
            ElseIf StructureCount = 1 Then
                SecondStructure = iStructure
                tNew = True
            End If
            ' Add to area if new
            If tNew Then
                Dim tArea As QDbAreaRowsCols
                If iAreaType = QDeAreaType.Row Then
                    tArea = mRows
                    tArea.UsingAdd(iStructure)
                ElseIf iAreaType = QDeAreaType.Column Then
                    tArea = mColumns
                    tArea.UsingAdd(iStructure)
                End If
            End If
        End If

        sFlag = False
    End Sub
    ' New procedure has to be used to replace Structures of a selector. 
    Public Function StructureReplace(ByVal iStructureOld As QDbStructure, ByVal iStructureNew As QDbStructure) As Boolean
        ' Replaces the old structure in Using and sets the WithEvents field directly, skipping the
        ' setters; the field assignment still moves the event subscriptions. If the old structure
        ' is in neither slot the function returns the default, False.
        If iStructureOld Is FirstStructure Then
            UsingReplace(iStructureOld, iStructureNew)
            mFirstStructure = iStructureNew
            Return True
        ElseIf iStructureOld Is SecondStructure Then
            UsingReplace(iStructureOld, iStructureNew)
            mSecondStructure = iStructureNew
            Return True
        End If
    End Function
    ''
    ''    Check whether new Structure is allowed
    ''
    Public Function IsStructureAllowed(ByVal iStructure As QDbStructure) As Boolean
        ' Two structures give False and none gives True. With one, each selection line of each
        ' selection in the candidate must use a characteristic the first structure does not
        ' contain. Example: the first structure uses X and the candidate selects on X, so the
        ' result is False.
        Dim tAllIsAllowed As Boolean = True

        If StructureCount = 2 Then
            tAllIsAllowed = False
        ElseIf StructureCount = 1 Then
            For Each tElement As QDbElement In CType(iStructure, QDbStructure).Using
                If TypeOf tElement Is QDbSelection Then
                    For Each tSelectionLine As QDbSelectionLine In DirectCast(tElement, QDbSelection).SelectionLinesSpace
                        Dim tAllowed As Boolean = Not FirstStructure.Contains(tSelectionLine.Characteristic)
                        If Not tAllowed Then
                            tAllIsAllowed = False
                            Exit For
                        End If
                    Next
                End If
                If Not tAllIsAllowed Then Exit For
            Next
        End If
        Return tAllIsAllowed
    End Function
    ''
    ''	Get drilldown 
    ''
    Public Function FindDrilldown(ByVal iCharacteristic As QDbCharacteristic) As QDbDrilldown
        ' Linear search in Drilldowns order, so a matching drilldown in rows wins over one in
        ' columns or aggregated; Nothing when none matches.
        Dim tDrilldown As QDbDrilldown = Nothing

        For Each tDrilldown In Drilldowns
            If tDrilldown.Characteristic.Equals(iCharacteristic) Then
                Return tDrilldown
            End If
        Next

        Return Nothing
    End Function
    ''
    ''	Check whether new Characteristic is allowed
    ''
    Public Function IsCharacteristicAllowed(ByVal iCharacteristic As QDbCharacteristic) As Boolean
        ' False when aggregated, rows or columns already has a drilldown on this characteristic,
        ' so each characteristic is drilled down at most once per sheet.
        Dim tIsAllowed As Boolean = True

        Dim tDrilldown As QDbDrilldown = Aggregated.FindDrilldown(iCharacteristic)
        If tDrilldown Is Nothing Then
            tDrilldown = Rows.FindDrilldown(iCharacteristic)
        End If
        If tDrilldown Is Nothing Then
            tDrilldown = Columns.FindDrilldown(iCharacteristic)
        End If
        If tDrilldown Is Nothing Then
            Return True
        Else
            Return False
        End If

    End Function
    ''
    ''	Check whether new Characteristic is allowed
    ''
    Public Function IsCharacteristicAllowed(ByVal iCharacteristic As QDbCharacteristic, ByVal iStructure As QDbStructure) As Boolean
        ' A characteristic already in iStructure is always allowed. Otherwise it is refused when
        ' the other structure has it, or, for the key-figure characteristic, when the parent
        ' reports key figures. Example: key figures absent from both structures and a parent with
        ' IsKeyfigure True gives False.
        Dim tIsAllowed As Boolean = True
        Dim tMember, tMember2 As Boolean

        ' Check whether characteristic is already used by first or second cube structure
        tMember = iStructure.Contains(iCharacteristic)
        If Not tMember AndAlso StructureCount = 2 Then
            tMember2 = OtherStructure(iStructure).Contains(iCharacteristic)
        End If

        ' Key figures are only possible in one structure
        If Not tMember AndAlso Not tMember2 AndAlso iCharacteristic Is QDmMetaBase.MetaKeyfigure Then
            tMember2 = Parent().IsKeyfigure
        End If

        If Not (tMember) Then
            If tMember2 Then
                Return False
            End If
        End If

        Return True
    End Function
    ' Key figures may be used inside the matrix and as auto structure
    Public Function IsKeyfigureAllowed(ByVal iStructure As QDbStructure) As Boolean
        ' Applies the two-argument check to the meta key-figure characteristic.
        Return IsCharacteristicAllowed(QDmMetaBase.MetaKeyfigure, iStructure)
    End Function
    ''
    ''	Get description of element depending on description type
    ''
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the object-name description is specific to the sheet; every other type comes
            ' from the base.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("160", "Sheet")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    ''
    ''    Check whether area command is allowed for single group.
    ''
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim tName As String = iCommand.Name

        ' An AskArea result is reset to Nil and handed to the enclosing query, if there is one;
        ' the base then always runs on whatever result follows.
        Select Case cResult
            Case QDeCommandAllowed.AskArea
                cResult = QDeCommandAllowed.Nil
                Dim tQuery As QDbElement = Parent(QDeElementType.Query)
                If tQuery IsNot Nothing Then
                    tQuery.CommandAllowed(iCommand, iCommandContext, cResult)
                End If
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
    ''
    ''
    '    Check whether a keyfigure exists
    ''
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' Reading Structures refills the shared collection. If no structure holds key figures,
            ' the loop ends and the Boolean default, False, is returned.
            For Each tStructure As QDbStructure In Me.Structures
                If tStructure.IsKeyfigure Then
                    Return True
                End If
            Next
        End Get
    End Property
    ''
    ''    Get header for display.  Should be overridden instead of get_Header.
    ''
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' In a where-used context the header asks for disposal instead of display.
        If iDisplayContext.AreaType = QDeAreaType.WhereUsedInfo Then
            Return QDeToDisplayResult.Dispose
        Else
            Return MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If
    End Function
End Class ' QDbSheet
#End Region
