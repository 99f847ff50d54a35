
Friend Class QDbCondition
    Inherits QDbSelection
    Public Shared ReadOnly Empty As QDbCondition


    Shared Sub New()
        ' The shared Empty instance is built once, when the type is first used, and is
        ' returned by every EmptyInstance call.
        Empty = New QDbCondition()
    End Sub

    Public Overrides Function EmptyInstance() As QDbElement
        Return QDbCondition.Empty
    End Function


#Region "Element Information"

    '-------------------------------------------------- QDbCondition.Init -
    Private Sub Init()

        ' ----- Ensure a consistent initial state. --------------------------------------------

        pElementSubType = QDeElementType.Condition
        pIconId = QDgConstants.IconId.Condition
        ' RSZQ_WHERE is the table set this element type requires.
        pRequiredTables = QueryTableName.RSZQ_WHERE

    End Sub
#End Region


#Region "Construction / Destruction"


    '----------------------------------------- QDbCondition Constructor -
    Public Sub New()

        MyBase.New()

        ' Init runs after the base constructor, so the condition's subtype, icon and required
        ' tables replace whatever the base class set.
        Init()

    End Sub

    '----------------------------------------- QDbCondition Constructor -
    Public Sub New(ByVal iUid As String)

        MyBase.New(iUid)

        Init()

    End Sub


#End Region

#Region "Type-specific Create"

    '-------------------------------------------------- QDbCondition.Create -
    ''' <summary>
    ''' Return the QDbCondition object with the given uid, creating it if it
    ''' does not exist. 
    ''' </summary>
    ''' <param name="iUid">
    ''' uid identifying the QDbCondition.
    ''' </param>
    ''' <returns>
    ''' QDbCondition object with the given uid.
    ''' </returns>
    ''' <remarks>
    ''' This method is called from QDbElement.Create when this specific
    ''' type is to be created. It verifies the type of an element with the
    ''' given uid, in case it already exists.
    ''' </remarks>
    Friend Shared Function Create(ByVal iUid As String) _
        As QDbCondition

        ' ----- Locals. -----------------------------------------------------------------------

        Dim lElement As QDbElement          ' element with given uid

        ' ----- Find a query with the given uid, and create it if it does not exist. ----------

        lElement = QDgGlobal.Elements.Item(iUid)

        ' ----- If none found, create a new one. ----------------------------------------------

        If lElement Is Nothing Then
            Create = New QDbCondition(iUid)

            ' ----- If the uid refers to a different type, throw an error. --------------------

        ElseIf TypeOf lElement Is QDbCondition Then
            Create = CType(lElement, QDbCondition)

        Else
            ' A uid already used by another element type is rejected rather than replaced.
            Throw New QDxElementException( _
                String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                    lElement.Text.Value, lElement.Uid, lElement.GetType.Name, _
                    "QDbCondition")) _
                With {.Uid = lElement.Uid}
        End If

    End Function

    '------------------------------------------- QDbCondition.ResetElementNumber -
    ''' <summary>
    ''' Reset the number of Condition elements in Condition areas of the same sort.
    ''' </summary>
    Public Shared Sub ResetElementNumber()
        ' New conditions numbered after this call start again from 1 above whatever FromTable
        ' raises the counter to.
        sElementNumber = 0
    End Sub


#End Region

#Region "Internal Processing"

    '--------------------------------------- QDbCondition.psElementNumber -
    ''' <summary>
    ''' This property gets and sets the shared sElementNumber variable, corresponding
    ''' to the protected mElementNumber of the parent class.
    ''' </summary>
    Protected Overrides Property psElementNumber() As Integer
        Get
            psElementNumber = sElementNumber
        End Get
        Set(ByVal iValue As Integer)
            sElementNumber = iValue
        End Set
    End Property


