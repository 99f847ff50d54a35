' Radio button that can fit its height to its wrapped text and can switch to system drawing. When
' AutoHeight is on, DoResize measures the text wrapped to a width 8 pixels narrower than the
' control and sets Height to that text height plus 4. Changes to the text, the size and AutoHeight
' all go through DoResize. ThemesEnabled only ever sets FlatStyle to System and does not restore
' another style when it is cleared.
Option Explicit On 

Imports System.ComponentModel
Imports Syncfusion.Windows.Forms

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' Implements the RadioButton functionality in the QueryDesigner.<br/>
''' Adds theme specific capabilities to th default control.<br/>
''' 
''' Uses RadioButton as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-02</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiRadioButton
	Inherits RadioButton
	Implements ComponentModel.ISupportInitialize

#Region "private members"
	Private mAutoHeight As Boolean
	Private mThemesEnabled As Boolean
#End Region

	<Description("If True the control changes its height to display its full content"), _
	Category("QDExtension"), _
	DefaultValue(False)> _
	Public Property AutoHeight() As Boolean
		Get
			Return mAutoHeight
		End Get
		Set(ByVal Value As Boolean)
			mAutoHeight = Value
			DoResize()
		End Set
	End Property

	''' <summary>
	''' DoResize returns at once when AutoHeight is off, so it is called unconditionally here; the
	''' height is fitted before TextChanged handlers run.
	''' </summary>
	Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
		DoResize()
		MyBase.OnTextChanged(e)
	End Sub


	Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
		If AutoHeight Then
			' Setting Height inside DoResize raises SizeChanged again; the flag makes that nested
			' call do nothing, so the base event fires once per outer change and the resize cannot
			' recurse.
			If Not mInSizeChange Then
				mInSizeChange = True
				DoResize()
				MyBase.OnSizeChanged(e)
				mInSizeChange = False
			End If
		Else
			MyBase.OnSizeChanged(e)
		End If
	End Sub

	Private mInSizeChange As Boolean
	Private Sub DoResize()
		If Not mAutoHeight Then Return
		Dim oGraphics As Graphics = CreateGraphics()
		' For a 108-pixel-wide button whose text wraps to 30 pixels, the measurement uses width
		' 100 and Height becomes 34; Height is only assigned when it differs, which avoids an
		' extra SizeChanged.
		Dim oTextSize As Size = oGraphics.MeasureString(Text, Font, Width - 8).ToSize()
		oGraphics.Dispose()
		If Height <> oTextSize.Height + 4 Then
			Height = oTextSize.Height + 4
		End If
	End Sub

	Public Overridable Property ThemesEnabled() As Boolean
		Get
			Return mThemesEnabled
		End Get
		Set(ByVal Value As Boolean)
			mThemesEnabled = Value
			If Value Then
				FlatStyle = FlatStyle.System
			End If
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Overrides the initialization procedure.<br/>
	''' </summary>
	''' <history>
	''' 2003-08-05   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit

	End Sub

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Overrides the deinitialization procedure.<br/>
	''' </summary>
	''' <history>
	''' 2003-08-05   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit

	End Sub
End Class
