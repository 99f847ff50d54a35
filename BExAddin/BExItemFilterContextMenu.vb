' Builds the right-click menu for filter items by extending the base item menu with back,
' back-to-start and query properties entries.
Imports BExAddIn
Imports dramevel.ip.bi.analyzer.api.exceptions
Imports dramevel.ip.bi.analyzer.api.query
Imports dramevel.ip.bi.analyzer.api.xcelsius
Imports dramevel.ip.bi.base.exceptions
Imports dramevel.ip.bi.extsvy.universe

''' <summary>
''' Creates context menu when clicking on filter items in the BI area
''' </summary>
Public Class BExItemFilterContextMenu
    Inherits BExItemContextMenu

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        ' When the base build returns True, Exit Function returns False and none of these entries
        ' are added.
        If MyBase.BuildMenu(iAreas) Then Exit Function

        Me.AddMenuItemBack()

        Me.AddMenuItemBackToStart()
        Me.AddSeparator()
        Me.AddMenuItemQueryPropertiesDialog()

        Return True

    End Function

    Friend Sub New(ByVal iItem As BExExcelItem)
        ' Passes the Excel application window handle, converted to Integer, to the base menu.
        MyBase.New(iItem, CInt(BExConnect.ExcelApplication.HWNd))
    End Sub

End Class
