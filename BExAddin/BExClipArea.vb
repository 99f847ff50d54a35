' Keeps a window onto an item's result data on an Excel worksheet and, when scrolling is switched
' on, draws arrow shapes that move that window. The shared state is the pair of per-axis clip
' modes (Clip, Scroll, Full) and the two offsets. X1 to Y2, ItemRange, DataRange and DisplayRange
' turn that state into result indexes and worksheet ranges. SetAttributes and GetAttributes read
' and write the modes and the shape names as item properties. Render decides whether a scroll bar
' is needed; RenderScrollBar merges a row of cells through ScrollRange and places pairs of enabled
' and disabled shapes on it. Clicking an enabled shape reaches OnScroll, which changes an offset,
' marks the item's data as changed and has the application render again.
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common


''' <summary>
''' Each instance wraps the single item given to New and never replaces it. Every size calculation
''' reads that item's Range, Worksheet, DataProvider or message and record counts at the moment it
''' is called, so results follow the item's current size and data. Most branches act only when the
''' item is a BExItemGrid, BExItemMessageList or BExItemNavBlock; for any other type those branches
''' leave their results at zero.
''' </summary>
<CLSCompliant(False)> Public Class BExClipArea

#Region "Declarations"
       ''' <summary>
       ''' Keys of pShapeList. Each direction has a normal member and a Disabled member, and the
       ''' Adjust methods always show one of the pair and hide the other. Every member has a
       ''' matching cScroll name constant, which GetAttributes and SetAttributes use as the property
       ''' name.
       ''' </summary>
       Public Enum ScrollShape
           Up
           Down
           Bottom
           Top
           Left
           Right
           Leftmost
           Rightmost
           UpDisabled
           DownDisabled
           BottomDisabled
           TopDisabled
           LeftDisabled
           RightDisabled
           LeftMostDisabled
           RightmostDisabled
       End Enum

       ''' <summary>
       ''' Per-axis display rule. Clip shows as much of the result as the item's range holds,
       ''' starting at the offset. Scroll does the same and also draws scroll shapes. Full spans the
       ''' whole result. SetAttributes maps any text it does not recognise to Full.
       ''' </summary>
       Public Enum ClipMode
           Clip
           Scroll
           Full
       End Enum

       ''' <summary>
       ''' The item whose range and data are clipped. It is set only in New, and every other member
       ''' dereferences it without a null check.
       ''' </summary>
       Private pItem As BExExcelItem
       ''' <summary>
       ''' A Hashtable keyed by ScrollShape whose values are shape names (strings), not shape
       ''' objects. Shapes are fetched each time through BExShape.Item with the workbook name. The
       ''' Adjust methods add missing entries lazily, and a list that is not empty stops
       ''' SetAttributes from loading names again.
       ''' </summary>
       Private pShapeList As System.Collections.IDictionary
       ''' <summary>
       ''' Both modes start as Clip, the enum's zero value, until SetAttributes parses the item
       ''' parameters.
       ''' </summary>
       Private pClipModeX As ClipMode
       Private pClipModeY As ClipMode
       ''' <summary>
       ''' Zero-based count of result columns (pOffsetX) and rows (pOffsetY) scrolled past. They are
       ''' changed only by the Scroll methods, and reset to 0 by SetAttributes when the axis is
       ''' Full.
       ''' </summary>
       Private pOffsetX As Integer
       Private pOffsetY As Integer

       ''' <summary>
       ''' Each name serves as the property name in GetAttributes and SetAttributes and as the first
       ''' argument to BExShape.CreateShapeFromFile. The Adjust methods also write it into an
       ''' existing shape's Command, which is what OnScroll compares against. Renaming a constant
       ''' therefore changes the property names that are saved and read back.
       ''' </summary>
       Private Const cScrollDown As String = "ScrollDown"
       Private Const cScrollUp As String = "ScrollUp"
       Private Const cScrollLeft As String = "ScrollLeft"
       Private Const cScrollRight As String = "ScrollRight"
       Private Const cScrollBottom As String = "ScrollBottom"
       Private Const cScrollTop As String = "ScrollTop"
       Private Const cScrollLeftMost As String = "ScrollLeftMost"
       Private Const cScrollRightMost As String = "ScrollRightMost"
       ''' <summary>
       ''' None of the Disabled names appears in OnScroll's cases, and no handler is attached to
       ''' disabled shapes, so clicking a disabled shape changes nothing.
       ''' </summary>
       Private Const cScrollDownDisabled As String = "ScrollDownDisabled"
       Private Const cScrollUpDisabled As String = "ScrollUpDisabled"
       Private Const cScrollLeftDisabled As String = "ScrollLeftDisabled"
       Private Const cScrollRightDisabled As String = "ScrollRightDisabled"
       Private Const cScrollBottomDisabled As String = "ScrollBottomDisabled"
       Private Const cScrollTopDisabled As String = "ScrollTopDisabled"
       Private Const cScrollLeftMostDisabled As String = "ScrollLeftMostDisabled"
       Private Const cScrollRightMostDisabled As String = "ScrollRightMostDisabled"

       'Assumption: There are 3 columns for a Navigation Block (each 3 letters (A,B,C...XFD))
       'Assumption: There are 4 columns for a Message List (0 - Number, 1 - Message Type, 2 - Formatting, 3 - Message Text
       Private Const cColumnCountForMessageList As Integer = 4
       Private Const cColumnCountForNavBlock As Integer = 3
#End Region

#Region "Properties"
       Public ReadOnly Property ClipModeX() As ClipMode
           Get
               ClipModeX = pClipModeX
           End Get
       End Property

       Public ReadOnly Property ClipModeY() As ClipMode
           Get
               ClipModeY = pClipModeY
           End Get
       End Property

       ''' <summary>
       ''' X1 and Y1 are the zero-based result column and row shown in the top-left cell. They
       ''' expose the scroll offsets unchanged.
       ''' </summary>
       Public ReadOnly Property X1() As Integer
           Get
               X1 = pOffsetX
           End Get
       End Property

       Public ReadOnly Property Y1() As Integer
           Get
               Y1 = pOffsetY
           End Get
       End Property

       ''' <summary>
       ''' Zero-based index of the last visible result column; it reads the result grid whatever the
       ''' item type is. Example with Grid.Columns = 10 and a range 4 columns wide: X1 = 3 gives 7
       ''' &lt; 10, so X2 = 6. X1 = 7 gives 11, which fails the test, so X2 is capped at 9.
       ''' </summary>
       Public ReadOnly Property X2() As Integer
           Get
               Select Case pClipModeX
                   Case ClipMode.Full
                       X2 = pItem.DataProvider.Result.Grid.Columns - 1
                   Case Else
                       If (X1 + pItem.Range.columns.count) < pItem.DataProvider.Result.Grid.Columns Then
                           X2 = X1 + pItem.Range.columns.count - 1
                       Else
                           X2 = pItem.DataProvider.Result.Grid.Columns - 1
                       End If
               End Select
           End Get
       End Property

       ''' <summary>
       ''' Index of the last visible row, taken from the grid rows, the application's message count
       ''' or the item's RecordCount according to the item type. For message lists and navigation
       ''' blocks the cap is the count itself, not the count minus 1, and the navigation block
       ''' branch in Clip mode adds the full range height with no -1. For any other item type Y2
       ''' stays 0.
       ''' </summary>
       Public ReadOnly Property Y2() As Integer
           Get
               ' Clip tests Y1 + height < total, while Scroll tests Y1 + height - 1 < total.
               ' Example for a grid with 10 rows and a 5-row range at Y1 = 5: Clip gives 10 < 10,
               ' which is false, so Y2 = 9. Scroll gives 9 < 10, so Y2 = 5 + 5 - 1 = 9. Both give
               ' the same last row.
               Select Case pClipModeY
                   Case ClipMode.Clip
                       If TypeOf pItem Is BExItemGrid Then
                           If (Y1 + pItem.Range.rows.count) < pItem.DataProvider.Result.Grid.Rows Then
                               Y2 = Y1 + pItem.Range.rows.count - 1
                           Else
                               Y2 = pItem.DataProvider.Result.Grid.Rows - 1
                           End If
                       ElseIf TypeOf pItem Is BExItemMessageList Then
                           If (Y1 + pItem.Range.rows.count) < pItem.Application.Messages.Count Then
                               Y2 = Y1 + pItem.Range.rows.count - 1
                           Else
                               Y2 = pItem.Application.Messages.Count
                           End If
                       ElseIf TypeOf pItem Is BExItemNavBlock Then
                           If (Y1 + pItem.Range.rows.count) < pItem.RecordCount Then
                               Y2 = Y1 + pItem.Range.Rows.Count
                           Else
                               Y2 = pItem.RecordCount
                           End If
                       End If
                   Case ClipMode.Full
                       If TypeOf pItem Is BExItemGrid Then
                           Y2 = pItem.DataProvider.Result.Grid.Rows - 1
                       ElseIf TypeOf pItem Is BExItemMessageList Then
                           Y2 = pItem.Application.Messages.Count
                       ElseIf TypeOf pItem Is BExItemNavBlock Then
                           Y2 = pItem.RecordCount
                       End If
                   Case ClipMode.Scroll
                       If TypeOf pItem Is BExItemGrid Then
                           If (Y1 + pItem.Range.rows.count - 1) < pItem.DataProvider.Result.Grid.Rows Then
                               Y2 = Y1 + pItem.Range.rows.count - 1
                           Else
                               Y2 = pItem.DataProvider.Result.Grid.Rows - 1
                           End If
                       ElseIf TypeOf pItem Is BExItemMessageList Then
                           If (Y1 + pItem.Range.rows.count - 1) < pItem.Application.Messages.Count Then
                               Y2 = Y1 + pItem.Range.rows.count - 1
                           Else
                               Y2 = pItem.Application.Messages.Count
                           End If
                       ElseIf TypeOf pItem Is BExItemNavBlock Then
                           If (Y1 + pItem.Range.rows.count - 1) < pItem.RecordCount Then
                               Y2 = Y1 + pItem.Range.rows.count - 1
                           Else
                               Y2 = pItem.RecordCount
                           End If
                       End If
               End Select
           End Get
       End Property

       ''' <summary>
       ''' Builds the worksheet range for the visible data. It starts at the item's top-left cell
       ''' and extends it by the spans from ItemRange, clamped to 256 columns and 65536 rows. Each
       ''' read recalculates the range, and Render reads it several times. If anything along the way
       ''' is null, the item's own range is returned instead; a COM failure returns Nothing.
       ''' </summary>
       Public ReadOnly Property DataRange() As Object
           Get
               Try

                   Dim myItemRange As Point = ItemRange()
                   Dim myUpLeftCorner As New Point
                   Dim myLowRightCornerX As Object
                   Dim myLowRightCornerY As Integer
                   ' In vertical Scroll mode the data range is one row shorter than the span,
                   ' which keeps it off the last row of the item range, where ScrollRange puts the
                   ' vertical scroll bar. Example: range at row 5 with ItemRange.Y = 9 becomes 8,
                   ' giving rows 5 to 13. The check for zero keeps the span from going negative.
                   If pClipModeY = ClipMode.Scroll AndAlso myItemRange.Y <> 0 Then
                       ' top row with headers
                       myItemRange.Y -= 1
                   End If

                   ' The corner comes from the item's range, resolved by sheet name and stored
                   ' address, so it follows the address the item currently holds.
                   myUpLeftCorner.X = pItem.Range(pItem.Worksheet.Name, pItem.RangeAddress).Column
                   myUpLeftCorner.Y = pItem.Range(pItem.Worksheet.Name, pItem.RangeAddress).Row

                   ' Example: a corner in column 250 with ItemRange.X = 10 gives 260 > 256, so the
                   ' right edge is clamped to column 256 and the range spans columns 250 to 256.
                   If myUpLeftCorner.X > 256 Then myUpLeftCorner.X = 256
                   If myUpLeftCorner.X + myItemRange.X > 256 Then
                       myLowRightCornerX = 256
                   Else
                       myLowRightCornerX = myUpLeftCorner.X + myItemRange.X
                   End If
                   ' Same clamping for rows. The start row is capped at 65536, and so is the end
                   ' row when start plus span would exceed it.
                   If myUpLeftCorner.Y > 65536 Then myUpLeftCorner.Y = 65536
                   If myUpLeftCorner.Y + myItemRange.Y > 65536 Then
                       myLowRightCornerY = 65536
                   Else
                       myLowRightCornerY = myUpLeftCorner.Y + myItemRange.Y
                   End If

                   DataRange = pItem.Worksheet.Range(pItem.Worksheet.Cells(myUpLeftCorner.Y, myUpLeftCorner.X), pItem.Worksheet.Cells(myLowRightCornerY, myLowRightCornerX))

               Catch eNullReference As NullReferenceException
                   Trace.WriteLine("BExClipArea.DataRange: " & eNullReference.Message)
                   ' Fallback when a member in the chain is Nothing, for example a missing result.
                   ' Callers still receive a range object.
                   DataRange = pItem.Range
               Catch eCom As COMException
                   ' Render checks for Nothing before reading Rows from this property.
                   DataRange = Nothing
               End Try
           End Get
       End Property

       ''' <summary>
       ''' Returns the single row of cells that will hold the scroll shapes, or Nothing when neither
       ''' axis scrolls or a null is met. For a grid scrolling vertically it is the last row of the
       ''' item range, across the range's full width. For a grid scrolling only horizontally it is
       ''' the row just below the result rows. For other item types it is the range's last row,
       ''' ColumnCount + 1 columns wide. The vertical branch is tested first, so a grid scrolling on
       ''' both axes gets the vertical layout.
       ''' </summary>
       Friend ReadOnly Property ScrollRange() As Object
           Get
               Dim myLength As Integer
               If (pClipModeX <> ClipMode.Scroll) And (pClipModeY <> ClipMode.Scroll) Then
                   ScrollRange = Nothing
               Else
                   Try
                       'Grid ist vorhanden
                       If TypeOf pItem Is BExItemGrid Then
                           'Grid ist vorhanden => Einträge für Scrolling ermitteln
                           'in vertikaler Richtung muss gescrollt werden (Scrollbar unten und oben)
                           If pClipModeY = ClipMode.Scroll Then
                               'Größe des Scrollbars ermitteln (nur soviel vorhandene Zeilen existieren)
                               myLength = Min(pItem.DataProvider.Result.Grid.Rows - pOffsetY, pItem.Range.Rows.Count - pOffsetY)
                               ' Example: item range starting at B5 with 10 rows and 4 columns.
                               ' Row 10 + 5 - 1 = 14, columns 2 to 4 + 2 - 1 = 5, so the bar
                               ' occupies B14:E14.
                               ScrollRange = pItem.Worksheet.Range(pItem.Worksheet.Cells(pItem.Range.Rows.Count + pItem.Range.Row - 1, pItem.Range.Column) _
                                  , pItem.Worksheet.Cells(pItem.Range.Rows.Count + pItem.Range.Row - 1, pItem.Range.Columns.Count + pItem.Range.Column - 1))
                           ElseIf pClipModeX = ClipMode.Scroll Then
                               'Größe des Scrollbars ermitteln (nur soviel vorhandene Spalten existieren)
                               myLength = Min(pItem.DataProvider.Result.Grid.Columns - pOffsetX, pItem.Range.Columns.Count - pOffsetX)
                               'Shape unter den Daten
                               ScrollRange = pItem.Worksheet.Range(pItem.Worksheet.Cells(pItem.Range.Row + pItem.DataProvider.Result.Grid.Rows, pItem.Range.Column) _
                                   , pItem.Worksheet.Cells(pItem.Range.Row + pItem.DataProvider.Result.Grid.Rows, myLength + pItem.Range.Column + 1))
                           End If
                           'Jeden Anderen Itemtype behandeln
                       Else
                           If TypeOf pItem Is BExItemMessageList Then
                               ' Example: ColumnCount = 3 gives myLength = 4. With the range
                               ' starting in column 2, the bar spans columns 2 to 4 + 2 - 1 = 5.
                               myLength = pItem.ColumnCount() + 1
                           ElseIf TypeOf pItem Is BExItemNavBlock Then
                               myLength = pItem.ColumnCount() + 1
                           End If
                           'Shape unter den Daten
                           ScrollRange = pItem.Worksheet.Range(pItem.Worksheet.Cells(pItem.Range.Row + pItem.Range.Rows.count - 1, pItem.Range.Column) _
                              , pItem.Worksheet.Cells(pItem.Range.Row + pItem.Range.Rows.count - 1, myLength + pItem.Range.Column - 1))
                       End If
                   Catch eNullReference As NullReferenceException 'Nothing zurückgeben, wenn etwas schief geht => Kein ScrollBar wird erzeugt!!!
                       ScrollRange = Nothing
                   End Try
               End If
           End Get
       End Property

       ''' <summary>
       ''' Returns spans, not counts: X and Y are the number of columns and rows to add to the
       ''' top-left cell, so a span of 0 means a single cell. Full mode takes the whole result minus
       ''' 1. Clip and Scroll take the smaller of the range size minus 1 and the data left after the
       ''' offset. Example (Clip, grid): range of 10 rows, Grid.Rows = 25, Y1 = 20 gives Min(9, 5) =
       ''' 5.
       ''' </summary>
       Private Function ItemRange() As Point
           'Gibt den Bereich eines Items unter Berücksichtigung
           'der ClipParameter an

           ItemRange = New Point

           Select Case pClipModeX
               Case ClipMode.Full
                   If TypeOf pItem Is BExItemGrid Then
                       'Grid ist vorhanden => Einträge für Scrolling ermitteln
                       If pItem.DataProvider IsNot Nothing AndAlso pItem.DataProvider.Result IsNot Nothing Then
                           ' The DataProvider and Result null checks exist only in the Full
                           ' branches. Clip and Scroll dereference the result grid directly.
                           ItemRange.X = pItem.DataProvider.Result.Grid.Columns - 1
                       Else
                           ItemRange.X = 0
                       End If
                   ElseIf TypeOf pItem Is BExItemMessageList Then
                       ItemRange.X = pItem.ColumnCount()
                   ElseIf TypeOf pItem Is BExItemNavBlock Then
                       ItemRange.X = pItem.ColumnCount()
                   End If

               Case ClipMode.Clip
                   If TypeOf pItem Is BExItemGrid Then
                       ItemRange.X = Min(pItem.Range.Columns.Count - 1, pItem.DataProvider.Result.Grid.Columns - X1)
                   ElseIf TypeOf pItem Is BExItemMessageList Then
                       ItemRange.X = Min(pItem.Range.Columns.Count - 1, pItem.RecordCount - Y1)
                   ElseIf TypeOf pItem Is BExItemNavBlock Then
                       ItemRange.X = Min(pItem.Range.Columns.Count - 1, pItem.RecordCount - Y1)
                   End If

               Case ClipMode.Scroll
                   ' The horizontal Scroll span is taken from the result grid whatever the item
                   ' type is.
                   ItemRange.X = Min(pItem.Range.Columns.Count - 1, pItem.DataProvider.Result.Grid.Columns - X1)

           End Select

           Select Case pClipModeY
               Case ClipMode.Full
                   If TypeOf pItem Is BExItemGrid Then
                       If pItem.DataProvider IsNot Nothing AndAlso pItem.DataProvider.Result IsNot Nothing Then
                           ItemRange.Y = pItem.DataProvider.Result().Grid.Rows - 1
                       Else
                           ItemRange.Y = 0
                       End If
                   ElseIf TypeOf pItem Is BExItemMessageList Then
                       ItemRange.Y = pItem.RecordCount - 1
                   ElseIf TypeOf pItem Is BExItemNavBlock Then
                       ItemRange.Y = pItem.RecordCount - 1
                   End If

               Case ClipMode.Clip
                   If TypeOf pItem Is BExItemGrid Then
                       ItemRange.Y = Min(pItem.Range.Rows.Count - 1, pItem.DataProvider.Result.Grid.Rows - Y1)
                   ElseIf TypeOf pItem Is BExItemMessageList Then
                       ItemRange.Y = Min(pItem.Range.rows.Count - 1, pItem.Application.Messages.Count - Y1)
                   ElseIf TypeOf pItem Is BExItemNavBlock Then
                       ItemRange.Y = Min(pItem.Range.rows.Count - 1, pItem.RecordCount - Y1)
                   End If

               Case ClipMode.Scroll
                   If TypeOf pItem Is BExItemGrid Then
                       ItemRange.Y = Min(pItem.Range.Rows.Count - 1, pItem.DataProvider.Result.Grid.Rows - Y1)
                   ElseIf TypeOf pItem Is BExItemMessageList Then
                       ItemRange.Y = Min(pItem.Range.Rows.Count - 1, pItem.RecordCount - Y1)
                   ElseIf TypeOf pItem Is BExItemNavBlock Then
                       ItemRange.Y = Min(pItem.Range.Rows.Count - 1, pItem.RecordCount - Y1)
                   End If

           End Select

           ' Both spans become -1 for example when a Full grid's result has 0 rows and 0 columns.
           ' The pair is reset to a single cell only when both are -1; a lone -1 is returned as
           ' is. DisplayRange fixes each axis separately, while DataRange does not.
           If ItemRange.Y = -1 And ItemRange.X = -1 Then
               ItemRange.Y = 0
               ItemRange.X = 0
           End If
       End Function

       ''' <summary>
       ''' Same corner and clamping logic as DataRange, with four differences. It does not remove
       ''' the scroll-bar row, does not clamp rows, turns each -1 span into 0, and catches no
       ''' exceptions. It has no declared return type, so the caller receives a late-bound Object.
       ''' </summary>
       Friend Function DisplayRange()

           Dim myItemRange As Point = ItemRange()
           Dim myUpLeftCorner As New Point
           Dim myLowRightCornerX As Integer
           Dim myLowRightCornerY As Integer

           myUpLeftCorner.X = pItem.Range(pItem.Worksheet.Name, pItem.RangeAddress).Column
           myUpLeftCorner.Y = pItem.Range(pItem.Worksheet.Name, pItem.RangeAddress).Row

           'Fehlerbehandlung Grid nicht vorhanden Range-Items haben in der Praxis immer ein Y2 => Fehler nicht behandeln
           If myItemRange.X = -1 Then myItemRange.X = 0
           If myItemRange.Y = -1 Then myItemRange.Y = 0


           If myUpLeftCorner.X > 256 Then myUpLeftCorner.X = 256
           If myUpLeftCorner.X + myItemRange.X > 256 Then
               myLowRightCornerX = 256
           Else
               myLowRightCornerX = myUpLeftCorner.X + myItemRange.X
           End If

           myLowRightCornerY = myUpLeftCorner.Y + myItemRange.Y

           DisplayRange = pItem.Worksheet.Range(pItem.Worksheet.Cells(myUpLeftCorner.Y, myUpLeftCorner.X), pItem.Worksheet.Cells(myLowRightCornerY, myLowRightCornerX))

       End Function

       ''' <summary>
       ''' Produces exactly the texts that SetAttributes parses, so saving and reloading keeps the
       ''' mode. The Else branch is reached only by an integer cast outside the three members and
       ''' yields an empty string, which SetAttributes would read as Full.
       ''' </summary>
       Private Shared Function ClipModeToString(ByVal iClipMode As ClipMode) As String
           Select Case iClipMode
               Case ClipMode.Clip : ClipModeToString = "CLIP"
               Case ClipMode.Full : ClipModeToString = "FULLSIZE"
               Case ClipMode.Scroll : ClipModeToString = "SCROLL"
               Case Else
                   Trace.WriteLine("BExClipArea.ClipModeToStrin: Invalid Clipmode -> ClipModeToString")
                   ClipModeToString = ""
           End Select
       End Function

       Friend Sub GetAttributes(ByRef iPropList As ArrayList)
           '#####################################################
           'changes should also be processed in sub SetAttributes
           '#####################################################
           Dim myProp As New BExDeSer_ItemProp

           ' Mode values are written as the text SetAttributes expects. The offsets are not
           ' written here.
           myProp.Name = "CLIPMODEX"
           myProp.Value = ClipModeToString(pClipModeX)
           iPropList.Add(myProp)

           myProp.Name = "CLIPMODEY"
           myProp.Value = ClipModeToString(pClipModeY)
           iPropList.Add(myProp)

           ' Each value is the shape name stored in pShapeList. Hashtable.Item returns Nothing for
           ' a key that is absent, so a key whose shape has not been created yet is written as
           ' Nothing.
           myProp.Name = cScrollBottom
           myProp.Value = pShapeList.Item(ScrollShape.Bottom)
           iPropList.Add(myProp)

           myProp.Name = cScrollBottomDisabled
           myProp.Value = pShapeList.Item(ScrollShape.BottomDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollDown
           myProp.Value = pShapeList.Item(ScrollShape.Down)
           iPropList.Add(myProp)

           myProp.Name = cScrollDownDisabled
           myProp.Value = pShapeList.Item(ScrollShape.DownDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollLeft
           myProp.Value = pShapeList.Item(ScrollShape.Left)
           iPropList.Add(myProp)

           myProp.Name = cScrollLeftDisabled
           myProp.Value = pShapeList.Item(ScrollShape.LeftDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollLeftMost
           myProp.Value = pShapeList.Item(ScrollShape.Leftmost)
           iPropList.Add(myProp)

           myProp.Name = cScrollLeftMostDisabled
           myProp.Value = pShapeList.Item(ScrollShape.LeftMostDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollRight
           myProp.Value = pShapeList.Item(ScrollShape.Right)
           iPropList.Add(myProp)

           myProp.Name = cScrollRightDisabled
           myProp.Value = pShapeList.Item(ScrollShape.RightDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollRightMost
           myProp.Value = pShapeList.Item(ScrollShape.Rightmost)
           iPropList.Add(myProp)

           myProp.Name = cScrollRightMostDisabled
           myProp.Value = pShapeList.Item(ScrollShape.RightmostDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollTop
           myProp.Value = pShapeList.Item(ScrollShape.Top)
           iPropList.Add(myProp)

           myProp.Name = cScrollTopDisabled
           myProp.Value = pShapeList.Item(ScrollShape.TopDisabled)
           iPropList.Add(myProp)

           myProp.Name = cScrollUp
           myProp.Value = pShapeList.Item(ScrollShape.Up)
           iPropList.Add(myProp)

           myProp.Name = cScrollUpDisabled
           myProp.Value = pShapeList.Item(ScrollShape.UpDisabled)
           iPropList.Add(myProp)
       End Sub


       ''' <summary>
       ''' First parses both clip modes, then loads scroll shape names. Shape loading happens only
       ''' when pShapeList is still empty, so once any name is stored, later calls update only the
       ''' modes and offsets. For each of the sixteen parameter keys with a non-empty value, the
       ''' named worksheet shape is wrapped as a BExShape and its name stored. Only the eight
       ''' enabled shapes get the OnScroll handler.
       ''' </summary>
       Friend Sub SetAttributes(ByVal iParameter As api.BExParameter)
           Dim myShape As BExShape
           Dim myShapePic As Object = Nothing
           Dim myURL As String = Nothing
           Dim myTarget As String = Nothing

           'ClipModeX
           Dim tmpString As String
           tmpString = iParameter.Item("CLIPMODEX")
           ' Only the three exact texts are recognised; anything else, including an empty or
           ' missing value, becomes Full.
           If tmpString = "CLIP" Then
               pClipModeX = ClipMode.Clip
           ElseIf tmpString = "SCROLL" Then
               pClipModeX = ClipMode.Scroll
           ElseIf tmpString = "FULLSIZE" Then
               pClipModeX = ClipMode.Full
           Else
               pClipModeX = ClipMode.Full
           End If

           'ClipModeY
           tmpString = iParameter.Item("CLIPMODEY")
           If tmpString = "CLIP" Then
               pClipModeY = ClipMode.Clip
           ElseIf tmpString = "SCROLL" Then
               pClipModeY = ClipMode.Scroll
           ElseIf tmpString = "FULLSIZE" Then
               pClipModeY = ClipMode.Full
           Else
               pClipModeY = ClipMode.Full
           End If

           'init offsets
           If pClipModeX = ClipMode.Full Then pOffsetX = 0
           ' Together with the X line above: a Full axis drops any earlier offset so the whole
           ' result starts at index 0. Clip and Scroll keep the current offsets.
           If pClipModeY = ClipMode.Full Then pOffsetY = 0

           'set scroll/full picture
           If pShapeList.Count <> 0 Then Exit Sub

           'gets shape in design mode if not visible/invisible

           If (iParameter.Item(cScrollBottom) <> "") Then
               ' The shape is found on the item's own worksheet by the name saved earlier by
               ' GetAttributes. URL and target are passed as Nothing.
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollBottom))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               ' Only the wrapped shape's Name is kept; later code looks it up again through
               ' BExShape.Item.
               pShapeList.Add(ScrollShape.Bottom, myShape.Name)
           End If

           ' Resetting before each lookup keeps a shape found for the previous key from being
           ' wrapped again under this key when this key's value is empty.
           myShapePic = Nothing
           If (iParameter.Item(cScrollBottomDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollBottomDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.BottomDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollDown) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollDown))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Down, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollDownDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollDownDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.DownDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollLeft) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollLeft))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Left, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollLeftDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollLeftDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.LeftDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollLeftMost) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollLeftMost))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Leftmost, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollLeftMostDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollLeftMostDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.LeftMostDisabled, myShape.Name)
           End If


           myShapePic = Nothing
           If (iParameter.Item(cScrollRight) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollRight))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Right, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollRightDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollRightDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.RightDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollRightMost) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollRightMost))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Rightmost, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollRightMostDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollRightMostDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.RightmostDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollTop) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollTop))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Top, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollTopDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollTopDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.TopDisabled, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollUp) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollUp))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Up, myShape.Name)
           End If

           myShapePic = Nothing
           If (iParameter.Item(cScrollUpDisabled) <> "") Then
               myShapePic = pItem.Worksheet.Shapes.Item(iParameter.Item(cScrollUpDisabled))
           End If
           If Not myShapePic Is Nothing Then
               myShape = BExShape.CreateShapeFromExistingExcelObject(myShapePic, myURL, myTarget, pItem)
               pShapeList.Add(ScrollShape.UpDisabled, myShape.Name)
           End If
       End Sub

#End Region

#Region "Private and Public Methods"
       ''' <summary>
       ''' Returns the smaller argument, or iX when they are equal.
       ''' </summary>
       Private Shared Function Min(ByVal iX As Integer, ByVal iY As Integer) As Integer
           If iX > iY Then
               Min = iY
           Else
               Min = iX
           End If
       End Function

       ''' <summary>
       ''' Only stores the item and creates the empty shape table. The modes stay Clip and the
       ''' offsets 0 until SetAttributes runs, and no shapes exist until the first render with
       ''' scrolling.
       ''' </summary>
       Public Sub New(ByVal iItem As BExExcelItem)
           'set link to BEx-Excel-Item
           pItem = iItem
           'initialize Scroll Button
           pShapeList = New Hashtable
       End Sub

       ''' <summary>
       ''' Ensures that the Bottom and BottomDisabled shapes both exist. A missing shape is created
       ''' from its picture and registered; an existing one has its Command reset so OnScroll still
       ''' recognises it. The method then shows one of the pair and hides the other, and places the
       ''' shown one at the bar's left edge, vertically centred in the bar. Only the new enabled
       ''' shape gets the click handler.
       ''' </summary>
       Private Sub AdjustBottomShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myMaxCount As Integer
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Bottom) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollBottom, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollDown), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Bottom, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Bottom), pItem.Application.WorkbookName)
               myShape.Command = cScrollBottom
           End If

           If Not pShapeList.Contains(ScrollShape.BottomDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollBottomDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollDownDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.BottomDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.BottomDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollBottomDisabled
           End If

           'ensure right button is shown
           If TypeOf pItem Is BExItemGrid Then
               ' The total is one more than the row count, so the comparison below becomes offset
               ' + height <= rows.
               myMaxCount = pItem.DataProvider.Result.Grid.Rows + 1
           ElseIf TypeOf pItem Is BExItemMessageList Then
               myMaxCount = pItem.Application.Messages.Count + 1
           ElseIf TypeOf pItem Is BExItemNavBlock Then
               myMaxCount = pItem.RecordCount + 1
           End If
           ' Example: grid with 20 rows, 5-row range. Offset 10 gives 15 < 21, so the enabled
           ' shape is shown. Offset 16 gives 21 < 21, which is false, so the disabled shape is
           ' shown.
           If (pOffsetY + pItem.Range.Rows.Count < myMaxCount) Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Bottom), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.BottomDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Bottom), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.BottomDisabled), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx
           ' Centres the shape in the merged bar. Example: bar height 15 and shape height 11 give
           ' Top = posY + 2.
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' Same create-or-refresh and show-one-hide-one pattern as AdjustBottomShape, with the same
       ''' rule that enough rows must remain below the window. The shown shape sits 12 points right
       ''' of the bar start.
       ''' </summary>
       Private Sub AdjustDownShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myMaxCount As Integer, myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Down) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollDown, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToBottom), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Down, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Down), pItem.Application.WorkbookName)
               myShape.Command = cScrollDown
           End If

           If Not pShapeList.Contains(ScrollShape.DownDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollDownDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToBottomDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.DownDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.DownDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollDownDisabled
           End If

           'ensure right arrow is shown
           If TypeOf pItem Is BExItemGrid Then
               myMaxCount = pItem.DataProvider.Result.Grid.Rows + 1
           ElseIf TypeOf pItem Is BExItemMessageList Then
               myMaxCount = pItem.Application.Messages.Count + 1
           ElseIf TypeOf pItem Is BExItemNavBlock Then
               myMaxCount = pItem.RecordCount + 1
           End If
           If (pOffsetY + pItem.Range.Rows.Count < myMaxCount) Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Down), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.DownDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Down), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = (BExShape.Item(pShapeList.Item(ScrollShape.DownDisabled), pItem.Application.Workbook.Name))
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx + 12
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' The Up pair is enabled only when some rows have been scrolled past (pOffsetY &gt; 0). The
       ''' shown shape is placed 24 points right of the bar start.
       ''' </summary>
       Private Sub AdjustUpShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Up) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollUp, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToTop), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Up, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Up), pItem.Application.WorkbookName)
               myShape.Command = cScrollUp
           End If

           If Not pShapeList.Contains(ScrollShape.UpDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollUpDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToTopDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.UpDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.UpDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollUpDisabled
           End If

           'ensure right arrow is shown
           If pOffsetY > 0 Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Up), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.UpDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Up), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.UpDisabled), pItem.Application.Workbook.Name)
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx + 24
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' Same rule as AdjustUpShape (enabled while pOffsetY &gt; 0); the shown shape is placed 36
       ''' points right of the bar start.
       ''' </summary>
       Private Sub AdjustTopShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Top) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollTop, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollUp), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Top, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Top), pItem.Application.WorkbookName)
               myShape.Command = cScrollTop
           End If

           If Not pShapeList.Contains(ScrollShape.TopDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollTopDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollUpDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.TopDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.TopDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollTopDisabled
           End If

           'ensure right arrow is shown
           If pOffsetY > 0 Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Top), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.TopDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Top), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = (BExShape.Item(pShapeList.Item(ScrollShape.TopDisabled), pItem.Application.Workbook.Name))
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx + 36
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' The horizontal group begins with this pair at the given x. It is enabled only while
       ''' pOffsetX &gt; 0.
       ''' </summary>
       Private Sub AdjustLeftMostShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Leftmost) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollLeftMost, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToLeftMost), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Leftmost, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Leftmost), pItem.Application.WorkbookName)
               myShape.Command = cScrollLeftMost
           End If

           If Not pShapeList.Contains(ScrollShape.LeftMostDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollLeftMostDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToLeftMostDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.LeftMostDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.LeftMostDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollLeftMostDisabled
           End If

           'ensure right arrow is shown
           If pOffsetX > 0 Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Leftmost), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.LeftMostDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Leftmost), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.LeftMostDisabled), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' Enabled under the same pOffsetX &gt; 0 rule as the leftmost pair; placed 12 points right
       ''' of the given x.
       ''' </summary>
       Private Sub AdjustLeftShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Left) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollLeft, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollLeft), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Left, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Left), pItem.Application.WorkbookName)
               myShape.Command = cScrollLeft
           End If

           If Not pShapeList.Contains(ScrollShape.LeftDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollLeftDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollLeftDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.LeftDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.LeftDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollLeftDisabled
           End If

           'ensure right arrow is shown
           If pOffsetX > 0 Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Left), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.LeftDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Left), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.LeftDisabled), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx + 12
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' Enabled while more result columns remain to the right: pOffsetX plus the range width must
       ''' be below the grid's column count, which is read for any item type. Example: 10 columns
       ''' and a 4-column range enable it up to offset 5. The shown shape is placed 24 points right
       ''' of the given x.
       ''' </summary>
       Private Sub AdjustRightShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Right) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollRight, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollRight), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Right, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Right), pItem.Application.WorkbookName)
               myShape.Command = cScrollRight
           End If

           If Not pShapeList.Contains(ScrollShape.RightDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollRightDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollRightDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.RightDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.RightDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollRightDisabled
           End If

           'ensure right arrow is shown
           If pOffsetX + pItem.Range.Columns.Count < pItem.DataProvider.Result.Grid.Columns Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Right), pItem.Application.Workbook.Name)
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               BExShape.Item(pShapeList.Item(ScrollShape.RightDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Right), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.RightDisabled), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           ' myShape is whichever shape the branch above chose, so this line does not change which
           ' of the pair is visible.
           myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           myShape.Left = iPosx + 24
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' Uses the same right-edge rule as AdjustRightShape and is placed 36 points right of the
       ''' given x, closing the four-button horizontal group.
       ''' </summary>
       Private Sub AdjustRightMostShape(ByVal iPosx As Integer, ByVal iPosY As Integer, ByVal iHeight As Integer)
           Dim myShape As BExShape

           If Not pShapeList.Contains(ScrollShape.Rightmost) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollRightMost, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToRightMost), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               AddHandler myShape.Clicked, AddressOf OnScroll
               pShapeList.Add(ScrollShape.Rightmost, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Rightmost), pItem.Application.WorkbookName)
               myShape.Command = cScrollRightMost
           End If

           If Not pShapeList.Contains(ScrollShape.RightmostDisabled) Then
               myShape = BExShape.CreateShapeFromFile( _
                   cScrollRightMostDisabled, _
                   pItem.Worksheet, _
                   BExPictureService.Name(BExSharedImageList.BExImage.ScrollToRightMostDisabled), _
                   pItem, _
                   "DesignIconClicked", _
                   "", _
                   "", _
                   True, _
                   BExShape.BExShapePlacement.Move)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               pShapeList.Add(ScrollShape.RightmostDisabled, myShape.Name)
           Else
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.RightmostDisabled), pItem.Application.WorkbookName)
               myShape.Command = cScrollRightMostDisabled
           End If

           'ensure right button is shown
           If pOffsetX + pItem.Range.Columns.Count < pItem.DataProvider.Result.Grid.Columns Then
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.Rightmost), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoTrue
               BExShape.Item(pShapeList.Item(ScrollShape.RightmostDisabled), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Else
               BExShape.Item(pShapeList.Item(ScrollShape.Rightmost), pItem.Application.Workbook.Name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
               myShape = BExShape.Item(pShapeList.Item(ScrollShape.RightmostDisabled), pItem.Application.Workbook.Name)
               myShape.Control.Placement = BExShape.BExShapePlacement.FreeFloating
               myShape.Visible = Microsoft.Office.Core.MsoTriState.msoCTrue
           End If

           myShape.Left = iPosx + 36
           myShape.Top = iPosY + ((iHeight - myShape.Height) / 2)
       End Sub

       ''' <summary>
       ''' When either axis scrolls, clears ScrollRange, merges it into one cell and gives it a
       ''' fixed text style. It then returns the merged area's Left, Top and Height in points
       ''' through the ByRef arguments. The With block evaluates ScrollRange once, so the same range
       ''' is cleared, merged and measured. Failures are only traced, and the outputs keep the
       ''' values the caller passed in, which are zeros from RenderScrollBar.
       ''' </summary>
       Private Sub MergeScrollBar(ByRef ePosX As Integer, ByRef ePosY As Integer, ByRef eHeight As Integer)
           If (pClipModeY = ClipMode.Scroll) Or (pClipModeX = ClipMode.Scroll) Then
               Try
                   'Die vom Bex belegten Zellen löschen
                   With ScrollRange
                       .Clear()
                       .Merge()

                       'Assign Style so no default style will be shown during next phase of design mode
                       BExConnect.AssignStyle(pItem.Application.Workbook.name, pItem.Worksheet.name, .Address, "SAPBEXchaText")

                       ' Left und Top festsetzen des Merged-Bereichs
                       ePosX = CLng(.Left)
                       ePosY = CLng(.Top)

                       eHeight = CLng(.Height)
                   End With
               Catch eCom As COMException
                   Trace.WriteLine("BExClipArea.MergeScrollBar ")
               Catch eMiss As MissingMemberException
                   Trace.WriteLine("BExClipArea.MergeScrollBar ")
               Catch eNullReference As NullReferenceException
                   Trace.WriteLine("BExClipArea.MergeScrollBar: " & eNullReference.Message)
               End Try
           End If
       End Sub

       ''' <summary>
       ''' Does nothing in design mode. With Scroll on either axis, all shapes are hidden first, and
       ''' the bar is drawn again only if DataRange shows fewer rows, or fewer columns when
       ''' scrolling horizontally, than the result holds. With neither axis in Scroll mode the flag
       ''' is True, but RenderScrollBar then does nothing, because MergeScrollBar and both groups
       ''' check for Scroll.
       ''' </summary>
       Public Sub Render()
           If BExMenu.DesignMode Then Exit Sub

           Dim mySetDataChanged As Boolean
           If pClipModeX = ClipMode.Scroll Or pClipModeY = ClipMode.Scroll Then
               RenderNoScrollBar()
               If ((Not DataRange Is Nothing) AndAlso (Not pItem.DataProvider Is Nothing) AndAlso (Not pItem.DataProvider.Request Is Nothing)) Then
                   ' Example: a vertically scrolling grid with 30 result rows and a 10-row range
                   ' at offset 0 gives ItemRange.Y = Min(9, 30) = 9, reduced to 8. DataRange
                   ' therefore has 9 rows; 9 < 30, so the bar is drawn.
                   If (pItem.DataProvider.Result Is Nothing AndAlso DataRange.rows Is Nothing) OrElse (pItem.DataProvider.Result IsNot Nothing AndAlso DataRange.Rows.Count < pItem.DataProvider.Result.Grid.Rows) Then
                       mySetDataChanged = True
                   Else
                       mySetDataChanged = False
                   End If
               Else
                   mySetDataChanged = False
               End If
           Else
               mySetDataChanged = True
           End If

           If pClipModeX = ClipMode.Scroll Then
               ' The horizontal check can set the flag to True even when the vertical check
               ' cleared it. It reads pItem.DataProvider with no null check.
               If (pItem.DataProvider.Result Is Nothing AndAlso DataRange.Columns Is Nothing) OrElse (pItem.DataProvider.Result IsNot Nothing AndAlso DataRange.Columns.Count < pItem.DataProvider.Result.Grid.Columns) Then
                   mySetDataChanged = True
               End If
           End If

           If mySetDataChanged Then
               RenderScrollBar()
           Else
               RenderNoScrollBar()
           End If
       End Sub


       ''' <summary>
       ''' Hides every stored shape, enabled and disabled alike. The names stay in pShapeList, so
       ''' the next RenderScrollBar reuses the same shapes instead of creating new ones.
       ''' </summary>
       Friend Sub RenderNoScrollBar()
           Dim myShape As String
           For Each myShape In pShapeList.Values
               BExShape.Item(myShape, pItem.Application.Workbook.name).Visible = Microsoft.Office.Core.MsoTriState.msoFalse
           Next
       End Sub


       ''' <summary>
       ''' The merge must come first because it supplies the position and height that every Adjust
       ''' call uses. The buttons in each group sit 12 points apart. Example with the bar starting
       ''' at x = 100 and both axes scrolling: Bottom 100, Down 112, Up 124, Top 136, then LeftMost
       ''' 148, Left 160, Right 172, RightMost 184.
       ''' </summary>
       Private Sub RenderScrollBar()
           Dim myPosY As Integer
           Dim myPosX As Integer

           Dim myHeight As Integer
           MergeScrollBar(myPosX, myPosY, myHeight)

           If pClipModeY = ClipMode.Scroll Then
               AdjustBottomShape(myPosX, myPosY, myHeight)
               AdjustDownShape(myPosX, myPosY, myHeight)

               AdjustTopShape(myPosX, myPosY, myHeight)
               AdjustUpShape(myPosX, myPosY, myHeight)
               ' Moves the horizontal group past the four vertical buttons (4 × 12 points) so the
               ' two groups do not overlap.
               myPosX = myPosX + 48
           End If

           If pClipModeX = ClipMode.Scroll Then
               AdjustLeftMostShape(myPosX, myPosY, myHeight)
               AdjustLeftShape(myPosX, myPosY, myHeight)

               AdjustRightMostShape(myPosX, myPosY, myHeight)
               AdjustRightShape(myPosX, myPosY, myHeight)
           End If

       End Sub

       ''' <summary>
       ''' Click handler attached to the eight enabled shapes. It dispatches on the shape's Command
       ''' text, and any other text, including the Disabled names, is ignored.
       ''' </summary>
       Public Sub OnScroll(ByVal iShape As BExShape, ByVal iParent As BExItem)
           Select Case iShape.Command
               Case cScrollDown : ScrollDown()
               Case cScrollUp : ScrollUp()
               Case cScrollLeft : ScrollLeft()
               Case cScrollRight : ScrollRight()
               Case cScrollBottom : ScrollBottom()
               Case cScrollTop : ScrollTop()
               Case cScrollLeftMost : ScrollLeftMost()
               Case cScrollRightMost : ScrollRightMost()
           End Select
       End Sub

       ''' <summary>
       ''' Each successful step marks the item's data as changed and asks the application to render
       ''' again, so the new offset takes effect. Nothing happens at offset 0.
       ''' </summary>
       Private Sub ScrollLeft()
           If pOffsetX > 0 Then
               pOffsetX -= 1
               pItem.SetDataChanged()
               pItem.Application.Render()
           End If
       End Sub

       ''' <summary>
       ''' Example: 10 columns and a 4-column range let the offset grow to 6. At offset 6, 6 + 4 =
       ''' 10 is not below 10, so the step stops.
       ''' </summary>
       Private Sub ScrollRight()
           If (pOffsetX + pItem.Range.Columns.Count) < pItem.DataProvider.Result.Grid.Columns Then
               pOffsetX += 1
               pItem.SetDataChanged()
               pItem.Application.Render()
           End If
       End Sub

       Private Sub ScrollUp()
           If pOffsetY > 0 Then
               pOffsetY -= 1
               pItem.SetDataChanged()
               pItem.Application.Render()
           End If
       End Sub

       ''' <summary>
       ''' Unlike ScrollUp, this method has no bound check of its own. It relies on AdjustDownShape
       ''' showing the disabled shape, which has no handler, once the end is reached.
       ''' </summary>
       Private Sub ScrollDown()
           pOffsetY += 1
           pItem.SetDataChanged()
           pItem.Application.Render()
       End Sub

       ''' <summary>
       ''' Puts the last result row at the bottom of the window. Example: grid with 30 rows and a
       ''' 10-row range gives pOffsetY = 21. In Scroll mode Y2 is then Min(21 + 9, 29) = 29, and
       ''' DataRange spans the 9 rows above the bar row.
       ''' </summary>
       Private Sub ScrollBottom()
           Dim myTopestRow As Integer
           If TypeOf pItem Is BExItemGrid Then
               myTopestRow = pItem.DataProvider.Result.Grid.Rows
           ElseIf TypeOf pItem Is BExItemMessageList Then
               myTopestRow = pItem.Application.Messages.Count
           ElseIf TypeOf pItem Is BExItemNavBlock Then
               myTopestRow = pItem.RecordCount
           End If

           pOffsetY = myTopestRow - pItem.Range.Rows.Count + 1
           pItem.SetDataChanged()
           pItem.Application.Render()
       End Sub

       ''' <summary>
       ''' Resets unconditionally, and re-renders even when the offset is already 0.
       ''' </summary>
       Private Sub ScrollTop()
           pOffsetY = 0
           pItem.SetDataChanged()
           pItem.Application.Render()
       End Sub

       ''' <summary>
       ''' Sets the largest offset that ScrollRight can reach. Example: 10 columns and a 4-column
       ''' range give 6, and X2 then caps at 9, the last column.
       ''' </summary>
       Private Sub ScrollRightMost()
           pOffsetX = pItem.DataProvider.Result.Grid.Columns - pItem.Range.Columns.count
           pItem.SetDataChanged()
           pItem.Application.Render()
       End Sub

       ''' <summary>
       ''' Resets unconditionally and re-renders, as ScrollTop does for rows.
       ''' </summary>
       Private Sub ScrollLeftMost()
           pOffsetX = 0
           pItem.SetDataChanged()
           pItem.Application.Render()
       End Sub
#End Region

   End Class
