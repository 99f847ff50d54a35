Imports SAP.FrameWork.Tools.Trace
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.QueryDesignerException
Imports dramevel.bi.et.Communication

''' <summary>
''' Represents a query sheet. <br></br>
''' The attribute SecondStructure is only relevant for Apollo. <br></br>
''' For downward compatibility towards pre-Apollo, you should therefore <br></br>
''' avoid references to SecondStructure and mSecondStructure.<br></br>
''' <p>
''' Contains areas rows and columns.<br></br>
''' Use <c>QDbSheet.Rows.Add(<i>drilldown</i>)</c> to add drill-downs to rows.<br></br>
''' Use <c>QDbSheet.Columns.Add(<i>drilldown</i>)</c> to add drill-downs to columns.<br></br>
''' When an object is added to '<c>Rows</c>' or '<c>Columns</c>', it automatically <br></br>
''' is added to '<c>Flat</c>' as well.<br></br>
''' </p>
''' Sheet inherits from QDbGroup, hence you can use <c>QDbSheet.UsingAdd()</c> when drilldows must <br></br>
''' be positioned in aggregated area. <br>If you'd like to find out whether a drill-down is aggregated you can call QDbSheet.Aggregated.Using.Contains(drilldown)</br>
''' <p>
''' Sheet contains two structures. FirstStructure is a shortcut for the first element <br></br>
''' of '<c>QDbSheet.Using</c>' that is of type <c>QDbStructure</c> and so is SecondStructure for <br></br>
''' the second element of the same type. When QDbSheet.Using contains more than two elements <br></br>
''' of type QDbStructure, the behaviour is undefined.<br></br>
''' Warning: You should only work on '<c>FirstStructure</c>' or '<c>SecondStructure</c>' as required; <br></br>
''' otherwise inconstistencies may occur. Note that QDbSheet.Using.Add() and QDbSheet.Using.Remove() <br></br>
''' can only be used when querying '<c>Using</c>' properties.<br></br>
''' </P>
''' <p>
''' Use <c>QDbSheet.StructureRow</c>  to get the structure that belongs to rows, <br></br>
''' use <c>QDbSheet.StructureColumn</c> for the structure that belongs to clolumns. <br></br>
''' Use <c>QDbSheet.StructureKeyfigure.As keyfigure structure also belongs to rows or <br></br>
''' columns, it must be checked which structure it belongs to.
''' </p>
''' <p>
''' Use <c>QDbSheet.Cells.Add(<i>cell</i>)</c> to add cells on the sheet.<br></br>
''' When a cell is added, all drill-downs referencing both axis <br></br>
''' are automatically added to the cell's filter as well.
''' <p>
''' When a cell becomes disabled it is automatically removed from the <br></br>
''' sheet's cell area. <c>Cells.Add</c> automatically takes care of all this. <br></br>
''' Accordingly, enabling a cell automatically sets up the <br></br>
''' sheet correctly.
''' </p>
''' </p>
''' <p>
''' Warning: After changes by <c>FromXmlRec()</c> sheet is not initialized. <br></br>
''' In other words: <c>Columns.Using</c> = <c>Columns.Add(<i>drilldown</i>)</c><br></br>
''' Calling <c>QDbSheet.UsingAdd(<i>drilldown</i>)</c> is NOT allowed! This is a program error!
''' </p>
''' </summary>
''' <remarks></remarks>
Class QDbSheet
Inherits QDbGroup
    Public Shared ReadOnly Empty As QDbSheet

    ''' <summary>
    ''' Empty is built with the parameterless constructor, which does not run Init, so its area
    ''' fields stay Nothing. EmptyInstance hands this one shared object to every caller.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbSheet
        Empty.Text.Value = QDgGlobal.TextPool("ZZT", "<New sheet>")
        Empty.AreaType = QDeAreaType.Sheet
    End Sub
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

Private WithEvents mAggregated As QDbAreaAggregated

Private WithEvents mRows As QDbAreaRowsCols

Private WithEvents mColumns As QDbAreaRowsCols

Private WithEvents mFlat As QDbAreaFlat

    '''-------------------------------------------------------------------------------------------
''' <summary>Stores first structure of sheet as <c>QDbStructure</c>. <br></br>
''' This attribute must be set by <c>FromTable()</c>.</summary>
    '''-------------------------------------------------------------------------------------------
Private WithEvents mFirstStructure As QDbStructure

    '''-------------------------------------------------------------------------------------------
''' <summary>Stores second structure of sheet as <c>QDbStructure</c>. <br></br>
''' This attribute must be set by FromTable().</summary>
    '''-------------------------------------------------------------------------------------------
Private WithEvents mSecondStructure As QDbStructure

''' <summary>Counts the structures that are set to the query sheet.</summary>
    '''-------------------------------------------------------------------------------------------
    Private mStructureCount As Integer

    '''-------------------------------------------------------------------------------------------
''' <summary>Initializes <c>Aggregated</c>, <c>Rows</c> and <c>Columns</c> areas, the <c>Flat</c> area as well as the <br></br>
''' <c>Cells</c> area.</summary>
    '''-------------------------------------------------------------------------------------------
    Private Sub Init()

        pElementType = QDeElementType.Sheet
        pElementSubType = QDeElementType.Sheet
        pRequiredTables = Communication.IRZX0.QueryTableName.RSZ_X_ELTPRIO

        '   *** QDcGroup ***

        AreaType = QDeAreaType.Sheet
        pIconId = QDgConstants.IconId.Sheet

        '   *** QDbAreaAggregated ***

        mAggregated = New QDbAreaAggregated(Me)

        '   *** QDbAreaRowsCols ***

        mRows = New QDbAreaRowsCols(Me, _
        (QDgGlobal.TextPool("057", "Rows")), _
        QDeAreaType.Row, _
        QDgConstants.IconId.Rows)

        '   *** QDbAreaRowsCols ***

        mColumns = New QDbAreaRowsCols(Me, _
        (QDgGlobal.TextPool("056", "Columns")), _
        QDeAreaType.Column, _
        QDgConstants.IconId.Columns)

        '   *** QDbAreaFlat ***

        mFlat = New QDbAreaFlat(Me)

        '   *** QDbAreaCellNormal ***

        mCellsNormal = New QDbAreaCellNormal(Me)

        '   *** QDbAreaCellExternal ***

        mCellsExternal = New QDbAreaCellExternal(Me)

        '   *** QDcElement ***

        mStructures = New QDcElement("QDbSheet::Structures")

        '   *** QDcElement ***

        mRelatedGroups = New QDcElement("QDbSheet::RelatedGroups")

        '   *** Names ***
        Name.Value = "SHEET"

        mAggregated.Name.Value = "AGGREGATED"

        mRows.Name.Value = "ROWS"
        mColumns.Name.Value = "COLUMNS"
        mFlat.Name.Value = "FLAT"

        mCellsNormal.Name.Value = "NORMAL_CELLS"
        mCellsExternal.Name.Value = "EXTERNAL_CELLS"

        ' The order of the areas in Using is the order in which ToTable writes them and
        ' IsInitial checks them.
        UsingAdd(mAggregated)
        UsingAdd(mRows)
        UsingAdd(mColumns)
        UsingAdd(mFlat)
        UsingAdd(mCellsNormal)
        UsingAdd(mCellsExternal)

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>Warning: Caching only supports unique names!</summary>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Private Sub New()

    End Sub
    ''' <summary>
    ''' Init runs after the base constructor, so the areas are created only once the base group
    ''' exists.
    ''' </summary>
    Public Sub New(ByVal iUid As String)

        MyBase.New(iUid)
        Init()

    End Sub
    ''' <summary>
    ''' Returns the cached element for iUid when it is a sheet, and creates a new sheet when
    ''' none is cached. A cached element of another type raises QDxElementException carrying its
    ''' Uid.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbSheet

        Dim e As QDbElement = QDgGlobal.Elements.Item(iUid)

        If e Is Nothing Then
            e = New QDbSheet(iUid)
        ElseIf (Not TypeOf e Is QDbSheet) Then
            Dim emess As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", e.Text.Value, e.Uid, e.GetType.Name, "QDbSheet"))
            emess.Uid = e.Uid
            Throw emess
        End If

        Return CType(e, QDbSheet)

    End Function

    '''-------------------------------------------------------------------------------------------
''' <summary>Primarily checks whether elment already exists within one of the areas. <br></br>
''' If not, it adds the new element to the head area <br></br>
''' (see <a href="QDbSheet.Aggregated">Aggregated</a>, <a href="QDbSheet.Rows">Rows</a> and <a href="QDbSheet.Columns">Columns</a>). <br></br>
''' </summary>
    '''-------------------------------------------------------------------------------------------
Private Sub ElementAddHandler(ByVal iSender As Object, _
ByVal iEventArgs As QDaElementEventArgs)

' Raised by a registered filter's FilterState. An element the sheet already holds
' according to UsingContains stays where it is; UsingContains checks structures,
' aggregated, rows and columns, but not Flat or cells. A new element goes to Rows or
' Columns by its AreaType, and every other type lands in Aggregated.
Dim lElement As QDbElement = iEventArgs.Element

If (Not UsingContains(lElement)) Then

Select Case lElement.AreaType
Case QDeAreaType.Row
	Rows.UsingAdd(lElement)
Case QDeAreaType.Column
	Columns.UsingAdd(lElement)
Case Else
	Aggregated.UsingAdd(lElement)
End Select

