Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools

''' <summary>
''' Undoable command to display the user options.
''' </summary>
Friend Class QDbCommandOptions
	Inherits QDbCommandBase
	''' <summary>
	''' One options dialog is shared by all instances of this command. It is created on first
	''' use and reinitialized on every run.
	''' </summary>
	Private Shared mOptions As QDfOptions

	'********************************************************************
	'**********************INITIALIZATION**************************

	''' <summary>
	''' Initializes the instance with default values.
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		Init("Options", QDgConstants.IconId.Nil, "023", "Options...")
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
		pIsUndoable = True
		pIsChanging = False
		pIsThreaded = False
		' Undoable even though it is marked as not changing, and independent of the selection
		' context.
		pIsContextDependent = False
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
		MyBase.new(iApplicationData)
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
	Private mUndoSettings As QDgUserSettings.QDsUserSettings
	Private mRedoSettings As QDgUserSettings.QDsUserSettings


	''' <summary>
	''' Which button has been pressed in the option dialog?
	''' Create the user settings if necessary.
	''' </summary>
	Protected Overrides Function ExecuteCommand() As Boolean
		If mOptions Is Nothing Then mOptions = New QDfOptions
		mOptions.Initialize(ApplicationData)

		' Taken before the dialog opens, so Undo can return to the settings that were in place
		' before this run.
		mUndoSettings = QDgUserSettings.Settings

		' OK saves the edited settings. Any other result, such as Cancel or closing the
		' dialog, goes through Undo, which restores, saves and reapplies the earlier settings.
		' Either way the command reports True.
		If mOptions.ShowDialog = DialogResult.OK Then
			QDgUserSettings.Save()
		Else
			Undo()
		End If

		Return True
	End Function

	Public Overrides Function Undo() As Boolean
		' The current settings become the redo state before the old ones are restored.
		' Reversing these two steps would make the redo state equal the restored one.
		mRedoSettings = QDgUserSettings.Settings
		QDgUserSettings.FromUndo(mUndoSettings)
		QDgUserSettings.Save()
		ApplicationData.ApplyUserSettings()
		Return True
	End Function

	Public Overrides Function Redo() As Boolean
		' Mirrors Undo: capture the current state first, then apply the stored redo settings.
		mUndoSettings = QDgUserSettings.Settings
		QDgUserSettings.FromUndo(mRedoSettings)
		QDgUserSettings.Save()
		ApplicationData.ApplyUserSettings()
		Return True
	End Function

	Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
		Dim lVisible As Boolean
		' The options command is visible only to debug users and enabled unless user settings
		' are disabled.
		lVisible = QDgDebug.IsDebugUser
		SetVisibility(lVisible, (Not QDgUserSettings.Disable), iForce)
	End Sub
End Class

''' <summary>
''' Provides a command to insert the contents of the clipboard into the edit
''' structure at the position defined by the current context.
''' </summary>
''' <remarks>
''' The ApplicationData.Clipboard property is used to find the element
''' to be inserted. If the clipboard contains nothing the command
''' will be disabled.
''' </remarks>
Friend Class QDbCommandPaste
	Inherits QDbCommandBase
	'********************************************************************
	'**********************DECLARATIONS**************************

	Protected pUndoBuffer As QDbUndoRedoBuffer
	Protected pRedoBuffer As QDbUndoRedoBuffer
	Protected pClipboard As QDbCommandContext
	Protected pRelativePosition As QDeRelativePositions
	''' <summary>
	''' Shared by every Paste instance, including PasteAsChild. Both the visibility check and
	''' the execution initialize it, so the last Init wins.
	''' </summary>
	Protected Shared psPasteInfo As New QDbPasteInfo

	'********************************************************************
	'**********************INITIALIZATION**************************
	''' <summary>
	''' Initializes the instance with default values. Initialization routine needed for .
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		Init("Paste", QDgConstants.IconId.Paste, "024", "Paste")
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
		pMultiselectType = QDeMultiselect.Singleselect
		' Paste places content below the target. This value is also the bit tested against
		' PasteAllowed.
		pRelativePosition = QDeRelativePositions.Below
		pContextChangedForce = False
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

	''' <summary>
	''' The position relative to the target at which the clipboard will be pasted.
	''' </summary>
	Public Property RelativePosition() As QDeRelativePositions
		Get
			Return pRelativePosition
		End Get
		Set(ByVal value As QDeRelativePositions)
			pRelativePosition = value
		End Set
	End Property

	'********************************************************************
	'**********************EXECUTION ROUTINES**************************

	''' <summary>
	''' Initiates the execution of the command by copy the clipboard to the current
	''' commmand context and calling the ExecuteInternal to perform the necessary actions.
	''' </summary>
	Protected Overrides Function ExecuteCommand() As Boolean
		' First get a clone of the clipboard object.
		' If we would use the original, we wouldn't be able to paste it twice.
		pClipboard = CType(CurrentCommandManager.Clipboard.Clone, QDbCommandContext)

		'The commandcontext is moved to the execute command because it is possible, that the user clicks on the
		'pastebupplton in the toolbar and at the same time presses CTRL-V at the keyboard.
		'Because the Paste information could be changed in the meantime, the uncontext paste information
		'must be set as close as possible to the execution of the command. 
		InitPasteInfo()
		' The paste info must be initialized after the clone, because Init reads pClipboard.
		Return ExecuteInteral()
	End Function

	''' <summary>
	''' Initializes the paste info with available info.
	''' Can be overwritten by childs to inhibit the call of the initialization procedure while executing the command.
	''' </summary>
	Protected Overridable Sub InitPasteInfo()
		' At execution the clone is used, while the visibility check uses CurrentClipboard.
		psPasteInfo.Init(CurrentCommandManager.ApplicationData, Me, pClipboard, CurrentCommandContext)
	End Sub
	''' <summary>
	''' Do all the evil paste magic in here.
	''' </summary>
	Protected Overridable Function ExecuteInteral() As Boolean
		Dim lReturnValue As Boolean
		Dim lView As IQDView
		Dim lChangeable As IQDChangeable

		' The first IQDView instance is the pasting target.
		If mAlternatePasteTarget IsNot Nothing Then
			'This option should only be used in the PasteAttribute Execute Command
			lView = mAlternatePasteTarget
		Else
			' The alternate target comes from the last visibility check and takes precedence
			' over the context.
			lView = CurrentCommandContext.FirstView
		End If

		' A target that is not IQDChangeable pastes nothing, and the command returns False.
		If TypeOf lView.ModelObject Is IQDChangeable Then
			lChangeable = CType(lView.ModelObject, IQDChangeable)
			lReturnValue = lChangeable.Paste(psPasteInfo, pRelativePosition, pUndoBuffer)
		End If

		' If the context was a cutted context then remove it
		' from the clipboard.
		If pClipboard.IsCut Then
			' Cut content can be pasted once; copied content stays on the clipboard for
			' repeated pastes. The Paste command is refreshed so its button reflects the empty
			' clipboard.
			CurrentCommandManager.Clipboard = Nothing
			'Also update the visible state
			'After removing the clipboard also the paste button has to be updated
			'221287
			QDbApplicationData.Commands()("Paste").UpdateVisibleState(True)
		End If

		Return lReturnValue
	End Function


	''' <summary>
	''' Does the evil undo magic.
	''' </summary>
	Public Overrides Function Undo() As Boolean
		' The root element fills pRedoBuffer while undoing, and Redo later replays it.
		Return pUndoBuffer.RootElement.Undo(pUndoBuffer, pRedoBuffer)
	End Function

	''' <summary>
	''' Does the evil redo magic.
	''' </summary>
	Public Overrides Function Redo() As Boolean
		Return pRedoBuffer.RootElement.Redo(pRedoBuffer)
	End Function

	''' <summary>
	''' Provides descriptive text for the different client elements.
	''' </summary>
	''' <param name='iDescriptionType'>Contains the type of description to return.</param>
	''' <value>The desciption text for the requested type of description as a String.</value>
	Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As QDeDescriptionType) As String
		Get
			Select Case iDescriptionType
				Case QDeDescriptionType.UndoRedoList
					Dim lClipbordText As String = ""
					Dim lContextText As String
					' Without views there is no context text, so the plain command text is
					' used.
					If CurrentCommandContext.ViewsCount = 0 Then Return Me.Description(QDeDescriptionType.Text)

					' The result reads, e.g., Paste of "<clipboard>" on "<context>".
					' Placeholder 2 is the clipboard text and placeholder 1 the context text.
					lContextText = CurrentCommandContext.DisplayText
					' The clipboard text stays empty when there is no clipboard.
					If CurrentClipboard IsNot Nothing Then lClipbordText = CurrentClipboard.DisplayText
					'"At position of "DisplayText" Paste "What"
					Return String.Format("{0} of ""{2}"" on ""{1}""", Me.Description(QDeDescriptionType.Text), lContextText, lClipbordText)

				Case Else
					Return MyBase.Description(iDescriptionType)
			End Select
		End Get
	End Property

	''' <summary>
	''' Alternative paste target provided by the paste info.
	''' </summary>
	Private mAlternatePasteTarget As IQDView = Nothing

	''' <summary>
	''' Enabled stays False unless the command is visible, a clipboard exists, the view is
	''' IQDChangeable, the view allows the command, and PasteAllowed contains the bit of
	''' pRelativePosition.
	''' </summary>
	Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
		Dim lEnabled As Boolean
		Dim lChangeable As IQDChangeable

		If Visible AndAlso CurrentClipboard IsNot Nothing Then
			Dim lView As IQDView
			lView = iCommandContext.View

			' Initially set the enabled property of the command.
			If lView Is Nothing Then
				' If there is no view then the command cannot be activated.
				UpdateVisibleState(False)

			ElseIf TypeOf lView.ModelObject Is IQDChangeable Then
				'78121: This is a simple check whether or not the pasting of the context is theoretically possible.
				lChangeable = CType(lView.ModelObject, IQDChangeable)
				' Initialized with the live clipboard for the check only. ExecuteCommand
				' initializes it again with a clone.
				psPasteInfo.Init(ApplicationData, Me, CurrentClipboard, iCommandContext)

				lEnabled = lView.CommandAllowed(Me, iCommandContext)
				' PasteAllowed returns a set of position flags. Any nonzero overlap with
				' pRelativePosition enables the command, e.g. Below for Paste and OnItem for
				' PasteAsChild.
				If lEnabled Then lEnabled = ((lChangeable.PasteAllowed(psPasteInfo) And pRelativePosition) <> 0)
				'This option should only be used in the PasteAttribute Execute Command
				mAlternatePasteTarget = psPasteInfo.NewTargetView
			End If
		End If

		' With no view lEnabled is never set, so the command ends up disabled.
		Enabled = lEnabled

	End Sub
End Class

''' <summary>
''' Provides a command to insert the contents of the clipboard as a child of
''' a selected area, i.e. a structure or structure member.
''' </summary>
''' <remarks>
''' The ApplicationData.Clipboard property is used to find the element
''' to be inserted. If the clipboard contains nothing the command
''' will be disabled.
''' </remarks>
Friend Class QDbCommandPasteAsChild
	Inherits QDbCommandPaste

	'********************************************************************
	'**********************INITIALIZATION**************************

	''' <summary>
	''' Initializes the instance with default values. Initialization routine needed for .
	''' </summary>
	''' <remarks>
	''' This routine will be called by the empty constructor.
	''' </remarks>
	Protected Overrides Sub Init()
		' Icon id -1 is passed where other commands pass a QDgConstants.IconId value.
		Init("PasteAsChild", QDgConstants.IconId.Nil, "ZXW", "Paste As Child")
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
		pRelativePosition = QDeRelativePositions.OnItem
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
	''' The command is active if a structure member is selected
	''' </summary>
	Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
		Dim lView As IQDView
		Dim lVisible As Boolean
		' Visible only for a structure or structure member; with no context it is hidden.
		' Because the base enables only visible commands, hidden also means disabled.
		If iCommandContext IsNot Nothing AndAlso iCommandContext.ViewsCount > 0 Then
			lView = iCommandContext.FirstView
			lVisible = ( _
				TypeOf lView.ModelObject Is IQDStructureMember OrElse _
				TypeOf lView.ModelObject Is QDbStructure)
		End If
		Visible = lVisible
		' The base computes Enabled using the visibility set just before.
		MyBase.UpdateVisibleState(iCommandContext)
	End Sub

