' Handles drag and drop on the result grid: OnDrag reads the grid cell under the dragged Excel
' range and fills the drop source with a source kind, a dimension and any selected values. OnDrop
' reads that drop source when it lands on a cell of a grid with the same data provider name. It
' turns it into a navigation change: exchanging dimensions, moving a dimension next to another,
' expanding onto an axis, or rewriting filter values or visible structure members. OnDropNoTarget
' handles drops outside any grid cell by moving the dimension to the free axis or adding the
' values as filters. Both drop handlers depend on the DragDropSourceType, Dimension and Values
' that OnDrag stored, and both turn sheet positions into grid coordinates with GetItemCoordinates
' before consulting the grid.
Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExFilters
Imports dramevel.bi.et.analyzer.exception
Imports dramevel.bi.et.analyzer.interop

Partial Public Class BExItemGrid
    Inherits BExExcelItem

#Region "Other functions"

    ''' <summary>
    ''' Classifies the drag start and writes the result only into iDropSource. Any exception other
    ''' than the one caught around the cell type lookup is passed to BExXMessage.RaiseXMessage
    ''' rather than propagated.
    ''' </summary>
    Protected Overrides Sub OnDrag(ByVal iDropSource As BExDragAndDropProcessor.BExDropSource)

        Try

            ' Column and Row come from the late-bound Excel range; for a multi-cell selection they
            ' are those of its top-left cell.
            Dim lRange As Object = Me.Range(iDropSource.SheetName, iDropSource.RangeAddress)

            Dim lCellPosition As Point
            lCellPosition.X = lRange.Column
            lCellPosition.Y = lRange.Row

            ' X carries the sheet column and Y the sheet row, matching the argument order of
            ' GetItemCoordinates.
            Dim lItemCoordinates As Point = Me.GetItemCoordinates(lCellPosition.X, lCellPosition.Y)

            Dim lCellType As BExGrid.BExCellType
            ' A NullReferenceException here means some object in the provider, result or grid
            ' chain is Nothing; the drag is then marked Undefined and no dimension or values are
            ' set.
            Try
                lCellType = Me.DataProvider.Result.Grid.CellType(lItemCoordinates)
            Catch lNullReferenceException As System.NullReferenceException
                iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.Undefined
                Return
            End Try

            Select Case Me.DataProvider.Result.Grid.Celltype(lItemCoordinates)
                ' A data cell is only a usable source on the first data column or first data row,
                ' and X is tested first, so the corner cell becomes LeftMostDataCell. With
                ' FirstDataCell (3,5): (3,9) is LeftMostDataCell, (7,5) is TopMostDataCell, (7,9)
                ' is Undefined.
                Case BExGrid.BExCellType.DB_CELL_RESULTSET
                    If lItemCoordinates.X = Me.DataProvider.Result.Grid.FirstDataCell.X Then
                        iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.LeftMostDataCell
                    ElseIf lItemCoordinates.Y = Me.DataProvider.Result.Grid.FirstDataCell.Y Then
                        iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.TopMostDataCell
                    Else
                        iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.Undefined
                    End If
                ' Column header cells drag the whole characteristic; the dimension is looked up by
                ' the object name the grid reports for the cell.
                Case BExGrid.BExCellType.HE_COLUMN_KEY, BExGrid.BExCellType.HE_COLUMN_TEXT
                    iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption
                    iDropSource.Dimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                ' Row header cells drag values: GetSelectedValues runs over the whole selected
                ' range, so a multi-cell selection carries several values.
                Case BExGrid.BExCellType.HE_ROW_TEXT, BExGrid.BExCellType.HE_ROW_KEY
                    iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicValues
                    iDropSource.Dimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                    iDropSource.Values = CType(GetSelectedValues(lRange), System.Collections.IList)
                ' Structure member cells also carry their selected values; the drop handlers then
                ' decide between moving the structure and reordering its members.
                Case BExGrid.BExCellType.HE_STRUCTURE_MEMBER
                    iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.StructureMember
                    iDropSource.Dimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                    iDropSource.Values = CType(GetSelectedValues(lRange), System.Collections.IList)
                Case Else
                    iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.Undefined
            End Select
        Catch lException As System.Exception
            ' handle exception
            BExXMessage.RaiseXMessage(lException)

        End Try

    End Sub

    ''' <summary>
    ''' cHandled is set True only on branches that change navigation; early returns and unmatched
    ''' cell types leave it as passed in.
    ''' </summary>
    Protected Overrides Sub OnDrop(ByVal iTargetRange As Object, ByVal iDropSource As BExDragAndDropProcessor.BExDropSource, ByRef cHandled As Boolean)

        If Me.DataProvider Is Nothing Then
            Return
        End If

        ' The dimension and values in the drop source belong to the source item's provider, so
        ' drops are accepted only when the provider names match.
        If iDropSource Is Nothing OrElse iDropSource.Item Is Nothing OrElse iDropSource.Item.DataProvider Is Nothing OrElse Me.DataProvider.Name <> iDropSource.Item.DataProvider.Name Then
            Return
        End If

        Dim lCellPosition As Point
        lCellPosition.X = iTargetRange.Column
        lCellPosition.Y = iTargetRange.Row

        Dim lItemCoordinates As Point = GetItemCoordinates(lCellPosition.X, lCellPosition.Y)

        Select Case iDropSource.DragDropSourceType

            Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption

                Select Case Me.DataProvider.Result.Grid.Celltype(lItemCoordinates)
                    Case BExGrid.BExCellType.HE_COLUMN_KEY, BExGrid.BExCellType.HE_COLUMN_TEXT

                        ' we want to exchange the dimensions
                        Me.DataProvider.Request.Dimensions.Exchange(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates), iDropSource.Dimension.InfoObject)
                        ' The target column characteristic and the dragged one swap places.
                        cHandled = True

                        Application.FrontendUpdate(False)

                    Case BExGrid.BExCellType.HE_STRUCTURE_MEMBER

                        ' Counts visible members of the dragged dimension. Exactly one visible
                        ' member exchanges it with the target like a plain characteristic;
                        ' otherwise the dragged dimension is placed right after the target's
                        ' dimension.
                        Dim numberOfVisibleMembers As Int32
                        For Each lMember As BExMember In iDropSource.Dimension.Members
                            If lMember.Visiblity = BExMember.BExVisibility.VISIBILITY_ON Then
                                numberOfVisibleMembers += 1
                            End If
                        Next

                        If numberOfVisibleMembers = 1 Then
                            Me.DataProvider.Request.Dimensions.Exchange(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates), iDropSource.Dimension.InfoObject)
                            cHandled = True

                            Application.FrontendUpdate(False)
                        Else

                            Dim lDimensionForStructureMemberRow As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                            ' Without a dragged dimension the drop only marks data changed and
                            ' returns unhandled.
                            If iDropSource.Dimension Is Nothing Then
                                SetDataChanged()
                                Return
                            End If
                            ' Places the dragged dimension on the target's axis one position after
                            ' it; a target at position 2 on ROWS puts it at position 3 on ROWS.
                            iDropSource.Dimension.SetNavigationState(lDimensionForStructureMemberRow.Axis, lDimensionForStructureMemberRow.Posit + 1)

                            cHandled = True

                            Application.FrontendUpdate(False)
                        End If
                    ' Row headers and free characteristics take the dragged dimension right after
                    ' their own dimension on the same axis.
                    Case BExGrid.BExCellType.HE_ROW_KEY, BExGrid.BExCellType.HE_ROW_TEXT, BExGrid.BExCellType.HE_FREE_CHARACTERISTIC

                        Dim lDimensionForRow As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                        If iDropSource.Dimension Is Nothing Then
                            SetDataChanged()
                            Return
                        End If
                        iDropSource.Dimension.SetNavigationState(lDimensionForRow.Axis, lDimensionForRow.Posit + 1)

                        cHandled = True

                        Application.FrontendUpdate(False)

                    Case BExGrid.BExCellType.DB_CELL_RESULTSET

                        Dim lAxis As BExDimension.BExAxis
                        ' The axis comes from the position against the first data cell. With
                        ' FirstDataCell (3,5): (2,8) gives COLUMNS, (6,4) gives ROWS, and (6,8),
                        ' inside the data body, gives COLUMNS.
                        If lItemCoordinates.X <= Me.DataProvider.Result.Grid.FirstDataCell.X Then
                            ' a column
                            lAxis = BExDimension.BExAxis.COLUMNS
                        ElseIf lItemCoordinates.Y <= Me.DataProvider.Result.Grid.FirstDataCell.Y Then
                            ' a row
                            lAxis = BExDimension.BExAxis.ROWS
                        Else
                            ' the other one
                            lAxis = BExDimension.BExAxis.COLUMNS
                        End If

                        iDropSource.Dimension.Expand(lAxis)

                        Application.FrontendUpdate(False)
                        cHandled = True

                    ' A hierarchy row set cell always expands the dragged dimension onto ROWS.
                    Case BExGrid.BExCellType.HE_ROW_SET_HIER

                        iDropSource.Dimension.Expand(BExDimension.BExAxis.ROWS)
                        Application.FrontendUpdate(False)
                        cHandled = True


                End Select

            Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicValues

                ' If the target cell has no dimension, the drop returns unhandled.
                Dim lCellDimension As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                If lCellDimension Is Nothing Then
                    Return
                End If

                ' Values dropped on the same characteristic are reordered within its filter.
                ' Dropped on another characteristic, the dragged dimension is moved next to that
                ' one instead.
                If iDropSource.Dimension.InfoObject = lCellDimension.InfoObject Then
                    ' drop on other row => add the values of the dragsource (if not found already there)
                    cHandled = True

                    ' The target cell's value is compared with the member strings to find where
                    ' the dragged values are inserted.
                    Dim lTargetValue As String = Me.DataProvider.Result.Grid.CellValue(lItemCoordinates)


                    Dim lMdxValues As New ArrayList

                    ' Builds a duplicate-free list in member order, inserting the dragged values
                    ' just before the target member and skipping their original places, so they
                    ' move rather than repeat. Members A,B,C,D with D dragged onto B give A, then
                    ' D, B, then C, and D is skipped later: A,D,B,C.
                    For Each lMemberMDX As String In lCellDimension.CharacteristicMembers

                        If lMdxValues.Contains(lMemberMDX) Then
                            Continue For
                        End If

                        If lMemberMDX = lTargetValue Then
                            For Each lValue As dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription In iDropSource.Values
                                If Not lMdxValues.Contains(lValue.Value) Then
                                    lMdxValues.Add(lValue.Value)
                                End If
                            Next
                        End If

                        If lMdxValues.Contains(lMemberMDX) = False AndAlso ContainsFilterValue(iDropSource.Values, lMemberMDX) = False Then
                            lMdxValues.Add(lMemberMDX)
                        End If

                    Next

                    ' The rebuilt list replaces the filter values, then the dimension is sorted by
                    ' display in ascending order.
                    lCellDimension.Filters.SetFilterValues(CType(lMdxValues, System.Collections.ICollection))
                    lCellDimension.Sort(BExDimension.BExSortType.SORT_DISPLAY, BExDimension.BExSortDirection.ASC, "")

                    Application.FrontendUpdate(False)
                Else
                    ' Values dropped on a different characteristic move their dimension one
                    ' position after the target dimension on its axis.
                    iDropSource.Dimension.SetNavigationState(lCellDimension.Axis, lCellDimension.Posit + 1)
                    cHandled = True

                    Application.FrontendUpdate(False)
                End If

            Case BExDragAndDropProcessor.BExDragDropSourceType.StructureMember

                Dim lCellDimension As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))

                ' A structure member dropped on the same structure reorders its visible members.
                ' Any other target is handled by cell type below.
                If Not lCellDimension Is Nothing AndAlso iDropSource.Dimension.InfoObject = lCellDimension.InfoObject Then
                    ' drop on other row => add the values of the dragsource (if not found already there)
                    cHandled = True

                    Dim lTargetValue As String = Me.DataProvider.Result.Grid.CellValue(lItemCoordinates)

                    Dim lMdxValues As New ArrayList
                    ' Only visible members take part, so hidden members are absent from the list
                    ' passed to SetMembers.
                    For Each lMemberMDX As BExMember In lCellDimension.Members
                        If lMemberMDX.Visiblity = BExMember.BExVisibility.VISIBILITY_ON AndAlso _
                            lMdxValues.Contains(lMemberMDX.ElementUID) = False Then

                            ' Dragged values may be BexFilterDescription objects, compared by
                            ' Value, or other objects, compared through ToString. isadded marks a
                            ' member that is being dragged, so it is added only at the target
                            ' position.
                            Dim isadded As Boolean = False
                            For Each lValue As Object In iDropSource.Values
                                If TypeOf (lValue) Is dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription Then
                                    Dim lfilter As dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription = CType(lValue, dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription)
                                    If lfilter.Value = lMemberMDX.ElementUID Then
                                        isadded = True
                                    End If
                                Else
                                    If lValue.ToString = lMemberMDX.ElementUID Then
                                        isadded = True
                                    End If
                                End If
                            Next

                            ' At the target member, the dragged values are inserted before it,
                            ' each reduced to its plain string key. With visible X,Y,Z, Z dragged
                            ' onto X, the order becomes Z,X,Y.
                            If lTargetValue = lMemberMDX.ElementUID Then

                                For Each lValue As Object In iDropSource.Values
                                    Dim lClean As Object

                                    If TypeOf (lValue) Is dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription Then
                                        Dim lFilter As dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription = CType(lValue, dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription)
                                        lClean = lFilter.Value
                                    Else
                                        lClean = lValue.ToString
                                    End If

                                    If Not lMdxValues.Contains(lClean) Then
                                        lMdxValues.Add(lClean)
                                    End If

                                Next

                            End If

                            If lMdxValues.Contains(lMemberMDX.ElementUID) = False And isadded = False Then
                                lMdxValues.Add(lMemberMDX.ElementUID)
                            End If

                        End If

                    Next

                    ' The rebuilt order becomes the structure's member list.
                    lCellDimension.Members.SetMembers(CType(lMdxValues, System.Collections.IEnumerable))

                    Application.FrontendUpdate(False)
                Else
                    Select Case Me.DataProvider.Result.Grid.Celltype(lItemCoordinates)

                        Case BExGrid.BExCellType.HE_COLUMN_KEY, BExGrid.BExCellType.HE_COLUMN_TEXT
                            ' we want to exchange the dimensions
                            Me.DataProvider.Request.Dimensions.Exchange(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates), iDropSource.Dimension.InfoObject)
                            cHandled = True

                            Application.FrontendUpdate(False)

                        Case BExGrid.BExCellType.HE_ROW_KEY, BExGrid.BExCellType.HE_ROW_TEXT, BExGrid.BExCellType.HE_FREE_CHARACTERISTIC, BExGrid.BExCellType.HE_STRUCTURE_MEMBER
                            ' Row headers, free characteristics and structure member cells put the
                            ' dragged structure one position after the target dimension on its
                            ' axis.
                            Dim lDimensionForRow As BExDimension = Me.DataProvider.Request.Dimensions(Me.DataProvider.Result.Grid.CellIObjnm(lItemCoordinates))
                            iDropSource.Dimension.SetNavigationState(lDimensionForRow.Axis, lDimensionForRow.Posit + 1)

                            cHandled = True

                            Application.FrontendUpdate(False)

                        Case BExGrid.BExCellType.DB_CELL_RESULTSET, BExGrid.BExCellType.HE_ROW_SET_HIER
                            Dim lAxis As BExDimension.BExAxis
                            ' Here the axis comes from the position relative to the first data
                            ' cell, as for a caption: only cells at or above the first data row,
                            ' to the right of the first data column, expand onto ROWS.
                            If lItemCoordinates.X <= Me.DataProvider.Result.Grid.FirstDataCell.X Then
                                ' a column
                                lAxis = BExDimension.BExAxis.COLUMNS
                            ElseIf lItemCoordinates.Y <= Me.DataProvider.Result.Grid.FirstDataCell.Y Then
                                ' a row 
                                lAxis = BExDimension.BExAxis.ROWS
                            Else
                                ' a column
                                lAxis = BExDimension.BExAxis.COLUMNS
                            End If

                            iDropSource.Dimension.Expand(lAxis)

                            Application.FrontendUpdate(False)
                            cHandled = True

                    End Select

                End If

            ' Other source kinds, such as data cell sources and Undefined, only mark data changed
            ' and leave cHandled untouched.
            Case Else
                SetDataChanged()

        End Select

    End Sub

    ''' <summary>
    ''' Linear search by Value; each element must convert to BexFilterDescription for the typed loop
    ''' variable. An empty list or no match returns False.
    ''' </summary>
    Private Function ContainsFilterValue(ByVal iValues As System.Collections.IList, ByVal iValue As String) As Boolean
        For Each lValue As dramevel.bi.et.analyzer.api.BExFilters.BexFilterDescription In iValues
            If lValue.Value = iValue Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Target cells are cleared before each navigation change so the dragged content does not
    ''' remain on the sheet. COM exceptions are only traced, and other exceptions propagate.
    ''' </summary>
    Friend Overrides Sub OnDropNoTarget(ByVal iDragDropSource As BExDragAndDropProcessor.BExDropSource, ByVal iTargetSheetName As String, ByVal iTargetRangeAddress As String)

        Try
            Select Case iDragDropSource.DragDropSourceType
                Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicCaption

                    ' The move to the FREE axis runs as an executer handed to
                    ' ProcessExecuteAndRenderExecuter, so this branch has no explicit
                    ' FrontendUpdate or Render call.
                    Dim lProcessExpandExecuter As BExThreads.BExExecuter = New BExThreads.ProcessExpandExecuter(iDragDropSource.Dimension, BExDimension.BExAxis.FREE, "")

                    Me.Range(iTargetSheetName, iTargetRangeAddress).Clear()
                    BExThreads.Execute(New BExThreads.ProcessExecuteAndRenderExecuter(Me.Application, lProcessExpandExecuter))

                Case BExDragAndDropProcessor.BExDragDropSourceType.CharacteristicValues

                    ' Builds the filter list with inclusive sign: BexFilterDescription items are
                    ' reused with their sign forced to SIGN_I. Any other item goes in as an
                    ' equality select-option line whose LowExt is the item's string.
                    Dim lListOfFilters As New ArrayList

                    Dim lFilter As New BexFilterDescription
                    Dim lLine As New BExSelectOptionLine
                    lLine.Operator = BExFilters.BExOperator.OP_EQ
                    lLine.Sign = BExFilters.BExSign.SIGN_I

                    Dim lItem As Object
                    For Each lItem In iDragDropSource.Values
                        If TypeOf lItem Is BexFilterDescription Then
                            lFilter = CType(lItem, BexFilterDescription)

                            lFilter.Sign = BExFilters.BExSign.SIGN_I
                            lListOfFilters.Add(lFilter)
                        Else
                            lLine.Sign = BExFilters.BExSign.SIGN_I
                            lLine.LowExt = lItem.ToString
                            lListOfFilters.Add(lLine)
                        End If
                    Next

                    Me.Range(iTargetSheetName, iTargetRangeAddress).Clear()
                    ' AddFilterValues receives the collected list with True as its second
                    ' argument, followed by a frontend update and an explicit render.
                    iDragDropSource.Dimension.Filters.AddFilterValues(CType(lListOfFilters, System.Collections.ICollection), True)
                    Application.FrontendUpdate(False)
                    Application.Render()

                Case BExDragAndDropProcessor.BExDragDropSourceType.StructureMember

                    ' A structure with one visible member is moved as a whole to the FREE axis at
                    ' position 0. With more visible members, the dragged members are added as
                    ' filters like characteristic values.
                    Dim numberOfVisibleMembers As Int32
                    For Each lMember As BExMember In iDragDropSource.Dimension.Members
                        If lMember.Visiblity = BExMember.BExVisibility.VISIBILITY_ON Then
                            numberOfVisibleMembers += 1
                        End If
                    Next

                    If numberOfVisibleMembers = 1 Then
                        Me.Range(iTargetSheetName, iTargetRangeAddress).Clear()
                        iDragDropSource.Dimension.SetNavigationState(BExDimension.BExAxis.FREE, 0)
                        Application.FrontendUpdate(False)
                        Application.Render()
                    Else

                        Dim lListOfFilters As New ArrayList

                        Dim lFilter As New BexFilterDescription
                        Dim lLine As New BExSelectOptionLine
                        lLine.Operator = BExFilters.BExOperator.OP_EQ
                        lLine.Sign = BExFilters.BExSign.SIGN_I

                        Dim lItem As Object
                        For Each lItem In iDragDropSource.Values
                            If TypeOf lItem Is BexFilterDescription Then
                                lFilter = CType(lItem, BexFilterDescription)

                                lFilter.Sign = BExFilters.BExSign.SIGN_I
                                lListOfFilters.Add(lFilter)
                            Else
                                lLine.Sign = BExFilters.BExSign.SIGN_I
                                lLine.LowExt = CType(lItem, String).ToString
                                lListOfFilters.Add(lLine)
                            End If
                        Next

                        Me.Range(iTargetSheetName, iTargetRangeAddress).Clear()
                        iDragDropSource.Dimension.Filters.AddFilterValues(CType(lListOfFilters, System.Collections.ICollection), True)
                        Application.FrontendUpdate(False)
                        Application.Render()
                    End If


            End Select
        Catch ex As System.Runtime.InteropServices.COMException
            '  this exception has been thrown, when a user drops any object to another
            '  excel process, local rfc server etc. The System reports the drop
            '  the old sending agent So nothing may happen
            '  remove the cell content, dimension will be de-initialized before any update or similar
            Trace.WriteLine("BExItemGrid.OnDropNoTarget: " & ex.Message)
        End Try

    End Sub


#End Region

End Class