End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>After deleting a group it is removed from the sheet's areas 
''' if it's part of either area.</summary>
''' <remarks>Sheet removes element of filter from sheet.</remarks>
    '''-------------------------------------------------------------------------------------------
    Private Sub ElementRemoveHandler(ByVal iSender As Object, _
    ByVal iEventArgs As QDaElementEventArgs)

        ' Removal is tried in all three areas because the element may sit in any of them. Flat
        ' is cleaned through SubElementRemoveHandler when rows or columns raise ElementRemove.
        Dim lElement As QDbElement = iEventArgs.Element

        If Aggregated.UsingContains(lElement) Then
            Aggregated.UsingRemove(lElement)
        End If
        If Rows.UsingContains(lElement) Then
            Rows.UsingRemove(lElement)
        End If
        If Columns.UsingContains(lElement) Then
            Columns.UsingRemove(lElement)
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>Synchronizes flat area with aggregated, rows and column areas.</summary>
''' <remarks>
''' A QDbStructure or diplay characteristics may either be part of <c>Rows.</c><i><c>Using</c></i> and/or <br></br>
''' <c>Columns.</c><i><c>Using</c></i>. <br></br>
''' <c>Aggregated</c> only contains general calculations, it does not contain <br></br>
''' Structures nor attributes.
''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Private mCellsNormal As QDbAreaCellNormal
    Private mCellsExternal As QDbAreaCellExternal
    Private mAreaElementAddBusy As Boolean = False
    ''' <summary>
    ''' Handles additions to the aggregated, rows and columns areas and keeps those three
    ''' exclusive. While mAreaElementAddBusy is set, further ElementAdd events from these areas
    ''' are ignored, including those raised by the removals and Flat additions below. One outer
    ''' addition therefore drives the whole synchronization.
    ''' </summary>
    Private Sub AreaElementAddHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs) _
    Handles mAggregated.ElementAdd, mRows.ElementAdd, mColumns.ElementAdd

        If Not mAreaElementAddBusy Then
            mAreaElementAddBusy = True

            Dim lElement As QDbElement = iEventArgs.Element
            Dim lArea As QDbArea = CType(iSender, QDbArea)
            Dim lUsing As QDbElement
            Dim lUsingChild As QDbElement

            ' Every other area in the sheet's Using except Flat gives up the element, so an
            ' element added to Columns leaves Rows or Aggregated. Flat is skipped because it
            ' mirrors row and column content rather than competing with it.
            For Each lUsing In [Using]()
                If TypeOf lUsing Is QDbArea Then
                    If (Not lUsing Is lArea) Then
                        ' A drill-down, characteristic, key figure, or calculated key figure can only exist in one area.
                        If (Not lUsing Is mFlat) Then
                            If lUsing.UsingContains(lElement) Then
                                lUsing.UsingRemove(lElement)
                            End If
                        End If
                    End If
                End If
            Next

            ' Only additions to rows or columns feed Flat. A drill-down placed in Aggregated
            ' is not copied to Flat.
            If QDgGlobal.AreaChecks.AreaIsRowsCols(lArea.AreaType) Then
                If TypeOf lElement Is QDbStructure Then
                    ' Add structure to flat.
                    StructureAdd(CType(lElement, QDbStructure), lArea.AreaType)
                    ' Only the first structure's members are mirrored into Flat. Placing the
                    ' second structure on an axis leaves Flat unchanged.
                    If lElement Is mFirstStructure Then
                        AddStructureMembers()
                    End If
                ElseIf TypeOf lElement Is QDbDrilldown Then
                    ' add drilldown to flat.
                    If (Not Flat.UsingContains(lElement)) Then
                        Flat.UsingAdd(lElement)
                        ' Synchronize flat area with content of filters (first sub-element).
                        AddHandler lElement.ElementAdd, AddressOf SubElementAddHandler
                        AddHandler lElement.ElementRemove, AddressOf SubElementRemoveHandler
                        ' Attributes already under the drill-down are copied now. Later ones
                        ' arrive through SubElementAddHandler.
                        For Each lUsingChild In lElement.Using
                            If TypeOf lUsingChild Is QDbAttribute Then
                                If Not Flat.UsingContains(lUsingChild) Then
                                    Flat.UsingAdd(lUsingChild)
                                End If
                            End If
                        Next
                    End If
                End If
            End If

            mAreaElementAddBusy = False
        End If

    End Sub

#Region "** FirstSecondStructure **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Adds existing members of Structure to Flat area.</summary>
    '''-------------------------------------------------------------------------------------------
    Private Sub AddStructureMembers()

        ' Copies every member of the first structure into Flat with no Contains check, and
        ' does nothing when there is no first structure. The second structure's members are
        ' never copied.
        Dim lElement As QDbElement

        If Not mFirstStructure Is Nothing Then
            For Each lElement In mFirstStructure.Using
                mFlat.UsingAdd(lElement)
            Next
        End If

    End Sub
    ''' <summary>
    ''' A disposed structure is cleared through the property, so it also leaves Using and the
    ''' second structure moves up into the first slot.
    ''' </summary>
    Private Sub mFirstStructure_IsDisposing(ByVal iSender As IQDCollectionEntry, _
    ByVal iEventArgs As QDaDisposeEventArgs) _
    Handles mFirstStructure.IsDisposing
        FirstStructure = Nothing
    End Sub
    ''' <summary>
    ''' Clearing the second slot removes the structure from Using and leaves the first slot as
    ''' it is.
    ''' </summary>
    Private Sub mSecondStructure_IsDisposing(ByVal iSender As IQDCollectionEntry, _
    ByVal iEventArgs As QDaDisposeEventArgs) _
    Handles mSecondStructure.IsDisposing
        SecondStructure = Nothing
    End Sub
#End Region

    '''-------------------------------------------------------------------------------------------
''' <summary>Checks whether element already exists within sheet. <br></br>
''' If the sheet does not contain element, it is added.<br></br>
''' <br></br>
''' When a filter is added 'filter<c>.Using</c>' are added to the flat area of the sheet as well.
''' </summary>
''' <param name="iSender"></param>
''' <param name="iEventArgs"></param>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Private mSubElementAddBusy As Boolean = False
    ''' <summary>
    ''' Runs for additions to the first structure and, through AddHandler, for additions to
    ''' drill-downs in Flat. The busy flag stops the Flat additions below from coming back here
    ''' through FlatElementAddHandler.
    ''' </summary>
    Private Sub SubElementAddHandler(ByVal iSender As QDbElement, _
    ByVal iEventArgs As QDaElementEventArgs) _
    Handles mFirstStructure.ElementAdd

        If Not mSubElementAddBusy Then
            mSubElementAddBusy = True

            Dim lElement As QDbElement = iEventArgs.Element

            Select Case True

                Case TypeOf lElement Is QDbAttribute
                    If Not Flat.UsingContains(lElement) Then
                        Flat.UsingAdd(lElement)
                    End If

                Case TypeOf lElement Is IQDStructureMember
                    If (Not Flat.UsingContains(lElement)) Then
                        mFlat.UsingAdd(lElement)
                    End If

            End Select
            mSubElementAddBusy = False
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>When a sub-element (filter) is removed from element within a group ...
''' ... (sheet), it is removed from the group (sheet) as well.</summary>
''' <param name="iSender">Object that emits event.</param>
''' <param name="iEventArgs">Event arguments, sub-element that is removed.</param>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Private mSubElementRemoveBusy As Boolean = False
    ''' <summary>
    ''' Runs for removals from rows, columns and the first structure, and for drill-downs
    ''' subscribed in AreaElementAddHandler. Select Case True takes the first matching type
    ''' test, so an element matching several cases is handled only by the earliest one.
    ''' </summary>
    Private Sub SubElementRemoveHandler(ByVal iSender As QDbElement, _
    ByVal iEventArgs As QDaElementEventArgs) _
    Handles mRows.ElementRemove, mColumns.ElementRemove, mFirstStructure.ElementRemove

        If Not mSubElementRemoveBusy Then
            mSubElementRemoveBusy = True

            Dim lElement As QDbElement = iEventArgs.Element
            Dim lUsingChild As QDbElement

            Select Case True

                Case TypeOf lElement Is QDbDrilldown
                    ' Drill-down.
                    If (Not Rows.UsingContains(lElement)) AndAlso _
                    (Not Columns.UsingContains(lElement)) Then
                        Flat.UsingRemove(lElement)
                        ' Desynchronize flat area with content of filters (first sub-element).
                        RemoveHandler lElement.ElementAdd, AddressOf SubElementAddHandler
                        RemoveHandler lElement.ElementRemove, AddressOf SubElementRemoveHandler
                        For Each lUsingChild In lElement.Using
                            If TypeOf lUsingChild Is QDbAttribute Then
                                Flat.UsingRemove(lUsingChild)
                            End If
                        Next
                    End If

                Case TypeOf lElement Is IQDStructureMember
                    ' Key figure, characteristic, calculated key figure.
                    If (Not mFirstStructure.UsingContains(lElement)) Then
                        ' It can only be part of Flat if it is not contained by first ...
                        ' ... structure.
                        Flat.UsingRemove(lElement)
                    End If

                Case TypeOf lElement Is QDbAttribute
                    ' Calculate attributes.
                    Dim lAttr As QDbAttribute = CType(lElement, QDbAttribute)
                    Flat.UsingRemove(lElement)

                Case TypeOf lElement Is QDbStructure
                    ' Structure.
                    For Each lElement In lElement.Using
                        Flat.UsingRemove(lElement)
                    Next

            End Select
            mSubElementRemoveBusy = False
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>Synchronizes rows, first structure and drill-downs with elements added to the flat area.</summary>
''' <param name="iSender"></param>
''' <param name="iEventArgs"></param>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Private mFlatElementAddBusy As Boolean = False
    ''' <summary>
    ''' Mirrors additions made directly to Flat back into the element that owns them. Skipped
    ''' while Initializing is set.
    ''' </summary>
    Private Sub FlatElementAddHandler(ByVal iSender As QDbElement, _
    ByVal iEventArgs As QDaElementEventArgs) _
    Handles mFlat.ElementAdd

        If Not mFlatElementAddBusy AndAlso Not Initializing Then
            mFlatElementAddBusy = True

            Dim lElement As QDbElement = iEventArgs.Element
            Dim lAttribute As QDbAttribute

            Select Case True

                Case TypeOf lElement Is QDbDrilldown
                    ' Drill-down.
                    If Not UsingContains(lElement) Then
                        Rows.UsingAdd(lElement)
                    End If

                Case TypeOf lElement Is IQDStructureMember
                    ' Structure, key figure, calculated key figure.
                    If mFirstStructure IsNot Nothing Then
                        If Not mFirstStructure.UsingContains(lElement) Then
                            mFirstStructure.UsingAdd(lElement)
                        End If
                    End If

                Case TypeOf lElement Is QDbAttribute
                    ' Display attributes, calculated attributes.
                    lAttribute = CType(lElement, QDbAttribute)
                    ' The attribute is attached to the drill-down of its display
                    ' characteristic. If the sheet has no such drill-down, it stays only in
                    ' Flat.
                    lElement = FindDrilldown(lAttribute.DisplayCharacteristic)
                    If (lElement IsNot Nothing) Then
                        If Not lElement.UsingContains(lAttribute) Then
                            lElement.UsingAdd(lAttribute)
                        End If
                    End If

            End Select
            mFlatElementAddBusy = False
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>Checks whether sheet contains elements other than <c>QDbSheet</c>.</summary>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Enter Return value.
            Dim lIsInitial As Boolean = True
            ' Only areas decide the result; structures and other non-area entries leave the
            ' flag as it was. The loop stops at the first non-initial area, so the sheet is
            ' initial only when every area is, and a sheet with no areas is initial.
            Dim lElement As QDbElement

            For Each lElement In [Using]()
                Select Case True
                    Case TypeOf lElement Is QDbArea
                        lIsInitial = lElement.IsInitial
                End Select
                If (Not lIsInitial) Then
                    Exit For
            End If
            Next lElement

            Return lIsInitial

        End Get

    End Property