#Region "Table Handling"

    '-------------------------------------- QDbCondition.FromTable -
    ''' <summary>
    ''' Retrieve element information from the RSZ table which is returned from the analytic server.
    ''' </summary>
    ''' <param name="isEltDir">
    ''' RSZ table holding the information (ELTDIR).
    ''' </param>
    ''' <param name="iElements">
    ''' collection of elements
    ''' </param>
    ''' <remarks>
    ''' This method calls FromTable on the parent class.
    ''' Then, it will set the element number local to this element to to the max of its current value
    ''' and the corresponding number found in the table to be read. By doing that, it can be assured
    ''' that the element numbers of all objects in the SVO area will be less or equal to sElementNumber.
    ''' </remarks>
    Friend Overloads Overrides Sub FromTable(ByVal isEltDir As dramevel.bi.et.Communication.RZX0.RSZ_X_ELTDIR, _
            ByVal iElements As QDcElement)

        MyBase.FromTable(isEltDir, iElements)

        ' sElementNumber is shared by all conditions. Taking the maximum keeps it at or above
        ' every loaded condition's number, so default texts for new conditions do not reuse a
        ' loaded number.
        sElementNumber = Math.Max(sElementNumber, mElementNumber)

    End Sub


    '-------------------------------------- QDbCondition.FromTable -
    ''' <summary>
    ''' Retrieve element information from the RSZ tables which is returned from the analytic server.
    ''' </summary>
    ''' <param name="isSelect">
    ''' RSZ table holding the information (SELECT).
    ''' </param>
    ''' <param name="iElements">
    ''' collection of elements
    ''' </param>
    ''' <remarks>
    ''' Provide implementation for the abstract method FromTable for Condition.
    ''' Read all SELECT table fiels (definied as properties) from the RSZ table.
    ''' </remarks>
    Protected Overrides Overloads Sub FromTable(ByVal isSelect As dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT, _
                                                ByVal iElements As QDcElement)
        Dim lCharacteristic As QDbCharacteristic

        ' The flag marks SELECT as loaded. It is combined by Or so flags for other tables are
        ' kept.
        pLoadedTables = pLoadedTables Or QueryTableName.RSZQ_SELECT

        'Active
        mActive.AbapValue = isSelect.ACTIVE

        'CONIOBJNM 
        Select Case isSelect.CONIOBJNM

            'CharacteristicsAssignment abap_false

            Case ""
                ' Clearing on a marker record stops characteristics from an earlier
                ' combination staying attached. A marker record read after combination records
                ' would also discard them.
                mCharacteristicAssignment.AbapValue = ""

                'Remove characteristics - which were defined for the later combinations
                mCharacteristics.Clear()

                'CharacteristicsAssignment abap_true
            Case "1ROW"
                mCharacteristicAssignment.AbapValue = "1ROW"

                'Remove characteristics - which were defined for the later combinations
                mCharacteristics.Clear()

            Case "1COLUMN"
                mCharacteristicAssignment.AbapValue = "1COLUMN"

                'Remove characteristics - which were defined for the later combinations
                mCharacteristics.Clear()

            Case Else
                Dim lCharacteristicName As String = isSelect.CONIOBJNM

                mCharacteristicAssignment.AbapValue = "CHARACTERISTIC_COMBINATION"

                ' Adding only when the characteristic is not already in the collection keeps a
                ' characteristic listed twice in the tables from being added twice.
                lCharacteristic = QDbCharacteristic.Create(lCharacteristicName)
                If Not mCharacteristics.Contains(lCharacteristic) Then
                    mCharacteristics.Add(lCharacteristic)
                End If

        End Select

    End Sub   ' FromTable(SELECT)


    '-------------------------------------- QDbCondition.FromTable -
    ''' <summary>
    ''' Retrieve element information from the RSZ tables which is returned from the analytic server.
    ''' </summary>
    ''' <param name="isRange">
    ''' RSZ table holding the information (SELECTION).
    ''' </param>
    ''' <param name="iElements">
    ''' collection of elements
    ''' </param>
    ''' <remarks>
    ''' Provide implementation for the abstract method FromTable for Condition.
    ''' First searches the Condition Lines that include the term column value, as read from RSZ table.
    ''' If the condition line exists then calls FromTable on it, else creates new else then calls From Table on it.
    ''' Calls FromTable on it.
    ''' </remarks>
    Protected Overrides Overloads Sub FromTable(ByVal isRange As dramevel.bi.et.Communication.RZX0.RSZ_X_RANGE, _
                                                ByVal iElements As QDcElement)
        Dim lTerm As String

        Dim lConditionLine As QDbConditionLine

        Dim lStructureMember As QDbElement

        Dim lVariable As QDbElement

        lTerm = isRange.TERM
        lConditionLine = Nothing
        lStructureMember = Nothing
        lVariable = Nothing

        ' The flag marks RANGEDESC as loaded, keeping flags already set for other tables.
        pLoadedTables = pLoadedTables Or QueryTableName.RSZQ_RANGEDESC

        ' Range rows are grouped by TERM. All rows sharing a term, such as both
        ' structure-member rows and the Value row, feed the same condition line.
        If mConditionLines.Contains(lTerm) Then
            lConditionLine = mConditionLines.Item(lTerm)
        Else
            ' The new line is keyed by TERM, so later rows with the same term find it through
            ' Contains.
            lConditionLine = New QDbConditionLine(lTerm)
            mConditionLines.Add(lConditionLine)
        End If

        lConditionLine.FromTable(isRange, iElements)

    End Sub   ' FromTable


    '-------------------------------------- QDbCondition.ToTable -
    ''' <summary>
    ''' Copy element information to the RSZ table which is sent to the analytic server
    ''' </summary>
    ''' <param name="itSelect">
    ''' Table to hold the information
    ''' </param>
    ''' <param name="iToTableInfo">
    ''' Information about the purpose of the call
    ''' </param>
    ''' <returns>Boolean value</returns>
    ''' <remarks>
    ''' Provide implementation for the abstract method ToTable for Condition.
    ''' </remarks>
    Protected Overloads Overrides Function ToTable(ByVal itSelect As dramevel.bi.et.Communication.RZX0.RSZ_X_SELECTTable, _
                                                   ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lCharacteristic As QDbCharacteristic
        Dim lSelect As dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
        Dim lNextSortNumber As Integer
        Dim lSuccess As Boolean

        lCharacteristic = Nothing
        lSelect = Nothing
        lSuccess = True
        lNextSortNumber = 1

        ' One SELECT record is written for each of the "", "1ROW" and "1COLUMN" cases. The
        ' combination case writes one record per characteristic used in the query.
        Select Case mCharacteristicAssignment.Value
            Case ""
                lSelect = New dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
                If ToTable(lSelect, iToTableInfo, lNextSortNumber, "") Then
                    itSelect.Add(lSelect)
                End If

            Case "1COLUMN"
                lSelect = New dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
                If ToTable(lSelect, iToTableInfo, lNextSortNumber, "1COLUMN") Then
                    itSelect.Add(lSelect)
                End If

            Case "1ROW"
                lSelect = New dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
                If ToTable(lSelect, iToTableInfo, lNextSortNumber, "1ROW") Then
                    itSelect.Add(lSelect)
                End If

            Case "CHARACTERISTIC_COMBINATION"
                ' Only characteristics that are also used on the query's sheet produce a
                ' record. SORT counts just those records, so it stays consecutive (1, 2, 3…)
                ' even when some characteristics are skipped.
                For Each lCharacteristic In mCharacteristics
                    If Me.CharacteristicsAll.Contains(lCharacteristic) Then
                        lSelect = New dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
                        If ToTable(lSelect, iToTableInfo, lNextSortNumber, lCharacteristic.Name.Value) Then
                            itSelect.Add(lSelect)
                        End If
                        lNextSortNumber = lNextSortNumber + 1
                    End If
                Next

                ' If no assigned characteristic is used in the query, one record with an empty
                ' CONIOBJNM and SORT 1 is written instead. The condition is then still saved
                ' without characteristic assignment.
                If lNextSortNumber = 1 Then
                    lSelect = New dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT
                    If ToTable(lSelect, iToTableInfo, lNextSortNumber, "") Then
                        itSelect.Add(lSelect)
                    End If
                End If

            Case Else
                Call dramevel.bi.et.common.appl.Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & _
                    "unknown characteristic assignment", "")
        End Select

        Return lSuccess

    End Function

    '--------------------------------------------------- QDbCondition.ToTable -
    ''' <summary>
    ''' Provide implementation of the general ToTable function of selection for Condition 
    ''' for SELECT table.
    ''' </summary>
    ''' <param name="isSelect">Select object in the SELECT table.</param>
    ''' <param name="iToTableInfo">Copy purpose information.</param>
    ''' <param name="iSort">Sort number for current SELECT record.</param>
    ''' <param name="iCONIOBJNM">CONIOBJNM field for current SELECT record.</param>
    ''' <returns></returns>
    ''' <remarks>
    ''' </remarks>
    Private Overloads Function ToTable(ByVal isSelect As dramevel.bi.et.Communication.RZX0.RSZ_X_SELECT, _
                       ByVal iToTableInfo As QDbCopyInfo, ByVal iSort As Integer, ByVal iCONIOBJNM As String) As Boolean

        isSelect.ELTUID = UidGet(iToTableInfo)
        isSelect.IOBJNM = "1CONDITION"
        isSelect.SORT = iSort.ToString
        isSelect.CONIOBJNM = iCONIOBJNM
        isSelect.CONTYPE = "1"

        ' Writing the table turns a still-default Active into an explicit True. Saving
        ' therefore changes the element's state as a side effect.
        If Active.IsDefault Then
            Active.Value = True
        End If
        isSelect.ACTIVE = QDgEnum.ToAbap(mActive.Value)

        ' This overload always returns True, so the calling loop always adds the record.
        Return True

    End Function

    '-------------------------------------- QDbCondition.ToTable -
    ''' <summary>
    ''' Provide implementation for the abstract method ToTable for Condtion.
    ''' </summary>
    ''' <param name="itRange">Table to hold the information.</param>
    ''' <param name="iToTableInfo">Information about the purpose of the call.</param>
    ''' <returns>Boolean true value.</returns>
    ''' <remarks>
    ''' For every Condition Line within the collection of Condition Lines call ToTable on it.
    ''' The three member of the condition line are copied in the following order: Struct1, Struct2, Value.
    ''' For each member call ToTable on the Condition Line and send the value generated by that call.
    ''' </remarks>
    Protected Overloads Overrides Function ToTable(ByVal itRange As dramevel.bi.et.Communication.RZX0.RSZ_X_RANGETable, _
                                          ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lConditionLine As QDbConditionLine
        Dim lRange As dramevel.bi.et.Communication.RZX0.RSZ_X_RANGE

        Dim lFactor As Integer
        Dim lEnum As Integer

        lConditionLine = Nothing
        lFactor = 1
        lEnum = 1

        lRange = Nothing

        ' ENUM runs across all condition lines and is never reset, while FACTOR restarts at 1
        ' for each line. Example: line A has both structure members and line B has none. A
        ' writes rows ENUM 1, 2, 3 with FACTOR 1, 2, 3, and B writes one row with ENUM 4 and
        ' FACTOR 1.
        For Each lConditionLine In mConditionLines
            lFactor = 1

            ' A structure-member row is written only when that member's value is neither
            ' Nothing nor empty. A line with no members therefore produces only its Value row,
            ' with FACTOR 1.
            If Not (lConditionLine.StructureMember1.Value Is Nothing) AndAlso _
              Not lConditionLine.StructureMember1.Value = "" Then
                lRange = New dramevel.bi.et.Communication.RZX0.RSZ_X_RANGE()
                lRange.ELTUID = UidGet(iToTableInfo)
                lRange.ENUM = QDgEnum.ToAbap(lEnum, 4)
                lRange.FACTOR = QDgEnum.ToAbap(lFactor, 4)
                If lConditionLine.ToTable(lRange, QDbConditionLine.RangeLineType.Struct1, iToTableInfo) Then
                    itRange.Add(lRange)
                End If
                ' FACTOR and ENUM advance whether or not the line's ToTable returned True. A
                ' skipped row therefore leaves a gap in the numbering.
                lFactor = lFactor + 1
                lEnum = lEnum + 1
            End If

            If Not (lConditionLine.StructureMember2.Value Is Nothing) AndAlso _
              Not lConditionLine.StructureMember2.Value = "" Then
                lRange = New dramevel.bi.et.Communication.RZX0.RSZ_X_RANGE()
                lRange.ELTUID = UidGet(iToTableInfo)
                lRange.ENUM = QDgEnum.ToAbap(lEnum, 4)
                lRange.FACTOR = QDgEnum.ToAbap(lFactor, 4)
                If lConditionLine.ToTable(lRange, QDbConditionLine.RangeLineType.Struct2, iToTableInfo) Then
                    itRange.Add(lRange)
                End If
                lFactor = lFactor + 1
                lEnum = lEnum + 1
            End If

            ' The Value row is always attempted, last, after any structure-member rows. Its
            ' FACTOR is one more than the number of members written for this line.
            lRange = New dramevel.bi.et.Communication.RZX0.RSZ_X_RANGE()
            lRange.ELTUID = UidGet(iToTableInfo)
            lRange.ENUM = QDgEnum.ToAbap(lEnum, 4)
            lRange.FACTOR = QDgEnum.ToAbap(lFactor, 4)
            If lConditionLine.ToTable(lRange, QDbConditionLine.RangeLineType.Value, iToTableInfo) Then
                itRange.Add(lRange)
            End If
            lEnum = lEnum + 1
        Next

        Return True
    End Function ' ToTable

#End Region

#End Region

#Region "Cut/Copy/Paste"

    '-------------------------------------------------- QDbCondition.PasteAllowed -
    ''' <summary>
    ''' Return the allowed paste positions of this object when copying
    ''' from the given source object.
    ''' </summary>
    ''' <param name="cPasteInfo">
    ''' Copy information.
    ''' </param>
    ''' <returns>
    ''' Indicates the allowed paste positions relative to this object
    ''' when cutting from the given source object.
    ''' </returns>
    ''' <remarks>
    ''' This method is used for result cells (QDbCell) and filter areas (QDbArea)
    ''' to determine the allowed paste positions of a condition. 
    ''' If the source of the paste or drop operation is a condition and if 
    ''' the target area of the paste or drop operation is given, then the method 
    ''' allows the paste operation. 
    ''' </remarks>
    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        ' ----- Locals. -----------------------------------------------------------------------

        Dim lTargetArea As QDbArea          ' parent area of this area

        ' ----- Initialization. ---------------------------------------------------------------

        PasteAllowed = QDeRelativePositions.Nil

        lTargetArea = ParentArea(cPasteInfo.TargetAreaType)

        ' ----- Check if the source is a Condition and if the target area is given. -----------

        If cPasteInfo.SourceIsCondition() AndAlso lTargetArea IsNot Nothing Then
            ' ----- Check if the paste operation would be allowed within the target area. ------

            PasteAllowed = lTargetArea.PasteAllowed(cPasteInfo)
            ' Whatever the area's check left in NewTargetView is reset to Nothing for a
            ' condition paste.
            cPasteInfo.NewTargetView = Nothing

            ' Any position the area allows is widened to AboveAndBelow, so a condition can
            ' always be dropped on either side of another.
            If PasteAllowed <> QDeRelativePositions.Nil Then
                PasteAllowed = QDeRelativePositions.AboveAndBelow
            End If
        End If

    End Function ' PasteAllowed

    '-------------------------------------------------- QDbCondition.Paste -
    ''' <summary>
    ''' Paste this object to the parent area.
    ''' </summary>
    ''' <param name="iPasteInfo">
    ''' Copy information.
    ''' </param>
    ''' <param name="iRelativePosition">
    ''' Position of paste operation relative to this object.
    ''' </param>
    ''' <param name="eUndoBuffer">
    ''' Undo buffer.
    ''' </param>
    ''' <returns>
    ''' <c>True</c> if paste is successful, <c>False</c> otherwise.
    ''' </returns>
    ''' <remarks>
    ''' This method is used for result cells (QDbCell) and filter areas (QDbArea)
    ''' to paste a Condition object to the SVO area.
    ''' It calls the method DoAreaPaste of the parent area.
    ''' </remarks>
    Public Overrides Function Paste( _
                                            ByVal iPasteInfo As QDbPasteInfo, _
                                            ByVal iRelativePosition As QDeRelativePositions, _
                                            ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        Dim lTargetArea As QDbArea
        Dim lPasted As Boolean

        ' ParentArea must return an area of the target type. PasteAllowed only reports a
        ' position other than Nil when one exists.
        lTargetArea = ParentArea(iPasteInfo.TargetAreaType)

        lPasted = lTargetArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)

        Return lPasted

    End Function ' Paste

#End Region

#Region "Element Presentation"

    '-------------------------------------------------- QDbCondition.Description -
    ''' <summary>
    ''' Provide implementation for the abstract property Description
    ''' </summary>
    ''' <value>
    ''' depends on iDescriptionType
    ''' </value>
    ''' <remarks>
    ''' Returns "Condition" for iDescriptionType=QDeDescriptionType.ObjectName. 
    ''' Otherwise, call super class property Description.
    ''' </remarks>
    Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    ' The text pool entry "171" is used, with "Condition" as the fallback
                    ' text.
                    Return QDgGlobal.TextPool("171", "Condition")
            End Select

            ' ----- Get the description of the base class. ----------------------------------

            Return MyBase.Description(iDescriptionType)
        End Get
    End Property

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' WithSwitch picks the switched icon. Init sets only the plain icon.
            If WithSwitch Then
                Return QDgConstants.IconId.ConditionSwitched
            Else
                Return QDgConstants.IconId.Condition
            End If
        End Get
    End Property

    '-------------------------------------------------- QDbCondition.CommandAllowed -
    ''' <summary>
    ''' Overloaded method to determine whether the command is allowed or dis-allowed
    ''' </summary>
    ''' <param name="iCommand">
    ''' QDgCommand object
    ''' </param>
    ''' <param name="iCommandContext">
    ''' QDbCommandContext object
    ''' </param>
    ''' <param name="cResult">
    ''' Result of this method
    ''' </param>
    ''' <remarks>
    ''' Checks if the command is EditElement
    ''' </remarks>
    Public Overrides Sub CommandAllowed( _
        ByVal iCommand As QDbCommandBase, _
        ByVal iCommandContext As QDbCommandContext, _
        ByRef cResult As QDeCommandAllowed)

        Select Case iCommand.Name
            Case "EditElement"
                ' EditElement is marked allowed before the base class runs. The base call
                ' comes last and can still change cResult.
                Call QDgGlobal.ToCommandAllowed(True, cResult)
        End Select

        Call MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

    '-------------------------------------------------- QDbCondition.ContextMenu -
    ''' <summary>
    ''' Add command EditElement to the pop up menu.
    ''' </summary>
    ''' <param name="iCommandContext">
    ''' 
    ''' </param>
    ''' <param name="cPopupMenu">
    ''' PopupMenu to be modified
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' The flag is combined by Or, so menu entries already requested are kept before the
        ' base class adds its own.
        cPopupMenu = cPopupMenu Or QDePopupMenu.EditElement

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    '-------------------------------------------------- QDbCondition.TextDefault -
    ''' <summary>
    ''' Localized default text, and if set by the user, the user setting.
    ''' </summary>
    Private ReadOnly Property TextDefault() As String
        Get

            ' ----- Locals. -----------------------------------------------------------------------

            Dim lText As String     ' Text to be returned to the caller

            ' ----- Initialization. ---------------------------------------------------------------

            lText = ""

            ' ----- Create the default. -----------------------------------------------------------

            lText = QDgGlobal.TextPool("468", "Condition &1", GetElementNumber(False))

            ' ----- Return the result. ------------------------------------------------------------

            Return lText
        End Get
    End Property


#End Region

#Region "Table Management"

#Region "Class Variables"

#Region "Condition"

#Region "Data (Fixed)"

    '-------------------------------------- QDbCondition.Active -
    ''' <summary>
    ''' Indaicator if the Condition is active or not
    ''' </summary>
    Public ReadOnly Property Active() As QDpBoolean
        Get
            Active = mActive
        End Get
    End Property

    '-------------------------------------- QDbCondition.ActiveDefault -
    ''' <summary>
    ''' Default value for Active property
    ''' </summary>
    Public ReadOnly Property ActiveDefault() As Boolean
        Get
            ActiveDefault = True
        End Get
    End Property   ' Active

    '-------------------------------------- QDbCondition.CharacteristicAssignment -
    ''' <summary>
    ''' Determines how 0ROWLCONT objects in different conditions are treated
    ''' </summary>
    Public ReadOnly Property CharacteristicAssignment() As QDpCharacteristicAssignment
        Get
            CharacteristicAssignment = mCharacteristicAssignment
        End Get
    End Property   ' CharacteristicAssignment

    '-------------------------------------- QDbCondition.Characteristic -
    ''' <summary>
    ''' Characteristic definitions which will be used as the condition when
    ''' characteristic combination is specified as the characteristic assignment
    ''' </summary>
    Public ReadOnly Property Characteristics() As QDcCharacteristic
        Get
            Characteristics = mCharacteristics
        End Get
    End Property

    '-------------------------------------- QDbCondition.EditedCharacteristics -
    Public ReadOnly Property EditedCharacteristics() As QDcCharacteristic
        Get
            EditedCharacteristics = mEditedCharacteristics
        End Get
    End Property

    '-------------------------------------- QDbCondition.CharacteristicsAll -
    ''' <summary>
    ''' Read only property to return the characteristics used in this condition.
    ''' </summary>
    Public ReadOnly Property CharacteristicsAll() As QDcCharacteristic
        Get
            Dim lCharacteristics As QDcCharacteristic
            Dim lQuery As QDbQuery

            ' A new collection is built on every read, so anything added to the result is
            ' lost. It stays empty when the condition has no parent query or the query has no
            ' sheet.
            lCharacteristics = New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod())
            lQuery = Nothing

            lQuery = Me.Parent(QDeElementType.Query)

            If lQuery IsNot Nothing AndAlso lQuery.Sheet IsNot Nothing Then
                ' The sheet's characteristics are copied into the new collection, so changing
                ' the result does not change the sheet.
                lCharacteristics.AddRange(lQuery.Sheet.Characteristics, False)
            End If

            CharacteristicsAll = lCharacteristics
        End Get
    End Property

    '-------------------------------------- QDbCondition.ConditionLines -
    ''' <summary>
    ''' Collection of condition lines
    ''' </summary>
    Public ReadOnly Property ConditionLines() As QDcConditionLine
        Get
            ConditionLines = mConditionLines
        End Get
    End Property

#End Region

    '-------------------------------------- QDbCondition.EditedConditionLine -
    ''' <summary>
    ''' Condition line that is currenlty edited by the user
    ''' </summary>
    Public Property EditedConditionLine() As QDbConditionLine
        Get
            EditedConditionLine = mEditedConditionLine
        End Get
        Set(ByVal iValue As QDbConditionLine)
            ' Nothing is accepted. After that, Operator, Low and High cannot be read until a
            ' line is set again.
            mEditedConditionLine = iValue
        End Set
    End Property


    '-------------------------------------- QDbCondition.EditedConditionLines -
    ''' <summary>
    ''' Collection of condition lines currently edited by the user (accessed by the condition dialogs)
    ''' </summary>
    Public ReadOnly Property EditedConditionLines() As QDcConditionLine
        Get
            EditedConditionLines = mEditedConditionLines
        End Get
    End Property

#Region "Proxy Connection"

    '-------------------------------------------------- QDbCondition.StructureMember1 -
    ''' <summary>
    ''' Connection to the first member of the structure
    ''' </summary>
    Public ReadOnly Property StructureMember1() As QDpStructureMember
        Get
            If mEditedConditionLine Is Nothing Then
                StructureMember1 = Nothing
            Else
                StructureMember1 = mEditedConditionLine.StructureMember1
            End If
        End Get
    End Property

    '-------------------------------------------------- QDbCondition.StructureMember2 -
    ''' <summary>
    ''' Connection to the second member of the structure
    ''' </summary>
    Public ReadOnly Property StructureMember2() As QDpStructureMember
        Get
            If mEditedConditionLine Is Nothing Then
                StructureMember2 = Nothing
            Else
                StructureMember2 = mEditedConditionLine.StructureMember2
            End If
        End Get
    End Property

    '-------------------------------------- QDbCondition.Operator -
    ''' <summary>
    ''' Operator of Condition line
    ''' </summary>
    Public ReadOnly Property [Operator]() As QDpConditionOperator
        Get
            ' Operator, Low and High read the edited line directly, so EditedConditionLine
            ' must not be Nothing here. StructureMember1 and StructureMember2 return Nothing
            ' in that case instead.
            [Operator] = mEditedConditionLine.Operator
        End Get
    End Property

    '-------------------------------------- QDbCondition.Low -
    ''' <summary>
    ''' Low espression of Condition line
    ''' </summary>
    Public ReadOnly Property Low() As QDpNamedObject
        Get
            Low = mEditedConditionLine.Low
        End Get
    End Property

    '-------------------------------------- QDbCondition.High -
    ''' <summary>
    ''' High espression of Condition line
    ''' </summary>
    Public ReadOnly Property High() As QDpNamedObject
        Get
            High = mEditedConditionLine.High
        End Get
    End Property

    '-------------------------------------- QDbCondition.IsInitial -
    ''' <summary>
    ''' Check is Condition is initial. Condition is initial if mConditionLines is empty.
    ''' </summary>
    Public Overrides ReadOnly Property IsInitial() As Boolean
        Get
            ' Only the saved lines count here. Lines added in the dialog do not make the
            ' condition non-initial.
            IsInitial = (mConditionLines.Count = 0)
        End Get
    End Property

#End Region

#End Region

#Region "Usings"

#Region "Using Refresh"

    '--------------------------------------- QDbCondition.UsingRefreshAdd -

    Private Sub UsingRefreshAdd(ByVal iElement As QDbElement, ByVal cElements As QDcElement)

        ' ----- Locals. -----------------------------------------------------------------------

        Dim lVariableType As String

        ' ----- Add the element to the collection depending on its type. ----------------------

        Select Case True
            Case TypeOf iElement Is IQDStructureMember
                cElements.Add(iElement)
            Case TypeOf iElement Is QDbStructure
                cElements.Add(iElement)
            ' Only variables whose resolved type is "4" are recorded as usings. All other
            ' variables, and element types not listed here, are ignored.
            Case TypeOf iElement Is QDbVariable
                lVariableType = CType(iElement, QDbVariable).VariableType.ValueResolved
                If lVariableType = "4" Then
                    cElements.Add(iElement)
                End If
            Case Else
                'ignore other cases
        End Select

    End Sub


    '--------------------------------------- QDbCondition.UsingRefreshGet -
    ''' <summary>
    ''' Recursively returns the elements that are part of this element.
    ''' </summary>
    ''' <param name="eElementsOld"></param>
    ''' <param name="eElementsNew"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub UsingRefreshGet(ByVal eElementsOld As QDcElement, ByVal eElementsNew As QDcElement)

        ' ----- Locals. -----------------------------------------------------------------------

        Dim lElement As QDbElement

        ' ----- Create the query and sheet collection if it does not yet exist. ---------------

        If UsingRefreshGet_Elements_Conditions Is Nothing Then
            ' One scratch collection is kept per instance and cleared on every call, so
            ' results from an earlier refresh do not carry over.
            UsingRefreshGet_Elements_Conditions = _
                New QDcElement(QDgGlobal.DisplayClassAndMethod & "- old elements")
        End If
        UsingRefreshGet_Elements_Conditions.Clear()

        ' ----- Get the old elements for this element. ----------------------------------------

        MyBase.UsingRefreshGet(eElementsOld, eElementsNew)
        ' Elements referenced by the condition lines are the new usings. The current Using
        ' list supplies the old ones. Both are filtered by the same rules in UsingRefreshAdd.
        Me.ConditionLines.ElementsGet(UsingRefreshGet_Elements_Conditions, GetType(QDbElement))
        For Each lElement In UsingRefreshGet_Elements_Conditions
            Call UsingRefreshAdd(lElement, eElementsNew)
        Next lElement
        For Each lElement In Me.Using
            Call UsingRefreshAdd(lElement, eElementsOld)
        Next lElement

    End Sub   ' UsingRefreshGet

