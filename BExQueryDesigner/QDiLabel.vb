Option Explicit On 

Imports System.ComponentModel

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' 
''' Implements the Label extension functionality of the QueryDesigner.<br/>
''' Defines additional dhtml properties like showing tooltips, label autosizing.<br/>
''' <br/>
''' Uses Label as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-26</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiLabel
	Inherits Label

#Region "private members"
	Private mAutoHeight As Boolean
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
	''' With AutoHeight set, the height is fitted before the base raises TextChanged, so handlers
	''' already see the new height.
	''' </summary>
	Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
		If AutoHeight Then DoResize()
		MyBase.OnTextChanged(e)
	End Sub


	Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
		If AutoHeight Then
			' Setting Height inside DoResize raises SizeChanged again. The flag stops that
			' nested call, so the base handler runs once for each outer change.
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
		Dim oGraphics As Graphics = CreateGraphics()
		' The text wraps at the current Width, so the height follows the width: a narrower
		' label wraps into more lines and grows taller.
		Dim oTextSize As Size = oGraphics.MeasureString(Text, Font, Width).ToSize()
		oGraphics.Dispose()
		If Height <> oTextSize.Height Then
			Height = oTextSize.Height
		End If
	End Sub
End Class
