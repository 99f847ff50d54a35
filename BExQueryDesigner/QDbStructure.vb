' Models a query structure: a group whose Using collection holds selection and formula members. It
' carries zero suppression and hierarchy flags, and its keyfigure status is derived from those
' members on each read. Structures enter the model through Create, which reuses a registered
' element by uid, or through Load, which calls the server function module for an info provider and
' keeps only the structures among the returned elements. Row values flow in through the FromTable
' overloads and back out through the ToTable overloads, which derive flags such as COMPDIM and
' HRY_ACTIVE from the current members rather than from stored fields. Removal, delete lists,
' command enabling, paste checks and paste execution all walk the same Using collection, and paste
' finishes by reordering it with UpdateUsingOrder.
Option Strict On
Option Explicit On 

Imports dramevel.bi.et.common.appl

Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common


''' <summary>
''' Implements IQDPropertyProvider through PropertyParent, which routes text properties to the
''' instance and all others to the shared Empty instance.
''' </summary>
Friend Class QDbStructure
    Inherits QDbGroup
    Implements IQDPropertyProvider
    ''' <summary>
    ''' Set from HRY_ACTIVE when a property row is read; the property ToTable recomputes HRY_ACTIVE
    ''' from the members instead of writing this field back.
    ''' </summary>
    Private mHierarchyActive As Boolean
    ''' <summary>
    ''' Overwritten by every read of IsKeyfigure, so it only holds the result of the last read.
    ''' </summary>
    Private mIsKeyfigure As Boolean
    ''' <summary>
    ''' Shared template instance, built once by the shared constructor, returned by EmptyInstance
    ''' and used by PropertyParent as the parent of non-text properties.
    ''' </summary>
    Public Shared ReadOnly Empty As QDbStructure

#Region "Reusable Keyfigure Structure Initialization"
    ''' <summary>
    ''' Runs once before the class is first used and gives the shared Empty instance an empty name
    ''' and a text from the text pool.
    ''' </summary>
    Shared Sub New()
        Empty = New QDbStructure()
        Empty.Name.Value = ""
        Empty.Text.Value = QDgGlobal.TextPool("076", "New structure")
    End Sub
    Public Overrides Function EmptyInstance() As QDbElement
        Return Empty
    End Function
#End Region

    ''' <summary>
    ''' Shared setup for both instance constructors, run after the base constructor. It fixes
    ''' element type and subtype and the server table the element needs. It marks the element
    ''' expanded in the default area, stamps creation and last change with the same change data, and
    ''' switches zero suppression on for new structures.
    ''' </summary>
    Private Sub Init()
        pElementType = QDeElementType.Structure
        pElementSubType = QDeElementType.Structure
        pRequiredTables = IRZX0.QueryTableName.ZSTRUCT
        Expanded(QDeAreaType.Nil) = True
        Created = QDsChangeData.Create
        LastChanged = Created
        mZeroSuppression.Value = True
    End Sub
    ''' <summary>
    ''' VB runs field initializers right after the base constructor call and before the rest of the
    ''' constructor body, so this property already exists when Init sets it; it is bound to this
    ''' instance under the name ZeroSuppression.
    ''' </summary>
    Private mZeroSuppression As New QDpBoolean(Me, "ZeroSuppression")

    Public Sub New()
        MyBase.New()
        Init()
    End Sub

    ''' <summary>
    ''' Constructor with a given uid; Create uses it when no element with that uid is registered.
    ''' </summary>
    Public Sub New(ByVal iUid As String)
        MyBase.New(iUid)
        Init()
    End Sub


    ''' <summary>
    ''' A structure counts as a keyfigure structure when at least one member in Using is a selection
    ''' that reports itself as keyfigure. Formulas and other members are ignored, an empty Using
    ''' gives False, and the scan stops at the first match.
    ''' </summary>
    Public Overrides ReadOnly Property IsKeyfigure() As Boolean
        Get
            mIsKeyfigure = False
            For Each e As QDbElement In Me.Using
                If TypeOf e Is QDbSelection AndAlso CType(e, QDbSelection).IsKeyfigure Then
                    mIsKeyfigure = True
                    Exit For
                End If
            Next
            Return mIsKeyfigure
        End Get
    End Property

    ''' <summary>
    ''' True for an empty structure, so any first member is accepted; otherwise True only if some
    ''' selection member allows keyfigures. Example: a structure with just two formulas gives False;
    ''' one with a formula and a keyfigure-allowed selection gives True.
    ''' </summary>
    Public Overridable ReadOnly Property IsKeyfigureAllowed() As Boolean
        Get
            Dim Result As Boolean = Me.Using.Count = 0
            For Each e As QDbElement In Me.Using
                If TypeOf e Is QDbSelection AndAlso CType(e, QDbSelection).IsKeyfigureAllowed Then
                    Result = True
                    Exit For
                End If
            Next
            Return Result
        End Get
    End Property

    Public ReadOnly Property ZeroSuppression() As QDpBoolean
        Get
            Return mZeroSuppression
        End Get
    End Property

    ''' <summary>
    ''' The getter takes the area type from the parent area found by ParentArea with Nil (the
    ''' rows/columns lookup) when there is one, falling back to the stored base value. The setter
    ''' always writes the base value, so a set value only shows while no such parent area exists.
    ''' </summary>
    Public Overrides Property AreaType() As QDeAreaType
        Get
            Dim _AreaType As QDeAreaType = MyBase.AreaType

            If Me.ParentArea IsNot Nothing Then
                _AreaType = Me.ParentArea.AreaType
            End If

            Return _AreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            MyBase.AreaType = Value
        End Set
    End Property

    ''' <summary>
    ''' Constant upper version bound reported for this element type.
    ''' </summary>
    Public Overrides ReadOnly Property VersionMax() As Integer
        Get
            Return 120
        End Get
    End Property

    ''' <summary>
    ''' Highest save version among the base value and all structure members, so one member needing a
    ''' newer format raises the structure's version too. Example: a base of 100 with members at 110
    ''' and 120 gives 120; elements in Using that are not structure members are not counted.
    ''' </summary>
    Public Overrides ReadOnly Property VersionToSave() As Integer
        Get
            Dim Result As Integer = MyBase.VersionToSave

            For Each e As QDbElement In Me.Using
                If TypeOf e Is IQDStructureMember Then
                    Result = Math.Max(Result, e.VersionToSave)
                End If
            Next

            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Default text chosen by the derived keyfigure status, so it can change as members are added
    ''' or removed.
    ''' </summary>
    Private ReadOnly Property TextDefault() As String
        Get
            Dim Result As String
            If Me.IsKeyfigure Then
                Result = QDgGlobal.TextPool("236", "Keyfigures")
            Else
                Result = QDgGlobal.TextPool("157", "Structure")
            End If
            Return Result
        End Get
    End Property

    ''' <summary>
    ''' Constant False; it does not read the current ZeroSuppression value.
    ''' </summary>
    Public ReadOnly Property ZeroSuppressionDefault() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Looks up the uid in the global element registry. It returns the existing structure, builds a
    ''' new one when nothing is registered, and throws QDxElementException carrying the uid when the
    ''' uid belongs to an element of another type.
    ''' </summary>
    Friend Shared Function Create(ByVal iUid As String) As QDbStructure
        Dim Result As QDbElement = CType(QDgGlobal.Elements(iUid), QDbElement)

        If Result Is Nothing Then
            Result = New QDbStructure(iUid)
        ElseIf Not TypeOf Result Is QDbStructure Then
            Dim e As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}.", Result.Text.Value, Result.Uid, Result.GetType().Name, "QDStrucutre"))
            e.Uid = Result.Uid
            Throw e
        End If

        Return CType(Result, QDbStructure)
    End Function
 
    ''' <summary>
    ''' Maps the requested structure type to the type code sent to the server: a blank for Nil, 0
    ''' for non-keyfigure, 1 for keyfigure, R for recent, and an empty string for any other value.
    ''' </summary>
    Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider, ByVal iStructureType As QDeInfoObjectType) As QDcElement
        Dim ee As SAP.Connector.RfcException = Nothing, lErrorCode As Integer
        Dim Result As New QDcElement("QDbStructure::Load")

        Dim isCnfgm As System.Collections.Hashtable = Nothing
        Dim isCnfgmType As String
        Select Case iStructureType
            Case QDeInfoObjectType.Nil
                isCnfgmType = " "
            Case QDeInfoObjectType.StructuresNonKeyfigure
                isCnfgmType = "0"
            Case QDeInfoObjectType.StructuresKeyfigure
                isCnfgmType = "1"
            Case QDeInfoObjectType.StructuresRecent
                isCnfgmType = "R"
            Case Else
                isCnfgmType = ""
        End Select

        QDgDebug.WriteTime(QDgGlobal.DisplayClassAndMethod + "- FunctionModule ComponentGet")

        ' An RFC exception is caught and stored, and the error code is set to the call-failure
        ' value, so success and failure are both judged by GetServerError below instead of the
        ' exception propagating.
        Try
            CommunicationFactory.RZX0.rszxComponentGet( _
                Nothing, _
                Nothing, _
                Nothing, _
                True, _
                QDgEnum.ToAbap(QDeElementType.Structure), _
                iInfoProvider.Name.Value, _
                Nothing, _
                isCnfgmType, _
                Nothing, _
                Nothing, _
                isCnfgm, _
                lErrorCode, _
                "")
        Catch e As SAP.Connector.RfcException
            ee = e
            lErrorCode = CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        ' Only when GetServerError accepts the outcome are the returned rows turned into elements.
        ' Of these, only structures are kept and collapsed in the info provider area, and the
        ' temporary collection is disposed afterwards. On failure the empty result collection is
        ' returned.
        If QDbMessageManager.GetServerError(lErrorCode, ee, 1, "") Then
            QDgDebug.WriteTime()
            Dim ResultRead As QDcElement = QDbElement.CreateElements(isCnfgm, Nothing)
            Dim e As QDbElement
            For Each e In ResultRead
                If TypeOf e Is QDbStructure Then
                    Result.Add(e, False)
                    e.Expanded(QDeAreaType.InfoProvider) = False
                End If
            Next
            ResultRead.Dispose()
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Loads structures of every type by passing Nil, which sends a blank type code.
    ''' </summary>
    Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
        Return Load(iInfoProvider, QDeInfoObjectType.Nil)
    End Function

    '##ModelId=3AE026F002EF
    Friend Overrides Sub FromTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iElements As QDcElement)
        ' After the base class reads the directory row, the map name as loaded is remembered so
        ' that CheckMapNameChanged can compare it with the current MapName later.
        MyBase.FromTable(isEltDir, iElements)
        mMapNameLoaded = isEltDir.MAPNAME
    End Sub

    '##ModelId=3AE026F003E3
    Friend Overrides Sub FromTable(ByVal isEltXRef As RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        ' After the base class handles the cross reference, the referenced element is looked up by
        ' TELTUID. If it is now in Using, was repaired, and its AddToStructure error entry points
        ' to this structure, that entry is cleared, since the element is now a member here.
        MyBase.FromTable(isEltXRef, iElements)
        Dim _Element As QDbElement = CType(iElements(isEltXRef.TELTUID), QDbElement)
        If Me.Using.Contains(_Element) AndAlso _
           _Element.IsRepaired AndAlso _
           _Element.ErrorBag("AddToStructure") Is Me Then
            _Element.ErrorBag.Remove("AddToStructure")
        End If
    End Sub

    Protected Overrides Sub FromTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iElements As QDcElement)
        MyBase.FromTable(isEltProp, iElements)

        ' Both fields are read as ABAP flags; NOZERO is stored inverted relative to
        ' ZeroSuppression, so a set NOZERO flag turns suppression off.
        mHierarchyActive = QDgEnum.ToBoolean(isEltProp.HRY_ACTIVE)
        mZeroSuppression.Value = Not (QDgEnum.ToBoolean(isEltProp.NOZERO))
    End Sub

    Protected Overrides Function ToTable(ByVal isEltProp As RSZ_X_ELTPROP, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' HRY_ACTIVE is derived rather than taken from mHierarchyActive: it is set when any
        ' structure member has child members. It is only written when the base call succeeds,
        ' whereas NOZERO is written in every case as the inverse of ZeroSuppression.
        Dim ContainsStructureMembers As Boolean
        For Each e As QDbElement In Me.Using
            If TypeOf e Is IQDStructureMember Then
                If CType(e, IQDStructureMember).ChildMembers.Count > 0 Then
                    ContainsStructureMembers = True
                    Exit For
                End If
            End If
        Next

        Dim Result As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)
        If Result Then
            isEltProp.HRY_ACTIVE = QDgEnum.ToAbap(ContainsStructureMembers)
        End If
        isEltProp.NOZERO = QDgEnum.ToAbap(Not (mZeroSuppression.Value))

        Return Result
    End Function

    Protected Overrides Function ToTable(ByVal isCompDir As RSZ_X_COMPDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        ' COMPDIM is written as 1 for a keyfigure structure and 0 otherwise, the same characters
        ' Load sends for those two structure types; nothing is written when the base call fails.
        Dim Result As Boolean = MyBase.ToTable(isCompDir, iToTableInfo)
        If Result Then
            If Me.IsKeyfigure Then
                isCompDir.COMPDIM = "1"
            Else
                isCompDir.COMPDIM = "0"
            End If
        End If
        Return Result
    End Function

    Protected Overrides Function ToTable(ByVal isEltDir As RSZ_X_ELTDIR, ByVal iToTableInfo As QDbCopyInfo) As Boolean
        Dim Result As Boolean = MyBase.ToTable(isEltDir, iToTableInfo)

        ' The map name is written only for reusable structures, and not while this structure
        ' itself is being copied.
        If Not iToTableInfo.IsCopying(Me) AndAlso Me.Reusable Then
            isEltDir.MAPNAME = Me.Name.Value
        End If

        ' Keyfigure structures get a fixed default hint: InfoObject as the hint flag and the
        ' literal below, written only when the base call succeeded.
        If Result AndAlso Me.IsKeyfigure Then
            ' set default hint
            isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.InfoObject)
            isEltDir.DEFAULTHINT = "1KYFNM"
        End If

        Return Result
    End Function

    Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
        ' Flat deletes, with or without root, list this structure and each direct member; every
        ' other mode is left to the base class.
        If iDeleteInfo.DeleteType = QDeMode.Flat OrElse _
           iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
            cDeleteList.Add(Me, True)
            For Each _Element As QDbElement In Me.Using
                cDeleteList.Add(_Element, True)
            Next
        Else
            MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
        End If
    End Sub

    Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
        ' After the base entries, each sheet that uses this structure is added once to the ignore
        ' list.
        MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)

        For Each e As QDbElement In Me.WhereUsed
            If TypeOf e Is QDbSheet AndAlso Not cIgnoreList.Contains(e) Then
                cIgnoreList.Add(e, False)
            End If
        Next
    End Sub

    Protected Overrides Function DeleteCheckFailed(ByVal iElement As QDbElement, _
                                                   ByVal iDeleteInfo As QDbDeleteInfo, _
                                                   ByVal iDeleteList As QDcElement, _
                                                   ByVal iIgnoreList As QDcElement, _
                                                   ByRef cWhereUsed As QDcWhereUsedInfo) As Boolean

        Dim Result As Boolean = False

        ' For a deep delete of a reusable structure the check does not fail; instead every
        ' structure member found anywhere below it is taken out of the delete list. All other
        ' cases use the base check.
        If iDeleteInfo.DeleteType = QDeMode.Deep AndAlso Me.Reusable Then
            Dim UsedElements As QDcElement = Me.UsingDeep()
            For Each _Member As QDbElement In UsedElements
                If TypeOf _Member Is IQDStructureMember AndAlso iDeleteList.Contains(_Member) Then
                    ' Database table of persistence service reflects tree structure,
                    '  therefore may not deep delete structure members
                    iDeleteList.Remove(_Member)
                End If
            Next
        Else
            Result = MyBase.DeleteCheckFailed(iElement, iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
        End If

        Return Result
    End Function

    ''' <summary>
    '''   Removes the element and all elements in his using from area, if remove is not allowed,
    '''   but cells are not the problem
    ''' </summary>
    Public Overrides Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, Optional ByRef eWhereUsed As QDcWhereUsedInfo = Nothing) As Boolean
        ' remove the priority entries for the polynoms in this structure
        Dim _Element As QDbElement = Nothing
        ' Runs before any of the permission checks below.
        For Each _Element In Me.Using
            If TypeOf _Element Is QDbStructureMemberSelection Then
                Dim SMS As QDbStructureMemberSelection = CType(_Element, QDbStructureMemberSelection)
                SMS.RemovePriorityEntry()
            ElseIf TypeOf _Element Is QDbStructureMemberFormula Then
                Dim SMF As QDbStructureMemberFormula = CType(_Element, QDbStructureMemberFormula)
                SMF.RemovePriorityEntry()
            End If
        Next

        'find the sheet to remove the external cells
        Dim _Sheet As QDbSheet = Nothing
        Dim cResultOK As Boolean = True
        Dim cMessageBag As New QDcElement("")
        ' When the parent is a sheet, every external cell of that sheet must allow deletion first;
        ' the first refusal stops the scan, and the structure is then not removed.
        If TypeOf Me.Parent Is QDbSheet Then
            _Sheet = CType(Me.Parent, QDbSheet)
            For Each _Element In _Sheet.CellsExternal.Using
                cResultOK = cResultOK AndAlso _Element.DeleteAllowed(iRemoveInfo, cMessageBag, eWhereUsed)
                If Not cResultOK Then
                    Exit For
                End If
            Next
        End If
        If cResultOK Then
            'remove the structures
            cResultOK = MyBase.Remove(iRemoveInfo, eWhereUsed)
        End If
        ' Cells are removed one at a time from index 0, and the loop relies on each successful
        ' Remove shrinking CellsExternal.Using. It ends when the collection is empty or a removal
        ' fails, and that failure becomes the result.
        If cResultOK AndAlso _Sheet IsNot Nothing Then
            'after removing the structure, remove the dependent cells
            While _Sheet.CellsExternal.Using.Count > 0
                _Element = _Sheet.CellsExternal.Using.Item(0)
                cResultOK = cResultOK AndAlso _Element.Remove(iRemoveInfo, eWhereUsed)
                If Not cResultOK Then
                    Exit While
                End If
            End While
        End If
        Return cResultOK
    End Function

    Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
        Get

            ' Structure-specific texts for the object name and the save commands; every other
            ' description type comes from the base class.
            Select Case iDescriptionType
                Case QDeDescriptionType.ObjectName
                    Return QDgGlobal.TextPool("157", "Structure")
                Case QDeDescriptionType.SaveCommandText
                    Return QDgGlobal.TextPool("119", "Save structure")
                Case QDeDescriptionType.SaveAsCommandText
                    Return QDgGlobal.TextPool("116", "Save structure as...")
                Case Else
                    Return MyBase.Description(iDescriptionType)
            End Select

        End Get
    End Property

    Public Overrides ReadOnly Property IconId() As Integer
        Get
            ' Shared icon for reusable structures, local icon otherwise.
            If Reusable Then
                Return QDgConstants.IconId.StructureShared
            End If
            Return QDgConstants.IconId.StructureLocal
        End Get
    End Property

    Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        ' Do not display structure name for FormulaOperand of Sheets (as long as a dialog is used for a formula editor)
        If iDisplayContext.AreaType = QDeAreaType.PropertySelector AndAlso _
           iDisplayContext.ViewKeyExtension = QDeAreaType.Sheet.ToString Then
            Return QDeToDisplayResult.Suppress
        Else
            ' When filter sort info is enabled, in the filter state area the header is shown
            ' without details if the area's sorted display resolves to true, and suppressed
            ' otherwise. When that area is missing, the base result stands.
            Dim Result As QDeToDisplayResult = MyBase.ToDisplayHeader(cView, iDisplayContext)
            If QDgCapabilities.IsFilterWithSortInfo AndAlso iDisplayContext.AreaType = QDeAreaType.FilterState Then
                Dim AreaFilterState As QDbAreaFilterState = CType(Me.ParentArea(QDeAreaType.FilterState), QDbAreaFilterState)
                If Not AreaFilterState Is Nothing Then
                    If AreaFilterState.SortedDisplay.ValueResolved Then
                        Result = QDeToDisplayResult.NoDetails
                    Else
                        Result = QDeToDisplayResult.Suppress
                    End If
                End If
            End If
            Return Result
        End If
    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
                                        ByVal iCommandContext As QDbCommandContext, _
                                        ByRef cResult As QDeCommandAllowed)
        ' Each case computes this structure's permission and hands it to ToCommandAllowed; the
        ' base class is called afterwards for every command, including ones not listed here.
        Dim Result As Boolean = False

        Select Case iCommand.Name
            Case "Cut"
                ' Cut is allowed in rows/columns areas, and in the filter state area when filter
                ' sort info is enabled; in both it also needs query access above display-only.
                Result = QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType)
                If Not Result AndAlso QDgCapabilities.IsFilterWithSortInfo Then
                    Result = iCommandContext.AreaType = QDeAreaType.FilterState
                End If
                Result = Result AndAlso iCommand.CurrentQuery.AccessAchieved > QDeAccess.ForDisplay
                ToCommandAllowed(Result, cResult)
            Case "Copy"
                Result = QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType)
                ToCommandAllowed(Result, cResult)
            Case "Paste", "PasteAsChild"
                ToCommandAllowed(True, cResult)
            Case "RemoveModelObject"
                ' Disable RemoveModelObject for deprecated object in Details
                Result = Not QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) AndAlso iCommand.CurrentQuery.AccessAchieved > QDeAccess.ForDisplay
                ToCommandAllowed(Result, cResult)
                ' RemoveModelObject is passed through ToCommandAllowed a second time, with the
                ' formula operands area excluded.
                If iCommand.Name = "RemoveModelObject" Then
                    ToCommandAllowed(iCommandContext.AreaType <> QDeAreaType.FormulaOperands, cResult)
                End If
            Case "Delete"
                ToCommandAllowed(QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), cResult)
            Case "NewStructure"
                ' A new structure is allowed only while the sheet has fewer than two structures:
                ' one existing structure allows a second, two allow none. With no sheet, the
                ' result is left untouched here.
                If Not iCommand.CurrentQuery.Sheet Is Nothing Then
                    Result = iCommand.CurrentQuery.Sheet.StructureCount < 2 AndAlso _
                             iCommand.CurrentQuery.AccessAchieved > QDeAccess.ForDisplay
                    ToCommandAllowed(Result, cResult)
                End If
            Case "SaveElement"
                ' Saving needs a reusable structure, change permission and no cell references;
                ' Save As instead depends on CheckReusability.
                ToCommandAllowed(Me.Reusable AndAlso Me.IsChangeGranted AndAlso Not Me.WithCells, cResult)
            Case "SaveAsElement"
                ToCommandAllowed(Me.CheckReusability(), cResult)
            Case "NewSelection", "NewFormula"
                ToCommandAllowed((Me.AccessAchieved > QDeAccess.ForDisplay), cResult)
            Case "Dereference"
                Result = Me.Reusable AndAlso iCommand.CurrentQuery.AccessAchieved > QDeAccess.ForDisplay
                ToCommandAllowed(Result, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub


    '##ModelId=3AE026F00383
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' In rows/columns areas the structure and rows/columns menu flags are OR-ed into the
        ' existing flags before the base class adds its own.
        If QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType) Then
            cPopupMenu = cPopupMenu Or QDePopupMenu.Structure Or QDePopupMenu.RowsColsArea
        End If
        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

        Dim Allowed As Boolean
        Dim isInverse As Boolean
        Dim Result As QDeRelativePositions = QDeRelativePositions.Nil

        ' Decides where a dragged source may be dropped relative to this structure, with Nil
        ' meaning nowhere; the target area is resolved once for the area-level checks below.
        Dim TargetArea As QDbArea = Me.ParentArea(cPasteInfo.TargetAreaType)
        ' SectorChar initialisieren
        Dim SectorChar As QDbCharacteristic = Nothing
        Dim _Query As QDbQuery = Nothing

        If cPasteInfo.SourceAvailable Then
            Select Case cPasteInfo.SourceAreaType
                ' From info provider areas a value type is allowed by default. Into a selection
                ' detail target with a cell-unique characteristic it is allowed only as a single
                ' source view, and a keyfigure is allowed only when the query filter is not a
                ' keyfigure filter.
                Case QDeAreaType.InfoProvider, QDeAreaType.SelectionInfoProvider, QDeAreaType.SelectionInfoProviderKeyfigure
                    If cPasteInfo.SourceIsValueType Then
                        Dim _Source As IQDValueType = CType(cPasteInfo.Source, IQDValueType)
                        SectorChar = _Source.DisplayCharacteristic(cPasteInfo.SourceView)
                        Allowed = True
                        If cPasteInfo.TargetAreaType = QDeAreaType.SelectionDetail Then
                            If SectorChar.SelectionMode = QDeSelectionMode.CellUnique Then
                                Allowed = cPasteInfo.SourceViews.Count = 1
                            End If
                        ElseIf cPasteInfo.SourceIsKeyfigure Then
                            _Query = cPasteInfo.ApplicationData.Query
                            If Not _Query Is Nothing Then
                                Allowed = Not _Query.Filter.IsKeyfigure
                            End If
                        End If
                    End If

                    ' Characteristic
                    If cPasteInfo.SourceIsCharacteristic Then
                        ' A characteristic from a selection info provider is allowed; otherwise,
                        ' dropped on a sheet that accepts it, it yields AboveAndBelow.
                        SectorChar = CType(cPasteInfo.Source, QDbCharacteristic)
                        If cPasteInfo.SourceAreaIsSelectionInfoProvider Then
                            Allowed = True
                        ElseIf cPasteInfo.TargetAreaIsSheet AndAlso _
                            cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(SectorChar) Then
                            Result = QDeRelativePositions.AboveAndBelow
                        End If
                    End If

                    ' In welche Statistikkachse kann die Struktur gezogen werden? 
                    If Allowed Then
                        ' OnItem is given only when the sheet accepts the display characteristic
                        ' together with this structure, and it replaces any AboveAndBelow set just
                        ' above.
                        If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(SectorChar, Me) Then
                            Result = QDeRelativePositions.OnItem
                        End If
                    End If

                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    ' Structure Member
                    If cPasteInfo.SourceIsStructureMember Then
                        ' A member of this same structure may be dropped on it only when access is
                        ' above display-only and the source is not an inverse formula; this gives
                        ' OnItem.
                        If Me.AccessAchieved <= QDeAccess.ForDisplay Then
                            ' Sheet is locked
                            Exit Select
                        End If

                        If TypeOf cPasteInfo.Source Is IQDFormulaInverse Then
                            isInverse = CType(cPasteInfo.Source, IQDFormulaInverse).IsInverse
                        End If

                        If Not isInverse AndAlso Me.Using.Contains(CType(cPasteInfo.Source, QDbElement)) Then
                            Result = QDeRelativePositions.OnItem
                        End If
                    Else
                        ' Kopieren der Struktur innerhalb der Struktur-Area an neue Position
                        '  oder in die Struktur-Area der MultiProvider-Query
                        If Not TargetArea Is Nothing Then
                            ' Other sources are delegated to the target area, and any non-Nil
                            ' answer is widened to AboveAndBelow.
                            Result = TargetArea.PasteAllowed(cPasteInfo)
                            cPasteInfo.NewTargetView = Nothing ' Cannot assume that this view is still present after paste. 
                            If Result <> QDeRelativePositions.Nil Then
                                ' Could delete the origin at cut & paste
                                Result = QDeRelativePositions.AboveAndBelow
                            End If
                        End If
                    End If
                Case QDeAreaType.FilterState
                    If Not TargetArea Is Nothing Then
                        Result = TargetArea.PasteAllowed(cPasteInfo)
                        cPasteInfo.NewTargetView = Nothing ' Cannot assume that this view is still present after paste. 
                        If Result <> QDeRelativePositions.Nil Then
                            ' Could delete the origin at cut & paste
                            Result = QDeRelativePositions.AboveAndBelow
                        End If
                    End If
            End Select
        End If

        Return Result
    End Function

    '##ModelId=3AE026F0032F
    Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
        ' Pastes at position 0 through the positional overload.
        Return Paste(0, iPasteInfo, iRelativePosition, eUndoBuffer)
    End Function

    '##ModelId=3AE026F0039D
    Public Overloads Function Paste(ByVal iPosition As Integer, ByVal iPasteInfo As QDbPasteInfo, ByVal iRelativePosition As QDeRelativePositions, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

        ' Collects the entries to insert from each source view. Value types from the info provider
        ' become new selection members. Members of this structure are moved on cut, or copied with
        ' a fresh element number otherwise. Every other source goes to the target area's
        ' DoAreaPaste instead.
        Dim _EntriesSource As New QDcElement("QDbStructure::Paste")
        Dim TargetArea As QDbArea = Me.ParentArea(iPasteInfo.TargetAreaType)

        Dim SourceElement As QDbElement = Nothing
        ' Paste each element of SourceViews to the specified position
        Dim Move As Boolean
        Dim Result As Boolean
        For Each TreeNode As QDbViewNode In iPasteInfo.SourceViews
            Dim Displayable As IQDDisplayable = TreeNode.ModelObject
            If TypeOf Displayable Is QDbElement Then
                SourceElement = CType(Displayable, QDbElement)
            End If
            Log.Debug.Assert(Not (Displayable Is Nothing), QDgGlobal.DisplayClassAndMethod + "- Missing ModelObject!", "")

            Select Case iPasteInfo.SourceAreaType
                Case QDeAreaType.InfoProvider
                    If TypeOf Displayable Is IQDValueType Then
                        ' Prepare Creation of StructureMember
                        _EntriesSource.Add(New QDbStructureMemberSelection(TreeNode), False)
                    Else
                        Result = TargetArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                    End If
                Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                    If iPasteInfo.SourceIsStructureMember Then
                        ' Make copies of SourceElements which are reusable child
                        If Not Me.Using.Contains(SourceElement) Then Continue For

                        ' Members of other structures were skipped above; a single cut member
                        ' marks the whole paste as a move.
                        If iPasteInfo.IsCut Then
                            Move = True
                            _EntriesSource.Add(SourceElement, False)
                        Else
                            Dim _Copy As QDbElement = SourceElement.Copy(QDeMode.Reusable, Nothing)
                            _Copy.GetElementNumber(True)
                            _EntriesSource.Add(_Copy, False)
                        End If

                        ' Kopieren der Struktur innerhalb der Struktur-Area an neue Position
                        '  oder in die Struktur-Area der MultiProvider-Query
                    Else
                        Result = TargetArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                    End If
                Case QDeAreaType.FilterState
                    ' Kopieren der Struktur innerhalb der Struktur-Area an neue Position
                    '  oder in die Struktur-Area der MultiProvider-Query
                    Result = TargetArea.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
            End Select
        Next

        ' Collected entries are inserted only if edit access is granted. The state goes to the
        ' undo buffer first, then PasteEntries inserts at the position, UpdateUsingOrder restores
        ' the tree order, and listeners are told that only Using changed.
        If _EntriesSource.Count > 0 AndAlso Me.RequestAccessLevel(QDeAccess.Edit) Then
            Me.ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
            Result = PasteEntries(iPasteInfo, _EntriesSource, iPosition, iRelativePosition, _
                                  Move, iPasteInfo.TargetAreaType)
            UpdateUsingOrder()
            Me.OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
        End If

        ' Set change indicator
        If Result Then
            ' Result holds the value of the last step that assigned it, and only a True value sets
            ' the change flag.
            Me.Changed(False) = True
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Reorders Using by tree: for each root member, meaning one with no parent member,
    ''' ChildMembersDeep adds its members to a list. Those elements are then removed from Using and
    ''' added back in list order. Elements in Using that are not collected this way are not moved.
    ''' </summary>
    Public Sub UpdateUsingOrder()
        Dim _structureMember As QDbElement = Nothing
        Dim _rootsOnly As New QDcElement(QDgGlobal.DisplayClassAndMethod())
        Dim memberFirst As IQDStructureMember = Nothing
        For Each _structureMember In Me.Using
            If TypeOf _structureMember Is IQDStructureMember Then
                memberFirst = CType(_structureMember, IQDStructureMember)
                If memberFirst.ParentMember Is Nothing Then
                    memberFirst.ChildMembersDeep(_rootsOnly)
                End If
            End If
        Next
        For Each _structureMember In _rootsOnly
            Me.UsingRemove(_structureMember)
        Next
        For Each _structureMember In _rootsOnly
            Me.UsingAdd(_structureMember)
        Next
    End Sub