#End Region

#End Region

#Region "Refreshing Internal Values (when changing the active area/sheet)"

    '-------------------------------------------------- QDbCondition.ExchangeElementDetail -
    ''' <summary>
    ''' Pass control to objects owned by this one, to exchange embedded links
    ''' </summary>
    ''' <param name="iElementSource">
    ''' Element whose links are to be changed.
    ''' </param>
    ''' <param name="iElementTarget">
    ''' Element whose links are changed.
    ''' </param>
    ''' <param name="iCopyInfo">
    ''' Information about the exchange
    ''' </param>
    ''' <remarks>
    ''' </remarks>
    Protected Overrides Sub ExchangeElementDetail( _
        ByVal iElementSource As QDbElement, _
        ByVal iElementTarget As QDbElement, _
        ByVal iCopyInfo As QDbCopyInfo)

        ' The condition lines exchange their links before the base class does its own
        ' exchange.
        Me.ConditionLines.ExchangeElementDetail( _
            iElementSource, iElementTarget, iCopyInfo)

        Call MyBase.ExchangeElementDetail(iElementSource, iElementTarget, iCopyInfo)
    End Sub

#End Region

#Region "Condition Line Creation"

    '-------------------------------------- QDbCondition.NewConditionLine -
    ''' <summary>
    ''' Create new condition line
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub NewConditionLine()
        ' The new line's key comes from the lines already in mEditedConditionLines. It
        ' therefore only differs from earlier keys once those lines have been added there.
        mEditedConditionLine = New QDbConditionLine(Me.GetNextKey)
    End Sub

    '-------------------------------------- QDbCondition.AddConditionLine -
    ''' <summary>
    ''' Adds Condition line to the Condition Lines collection.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AddConditionLine()
        ' check if Condition Line with same key already exists
        If Not mEditedConditionLines.Contains(mEditedConditionLine) Then
            ' The Contains check keeps one line from being added twice. Afterwards a fresh
            ' line is started, and its key is higher than the one just added.
            mEditedConditionLines.Add(mEditedConditionLine)
        End If
        NewConditionLine()
    End Sub

    '--------------------------------------RemoveConditionLine
    ''' <summary>
    ''' Removes Condition line from the Condition Lines collection.
    ''' </summary>
    Public Sub RemoveConditionLine()
        ' Removing and then starting a fresh line means the next key is computed from the
        ' remaining lines only. Removing the highest key lets that key be issued again.
        If mEditedConditionLines.Contains(mEditedConditionLine) Then
            mEditedConditionLines.Remove(mEditedConditionLine)
        End If
        NewConditionLine()
    End Sub

    '-------------------------------------- QDbCondition.SelectConditionLine -
    ''' <summary>
    ''' Finds Condition line by key
    ''' </summary>
    ''' <param name="iKey">Condition line's key</param>
    Public Sub SelectConditionLine(ByVal iKey As String)
        Dim lConditionLine As QDbConditionLine

        lConditionLine = Nothing

        ' The loop does not stop at the first match, so if keys repeat, the last matching line
        ' is selected. If none matches, the edited line stays as it was.
        For Each lConditionLine In mEditedConditionLines
            If lConditionLine.Key = iKey Then
                mEditedConditionLine = lConditionLine
            End If
        Next
    End Sub

    '-------------------------------------- QDbCondition.AssignCharacteristic -
    ''' <summary>
    ''' Adds or removes characteristic from the Characteristics collection
    ''' </summary>
    ''' <param name="iCharacteristic">Characteristic to be added or removed</param>
    ''' <param name="iChecked">Add or remove</param>
    Public Sub AssignCharacteristic(ByVal iCharacteristic As QDbCharacteristic, ByVal iChecked As CheckState)

        ' The assignment switches to a characteristic combination only when a characteristic
        ' is newly added. Unchecking never switches it back, even when the collection becomes
        ' empty. Indeterminate is ignored.
        If iChecked = CheckState.Checked Then
            If Not Me.Characteristics.Contains(iCharacteristic) Then
                Me.Characteristics.Add(iCharacteristic)
                CharacteristicAssignment.Value = "CHARACTERISTIC_COMBINATION"
            End If
        ElseIf iChecked = CheckState.Unchecked Then
            If Me.Characteristics.Contains(iCharacteristic) Then
                Me.Characteristics.Remove(iCharacteristic)
            End If
        End If

    End Sub

