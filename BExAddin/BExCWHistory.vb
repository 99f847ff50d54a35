' Shared step history with a cursor. Add appends and advances the cursor, Back steps the cursor
' down and removes the step there, Next moves forward only while a later step exists, and Remove
' keeps the cursor aligned.
#Region "Imports"

#End Region

Public Class BExCWHistory

#Region "Member"
	Private Shared pHistory As New ArrayList
	Private Shared pCurrentIndex As Integer = 0
#End Region

	''' <summary>
	''' Returns Nothing when the history is empty. Example: after three Adds the cursor is 3, so
	''' Back returns index 2, removes it, and leaves both cursor and count at 2.
	''' </summary>
	Friend Shared Function Back() As BExCWStep
		Dim lStep As BExCWStep
		If pHistory.Count > 0 Then
			pCurrentIndex = pCurrentIndex - 1
			lStep = CType(pHistory.Item(pCurrentIndex), BExCWStep)
			pHistory.RemoveAt(pCurrentIndex)
		End If
		Return lStep
	End Function

	Friend Shared Function [Next]() As BExCWStep
		If pCurrentIndex < pHistory.Count - 1 Then
			pCurrentIndex = pCurrentIndex + 1
			Return CType(pHistory.Item(pCurrentIndex), BExCWStep)
		End If
		Return Nothing
	End Function

	Friend Shared Sub Add(ByVal iStep As BExCWStep)
		pHistory.Add(iStep)
		pCurrentIndex = pCurrentIndex + 1
	End Sub

	Friend Shared Sub Insert(ByVal iIndex As Integer, ByVal iStep As BExCWStep)
		pHistory.Insert(iIndex, iStep)
	End Sub

	Friend Shared Sub Remove(ByVal iStep As BExCWStep)
		Dim lIndex As Integer = pHistory.IndexOf(iStep)
		If lIndex >= 0 Then
			pHistory.RemoveAt(lIndex)
			' Removing an entry that lies before the cursor shifts later entries down by one, so
			' the cursor follows them.
			If lIndex < pCurrentIndex Then pCurrentIndex = pCurrentIndex - 1
		End If
	End Sub

End Class
