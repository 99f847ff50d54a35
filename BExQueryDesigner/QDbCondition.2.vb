''' <summary>
''' Models a query condition: whether it is active, how it is assigned ("1ROW", "1COLUMN", empty, or
''' a combination of listed characteristics), and a set of condition lines, each holding structure
''' members, an operator and low/high values. The FromTable overloads read the condition back from
''' select rows, which set Active and the assignment, and from range rows, which are grouped by
''' their TERM into QDbConditionLine objects. The ToTable overloads write it out the same way: one
''' select row per assignment target, and one range row per structure member and per value of each
''' line. A separate edited line and edited line list serve the line editing methods.
''' UsingRefreshGet reports the elements the lines refer to.
''' </summary>
Friend Class QDbCondition
	Inherits QDbSelection

	''' <summary>
	''' Shared placeholder instance, built once by the shared constructor through the parameterless
	''' constructor and handed out by EmptyInstance.
	''' </summary>
	Public Shared ReadOnly Empty As QDbCondition

	Shared Sub New()
		Empty = New QDbCondition
	End Sub

	Public Overrides Function EmptyInstance() As QDbElement
		Return Empty
	End Function

#Region "Constructor"
	''' <summary>
	''' Sets the subtype, the icon and the three tables a condition is stored in; pRequiredTables
	''' combines the three QueryTableName values with +, while the FromTable overloads mark each
	''' table as loaded with Or.
	''' </summary>
	Private Sub Init()
		pElementSubType = QDeElementType.Condition
		pIconId = QDgConstants.IconId.Condition
		pRequiredTables = Communication.IRZX0.QueryTableName.RSZ_X_ELTDIR + _
						  Communication.IRZX0.QueryTableName.RSZ_X_AXIS_SELECT + _
						  Communication.IRZX0.QueryTableName.RSZ_X_AXIS_RANGE
	End Sub

	Public Sub New()
		MyBase.New()
		Init()
	End Sub

	Public Sub New(ByVal iUid As String)
		MyBase.New(iUid)
		Init()
	End Sub

	''' <summary>
	''' Returns the registered element for iUid if it already is a QDbCondition, otherwise a new
	''' condition with that uid; a uid already held by another element type raises
	''' QDxElementException carrying that uid, so no second element is made under the same name.
	''' </summary>
	Friend Shared Shadows Function Create(ByVal iUid As String) As QDbCondition
		Dim RV As QDbElement
		Dim S As String

		RV = QDgGlobal.Elements.Item(iUid)
		If RV Is Nothing Then
            RV = New QDbCondition(iUid)
        ElseIf TypeOf RV Is QDbCondition = False Then
			'multible use of one name
            S = String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                New Object() {RV.Text.Value, RV.Uid, RV.GetType.Name, "QDbCondition"})
			Throw New QDxElementException(S) With {.Uid = RV.Uid}
		End If
		Return (RV)
	End Function
#End Region

#Region "Members"
    Private mActive As New QDpBoolean(Me, "Active")
    Private mCharacteristicAssignment As New QDpCharacteristicAssignment(Me)
    ''' <summary>
    ''' Line currently being edited; NewConditionLine replaces it with a fresh line keyed by
    ''' GetNextKey, and StructureMember1, StructureMember2, Operator, Low and High read through to
    ''' it.
    ''' </summary>
    Private mEditedConditionLine As New QDbConditionLine("Edited Condition Line")
    ''' <summary>
    ''' Working list for the line editing methods; ToTable, IsInitial and UsingRefreshGet use
    ''' mConditionLines instead.
    ''' </summary>
    Private mEditedConditionLines As New QDcConditionLine(QDgGlobal.DisplayClassAndMethod()) '2nd line for caption
    ''' <summary>
    ''' Lines loaded from and saved to the range table, one per range TERM.
    ''' </summary>
    Private mConditionLines As New QDcConditionLine(QDgGlobal.DisplayClassAndMethod()) '2nd line for caption
    ''' <summary>
    ''' Only written when the assignment is CHARACTERISTIC_COMBINATION, one select row per
    ''' characteristic.
    ''' </summary>
    Private mCharacteristics As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod & "- Characteristics") '2nd line for caption
#End Region