#Region "Property Terminateds"
    ''' <summary>
    ''' Text properties report this structure as their parent; every other property reports the
    ''' shared Empty instance.
    ''' </summary>
    Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
        Dim Result As Object
        If TypeOf iProperty Is QDpText Then
            Result = Me
        Else
            Result = Empty
        End If
        Return Result
    End Function
#End Region

    Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
        ' Writes only the base class debug text.
        cProtocol.WriteLine(MyBase._Debug)
    End Sub

    Public Overrides Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
        ' With no area type given, the nearest parent accepted by the rows/columns area check is
        ' returned instead of the plain base lookup; the AreaType getter relies on this.
        If iAreaType = QDeAreaType.Nil Then
            Return MyBase.ParentArea(AddressOf QDgGlobal.AreaChecks.AreaIsRowsCols)
        End If
        Return MyBase.ParentArea(iAreaType)
    End Function

    Public Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
        ' True as soon as one selection member contains the characteristic; formulas are not
        ' consulted, and an empty structure gives False.
        Dim Result As Boolean
        For Each e As QDbElement In Me.Using
            If TypeOf e Is QDbSelection Then
                Result = CType(e, QDbSelection).Contains(iCharacteristic)
                If Result Then Exit For
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Check if all structure members have attr hidden = "X"
    ''' </summary>
    Public Function CheckStrMemVeryHidden() As Boolean
        ' Returns True for an empty structure or when any member's Hidden value differs from X; it
        ' returns False only when every member has X. Example: X, X gives False; X, Y gives True.
        Dim Result As Boolean = Me.Using.Count = 0
        For Each _structureMember As QDbElement In Me.Using
            If _structureMember.Hidden.Value <> "X" Then
                ' mix of hidden members
                Result = True
                Exit For
            End If
        Next
        Return Result
    End Function

    ''' <summary>
    ''' Check if all or some structure members have attr hidden "X"
    ''' Separates nohidden="" and nohidden="Y"
    ''' </summary>
    Public Function CheckStrMemHidden() As Boolean
        'Define the order to recognize (If nohidden="" and nohidden="Y" are mixed).
        Dim attr() As String = {"X", "Y", ""}
        ' Ends as the largest index in attr among the members' Hidden values, or -1 when no value
        ' is in attr. Only 1 returns True: X, Y gives 1 and True; Y plus an empty value gives 2
        ' and False; all X gives 0 and False.
        Dim higher As Integer = -1
        For Each _structureMember As QDbElement In Me.Using
            If Array.IndexOf(attr, _structureMember.Hidden.Value) > higher Then
                higher = Array.IndexOf(attr, _structureMember.Hidden.Value)
            End If
        Next
        If higher = 1 Then
            'One hidden structure member exists (nohidden="Y""). 
            Return True
        Else
            'Don't apply any special processing. 
            'Either All strucuture members are invisible, or no stucture member is invisible.
            Return False
        End If
    End Function

    ''' <summary>
    ''' Check if the map name was changd
    ''' </summary>
    Public Function CheckMapNameChanged() As Boolean
        ' True when no map name was loaded or the current MapName equals the loaded one; a
        ' different current name gives False.
        Dim Result As Boolean = True
        If mMapNameLoaded <> "" Then
            Result = (Me.MapName.Value = mMapNameLoaded)
        End If
        Return Result
    End Function

    Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
        MyBase.UsingAdd(iElement)
    End Sub

    Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
        MyBase.UsingRemove(iElement)
    End Sub

    ''' <summary>
    ''' Empty until FromTable reads a directory row; while empty, CheckMapNameChanged returns True.
    ''' </summary>
    Private mMapNameLoaded As String = ""

    Public Function CheckReusability() As Boolean
        ' Reusability needs no cell references and no switch as reported by WithSwitch(True); the
        ' Save As command is enabled by this result.
        If Me.WithCells OrElse Me.WithSwitch(True) Then Return False
        Return True
    End Function

    ''' <summary>
    ''' Determine if at least one structure member has Cell or Fx Entry
    ''' </summary>
    Public ReadOnly Property WithCells() As Boolean
        Get
            ' Only formula members are checked, and the scan stops at the first one reporting
            ' cells; a structure without formulas gives False.
            Dim TypedElement As QDbStructureMemberFormula = Nothing
            Dim Element As QDbElement = Nothing
            Dim result As Boolean = False
            For Each Element In Me.Using
                If TypeOf Element Is QDbStructureMemberFormula Then
                    TypedElement = CType(Element, QDbStructureMemberFormula)
                    result = result OrElse TypedElement.WithCells
                    If result Then
                        Exit For
                    End If
                End If
            Next
            Return result
        End Get
    End Property

    Protected Overloads Overrides ReadOnly Property ReusableAllowed() As Boolean
        Get
            ' Structures are always allowed to be reusable at the type level; CheckReusability
            ' checks the conditions of the instance.
            Return True
        End Get
    End Property

End Class
