Option Explicit On

Imports System.Windows.Forms


''' -----------------------------------------------------------------------------
''' <b>CLASS PURPOSE:</b><br/>
''' Implements the QDListView functionality of the QueryDesigner.<br/>
''' <br/>
''' Uses ListView as base class.
''' 
''' <br/><b>CLASS HISTORY:</b>
''' <table><tr><th>Date</th><th>What</th></tr> 
''' 
''' <tr><td>2003-07-02</td><td>Creation.</td></tr>
''' 
''' </table>
''' -----------------------------------------------------------------------------
''' 
Friend Class QDiListView
	Inherits ListView

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' ForceCreateHandle exposes the otherwise protected method CreateHandle of the ListView.
	''' </summary>
	''' <history>
	''' 2003-07-02   Created.
	''' </history>
	''' -----------------------------------------------------------------------------
	'''  
	Public Sub ForceCreateHandle()
		' This lets callers create the native list view window before the control is first
		' shown, for operations that need a window handle to exist.
		CreateHandle()
	End Sub

End Class
