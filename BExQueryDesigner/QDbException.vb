' Models an exception element of a query definition: it loads itself from the backend's select and
' range table rows, keeps its settings in property objects, and writes them back as one select row
' plus range rows. Range rows are split by FACIOBJNM: "1STRUC" rows fill the two structure-member
' and display settings, "1VALUE" rows become exception values keyed by TERM, and every other row
' becomes a cell restriction keyed by FACTOR. The designer dialog edits through buffers: one
' edited value and one edited cell restriction are filled, added to or removed from the edited
' lists, then replaced by a fresh buffer with the next free key. Usage tracking ties the
' referenced structure members, structures, variables and drilldowns to this element. The element
' counter and the referenced-element scratch list are shared by all instances.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.appl

Friend Class QDbException ' aka calculated key figure
    Inherits QDbSelection

    ''' <summary>
    ''' Same TERM value as exception values use; every "1STRUC" range row written by this class
    ''' carries it.
    ''' </summary>
    Friend Const cTERM As String = QDbExceptionValue.cTERM

    ''' <summary>
    ''' Shared template returned by EmptyInstance and built once in the shared constructor, so every
    ''' caller gets the same object and a change to it is seen by all of them.
    ''' </summary>
    Private Shared Empty As QDbException
    ''' <summary>
    ''' Element counter shared by all exceptions through psElementNumber. FromTable raises it to the
    ''' highest loaded number, and ResetElementNumber sets it back to zero.
    ''' </summary>
    Private Shared sElementNumber As Integer
    ''' <summary>
    ''' Scratch collection shared by all instances. It is created on first use and cleared at the
    ''' start of each UsingRefreshGet, so its content only means anything during one such call.
    ''' </summary>
    Private Shared sReferencedElements As QDcElement

#Region "Element Constructors"
    ''' <summary>
    ''' Runs once before the first use of the class, so Empty exists before any EmptyInstance call.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbException()
        Empty.mDisplayOnDataCells.Value = True
    End Sub

    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function


    ''' <summary>
    ''' Common setup of both constructors: marks the element as an exception with its icon, declares
    ''' the backend tables it needs, and starts with display on data cells on and display on tuple
    ''' off.
    ''' </summary>
    Private Sub Init()
        Me.pElementSubType = QDeElementType.Exception
        Me.pIconId = QDgConstants.IconId.Exception
        ' The table names are combined with +. The select and range overloads of FromTable below
        ' OR SelectElement and RangeElement into pLoadedTables as their rows arrive.
        Me.pRequiredTables = IRZX0.QueryTableName.SelectElement + IRZX0.QueryTableName.SelectParameter + IRZX0.QueryTableName.RangeElement
        Me.DisplayOnDataCells.Value = True
        Me.DisplayOnTuple.Value = False
    End Sub

    ''' <summary>
    ''' The base constructor runs first, so Init overrides whatever subtype, icon and table settings
    ''' the base assigned.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Init()
    End Sub
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub

    ''' <summary>
    ''' Returns the registered element for the uid, builds a new exception when the global registry
    ''' has none, and refuses a uid that already belongs to an element of another type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbException
        Dim lElement As QDbElement
        Dim lException As QDxElementException

        lElement = QDgGlobal.Elements.Item(iUid)
        If lElement Is Nothing Then
            lElement = New QDbException(iUid)
        ElseIf Not TypeOf lElement Is QDbException Then
            ' The message names the found element's text, uid and runtime type, and the exception
            ' also carries the uid so the caller can find the conflicting element.
            lException = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                    lElement.Text.Value, _
                                    lElement.Uid, _
                                    lElement.GetType.Name, _
                                    "QDbException"))
            lException.Uid = lElement.Uid
            Throw lException
        End If
        ' Only reached with a QDbException or a fresh one, so the DirectCast cannot fail here.
        Create = DirectCast(lElement, QDbException)
    End Function
#End Region

#Region "Element Members"
    Public ReadOnly Property DummyProp() As QDpExceptionCellRestrictionOperator
        Get
            Return mDummyProp
        End Get
    End Property
    Private WithEvents mDummyProp As New QDpExceptionCellRestrictionOperator(Me, "DummyProp") ' enforce QDpExceptionRestrictioneOperator being loaded into the workbook (in UnknownNodeCheck()) 
    Private TEST_FOR_ARND As Boolean = False
    Private mActive As New QDpBoolean(Me, "Active")
    Private mExceptionType As New QDpExceptionType(Me)
    ''' <summary>
    ''' True means highlight data cells. It is loaded as the negation of EXC_NO_DISP_CELL and
    ''' written back negated again.
    ''' </summary>
    Private mDisplayOnDataCells As New QDpBoolean(Me, "DisplayOnDataCells")
    ''' <summary>
    ''' Per-structure display mode, compared in this class against "", "ALL" and "SELECTED". Only
    ''' with "SELECTED" is the matching member field below used.
    ''' </summary>
    Private mDisplayOnDataCellsStructure1 As New QDpExceptionPresentationOnCells(Me, "DisplayOnDataCellsStructure1")
    Private mDisplayOnDataCellsStructure2 As New QDpExceptionPresentationOnCells(Me, "DisplayOnDataCellsStructure2")
    ''' <summary>
    ''' Uid of the structure member shown when the display mode above is "SELECTED". It is read back
    ''' from the HIGH field of the structure range row.
    ''' </summary>
    Private mDisplayOnDataCellsStructureMember1 As New QDpStructureMember(Me, "DisplayOnDataCellsStructureMember1")
    Private mDisplayOnDataCellsStructureMember2 As New QDpStructureMember(Me, "DisplayOnDataCellsStructureMember2")
    ''' <summary>
    ''' Presentation and display on tuple are both loaded from the same EXC_DISP_TUPLE field, but
    ''' ToTable writes that field only from the presentation property.
    ''' </summary>
    Private mPresentationOnTuple As New QDpExceptionPresentationOnTuple(Me)
    Private mDisplayOnTuple As New QDpExceptionDisplayOnTuple(Me)
    Private mEvaluateBeforeListCalculation As New QDpBoolean(Me, "EvaluateBeforeListCalculation")
    ''' <summary>
    ''' Uid of the restricted member of the first structure, or "ALL" or empty for the whole
    ''' structure. It is written to and read from the LOW field of the structure range row.
    ''' </summary>
    Private mStructureMember1 As New QDpStructureMemberAll(Me, "StructureMember1")
    Private mStructureMember2 As New QDpStructureMemberAll(Me, "StructureMember2")
    ''' <summary>
    ''' Edit buffer for the value dialog. It starts with a literal key until Clear or
    ''' NewExceptionValue puts in a buffer with a numeric key.
    ''' </summary>
    Private mEditedExceptionValue As New QDbExceptionValue("Edited Exception Value", Me)
    ''' <summary>
    ''' The edited lists are worked on by the Add, Remove and Select methods, while FromTable,
    ''' ToTable, IsInitial and CheckValues use the stored lists; nothing in this class copies
    ''' between the two.
    ''' </summary>
    Private mEditedExceptionValues As New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod())
    Private mExceptionValues As New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod())
    ''' <summary>
    ''' Edit buffer for the cell restriction dialog; Characteristic, OperatorCellRestriction and
    ''' LowCellRestriction below read through to it.
    ''' </summary>
    Private mEditedExceptionCellRestriction As New QDbExceptionCellRestriction("Edited Exception Cell Restriction", Me)
    Private mEditedExceptionCellRestrictions As New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod())
    Private mExceptionCellRestrictions As New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod())
#End Region

