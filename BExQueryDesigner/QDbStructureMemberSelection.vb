' Models a selection that is also a member of a query structure, and reads and writes its state to
' and from the RSZ_X row tables. Plain selection behaviour comes from the QDbSelection base, while
' parent structure, parent and child members, priority entries, access levels and
' structure-specific commands go to the QDbStructureMember helper in mStructureMember. Most
' overrides call both, and the order and gating differ per operation: loading, writing, deleting,
' undo and display each choose whether the base or the helper runs first and whether the second
' one runs at all. The shared Empty instance supplies default property values, and the shared
' element counter gives new selections their numbers.
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.common.appl

Partial Friend Class QDbStructureMemberSelection
    Inherits QDbSelection
    Implements IQDStructureMember 'uses mStructureMember
    ''' <summary>
    ''' Built once in the shared constructor. EmptyInstance returns it, and PropertyParent falls
    ''' back to it, so its property values act as defaults for a selection with no other parent.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbStructureMemberSelection

    ''' <summary>
    ''' Created with Me so the helper can act on this element. Structure-related interface members
    ''' and most overrides delegate to it.
    ''' </summary>
    Private mStructureMember As New QDbStructureMember(Me)
    Private mConstantSelection As New QDpBoolean(Me, "ConstantSelection")
    ''' <summary>
    ''' Holds MAPNAME as last read by FromTable. It stays "" for an element not loaded from a table,
    ''' and CheckMapNameChanged then reports no change.
    ''' </summary>
    Private mMapNameLoaded As String = ""

    ''' <summary>
    ''' Runs once before the class is first used and sets each defaultable property of Empty to its
    ''' default value.
    ''' </summary>
    Shared Sub New() 'static constructor
        Empty = New QDbStructureMemberSelection
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("219", "New selection")
        Empty.SignInversion.Value = False
        Empty.ScalingFactor.Value = ""
        Empty.DecimalPlaces.Value = ""
        Empty.TargetCurrency.Value = QDbValue.Empty
        Empty.ConversionTypeCurrency.Value = QDbValue.Empty
        Empty.ConstantSelection.Value = False
        Empty.FormulaCollision.Value = "3"
        Empty.Hidden.Value = ""
        Empty.Highlight.Value = False
        Empty.DrillState.Value = "L"
    End Sub
    Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function
    ''' <summary>
    ''' Sets the shared counter back to zero. FromTable raises this counter and psElementNumber
    ''' exposes it, so numbering of later selections starts over.
    ''' </summary>
    Public Shared Sub ResetElementNumber()
        sElementNumber = 0
    End Sub

    Protected Overrides Property psElementNumber() As Integer
        Get
            Return sElementNumber
        End Get
        Set(ByVal Value As Integer)
            sElementNumber = Value
        End Set
    End Property
    ''' <summary>
    ''' Shadowed only to attach the IQDStructureMember implementation; both accessors pass straight
    ''' through to the base Uid.
    ''' </summary>
    Public Shadows Property Uid() As String Implements IQDStructureMember.Uid
        Get
            Return MyBase.Uid
        End Get
        Set(ByVal Value As String)
            MyBase.Uid = Value
        End Set
    End Property

    ''' <summary>
    ''' Prefers the parent that the structure-member helper reports and falls back to the base
    ''' class's parent only when the helper returns Nothing.
    ''' </summary>
    Overrides Function ParentComponent() As QDbElement
        Dim lParent As QDbElement

        lParent = mStructureMember.ParentComponent
        If lParent Is Nothing Then
            lParent = MyBase.ParentComponent()
        End If

        Return lParent

    End Function
#Region "IQDStructureMember"
    Property ParentStructure() As QDbStructure Implements IQDStructureMember.ParentStructure
        Get
            Return mStructureMember.ParentStructure
        End Get
        Set(ByVal Value As QDbStructure)
            mStructureMember.ParentStructure = Value
        End Set
    End Property

    Property ParentMember() As IQDStructureMember Implements IQDStructureMember.ParentMember
        Get
            Return mStructureMember.ParentMember
        End Get
        Set(ByVal Value As IQDStructureMember)
            mStructureMember.ParentMember = Value
        End Set
    End Property

    ReadOnly Property ChildMembers() As QDcElement Implements IQDStructureMember.ChildMembers
        Get
            Return mStructureMember.ChildMembers
        End Get
    End Property
#End Region

    ''' <summary>
    ''' Re-declared only to implement the interface member; the value comes unchanged from the base.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean Implements IQDStructureMember.IsKeyfigure
        Get
            Return MyBase.IsKeyfigure()
        End Get
    End Property
    Public ReadOnly Property ConstantSelection() As QDpBoolean
        Get
            Return Me.mConstantSelection
        End Get
    End Property

    ''' <summary>
    ''' Change permission is decided by the helper alone; the base rule is not consulted.
    ''' </summary>
    Public Overrides ReadOnly Property IsChangeGranted() As Boolean
        Get
            Return mStructureMember.IsChangeGranted

        End Get
    End Property

    ''' <summary>
    ''' Text shown when none is set. With more than one space selection line it is the first line's
    ''' text, e.g. lines "A" and "B" give "A, ..." when the capability is on and "A" otherwise. With
    ''' one line or none, the pool text "Selection &amp;1" is used, with &amp;1 replaced by the
    ''' element number.
    ''' </summary>
    Private ReadOnly Property TextDefault() As String
        Get
            Dim lTextDefault As String

            If IsSelectionSpace AndAlso SelectionLinesSpace.Count > 1 Then
                If QDgCapabilities.IsSelectionDefaultTextNew Then
                    lTextDefault = String.Format("{0}, ...", SelectionLinesSpace.Item(0).Text.Value)
                Else
                    lTextDefault = String.Format("{0}", SelectionLinesSpace.Item(0).Text.Value)
                End If
            Else
                lTextDefault = QDgGlobal.TextPool("ZWJ", "Selection &1", New String() {Me.GetElementNumber(False)})
            End If

            Return lTextDefault
        End Get
    End Property


