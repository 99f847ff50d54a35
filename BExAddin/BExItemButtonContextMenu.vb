' Builds the context menu for a button item in the workbook. The constructor hands the button and
' the Excel window handle to the base menu. BuildMenu lets the base class build first, and only if
' that returns False does it pass the first selected area's position to the button.
Imports dramevel.bi.et.analyzer.api

Public Class BExItemButtonContextMenu
    Inherits BExItemContextMenu
#Region " Private Member"

    Private Sub AddMenuItemCreateException(ByVal lException As BExException)
    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As BExException)
    End Sub
#End Region

    ''' <summary>
    ''' The cast always succeeds because the only constructor accepts a BExItemButton.
    ''' </summary>
    Public Shadows ReadOnly Property Item() As BExItemButton
        Get
            Return CType(MyBase.Item, BExItemButton)
        End Get
    End Property

    Protected Overloads Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        ' When the base returns True, the button step below is skipped.
        If MyBase.BuildMenu(iAreas) Then
            Return True
        End If


        ' iAreas is late-bound, so item(1), the first area, is resolved at run time.
        Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)

    End Function

    Friend Sub New(ByVal iItem As BExItemButton)
        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
    End Sub
End Class
