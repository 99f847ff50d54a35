' Holds the query designer's model of one exception, a query element that carries alert rules, and
' moves it between the element objects and the RSZ_X_SELECT and RSZ_X_RANGE table rows. The two
' FromTable overloads fill the flags, the two structure member slots, the exception values and the
' cell restrictions from rows, and the ToTable overloads write them back in a fixed line order.
' Beside these loaded collections the class keeps separate "edited" collections and one current
' edited value and cell restriction, which the Add, Remove, New and Select methods change and the
' delegating properties expose. Cell restrictions tie the exception to drilldowns of the parent
' query's sheet through the Using list. That link decides which characteristics
' AvailableCharacteristics still offers.
Option Explicit On 
Option Strict On

Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.IO
Imports System.Windows.Forms
Imports dramevel.bi.et.common.DDic
Imports dramevel.bi.et.common.Exceptions
Imports dramevel.bi.et.common.MsgHdl
Imports dramevel.bi.et.common.Utilities
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication.IRZX0

'**********************************************************************
' QDbException - class
'----------------------------------------------------------------------
Friend Class QDbException
    Inherits QDbSelection

    ''' <summary>
    ''' Shared instance handed out by EmptyInstance; the shared constructor below sets its
    ''' DisplayOnDataCells flag after the field initializer has created it.
    ''' </summary>
    Shared Empty As QDbException = New QDbException

    Shared Sub New()
        Empty.mDisplayOnDataCells.Value = True
    End Sub

#Region "Variables"
    ''' <summary>
    ''' The "DummyProp" name is passed to the property object as given; nothing else in this class
    ''' reads the field.
    ''' </summary>
    Private mDummyProp As QDpExceptionCellRestrictionOperator = New QDpExceptionCellRestrictionOperator(Me, "DummyProp")
    ''' <summary>
    ''' When set, ToTable overwrites the three display flags of the select row with fixed values; it
    ''' starts False and nothing here changes it.
    ''' </summary>
    Private TEST_FOR_ARND As Boolean = False
    Private mActive As QDpBoolean = New QDpBoolean(Me, "Active")
    Private mExceptionType As QDpExceptionType = New QDpExceptionType(Me)
    Private mDisplayOnDataCells As QDpBoolean = New QDpBoolean(Me, "DisplayOnDataCells")
    Private mDisplayOnDataCellsStructure1 As QDpExceptionPresentationOnCells = New QDpExceptionPresentationOnCells(Me, "DisplayOnDataCellsStructure1")
    Private mDisplayOnDataCellsStructure2 As QDpExceptionPresentationOnCells = New QDpExceptionPresentationOnCells(Me, "DisplayOnDataCellsStructure2")
    Private mDisplayOnDataCellsStructureMember1 As QDpStructureMember = New QDpStructureMember(Me, "DisplayOnDataCellsStructureMember1")
    Private mDisplayOnDataCellsStructureMember2 As QDpStructureMember = New QDpStructureMember(Me, "DisplayOnDataCellsStructureMember2")
    Private mDisplayOnTuple As QDpBoolean = New QDpBoolean(Me, "DisplayOnTuple")
    ''' <summary>
    ''' Takes mDisplayOnTuple as an argument, so that field must stay declared above this one or a
    ''' Nothing would be passed.
    ''' </summary>
    Private mPresentationOnTuple As QDpExceptionPresentationOnTuple = New QDpExceptionPresentationOnTuple(Me, mDisplayOnTuple)
    Private mEvaluateBeforeListCalculation As QDpBoolean = New QDpBoolean(Me, "EvaluateBeforeListCalculation")
    Private mStructureMember1 As QDpStructureMemberAll = New QDpStructureMemberAll(Me, "StructureMember1")
    Private mStructureMember2 As QDpStructureMemberAll = New QDpStructureMemberAll(Me, "StructureMember2")
    ''' <summary>
    ''' Starts with a text key rather than a numeric one; NewExceptionValue and NewCellRestriction
    ''' later replace these objects with ones keyed by GetNextKey*.
    ''' </summary>
    Private mEditedExceptionValue As QDbExceptionValue = New QDbExceptionValue("Edited Exception Value", Me)
    ''' <summary>
    ''' The edited collections are filled only by the Add and Remove methods below, while FromTable,
    ''' ToTable and IsInitial work on mExceptionValues and mExceptionCellRestrictions.
    ''' </summary>
    Private mEditedExceptionValues As QDcExceptionLine = New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod)
    Private mExceptionValues As QDcExceptionLine = New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod)
    Private mEditedExceptionCellRestriction As QDbExceptionCellRestriction = New QDbExceptionCellRestriction("Edited Exception Cell Restriction", Me)
    Private mEditedExceptionCellRestrictions As QDcExceptionLine = New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod)
    Private mExceptionCellRestrictions As QDcExceptionLine = New QDcExceptionLine(QDgGlobal.DisplayClassAndMethod)
    ''' <summary>
    ''' Scratch collection reused by UsingRefreshGet; it is created on first use and cleared on
    ''' every call.
    ''' </summary>
    Private cx As QDcElement
#End Region

#Region " Constructor and Initialization"
    ''' <summary>
    ''' Runs after MyBase.New and after the instance field initializers, so the property objects it
    ''' sets already exist. Both constructors call it, and Empty gets these values too.
    ''' </summary>
    Private Sub Init()
        pElementSubType = QDeElementType.Exception
        pIconId = QDgConstants.IconId.Exception
        pRequiredTables = _
          QueryTableName.RSZX_X_ELTDIR Or _
          QueryTableName.RSZX_X_ELT Or _
          QueryTableName.RSZX_X_RANGE
        ' New exceptions show on data cells and not on tuples until FromTable or the user changes
        ' the flags.
        DisplayOnDataCells.Value = True
        DisplayOnTuple.Value = False
    End Sub

    Sub New()
        MyBase.New()
        Init()
    End Sub

    Sub New(ByVal iUid As String)
        MyBase.new(iUid)
        Init()
    End Sub
#End Region

#Region "Inheritance"