#Region "Element Methods"
#Region "Element Indicators"
    ''' <summary>
    ''' Resets the counter shared by all exceptions, not just one instance.
    ''' </summary>
    Public Overloads Shared Sub ResetElementNumber()
        sElementNumber = 0
    End Sub

    ''' <summary>
    ''' Maps the base class's per-type element number onto the shared counter, so every exception
    ''' draws from one sequence.
    ''' </summary>
    Protected Overrides Property psElementNumber() As Integer
        Get
            Return sElementNumber
        End Get
        Set(ByVal Value As Integer)
            sElementNumber = Value
        End Set
    End Property
#End Region

#Region "other element properties"
    ''' <summary>
    ''' Resolves the stored uid through the global registry. An empty uid gives Nothing, and so does
    ''' a uid the registry does not know, as long as the lookup returns Nothing for it.
    ''' </summary>
    Public ReadOnly Property StrMem1Element() As IQDStructureMember
        Get
            Dim lStructureMemberElement As IQDStructureMember
            lStructureMemberElement = Nothing
            If mStructureMember1.Value <> "" Then     '$$ muss oder kann sein (nicht ab NW-BW 70)
                lStructureMemberElement = QDgGlobal.Elements.Item(mStructureMember1.Value)
            End If
            Return lStructureMemberElement
        End Get
    End Property
    Public ReadOnly Property StrMem2Element() As IQDStructureMember
        Get
            Dim lStructureMemberElement As IQDStructureMember
            lStructureMemberElement = Nothing
            If mStructureMember2.Value <> "" Then     '$$ muss oder kann sein
                lStructureMemberElement = QDgGlobal.Elements.Item(mStructureMember2.Value)
            End If
            Return lStructureMemberElement
        End Get
    End Property

    ''' <summary>
    ''' Default caption for a new exception; the element number is passed to the text pool as the
    ''' argument for the &amp;1 placeholder.
    ''' </summary>
    Private ReadOnly Property TextDefault() As String
        Get
            Return QDgGlobal.TextPool("473", _
                                 "Exception &1", _
                                 GetElementNumber(False))
        End Get
    End Property

#End Region
#End Region

#Region "public properties"
    Public ReadOnly Property Active() As QDpBoolean
        Get
            Return mActive
        End Get
    End Property
    ''' <summary>
    ''' ToTable forces Active to true while it still holds its default, matching this value.
    ''' </summary>
    Public ReadOnly Property ActiveDefault() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property ExceptionType() As QDpExceptionType
        Get
            Return mExceptionType
        End Get
    End Property
    Public ReadOnly Property ExceptionTypeDefault() As String
        Get
            Return "2"
        End Get
    End Property

    Public ReadOnly Property DisplayOnDataCells() As QDpBoolean
        Get
            Return mDisplayOnDataCells
        End Get
    End Property

    Public ReadOnly Property DisplayOnTuple() As QDpExceptionDisplayOnTuple
        Get
            Return mDisplayOnTuple
        End Get
    End Property

    Public ReadOnly Property EvaluateBeforeListCalculation() As QDpBoolean
        Get
            Return mEvaluateBeforeListCalculation
        End Get
    End Property
    Public ReadOnly Property EvaluateBeforeListCalculationDefault() As Boolean
        Get
            Return True
        End Get
    End Property

    Public ReadOnly Property PresentationOnTuple() As QDpExceptionPresentationOnTuple
        Get
            Return mPresentationOnTuple
        End Get
    End Property
    ''' <summary>
    ''' Same value ToTable puts into PresentationOnTuple while it still holds its default.
    ''' </summary>
    Public ReadOnly Property PresentationOnTupleDefault() As String
        Get
            Return "1"
        End Get
    End Property

    Public ReadOnly Property DisplayOnDataCellsStructure1() As QDpExceptionPresentationOnCells
        Get
            Return mDisplayOnDataCellsStructure1
        End Get
    End Property
    Public ReadOnly Property DisplayOnDataCellsStructure2() As QDpExceptionPresentationOnCells
        Get
            Return mDisplayOnDataCellsStructure2
        End Get
    End Property
    Public ReadOnly Property DisplayOnDataCellsStructureMember1() As QDpStructureMember
        Get
            Return mDisplayOnDataCellsStructureMember1
        End Get
    End Property
    Public ReadOnly Property DisplayOnDataCellsStructureMember2() As QDpStructureMember
        Get
            Return mDisplayOnDataCellsStructureMember2
        End Get
    End Property

    Public ReadOnly Property StructureMember1() As QDpStructureMemberAll
        Get
            Return mStructureMember1
        End Get
    End Property
    ''' <summary>
    ''' "ALL" is treated like an empty uid by ToTable: the structure row then restricts the whole
    ''' structure instead of one member.
    ''' </summary>
    Public ReadOnly Property StructureMember1Default() As String
        Get
            Return "ALL"
        End Get
    End Property
    Public ReadOnly Property StructureMember2() As QDpStructureMemberAll
        Get
            Return mStructureMember2
        End Get
    End Property
    Public ReadOnly Property StructureMember2Default() As String
        Get
            Return "ALL"
        End Get
    End Property

    Public ReadOnly Property ExceptionValues() As QDcExceptionLine
        Get
            Return mExceptionValues
        End Get
    End Property
    Public ReadOnly Property ExceptionCellRestrictions() As QDcExceptionLine
        Get
            Return mExceptionCellRestrictions
        End Get
    End Property
    Public ReadOnly Property EditedExceptionValues() As QDcExceptionLine
        Get
            Return mEditedExceptionValues
        End Get
    End Property
    Public ReadOnly Property EditedExceptionCellRestrictions() As QDcExceptionLine
        Get
            Return mEditedExceptionCellRestrictions
        End Get
    End Property
    ''' <summary>
    ''' Replacing the buffer changes what AlertLevel, OperatorValue, LowValue and HighValue return,
    ''' since those read through to it.
    ''' </summary>
    Public Property EditedExceptionValue() As QDbExceptionValue
        Get
            Return mEditedExceptionValue
        End Get
        Set(ByVal Value As QDbExceptionValue)
            mEditedExceptionValue = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads through to the current edit buffer, so the object returned changes after
    ''' NewExceptionValue, SelectExceptionValue or the setter above.
    ''' </summary>
    Public ReadOnly Property AlertLevel() As QDpAlertLevel
        Get
            Return mEditedExceptionValue.AlertLevel
        End Get
    End Property
    Public ReadOnly Property OperatorValue() As QDpExceptionOperator
        Get
            Return mEditedExceptionValue.OperatorValue
        End Get
    End Property
    Public ReadOnly Property LowValue() As QDpNamedObject
        Get
            Return mEditedExceptionValue.LowValue
        End Get
    End Property
    Public ReadOnly Property HighValue() As QDpNamedObject
        Get
            Return mEditedExceptionValue.HighValue
        End Get
    End Property

    Public Property EditedCellRestriction() As QDbExceptionCellRestriction
        Get
            Return mEditedExceptionCellRestriction
        End Get
        Set(ByVal Value As QDbExceptionCellRestriction)
            mEditedExceptionCellRestriction = Value
        End Set
    End Property
    ''' <summary>
    ''' Reads through to the current cell-restriction buffer, so it follows NewCellRestriction,
    ''' SelectCellRestriction and the setter above.
    ''' </summary>
    Public ReadOnly Property Characteristic() As QDpCharacteristicQuery
        Get
            Return mEditedExceptionCellRestriction.Characteristic
        End Get
    End Property
    Public ReadOnly Property OperatorCellRestriction() As QDpExceptionCellRestrictionOperator
        Get
            Return mEditedExceptionCellRestriction.OperatorCellRestriction
        End Get
    End Property
    Public ReadOnly Property LowCellRestriction() As QDpNamedObject
        Get
            Return mEditedExceptionCellRestriction.LowCellRestriction
        End Get
    End Property

    ''' <summary>
    ''' Builds a new collection on every read; see AvailableCharacteristics for what it holds.
    ''' </summary>
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            Return AvailableCharacteristics()
        End Get
    End Property
#End Region

#Region "public table behaviour methods"
    ''' <summary>
    ''' After the base load, raises the shared counter so default names of new exceptions follow the
    ''' loaded ones. For example, loading exceptions numbered 3 and 7 leaves the counter at 7
    ''' whatever the load order.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltDir As RZX0.RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltDir, iElements)
        QDbException.sElementNumber = Math.Max(QDbException.sElementNumber, Me.mElementNumber)
    End Sub

#End Region

