' Defines the areas of a query designer model that group elements into dynamic filter, static
' filter, normal cell, help cell and aggregated zones, all derived from QDbArea. Each area is set
' up between BeginInit and EndInit with its area type, icon and text-pool caption, and keeps a
' reference to the filter or sheet that owns it. On load, FromTable receives one cross-reference
' row at a time, looks up the referenced element by TELTUID, sets its area type and adds it to
' Using only when the element qualifies for that area. For display, the areas extend the base
' ToDisplayDetail, either by pulling in a reused filter or by building a cell grid from the
' sheet's two structures. PasteAllowed and Paste decide where a dragged or pasted source may land
' before handing the remaining cases to the base checks.
Imports dramevel.bi.et.Communication

''' --- QDbAreaFilterState ------------------------------------------------------
''' <summary>
''' Dynamic filter
''' </summary>
Friend Class QDbAreaFilterState
    Inherits QDbArea

    '--- attributes -------------------------------------------------------------
    '
    Private mParentFilter As QDbFilter

    '--- constructors -----------------------------------------------------------
    '
    Private Sub Init(ByVal iParentFilter As QDbFilter)
        ' Property assignments are wrapped in BeginInit/EndInit, as in every Init in this file;
        ' the caption comes from the text pool, with the English text given as fallback.
        BeginInit()
        Me.AreaType = QDeAreaType.FilterState
        pIconId = QDgConstants.IconId.FilterState
        Me.Text.Value = QDgGlobal.TextPool("054", "Dynamic filter")
        mParentFilter = iParentFilter
        EndInit()
    End Sub
    ''' <summary>
    ''' Both constructors end in Init; this one uses the base default constructor, while the
    ''' overload below first passes a given unique id to the base constructor.
    ''' </summary>
    Public Sub New(ByVal iParentFilter As QDbFilter)
        Init(iParentFilter)
    End Sub
    Public Sub New(ByVal iParentFilter As QDbFilter, ByVal iUid As String)
        MyBase.New(iUid)
        Init(iParentFilter)
    End Sub

    '--- properties -------------------------------------------------------------
    '
    Public ReadOnly Property ParentFilter() As QDbFilter
        Get
            Return mParentFilter
        End Get
    End Property

    '--- overrides method from base class ---------------------------------------
    '
    Friend Overrides Sub FromTable(ByVal isEltXRef As RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim lElement As QDbElement
        Dim lDrilldown As QDbDrilldown
        '
        lElement = iElements(isEltXRef.TELTUID)
        ' Selections interpret the LAYTP code themselves and get the element collection passed
        ' along; every other element only gets the area type mapped from LAYTP.
        If TypeOf lElement Is QDbSelection Then
            CType(lElement, QDbSelection).FromTable(isEltXRef.LAYTP, iElements)
        Else
            lElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        End If
        '
        If TypeOf lElement Is QDbDrilldown Then
            lDrilldown = CType(lElement, QDbDrilldown)
            ' Only drilldowns flagged as selection state join this area's Using list; other
            ' drilldowns keep the area type set above but are not listed here.
            If lDrilldown.IsSelectionState Then
                MyBase.UsingAdd(lDrilldown)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Writes this area's part of the query definition for one target. Private targets serialize
    ''' themselves at position 0 and get no cross-reference row of their own. Public targets get a
    ''' new row from CreateXREFLine, numbered from the running counter.
    ''' </summary>
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal iTarget As QDbElement,
                                                ByRef cPosition As Integer,
                                                ByVal itEltXRef As RZX0.RSZ_X_ELTXREFTable,
                                                ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim lEltXRef As RZX0.RSZ_X_ELTXREF = Nothing
        '
        If iTarget.IsPrivate Then
            iTarget.ToTable(iSource, 0, itEltXRef, iToTableInfo)
        Else
            lEltXRef = CreateXREFLine(itEltXRef, iSource, iTarget, iToTableInfo)
            ' cPosition is ByRef, so the increment carries over to the caller and to the next
            ' call; e.g. a counter at 4 becomes 5, and 5 is handed to QDgEnum.ToAbap together with
            ' 10 to fill FLAT_POSN.
            cPosition = cPosition + 1   ' Sort might be in range
            lEltXRef.FLAT_POSN = QDgEnum.ToAbap(cPosition, 10)
            ' The target's own ToTable result is not checked, and this method returns True on both
            ' branches.
            iTarget.ToTable(iSource, lEltXRef, iToTableInfo)
        End If
        '
        ' Result
        Return True
    End Function

    '--- overrides commands from base class -------------------------------------
    '
    Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            ' Only the save and save-as captions are replaced by filter-specific texts; every
            ' other description type falls through to the base.
            Select Case iDescriptionType
            Case QDeDescriptionType.SaveCommandText
                Return QDgGlobal.TextPool("ZVT", "Save filter")
            Case QDeDescriptionType.SaveAsCommandText
                Return QDgGlobal.TextPool("ZVF", "Save filter as...")
            Case Else
                Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim lCommandName As String
        '
        lCommandName = iCommand.Name
        ' SelectValues is marked allowed first; the base call below still runs with the same
        ' cResult afterwards, so the base can still change the outcome.
        Select Case lCommandName
        Case "SelectValues"
            ToCommandAllowed(True, cResult)
        End Select
        '
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    '--- overrides view methods from base class ---------------------------------
    '
    Private Function ReusableFilterGet() As QDbFilter
        Dim lElement As QDbElement
        Dim lFilter As QDbFilter
        '
        lFilter = Nothing
        ' Returns the first QDbFilter in the parent filter's Using list, or Nothing when there is
        ' none; later filters in the list are ignored.
        For Each lElement In ParentFilter.Using
            If TypeOf lElement Is QDbFilter Then
                lFilter = CType(lElement, QDbFilter)
                Exit For
            End If
        Next
        Return lFilter
    End Function
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lFilterUsed As QDbFilter
        Dim lView As IQDView
        '
        lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        '
        '--- special area handling ----------------------------------------------
        ' filter used by this selection - show it in same view
        lFilterUsed = ReusableFilterGet()
        ' Runs only when the base chose Display; any other base result leaves the view as the base
        ' built it and is returned unchanged.
        If lResult = QDeToDisplayResult.Display AndAlso lFilterUsed IsNot Nothing Then
            lView = lFilterUsed.ToDisplay(iDisplayContext)
            cView.Add(lView, 0)
        End If
        '
        ' Result
        Return lResult
    End Function
    Public Overrides Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView
        Dim lView As IQDView

        ' When the base finds no view, the lookup goes to the parent filter and passes this area's
        ' own AreaType, not the requested iAreaType.
        lView = MyBase.FindMyView(iAreaType)
        If lView Is Nothing Then
            lView = ParentFilter.FindMyView(AreaType)
        End If

        Return lView
    End Function

    '--- paste ------------------------------------------------------------------
    '
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lPasteOK As Boolean
        Dim lFullPaste As Boolean = True
        Dim lResult As QDeRelativePositions
        Dim lParentView As IQDView
        Dim lCharacteristic As QDbCharacteristic
        Dim lView As IQDView
        Dim lRange As QDbRange
        Dim lDrilldownSource As QDbDrilldown
        Dim lDrilldownTarget As QDbDrilldown
        '
        lResult = QDeRelativePositions.Nil
        lFullPaste = True
        lPasteOK = True
        '
        If cPasteInfo.SourceAvailable Then
            '--- active characteristic ------------------------------------------------
            If cPasteInfo.SourceIsAttribute = False AndAlso cPasteInfo.SourceIsKeyfigure = False Then
                ' Only sources dragged from the info provider or from the static filter area get
                ' the placement by characteristic; sources from other areas go straight to the
                ' general checks.
                Select Case cPasteInfo.SourceAreaType
                Case QDeAreaType.InfoProvider, QDeAreaType.FilterSpace
                    lCharacteristic = Nothing
                    lParentView = CType(FindMyView(AreaType), IQDView)
                    ' The characteristic to match comes from a value type through its display
                    ' characteristic for the source view, or from a range through its selection
                    ' drilldown. A filter source leaves it Nothing, is accepted only while no
                    ' reusable filter exists, and turns off the base checks.
                    If cPasteInfo.SourceIsValueType Then
                        lCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                    ElseIf cPasteInfo.SourceIsRange Then
                        lRange = CType(cPasteInfo.Source, QDbRange)
                        lDrilldownSource = lRange.Selection
                        lCharacteristic = lDrilldownSource.Characteristic
                    ElseIf cPasteInfo.SourceIsFilter Then
                        lPasteOK = (ReusableFilterGet() Is Nothing)
                        lFullPaste = False
                    End If
                    '
                    If lPasteOK Then
                        ' Searches the parent view's dependent views for a drilldown on the same
                        ' characteristic and tests a placement Below the first match.
                        For Each lView In lParentView.Deps()
                            If TypeOf lView.ModelObject Is QDbDrilldown Then
                                lDrilldownTarget = CType(lView.ModelObject, QDbDrilldown)
                                If lDrilldownTarget.Characteristic Is lCharacteristic Then
                                    lResult = DoDefaultPasteAllowed(lView, cPasteInfo, QDeRelativePositions.Below, cPasteInfo.NewTargetView)
                                    Exit For
                                End If
                            End If
                        Next
                        '
                        If lResult = QDeRelativePositions.Nil Then
                            ' Without a matching drilldown, the whole parent view is tested with
                            ' OnAndBelow.
                            lResult = DoDefaultPasteAllowed(lParentView, cPasteInfo, QDeRelativePositions.OnAndBelow, cPasteInfo.NewTargetView)
                        End If
                    End If
                End Select
            End If
            '
            '--- key figure   ---------------------------------------------------------
            If cPasteInfo.SourceIsStructure() OrElse
               ((cPasteInfo.SourceIsDrilldown AndAlso TypeOf CType(cPasteInfo.Source, QDbDrilldown).Characteristic Is QDmKeyfigure) OrElse
                (cPasteInfo.SourceIsRange AndAlso TypeOf CType(cPasteInfo.Source, QDbRange).Characteristic Is QDmKeyfigure)) Then
                ' Structures, and drilldowns or ranges whose characteristic is a key figure, are
                ' refused: the result goes back to Nil even if a placement was found above, and
                ' the base checks are skipped.
                lFullPaste = False
                lResult = QDeRelativePositions.Nil
            End If
            '
            '--- general paste allowed checks -----------------------------------------
            If lFullPaste AndAlso lResult = QDeRelativePositions.Nil Then
                ' The base decides only for full pastes still without a placement; e.g. a value
                ' type from the info provider with no matching drilldown and a parent view
                ' refusing OnAndBelow ends up here.
                lResult = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        ' Without an available source the result stays Nil.
        Return lResult
    End Function

End Class

''' --- QDbAreaFilterSpace ------------------------------------------------------
''' <summary>
'''Filterbereich
''' </summary>
Friend Class QDbAreaFilterSpace
    Inherits QDbArea

    '--- attributes -------------------------------------------------------------
    '
    Private mParentFilter As QDbFilter

    '--- constructors -----------------------------------------------------------
    '
    Private Sub Init(ByVal iParentFilter As QDbFilter)
        ' Same setup as the dynamic filter area, with the static filter type, icon and caption.
        BeginInit()
        Me.AreaType = QDeAreaType.FilterSpace
        pIconId = QDgConstants.IconId.FilterSpace
        Me.Text.Value = QDgGlobal.TextPool("053", "Static filter")
        mParentFilter = iParentFilter
        EndInit()
    End Sub
    Public Sub New(ByVal iParentFilter As QDbFilter)
        Init(iParentFilter)
    End Sub
    Public Sub New(ByVal iParentFilter As QDbFilter, ByVal iUid As String)
        MyBase.New(iUid)
        Init(iParentFilter)
    End Sub

    '--- properties -------------------------------------------------------------
    '
    Public ReadOnly Property ParentFilter() As QDbFilter
        Get
            Return mParentFilter
        End Get
    End Property

    '--- overrides method from base class ---------------------------------------
    '
    Friend Overrides Sub FromTable(ByVal isEltXRef As RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim lElement As QDbElement
        Dim lDrilldown As QDbDrilldown
        '
        lElement = iElements(isEltXRef.TELTUID)
        If TypeOf lElement Is QDbSelection Then
            CType(lElement, QDbSelection).FromTable(isEltXRef.LAYTP, iElements)
        Else
            lElement.AreaType = QDgEnum.ToAreaType(isEltXRef.LAYTP)
        End If
        '
        If TypeOf lElement Is QDbDrilldown Then
            lDrilldown = CType(lElement, QDbDrilldown)
            ' Membership here requires IsSelectionSpace, where the dynamic filter area checks
            ' IsSelectionState, so a drilldown is listed in at most the area that matches its
            ' flag.
            If lDrilldown.IsSelectionSpace Then
                MyBase.UsingAdd(lDrilldown)
            End If
        End If
    End Sub

    '--- overrides commands from base class -------------------------------------
    '
    Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
            Case QDeDescriptionType.SaveCommandText
                Return QDgGlobal.TextPool("ZVT", "Save filter")
            Case QDeDescriptionType.SaveAsCommandText
                Return QDgGlobal.TextPool("ZVF", "Save filter as...")
            Case Else
                Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim lCommandName As String
        '
        lCommandName = iCommand.Name
        Select Case lCommandName
        ' SelectValues is allowed first, and the base call then runs with the same cResult.
        Case "SelectValues"
            ToCommandAllowed(True, cResult)
        End Select
        '
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    '--- overrides view methods from base class ---------------------------------
    '
    Private Function ReusableFilterGet() As QDbFilter
        Dim lElement As QDbElement
        Dim lFilter As QDbFilter
        '
        lFilter = Nothing
        ' First QDbFilter in the parent filter's Using list, or Nothing; any later filters are
        ' ignored.
        For Each lElement In ParentFilter.Using
            If TypeOf lElement Is QDbFilter Then
                lFilter = CType(lElement, QDbFilter)
                Exit For
            End If
        Next
        Return lFilter
    End Function
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lView As IQDView
        Dim lFilterUsed As QDbFilter
        '
        lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        '
        '--- special area handling ------------------------------------------------
        If QDgGlobal.AreaChecks.AreaIsFilter(iDisplayContext) Then
            ' filter used by this selection - show it in same view
            lFilterUsed = ReusableFilterGet()
            If lResult = QDeToDisplayResult.Display AndAlso lFilterUsed IsNot Nothing Then
                lView = lFilterUsed.ToDisplay(iDisplayContext)
                cView.Add(lView, 0)
            End If
        End If
        '
        ' Result
        Return lResult
    End Function
    Public Overrides Function FindMyView(ByVal iAreaType As QDeAreaType) As IQDView
        Dim lView As IQDView

        ' Same fallback as the dynamic filter: on a miss the parent filter is asked with this
        ' area's AreaType.
        lView = MyBase.FindMyView(iAreaType)
        If lView Is Nothing Then
            lView = ParentFilter.FindMyView(AreaType)
        End If

        Return lView
    End Function

    '--- paste ------------------------------------------------------------------
    '
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' All locals start in the no-placement, full-paste state at declaration, so the branches
        ' below only need to narrow them.
        Dim lCharacteristic As QDbCharacteristic = Nothing
        Dim lFullPaste As Boolean = True
        Dim lPasteOK As Boolean = True
        Dim lResult As QDeRelativePositions = QDeRelativePositions.Nil
        Dim lParentView As IQDView
        Dim lViewNode As QDbViewNode
        Dim lView As IQDView
        Dim lDrilldown As QDbDrilldown
        '
        '--- active characteristic ------------------------------------------------
        If cPasteInfo.SourceAvailable Then
            ' Only attributes are excluded here; key figure sources from the two areas below are
            ' still placed, subject to the sheet check.
            If cPasteInfo.SourceIsAttribute() = False Then
                Select Case cPasteInfo.SourceAreaType
                ' Mirror of the dynamic filter area: sources from the dynamic filter area or the
                ' info provider are placed by characteristic.
                Case QDeAreaType.FilterState, QDeAreaType.InfoProvider
                    lParentView = CType(FindMyView(AreaType), IQDView)
                    If cPasteInfo.SourceIsValueType Then
                        lCharacteristic = CType(cPasteInfo.Source, IQDValueType).DisplayCharacteristic(cPasteInfo.SourceView)
                    ElseIf cPasteInfo.SourceIsRange Then
                        Dim lRange As QDbRange = CType(cPasteInfo.Source, QDbRange)
                        lDrilldown = lRange.Selection
                        lCharacteristic = lDrilldown.Characteristic
                    ElseIf cPasteInfo.SourceIsFilter Then
                        lPasteOK = (ReusableFilterGet() Is Nothing)
                    End If
                    ' Cleared for every source from these two areas, so here the base checks never
                    ' run for them, even when no placement is found and the result stays Nil.
                    lFullPaste = False
                    ' Application specific restriction: Key figures cannot be put in a static filter for a non key figure query
                    If lCharacteristic Is QDmMetaBase.MetaKeyfigure Then
                        ' The query is reached through the paste's application data; when its
                        ' sheet reports IsKeyfigure True, lPasteOK becomes False, no placement is
                        ' searched and the result stays Nil.
                        Dim lQuery As QDbQuery = cPasteInfo.ApplicationData.Query
                        lPasteOK = Not lQuery.Sheet.IsKeyfigure
                    End If
                    '
                    If lPasteOK Then
                        ' Same search as in the dynamic filter area, except that the dependents
                        ' are iterated as QDbViewNode.
                        For Each lViewNode In lParentView.Deps
                            If TypeOf lViewNode.ModelObject Is QDbDrilldown Then
                                lDrilldown = CType(lViewNode.ModelObject, QDbDrilldown)
                                If lDrilldown.Characteristic Is lCharacteristic Then
                                    lResult = DoDefaultPasteAllowed(lViewNode, cPasteInfo, QDeRelativePositions.Below, cPasteInfo.NewTargetView)
                                    Exit For
                                End If
                            End If
                        Next
                        '
                        If lResult = QDeRelativePositions.Nil Then
                            lResult = DoDefaultPasteAllowed(lParentView, cPasteInfo, QDeRelativePositions.OnAndBelow, cPasteInfo.NewTargetView)
                        End If
                    End If
                End Select
            End If

            '--- structure --------------------------------------------------------
            If cPasteInfo.SourceIsStructure Then
                ' Only structures are refused in this area; key figure drilldowns and ranges are
                ' not rejected here the way the dynamic filter area rejects them.
                lFullPaste = False
                lResult = QDeRelativePositions.Nil
            End If

            '--- general paste allowed checks
            If lFullPaste Then
                ' Reached only while lFullPaste is still True, which holds for attributes and for
                ' non-structure sources from any area other than the two handled above; the base
                ' result then replaces lResult.
                lResult = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        '
        Return lResult
    End Function
    '
    ' The area is a key figure area as soon as one of its elements is a key figure
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' Stops at the first key figure element; an empty Using list gives False.
            Dim lElement As QDbElement
            Dim lResult As Boolean = False
            '
            For Each lElement In [Using]
                If lElement.IsKeyfigure Then
                    lResult = True
                    Exit For
                End If
            Next
            Return lResult
        End Get
    End Property

End Class

''' --- QDbAreaCellNormal ----------------------------------------------------------
''' <summary>
''' Cells
''' </summary>
Friend Class QDbAreaCellNormal
    Inherits QDbAreaCell

    '--- constructors -----------------------------------------------------------
    '
    Private Sub Init()
        BeginInit()
        ' The base cell-area constructor has already run its own Init (parent sheet, row and
        ' column handlers, no icon), so only the type and caption are set here.
        Me.AreaType = QDeAreaType.CellNormal
        Me.Text.Value = QDgGlobal.TextPool("004", "Cells")
        EndInit()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet)
        ' The sheet goes to QDbAreaCell, whose Init runs before this Init.
        MyBase.New(iParentSheet)
        Init()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet,
                   ByVal iUid As String)
        MyBase.New(iParentSheet, iUid)
        Init()
    End Sub

    '--- methods from base class ------------------------------------------------
    '
    Friend Overrides Sub FromTable(ByVal isEltXRef As RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim lElement As QDbElement

        ' Takes only cells whose type is not External, the complement of
        ' QDbAreaCellExternal.FromTable, so a given cell element is taken by at most one of the
        ' two cell areas.
        lElement = iElements(isEltXRef.TELTUID)
        If TypeOf lElement Is IQDCell AndAlso CType(lElement, IQDCell).CellType <> QDeCellType.External Then
            MyBase.FromTable(isEltXRef, iElements)
            ' Set after the base call, so the element ends up as CellNormal whatever area type the
            ' base assigns.
            lElement.AreaType = QDeAreaType.CellNormal
        End If
    End Sub

    '--- overrides view methods from base class ---------------------------------
    '
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Starts as Dispose, so in a cell context the view is dropped when cView is not a
        ' QDbViewCellRoot or when the sheet does not have exactly two structures.
        Dim lResult As QDeToDisplayResult = QDeToDisplayResult.Dispose
        Dim lViewCellRoot As QDbViewCellRoot
        Dim lColumnStructure As QDbStructure
        Dim lRowStructure As QDbStructure

        '--- common processing --------------------------------------------------
        If QDgGlobal.AreaChecks.AreaIsCell(iDisplayContext) Then
            If TypeOf cView Is QDbViewCellRoot Then
                lViewCellRoot = CType(cView, QDbViewCellRoot)
                '
                ' empty cell references
                If lViewCellRoot.Cells IsNot Nothing Then
                    ' Old cell references are cleared before the rebuild, so repeated displays do
                    ' not pile up entries.
                    lViewCellRoot.Cells.Clear()
                End If
                '
                ' base cell
                cView.Add(CType(CreateBaseCell(), IQDView), -1)
                '
                ' Cells (Unteranzeige der Anzahl an Spalten in X-Achse und Zeilen in Y-Achse)
                If pParentSheet.StructureCount = 2 Then
                    ' The column structure is taken first and the row structure is the sheet's
                    ' other one; the column structure is also stored in the display context before
                    ' rendering.
                    lColumnStructure = pParentSheet.StructureColumn
                    lRowStructure = pParentSheet.OtherStructure(lColumnStructure)
                    iDisplayContext.ColumnStructure = lColumnStructure
                    ' Each step runs only after a Display from the previous one, so the first
                    ' non-Display result from the column structure, row structure or cells is what
                    ' gets returned.
                    lResult = lColumnStructure.ToDisplayDetail(cView, iDisplayContext)
                    If lResult = QDeToDisplayResult.Display Then
                        lResult = lRowStructure.ToDisplayDetail(cView, iDisplayContext)
                    End If
                    If lResult = QDeToDisplayResult.Display Then
                        lResult = [Using].ToDisplay(cView, iDisplayContext)
                    End If
                    '
                    ' adjust rows and columns
                    If lResult = QDeToDisplayResult.Display Then
                        ' Both structures are registered with the root view, which also stores the
                        ' grid size taken from their Using counts.
                        lViewCellRoot.RegisterModelObjectEvents(lColumnStructure, True)
                        lViewCellRoot.RegisterModelObjectEvents(lRowStructure, True)
                        ' E.g. 3 elements in the row structure and 4 in the column structure give
                        ' RowModel 3 and ColumnModel 4.
                        lViewCellRoot.RowModel = lRowStructure.Using.Count
                        lViewCellRoot.ColumnModel = lColumnStructure.Using.Count
                    End If
                End If
            End If
        Else
            '--- these areas were hidden and made just part of this cell area ---
            lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
        '
        ' adjust
        Return lResult
    End Function
    '
    ' New reference (ctrl-leftclick) is also allowed for cell references
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim lCommandName As String = iCommand.Name
        '
        Select Case lCommandName
        ' New references are allowed here; the base call still runs afterwards with the same
        ' cResult.
        Case "NewReference"
            ToCommandAllowed(True, cResult)
        End Select
        '
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class

''' --- QDbAreaCellExternal ----------------------------------------------------------
''' <summary>
''' Cells outside the grid used in formulas
''' </summary>
Friend Class QDbAreaCellExternal
    Inherits QDbAreaCell

    '--- constructors -----------------------------------------------------------
    '
    Private Sub Init()
        BeginInit()
        ' As for normal cells, the base cell-area Init has already run; only the type and caption
        ' are set here.
        Me.AreaType = QDeAreaType.CellExternal
        Me.Text.Value = QDgGlobal.TextPool("245", "Help cells")
        EndInit()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet)
        MyBase.New(iParentSheet)
        Init()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet,
                   ByVal iUid As String)
        MyBase.New(iParentSheet, iUid)
        Init()
    End Sub

    '--- methods from base class ------------------------------------------------
    '
    Friend Overrides Sub FromTable(ByVal isEltXRef As RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        Dim lElement As QDbElement

        lElement = iElements(isEltXRef.TELTUID)
        ' Takes only External cells, the exact counterpart of QDbAreaCellNormal.FromTable; the
        ' area type is set after the base call.
        If TypeOf lElement Is IQDCell AndAlso CType(lElement, IQDCell).CellType = QDeCellType.External Then
            MyBase.FromTable(isEltXRef, iElements)
            lElement.AreaType = QDeAreaType.CellExternal
        End If
    End Sub

    '--- overrides methods from base class --------------------------------------
    '
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lViewCellRoot As QDbViewCellRoot
        '
        '--- common processing --------------------------------------------------
        If QDgGlobal.AreaChecks.AreaIsCell(iDisplayContext) Then
            ' this area is only displayed if there are two structures
            If pParentSheet.StructureCount = 2 Then
                ' Unlike the normal cell area, this cast has no type check, so in a cell context
                ' with two structures cView must be a QDbViewCellRoot.
                lViewCellRoot = CType(cView, QDbViewCellRoot)
                '
                ' empty cell references
                If lViewCellRoot.Cells IsNot Nothing Then
                    ' Old cell references are cleared before the base cell and the help cells are
                    ' added again.
                    lViewCellRoot.Cells.Clear()
                End If
                '
                ' base cell
                cView.Add(CType(CreateBaseCell(), IQDView), -1)
                '
                ' Cells (Unteranzeige der Anzahl an Spalten in X-Achse und Zeilen in Y-Achse)
                lResult = [Using].ToDisplay(cView, iDisplayContext)
                '
                ' adjust rows and columns
                If lResult = QDeToDisplayResult.Display Then
                    ' Help cells use the single row 0; the column count is one more than the
                    ' number of help cells, e.g. 2 help cells give ColumnModel 3, while the base
                    ' cell sits at row 0, column 0.
                    lViewCellRoot.RowModel = 0
                    lViewCellRoot.ColumnModel = [Using].Count + 1
                End If
            End If
        Else
            '--- these areas were hidden and made just part of this cell area ---
            lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
        '
        ' adjust
        Return lResult
    End Function
    '
    ' New reference (ctrl-leftclick) is not allowed for help cells
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim lCommandName As String = iCommand.Name
        '
        Select Case lCommandName
        Case "NewReference"
            ' Explicitly disallowed before the base runs, the opposite of the normal cell area.
            ToCommandAllowed(False, cResult)
        End Select
        '
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class

''' --- QDbAreaCell -----------------------------------------------------------
''' <summary>
''' Common
''' </summary>
Friend MustInherit Class QDbAreaCell
    Inherits QDbArea

    '--- methods ----------------------------------------------------------------
    '
    Private Sub Init(ByVal iParentSheet As QDbSheet)
        BeginInit()
        ' pParentSheet is the sheet the derived cell areas read for StructureCount and the row and
        ' column structures.
        pParentSheet = iParentSheet
        pIconId = -1    ' no icon id
        ' if elements of outer structure change, the cell rows/columns display might change as well
        AddHandler iParentSheet.Rows.ElementAdd, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Rows.ElementRemove, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Columns.ElementAdd, AddressOf ElementAddRemoveHandler
        AddHandler iParentSheet.Columns.ElementRemove, AddressOf ElementAddRemoveHandler
        EndInit()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet)
        Init(iParentSheet)
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet,
                   ByVal iUid As String)
        MyBase.New(iUid)
        Init(iParentSheet)
    End Sub
    '
    ' Row or column has changed
    Private Sub ElementAddRemoveHandler(ByVal iSender As QDbElement, ByVal iEventArgs As QDaElementEventArgs)
        ' Only added or removed structures trigger a redisplay, limited to the Using list; other
        ' row or column elements are ignored.
        If TypeOf iEventArgs.Element Is QDbStructure Then
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If
    End Sub

    '--- overrides methods from base class --------------------------------------
    '
    '
    ' Query ets protocol -> create query definition
    Protected Overrides Function ToTable(ByVal itEltXRef As RZX0.RSZ_X_ELTXREFTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        '
        '--- formulas are part of the formulas area (item import / export areas ---
        Return False
    End Function
    ''' <summary>
    ''' The base serializes the children and advances the shared position; its return value is not
    ''' used, and this overload always reports True.
    ''' </summary>
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement,
                                                ByRef cPosition As Integer,
                                                ByVal itEltXRef As RZX0.RSZ_X_ELTXREFTable,
                                                ByVal iToTableInfo As QDbToTableInfo) As Boolean
        '
        '--- base implementation handles children -------------------------------
        ' Handle CellReferences here (ie. not in base implementation)
        ' => their is no overlaying area doing this.
        MyBase.ToTable(iSource, cPosition, itEltXRef, iToTableInfo)

        '  Hier ist ausnahmsweise true gegeben
        '
        ' result
        Return True
    End Function
    '
    ' Area at top level of query
    Public Overrides Function ToDisplay(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As IQDView
        Dim lDisplayContext As QDbDisplayContext
        Dim lView As IQDView

        '--- display area -------------------------------------------------------
        lDisplayContext = New QDbDisplayContext(AreaType)
        ' A new context for this area's own type is created, and the root view comes from the view
        ' pool under the id derived from it; the two-argument ToDisplay then fills that root.
        lView = QDbViewCellRoot.Create(lDisplayContext, ViewPoolId(lDisplayContext))
        ToDisplay(lView, lDisplayContext)

        '--- result -------------------------------------------------------------
        Return lView
    End Function
    '
    ' these areas display cells, some of then need a base cell - in this case use this function
    Protected Function CreateBaseCell() As QDbViewCell
        Dim lDisplayContext As QDbDisplayContext = New QDbDisplayContext(AreaType)
        ' The base cell is fetched from the view pool under the "_Base" key with a new context of
        ' this area's type.
        Dim lCell As QDbViewCell = CType(ToDisplayViewGet(lDisplayContext, "_Base"), QDbViewCell)
        '
        lCell.RowModel = 0
        lCell.ColumnModel = 0
        lCell.Bold = True
        lCell.IconId = IconId
        lCell.Text = Text.ValueResolved
        lCell.SuppressRefresh = True
        Return lCell
    End Function

    '--- commands from QDbAreaCell ----------------------------------------------
    '
    ' We want a new cell for cellrefrences and a new formula for formulas
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' The base menu is extended with CellNew; the two checks below can then replace the whole
        ' menu with Nil.
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.CellNew
        '
        ' no new cell over base cell
        If TypeOf iCommandContext.FirstView Is QDbViewCell Then
            Dim lView As QDbViewCell = CType(iCommandContext.FirstView, QDbViewCell)
            ' Only the exact position row 0, column 0 counts; e.g. a cell at row 0, column 2 keeps
            ' its menu.
            If lView.RowModel = 0 AndAlso lView.ColumnModel = 0 Then
                cPopupMenu = QDePopupMenu.Nil
            End If

        End If
        '
        ' in formula definition context only the help cells area offers a context menu
        If iCommandContext.AreaType = QDeAreaType.FormulaOperands AndAlso TypeOf Me Is QDbAreaCellExternal = False Then
            ' In a formula operands context every cell area except the help cell area loses its
            ' menu.
            cPopupMenu = QDePopupMenu.Nil
        End If

    End Sub

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Dim lCommandName As String
        '
        lCommandName = iCommand.Name
        ' NewSelection and NewFormula are allowed before the base call, which may still change
        ' cResult.
        Select Case lCommandName
        Case "NewSelection"
            ToCommandAllowed(True, cResult)
        Case "NewFormula"
            ToCommandAllowed(True, cResult)
        End Select
        '
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    '--- paste ------------------------------------------------------------------
    '
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lUsingPaste As Boolean = True
        Dim lResult As QDeRelativePositions
        '
        If cPasteInfo.SourceAvailable AndAlso cPasteInfo.SourceIsCell Then
            lResult = QDeRelativePositions.OnAndBelow
            lUsingPaste = False
        End If
        '
        If lUsingPaste Then
            lResult = MyBase.PasteAllowed(cPasteInfo)
        End If
        '
        Return lResult
    End Function
    '
    ' Cellreferences are paste into the cell, not as part of usings
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim lUsingPaste As Boolean = True
        Dim lResult As Boolean
        Dim lCell As IQDCell
        Dim lElement As QDbElement
        Dim lTargetView As IQDView
        Dim lTargetViewCellRoot As QDbViewCellRoot
        Dim lParentArea As QDbAreaCell
        '
        If iPasteInfo.SourceAvailable AndAlso iPasteInfo.SourceIsCell AndAlso (PasteAllowed(iPasteInfo) And iRelativePosition) Then
            lCell = CType(iPasteInfo.Source, IQDCell)
            lElement = CType(lCell, QDbElement)
            '
            ' remove or copy single cell
            If iPasteInfo.IsCut Then
                ' On cut, the cell is removed from the cell area it came from, found through the
                ' source area type, and that area is redisplayed; on copy, a flat copy is pasted
                ' instead, so the source stays.
                lParentArea = CType(lElement.ParentArea(iPasteInfo.SourceAreaType), QDbAreaCell)
                lParentArea.UsingRemove(lElement)
                lParentArea.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
            Else
                lCell = CType(lElement.Copy(QDeMode.Flat), IQDCell)
                lElement = CType(lCell, QDbElement)
            End If
            '
            ' set target reference address
            lTargetView = iPasteInfo.TargetView
            lTargetViewCellRoot = CType(lTargetView, QDbViewCellRoot)
            ' The new address comes from the target view's RowSource and ColumnSource, so the
            ' target view must be a QDbViewCellRoot.
            lCell.Coordinate1 = lTargetViewCellRoot.RowSource
            lCell.Coordinate2 = lTargetViewCellRoot.ColumnSource
            '
            ' paste
            UsingAdd(lElement)
            OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
        End If
        '
        If lUsingPaste Then
            lResult = MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        End If
        '
        Return lResult
    End Function

End Class

''' --- QDbAreaAggregated -----------------------------------------------
''' <summary>
''' Aggregated
''' </summary>
Friend Class QDbAreaAggregated
    Inherits QDbArea

    '--- attributes -------------------------------------------------------------
    '
    Private mParentSheet As QDbSheet

    '--- constructors -----------------------------------------------------------
    '
    Private Sub Init(ByVal iParentSheet As QDbSheet)
        BeginInit()
        ' Same setup pattern as the other areas; the owning sheet is stored for the ParentSheet
        ' property.
        Me.AreaType = QDeAreaType.Aggregated
        pIconId = QDgConstants.IconId.Aggregated
        Me.Text.Value = QDgGlobal.TextPool("055", "Aggregated")
        mParentSheet = iParentSheet
        EndInit()
    End Sub
    Public Sub New(ByVal iParentSheet As QDbSheet)
        Init(iParentSheet)
    End Sub
    ''' <summary>
    ''' This overload takes the uid first and the sheet second, the reverse of the cell area
    ''' constructors.
    ''' </summary>
    Public Sub New(ByVal iUid As String,
                   ByVal iParentSheet As QDbSheet)
        MyBase.New(iUid)
        Init(iParentSheet)
    End Sub

    '--- properties -------------------------------------------------------------
    '
    Public ReadOnly Property ParentSheet() As QDbSheet
        Get
            Return mParentSheet
        End Get
    End Property

    '--- paste ------------------------------------------------------------------
    '
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        ' lFullPaste starts False, so a structure source, which is neither a characteristic nor an
        ' attribute, ends with Nil.
        Dim lFullPaste As Boolean
        Dim lCharacteristic As QDbCharacteristic
        Dim lExistingDrilldown As QDbDrilldown
        Dim lResult As QDeRelativePositions = QDeRelativePositions.Nil
        '
        If cPasteInfo.SourceAvailable Then
            '--- structure --------------------------------------------------------
            If cPasteInfo.SourceIsStructure = False Then
                lFullPaste = True
            End If

            ' check against valid characteristics for aggregations
            If cPasteInfo.SourceIsCharacteristic Then
                lCharacteristic = CType(cPasteInfo.Source, QDbCharacteristic)
                lFullPaste = cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(lCharacteristic)
                If Not lFullPaste Then
                    lExistingDrilldown = FindDrilldown(lCharacteristic)
                    If lExistingDrilldown IsNot Nothing Then
                        ' For a characteristic that is not allowed but already has a drilldown
                        ' here, the paste target is moved to that drilldown's view and SameObject
                        ' is reported; without such a drilldown the result stays Nil.
                        cPasteInfo.NewTargetView = lExistingDrilldown.FindMyView(cPasteInfo.TargetAreaType)
                        lResult = QDeRelativePositions.SameObject
                    End If
                End If
            ElseIf cPasteInfo.SourceIsAttribute Then
                ' Attributes always go on to the general checks.
                lFullPaste = True
            End If

            '--- general paste allowed checks
            If lFullPaste Then
                ' The base result replaces lResult only for full pastes, so a SameObject redirect
                ' set above is kept.
                lResult = MyBase.PasteAllowed(cPasteInfo)
            End If
        End If
        '
        Return lResult
    End Function

End Class