#Region " IQDElement"

    ''' <summary>
    ''' Returns the one shared Empty object, not a new instance.
    ''' </summary>
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function

#Region "Tables"

    ''' <summary>
    ''' Looks the uid up in the global element registry and returns the existing object when it is
    ''' already a QDbException. When the uid is unknown it builds a new one; when the uid belongs to
    ''' another element type it throws a QDxElementException carrying that uid.
    ''' </summary>
    Friend Shared Function [Create](ByVal iUid As String) As QDbException
        Dim lElement As QDbElement = CType(QDgGlobal.Elements(iUid), QDbElement)
        Dim lX As QDxElementException

        If lElement Is Nothing Then
            lElement = New QDbException(iUid)
        ElseIf Not TypeOf lElement Is QDbException Then
            ' The message lists the found element's text, uid and type name with the requested
            ' type, so the caller can see which element clashed.
            lX = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
              New Object() {lElement.Text.Value, lElement.Uid, _
              lElement.GetType.Name, "QDbException"}))
            lX.Uid = lElement.Uid
            Throw lX
        End If
        Return CType(lElement, QDbException)
    End Function

#End Region

#End Region

#Region "Properties"

    Public ReadOnly Property DummyProp() As QDpExceptionCellRestrictionOperator
        Get
            Return mDummyProp
        End Get
    End Property

    ''' <summary>
    ''' Resolves the stored member uid through the global registry; an empty uid yields Nothing
    ''' without a lookup. The cast will fail if the uid names an element that is not a structure
    ''' member.
    ''' </summary>
    Public ReadOnly Property StrMem1Element() As IQDStructureMember
        Get
            Dim lStrMem1Element As IQDStructureMember = Nothing
            If mStructureMember1.Value <> "" Then
                lStrMem1Element = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
            End If
            Return lStrMem1Element
        End Get
    End Property

    Public ReadOnly Property StrMem2Element() As IQDStructureMember
        Get
            Dim lStrMem2Element As IQDStructureMember = Nothing
            If mStructureMember2.Value <> "" Then
                lStrMem2Element = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
            End If
            Return lStrMem2Element
        End Get
    End Property

#Region "Default Values"

    ''' <summary>
    ''' Needs a parent query; without one the default text is an empty string.
    ''' </summary>
    Private ReadOnly Property TextDefault() As String
        Get
            Dim lValue As String = ""
            Dim lQuery As QDbQuery = Nothing

            Dim number As Int32 = 0

            lQuery = CType(Me.Parent(QDeElementType.Query), QDbQuery)
            If Not (lQuery Is Nothing) Then
                ' The query's default member applied to this element, plus one, gives the number
                ' put in place of &1 in text 473; for example, a value of 0 gives "Exception 1".
                number = lQuery(Me) + 1
                lValue = QDgGlobal.TextPool("473", "Exception &1", New String() {number.ToString()})
            End If
            Return lValue
        End Get
    End Property

#End Region 'Default Values

#Region " Active"

    Public ReadOnly Property Active() As QDpBoolean
        Get
            Return mActive
        End Get
    End Property

    ''' <summary>
    ''' Only a constant; Active itself starts undefaulted and ToTable writes True into it when it
    ''' still is at its default.
    ''' </summary>
    Public ReadOnly Property ActiveDefault() As Boolean
        Get
            Return True
        End Get
    End Property
#End Region

#Region " ExceptionType"

    Public ReadOnly Property ExceptionType() As QDpExceptionType
        Get
            Return mExceptionType
        End Get
    End Property

    ''' <summary>
    ''' Default kept as the string code that ExceptionType stores, not as a number.
    ''' </summary>
    Public ReadOnly Property ExceptionTypeDefault() As String
        Get
            Return "2"
        End Get
    End Property
#End Region

#Region " DisplayOnDataCells"

    Public ReadOnly Property DisplayOnDataCells() As QDpBoolean
        Get
            Return mDisplayOnDataCells
        End Get
    End Property
#End Region

#Region " Display On Tuple"

    Public ReadOnly Property DisplayOnTuple() As QDpBoolean
        Get
            Return mDisplayOnTuple
        End Get
    End Property

#End Region

#Region " Evaluate Before List Calculation"

    Public ReadOnly Property EvaluateBeforeListCalculation() As QDpBoolean
        Get
            Return mEvaluateBeforeListCalculation
        End Get
    End Property
#End Region

#Region " PresentationOnTuple"

    Public ReadOnly Property PresentationOnTuple() As QDpExceptionPresentationOnTuple
        Get
            Return mPresentationOnTuple
        End Get
    End Property
#End Region

#Region " Display on Cells "
#Region " Structure 1"

    Public ReadOnly Property DisplayOnDataCellsStructure1() As QDpExceptionPresentationOnCells
        Get
            Return mDisplayOnDataCellsStructure1
        End Get
    End Property
#End Region

#Region " Structure 2"

    Public ReadOnly Property DisplayOnDataCellsStructure2() As QDpExceptionPresentationOnCells
        Get
            Return mDisplayOnDataCellsStructure2
        End Get
    End Property

#End Region

#Region " StrucMem1"

    Public ReadOnly Property DisplayOnDataCellsStructureMember1() As QDpStructureMember
        Get
            Return mDisplayOnDataCellsStructureMember1
        End Get
    End Property
#End Region

#Region " StrucMem2"

    Public ReadOnly Property DisplayOnDataCellsStructureMember2() As QDpStructureMember
        Get
            Return mDisplayOnDataCellsStructureMember2
        End Get
    End Property
#End Region
#End Region

#Region " StructureMember1"

    Public ReadOnly Property StructureMember1() As QDpStructureMemberAll
        Get
            Return mStructureMember1
        End Get
    End Property

    ''' <summary>
    ''' "ALL" stands for an unrestricted structure. ToTable then writes a line for the whole sheet
    ''' structure instead of a member line.
    ''' </summary>
    Public ReadOnly Property StructureMember1Default() As String
        Get
            Return "ALL"
        End Get
    End Property
#End Region

#Region " StructureMember2"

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
#End Region

#Region " ExceptionValues"

    Public ReadOnly Property ExceptionValues() As QDcExceptionLine
        Get
            Return mExceptionValues
        End Get
    End Property
#End Region

#Region " ExceptionCellRestrictions"
    Public ReadOnly Property ExceptionCellRestrictions() As QDcExceptionLine
        Get
            Return mExceptionCellRestrictions
        End Get
    End Property
#End Region
#Region " Edited ExceptionValues"

    Public ReadOnly Property EditedExceptionValues() As QDcExceptionLine
        Get
            Return mEditedExceptionValues
        End Get
    End Property
#End Region

#Region " Edited ExceptionCellRestrictions"
    Public ReadOnly Property EditedExceptionCellRestrictions() As QDcExceptionLine
        Get
            Return mEditedExceptionCellRestrictions
        End Get
    End Property

#End Region

#Region " edited Exception Value"
    ''' <summary>
    ''' The setter replaces the object that AlertLevel, OperatorValue, LowValue and HighValue read
    ''' through, so those properties always reflect the current edited value.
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
    ''' Each of these four reads through the current edited value, so after NewExceptionValue or
    ''' SelectExceptionValue they return that object's properties.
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
#End Region

