Option Explicit On
Option Strict On



''' <summary>
''' Provides a command to insert a new selection into the provided area.
''' </summary>
''' <remarks>
''' The position in the arera will be either behind the command context object in case the
''' context doesn't already contain any elements of the same type. Otherwise the new selection
''' will be insert behind the last selection/formula of the same type in the command context.
''' </remarks>
Friend Class QDbCommandNewSelection
	Inherits QDbCommandNewBase
	'********************************************************************
	'**********************INITIALIZATION**************************

	''' <summary>
	''' Initializes the instance with default values. Initialization routine needed for .
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		' Icon id -1 is passed where the other commands pass a QDgConstants.IconId value.
		Init("NewSelection", QDgConstants.IconId.Nil, "105", "New selection...")
	End Sub


	'''<summary>Initializes with default values.</summary>
	''' <remarks>
	''' All the command related default values will be set here. 
	''' This routine will be called by the constructors.
	''' Every class known to the base class htat contains custom constructors
	''' has to implement this method. Call TheBase.Init(...) to ensure that internal 
	''' routines known only by the base class will be initialized.
	''' </remarks>
	'''<param name='iName'>The name. Display text will be obtained from textpool with the NAME.</param>
	'''<param name='iIconId'>Id of the image in the shared image list to be used for this command.
	'''Values will be taken from QDgConstants.IconId.</param>
	'''<param name='iTextKey'>Textpool key to retrieve the display text.</param>
	'''<param name='iDefaultText'>Default text that will be used if no text under iTextKey can be found.</param>
	Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
		' Initialization of the TheBase 
		MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

		' Initialization of the Values
		pIsContextDependent = True
		pContextChangedForce = True
		'I don't think that this command needs to run in a seperate thread: Lets give it a try ;-)
		'78121
		pIsThreaded = False
	End Sub


	'********************************************************************
	'**********************CONSTRUCTORS AND DESTRUCTOR**************************

	''' <summary>
	''' Constructor.
	''' </summary>
	'''<param name='iApplicationData'>ApplicationData instance that is needed to run
	'''the command. Only commands that run in their own thread may hold a reference
	'''to the original ApplicationData instance.</param>
	Public Sub New(ByVal iApplicationData As QDbApplicationData)
		' Call new for the base class but do not Initialize.
		MyBase.New(iApplicationData)
	End Sub

	''' <summary>
	''' Copy constructor.
	''' </summary>
	'''<param name='iCommand'>Commandobject that will be used to initialize the new object.</param>
	Public Sub New(ByVal iCommand As QDbCommandBase)
		' Call new for the base class but do not Initialize.
		MyBase.New(iCommand)
	End Sub

	'********************************************************************
	'**********************EXECUTION ROUTINES**************************

	''' <summary>
	''' This routine do the business workk.
	''' </summary>
	Protected Overrides Function ExecuteCommand() As Boolean
		Const cReturnValue As Boolean = False
		Dim lCommandInsertToken As QDbCommandInsertToken
		Dim lView As IQDView
		Dim lExecuteElement As QDbElement
		Dim lParentStructure As QDbElement
		Dim lNewRelativeElement As QDbSelection
		Dim lPosition As Integer
		Dim lFormula As QDbFormula
		Dim lToken As QDbFormulaToken

		' The first view of the context decides the target. A formula token stands for the
		' formula being edited, so the formula is taken from the detail editor of the active
		' window. That cast only works while the window is a QDfEditElement showing a
		' QDuFormula; otherwise CType throws InvalidCastException.
		lView = CurrentCommandContext.FirstView
		lExecuteElement = Nothing
		lParentStructure = Nothing
		lNewRelativeElement = Nothing
		lPosition = -1
		lFormula = Nothing
		lToken = Nothing
		' Fetched up front but used only in the formula token case. CType throws if the
		' command registered as "InsertToken" is of another type.
		lCommandInsertToken = CType(CurrentCommandManager.CommandGet("InsertToken"), QDbCommandInsertToken)

		'Find the element on which this command will be executed.
		If TypeOf lView.ModelObject Is QDbFormulaToken Then
			lFormula = CType(CType(CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
			lExecuteElement = lFormula
		Else
			lExecuteElement = CType(lView.ModelObject, QDbElement)
		End If

		' Where the new selection goes: a structure gets it as first member (0); a structure
		' member gets it directly behind itself, e.g. member at index 2 gives 3; an external
		' area cell leaves lPosition at -1 so it stays appended; an area cell gets a cell
		' selection bound to the row and column of the view.
		If TypeOf lExecuteElement Is QDbStructure Then
			' The target is a structure.
			lParentStructure = lExecuteElement
			lNewRelativeElement = New QDbStructureMemberSelection
			lPosition = 0

		ElseIf TypeOf lExecuteElement Is IQDStructureMember Then
			' The target is a structure member, a member of a group or a member
			' of a group substructure.
			lParentStructure = CType(lExecuteElement, IQDStructureMember).ParentStructure
			lNewRelativeElement = New QDbStructureMemberSelection
			lPosition = lParentStructure.UsingIndexOf(lExecuteElement) + 1

		ElseIf TypeOf lExecuteElement Is QDbAreaCellExternal Then
			' The target is the cell of an external Area.
			lParentStructure = lExecuteElement
			lNewRelativeElement = New QDbCellSelection

		ElseIf TypeOf lExecuteElement Is QDbAreaCell Then
			' The target is the cell in a normal area.
			Dim lCell As QDbCellSelection
			Dim lViewCell As QDbViewCellRoot
			lCell = New QDbCellSelection
			' For area cells the view must be a QDbViewCellRoot, or the cast throws.
			lViewCell = CType(lView, QDbViewCellRoot)
			lCell.Coordinate1 = lViewCell.RowSource
			lCell.Coordinate2 = lViewCell.ColumnSource
			lParentStructure = lExecuteElement
			lNewRelativeElement = lCell
		End If

		' A target matching none of the branches leaves lParentStructure empty, so nothing is
		' changed and False is returned.
		If lParentStructure Is Nothing Then Return cReturnValue
		' Without edit access nothing is added and the command returns False.
		If lParentStructure.RequestAccessLevel(QDeAccess.Edit) Then

			' Expands the area if it is currently collapsed.
			lParentStructure.Expanded(QDeAreaType.Nil) = True

			' Inserts a new selection at the end of the area.
			lParentStructure.UsingAdd(lNewRelativeElement)
			' Set the correct position if necessary.
			If lPosition >= 0 Then
				' UsingAdd always appends; setting UsingIndexOf moves the new element
				' afterwards. With -1 it stays last.
				lParentStructure.UsingIndexOf(lNewRelativeElement) = lPosition
			End If
			' Request the edit field and set the cursor automatically in the
			' edit name or edit text field after refresh of the area.
			lNewRelativeElement.EditOnNextRefresh = CurrentCommandContext.AreaType

			' Prepare return values
			pNewContextModel = lNewRelativeElement

			' Renumerates and updates positions if necessary
			If TypeOf lParentStructure Is QDbStructure Then
				' Runs after the move so that the using order matches the final index.
				Dim lStructure As QDbStructure
				lStructure = CType(lParentStructure, QDbStructure)
				lStructure.UpdateUsingOrder()
			End If

			' With formulas the insertion of selections has to be handled in a
			' special way: the content of selections will be inserted at the
			' current cursor position in the edit field.
			If TypeOf lView.ModelObject Is QDbFormulaToken Then
				' Same condition as at the top, so lFormula was set there and is not Nothing
				' here.
				lToken = CType(lView.ModelObject, QDbFormulaToken)
				' In that case we move out of the old formula.
				With lFormula
					' The selection is also inserted as a token at the cursor position of the
					' edit field. The returned token becomes the current token of the formula.
					.CurrentToken = lCommandInsertToken.InsertToken(lToken, .EditPosition, lNewRelativeElement)
					' Now we have to cope with all the empty selections
					' we will run into.
					.ProcessEmptyTokens()
				End With
			End If

			Return True
		End If

		Return cReturnValue
	End Function

End Class

''' <summary>
''' Provides a command to create new structures.
''' </summary>
Friend Class QDbCommandNewStructure
	Inherits QDbCommandNewBase
	'********************************************************************
	'**********************INITIALIZATION**************************

	''' <summary>
	''' Initializes the instance with default values. Initialization routine needed for .
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		Init("NewStructure", QDgConstants.IconId.NewQuery, "076", "New structure")
	End Sub


	'''<summary>Initializes with default values.</summary>
	''' <remarks>
	''' All the command related default values will be set here. 
	''' This routine will be called by the constructors.
	''' Every class known to the base class htat contains custom constructors
	''' has to implement this method. Call TheBase.Init(...) to ensure that internal 
	''' routines known only by the base class will be initialized.
	''' </remarks>
	'''<param name='iName'>The name. Display text will be obtained from textpool with the NAME.</param>
	'''<param name='iIconId'>Id of the image in the shared image list to be used for this command.
	'''Values will be taken from QDgConstants.IconId.</param>
	'''<param name='iTextKey'>Textpool key to retrieve the display text.</param>
	'''<param name='iDefaultText'>Default text that will be used if no text under iTextKey can be found.</param>
	Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
		' Initialization of the TheBase 
		MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

		' Initialization of the Values
		pIsUndoable = False
		' Structures created here cannot be undone through this command.
		pIsContextDependent = True
		'I don't think that this command needs to run in a seperate thread: Lets give it a try ;-)
		'78121
		pIsThreaded = False
	End Sub


	'********************************************************************
	'**********************CONSTRUCTORS AND DESTRUCTOR**************************

	''' <summary>
	''' Constructor.
	''' </summary>
	'''<param name='iApplicationData'>ApplicationData instance that is needed to run
	'''the command. Only commands that run in their own thread may hold a reference
	'''to the original ApplicationData instance.</param>
	Public Sub New(ByVal iApplicationData As QDbApplicationData)
		' Call new for the base class but do not Initialize.
		MyBase.New(iApplicationData)
	End Sub

	''' <summary>
	''' Copy constructor.
	''' </summary>
	'''<param name='iCommand'>Commandobject that will be used to initialize the new object.</param>
	Public Sub New(ByVal iCommand As QDbCommandBase)
		' Call new for the base class but do not Initialize.
		MyBase.New(iCommand)
	End Sub

	'********************************************************************
	'**********************EXECUTION ROUTINES**************************

	''' <summary>
	''' Inserts a new structure.
	''' </summary>
	''' <remarks>
	''' This routine will create a new structure in the area referred by the
	''' context. The new structure will be created after the structure referred to by the
	''' context.
	''' </remarks>
	Protected Overrides Function ExecuteCommand() As Boolean
		Dim lArea As QDbArea
		Dim lAreaType As QDeAreaType
		Dim lObject As QDbElement
		Dim lPos As Integer
		Dim lNewStructure As QDbStructure
		Dim lView As IQDView
		Dim lReturnValue As Boolean

		lView = CurrentCommandContext.FirstView
		' The context element must be a QDbElement; the area is looked up for the area type of
		' the context.
		lObject = CType(lView.ModelObject, QDbElement)
		lReturnValue = False
		lAreaType = CurrentCommandContext.AreaType
		lArea = lObject.ParentArea(lAreaType)

		' If the element has no parent area of this type, nothing is created and False is
		' returned.
		If lArea IsNot Nothing Then
			' The new structure goes directly behind the context element, e.g. element at
			' index 1 gives position 2.
			lPos = lArea.UsingIndexOf(lObject) + 1
			lNewStructure = CurrentQuery.Sheet.StructureCreate(lAreaType, lPos)
			' StructureCreate may return Nothing; the command then reports False.
			If lNewStructure IsNot Nothing Then
				lNewStructure.EditOnNextRefresh = lAreaType
				lReturnValue = True
			End If
		End If

		Return lReturnValue
	End Function

End Class

''' <summary>
''' Provides a command to create a new variable.
''' </summary>
Partial Friend Class QDbCommandNewVariable
	Inherits QDbCommandBase
	Private mVariableCreated As QDbVariable
	'********************************************************************
	'**********************INITIALIZATION**************************

	''' <summary>
	''' Initializes the instance with default values. Initialization routine needed for .
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		Init("NewVariable", QDgConstants.IconId.NewQuery, "106", "New variable...")
	End Sub


	'''<summary>Initializes with default values.</summary>
	''' <remarks>
	''' All the command related default values will be set here. 
	''' This routine will be called by the constructors.
	''' Every class known to the base class htat contains custom constructors
	''' has to implement this method. Call TheBase.Init(...) to ensure that internal 
	''' routines known only by the base class will be initialized.
	''' </remarks>
	'''<param name='iName'>The name. Display text will be obtained from textpool with the NAME.</param>
	'''<param name='iIconId'>Id of the image in the shared image list to be used for this command.
	'''Values will be taken from QDgConstants.IconId.</param>
	'''<param name='iTextKey'>Textpool key to retrieve the display text.</param>
	'''<param name='iDefaultText'>Default text that will be used if no text under iTextKey can be found.</param>
	Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
		' Initialization of the TheBase 
		MyBase.Init(iName, iIconId, iTextKey, iDefaultText)

		' Initialization of the Values
		pIsUndoable = False
		pIsContextDependent = True
	End Sub
	'********************************************************************
	'**********************CONSTRUCTORS AND DESTRUCTOR**************************

	''' <summary>
	''' Constructor.
	''' </summary>
	'''<param name='iApplicationData'>ApplicationData instance that is needed to run
	'''the command. Only commands that run in their own thread may hold a reference
	'''to the original ApplicationData instance.</param>
	Public Sub New(ByVal iApplicationData As QDbApplicationData)
		' Call new for the base class but do not Initialize.
		MyBase.New(iApplicationData)
	End Sub

	''' <summary>
	''' Copy constructor.
	''' </summary>
	'''<param name='iCommand'>Commandobject that will be used to initialize the new object.</param>
	Public Sub New(ByVal iCommand As QDbCommandBase)
		' Call new for the base class but do not Initialize.
		MyBase.New(iCommand)
	End Sub

	'********************************************************************
	'**********************EXECUTION ROUTINES**************************
	Private mVariableCharacteristic As QDbCharacteristic
	''' <summary>
	''' The backend authorization check runs only once per instance; its result is cached in
	''' mCreateVarAuthtyCheck.
	''' </summary>
	Private mBackendCheck As Boolean = True
	Private mCreateVarAuthtyCheck As Integer = 0

	Public ReadOnly Property CreateVarAuthtyCheck() As Integer
		Get
			Return mCreateVarAuthtyCheck
		End Get
	End Property

	Public Property VariableCharacteristic() As QDbCharacteristic
		Get
			Return mVariableCharacteristic
		End Get
		Set(ByVal value As QDbCharacteristic)
			mVariableCharacteristic = value
		End Set
	End Property

	Public ReadOnly Property VariableCreated() As QDbVariable
		Get
			Return mVariableCreated
		End Get
	End Property

	''' <summary>
	''' This routine do the business work.
	''' </summary>
	Protected Overrides Function ExecuteCommand() As Boolean
		Dim lPosition As Integer
		Dim lView As IQDView
		Dim lReturnValue As Boolean

		lView = CurrentCommandContext.FirstView
		' A characteristic set through VariableCharacteristic puts the new variable first in
		' its list.
		If mVariableCharacteristic IsNot Nothing Then
			lPosition = 0
		Else
			If TypeOf lView.ModelObject Is QDbVariable Then
				' mVariableCreated briefly holds the selected variable only to find its
				' characteristic and index. It is replaced by the new variable below.
				mVariableCreated = CType(lView.ModelObject, QDbVariable)
				' Type "3" belongs to the text meta characteristic and "4" to the formula meta
				' characteristic. Any other type uses the variable's own characteristic.
				If mVariableCreated.VariableType.Value = "3" Then
					mVariableCharacteristic = QDmMetaBase.MetaText
				ElseIf mVariableCreated.VariableType.Value = "4" Then
					mVariableCharacteristic = QDmMetaBase.MetaFormula
				Else
					mVariableCharacteristic = mVariableCreated.Characteristic
				End If
				' The new variable follows the selected one, e.g. selected at index 4 gives
				' position 5.
				lPosition = mVariableCharacteristic.Variables.IndexOf(mVariableCreated) + 1
			ElseIf TypeOf lView.ModelObject Is QDcVariable Then
				Dim lCollectionObject As QDcVariable
				lCollectionObject = CType(lView.ModelObject, QDcVariable)
				' The variables collection node sits under its characteristic, so its parent
				' must be a QDbCharacteristic or the cast throws.
				mVariableCharacteristic = CType(lCollectionObject.CollectionParent, QDbCharacteristic)
				lPosition = 0
				'ModelObject of the View is ANALYSISVARIABLES collection
				'This collection is shown as an own node - and not as part of a characteristic (compare old QD: there, there is an artificial characteristic for the help of the view).
				'So we also have to expand it
				lView.ModelObject.ExpandOnNextRefresh = True
			End If
		End If

		' If neither branch found a characteristic, no variable is created and False is
		' returned.
		If mVariableCharacteristic IsNot Nothing Then
			' A characteristic has been determined, so it's ok to create
			' a new variable.
			mVariableCreated = New QDbVariable(mVariableCharacteristic)

			' Formula and text variables get their type and a fixed text length. All others
			' get type "1" and keep the text length they were created with.
			If TypeOf mVariableCharacteristic Is QDmFormula Then
				mVariableCreated.VariableType.Value = "4"
				mVariableCreated.TextLength.Value = 32

			ElseIf TypeOf mVariableCharacteristic Is QDmText Then
				mVariableCreated.VariableType.Value = "3"
				mVariableCreated.TextLength.Value = 60

			Else
				mVariableCreated.VariableType.Value = "1"
			End If

			CType(mVariableCreated, QDbSelection).Text.Value = QDgGlobal.TextPool("ZUR", "New Variable")

			' Create a unique variable name.
			mVariableCreated.Name.Generate(ApplicationData)

			' The unique name is generated before the variable is added to the characteristic
			' at lPosition.
			mVariableCharacteristic.VariablesAdd(lPosition, mVariableCreated)
			mVariableCreated.EditOnNextRefresh = CurrentCommandContext.AreaType
			lReturnValue = True
		End If

		Return lReturnValue
	End Function

	Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)

		SetVisibility(True, True, False)

	End Sub

	Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
		' The authorization result is read only on the first call. Later visibility updates
		' reuse it without another backend call.
		If mBackendCheck Then
			Communication.CommunicationFactory.RZX0.rszxComponentAuthtyCheck("", "", "", "", QDgEnum.ToAbap(QDeElementType.Variable), "01", mCreateVarAuthtyCheck)
			mBackendCheck = False
		End If
		' Only a result of 0 lets the base decide; any other value keeps the command disabled.
		If mCreateVarAuthtyCheck = 0 Then
			MyBase.UpdateVisibleState(iCommandContext)
		Else
			Enabled = False
		End If

	End Sub

End Class
