' Models a query structure: a group whose Using list holds selections and other structure members,
' with its keyfigure status worked out again from those members on each read. The shared Create
' and Load methods reuse elements from the Elements registry, or build them from the element table
' that a remote component-get call returns. FromTable and ToTable move the hierarchy flag, zero
' suppression and keyfigure markers between the element and the exchange rows. Delete, command,
' context-menu and paste handlers change the base behaviour for particular modes and areas and
' pass every other case to the base class. PasteAllowed decides where a source may land, and Paste
' gathers new members into a shadow list so they are committed in one undo step.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.IRZX0
Imports dramevel.bi.et.Communication.RZX0
Imports dramevel.bi.et.QueryDesigner.QDgGlobal

Friend Class QDbStructure
	Inherits QDbGroup
	Implements IQDPropertyProvider

#Region "Initialization"

	''' <summary>
	''' Builds the shared Empty prototype once for the type, with a blank name and the default text.
	''' EmptyInstance returns it, and PropertyParent returns it for properties that are not text.
	''' </summary>
	Shared Sub New()
		Empty = New QDbStructure
		With Empty
			.Name.Value = ""
			.Text.Value = TextPool("076", "New structure")
		End With
	End Sub

	Public Overrides Function EmptyInstance() As QDbElement
		Return Empty
	End Function

	''' <summary>
	''' Both constructors call this, so the element type, subtype, required tables and the expanded
	''' flag for the Nil area are set whether or not a uid is passed.
	''' </summary>
	Private Sub Init()
		pElementType = QDeElementType.Structure
		pElementSubType = QDeElementType.Structure
		pRequiredTables = QueryTableName.RestrictionStruct
		Expanded(QDeAreaType.Nil) = True
	End Sub

	Public Sub New()
		Init()
	End Sub

	Public Sub New(ByVal iUid As String)
		' The base receives the uid first, and the structure-specific settings are then applied by
		' Init.
		MyBase.New(iUid)
		Init()
	End Sub

#End Region

	''' <summary>
	''' Filled from HRY_ACTIVE in FromTable. ToTable does not write this field back; it works the
	''' flag out again from the child members.
	''' </summary>
	Private mHierarchyActive As Boolean

#Region "Keyfigure"

	Public Overrides ReadOnly Property IsKeyfigure() As Boolean
		Get
			' The value is recomputed on every read and stored in mIsKeyfigure. It is True as soon
			' as one QDbSelection in Using is a keyfigure, and False for an empty structure or one
			' without selections.
			mIsKeyfigure = False
			For Each lElement As QDbElement In [Using]
				If TypeOf lElement Is QDbSelection Then
					If DirectCast(lElement, QDbSelection).IsKeyfigure() Then
						mIsKeyfigure = True
						Exit For
					End If
				End If
			Next
			Return mIsKeyfigure
		End Get
	End Property

	Public Overridable ReadOnly Property IsKeyfigureAllowed() As Boolean
		Get
			' An empty structure allows keyfigures, because Count 0 starts the result at True and
			' the loop never runs. Otherwise at least one selection must allow them, so a
			' structure that holds only non-selection members gives False.
			Dim lResult As Boolean = ([Using].Count = 0)
			For Each lElement As QDbElement In [Using]
				If TypeOf lElement Is QDbSelection Then
					If DirectCast(lElement, QDbSelection).IsKeyfigureAllowed() Then
						lResult = True
						Exit For
					End If
				End If
			Next
			Return lResult
		End Get
	End Property

#End Region