#Region " edited Cell Restriction"
    Public Property EditedCellRestriction() As QDbExceptionCellRestriction
        Get
            Return mEditedExceptionCellRestriction
        End Get
        Set(ByVal Value As QDbExceptionCellRestriction)
            mEditedExceptionCellRestriction = Value
        End Set
    End Property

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
    ''' Computed anew on every read from the sheet's drilldowns and the Using list; no result is
    ''' cached.
    ''' </summary>
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            Return AvailableCharacteristics()
        End Get
    End Property

#End Region
#End Region

#Region " tables() "

    ''' <summary>
    ''' Reads the exception's flags from its select row and marks RSZX_X_ELT as loaded in
    ''' pLoadedTables.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isSelect As RSZ_X_SELECT _
    , ByVal iElements As QDcElement)
        pLoadedTables = pLoadedTables Or QueryTableName.RSZX_X_ELT
        mActive.AbapValue = isSelect.ACTIVE

        mExceptionType.AbapValue = isSelect.EXCABSREL

        ' Have the structure member exceptions to be displayed on the data cell?
        mDisplayOnDataCells.Value = Not QDgEnum.ToBoolean(isSelect.EXC_NO_DISP_CELL)
        ' EXC_DISP_TUPLE feeds both the on/off flag and the presentation choice; ToTable writes
        ' back only the presentation's value.
        mDisplayOnTuple.AbapValue = isSelect.EXC_DISP_TUPLE
        mPresentationOnTuple.AbapValue = isSelect.EXC_DISP_TUPLE

        ' Does this exception have to be evaluated before the list calculations are done?
        mEvaluateBeforeListCalculation.AbapValue = isSelect.EXC_BEF_LISTCALC
    End Sub

    ''' <summary>
    ''' Dispatches each range row on FACIOBJNM. Rows with the same TERM (values) or FACTOR (cell
    ''' restrictions) are merged into one existing object instead of creating a duplicate.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isRange As RSZ_X_RANGE _
    , ByVal iElements As QDcElement)
        Dim lTerm As String = isRange.TERM
        Dim lFactor As String = isRange.FACTOR
        Dim lExceptionValue As QDbExceptionValue = Nothing
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction = Nothing
        'Structure Exceptions
        pLoadedTables = pLoadedTables Or QueryTableName.RSZX_X_RANGE
        ' "1STRUC" rows carry the structure member slots, "1VALUE" rows carry exception values,
        ' and every other object name is treated as a cell restriction.
        Select Case isRange.FACIOBJNM
            Case "1STRUC"
                Select Case lFactor
                    Case "0001"
                        mStructureMember1.AbapValue = isRange.LOW
                        mDisplayOnDataCellsStructure1.AbapValue = isRange.HIGH
                        ' HIGH is first given to the presentation property; only when that reads
                        ' back as "SELECTED" is the same HIGH kept as the display member's uid.
                        ' ToTable writes a member uid into HIGH for SELECTED and the constant
                        ' "ALL" for ALL.
                        If mDisplayOnDataCellsStructure1.Value = "SELECTED" Then
                            mDisplayOnDataCellsStructureMember1.AbapValue = isRange.HIGH
                        End If
                    Case "0002"
                        mStructureMember2.AbapValue = isRange.LOW
                        mDisplayOnDataCellsStructure2.AbapValue = isRange.HIGH
                        If mDisplayOnDataCellsStructure2.Value = "SELECTED" Then
                            mDisplayOnDataCellsStructureMember2.AbapValue = isRange.HIGH
                        End If
                End Select

                'Exception Value
            Case "1VALUE"
                ' Exception values are keyed by TERM, so several range rows of one value, such as
                ' its low and high parts, reach the same object.
                If mExceptionValues.Contains(lTerm) Then
                    lExceptionValue = mExceptionValues(lTerm)
                Else
                    lExceptionValue = New QDbExceptionValue(lTerm, Me)
                    mExceptionValues.Add(lExceptionValue)
                End If
                lExceptionValue.FromTable(isRange, iElements)

                'ExceptionCellRestriction or Var2
            Case Else
                ' Cell restrictions are keyed by FACTOR, not TERM, unlike exception values.
                If mExceptionCellRestrictions.Contains(lFactor) Then
                    lExceptionCellRestriction = CType(mExceptionCellRestrictions(lFactor), QDbExceptionCellRestriction)
                Else
                    lExceptionCellRestriction = New QDbExceptionCellRestriction(lFactor, Me)
                    mExceptionCellRestrictions.Add(lExceptionCellRestriction)
                End If
                lExceptionCellRestriction.FromTable(isRange, iElements)
        End Select
    End Sub

    ''' <summary>
    ''' Runs after loading so the restriction characteristics can be matched to drilldowns of the
    ''' now complete sheet. Needs a parent query, as query.Sheet is read without a check.
    ''' </summary>
    Public Overrides Sub EndInit()
        MyBase.EndInit()

        Dim restictionItem As QDbExceptionCellRestriction
        Dim lCharacteristic As QDbCharacteristic = Nothing
        Dim drillDown As QDbDrilldown = Nothing

        Dim query As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)
        restictionItem = Nothing
        ' Only loaded restrictions are scanned; each drilldown found is added to Using once, which
        ' then keeps its characteristic out of AvailableCharacteristics.
        For Each restictionItem In Me.ExceptionCellRestrictions
            If restictionItem.Characteristic.Value IsNot Nothing _
            AndAlso restictionItem.Characteristic.Value <> "" Then
                lCharacteristic = QDbCharacteristic.Create(restictionItem.Characteristic.Value)
                drillDown = query.Sheet.FindDrilldown(lCharacteristic)
                If drillDown IsNot Nothing AndAlso Not [Using].Contains(drillDown) Then
                    UsingAdd(drillDown)
                End If
            End If
        Next
    End Sub
#End Region

#Region " ToTable() "
    ''' <summary>
    ''' Builds one select row and adds it when the inner ToTable reports success; the inner overload
    ''' always returns True, so the row is always added.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal itSelect As RSZ_X_SELECTTable _
    , ByVal iToTableInfo As QDbToTableInfo) _
    As Boolean
        Dim iSuccess As Boolean = True
        Dim lSelect As RSZ_X_SELECT = New RSZ_X_SELECT
        If ToTable(lSelect, iToTableInfo) Then
            itSelect.Add(lSelect)
        End If
        Return iSuccess
    End Function

    ''' <summary>
    ''' Fills the exception's single select row; IOBJNM "1EXCEPTION" and the CONTYPE and SORT codes
    ''' are fixed for every exception.
    ''' </summary>
    Protected Function ToTable(ByVal isSelect As RSZ_X_SELECT _
    , ByVal iToTableInfo As QDbToTableInfo) _
    As Boolean
        Dim iSuccess As Boolean = True

        isSelect.ELTUID = Me.UidGet(iToTableInfo)
        isSelect.IOBJNM = "1EXCEPTION"
        isSelect.SORT = "1"
        isSelect.CONIOBJNM = ""
        isSelect.CONTYPE = "2"
        'Exception Flags
        'Active
        If Active.IsDefault Then
            ' Writes True back into the Active property itself, so after a save the flag no longer
            ' counts as default.
            Active.Value = True
        End If
        isSelect.ACTIVE = QDgEnum.ToAbap(mActive.Value)
        'Exception Type
        isSelect.EXCABSREL = CStr(mExceptionType.Value)
        'Display on data cells
        If mDisplayOnDataCells.IsDefault Then
            ' A default flag is saved as "display on cells"; otherwise the stored column is the
            ' negation of DisplayOnDataCells, mirroring the Not in FromTable.
            isSelect.EXC_NO_DISP_CELL = QDgEnum.ToAbap(False)
        Else
            isSelect.EXC_NO_DISP_CELL = QDgEnum.ToAbap(Not mDisplayOnDataCells.Value)
        End If
        'Display On Tuple
        isSelect.EXC_DISP_TUPLE = CStr(mPresentationOnTuple.Value)
        'Evaluate Before List Calculation
        isSelect.EXC_BEF_LISTCALC = QDgEnum.ToAbap(mEvaluateBeforeListCalculation.Value)

        'Deviation from the original design to ensures that ANRD is generating correct results.
        If TEST_FOR_ARND = True Then
            ' These three assignments override the values computed above only while TEST_FOR_ARND
            ' is True.
            isSelect.EXC_NO_DISP_CELL = QDgEnum.ToAbap(False)
            isSelect.EXC_DISP_TUPLE = "1"
            isSelect.EXC_BEF_LISTCALC = QDgEnum.ToAbap(True)
        End If

        Return iSuccess
    End Function

    Protected Overrides Function ToTable(ByVal itRange As RSZ_X_RANGETable _
    , ByVal iToTableInfo As QDbToTableInfo) _
    As Boolean
        Dim iSuccess As Boolean = True
        Dim lRangeLine As RSZ_X_RANGE = Nothing
        Dim lLineNo As Integer = 1
        Dim lFactor As Integer = 1
        Dim lExceptionValue As QDbExceptionValue = Nothing
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction = Nothing
        Dim lQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)

        OrderStructures() 'Reorder structure items so that only items are used that can be found in the query
        'Structure 1
        Dim lStrucMem1 As IQDStructureMember
        Dim lStrucMem1DisplayOnDataCells As IQDStructureMember
        ' A member other than "" or "ALL" restricts the exception to that member. The uid must
        ' resolve in the registry, because the member line reads its ParentStructure unguarded.
        If mStructureMember1.Value IsNot Nothing AndAlso mStructureMember1.Value <> "" AndAlso mStructureMember1.Value <> "ALL" Then
            lRangeLine = NewRangeLine(iToTableInfo)
            lStrucMem1 = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
            ' The display mode decides HIGH: "" leaves it unset, "ALL" stores the constant with a
            ' Constant flag, and "SELECTED" stores the display member's uid with a UID flag.
            If mDisplayOnDataCellsStructure1.Value = "" Then
                If ToTable(lRangeLine, iToTableInfo, lStrucMem1, lLineNo, lFactor) _
                Then itRange.Add(lRangeLine)
            ElseIf mDisplayOnDataCellsStructure1.Value = "ALL" Then
                If ToTable(lRangeLine, iToTableInfo, lStrucMem1, lLineNo, lFactor) Then
                    lRangeLine.HIGH = "ALL"
                    lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                    itRange.Add(lRangeLine)
                End If
            ElseIf mDisplayOnDataCellsStructure1.Value = "SELECTED" Then
                ' With SELECTED but no display member, no line is written, yet the counters below
                ' still advance, leaving a gap in the numbering.
                If mDisplayOnDataCellsStructureMember1.Value IsNot Nothing _
                            AndAlso mDisplayOnDataCellsStructureMember1.Value <> "" Then
                    lStrucMem1DisplayOnDataCells = CType(QDgGlobal.Elements(mDisplayOnDataCellsStructureMember1.Value), IQDStructureMember)
                    If ToTable(lRangeLine, iToTableInfo, lStrucMem1, lStrucMem1DisplayOnDataCells, lLineNo, lFactor) Then itRange.Add(lRangeLine)
                End If
            End If
            ' Counters advance whether or not a line was added, so structure 2 always follows on
            ' the next number.
            lLineNo += 1
            lFactor += 1
        ElseIf lQuery.Sheet.FirstStructure IsNot Nothing Then 'Unrestricted Exception
            ' Unrestricted case: one line covers the whole first structure of the sheet. When the
            ' sheet has no first structure nothing is written and the counters stay unchanged.
            lRangeLine = NewRangeLine(iToTableInfo)
            If ToTable(lRangeLine, iToTableInfo, lQuery.Sheet.FirstStructure, lLineNo, lFactor) Then
                itRange.Add(lRangeLine)
            End If
            lLineNo += 1
            lFactor += 1
        End If

        'Structure 2
        Dim lStrucMem2 As IQDStructureMember
        Dim lStrucMem2DisplayOnDataCells As IQDStructureMember
        ' Same rules as structure 1, applied to the second slot and the sheet's second structure.
        If mStructureMember2.Value IsNot Nothing AndAlso mStructureMember2.Value <> "" AndAlso mStructureMember2.Value <> "ALL" Then
            lRangeLine = NewRangeLine(iToTableInfo)
            lStrucMem2 = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
            If mDisplayOnDataCellsStructure2.Value = "" Then
                If ToTable(lRangeLine, iToTableInfo, lStrucMem2, lLineNo, lFactor) Then
                    itRange.Add(lRangeLine)
                End If
            ElseIf mDisplayOnDataCellsStructure2.Value = "ALL" Then
                If ToTable(lRangeLine, iToTableInfo, lStrucMem2, lLineNo, lFactor) Then
                    lRangeLine.HIGH = "ALL"
                    lRangeLine.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.Constant)
                    itRange.Add(lRangeLine)
                End If
            ElseIf mDisplayOnDataCellsStructure2.Value = "SELECTED" Then
                If mDisplayOnDataCellsStructureMember2.Value IsNot Nothing _
                AndAlso mDisplayOnDataCellsStructureMember2.Value <> "" Then
                    lStrucMem2DisplayOnDataCells = CType(QDgGlobal.Elements(mDisplayOnDataCellsStructureMember2.Value), IQDStructureMember)
                    If ToTable(lRangeLine, iToTableInfo, lStrucMem2, lStrucMem2DisplayOnDataCells, lLineNo, lFactor) Then
                        itRange.Add(lRangeLine)
                    End If
                End If
            End If
            lLineNo += 1
            lFactor += 1
        ElseIf lQuery.Sheet.SecondStructure IsNot Nothing Then 'Unrestricted Exception
            lRangeLine = NewRangeLine(iToTableInfo)
            If ToTable(lRangeLine, iToTableInfo, lQuery.Sheet.SecondStructure, lLineNo, lFactor) Then
                itRange.Add(lRangeLine)
            End If
            lLineNo += 1
            lFactor += 1
        End If

        'Exception Values
        For Each lExceptionValue In mExceptionValues
            ' Each value writes its own line contents with the current line number; lLineNo moves
            ' on even when a value declines to write.
            lRangeLine = NewRangeLine(iToTableInfo)
            If lExceptionValue.ToTable(lRangeLine, lLineNo, iToTableInfo) Then
                itRange.Add(lRangeLine)
            End If
            lLineNo += 1
        Next

        'ExceptionCellRestrictions
        For Each lExceptionCellRestriction In mExceptionCellRestrictions
            lRangeLine = NewRangeLine(iToTableInfo)
            If lExceptionCellRestriction.ToTable(lRangeLine, lLineNo, iToTableInfo) Then
                itRange.Add(lRangeLine)
            End If
            lLineNo += 1
        Next
        Return iSuccess
    End Function

    ''' <summary>
    ''' Builds a plain member line, then overwrites HIGH with the display member's uid and marks it
    ''' as a UID. The result is that of the inner overload.
    ''' </summary>
    Private Function ToTable(ByVal isRange As RSZ_X_RANGE _
                                , ByVal iToTableInfo As QDbToTableInfo _
                                , ByVal iStrucMemLow As IQDStructureMember _
                                , ByVal iStrucMemHigh As IQDStructureMember _
                                , ByVal iEnum As Integer _
                                , ByVal iFactor As Integer) _
    As Boolean

        Dim iSuccess As Boolean = True
        iSuccess = ToTable(isRange, iToTableInfo, iStrucMemLow, iEnum, iFactor)
        isRange.HIGH = iStrucMemHigh.UidGet(iToTableInfo)
        isRange.HIGHFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)

        Return iSuccess
    End Function

    ''' <summary>
    ''' Member line: ATTRINM names the member's parent structure and LOW names the member, compared
    ''' with Equal.
    ''' </summary>
    Private Function ToTable(ByVal isRange As RSZ_X_RANGE _
                                , ByVal iToTableInfo As QDbToTableInfo _
                                , ByVal iStrucMem As IQDStructureMember _
                                , ByVal iEnum As Integer _
                                , ByVal iFactor As Integer) _
    As Boolean
        Dim iSuccess As Boolean = True

        ToTable(isRange, iToTableInfo, iEnum, iFactor)
        isRange.ATTRINM = iStrucMem.ParentStructure.UidGet(iToTableInfo)
        isRange.SELTP = "7"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.Equal)
        isRange.LOW = iStrucMem.UidGet(iToTableInfo)
        isRange.LOWFLAG = QDgEnum.ToAbap(QDeLowHighFlag.UID)

        Return iSuccess
    End Function

    ''' <summary>
    ''' Whole-structure line: ATTRINM names the structure, the option is All and LOW and its flag
    ''' stay empty.
    ''' </summary>
    Private Function ToTable(ByVal isRange As RSZ_X_RANGE _
                                , ByVal iToTableInfo As QDbToTableInfo _
                                , ByVal iStructure As QDbStructure _
                                , ByVal iEnum As Integer _
                                , ByVal iFactor As Integer) _
    As Boolean

        Dim iSuccess As Boolean = True

        ToTable(isRange, iToTableInfo, iEnum, iFactor)
        isRange.ATTRINM = iStructure.UidGet(iToTableInfo)
        isRange.SELTP = "0"
        isRange.OPT = QDgEnum.ToAbap(QDeOpt.All)
        isRange.LOW = ""
        isRange.LOWFLAG = ""

        Return iSuccess
    End Function

    ''' <summary>
    ''' Common header for every structure line. ENUM and FACTOR are written at width 4, the form
    ''' that FromTable compares against "0001" and "0002".
    ''' </summary>
    Private Function ToTable(ByVal isRange As RSZ_X_RANGE _
    , ByVal iToTableInfo As QDbToTableInfo _
    , ByVal iEnum As Integer _
    , ByVal iFactor As Integer) _
    As Boolean
        Dim iSuccess As Boolean = True

        isRange.ENUM = QDgEnum.ToAbap(iEnum, 4)
        isRange.FACIOBJNM = "1STRUC"
        isRange.TERM = cTERM
        isRange.FACTOR = QDgEnum.ToAbap(iFactor, 4)
        isRange.FACTORTYPE = "0"
        isRange.SIGN = "I"

        Return iSuccess
    End Function