''' <summary>A sheet is private in pre-Apollo.</summary>
    '''-------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property IsPrivate() As Boolean
        Get
            ' A sheet counts as private exactly when QDgCapabilities.IsPreApollo is set.
            Return QDgCapabilities.IsPreApollo
        End Get
    End Property
#Region "** Areas **"
    '''-------------------------------------------------------------------------------------------
''' <summary>Returns <c>mAggregated</c>.</summary>
''' <remarks><c>mAggregated</c> contains elements that are neither rows, nor ...
''' ... columns, key figures, characteristics or calculated key figures.</remarks>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Aggregated() As QDbAreaAggregated
        Get
            Return mAggregated
        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Gets <c>mRows</c>.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Rows() As QDbAreaRowsCols
        Get
            Return mRows
        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Returns <c>mColumns</c>.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Columns() As QDbAreaRowsCols
        Get
            Return mColumns
        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Returns <c>mFlat</c>.</summary>
''' <remarks><c>Flat</c> area contains elements of <c>Rows</c>, <c>Columns</c> and <c>Filters</c> areas.</remarks>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Flat() As QDbArea
        Get
            Return mFlat
        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Gets <c>mCellsNormal</c>.</summary>
''' <remarks>With the new apollo-filter concept in which filters can be 'open' or 'closed'
''' the close-filter concept can hold again, even though we are not using cell filters
'''  anymore. This means that it is allowed to enter normal cells again.</remarks>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Cells() As QDbAreaCell
        Get
            Return mCellsNormal
        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Gets <c>mCellsExternal</c>.</summary>
''' <remarks>With the new apollo-filter concept in which filters can be 'open' or 'closed'
''' the close-filter concept can hold again, even though we are not using cell filters
''' anymore. This means that it is allowed to enter normal cells again.</remarks>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property CellsExternal() As QDbAreaCellExternal
        Get
            Return mCellsExternal
        End Get
    End Property

#End Region

#Region "** FirstSecondStructure **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets number of structures that exist in sheet.</summary>
    ''' <value>Number of structures.</value>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property StructureCount() As Integer
        Get
            ' The count comes from the two fields, not from Using. A first of Nothing means 0
            ' even if a second is set, so the second slot only counts while a first exists.
            ' The setters keep this true by promoting the second when the first is cleared.
            If mFirstStructure Is Nothing Then
                ' No structure.
                mStructureCount = 0
            Else
                If mSecondStructure Is Nothing Then
                    ' One structure.
                    mStructureCount = 1
                Else
                    ' Two structures.
                    mStructureCount = 2
                End If
            End If

            Return mStructureCount

        End Get

    End Property

''' <summary>Gets or sets first structure of sheet.</summary>
''' <value><c>QDbStructure</c>. Structure that is assigned to sheet.
''' <para><c>Nothing</c> if no structure is assigned to sheet.</para></value>
''' <remarks>Pre-Apollo <c>FirstStructure</c> must be set before elements are <br></br>
''' added to rows or columns. With Apollo <c>Filter</c> object it may <br></br>
''' be set at any time.
''' <p>
''' When removing the first structure of a sheet, second structure automatically becomes first structure.
''' </p></remarks>
    '''-------------------------------------------------------------------------------------------
    Private mFirstStructureBusy As Boolean = False
    ''' <summary>
    ''' Setting Nothing removes the current first structure from Using and promotes the second,
    ''' if any, into the first slot, so StructureCount drops from 2 to 1 or from 1 to 0. The
    ''' busy flag turns the nested FirstStructure = Nothing issued by UsingRemove into a no-op,
    ''' so this setter alone decides the promotion.
    ''' </summary>
    Public Property FirstStructure() As QDbStructure
        Get

            Return mFirstStructure

        End Get
        Set(ByVal Value As QDbStructure)

            '   *** QDbElement ***
            If Not mFirstStructureBusy Then
                mFirstStructureBusy = True
                ' First-Structure is set or removed here.
                If Value Is Nothing Then
                    If Not mFirstStructure Is Nothing Then
                        UsingRemove(mFirstStructure)
                    End If
                    If (Me.StructureCount = 2) Then
                        mFirstStructure = mSecondStructure
                        mSecondStructure = Nothing
                    Else
                        mFirstStructure = Nothing
                    End If
                Else
                    ' Use host.UsingAdd() to avoid DOUBLE NOTIFICATION.
                    UsingAdd(Value)
                    ' Setting the current second structure as first swaps the slots. With
                    ' first A and second B, FirstStructure = B leaves first B and second A.
                    ' For any other Value the previous first is only dropped from the field
                    ' and stays in Using unless the caller removes it, as
                    ' ExchangeElementDetail does.
                    If ((Me.StructureCount() = 2) AndAlso _
                    (mSecondStructure Is Value)) Then
                        ' Structure is already contained in mUsing as mSecondStructure.
                        mSecondStructure = mFirstStructure
                        ' mFirstStructure is added-removed when mFirstStructure is replaced.
                    End If
                    mFirstStructure = Value
                End If
                mStructureCount = Me.StructureCount
                mFirstStructureBusy = False
            End If

        End Set

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Avoid that a structure be added with UsingAdd().</summary>
    ''' <param name="iElement">Element.</param>
    ''' <remarks>Calls sheet's function UsingAdd() when adding <c>iElement</c> to sheet.</remarks>
    '''-------------------------------------------------------------------------------------------
    Private mUsingAddBusy As Boolean = False
    ''' <summary>
    ''' Structures added here are passed to StructureAdd with Column as the default axis. While
    ''' mUsingAddBusy is set, nested UsingAdd calls return without adding anything, such as the
    ''' one the FirstStructure setter makes when StructureAdd fills a slot.
    ''' </summary>
    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)

        Dim lDoEvents As Boolean = False
        If Not mUsingAddBusy Then
            mUsingAddBusy = True
            If [Using].Contains(iElement) = False Then
                lDoEvents = True
            End If
            ' You may only add structures once to a sheet.
            If (TypeOf iElement Is QDbStructure) Then
                Dim lElement As QDbStructure = CType(iElement, QDbStructure)
                StructureAdd(lElement, QDeAreaType.Column)
            End If
            MyBase.UsingAdd(iElement)
            mUsingAddBusy = False
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Checks whether element is structure and if this is the case it sets structure to '<c>Nothing</c>'.</summary>
    ''' <param name="iElement">Element.</param>
    ''' <remarks>Calls sheet's function UsingRemove() when removing <c>iElement</c> from sheet.</remarks>
    '''-------------------------------------------------------------------------------------------
    Private mUsingRemoveBusy As Boolean = False
    ''' <summary>
    ''' The base removal runs first, then the structure's slot is cleared. The slot setters call
    ''' UsingRemove again, and mUsingRemoveBusy makes that nested call return at once, so the
    ''' element is removed only once.
    ''' </summary>
    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)

        If Not mUsingRemoveBusy Then
            mUsingRemoveBusy = True
            MyBase.UsingRemove(iElement)
            If (TypeOf iElement Is QDbStructure) Then
                ' Clearing the first slot promotes the second and empties the second slot, so
                ' the next check no longer matches and the promoted structure stays.
                If FirstStructure Is iElement Then
                    FirstStructure = Nothing
                End If
                If SecondStructure Is iElement Then
                    SecondStructure = Nothing
                End If
                Dim lElement As QDbStructure = CType(iElement, QDbStructure)
            End If
            mUsingRemoveBusy = False
        End If

    End Sub

