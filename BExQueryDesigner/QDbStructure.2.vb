' Models a query structure, a group element whose members in [Using] are selections and formulas,
' and derives its keyfigure status, hierarchy flag, save version, display text and cell usage from
' those members. Load asks the server for an info provider's structures and builds elements from
' the returned messages. The FromTable overloads read a structure from communication table rows
' and the ToTable overloads write it back, and mMapNameLoaded links the loaded map name to
' CheckMapNameChanged. The delete, remove, command, context menu and paste overrides adjust the
' base element behaviour for structures. After members are pasted, UpdateUsingOrder reorders
' [Using] so each top-level member is followed by its children.
Option Explicit On 

Imports System.Collections.Generic


Friend Class QDbStructure
       Inherits QDbGroup
       Implements IQDPropertyProvider

       '________________________________________________
       '*** STATIC ***
       Public Shared Empty As New QDbStructure()

       ''' <summary>
       ''' Runs after the Empty field initializer, so Empty already exists when its name and text
       ''' are set here.
       ''' </summary>
       Shared Sub New()
           Empty.Name.Value = ""
           ' The text comes from the global text pool by key, with an English text passed
           ' alongside it.
           Empty.Text.Value = QDgGlobal.TextPool("076", "New structure")
       End Sub

       Public Overrides Function EmptyInstance() As QDbElement
           Return Empty
       End Function

       '________________________________________________
       '*** CONSTRUCTOR ***

       Private Sub Init()
           ' Shared setup for both constructors: type and subtype are both Structure, the element
           ' starts expanded in the Nil area, the last change equals the creation data, and zero
           ' suppression starts switched on.
           pElementType = QDeElementType.Structure
           pElementSubType = QDeElementType.Structure
           pRequiredTables = Communication.IRZX0.QueryTableName.RSZELTXREF
           Expanded(QDeAreaType.Nil) = True
           Created = QDsChangeData.Create
           LastChanged = Created
           mZeroSuppression.Value = True
       End Sub

       ''' <summary>
       ''' Both constructors let the base build the element first (with or without a given Uid) and
       ''' only then run Init, so Init can use base state such as the Expanded indexer.
       ''' </summary>
       Public Sub New()
           MyBase.New()
           Init()
       End Sub
       Public Sub New(ByVal iUid As String)
           MyBase.New(iUid)
           Init()
       End Sub