#Region "ZeroSuppression"

	''' <summary>
	''' Kept as the inverse of the NOZERO column: FromTable and ToTable both negate it.
	''' </summary>
	Private mZeroSuppression As New QDpBoolean(Me, "ZeroSuppression")
	Public ReadOnly Property ZeroSuppression() As QDpBoolean
		Get
			Return mZeroSuppression
		End Get
	End Property

	Private ReadOnly Property TextDefault() As String
		Get
			' Follows IsKeyfigure, so the default text changes when a keyfigure selection is added
			' or removed.
			If IsKeyfigure() Then
				Return TextPool("236", "Keyfigures")
			Else
				Return TextPool("157", "Structure")
			End If
		End Get
	End Property

	Public ReadOnly Property ZeroSuppressionDefault() As Boolean
		Get
			Return True
		End Get
	End Property

#End Region

	'Doesn't want to be private!
	Friend Shared Function Create(ByVal iUid As String) As QDbStructure
		' Looks the uid up in the shared Elements registry, so each uid maps to one object and a
		' new structure is built only when none exists. An element of another type under the same
		' uid raises QDxElementException, which carries that uid.
		Dim lElement As QDbElement = Elements(iUid)
		If lElement Is Nothing Then
			lElement = New QDbStructure(iUid)
		ElseIf Not TypeOf lElement Is QDbStructure Then
			Dim lException As New QDxElementException(String.Format("Element {0} ({1}) is of type {2}, requested type is {3}." _
																 , lElement.Text.Value, lElement.Uid _
																 , lElement.GetType().Name, "QDStrucutre"))
			lException.Uid = lElement.Uid
			Throw lException
		End If
		Return DirectCast(lElement, QDbStructure)
	End Function

	Friend Shared Function Load(ByVal iInfoProvider As QDbInfoProvider _
							  , ByVal iStructureType As QDeInfoObjectType) As QDcElement
		Dim lSubset As String
		Dim lResult As New QDcElement("QDbStructure::Load")
		Dim lElementList As Hashtable = Nothing
		' Each info-object type maps to a one-character subset code sent to the server; any type
		' not listed falls to Case Else.
		Select Case iStructureType
			Case QDeInfoObjectType.Nil
				lSubset = " "
			Case QDeInfoObjectType.StructuresNonKeyfigure
				lSubset = "0"
			Case QDeInfoObjectType.StructuresKeyfigure
				lSubset = "1"
			Case QDeInfoObjectType.StructuresRecent
				lSubset = "R"
			Case Else
				lSubset = ""
		End Select

		QDgDebug.WriteTime(QDgGlobal.DisplayClassAndMethod() & "- FunctionModule ComponentGet")
		' Declared outside the Try and reused as the Catch variable, so after the call it holds
		' either Nothing or the caught exception, and GetServerError receives it.
		Dim lException As Global.SAP.Connector.RfcException = Nothing
		Dim length As Integer
		Dim lHierarchyActive As Boolean
		Try
			CommunicationFactory.RZX0 _
									.rszxComponentGet(Nothing _
													, Nothing _
													, Nothing _
													, True _
													, QDgEnum.ToAbap(QDeElementType.Structure) _
													, iInfoProvider.Name.Value _
													, Nothing _
													, lSubset _
													, Nothing _
													, lHierarchyActive _
													, lElementList _
													, length)

		Catch lException
			' On an exception, length is set to 20000 in place of the server's value, and
			' GetServerError receives this value together with the exception.
			length = 20000
		End Try

		' Elements are built only when GetServerError returns True. Otherwise the caller still
		' gets an empty collection, not Nothing.
		If QDbMessageManager.GetServerError(length, lException, 1, "") Then
			QDgDebug.WriteTime()
			' CreateElements may return elements of several types. Only structures are kept, added
			' with False, and the temporary collection is disposed once the loop is done.
			Dim lElements As QDcElement = CreateElements(lElementList)
			For Each lElement As QDbElement In lElements
				If TypeOf lElement Is QDbStructure Then
					lResult.Add(lElement, False)
				End If
			Next
			lElements.Dispose()
		End If

		Return lResult

	End Function

	Public Shared Function Load(ByVal iInfoProvider As QDbInfoProvider) As QDcElement
		' Passing Nil sends the blank subset code.
		Dim lResult As QDcElement = Load(iInfoProvider, QDeInfoObjectType.Nil)
		Return lResult
	End Function

#Region "Communication"

	Protected Overloads Overrides Sub FromTable( _
			   ByVal isEltProp As RSZ_X_ELTPROP _
			 , ByVal iElements As QDcElement)
		' The base reads the common columns first. Only the hierarchy flag and the inverted NOZERO
		' value are read here.
		MyBase.FromTable(isEltProp, iElements)
		mHierarchyActive = QDgEnum.ToBoolean(isEltProp.HRY_ACTIVE)
		mZeroSuppression.Value = Not QDgEnum.ToBoolean(isEltProp.NOZERO)
	End Sub

	Protected Overloads Overrides Function ToTable( _
				 ByVal isEltProp As RSZ_X_ELTPROP _
			   , ByVal iToTableInfo As QDbToTableInfo) As Boolean
		' The HRY_ACTIVE value is derived: True when any IQDStructureMember in Using has at least
		' one child member. It is written only if the base accepted the row, while NOZERO is
		' written in every case.
		Dim lHasChildMember As Boolean
		For Each lElement As QDbElement In [Using]
			If TypeOf lElement Is IQDStructureMember Then
				If DirectCast(lElement, IQDStructureMember).ChildMembers.Count > 0 Then
					lHasChildMember = True
					Exit For
				End If
			End If
		Next
		Dim lResult As Boolean = MyBase.ToTable(isEltProp, iToTableInfo)
		If lResult Then
			isEltProp.HRY_ACTIVE = QDgEnum.ToAbap(lHasChildMember)
		End If
		isEltProp.NOZERO = QDgEnum.ToAbap(Not mZeroSuppression.Value)
		Return lResult
	End Function

	Protected Overloads Overrides Function ToTable( _
				 ByVal isCompDir As RSZ_X_COMPDIR _
			   , ByVal iToTableInfo As QDbToTableInfo) As Boolean

		Dim lResult As Boolean = MyBase.ToTable(isCompDir, iToTableInfo)
		If lResult Then
			' COMPDIM becomes "1" for a keyfigure structure and "0" otherwise, and only after the
			' base has accepted the row.
			If IsKeyfigure() Then
				isCompDir.COMPDIM = "1"
			Else
				isCompDir.COMPDIM = "0"
			End If
		End If
		Return lResult
	End Function

	Protected Overloads Overrides Function ToTable( _
						 ByVal isEltDir As RSZ_X_ELTDIR _
					   , ByVal iToTableInfo As QDbToTableInfo) As Boolean

		Dim lResult As Boolean = MyBase.ToTable(isEltDir, iToTableInfo)
		' Keyfigure structures get an info-object default hint with a fixed value. Other
		' structures keep whatever the base wrote.
		If lResult AndAlso IsKeyfigure() Then
			isEltDir.DEFAULTHINTFLAG = QDgEnum.ToAbap(QDeLowHighFlag.InfoObject)
			isEltDir.DEFAULTHINT = "1KYFNM"
		End If
		Return lResult
	End Function

#End Region

#Region "DeleteList"

	Protected Overloads Overrides Sub DeleteListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cDeleteList As QDcElement)
		' A flat delete adds the structure and its direct members, each marked True. Every other
		' mode is left to the base class.
		If iDeleteInfo.DeleteType = QDeMode.Flat OrElse iDeleteInfo.DeleteType = QDeMode.FlatWithRoot Then
			cDeleteList.Add(Me, True)
			For Each lElement As QDbElement In [Using]
				cDeleteList.Add(lElement, True)
			Next
		Else
			MyBase.DeleteListGet(iDeleteInfo, cDeleteList)
		End If
	End Sub

	Protected Overloads Overrides Sub DeleteIgnoreListGet(ByVal iDeleteInfo As QDbDeleteInfo, ByVal cIgnoreList As QDcElement)
		MyBase.DeleteIgnoreListGet(iDeleteInfo, cIgnoreList)
		' Sheets that use this structure go into the ignore list, each at most once because of the
		' Contains check.
		For Each lElement As QDbElement In WhereUsed
			If TypeOf lElement Is QDbSheet Then
				If Not cIgnoreList.Contains(lElement) Then
					cIgnoreList.Add(lElement, False)
				End If
			End If
		Next
	End Sub

	Protected Overloads Overrides Function DeleteCheckFailed(ByVal iElement As QDbElement _
														  , ByVal iDeleteInfo As QDbDeleteInfo _
														  , ByVal iDeleteList As QDcElement _
														  , ByVal iIgnoreList As QDcElement _
														  , ByRef cWhereUsed As QDcElement _
														  ) As Boolean
		Dim lResult As Boolean = True
		' For a deep delete of a reusable structure, its IQDStructureMember descendants are taken
		' out of the delete list, so they are not deleted with it. The result is True, and the
		' base check is skipped.
		If iDeleteInfo.DeleteType = QDeMode.Deep AndAlso Reusable Then
			Dim lList As QDcElement = UsingDeep()
			For Each lChild As QDbElement In lList
				If TypeOf lChild Is IQDStructureMember AndAlso iDeleteList.Contains(lChild) Then
					iDeleteList.Remove(lChild)
				End If
			Next

		Else
			lResult = MyBase.DeleteCheckFailed(iElement, iDeleteInfo, iDeleteList, iIgnoreList, cWhereUsed)
		End If

		Return lResult
	End Function

#End Region

#Region "Display"

	Default Public Overrides ReadOnly Property Description( _
				   ByVal iDescriptionType As QDeDescriptionType) As String
		Get
			' Only these three description types are overridden; every other type comes from the
			' base.
			Select Case iDescriptionType
				Case QDeDescriptionType.ObjectName
					Return TextPool("157", "Structure")
				Case QDeDescriptionType.SaveCommandText
					Return TextPool("119", "Save structure")
				Case QDeDescriptionType.SaveAsCommandText
					Return TextPool("116", "Save structure as...")
				Case Else
					Return MyBase.Description(iDescriptionType)
			End Select
		End Get
	End Property

	Public Overrides ReadOnly Property IconId() As Integer
		Get
			If Reusable Then
				Return QDgConstants.IconId.StructureShared
			Else
				Return QDgConstants.IconId.StructureLocal
			End If
		End Get
	End Property

	Public Overrides Function ToDisplayHeader(ByVal cView As IQDView _
											, ByVal iDisplayContext As QDbDisplayContext _
											) As QDeToDisplayResult
		Return MyBase.ToDisplayHeader(cView, iDisplayContext)
	End Function

#End Region

#Region "Command"

	Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase _
									  , ByVal iCommandContext As QDbCommandContext _
									  , ByRef cResult As QDeCommandAllowed)
		' Each case narrows cResult through ToCommandAllowed, and the base is called afterwards
		' for every command, listed or not. For example, NewStructure is allowed only when the
		' query has a sheet with fewer than two structures: one structure permits it, two do not.
		' SaveElement needs both Reusable and Changed.
		Select Case iCommand.Name
			Case "Cut"
				ToCommandAllowed(QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType), cResult)
			Case "Copy"
				ToCommandAllowed(iCommandContext.AreaType = QDeAreaType.InfoProvider, cResult)
			Case "Paste", "PasteAsChild"
				ToCommandAllowed(True, cResult)
			Case "RemoveModelObject"
				ToCommandAllowed(Not QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), cResult)
				' RemoveModelObject goes through a second check that applies the formula-operand
				' condition.
				If iCommand.Name = "RemoveModelObject" Then
					ToCommandAllowed(iCommandContext.AreaType <> QDeAreaType.FormulaOperands, cResult)
				End If
			Case "Delete"
				ToCommandAllowed(QDgGlobal.AreaChecks.AreaIsInfoProvider(iCommandContext.AreaType), cResult)
			Case "NewStructure"
				If Not iCommand.CurrentQuery.Sheet Is Nothing Then
					If iCommand.CurrentQuery.Sheet.StructureCount < 2 Then
						ToCommandAllowed(True, cResult)
					End If
				End If
			Case "SaveElement"
				ToCommandAllowed(Reusable AndAlso Changed, cResult)
			Case "SaveAsElement"
				ToCommandAllowed(True, cResult)
			Case "NewSelection", "NewFormula", "Dereference"
				ToCommandAllowed(True, cResult)
		End Select

		MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
	End Sub

	Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
		' Adds the structure and rows/columns menu flags before the base adds its own.
		If QDgGlobal.AreaChecks.AreaIsRowsCols(iCommandContext.AreaType) Then
			cPopupMenu = cPopupMenu Or QDePopupMenu.Structure Or QDePopupMenu.RowsColsArea
		End If
		MyBase.ContextMenu(iCommandContext, cPopupMenu)
	End Sub

	Public Overrides Function PasteAllowed(ByVal cPasteInfo As QDbPasteInfo) As QDeRelativePositions

		Dim lResult As QDeRelativePositions = QDeRelativePositions.Nil
		Dim lAreaxxx As QDbArea = ParentArea(cPasteInfo.TargetAreaType)
		Dim lChar As QDbCharacteristic = Nothing
		Dim lPasteAllowed As Boolean
		Dim lQuery As QDbQuery = Nothing

		If cPasteInfo.SourceAvailable Then
			Select Case cPasteInfo.SourceAreaType
				Case QDeAreaType.InfoProvider _
										, QDeAreaType.SelectionInfoProvider _
										, QDeAreaType.SelectionInfoProviderKeyfigure
					' In SelectionDetail, a CellUnique characteristic accepts exactly one source
					' view, so two dragged values give no position. In the other target areas, a
					' keyfigure source is refused when the query filter is already a keyfigure.
					If cPasteInfo.SourceIsValueType() Then
						Dim lSource As IQDValueType = CType(cPasteInfo.Source, IQDValueType)
						lChar = lSource.DisplayCharacteristic(cPasteInfo.SourceView)

						lPasteAllowed = True
						If cPasteInfo.TargetAreaType = QDeAreaType.SelectionDetail Then
							If lChar.SelectionMode = QDeSelectionMode.CellUnique Then
								lPasteAllowed = (cPasteInfo.SourceViews.Count = 1)
							End If
						Else 'AreaRows, AreaColumns, AreaAggregated
							If cPasteInfo.SourceIsKeyfigure() Then
								lQuery = cPasteInfo.ApplicationData.Query
								If Not lQuery Is Nothing Then
									lPasteAllowed = Not lQuery.Filter.IsKeyfigure
								End If
							End If
						End If
					End If

					' A characteristic from a selection provider area is accepted. Dropped onto a
					' sheet that allows it, it may land above or below.
					If cPasteInfo.SourceIsCharacteristic() Then
						lChar = CType(cPasteInfo.Source, QDbCharacteristic)
						If cPasteInfo.SourceAreaIsSelectionInfoProvider() Then
							lPasteAllowed = True
						ElseIf cPasteInfo.TargetAreaIsSheet() Then
							If cPasteInfo.ApplicationData.Query.Sheet.IsCharacteristicAllowed(lChar) Then
								lResult = QDeRelativePositions.AboveAndBelow
							End If
						End If
					End If

					' The last check asks the query's sheet whether the characteristic is allowed
					' in this structure; with no query it passes. OnItem then replaces an
					' AboveAndBelow result set earlier.
					If lPasteAllowed Then
						lQuery = cPasteInfo.ApplicationData.Query
						If lQuery Is Nothing OrElse lQuery.Sheet.IsCharacteristicAllowed(lChar, Me) Then
							lResult = QDeRelativePositions.OnItem
						End If
					End If


				Case QDeAreaType.Row _
									, QDeAreaType.Column _
									, QDeAreaType.Aggregated
					' A structure member from rows, columns or aggregated is accepted only if it
					' is already in this structure's Using list. Other sources are left to the
					' parent area; any answer from it other than Nil is turned into AboveAndBelow,
					' and NewTargetView is cleared.
					If cPasteInfo.SourceIsStructureMember() Then
						If [Using].Contains(cPasteInfo.Source) Then
							lResult = QDeRelativePositions.OnItem
						End If
					Else
						If Not lAreaxxx Is Nothing Then
							lResult = lAreaxxx.PasteAllowed(cPasteInfo)
							cPasteInfo.NewTargetView = Nothing
							If lResult <> QDeRelativePositions.Nil Then
								lResult = QDeRelativePositions.AboveAndBelow
							End If
						End If
					End If
			End Select
		End If

		Return lResult

	End Function

	Public Overrides Function Paste(ByVal iPasteInfo As QDbPasteInfo _
				 , ByVal iRelativePosition As QDeRelativePositions _
				 , ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

		' Inserts at position 0.
		Return Paste(0, iPasteInfo, iRelativePosition, eUndoBuffer)

	End Function

	Public Overloads Function Paste(ByVal iPosition As Integer _
									, ByVal iPasteInfo As QDbPasteInfo _
									, ByVal iRelativePosition As QDeRelativePositions _
									, ByRef eUndoBuffer As QDbUndoRedoBuffer) As Boolean

		' Collects new members so that PasteEntries inserts them together under a single undo
		' record.
		Dim lShadow As New QDcElement("QDbStructure::Paste")

		Dim lAreaxxx As QDbArea = ParentArea(iPasteInfo.TargetAreaType)
		Dim lSource As QDbElement = Nothing
		Dim lMove As Boolean
		Dim lResult As Boolean

		For Each lSourceView As QDbViewNode In iPasteInfo.SourceViews
			Dim lObject As IQDDisplayable = lSourceView.ModelObject
			If TypeOf lObject Is QDbElement Then lSource = DirectCast(lObject, QDbElement)
			Select Case iPasteInfo.SourceAreaType
				Case QDeAreaType.InfoProvider
					'Ordinary selection
					If TypeOf lObject Is IQDValueType Then
						' InfoProvider value types are wrapped in a new
						' QDbStructureMemberSelection. Any other object is passed to the parent
						' area's paste.
						lShadow.Add(New QDbStructureMemberSelection(lObject), False)
					Else
						lResult = lAreaxxx.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
					End If
				Case QDeAreaType.Row, QDeAreaType.Column, QDeAreaType.Aggregated
					If iPasteInfo.SourceIsStructureMember() Then
						If [Using].Contains(lSource) Then
							' A cut moves the member object itself, and a copy adds a flat copy.
							' Sources not in Using are ignored.
							If iPasteInfo.IsCut Then
								lMove = True
								lShadow.Add(lSource, False)
							Else
								lShadow.Add(lSource.Copy(QDeMode.Flat), False)
							End If
						End If
					Else
						lResult = lAreaxxx.DoAreaPaste(Me, iRelativePosition, iPasteInfo, eUndoBuffer)
					End If
			End Select
		Next

		If lShadow.Count > 0 Then
			' Edit access is requested only when something was collected. The undo state is stored
			' before PasteEntries changes Using, and the UsingOnly change event is raised
			' afterwards.
			If RequestAccessLevel(QDeAccess.Edit) Then
				ToUndo(eUndoBuffer, iPasteInfo.TargetContext)
				lResult = PasteEntries(iPasteInfo, lShadow, iPosition, iRelativePosition _
									 , lMove, iPasteInfo.TargetAreaType)
				OnElementChanged(QDaChangeDetailEventArgs.UsingOnly)
			End If
		End If

		' Changed is set when either the area paste or PasteEntries reports success.
		If lResult Then Changed = True

		Return lResult

	End Function

#End Region

#Region "IQDPropertyProvider"

	''' <summary>
	''' Text properties belong to this instance. Every other property is resolved against the shared
	''' Empty prototype.
	''' </summary>
	Public Overridable Function PropertyParent(ByVal iProperty As QDpPropertyBase) As Object Implements IQDPropertyProvider.PropertyParent
		If TypeOf iProperty Is QDpText Then
			Return Me
		Else
			Return Empty
		End If
	End Function

#End Region

#Region "Debug"

	Public Overrides Sub DebugProtocol(ByVal cProtocol As IQDProtocolOutput)
		MyBase.DebugProtocol(cProtocol)
	End Sub

#End Region

#Region "VersionToSave"

	Public Overrides Property AreaType() As QDeAreaType
		Get
			' Uses the type of the enclosing rows/columns area when there is one, and the stored
			' value otherwise. The setter always writes the stored value.
			Dim lResult As QDeAreaType = MyBase.AreaType()
			If Not ParentArea() Is Nothing Then
				lResult = ParentArea.AreaType
			End If
			Return lResult
		End Get
		Set(ByVal Value As QDeAreaType)
			MyBase.AreaType = Value
		End Set
	End Property

	Public Function Contains(ByVal iCharacteristic As QDbCharacteristic) As Boolean
		Dim lResult As Boolean
		' Stops at the first selection that contains the characteristic. Members that are not
		' selections are skipped.
		For Each lElement As QDbElement In [Using]
			If TypeOf lElement Is QDbSelection Then
				lResult = DirectCast(lElement, QDbSelection).Contains(iCharacteristic)
				If lResult Then Exit For
			End If
		Next
		Return lResult
	End Function

#End Region

	Public Overrides Function ParentArea(Optional ByVal iAreaType As QDeAreaType = QDeAreaType.Nil) As QDbArea
		' Nil means a parent area matched by the AreaIsRowsCols predicate, not an exact area type.
		If iAreaType = QDeAreaType.Nil Then
			Return MyBase.ParentArea(AddressOf QDgGlobal.AreaChecks.AreaIsRowsCols)
		Else
			Return MyBase.ParentArea(iAreaType)
		End If
	End Function

#Region "VersionToSave"

	Public Overrides ReadOnly Property VersionToSave() As Integer
		Get
			' The result is the highest version among the base and the structure members, so a
			' base of 3 with a member at 5 gives 5.
			Dim lResult As Integer = MyBase.VersionToSave
			For Each lElement As QDbElement In [Using]
				If TypeOf lElement Is IQDStructureMember Then
					lResult = Math.Max(lResult, lElement.VersionToSave)
				End If
			Next
			Return lResult
		End Get
	End Property

#End Region

End Class
