''' <summary>
''' Builds the right-click menu for a message-list item: it first passes the clicked cell's position
''' to the item, then offers exactly one show-or-hide entry for each of success, information and
''' warning messages. The shadowed Item property gives typed access to the base item.
''' </summary>
<CLSCompliant(False)> _
Public Class BExItemMessageListContextMenu
	Inherits BExItemContextMenu

	Public Shadows ReadOnly Property Item() As BExItemMessageList
		Get
			' Throws InvalidCastException if the base item is not a BExItemMessageList.
			Return DirectCast(MyBase.Item, BExItemMessageList)
		End Get
	End Property

       Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
           ' Late-bound call that uses the first area of the selection, where Areas is indexed
           ' from 1.
           Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)

           ' All show entries are added before any hide entries, so the menu groups them that way.
           If Not Item.DisplaySuccess Then
               Me.AddMenuItemDisplaySuccess(0)
           End If

           If Not Item.DisplayInformation Then
               Me.AddMenuItemDisplayInformation(0)
           End If

           If Not Item.DisplayWarnings Then
               Me.AddMenuItemDisplayWarnings(0)
           End If

           If Item.DisplaySuccess Then
               Me.AddMenuItemDoNotDisplaySuccess(0)
           End If

           If Item.DisplayInformation Then
               Me.AddMenuItemDoNotDisplayInformation(0)
           End If

           If Item.DisplayWarnings Then
               Me.AddMenuItemDoNotDisplayWarnings(0)
           End If

       End Function

	Friend Sub New(ByVal iItem As BExExcelItem)
		' Passes the Excel application's window handle to the base menu.
		MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
	End Sub

End Class