#End Region

#Region " Using "

    ''' <summary>
    ''' Uses Select Case True, so the first TypeOf that matches decides and any other element type
    ''' is not added. Variables are added only when their resolved type is "4".
    ''' </summary>
    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        Dim lVariableType As String
        Dim Type_Structure As Boolean = True
        Select Case Type_Structure
            Case TypeOf iElement Is IQDStructureMember        'Structure members
                cElements.Add(iElement, False)
            Case TypeOf iElement Is QDbStructure              'Structures
                cElements.Add(iElement, False)
            Case TypeOf iElement Is QDbVariable               'Variables
                lVariableType = CType(iElement, QDbVariable).VariableType.ValueResolved
                If lVariableType = "4" Then                 ' Structure Variables
                    cElements.Add(iElement, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' The base class fills both collections first. This override then adds, to the new collection,
    ''' the structure members named in the four member slots and the elements of the exception
    ''' values. It adds, to the old collection, the current Using entries, filtered by
    ''' UsingRefreshAdd.
    ''' </summary>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        Dim lElement As QDbElement
        If cx Is Nothing Then
            cx = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- old elements")
        End If
        cx.Clear()
        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)  'Basic Functionality

        ' Each slot is resolved through the registry; a slot that resolves to Nothing, for example
        ' an unknown uid, is skipped.
        lElement = CType(QDgGlobal.Elements(mStructureMember1.Value), QDbElement)
        If lElement IsNot Nothing Then
            cx.Add(lElement, True)
        End If
        lElement = CType(QDgGlobal.Elements(mStructureMember2.Value), QDbElement)
        If lElement IsNot Nothing Then
            cx.Add(lElement, True)
        End If
        lElement = CType(QDgGlobal.Elements(mDisplayOnDataCellsStructureMember1.Value), QDbElement)
        If lElement IsNot Nothing Then
            cx.Add(lElement, True)
        End If
        lElement = CType(QDgGlobal.Elements(mDisplayOnDataCellsStructureMember2.Value), QDbElement)
        If lElement IsNot Nothing Then
            cx.Add(lElement, True)
        End If

        ' Elements referenced inside the loaded exception values join the same scratch list before
        ' filtering.
        ExceptionValues.ElementsGet(cx, GetType(QDbElement))

        For Each lElement In cx                                   ' Non basic Elements
            UsingRefreshAdd(lElement, eElementsNew)
        Next

        ' Filtering Using by the same rules keeps the old collection comparable to the new one.
        For Each lElement In [Using]                              'Old Usings
            UsingRefreshAdd(lElement, eElementsOld)
        Next
    End Sub

