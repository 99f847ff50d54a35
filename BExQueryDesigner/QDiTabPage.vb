Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' Implements the QDTabPage functionality of the QueryDesigner.<br/>
''' <br/>
''' Uses TabPage as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-02</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiTabPage
	Inherits TabPage

	''' -----------------------------------------------------------------------------
	''' <exclude/>
	''' 
	''' <summary>
	''' Overrides the BackColor property of TabPage, because the default of TabPage is Browsable(false).<br/>
	''' </summary>
	''' <value>Backcolor.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property BackColor() As Color
		Get
			Return MyBase.BackColor
		End Get
		Set(ByVal Value As Color)

			' Because the designer does not save this property, the Window color set in the
			' constructor applies to every page, whatever the property grid showed.
			MyBase.BackColor = Value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <exclude/>
	''' <summary>
	''' Overrides the AutoScroll property of TabPage, because the default of TabPage is Browsable(false).<br/>
	''' </summary>
	''' <value>Boolean.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property AutoScroll() As Boolean
		Get
			Return MyBase.AutoScroll
		End Get
		Set(ByVal Value As Boolean)
			MyBase.AutoScroll = Value
		End Set
	End Property

	''' <summary>
	''' This flag is kept apart from Visible. This class only stores it and never shows or hides
	''' the page itself.
	''' </summary>
	Private mIsVisibleRequested As Boolean
	''' -----------------------------------------------------------------------------
	''' <exclude/>
	''' <summary>
	''' Stores the current visible state of the tab page
	''' </summary>
	''' <history>
	''' 2003-06-18   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	<DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
	Public Property [IsVisibleRequested]() As Boolean
		Get
			Return mIsVisibleRequested
		End Get
		Set(ByVal Value As Boolean)
			mIsVisibleRequested = Value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Overrides initializer of base class.
	''' </summary>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Sub New()
		MyBase.New()
		' These defaults live only here, because both properties are hidden from designer
		' serialization.
		BackColor = SystemColors.Window
		AutoScroll = True
	End Sub


#Region "Overrides"
	''' -----------------------------------------------------------------------------
	''' <exclude/>
	''' <summary>
	''' Overrides the layout event if the tabpage has a horizontal scroll bar.<br/>
	''' <example>
	'''   <code>
	'''
	'''     QDiTabPage.OnLayout(oEventArg)
	'''     if HScroll=true then ....
	'''
	'''   </code>
	''' </example>
	''' </summary>
	''' <param name="e">The event argument of type LayoutEventArgs.</param>
	''' <history>
	''' 2003-07-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
		Dim oForm As Form

		' The base layout runs first, so HScroll reflects the scroll bars it has just
		' computed.
		MyBase.OnLayout(e)

		If HScroll Then
			' Horizontal scrolling is switched off every time it appears, so the page only
			' ever scrolls vertically.
			HScroll = False
			''+++ Hotfix WNSP01402272-50
			''- Hack to destroy vanished horizontal scroll bar - maybe because anchors and dock settings
			''  are not supported, which leads to a wrong display of controls while scrolling
			oForm = FindForm()
			' Only QDfEditElement forms are nudged. Widening and narrowing by one pixel leaves
			' the width unchanged but makes the form lay itself out again and drop the
			' leftover bar. If this lays the page out again, HScroll is already False, so the
			' block is not re-entered.
			If Not oForm Is Nothing AndAlso TypeOf oForm Is QDfEditElement Then
				oForm.Width = oForm.Width + 1			''trick
				oForm.Width = oForm.Width - 1			''trick
			End If
			''--- Hotfix WNSP01402272-50
		End If

	End Sub

#End Region

End Class