#End Region

#Region "Check Methods"

    '-------------------------------------- QDbCondition.CheckStructureMemberVisibility -
    ''' <summary>
    ''' Method checks if both structure member visibility flag returns true.
    ''' </summary>
    Public Function CheckStructureMemberVisibility() As Boolean

        Dim lConditionLine As QDbConditionLine

        ' ----- Initialization. ---------------------------------------------------------------
        CheckStructureMemberVisibility = True
        lConditionLine = Nothing

        ' ----- Loops through condition lines and checks visibility flag. -----------------------
        For Each lConditionLine In Me.mConditionLines
            ' AndAlso stops calling CheckStructureMemberVisibility on the remaining lines once
            ' one returns False. With no lines, the result is True.
            CheckStructureMemberVisibility = CheckStructureMemberVisibility AndAlso lConditionLine.CheckStructureMemberVisibility()
        Next
    End Function


    '-------------------------------------- QDbCondition.CheckCharacteristicAssignment -
    ''' <summary>
    ''' If the Characteristic Assignment is set to "Combination of characteristics", 
    ''' then check that a characteristic defined there is also used in the query
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CheckCharacteristicAssignment() As Boolean

        Dim lCharacteristic As QDbCharacteristic

        ' ----- Initialization. ---------------------------------------------------------------
        CheckCharacteristicAssignment = False
        lCharacteristic = Nothing

        If mCharacteristicAssignment.Value = "CHARACTERISTIC_COMBINATION" Then

            ' ----- At least one characteristic from the combination has to be included in the query ------
            For Each lCharacteristic In Me.Characteristics
                If Me.CharacteristicsAll.Contains(lCharacteristic) Then
                    Return True
                End If
            Next

        Else
            Return True
        End If


    End Function

    '-------------------------------------- QDbCondition.CheckValues -
    ''' <summary>
    ''' Check that conditions have values defined
    ''' </summary>
    ''' <returns>True if condition has enough values.</returns>
    ''' <remarks>For conditions between, Low and High have to be defined. 
    ''' For other operators, only Low.
    ''' </remarks>
    Public Function CheckValues() As Boolean
        Dim lConditionLine As QDbConditionLine
        Dim lLowValue As Double
        Dim lHighValue As Double
        Dim lCultureInfo As System.IFormatProvider

        lConditionLine = Nothing
        lCultureInfo = Nothing


        '-- Function has to check low and high values in case of number conversion.

        '-- for other culture formats than 'en' numerical values are displayed with '.'
        '-- instead of ',' (e.g. DE customer => 1,5 = 15, for numbers will be send as 15 to BW).
        '-- in such case, Double.TryParse will return false.

        'Start with true value - if all is defined nothing will change that
        CheckValues = True

        ''checks the value only when number info is available, no impact on the scenarios 
        ''that don't work with this function
        If QDgCapabilities.IsNumberInfoAvailable Then

            'backend is already initialized
            lCultureInfo = QDgGlobal.CultureInfoBackend

            For Each lConditionLine In mConditionLines
                ' Special check - if 0 is a value - it is also value!
                If lConditionLine.Low Is Nothing OrElse lConditionLine.Low.Value Is Nothing Then
                    CheckValues = False
                    ' The first missing or non-numeric value ends the check with False, and
                    ' later lines are not examined.
                    GoTo Exit1
                Else
                    If Not TypeOf (lConditionLine.Low.Value) Is QDbVariable AndAlso lConditionLine.Low.Value.Key <> "#" Then
                        ' Parsing uses the backend's culture with NumberStyles.Number, so
                        ' separators are read as the server formats them, not as the local
                        ' machine does.
                        CheckValues = Double.TryParse(lConditionLine.Low.Value.Key, System.Globalization.NumberStyles.Number, lCultureInfo, lLowValue)
                        If Not CheckValues Then
                            GoTo Exit1
                        End If
                    End If
                End If

                ' Only "BT" and "NB" also need a High value. For other operators, High is not
                ' looked at.
                If lConditionLine.Operator.Value = "BT" OrElse lConditionLine.Operator.Value = "NB" Then
                    If lConditionLine.High Is Nothing OrElse lConditionLine.High.Value Is Nothing Then
                        CheckValues = False
                        GoTo Exit1
                    Else
                        If Not TypeOf (lConditionLine.High.Value) Is QDbVariable AndAlso lConditionLine.High.Value.Key <> "#" Then
                            CheckValues = Double.TryParse(lConditionLine.High.Value.Key, System.Globalization.NumberStyles.Number, lCultureInfo, lHighValue)
                            If Not CheckValues Then
                                GoTo Exit1
                            End If
                        End If
                    End If
                End If
            Next
        End If

Exit1:
    End Function

#End Region

#Region "Service Methods"

    '-------------------------------------- QDbCondition.GetNextKey -
    ''' <summary>
    ''' Finds next available condition lines' key
    ''' </summary>
    ''' <returns>String representing the next available key</returns>
    ''' <remarks></remarks>
    Private Function GetNextKey() As String
        Dim lNextKey As Integer
        Dim lCurrentKey As Integer
        Dim lConditionLine As QDbConditionLine


        ' Starting at -1 makes an empty collection yield key 0.
        lNextKey = -1
        lCurrentKey = -1
        lConditionLine = Nothing

        For Each lConditionLine In Me.mEditedConditionLines
            ' Every key in mEditedConditionLines must parse as an Int32, otherwise
            ' Convert.ToInt32 throws. The key is one more than the largest existing key, not
            ' the first free one. Example: keys 0, 3 and 7 give 8.
            lCurrentKey = Convert.ToInt32(lConditionLine.Key)
            If lCurrentKey > lNextKey Then
                lNextKey = lCurrentKey
            End If
        Next

        lNextKey = lNextKey + 1

        ' The number is formatted by QDgEnum.ToAbap with a length argument of 4.
        Return QDgEnum.ToAbap(lNextKey, 4)

    End Function

