' Builds the right-click menu for a condition list item: the clicked cell is mapped to a row of
' the list, and when a condition sits on that row, an entry to toggle its state is added.
Imports dramevel.bi.et.analyzer.api

<System.CLSCompliant(False)> _
Partial Public Class BExItemConditionListContextMenu
    Inherits BExItemContextMenu

    Public Shadows ReadOnly Property Item() As BExItemConditionList
        Get
            ' The base stores the item as its general type; this cast exposes the condition-list
            ' members that BuildMenu uses.
            Return CType(MyBase.Item, BExItemConditionList)
        End Get
    End Property

    Private Sub AddMenuItemCreateException(ByVal lException As dramevel.bi.et.analyzer.api.BExException)
    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As dramevel.bi.et.analyzer.api.BExException)
    End Sub

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        If MyBase.BuildMenu(iAreas) Then
            Return False
        End If
        Dim lPt As Point
        Dim lCondition As BExCondition
        ' Only the first cell of the selected areas counts; a Y of 0 selects Condition(1).
        lPt = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
        lCondition = Item.Condition(lPt.Y + 1)
        If Not lCondition Is Nothing Then
            AddMenuItemToggleConditionState(lCondition)
        End If
        Return True
    End Function

    Friend Sub New(ByVal iItem As BExItemConditionList)
        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
    End Sub
End Class
