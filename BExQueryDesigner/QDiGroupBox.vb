' Container control that can draw its Text as a header with a horizontal rule and hands the layout
' of its children to the oLayout object. When GroupLabelDisplay is on, OnPaint draws the header
' and DisplayRectangle starts the client area one font height lower, so children sit below it.
' GroupLayout and the LayoutExtension extender members all forward to oLayout, which the
' constructor binds to this instance after InitializeComponent. The color and text setters repaint
' only when the value changes; GroupLabelDisplay repaints on every assignment.
Imports dramevel.bi.et.common
Imports System.Windows.Forms
Imports System.ComponentModel
Imports System.Drawing

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' 
''' Implements the extended QDiGroupBox functionality in the QueryDesigner.<br/>
''' <br/>
''' Provides propeties for <br/>
''' 1) Handled label color and usage display usage.<br/>
''' 2) And layout functionality per group.<br/>
''' <br/>
''' Uses QDiPanel as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-02</td><td>Creation.</td></tr>
''' <tr><td>2003-06-20</td><td>Added layout Property.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
<ProvideProperty("LayoutExtension", GetType(Control))> _
Partial Friend Class QDiGroupBox
	Implements IExtenderProvider

	Public Sub New()
		MyBase.New()

		'This call is required by the Windows Form Designer.
		InitializeComponent()

		'Add any initialization after the InitializeComponent() call
		OnNew()
	End Sub

	''' <summary>
	''' Runs after InitializeComponent, so oLayout is available here, and registers this group as
	''' the container that oLayout works on.
	''' </summary>
	Private Sub OnNew()
		oLayout.SetLayoutContainer(Me)
	End Sub

	''' <summary>
	''' Transparent marks "no custom color": GetGroupTextColor then falls back to ForeColor, so
	''' assigning Transparent reverts the header to the inherited color.
	''' </summary>
	Private mGroupTextColor As Color = Color.Transparent
	Private mGroupLabelDisplay As Boolean = False

	Private Function GetGroupTextColor() As Color
		If mGroupTextColor.Equals(Color.Transparent) Then
			Return ForeColor
		Else
			Return mGroupTextColor
		End If
	End Function

#Region "overrides"
	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		If GroupLabelDisplay Then
			Dim oPen As New Pen(SystemColors.ControlDark)
			Dim oBrush As New SolidBrush(GetGroupTextColor())
			' Vertical middle of the header text; with a Font.Height of 13 this is 13 \ 2 + 1 = 7.
			' The rule runs from the end of the measured text to 5 pixels short of the right edge,
			' clamped to 0 for very narrow controls.
			Dim iY As Integer = Font.Height \ 2 + 1
			Dim iStartLine As Integer = e.Graphics.MeasureString(Text, Font).ToSize().Width

			e.Graphics.DrawString(Text, Font, oBrush, 0, 0)
			e.Graphics.DrawLine(oPen, iStartLine, iY, Math.Max(Width - 5, 0), iY)
			oPen.Dispose()
			oBrush.Dispose()
		End If
		' The header is drawn before the base paint, so the base call and any Paint handlers draw
		' on top of it.
		MyBase.OnPaint(e)
	End Sub
	Protected Overrides Sub OnLayout(ByVal levent As System.Windows.Forms.LayoutEventArgs)
		MyBase.OnLayout(levent)
	End Sub
#End Region

#Region "Layout"
	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Returns the client rectangle of the groupbox.
	''' </summary>
	''' <value>Client rectangle as Rectangle structure.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Overrides ReadOnly Property DisplayRectangle() As System.Drawing.Rectangle
		Get
			' With the header shown, the top is set to one font height and the height shrinks by
			' the same amount: a base rectangle of (0, 0, 200, 100) with Font.Height 13 becomes
			' (0, 13, 200, 87). Y is assigned, not added, so any top offset from the base is
			' replaced.
			Dim rc As Rectangle = MyBase.DisplayRectangle
			If GroupLabelDisplay Then
				rc.Y = Font.Height
				rc.Height = rc.Height - rc.Y
			End If
			Return rc
		End Get
	End Property