#End Region

#Region " Description()"
    ''' <summary>
    ''' Only the object name is overridden, with text 169; every other description type comes from
    ''' the base class.
    ''' </summary>
    Public Overrides Overloads ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("169", "Exception")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select
        End Get
    End Property
#End Region

#End Region

#Region " IQDCommandSender "

    ''' <summary>
    ''' Sets EditElement as allowed and Copy and Cut as denied before the base class runs, which
    ''' receives the already set result.
    ''' </summary>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase _
                                        , ByVal iCommandContext As QDbCommandContext _
                                        , ByRef cResult As QDeCommandAllowed)
        'Preset:  Continue (iContinue="False" - Key was not yet considered)
        '           Else (iContinue="True" - Key was already considered)
        Select Case iCommand.Name
            Case "EditElement" : QDgGlobal.ToCommandAllowed(True, cResult)
            Case "Copy", "Cut" : QDgGlobal.ToCommandAllowed(False, cResult)
        End Select
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    ''' <summary>
    ''' Adds EditElement to the menu flags before the base class adds its own.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext _
                                        , ByRef cPopupMenu As QDePopupMenu)
        cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub
#End Region

#Region " Structures Handling "
    ''' <summary>
    ''' Resolves the two stored member slots and compares each member's ParentStructure with the
    ''' sheet's first and second structures. The member found in a structure is kept for it, and
    ''' when both slots match one structure the second slot wins. The results are assigned back to
    ''' the local variables at the end.
    ''' </summary>
    Private Sub OrderStructures()
        Dim lFirstStructureOfQuery As QDbStructure
        Dim lSecondStructureOfQuery As QDbStructure

        Dim lFirstStructureOfException As IQDStructureMember
        Dim lSecondStructureOfException As IQDStructureMember
        Dim lFirstStructureOfExceptionInFirstStructureOfQuery As IQDStructureMember
        Dim lSecondStructureOfExceptionInSecondStructureOfQuery As IQDStructureMember
        Dim lUnrestrictedExceptionUsesFirstStructureOfQuery As Boolean
        Dim lUnrestrictedExceptionUsesSecondStructureOfQuery As Boolean

        Dim lQuery As QDbQuery
        lQuery = CType(Parent(QDeElementType.Query), QDbQuery)

        ' Needs a parent query; either structure may be Nothing, in which case its checks are
        ' skipped.
        lFirstStructureOfQuery = lQuery.Sheet.FirstStructure
        lSecondStructureOfQuery = lQuery.Sheet.SecondStructure

        'Initialize once
        lFirstStructureOfExceptionInFirstStructureOfQuery = Nothing
        lSecondStructureOfExceptionInSecondStructureOfQuery = Nothing
        lFirstStructureOfException = Nothing
        lSecondStructureOfException = Nothing
        lUnrestrictedExceptionUsesFirstStructureOfQuery = False
        lUnrestrictedExceptionUsesSecondStructureOfQuery = False

        'investigate structure of exception
        If mStructureMember1.Value IsNot Nothing _
        AndAlso mStructureMember1.Value <> "" Then
            ' A slot holding "ALL" is also looked up here, as only Nothing and "" are excluded.
            lFirstStructureOfExceptionInFirstStructureOfQuery = CType(QDgGlobal.Elements(mStructureMember1.Value), IQDStructureMember)
        End If
        If mStructureMember2.Value IsNot Nothing _
        AndAlso mStructureMember2.Value <> "" Then
            lSecondStructureOfExceptionInSecondStructureOfQuery = CType(QDgGlobal.Elements(mStructureMember2.Value), IQDStructureMember)
        End If

        'investigate unrestricted exception
        If lFirstStructureOfQuery IsNot Nothing Then
            If lFirstStructureOfExceptionInFirstStructureOfQuery IsNot Nothing _
            AndAlso lFirstStructureOfQuery Is lFirstStructureOfExceptionInFirstStructureOfQuery.ParentStructure Then
                lUnrestrictedExceptionUsesFirstStructureOfQuery = True
                lFirstStructureOfException = lFirstStructureOfExceptionInFirstStructureOfQuery
            End If
            If lSecondStructureOfExceptionInSecondStructureOfQuery IsNot Nothing _
            AndAlso lFirstStructureOfQuery Is lSecondStructureOfExceptionInSecondStructureOfQuery.ParentStructure Then
                lUnrestrictedExceptionUsesFirstStructureOfQuery = True
                lFirstStructureOfException = lSecondStructureOfExceptionInSecondStructureOfQuery
            End If
        End If
        If lSecondStructureOfQuery IsNot Nothing Then
            If lFirstStructureOfExceptionInFirstStructureOfQuery IsNot Nothing _
            AndAlso lSecondStructureOfQuery Is lFirstStructureOfExceptionInFirstStructureOfQuery.ParentStructure Then
                lUnrestrictedExceptionUsesSecondStructureOfQuery = True
                lSecondStructureOfException = lFirstStructureOfExceptionInFirstStructureOfQuery
            End If
            If lSecondStructureOfExceptionInSecondStructureOfQuery IsNot Nothing _
            AndAlso lSecondStructureOfQuery Is lSecondStructureOfExceptionInSecondStructureOfQuery.ParentStructure Then
                lUnrestrictedExceptionUsesSecondStructureOfQuery = True
                lSecondStructureOfException = lSecondStructureOfExceptionInSecondStructureOfQuery
            End If
        End If

        'Remove unnecessary structure members
        lFirstStructureOfExceptionInFirstStructureOfQuery = lFirstStructureOfException
        ' Local members left Nothing here are those whose parent structure is neither structure of
        ' the sheet.
        lSecondStructureOfExceptionInSecondStructureOfQuery = lSecondStructureOfException
    End Sub