#Region "FromTable things"
    ''' <summary>
    ''' Loads the directory row and also raises the shared counter so that it never falls below a
    ''' loaded number.
    ''' </summary>
    Friend Overrides Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)

        MyBase.FromTable(isEltDir, iElements)

        'has to be specific nameing (sElementNumber<sKeyfigureProxy) 
        sElementNumber = Math.Max(sElementNumber, mElementNumber)
        ' Kept for CheckMapNameChanged to compare against the current MapName.
        mMapNameLoaded = isEltDir.MAPNAME
        If QDgCapabilities.IsEmptyStrMemText() Then
            ' "E" marks a text that was saved deliberately empty, the counterpart of the value
            ' ToTable writes. Marking Text as not default keeps the empty value instead of
            ' replacing it with default text.
            If isEltDir.DEFAULTTEXT = "E" Then
                Me.Text.IsDefault = False
            End If
        End If

    End Sub




    ''' <summary>
    ''' Loads the property row in a fixed order: base fields first, then the helper's structure
    ''' fields, then the CONSTSEL flag into ConstantSelection.
    ''' </summary>
    Protected Overrides Sub FromTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, _
                                      ByVal iElements As QDcElement) Implements IQDStructureMember.FromTable

        MyBase.FromTable(isEltProp, iElements)

        mStructureMember.FromTable(isEltProp, iElements)

        Me.mConstantSelection.AbapValue = isEltProp.CONSTSEL

    End Sub



    Protected Overrides Sub FromTableChildMembersSort()

        mStructureMember.FromTableChildMembersSort()

    End Sub


    ''' <summary>
    ''' Undo restore of child-member rows is handled entirely by the helper.
    ''' </summary>
    Protected Overrides Sub FromUndoStrMemChildTable(ByVal isStrMemChild As Communication.RZX0.RSZ_X_ELTXREF, _
                                                     ByVal iElements As QDcElement)

        mStructureMember.FromUndoStrMemChildTable(isStrMemChild, iElements)

    End Sub


    ''' <summary>
    ''' Me is passed because the helper places this element's entry in the priority list it keeps.
    ''' </summary>
    Protected Overrides Sub FromUndoStrMemPrioTable(ByVal isStrMemPrio As Communication.RZX0.RSZ_X_ELTPRIO, _
                                                   ByVal iElements As QDcElement)

        mStructureMember.FromUndoStrMemPrioTable(isStrMemPrio, iElements, Me)

    End Sub


    ''' <summary>
    ''' The base repair finishes before the helper repairs its structure links.
    ''' </summary>
    Public Overrides Sub RepairFinish()

        MyBase.RepairFinish()

        mStructureMember.RepairFinish()

    End Sub


#End Region

#Region "ToTable things"


    ''' <summary>
    ''' Only attaches the interface implementation to the base UidGet.
    ''' </summary>
    Public Overrides Function UidGet(ByVal iToTableInfo As QDbCopyInfo) As String Implements IQDStructureMember.UidGet
        UidGet = MyBase.UidGet(iToTableInfo)

    End Function

    ''' <summary>
    ''' Writes the directory row. Beyond the base fields it may add a default-text hint and the "E"
    ''' marker for a deliberately empty text.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, _
                                ByVal iToTableInfo As QDbCopyInfo) As Boolean

        Dim lOK As Boolean
        Dim lSelectionLines As QDcSelectionLine
        Dim lValue As IQDNamedObject

        lOK = MyBase.ToTable(isEltDir, iToTableInfo)
        lSelectionLines = Me.SelectionLinesSpace
        ' Only when Text still uses its own default and there are several space lines: the low
        ' value of the first range of the first line, with its value flag, is written as
        ' DEFAULTHINT. Nothing is written when that line has no ranges.
        If Me.Text.GetDefaultObject Is Me AndAlso lSelectionLines.Count > 1 Then
            If lSelectionLines.Item(0).Ranges.Count > 0 Then
                lValue = lSelectionLines.Item(0).Ranges.Item(0).Low
                isEltDir.DEFAULTHINT = QDgGlobal.GetValue(lValue)
                isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDgGlobal.GetValueFlag(lValue))
            End If
        End If

        ' Only under the capability: an explicitly empty text is written as "E", while a default
        ' text leaves DEFAULTTEXT untouched.
        If QDgCapabilities.IsEmptyStrMemText() Then
            'empty string->"E"
            'default string->""
            If Text.IsDefault = False AndAlso Text.Value = "" Then
                isEltDir.DEFAULTTEXT = "E"
            End If
        End If

        ToTable = lOK

    End Function


    ''' <summary>
    ''' The helper writes only when the base succeeded. CONSTSEL is written either way, and the
    ''' result is False if either step failed.
    ''' </summary>
    Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, _
                                         ByVal iToTableInfo As QDbCopyInfo) As Boolean Implements IQDStructureMember.ToTable

        Dim lOK As Boolean

        lOK = MyBase.ToTable(isEltProp, iToTableInfo)

        If lOK Then
            lOK = mStructureMember.ToTable(isEltProp, iToTableInfo)
        End If

        isEltProp.CONSTSEL = Me.mConstantSelection.AbapValue
        ToTable = lOK

    End Function

    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                               ByVal iTarget As QDbElement, _
                                               ByRef cPosition As Integer, _
                                               ByVal itEltXRef As RSZ_X_ELTXREFTable, _
                                               ByVal iToTableInfo As QDbCopyInfo) As Boolean

        ' Cross-reference rows from this member to a cell are skipped and count as success, so the
        ' caller goes on.
        If TypeOf iTarget Is IQDCell Then
            'do nothing, do not write xref table entry from qstructuremember to cell
            Return True
        Else
            Return MyBase.ToTable(iSource, iTarget, cPosition, itEltXRef, iToTableInfo)
        End If

    End Function


    Protected Friend Overrides Function ToTable(ByVal iSource As QDbElement, _
                                                ByVal isEltXRef As RSZ_X_ELTXREF, _
                                                ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim lOK As Boolean

        lOK = MyBase.ToTable(iSource, isEltXRef, iToTableInfo)
        ' Plain And, not AndAlso, so the helper always writes even after a base failure; the
        ' result is True only when both are True.
        lOK = mStructureMember.ToTable(iSource, isEltXRef, iToTableInfo) And lOK

        Return lOK

    End Function

    ''' <summary>
    ''' Undo rows for child members come entirely from the helper; the base writes none.
    ''' </summary>
    Protected Overrides Function ToUndoStrMemTable(ByVal itStrMemChildMembers As RSZ_X_ELTXREFTable, _
                                                   ByVal iToTableInfo As QDbCopyInfo) As Boolean

        Return mStructureMember.ToUndoStrMemTable(itStrMemChildMembers, iToTableInfo)

    End Function

    Protected Overrides Function ToUndoStrMemPrioTable(ByVal itStrMemPrio As RSZ_X_ELTPRIOTable, _
                                                       ByVal iToTableInfo As QDbCopyInfo) As Boolean

        Return mStructureMember.ToUndoStrMemPrioTable(itStrMemPrio, iToTableInfo, Me)

    End Function