''' <summary>Gets or sets second structure of sheet.</summary>
''' <value><c>QDbStructure</c>. Structure that is assigned to sheet.
''' <para><c>Nothing</c> if no structure is assigned to sheet.</para></value>
''' <remarks>Pre-Apollo <c>SecondStructure</c> must be set before elements are <br></br>
''' added to rows or columns. With Apollo <c>Filter</c> object it may <br></br>
''' be set at any time.</remarks>
    '''-------------------------------------------------------------------------------------------
    Private mSecondStructureBusy As Boolean = False
    Public Property SecondStructure() As QDbStructure
        Get

            Return mSecondStructure

        End Get
        Set(ByVal Value As QDbStructure)

            If Not mSecondStructureBusy Then
                mSecondStructureBusy = True
                '   *** QDbElement ***
                ' SecondStructure is set or removed here.
                If (Value Is Nothing) Then
                    ' Unlike FirstStructure, this setter never swaps: Value is stored as
                    ' given. Nothing removes the current second from Using.
                    UsingRemove(mSecondStructure)
                Else
                    ' Use host.UsingAdd() to avoid DOUBLE NOTIFICATION.
                    UsingAdd(Value)
                End If
                mSecondStructure = Value
                mStructureCount = Me.StructureCount
                mSecondStructureBusy = False
            End If

        End Set

    End Property
    ''' <summary>Gets <c>QDbStructure</c>. In the row area. <br></br>
    ''' If sheet contains no structures, <c>Nothing</c>. </summary>
    Public ReadOnly Property StructureRow() As QDbStructure
        Get

            '   *** QDbElement  ***
            Dim lv_Structure As QDbStructure

            ' A second structure already on the row axis wins; otherwise the first is tried.
            ' If that one is not on rows either, the structure opposite the keyfigure
            ' structure is chosen, or the second when there is no keyfigure structure.
            ' Example: with one structure on columns the result is Nothing, and with two
            ' structures on neither axis the non-keyfigure one becomes the row structure.
            lv_Structure = SecondStructure
            If (lv_Structure Is Nothing) OrElse (lv_Structure.AreaType <> QDeAreaType.Row) Then
                lv_Structure = FirstStructure
            End If
            If (lv_Structure IsNot Nothing) AndAlso (lv_Structure.AreaType <> QDeAreaType.Row) Then
                lv_Structure = StructureKeyfigure
                If (lv_Structure Is Nothing) Then
                    lv_Structure = SecondStructure
                Else
                    lv_Structure = OtherStructure(lv_Structure)
                End If
            End If
            Return lv_Structure

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets <c>QDbStructure</c>. In the column area. <br></br>
    ''' If sheet contains no structures, <c>Nothing</c>. </summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property StructureColumn() As QDbStructure
        Get

            Dim lv_Structure As QDbStructure

            ' The first structure wins if it is on the column axis, then the second. If
            ' neither is, the keyfigure structure is used, or the first when there is none.
            ' With two structures on neither axis, the keyfigure one goes to columns and the
            ' other to rows, matching StructureRow. A single structure on rows or on no axis
            ' gives Nothing.
            lv_Structure = FirstStructure
            If (lv_Structure IsNot Nothing) AndAlso (lv_Structure.AreaType <> QDeAreaType.Column) Then
                lv_Structure = SecondStructure
            End If
            If (lv_Structure IsNot Nothing) AndAlso (lv_Structure.AreaType <> QDeAreaType.Column) Then
                lv_Structure = StructureKeyfigure
                If (lv_Structure Is Nothing) Then
                    lv_Structure = FirstStructure
                End If

            End If

            Return lv_Structure

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets keyfigure structure. In the row or column area. <br></br>
    ''' If sheet containy no keyfigure structure, <c>Nothing</c>. </summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property StructureKeyfigure() As QDbStructure
        Get

            ' The first structure is checked first, so if both are keyfigure structures the
            ' first is returned.
            Dim lResult As QDbStructure = Nothing

            ' Only keyfigure structures can exist once.
            If (mFirstStructure IsNot Nothing) AndAlso (FirstStructure.IsKeyfigure) Then
                lResult = FirstStructure
            ElseIf (mSecondStructure IsNot Nothing) AndAlso (SecondStructure.IsKeyfigure) Then
                lResult = SecondStructure
            End If

            Return lResult

        End Get

    End Property
    Private mStructures As QDcElement
    Public ReadOnly Property Structures() As QDcElement
        Get
            ' The same collection is cleared and refilled on every read, so a collection
            ' obtained earlier changes when Structures is read again. The order is first, then
            ' second.
            mStructures.Clear()

            If (Not mFirstStructure Is Nothing) Then
                mStructures.Add(mFirstStructure, False)
            End If
            If (Not mSecondStructure Is Nothing) Then
                mStructures.Add(mSecondStructure, False)
            End If
            mStructureCount = mStructures.Count
            Return mStructures

        End Get

    End Property

''' <summary>In Apollo there are two structures, one for rows, the other one ...
''' ... for columns. The number structures determines the appropriate second structure.</summary>
''' <param name="iStructure">First structure.</param>
''' <returns><c>QDbStructure</c>. Second structure.
''' <para><c>Nothing</c>. </para></returns>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Public Function OtherStructure(ByVal iStructure As QDbStructure) As QDbStructure

        ' In Apollo the sheet contains two structures. They are exclusive.
        ' This function determines second structure. 
        If (StructureCount < 2) Then
            ' Return value.
            Return Nothing
        End If
        ' Reached only with two structures. Any argument that is not the first structure
        ' yields the first, including Nothing or a structure of another sheet.
        If iStructure Is FirstStructure Then
            ' Return value.
            Return SecondStructure
        End If
        ' Return value.
        Return FirstStructure

    End Function
#End Region

#Region "** Cell **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets whether sheet has cells, normal or external. <br></br>
    ''' Opposite - has no cells, normal or external.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property HasCells() As Boolean
        Get

            If ((Me.HasCellsNormal = False) AndAlso (Me.HasCellsExternal = False)) Then
                ' Return value.
                Return False
            End If

            ' Return value.
            Return True

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets whether sheet has normal cells. <br></br>
    ''' Opposite - has no normal cells.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property HasCellsNormal() As Boolean
        Get

            ' Return value.
            Return (Cells.Using.Count > 0)

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets whether sheet has external cells.<br></br>
    ''' Opposite - has no external cells.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property HasCellsExternal() As Boolean
        Get

            ' Return value.
            Return (CellsExternal.Using.Count > 0)

        End Get

    End Property

#End Region

#Region "** Characteristic **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets characteristics of rows.</summary>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property CharacteristicsRow() As QDcCharacteristic
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Rows.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(CType(lv_Element, QDbDrilldown).Characteristic)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get

    End Property

''' <summary>Gets characteristics of columns.</summary>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property CharacteristicsColumn() As QDcCharacteristic
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Columns.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(CType(lv_Element, QDbDrilldown).Characteristic)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get

    End Property

''' <summary>Gets characteristics of aggregated.</summary>
''' <remarks>Not allowed until further notice.</remarks>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property CharacteristicsAggregated() As QDcCharacteristic
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Aggregated.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(CType(lv_Element, QDbDrilldown).Characteristic)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get

    End Property

''' <summary>Gets characteristics of sheet.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get

            ' Enter Return value.
            Dim cResult As QDcCharacteristic = Me.CharacteristicsRow
            ' Row characteristics come first, then columns, then aggregated. Each read builds
            ' new collections.
            cResult.AddRange(Me.CharacteristicsColumn, False)
            cResult.AddRange(Me.CharacteristicsAggregated, False)

            ' Return value.
            Return cResult

        End Get

    End Property

#End Region

#Region "** Drilldown **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets drill-downs of rows.</summary>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property DrilldownsRow() As QDcElement
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcElement(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Rows.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(lv_Element, False)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get
    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets drill-downs of columns.</summary>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property DrilldownsColumn() As QDcElement
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcElement(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Columns.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(lv_Element, False)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets drill-downs of aggregated.</summary>
    '''-------------------------------------------------------------------------------------------
    Private ReadOnly Property DrilldownsAggregated() As QDcElement
        Get

            '   *** QDbElement ***
            Dim lv_Element As QDbElement = Nothing

            ' Enter Return value.
            Dim cResult As New QDcElement(QDgGlobal.DisplayClassAndMethod())

            For Each lv_Element In Aggregated.Using
                If TypeOf lv_Element Is QDbDrilldown Then
                    cResult.Add(lv_Element, False)
                End If
            Next lv_Element

            ' Return value.
            Return cResult

        End Get

    End Property

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets drill downs of sheet.</summary>
    '''-------------------------------------------------------------------------------------------
    Public ReadOnly Property Drilldowns() As QDcElement
        Get

            '   *** QDcElement ***

            ' Enter Return value.
            Dim cResult As QDcElement = Me.DrilldownsRow
            ' The order is rows, columns, aggregated, and FindDrilldown returns the first
            ' match in this order.
            cResult.AddRange(Me.DrilldownsColumn)
            cResult.AddRange(Me.DrilldownsAggregated)
            Return cResult

        End Get

    End Property

#End Region

#Region "** XML **"

#Region "** FromTable() **"
    '-----------------------------------------------------------------------------------------------
''' <summary>Calls <c>QDbQuery.FromTable()</c>.</summary>
''' <param name="isEltPrio">Used in FromTable.</param>
''' <param name="iElements">Collection of elements of new simulation and old activity.</param>
''' <remarks>In new simulation and old activity the element prio contains the sheet uid.
''' ... Use QDbSheet.UsingAdd() when adding non-initial group to sheet. Otherwise condition ...
''' ... in QDbSheet.UsingAdd(), that checks whether iElement is of type QDbStructure or ...
''' ... QDbAttribute, fails. </remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Overrides Sub FromTable(ByVal isEltPrio As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTPRIO, _
    ByVal iElements As QDcElement)

        ' *** QDbQuery ***

        Dim lQuery As QDbQuery = Nothing
        ' The sheet must sit under a query, which handles the priority record entirely.
        lQuery = CType(Parent(QDeElementType.Query), QDbQuery)
        lQuery.FromTable(isEltPrio, iElements)

    End Sub

    '-----------------------------------------------------------------------------------------------