#End Region

#Region " NewRangeLine "
    ''' <summary>
    ''' Every range line of the exception starts with its uid and the "1EXCEPTION" object name; the
    ''' callers fill the rest.
    ''' </summary>
    Private Function NewRangeLine(ByVal iToTableInfo As QDbToTableInfo) As RSZ_X_RANGE
        Dim lRangeLine As RSZ_X_RANGE = New RSZ_X_RANGE
        lRangeLine.ELTUID = UidGet(iToTableInfo)
        lRangeLine.IOBJNM = "1EXCEPTION"
        Return lRangeLine
    End Function
#End Region

#Region " Public Methods() "
    ''' <summary>
    ''' After the base clear, fresh edited objects are created with keys computed from the edited
    ''' collections as they are now.
    ''' </summary>
    Public Overrides Sub Clear()
        Call MyBase.Clear()
        NewExceptionValue()
        NewCellRestriction()
    End Sub

    ''' <summary>
    ''' Only the loaded collections count; entries added to the edited collections do not make the
    ''' exception non-initial.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            If mExceptionValues.Count = 0 AndAlso mExceptionCellRestrictions.Count = 0 Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

#Region " Exceptions"

#Region "Exceptions "
    ''' <summary>
    ''' Commits the current edited value unless it is already in the collection, so committing a
    ''' selected existing entry does not duplicate it. A new blank value is then started.
    ''' </summary>
    Public Sub AddExceptionValue()
        If Not mEditedExceptionValues.Contains(mEditedExceptionValue) Then
            mEditedExceptionValues.Add(mEditedExceptionValue)  'Commit changes
        End If
        NewExceptionValue()
    End Sub

    ''' <summary>
    ''' Removes only if present; in either case a new blank value becomes the current one.
    ''' </summary>
    Public Sub RemoveExceptionValue()
        If mEditedExceptionValues.Contains(mEditedExceptionValue) Then
            mEditedExceptionValues.Remove(mEditedExceptionValue)  'Commit changes
        End If
        NewExceptionValue()
    End Sub

    ''' <summary>
    ''' The key is one above the highest key now in the edited collection.
    ''' </summary>
    Public Sub NewExceptionValue()
        mEditedExceptionValue = New QDbExceptionValue(GetNextKeyExceptionValue, Me)
    End Sub

    ''' <summary>
    ''' Scans the whole collection, so with duplicate keys the last match wins; with no match the
    ''' current edited value is left as it was.
    ''' </summary>
    Public Sub SelectExceptionValue(ByVal iKey As String)
        Dim lExcValue As QDbExceptionValue = Nothing

        For Each lExcValue In mEditedExceptionValues
            If lExcValue.Key = iKey Then mEditedExceptionValue = lExcValue
        Next
    End Sub
#End Region

#Region "Cell Restrictions"

    ''' <summary>
    ''' Besides committing, it registers the restriction's drilldown in Using, which removes that
    ''' characteristic from AvailableCharacteristics for further restrictions.
    ''' </summary>
    Public Sub AddCellRestriction()
        Dim lCharacteristic As QDbCharacteristic = Nothing
        Dim lDrillDown As QDbDrilldown = Nothing
        Dim lQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)

        If Not mEditedExceptionCellRestrictions.Contains(mEditedExceptionCellRestriction) Then
            mEditedExceptionCellRestrictions.Add(mEditedExceptionCellRestriction)  'Commit changes
        End If
        ' Needs a parent query; a restriction without a characteristic is committed but adds
        ' nothing to Using.
        If mEditedExceptionCellRestriction.Characteristic.Value IsNot Nothing _
        AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
            lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
            lDrillDown = lQuery.Sheet.FindDrilldown(lCharacteristic)
            If Not lDrillDown Is Nothing AndAlso Not [Using].Contains(lDrillDown) Then
                UsingAdd(lDrillDown)
            End If
        End If
        NewCellRestriction()
    End Sub

    ''' <summary>
    ''' Removing the drilldown from Using makes its characteristic available again; this happens
    ''' only when the restriction was in the collection.
    ''' </summary>
    Public Sub RemoveCellRestriction()

        Dim lCharacteristic As QDbCharacteristic = Nothing
        Dim lDrillDown As QDbDrilldown = Nothing
        Dim lQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)

        If mEditedExceptionCellRestrictions.Contains(mEditedExceptionCellRestriction) Then
            mEditedExceptionCellRestrictions.Remove(mEditedExceptionCellRestriction)   'Commit changes
            If mEditedExceptionCellRestriction.Characteristic.Value IsNot Nothing _
            AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
                lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
                lDrillDown = lQuery.Sheet.FindDrilldown(lCharacteristic)
                If Not lDrillDown Is Nothing AndAlso [Using].Contains(lDrillDown) Then
                    UsingRemove(lDrillDown)
                End If
            End If
        End If
        NewCellRestriction()
    End Sub

    ''' <summary>
    ''' The key is computed from the edited restrictions and, when there are none yet, from the
    ''' structure member slots.
    ''' </summary>
    Public Sub NewCellRestriction()
        mEditedExceptionCellRestriction = New QDbExceptionCellRestriction(GetNextKeyCellRestriction, Me)
    End Sub

    ''' <summary>
    ''' Linear scan like SelectExceptionValue; the last match wins and a miss leaves the current
    ''' restriction unchanged.
    ''' </summary>
    Public Sub SelectCellRestriction(ByVal iKey As String)
        Dim lExcCellRestriction As QDbExceptionCellRestriction = Nothing

        For Each lExcCellRestriction In mEditedExceptionCellRestrictions
            If lExcCellRestriction.Key = iKey Then mEditedExceptionCellRestriction = lExcCellRestriction
        Next
    End Sub
#End Region
#End Region

#Region " Key Handling "

    ''' <summary>
    ''' Starting at -1 makes an empty collection give 0. Keys must parse as integers or
    ''' Convert.ToInt32 throws; e.g. keys "0000" and "0003" give 4.
    ''' </summary>
    Private Function GetNextKeyExceptionValue() As String
        Dim lNextKey As Integer = -1
        Dim lKey As Integer = -1
        Dim lExceptionValue As QDbExceptionValue = Nothing

        For Each lExceptionValue In mEditedExceptionValues
            lKey = Convert.ToInt32(lExceptionValue.Key)
            If lKey > lNextKey Then lNextKey = lKey
        Next
        lNextKey += 1
        Return QDgEnum.ToAbap(lNextKey, 4)
    End Function

    ''' <summary>
    ''' With no restrictions yet, the first key counts the filled member slots, so with both slots
    ''' set it is 3, past the factors 0001 and 0002 that ToTable gives the structure lines.
    ''' Otherwise it is the highest key plus one, and the slots are not counted.
    ''' </summary>
    Private Function GetNextKeyCellRestriction() As String
        Dim lExceptionCellRestriction As QDbExceptionCellRestriction
        Dim lNextKey As Integer = -1
        Dim lKey As Integer = -1

        ' "ALL" counts as a filled slot here, since only Nothing and "" are excluded.
        If mEditedExceptionCellRestrictions.Count = 0 Then
            lNextKey = 0
            If mStructureMember1.Value IsNot Nothing _
            AndAlso mStructureMember1.Value <> "" Then
                lNextKey += 1
            End If
            If mStructureMember2.Value IsNot Nothing _
            AndAlso mStructureMember2.Value <> "" Then
                lNextKey += 1
            End If

        Else
            lExceptionCellRestriction = Nothing
            For Each lExceptionCellRestriction In mEditedExceptionCellRestrictions
                lKey = Convert.ToInt32(lExceptionCellRestriction.Key)
                If lKey > lNextKey Then lNextKey = lKey
            Next
        End If

        lNextKey += 1
        Return QDgEnum.ToAbap(lNextKey, 4)
    End Function

