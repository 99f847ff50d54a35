' Subclasses the worksheet windows of one workbook so that left-button drags between cells can be
' recognised and turned into drop operations. Hook swaps in WindowNewWindowProcedure for every
' handle in the application's sub-window list. That procedure routes mouse, hit-test and cursor
' messages to handlers that share the drag state fields pDragging, pDragSource, pOldRange and
' pDropAllowed. A button-down on the active cell raises DetermineDropSource to describe the
' dragged item, and each mouse move onto a new cell raises it again for the target while
' DetermineDropPossible picks a cursor and status text. Button-up calls Drop, which hands
' OnDropThreaded to BExThreads.Execute to raise OnDrop. SelectionChanged raises IsInRange to
' decide whether the windows stay hooked, and Unhook puts the original procedures back.
Option Explicit On

Imports BExAnalyzer.AddInLayout
Imports System.Threading
Imports System.Windows.Forms
Imports dramevel.bi.et.analyzer.common.commands
Imports dramevel.bi.et.analyzer.control.utils
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

#Region " BexDragAndDropProcessor"
''' <summary>
''' One instance serves one BExExcelApplication; the cursors and the saved border description are
''' Shared, so every instance in the process uses the same current drag cursor.
''' </summary>
Public NotInheritable Class BExDragAndDropProcessor

    ''' <summary>
    ''' Raised from SelectionChanged only while no drag is running; a handler sets eIsInRange to
    ''' True to have the windows hooked, and leaving it False, its default, unhooks them.
    ''' </summary>
    Friend Event IsInRange(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eIsInRange As Boolean)
    ''' <summary>
    ''' Raised from OnDropThreaded with the drag source and drop location; a handler sets cHandled
    ''' to True to stop the fallback call to the dragged item's OnDropNoTarget.
    ''' </summary>
    Friend Event OnDrop(ByVal iDropSource As BExDropSource, ByVal iRangeAdress As String, ByVal iSheetName As String, ByRef cHandled As Boolean)
    ''' <summary>
    ''' Handlers fill in the passed BExDropSource (kind, item, dimension) for the given cell; it is
    ''' raised for the dragged cell and for each new cell the cursor enters, and for the dragged
    ''' cell a result with no Item or an Undefined kind cancels the drag.
    ''' </summary>
    Friend Event DetermineDropSource(ByVal iRangeAddress As String, ByVal iSheetName As String, ByVal iDropSource As BExDropSource)

    ''' <summary>
    ''' WithEvents so SelectionChanged and SheetChanged below receive this application's events; it
    ''' also supplies the window handles to subclass and the first workbook window used by every
    ''' RangeFromPoint call.
    ''' </summary>
    Private WithEvents pApplication As BExExcelApplication
    ''' <summary>
    ''' Starts at FirstChange; SelectionChanged records the source cell in that state and resets to
    ''' FirstChange after handling SecondChange.
    ''' </summary>
    Private pCurrentState As BExSheetChangeState
    Private pFirstRange As RangeClick
    Private pSecondRange As RangeClick
    ''' <summary>
    ''' Sheet and address that DoesOlapDraggingStart passes to DetermineDropSource; filled by
    ''' SelectionChanged, or from the cell under the cursor when DoesOlapDraggingStart is called
    ''' with window handle 0.
    ''' </summary>
    Private pSourceRange As RangeClick
    ''' <summary>
    ''' Description of the cell where the drag began; set to Nothing whenever a drag is refused or
    ''' the left button is no longer the only flag in a mouse message.
    ''' </summary>
    Private pDragSource As BExDropSource
    ''' <summary>
    ''' Set when the mouse leaves a window mid-drag, so the next mouse move re-arms DragDetect and
    ''' TrackMouseEvent even though the drag is already running.
    ''' </summary>
    Private pScreenWasLeft As Boolean
    ''' <summary>
    ''' Description of the cell currently under the cursor, rebuilt by DetermineDropPossible each
    ''' time the cursor enters a new cell.
    ''' </summary>
    Private pDropSource As BExDropSource

    ''' <summary>
    ''' One subclassed window: its handle, the procedure SetWindowLong returned, and the delegate
    ''' installed in its place; keeping the delegate in this tuple inside pWindowList keeps it
    ''' referenced for as long as the window calls it.
    ''' </summary>
    Private Structure WindowProcedureTuple
        Dim Handle As Integer
        Dim OriginalProcedure As Integer
        Dim CurrentProcedure As BExWinAPI.SubClassProcDelegate
    End Structure

#Region "enumerations"
    Private Enum BExExcelBorders
        xlEdgeBottom = &H9
        xlEdgeLeft = &H7
        xlEdgeRight = &HA
        xlEdgeTop = &H8
    End Enum

    Private Enum BExSheetChangeState
        FirstChange
        SecondChange
    End Enum

    ''' <summary>
    ''' Filled once in the constructor; the button-down and mouse-move handlers only set hwndTrack
    ''' before each TrackMouseEvent call.
    ''' </summary>
    Private pTrackMouseEvent As BExWinAPI.TRACKMOUSEEVENTs

    ''' <summary>
    ''' A sheet and cell address with an optional tick stamp, used to remember selected cells.
    ''' </summary>
    Private Structure RangeClick
        Dim RangeAdress As String
        Dim SheetName As String
        Dim Ticks As Long
    End Structure

    ''' <summary>
    ''' Kind of cell a BExDropSource describes; DetermineDropPossible picks its rule first by the
    ''' drag kind and then by the target kind, and Undefined marks a cell without a recognised kind.
    ''' </summary>
    Friend Enum BExDragDropSourceType
        CharacteristicValues ' = &H0
        CharacteristicCaption ' = &H1
        StructureMember ' = &H2
        Undefined
        FilterText
        LeftMostDataCell
        TopMostDataCell
    End Enum

#End Region

    ''' <summary>
    ''' Filled in by DetermineDropSource handlers; Item Nothing means the cell has no item, which
    ''' DetermineDropPossible treats as a drop onto empty space, and whenever Item is set the rules
    ''' read Dimension.Axis, Posit and InfoObject, so Dimension must be set too.
    ''' </summary>
    <CLSCompliant(False)> Public Class BExDropSource
        Friend DragDropSourceType As BExDragDropSourceType
        Public Item As BExExcelItem
        Public RangeAddress As String
        Public SheetName As String
        Public Dimension As BExDimension
        Public Values As IList
    End Class
#Region "Cursors"
    ''' <summary>
    ''' Cursor applied while dragging; DetermineDropPossible points it at one of the cursors below
    ''' or at the no-drop cursor, and being Shared, all instances change the same one.
    ''' </summary>
    Private Shared psDragAndDropCursor As Cursor
    Private Shared psDropDrillRowCursor As Cursor
    Private Shared psDropFilterCursor As Cursor
    Private Shared psDropFilterExcludeCursor As Cursor
    Private Shared psDropDrillColCursor As Cursor
    Private Shared psDropExchangeCursor As Cursor
    Private Shared psDropPlaceCursor As Cursor
    Private Shared psDropRemoveDrillCursor As Cursor
    Private Shared psNoDropCursor As Cursor