#End Region

#End Region

#End Region

#Region "Table Management"

#Region "Class Variables"

    ''' <summary>
    ''' This counter is shared across every condition instance, not kept per object.
    ''' ResetElementNumber sets it back to 0.
    ''' </summary>
    Private Shared sElementNumber As Integer

    Private UsingRefreshGet_Elements_Conditions As QDcElement

#Region "Condition"

#Region "Data (Fixed)"

    'Data Members
    Private ReadOnly mActive As New QDpBoolean(Me, "Active")
    Private ReadOnly mCharacteristicAssignment As New QDpCharacteristicAssignment(Me)
    ''' <summary>
    ''' The starting edited line has a non-numeric key. GetNextKey only reads keys from
    ''' mEditedConditionLines, so the first call to NewConditionLine replaces this line with one
    ''' that has a numeric key.
    ''' </summary>
    Private mEditedConditionLine As New QDbConditionLine("Edited Condition Line")
    ''' <summary>
    ''' Dialog edits go to mEditedConditionLines, while ToTable and IsInitial use
    ''' mConditionLines only. Edited lines are not saved until something copies them across.
    ''' </summary>
    Private ReadOnly mEditedConditionLines As New QDcConditionLine(QDgGlobal.DisplayClassAndMethod)
    Private ReadOnly mConditionLines As New QDcConditionLine(QDgGlobal.DisplayClassAndMethod)
    Private ReadOnly mCharacteristics As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod & "- Characteristics")
    Private ReadOnly mEditedCharacteristics As New QDcCharacteristic(QDgGlobal.DisplayClassAndMethod & "- Characteristics")

#End Region

#End Region

#End Region

#End Region

End Class   ' QDbCondition