#End Region

    ''' <summary>
    ''' Common setup for every constructor and for Create with iWithInit. Setting ParentStructure
    ''' goes through the helper, so it clears the helper's parent structure.
    ''' </summary>
    Private Sub Init()
        pElementSubType = QDeElementType.StructureMember
        pIconId = QDgConstants.IconId.StructureMemberSelection
        DrillState.Value = "L"
        ParentStructure = Nothing
        pParseTextForVariables = True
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
    ''' Builds a selection from a view whose model object is an IQDValueType. One space selection
    ''' line is created on the object's display characteristic, holding one Include/Equal range.
    ''' Otherwise only a debug failure is logged, and the selection keeps just what Init set.
    ''' </summary>
    Public Sub New(ByVal iView As IQDView)
        MyBase.New()
        Init()

        Dim lCharacteristic As QDbCharacteristic
        Dim lElement As QDbElement
        Dim lName As IQDNamedObject
        Dim lSelectionLine As QDbSelectionLine
        Dim lRange As QDbRange

        lCharacteristic = Nothing
        lSelectionLine = Nothing
        lName = Nothing
        lElement = Nothing
        lRange = Nothing

        If iView.ModelObject IsNot Nothing Then
            If TypeOf iView.ModelObject Is IQDValueType Then
                lCharacteristic = DirectCast(iView.ModelObject, IQDValueType).DisplayCharacteristic(iView)

                Log.Debug.Assert(lCharacteristic IsNot Nothing, QDgGlobal.DisplayClassAndMethod() & " lCharacteristic is nothing")
                ' The assert only logs, so a Nothing characteristic still reaches
                ' CreateSelectionLine.
                lSelectionLine = Me.CreateSelectionLine(QDeFilterType.Space, lCharacteristic)

                lRange = New QDbRange(lSelectionLine.Ranges)
                lRange.Sign = QDeSign.Include
                lRange.Operator = QDeOpt.Equal
                If TypeOf iView.ModelObject Is IQDNamedObject Then
                    lName = DirectCast(iView.ModelObject, IQDNamedObject)
                    ' The range's low value is the model object itself, set only when that object
                    ' is an IQDNamedObject; otherwise Low is left as the new range has it.
                    lRange.Low = lName
                End If
                If TypeOf iView.ModelObject Is QDbElement Then
                    lElement = DirectCast(iView.ModelObject, QDbElement)
                    ' Registers the model object as used by this selection, so where-used tracking
                    ' includes it.
                    UsingAdd(lElement)
                End If
            Else
                Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " typeof iView.ModelObject is not IQDValueType")
            End If
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " iView.ModelObject is nothing")
        End If

    End Sub

    ''' <summary>
    ''' Returns the registered element with this uid, or a new one when none is registered. An
    ''' element of another type raises QDxElementException carrying its uid. With iWithInit, Init
    ''' runs on existing elements too, which resets their subtype, icon, drill state and parent
    ''' structure.
    ''' </summary>
    Friend Overloads Shared Function Create(ByVal iUid As String, _
                                    ByVal iWithInit As Boolean) As QDbStructureMemberSelection
        Dim lElement As QDbElement
        Dim lException As QDxElementException

        lElement = QDgGlobal.Elements(iUid)

        If lElement Is Nothing Then
            lElement = New QDbStructureMemberSelection(iUid)
        Else
            If Not (TypeOf lElement Is QDbStructureMemberSelection) Then

                lException = New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", _
                                                                   lElement.Text.Value, lElement.Uid, lElement.GetType.Name, _
                                                                    "QDbStructureMemberSelection"))
                lException.Uid = lElement.Uid
                Throw lException
            End If 'If not TypeOf
        End If

        If iWithInit Then
            CType(lElement, QDbStructureMemberSelection).Init()

        End If

        Return CType(lElement, QDbStructureMemberSelection)
    End Function


    Protected Overloads Overrides Function CopyListAdd(ByVal iCopyMode As QDeMode, _
                                                       ByVal cCopyList As QDcElement) As Boolean

        ' The base adds to the copy list only when the helper agrees. Otherwise the function ends
        ' without assigning a value, so it returns False.
        If mStructureMember.CopyListAdd(iCopyMode, cCopyList) Then Return MyBase.CopyListAdd(iCopyMode, cCopyList)

    End Function

    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)

        ' The base delete list is gathered only when the helper returns False, i.e. has not filled
        ' it itself.
        If Not mStructureMember.DeleteListGet(iDeleteInfo, cDeleteList) Then
            MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
        End If

    End Sub


    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement) Implements IQDStructureMember.DeleteIgnoreListGet
        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
        mStructureMember.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

    End Sub


    ''' <summary>
    ''' The helper's checks run only after the base preparation succeeded; either one can veto the
    ''' delete.
    ''' </summary>
    Protected Overrides Function DeletePrepare(ByVal iDeleteInfo As QDbDeleteInfo, _
                                      ByRef cDeleteList As QDcElement, _
                                      ByRef eWhereUsed As QDcWhereUsedInfo) As Boolean

        Dim lOK As Boolean

        lOK = MyBase.DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
        If lOK Then
            lOK = mStructureMember.DeletePrepare(iDeleteInfo, cDeleteList, eWhereUsed)
        End If


        DeletePrepare = lOK

    End Function

    Protected Overrides Sub DeleteInternalSingle(ByVal iDeleteInfo As QDbDeleteInfo)

        ' The helper detaches structure links before the base deletes the element itself.
        mStructureMember.DeleteInternalSingle(iDeleteInfo)

        MyBase.DeleteInternalSingle(iDeleteInfo)
    End Sub


    ''' <summary>
    ''' Both changed-child lookup and clearing are answered by the helper alone; the base versions
    ''' are not called.
    ''' </summary>
    Protected Overrides Function ChangedChildGet() As QDbElement
        Return mStructureMember.ChangedChildGet()
    End Function

    Protected Overrides Sub ChangedClear(ByVal iResetRepair As Boolean)
        mStructureMember.ChangedClear(iResetRepair)
    End Sub

    ''' <summary>
    ''' Where-used entries are kept both in the base and in the helper, so add and remove update
    ''' both.
    ''' </summary>
    Public Overrides Sub WhereUsedAdd(ByVal iElement As QDbElement)
        MyBase.WhereUsedAdd(iElement)
        mStructureMember.WhereUsedAdd(iElement)
    End Sub


    Public Overrides Sub WhereUsedRemove(ByVal iElement As QDbElement)
        MyBase.WhereUsedRemove(iElement)
        mStructureMember.WhereUsedRemove(iElement)
    End Sub

    Protected Overrides Sub UsingChanged(ByVal iElement As QDbElement)

        ' Changes of cells this element uses are not passed to the base handler.
        If Not TypeOf iElement Is IQDCell Then
            MyBase.UsingChanged(iElement)
        End If
    End Sub

    ''' <summary>
    ''' Keyfigure selections use the extended icon first, then the switched one, then the plain one.
    ''' Other selections use only switched or plain, and pIsExtended is not checked for them.
    ''' </summary>
    Public Overrides ReadOnly Property IconId() As Integer
        Get
            If Me.IsKeyfigure Then
                If pIsExtended Then
                    Return QDgConstants.IconId.StructureMemberKeyfigSelectionExtended
                Else
                    If Me.WithSwitch Then
                        Return QDgConstants.IconId.StructureMemberKeyfigSelectionSwitched
                    Else
                        Return QDgConstants.IconId.StructureMemberKeyfigSelection
                    End If
                End If
            Else
                If Me.WithSwitch Then
                    Return QDgConstants.IconId.StructureMemberSelectionSwitched
                Else
                    Return QDgConstants.IconId.StructureMemberSelection
                End If
            End If

        End Get
    End Property

    ''' <summary>
    ''' The helper decides first through a three-state value. Inherited runs the base and then sets
    ''' the view name; True displays and False suppresses without calling the base. Any other value
    ''' leaves the initial Dispose.
    ''' </summary>
    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lAreaType As QDeAreaType
        Dim lToDisplay As QDeThreeState

        lResult = QDeToDisplayResult.Dispose
        lAreaType = iDisplayContext.AreaType

        mStructureMember.ToDisplayHeader(cView, iDisplayContext, lToDisplay)
        If lToDisplay = QDeThreeState.Inherited Then
            lResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            ' The name comes from the keyfigure when there is exactly one space line, else from
            ' the single range of a single line, and is blank in every other case; e.g. two ranges
            ' give "".
            If Me.IsKeyfigure AndAlso Me.SelectionLinesSpace.Count = 1 Then
                cView.Name = Keyfigure.Name
            Else
                If Me.SelectionLinesSpace.Count = 1 AndAlso _
                   Me.SelectionLinesSpace.Item(0).Ranges.Count = 1 Then
                    cView.Name = Me.SelectionLinesSpace.Item(0).Ranges.Item(0).Name

                Else
                    cView.Name = ""
                End If

            End If
        ElseIf lToDisplay = QDeThreeState.True Then
            lResult = QDeToDisplayResult.Display
        ElseIf lToDisplay = QDeThreeState.False Then
            lResult = QDeToDisplayResult.Suppress
        End If


        Return lResult

    End Function

    ''' <summary>
    ''' Like ToDisplayHeader, but a helper answer of False is not mapped to Suppress and stays
    ''' Dispose.
    ''' </summary>
    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim lResult As QDeToDisplayResult
        Dim lAreaType As QDeAreaType

        Dim lToDisplay As QDeThreeState
        Dim lDefaultText As QDcSelectionLine = Nothing

        lResult = QDeToDisplayResult.Dispose
        lAreaType = iDisplayContext.AreaType


        mStructureMember.ToDisplayDetail(cView, iDisplayContext, lToDisplay)
        If lToDisplay = QDeThreeState.Inherited Then
            lResult = MyBase.ToDisplayDetail(cView, iDisplayContext)

        ElseIf lToDisplay = QDeThreeState.True Then
            lResult = QDeToDisplayResult.Display
        End If

        ' In the selection detail and property selector areas the view is expanded whatever result
        ' was chosen.
        If lAreaType = QDeAreaType.SelectionDetail OrElse _
           lAreaType = QDeAreaType.PropertySelector Then
            cView.Expanded = True

        End If


        Return lResult

    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)

        'structure member command
        mStructureMember.CommandAllowed(iCommand, iCommandContext, cResult)
        ' The helper always rates the command first. For QDbCommandChangeEditDisplay the base is
        ' skipped, so the helper's result stands.
        If Not TypeOf iCommand Is QDbCommandChangeEditDisplay Then
            MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
        End If
    End Sub


    ''' <summary>
    ''' Helper entries are left out in the selection detail area. In info-provider areas the
    ''' finished menu is replaced by Nil, so no menu appears there.
    ''' </summary>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)

        'has to be specific naming, order defines order in context menu
        If iCommandContext.AreaType <> QDeAreaType.SelectionDetail Then
            mStructureMember.ContextMenu(iCommandContext, cPopupMenu)
        End If
        MyBase.ContextMenu(iCommandContext, cPopupMenu)

        If QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) Then
            cPopupMenu = QDePopupMenu.Nil
        End If

    End Sub


    Public Overrides Function IsMultiSelectAllowed(ByVal iIQDDisplayable As QDInterfaces.IQDDisplayable, _
                                                   Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As Boolean
        ' Multi-selection is decided by the helper alone.
        Return mStructureMember.IsMultiSelectAllowed(iIQDDisplayable, iAreaType)
    End Function


    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim lResult As QDeRelativePositions


        lResult = mStructureMember.PasteAllowed(cPasteInfo)
        'MyBase.PasteAllowed must not be called to avoid wrong return values

        Return lResult

    End Function


    Public Overrides Function Paste(ByVal iPasteInfo As dramevel.bi.et.QueryDesigner.QDbPasteInfo, _
                                    ByVal iRelativePosition As QDeRelativePositions, _
                                    ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        ' Sheet and flat targets are pasted through the helper; every other target goes through
        ' the base.
        If iPasteInfo.TargetAreaIsSheet OrElse iPasteInfo.TargetAreaIsFlat Then
            Paste = mStructureMember.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        Else
            Paste = MyBase.Paste(iPasteInfo, iRelativePosition, eUndoBuffer)
        End If

    End Function


    Public Overrides Function Undo(ByVal cUndoBuffer As QDbUndoRedoBuffer, _
                                    ByRef cRedoBuffer As QDbUndoRedoBuffer) As Boolean

        Dim lOK As Boolean

        ' The helper undoes its structure changes first, and the base undo runs only if that
        ' succeeded.
        lOK = mStructureMember.Undo(cUndoBuffer, cRedoBuffer)
        If lOK Then
            lOK = MyBase.Undo(cUndoBuffer, cRedoBuffer)
        End If

        Return lOK

    End Function


    Public Overrides Sub DebugProtocol(ByVal cProtocol As QDInterfaces.IQDProtocolOutput)
        cProtocol.WriteLine(DirectCast(Me, QDbElement)._Debug)
    End Sub

    ''' <summary>
    ''' Gives the object a property inherits its value from. The keyfigure comes first. With
    ''' selection space it is the first space line, or no parent for Text when there are several
    ''' lines. Otherwise it is the helper's answer, then Empty. Name properties get no parent in any
    ''' case.
    ''' </summary>
    Public Overrides Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object
        Dim lParent As Object
        lParent = Keyfigure
        If lParent Is Nothing Then
            If IsSelectionSpace Then
                lParent = SelectionLinesSpace.Item(0)

                If iProperty Is Text AndAlso SelectionLinesSpace.Count > 1 Then
                    lParent = Nothing
                End If
            Else
                lParent = mStructureMember.PropertyParent(iProperty)
                If lParent Is Nothing Then
                    lParent = Empty
                End If
            End If
        End If

        If TypeOf iProperty Is QDpName Then
            Return Nothing
        Else
            Return lParent
        End If

    End Function


    Public Overrides Sub Clear() Implements IQDStructureMember.Clear

        ' The base state is cleared before the helper's.
        MyBase.Clear()
        mStructureMember.Clear()

    End Sub


    ''' <summary>
    ''' Access levels are granted, requested and released by the helper only.
    ''' </summary>
    Public Overrides Function AccessAchieved() As QDeAccess Implements IQDStructureMember.AccessAchieved

        Return mStructureMember.AccessAchieved

    End Function
    Public Overrides Function AccessAllowed() As QDeAccess Implements IQDStructureMember.AccessAllowed

        Return mStructureMember.AccessAllowed

    End Function


    Public Overrides Function RequestAccessLevel(ByVal iLevel As QDeAccess) As Boolean Implements IQDStructureMember.RequestAccessLevel

        Return mStructureMember.RequestAccessLevel(iLevel)

    End Function


    Public Overrides Function ReleaseAccessLevel(ByVal iLevel As QDeAccess) As Boolean Implements IQDStructureMember.ReleaseAccessLevel

        Return mStructureMember.ReleaseAccessLevel(iLevel)

    End Function


    Public Overridable Function IsChild(ByVal iParent As IQDStructureMember) As Boolean Implements IQDStructureMember.IsChild

        Return mStructureMember.IsChild(iParent)

    End Function


    ''' <summary>
    ''' Adds itself once and then lets the helper add the members below it; only this element is
    ''' guarded against duplicates here.
    ''' </summary>
    Public Sub ChildMembersDeep(ByVal cMembers As QDcElement) Implements IQDStructureMember.ChildMembersDeep

        If Not cMembers.Contains(Me) Then cMembers.Add(Me)
        mStructureMember.ChildMembersDeep(cMembers)

    End Sub


    Public Overrides Function GetSwitchDependencies() As QDcElement Implements IQDStructureMember.GetSwitchDependencies

        Return MyBase.GetSwitchDependencies()

    End Function

    ''' <summary>
    ''' Switch dependencies gathered by the base are extended with those the helper knows.
    ''' </summary>
    Protected Overrides Sub GetSwitchDependencies(ByVal cElements As QDcElement)

        MyBase.GetSwitchDependencies(cElements)

        mStructureMember.GetSwitchDependencies(cElements)

    End Sub


    Public Overrides Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, _
                            Optional ByRef eWhereUsedInfo As dramevel.bi.et.QueryDesigner.QDcWhereUsedInfo = Nothing) As Boolean

        Dim lResult As Boolean = False

        ' The priority entry is removed before the base removal; its result is ignored, and only
        ' the base result is returned.
        RemovePriorityEntry()
        lResult = MyBase.Remove(iRemoveInfo, eWhereUsedInfo)

        Return lResult
    End Function


    Public Function RemovePriorityEntry() As Boolean
        Dim lOK As Boolean = True

        'has to remove the prioentry separate because the priolist is stored
        '  in the structure
        If mStructureMember IsNot Nothing Then
            'has to remove the priolist entry, before setting the parent to nothing
            lOK = mStructureMember.RemovePriorityEntry(Me)

        End If

        Return lOK
    End Function
    Protected Overrides Function ExchangeElement(ByVal iElementTarget As QDbElement, ByVal iCopyInfo As QDbCopyInfo) As Boolean

        ' The priority entry is moved to the target before the base exchange; its result is
        ' ignored.
        ExchangePriorityEntry(iElementTarget)
        Return MyBase.ExchangeElement(iElementTarget, iCopyInfo)

    End Function


    Private Function ExchangePriorityEntry(ByVal iElementTarget As QDbElement) As Boolean
        Dim lOK As Boolean = True

        If mStructureMember IsNot Nothing Then
            lOK = mStructureMember.ExChangePriorityEntry(Me, iElementTarget)

        End If

        Return lOK

    End Function

    ''' <summary>
    ''' The highest of the base version, the helper's version, and 103 when the text is explicitly
    ''' empty, which matches the "E" marker. Example: base 100, helper 101 and an empty text give
    ''' 103.
    ''' </summary>
    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim MySaveVersion As Integer = MyBase.VersionToSave

            MySaveVersion = Math.Max(MySaveVersion, mStructureMember.VersionToSave(Me))
            'empty string->"E"
            'default string->""
            If Not Me.Text.IsDefault AndAlso Me.Text.Value = "" Then
                MySaveVersion = Math.Max(MySaveVersion, 103)
            End If

            Return MySaveVersion
        End Get
    End Property

    ''' <summary>
    ''' Returns True when the map name is unchanged since loading. Example: loaded "A" and current
    ''' "B" give False; a never-loaded element always gives True.
    ''' </summary>
    Public Function CheckMapNameChanged() As Boolean
        Dim lMapNameEqual As Boolean = True

        If Me.mMapNameLoaded <> "" Then
            lMapNameEqual = Me.MapName.Value = Me.mMapNameLoaded
        End If

        Return lMapNameEqual

    End Function


    Public Overrides ReadOnly Property IsSelectionSpace() As Boolean
        Get
            Dim lResult As Boolean = False

            lResult = MyBase.IsSelectionSpace()

            ' One space line on characteristic "1KYFNM" with no ranges is not treated as selection
            ' space, even if the base says it is.
            If lResult AndAlso Me.pSelectionLinesSpace.Count = 1 Then
                Dim lSelectionLineSpace As QDbSelectionLine = Me.pSelectionLinesSpace.Item(0)

                If lSelectionLineSpace.Characteristic.Name.Value = "1KYFNM" _
                    AndAlso lSelectionLineSpace.Ranges.Count <= 0 Then
                    lResult = False
                End If
            End If

            Return lResult
        End Get

    End Property

End Class
