' Builds the context menu for a radio-button item on top of the shared item menu, narrowing the
' inherited item to the radio type.
Imports System.Drawing
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api
Imports dramevel.ip.bi.xl.Addin.Tasks
Imports Microsoft.VisualBasic

<CLSCompliant(False)> _
Public Class BexItemRadioContextMenu
    Inherits BExItemContextMenu


    Friend Sub New(ByVal iItem As BExItemRadio)

        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
    End Sub

    Private Sub AddMenuItemCreateException(ByVal lException As BExException)

    End Sub

    Private Sub AddMenuItemDeleteException(ByVal lException As BExException)

    End Sub

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        ' A True result from the base build makes this override return False at once.
        If MyBase.BuildMenu(iAreas) Then Return False


        ' Only the first area's column and row are used.
        Dim lPoint As Point = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)


    End Function

    Public Shadows ReadOnly Property Item() As BExItemRadio
        Get
            ' The constructor hands the base only a BExItemRadio, so this cast matches that item.
            Return CType(MyBase.Item, BExItemRadio)
        End Get
    End Property


End Class