#End Region

#Region " AvailableCharacteristics() "

    ''' <summary>
    ''' Offers each sheet drilldown's characteristic that no restriction has claimed through Using.
    ''' Needs a parent query.
    ''' </summary>
    Private Function AvailableCharacteristics() As QDcCharacteristic
        Dim lCharacteristic As QDbCharacteristic = Nothing
        Dim lAvailableCharacteristics As QDcCharacteristic
        Dim lDrillDown As QDbDrilldown = Nothing
        Dim lQuery As QDbQuery = CType(Parent(QDeElementType.Query), QDbQuery)

        lAvailableCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod)
        'Find available Characteristic from Query's Sheet
        For Each lDrillDown In lQuery.Sheet.Drilldowns
            If Not [Using].Contains(lDrillDown) Then 'Characteristic is usable for exceptions
                lAvailableCharacteristics.Add(lDrillDown.Characteristic)
            End If
        Next
        ' The current restriction's own characteristic is added back, since committing it put its
        ' drilldown in Using; the Contains check avoids listing it twice.
        If mEditedExceptionCellRestriction.Characteristic.Value IsNot Nothing _
        AndAlso mEditedExceptionCellRestriction.Characteristic.Value <> "" Then
            lCharacteristic = QDbCharacteristic.Create(mEditedExceptionCellRestriction.Characteristic.Value)
            If Not lAvailableCharacteristics.Contains(lCharacteristic) Then
                lAvailableCharacteristics.Add(lCharacteristic)
            End If
        End If
        Return lAvailableCharacteristics
    End Function

#End Region

#End Region

End Class 'QDbException
