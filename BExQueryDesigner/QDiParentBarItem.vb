Imports dramevel.bi.et.common
Imports System.ComponentModel
Imports System.Windows.Forms
Imports Syncfusion.Collections
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' Implements the extended BarItem Parent functionality in the QueryDesigner.<br/>
''' Maintains a reference to a QDbCommandBase<br/>
''' 
''' <br/>
''' Uses the Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem as base class.<br/>
''' 
''' <br/>
''' Implements the standard QueryDesigner Menubar communication<br/>
''' as a visual element.<br/>
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-02</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiParentBarItem
	Inherits ParentBarItem
	Implements IQDBarItem

	''' <summary>
	''' Because the field is WithEvents, assigning it attaches CommandChangedHandler and
	''' AddBarHandler to the new command and detaches them from the old one.
	''' </summary>
	Private WithEvents mCommand As QDbCommandBase 'the verbindung to command

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Defines a reference to QDbCommandBase.
	''' </summary>
	''' <value>Command as QDbCommand.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property Command() As QDbCommandBase Implements IQDBarItem.Command
		Get
			Return mCommand
		End Get
		Set(ByVal Value As QDbCommandBase)
			dramevel.bi.et.common.appl.Log.Trace.Assert(mCommand Is Nothing OrElse mCommand Is Value, QDgGlobal.DisplayClassAndMethod & "- Changing of commands is not suppported")
			mCommand = Value
			If Not mCommand Is Nothing Then
				' The caption is copied once here. After that, the icon, caption, visibility
				' and enabled state follow CommandChanged.
				Text = mCommand.Description(QDeDescriptionType.MenuBar)
				mCommand.UpdateVisibleState(True)
			End If
		End Set
	End Property

	''' <summary>
	''' This only passes the base Tag through, so the item can be reached through IQDBarItem.
	''' </summary>
	Public Overrides Property Tag() As Object Implements IQDBarItem.Tag
		Get
			Return MyBase.Tag
		End Get
		Set(ByVal Value As Object)
			MyBase.Tag = Value
		End Set
	End Property

	Private Property IsDoubleclick() As Boolean Implements IQDBarItem.IsDoubleclick
		Get
			' A parent item is never reported as a double click; any value set is discarded.
			Return False
		End Get
		Set(ByVal Value As Boolean)
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Not yet implemented.<br/>
	''' Should mark the bar item when the position in the query 
	''' correlates to the item with a color.
	''' </summary>
	''' <value>State as Boolean.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property IsHighlighted() As Boolean Implements IQDBarItem.IsHighlighted
		Get
			Return False
		End Get
		Set(ByVal Value As Boolean)
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Implements the QueryDesigner barItem auto highlightig functionality.<br/>
	''' Defines when to autohighlight the menu bar item.<br/>
	''' Not yet implemented.
	''' </summary>
	''' <returns>Test result as boolean.</returns>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Function ShouldBeHighlighted() As Boolean Implements IQDBarItem.ShouldBeHighlighted
		Return False
	End Function

	Private mEvaluateClick As Boolean
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Handles and excludes the double click handling.<br/>
	''' Returns the state we had when last check was made.
	''' </summary>
	''' <value>State as boolean.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property EvaluateClick() As Boolean Implements IQDBarItem.EvaluateClick
		Get
			' Reading this clears it: the first read during click handling returns True, and
			' any later read returns False until the next click.
			Dim bRet As Boolean = mEvaluateClick
			mEvaluateClick = False
			Return bRet
		End Get
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' If the reference command notiefes about its status changes then the menubar 
	''' has to be changed for some of its properties.<br/>
	''' Tis sub is used to react on this notifications changing the menubar item's properties
	''' e.g. visibility and enabled state..
	''' </summary>
	''' <param name="iSender">Must be a QDbCommand.</param>
	''' <param name="iE">Event args as QDaEventArgs.</param>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs) Handles mCommand.CommandChanged
		If Not mCommand Is Nothing Then
			ImageIndex = mCommand.IconId
			Text = mCommand.Description(QDeDescriptionType.MenuBar)
			Visible = mCommand.Visible
			Enabled = mCommand.Enabled
		End If
	End Sub


	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Inserts the needed menubaritems of the QDbcommand as childs to this bar.<br/> 
	''' </summary>
	''' <param name="iSender">Must be a QDbCommand.</param>
	''' <param name="ie">Event args as QDaEventArgs.</param>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Private Sub AddBarHandler(ByVal iSender As QDbCommandBase, ByVal ie As QDaEventArgs) Handles mCommand.AddBar
		Dim oBars As BarManager = Manager
		Dim oBar As BarItem

		' Only message correction commands rebuild the children; for any other command type,
		' Items is left unchanged.
		If TypeOf mCommand Is QDbCommandMessageCorrect Then
			Dim oCommand As QDbCommandMessageCorrect = CType(mCommand, QDbCommandMessageCorrect)
			Dim sMessageCorrect As String

			' The children are rebuilt in the order of CorrectionCommands. An ID with no
			' matching item in the manager is skipped, and only the first item with a matching
			' ID is added.
			Items.Clear()
			For Each sMessageCorrect In oCommand.CorrectionCommands
				For Each oBar In oBars.Items
					If oBar.ID = sMessageCorrect Then
						Items.Add(oBar)
						Exit For
					End If
				Next
			Next
		End If
	End Sub

	Public Overrides Property Enabled() As Boolean
		Get
			Return MyBase.Enabled
		End Get
		Set(ByVal Value As Boolean)
			MyBase.Enabled = Value
		End Set
	End Property

	Public Overrides Sub OnPopupClosed(ByVal args As EventArgs)
		MyBase.OnPopupClosed(args)
		' The shared paint flag is reset only after the base has finished closing the popup.
		QDiBarItem.IsContextMenuPaint = False
	End Sub


	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Overrides the OnItemClicked event to block double clicks.
	''' </summary>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Protected Overrides Sub OnItemClicked(ByVal args As EventArgs)
		' The flag is True only while the click is processed, so EvaluateClick returns True
		' only to code called from the base OnItemClicked.
		mEvaluateClick = True
		Dim bCancel As Boolean
		' A hidden or disabled item swallows the click completely.
		If Visible AndAlso Enabled Then
			If QDiBarItem.IsToolbarClick Then
				QDiBarItem.OnToolbarClicked(bCancel)
			End If
			' bCancel stays False unless the toolbar hook sets it, in which case the base
			' click is suppressed.
			If Not bCancel Then
				MyBase.OnItemClicked(args)
			End If
		End If
		mEvaluateClick = False
	End Sub

End Class
