' Builds the context menu for a checkbox item on top of the base item menu, and falls back to
' reading the first selected area's position from the item when the base build reports False.
Imports dramevel.bi.et.analyzer.api

<CLSCompliant(False)> _
Public Class BexItemCheckBoxContextMenu
    Inherits BExItemContextMenu


    Public ReadOnly Property Item() As BExItemCheckbox
        Get
            ' The constructor only takes a BExItemCheckbox, so this cast holds.
            Return CType(MyBase.Item, BExItemCheckbox)
        End Get
    End Property

    Private Sub AddMenuItemCreateException(ByVal lException As BExException)
    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As BExException)
    End Sub

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean

        If (MyBase.BuildMenu(iAreas)) Then
        Else
            ' iAreas is late-bound; item(1) is its first area, and its Column and Row are passed
            ' as integers.
            Item.GetItemCoordinates(CType(iAreas.item(1).Column, Integer), CType(iAreas.item(1).Row, Integer))
        End If

    End Function
    Friend Sub New(ByVal iItem As BExItemCheckbox)
        ' The Excel application's window handle is converted to Integer for the base menu.
        MyBase.New(iItem, CInt(BExConnect.ExcelApplication.HWNd))
    End Sub

End Class
