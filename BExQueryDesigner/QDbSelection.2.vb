' Models a query element that restricts characteristics, keeping its restrictions in two
' per-characteristic line collections: one for the filter space and one for the filter state. The
' shared Create factory reads element-directory, select and cross-reference rows to decide which
' concrete subclass to build. The FromTable overloads then fill the two collections from select
' rows, the area layout and range rows, and the ToTable overloads write them back as one select
' row per characteristic plus range rows. CreateSelectionLine is the single get-or-create path
' into either collection, used by loading, pasting and legacy conversion. Display, command and
' paste handling pick the collection to show or edit from the area type via ToType.
Option Strict On
Option Explicit On 

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.IRZX0


'----------------------------------------------------------------------
''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="QDbSelection"]/*'/>
Friend MustInherit Class QDbSelection
    Inherits QDbElement
    Implements IQDPropertiesKeyfigure, IQDPropertyProvider



    ''' <summary>
    ''' Restriction lines for the filter space, at most one per characteristic because
    ''' CreateSelectionLine reuses an existing line; emptiness of this collection drives
    ''' IsSelectionSpace, IsInitial and IsKeyfigure.
    ''' </summary>
    Private pSelectionLinesSpace As New QDcSelectionLine(Me, QDeFilterType.Space, "QDbSelection-SelectionSpace", False)
    ''' <summary>
    ''' Restriction lines for the filter state, kept apart from the space lines so that the same
    ''' characteristic can be restricted in both, each with its own ranges and sort number.
    ''' </summary>
    Private pSelectionLinesState As New QDcSelectionLine(Me, QDeFilterType.State, "QDbSelection-SelectionState", False)


#Region "Overrides: QDbElement"
    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="IsInitial"]/*'/>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' An element counts as initial only while both collections are empty; a single line in
            ' either one makes it non-initial.
            If IsSelectionSpace Then
                Return False
            ElseIf IsSelectionState Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shared by both constructors so that every instance reports the Selection element type and
    ''' needs both the RSZ_X_SELECT and RSZ_X_ELTDIR tables, combined as flags.
    ''' </summary>
    Private Sub Init()
        pElementType = QDeElementType.Selection
        pRequiredTables = QueryTableName.RSZ_X_SELECT Or QueryTableName.RSZ_X_ELTDIR
    End Sub

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner\include_En\QDbSelection.xml" path='doc/doc_entry[@id="New_1"]/*'/>
    Public Sub New()
        Init()
    End Sub

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner\include_En\QDbSelection.xml" path='doc/doc_entry[@id="New_2"]/*'/>
    Public Sub New(ByVal iUid As String)
        ' The base constructor must take the uid before Init runs, so Init only adds type
        ' information on top of the already identified element.
        MyBase.New(iUid)
        Init()
    End Sub




    '--------------------------------------------------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="Create"]/*'/>
    Friend Shared Function Create(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iTables As Hashtable) As QDbSelection
        ' Stays Nothing when no case matches, and the final DirectCast then returns Nothing after
        ' the failed assertion.
        Dim iClass As QDbElement = Nothing
        Dim eType As QDeElementType = QDeElementType.Nil

        ' Decision order: SUBDEFTP first; failing that, ISCELL and REUSABLE (REUSABLE wins when
        ' both are set); then marker rows in the select table; then cross-references. Example: no
        ' SUBDEFTP type, both flags off, no marker row, and one cross-reference whose source row
        ' has a DEFTP that maps to Structure gives StructureMember.
        eType = ToElementType(isEltDir.SUBDEFTP)
        If eType = QDeElementType.Nil Then
            If isEltDir.ISCELL = ToAbap(True) Then
                eType = QDeElementType.Cell
            End If
            ' Checked after ISCELL without an Else, so an element flagged both as cell and
            ' reusable ends up as RestrictedKeyfigure.
            If isEltDir.REUSABLE = ToAbap(True) Then
                eType = QDeElementType.RestrictedKeyfigure
            End If

            If eType = QDeElementType.Nil Then
                ' The iTables hashtable must hold the select table under its table name; only rows
                ' of this element are looked at, and the first marker found decides.
                Dim t_SELECT As RSZ_X_SELECTTable = DirectCast(iTables(QueryTableName.RSZ_X_SELECT), RSZ_X_SELECTTable)
                Dim r_SELECT As RSZ_X_SELECT
                For Each r_SELECT In t_SELECT
                    If r_SELECT.ELTUID = isEltDir.ELTUID Then
                        ' The characteristic name alone marks conditions and exceptions, and the
                        ' loop stops at the first match so later rows cannot override it.
                        If r_SELECT.IOBJNM = "1CONDITION" Then
                            eType = QDeElementType.Condition
                            Exit For
                        ElseIf r_SELECT.IOBJNM = "1EXCEPTION" Then
                            eType = QDeElementType.Exception
                            Exit For
                        End If
                    End If
                Next
            End If
            ' Falls back to cross-references: each RSZ_X_ELTXREF row whose target is this element
            ' points to a source directory row through SELTUID.
            If eType = QDeElementType.Nil Then
                'Find all selections of this structure member
                Dim t_XREF As RSZ_X_ELTXREFTable = DirectCast(iTables(QueryTableName.RSZ_X_ELTXREF), RSZ_X_ELTXREFTable)
                Dim t_DIR As RSZ_X_ELTDIRTable = DirectCast(iTables(QueryTableName.RSZ_X_ELTDIR), RSZ_X_ELTDIRTable)
                Dim r_XREF As RSZ_X_ELTXREF
                Dim r_DIR As RSZ_X_ELTDIR

                For Each r_XREF In t_XREF
                    If r_XREF.TELTUID = isEltDir.ELTUID Then
                        For Each r_DIR In t_DIR
                            If r_DIR.ELTUID = r_XREF.SELTUID Then
                                ' Any matching source row makes the element at least a drilldown,
                                ' but only while no type was found yet, so a later row cannot undo
                                ' StructureMember.
                                If eType = QDeElementType.Nil Then eType = QDeElementType.Drilldown
                                ' A structure source upgrades the type to StructureMember and ends
                                ' the inner loop; the check below then ends the outer loop too, so
                                ' the first structure found wins.
                                If ToElementType(r_DIR.DEFTP) = QDeElementType.Structure Then
                                    eType = QDeElementType.StructureMember
                                    Exit For
                                End If
                            End If
                        Next
                        If eType = QDeElementType.StructureMember Then Exit For
                    End If
                Next
            End If
            If eType = QDeElementType.Nil Then
                ' Nothing identified the element, so loading fails with an exception that carries
                ' the element uid for the caller to report.
                Dim iException As New QDxElementException(String.Format("Unable to detect element type for Element {0} ({1})", isEltDir.TXTLG, isEltDir.ELTUID))
                iException.Uid = isEltDir.ELTUID
                Throw iException
            End If
        End If
        ' Each subclass builds its own instance from the uid alone; the row contents are read
        ' later through the FromTable overloads.
        Select Case eType
            Case QDeElementType.Condition
                iClass = QDbCondition.Create(isEltDir.ELTUID)
            Case QDeElementType.Drilldown
                iClass = QDbDrilldown.Create(isEltDir.ELTUID)
            Case QDeElementType.Exception
                iClass = QDbException.Create(isEltDir.ELTUID)
            Case QDeElementType.StructureMember
                iClass = QDbStructureMemberSelection.Create(isEltDir.ELTUID)
            Case QDeElementType.Cell
                iClass = QDbCellSelection.Create(isEltDir.ELTUID)
            Case QDeElementType.RestrictedKeyfigure
                iClass = QDbRestrictedKeyfigure.Create(isEltDir.ELTUID)
            Case Else
                ' Reached when SUBDEFTP maps to a type that has no subclass here, such as a type
                ' outside these six.
                Trace.Assert(False, "Undefined SubElementType")
        End Select
        Return DirectCast(iClass, QDbSelection)
    End Function


    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="CreateSelectionLine_1"]/*'/>
    Friend Function CreateSelectionLine(ByVal iType As QDeAreaType, ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
        ' Converts the display area to a filter type first, so callers working in terms of areas
        ' reach the same get-or-create logic.
        Return CreateSelectionLine(ToType(iType), iCharacteristic)
    End Function

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="CreateSelectionLine_2"]/*'/>
    Friend Function CreateSelectionLine(ByVal iType As QDeFilterType, ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
        ' Only Space or State can be used here, because the indexer returns Nothing and asserts
        ' for any other value, including Both.
        Trace.Assert(iType >= QDeFilterType.Space, String.Concat(DisplayClassAndMethod(), "- Wrong type"))
        Dim iSelectionLines As QDcSelectionLine
        Dim iSelectionLine As QDbSelectionLine
        iSelectionLines = Me(iType)
        ' Get-or-create: an existing line for the characteristic is returned as it is with its
        ' ranges, so repeated calls never add duplicates to the collection.
        If iSelectionLines.Contains(iCharacteristic) Then
            iSelectionLine = iSelectionLines.Item(iCharacteristic)
        Else
            ' The new line is handed its owning collection before it is added, so it knows its
            ' parent and filter side.
            iSelectionLine = New QDbSelectionLine(iSelectionLines, iCharacteristic)
            iSelectionLines.Add(iSelectionLine)
        End If
        Return iSelectionLine
    End Function

    ''' <exclude />
    Public Overrides Sub Clear()
        ' Both collections are emptied before the base clear, so no restriction line survives a
        ' reset of the element.
        SelectionLinesSpace.Clear()
        SelectionLinesState.Clear()
        MyBase.Clear()
    End Sub


    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="SendRedisplayNecessary"]/*'/>
    Public Sub SendRedisplayNecessary(ByVal iE As QDaChangeDetailEventArgs)
        ' Lets selection lines and ranges raise the element's redisplay event, which is only
        ' reachable through the base class.
        MyBase.OnRedisplayNecessary(iE)
    End Sub


    ''' <exclude />
    Friend Overrides Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        ' The directory row is applied first and the selection collections are emptied afterwards,
        ' so later select and range rows start from an empty state instead of adding to earlier
        ' content.
        MyBase.FromTable(isEltDir, iElements)
        Clear()
    End Sub

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="FromTable_1"]/*'/>
    Protected Friend Overridable Overloads Sub FromTable(ByVal iLaytp As String, ByVal iElements As QDcElement)
        'Vorher gelesen
        Me.AreaType = ToAreaType(iLaytp)

        'Ab 3.0 : Durch Filter mit State und Space ist der Kennzeichen SOTP überflüssig geworden
        If pFilterType = QDeFilterType.As30 Then
            ' Relies on pFilterType having been set beforehand by the select-row overload. As30
            ' means the row carried no SOTP value, and the area type then decides the real filter
            ' type.
            If AreaType = QDeAreaType.FilterSpace Then
                'Alte Selektion: Filter-Space
                Me.pFilterType = QDeFilterType.Space
            ElseIf QDgGlobal.AreaChecks.AreaIsSheet(AreaType) Then
                'Alte Selektion: Filter-Space und/oder Filter-State
                Dim iCharacteristic As QDbCharacteristic
                ' In the As30 case the select-row overload has put the characteristic into the
                ' space collection, so index 0 exists here. That characteristic is now also given
                ' a state line.
                iCharacteristic = SelectionLinesSpace(0).Characteristic
                CreateSelectionLine(QDeFilterType.State, iCharacteristic)

                ' Example: a sheet-area element whose space line holds two ranges becomes Both and
                ' keeps the ranges; with zero ranges it becomes State, and the empty space lines
                ' are removed.
                If pSelectionLinesSpace(0).Ranges.Count > 0 Then
                    Me.pFilterType = QDeFilterType.Both
                Else
                    Me.pFilterType = QDeFilterType.State
                    pSelectionLinesSpace.Clear()
                End If
            End If
        End If
    End Sub

    ''' <exclude />
    Protected Overrides Sub FromTable(ByVal isSelect As RSZ_X_SELECT, ByVal iElements As QDcElement)
        ' The base class reads the common select-row fields first; the characteristic is then
        ' created from IOBJNM and the stored SOTP is converted into the filter type.
        MyBase.FromTable(isSelect, iElements)

        Dim iCharacteristic As QDbCharacteristic
        Dim iSelectionLine As QDbSelectionLine
        Dim alt_SOTP As QDeFilterType = QDeFilterType.As30
        iCharacteristic = QDbCharacteristic.Create(isSelect.IOBJNM)
        pFilterType = ToSelectionObjectType(isSelect.SOTP)

        'Ab 3.0 : Durch Filter mit State und Space ist der Kennzeichen SOTP überflüssig geworden
        alt_SOTP = pFilterType
        ' Rows without SOTP are read as space-only. pFilterType itself stays As30 so that the
        ' area-type overload can still convert it later.
        If pFilterType = QDeFilterType.As30 Then
            'In der 30 keine Selektion, dann wird an der Records-Line das SOTP nicht gefüllt
            alt_SOTP = QDeFilterType.Space
        End If

        ' The filter type is tested bit by bit, so a Both row fills a space line and a state line
        ' from the same select row.
        If (alt_SOTP And QDeFilterType.Space) = QDeFilterType.Space Then
            iSelectionLine = CreateSelectionLine(QDeFilterType.Space, iCharacteristic)
            ' The ranges of a reused line are cleared before reading, so loading a select row
            ' replaces its ranges instead of adding to them.
            iSelectionLine.Ranges.Clear()
            iSelectionLine.FromTable(isSelect, iElements)
        End If
        If (alt_SOTP And QDeFilterType.State) = QDeFilterType.State Then
            iSelectionLine = CreateSelectionLine(QDeFilterType.State, iCharacteristic)
            iSelectionLine.Ranges.Clear()
            iSelectionLine.FromTable(isSelect, iElements)
        End If
    End Sub

    ''' <exclude />
    Protected Overrides Sub FromTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
        Dim iCharacteristic As QDbCharacteristic
        Dim iSelectionLine As QDbSelectionLine
        Dim alt_SOTP As QDeFilterType = QDeFilterType.As30

        ' Range rows carry their own SOTP, and the empty case again means space. The value is
        ' passed on to CreateSelectionLine as it is, so it must be exactly Space or State here.
        alt_SOTP = ToSelectionObjectType(isRange.SOTP)

        'Ab 3.0 : Durch Filter mit State und Space ist der Kennzeichen SOTP überflüssig geworden
        If alt_SOTP = QDeFilterType.As30 Then
            'In der 30 keine Selektion, dann wird an der Records-Line das SOTP nicht gefüllt
            alt_SOTP = QDeFilterType.Space
        End If

        ' The characteristic is taken from the global info-object collection by IOBJNM, not newly
        ' created, so its line matches the one made for the select row.
        iCharacteristic = DirectCast(QDgGlobal.InfoObjects.Item(isRange.IOBJNM), QDbCharacteristic)
        iSelectionLine = CreateSelectionLine(alt_SOTP, iCharacteristic)
        iSelectionLine.FromTable(isRange, iElements)
    End Sub


    ''' <exclude />
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        ' The base result is not used; this overload always reports success.
        If MyBase.ToTable(iSource, isEltXRef, iToTableInfo) Then
        End If
        Return True
    End Function

    ''' <exclude />
    Protected Overrides Function ToTable(ByVal itSelect As RSZ_X_SELECTTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim iSelectionLine As QDbSelectionLine
        ' A temporary collection that merges both sides, so each characteristic produces exactly
        ' one select row even when it is restricted in space and state.
        Dim iSelectionLines As New QDcSelectionLine(Me, QDeFilterType.Both, String.Concat(DisplayClassAndMethod(), "- SaveSelectionLines"), True)
        Dim i As Integer = 0
        Dim isSelect As RSZ_X_SELECT

        ' Space lines are numbered 1, 2, … in collection order, and that number is stored on the
        ' line as its space sort position.
        For Each iSelectionLine In Me.SelectionLinesSpace
            i = i + 1
            iSelectionLine.SortSpace = i
            iSelectionLines.Add(iSelectionLine)
        Next

        i = 0
        ' Example: space lines A, B and state lines B, C. A gets SortSpace 1, B gets SortSpace 2
        ' and SortState 1 on the already merged space line of B, and C is added with SortState 2,
        ' giving three rows.
        For Each iSelectionLine In Me.SelectionLinesState
            i = i + 1
            If iSelectionLines.Contains(iSelectionLine.Characteristic) Then
                ' When the characteristic is already merged from the space side, the state sort
                ' number is written onto that merged line instead of onto the state line itself.
                iSelectionLine = iSelectionLines(iSelectionLine.Characteristic)
            Else
                iSelectionLines.Add(iSelectionLine)
            End If
            iSelectionLine.SortState = i
        Next

        'Speicherung der Einschränkungen

        For Each iSelectionLine In iSelectionLines
            isSelect = New RSZ_X_SELECT
            ' Every select row gets the uid this element receives from the to-table info, so all
            ' rows of one selection share the same ELTUID.
            isSelect.ELTUID = UidGet(iToTableInfo)
            ' Subclasses can override this step to change or drop a row; only lines whose ToTable
            ' returns True are added to the table.
            If ToTable(isSelect, iToTableInfo, iSelectionLine) Then
                itSelect.Add(isSelect)
            End If
            ' The temporary sort numbers are cleared after each line is written, so they do not
            ' carry over into the next save.
            iSelectionLine.ClearSort()
        Next
        Return True
    End Function

    Protected Overridable Overloads Function ToTable(ByVal isSelect As RSZ_X_SELECT, ByVal iToTableInfo As QDbToTableInfo, ByVal iSelectionLine As QDbSelectionLine) As Boolean
        ' Default behavior: the selection line fills the select row itself.
        Return iSelectionLine.ToTable(isSelect, iToTableInfo)
    End Function

    ''' <exclude />
    Protected Overrides Function ToTable(ByVal itRange As Communication.RZX0.RSZ_X_RANGETable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
        Dim iSelectionLine As QDbSelectionLine
        Dim iID As Integer

        ' The same iID variable, starting at 0, is passed for every line of both collections,
        ' space lines first and then state lines.
        For Each iSelectionLine In pSelectionLinesSpace
            iSelectionLine.ToTable(iID, itRange, iToTableInfo)
        Next

        For Each iSelectionLine In pSelectionLinesState
            iSelectionLine.ToTable(iID, itRange, iToTableInfo)
        Next
        Return True
    End Function

    ''' <summary>
    ''' Only restricted keyfigures, calculated keyfigures and variables of certain resolved types
    ''' are collected; all other elements are ignored.
    ''' </summary>
    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        Dim tKey As String
        Dim wahr As Boolean = True
        ' wahr is always True, so each branch is an ordinary type test.
        If wahr = TypeOf (iElement) Is QDbRestrictedKeyfigure Then
            cElements.Add(iElement, True)
        ElseIf wahr = TypeOf (iElement) Is QDbCalculatedKeyfigure Then
            cElements.Add(iElement, True)
        ElseIf wahr = TypeOf (iElement) Is QDbVariable Then
            ' The variable type is compared by its resolved string value.
            tKey = DirectCast(iElement, QDbVariable).VariableType.ValueResolved
            '1 Characteristic value, 2 Formula Operand, 5 Hierarchy Node
            If tKey = "1" OrElse tKey = "5" OrElse tKey = "2" Then
                cElements.Add(iElement, True)
            End If
        End If
    End Sub

    ''' <exclude />
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        ' A static local kept on this instance and reused across calls; it is cleared before each
        ' use, so results never leak from one refresh into the next.
        Static cSubElements As QDcElement
        'All children RAS Keyfigures
        If cSubElements Is Nothing Then cSubElements = New QDcElement(String.Concat(DisplayClassAndMethod(), "- old elements"))
        cSubElements.Clear()
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        ' Elements referenced by the lines of both collections become candidates for the new list,
        ' filtered by UsingRefreshAdd.
        SelectionLinesSpace.ElementsGet(cSubElements, GetType(QDbElement))
        SelectionLinesState.ElementsGet(cSubElements, GetType(QDbElement))
        Dim tElement As QDbElement
        For Each tElement In cSubElements
            UsingRefreshAdd(tElement, eElementsNew)
        Next

        'All parent keyfigures,  RKF used in a CKF must be changed
        For Each tElement In [Using]
            UsingRefreshAdd(tElement, eElementsOld)
        Next
    End Sub

    ''' <exclude />
    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        ' Deleting a selection only lists the selection itself; its lines are not added to the
        ' list one by one.
        cDeleteList.Add(Me, True)
    End Sub

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="Description"]/*'/>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    ' Only the object name is replaced with the pooled text; every other
                    ' description type comes from the base class.
                    Return TextPool("158", "Selection")

                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Maps display areas onto collections: filter space, variable, exception, condition,
    ''' InfoProvider and selection detail areas edit the space lines; row, column, aggregated, flat
    ''' and filter state areas edit the state lines; any other area gives Both.
    ''' </summary>
    Public Function ToType(ByVal iDisplayArea As QDeAreaType) As QDeFilterType
        Select Case iDisplayArea
            Case _
            QDeAreaType.FilterSpace, _
            QDeAreaType.Variable, _
            QDeAreaType.Exception, _
            QDeAreaType.Condition, _
            QDeAreaType.InfoProvider, _
            QDeAreaType.SelectionInfoProvider, _
            QDeAreaType.SelectionInfoProviderKeyfigure, _
            QDeAreaType.SelectionDetail
                Return QDeFilterType.Space
            Case _
            QDeAreaType.Row, _
            QDeAreaType.Column, _
            QDeAreaType.Aggregated, _
            QDeAreaType.Flat, _
            QDeAreaType.FilterState
                Return QDeFilterType.State
            Case Else
                Return QDeFilterType.Both
        End Select
    End Function

    ''' <exclude />
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim toDisplay As Integer
        ' Outside the selection detail area, an element in the context's skip list gets no header;
        ' inside that area the header is always drawn by the base class.
        If iDisplayContext.AreaType <> QDeAreaType.SelectionDetail Then
            If iDisplayContext.SkipElements(False).Contains(Me) Then
                toDisplay = 0
            Else
                toDisplay = 1
            End If
        Else
            toDisplay = 1
        End If
        ' When the header is skipped, the function ends without a Return and yields the default
        ' value of the result enum.
        If CBool(toDisplay) Then
            Return MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If
    End Function

    ''' <exclude />
    Overloads Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim iStatus As QDeToDisplayResult = QDeToDisplayResult.Display

        Dim iUserType As QDeAreaType = iDisplayContext.AreaType

        ' The base result decides whether lines are drawn at all, and it is also returned when no
        ' line collection matches.
        iStatus = MyBase.ToDisplayDetail(cView, iDisplayContext)

        Dim iFilterType As QDeFilterType = ToType(iUserType)
        If iFilterType > QDeFilterType.Nil Then
            Trace.Assert(iFilterType >= QDeFilterType.Space, String.Concat(DisplayClassAndMethod(), "- Wrong type"))
            Dim iSelectionLine As QDcSelectionLine = Nothing
            'Leere Selektionsgruppe soll nicht angezeigt werden
            If SelectionLinesSpace.Count = 0 Then iFilterType = iFilterType And Not QDeFilterType.Space
            If SelectionLinesState.Count = 0 Then iFilterType = iFilterType And Not QDeFilterType.State

            'PropertySelector for a Selection has no lines
            If iStatus = QDeToDisplayResult.Display AndAlso iUserType <> QDeAreaType.PropertySelector Then
                If iFilterType = QDeFilterType.Space Then
                    iStatus = SelectionLinesSpace.ToDisplay(cView, iDisplayContext)
                ElseIf iFilterType = QDeFilterType.State Then
                    iStatus = SelectionLinesState.ToDisplay(cView, iDisplayContext)
                End If
            End If
        End If
        Return iStatus

    End Function

#End Region

#Region "Overrides: QDbCommandSubscriber"
    ''' <exclude />
    Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' Commands are matched by name. Paste is always allowed and set to insert below the
        ' target; other names not listed leave the decision to the area.
        Select Case iCommand.Name
            Case "Paste"
                DirectCast(iCommand, QDbCommandPaste).RelativePosition = QDeRelativePositions.Below
                ToCommandAllowed(True, cResult)
            Case "RemoveModelObject", "Cut", "Copy"
                ' Cut, copy and remove are refused in the selection detail area. For
                ' RemoveModelObject a second call also refuses the formula operands area, and both
                ' calls feed into cResult.
                ToCommandAllowed(Not AreaChecks.AreaIsSelectionDetail(iCommandContext.AreaType), cResult)
                If iCommand.Name = "RemoveModelObject" Then
                    ToCommandAllowed(iCommandContext.AreaType <> QDeAreaType.FormulaOperands, cResult)
                End If
            Case Else
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)
        End Select
        ' The base class gets the last word after this type has made its own decision.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner\include_En\QDbSelection.xml" path='doc/doc_entry[@id="ContextMenu"]/*'/>
    Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' In the selection detail area the drilldown, inclusion, characteristic-change and
        ' multiple-selection entries are removed from the menu by clearing their flags before the
        ' base class adds its own changes.
        If iCommandContext.AreaType = QDeAreaType.SelectionDetail Then
            cPopupMenu = cPopupMenu And Not (QDePopupMenu.CanRemoveDrilldown Or _
                                             QDePopupMenu.ChangeInclusive Or _
                                             QDePopupMenu.ChangeFilterCharacteristic Or _
                                             QDePopupMenu.MultipleSelection)
        End If

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            ' A selection lists no dependencies here.
            Return Nothing
        End Get
    End Property

    '----------------------------------------------------------------------
    '''<exclude/>
    Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim iCharacteristic As QDbCharacteristic = Nothing
        Dim iSelectCharacteristic As Boolean

        ' Only pastes into the selection detail area with a value-type or characteristic source
        ' are handled here; other pastes with a source return False, and pastes without a source
        ' go to the base class.
        If iPasteInfo.SourceAvailable Then
            'Space and State Selections for a single characteristic can not pasted in one cluster, because Selection detail area
            'shows whether all Space or all State selections are displayed in a single line
            If iPasteInfo.TargetAreaType = QDeAreaType.SelectionDetail Then
                If iPasteInfo.SourceIsValueType() Then
                    ' A value-type source is pasted under the characteristic it is shown with in
                    ' its source view.
                    iCharacteristic = DirectCast(iPasteInfo.Source, IQDValueType).DisplayCharacteristic(iPasteInfo.SourceView)
                    iSelectCharacteristic = True
                ElseIf iPasteInfo.SourceIsCharacteristic Then
                    iCharacteristic = DirectCast(iPasteInfo.Source, QDbCharacteristic)
                    iSelectCharacteristic = True
                End If

                ' This always inserts at position 0. The inner result is returned to the
                ' caller.
                If iSelectCharacteristic Then Return Paste(iCharacteristic, 0, iPasteInfo, eUndoBuffer)
            End If
        Else
            Return MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        End If
    End Function

    Public Overridable Overloads Function Paste(ByVal iCharacteristic As QDbCharacteristic, _
                                                ByVal iPosition As Integer, _
                                                ByVal iPasteInfo As QDbPasteInfo, _
                                                ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim Changed As Boolean
        ' A static local kept on this instance and reused only as a lookup key: its Low is set to
        ' each pasted object and its Key is read right away to find an existing range.
        Static iSearchRange As New QDbRange

        If iPasteInfo.SourceAvailable Then
            If RequestAccessLevel(QDeAccess.Edit) Then
                ' The undo state is recorded before any change is made, even if the paste turns
                ' out to change nothing.
                ToUndo(eUndoBuffer, iPasteInfo.TargetContext)

                Dim iRange As QDbRange
                Dim iView As IQDView
                Dim iSelectionLine As QDbSelectionLine
                Dim iRanges As QDcRange
                Dim iFilterType As QDeFilterType
                ' The target area decides whether the space or the state line is edited, and the
                ' line is created if the characteristic has none yet.
                iFilterType = ToType(iPasteInfo.TargetAreaType)
                iSelectionLine = CreateSelectionLine(iFilterType, iCharacteristic)
                iRanges = iSelectionLine.Ranges
                ' Same source and target area means a reorder within this element: attributes are
                ' reordered in the Using list, ranges within the line's range collection.
                If iPasteInfo.SourceAreaType = iPasteInfo.TargetAreaType Then
                    'Move ranges and attributes
                    Dim i As Integer
                    Dim iElement As QDbElement
                    If iPasteInfo.SourceIsAttribute Then
                        'Displaysequenz der Attribute
                        Dim tAttribute As QDbAttribute = Nothing
                        Dim cAttributes As New QDcElement(String.Concat(DisplayClassAndMethod(), "- Attributes to Move"))
                        ' Collects the attributes among the used elements and numbers them 0, 1, …
                        ' in their current order before the target attribute is looked up.
                        For Each iElement In [Using]
                            If TypeOf iElement Is QDbAttribute Then cAttributes.Add(iElement, False)
                        Next
                        i = 0
                        For Each iElement In cAttributes
                            Me(iElement) = i
                            i += 1
                        Next

                        'Merkt sich das Attribut an der ZielPosition
                        If iPosition < i Then tAttribute = DirectCast(cAttributes(iPosition), QDbAttribute)

                        cAttributes.Clear()

                        'Benutzt als Flag
                        For Each iView In iPasteInfo.SourceViews
                            iElement = DirectCast(iView.ModelObject, QDbElement)
                            iElement.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                            cAttributes.Add(iElement, False)
                            ' Each moved attribute is first placed after all used elements, then
                            ' put back at consecutive positions that start at the remembered
                            ' attribute.
                            Me(iElement) = [Using].Count
                        Next
                        If tAttribute Is Nothing Then
                            'Wurde am Ende der Attribute eingefügt
                            iPosition = [Using].Count
                        Else
                            'Wurde vor einem anderen Range eingefügt
                            iPosition = [Using].IndexOf(tAttribute)
                        End If
                        ' A negative index is clamped to 0, which puts the moved elements at the
                        ' front.
                        If iPosition < 0 Then iPosition = 0
                        For Each iElement In cAttributes
                            [Using].IndexOf(iElement) = iPosition
                            iPosition += 1
                        Next
                    Else
                        'Displaysequenz der Ranges
                        Dim tRange As QDbRange = Nothing

                        Dim cRanges As New QDcRange(String.Concat(DisplayClassAndMethod(), "- Ranges to Move"))
                        ' Example: ranges r0 to r3 with target position 1 remembers r1. Moving r3
                        ' removes it and then inserts it before r1, giving r0, r3, r1, r2.
                        If iPosition < iRanges.Count Then tRange = iRanges(iPosition)
                        For Each iView In iPasteInfo.SourceViews
                            iRange = DirectCast(iView.ModelObject, QDbRange)
                            iRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                            cRanges.Add(iRange)
                            iRanges.Remove(iRange)
                        Next
                        If tRange Is Nothing Then
                            'Wurde am Ende der Ranges eingefügt
                            iPosition = iRanges.Count
                        Else
                            'Wurde vor einem anderen Range eingefügt
                            iPosition = iRanges.IndexOf(tRange)
                        End If
                        ' When the remembered range was itself one of the moved ranges, the index
                        ' lookup no longer finds it, and the clamp places the moved ranges at the
                        ' front.
                        If iPosition < 0 Then iPosition = 0
                        For Each iRange In cRanges
                            iRanges.Insert(iPosition, iRange)
                            iPosition += 1
                        Next
                    End If
                    Changed = True
                ElseIf iPasteInfo.SourceAreaType = QDeAreaType.InfoProvider OrElse _
                   iPasteInfo.SourceAreaType = QDeAreaType.SelectionInfoProvider OrElse _
                   iPasteInfo.SourceAreaType = QDeAreaType.SelectionInfoProviderKeyfigure Then
                    If iPasteInfo.SourceIsValueType Then
                        'CUnique-Characteristic is only from a ValueType, e.g. a Nodename
                        'to change it to another with only one selection
                        If iCharacteristic.SelectionMode = QDeSelectionMode.CellUnique Then
                            iRanges.Clear()
                            iPosition = 0
                        End If
                        Dim iVariable As IQDNamedObject
                        For Each iView In iPasteInfo.SourceViews
                            iVariable = DirectCast(iView.ModelObject, IQDNamedObject)
                            iSearchRange.Low = iVariable
                            ' A value already present is not added twice; the existing range only
                            ' gets the focus.
                            If iRanges.Contains(iSearchRange.Key) Then
                                iRange = iRanges.Item(iSearchRange.Key)
                            Else
                                ' New ranges include the pasted value with the Equal operator and
                                ' are inserted at increasing positions, keeping the order of the
                                ' pasted values.
                                iRange = New QDbRange(iRanges, iPosition)
                                iRange.Low = iVariable
                                iRange.Sign = QDeSign.Include
                                iRange.Operator = QDeOpt.Equal
                                iPosition += 1
                                ' Pasted variables are added to this element's Using list, so the
                                ' variable order refresh below picks them up.
                                If TypeOf iVariable Is QDbVariable Then
                                    Me.UsingAdd(DirectCast(iVariable, QDbVariable))
                                End If
                            End If
                            iRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                        Next
                        ' The line is expanded in the target area instead of the element, so the
                        ' new ranges show up right away.
                        iSelectionLine.ExpandOnNextRefresh = True
                        iSelectionLine.Expanded(iPasteInfo.TargetAreaType) = True
                        ExpandOnNextRefresh = False
                    ElseIf iPasteInfo.SourceIsAttribute Then
                        Dim iAttributeMeta As QDbAttributeMeta
                        Dim iAttribute As QDbAttribute
                        For Each iView In iPasteInfo.SourceViews
                            iAttributeMeta = DirectCast(iView.ModelObject, QDbAttributeMeta)
                            iAttribute = QDbAttribute.Create(iAttributeMeta)
                            UsingAdd(iAttribute)
                            ' UsingAdd runs first; the attribute is moved to the requested
                            ' position only while that position is still inside the Using list,
                            ' otherwise it stays where UsingAdd placed it.
                            If iPosition < Me.Using.Count Then
                                Me(iAttribute) = iPosition
                                iPosition += 1
                            End If
                            iAttribute.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                        Next
                        ExpandOnNextRefresh = True
                        Expanded(iPasteInfo.TargetAreaType) = True
                    End If
                    Changed = True
                Else
                    Select Case iPasteInfo.SourceAreaType
                        ' Ranges from filter or selection-detail areas are cloned, so the source
                        ' element keeps its own ranges; a range with the same key in the target is
                        ' reused and not duplicated.
                        Case QDeAreaType.FilterSpace, QDeAreaType.FilterState, QDeAreaType.SelectionDetail
                            For Each iView In iPasteInfo.SourceViews
                                Dim iSourceRange As QDbRange = DirectCast(iView.ModelObject, QDbRange)
                                'If the Current Variable has no Ranges, then there is no CurrentRangeKey
                                If iRanges.Contains(iSourceRange.Key) Then
                                    iRange = iRanges.Item(iSourceRange.Key)
                                Else
                                    iRange = DirectCast(iSourceRange.Clone, QDbRange)
                                    iRanges.Insert(iPosition, iRange)
                                    iPosition += 1
                                End If
                                iRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                            Next
                            iSelectionLine.ExpandOnNextRefresh = True
                            Expanded(iPasteInfo.TargetAreaType) = True
                            ExpandOnNextRefresh = False
                            Changed = True
                    End Select
                End If
                ' Source areas not handled above leave Changed False, so nothing is marked changed
                ' and the variable order is not refreshed.
                If Changed Then
                    Me.Changed = True
                    'Variables need to be resorted and need to be added
                    iPasteInfo.ApplicationData.Query.VariableOrder.UsingRefresh()
                End If
            End If
        End If
        Return Changed
    End Function

#End Region

#Region "Properties: IQDPropertyProvider"

    Public ReadOnly Property SelectionLinesSpace() As QDcSelectionLine
        Get
            Return pSelectionLinesSpace
        End Get
    End Property
    Public ReadOnly Property SelectionLinesState() As QDcSelectionLine
        Get
            Return pSelectionLinesState
        End Get
    End Property

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner\include_En\QDbSelection.xml" path='doc/doc_entry[@id="SelectionLines"]/*'/>
    Default Public ReadOnly Property SelectionLines(ByVal iType As QDeFilterType) As QDcSelectionLine
        Get
            Dim iSelectionLines As QDcSelectionLine = Nothing
            If iType = QDeFilterType.Space Then
                iSelectionLines = SelectionLinesSpace
            ElseIf iType = QDeFilterType.State Then
                iSelectionLines = SelectionLinesState
            Else
                Trace.Assert(False, String.Concat(DisplayClassAndMethod(), "- Wrong SelectionObjectType"))
            End If
            Return iSelectionLines
        End Get
    End Property


    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="CKeyfigure"]/*'/>
    Public Overridable ReadOnly Property Keyfigure() As IQDPropertiesKeyfigure
        Get
            Dim iKeyfigure As IQDPropertiesKeyfigure = Nothing
            ' Only space lines are searched. When several of them are keyfigure lines, the last
            ' one wins, and its first range's Low is taken as the keyfigure.
            If IsSelectionSpace Then
                Dim iSelectionLine As QDbSelectionLine
                For Each iSelectionLine In SelectionLinesSpace
                    If iSelectionLine.IsKeyfigure Then
                        iKeyfigure = DirectCast(iSelectionLine.Ranges(0).Low, IQDPropertiesKeyfigure)
                    End If
                Next
            End If
            Return iKeyfigure
        End Get
    End Property

    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            ' The cached field is reset on every read and set again from the current space lines,
            ' so it always matches the current collection.
            pIsKeyfigure = False
            If IsSelectionSpace Then
                Dim iSelectionLine As QDbSelectionLine
                For Each iSelectionLine In SelectionLinesSpace
                    If iSelectionLine.IsKeyfigure Then
                        pIsKeyfigure = True
                        Exit For
                    End If
                Next
            End If
            Return pIsKeyfigure
        End Get
    End Property

    Public Overridable ReadOnly Property IsKeyfigureAllowed() As Boolean
        Get
            ' A keyfigure is allowed when there are no space lines, or when at least one space
            ' line already holds a keyfigure.
            Return Not IsSelectionSpace OrElse IsKeyfigure
        End Get
    End Property

    ''' <exclude />
    Public Overloads ReadOnly Property IsSelectionSpace() As Boolean
        Get
            ' With a missing collection the getter ends without a Return and yields False, the
            ' same answer as for an empty collection.
            If Not SelectionLinesSpace Is Nothing Then
                Return SelectionLinesSpace.Count > 0
            End If
        End Get
    End Property
    ''' <exclude />
    Public Overloads ReadOnly Property IsSelectionState() As Boolean
        Get
            If Not SelectionLinesState Is Nothing Then
                Return SelectionLinesState.Count > 0
            End If
        End Get
    End Property
    ''' <exclude />
    Public ReadOnly Property IsSelectionStateRestricted() As Boolean
        Get
            Dim iSelectionLineState As QDbSelectionLine
            For Each iSelectionLineState In Me.SelectionLinesState
                ' A state line without ranges does not count; at least one state line must hold a
                ' range.
                If iSelectionLineState.Ranges.Count > 0 Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property
    ''' <exclude />
    Public ReadOnly Property IsSelectionSpaceRestricted() As Boolean
        Get
            Dim iSelectionLineSpace As QDbSelectionLine
            For Each iSelectionLineSpace In Me.SelectionLinesSpace
                If iSelectionLineSpace.Ranges.Count > 0 Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    Public Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
        Dim iResult As Boolean
        ' The space collection is checked first, and the state collection only when the space
        ' collection does not contain the characteristic.
        iResult = SelectionLinesSpace.Contains(iCharacteristic)
        If Not iResult Then iResult = SelectionLinesState.Contains(iCharacteristic)
        Return iResult
    End Function
#End Region

#Region "Debugging"
    ''' <exclude />
    Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        MyBase.DebugProtocol(cProtocol)
        Dim iSelectionLine As QDbSelectionLine
        ' Each side that has lines is written as an indented block under its own heading; empty
        ' sides are left out.
        If Me.IsSelectionSpace Then
            cProtocol.Indent()
            cProtocol.WriteLine("SelectionSpace")
            For Each iSelectionLine In SelectionLinesSpace
                iSelectionLine.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
        If Me.IsSelectionState Then
            cProtocol.Indent()
            cProtocol.WriteLine("SelectionState")
            For Each iSelectionLine In SelectionLinesState
                iSelectionLine.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If
    End Sub

    ''' <exclude />
    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)
        MyBase.DebugTreeNode(iParent)
        Dim iSubTreeRoot As QDbProtocolNode
        Dim iSubTreeChild As QDbProtocolNode
        Dim iDebugSupport As IQDDebugSupport
        ' Mirrors DebugProtocol as a tree, with one child node per line under a root node for each
        ' side that has lines.
        If Me.IsSelectionSpace Then
            iSubTreeRoot = New QDbProtocolNode("SelectionSpace")
            iParent.Nodes.Add(iSubTreeRoot)
            For Each iDebugSupport In SelectionLinesSpace
                iSubTreeChild = New QDbProtocolNode
                iDebugSupport.DebugTreeNode(iSubTreeChild)
                iSubTreeRoot.Nodes.Add(iSubTreeChild)
            Next
        End If
        If Me.IsSelectionState Then
            iSubTreeRoot = New QDbProtocolNode("SelectionState")
            iParent.Nodes.Add(iSubTreeRoot)
            For Each iDebugSupport In SelectionLinesState
                iSubTreeChild = New QDbProtocolNode
                iDebugSupport.DebugTreeNode(iSubTreeChild)
                iSubTreeRoot.Nodes.Add(iSubTreeChild)
            Next
        End If
    End Sub
#End Region

#Region "Properties"

    '----------------------------------------------------------------------
    ''' <include file="QueryDesigner/include_En/QDbSelection.xml" path='doc/doc_entry[@id="Name"]/*'/>
    Private Shadows Property Name() As String Implements IQDProperties.Name
        Get
            Dim iName As String = ""
            ' The keyfigure's name is used only when there is exactly one space line, for example
            ' a cell restricted to one keyfigure; otherwise, or when no keyfigure is found, the
            ' stored base name is used.
            If IsSelectionSpace AndAlso SelectionLinesSpace.Count = 1 Then
                Dim iObject As IQDNamedObject = DirectCast(Keyfigure, IQDNamedObject)
                'iObject may be nothing, if the cell holds a nodename instead of a keyfigure
                If Not iObject Is Nothing Then
                    iName = iObject.Name
                End If
            End If
            If iName = "" Then
                iName = MyBase.Name.Value
            End If
            Return iName
        End Get
        Set(ByVal Value As String)
            ' Writing the name always goes to the stored base name, so a name derived from the
            ' keyfigure is never stored.
            MyBase.Name.Value = Value
        End Set
    End Property

    Overloads Overrides ReadOnly Property Text() As QDpText
        Get
            Return MyBase.Text
        End Get
    End Property
#End Region

#Region "PropertyProvider"
    ''' <exclude />
    Overridable Overloads Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        ' Property lookups are answered by the selection's keyfigure, which is Nothing when no
        ' space line holds a keyfigure.
        Return Keyfigure
    End Function

#End Region

End Class