#Region "element table behaviour methods"
    ''' <summary>
    ''' Maps the exception's select row onto its properties and marks the select table as loaded.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isSelect As RZX0.RSZ_X_SELECT, ByVal iElements As QDcElement)

        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.SelectElement
        mActive.AbapValue = isSelect.ACTIVE
        mExceptionType.AbapValue = isSelect.EXCABSREL
        ' The backend field says "do not display", so it is negated into DisplayOnDataCells.
        mDisplayOnDataCells.Value = Not QDgEnum.ToBoolean(isSelect.EXC_NO_DISP_CELL)
        ' The same field feeds both tuple properties, so after a load they start from one value.
        mDisplayOnTuple.AbapValue = isSelect.EXC_DISP_TUPLE
        mPresentationOnTuple.AbapValue = isSelect.EXC_DISP_TUPLE
        mEvaluateBeforeListCalculation.AbapValue = isSelect.EXC_BEF_LISTCALC
    End Sub

    ''' <summary>
    ''' Called once per range row of this exception. The row type decides whether it fills structure
    ''' settings, an exception value or a cell restriction, and rows sharing a key are merged into
    ''' one object.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
        Dim lTerm As String
        Dim lFactor As String
        Dim lExceptionValue As QDbExceptionValue
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction

        Dim lStructureMemberElement As QDbElement
        Dim lStructureElement As QDbElement
        Dim lStructureMemberCol As ArrayList
        Dim lStructureMemberElement2 As QDbElement
        Dim lStructureElement2 As QDbElement
        Dim lStructureMemberCol2 As ArrayList

        lTerm = isRange.TERM
        lFactor = isRange.FACTOR
        lExceptionValue = Nothing
        lExceptionCellRestriction = Nothing

        pLoadedTables = pLoadedTables Or IRZX0.QueryTableName.RangeElement
        ' "1STRUC" rows carry structure settings: LOW holds the member uid and HIGH the display
        ' setting or display member.
        Select Case isRange.FACIOBJNM
            Case "1STRUC"
                ' The factor tells which structure the row describes: "0001" fills the first set
                ' of fields and "0002" the second, matching the factors ToTable writes.
                If lFactor = "0001" Then
                    mStructureMember1.AbapValue = isRange.LOW
                    mDisplayOnDataCellsStructure1.AbapValue = isRange.HIGH
                    ' HIGH is fed to the presentation property first; only when that property then
                    ' reports "SELECTED" is the same HIGH text also kept as the display member's
                    ' uid.
                    If mDisplayOnDataCellsStructure1.Value = "SELECTED" Then
                        mDisplayOnDataCellsStructureMember1.AbapValue = isRange.HIGH
                    End If
                ElseIf lFactor = "0002" Then
                    mStructureMember2.AbapValue = isRange.LOW
                    mDisplayOnDataCellsStructure2.AbapValue = isRange.HIGH
                    If mDisplayOnDataCellsStructure2.Value = "SELECTED" Then
                        mDisplayOnDataCellsStructureMember2.AbapValue = isRange.HIGH
                    End If
                Else
                    ' Any other factor is reported to the debug log and its LOW and HIGH are not
                    ' stored, though the member repair below still runs.
                    Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & "Unknown LOW", "")
                End If
                ' Repair step: if LOW names a structure member that has no parent structure yet
                ' and ATTRINM names a structure, the member is attached to it. The member is
                ' recorded in its own error bag and in this exception's "AddStructureMember" list
                ' so RepairFinish can finish it later.
                If isRange.LOW <> "" Then
                    lStructureMemberElement = iElements(isRange.LOW)
                    If Not lStructureMemberElement Is Nothing AndAlso TypeOf lStructureMemberElement Is IQDStructureMember Then
                        With DirectCast(lStructureMemberElement, IQDStructureMember)
                            If .ParentStructure Is Nothing Then
                                lStructureElement = iElements(isRange.ATTRINM)
                                If Not lStructureElement Is Nothing AndAlso TypeOf lStructureElement Is QDbStructure Then
                                    '$$ Qde: if isRange.ATTRINM and isRange.LOW/isRange.HIGH do not match an error situation is to be sent
                                    '-> the strucure member can then be loaded repaired
                                    '   however that is only a remedy for some cases, i.e. for external errors
                                    '=> add this case to the error catalog (also in similar cases, e.g. QDbSelection.FromTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement))

                                    .ParentStructure = DirectCast(lStructureElement, QDbStructure) '$$$$ hack because of errors where strucure member cannot be set due to error message in setting function
                                    ' The "AddToStructure" entry is added only once per member, so
                                    ' a member met on several rows keeps its first structure
                                    ' there.
                                    If Not lStructureMemberElement.ErrorBag.Contains("AddToStructure") Then lStructureMemberElement.ErrorBag.Add("AddToStructure", lStructureElement)
                                    lStructureMemberCol = Nothing
                                    ' One list per exception collects every repaired member from
                                    ' all rows, under the single "AddStructureMember" key.
                                    If Me.ErrorBag.Contains("AddStructureMember") Then
                                        lStructureMemberCol = CType(Me.ErrorBag.Item("AddStructureMember"), ArrayList)
                                        lStructureMemberCol.Add(lStructureMemberElement) '$$$$
                                        '$$$$ otherwise the structure member element is not repaired in repairing mode !!! (how can be ther be other ones in the collection ?)
                                    Else
                                        lStructureMemberCol = New ArrayList
                                        lStructureMemberCol.Add(lStructureMemberElement) '$$$$
                                        Me.ErrorBag.Add("AddStructureMember", lStructureMemberCol)
                                    End If
                                End If
                            End If
                        End With
                    End If
                End If
                ' Same repair for the member named in HIGH, which is only checked once it resolves
                ' to a structure member in the passed element collection.
                If isRange.HIGH <> "" Then
                    lStructureMemberElement2 = iElements(isRange.HIGH)
                    If Not lStructureMemberElement2 Is Nothing AndAlso TypeOf lStructureMemberElement2 Is IQDStructureMember Then
                        With DirectCast(lStructureMemberElement2, IQDStructureMember)
                            If .ParentStructure Is Nothing Then
                                lStructureElement2 = iElements(isRange.ATTRINM)
                                If Not lStructureElement2 Is Nothing AndAlso TypeOf lStructureElement2 Is QDbStructure Then
                                    .ParentStructure = DirectCast(lStructureElement2, QDbStructure) '$$$$ hack because of errors where strucure member cannot be set due to error message in setting function
                                    If Not lStructureMemberElement2.ErrorBag.Contains("AddToStructure") Then lStructureMemberElement2.ErrorBag.Add("AddToStructure", lStructureElement2)
                                    lStructureMemberCol2 = Nothing
                                    If Me.ErrorBag.Contains("AddStructureMember") Then
                                        lStructureMemberCol2 = CType(Me.ErrorBag.Item("AddStructureMember"), ArrayList)
                                        lStructureMemberCol2.Add(lStructureMemberElement2) '$$$$
                                        '$$$$ otherwise the structure member element is not repaired in repairing mode !!! (how can be ther be other ones in the collection ?)
                                    Else
                                        lStructureMemberCol2 = New ArrayList
                                        lStructureMemberCol2.Add(lStructureMemberElement2) '$$$$
                                        Me.ErrorBag.Add("AddStructureMember", lStructureMemberCol2)
                                    End If
                                End If
                            End If
                        End With
                    End If
                End If

            ' Exception value rows are keyed by TERM: a known term reuses the existing value
            ' object, so several rows with one term fill the same value.
            Case "1VALUE"
                If mExceptionValues.Contains(lTerm) Then
                    lExceptionValue = mExceptionValues.Item(lTerm)
                Else
                    lExceptionValue = New QDbExceptionValue(lTerm, Me)
                    mExceptionValues.Add(lExceptionValue)
                End If
                lExceptionValue.FromTable(isRange, iElements)
            ' Every other row type is a cell restriction keyed by FACTOR, reused in the same way
            ' for repeated factors.
            Case Else
                If mExceptionCellRestrictions.Contains(lFactor) Then
                    lExceptionCellRestriction = DirectCast(mExceptionCellRestrictions.Item(lFactor), QDbExceptionCellRestriction)
                Else
                    lExceptionCellRestriction = New QDbExceptionCellRestriction(lFactor, Me)
                    mExceptionCellRestrictions.Add(lExceptionCellRestriction)
                End If
                lExceptionCellRestriction.FromTable(isRange, iElements)
        End Select

    End Sub

    ''' <summary>
    ''' Finishes repairs queued by FromTable. Only when this element was repaired is each collected
    ''' structure member's RepairFinish called.
    ''' </summary>
    Public Overrides Sub RepairFinish()
        Dim lCol As ArrayList
        Dim lElement As QDbElement
        MyBase.RepairFinish()
        If IsRepaired AndAlso Me.ErrorBag.Contains("AddStructureMember") Then
            lCol = CType(Me.ErrorBag.Item("AddStructureMember"), ArrayList)
            lElement = Nothing
            ' The entry is removed before the loop, so a second call does not repair the same
            ' members again.
            Me.ErrorBag.Remove("AddStructureMember")
            For Each lElement In lCol
                lElement.RepairFinish()
            Next
        End If
    End Sub

    ''' <summary>
    ''' After loading, registers in Using the sheet drilldown of each stored cell restriction's
    ''' characteristic.
    ''' </summary>
    Public Overrides Sub EndInit()
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction
        Dim lCharacteristic As QDbCharacteristic
        Dim lDrilldown As QDbDrilldown
        lCharacteristic = Nothing
        lDrilldown = Nothing
        lExceptionCellRestriction = Nothing
        ' Base initialisation runs first, before Using is extended here.
        MyBase.EndInit()
        Dim lQuery As QDbQuery = Parent(QDeElementType.Query)
        ' Without a parent query no drilldown can be found, so Using stays as the base left it.
        If Not lQuery Is Nothing Then
            For Each lExceptionCellRestriction In ExceptionCellRestrictions
                If Not lExceptionCellRestriction.Characteristic.Value Is Nothing AndAlso lExceptionCellRestriction.Characteristic.Value <> "" Then
                    lCharacteristic = QDbCharacteristic.Create(lExceptionCellRestriction.Characteristic.Value)
                    lDrilldown = lQuery.Sheet.FindDrilldown(lCharacteristic)
                    If Not lDrilldown Is Nothing Then
                        ' The guard tests the characteristic while the drilldown is what gets
                        ' added to Using.
                        If Not Me.Using.Contains(lCharacteristic) Then
                            Me.UsingAdd(lDrilldown)
                        End If
                    End If
                End If
            Next
        End If
    End Sub
