Option Explicit On

Imports System.Windows.Forms

''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' Implements the Panel extension functionality for the QueryDesigner.<br/>
''' <br/>
''' Uses Panel as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-06-02</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiPanel
	Inherits Panel

	Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
		' Focus is passed on only when the first child is a QDiGrid. In that case the base is
		' not called, so the panel raises no GotFocus event of its own.
		If Me.Controls.Count > 0 AndAlso TypeOf Me.Controls(0) Is QDiGrid Then
			Me.Controls(0).Focus()
		Else
			MyBase.OnGotFocus(e)
		End If
	End Sub

End Class