''' <summary>Assigns element attributes received from table <c>VIEWELMENT</c> of <br></br>
''' RFC <c>BAPI_RSZ_X_GET_QUERY_DEF_PUB</c> <br></br>
''' to query element.</summary>
''' <param name="isEltXRef"></param>
''' <param name="iElements"></param>
''' <remarks>Rule in cell transport is applied in flat table: ...
''' ... The number of records in table VIEWELMENT (sub-element object ...
''' ... points to object in record prio-ltarget) may be zero even though ...
''' ... the number of records in the corresponding flat element table ...
''' ... ('flat-cell', see ToTable()) does not.</remarks>
    '-----------------------------------------------------------------------------------------------
    Friend Overrides Sub FromTable(ByVal isEltXRef As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTXREF, _
    ByVal iElements As QDcElement)

        '   *** QDbElement ***
        Dim lv_Element As QDbElement = iElements.Item(isEltXRef.TELTUID)

        '   *** QDeAreaType ***
        Dim lv_AreaType As QDeAreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
     
        ' LAYTP decides which area reads the record. Flat and Attribute records need no area
        ' call here, because their Flat membership comes from FLAT_POSN below.
        Select Case (lv_AreaType)

            Case QDeAreaType.Aggregated
                mAggregated.FromTable(isEltXRef, iElements)

            Case QDeAreaType.Row
                ' Rows
                mRows.FromTable(isEltXRef, iElements)

                ' Columns
            Case QDeAreaType.Column
                mColumns.FromTable(isEltXRef, iElements)

                ' Flat
            Case QDeAreaType.Flat, QDeAreaType.Attribute

            ' A cell record is offered to both cell areas.
            Case QDeAreaType.CellNormal
                mCellsNormal.FromTable(isEltXRef, iElements)
                mCellsExternal.FromTable(isEltXRef, iElements)

            Case Else
                ' Structure members with an unrecognized layout type are skipped silently.
                ' Anything else is logged as a possible deserialization error and passed to
                ' the base group.
                If (TypeOf lv_Element Is IQDStructureMember) Then
                    Exit Select
                End If

                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & _
                "- possible deserialization error in Sheet!", "")

                MyBase.FromTable(isEltXRef, iElements)

        End Select
        
        ' A structure record fills the first free slot, and one already in a slot is left
        ' where it is. With both slots taken, a further structure replaces the second.
        If TypeOf lv_Element Is QDbStructure Then
            If lv_Element IsNot Me.FirstStructure AndAlso lv_Element IsNot Me.SecondStructure Then
                If Me.FirstStructure Is Nothing Then
                    Me.FirstStructure = CType(lv_Element, QDbStructure)
                Else
                    Me.SecondStructure = CType(lv_Element, QDbStructure)
                End If
            End If
        End If

        Dim lPosition As Integer
        lPosition = QDgEnum.ToInteger(isEltXRef.FLAT_POSN)

        ' FLAT_POSN above zero marks the element as part of Flat, and only elements passing
        ' IsAllowedInFlat are added. FromTableFlatPosn applies the position itself.
        If ((lPosition > 0) AndAlso _
        (QDgGlobal.TypeChecks.IsAllowedInFlat(lv_Element))) Then
            mFlat.UsingAdd(lv_Element)
        End If

    End Sub

    '''-------------------------------------------------------------------------------------------
''' <summary>Assigns element attributes received from table <c>VIEWELMENT</c> of <br></br>
''' RFC <c>BAPI_RSZ_X_GET_QUERY_DEF_PUB</c> <br></br>
''' to query element.</summary>
    '''-------------------------------------------------------------------------------------------
    Friend Overrides Sub FromTablePosn(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        ' Only the exact codes COL and ROW are positioned by an axis. Any other code is
        ' positioned by the base group.
        If (isEltXRef.LAYTP = "COL") Then
            Me.Columns.FromTablePosn(isEltXRef, iElements)
        ElseIf (isEltXRef.LAYTP = "ROW") Then
            Me.Rows.FromTablePosn(isEltXRef, iElements)
        Else
            MyBase.FromTablePosn(isEltXRef, iElements)
        End If

    End Sub
   
''' <summary>Adds drill-down or display characteristic to <c>Flat</c> area.</summary>
    '''-------------------------------------------------------------------------------------------
    Friend Overrides Sub FromTableFlatPosn(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)

        Dim lPosition As Integer
        Dim lElement As QDbElement = Nothing

        ' FLAT_POSN is one-based and Flat indexes are zero-based, so FLAT_POSN 3 puts the
        ' element at index 2. A value of zero or below leaves the order untouched.
        lPosition = CInt(isEltXRef.FLAT_POSN)
        If lPosition > 0 Then
            QDbElement.ElementLookup(isEltXRef.TELTUID, lElement, iElements)
            Me.Flat.UsingIndexOf(lElement) = Math.Max(0, lPosition - 1)
        End If

    End Sub
   
''' <summary>Assigns element attributes received from table <c>VIEWELMENTPROPS</c> of <br></br>
''' RFC <c>BAPI_RSZ_X_GET_QUERY_DEF_PUB</c> <br></br>
''' to query element.</summary>
''' <remarks>Table doesn't exist in Apollo. 
''' ... Must be moved to QDbSheet!</remarks>		
    '''-------------------------------------------------------------------------------------------
    Protected Overrides Sub FromTable(ByVal isEltProp As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTPROP, ByVal iElements As QDcElement)

        ' *** QDbGroup.FromTable() ***

        MyBase.FromTable(isEltProp, iElements)

        '** Linkage between structure and sheet **'
        '   *** QDbStructure ***
        If isEltProp.HIENM <> "" Then
            ' The first structure is restored from HIENM, the field ToTable(RSZ_X_ELTPROP)
            ' writes. CType throws InvalidCastException if the resolved value is not a
            ' QDbStructure.
            FirstStructure = CType(QDgGlobal.CreateValue(isEltProp.HIENMFLAG, isEltProp.HIENM, iElements), QDbStructure)
        End If

        ' Structure elements are removed to flat area. They must be added again by call ...
        ' ... of AddStructureMembers().
        Me.AddStructureMembers()

    End Sub
    
''' <param name="iElement">Insertion argument.</param>
''' <param name="iElements">Collection of elements.</param>
    '''-------------------------------------------------------------------------------------------
    Public Overloads Sub FromTable(ByVal iElement As QDbElement, ByVal iElements As QDcElement)

        ' iElement must implement IQDCell or the cast throws. External cells go to
        ' CellsExternal, and every other cell type goes to Cells.
        Dim lCell As IQDCell = CType(iElement, IQDCell)
        If (lCell.CellType = QDeCellType.External) Then
            mCellsExternal.UsingAdd(iElement)
        Else
            mCellsNormal.UsingAdd(iElement)
        End If

    End Sub
#End Region

#Region "** ToTable() **"
    '-----------------------------------------------------------------------------------------------