#End Region

#Region "Control Properties"
	''' -----------------------------------------------------------------------------
	''' 
	''' <summary>
	''' Overrides the Text property of Panel, because the default of Panel is Browsable(false).
	''' </summary>
	''' <value>Text.</value>
	''' <history>
	''' 2003-06-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	''' 
	<Browsable(True), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
	Public Overrides Property Text() As String
		Get
			Return MyBase.Text
		End Get
		Set(ByVal Value As String)
			If Value <> MyBase.Text Then
				MyBase.Text = Value
				Refresh()
			End If
		End Set
	End Property

<Description("Color of the group label"), Category("QDExtension")> _
Public Property GroupTextColor() As Color
		Get
			Return mGroupTextColor
		End Get
		Set(ByVal Value As Color)
			If Not Value.Equals(mGroupTextColor) Then
				mGroupTextColor = Value
				Refresh()
			End If
		End Set
	End Property

	<Description("Enables the displaying of group label text"), _
	 Category("QDExtension"), _
	 DefaultValue(False)> _
	Public Property GroupLabelDisplay() As Boolean
		Get
			Return mGroupLabelDisplay
		End Get
		Set(ByVal Value As Boolean)
			mGroupLabelDisplay = Value
			Refresh()
		End Set
	End Property

	<Description("Auto layout this group"), Category("QDExtension"), DesignerSerializationVisibility(DesignerSerializationVisibility.Content), TypeConverter(GetType(QDhLayoutBaseConverter))> _
	Public Property GroupLayout() As QDdLayoutBase
		Get
			Return oLayout
		End Get
		Set(ByVal Value As QDdLayoutBase)
			' Copies the settings of Value into the existing oLayout instead of replacing the
			' object, so the container binding made in OnNew is kept.
			oLayout.InitFromLayout(Value)
		End Set
	End Property

	''' <summary>
	''' Found by name by the designer: GroupLayout is written to generated code only when it differs
	''' from QDdLayoutBase.Empty, and ResetGroupLayout backs the property grid's Reset command.
	''' </summary>
	Private Function ShouldSerializeGroupLayout() As Boolean
		Return Not oLayout.Equals(QDdLayoutBase.Empty)
	End Function

	Private Sub ResetGroupLayout()
		oLayout.ResetLayout()
	End Sub

	''' <summary>
	''' Decides which controls receive the LayoutExtension property declared by ProvideProperty on
	''' the class; the decision is left to oLayout.
	''' </summary>
	Private Function CanExtend(ByVal iExtendee As Object) As Boolean Implements IExtenderProvider.CanExtend
		Return oLayout.CanExtend(iExtendee)
	End Function

	''' <summary>
	''' GetLayoutExtension and SetLayoutExtension are the accessor pair the designer binds to the
	''' provided LayoutExtension property; both keep the per-control data in oLayout.
	''' </summary>
	<Category("QDExtension"), EditorBrowsable(EditorBrowsableState.Never), Description("Specific layout information for this control")> _
	Public Function GetLayoutExtension(ByVal iControl As Control) As QDhLayoutExtension
		Return oLayout.GetLayoutExtension(iControl)
	End Function

	<EditorBrowsable(EditorBrowsableState.Never), Category("QDExtension"), Description("Specific layout information for this control")> _
	Public Sub SetLayoutExtension(ByVal iControl As Control, ByVal iValue As QDhLayoutExtension)
		oLayout.SetLayoutExtension(iControl, iValue)
	End Sub

	<EditorBrowsable(EditorBrowsableState.Never)> _
	Public Function ShouldSerializeLayoutExtension(ByVal iControl As Control) As Boolean
		' Lets oLayout decide, per control, whether its layout extension is written to designer
		' code.
		Return oLayout.ShouldSerializeLayoutExtension(iControl)
	End Function
#End Region

End Class