#Region "Properties and Methods ---------------------------------------------------"

       '________________________________________________
       '*** SPECIFIC PROPERTIES ***

       ''' <summary>
       ''' Specifies if any structure members are keyfigures
       ''' </summary>
       Public Overrides ReadOnly Property IsKeyfigure() As Boolean
           Get
               ' Recomputed on every read rather than trusted from the field: true as soon as one
               ' selection member reports IsKeyfigure. Members that are not QDbSelection, such as
               ' formulas, are ignored, and an empty structure gives False.
               mIsKeyfigure = False
               For Each vElement As QDbElement In [Using]
                   If TypeOf vElement Is QDbSelection Then
                       If DirectCast(vElement, QDbSelection).IsKeyfigure Then
                           mIsKeyfigure = True
                           Exit For
                       End If
                   End If
               Next
               Return mIsKeyfigure
           End Get
       End Property

       ''' <summary>
       ''' Specifies if structure can contain keyfigures
       ''' </summary>
       Public Overridable ReadOnly Property IsKeyfigureAllowed() As Boolean
           Get
               ' A structure with no members may take keyfigures, so vResult starts as True when
               ' [Using] is empty. Otherwise it is True only if at least one QDbSelection member
               ' allows them; members of other types are skipped.
               Dim vResult As Boolean
               Dim vSelection As QDbSelection

               vResult = [Using].Count = 0
               For Each vElement As QDbElement In [Using]
                   If TypeOf vElement Is QDbSelection Then
                       vSelection = DirectCast(vElement, QDbSelection)
                       If vSelection.IsKeyfigureAllowed Then
                           vResult = True
                           Exit For
                       End If
                   End If
               Next

               Return vResult
           End Get
       End Property

       '________________________________________________
       '*** PROPERTIES ***

       Private mZeroSuppression As New QDpBoolean(Me, "ZeroSuppression")
       Public ReadOnly Property ZeroSuppression() As QDpBoolean
           Get
               Return mZeroSuppression
           End Get
       End Property

       '________________________________________________
       '*** PROPERTIES UNCLASSIFIED ***

       ''' <summary>
       ''' Overrides default
       ''' </summary>
       Public Overrides Property AreaType() As QDeAreaType
           Get
               ' A structure placed in an area reports that area's type instead of its own; only a
               ' structure with no parent rows/columns area (see the ParentArea override) falls
               ' back to the base value.
               Dim vResult As QDeAreaType = MyBase.AreaType
               If Me.ParentArea() IsNot Nothing Then
                   vResult = Me.ParentArea.AreaType
               End If
               Return vResult
           End Get
           Set(ByVal Value As QDeAreaType)
               MyBase.AreaType = Value
           End Set
       End Property
       Public Overrides ReadOnly Property VersionMax() As Integer
           Get
               Return 103
           End Get
       End Property

       ''' <summary>
       ''' The saved version is the highest of the base version and the VersionToSave of every
       ''' IQDStructureMember member, so one member that needs a newer version raises the whole
       ''' structure. For example, a base of 100 and members at 101 and 103 give 103.
       ''' </summary>
       Public Overrides ReadOnly Property VersionToSave() As Integer
           Get
               Dim vResult As Integer = MyBase.VersionToSave
               Dim vElement As QDbElement
               For Each vElement In [Using]
                   If TypeOf vElement Is IQDStructureMember Then
                       vResult = Math.Max(vResult, vElement.VersionToSave)
                   End If
               Next
               Return vResult
           End Get
       End Property

       '________________________________________________
       '*** PROPERTIES CREATOR ***

       Private ReadOnly Property TextDefault() As String
           Get
               ' Default text depends on the members: a structure with any keyfigure selection is
               ' called "Keyfigures", any other one "Structure".
               If Me.IsKeyfigure Then
                   Return QDgGlobal.TextPool("236", "Keyfigures")
               Else
                   Return QDgGlobal.TextPool("157", "Structure")
               End If
           End Get
       End Property
       Public ReadOnly Property ZeroSuppressionDefault() As Boolean
           Get
               Return False
           End Get
       End Property

       '________________________________________________
       '*** CREATE, DESTROY ***
       '*** NEW, LOAD, SAVE, DELETE ***

       Friend Shared Function Create(ByVal iUid As String) As QDbStructure
           ' Looks the Uid up in the global element registry first, so an element that is already
           ' known is reused rather than duplicated.
           Dim vStructure As QDbElement
           vStructure = QDgGlobal.Elements(iUid)
           '*** 1. Create structure
           If vStructure Is Nothing Then
               ' The Uid is unknown, so a new structure is built with that Uid.
               vStructure = New QDbStructure(iUid)
           ElseIf Not TypeOf vStructure Is QDbStructure Then
               ' The Uid exists but belongs to another element type; the exception carries its
               ' text, Uid and actual type name, and gets the Uid set so callers can identify the
               ' element.
               Dim vException As New QDxElementException( _
                String.Format( _
                 "Element {0} ({1}) is of type {2}, requested type is {3}.", _
                 vStructure.Text.Value, vStructure.Uid, _
                 vStructure.GetType.Name, "QDStrucutre"))
               vException.Uid = vStructure.Uid
               Throw vException
           End If
           '*** 2. Leave function - Return variable
           Return DirectCast(vStructure, QDbStructure)
       End Function

       Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider, _
        ByVal iStructureType As QDeInfoObjectType) As QDcElement
           Dim vError As Global.SAP.Connector.RfcException
           Dim vIsFinal As Boolean
           Dim vElement As QDbElement
           Dim vLoadedElements As QDcElement
           Dim vResult As QDcElement
           Dim vEqUnit As String
           Dim vSplit As Integer
           Dim vMessages As Collections.Hashtable = Nothing

           ' Result collection returned even when the server call fails, in which case it stays
           ' empty.
           vResult = New QDcElement("QDbStructure::Load")
           '*** 1. Prepare function - Fill input parameter
           Select Case iStructureType
               Case QDeInfoObjectType.Nil
                   vEqUnit = " "
               Case QDeInfoObjectType.StructuresNonKeyfigure
                   vEqUnit = "0"
               Case QDeInfoObjectType.StructuresKeyfigure
                   vEqUnit = "1"
               Case QDeInfoObjectType.StructuresRecent
                   vEqUnit = "R"
               Case Else
                   vEqUnit = ""
           End Select
           QDgDebug.WriteTime(QDgGlobal.DisplayClassAndMethod & "- FunctionModule ComponentGet")
           vError = Nothing
           Try
               ' Asks the server for components of type Structure belonging to this info provider,
               ' filtered by vEqUnit; the returned rows arrive in vMessages and the status in
               ' vSplit.
               CommunicationFactory.RZX0.rszxComponentGet( _
                Nothing, Nothing, Nothing, _
                True, _
                QDgEnum.ToAbap(QDeElementType.Structure), _
                iInfoProvider.Name.Value, _
                Nothing, vEqUnit, _
                Nothing, vIsFinal, vMessages, vSplit, "")
           Catch vError
               ' On a communication failure the exception is kept in vError and vSplit is set to a
               ' fixed code, so that both reach GetServerError below instead of the exception
               ' leaving this method.
               vSplit = 20000 
           End Try
           '*** 2. Leave function - Return variable
           If QDbMessageManager.GetServerError(vSplit, vError, 1, "") Then
               QDgDebug.WriteTime()
               ' CreateElements may return elements of several types; only structures are kept,
               ' added to the result and shown collapsed in the InfoProvider area.
               vLoadedElements = CreateElements(vMessages, Nothing)
               For Each vElement In vLoadedElements
                   If TypeOf vElement Is QDbStructure Then
                       vResult.Add(vElement, False)
                       vElement.Expanded(QDeAreaType.InfoProvider) = False
                   End If
               Next
               ' The temporary collection is disposed once the structures have been copied into
               ' vResult.
               vLoadedElements.Dispose()
           End If
           Return vResult
       End Function
       ''' <summary>
       ''' Shortcut that loads an info provider's structures without a kind filter (the Nil kind,
       ''' which sends a blank filter).
       ''' </summary>
       Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
           Return Load(iInfoProvider, QDeInfoObjectType.Nil)
       End Function

