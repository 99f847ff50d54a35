' Renders the data provider's request conditions as a two-column worksheet block, one row per
' condition: the condition text on the left, and its state text plus a clickable toggle icon on
' the right. RenderData calls RenderClearOldRange to clear the previous output, resizes the item
' range to the condition count, writes each row and stores each condition in pDic under its
' 1-based row index. Toggle shapes are kept in the inherited shape list and cached in
' pToggleIconList, so a later render moves an existing icon rather than adding another. Clicking
' an icon flips the state of the condition found by the shape's Command. GetAttributes and
' SetAttributes save and restore the autofit flag, and SetAttributes also rebuilds the icon cache
' from shapes already loaded.
Option Explicit On 

Imports Microsoft.Office.Interop
Imports System.Collections
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.data.model
Imports dramevel.bi.et.common

<CLSCompliant(False)> _
Public Class BExItemConditionList
    Inherits BExExcelItem
    Private Const cShapeCondition As String = "ConditionShape"

    Private WithEvents pMessages As BExMessages
    ''' <summary>
    ''' Saved as "X" or an empty value under AUTOFIT, and read back the same way.
    ''' </summary>
    Private pAutoFit As Boolean
    ''' <summary>
    ''' Maps an icon key (element UId when created, shape Command when restored) to its BExShape;
    ''' cleared only together with the shape list.
    ''' </summary>
    Private pToggleIconList As IDictionary
    ''' <summary>
    ''' Row index (1 for the first row) to BExCondition, rebuilt on each render; Condition reads
    ''' from it.
    ''' </summary>
    Private pDic As IDictionary = New Hashtable()


    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Return pAutoFit
        End Get
    End Property

    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim list As New ArrayList()

            list.Add(BExItemContextMenu.BExEntries.ToggleConditionState)

            Return CType(list.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertiesForm() As System.Windows.Forms.Form
        Get
            Return New BExItemConditionListProperties(Me)
        End Get
    End Property

    Public Sub New()
        pToggleIconList = New Hashtable()
    End Sub

    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
    End Sub

    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.ToggleConditionState) = BExItemContextMenu.BExVisibility.Always
    End Sub

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.DesignShapeConditionFg)
        End Get
    End Property

    ''' <summary>
    ''' Returns Nothing for an index not filled by the last render, because Hashtable.Item yields
    ''' Nothing for a missing key.
    ''' </summary>
    Friend Function Condition(ByVal iIndex As Integer) As BExCondition
        Return CType(pDic.Item(iIndex), BExCondition)
    End Function

    ''' <summary>
    ''' Base attributes come first, then AUTOFIT as "X" for true or empty for false, which is the
    ''' same test SetAttributes applies.
    ''' </summary>
    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim lList As New ArrayList()

        lList.AddRange(MyBase.GetAttributes())
        Dim lAutofit As New BExDeSer_ItemProp()

        lAutofit.Name = "AUTOFIT"
        If pAutoFit = True Then
            lAutofit.Value = "X"
        Else
            lAutofit.Value = ""
        End If
        lList.Add(lAutofit)

        Return DirectCast(lList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())

    End Function

    ''' <summary>
    ''' ACTIVE and VARIANT both count as switched on and are turned off; any other state is turned
    ''' on. If no condition matches the key, nothing happens.
    ''' </summary>
    Protected Overrides Sub OnIconClickThreaded(ByVal iShape As BExShape)
        Dim lCond As BExCondition = DataProvider.Request.Conditions(iShape.Command)
        If Not lCond Is Nothing Then
            If lCond.Active = BExCondition.BExConditionState.ACTIVE Or lCond.Active = BExCondition.BExConditionState.VARIANT Then
                lCond.SetActive(False)
            Else
                lCond.SetActive(True)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clears the current Range, the row map, every shape and the address stored under ExcelName,
    ''' in that order, logging failures instead of raising them.
    ''' </summary>
    Protected Overrides Sub RenderClearOldRange()
        Try
            Range.Clear()
        Catch ex As System.NullReferenceException
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & ex.Message)
        End Try

        pDic.Clear()

        If Not oShapeList Is Nothing Then
            Dim shape As BExShape
            For Each shape In oShapeList
                If Not shape Is Nothing Then
                    Try
                        ' A COMException while hiding is ignored so that the handler removal and
                        ' Free still run for that shape.
                        shape.Visible = MsoTriState.msoFalse
                    Catch ex As COMException

                    End Try
                    RemoveHandler shape.Clicked, AddressOf OnIconClick
                    shape.Free()
                End If
            Next
            oShapeList.Clear()
            pToggleIconList.Clear()
        End If

        Try
            If ExcelName <> "" Then
                Dim lAddress As String = CType(Application.GetExcelValueForName(ExcelName), String)
                If Not lAddress Is Nothing Then
                    ' Keeps only the part after the last "!", so "='Sheet 1'!$C$5:$D$7" becomes
                    ' "$C$5:$D$7" and is then cleared on the item's worksheet.
                    lAddress = lAddress.Substring(lAddress.LastIndexOf("!") + 1)
                    Range(CType(Worksheet.Name, String), lAddress).Clear()

                End If
            End If
        Catch ex As COMException
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & ex.Message)
        Catch ex As NullReferenceException
            System.Diagnostics.Trace.WriteLine("BExItemGrid.RenderClearOldRange: Could not clear the excel Name address " & ex.Message)
        End Try
    End Sub


    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)

        Try
            ' Guards in order: no provider clears the output, no range deletes the item, and
            ' unchanged data returns without drawing.
            If DataProvider Is Nothing Then
                RenderClearOldRange()
                Return
            End If

            If Range Is Nothing Then
                Application.Items.Delete(Me.Name)
                Return
            End If

            If DataChanged = False Then
                Return
            End If

            SetDataChanged()

            Trace.WriteLine("Rendering of ConditionList :" & Name)

            ' Draws only outside design mode and only when there is at least one condition;
            ' otherwise the earlier output stays as it is.
            If BExMenu.DesignMode = False And Not DataProvider Is Nothing AndAlso Not DataProvider.Request Is Nothing AndAlso Not DataProvider.Request.Conditions Is Nothing AndAlso DataProvider.Request.Conditions.Count > 0 Then
                RenderClearOldRange()

                With Me
                    ' Spans one row per condition over two columns; for example, a range starting
                    ' at C5 with 3 conditions becomes C5:D7.
                    .RangeAddress = CType(Worksheet.Range(Worksheet.Cells(Range.Row, Range.Column), Worksheet.Cells(Range.Row + DataProvider.Request.Conditions.Count - 1, Range.Column + 1)).Address, String)

                End With

                MergeStyles(True)

                Dim lIndex As Integer = 1

                Dim lPoint As Point

                Dim lLocation As New Point
                Dim cell As Object

                lLocation.X = CType(Range.Column, Integer)
                lLocation.Y = CType(Range.Row, Integer)

                Dim lCond As BExCondition
                For Each lCond In DataProvider.Request.Conditions
                    Worksheet.Cells(lLocation.Y + lIndex - 1, lLocation.X) = lCond.Text
                    cell = Worksheet.Cells(lLocation.Y + lIndex - 1, lLocation.X + 1)
                    cell.IndentLevel = 2
                    BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, CType(cell.Address, String), "SAPBEXstdItem")
                    If lCond.Active = BExCondition.BExConditionState.ACTIVE Then
                        ' The two leading spaces, together with IndentLevel 2, leave room at the
                        ' left of the state cell for the icon.
                        cell.Value = "  " & BExAddInTexts.Active
                    ElseIf lCond.Active = BExCondition.BExConditionState.VARIANT Then
                        cell.Value = "  " & BExAddInTexts.Variant
                    Else
                        cell.Value = "  " & BExAddInTexts.InActive
                    End If

                    ' Places the icon 4 points right of and 2 points below the state cell's
                    ' top-left corner.
                    lPoint.X = CType(cell.Left + 4, Integer)
                    lPoint.Y = CType(cell.Top + 2, Integer)
                    RenderToggleShape(lPoint, CType(lCond.ElementUId, String))

                    ' Hashtable.Add throws on a duplicate key; it is safe here because
                    ' RenderClearOldRange emptied pDic and lIndex grows by one each row.
                    pDic.Add(lIndex, lCond)
                    lIndex += 1
                Next

                oAutofitRangeAddress = RangeAddress

                If ExcelName <> "" Then
                    ' Single quotes in the sheet name are doubled, so a sheet named Q1's gives
                    ' ='Q1''s'!$C$5:$D$7.
                    Application.SetNameAddress(ExcelName, ("='" & Worksheet.Name.Replace("'", "''") & "'!" & RangeAddress))
                End If

            End If
        Catch ex As Exception
            ' Any exception stops the render part-way and is passed to BExXMessage.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Creates an icon only the first time a UId is seen, and registers it in both the shape list
    ''' and the cache so that RenderClearOldRange frees it later. Repeat calls only move it.
    ''' </summary>
    Private Sub RenderToggleShape(ByVal iPoint As Point, ByVal iElementUId As String)
        Dim lShape As BExShape

        If Not pToggleIconList.Contains(iElementUId) Then
            lShape = BExShape.CreateShapeFromFile(iElementUId, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.DesignShapeFilters), Me, "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
            lShape.Visible = MsoTriState.msoTrue
            oShapeList.Add(lShape)
            pToggleIconList.Add(iElementUId, lShape)
            AddHandler lShape.Clicked, AddressOf OnIconClick
        Else
            lShape = CType(pToggleIconList(iElementUId), BExShape)
        End If

        lShape.Left = iPoint.X
        lShape.Top = iPoint.Y
    End Sub


    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        MyBase.SetAttributes(iParameter)
        If iParameter.Item("AUTOFIT", 0) = "X" Then
            pAutoFit = True
        Else
            pAutoFit = False
        End If

        Dim lShapeList As IDictionary = iParameter.ItemList(cShapeCondition)

        Dim shape As BExShape
        ' Keys the restored shapes by Command, so the next RenderToggleShape reuses them instead
        ' of creating duplicates.
        For Each shape In oShapeList
            If Not pToggleIconList.Contains(shape.Command) Then
                pToggleIconList.Add(shape.Command, shape)
            End If
        Next
    End Sub

    ''' <summary>
    ''' When IsSubSet places the clicked range within the item's Range, Excel's own menu is
    ''' cancelled. While BExThreads is busy no menu appears at all. Otherwise the condition list's
    ''' runtime or design menu opens at the cursor.
    ''' </summary>
    Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        If IsSubSet(Me.Range, Me.Range(iSheetName, iRangeAddress)) Then
            eCancel = True

            If BExThreads.IsBusy(False) Then
                Return
            End If

            Dim x As Integer = Cursor.Position.X
            Dim y As Integer = Cursor.Position.Y
            Dim lContextMenu As New BExItemConditionListContextMenu(Me)
            If BExMenu.DesignMode = False Then
                lContextMenu.ShowContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, x, y)
            Else
                lContextMenu.ShowDesignContextMenu(Me.Range(iSheetName, iRangeAddress).Areas, x, y)
            End If
        End If
    End Sub

End Class
