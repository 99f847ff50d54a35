Imports System.Drawing
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.consumption.api

''' <summary>
''' context menu class for filter items
''' </summary>
<CLSCompliant(False)> _
Public Class BexItemDropDownBoxContextMenu
    Inherits BExItemContextMenu

#Region " properties "

    ''' <summary>
    ''' gets the item bound to this menu
    ''' </summary>
    Public Shadows ReadOnly Property Item() As BExItemDropDownBox
        Get
            ' The constructor accepts only a BExItemDropDownBox, so this cast matches the item it
            ' hands to the base class.
            Return CType(MyBase.Item, BExItemDropDownBox)
        End Get
    End Property

#End Region

#Region " methods "

    Private Sub AddMenuItemCreateException(ByVal lException As BExException)
        '' Do nothing; This is now shown via Template "RangeExceptions"

    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As BExException)
        '' Do nothing; This is now shown via Template "RangeExceptions"

    End Sub

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean

        If MyBase.BuildMenu(iAreas) Then
        Else
            ' iAreas is late bound, so item(1) resolves at run time; Office collections are
            ' 1-based, making this the first selected area.
            Dim lCellInfo As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)
        End If
    End Function
#End Region

#Region " start up code "

    ''' <summary>
    ''' instantiates a BexItemDropDownBoxContextMenu
    ''' </summary>
    Friend Sub New(ByVal iItem As BExItemDropDownBox)
        ' The menu is tied to the spreadsheet application's main window handle.
        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
    End Sub

#End Region

End Class