#Region "Load - ToCommunicationtable, FromTable"

       Friend Overrides Sub FromTable(ByVal isEltDir As Communication.RZX0.RSZ_X_ELTDIR, ByVal iElements As QDcElement)
           MyBase.FromTable(isEltDir, iElements)
           ' Keeps the map name exactly as loaded so CheckMapNameChanged can compare the current
           ' name against it later.
           mMapNameLoaded = isEltDir.MAPNAME
       End Sub

       ''' <summary>
       ''' After the base has processed the cross-reference row, the referenced target is looked up
       ''' in the loaded elements.
       ''' </summary>
       Friend Overrides Sub FromTable(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
           Dim vElement As QDbElement
           MyBase.FromTable(isEltXRef, iElements)
           vElement = iElements(isEltXRef.TELTUID)
           ' The row shows that the target really belongs to this structure, so an
           ' "AddToStructure" entry pointing at this structure, left on a repaired element, is
           ' cleared.
           If [Using].Contains(vElement) Then
               If vElement.IsRepaired AndAlso vElement.ErrorBag("AddToStructure") Is Me Then
                   vElement.ErrorBag.Remove("AddToStructure")
               End If
           End If
       End Sub

       Protected Overrides Sub FromTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, _
         ByVal iElements As QDcElement)
           MyBase.FromTable(isEltProp, iElements)
           ' NOZERO is stored inverted: a NOZERO flag that converts to True means zero suppression
           ' is off, and False means it is on.
           mHierarchyActive = QDgEnum.ToBoolean(isEltProp.HRY_ACTIVE)
           mZeroSuppression.Value = Not QDgEnum.ToBoolean(isEltProp.NOZERO)
       End Sub

       Protected Overrides Function ToTable(ByVal isEltProp As Communication.RZX0.RSZ_X_ELTPROP, _
         ByVal iToTableInfo As QDbCopyInfo) As Boolean
           Dim vHierarchyActive As Boolean
           Dim vResult As Boolean

           ' The hierarchy is active when at least one structure member has child members; a flat
           ' structure writes it as inactive.
           For Each vElement As QDbElement In [Using]
               If TypeOf vElement Is IQDStructureMember Then
                   If (DirectCast(vElement, IQDStructureMember)).ChildMembers.Count > 0 Then
                       vHierarchyActive = True
                       Exit For
                   End If
               End If
           Next

           vResult = MyBase.ToTable(isEltProp, iToTableInfo)
           If vResult Then
               ' HRY_ACTIVE is written only when the base accepted the row, but NOZERO below is
               ' always written, inverted back from the zero suppression value.
               isEltProp.HRY_ACTIVE = QDgEnum.ToAbap(vHierarchyActive)
           End If
           isEltProp.NOZERO = QDgEnum.ToAbap(Not mZeroSuppression.Value)
           Return vResult
       End Function

       ''' <summary>
       ''' Writes the component's dimension flag: "1" for a structure that contains a keyfigure
       ''' selection, "0" for any other, and only if the base accepted the row.
       ''' </summary>
       Protected Overrides Function ToTable(ByVal isCompDir As Communication.RZX0.RSZ_X_COMPDIR, _
         ByVal iToTableInfo As QDbCopyInfo) As Boolean
           Dim vResult As Boolean

           vResult = MyBase.ToTable(isCompDir, iToTableInfo)
           If vResult Then
               '*** Set specific values of given parameter
               If Me.IsKeyfigure Then
                   isCompDir.COMPDIM = "1"
               Else
                   isCompDir.COMPDIM = "0"
               End If
           End If
           Return vResult
       End Function

       Protected Overrides Function ToTable(ByVal isEltDir As Communication.RZX0.RSZ_X_ELTDIR, _
        ByVal iToTableInfo As QDbCopyInfo) As Boolean
           Dim vResult As Boolean

           vResult = MyBase.ToTable(isEltDir, iToTableInfo)
           ' The map name is written whether or not the base accepted the row: a reusable
           ' structure uses its technical name, a local one its MapName property.
           If Reusable Then
               isEltDir.MAPNAME = Me.Name.Value
           Else
               isEltDir.MAPNAME = Me.MapName.Value
           End If
           ' Keyfigure structures also get a default hint of the InfoObject kind.
           If vResult AndAlso Me.IsKeyfigure Then
               'Set further values
               isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.InfoObject)
               isEltDir.DEFAULTHINT = "1KYFNM"
           End If
           Return vResult
       End Function

       Protected Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
         ByVal cDeleteList As QDcElement)
           Dim vElement As QDbElement
           ' In the two flat modes the structure and all of its direct members go into the delete
           ' list without a where-used check on the members; deep deletion goes through the base
           ' and is restricted by DeleteCheckFailed.
           If iDeleteInfo.DeleteType = QDeMode.Flat OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
               'DeleteType Deep is handled by DeleteCheckFailed
               cDeleteList.Add(Me, True)
               For Each vElement In [Using]
                   cDeleteList.Add(vElement, True)
               Next
           Else
               'otherwise double deletion would be allowed, since there is no where-used check for structure members
               'checked in DeleteCheckFailed
               MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
           End If
       End Sub

       Protected Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, _
         ByVal cIgnoreList As QDcElement)
           Dim vElement As QDbElement
           ' Sheets that use this structure are added to the ignore list, once each, so that being
           ' used in a sheet does not count as a where-used conflict when deleting.
           MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
           For Each vElement In WhereUsed
               If TypeOf vElement Is QDbSheet Then
                   If Not cIgnoreList.Contains(vElement) Then
                       cIgnoreList.Add(vElement, False)
                   End If
               End If
           Next
       End Sub

       ''' <summary>
       ''' Check if delete failed are present
       ''' </summary>
       ''' <returns>True if delete failed</returns>
       Protected Overrides Function DeleteCheckFailed(ByVal iElement As QDbElement, _
        ByVal iDeleteInfo As QDbDeleteInfo, _
        ByVal iDeleteList As QDcElement, _
        ByVal iIgnoreList As QDcElement, _
        ByRef cWhereUsed As QDcWhereUsedInfo) As Boolean
           Dim vResult As Boolean = True
           Dim vElement As QDbElement
           Dim vElements As QDcElement
           ' For a deep delete of a reusable structure, every structure member in the structure's
           ' deep using list is taken out of the delete list, so the members are kept; this path
           ' returns True without calling the base check. Other cases get the base result.
           If iDeleteInfo.DeleteType = QDeMode.Deep AndAlso Reusable Then
               vElements = UsingDeep()
               For Each vElement In vElements
                   If TypeOf vElement Is IQDStructureMember Then
                       If iDeleteList.Contains(vElement) Then
                           iDeleteList.Remove(vElement)
                       End If
                   End If
               Next
           Else
               vResult = MyBase.DeleteCheckFailed(iElement, iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
           End If
           Return vResult
       End Function

       Public Overrides Function Remove(ByVal iRemoveInfo As QDbDeleteInfo, _
        Optional ByRef eWhereUsed As QDcWhereUsedInfo = Nothing) As Boolean
           Dim vElement As QDbElement = Nothing
           Dim vStrucMemFormula As QDbStructureMemberFormula
           Dim vStructureMSelection As QDbStructureMemberSelection = Nothing
           vStrucMemFormula = Nothing
           'priority entry in hashtable is removed
           For Each vElement In [Using]
               If TypeOf vElement Is QDbStructureMemberSelection Then
                   vStructureMSelection = DirectCast(vElement, QDbStructureMemberSelection)
                   vStructureMSelection.RemovePriorityEntry()
               ElseIf TypeOf vElement Is QDbStructureMemberFormula Then
                   vStrucMemFormula = DirectCast(vElement, QDbStructureMemberFormula)
                   vStrucMemFormula.RemovePriorityEntry()
               End If
           Next
           Return MyBase.Remove(iRemoveInfo, eWhereUsed)
       End Function

#End Region

       '________________________________________________
       '*** VIEWS, GUI ***

       Default Public Overrides ReadOnly Property Description(ByVal iDescriptionType As QDeDescriptionType) As String
           Get
               ' Structure-specific names for the object and its save commands come from the text
               ' pool; every other description type is answered by the base.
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
               ' Reusable structures show the shared icon and local ones the local icon.
               If Me.Reusable Then
                   Return QDgConstants.IconId.StructureShared
               Else
                   Return QDgConstants.IconId.StructureLocal
               End If
           End Get
       End Property
       Public Overrides Function ToDisplayHeader(ByVal cView As IQDView, _
         ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
           ' The header is hidden only in the property selector when the view key extension is the
           ' text of the Sheet area type; everything else gets the base header.
           If iDisplayContext.AreaType = QDeAreaType.PropertySelector AndAlso _
            iDisplayContext.ViewKeyExtension = QDeAreaType.Sheet.ToString Then
               Return QDeToDisplayResult.Suppress
           Else
               Return MyBase.ToDisplayHeader(cView, iDisplayContext)
           End If
       End Function

       '________________________________________________
       '*** CONTEXT MENU ***
       Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, _
        ByVal iCommandContext As QDbCommandContext, _
        ByRef cResult As QDeCommandAllowed)

           ' Each case feeds its own condition into ToCommandAllowed, and the base then evaluates
           ' the same command, so these checks add to the base rules rather than replace them.
           ' Commands not listed here are decided by the base alone.
           Select Case iCommand.Name
               Case "Cut"
                   Dim vCutAllowed As Boolean = False
                   ' Cut needs a rows or columns area and more than read access to the current
                   ' query.
                   vCutAllowed = QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType) AndAlso _
                       iCommand.CurrentQuery.AccessAchieved > QDeAccess.Read
                   ToCommandAllowed(vCutAllowed, cResult)
               Case "Copy"
                   ToCommandAllowed(iCommandContext.AreaType = QDeAreaType.InfoProvider, cResult)
               Case "Paste", "PasteAsChild"
                   ToCommandAllowed(Me.AccessAchieved > QDeAccess.Read, cResult)
               Case "RemoveModelObject"
                   Dim vRemoveAllowed As Boolean = False
                   ' Removing is not allowed in the InfoProvider area and needs more than read
                   ' access to the query; the second call below also rules out the formula
                   ' operands area.
                   vRemoveAllowed = (Not QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType) AndAlso _
                       iCommand.CurrentQuery.AccessAchieved > QDeAccess.Read)
                   ToCommandAllowed(vRemoveAllowed, cResult)
                   If iCommand.Name = "RemoveModelObject" Then
                       ToCommandAllowed(Not iCommandContext.AreaType = QDeAreaType.FormulaOperands, cResult)
                   End If

               Case "Delete"
                   ToCommandAllowed(QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), cResult)
               Case "NewStructure"
                   ' When the query has no sheet, no condition is set here for NewStructure. With
                   ' a sheet, a new structure needs fewer than two structures on it, so a sheet
                   ' that already holds two refuses a third, and more than read access to the
                   ' query.
                   If iCommand.CurrentQuery.Sheet IsNot Nothing Then
                       Dim vNewAllowed As Boolean = False
                       vNewAllowed = iCommand.CurrentQuery.Sheet.StructureCount < 2 AndAlso iCommand.CurrentQuery.AccessAchieved > QDeAccess.Read
                       ToCommandAllowed(vNewAllowed, cResult)
                   End If
               Case "SaveElement"
                   'TR: 71104 - Save not allowed if selected element has cells
                   ToCommandAllowed(Me.Reusable AndAlso Me.IsChangeGranted AndAlso Not Me.WithCells, cResult)
               Case "SaveAsElement"
                   'TR: 71104 - Save-as not allowed if selected element has cells
                   ToCommandAllowed(Not Me.WithCells, cResult)
               Case "NewSelection", "NewFormula"
                   ToCommandAllowed(Me.AccessAchieved > QDeAccess.Read, cResult)
               Case "Dereference"
                   Dim vDereferenceAllowed As Boolean = False
                   ' Only a reusable structure can be dereferenced, and the query must allow more
                   ' than read access.
                   vDereferenceAllowed = Me.Reusable AndAlso iCommand.CurrentQuery.AccessAchieved > QDeAccess.Read
                   ToCommandAllowed(vDereferenceAllowed, cResult)
           End Select
           MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
       End Sub

       Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, _
        ByRef cPopupMenu As QDePopupMenu)
           ' In a rows or columns area the structure and rows/columns menu flags are added to the
           ' flags already set, and the base then adds its own.
           If QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType) Then
               cPopupMenu = cPopupMenu Or QDePopupMenu.Structure Or QDePopupMenu.RowsColsArea
           End If
           MyBase.ContextMenu(iCommandContext, cPopupMenu)
       End Sub

