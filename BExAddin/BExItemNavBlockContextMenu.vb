' Builds the right-click menu for a navigation block cell, on top of whatever the base context
' menu adds. BuildMenu lets the base class try first. Only when the base declines does it look up
' the characteristic under the first selected area and add navigation, input, filter, drill, sort
' and dialog entries for it.
Option Explicit On 


Imports BExCommunication
Imports BExCommon
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports BExThemes

Imports dramevel.bi.et.analyzer
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.communication
Imports dramevel.bi.et.analyzer.shared

Public Class BExItemNavBlockContextMenu
    Inherits BExItemContextMenu
    ''' <summary>
    ''' Typed reference to the item passed to the constructor, read for its AllowNavigation setting.
    ''' </summary>
    Private pItem As BExItemNavBlock

    Protected Overrides Function BuildMenu(ByVal iAreas As Object) As Boolean
        ' When the base class has built the menu, this returns at once without adding entries, and
        ' the result stays False because it is never set on this path.
        If MyBase.BuildMenu(iAreas) Then
            Exit Function
        End If

        Dim lCoordinates As Point
        lCoordinates = Item.GetItemCoordinates(iAreas.item(1).Column, iAreas.item(1).Row)

        ' Without a data provider and a request, nothing is added and the result is False.
        If Not Item.DataProvider Is Nothing Then
            If Not Item.DataProvider.Request Is Nothing Then

                'exclude the uncritically characteristics (no possible key) which are not displayed as structure element
                Dim lInfoObject As BExDimension
                ' Only the first selected area's address is looked up, and a cell with no
                ' characteristic behind it ends the build with no entries added.
                lInfoObject = Item.GetInfoObjectFromLocation(Item.Application.Workbook.Name, Item.Worksheet.Name, iAreas.item(1).Address)

                If lInfoObject Is Nothing Then
                    Exit Function
                End If

                'control for allowNavigation must not impact generating the characteristic property dialog
                If pItem.AllowNavigation Then
                    AddMenuItemBack()
                    AddMenuItemBackToStart()
                    AddSeparator()

                    ' Check and submit entries appear only for an online request that accepts
                    ' input.
                    If Item.DataProvider.Request.State.IsOnline Then
                        If Item.DataProvider.Request.Properties.AllowInput Then
                            AddMenuItemCheckValues(Item.DataProvider)
                            AddMenuItemSubmitValues(Item.Application)
                            AddSeparator()
                        End If
                    End If

                    If Not lInfoObject Is Nothing Then

                        AddMenuItemSelectFilterValue(lInfoObject)
                        AddMenuItemRemoveFilter(lInfoObject.Filters)

                        ' Local formulas are offered only for structure elements, and
                        ' expand-to-level only for an active hierarchy.
                        If lInfoObject.IsStructure Then
                            AddMenuItemAddLocalFormula(lInfoObject)
                        End If

                        AddMenuItemDrillDown(lInfoObject, False)
                        AddMenuItemRemoveDrillDown(lInfoObject)
                        AddMenuItemDrillAcross(lInfoObject, 0)

                        AddSeparator()
                        If lInfoObject.HierarchyActive Then
                            AddMenuItemExpandToLevel(lInfoObject)
                        End If
                        BuildMenuSort(lInfoObject)

                    End If
                End If

                If Not lInfoObject Is Nothing Then
                    AddMenuItemCharacteristicPropertiesDialouge(lInfoObject)
                End If

                AddMenuItemQueryPropertiesDialog()

                BuildMenu = True
            End If
        End If
    End Function

    Friend Sub New(ByVal iItem As BExExcelItem)
        MyBase.New(iItem, BExConnect.ExcelApplication.HWNd)
        ' CType throws if the item is not a BExItemNavBlock, so this menu can only be created for
        ' navigation blocks.
        pItem = CType(iItem, BExItemNavBlock)
    End Sub

End Class
