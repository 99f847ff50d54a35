' Shows the command overview form modally over the given command collection, after publishing the
' item button to shared BExCWContext state. ShowWizard returns True only when the dialog ends with
' OK.
Imports System.Windows.Forms

Public Class BExCommandWizard

	Private pCommands As BExCWCommands

	Public Sub New(ByVal iCommands As BExCWCommands, ByVal iItem As BExItemButton)
		pCommands = iCommands
		BExCWContext.Item = iItem
	End Sub

	Public Function ShowWizard() As Boolean
		Dim lResult As DialogResult
		Using lFormCommandStart As New BExCWFormCommandOverview(pCommands)
			lResult = lFormCommandStart.ShowDialog
		End Using
		If lResult = DialogResult.OK Then
			Return True
		Else
			Return False
		End If
	End Function

	Public ReadOnly Property Commands() As BExCWCommands
		Get
			Return pCommands
		End Get
	End Property

End Class