#End Region

#Region "Table Generation Methods"
    ''' <summary>
    ''' The inner overload always returns True, so exactly one select row is appended for each
    ''' exception.
    ''' </summary>
    Protected Overloads Overrides Function ToTable(ByVal itSelect As RZX0.RSZ_X_SELECTTable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lSelectLine As RZX0.RSZ_X_SELECT
        Dim lShow As Boolean

        ToTable = True
        lSelectLine = New RZX0.RSZ_X_SELECT()
        lShow = ToTable(lSelectLine, iToTableInfo)
        If lShow Then itSelect.Add(lSelectLine)
    End Function

    ''' <summary>
    ''' Fills the select row; unset properties are first set to their defaults, so writing also
    ''' changes this element's state.
    ''' </summary>
    Protected Overloads Function ToTable(ByVal isSelect As RZX0.RSZ_X_SELECT, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ToTable = True
        isSelect.ELTUID = Me.UidGet(iToTableInfo)
        ' The fixed info object name and constant fields mark the row as an exception;
        ' NewRangeLine uses the same name for the range rows.
        isSelect.IOBJNM = "1EXCEPTION"
        isSelect.SORT = "1"
        isSelect.CONIOBJNM = ""
        isSelect.CONTYPE = "2"

        ' Active still at its default is stored as true before being written.
        If Me.Active.IsDefault Then Me.Active.Value = True
        isSelect.ACTIVE = QDgEnum.ToAbap(mActive.Value)

        isSelect.EXCABSREL = mExceptionType.Value
        ' A default DisplayOnDataCells is written as "not suppressed", the same result as a stored
        ' true.
        If mDisplayOnDataCells.IsDefault Then
            isSelect.EXC_NO_DISP_CELL = QDgEnum.ToAbap(False)
        Else
            isSelect.EXC_NO_DISP_CELL = QDgEnum.ToAbap(Not mDisplayOnDataCells.Value)
        End If
        ' A default presentation becomes "1", the value PresentationOnTupleDefault reports.
        If mPresentationOnTuple.IsDefault Then mPresentationOnTuple.Value = "1"

        isSelect.EXC_DISP_TUPLE = mPresentationOnTuple.AbapValue
        If mEvaluateBeforeListCalculation.IsDefault Then mEvaluateBeforeListCalculation.Value = Me.EvaluateBeforeListCalculationDefault
        isSelect.EXC_BEF_LISTCALC = QDgEnum.ToAbap(mEvaluateBeforeListCalculation.Value)
    End Function

    ''' <summary>
    ''' Writes the range rows: at most one per sheet structure, then one per stored exception value,
    ''' then one per stored cell restriction. ENUM runs over all rows, while FACTOR counts only the
    ''' structure rows.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itRange As RZX0.RSZ_X_RANGETable, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lRangeLine As RZX0.RSZ_X_RANGE
        Dim lEnum As Integer
        Dim lFactor As Integer
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction
        Dim lExceptionValue As QDbExceptionValue
        Dim lDataSource As QDbQuery

        ToTable = True
        lRangeLine = Nothing
        ' Both counters start at 1 and only grow. A structure block advances both even when it
        ' writes no row, so later ENUM values leave a gap.
        lEnum = 1
        lFactor = 1
        lExceptionValue = Nothing
        lExceptionCellRestriction = Nothing
        lDataSource = Parent(QDeElementType.Query)

        Dim lFirstStructure As QDbStructure = Nothing
        Dim lSecondStructure As QDbStructure = Nothing
        Dim lStructureMember1 As IQDStructureMember = Nothing
        Dim lStructureMember2 As IQDStructureMember = Nothing

        Dim lDisplayStructureMember1 As IQDStructureMember = Nothing
        Dim lDisplayStructureMember2 As IQDStructureMember = Nothing


        ' A parent query is a precondition; the sheet of lDataSource is dereferenced below without
        ' another check.
        Log.Debug.Assert(Not lDataSource Is Nothing, QDgGlobal.DisplayClassAndMethod() & "parent query not found", "")

        '$$ for 3 structures ? In 90 structures are reset there to 1 and 2
        OrderStructures() 'is in 90, why is it not in 80 and in 70 ?
        lFirstStructure = lDataSource.Sheet.FirstStructure
        lSecondStructure = lDataSource.Sheet.SecondStructure

        ' Empty and "ALL" mean the whole structure, so no member is looked up. Any other uid must
        ' name a structure member element, or the DirectCast throws.
        If mStructureMember1.Value IsNot Nothing AndAlso mStructureMember1.Value <> "" AndAlso mStructureMember1.Value <> "ALL" Then
            lStructureMember1 = DirectCast(QDgGlobal.Elements.Item(mStructureMember1.Value), IQDStructureMember) 'Note that this may be nothing also for version < 90
        End If
        If mStructureMember2.Value IsNot Nothing AndAlso mStructureMember2.Value <> "" AndAlso mStructureMember2.Value <> "ALL" Then
            lStructureMember2 = DirectCast(QDgGlobal.Elements.Item(mStructureMember2.Value), IQDStructureMember)
        End If

        ' The display members are looked up whenever set, whatever the display mode; they are only
        ' used when the mode is "SELECTED".
        If mDisplayOnDataCellsStructureMember1.Value IsNot Nothing AndAlso mDisplayOnDataCellsStructureMember1.Value <> "" Then
            lDisplayStructureMember1 = DirectCast(QDgGlobal.Elements.Item(mDisplayOnDataCellsStructureMember1.Value), IQDStructureMember)
        End If
        If mDisplayOnDataCellsStructureMember2.Value IsNot Nothing AndAlso mDisplayOnDataCellsStructureMember2.Value <> "" Then
            lDisplayStructureMember2 = DirectCast(QDgGlobal.Elements.Item(mDisplayOnDataCellsStructureMember2.Value), IQDStructureMember)
        End If

        ' Choose the row shape for the first structure: whole structure or one member, combined
        ' with display mode "", "ALL" or "SELECTED". Any other mode writes no row.
        If lFirstStructure IsNot Nothing Then
            lRangeLine = NewRangeLine(iToTableInfo)
            ' Whole structure: the row has an empty LOW and the all option, built by the structure
            ' overload.
            If mStructureMember1.Value = "" OrElse mStructureMember1.Value = "ALL" Then
                If mDisplayOnDataCellsStructure1.Value = "" Then
                    If ToTable(lRangeLine, iToTableInfo, lFirstStructure, lEnum, lFactor) Then
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure1.Value = "ALL" Then
                    ' Display mode "ALL" is written as the constant "ALL" in HIGH with the
                    ' constant flag, after the helper has filled the rest of the row.
                    If ToTable(lRangeLine, iToTableInfo, lFirstStructure, lEnum, lFactor) Then
                        lRangeLine.HIGH = "ALL"
                        lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure1.Value = "SELECTED" Then   '$$ means All for the not displayed structure
                    ' "SELECTED" writes the display member's uid into HIGH. Without a resolved
                    ' display member the row is dropped and only a debug assertion is logged.
                    If Not lDisplayStructureMember1 Is Nothing Then
                        If ToTable(lRangeLine, iToTableInfo, lFirstStructure, lDisplayStructureMember1, lEnum, lFactor) Then
                            itRange.Add(lRangeLine)
                        End If
                    Else
                        Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lDisplayStructureMember1 Is Nothing", "") '$$ not a bug
                    End If
                End If
            ElseIf Not lStructureMember1 Is Nothing Then
                ' Specific member: the row carries the member uid in LOW with the equal option,
                ' and the same three display modes follow.
                If mDisplayOnDataCellsStructure1.Value = "" Then
                    If ToTable(lRangeLine, iToTableInfo, lStructureMember1, lEnum, lFactor) Then
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure1.Value = "ALL" Then
                    If ToTable(lRangeLine, iToTableInfo, lStructureMember1, lEnum, lFactor) Then
                        lRangeLine.HIGH = "ALL"
                        lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure1.Value = "SELECTED" Then   '$$ means all for not displayed structure
                    If Not lDisplayStructureMember1 Is Nothing Then
                        If ToTable(lRangeLine, iToTableInfo, lStructureMember1, lDisplayStructureMember1, lEnum, lFactor) Then
                            itRange.Add(lRangeLine)
                        End If
                    Else
                        Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lDisplayStructureMember1 Is Nothing", "")
                    End If
                End If
            Else
                Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lStructureMember1 Is Nothing", "")
            End If
            ' Advancing here means the second structure gets factor 2 only when a first structure
            ' exists; with only a second structure its row gets ENUM 1 and FACTOR 1.
            lEnum = lEnum + 1
            lFactor = lFactor + 1
        End If

        ' Same cases for the second structure. With both structures present its row has ENUM 2 and
        ' FACTOR 2, which FromTable reads into the second set of fields.
        If lSecondStructure IsNot Nothing Then
            lRangeLine = NewRangeLine(iToTableInfo)
            If mStructureMember2.Value = "" OrElse mStructureMember2.Value = "ALL" Then
                If mDisplayOnDataCellsStructure2.Value = "" Then
                    If ToTable(lRangeLine, iToTableInfo, lSecondStructure, lEnum, lFactor) Then
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure2.Value = "ALL" Then
                    If ToTable(lRangeLine, iToTableInfo, lSecondStructure, lEnum, lFactor) Then
                        lRangeLine.HIGH = "ALL"
                        lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure2.Value = "SELECTED" Then   '$$ means All for not displayed structure
                    If Not lDisplayStructureMember2 Is Nothing Then
                        If ToTable(lRangeLine, iToTableInfo, lSecondStructure, lDisplayStructureMember2, lEnum, lFactor) Then
                            itRange.Add(lRangeLine)
                        End If
                    Else
                        Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lDisplayStructureMember2 Is Nothing", "")
                    End If
                End If
            ElseIf Not lStructureMember2 Is Nothing Then
                If mDisplayOnDataCellsStructure2.Value = "" Then
                    If ToTable(lRangeLine, iToTableInfo, lStructureMember2, lEnum, lFactor) Then
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure2.Value = "ALL" Then
                    If ToTable(lRangeLine, iToTableInfo, lStructureMember2, lEnum, lFactor) Then
                        lRangeLine.HIGH = "ALL"
                        lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                        itRange.Add(lRangeLine)
                    End If
                ElseIf mDisplayOnDataCellsStructure2.Value = "SELECTED" Then    '$$ means All for not displayed structure
                    If Not lDisplayStructureMember2 Is Nothing Then
                        If ToTable(lRangeLine, iToTableInfo, lStructureMember2, lDisplayStructureMember2, lEnum, lFactor) Then
                            itRange.Add(lRangeLine)
                        End If
                    Else
                        Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lDisplayStructureMember2 Is Nothing", "")
                    End If
                End If
            Else
                Log.Debug.Assert(True, QDgGlobal.DisplayClassAndMethod() & "lStructureMember2 Is Nothing", "")
            End If
            lEnum = lEnum + 1
            lFactor = lFactor + 1
        End If

        ' Each value writes its own row; ENUM advances even when the value's ToTable returns
        ' False. With two structures and two values, the values get ENUM 3 and 4.
        For Each lExceptionValue In mExceptionValues
            lRangeLine = NewRangeLine(iToTableInfo)
            If lExceptionValue.ToTable(lRangeLine, lEnum, iToTableInfo) Then
                itRange.Add(lRangeLine)
            End If
            lEnum = lEnum + 1
        Next

        ' Cell restrictions continue the same sequence; in the example above the first restriction
        ' gets ENUM 5.
        For Each lExceptionCellRestriction In mExceptionCellRestrictions
            lRangeLine = NewRangeLine(iToTableInfo)
            If lExceptionCellRestriction.ToTable(lRangeLine, lEnum, iToTableInfo) Then
                itRange.Add(lRangeLine)
            End If
            lEnum = lEnum + 1
        Next
    End Function

    '$$ here created for structure being selected and listed in the EXCICUBE/EXCIOBJ-listboxes in  Web DisplayOn
    '$$ if a structuremember of the same structure is also in the RSRANGE its own ToTable function creates those lines
    '$$ in version 30-60 was never created if the same structure was selected at all, here: only conditionally

    '$$ in version 30-60 for a selected structure member in EXCIOBJ the line with 1STRUC <strucnam> was not created, here: conditionally
    '                1STRUC SDATA '0CALYEAR'       0001 I BT 1   2001                   2002
    '                1STRUC SDATA '0CALYEAR       '0002 I EQ        ALL 
    '                1STRUC SDATA '0MATERIAL      '0003 I EQ        ALL                  ALL
    '                1STRUC SDATA '0MATERIAL            0003 I EQ        '3'                  '3'
    '$$ last example of '83-Exception SDATA'.xqy is wrong (shows problem of Use cases) 

    Private Overloads Function ToTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, _
                                       ByVal iStrucMemLow As IQDStructureMember, ByVal iStrucMemHigh As IQDStructureMember, _
                                       ByVal iEnum As Integer, ByVal iFactor As Integer) As Boolean
        '$$		ENUM QDbSelectLine.TYPE(38)
        '$$		FACIOBJNM QDpExceptionCellRestriction.TYPE(30)
        '$$	TERM QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTOR QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTORTYPE QDbSepNameWGottIcon.TYPE(38)
        '$$	SIGN QDpExceptionCellRestrictionSign.TYPE(3)
        ToTable = True

        ' The single-member overload fills the row first, including LOW, and HIGH is set
        ' afterwards; callers pass a non-empty high member.
        ToTable = ToTable(isRange, iToTableInfo, iStrucMemLow, iEnum, iFactor)

        ' HIGH carries the display member's uid, flagged as a uid for the reader.
        isRange.HIGH = iStrucMemHigh.UidGet(iToTableInfo)   '$$ reference element reference element or 0-restriction
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)
    End Function

    Private Overloads Function ToTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, _
                                       ByVal iStrucMem As IQDStructureMember, ByVal iEnum As Integer, ByVal iFactor As Integer) As Boolean
        '$$		ENUM QDbSelectLine.TYPE(38)
        '$$		FACIOBJNM QDpExceptionCellRestriction.TYPE(30)
        '$$	TERM QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTOR QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTORTYPE QDbSepNameWGottIcon.TYPE(38)
        '$$	SIGN QDpExceptionCellRestrictionSign.TYPE(3)
        ToTable = True

        Call ToTable(isRange, iToTableInfo, iEnum, iFactor)

        ' The member's parent structure is a precondition; a member without one throws here.
        isRange.ATTRINM = iStrucMem.ParentStructure.UidGet(iToTableInfo)    '$$ structure name
        ' Member rows use this selection type and the equal option, with the member uid in LOW;
        ' whole-structure rows use another selection type and the all option.
        isRange.SELTP = "7"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.Equal)
        isRange.LOW = iStrucMem.UidGet(iToTableInfo)    '$$ member uid
        isRange.LOWFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)
    End Function
    Private Overloads Function ToTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, ByVal iStructure As QDbStructure, _
                                        ByVal iEnum As Integer, ByVal iFactor As Integer) As Boolean
        '$$		ENUM QDbSelectLine.TYPE(38)
        '$$		FACIOBJNM QDpExceptionCellRestriction.TYPE(30)
        '$$	TERM QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTOR QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTORTYPE QDbSepNameWGottIcon.TYPE(38)
        '$$	SIGN QDpExceptionCellRestrictionSign.TYPE(3)
        ToTable = True

        Call ToTable(isRange, iToTableInfo, iEnum, iFactor)

        ' Whole-structure row: the structure uid goes into ATTRINM and LOW stays empty with no
        ' flag.
        isRange.ATTRINM = iStructure.UidGet(iToTableInfo)   '$$ structure name
        isRange.SELTP = "0"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.All)
        isRange.LOW = ""
        isRange.LOWFLAG = ""
    End Function
    Private Overloads Function ToTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, ByVal iStructure As QDbStructure, _
                                        ByVal iStrucMem As IQDStructureMember, ByVal iEnum As Integer, ByVal iFactor As Integer) As Boolean
        '$$		ENUM QDbSelectLine.TYPE(38)
        '$$		FACIOBJNM QDpExceptionCellRestriction.TYPE(30)
        '$$	TERM QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTOR QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTORTYPE QDbSepNameWGottIcon.TYPE(38)
        '$$	SIGN QDpExceptionCellRestrictionSign.TYPE(3)
        ToTable = True

        Call ToTable(isRange, iToTableInfo, iEnum, iFactor)

        ' Same whole-structure row, plus the display member's uid in HIGH for display mode
        ' "SELECTED".
        isRange.ATTRINM = iStructure.UidGet(iToTableInfo)   '$$ structure name
        isRange.SELTP = "0"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.All)
        isRange.LOW = ""
        isRange.LOWFLAG = ""

        isRange.HIGH = iStrucMem.UidGet(iToTableInfo)    '$$ structure member uid
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)
    End Function


    Private Overloads Function ToTable(ByVal isRange As RZX0.RSZ_X_RANGE, ByVal iToTableInfo As QDbCopyInfo, ByVal iEnum As Integer, ByVal iFactor As Integer) As Boolean
        '$$		ENUM QDbSelectLine.TYPE(38)
        '$$		FACIOBJNM QDpExceptionCellRestriction.TYPE(30)
        '$$	TERM QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTOR QDbSepNameWGottIcon.TYPE(38)
        '$$	FACTORTYPE QDbSepNameWGottIcon.TYPE(38)
        '$$	SIGN QDpExceptionCellRestrictionSign.TYPE(3)
        ToTable = True

        ' Common row header: the counters in four-character form, the "1STRUC" row type FromTable
        ' dispatches on, the shared TERM, and the inclusive sign.
        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = "1STRUC"
        isRange.TERM = Me.cTERM
        isRange.FACTOR = QDgEnum.ToAbap(iFactor, 4)
        isRange.FACTORTYPE = "0"
        isRange.SIGN = "I"
    End Function