#Region "Paste----------------------------------------------------------------------"

       '________________________________________________
       '*** DRAG & DROP ***

       Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) _
        As QDeRelativePositions
           Dim vPasteAllowed As Boolean
           Dim vResult As QDeRelativePositions
           Dim vSheet As QDbArea
           Dim vCharacteristic As QDbCharacteristic
           Dim vQuery As QDbQuery

           ' Starts at Nil, which refuses the drop, and the cases below widen it. vSheet is the
           ' area of the drop target type.
           vResult = QDeRelativePositions.Nil
           vSheet = Me.ParentArea(cPasteInfo.TargetAreaType)
           vCharacteristic = Nothing
           vQuery = Nothing

           If cPasteInfo.SourceAvailable Then
               Select Case cPasteInfo.SourceAreaType
                   ' A value type from the info provider or a selection pane is accepted on the
                   ' item by default, but is limited when dropped on a selection detail whose
                   ' characteristic is cell-unique (only a single source view), and is refused
                   ' when dropped as a keyfigure into a query whose filter already holds a
                   ' keyfigure.
                   Case QDeAreaType.InfoProvider, QDeAreaType.SelectionInfoProvider, QDeAreaType.SelectionInfoProviderKeyfigure
                       If cPasteInfo.SourceIsValueType Then
                           Dim vKeyfigure As IQDValueType
                           vKeyfigure = DirectCast(cPasteInfo.Source, IQDValueType)
                           vCharacteristic = vKeyfigure.DisplayCharacteristic(cPasteInfo.SourceView)
                           vPasteAllowed = True
                           If cPasteInfo.TargetAreaType = QDeAreaType.SelectionDetail Then
                               If vCharacteristic.SelectionMode = QDeSelectionMode.CellUnique Then
                                   vPasteAllowed = cPasteInfo.SourceViews.Count = 1
                               End If
                           ElseIf cPasteInfo.SourceIsKeyfigure Then
                               vQuery = cPasteInfo.ApplicationData.Query
                               If vQuery IsNot Nothing Then
                                   vPasteAllowed = Not vQuery.Filter.IsKeyfigure
                               End If
                           End If
                       End If
                       ' A characteristic from a selection pane may go onto the structure; from
                       ' the info provider it may only be placed above or below, and only on a
                       ' sheet that accepts the characteristic.
                       If cPasteInfo.SourceIsCharacteristic Then
                           vCharacteristic = DirectCast(cPasteInfo.Source, QDbCharacteristic)
                           If cPasteInfo.SourceAreaIsSelectionInfoProvider Then
                               vPasteAllowed = True
                           Else
                               If cPasteInfo.TargetAreaIsSheet Then
                                   If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed( _
                                    vCharacteristic) Then
                                       vResult = QDeRelativePositions.AboveAndBelow
                                   End If
                               End If
                           End If
                       End If
                       If vPasteAllowed Then
                           ' Whatever was allowed above is confirmed against the sheet for this
                           ' particular structure, and then the result becomes a drop onto the
                           ' structure itself.
                           If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed( _
                            vCharacteristic, Me) Then
                               vResult = QDeRelativePositions.OnItem
                           End If
                       End If
                   Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                       ' Members moved within rows, columns or aggregation may only be dropped
                       ' onto the structure they already belong to; any other source is checked by
                       ' the target sheet.
                       If cPasteInfo.SourceIsStructureMember Then
                           If [Using].Contains(DirectCast(cPasteInfo.Source, QDbElement)) Then
                               vResult = QDeRelativePositions.OnItem
                           End If
                       ElseIf vSheet IsNot Nothing Then
                           vResult = vSheet.PasteAllowed(cPasteInfo)
                           ' restore originally the cPasteInfo.NewTargetView that was set by the 
                           ' vSheet.PasteAllowed(cPasteInfo) method
                           cPasteInfo.NewTargetView = Nothing
                           If vResult <> QDeRelativePositions.Nil Then
                               vResult = QDeRelativePositions.AboveAndBelow
                           End If

                       End If
               End Select
           End If
           Return vResult
       End Function

       Public Overloads Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo, _
        ByVal iRelativePosition As QDeRelativePositions, _
        ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
           ' The plain paste inserts at position 0.
           Return Paste(0, iPasteInfo, iRelativePosition, eUndoBuffer)
       End Function

       Public Overloads Function Paste(ByVal iPosition As Integer, _
        ByVal iPasteInfo As QDbPasteInfo, _
        ByVal iRelativePosition As QDeRelativePositions, _
        ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean
           Dim vSources As New QDcElement("QDbStructure::Paste")
           Dim vResult As Boolean
           Dim vSheet As QDbArea
           Dim vIsCut As Boolean
           Dim vElement As QDbElement = Nothing

           Dim vCopy As QDbElement
           Dim vSource As IQDDisplayable
           Dim vSourceView As QDbViewNode

           vSheet = Me.ParentArea(iPasteInfo.TargetAreaType)
           ' Each source view is handled on its own. vElement keeps the last source that was a
           ' QDbElement and is not reset for sources that are not.
           For Each vSourceView In iPasteInfo.SourceViews
               vSource = vSourceView.ModelObject
               If TypeOf vSource Is QDbElement Then
                   vElement = DirectCast(vSource, QDbElement)
               End If
               DrameVel.Bi.Et.Common.Appl.Log.Debug.Assert(vSource IsNot Nothing, _
                QDgGlobal.DisplayClassAndMethod & "- Missing ModelObject!", "")
               Select Case iPasteInfo.SourceAreaType
                   Case QDeAreaType.InfoProvider
                       ' A value type dropped from the info provider becomes a new selection
                       ' member built from its view; any other source is passed to the sheet's
                       ' area paste.
                       If TypeOf vSource Is IQDValueType Then
                           '*** for keyfigure as characteristic ***
                           vSources.Add(New QDbStructureMemberSelection(vSourceView), False)
                       Else
                           vResult = vSheet.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                       End If
                   Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
                       If iPasteInfo.SourceIsStructureMember Then
                           ' Only members of this structure are taken: a cut moves the member
                           ' itself, a copy makes a flat copy and asks it for a new element number
                           ' before it is added.
                           If [Using].Contains(vElement) Then
                               If iPasteInfo.IsCut Then
                                   vIsCut = True
                                   vSources.Add(vElement, False)
                               Else
                                   vCopy = vElement.Copy(QDeMode.Flat, Nothing)
                                   vCopy.GetElementNumber(True)
                                   vSources.Add(vCopy, False)
                               End If
                           End If
                       Else
                           vResult = vSheet.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
                       End If
               End Select

           Next

           ' Members are pasted only if there is something to paste and edit access is granted;
           ' the undo state is written first, then the entries are inserted, the member order is
           ' rebuilt and a using-only change is raised. vResult may already be True from an area
           ' paste.
           If vSources.Count > 0 Then
               If RequestAccessLevel(QDeAccess.Edit) Then
                   ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
                   vResult = PasteEntries(iPasteInfo, _
                    vSources, iPosition, iRelativePosition, vIsCut, iPasteInfo.TargetAreaType)
                   UpdateUsingOrder()
                   OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
               End If
           End If
           If vResult Then
               ' A successful paste sets the element's default indexed property with False as the
               ' index.
               Me(False) = True
           End If
           Return vResult
       End Function

#End Region

       ''' <summary>
       ''' Collects, for each top-level structure member, its child members deep into one list, then
       ''' removes and re-adds every collected element, so those elements end up in [Using] in the
       ''' collected order, after any elements that were not collected.
       ''' </summary>
       Public Sub UpdateUsingOrder()
           Dim vElement As QDbElement = Nothing
           Dim vElements As New QDcElement(QDgGlobal.DisplayClassAndMethod)
           Dim vStrucMemb As IQDStructureMember = Nothing
           For Each vElement In [Using]
               If TypeOf vElement Is IQDStructureMember Then
                   vStrucMemb = DirectCast(vElement, IQDStructureMember)
                   If vStrucMemb.ParentMember Is Nothing Then
                       vStrucMemb.ChildMembersDeep(vElements)
                   End If
               End If
           Next
           For Each vElement In vElements
               UsingRemove(vElement)
           Next
           For Each vElement In vElements
               UsingAdd(vElement)
           Next
       End Sub

       '________________________________________________
       '*** DIALOGS ***

       Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
           ' Text properties belong to this structure itself; every other property reports the
           ' shared Empty instance as its parent.
           If TypeOf iProperty Is QDpText Then
               PropertyParent = Me
           Else
               PropertyParent = QDbStructure.Empty
           End If
       End Function

       '________________________________________________
       '*** DEBUG  ***

       Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
           cProtocol.WriteLine(DirectCast(Me, QDbElement)._Debug)
       End Sub

       '________________________________________________
       '*** OTHERS ***
       Public Overloads Overrides Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
           ' Without an explicit type the parent is the nearest area that passes the rows/columns
           ' check; a given type is looked up directly.
           If iAreaType = QDeAreaType.Nil Then
               Return MyBase.ParentArea(AddressOf QDgGlobal.AreaChecks.AreaIsRowsCols)
           Else
               Return MyBase.ParentArea(iAreaType)
           End If
       End Function

#Region "Selection and Formula - handle members------------------------------------"

       '________________________________________________
       '*** COMPARE ***

       Public Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
           Dim vElement As QDbElement
           Dim vSelection As QDbSelection
           Dim vResult As Boolean

           ' True as soon as one selection member contains the characteristic; formulas and other
           ' members are not asked, and an empty structure gives False.
           For Each vElement In [Using]
               If TypeOf vElement Is QDbSelection Then
                   vSelection = DirectCast(vElement, QDbSelection)
                   vResult = vSelection.Contains(iCharacteristic)
                   If vResult Then
                       Exit For
                   End If
               End If
           Next

           Return vResult
       End Function

#End Region

#Region "Selection and Formula - Name------------------------------------------"

       Public Function CheckStrMemVeryHidden() As Boolean
           Dim vElement As QDbElement
           ' False only when the structure has members and every member's Hidden value is "X"; no
           ' members, or any member with another value, gives True.
           Dim vResult As Boolean = Me.Using.Count = 0
           For Each vElement In [Using]
               If vElement.Hidden.Value <> "X" Then
                   vResult = True
                   Exit For
               End If
           Next
           Return vResult
       End Function

       Public Function CheckStrMemHidden() As Boolean
           Dim vElement As QDbElement
           Dim vIndex As Integer
           Dim vValue As Integer
           ' The position in this list ranks the Hidden values; vIndex keeps the highest position
           ' found, and values not in the list give -1.
           Dim vListHidden As String() = {"X", _
                                          "Y", _
                                          ""}

           vIndex = -1
           For Each vElement In [Using]
               vValue = Array.IndexOf(vListHidden, vElement.Hidden.Value)
               If vValue > vIndex Then
                   vIndex = Array.IndexOf(vListHidden, vElement.Hidden.Value)
               End If
           Next
           ' True only when the highest rank is "Y": for example members "X" and "Y" give 1 and
           ' True, while members "X" and the third list entry give 2 and False. An empty structure
           ' gives -1 and False.
           Return vIndex = 1
       End Function

#End Region

#Region "Selection and Formula - Map------------------------------------------"

       Private mMapNameLoaded As String = ""

       Public Function CheckMapNameChanged() As Boolean
           ' Before anything is loaded the result is True; after a load it is True only while the
           ' current map name still equals the loaded one.
           Dim vCheckMapNameChanged As Boolean = True

           'check if name has been changed 
           If mMapNameLoaded <> "" Then
               vCheckMapNameChanged = MapName.Value = mMapNameLoaded
           End If
           CheckMapNameChanged = vCheckMapNameChanged
       End Function

#End Region

#Region "Selection and Formula - adding members----------------------------------"

       Public Overrides Sub UsingAdd(ByVal iElement As QDbElement)
           MyBase.UsingAdd(iElement)
       End Sub

       Public Overrides Sub UsingRemove(ByVal iElement As QDbElement)
           MyBase.UsingRemove(iElement)
       End Sub

#End Region

#Region "Selection and Formula - CheckUsingCells"

       Public Function CheckUsingCells() As Boolean
           ' The inverse of WithCells: True when no formula member uses cells.
           Return Me.WithCells = False
       End Function

       Public ReadOnly Property WithCells() As Boolean
           Get
               Dim vResult As Boolean
               Dim vMember As QDbElement
               Dim vFormulaMember As QDbStructureMemberFormula = Nothing

               vMember = Nothing
               vResult = False
               ' Only formula members are checked, and the first one with cells ends the loop with
               ' True; selections never count.
               For Each vMember In [Using]
                   If TypeOf vMember Is QDbStructureMemberFormula Then
                       vFormulaMember = DirectCast(vMember, QDbStructureMemberFormula)
                       If vResult = True OrElse vFormulaMember.WithCells = True Then 'one formulamember with cells is sufficient
                           vResult = True
                           Exit For
                       End If
                   End If
               Next
               Return vResult
           End Get
       End Property

       Protected Overrides ReadOnly Property ReusableAllowed() As Boolean
           Get
               ' Structures may always be made reusable.
               Return True
           End Get
       End Property

#End Region

#End Region

   End Class
