' Builds the right-click menu for an exception-list item. BuildMenu lets the base class build
' first and stops if that returns True. Otherwise it maps the first selected area's cell to item
' coordinates and offers a state toggle for the exception on that row.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.layout
Imports dramevel.bi.et.Excellence
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.xMessage

Partial Public Class BExItemExceptionListContextMenu
    Inherits BExItemContextMenu

    Public Shadows ReadOnly Property Item() As BExItemExceptionList
        Get
            Return CType(MyBase.Item, BExItemExceptionList)
        End Get
    End Property

    Private Sub AddMenuItemCreateException(ByVal lException As BExException)

    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As BExException)

    End Sub

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        If MyBase.BuildMenu(iAreas) Then Exit Function

        Dim lException As BExException

        ' Y is shifted by one before the lookup, so coordinate row 0 selects exception 1.
        lException = Item.Exception(Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row).Y + 1)
        If Not lException Is Nothing Then
            AddMenuItemToggleExceptionState(lException)
        End If
    End Function

    Friend Sub New(ByVal iItem As BExItemExceptionList)
        ' The base menu is given the Excel application's window handle.
        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
    End Sub

End Class