''' <summary>Returns <c>False</c>. Sieht <c>QDbSheet</c> can be written ...
''' ... as <c>RSR_X_ELTPRIO</c> element.</summary>
''' <param name="isEltDir">DirectorsTable.</param> 
''' <param name="iToTableInfo">Information when writing data to Table.</param>
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Function ToTable(ByVal isEltDir As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTDIR, _
    ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' *** QDbGroup ***
        If (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            ' Outside IsApolloBeta and copy mode the sheet writes no directory record and
            ' reports False.
            Return MyBase.ToTable(isEltDir, iToTableInfo)
        End If

        Return False

    End Function

    '-----------------------------------------------------------------------------------------------
''' <summary>Returns <c>False</c>. Pre-Apollo <c>QDbSheet</c> can not be written ...
''' ... as <c>RSR_X_ELTPRIO</c> element.</summary>
''' <param name="itEltXRef">IsEldir ToTable.</param> 
''' <param name="iToTableInfo">Information when writing data to table.</param>
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Function ToTable(ByVal itEltXRef As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTXREFTable, _
    ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' *** QDbGroup ***
        If (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then
            Return MyBase.ToTable(itEltXRef, iToTableInfo)
        End If

        Return False

    End Function

    '-----------------------------------------------------------------------------------------------
''' <summary>Adds subselements of sheet to <paramref name="itEltXRef" />.</summary>
''' <param name="iSource">Object to be added to itEltXRef.</param> 
''' <param name="cPosition">Sequence in element table VIEWELMENT.</param>
''' <param name="itEltXRef">Element.</param> 
''' <param name="iToTableInfo">Information when writing data to table.</param>
''' <returns>Returns <c>True</c>.</returns>
    '-----------------------------------------------------------------------------------------------
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
    ByRef cPosition As Integer, _
    ByVal itEltXRef As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTXREFTable, _
    ByVal iToTableInfo As QDbCopyInfo) As Boolean

        '   *** QDbElement ***
        Dim lv_Element As QDbElement = Nothing

        ' In IsApolloBeta or copy mode the base writes the sub-elements. Otherwise aggregated,
        ' rows and columns write their own records with the sheet as source and position 0.
        ' Every other Using entry goes through the five-argument overload, which drops
        ' structures, and drops Flat when a second structure exists.
        If (QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode) Then

            MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)

        Else
            For Each lv_Element In [Using]()

                If (lv_Element Is mAggregated) _
                Or (lv_Element Is mRows) Or (lv_Element Is mColumns) Then
                    lv_Element.ToTable(Me, 0, itEltXRef, iToTableInfo)

                Else
                    MyBase.ToTable(iSource, lv_Element, cPosition, itEltXRef, iToTableInfo)
                End If

            Next

        End If

        Return True

    End Function

    '-----------------------------------------------------------------------------------------------
''' <summary>Writes an <c>QDbSheet</c> object to table <c>VIEWELEMENT</c> of <br></br>
''' RFC <c>BAPI_RSZ_X_GET_QUERY_DEF_PUB</c> <br></br>
''' Sub-elements <c>Aggregated</c>, <c>Row</c> and <c>Column</c> areas <br></br>
''' must not be written as elements.</summary>
    '-----------------------------------------------------------------------------------------------
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
    ByVal isEltXRef As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTXREF, _
    ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' *** QDbGroup ***
        If QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode Then
            ' Outside IsApolloBeta and copy mode the function ends without a value and returns
            ' False.
            Return MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
        End If

    End Function

''' <summary>Sheets are not written as records in RSR_X_XREF table. Apollo <br></br>
''' Sheet is written as record in RSR_X_XREF table.</summary>
    '''-------------------------------------------------------------------------------------------
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
    ByVal iTarget As QDbElement, _
    ByRef cPosition As Integer, _
    ByVal itEltXRef As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTXREFTable, _
    ByVal iToTableInfo As QDbCopyInfo) As Boolean

        Dim lToTable As Boolean = True
        ' Structures are never written as cross-reference records here. Flat is written only
        ' while the sheet has at most one structure.
        If TypeOf iTarget Is QDbStructure Then
            lToTable = False
        ElseIf TypeOf iTarget Is QDbAreaFlat Then
            If SecondStructure IsNot Nothing Then
                lToTable = False
            End If
        End If
        If lToTable Then
            MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
        End If

    End Function

    '-----------------------------------------------------------------------------------------------
''' <summary>Function does not write elements.</summary>
    '-----------------------------------------------------------------------------------------------
    Protected Overrides Function ToTable(ByVal isEltProp As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' *** QDbGroup ***
        If QDgCapabilities.IsApolloBeta OrElse iToTableInfo.IsCopyMode Then

            ' **** QDbGroup ***
            Dim lSuccess As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)

            ' *** QDbSheet ***
            isEltProp.HIENM = QDgGlobal.GetValue(Me.FirstStructure, iToTableInfo)
            ' Only the first structure is written to HIENM, and FromTable(RSZ_X_ELTPROP)
            ' restores FirstStructure from it.
            isEltProp.HIENMFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(Me.FirstStructure))

            Return lSuccess

        Else
            Return False
        End If

    End Function
#End Region
#End Region

#Region "** Copy order **"
    Public Overloads Function Copy(ByVal iCopyMode As QDeMode) As QDbSheet

        Dim lCopyMode As QDeMode = iCopyMode
        Dim cCopyInfo As QDbCopyInfo = Nothing
        ' No copy info is passed in, and the element returned by the overload is cast back to
        ' QDbSheet.
        Copy = CType(Me.Copy(lCopyMode, cCopyInfo), QDbSheet)

    End Function

    Protected Overrides Sub ExchangeElementDetail(ByVal iElementSource As QDbElement, ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo)

        Dim lElement As QDbStructure = Nothing
        If TypeOf iElementSource Is QDbStructure Then
            lElement = CType(iElementTarget, QDbStructure)
            ' The target takes over the slot before the source is removed. In the other order,
            ' removing the source would clear its slot and promote the second structure first,
            ' neither slot would then match the source, and the target would never be
            ' assigned.
            If FirstStructure Is iElementSource Then
                FirstStructure = lElement
            ElseIf SecondStructure Is iElementSource Then
                SecondStructure = lElement
            End If
            ' Listeners hear of the exchange while the source is still in Using.
            OnPrioExChanged(iCopyInfo)
            UsingRemove(iElementSource)
        Else
            MyBase.ExchangeElementDetail(iElementSource, iElementTarget, iCopyInfo)
        End If

    End Sub

    Public Event PrioExChanged( _
                ByVal iSender As QDbSheet, _
                ByVal iCopyInfo As QDbCopyInfo _
                )
    Protected Overridable Sub OnPrioExChanged(ByVal iCopyList As QDbCopyInfo)
        RaiseEvent PrioExChanged(Me, iCopyList)
    End Sub
#End Region

#Region "** Group **"
'''-------------------------------------------------------------------------------------------
''' <summary>Registers filter so that its filter state is synchronized with the sheet areas.</summary>
''' <param name="iFilter">Filter.</param>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Public Sub RegisterFilter(ByVal iFilter As QDbFilter)

        ' Each call adds another subscription, so registering the same filter twice makes
        ' every FilterState change run both handlers twice. UnregisterFilter undoes one
        ' registration per call.
        AddHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        AddHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler
        Me.RelatedGroups.Add(iFilter, False)

    End Sub

''' <param name="iFilter"></param>
''' <remarks></remarks>
    '''-------------------------------------------------------------------------------------------
    Public Sub UnregisterFilter(ByVal iFilter As QDbFilter)

        RemoveHandler iFilter.FilterState.ElementAdd, AddressOf ElementAddHandler
        RemoveHandler iFilter.FilterState.ElementRemove, AddressOf ElementRemoveHandler
        Me.RelatedGroups().Remove(iFilter)

    End Sub


    '''-------------------------------------------------------------------------------------------
''' <summary>Gets groups that depend on filter. To which filter belongs ...
''' ... may be determined by using ReferenceElement.</summary>
''' <value>Collection of related groups.
''' <example>Cells filter depends on rows and columns filters.</example>
    '''-------------------------------------------------------------------------------------------
    Private mRelatedGroups As QDcElement
    Public Overrides Function RelatedGroups() As QDcElement

        ' Returns the live collection that RegisterFilter and UnregisterFilter change.
        Return mRelatedGroups

    End Function
#End Region

#Region "** UsingIndexOf **"
    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets (set) zero-based index of filter in sheet. </summary>
    ''' <value>Type <c>Integer</c>. Index to be set.</value>
    ''' <returns>Index of element in sheet.</returns>
    ''' <param name="iElement">Element in group.</param>
    ''' <remarks>Supports flat or dispersed sheets. Identical to sy_index in ABAP. 
    ''' </remarks>
    '''-------------------------------------------------------------------------------------------
    Default Public Overrides Property UsingIndexOf(ByVal iElement As QDbElement) As Integer
        Get
            ' Rows are searched before columns, then aggregated; Flat and cells are not
            ' searched. An element in none of them gives 0, the same value as the first
            ' position, and setting its index does nothing.
            If Rows.UsingContains(iElement) Then
                Return mRows.UsingIndexOf(iElement)
            ElseIf Columns.UsingContains(iElement) Then
                Return mColumns.UsingIndexOf(iElement)
            ElseIf Aggregated.UsingContains(iElement) Then
                Return mAggregated.UsingIndexOf(iElement)
            End If

        End Get
        Set(ByVal Value As Integer)

            If Rows.UsingContains(iElement) Then
                mRows.UsingIndexOf(iElement) = Value

            ElseIf Columns.UsingContains(iElement) Then
                mColumns.UsingIndexOf(iElement) = Value
            ElseIf Aggregated.UsingContains(iElement) Then
                mAggregated.UsingIndexOf(iElement) = Value
            End If

        End Set

    End Property

    '''-------------------------------------------------------------------------------------------
''' <summary>Checks whether sheet rows, columns, aggregated area or ...
''' ... structure contains new element. </summary>
''' <param name="iElement">Searched element.</param>
''' <returns><c>True</c>. If sheet contains corresponding element.</returns>
''' <remarks>Supports flat or dispersed sheets.
''' <c>QDbGroup.UsingContains()</c> must call 
''' <c>QDbSheet.UsingContains()</c> when checking whether rows, columns area ...
''' ... or structure contain new element.</remarks>
    '''-------------------------------------------------------------------------------------------
    Public Overrides Function UsingContains(ByVal iElement As QDbElement) As Boolean

        ' While cloning the NORMAL_CELLS area sometimes CellAreas were cloned instead.
        ' They allowed to add only cell elements. However - if used as before the return
        ' value was always true, the cell area was added instead of the filter - which then
        ' suppressed all filters in the clone's cell area.
        If (iElement Is Nothing) Then
            ' Structures count as contained even when no axis holds them. Flat and the cell
            ' areas are not searched, so an element only in Flat counts as absent;
            ' ElementAddHandler and FlatElementAddHandler depend on this result.
            Return False
        End If


        ' Check for structure.
        If (iElement Is FirstStructure) Then
            Return True
        ElseIf (iElement Is SecondStructure) Then
            Return True
        End If

        ' Check rows or columns or aggregate area.
        If (Not Me.Aggregated.UsingContains(iElement)) Then
            If (Not Me.Columns.UsingContains(iElement)) Then
                If (Not Me.Rows.UsingContains(iElement)) Then
                    Return False
                End If
            End If
        End If

        Return True

    End Function

#End Region

#Region "**'''' Structure ''''**"
''' <summary>Creates a structure and adds it to the sheet.</summary>
''' <param name="iAreaType">Type of area. Row or column.</param>
''' <param name="iPosition">Position in the area.</param>
''' <returns>The structure <c>QDbStructure</c>.</returns>
''' <remarks>This was formerly created in Preferences as empty structure. 
''' Now that Preferences has a phantom structure this is not necessary anymore.
''' </remarks>
    Public Function StructureCreate(ByVal iAreaType As QDeAreaType, ByVal iPosition As Integer) As QDbStructure

        Dim lv_Area As QDbArea
        Dim lv_Structure As QDbStructure = Nothing

        ' Any area type other than Row places a new structure in columns. With two structures,
        ' only Row and Column return a structure.
        If iAreaType = QDeAreaType.Row Then
            lv_Area = Me.mRows
        Else
            lv_Area = Me.mColumns
        End If
        ' With a free slot, a new structure fills it before it is placed in the chosen area at
        ' iPosition. With both slots taken nothing is created, and the existing row or column
        ' structure is returned, which may be Nothing.
        If Me.StructureCount < 2 Then
            lv_Structure = New QDbStructure
            If Me.StructureCount = 0 Then
                FirstStructure = lv_Structure
            Else
                SecondStructure = lv_Structure
            End If
            lv_Area.UsingAdd(lv_Structure)
            ' iPosition is applied within the chosen area, after the structure has been added
            ' to it.
            lv_Area.UsingIndexOf(lv_Structure) = iPosition
        Else
            If iAreaType = QDeAreaType.Row Then
                lv_Structure = Me.StructureRow
            ElseIf iAreaType = QDeAreaType.Column Then
                lv_Structure = Me.StructureColumn
            End If
        End If

        Return lv_Structure

    End Function

''' <summary>Use <c>StructureAdd</c> to add structure to sheet and to the appropriate ...
''' ... area correspondingly.</summary>
''' <param name="iStructure">Object to be added.</param>
''' <param name="iAreaType">Area type that determines the sheet area that <paramref name="iStructure" /> ...
''' ... shall be added to.</param>
''' <remarks>You have to use <c>StructureAdd</c>, otherwise null reference exceptions will ...
''' ... be thrown!</remarks>
    Private mStructureAddBusy As Boolean = False
    ''' <summary>
    ''' mStructureAddBusy stops the area's ElementAdd from re-entering here through
    ''' AreaElementAddHandler.
    ''' </summary>
    Public Sub StructureAdd(ByVal iStructure As QDbStructure, ByVal iAreaType As QDeAreaType)

        If Not mStructureAddBusy Then
            mStructureAddBusy = True

            ' Whether structure is replaced [1: NO | 2: YES].
            Dim lReplace As Boolean

            ' Only a structure not yet in Using, with a slot free, is assigned and placed on
            ' an axis. A structure already in the sheet, or a third one, changes nothing here,
            ' not even its area.
            If (Not Me.Using.Contains(iStructure)) Then
                If Me.StructureCount = 0 Then
                    FirstStructure = iStructure
                    lReplace = True
                ElseIf Me.StructureCount = 1 Then
                    SecondStructure = iStructure
                    lReplace = True
                End If
            End If

            If lReplace Then
                Dim lArea As QDbAreaRowsCols
                ' An area type other than Row or Column fills the slot but places the
                ' structure in no area.
                If iAreaType = QDeAreaType.Row Then
                    lArea = Me.mRows
                    lArea.UsingAdd(iStructure)
                ElseIf iAreaType = QDeAreaType.Column Then
                    lArea = Me.mColumns
                    lArea.UsingAdd(iStructure)
                End If
            End If
            mStructureAddBusy = False
        End If

    End Sub

''' <summary>This function can only be called if the query has no cells.</summary>
''' <remarks>New structure may have <c>Visibility</c> values, <c>Dimension</c> settings, ...
''' ... <c>Characteristic</c> exclude and so on.</remarks>
''' <param name="iStructureOld">Structure to be replaced.</param>
''' <param name="iStructureNew">New structure</param>
''' <returns>Boolean flag.
''' <para><c>true</c> . If the structure could be replaced. </para>
''' <para><c>false</c> . Otherwise.  </para></returns>
Public Function StructureReplace(ByVal iStructureOld As QDbStructure, _
ByVal iStructureNew As QDbStructure) As Boolean

' The fields are written directly, bypassing the property setters, so no swap,
' promotion or UsingAdd takes place, and UsingReplace keeps the old structure's place
' in Using. An old structure in neither slot changes nothing and the function returns
' False.
If iStructureOld Is FirstStructure Then
UsingReplace(iStructureOld, iStructureNew)
mFirstStructure = iStructureNew
' The columns area is checked before rows, and the new structure goes wherever the
' old one was.
If Columns.Using.Contains(iStructureOld) Then
	'* Structure exists within column area, replace with iStructureNew *'
	Columns.UsingReplace(iStructureOld, iStructureNew)
ElseIf Rows.Using.Contains(iStructureOld) Then
	'* Otherwise exists in row area, replace row structure with iStructureNew *'
	Rows.UsingReplace(iStructureOld, iStructureNew)
End If

Return True

ElseIf iStructureOld Is SecondStructure Then
'* Apollo:  Replace structure in the target area and member *'
UsingReplace(iStructureOld, iStructureNew)
' As for the first slot, the setter is bypassed and the new structure keeps the
' old one's axis.
mSecondStructure = iStructureNew

' Keep structure in same area.
If Columns.Using.Contains(iStructureOld) Then
	'* Structure exists within column area, replace with iStructureNew *'
	Columns.UsingReplace(iStructureOld, iStructureNew)
ElseIf Rows.Using.Contains(iStructureOld) Then
	'* Otherwise exists in row area, replace row structure with iStructureNew *'
	Rows.UsingReplace(iStructureOld, iStructureNew)
End If

Return True

End If

' Structure not replaced.
Return False

End Function

''' <summary>Return whether structure can a evtl. second 
''' structure for this sheet.</summary>
''' <param name="iStructure">Structure.</param>
''' <returns>Boolean flag.
''' <para>True . Structure can be added. </para>
''' <para>False . Otherwise.  </para></returns>
''' <remarks></remarks>
Public Function IsStructureAllowed(ByVal iStructure As QDbStructure) As Boolean

' Whether structure can be added [1: NO | 2: YES].
Dim lAllowed As Boolean = True

' With two structures no more are allowed. With one, the candidate is refused when any
' characteristic restricted by one of its selections is already in the first
' structure; a candidate selecting on a characteristic the first structure also uses
' returns False. With none, any structure is allowed.
If Me.StructureCount = 2 Then
lAllowed = False
ElseIf Me.StructureCount = 1 Then
Dim lElement As QDbElement
Dim lSelection As QDbSelection
Dim lSelectionLine As QDbSelectionLine
For Each lElement In iStructure.Using()
	If TypeOf lElement Is QDbSelection Then
		lSelection = CType(lElement, QDbSelection)
		For Each lSelectionLine In lSelection.SelectionLinesSpace()
			' Selection.
			Dim lContained As Boolean = Me.FirstStructure.Contains(lSelectionLine.Characteristic)
			If (lContained) Then
				lAllowed = False
				Exit For
			End If
		Next lSelectionLine
	End If
	If (Not lAllowed) Then Exit For
Next lElement
End If

Return lAllowed

End Function

#End Region ' Structure 

#Region "**'''' Drilldown ''''**"
''' <summary>Finds a drilldown using the given metadata characteristic.</summary>
''' <param name="iCharacteristic">Metadata characteristic identifying drilldown.</param>
''' <returns>Drilldown. If none found, returns <c>Nothing</c>.</returns>
''' <remarks>50% used for hide dimension functionality - do not remove!</remarks>
Public Overridable Function FindDrilldown(ByVal iCharacteristic As QDbCharacteristic) As QDbDrilldown

Dim lDrilldown As QDbDrilldown = Nothing
' Drill-downs without a characteristic are skipped. When several drill-downs share a
' characteristic, the first in Drilldowns order is returned.
For Each lDrilldown In Me.Drilldowns
If Not lDrilldown.Characteristic Is Nothing Then
	If lDrilldown.Characteristic.Equals(iCharacteristic) Then
		Return lDrilldown
	End If
End If
Next

Return Nothing

End Function

''' <summary>Find a drilldown using the given characteristic name.</summary>
''' <param name="iCharacteristicName">Characteristic name.</param>
''' <returns>Drilldown. If none found, returns <c>Nothing</c>. </returns>
''' <remarks>Currently used only by Where-Used function at single-query level.
''' ... <c>iCharacteristicName</c> cannot be used in <c>FindDrilldown(iCharacteristic)</c> firstly ...
''' ... because iCharacteristicName.Shortcut expands the name of the characteristic 'iCharacteristicName as a string' ...
''' ... to the name of the metadata characteristic 'characteristic' with its subsequent location directory.
''' Secondly, <c>iCharacteristicName</c> may not exist in metadata - which would throw ...
''' ... an exception.</remarks>
Public Overridable Function FindDrilldown(ByVal iCharacteristicName As String) As QDbDrilldown

Dim lDrilldown As QDbDrilldown = Nothing
For Each lDrilldown In Me.Drilldowns
If Not lDrilldown.Characteristic Is Nothing Then
	' Equals on Name.Value decides the match, so the name must match as stored.
	If lDrilldown.Characteristic.Name.Value.Equals(iCharacteristicName) Then
		Return lDrilldown
	End If
End If
Next

Return Nothing

End Function

''' <summary>Returns whether characteristic is allowed.</summary>
''' <param name="iCharacteristic">Metadata characteristics of new drilldown.</param>
''' <returns>Boolean flag.
''' <para>True . Drilldown is allowed. </para>
''' <para>False . Otherwise.  </para></returns>
''' <remarks>50% used for hide dimension functionality - do not remove!</remarks>
Public Function IsCharacteristicAllowed(ByVal iCharacteristic As QDbCharacteristic) As Boolean

'* Check query for drilldown of same characteristic *'
Dim lDrilldown As QDbDrilldown = Nothing
' A characteristic may appear only once across aggregated, rows and columns. Flat is
' not searched.
lDrilldown = Me.Aggregated.FindDrilldown(iCharacteristic)
If lDrilldown Is Nothing Then
lDrilldown = Me.Rows.FindDrilldown(iCharacteristic)
End If
If lDrilldown Is Nothing Then
lDrilldown = Me.Columns.FindDrilldown(iCharacteristic)
End If

' Return value.
Return lDrilldown Is Nothing

End Function

''' <summary>Returns whether characteristic is allowed.</summary>
''' <param name="iCharacteristic">Metadata characteristic.</param>
''' <param name="iStructure">Metadata structure.</param>
''' <returns>Boolean flag.
''' <para><c>true</c> . If drilldown is allowed.</para>
''' <para><c>false</c> . Otherwise.</para></returns>
''' <remarks></remarks>
Public Function IsCharacteristicAllowed(ByVal iCharacteristic As QDbCharacteristic, ByVal iStructure As QDbStructure) As Boolean

' Whether new drilldown is allowed [1: YES | 2: NO].
Dim lAllowed As Boolean = True

Dim lCharacteristicInStructure As Boolean
Dim lCharacteristicInOtherStructure As Boolean

' Check for structure.
lCharacteristicInStructure = iStructure.Contains(iCharacteristic)

' Check for second structure which must also be checked for conflicting characteristic.
If (Not lCharacteristicInStructure) AndAlso (Me.StructureCount = 2) Then
' OtherStructure returns the first for any iStructure that is not the first, so a
' structure from outside the sheet is compared against the first.
lCharacteristicInOtherStructure = Me.OtherStructure(iStructure).Contains(iCharacteristic)
End If

' Check whether key-figure/characteristic is selection-level 0.
If (Not lCharacteristicInStructure) AndAlso (Not lCharacteristicInOtherStructure) Then
' The keyfigure pseudo-characteristic is also refused when the parent element is a
' keyfigure element, even if neither structure holds it.
If (iCharacteristic Is QDmMetaBase.MetaKeyfigure) AndAlso (Parent.IsKeyfigure) Then
	' Keyfigure is not permitted if keyfigure is in selection.
	lCharacteristicInOtherStructure = True
End If
End If

' Check whether object is already in structure (1st or 2nd).
If (lCharacteristicInStructure) Then
' Look for conflicting objects in row or column sheet areas.

ElseIf (lCharacteristicInOtherStructure) Then
' Keyfigure can only exist in row or column structure, not both.
lAllowed = False

End If

' A characteristic held by iStructure is always allowed. It is refused only when the
' other structure holds it or the keyfigure rule applies.
Return lAllowed

End Function
''' <summary>Returns whether keyfigure is allowed.</summary>
''' <param name="iStructure">Metadata structure.</param>
''' <returns>Boolean flag.
''' <para>1 . If keyfigure is allowed. </para>
''' <para>2 . Otherwise.  </para></returns>
''' <remarks></remarks>
Public Function IsKeyfigureAllowed(ByVal iStructure As QDbStructure) As Boolean

' Return value.
Return Me.IsCharacteristicAllowed(QDmMetaBase.MetaKeyfigure, iStructure)

End Function
#End Region ' Drilldown 

    '''-------------------------------------------------------------------------------------------
    ''' <summary>Gets localized sheet.</summary>
    ''' <param name="iDescriptionType">Type to get for sheet .</param>
    '''-------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("160", "Sheet")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

''' <summary>Determines whether the actions filter, cell and parameter are allowed.</summary>
''' <param name="iCommand">Command to be checked.</param>
''' <param name="iCommandContext">Input data: What object do we have?</param>
''' <param name="cResult">Command allowed information. Default is set to nix</param>
''' <remarks>0 = no change</remarks>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
    ByVal iCommandContext As QDbCommandContext, _
    ByRef cResult As QDeCommandAllowed)

        '* Command type *'
        Dim lCommandType As String = iCommand.Name

        ' An AskArea request is reset to Nil and answered by the parent query, if there is
        ' one, and the base check then runs on that answer. Other requests go straight to the
        ' base.
        If (cResult = QDeCommandAllowed.AskArea) Then

            cResult = QDeCommandAllowed.Nil

            Dim lQuery As QDbElement = Parent(QDeElementType.Query)
            If Not lQuery Is Nothing Then
                lQuery.CommandAllowed(iCommand, iCommandContext, cResult)
            End If

        End If

        Call MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

    '-----------------------------------------------------------------------------------------------
    ''' <summary><c>IsKeyfigure</c> calls <c>QDbStructure.IsKeyfigure</c>.</summary>
    '-----------------------------------------------------------------------------------------------
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' True when either structure is a keyfigure structure. Otherwise the getter ends
            ' without a value and returns False. Reading Structures refills its shared
            ' collection.
            Dim lStructure As QDbStructure
            For Each lStructure In Structures
                If lStructure.IsKeyfigure Then
                    Return True
                End If
            Next
        End Get
    End Property

    '----------------------------------------------------------------------------------
    ''' <summary>Adds drilldowns to header.</summary>
    '----------------------------------------------------------------------------------
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QueryDesigner.QDeToDisplayResult
        ' Header info only if called from, e.g., save or open dialogs.
        If iDisplayContext.AreaType = QDeAreaType.WhereUsedInfo Then
            ' Where-used listings show no header for the sheet.
            Return QDeToDisplayResult.Dispose
        Else
            Return MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If
    End Function

    '----------------------------------------------------------------------------------
    ''' <summary>Adds drilldowns to detail.</summary>
    ''' <param name="cView"></param>
    ''' <param name="iDisplayContext">Written to copy.</param>
    ''' <remarks></remarks>
    '----------------------------------------------------------------------------------
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, _
    ByVal iDisplayContext As QDbDisplayContext) As QueryDesigner.QDeToDisplayResult
        ' Strip display context.
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector Then
            ' A property-selector context is replaced by a new one that keeps only the two
            ' skip lists and adds the Sheet view key extension. The caller's context object is
            ' not changed, and its other settings are not passed on.
            Dim lDisplayContext As New QDbDisplayContext(QDeAreaType.PropertySelector)
            lDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(True), True)
            lDisplayContext.SkipElementAddRange(iDisplayContext.SkipElements(False), False)
            lDisplayContext.ViewKeyExtension = QDeAreaType.Sheet.ToString
            iDisplayContext = lDisplayContext
        End If
        Return MyBase.ToDisplayDetail(cView, iDisplayContext)
    End Function

    '----------------------------------------------------------------------------------
    ''' <summary>Called by children to indicate that the view must be redisplayed.</summary>
    ''' <param name="iEventArgs">Element change args.</param>
    ''' <remarks>
    ''' Propagate redisplay necessary to rows, columns, aggregated, and flat areas.
    ''' </remarks>
    '----------------------------------------------------------------------------------
    Public Overrides Sub OnRedisplayNecessary(ByVal iEventArgs As QDaChangeDetailEventArgs)
        MyBase.OnRedisplayNecessary(iEventArgs)
        ' TextOnly is compared by reference. A text-only change redisplays the sheet itself
        ' but not its areas.
        If Not iEventArgs Is QDaChangeDetailEventArgs.TextOnly Then
            Me.Rows.OnRedisplayNecessary(iEventArgs)
            Me.Columns.OnRedisplayNecessary(iEventArgs)
            Me.Aggregated.OnRedisplayNecessary(iEventArgs)
            Me.Flat.OnRedisplayNecessary(iEventArgs)
            Me.Cells.OnRedisplayNecessary(iEventArgs)
            Me.CellsExternal.OnRedisplayNecessary(iEventArgs)
        End If
    End Sub
End Class
' QDbSheet
