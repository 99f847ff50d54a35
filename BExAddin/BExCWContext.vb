' Process-wide shared state for the command wizard. It holds the current BExItemButton, a
' UseRanges flag, and a SelectionChanged event that other classes fire through
' RaiseSelectionChanged.
#Region "Imports"

#End Region

Public Class BExCWContext

#Region "Member"
	Private Shared pItem As BExItemButton
	Private Shared pUseRanges As Boolean
#End Region

#Region "Events"

	Friend Shared Event SelectionChanged(ByVal iSender As BExCWBaseParamSelection)

#End Region

	''' <summary>
	''' A shared event can only be raised inside its declaring class, so other types call this
	''' method to notify subscribers.
	''' </summary>
	Friend Shared Sub RaiseSelectionChanged(ByVal iSender As BExCWBaseParamSelection)
		RaiseEvent SelectionChanged(iSender)
	End Sub

	Friend Shared Property Item() As BExItemButton
		Get
			Return pItem
		End Get
		Set(ByVal value As BExItemButton)
			pItem = value
		End Set
	End Property

	Friend Shared Property UseRanges() As Boolean
		Get
			Return pUseRanges
		End Get
		Set(ByVal value As Boolean)
			pUseRanges = value
		End Set
	End Property

End Class