#Region "ToTable/FromTable"
	''' <summary>
	''' Reads one select row. CONIOBJNM carries the assignment: empty, "1ROW" and "1COLUMN" are
	''' stored as they are and clear the characteristic list, while any other value is taken as a
	''' characteristic name. That sets the assignment to CHARACTERISTIC_COMBINATION and appends the
	''' characteristic, so rows naming A and then B build a list of two.
	''' </summary>
	Protected Overrides Sub FromTable(ByVal isSelect As Communication.RZX0.RSZ_X_SELECT, ByVal iElements As QDcElement)
        Dim CH As QDbCharacteristic = Nothing
        pLoadedTables = pLoadedTables Or Communication.IRZX0.QueryTableName.RSZ_X_AXIS_SELECT

        mActive.AbapValue = isSelect.ACTIVE

		Select Case isSelect.CONIOBJNM
			Case ""
				mCharacteristicAssignment.AbapValue = ""
				mCharacteristics.Clear()
			Case "1ROW"
				mCharacteristicAssignment.AbapValue = "1ROW"
				mCharacteristics.Clear()
			Case "1COLUMN"
				mCharacteristicAssignment.AbapValue = "1COLUMN"
				mCharacteristics.Clear()
            Case Else
                mCharacteristicAssignment.AbapValue = "CHARACTERISTIC_COMBINATION"
                CH = QDbCharacteristic.Create(isSelect.CONIOBJNM)
                ' if selection is saved more than once in backend, same characteristic uid may be reported twice
                ' in this case do not add characteristic twice
                If Not mCharacteristics.Contains(CH) Then
                    mCharacteristics.Add(CH)
                End If
        End Select
    End Sub

	''' <summary>
	''' Reads one range row. All rows of one condition line share the TERM value, so the first row
	''' for a TERM creates the line and later rows go to that same line, which fills either a
	''' structure member or its operator and values from the row.
	''' </summary>
	Protected Overrides Sub FromTable(ByVal isRange As Communication.RZX0.RSZ_X_RANGE, ByVal iElements As QDcElement)
		Dim CL As QDbConditionLine = Nothing
        Dim E As QDbElement = Nothing 'for restricted query elements
        Dim EO As QDbElement = Nothing 'used as element objekt
        Dim RangeUid As String = isRange.TERM

        pLoadedTables = pLoadedTables Or Communication.IRZX0.QueryTableName.RSZ_X_AXIS_RANGE

        If mConditionLines.Contains(RangeUid) = True Then
            CL = mConditionLines.Item(RangeUid)
        Else
            CL = New QDbConditionLine(RangeUid)
            mConditionLines.Add(CL)
        End If
        CL.FromTable(isRange, iElements)
    End Sub

	''' <summary>
	''' Writes the select rows. An empty, "1ROW" or "1COLUMN" assignment yields one row with SORT 1.
	''' CHARACTERISTIC_COMBINATION yields one row per characteristic with SORT 1, 2, 3 in list
	''' order, so an empty list writes no row. Any other assignment value writes nothing, and the
	''' result is True in every case.
	''' </summary>
	Protected Overrides Function ToTable(ByVal itSelect As Communication.RZX0.RSZ_X_SELECTTable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
		Dim RV As Boolean
        Dim RangeSelect As Communication.RZX0.RSZ_X_SELECT = Nothing
        Dim QDChar As QDbCharacteristic = Nothing
        Dim SelectLine As Integer

        'init
        RV = True
        SelectLine = 1

        Select Case mCharacteristicAssignment.Value
            Case ""
                RangeSelect = New Communication.RZX0.RSZ_X_SELECT
                If ToTable(RangeSelect, iToTableInfo, SelectLine, "") Then
                    itSelect.Add(RangeSelect)
                End If
            Case "1COLUMN"
                RangeSelect = New Communication.RZX0.RSZ_X_SELECT
                If ToTable(RangeSelect, iToTableInfo, SelectLine, "1COLUMN") Then
                    itSelect.Add(RangeSelect)
                End If
            Case "1ROW"
                RangeSelect = New Communication.RZX0.RSZ_X_SELECT
                If ToTable(RangeSelect, iToTableInfo, SelectLine, "1ROW") Then
                    itSelect.Add(RangeSelect)
                End If
            Case "CHARACTERISTIC_COMBINATION"
                For Each QDChar In mCharacteristics
                    RangeSelect = New Communication.RZX0.RSZ_X_SELECT
                    If ToTable(RangeSelect, iToTableInfo, SelectLine, QDChar.Name.Value) Then
                        itSelect.Add(RangeSelect)
                    End If
                    ' Advances for each characteristic so every row gets its own SORT value.
                    SelectLine = SelectLine + 1
                Next
        End Select
        Return (RV)
	End Function

	''' <summary>
	''' Fills one select row: the uid from UidGet, the fixed object name "1CONDITION" and content
	''' type "1", the sort position and the assignment value. An Active still at its default is set
	''' to True before being written, so saving changes the element itself.
	''' </summary>
	Private Function ToTable(ByVal isSelect As Communication.RZX0.RSZ_X_SELECT, _
				  ByVal iToTableInfo As QDbToTableInfo, _
				  ByVal iSort As Integer, _
				  ByVal iCONIOBJNM As String) As Boolean
		isSelect.ELTUID = UidGet(iToTableInfo)
        isSelect.IOBJNM = "1CONDITION"
        isSelect.SORT = iSort.ToString
        isSelect.CONIOBJNM = iCONIOBJNM
        isSelect.CONTYPE = "1"
        If Active.IsDefault = True Then
            Active.Value = True
        End If
        isSelect.ACTIVE = QDgEnum.ToAbap(mActive.Value)
        Return (True)
	End Function

	''' <summary>
	''' Writes range rows only for condition lines that pass IsCorrect_StructureMemberVisibility, so
	''' lines referring to a very hidden member are left out. ENUM counts rows across all lines,
	''' while FACTOR restarts at 1 for each line. Example: line A with member 1 only gives (ENUM 1,
	''' FACTOR 1) and (2, 2); line B with both members then gives (3, 1), (4, 2) and (5, 3). The
	''' last row of each line is its value row.
	''' </summary>
	Protected Overrides Function ToTable(ByVal itRange As Communication.RZX0.RSZ_X_RANGETable, ByVal iToTableInfo As QDbToTableInfo) As Boolean
		Dim CL As QDbConditionLine = Nothing
		Dim RangeLine As Integer
		Dim RangeFactor As Integer
        Dim RangeRow As Communication.RZX0.RSZ_X_RANGE = Nothing

        'init
		RangeFactor = 1
		RangeLine = 1

        For Each CL In mConditionLines
            'correction 1057113
            If CL.IsCorrect_StructureMemberVisibility() Then
                'correction 1057113
                RangeFactor = 1
                'structure member 1
                If CL.StructureMember1.Value IsNot Nothing AndAlso CL.StructureMember1.Value <> "" Then
                    RangeRow = New Communication.RZX0.RSZ_X_RANGE
                    RangeRow.ELTUID = UidGet(iToTableInfo)
                    RangeRow.ENUM = QDgEnum.ToAbap(RangeLine, 4)
                    RangeRow.FACTOR = QDgEnum.ToAbap(RangeFactor, 4)
                    If CL.ToTable(RangeRow, QDbConditionLine.RangeLineType.Struct1, iToTableInfo) Then
                        itRange.Add(RangeRow)
                    End If
                    RangeFactor = RangeFactor + 1
                    RangeLine = RangeLine + 1
                End If
                'structure member 2
                If CL.StructureMember2.Value IsNot Nothing AndAlso CL.StructureMember2.Value <> "" Then
                    RangeRow = New Communication.RZX0.RSZ_X_RANGE
                    RangeRow.ELTUID = UidGet(iToTableInfo)
                    RangeRow.ENUM = QDgEnum.ToAbap(RangeLine, 4)
                    RangeRow.FACTOR = QDgEnum.ToAbap(RangeFactor, 4)
                    If CL.ToTable(RangeRow, QDbConditionLine.RangeLineType.Struct2, iToTableInfo) Then
                        itRange.Add(RangeRow)
                    End If
                    RangeFactor = RangeFactor + 1
                    RangeLine = RangeLine + 1
                End If
                'structure member value
                RangeRow = New Communication.RZX0.RSZ_X_RANGE
                RangeRow.ELTUID = UidGet(iToTableInfo)
                RangeRow.ENUM = QDgEnum.ToAbap(RangeLine, 4)
                RangeRow.FACTOR = QDgEnum.ToAbap(RangeFactor, 4)
                If CL.ToTable(RangeRow, QDbConditionLine.RangeLineType.Value, iToTableInfo) Then
                    itRange.Add(RangeRow)
                End If
                RangeLine = RangeLine + 1
                'correction 1057113
            End If
            'correction 1057113
        Next

        Return (True)
	End Function
#End Region

#Region "Properties"
	''' <summary>
	''' Only the object-name text is specific to conditions; every other description type comes from
	''' the base class.
	''' </summary>
	Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
		Get
			Select Case iDescriptionType
				Case QDeDescriptionType.ObjectName
					Return (QDgGlobal.TextPool("171", "Condition"))
				Case Else
					Return (MyBase.Description(iDescriptionType))
			End Select
		End Get
	End Property
#End Region

#Region "Commands"
	''' <summary>
	''' Allows EditElement and forbids Copy and Cut first, then hands the same cResult to the base
	''' class, which sees these settings.
	''' </summary>
	Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
		Select Case iCommand.Name
			Case "EditElement"
				QDgGlobal.ToCommandAllowed(True, cResult)
			Case "Copy", "Cut"
				QDgGlobal.ToCommandAllowed(False, cResult)
		End Select
		MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
	End Sub

	''' <summary>
	''' Adds the EditElement entry to the popup flags before the base class adds its own.
	''' </summary>
	Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
		cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement
		MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub
#End Region

#Region "private"
	''' <summary>
	''' Default caption from text entry "468" with the placeholder filled by the condition's
	''' position under its parent query plus one, so position 0 gives 1; without a parent query it
	''' is an empty string.
	''' </summary>
	Private ReadOnly Property TextDefault() As String
		Get
            Dim CondNumber As Integer
            Dim Condition As QDbQuery
            Dim Result As String = ""

            Condition = Nothing
            CondNumber = 0
            Condition = Parent(QDeElementType.Query)
            If Condition IsNot Nothing Then
                CondNumber = Condition.Item(Me) + 1
                Result = QDgGlobal.TextPool("468", "Condition &1", New String() {CondNumber.ToString})
            End If

            Return Result
        End Get
    End Property
#End Region

#Region "Properties"
    Public ReadOnly Property Active() As QDpBoolean
        Get
            Return (mActive)
        End Get
    End Property
    Public ReadOnly Property ActiveDefault() As Boolean
        Get
            Return (True)
        End Get
    End Property
    Public ReadOnly Property CharacteristicAssignment() As QDpCharacteristicAssignment
        Get
            Return (mCharacteristicAssignment)
        End Get
    End Property
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            Return mCharacteristics
        End Get
    End Property
    Public ReadOnly Property CharacteristicsAll() As QDcCharacteristic
        Get
            ' Needs a parent query; otherwise Q is Nothing when Sheet is read.
            Dim Q As QDbQuery = Parent(QDeElementType.Query)
            Return (Q.Sheet.Characteristics)
        End Get
    End Property
    Public ReadOnly Property ConditionLines() As QDcConditionLine
        Get
            Return mConditionLines
        End Get
    End Property
    Public Property EditedConditionLine() As QDbConditionLine
        Get
            Return (mEditedConditionLine)
        End Get
        Set(ByVal Value As QDbConditionLine)
            mEditedConditionLine = Value
        End Set
    End Property
    Public ReadOnly Property EditedConditionLines() As QDcConditionLine
        Get
            Return mEditedConditionLines
        End Get
    End Property
    Public ReadOnly Property StructureMember1() As QDpStructureMember
        Get
            ' No edited line gives Nothing rather than an error.
            If mEditedConditionLine Is Nothing Then
                Return Nothing
            End If
            Return mEditedConditionLine.StructureMember1
        End Get
    End Property
    Public ReadOnly Property StructureMember2() As QDpStructureMember
        Get
            If mEditedConditionLine Is Nothing Then
                Return Nothing
            End If
            Return mEditedConditionLine.StructureMember2
        End Get
    End Property
    Public ReadOnly Property [Operator]() As QDpConditionOperator
        Get
            ' Unlike StructureMember1 and StructureMember2, Operator, Low and High read the edited
            ' line without a Nothing check.
            Return mEditedConditionLine.Operator
        End Get
    End Property
    Public ReadOnly Property Low() As QDpNamedObject
        Get
            Return mEditedConditionLine.Low
        End Get
    End Property
    Public ReadOnly Property High() As QDpNamedObject
        Get
            Return mEditedConditionLine.High
        End Get
    End Property

    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Only characteristics and loaded condition lines count; Active, the assignment and
            ' the edited lines do not.
            If mCharacteristics.Count <> 0 OrElse _
               mConditionLines.Count <> 0 Then
                Return (False)
            Else
                Return (True)
            End If
        End Get
    End Property
#End Region

#Region "UsingRefresh"
    ''' <summary>
    ''' Adds iElement only if it is a structure member, a structure, or a variable whose resolved
    ''' VariableType is "4"; every other element kind is dropped, so the old and new lists are
    ''' filtered alike.
    ''' </summary>
    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)
        Dim VariableType As String
        Select Case True
            Case TypeOf iElement Is IQDStructureMember
                cElements.Add(iElement, False)
            Case TypeOf iElement Is QDbStructure
                cElements.Add(iElement, False)
            Case TypeOf iElement Is QDbVariable
                'Display Value (QDeOpt.Equal, QDeOpt.BT etc.) Variables are always allowed as INPUT
                VariableType = DirectCast(iElement, QDbVariable).VariableType.ValueResolved
                If VariableType = "4" Then
                    cElements.Add(iElement, False)
                End If
        End Select
    End Sub

    ''' <summary>
    ''' After the base class has done its part, builds the new list from the elements the condition
    ''' lines refer to and the old list from the current Using elements, both through
    ''' UsingRefreshAdd.
    ''' </summary>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)
        ' Kept between calls and cleared each time, so one collection object is reused.
        Static ConditionElements As QDcElement = Nothing

        If ConditionElements Is Nothing Then
            ConditionElements = New QDcElement(QDgGlobal.DisplayClassAndMethod & "- old elements")
        End If
        ConditionElements.Clear()

        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)

        'these Elements where reported as using Elements
        ConditionLines.ElementsGet(ConditionElements, GetType(QDbElement))
        For Each QE As QDbElement In ConditionElements
            UsingRefreshAdd(QE, eElementsNew)
        Next

        For Each QE As QDbElement In [Using]
            UsingRefreshAdd(QE, eElementsOld)
        Next
    End Sub
#End Region

#Region "Methods"
    Public Sub NewConditionLine()
        ' Starts a fresh line that is not yet in the edited list, keyed one past the highest
        ' edited key.
        mEditedConditionLine = New QDbConditionLine(GetNextKey)
    End Sub
    Public Sub AddConditionLine()
        ' Adds the edited line only once even if called again for it, then starts a new line,
        ' whose key is one higher because the added line now counts.
        If mEditedConditionLines.Contains(mEditedConditionLine) = False Then
            mEditedConditionLines.Add(mEditedConditionLine)
        End If
        NewConditionLine()
    End Sub
    Public Sub RemoveConditionLine()
        ' Removes the edited line if present, then starts a new line in its place.
        If mEditedConditionLines.Contains(mEditedConditionLine) = True Then
            mEditedConditionLines.Remove(mEditedConditionLine)
        End If
        NewConditionLine()
    End Sub
    Public Sub SelectConditionLine(ByVal iKey As String)
        Dim CL As QDbConditionLine = Nothing
        ' Makes the line with key iKey current; if several match the last one wins, and with no
        ' match the current line stays.
        For Each CL In mEditedConditionLines
            If CL.Key = iKey Then
                mEditedConditionLine = CL
            End If
        Next
    End Sub
    Public Sub AssignCharacteristic(ByVal iCharacteristic As QDbCharacteristic, ByVal iChecked As CheckState)
        ' Checked adds the characteristic once, Unchecked removes it, and any other state such as
        ' Indeterminate leaves the list unchanged.
        If iChecked = CheckState.Checked Then
            If mCharacteristics.Contains(iCharacteristic) = False Then
                mCharacteristics.Add(iCharacteristic)
            End If
            Return
        End If
        If iChecked = CheckState.Unchecked Then
            If mCharacteristics.Contains(iCharacteristic) = True Then
                mCharacteristics.Remove(iCharacteristic)
            End If
            Return
        End If
    End Sub
#End Region

#Region "Private Functions"
    'CORRECTION 1057113
    'if a condition is defined on a structure member which has no valid q restriction this method
    'checks if this condition can be displayed. So called invalid restricted query elements are
    'query elements which have no visibility for the current user. (i.e a nullory maintained
    'numeric formula is invisible in the query designer but because it might be of some complex
    'meaning it has to get visible in the rsr cube
    Public Function IsCorrect_StructureMemberVisibility() As Boolean
        ' True only when every condition line passes its own check; once a line fails, RV stays
        ' False for the rest of the loop, and no lines gives True. The integers 1 and 0 are
        ' converted to True and False.
        Dim RV As Boolean = True 'return value
        Dim CLE As QDbConditionLine = Nothing 'condition line

        For Each CLE In mConditionLines
            If RV = True AndAlso CLE.IsCorrect_StructureMemberVisibility() Then
                RV = 1
            Else
                RV = 0
            End If
        Next
        Return (RV)
    End Function
    'CORRECTION 1057113

    Private Function GetNextKey() As String
		' Next key is the highest numeric key among the edited lines plus one, passed to
		' QDgEnum.ToAbap with 4. No edited lines gives 0, and keys 0 and 3 give 4. Every key must
		' parse as an integer, or Convert.ToInt32 throws.
		Dim R As String
        Dim I As Integer = -1
        Dim K As Integer = -1
        Dim CL As QDbConditionLine = Nothing
        For Each CL In mEditedConditionLines
            K = Convert.ToInt32(CL.Key)
            If K > I Then
                I = K
            End If
        Next
        I = I + 1
        R = QDgEnum.ToAbap(I, 4)
        Return R
	End Function
#End Region

End Class
