Imports dramevel.bi.et.businessobjects
Imports dramevel.bi.et.analyzer.addin.net.mokafe
Imports dramevel.mo.api.bex
Imports System.Runtime.CompilerServices

'**********************************************************************
'*                          T E X T   E L E M E N T                   *
'* Static text element which is not part of the BW HTML templates     *
'**********************************************************************
Public Class BExItemTextElementContextMenu
        Inherits BExItemContextMenu
        ' *** Menu items ***
        ' Generic context menu
        Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
            ' The items below are added only when the base BuildMenu returns False; otherwise
            ' nothing is added here and False is returned.
            If MyBase.BuildMenu(iAreas) Then Return False
            AddMenuItemBack()
            AddMenuItemBackToStart()
            ' The separator sets the two navigation items apart from the query properties entry.
            AddSeparator()
            AddMenuItemQueryPropertiesDialog()
            Return True
        End Function ' BuildMenu

        ' C'tor
        Friend Sub New(ByVal iItem As BExExcelItem)
            ' The base menu gets the Excel application's HWNd, converted to Integer.
            MyBase.New(iItem, CType(BExConnect.ExcelApplication.HWNd, Integer))
        End Sub ' New
    End Class 'BExItemTextElementContextMenu