#End Region

#Region "element behaviour methods"
    ''' <summary>
    ''' Filters referenced elements into a usage collection: structure members, structures,
    ''' drilldowns, and variables whose resolved type is "4" or "1". Anything else is ignored.
    ''' </summary>
    Private Overloads Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        Dim lVarType As String
        lVarType = Nothing
        ' Select Case True takes the first matching case, so the order of the type checks decides
        ' which branch an element falls into.
        Select Case True
            Case TypeOf iElement Is IQDStructureMember
                cElements.Add(iElement, True)
            Case TypeOf iElement Is QDbStructure
                cElements.Add(iElement, True)
            Case TypeOf iElement Is QDbVariable
                lVarType = DirectCast(iElement, QDbVariable).VariableType.ValueResolved
                If lVarType = "4" OrElse lVarType = "1" Then
                    cElements.Add(iElement, True)
                End If
            Case QDgGlobal.TypeChecks.IsDrilldown(iElement)
                cElements.Add(iElement, True)
        End Select
    End Sub

    ''' <summary>
    ''' Rebuilds the element's usage: the new set comes from everything this exception currently
    ''' references, the old set from the present Using, both passed through the same filter.
    ''' </summary>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        Dim lElement As QDbElement
        If QDbException.sReferencedElements Is Nothing Then
            QDbException.sReferencedElements = New QDcElement(QDgGlobal.DisplayClassAndMethod() & "- old elements")
        End If
        ' Cleared on every call because the collection is shared and would otherwise keep another
        ' exception's references.
        QDbException.sReferencedElements.Clear()
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        ' An empty or unknown uid is expected to give Nothing and is skipped; "ALL" is looked up
        ' like any other uid.
        lElement = QDgGlobal.Elements.Item(mStructureMember1.Value)
        If Not lElement Is Nothing Then QDbException.sReferencedElements.Add(lElement, True)
        lElement = QDgGlobal.Elements.Item(mStructureMember2.Value)
        If Not lElement Is Nothing Then QDbException.sReferencedElements.Add(lElement, True)
        ' Display members count as references only while their mode is "SELECTED", the same
        ' condition under which ToTable writes them.
        If mDisplayOnDataCellsStructure1.Value = "SELECTED" Then
            lElement = QDgGlobal.Elements.Item(mDisplayOnDataCellsStructureMember1.Value)
            If Not lElement Is Nothing Then QDbException.sReferencedElements.Add(lElement, True)
        End If
        If mDisplayOnDataCellsStructure2.Value = "SELECTED" Then
            lElement = QDgGlobal.Elements.Item(mDisplayOnDataCellsStructureMember2.Value)
            If Not lElement Is Nothing Then QDbException.sReferencedElements.Add(lElement, True)
        End If
        ' Stored and edited cell restrictions add their referenced elements; exception values
        ' contribute only elements of type QDbElement.
        ExceptionCellRestrictions.ElementsGet(QDbException.sReferencedElements, Nothing)
        EditedExceptionCellRestrictions.ElementsGet(QDbException.sReferencedElements, Nothing)
        ExceptionValues.ElementsGet(QDbException.sReferencedElements, GetType(QDbElement))
        For Each lElement In QDbException.sReferencedElements
            UsingRefreshAdd(lElement, eElementsNew)
        Next
        ' Filtering the old set the same way keeps it comparable with the new set in the base
        ' class.
        For Each lElement In Me.Using
            UsingRefreshAdd(lElement, eElementsOld)
        Next
    End Sub
    ''' <summary>
    ''' Redirects the four stored member uids that point at the source element to the target's uid,
    ''' then lets the base exchange the rest.
    ''' </summary>
    Protected Overrides Sub ExchangeElementDetail(ByVal iElementSource As QDbElement, ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo)
        '' called only for new elements pasted(or switched elements that are unswitched

        If mStructureMember1.Value = iElementSource.Key Then
            mStructureMember1.Value = iElementTarget.UidGet(iCopyInfo)
        End If
        If mStructureMember2.Value = iElementSource.Key Then
            mStructureMember2.Value = iElementTarget.UidGet(iCopyInfo)
        End If
        If mDisplayOnDataCellsStructureMember1.Value = iElementSource.Key Then
            mDisplayOnDataCellsStructureMember1.Value = iElementTarget.UidGet(iCopyInfo)
        End If
        If mDisplayOnDataCellsStructureMember2.Value = iElementSource.Key Then
            mDisplayOnDataCellsStructureMember2.Value = iElementTarget.UidGet(iCopyInfo)
        End If
        MyBase.ExchangeElementDetail(iElementSource, iElementTarget, iCopyInfo)
    End Sub

#Region "element usage methods"
    ''' <summary>
    ''' Pasting is offered only when the source is an exception and this element sits in an area of
    ''' the target type; the area decides, and any allowed position is widened to above and below.
    ''' </summary>
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions
        Dim lArea As QDbArea
        PasteAllowed = QDeRelativePositions.Nil
        lArea = Me.ParentArea(cPasteInfo.TargetAreaType)
        If cPasteInfo.SourceIsException AndAlso lArea IsNot Nothing Then
            PasteAllowed = lArea.PasteAllowed(cPasteInfo)
            ' The target view is cleared after the area's check.
            cPasteInfo.NewTargetView = Nothing
            If PasteAllowed <> QDeRelativePositions.Nil Then PasteAllowed = QDeRelativePositions.AboveAndBelow
        End If
    End Function

    ''' <summary>
    ''' Delegates to the parent area; the parent area of the target type is assumed to exist.
    ''' </summary>
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        With Me.ParentArea(iPasteInfo.TargetAreaType)
            Paste = .DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
        End With
    End Function
#End Region


    ''' <summary>
    ''' Only the object name is language dependent here: a text-pool entry with an English fallback;
    ''' every other description type comes from the base.
    ''' </summary>
    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String ' Language Dependent
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName : Return QDgGlobal.TextPool("169", _
                                                                            "Exception")
                Case Else : Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property

    ''' <summary>
    ''' A switched exception gets its own icon.
    ''' </summary>
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            If WithSwitch(False) Then
                Return QDgConstants.IconId.ExceptionSwitched
            Else
                Return QDgConstants.IconId.Exception
            End If
        End Get
    End Property

    ''' <summary>
    ''' EditElement is allowed before the base runs, so the base still has the final say on cResult.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "EditElement"
                Call QDgGlobal.ToCommandAllowed(True, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
                                     ByRef cPopupMenu As QDePopupMenu)

        ' The edit entry is OR-ed into the menu flags before the base adds its own entries.
        cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement
        Call MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Matches the two stored members against the sheet's first and second structure by
    ''' ParentStructure identity. Needs a parent query, and a stored uid other than empty must name
    ''' a structure member element, or the lookup or the DirectCast throws.
    ''' </summary>
    Private Sub OrderStructures()

        Dim lDataSource As QDbQuery

        Dim lFirstStructure As QDbStructure
        Dim lSecondStructure As QDbStructure
        Dim lStructureMember1 As IQDStructureMember = Nothing
        Dim lStructureMember2 As IQDStructureMember = Nothing

        Dim lStructureMember1Element As IQDStructureMember
        Dim lStructureMember2Element As IQDStructureMember

        lDataSource = Parent(QDeElementType.Query)

        lFirstStructure = lDataSource.Sheet.FirstStructure
        lSecondStructure = lDataSource.Sheet.SecondStructure

        lStructureMember1Element = Nothing      '' The Structure Member in Structure 1 (if it exists)
        lStructureMember2Element = Nothing      '' The Structure Member in Structure 2 (if it exists)
        Dim lStructureKey1 As Boolean = False
        Dim lStructureKey2 As Boolean = False

        If mStructureMember1.Value IsNot Nothing AndAlso mStructureMember1.Value <> "" Then     '$$ muss oder kann sein (nicht ab NW-BW 70)
            lStructureMember1Element = DirectCast(QDgGlobal.Elements.Item(mStructureMember1.Value), IQDStructureMember)
        End If
        If mStructureMember2.Value IsNot Nothing AndAlso mStructureMember2.Value <> "" Then
            lStructureMember2Element = DirectCast(QDgGlobal.Elements.Item(mStructureMember2.Value), IQDStructureMember)
        End If

        If Not lFirstStructure Is Nothing Then
            If Not lStructureMember1Element Is Nothing Then
                ' Either stored member may belong to either structure; when both belong to the
                ' same one, the second stored member wins because it is tested last.
                If lFirstStructure Is lStructureMember1Element.ParentStructure Then
                    lStructureKey1 = True
                    lStructureMember1 = lStructureMember1Element
                End If
            End If
            If Not lStructureMember2Element Is Nothing Then
                If lFirstStructure Is lStructureMember2Element.ParentStructure Then
                    lStructureKey1 = True
                    lStructureMember1 = lStructureMember2Element
                End If
            End If
        End If
        If Not lSecondStructure Is Nothing Then
            If Not lStructureMember1Element Is Nothing Then
                If lSecondStructure Is lStructureMember1Element.ParentStructure Then
                    lStructureKey2 = True
                    lStructureMember2 = lStructureMember1Element
                End If
            End If
            If Not lStructureMember2Element Is Nothing Then
                If lSecondStructure Is lStructureMember2Element.ParentStructure Then
                    lStructureKey2 = True
                    lStructureMember2 = lStructureMember2Element
                End If
            End If
        End If
        lStructureMember1Element = lStructureMember1
        lStructureMember2Element = lStructureMember2
    End Sub

    ''' <summary>
    ''' Every range row starts with this exception's uid and the same info object name as the select
    ''' row.
    ''' </summary>
    Private Function NewRangeLine(ByVal iToTableInfo As QDbCopyInfo) As RZX0.RSZ_X_RANGE
        NewRangeLine = New RZX0.RSZ_X_RANGE
        NewRangeLine.ELTUID = Me.UidGet(iToTableInfo)
        NewRangeLine.IOBJNM = "1EXCEPTION"
    End Function

    ''' <summary>
    ''' Besides the base reset, starts fresh edit buffers; their keys come from the edited lists,
    ''' which this method does not empty.
    ''' </summary>
    Public Overrides Sub Clear()
        MyBase.Clear()
        NewExceptionValue()
        NewCellRestriction()
    End Sub
    ''' <summary>
    ''' Only the stored lists count; edited lists and the structure settings do not make the
    ''' exception non-initial.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            If mExceptionValues.Count <> 0 Then Return False
            If mExceptionCellRestrictions.Count <> 0 Then Return False
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Commits the buffer to the edited list once, then starts a new buffer whose key is one past
    ''' the highest key there.
    ''' </summary>
    Public Sub AddExceptionValue()
        If Not mEditedExceptionValues.Contains(mEditedExceptionValue) Then mEditedExceptionValues.Add(mEditedExceptionValue)
        NewExceptionValue()
    End Sub
    ''' <summary>
    ''' Removing an uncommitted buffer does nothing to the list, but a new buffer is started either
    ''' way.
    ''' </summary>
    Public Sub RemoveExceptionValue()
        If mEditedExceptionValues.Contains(mEditedExceptionValue) Then mEditedExceptionValues.Remove(mEditedExceptionValue)
        NewExceptionValue()
    End Sub
    Public Sub NewExceptionValue()
        mEditedExceptionValue = New QDbExceptionValue(GetNextKeyExceptionValue, Me)
    End Sub
    ''' <summary>
    ''' Linear scan; the last value with the key becomes the buffer, and an unknown key leaves the
    ''' buffer unchanged.
    ''' </summary>
    Public Sub SelectExceptionValue(ByVal iKey As String)
        Dim lExceptionValue As QDbExceptionValue
        lExceptionValue = Nothing
        For Each lExceptionValue In mEditedExceptionValues
            If lExceptionValue.Key = iKey Then mEditedExceptionValue = lExceptionValue
        Next
    End Sub

    ''' <summary>
    ''' Commits the cell-restriction buffer and registers the drilldown of its characteristic in
    ''' Using, then starts a new buffer. A characteristic set without a parent query throws at the
    ''' sheet lookup.
    ''' </summary>
    Public Sub AddCellRestriction()
        Dim lCharacteristic As QDbCharacteristic
        Dim lDrilldown As QDbDrilldown
        lCharacteristic = Nothing
        lDrilldown = Nothing
        Dim lQuery As QDbQuery = Parent(QDeElementType.Query)
        If Not mEditedExceptionCellRestrictions.Contains(mEditedExceptionCellRestriction) Then
            mEditedExceptionCellRestrictions.Add(mEditedExceptionCellRestriction)
        End If
        ' Same registration rule as EndInit: the drilldown is added unless Using already contains
        ' the characteristic.
        If Not mEditedExceptionCellRestriction.Characteristic.Value Is Nothing AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
            lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
            lDrilldown = lQuery.Sheet.FindDrilldown(lCharacteristic)
            If Not lDrilldown Is Nothing Then
                If Not Me.Using.Contains(lCharacteristic) Then
                    Me.UsingAdd(lDrilldown)
                End If
            End If
        End If
        NewCellRestriction()
    End Sub
    Public Sub RemoveCellRestriction()
        Dim lCharacteristic As QDbCharacteristic
        Dim lDrilldown As QDbDrilldown
        lCharacteristic = Nothing
        lDrilldown = Nothing
        Dim lQuery As QDbQuery = Parent(QDeElementType.Query)
        ' Usage is only touched when the buffer was actually in the edited list.
        If mEditedExceptionCellRestrictions.Contains(mEditedExceptionCellRestriction) Then
            mEditedExceptionCellRestrictions.Remove(mEditedExceptionCellRestriction)
            If Not mEditedExceptionCellRestriction.Characteristic.Value Is Nothing AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
                lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
                lDrilldown = lQuery.Sheet.FindDrilldown(lCharacteristic)
                ' The drilldown is removed from Using only when it is present there.
                If Not lDrilldown Is Nothing AndAlso Me.Using.Contains(lDrilldown) Then
                    Me.UsingRemove(lDrilldown)
                End If
            End If
        End If
        NewCellRestriction()
    End Sub
    ''' <summary>
    ''' The new key comes from GetNextKeyCellRestriction, so it follows the structure rows or the
    ''' highest existing restriction key.
    ''' </summary>
    Public Sub NewCellRestriction()
        mEditedExceptionCellRestriction = New QDbExceptionCellRestriction(GetNextKeyCellRestriction, Me)
    End Sub
    ''' <summary>
    ''' Linear scan like SelectExceptionValue: the last match wins and an unknown key leaves the
    ''' buffer unchanged.
    ''' </summary>
    Public Sub SelectCellRestriction(ByVal iKey As String)
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction
        lExceptionCellRestriction = Nothing
        For Each lExceptionCellRestriction In mEditedExceptionCellRestrictions
            If lExceptionCellRestriction.Key = iKey Then mEditedExceptionCellRestriction = lExceptionCellRestriction
        Next
    End Sub

    ''' <summary>
    ''' Highest numeric key in the edited values plus one. An empty list gives 0 and keys 0000, 0001
    ''' and 0003 give 4. Each key must be an integer string or Convert.ToInt32 throws.
    ''' </summary>
    Private Function GetNextKeyExceptionValue() As String
        Dim lKey As Integer
        Dim lReturn As Integer
        Dim lExceptionValue As QDbExceptionValue
        lKey = -1
        lReturn = -1
        lExceptionValue = Nothing
        For Each lExceptionValue In mEditedExceptionValues
            lKey = System.Convert.ToInt32(lExceptionValue.Key)
            If lKey > lReturn Then lReturn = lKey
        Next
        lReturn = lReturn + 1
        Return QDgEnum.ToAbap(lReturn, 4)
    End Function

    ''' <summary>
    ''' Next cell-restriction key, so restriction factors follow the structure factors.
    ''' </summary>
    Private Function GetNextKeyCellRestriction() As String
        Dim lKey As Integer
        Dim lReturn As Integer
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction
        lKey = -1
        lReturn = -1
        lExceptionCellRestriction = Nothing
        ' With an empty list, counting starts after the structures: each non-empty member setting,
        ' "ALL" included, adds one. Two set members give 3 and none gives 1.
        If mEditedExceptionCellRestrictions.Count = 0 Then  '$$ begin with factor = structure(s)count, i.e. 1 or 2
            lReturn = 0
            If Not mStructureMember1.Value Is Nothing AndAlso mStructureMember1.Value <> "" Then lReturn = lReturn + 1 '$$ increase for each selected structure (only two allowed)
            If Not mStructureMember2.Value Is Nothing AndAlso mStructureMember2.Value <> "" Then lReturn = lReturn + 1 '$$ increase for each selected structure (only two allowed)
        Else
            ' Otherwise the highest existing key plus one, for example keys 0003 and 0005 give 6;
            ' keys must be integer strings.
            For Each lExceptionCellRestriction In mEditedExceptionCellRestrictions
                lKey = System.Convert.ToInt32(lExceptionCellRestriction.Key)
                If lKey > lReturn Then lReturn = lKey
            Next
        End If
        lReturn = lReturn + 1
        Return QDgEnum.ToAbap(lReturn, 4) '$$ continue with next
    End Function

    ''' <summary>
    ''' Get the characteristics (drilldowns) that may be used in exception cell restrictions
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>Each collection has three types of members:
    '''     <list type="bullet">
    '''         <item>drilldowns of all restrictions that may be changed in the restriction editor/dialog</item>
    '''         <item>the latest edited cell restriction (otherwise its value changes to NonInteresting after clicking the cell restrictions add button</item>
    '''         <item>the new cell restriction (most recently added in the restriction editor/dialog </item>
    '''     </list>
    ''' </remarks>
    Private Function AvailableCharacteristics() As QDcCharacteristic
        Dim lQuery As QDbQuery
        Dim lCharacteristics As QDcCharacteristic
        Dim lDrilldowns As QDbDrilldown
        Dim lCharacteristic As QDbCharacteristic
        ' A parent query with a sheet is a precondition.
        lQuery = Parent(QDeElementType.Query)
        lCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
        lDrilldowns = Nothing
        lCharacteristic = Nothing
        ' Drilldowns already in Using are left out, so characteristics already used by a
        ' restriction are not offered again.
        For Each lDrilldowns In lQuery.Sheet.Drilldowns
            If Not Me.Using.Contains(lDrilldowns) Then
                lCharacteristics.Add(lDrilldowns.Characteristic)
            End If
        Next
        ' The characteristic of the buffer being edited is added back so its current choice stays
        ' in the list.
        If Not mEditedExceptionCellRestriction.Characteristic.Value Is Nothing AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
            lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
            If Not lCharacteristics.Contains(lCharacteristic) Then
                lCharacteristics.Add(lCharacteristic)
            End If
        End If
        Return lCharacteristics
    End Function

    ''' <summary>
    ''' Returns False as soon as one of the four referenced members is hidden, checked in order;
    ''' members the registry cannot find are skipped and leave the result True.
    ''' </summary>
    Public Function CheckStructureMemberVisibility() As Boolean
        Dim lMember1 As QDbElement = Nothing
        Dim lMember2 As QDbElement = Nothing
        Dim lMember3 As QDbElement = Nothing
        Dim lMember4 As QDbElement = Nothing

        CheckStructureMemberVisibility = True
        ' The registry is indexed with the stored uid; an empty or unknown uid gives no element
        ' here.
        lMember1 = QDgGlobal.Elements(mStructureMember1.AbapValue)
        If Not lMember1 Is Nothing Then
            CheckStructureMemberVisibility = Not (lMember1.Hidden.AbapValue = "X")
        End If
        If CheckStructureMemberVisibility Then
            lMember2 = QDgGlobal.Elements(mStructureMember2.AbapValue)
            If Not lMember2 Is Nothing Then
                CheckStructureMemberVisibility = Not (lMember2.Hidden.AbapValue = "X")
            End If
        End If
        If CheckStructureMemberVisibility Then
            lMember3 = QDgGlobal.Elements(mDisplayOnDataCellsStructureMember1.AbapValue)
            If Not lMember3 Is Nothing Then
                CheckStructureMemberVisibility = Not (lMember3.Hidden.AbapValue = "X")
            End If
        End If
        If CheckStructureMemberVisibility Then
            lMember4 = QDgGlobal.Elements(mDisplayOnDataCellsStructureMember2.AbapValue)
            If Not lMember4 Is Nothing Then
                CheckStructureMemberVisibility = Not (lMember4.Hidden.AbapValue = "X")
            End If
        End If
    End Function

    ''' <summary>
    ''' Checks only the stored exception values; the first failure stops the loop with False. When
    ''' number info is not available nothing is checked and the result stays True.
    ''' </summary>
    Public Function CheckValues() As Boolean
        Dim lExceptionValue As QDbExceptionValue
        Dim lDouble As Double

        CheckValues = True
        lExceptionValue = Nothing
        Dim lCultureInfo As System.IFormatProvider = Nothing
        '$$ Check first low and high value and only if those are correct also operator 
        If QDgCapabilities.IsNumberInfoAvailable Then
            ' Parsing uses the backend culture, so decimal and group separators follow the
            ' backend, not the local machine.
            lCultureInfo = QDgGlobal.CultureInfoBackend
            For Each lExceptionValue In mExceptionValues
                If lExceptionValue.LowValue Is Nothing OrElse lExceptionValue.LowValue.Value Is Nothing Then
                    CheckValues = False
                    Exit For
                End If
                ' Variables and the "#" key are not parsed; any other low key must parse as a
                ' number.
                If Not TypeOf lExceptionValue.LowValue.Value Is QDbVariable AndAlso lExceptionValue.LowValue.Value.Key <> "#" Then
                    CheckValues = Double.TryParse(lExceptionValue.LowValue.Value.Key, Globalization.NumberStyles.Number, lCultureInfo, lDouble)
                    If Not CheckValues Then
                        Exit For
                    End If
                End If
                ' Only the two range operators need a high value; it must exist and follows the
                ' same parsing rule as the low value.
                If lExceptionValue.OperatorValue.Value = "BT" OrElse lExceptionValue.OperatorValue.Value = "NB" Then
                    If lExceptionValue.HighValue Is Nothing OrElse lExceptionValue.HighValue.Value Is Nothing Then
                        CheckValues = False
                        Exit For
                    End If
                    If Not TypeOf lExceptionValue.HighValue.Value Is QDbVariable AndAlso lExceptionValue.HighValue.Value.Key <> "#" Then
                        CheckValues = Double.TryParse(lExceptionValue.HighValue.Value.Key, Globalization.NumberStyles.Number, lCultureInfo, lDouble)
                        If Not CheckValues Then
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
    End Function

#End Region

End Class
