Option Strict On
Option Explicit On

Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.Communication

'******************************************************************************
'* Class........: QDbSelection
'* Super Class..: QDbElement
'*
'* Description..: This class inherits from the QDbElement class and serves as
'*                Superclass  for the subelements of selections
'******************************************************************************
Friend MustInherit Class QDbSelection
    Inherits QDbElement
    Implements IQDPropertiesKeyfigure
    Implements IQDPropertyProvider
    Protected pIsKeyfigure As Boolean

    'Class variables
    '###############
    'instance variables (SelectionLines)
    Protected pSelectionLinesSpace As New QDcSelectionLine(Me, QDeFilterType.Space, "QDbSelection-SelectionSpace", False)
    Protected pSelectionLinesState As New QDcSelectionLine(Me, QDeFilterType.State, "QDbSelection-SelectionState", False)

    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Initial only when neither the space nor the state holds any line. Ranges are not
            ' considered.
            Dim result As Boolean = True
            If Me.IsSelectionSpace Then
                result = False
            ElseIf Me.IsSelectionState Then
                result = False
            End If

            Return result
        End Get
    End Property


    '******************************************************************************
    '* Class........: QDbSelection 
    '* Property     : SelectionLines
    '*
    '* Description..: This Property returns the collection of class 
    '* @return       : [object] selectionline
    '******************************************************************************
    Public ReadOnly Property SelectionLinesSpace() As QDcSelectionLine
        Get
            Return Me.pSelectionLinesSpace
        End Get
    End Property
    Public ReadOnly Property SelectionLinesState() As QDcSelectionLine
        Get
            Return Me.pSelectionLinesState
        End Get
    End Property
    '*******************************************************************************
    '*  methods for multiple selection in dialogs
    '*******************************************************************************
    '* Class........: QDbSelection 
    '*
    '* Returns the SelectionLineCollection related to the table argument
    '******************************************************************************
    Default Public ReadOnly Property SelectionLines(ByVal iType As QDeFilterType) As QDcSelectionLine
        Get
            ' Both and any other value log a failure and return Nothing, so callers must pass
            ' Space or State.
            Dim result As QDcSelectionLine = Nothing

            If iType = QDeFilterType.Space Then
                result = Me.SelectionLinesSpace
            ElseIf iType = QDeFilterType.State Then
                result = Me.SelectionLinesState
            Else
                Log.Trace.Fail(QDgGlobal.DisplayClassAndMethod & "- Wrong SelectionObjectType", "")
            End If

            Return result
        End Get
    End Property

    Public Overridable ReadOnly Property Keyfigure() As IQDPropertiesKeyfigure
        Get
            ' Only space lines are checked, and the low value of the first range of a
            ' key-figure line is used. If several lines are key figures, the last one found is
            ' returned.
            Dim result As IQDPropertiesKeyfigure = Nothing
            If Me.IsSelectionSpace Then
                For Each SelectionLine As QDbSelectionLine In Me.SelectionLinesSpace
                    If SelectionLine.IsKeyfigure Then result = CType(SelectionLine.Ranges(0).Low, IQDPropertiesKeyfigure)
                Next
            End If
            Return result
        End Get
    End Property

    Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDElement.IsKeyfigure
        Get
            ' Recomputed on every read. The field only caches the latest result.
            Me.pIsKeyfigure = False
            If Me.IsSelectionSpace Then
                For Each lSelectionLine As QDbSelectionLine In Me.SelectionLinesSpace
                    If lSelectionLine.IsKeyfigure Then
                        Me.pIsKeyfigure = True
                        Exit For
                    End If
                Next
            End If
            Return Me.pIsKeyfigure
        End Get
    End Property

    Public Overridable ReadOnly Property IsKeyfigureAllowed() As Boolean
        Get
            ' False only when the space has lines and none of them is a key figure. An empty
            ' space allows a key figure.
            Return Not (Me.IsSelectionSpace AndAlso Not Me.IsKeyfigure)
        End Get
    End Property

    Public Overridable ReadOnly Property IsSelectionSpace() As Boolean
        Get
            ' When the collection is Nothing, the getter ends without Return and yields the
            ' Boolean default False.
            If Me.SelectionLinesSpace IsNot Nothing Then Return (Me.SelectionLinesSpace.Count > 0)
        End Get
    End Property

    Public ReadOnly Property IsSelectionState() As Boolean
        Get
            If Me.SelectionLinesState IsNot Nothing Then Return (Me.SelectionLinesState.Count > 0)
        End Get
    End Property

    Public ReadOnly Property IsSelectionStateRestricted() As Boolean
        Get
            ' Existing lines alone do not count. At least one line must carry a range.
            For Each lSelectionLine As QDbSelectionLine In Me.SelectionLinesState
                If lSelectionLine.Ranges.Count > 0 Then Return True
            Next
            Return False
        End Get
    End Property

    Public ReadOnly Property IsSelectionSpaceRestricted() As Boolean
        Get
            For Each lSelectionLine As QDbSelectionLine In Me.SelectionLinesSpace
                If lSelectionLine.Ranges.Count > 0 Then Return True
            Next
            Return False
        End Get
    End Property

    '******************************************************************************
    '* Class        : QDbSelection.vb
    '* Method       : New
    '* Description : Constructor
    '******************************************************************************
    Public Sub New()
        MyBase.new()
        ' Both constructors run Init after the base constructor, so every instance gets the
        ' same element type and required tables.
        Me.Init()
    End Sub 'New

    Public Sub New(ByVal iUid As String)
        MyBase.new(iUid)
        Me.Init()
    End Sub

    Private Sub Init()
        '###############
        'set variables
        '###############
        Me.pElementType = QDeElementType.Selection
        Me.pRequiredTables = CType(513, IRZX0.QueryTableName)
    End Sub


    '******************************************************************************
    ' * Class        : QDbSelection (internal, static)
    ' * Method       : Create
    ' *
    ' * Description  : Create a new selection of the proper subclass, as needed to
    ' *                represent the given element directory record
    ' *
    ' * Parameter   
    ' * @param       : [in]  isEltDir: reference to the RSZ_X_ELTDIR record  
    ' * @param       : [in]  iTables: a reference to the collections 
    ' * @param       : [in]  iWithInit: If true, the subclass will set the Initial flag
    ' * @return      : [out] QDbSelection
    ' ******************************************************************************
    Friend Overloads Shared Function Create(ByVal isEltDir As RZX0.RSZ_X_ELTDIR, ByVal iTables As Hashtable, ByVal iWithInit As Boolean) As QDbSelection
        ' The subtype is decided in a fixed order, and a later match overrides an earlier one.
        ' SUBDEFTP comes first. Then come ISCELL and REUSABLE, where REUSABLE wins when both
        ' are set. Then the select table is checked, with the condition key tested before the
        ' exception key. Last comes the cross-reference table.
        Dim element As QDbElement = Nothing
        Dim excep As QDxElementException
        Dim eltDirSubtype As QDeElementType = QDeElementType.Nil

        eltDirSubtype = QDgEnum.ToElementType(isEltDir.SUBDEFTP)
        'In BW the information about the element subtype is not directly
        'included in the set of tables transferred. Therefore we need
        'to analyze the set of table in order to identify the subtype
        If eltDirSubtype = QDeElementType.Nil Then
            If isEltDir.ISCELL = QDgEnum.ToAbap(True) Then
                eltDirSubtype = QDeElementType.Cell
            End If

            If isEltDir.REUSABLE = QDgEnum.ToAbap(True) Then
                eltDirSubtype = QDeElementType.RestrictedKeyfigure
            End If

            If eltDirSubtype = QDeElementType.Nil Then
                ' When the flags decide nothing, iTables must contain the hashed select table.
                ' A missing entry yields Nothing, and the lookup below then fails.
                Dim lSelectHashtable As Hashtable = CType(iTables(QDeTableName.HashedSelect), Hashtable)
                Dim lSelect As RZX0.RSZ_X_SELECT
                'when prefix <r_uid>1CONDITION exists, then it is of type condition
                lSelect = CType(lSelectHashtable(isEltDir.ELTUID & "1CONDITION"), RZX0.RSZ_X_SELECT)
                If lSelect Is Nothing Then
                    'when prefix <r_uid>1EXCEPTION exists, then dealing with exception
                    lSelect = CType(lSelectHashtable(isEltDir.ELTUID & "1EXCEPTION"), RZX0.RSZ_X_SELECT)
                    If lSelect IsNot Nothing Then
                        eltDirSubtype = QDeElementType.Exception
                    End If
                Else
                    eltDirSubtype = QDeElementType.Condition
                End If
            End If

            'still undefined, then must be a member selection or a drilldown
            If eltDirSubtype = QDeElementType.Nil Then
                'assume that it is a drilldown
                'then eltDirSubtype is assigned  the member type in case it it found as member in the hash table
                eltDirSubtype = QDeElementType.Drilldown
                Dim lEltXref As Hashtable = CType(iTables(QDeTableName.HashedEltXRef), Hashtable)
                'member selection
                If lEltXref.ContainsKey(isEltDir.ELTUID) Then
                    eltDirSubtype = QDeElementType.StructureMember
                End If
                'restricted keyfigure
                If lEltXref.ContainsKey(isEltDir.ELTUID & "R") Then
                    eltDirSubtype = QDeElementType.RestrictedKeyfigure
                End If
            End If

            If eltDirSubtype = QDeElementType.Nil Then
                excep = New QDxElementException(String.Format("Unable to detect element type for Element {0} ({1})", isEltDir.TXTLG, isEltDir.ELTUID))
                excep.Uid = isEltDir.ELTUID
                Throw excep
            End If
        End If
        Select Case eltDirSubtype
            Case QDeElementType.Condition
                element = QDbCondition.Create(isEltDir.ELTUID)
            Case QDeElementType.Drilldown
                element = QDbDrilldown.Create(isEltDir.ELTUID)
            Case QDeElementType.Exception
                element = QDbException.Create(isEltDir.ELTUID)
            Case QDeElementType.StructureMember
                element = QDbStructureMemberSelection.Create(isEltDir.ELTUID, iWithInit)
            Case QDeElementType.Cell
                element = QDbCellSelection.Create(isEltDir.ELTUID)
            Case QDeElementType.RestrictedKeyfigure
                element = QDbRestrictedKeyfigure.Create(isEltDir.ELTUID)
            ' An unrecognized subtype leaves the element as Nothing, so Create returns
            ' Nothing.
            Case Else
                Log.Trace.Fail("Undefined SubElementType", "")
        End Select
        Return CType(element, QDbSelection)
    End Function '(isEltDir, iTables, iWithInit)


    '******************************************************************************
    ' * Class        : [org] QDbSelection 
    ' * Method       : CreateSelectionLine with given Area Type
    ' *
    ' * Description  : Add a SelectionLine to the SelectionLines with AreaType
    ' *                regarding for the type (space or state).
    ' * Change       : Added for Reporting Integration
    ' *
    ' * Parameter
    ' * @param       : [in]  iType: the area type
    ' * @param       : [in]  iCharacteristic the new selection line's characteristic
    ' * @return      : [out] The new QDbSelectionLine
    ' ******************************************************************************
    Friend Function CreateSelectionLine(ByVal iType As QDeAreaType, ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
        Return CreateSelectionLine(Me.ToType(iType), iCharacteristic)
    End Function

    '******************************************************************************
    ' * Class        : [org] QDbSelection
    ' * Method       : CreateSelectionLine with given Filter Type
    ' *
    ' * Description  : Add a SelectionLine to the SelectionLines regarding the
    ' *                filter type (space or state).
    ' *
    ' * Parameter
    ' * @param       : [in]  iType: the filter Type
    ' * @param       : [in]  iCharacteristic the new selection line's characteristic
    ' * @return      : [out] The new QDbSelectionLine
    ' ******************************************************************************
    Friend Function CreateSelectionLine(ByVal iType As QDeFilterType, _
                                                 ByVal iCharacteristic As QDbCharacteristic) As QDbSelectionLine
        Log.Trace.Assert(iType > 0, QDgGlobal.DisplayClassAndMethod() & "- Wrong type")
        ' Only Space and State resolve to a collection. Any other type, including Both, makes
        ' SelectionLines return Nothing.
        Dim xSelectionLines As QDcSelectionLine = Me.SelectionLines(iType)
        ' Each collection holds at most one line per characteristic. An existing line is
        ' returned unchanged, with its ranges.
        If xSelectionLines.Contains(iCharacteristic) Then
            Return xSelectionLines(iCharacteristic)
        Else
            Dim selectionLine As New QDbSelectionLine(xSelectionLines, iCharacteristic)
            xSelectionLines.Add(selectionLine)
            Return selectionLine
        End If
    End Function


    '******************************************************************************
    '* Class........: QDbSelection 
    '* Method.......: Clear
    '*
    '* Description..: This method clears the selection lines of space and state
    '******************************************************************************
    Public Overrides Sub Clear()
        ' Both parts are emptied before the base class clears its own state.
        Me.SelectionLinesSpace.Clear()
        Me.SelectionLinesState.Clear()
        MyBase.Clear()
    End Sub

    '******************************************************************************
    '* Class........: QDbSelection
    '* Method.......: SendRedisplayNecessary
    '*
    '* Description..: Sends the message that the dependent views need to be re-displayed
    '*                This is done by raising the event RedisplayNecessary
    '*
    '* Parameter
    '* @param       : [in]  iE: DetailChangeEventArgs
    '******************************************************************************
    Public Sub SendRedisplayNecessary(ByVal iE As QDaChangeDetailEventArgs)
        MyBase.OnRedisplayNecessary(iE)
    End Sub

    '*********************************************************************
    '* Class........: QDbSelection
    '* Method.......: FromTable
    '*
    '* Description..: Create an element from its table lines
    '*                This function reads the attribute values for an element
    '*                from the incoming tables
    '* Parameter   :
    '* @param      : [in] isEltDir: reference to the RSZ_X_ELTDIR record
    '* @param      : [in] iElements: reference to the elements collection
    '*********************************************************************
    Friend Overrides Sub FromTable(ByVal isEltDir As RZX0.RSZ_X_ELTDIR, _
                                   ByVal iElements As QDcElement)
        MyBase.FromTable(isEltDir, iElements)
        ' Clears the lines after the base read, so the selection is rebuilt only from the
        ' select and range rows that follow.
        Me.Clear()
    End Sub

    Protected friend Overloads Overridable Sub FromTable(ByVal iLaytp As String, ByVal iElements As QDcElement)
        Me.AreaType = QDgEnum.ToAreaType(iLaytp)
        'compatibility:
        If (Me.pFilterType = QDeFilterType.As30) Then
            If (Me.AreaType = QDeAreaType.FilterSpace) Then
                Me.pFilterType = QDeFilterType.Space
            Else
                If (QDgGlobal.AreaChecks.AreaIsSheet(Me.AreaType)) Then
                    'convert to current QD structure
                    'The case that the selection is set in SELECT statements is covered in the overridden function FromTable for the Select statements
                    If (Me.SelectionLinesSpace.Count > 0) Then
                        ' Only the first space line is examined, and only its characteristic
                        ' is carried over. Its ranges are not copied into the new state line.
                        Dim aCharacteristic As QDbCharacteristic = Me.SelectionLinesSpace(0).Characteristic
                        Me.CreateSelectionLine(QDeFilterType.State, aCharacteristic)
                        'compatibility checking
                        If (Me.pSelectionLinesSpace(0).Ranges.Count > 0) Then
                            Me.pFilterType = QDeFilterType.Both
                        Else
                            Me.pFilterType = QDeFilterType.State
                            Me.pSelectionLinesSpace.Clear()
                        End If
                    ElseIf (Not ErrorBag.ContainsKey("MissingSelect")) Then
                        ErrorBag.Add("MissingSelect", Me)
                    End If
                End If
            End If
        End If
    End Sub

    Public Overrides Sub RepairFinish()
        MyBase.RepairFinish()
        ' Runs only after a repair and only when "MissingSelect" was recorded. The key is
        ' removed first, so the messages are produced once.
        If IsRepaired AndAlso ErrorBag.Contains("MissingSelect") Then
            ErrorBag.Remove("MissingSelect")
            Dim lParent As QDbElement = ParentComponent()
            If lParent IsNot Nothing Then
                'repair dialog triggers repair of selection after "cld" and "config"
                If Not lParent.HasMessages Then
                    'if parent has messages just let him be
                    If IsInitial Then
                        lParent.MessageList.Add(Me, _
                                                QDeAreaType.Nil, _
                                                QDeMessageType.Warning, _
                                                MessageKeyEnum.QD0052, _
                                                Me.Description(QDeDescriptionType.ObjectName), _
                                                Me.Uid, _
                                                lParent.Description(QDeDescriptionType.ObjectName), _
                                                lParent.Description(QDeDescriptionType.Text))
                        lParent.UsingRemove(Me)
                    Else
                        MessageList.Add(Me, _
                                        QDeAreaType.Nil, _
                                        QDeMessageType.Warning, _
                                        MessageKeyEnum.QD0053, _
                                        Me.Description(QDeDescriptionType.ObjectName), _
                                        Me.Description(QDeDescriptionType.Text), _
                                        "", _
                                        "")
                    End If
                    lParent.MessageList.Add(lParent, _
                                            QDeAreaType.Nil, _
                                            QDeMessageType.Information, _
                                            MessageKeyEnum.QD0980, _
                                            lParent.Description(QDeDescriptionType.ObjectName), _
                                            lParent.Description(QDeDescriptionType.Text), _
                                            "", _
                                            "")

                End If
            End If
        End If

    End Sub

    '######################################################################
    '### select
    '######################################################################
    '*********************************************************************
    '* Class........: QDbSelection
    '* Method.......: FromTable
    '*
    '* Description..: Build the object from the information in the given QDcTableRow
    '*
    '* Parameter
    '* @param       : [in]  isSelect: The table row to build the object from
    '*                             (representing the next range of a selection)
    '* @param      : [in]  iElements: TheElements collection
    '*********************************************************************
    Protected Overrides Sub FromTable(ByVal isSelect As RZX0.RSZ_X_SELECT, _
                                      ByVal iElements As QDcElement)
        Dim oCharacteristic As QDbCharacteristic
        Dim xSelectionLine As QDbSelectionLine
        Dim lFilterType As QDeFilterType = QDeFilterType.As30
        MyBase.FromTable(isSelect, iElements)
        oCharacteristic = QDbCharacteristic.Create(isSelect.IOBJNM)
        ' pFilterType keeps the raw As30 value, and only the local copy is redirected to
        ' Space. The later FromTable(iLaytp) depends on seeing As30 to convert the old layout.
        ' Each select row overwrites pFilterType, so the last row read decides it.
        Me.pFilterType = QDgEnum.ToSelectionObjectType(isSelect.SOTP)
        lFilterType = Me.pFilterType

        If Me.pFilterType = QDeFilterType.As30 Then
            lFilterType = QDeFilterType.Space
        End If

        ' The filter type is tested bit by bit, so a Both row feeds the same data into both
        ' the space and the state collections.
        If (lFilterType And QDeFilterType.Space) = QDeFilterType.Space Then
            xSelectionLine = CreateSelectionLine(QDeFilterType.Space, oCharacteristic)
            ' A select row resets the ranges of its line. Range rows for that characteristic
            ' must therefore be read after the select row, or they are wiped.
            xSelectionLine.Ranges.Clear()
            xSelectionLine.FromTable(isSelect, iElements)
        End If

        If (lFilterType And QDeFilterType.State) = QDeFilterType.State Then
            xSelectionLine = CreateSelectionLine(QDeFilterType.State, oCharacteristic)
            xSelectionLine.Ranges.Clear()
            xSelectionLine.FromTable(isSelect, iElements)
        End If
    End Sub

    '*********************************************************************
    '* Class........: QDbSelection
    '* Method.......: FromTable
    '*
    '* Description..: Build the object from the information in the given QDcTableRow
    '*
    '* Parameter
    '* @param       : [in]  isRange: The RSZ_X_RANGE structure to build the object from
    '*                            (representing a range of a selection)
    '* @param      : [in]  iElements: the elements collection
    '*********************************************************************
    Protected Overrides Sub FromTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
        Dim oCharacteristic As QDbCharacteristic
        Dim xSelectionLine As QDbSelectionLine
        Dim myFilterType As QDeFilterType = QDeFilterType.As30

        myFilterType = QDgEnum.ToSelectionObjectType(isRange.SOTP)
        ' Range rows of the As30 layout go to the space, matching the select rows. The
        ' converting FromTable(iLaytp) then reads them from there.
        If myFilterType = QDeFilterType.As30 Then
            myFilterType = QDeFilterType.Space
        End If

        'use checked version
        oCharacteristic = CType(QDgGlobal.InfoObjects(isRange.IOBJNM), QDbCharacteristic)
        xSelectionLine = CreateSelectionLine(myFilterType, oCharacteristic)
        ' Unlike the select rows, ranges are not cleared here, so every range row adds to the
        ' existing line.
        xSelectionLine.FromTable(isRange, iElements)

    End Sub '(isRange)


    '*********************************************************************
    '* Class........: QDbSelection
    '* Method.......: ToTable
    '*
    '* Description..: Update inherited table rows by copy information
    '*                from source object
    '* Parameter   :
    '* @param      : [in]  iSource: the source object to take information from
    '* @param      : [in]  isEltXRef: record
    '* @param      : [in]  iToTableInfo: QDbCopyMode.ToTable Information
    '*********************************************************************
    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                       ByVal isEltXRef As RZX0.RSZ_X_ELTXREF, _
                         ByVal iToTableInfo As QDbCopyInfo) As Boolean
        MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
        Return True
    End Function

    '######################################################################
    '### select
    '######################################################################
    '*********************************************************************
    '* Class........: QDbSelection (Protected)
    '* Method.......: ToTable
    '*
    '* Description..: Update inherited table rows by copy information
    '*                from source object
    '* Parameter   :
    '* @param      : [out]  itSelect: Select-Table
    '* @param      : [in]   iToTableInfo: QDbCopyMode.ToTable Information
    '*********************************************************************
    Protected Overrides Function ToTable(ByVal itSelect As RZX0.RSZ_X_SELECTTable, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim i As Integer
        Dim mySelect As QDbSelectionLine
        Dim isSelect As RZX0.RSZ_X_SELECT

        'Collect SelectionLines of FilterSpace and FilterState:
        Dim xSelectionLinesAll = New QDcSelectionLine(Me, QDeFilterType.Both, QDgGlobal.DisplayClassAndMethod() & "- SaveSelectionLines", True)
        For Each mySelect In Me.SelectionLinesSpace
            i = i + 1
            mySelect.SortSpace = i
            xSelectionLinesAll.Add(mySelect)
        Next

        i = 0
        For Each mySelect In Me.SelectionLinesState
            i = i + 1
            ' When the characteristic already came from the space, the state number is put on
            ' the space line object and the row is built from that line. The state line object
            ' itself is not written to the select table.
            If xSelectionLinesAll.Contains(mySelect.Characteristic) Then
                mySelect = xSelectionLinesAll(mySelect.Characteristic)
            Else
                xSelectionLinesAll.Add(mySelect)
            End If
            mySelect.SortState = i
        Next

        For Each mySelect In xSelectionLinesAll
            isSelect = New RZX0.RSZ_X_SELECT
            isSelect.ELTUID = Me.UidGet(iToTableInfo)
            If Me.ToTable(isSelect, iToTableInfo, mySelect) Then
                itSelect.Add(isSelect)
            End If
            ' Sort numbers are cleared after every line, even when no row was added, so they
            ' do not carry into the next save.
            mySelect.ClearSort()
        Next

        Return True
    End Function


    '######################################################################
    '### select
    '######################################################################
    '*********************************************************************
    '* Class........: QDbSelection (Protected)
    '* Method.......: ToTable
    '*
    '* Description..: Update inherited table rows by copy information
    '*                from source object
    '* Parameter
    '* @param       : [in]   isSelect : Selectionline
    '* @param       : [in]   iToTableInfo: QDbCopyMode.ToTable Information
    '* @param       : [in]   iSelectionLine: SelectionLine
    '*********************************************************************
    Protected Overridable Overloads Function ToTable(ByVal isSelect As RZX0.RSZ_X_SELECT, _
                                           ByVal iToTableInfo As QDbCopyInfo, _
                                           ByVal iSelectionLine As QDbSelectionLine) As Boolean

        Return iSelectionLine.ToTable(isSelect, iToTableInfo)

    End Function

    '######################################################################
    '### ranges
    '######################################################################
    '*********************************************************************
    '* Class........: QDbSelection (Protected)
    '* Method.......: ToTable
    '*
    '* Description..: Update inherited table rows by copy information
    '*                from source object
    '* Parameter   :
    '* @param      : [out] itRange: Range-Table
    '* @param      : [in]  iToTableInfo: QDbCopyMode.ToTable Information
    '*********************************************************************
    Protected Overrides Function ToTable(ByVal itRange As RZX0.RSZ_X_RANGETable, _
                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' One counter is handed to every line, space lines first and then state lines. Unlike
        ' the select rows, ranges are written per collection, so a characteristic in both
        ' parts writes ranges for each.
        Dim mySortNo As Integer
        Dim mySelectionLine As QDbSelectionLine

        For Each mySelectionLine In Me.pSelectionLinesSpace
            mySelectionLine.ToTable(mySortNo, itRange, iToTableInfo)
        Next
        For Each mySelectionLine In Me.pSelectionLinesState
            mySelectionLine.ToTable(mySortNo, itRange, iToTableInfo)
        Next

        Return True
    End Function

#Region "Using Handling"

    '******************************************************************************
    '* Class        : QDbSelection (private)
    '* Method       : Using Refresh Get subfunction add
    '* Description  : verbundene Element ggf. hinzufügen
    '* 
    '* Parameter:
    '*@param       : [in]  iElement: the object to check against the rules
    '*@param       : [in,out] cElements: the collection of involved elements
    '******************************************************************************
    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        ' Collects only restricted key figures, calculated key figures, and variables of the
        ' listed resolved types. All other used elements are ignored.
        Select Case True
            Case TypeOf iElement Is QDbRestrictedKeyfigure
                cElements.Add(iElement, True)
            Case TypeOf iElement Is QDbCalculatedKeyfigure
                cElements.Add(iElement, True)
            Case TypeOf iElement Is QDbVariable
                Dim lType As String = CType(iElement, QDbVariable).VariableType.ValueResolved
                If lType = "1" OrElse lType = "5" OrElse lType = "2" Then
                    cElements.Add(iElement, True)
                End If
        End Select


    End Sub   'UsingRefreshAdd

    Private mSelectionLineElements As QDcElement
    '******************************************************************************
    '* Class        : QDbSelection (protected)
    '* Method       : Using Refresh Get
    '* 
    '* Description  : Identify all elements, which are used directly or indirectly
    '* (but not in the object tree of the current element) by the current element.
    '* The result depends on the input parameter:
    '* When cElements is empty ->
    '*    cElements contains all elements, which are directly used by the 
    '*    current element
    '* When cElements contains the elements, which are used by the current element
    '*      using its children ->
    '*    cElements is extended by those elements, which are used by the parent
    '*    of the current element
    '* 
    '* There are the following rules how an element can be used by another element
    '* directly:
    '* Restricted key figure: the used characteristic(s),used CAs, parent element
    '*                        and compound-root are used by it 
    '* Calculated key figure: the used key figure(s) or (in case of cell calculations)
    '*                        variable are used by it
    '* Selection:             the dimension and characteristic are used by it.
    '* Target element:        the target object is used by it (i.e. the cell in 
    '*                        case of cell calculations)
    '*
    '* Parameter   :
    '* @param      : [in]  eElementsOld: the elements existing before
    '* @param      : [in]  eElementsNew: the elements existing afterwards
    '******************************************************************************
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        Dim element As QDbElement

        ' Kept as a field and emptied on each call. Its content is meaningful only during this
        ' method.
        If mSelectionLineElements Is Nothing Then mSelectionLineElements = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- old elements")
        mSelectionLineElements.Clear()
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)

        ' New: elements reachable now from both the space and state lines. Old: the elements
        ' currently in the using list.
        Me.SelectionLinesSpace.ElementsGet(mSelectionLineElements, GetType(QDbElement))
        Me.SelectionLinesState.ElementsGet(mSelectionLineElements, GetType(QDbElement))
        For Each element In mSelectionLineElements
            UsingRefreshAdd(element, eElementsNew)
        Next

        For Each element In Me.Using
            UsingRefreshAdd(element, eElementsOld)
        Next

    End Sub   'UsingRefreshGet

#End Region

    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        ' Only this selection itself is added. The base class is not consulted.
        cDeleteList.Add(Me, True)
    End Sub   'DeleteListGet


    '******************************************************************************
    '* Class        : QDbSelection
    '* Property     : Description
    '*
    '* Parameter    :
    '* @param        : [in]   iDescriptionType, of enumeration QDFDeDs.QDeDescriptionType
    '* @return       : [out]  The description (string)
    '******************************************************************************
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("158", "Selection")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select '(iDescriptionType)
        End Get
    End Property '(iDescriptionType)


    '******************************************************************************
    '* Class........: QDbSelection 
    '* Function.....: ToType
    '*
    '* Method for mapping overall areatype to selectiontype
    '* Parameter   :
    '* @param        : [in] iDisplayArea: Overall AreaType
    '* @return       : [out] QDeSelectionObjectType
    '******************************************************************************
    Public Function ToType(ByVal iDisplayArea As QDeAreaType) As QDeFilterType
        Dim result As QDeFilterType
        Select Case iDisplayArea
            Case QDeAreaType.FilterSpace, _
                 QDeAreaType.Variable, _
                 QDeAreaType.Exception, _
                 QDeAreaType.Condition, _
                 QDeAreaType.InfoProvider, _
                 QDeAreaType.SelectionInfoProvider, _
                 QDeAreaType.SelectionInfoProviderKeyfigure, _
                 QDeAreaType.SelectionDetail
                result = QDeFilterType.Space
            Case QDeAreaType.Row, _
                 QDeAreaType.Column, _
                 QDeAreaType.Aggregated, _
                 QDeAreaType.Flat, _
                 QDeAreaType.FilterState
                result = QDeFilterType.State
            Case Else
                result = QDeFilterType.Both
        End Select
        Return result
    End Function   'ToType


    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult

        ' In the selection detail, the view's dependents are dropped before display when the
        ' using list changed.
        If iDisplayContext.AreaType = QDeAreaType.SelectionDetail AndAlso iDisplayContext.RedisplayDetails.UsingChanged Then
            cView.Deps.Clear()
        End If

        ' SkipElements is honored only outside the selection detail. Exit Function returns the
        ' enumeration's default value.
        If (iDisplayContext.AreaType <> QDeAreaType.SelectionDetail) AndAlso (iDisplayContext.SkipElements(True).Contains(Me) OrElse iDisplayContext.SkipElements(False).Contains(Me)) Then
            Exit Function
        Else
            Return MyBase.ToDisplayHeader(cView, iDisplayContext)
        End If

    End Function   'ToDisplayHeader

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim result As QDeToDisplayResult = QDeToDisplayResult.Display
        Dim lAreaType As QDeAreaType
        Dim lFilterType As QDeFilterType

        lAreaType = iDisplayContext.AreaType

        'display SelectionLines
        result = MyBase.ToDisplayDetail(cView, iDisplayContext)

        'display SelectionLine(s)
        'Attention! this may change the value of result!

        'Check if the required part of the selection is filled:
        lFilterType = Me.ToType(lAreaType)   'Requested selectiontype
        ' The requested type is narrowed to the parts that actually hold lines. Lines are
        ' displayed only when exactly Space or exactly State remains. Example: a Row area
        ' requests State, and an empty state leaves nothing to display.
        If lFilterType > QDeFilterType.Nil Then
            Log.Trace.Assert(lFilterType > 0, QDgGlobal.DisplayClassAndMethod() & "- Wrong type")
            Dim xSelectionLines As QDcSelectionLine = Nothing

            'Is some part of the selection not filled (requested or not)? 
            If Me.SelectionLinesSpace.Count = 0 Then
                lFilterType = lFilterType And Not (QDeFilterType.Space)
            End If
            If Me.SelectionLinesState.Count = 0 Then
                lFilterType = lFilterType And Not (QDeFilterType.State)
            End If

            ' Only when the base allowed display, and never in the property selector.
            If result = QDeToDisplayResult.Display AndAlso lAreaType <> QDeAreaType.PropertySelector Then
                If lFilterType = QDeFilterType.Space Then
                    result = Me.SelectionLinesSpace.ToDisplay(cView, iDisplayContext)
                ElseIf lFilterType = QDeFilterType.State Then
                    result = Me.SelectionLinesState.ToDisplay(cView, iDisplayContext)
                End If
            End If
        End If

        Return result
    End Function   'ToDisplayDetail

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                        ByVal iCommandContext As QDbCommandContext, _
                        ByRef cResult As QDeCommandAllowed)


        Select Case iCommand.Name
            Case "Paste"
                Dim lCommand As QDbCommandPaste = CType(iCommand, QDbCommandPaste)
                ' The relative position is set on the command while it is being checked, so a
                ' later paste inserts below.
                lCommand.RelativePosition = QDeRelativePositions.Below
                ' Paste needs access above display level.
                ToCommandAllowed((AccessAchieved > QDeAccess.Display), cResult)

            Case "RemoveModelObject", _
                 "Cut", _
                 "Copy"

                ' Removing, cutting and copying are blocked inside the selection detail.
                ' Removing is also blocked among formula operands.
                ToCommandAllowed(Not QDgGlobal.AreaChecks.AreaIsSelectionDetail(iCommandContext.AreaType), cResult)

                If iCommand.Name = "RemoveModelObject" Then
                    ToCommandAllowed(Not iCommandContext.AreaType = QDeAreaType.FormulaOperands, cResult)
                End If

            Case Else
                ToCommandAllowed(QDeCommandAllowed.AskArea, cResult)

        End Select

        ' The base class is always consulted last with the combined result.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub   'CommandAllowed

    '******************************************************************************
    '* Class        : QDbSelection
    '*
    '* Method, Function, Property: ContextMenu
    '*
    '* Description  : Remove unwanted entries from context menu
    '*
    '******************************************************************************
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)

        If iCommandContext.AreaType = QDeAreaType.SelectionDetail Then
            ' The View entry is taken out of the menu only in the selection detail.
            cPopupMenu = cPopupMenu And Not (QDePopupMenu.View)
        End If

        MyBase.ContextMenu(iCommandContext, cPopupMenu)

    End Sub   'ContextMenu


    '******************************************************************************
    '* Class        : QDbSelection (protected)
    '*
    '* Method       : Deps
    '*
    '* Description  : Not used
    '*
    '******************************************************************************
    Protected Overrides ReadOnly Property Deps() As QDcCollectionBase
        Get
            Return Nothing
        End Get
    End Property

    '******************************************************************************
    ' * Class        : QDbSelection , Modul QDBElement.vb
    ' * Property     : Paste
    ' *
    ' * Description  : Paste - overall workflow
    ' *
    ' * Parameter   
    ' * @param       : [in] iPasteInfo
    ' * @param       : [in] iRelativePosition
    ' * @param       : [in] eUndoBuffer
    ' * @return      : [out] Boolean (implicit)
    ' ******************************************************************************
    Public Overloads Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
                           ByVal iRelativePosition As QDeRelativePositions, _
                           ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        '############################################################################
        ' VARS to declare
        '############################################################################
        Dim mySourceView As IQDView
        Dim myCharacteristic As QDbCharacteristic = Nothing
        Dim iscorrect As Boolean

        '############################################################################
        ' START of Code
        '############################################################################
        If iPasteInfo.SourceAvailable Then
            Select Case iPasteInfo.TargetAreaType
                Case QDeAreaType.SelectionDetail
                    '############################################################################
                    ' Request valid Source
                    '############################################################################
                    For Each mySourceView In iPasteInfo.SourceViews
                        ' Values paste under their display characteristic, and characteristics
                        ' paste as themselves. Pasting always starts at position 0 of the
                        ' line.
                        If TypeOf mySourceView.ModelObject Is IQDValueType Then
                            myCharacteristic = CType(mySourceView.ModelObject, IQDValueType).DisplayCharacteristic(mySourceView)
                            iscorrect = True
                        ElseIf TypeOf mySourceView.ModelObject Is QDbCharacteristic Then
                            myCharacteristic = CType(mySourceView.ModelObject, QDbCharacteristic)
                            iscorrect = True
                        End If
                        If iscorrect Then
                            If Me.Paste(myCharacteristic, 0, iPasteInfo, eUndoBuffer) Then Paste = True
                        End If
                    Next

            End Select
        Else
            Return MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        End If


    End Function

    '******************************************************************************
    ' * Class        : QDbSelection , Modul QDbSelection.vb
    ' * Method       : Paste
    ' *
    ' * Description  : Paste - selection logic
    ' *
    ' * Parameter   
    ' * @param       : [in]  iCharacteristic
    ' * @param       : [in]  iPosition 
    ' * @param       : [in]  iPasteInfo
    ' * @param       : [in,out]  eUndoBuffer
    ' * @return      : [out] Boolean: if paste action was logically valid
    ' ******************************************************************************
    Public Overridable Overloads Function Paste(ByVal iCharacteristic As QDbCharacteristic, _
                                                ByVal iPosition As Integer, _
                                                ByVal iPasteInfo As QDbPasteInfo, _
                                                ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        '######################################################################
        ' VARS of BASIS TYPE, which need to be initialized
        '######################################################################
        Dim iscorrect As Boolean
        Dim myAccessOK As Boolean
        '######################################################################
        ' VARS OF CLASS TYPES, which need to be initialized OR to instanciate 
        '######################################################################
        Static xSelectionRange As New QDbRange

        Dim myRange As QDbRange
        Dim mySourceView As IQDView
        Dim xCharacteristic As QDbCharacteristic
        Dim xSelectionLines As QDcCharacteristic
        Dim xQuery As QDbQuery
        Dim myFilterType As QDeFilterType
        '######################################################################
        ' Start of CODE
        '######################################################################
        If iPasteInfo.SourceAvailable AndAlso RequestAccessLevel(QDeAccess.Edit) Then
            Me.ToUndo(eUndoBuffer, iPasteInfo.TargetContext)

            myFilterType = Me.ToType(iPasteInfo.TargetAreaType)
            xSelectionLines = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
            xCharacteristic = Nothing
            xQuery = CType(Me.Parent(QDeElementType.Query), QDbQuery)

            'expand down
            xSelectionLines.Add(iCharacteristic)
            ' A compound part with no drilldown in the query's filter space is handled in one
            ' of two ways. Outside the selection detail, a drilldown is created for it in the
            ' filter space. Inside the detail, it gets its own selection line here instead.
            ' Without a parent query, compounds are ignored.
            For Each xCharacteristic In iCharacteristic.Compounds
                If (xQuery IsNot Nothing) AndAlso xQuery.Filter.FilterSpace.FindDrilldown(xCharacteristic) Is Nothing Then
                    If iPasteInfo.TargetAreaType <> QDeAreaType.SelectionDetail Then
                        Dim xDrilldown As QDbDrilldown = Nothing
                        xDrilldown = xQuery.Filter.FilterSpace.CreateDrilldown(xCharacteristic, QDeAreaType.FilterSpace)
                        xQuery.Filter.FilterSpace.UsingAdd(xDrilldown)
                    Else
                        'do not change the filter space in case of conjunction
                        xSelectionLines.Add(xCharacteristic)
                    End If
                End If
            Next

            For Each xCharacteristic In xSelectionLines

                Dim myRanges As QDcRange
                Dim mySelectionLine As QDbSelectionLine
                ' The line is found or created in the filter type derived from the target
                ' area. A repeated paste reuses the existing line for that characteristic.
                mySelectionLine = Me.CreateSelectionLine(myFilterType, xCharacteristic)

                myRanges = mySelectionLine.Ranges
                ' The first Case compares against the target area at runtime, and Case clauses
                ' are tried in order. A source from the same area as the target is always a
                ' move, even when that area is also listed in the copy branch further down.
                Select Case iPasteInfo.SourceAreaType
                    Case iPasteInfo.TargetAreaType
                        If iPasteInfo.SourceIsAttribute Then
                            '##################################################################
                            ' Drop to an area of the same type:
                            '    - Attribute:  Drop attribute where it was dropped
                            '    - Restriction: Drop restriction where it was dropped
                            '##################################################################
                            'get position if available
                            Dim lElement As QDbElement
                            Dim lAttr As QDbAttribute = Nothing
                            Dim lAttrs As New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- Attributes to Move")
                            ' Attributes are taken in their using order and renumbered 0..n-1
                            ' at the front. This makes iPosition an index among attributes
                            ' only.
                            For Each lElement In Me.Using
                                If TypeOf lElement Is QDbAttribute Then lAttrs.Add(lElement, False)
                            Next
                            Dim lPos As Integer = 0
                            'number the existing attributes:
                            For Each lElement In lAttrs
                                Me.UsingIndexOf(lElement) = lPos
                                lPos += 1
                            Next

                            ' The target attribute is captured before any move, because the
                            ' moved attributes shift the indexes. Without a target, the
                            ' attributes go to the end.
                            If iPosition < lPos Then
                                lAttr = CType(lAttrs(iPosition), QDbAttribute)
                            End If

                            'Determine new positions:
                            lAttrs.Clear()
                            For Each mySourceView In iPasteInfo.SourceViews
                                'view at moved attribute
                                lElement = CType(mySourceView.ModelObject, QDbElement)
                                lElement.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                                lAttrs.Add(lElement, False)

                                'set elements using index to an unreachable point (the end)
                                Me.UsingIndexOf(lElement) = Me.Using.Count
                            Next
                            If lAttr Is Nothing Then
                                iPosition = Me.Using.Count
                            Else
                                'Target position iPosition defined from targeted attribute lAttr
                                iPosition = Me.Using.IndexOf(lAttr)
                            End If
                            If iPosition < 0 Then iPosition = 0

                            'Move attributes to the new position:
                            For Each lElement In lAttrs
                                Me.UsingIndexOf(lElement) = iPosition
                                iPosition += 1
                            Next

                        Else
                            'Selections

                            Dim lRange As QDbRange = Nothing
                            Dim lRanges As New QDcRange(QDgGlobal.DisplayClassAndMethod() & "- Ranges to Move")
                            'get position if available
                            If iPosition < myRanges.Count Then lRange = myRanges(iPosition)

                            For Each mySourceView In iPasteInfo.SourceViews
                                'view at moved range
                                myRange = DirectCast(mySourceView.ModelObject, QDbRange)
                                myRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                                lRanges.Add(myRange)

                                'remove range at original place
                                myRanges.Remove(myRange)
                            Next
                            If lRange Is Nothing Then
                                iPosition = myRanges.Count
                            Else
                                'Target position iPosition defined from targeted range lRange
                                iPosition = myRanges.IndexOf(lRange)
                            End If
                            If iPosition < 0 Then iPosition = 0

                            'Move ranges to the new position:
                            For Each myRange In lRanges
                                'insert range moved
                                myRanges.Insert(iPosition, myRange)
                                iPosition += 1
                            Next
                        End If
                        myAccessOK = True

                    Case QDeAreaType.InfoProvider, _
                         QDeAreaType.SelectionInfoProvider, _
                         QDeAreaType.SelectionInfoProviderKeyfigure
                        '##################################################################
                        ' Cross Drop from info provider, formula or variables to selections:
                        '    - we can get values
                        '    - attributes
                        '##################################################################
                        If iPasteInfo.SourceIsValueType Then
                            Dim iValues As New ArrayList
                            Dim lQDValue As IQDNamedObject
                            For Each mySourceView In iPasteInfo.SourceViews
                                lQDValue = CType(mySourceView.ModelObject, IQDNamedObject)
                                ' Only values whose display characteristic is the very
                                ' characteristic of this selection line are kept. Values for
                                ' compound characteristics land on their own lines in later
                                ' passes of the loop.
                                If CType(lQDValue, IQDValueType).DisplayCharacteristic(mySourceView) Is xCharacteristic Then
                                    iValues.Add(lQDValue)
                                End If
                            Next
                            'prohibit import of circular references
                            If iValues.Count > 0 Then
                                ' If any value already uses this selection, directly or
                                ' indirectly, an error is shown. The whole batch is then
                                ' dropped, including values that would have been acceptable.
                                For Each lNom As IQDNamedObject In iValues
                                    If TypeOf lNom Is QDbElement Then
                                        Dim lUsingDeep As QDcElement = DirectCast(lNom, QDbElement).UsingDeep
                                        If lUsingDeep.Contains(Me) Then
                                            'found circular reference , forbidden, skip handling of next values, even if it could be OK.. like in free list.
                                            iscorrect = True
                                            QDbMessageManager.Message(QDeAreaType.Nil, _
                                                                      QDeMessageType.Error, _
                                                                      14, _
                                                                      "R9E", _
                                                                      lNom.Text.Value, _
                                                                      "", _
                                                                      "", _
                                                                      "", _
                                                                      False)
                                            Exit For
                                        End If
                                    End If
                                Next
                            End If
                            If iscorrect Then
                                'cleanup Collection to avoid further problems
                                iValues.Clear()

                            ElseIf iValues.Count > 0 Then
                                ' For cell-unique characteristics, the existing ranges are
                                ' discarded and insertion restarts at 0, so only the pasted
                                ' values remain.
                                If xCharacteristic.SelectionMode = QDeSelectionMode.CellUnique Then
                                    myRanges.Clear()
                                    iPosition = 0
                                End If
                                For Each lNom As IQDNamedObject In iValues
                                    xSelectionRange.Low = lNom
                                    ' The reused range object only serves to compute the key
                                    ' of a single-value range for the duplicate check. A value
                                    ' already present is refocused, not added twice.
                                    If myRanges.Contains(xSelectionRange.Key) Then
                                        '------------------------------------------------------
                                        ' selected value alreday exists -> show again
                                        '------------------------------------------------------
                                        myRange = myRanges(xSelectionRange.Key)
                                    Else
                                        '------------------------------------------------------------
                                        ' selected value does not exist -> create with at iPositon
                                        '------------------------------------------------------------
                                        myRange = New QDbRange(myRanges, iPosition)
                                        myRange.Low = lNom
                                        myRange.Sign = QDeSign.Include
                                        myRange.Operator = QDeOpt.Equal
                                        iPosition += 1

                                        ' A pasted variable is also added to the using list,
                                        ' so the dependency is tracked.
                                        If TypeOf lNom Is QDbVariable Then
                                            '------------ ----------------------------------------
                                            ' Insert all Parameters: Variable occured
                                            '------------------------------------------------------
                                            UsingAdd(CType(lNom, QDbVariable))

                                        End If
                                    End If
                                    myRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                                Next

                                ' The line expands on the next refresh, while the selection
                                ' itself is kept collapsed.
                                mySelectionLine.ExpandOnNextRefresh = True 'Expand if possible

                                mySelectionLine.Expanded(iPasteInfo.TargetAreaType) = True
                                Me.ExpandOnNextRefresh = False
                            End If
                        ElseIf iPasteInfo.SourceIsAttribute Then
                            Dim lAttr As QDbAttribute
                            Dim lAttrMeta As QDbAttributeMeta
                            For Each mySourceView In iPasteInfo.SourceViews
                                lAttrMeta = CType(mySourceView.ModelObject, QDbAttributeMeta)
                                ' This branch casts the selection to QDbDrilldown. Pasting
                                ' attributes from an info provider therefore requires the
                                ' selection to be a drilldown, or the cast throws.
                                lAttr = QDbAttribute.Create(lAttrMeta, CType(Me, QDbDrilldown).Characteristic)
                                UsingAdd(lAttr)
                                ' An explicit index is set only while iPosition is inside the
                                ' using list. Past the end, the attribute stays where UsingAdd
                                ' put it.
                                If iPosition < Me.Using.Count Then
                                    Me.UsingIndexOf(lAttr) = iPosition
                                    iPosition += 1
                                End If
                                lAttr.FocusOnNextRefresh = iPasteInfo.TargetAreaType
                            Next
                            'Expand own characteristic
                            Me.ExpandOnNextRefresh = True
                            Me.Expanded(iPasteInfo.TargetAreaType) = True
                        End If
                        ' The paste counts as accepted even when no value matched or the batch
                        ' was rejected as circular.
                        myAccessOK = True
                        Me.Expanded(iPasteInfo.TargetAreaType) = True
                    Case QDeAreaType.FilterSpace, _
                         QDeAreaType.FilterState, _
                         QDeAreaType.SelectionDetail
                        'Input iPasteInfo.SourceViews are Ranges of any Selection! we can insert them here:
                        'Paste Ranges to Current SelectionDimension ()
                        Dim lSourceRange As QDbRange
                        ' Ranges from another filter area are cloned, so the source selection
                        ' keeps its own ranges. A range whose key already exists is only
                        ' refocused.
                        For Each mySourceView In iPasteInfo.SourceViews
                            lSourceRange = DirectCast(mySourceView.ModelObject, QDbRange)
                            If myRanges.Contains(lSourceRange.Key) Then
                                '------------------------------------------------------
                                ' selected range already exists -> show again
                                '------------------------------------------------------
                                myRange = myRanges(lSourceRange.Key)
                            Else
                                '------------------------------------------------------------
                                ' selected range does not exist -> create at iPositon
                                '------------------------------------------------------------
                                myRange = CType(lSourceRange.Clone, QDbRange)
                                myRanges.Insert(iPosition, myRange)
                                iPosition += 1
                            End If
                            myRange.FocusOnNextRefresh = iPasteInfo.TargetAreaType 'Target Area inside selection to place the range
                        Next
                        mySelectionLine.ExpandOnNextRefresh = True 'Expand if possible
                        Me.Expanded(iPasteInfo.TargetAreaType) = True
                        Me.ExpandOnNextRefresh = False
                        myAccessOK = True

                End Select

                ' myAccessOK is never reset inside the loop. Once one characteristic is
                ' accepted, every later pass also marks the selection changed.
                If myAccessOK Then
                    Me.Changed = True
                End If
            Next


        End If

        ' Returns False when there is no source, edit access is refused, or the source area is
        ' not handled.
        Return myAccessOK
    End Function 'Paste

#Region "Properties from IQDProperties"
    '*****************************
    '* Properties from IQDProperties
    '*****************************
    '********************************************************
    '* Name
    '* Hidden in favor of Keyfigure.Description
    '* for restricted key figure
    '********************************************************
    Private Property Name() As String Implements IQDProperties.Name
        Get
            Dim result As String = ""

            ' The key-figure name is used only when the space holds exactly one line that is a
            ' key figure. Otherwise, or when that name is empty, the base name is used.
            If (Me.IsSelectionSpace()) AndAlso (Me.SelectionLinesSpace.Count = 1) Then
                Dim lKeyfigure As IQDNamedObject
                lKeyfigure = CType(Me.Keyfigure, IQDNamedObject)
                If lKeyfigure IsNot Nothing Then
                    result = lKeyfigure.Name
                End If
            End If

            If result = "" Then
                result = MyBase.Name.Value
            End If

            Return result
        End Get
        Set(ByVal Value As String)
            ' The setter always writes the base name, so a later get may still return the key
            ' figure's name.
            MyBase.Name.Value = Value
        End Set
    End Property

    Private ReadOnly Property IQDPropertiesKeyfigure_ScalingFactor() As QDpScalingFactor Implements IQDPropertiesKeyfigure.ScalingFactor
        Get
            Return ScalingFactor
        End Get
    End Property

    Private ReadOnly Property IQDPropertiesKeyfigure_DecimalPlaces() As QDpDecimalPlaces Implements IQDPropertiesKeyfigure.DecimalPlaces
        Get
            Return DecimalPlaces
        End Get
    End Property

    '********************************************************
    '* Text
    '********************************************************
    Public Overrides ReadOnly Property Text() As QDpText
        Get
            Return MyBase.Text
        End Get
    End Property
#End Region

#Region "QDPropertyBase Parent property"
    'Get the Parent
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        ' Properties resolve against the key figure. This is Nothing when no space line is a
        ' key figure.
        Return Me.Keyfigure
    End Function
#End Region

#Region "IQDDebugSupport"
    'debug

    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)

        Dim lSelectionLine As QDbSelectionLine

        MyBase.DebugProtocol(cProtocol)

        ' Sections are written only for non-empty parts.
        If Me.IsSelectionSpace Then
            cProtocol.Indent()
            cProtocol.WriteLine("SelectionSpace")
            For Each lSelectionLine In Me.SelectionLinesSpace
                lSelectionLine.DebugProtocol(cProtocol)
            Next

            cProtocol.Unindent()
        End If

        If Me.IsSelectionState Then
            cProtocol.Indent()
            cProtocol.WriteLine("SelectionState")
            For Each lSelectionLine In Me.SelectionLinesState
                lSelectionLine.DebugProtocol(cProtocol)
            Next
            cProtocol.Unindent()
        End If

    End Sub

    'Add debug protocol node
    Protected Overrides Sub DebugTreeNode(ByVal iParent As QDbProtocolNode)

        MyBase.DebugTreeNode(iParent)

        If Me.IsSelectionSpace Then
            Dim lNodeSelectionLines As New QDbProtocolNode("SelectionSpace")
            iParent.Nodes.Add(lNodeSelectionLines)
            Dim lSubNode As QDbProtocolNode
            Dim lDbg As IQDDebugSupport
            ' Each line is handled through IQDDebugSupport. The For Each cast fails for an
            ' item that does not implement it.
            For Each lDbg In Me.SelectionLinesSpace
                lSubNode = New QDbProtocolNode
                lDbg.DebugTreeNode(lSubNode)
                lNodeSelectionLines.Nodes.Add(lSubNode)
            Next
        End If

        If Me.IsSelectionState Then
            Dim lNodeSelectionLines As New QDbProtocolNode("SelectionState")
            iParent.Nodes.Add(lNodeSelectionLines)
            Dim lSubNode As QDbProtocolNode
            Dim lDbg As IQDDebugSupport
            For Each lDbg In Me.SelectionLinesState
                lSubNode = New QDbProtocolNode
                lDbg.DebugTreeNode(lSubNode)
                lNodeSelectionLines.Nodes.Add(lSubNode)
            Next

        End If

    End Sub

#End Region


    'returns if this selection contains for the given characteristic
    'a restriction in the selection space or in the selection state part
    Public Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
        ' True when a line exists for the characteristic in either part, whether or not it
        ' carries ranges.
        Dim result As Boolean = Me.SelectionLinesSpace.Contains(iCharacteristic)
        If Not result Then
            result = Me.SelectionLinesState.Contains(iCharacteristic)
        End If
        Return result
    End Function

End Class