End Class

''' <summary>
''' Restores the default window layout
''' </summary>
Friend Class QDbCommandPredefinedDefault : Inherits QDbCommandBase
	'********************************************************************
	'**********************INITIALIZATION**************************
	Protected Overrides Sub Init()
		Init("PredefinedDefault", QDgConstants.IconId.Nil, "124", "Query Designer default")
	End Sub

	''' <summary>Initializes with default values.</summary>
	''' <remarks>
	''' All the command related default values will be set here. 
	''' This routine will be called by the constructors.
	''' Every class known to the base class that contains custom constructors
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
		' Layout commands are not undoable and run on the calling thread.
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
		MyBase.new(iApplicationData)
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
	''' Resets the docking of the main window and applies the predefined layout.
	''' </summary>
	Protected Overrides Function ExecuteCommand() As Boolean
		' Docking is reset first so the layout starts from a clean state. The layout itself
		' comes from DoDocking, and postprocessing runs last.
		Dim lMain As QDfMain
		Dim lReturnValue As Boolean
		'Get a reference to the mainwidow
		lMain = MainWindow
		'Reset the docking of all forms, child windows and toolbars
		lMain.ResetDocking()
		'Now really do the restore of the default layout
		DoDocking(lMain)
		'Set the color scheme
		lMain.InitDockingPostprocessing()
		lReturnValue = True
		Return lReturnValue
	End Function

	''' <summary>
	''' Provides descriptive text for the different client elements.
	''' </summary>
	''' <param name='iDescriptionType'>Contains the type of description to return.</param>
	''' <value>The desciption text for the requested type of description as a String.</value>
	Default Public Overrides ReadOnly Property [Description](ByVal iDescriptionType As dramevel.bi.et.QueryDesigner.QDeDescriptionType) As String
		Get
			Select Case iDescriptionType
				Case QDeDescriptionType.ButtonText
					Return QDgGlobal.TextPool("ZWG", "Press this button to return to standard window layout")
				Case Else
					Return MyBase.Description(iDescriptionType)
			End Select
		End Get
	End Property

	Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
		SetVisibility(True, True, iForce)
	End Sub

	''' <summary>
	''' Subclasses override this to apply another layout while keeping the reset and
	''' postprocessing steps.
	''' </summary>
	Protected Overridable Sub DoDocking(ByVal iMainForm As QDfMain)
		QDfMain.DoDocking(iMainForm)
	End Sub
End Class

''' <summary>
''' Changes from defaultlayout to old layout
''' </summary>
Friend Class QDbCommandPredefinedOldQueryDesginer : Inherits QDbCommandPredefinedDefault
	Protected Overrides Sub Init()
		Init("PredefinedOldQueryDesigner", QDgConstants.IconId.Nil, "ZXU", "Query Designer 3.x")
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
	Protected Overrides Sub DoDocking(ByVal iMainForm As QDfMain)
		With iMainForm.oDockingManager
			Dim lSize As Integer
			Dim lHidden As Boolean
			' BeginInit and EndInit wrap all docking calls so the layout is applied as a
			' batch.
			.BeginInit()

			'Dock the forms on the left side of the MDIClient
			'-	Filter
			'-	QueryView
			'-	InfoProvider
			'-	Host Properties
			'-	Task Bar
			'-	Message List
			lSize = 400
			' Each Fill docks into the previously docked pane, so the six panes form one tab
			' group on the left at 400 px. Every target must already be docked when it is
			' used.
			.DockControl(iMainForm.oDocuments, iMainForm, DockingStyle.Left, lSize)
			.DockControl(iMainForm.oConditions, iMainForm.oDocuments, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oExceptions, iMainForm.oConditions, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oCells, iMainForm.oExceptions, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oTabularView, iMainForm.oCells, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oQueryView, iMainForm.oTabularView, DockingStyle.Fill, lSize)

			lSize = 225
			' Second tab group of three panes on the right, 225 px wide.
			.DockControl(iMainForm.oAssistant, iMainForm, DockingStyle.Right, lSize)
			.DockControl(iMainForm.oTaskBar, iMainForm.oAssistant, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oHostProperties, iMainForm.oTaskBar, DockingStyle.Fill, lSize)

			lSize = 130
			' Docked relative to oQueryView, so this must run after oQueryView was placed.
			' Three panes share a 130 px group below it.
			.DockControl(iMainForm.lstSearch, iMainForm.oQueryView, DockingStyle.Bottom, lSize)
			.DockControl(iMainForm.oWhereUsed, iMainForm.lstSearch, DockingStyle.Fill, lSize)
			.DockControl(iMainForm.oMessageList, iMainForm.oWhereUsed, DockingStyle.Fill, lSize)


			lSize = 225
			' The InfoProvider goes to the left of the query view at 225 px and the filter
			' above it at 150 px.
			.DockControl(iMainForm.oInfoProvider, iMainForm.oQueryView, DockingStyle.Left, lSize)

			lSize = 150
			.DockControl(iMainForm.oFilter, iMainForm.oQueryView, DockingStyle.Top, lSize)

			.SetDockVisibility(iMainForm.oInfoProvider, True)
			.SetDockVisibility(iMainForm.oFilter, True)
			.SetDockVisibility(iMainForm.oQueryView, True)
			.SetDockVisibility(iMainForm.oHostProperties, True)
			.SetDockVisibility(iMainForm.oTaskBar, True)
			.SetDockVisibility(iMainForm.oMessageList, True)
			lHidden = False
			' False hides these eight panes; they keep the docked positions set above.
			.SetDockVisibility(iMainForm.oTabularView, lHidden)
			.SetDockVisibility(iMainForm.oCells, lHidden)
			.SetDockVisibility(iMainForm.oExceptions, lHidden)
			.SetDockVisibility(iMainForm.oConditions, lHidden)
			.SetDockVisibility(iMainForm.oDocuments, lHidden)
			.SetDockVisibility(iMainForm.oAssistant, lHidden)
			.SetDockVisibility(iMainForm.oWhereUsed, lHidden)
			.SetDockVisibility(iMainForm.lstSearch, lHidden)

			lHidden = False
			' Close buttons are turned off on all fourteen panes.
			.SetCloseButtonVisibility(iMainForm.oInfoProvider, lHidden)
			.SetCloseButtonVisibility(iMainForm.oFilter, lHidden)
			.SetCloseButtonVisibility(iMainForm.oQueryView, lHidden)
			.SetCloseButtonVisibility(iMainForm.oHostProperties, lHidden)
			.SetCloseButtonVisibility(iMainForm.oTaskBar, lHidden)
			.SetCloseButtonVisibility(iMainForm.oMessageList, lHidden)
			.SetCloseButtonVisibility(iMainForm.oTabularView, lHidden)
			.SetCloseButtonVisibility(iMainForm.oCells, lHidden)
			.SetCloseButtonVisibility(iMainForm.oExceptions, lHidden)
			.SetCloseButtonVisibility(iMainForm.oConditions, lHidden)
			.SetCloseButtonVisibility(iMainForm.oDocuments, lHidden)
			.SetCloseButtonVisibility(iMainForm.oAssistant, lHidden)
			.SetCloseButtonVisibility(iMainForm.oWhereUsed, lHidden)
			.SetCloseButtonVisibility(iMainForm.lstSearch, lHidden)

			' Activation brings each pane to the front of its own tab group.
			.ActivateControl(iMainForm.oInfoProvider)
			.ActivateControl(iMainForm.oFilter)
			.ActivateControl(iMainForm.oMessageList)
			.ActivateControl(iMainForm.oHostProperties)
			.EndInit()
			' The minimum size of 150 by 200 is set after EndInit, once the layout is
			' complete.
			.SetControlMinimumSize(iMainForm.oInfoProvider, New Size(150, 200))
		End With
	End Sub

End Class
