' Shows the data provider's exceptions as a two-column worksheet list, with each row holding the
' exception text and an active or inactive label, and a clickable icon over the label cell.
' RenderData clears earlier output through RenderClearOldRange, writes the rows, creates or moves
' icons through RenderToggleShape, and records each exception in pDic by its 1-based row.
' pToggleIconList maps an element id to its icon shape, which is also held in oShapeList, and
' SetAttributes rebuilds that map from restored shapes. Clicking an icon flips the matching
' exception's active state, and a DataChanged event from pMessages forces a re-render.
Option Explicit On 
Imports System.Diagnostics
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.generated
Imports dramevel.bi.et.selector.api
Imports Microsoft.Office.Core

Public Class BExItemExceptionList
    Inherits BExExcelItem

    Const cCreateException As String = "CreateException"
    Const cShapeException As String = "ExceptionShape"

    Private WithEvents pMessages As BExMessages
    ''' <summary>
    ''' Keyed by the exception's element id, which is the shape's Command. Its values are the same
    ''' shapes held in oShapeList, so the two are always cleared together.
    ''' </summary>
    Private pToggleIconList As IDictionary
    ''' <summary>
    ''' Maps the 1-based row within the rendered list to its BExException. RenderData fills it,
    ''' RenderClearOldRange empties it, and Exception reads it.
    ''' </summary>
    Private pDic As IDictionary = New Hashtable


    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim lList As New ArrayList
            lList.Add(BExItemContextMenu.BExEntries.ToggleExceptionState)
            Return CType(lList.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property

    Protected Overrides ReadOnly Property PropertiesForm() As Form
        Get
            Return New BExItemExceptionListProperties(Me)
        End Get
    End Property

    Public Sub New()
        MyBase.New()
        pToggleIconList = New Hashtable
    End Sub

    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
    End Sub

    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.ToggleExceptionState) = BExItemContextMenu.BExVisibility.Always

    End Sub

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.Exceptions_32_16)
        End Get
    End Property

    'Changed visibility of the function to Friend
    'to allow access to the class BExItemExceptionListProperties
    Friend Function [Exception](ByVal iIndex As Integer) As BExException
        ' The index is the 1-based row offset within the list. A key that is not present gives
        ' Nothing from the Hashtable, so rows outside the last render return Nothing.
        Return CType(pDic(iIndex), BExException)
    End Function

    Protected Overrides Function GetAttributes() As BExDeSer_ItemProp()
        Dim lAttributeList As ArrayList

        lAttributeList = New ArrayList
        lAttributeList.AddRange(MyBase.GetAttributes())

        Return CType(lAttributeList.ToArray(GetType(BExDeSer_ItemProp)), BExDeSer_ItemProp())
    End Function
    Private Sub OnDataChanged() Handles pMessages.DataChanged
        RenderData(True)
    End Sub

    Protected Overrides Sub OnIconClickThreaded(ByVal iShape As BExShape)
        ' The icon's Command is the key it was registered under in pToggleIconList, so it finds
        ' the exception that the icon belongs to. An unknown key leaves lException as Nothing and
        ' nothing changes.
        Dim lException As BExException = DataProvider.Request.Exceptions.Item(iShape.Command)

        If lException IsNot Nothing Then
            lException.SetActive(Not (lException.Active))
        End If
    End Sub

    Protected Overrides Sub RenderClearOldRange()
        Dim lShape As BExShape

        Try
            ' A missing or detached range only gets traced, so that the shapes and the named area
            ' are still cleaned up.
            Range.Clear()
        Catch ex As Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemExceptionList.RenderClearOldRange1: " & ex.Message)
        Catch ex As NullReferenceException
            Trace.WriteLine("BExItemExceptionList.RenderClearOldRange2: " & ex.Message)
        End Try

        ' Until the next render, Exception returns Nothing for every row.
        pDic.Clear()

        If oShapeList IsNot Nothing Then

            For Each lShape In oShapeList
                If lShape IsNot Nothing Then
                    Try
                        ' A COM failure while hiding a shape is ignored, so its handler is still
                        ' removed and the shape still freed.
                        lShape.Visible = MsoTriState.msoFalse
                    Catch ex As Runtime.InteropServices.COMException
                    End Try
                    ' The handler is detached before Free, so a freed shape can no longer call
                    ' OnIconClick.
                    RemoveHandler lShape.Clicked, AddressOf OnIconClick
                    lShape.Free()
                End If
            Next
            oShapeList.Clear()
            ' Emptying the map together with oShapeList makes RenderToggleShape create fresh icons
            ' instead of reusing freed ones.
            pToggleIconList.Clear()
        End If

        Try
            If ExcelName <> "" Then
                Dim excelRangeAddress As String = CStr(Application.GetExcelValueForName(ExcelName))
                If Not (excelRangeAddress Is Nothing) Then
                    ' Keeps only the address after the last "!". For example, "='Q1
                    ' data'!$B$5:$C$7" becomes "$B$5:$C$7", which is then cleared on this item's
                    ' worksheet, so a longer earlier list leaves no leftover rows.
                    excelRangeAddress = excelRangeAddress.Substring(excelRangeAddress.LastIndexOf("!") + 1)
                    Range(CStr(Worksheet.Name), excelRangeAddress).Clear()
                End If
            End If
        Catch ex As NullReferenceException
            Trace.WriteLine("BExItemGrid.RenderClearOldRange3: Could not clear the excel Name address " & ex.Message)
        Catch ex As Runtime.InteropServices.COMException
            Trace.WriteLine("BExItemGrid.RenderClearOldRange4: Could not clear the excel Name address " & ex.Message)
        End Try
    End Sub


    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        Try
            ' Without a provider, the earlier output is removed and nothing is drawn.
            If DataProvider Is Nothing Then
                RenderClearOldRange()
                Return
            End If

            If Range Is Nothing Then
                ' When the anchor range no longer exists, the item removes itself from the
                ' application's items.
                Application.Items.Delete(Name)
                Return
            End If

            If Not DataChanged Then
                Return
            End If

            'only render data if something has changed!

            Trace.WriteLine("Rendering of ExceptionList :" & Name)

            If Not BExMenu.DesignMode And Not DataProvider Is Nothing AndAlso DataProvider.Request IsNot Nothing AndAlso DataProvider.Request.Exceptions IsNot Nothing Then
                ' With zero exceptions, the old output is neither cleared nor rewritten.
                If DataProvider.Request.Exceptions.Count > 0 Then
                    RenderClearOldRange()
                    ' The range is sized to count rows by two columns from the anchor. For
                    ' example, an anchor at row 5, column 2 with 3 exceptions gives $B$5:$C$7.
                    RangeAddress = CStr(Worksheet.Range(Worksheet.Cells(Range.Row, Range.Column), Worksheet.Cells(Range.Row + DataProvider.Request.Exceptions.Count - 1, Range.Column + 1)).Address)
                    Me.MergeStyles(True)

                    'Sets position for Display Exception list text and active icon
                    Dim lOldexception As Integer = 1
                    Dim lDisplayPoint As Drawing.Point
                    Dim lIconPoint As Drawing.Point
                    Dim lRangeDisplayExc As Object

                    lDisplayPoint.Y = Range.Row
                    lDisplayPoint.X = Range.Column

                    For Each lCurrentException As BExException In DataProvider.Request.Exceptions

                        ' The row is the anchor row plus the counter minus 1, so the first
                        ' exception lands on the anchor row.
                        Worksheet.Cells(lDisplayPoint.Y + lOldexception - 1, lDisplayPoint.X) = lCurrentException.Text
                        lRangeDisplayExc = Worksheet.Cells(lDisplayPoint.Y + lOldexception - 1, lDisplayPoint.X + 1)

                        BExConnect.AssignStyle(Application.Workbook.name, Worksheet.name, lRangeDisplayExc.Address, "SAPBEXstdItem")

                        If lCurrentException.Active Then
                            lRangeDisplayExc.Value = "  " + BExAddInTexts.Active
                        Else
                            lRangeDisplayExc.Value = "  " + BExAddInTexts.InActive
                        End If
                        ' The icon sits 4 points right and 2 points down from the top-left of the
                        ' status cell, and it moves with that cell.
                        lIconPoint.X = lRangeDisplayExc.Left + 4
                        lIconPoint.Y = lRangeDisplayExc.Top + 2

                        RenderToggleShape(lIconPoint, lCurrentException.ElementUId)
                        ' Keys start at 1 and match the row offset. pDic was emptied by
                        ' RenderClearOldRange just above, so Add meets no duplicate key.
                        pDic.Add(lOldexception, lCurrentException)
                        lOldexception += 1
                    Next

                    If ExcelName <> "" Then
                        ' Single quotes in the sheet name are doubled. For example, sheet Q1's
                        ' data gives ='Q1''s data'!$B$5:$C$7.
                        Application.SetNameAddress(ExcelName, "='" & Worksheet.Name.Replace("'", "''") & "'!" & RangeAddress)

                    End If

                End If
            End If
        Catch ex As System.Exception
            ' Any failure during rendering is reported through BExXMessage and is not rethrown.
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub


    Private Sub RenderToggleShape(ByVal iPoint As Point, ByVal iElementUId As String)
        Dim lToggleIcon As BExShape
        ' An icon already registered for this element id is reused, and only its position is
        ' updated.
        If Not pToggleIconList.Contains(iElementUId) Then
            ' A new icon is made from the 16x16 exception image. It is then added to both
            ' oShapeList and the map and wired to OnIconClick.
            lToggleIcon = BExShape.CreateShapeFromFile(iElementUId, Worksheet, BExSharedImageList.FileName(BExSharedImageList.BExImage.exception_16_16), Me, "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
            lToggleIcon.Visible = MsoTriState.msoTrue
            oShapeList.Add(lToggleIcon)
            pToggleIconList.Add(iElementUId, lToggleIcon)
            AddHandler lToggleIcon.Clicked, AddressOf OnIconClick

        Else
            lToggleIcon = CType(pToggleIconList(iElementUId), BExShape)
        End If

        lToggleIcon.Left = iPoint.X
        lToggleIcon.Top = iPoint.Y
    End Sub


    Protected Overrides Sub SetAttributes(ByVal iParameter As api.BExParameter)
        Dim lShape As BExShape
        MyBase.SetAttributes(iParameter)

        Dim lExceptionList As IDictionary = iParameter.ItemList(cShapeException)

        ' Restored shapes go back into the map under their Command, so the next render moves them
        ' instead of creating duplicates. When commands repeat, the first shape is kept.
        For Each lShape In oShapeList
            If Not pToggleIconList.Contains(lShape.Command) Then
                pToggleIconList.Add(lShape.Command, lShape)
            End If
        Next
    End Sub


    Sub Sheet_BeforeRightClick(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eCancel As Boolean) Handles oBExApplication.SheetBeforeRightClick
        ' Only right-clicks inside this item's range are handled, and for those Excel's own menu
        ' is cancelled.
        If BExExcelItem.IsSubSet(Me.Range, Range(iSheetName, iRangeAddress)) Then
            eCancel = True
            ' While background work is running, Excel's menu stays suppressed and no menu is
            ' shown.
            If BExThreads.IsBusy Then Return
            Dim pointx As Integer = Cursor.Position.X
            Dim pointy As Integer = Cursor.Position.Y
            With New BExItemExceptionListContextMenu(Me)
                'Show the context menu, call check to display the menu
                If Not BExMenu.DesignMode Then
                    .ShowContextMenu(Range(iSheetName, iRangeAddress).Areas, pointx, pointy)
                Else
                    .ShowDesignContextMenu(Range(iSheetName, iRangeAddress).Areas, pointx, pointy)
                End If
            End With
        End If
    End Sub

End Class