#End Region

    ''' <summary>
    ''' True from the moment DoesOlapDraggingStart accepts a drag source until Drop runs, a
    ''' button-up or set-cursor message cancels the drag, or a mouse message arrives whose wParam is
    ''' not the left-button flag alone.
    ''' </summary>
    Private pDragging As Boolean
    ''' <summary>
    ''' Maps a window handle to its WindowProcedureTuple for the windows currently subclassed;
    ''' Unhook replaces it with an empty table, so lookups after Unhook find nothing.
    ''' </summary>
    Private pWindowList As IDictionary

    ''' <summary>
    ''' Cell that last had the cursor during a drag, and its address; comparing the address lets the
    ''' mouse-move handler do its work only when the cursor enters a new cell.
    ''' </summary>
    Private pOldRange As Object
    Private pOldRangeAddress As Object

    ''' <summary>
    ''' Guards Hook and Unhook so each acts only once per change between hooked and unhooked.
    ''' </summary>
    Private pHooked As Boolean

    ''' <summary>
    ''' Loads the cursors once for the type, before any instance exists.
    ''' </summary>
    Shared Sub New()
        WindowCreateCursor()
    End Sub

    Friend Sub New(ByVal iApplication As BExExcelApplication)
        pApplication = iApplication
        pCurrentState = BExSheetChangeState.FirstChange
        BExConnect.AlertBeforeOverwriting = False
        pWindowList = New Hashtable
        ' The tracking structure is prepared once here; hwndTrack is left for the mouse handlers
        ' to set to the window that starts or resumes a drag.
        pTrackMouseEvent.cbSize = 16
        pTrackMouseEvent.dwFlags = 2
    End Sub

    ''' <summary>
    ''' Decides whether the cell under the cursor accepts the current drag, choosing a cursor and
    ''' status-bar text from the drag kind, the target kind and their dimensions; the result is left
    ''' in pDropAllowed and psDragAndDropCursor, which the button-up and mouse-move handlers read.
    ''' </summary>
    Private Sub DetermineDropPossible(ByVal iRange As Object)

        Dim member As BExMember
        Dim count As Integer
        Dim cursorToUse As Cursor = Nothing

        ' A fresh target object for each cell so values from the previous cell never carry over;
        ' pDropAllowed starts False.
        pDropSource = New BExDropSource
        pDropAllowed = False

        'get the DropSource
        Try
            ' Late-bound: if iRange is not a cell range, Address or Parent is missing and
            ' MissingMemberException refuses the drop; an iRange of Nothing raises
            ' NullReferenceException with the same result.
            pDropSource.RangeAddress = iRange.Address
            pDropSource.SheetName = iRange.Parent.Name

            RaiseEvent DetermineDropSource(pDropSource.RangeAddress, pDropSource.SheetName, pDropSource)

            ' This first verdict only says the target has a known kind; the rules below override
            ' it, and where a rule sets only a cursor, this value stands.
            If pDropSource.DragDropSourceType <> BExDragAndDropProcessor.BExDragDropSourceType.Undefined Then
                pDropAllowed = True
            Else
                pDropAllowed = False
            End If

        Catch missingMember As System.MissingMemberException
            pDropAllowed = False
        Catch ex As System.NullReferenceException
            pDropAllowed = False
        End Try

        ' With no drag source the first verdict is kept and no cursor is chosen, so an allowed
        ' drop sets psDragAndDropCursor to Nothing.
        If Not pDragSource Is Nothing Then
            Select Case pDragSource.DragDropSourceType
                Case Is = BExDragDropSourceType.CharacteristicCaption
                    ' Item Nothing means a caption dropped onto empty space: allowed only when the
                    ' dimension is not on the Free axis and allows aggregation, shown as removal
                    ' from the drill-down.
                    If pDropSource.Item Is Nothing Then
                        If pDragSource.Dimension.Axis = BExDimension.BExAxis.Free Then
                            pDropAllowed = False
                        ElseIf pDragSource.Dimension.AggregationAllowed = True Then
                            ' fromCharacteristicCaption to empty
                            ' Display that drag and drop would remove the aggregation
                            BExConnect.SetStatusBar(BExAddInTexts.RemoveFromDrillDown(pDragSource.Dimension.Text))
                            cursorToUse = psDropRemoveDrillCursor
                            pDropAllowed = True
                        Else
                            pDropAllowed = False
                        End If
                    Else
                        Select Case pDropSource.DragDropSourceType
                            Case Is = BExDragDropSourceType.CharacteristicCaption
                                ' Two captions both on the Free axis are never exchanged;
                                ' otherwise an exchange is offered only when the InfoObjects
                                ' differ.
                                If (pDragSource.Dimension.Axis = BExDimension.BExAxis.Free And pDropSource.Dimension.Axis = BExDimension.BExAxis.Free) Then
                                    pDropAllowed = False
                                Else
                                    If pDragSource.Dimension.InfoObject <> pDropSource.Dimension.InfoObject Then
                                        BExConnect.SetStatusBar(BExAddInTexts.ExchangeD1WithD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                        cursorToUse = psDropExchangeCursor
                                        pDropAllowed = True
                                    Else
                                        pDropAllowed = False
                                    End If
                                End If
                            Case Is = BExDragDropSourceType.CharacteristicValues
                                ' The status text is set before the checks, so the
                                ' drop-not-possible text at the end replaces it when the drop is
                                ' refused.
                                BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDownAfterD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                If pDragSource.Dimension.InfoObject <> pDropSource.Dimension.InfoObject Then
                                    ' Refused when the dragged dimension already sits right after
                                    ' the target on the same axis: dragged Posit 3 onto a target
                                    ' with Posit 2 on the Rows axis gives 3 = 2 + 1, so the
                                    ' drill-down would not change.
                                    If pDragSource.Dimension.Axis = pDropSource.Dimension.Axis And pDragSource.Dimension.Posit = (pDropSource.Dimension.Posit + 1) Then
                                        pDropAllowed = False
                                    Else
                                        pDropAllowed = True
                                        If pDropSource.Dimension.Axis = BExDimension.BExAxis.Rows Then
                                            cursorToUse = psDropDrillRowCursor
                                        Else
                                            cursorToUse = psDropDrillColCursor
                                        End If
                                    End If
                                Else
                                    pDropAllowed = False
                                End If
                            Case Is = BExDragDropSourceType.StructureMember
                                If pDragSource.Dimension.InfoObject <> pDropSource.Dimension.InfoObject Then
                                    ' Counts the dragged dimension's members with visibility All;
                                    ' count is a local that starts at 0 for each call.
                                    For Each member In pDragSource.Dimension.Members
                                        If member.Visiblity = BExMember.BExVisibility.All Then
                                            count = count + 1
                                        End If
                                    Next
                                    ' Exactly one visible member gives an exchange offer;
                                    ' pDropAllowed is not set here and keeps the True from the
                                    ' first verdict, since a StructureMember target is not
                                    ' Undefined.
                                    If count = 1 Then
                                        cursorToUse = psDropExchangeCursor
                                        BExConnect.SetStatusBar(BExAddInTexts.ExchangeD1WithD2(pDropSource.Dimension.Text, pDragSource.Dimension.Text))
                                    Else
                                        If pDragSource.Dimension.Axis = pDropSource.Dimension.Axis And pDragSource.Dimension.Posit = (pDropSource.Dimension.Posit + 1) Then
                                            pDropAllowed = False
                                        Else
                                            If pDropSource.Dimension.Axis = BExDimension.BExAxis.Rows Then
                                                cursorToUse = psDropDrillRowCursor
                                            Else
                                                cursorToUse = psDropDrillColCursor
                                            End If
                                            BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDownAfterD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                            pDropAllowed = True
                                        End If
                                    End If
                                Else 'pdropsource.dimension.Infoobject = pdragsource.dimension.Infoobject
                                    pDropAllowed = False
                                End If
                            ' A target with an Item but an Undefined kind is allowed and offered
                            ' as drill across with the column cursor.
                            Case Is = BExDragDropSourceType.Undefined
                                pDropAllowed = True
                                BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillAccross(pDragSource.Dimension.Text))
                                cursorToUse = psDropDrillColCursor
                            ' No cursor is chosen, so the drag cursor becomes Nothing and the
                            ' mouse-move handler stops calling SetCursor while over this cell.
                            Case Is = BExDragDropSourceType.FilterText
                                pDropAllowed = True
                                BExConnect.SetStatusBar(BExAddInTexts.FilterTheSelectedValues)
                            Case Is = BExDragDropSourceType.LeftMostDataCell
                                ' The leftmost data cell adds the dimension to the rows, so a
                                ' dimension already on Rows is refused; TopMostDataCell below
                                ' applies the same rule to Columns.
                                If pDragSource.Dimension.Axis <> BExDimension.BExAxis.Rows Then
                                    pDropAllowed = True
                                    cursorToUse = psDropDrillRowCursor
                                    BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDown(pDragSource.Dimension.Text))
                                Else
                                    pDropAllowed = False
                                End If

                            Case Is = BExDragDropSourceType.TopMostDataCell
                                If pDragSource.Dimension.Axis <> BExDimension.BExAxis.Columns Then
                                    pDropAllowed = True
                                    cursorToUse = psDropDrillColCursor
                                    BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillAccross(pDragSource.Dimension.Text))
                                Else
                                    pDropAllowed = False
                                End If


                        End Select
                    End If
                Case Is = BExDragDropSourceType.CharacteristicValues
                    ' Values dropped onto empty space are offered as an exclusion from the filter.
                    If pDropSource.Item Is Nothing Then
                        BExConnect.SetStatusBar(BExAddInTexts.ExcludeFromFilter)
                        cursorToUse = psDropFilterExcludeCursor
                        pDropAllowed = True
                    Else
                        Select Case pDropSource.DragDropSourceType
                            Case Is = BExDragDropSourceType.CharacteristicCaption
                                pDropAllowed = False
                            Case Is = BExDragDropSourceType.CharacteristicValues
                                ' Values dropped onto values of the same InfoObject reorder its
                                ' members; values of another dimension refuse the drop.
                                If pDragSource.Dimension.InfoObject = pDropSource.Dimension.InfoObject Then
                                    BExConnect.SetStatusBar(BExAddInTexts.ReorderTheMembersOf(pDragSource.Dimension.Text))
                                    cursorToUse = psDropPlaceCursor
                                    pDropAllowed = True
                                Else
                                    pDropAllowed = False
                                End If

                            Case Is = BExDragDropSourceType.StructureMember
                                BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDownAfterD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                ' Same adjacency rule as for captions, written with the target
                                ' first: target Posit 1 and dragged Posit 2 on one axis is
                                ' refused; a Free target axis is also refused.
                                If pDropSource.Dimension.Axis = pDragSource.Dimension.Axis And (pDropSource.Dimension.Posit + 1) = pDragSource.Dimension.Posit Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Free Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Columns Then
                                    cursorToUse = psDropDrillColCursor
                                    pDropAllowed = True

                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Rows Then
                                    cursorToUse = psDropDrillRowCursor
                                    pDropAllowed = True
                                Else
                                    pDropAllowed = False
                                End If
                            Case Is = BExDragDropSourceType.Undefined
                                pDropAllowed = False
                            ' Only the cursor is set; pDropAllowed keeps the True from the first
                            ' verdict because FilterText is not Undefined.
                            Case Is = BExDragDropSourceType.FilterText
                                cursorToUse = psDropFilterCursor
                            Case Else
                                pDropAllowed = False
                        End Select
                    End If
                Case Is = BExDragDropSourceType.StructureMember
                    ' A structure dropped onto empty space: one visible member means the
                    ' drill-down is removed, more than one means exclusion from the filter.
                    If pDropSource.Item Is Nothing Then
                        For Each member In pDragSource.Dimension.Members
                            If member.Visiblity = BExMember.BExVisibility.All Then
                                count = count + 1
                            End If
                        Next member
                        If count = 1 Then
                            BExConnect.SetStatusBar(BExAddInTexts.RemoveDrillDown)
                            cursorToUse = psDropRemoveDrillCursor
                            pDropAllowed = True
                        Else
                            BExConnect.SetStatusBar(BExAddInTexts.ExcludeFromFilter)
                            cursorToUse = psDropFilterExcludeCursor
                            pDropAllowed = True
                        End If
                    Else
                        Select Case pDropSource.DragDropSourceType
                            Case Is = BExDragDropSourceType.CharacteristicCaption
                                BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDownAfterD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                ' Checked in order: adjacency, Free target axis, same InfoObject,
                                ' then the target's axis picks the column or row cursor; any other
                                ' axis is refused.
                                If pDropSource.Dimension.Axis = pDragSource.Dimension.Axis And (pDropSource.Dimension.Posit + 1) = pDragSource.Dimension.Posit Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Free Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.InfoObject = pDragSource.Dimension.InfoObject Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Columns Then
                                    cursorToUse = psDropDrillColCursor
                                    pDropAllowed = True

                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Rows Then
                                    cursorToUse = psDropDrillRowCursor
                                    pDropAllowed = True
                                Else
                                    pDropAllowed = False
                                End If
                            Case Is = BExDragDropSourceType.CharacteristicValues
                                BExConnect.SetStatusBar(BExAddInTexts.AddD1ToDrillDownAfterD2(pDragSource.Dimension.Text, pDropSource.Dimension.Text))
                                If pDropSource.Dimension.Axis = pDragSource.Dimension.Axis And (pDropSource.Dimension.Posit + 1) = pDragSource.Dimension.Posit Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Free Then
                                    pDropAllowed = False
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Columns Then
                                    cursorToUse = psDropDrillColCursor
                                    pDropAllowed = True
                                ElseIf pDropSource.Dimension.Axis = BExDimension.BExAxis.Rows Then
                                    cursorToUse = psDropDrillRowCursor
                                    pDropAllowed = True
                                Else
                                    pDropAllowed = False
                                End If
                            Case Is = BExDragDropSourceType.StructureMember
                                ' Members of one structure can be reordered among themselves; the
                                ' status text uses the target's dimension text.
                                If pDragSource.Dimension.InfoObject = pDropSource.Dimension.InfoObject Then
                                    BExConnect.SetStatusBar(BExAddInTexts.ReorderTheMembersOf(pDropSource.Dimension.Text))
                                    pDropAllowed = True
                                    cursorToUse = psDropPlaceCursor
                                Else
                                    pDropAllowed = False
                                End If

                            Case Is = BExDragDropSourceType.Undefined
                                pDropAllowed = False
                            Case Is = BExDragDropSourceType.FilterText
                                cursorToUse = psDropFilterCursor
                                pDropAllowed = True
                            Case Else
                                pDropAllowed = False
                        End Select
                    End If
                ' Drag kinds other than caption, values and structure member refuse every target.
                Case Else
                    pDropAllowed = False

            End Select
        End If

        ' For an allowed drop the chosen cursor replaces the shared drag cursor even when it is
        ' Nothing; a refusal shows the no-drop cursor and overwrites any status text set above.
        If pDropAllowed Then

            psDragAndDropCursor = cursorToUse

        Else

            psDragAndDropCursor = psNoDropCursor
            BExConnect.SetStatusBar(BExAddInTexts.DropNotPossible)

        End If

    End Sub
    ''' <summary>
    ''' Unhook runs first because it reads pWindowList and pApplication.WorkbookName; clearing those
    ''' fields before it would make it fail.
    ''' </summary>
    Public Sub Dispose()
        Unhook()
        pWindowList = Nothing
        pApplication = Nothing

        pDropSource = Nothing
        pDragSource = Nothing
    End Sub

    ''' <summary>
    ''' Returns True only on the call that arms a new drag: no drag running, the cell under the
    ''' cursor is the active cell (or the window handle is 0), the application is synchronised, and
    ''' DetermineDropSource gives the cell an Item and a defined kind. Every other path returns
    ''' False, the function's default when no value is assigned.
    ''' </summary>
    Private Function DoesOlapDraggingStart(ByVal iWParam As Integer, ByVal iLparam As Integer, ByVal iWindowHandle As Integer) As Boolean

        Dim point As Drawing.Point

        Dim range As Object = Nothing

        ' The test is equality, so a message with another button or a modifier key flag also
        ' present counts as no left button and clears all drag state.
        If Not iWParam = BExWinAPI.cMK_LBUTTON Then
            pDragging = False
            pOldRange = Nothing
            pOldRangeAddress = ""
            pDragSource = Nothing
            DoesOlapDraggingStart = False

        Else
            ' While a drag is already running, nothing is changed and False is returned, which
            ' lets the mouse-move handler carry on with the drag.
            If Not pDragging Then
                point = Cursor.Position

                Try
                    ' The screen position is mapped through the workbook's first window;
                    ' RangeFromPoint can give Nothing or a non-cell object, which the late-bound
                    ' calls below turn into the exceptions caught at the end.
                    range = pApplication.Workbook.Windows(1).RangeFromPoint(point.X, point.Y)

                    If Not range Is Nothing Then
                        If Not BExConnect.ExcelApplication.ActiveCell Is Nothing Then
                            ' Requiring the active cell means the drag must start on the cell that
                            ' is already selected; a window handle of 0 skips this check.
                            If range.address = BExConnect.ExcelApplication.ActiveCell.address OrElse iWindowHandle = 0 Then
                                If pApplication.Synchronize Then
                                    If iWindowHandle = 0 Then 'means: not called by WindowNewWindowProcedure.MouseMessage
                                        pSourceRange.RangeAdress = range.address
                                        pSourceRange.SheetName = range.parent.Name
                                    End If

                                    ' Application events are off only while the handlers describe
                                    ' the cell, and back on before the result is checked.
                                    BExConnect.EnableEvents = False
                                    pDragSource = New BExDropSource
                                    ''''Relevant Code is:
                                    pDragSource.RangeAddress = range.Address
                                    pDragSource.SheetName = range.Parent.Name

                                    ' The handlers get pSourceRange, not the cell just read; for
                                    ' calls from the window procedure that is whatever
                                    ' SelectionChanged last recorded.
                                    RaiseEvent DetermineDropSource(pSourceRange.RangeAdress, pSourceRange.SheetName, pDragSource)


                                    BExConnect.EnableEvents = True

                                    ' No Item or an Undefined kind means the cell is not
                                    ' draggable; pDragSource is cleared so the mouse handlers see
                                    ' no drag.
                                    If pDragSource.Item Is Nothing Then
                                        pDragSource = Nothing
                                        Return False
                                    Else
                                        If pDragSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.Undefined Then
                                            pDragSource = Nothing
                                            Return False
                                        Else
                                            pDragging = True
                                            Return True
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    'backup als Sicherheit, falls Zuweisung oder Verarbeitung eine Exception liefern...


                Catch ex As System.MissingMemberException
                    'error raised in case excel was left while Dragging
                    Try
                        ' The object under the cursor lacks Address, so it is not a cell; if it
                        ' has a non-empty Name, the hooks are removed and that name is handed to
                        ' IconCLicked.
                        If range.Name <> "" Then
                            Unhook()

                            BExConnect.Connect.IconCLicked(CType(range.name, String))
                            DoesOlapDraggingStart = False
                            Trace.WriteLine("BExDragAndDropProcessor: DoesOlapDraggingStart: " & range.name)
                        End If
                    Catch ex1 As System.MissingMemberException
                    End Try
                    Return False

                Catch ex As System.NullReferenceException
                    ' A Nothing range or a failed COM call refuses the drag; the recorded source
                    ' cell is cleared only for calls with window handle 0, the same calls that set
                    ' it above.
                    DoesOlapDraggingStart = False
                    If iWindowHandle = 0 Then 'means: not called by WindowNewWindowProcedure.MouseMessage
                        pSourceRange.RangeAdress = ""
                        pSourceRange.SheetName = ""
                    End If

                Catch ex As System.Runtime.InteropServices.COMException
                    DoesOlapDraggingStart = False
                    If iWindowHandle = 0 Then 'means: not called by WindowNewWindowProcedure.MouseMessage
                        pSourceRange.RangeAdress = ""
                        pSourceRange.SheetName = ""
                    End If

                End Try

            End If
        End If


    End Function

    ''' <summary>
    ''' Called from the button-up handler with the cell under the cursor; records where the drop
    ''' landed and, if DetermineDropPossible allowed it, queues OnDropThreaded.
    ''' </summary>
    Private Sub Drop(ByVal iRange As Object)

        ' Cleared first so later mouse messages are no longer treated as a drag, even when the
        ' range is Nothing or the drop is refused.
        pDragging = False

        If Not iRange Is Nothing Then


            ' OnDropThreaded reads these two fields rather than parameters, so they must be set
            ' before it is queued.
            pDropRangeAddress = iRange.address

            pDropSheetName = iRange.parent.name

            ' handle the drop
            If pDropAllowed Then
                BExThreads.Execute(New BExThreads.ProcessSubExecuter(AddressOf OnDropThreaded))
            End If

        End If
    End Sub

    ''' <summary>
    ''' Subclasses every handle in the application's sub-window list; handles already in pWindowList
    ''' are skipped, and nothing happens when the application's properties forbid drag and drop or
    ''' the windows are already hooked.
    ''' </summary>
    Friend Sub Hook()
        Dim excelHandle As Integer
        Dim windowProcedure As BExDragAndDropProcessor.WindowProcedureTuple

        If Not pApplication.Properties.AllowDragAndDrop Then

        Else
            If Not pHooked Then
                ' Without the window library (user32) no window is subclassed: no drag and drop in the sheet;
                ' the failure is traced.
                Try
                'Hook the Application
                For Each excelHandle In pApplication.SubWindowHandleList

                    If Not pWindowList.Contains(excelHandle) Then
                        windowProcedure.Handle = excelHandle
                        windowProcedure.CurrentProcedure = AddressOf WindowNewWindowProcedure
                        ' SetWindowLong returns the procedure being replaced; it is kept so
                        ' CallWindowProc can forward messages to it and Unhook can restore it.
                        windowProcedure.OriginalProcedure = BExWinAPI.SetWindowLong _
                        (excelHandle, BExWinAPI.cGWL_WNDPROC, windowProcedure.CurrentProcedure)
                        Trace.WriteLine("BExDragAndDropProcessor.Hook: Hooking Handle " & excelHandle.ToString("X") & _
                                        " for Application " & pApplication.WorkbookName & " in Thread: " & Thread.CurrentThread.Name)
                        ' Keyed by handle so each handler can look up the original procedure of
                        ' the window that received the message.
                        pWindowList.Add(excelHandle, windowProcedure)
                    End If
                Next excelHandle

                BExConnect.SetStatusBar("You entered BExAnalyzer's Drag and Drop Mode")

                ' Set only after the loop completes; a TypeLoadException leaves it False, while
                ' handles hooked before the failure stay in pWindowList.
                pHooked = True
                Catch ex As TypeLoadException
                    Trace.WriteLine("BExDragAndDropProcessor.Hook: " + ex.Message)
                End Try

            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs through BExThreads.Execute after Drop; it raises OnDrop with the stored drag source and
    ''' drop location, lets the dragged item take an unclaimed drop itself, and re-renders that
    ''' item's application.
    ''' </summary>
    Private Sub OnDropThreaded()

        Dim eventHandled As Boolean

        Try
            RaiseEvent OnDrop(pDragSource, pDropRangeAddress, pDropSheetName, eventHandled)
            'Check if DnD-Event was handled
            If Not eventHandled Then
                ' Fallback when no OnDrop handler claimed the drop: the dragged item's
                ' OnDropNoTarget receives the source and the drop location.
                If Not pDragSource Is Nothing Then
                    If Not pDragSource.Item Is Nothing Then
                        pDragSource.Item.OnDropNoTarget(pDragSource, pDropSheetName, pDropRangeAddress)
                    End If
                End If

            End If

            ' Rendering happens whether or not a handler claimed the drop, as long as the source
            ' has an item with an application.
            If Not pDragSource Is Nothing AndAlso Not pDragSource.Item Is Nothing AndAlso Not pDragSource.Item.Application Is Nothing Then
                pDragSource.Item.Application.Render()
            End If

        Catch missingMember As System.MissingMemberException
            Trace.WriteLine("BExDragAndDropProcessor.Drop " & missingMember.Message)

        End Try
        pDropRangeAddress = ""
        pDropRangeAddress = ""

    End Sub

    ''' <summary>
    ''' A click that arms a drag is swallowed after starting DragDetect and leave tracking; any
    ''' other click selects the cell under the cursor through the object model, tells
    ''' SelectionChanged and returns 0, and reaches the original procedure only when that fails.
    ''' </summary>
    Private Function ProcessWindowsMessageLButtonDown(ByVal iWindowHandle As Integer, _
                                                      ByVal iMessage As Integer, _
                                                      ByVal iwParam As Integer, _
                                                      ByVal ilParam As Integer) As Integer

        Dim windowProcedure As BExDragAndDropProcessor.WindowProcedureTuple

        Dim ret As Integer
        If DoesOlapDraggingStart(iwParam, ilParam, iWindowHandle) Then
            With pTrackMouseEvent
                ' Leave tracking is requested for the window that got the click, so its
                ' WM_MOUSELEAVE comes back through this processor's procedure.
                .hwndTrack = New IntPtr(iWindowHandle)
            End With

            ' DragDetect's result is overwritten at once; only TrackMouseEvent's return is
            ' checked, and 0 there is reported with the last Win32 error in hex.
            ret = BExWinAPI.DragDetect(iWindowHandle, ilParam)
            ret = BExWinAPI.TrackMouseEvent(pTrackMouseEvent)
            If ret = 0 Then
                ' following statement raises an error:
                Dim ll As Integer = Err.LastDllError
                BExXMessage.RaiseXMessage(New Exception("TrackMouseEvent: " & ll.ToString("X")))
            End If
            ' Do not pass the Message to the CallWindowProc: Otherwise Drag and drop of OLAP Dimensions does not work
            Return 0
        Else

            Dim point As Drawing.Point = Cursor.Position
            Dim range As Object = Nothing

            Try
                Try
                    ' A COM error leaves range Nothing; the Address call below then raises
                    ' NullReferenceException, caught by the outer Try, so the click goes to the
                    ' original procedure.
                    range = pApplication.Workbook.Windows(1).RangeFromPoint(point.X, point.Y)


                Catch ex As System.Runtime.InteropServices.COMException

                End Try

                Try


                    If range.Address = "" Then

                    End If
                    range.select()
                    ' Passes the click to SelectionChanged directly, which may hook or unhook the
                    ' windows and records the cell as the drag source; the message itself is not
                    ' forwarded.
                    SelectionChanged(range.parent.Name, range.address)

                    Return 0

                Catch ex As System.Runtime.InteropServices.COMException
                Catch missingMember As System.MissingMemberException
                    Try
                        ' A non-cell object without a name unhooks and returns 0 before the lookup
                        ' below, which would find nothing in the emptied pWindowList.
                        If range.Name = "" Then
                            Unhook()
                            Return 0
                        End If
                    Catch ex1 As System.MissingMemberException

                    End Try
                End Try
            Catch ex As System.NullReferenceException
            Catch missingMember As System.MissingMemberException
            End Try

            ' Reached after a COM error, a Nothing range or a named non-cell object: the click is
            ' given to the window's original procedure.
            windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)
            Return BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
        End If

    End Function

    ''' <summary>
    ''' Ends a drag: if the drop was allowed and the cursor is on a cell, that cell is selected,
    ''' Drop is called and the message is swallowed; if it was refused, the drag is cancelled and
    ''' the message forwarded. Without a running drag the state is cleared and 0 is returned without
    ''' forwarding.
    ''' </summary>
    Private Function ProcessWindowsMessageLButtonUp(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, _
                                               ByVal ilParam As Integer) As Integer

        Dim windowProcedure As BExDragAndDropProcessor.WindowProcedureTuple
        If pDragging Then
            Dim point As Drawing.Point = Cursor.Position
            Dim range As Object = Nothing
            Dim ret As Integer

            Try
                range = pApplication.Workbook.Windows(1).RangeFromPoint(point.X, point.Y)
            Catch ex As System.Runtime.InteropServices.COMException
            End Try
            ' pDropAllowed is the verdict DetermineDropPossible gave for the last cell the cursor
            ' entered.
            If pDropAllowed Then
                If Not range Is Nothing Then
                    Try
                        range.select()
                        Dim test As String = range.address
                    Catch missingMember As System.MissingMemberException
                        ' The object under the cursor is not a cell, so the drag is cancelled; the
                        ' path below resets the status bar and forwards the message.
                        pDragging = False
                        Trace.WriteLine("BExDragAndDropProcessor.WindowNewWindowProcedure01: " & missingMember.Message)
                    End Try
                End If
                If pDragging Then
                    Try
                        SetOldBorderInformation(range)
                    Catch missingMember As System.MissingMemberException
                        Trace.WriteLine("BExExcelApplication.WindowNewWindowProcedure: " & missingMember.Message)
                    Catch ex As System.NullReferenceException
                        Trace.WriteLine("BExExcelApplication.WindowNewWindowProcedure: " & ex.Message)
                    End Try
                    If Not range Is Nothing Then
                        range.select()
                    End If

                    ' A Nothing range is still passed on; Drop then only clears pDragging and
                    ' queues nothing.
                    Drop(range)
                    Return 0
                Else
                    BExConnect.SetStatusBar(BExAddInTexts.Ready)
                    pDragging = False

                End If

            Else
                Try
                    SetOldBorderInformation(pOldRange)
                    pOldRange = Nothing
                    pOldRange = ""
                    pDragging = False
                    BExConnect.SetStatusBar(BExAddInTexts.Ready)

                Catch missingMember As System.MissingMemberException
                Catch ex As System.NullReferenceException
                Catch com As System.Runtime.InteropServices.COMException
                End Try
                windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)
                ret = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
                Return ret

            End If

            ' Reached only when an allowed drop was cancelled above; the lookup is guarded against
            ' a handle no longer in pWindowList.
            If Not pWindowList.Contains(iWindowHandle) Then
                Return 0
            End If
            windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

            ret = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
            Return ret

        Else
            ' No drag was running: state is cleared and the function ends without a Return, so the
            ' message is answered with 0 and never reaches the original procedure.
            pDragSource = Nothing
            pDragging = False
            pOldRange = Nothing
            pOldRange = ""
        End If

    End Function

    ''' <summary>
    ''' While dragging, a leave is swallowed: the flag set here lets the next mouse move re-arm
    ''' tracking, the status bar says no drop is possible, and the previous cell goes to
    ''' SetOldBorderInformation; otherwise the message is forwarded.
    ''' </summary>
    Private Function ProcessWindowsMessageMouseLeave(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer


        Dim windowProcedure As BExDragAndDropProcessor.WindowProcedureTuple

        If pDragging Then

            pScreenWasLeft = True


            Try

                SetOldBorderInformation(pOldRange)


            Catch missingMember As System.MissingMemberException
            Catch ex As System.NullReferenceException
            End Try

            BExConnect.SetStatusBar(BExAddInTexts.DropNotPossible)

            ' Answering 0 keeps the leave from the original procedure during a drag.
            Return 0
        Else

            If Not pWindowList.Contains(iWindowHandle) Then
                Return 0
            Else
                windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

                Dim ret As Integer = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)

                Return ret
            End If
        End If

    End Function

    ''' <summary>
    ''' Re-arms drag detection when a drag starts or resumes after leaving the window; during a drag
    ''' it re-evaluates the target each time the cursor enters a new cell, scrolls one row when the
    ''' cursor is over no cell, and keeps the drag cursor shown around the forwarded message.
    ''' </summary>
    Private Function ProcessWindowsMessageMouseMove(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, _
                                                    ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer

        Dim windowProcedure As BExDragAndDropProcessor.WindowProcedureTuple

        ' Or evaluates both sides and DoesOlapDraggingStart runs first, so a move without the left
        ' button alone clears pDragging before the second test reads it.
        If DoesOlapDraggingStart(iwParam, ilParam, iWindowHandle) Or (pDragging And pScreenWasLeft) Then
            pScreenWasLeft = False
            ' Begin CR DBAUA1002075901
            'TrackMouseEvent does not seem to work for EXCEL 2007
            'Solution: cursor stays alive until leaving of object (<> leaving the window)

            With pTrackMouseEvent
                .hwndTrack = New IntPtr(iWindowHandle)
            End With

            Dim ret As Integer = BExWinAPI.DragDetect(iWindowHandle, ilParam)

            ret = BExWinAPI.TrackMouseEvent(pTrackMouseEvent)
            If ret = 0 Then
                ' following statement raises an error:
                Dim ll As Integer = Err.LastDllError
                BExXMessage.RaiseXMessage(New Exception("TrackMouseEvent returned: " & ll.ToString("X")))
            End If

            ' End CR DBAUA1002075901
            Return 0
        Else
            Dim bMouseButtonPressed As Boolean
            If pDragging Then
                bMouseButtonPressed = True
                Dim point As Drawing.Point = Cursor.Position
                Dim range As Object = Nothing
                ' Recomputed on every move so the drop target follows the cursor.
                range = pApplication.Workbook.Windows(1).RangeFromPoint(point.X, point.Y)


                If Not range Is Nothing Then
                    Try
                        ' begin DBAUA1000140466
                        ' Condition has to be tested, because RangeFromPoint occasionally returns nothing 
                        ' onto the desktop between two Excel worksheets
                        Dim address As String = range.Address
                        Dim mouseOverText As String = ""
                        ' Work happens once per cell: the previous cell goes to
                        ' SetOldBorderInformation, the new one to SetBorderEmphasized, and
                        ' DetermineDropPossible recomputes the cursor and status text.
                        If address <> pOldRangeAddress Then
                            ' end DBAUA1000140466
                            Try
                                If Not pOldRange Is Nothing Then

                                    Try

                                        SetOldBorderInformation(pOldRange)
                                    Catch ex As System.Runtime.InteropServices.COMException
                                        Trace.WriteLine("BExExcelApplication.WindowNewWindowProcedure: " & ex.Message)
                                    End Try


                                End If
                                SetBorderEmphasized(range)

                                pOldRange = range
                                pOldRangeAddress = range.address
                                DetermineDropPossible(range)

                            Catch ex As System.Runtime.InteropServices.COMException
                            End Try
                            ' begin DBAUA1000140466
                        End If
                        ' end DBAUA1000140466
                    Catch missingMember As System.MissingMemberException
                    Catch ex As System.NullReferenceException
                    End Try
                Else
                    ' must be an Excel application window
                    'Scrolling up
                    If pApplication.Workbook.windows(1).top + pApplication.Workbook.windows(1).height < point.Y Then

                        ' When the cursor lies below the window's Top plus Height, ScrollRow rises
                        ' by one, for example Top 100, Height 400 and cursor Y 520; otherwise it
                        ' falls by one while above 1, so a sheet already at row 1 stays put. Each
                        ' message moves one row.
                        pApplication.Workbook.Windows(1).scrollrow = pApplication.Workbook.windows(1).scrollrow + 1

                    ElseIf pApplication.Workbook.windows(1).scrollrow > 1 Then
                        'Scrolling down
                        pApplication.Workbook.Windows(1).scrollrow = pApplication.Workbook.windows(1).scrollrow - 1
                    End If

                    ' Returns without forwarding and without setting the drag cursor.
                    Return 0
                End If

            End If

            ' The drag cursor is applied before and again after the original procedure runs, so a
            ' cursor set by that procedure is replaced; a Nothing drag cursor, from an allowed
            ' drop without a chosen cursor, leaves the cursor alone.
            If bMouseButtonPressed And Not psDragAndDropCursor Is Nothing Then
                BExWinAPI.SetCursor(psDragAndDropCursor.Handle.ToInt32)
            End If

            If Not pWindowList.Contains(iWindowHandle) Then
                Return 0
            Else
                windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

                Dim ret As Integer = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
                If bMouseButtonPressed And Not psDragAndDropCursor Is Nothing Then
                    BExWinAPI.SetCursor(psDragAndDropCursor.Handle.ToInt32)
                End If
                Return ret

            End If
        End If
    End Function

    ''' <summary>
    ''' Lets the original procedure hit-test first; a result of 1 is passed back unchanged, and any
    ''' other result during a drag triggers the same one-row scrolling as the mouse-move handler and
    ''' answers 0.
    ''' </summary>
    Private Function ProcessWindowsMessageNCHitTest(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, _
                                                ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer

        Dim returnValue As Integer

        If pWindowList.Contains(iWindowHandle) Then
            Dim windowProcedure As WindowProcedureTuple = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

            returnValue = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)

            If returnValue = 1 Then
                Return returnValue
            ElseIf pDragging Then
                Dim point As Drawing.Point = Cursor.Position
                'Scrolling up (excludes scrolling for settings window)
                If pApplication.Workbook.windows(1).top + pApplication.Workbook.windows(1).height < point.Y Then

                    pApplication.Workbook.Windows(1).scrollrow = pApplication.Workbook.windows(1).scrollrow + 1

                ElseIf pApplication.Workbook.windows(1).scrollrow > 1 Then
                    'Scrolling down
                    pApplication.Workbook.Windows(1).scrollrow = pApplication.Workbook.windows(1).scrollrow - 1
                End If

                Return 0

            End If
            Return returnValue

        Else
            ' Handles not in pWindowList end up here and get 0.
            If Not pWindowList.Contains(iWindowHandle) Then
                Return 0
            Else
                Dim windowProcedure As WindowProcedureTuple = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

                'Hit Test returned HTNOWHERE
                'Following is e.g. the case when the window is on the left
                returnValue = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)


                Return returnValue
            End If
        End If
    End Function

    ''' <summary>
    ''' WM_SETCURSOR carries in wParam the window that contains the cursor; when that is not this
    ''' window, the drag is cancelled and the previous cell handed to SetOldBorderInformation, then
    ''' the message is forwarded.
    ''' </summary>
    Private Function ProcessWindowsMessageSetCursor(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, _
                                               ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer

        Dim bMouseButtonPressed As Boolean

        Dim result As Integer

        Dim windowProcedure As WindowProcedureTuple


        If Not iwParam = iWindowHandle Then 'Window Cursor changed
            bMouseButtonPressed = False
            pDragging = False
            If Not pOldRange Is Nothing Then
                Try

                    SetOldBorderInformation(pOldRange)
                Catch missingMember As System.MissingMemberException
                    Trace.WriteLine("BExExcelApplication.WindowNewWindowProcedure: " & missingMember.Message)
                End Try
                pOldRange = Nothing
                pOldRangeAddress = ""
            End If
        End If

        If bMouseButtonPressed Then
            BExWinAPI.SetCursor(psDragAndDropCursor.Handle.ToInt32)
        End If

        If Not pWindowList.Contains(iWindowHandle) Then
            Return 0
        Else
            windowProcedure = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

            result = BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)

            'Message is passed to application
            If bMouseButtonPressed Then
                BExWinAPI.SetCursor(psDragAndDropCursor.Handle.ToInt32)
            End If
            Return result
        End If

    End Function

    ''' <summary>
    ''' While dragging, every other message is answered 0 and withheld from the original procedure;
    ''' otherwise it is forwarded.
    ''' </summary>
    Private Function ProcessWindowsMessageOtherMessages(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, _
                                                         ByVal ilParam As Integer) As Integer

        If pDragging Then
            Return 0
        Else
            If Not pWindowList.Contains(iWindowHandle) Then
                Return 0
            Else
                Dim windowProcedure As WindowProcedureTuple = CType(pWindowList(iWindowHandle), WindowProcedureTuple)

                'Message is passed to application
                'Return value is ignored
                Return BExWinAPI.CallWindowProc(windowProcedure.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
            End If
        End If

    End Function


    ''' <summary>
    ''' Drop location and verdict: pDropAllowed is written by DetermineDropPossible and read by the
    ''' button-up handler and Drop; the two strings are written by Drop and read by OnDropThreaded.
    ''' </summary>
    Private pDropRangeAddress As String
    Private pDropSheetName As String
    Private pDropAllowed As Boolean


    ''' <summary>
    ''' Weight and style for each of the four cell edges named in BExExcelBorders, with a Valid
    ''' flag.
    ''' </summary>
    Private Structure BExCellBorderDescription
        Dim Valid As Boolean
        Dim xlEdgeBottomWeight As Integer '= xlPrimitive.xlEdgeBottom
        Dim xlEdgeBottomStyle As Integer '= xlPrimitive.xlEdgeBottom
        Dim xlEdgeLeftWeight As Integer '= xlPrimitive.xlEdgeLeft
        Dim xlEdgeLeftStyle As Integer '= xlPrimitive.xlEdgeLeft
        Dim xlEdgeRightWeight As Integer '= xlPrimitive.xlEdgeRight
        Dim xlEdgeRightStyle As Integer '= xlPrimitive.xlEdgeRight
        Dim xlEdgeTopWeight As Integer '= xlPrimitive.xlEdgeTop
        Dim xlEdgeTopStyle As Integer '= xlPrimitive.xlEdgeTop
    End Structure
#Region "constants"


    Private Shared psOldBorderInformation As BExCellBorderDescription
#End Region


    ''' <summary>
    ''' Runs for the application's selection events and for clicks the button-down handler processes
    ''' itself; it decides whether the windows stay hooked and records the selected cell for the
    ''' next drag.
    ''' </summary>
    Private Sub SelectionChanged(ByVal iSheetName As String, ByVal iRangeAddress As String) Handles pApplication.SelectionChanged
        ' enabling and disabling of Drag and Drop
        Dim eIsInRange As Boolean

        ' While dragging, IsInRange is not raised, so eIsInRange stays False and the Unhook branch
        ' below runs.
        If Not pDragging Then
            RaiseEvent IsInRange(iSheetName, iRangeAddress, eIsInRange)
        End If

        If eIsInRange Then
            Hook()
        Else
            Unhook()
        End If

        ' In FirstChange the cell becomes the source recorded for DoesOlapDraggingStart; the
        ' SecondChange branch stamps the cell, returns to FirstChange and queues
        ' StartDragDropProcessing through BExThreads when its address equals pFirstRange's.
        Select Case pCurrentState
            Case Is = BExSheetChangeState.FirstChange
                pSourceRange.RangeAdress = iRangeAddress
                pSourceRange.SheetName = iSheetName

            Case Is = BExSheetChangeState.SecondChange
                pSecondRange.Ticks = DateTime.Now.Ticks
                pSecondRange.RangeAdress = iRangeAddress
                pSecondRange.SheetName = iSheetName
                pCurrentState = BExSheetChangeState.FirstChange
                If pSecondRange.RangeAdress = pFirstRange.RangeAdress Then
                    Dim procExecuter As New BExThreads.ProcessSubExecuter(AddressOf StartDragDropProcessing)
                    BExThreads.Execute(procExecuter)
                End If

        End Select
    End Sub

    Private Sub SetBorderEmphasized(ByVal iRange As Object)

        Try
        Catch ex As System.Runtime.InteropServices.COMException

        Catch ex As Exception

            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    Private Sub SetOldBorderInformation(ByVal iRange As Object)
        Try


        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub

    Private Sub SheetChanged(ByVal iSheetName As String, ByVal iRangeAddress As String) Handles pApplication.SheetChanged
    End Sub


    Private Sub StartDragDropProcessing()
        Dim dropSource As BExDropSource = New BExDropSource()
    End Sub

    ''' <summary>
    ''' Restores each subclassed window's original procedure, then discards the table and clears
    ''' pHooked; nothing happens when the windows are not hooked.
    ''' </summary>
    Friend Sub Unhook()
        Dim result As Integer
        Dim windowProcedure As WindowProcedureTuple
        Dim currentWindowHandle As Integer
        If pHooked Then
            ' Execute removing the hook
            Trace.WriteLine("BExDragAndDropProcessor.Unhook")
            For Each currentWindowHandle In pWindowList.Keys
                ' Keys of 0 are skipped, so no procedure is written for a zero handle.
                If currentWindowHandle <> 0 Then
                    windowProcedure = CType(pWindowList(currentWindowHandle), BExDragAndDropProcessor.WindowProcedureTuple)
                    'Unhook
                    result = BExWinAPI.SetWindowLongFromPointer(windowProcedure.Handle, BExWinAPI.cGWL_WNDPROC, windowProcedure.OriginalProcedure)
                    Trace.WriteLine( _
                        "BExDragAndDropProcessor.UnHook: Unhooking Handle " & _
                        windowProcedure.Handle.ToString("X") & "Application: " & pApplication.WorkbookName & _
                           " in Thread: " & Thread.CurrentThread.Name)
                End If
            Next currentWindowHandle
            ' Replaced only after the loop, since the loop enumerates the old table's keys; later
            ' lookups by the handlers then find no entry.
            pWindowList = New Hashtable

            Trace.Flush()

            BExConnect.SetStatusBar("You left BExAnalyzer's Drag and Drop Mode")
            pHooked = False
        End If
    End Sub

    ''' <summary>
    ''' Fills the shared cursor fields from BExSharedImageList and starts with the no-drop cursor;
    ''' if loading fails, the error is reported and every field not yet assigned, including the drag
    ''' cursor, stays Nothing.
    ''' </summary>
    Private Shared Sub WindowCreateCursor()

        Try


            psNoDropCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.BExNoDropCursor)
            psDropDrillRowCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropDrillRow)
            psDropDrillColCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropDrillColumn)
            psDropFilterExcludeCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropFilterExclude)
            psDropFilterCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropFilter)
            psDropRemoveDrillCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropRemoveDrill)
            psDropExchangeCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropExchange)
            psDropPlaceCursor = BExSharedImageList.Cursor(BExSharedImageList.BExCursor.DropPlaceSorting)
            psDragAndDropCursor = psNoDropCursor

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub


    ''' <summary>
    ''' The procedure Hook installs for each window: it routes the six handled messages to their
    ''' handlers and every other message to ProcessWindowsMessageOtherMessages, and the handler's
    ''' return value becomes the message result.
    ''' </summary>
    Private Function WindowNewWindowProcedure(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, _
                                              ByVal ilParam As Integer) As Integer


        Select Case iMessage
            Case BExWinAPI.cWM_MOUSELEAVE
                'Mouse cursor left the screen
                Return ProcessWindowsMessageMouseLeave(iWindowHandle, iMessage, iwParam, ilParam)

            Case BExWinAPI.cWM_NCHITTEST
                Return ProcessWindowsMessageNCHitTest(iWindowHandle, iMessage, iwParam, ilParam)

            Case BExWinAPI.cWM_MOUSEMOVE
                Return ProcessWindowsMessageMouseMove(iWindowHandle, iMessage, iwParam, ilParam)

            Case BExWinAPI.cWM_LBUTTONDOWN
                Return ProcessWindowsMessageLButtonDown(iWindowHandle, iMessage, iwParam, ilParam)

            Case BExWinAPI.cWM_LBUTTONUP
                Return ProcessWindowsMessageLButtonUp(iWindowHandle, iMessage, iwParam, ilParam)

            Case BExWinAPI.cWM_SETCURSOR
                Return ProcessWindowsMessageSetCursor(iWindowHandle, iMessage, iwParam, ilParam)

            Case Else
                Return ProcessWindowsMessageOtherMessages(iWindowHandle, iMessage, iwParam, ilParam)
        End Select
    End Function

End Class
#End Region
