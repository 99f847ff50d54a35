' Binds an analysis item to a block of cells on an Excel worksheet, together with a design-mode
' shape drawn over that block, optional icon shapes and a per-item context menu. Create runs in a
' fixed order: it resolves the cell address, builds the menu customization, hooks the
' drag-and-drop processor and application events, locates or creates the design shape, restores
' saved attributes, and registers a workbook name on the range. GetAttributes and SetAttributes
' write and read the same flat name/index/value properties, and entries that belong together share
' one index. The Range and Worksheet properties cache Excel COM objects and resolve them again
' when they go stale. Mode switches, saves, F4 requests and range queries arrive as application
' events and move or hide the design shape or answer for this item.
Imports System.Runtime.InteropServices
Imports Microsoft.Office.Core

''' <summary>
''' Subclasses supply the design shape template, the context-menu entries that get saved, the
''' properties form and CreateStandardContextMenu. The base constructor calls
''' CreateStandardContextMenu, so it runs before the subclass's own field initializers and before
''' Create, while pContextMenu is still Nothing. Only pContextMenuEntries is available to it at that
''' point.
''' </summary>
<CLSCompliant(False)> _
Public MustInherit Class BExExcelItem
    Inherits dramevel.bi.et.analyzer.api.BExItem

#Region "Private/Friend Members & Methods "

    ''' <summary>
    ''' Pairs one standard context-menu entry with its visibility setting.
    ''' </summary>
    Protected Structure ContextMenuVisibility
        Public Entry As BExItemContextMenu.BExEntries
        Public Visibility As BExItemContextMenu.BExVisibility
    End Structure

    ''' <summary>
    ''' Key type for oInfoObjectLocation. As a structure it uses default field-wise equality, so two
    ''' instances with the same sheet name and address find the same Hashtable entry.
    ''' </summary>
    Friend Structure InfoObjectLocation
        Friend WorksheetName As String
        Friend RangeAddress As String
    End Structure

    'excel
    Private WithEvents pDragAndDropProcessor As BExDragAndDropProcessor

    'excel
    Private WithEvents pDesignShape As BExShape

    'excel
    Protected WithEvents oBExApplication As BExExcelApplication

    ''' <summary>
    ''' Optional data area. SwitchToDesignMode stretches the design shape over its DataRange when
    ''' that range has more rows than the item's own range.
    ''' </summary>
    Protected oClipArea As BExClipArea

    ''' <summary>
    ''' Maps InfoObjectLocation keys (sheet name plus cell address) to dimension key strings.
    ''' GetInfoObjectFromLocation reads it and ResetAddress rebuilds it after a save.
    ''' </summary>
    Protected oInfoObjectLocation As IDictionary

    ''' <summary>
    ''' Cell address without a sheet part. Range joins it with the current worksheet to locate the
    ''' item's cells.
    ''' </summary>
    Protected oRangeAddress As String

    ''' <summary>
    ''' BExShape icons owned by this item. SetAttributes fills it, GetAttributesShapes saves it and
    ''' ClearShapes frees it.
    ''' </summary>
    Protected oShapeList As IList

    'boolean: 'addin' was un/wanted adjusted according to current selected workmode
    Private pAddinAdjusted As Boolean

    'string: address of the autofit-range
    Protected oAutofitRangeAddress As String

    ''' <summary>
    ''' Custom context menu of this item. It is created in Create and refilled by SetAttributes from
    ''' the CCONTEXT_MENU_* properties.
    ''' </summary>
    Private pContextMenu As BExExcelItem.BExMenuCustomization
    ''' <summary>
    ''' Hashtable from standard entry to visibility, read and written only through the default
    ''' ContextMenuEntryVisibility property.
    ''' </summary>
    Private pContextMenuEntries As IDictionary
    ''' <summary>
    ''' Sheet name of the design shape, captured at the end of SetDesignShape and used as a late
    ''' fallback by Worksheet.
    ''' </summary>
    Private pWorksheetName As String
    'excel
    Private pRange As Object
    Private pScreenUpdating As Boolean
    ''' <summary>
    ''' Set by ShapeWasRightClicked. SwitchToRuntimeMode consumes it: it takes the address again
    ''' from the shape's corners and then clears the flag.
    ''' </summary>
    Private pShapeWasRightClicked As Boolean
    'excel
    Private pWorksheet As Object
    ''' <summary>
    ''' Workbook-level Excel name ("BEx" plus a GUID) that refers to the item's range.
    ''' SwitchToDesignMode reads its current value back to learn where Excel has moved the range.
    ''' </summary>
    Private pExcelName As String
    ''' <summary>
    ''' The query and info-cube name and description fields are only carried from SetAttributes to
    ''' GetAttributesGeneral, so they survive a save and load unchanged.
    ''' </summary>
    Private pQueryName As String
    Private pInfoCubeName As String
    Private pInfoCubeText As String
    Private pQueryText As String

    ''' <summary>
    ''' True only while SwitchToRuntimeMode runs SetDataChanged and hides the shape, so subclass
    ''' code can tell a data change caused by the mode switch from other changes.
    ''' </summary>
    Protected oCurrentlySwitchingToOlapMode As Boolean

    ''' <summary>
    ''' Excel placement value for a shape that neither moves nor resizes with the cells beneath it.
    ''' </summary>
    Private Const cPlacement_FreeFloating As Integer = 3

    ''' <summary>
    ''' Lazily filled cache behind WorksheetName.
    ''' </summary>
    Private pWorksheetName1 As String

    ''' <summary>
    ''' Guards OnDispose so that its teardown runs at most once.
    ''' </summary>
    Private pIsDisposed As Boolean

    ''' <summary>
    ''' Template name passed to BExShape when the design shape is created from file or wrapped from
    ''' an existing Excel shape.
    ''' </summary>
    Protected MustOverride ReadOnly Property DesignShapeTemplateName() As String

    ''' <summary>
    ''' Entries whose visibility GetAttributesContextMenu saves. Returning Nothing saves none of
    ''' them.
    ''' </summary>
    Public MustOverride ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()

    ''' <summary>
    ''' Modal form shown by PropertiesDialog. An Abort result must carry the cause in the form's
    ''' Tag.
    ''' </summary>
    Protected MustOverride ReadOnly Property PropertiesForm() As Form

#End Region

#Region "Public Members "

    ''' <summary>
    ''' Narrows the base item's application to the Excel application type. DirectCast throws
    ''' InvalidCastException if the base application is of another type.
    ''' </summary>
    Public ReadOnly Property [Application]() As BExExcelApplication
        Get
            Application = DirectCast(MyBase.Application, BExExcelApplication)
        End Get
    End Property

    Friend ReadOnly Property AutofitRangeAddress() As String
        Get
            Return oAutofitRangeAddress
        End Get
    End Property

    ''' <summary>
    ''' Subclasses override this to enable autofit. The base item always reports False.
    ''' </summary>
    Public Overridable ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Return False
        End Get
    End Property

    Public ReadOnly Property ContextMenu() As BExExcelItem.BExMenuCustomization
        Get
            Return pContextMenu
        End Get
    End Property

    ''' <summary>
    ''' Get returns the stored visibility. For an entry that was never set, the Hashtable yields
    ''' Nothing, which CType turns into the enum's zero value. Set removes an existing entry first,
    ''' because Hashtable.Add throws on a duplicate key.
    ''' </summary>
    Default Public Property ContextMenuEntryVisibility(ByVal iEntry As BExItemContextMenu.BExEntries) As BExItemContextMenu.BExVisibility
        Get
            Return CType(pContextMenuEntries(iEntry), BExItemContextMenu.BExVisibility)
        End Get
        Set(ByVal Value As BExItemContextMenu.BExVisibility)
            If pContextMenuEntries.Contains(iEntry) Then
                pContextMenuEntries.Remove(iEntry)
            End If
            pContextMenuEntries.Add(iEntry, Value)
        End Set
    End Property

    Protected Friend ReadOnly Property DesignShape() As BExShape
        Get
            Return pDesignShape
        End Get
    End Property

    ''' <summary>
    ''' Subclasses may override this. The base item reports True.
    ''' </summary>
    Public Overridable ReadOnly Property DisplayFormats() As Boolean
        Get
            Return True
        End Get
    End Property

    Friend ReadOnly Property ExcelName() As String
        Get
            Return pExcelName
        End Get
    End Property

    ''' <summary>
    ''' An item counts as deleted once its design shape wrapper no longer holds an Excel control.
    ''' The wrapper itself must already have been set by Create.
    ''' </summary>
    Public ReadOnly Property IsDeleted() As Boolean
        Get
            If pDesignShape.Control Is Nothing Then
                Return True
            Else
                Return False
            End If
        End Get
    End Property

    ''' <summary>
    ''' Returns the item's cells. The cache is reused only while it still belongs to this workbook
    ''' and sheet and has exactly oRangeAddress as its address. Otherwise the range is resolved
    ''' again and cached.
    ''' </summary>
    Public ReadOnly Property Range() As Object
        Get
            Try
                ' Reading properties of a stale COM range can raise any of the exceptions caught
                ' below. The expected ones are swallowed, unexpected ones are reported, and in
                ' every case execution falls through to resolve the range again.
                If Not pRange Is Nothing AndAlso (pRange.Parent.Parent.Name = Application.WorkbookName And pRange.Parent.Name = Worksheet.Name And pRange.Address = oRangeAddress) Then
                    Return pRange
                End If
            Catch ex As NullReferenceException
            Catch ex As MissingMemberException
            Catch ex As COMException
            Catch ex As InvalidComObjectException
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try

            Try
                ' External reference form, for example "[Book1.xls]Sheet1!$A$1:$C$5", resolved
                ' through the Excel application so that it works even when this workbook is not
                ' active.
                pRange = BExConnect.ExcelApplication.Range("[" & Application.Workbook.Name & "]" & Worksheet.Name & "!" & oRangeAddress)
            Catch ex As NullReferenceException
                Return Nothing
            Catch ex As COMException
                ' When the external reference cannot be resolved, the sheet is searched by name
                ' and the sheet-local range is returned uncached. Nothing is returned if no sheet
                ' matches.
                Trace.WriteLine("BExExcelItem.Range(Overload1): " + ex.Message)
                For Each lSheet As Object In Application.Workbook.Worksheets
                    If lSheet.Name = Worksheet.Name Then
                        Return lSheet.Range(oRangeAddress)
                    End If
                Next
                Return Nothing
            End Try

            Return pRange
        End Get
    End Property

    ''' <summary>
    ''' Resolves any sheet and address in this workbook without touching the cache. It uses the same
    ''' external-reference-then-sheet-search strategy as the parameterless overload and returns
    ''' Nothing on a DeleteMe or an unexpected error.
    ''' </summary>
    Public ReadOnly Property Range(ByVal iSheetName As String, ByVal iRangeAddress As String) As Object
        Get
            Dim lRange As Object
            Try
                lRange = BExConnect.ExcelApplication.Range("[" & Application.Workbook.Name & "]" & iSheetName & "!" & iRangeAddress)
            Catch ex As COMException
                Trace.WriteLine("BExExcelItem.Range(Overload2): " + ex.Message)
                For Each lSheet As Object In Application.Workbook.Worksheets
                    If lSheet.Name = iSheetName Then
                        Return lSheet.Range(iRangeAddress)
                    End If
                Next
                lRange = Nothing
            Catch ex As dramevel.bi.et.analyzer.api.BExApplication.DeleteMe
                lRange = Nothing
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            Return lRange
        End Get
    End Property

    ''' <summary>
    ''' Uses Excel's two-argument Range(Cell1, Cell2) on the named sheet. Failures are reported and
    ''' Nothing is returned.
    ''' </summary>
    Public ReadOnly Property Range(ByVal iSheetName As String, ByVal iRows As Object, ByVal iColumns As Object) As Object
        Get
            Dim lRange As Object
            Try
                lRange = Application.Workbook.Sheets(iSheetName).Range(iRows, iColumns)
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            Return lRange
        End Get
    End Property

    ''' <summary>
    ''' Setting the address does not reset pRange. The parameterless Range notices the change
    ''' because the cached range's Address no longer matches.
    ''' </summary>
    Public Property RangeAddress() As String
        Get
            Return oRangeAddress
        End Get
        Set(ByVal Value As String)
            oRangeAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' The first read looks the sheet up by WorksheetName. Later reads touch Name to check that the
    ''' cached COM object is still alive, and on failure look the sheet up again through the design
    ''' shape's parent sheet and finally through pWorksheetName.
    ''' </summary>
    Public Property Worksheet() As Object
        Get
            If pWorksheet Is Nothing Then
                Try
                    pWorksheet = Application.Workbook.Sheets.item(WorksheetName)
                Catch ex As NullReferenceException
                    Trace.WriteLine("BExExcelItem.Worksheet 01" + ex.Message)
                Catch ex As COMException
                    ' Fallback when the indexed lookup fails: the sheet that hosts the design
                    ' shape is taken instead.
                    For Each lSheet As Object In Application.Workbook.Worksheets
                        If lSheet.Name = DesignShape.Control.Parent.Name Then
                            pWorksheet = lSheet
                            Exit For
                        End If
                    Next
                End Try
            Else
                Try
                    Dim lName As String
                    ' The value is not used. The read only serves to raise a COMException when the
                    ' cached sheet object has become invalid.
                    lName = pWorksheet.Name
                Catch exCOM As COMException
                    Try
                        Trace.WriteLine("BExExcelItem.Worksheet 01" + exCOM.StackTrace)
                        Try
                            pWorksheet = Application.Workbook.Sheets.item(DesignShape.Control.Parent.Name)
                        Catch exItem As COMException
                            For Each lSheet As Object In Application.Workbook.Worksheets
                                If lSheet.Name = DesignShape.Control.Parent.Name Then
                                    pWorksheet = lSheet
                                    Exit For
                                End If
                            Next
                        End Try
                    Catch exSheets As COMException
                        Trace.WriteLine("BExExcelItem.Worksheet: 02 " + exSheets.StackTrace)
                        Try
                            ' This path returns the sheet found by pWorksheetName without storing
                            ' it in pWorksheet, so the next read repeats the checks.
                            Return Application.Workbook.Sheets(pWorksheetName)
                        Catch exName As COMException
                            For Each lSheet As Object In Application.Workbook.Worksheets
                                Try
                                    If lSheet.Name = DesignShape.Control.Parent.Name Then
                                        pWorksheet = lSheet
                                        Exit For
                                    End If
                                Catch exLoop As COMException
                                    Trace.WriteLine("BExExcelItem.Worksheet03: " + exCOM.Message)
                                End Try
                            Next
                        End Try
                    Catch exInner As Exception
                        BExXMessage.RaiseXMessage(exInner)
                    End Try
                Catch ex As Exception
                    BExXMessage.RaiseXMessage(ex)
                End Try
            End If
            Return pWorksheet
        End Get
        Set(ByVal Value As Object)
            pWorksheet = Value
        End Set
    End Property

    ''' <summary>
    ''' Cached from the design shape's parent sheet on the first read while empty. Later reads
    ''' return that name even if the sheet has been renamed since.
    ''' </summary>
    Public ReadOnly Property WorksheetName() As String
        Get
            If pWorksheetName1 = "" Then
                pWorksheetName1 = DesignShape.Control.Parent.Name
            End If
            Return pWorksheetName1
        End Get
    End Property

#End Region

#Region "Constructor/Destructor"

    ''' <summary>
    ''' The collections are created before CreateStandardContextMenu runs, because that override may
    ''' set visibilities through the default property, whose setter needs pContextMenuEntries.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        oShapeList = New ArrayList
        oInfoObjectLocation = New Hashtable
        pContextMenuEntries = New Hashtable
        CreateStandardContextMenu()
    End Sub

#End Region

#Region "Public Members  "

    ''' <summary>
    ''' Returns 0 unless a subclass overrides it.
    ''' </summary>
    Friend Overridable Function ColumnCount() As Integer
    End Function

#End Region

#Region "Protected Methods  "

    Protected MustOverride Sub CreateStandardContextMenu()

#End Region

#Region "Base Create/Delete"

    ''' <summary>
    ''' Flattens a deserialized item into a BExParameter, keeping each property's name, index and
    ''' value, so it can be passed to Create and SetAttributes.
    ''' </summary>
    Public Overloads Shared Function CopyTo(ByVal iDeSerItem As dramevel.bi.et.analyzer.api.BExDeSer_Item) As dramevel.bi.et.analyzer.api.BExParameter
        Dim pLocParameter As New dramevel.bi.et.analyzer.api.BExParameter
        For Each prop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp In iDeSerItem.Properties
            pLocParameter.Add(prop.Name, prop.Index, prop.Value)
        Next

        CopyTo = pLocParameter
    End Function

    ''' <summary>
    ''' The order matters. RANGE is stored before SetAttributes so that its old-versus-new address
    ''' check finds them equal and clears no cells. SetDesignShape precedes SetAttributes because
    ''' SetAttributes positions DesignShape.Control and Worksheet falls back to the shape's sheet.
    ''' </summary>
    Protected Overrides Sub Create(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)

        MyBase.Create(iParameter)

        ' Assigning the WithEvents field attaches the Handles-based handlers for mode switches,
        ' save, F4 and IsInRange.
        oBExApplication = Application

        RangeAddress = iParameter.Item("RANGE")

        pContextMenu = New BExMenuCustomization

        ' This WithEvents assignment attaches DragHandler, DropHandler and the drag-drop IsInRange
        ' handler.
        pDragAndDropProcessor = Application.DragAndDropProcessor

        SetDesignShape(iParameter)

        SetAttributes(iParameter)

        ' A new GUID-based name is generated here even when the parameters carried EXCEL_NAME, so
        ' the value SetAttributes just read is replaced.
        pExcelName = "BEx" & dramevel.bi.et.common.BExGUID.GetGuid25()
        ' Single quotes in the sheet name are doubled inside the quoted reference. For example,
        ' sheet O'Brien with range $A$1:$C$5 gives ='O''Brien'!$A$1:$C$5. Excel then shifts this
        ' name when rows or columns are inserted.
        oBExApplication.AddExcelName(pExcelName, "='" & Worksheet.Name.Replace("'", "''") & "'!" & RangeAddress)

    End Sub

    ''' <summary>
    ''' Hides and frees each icon and then empties the list. A COM failure while hiding is traced
    ''' and the shape is still freed.
    ''' </summary>
    Protected Sub ClearShapes()
        If Not oShapeList Is Nothing Then
            For Each lShape As BExShape In oShapeList
                If Not lShape Is Nothing Then
                    Try
                        lShape.Visible = MsoTriState.msoFalse
                    Catch ex As COMException
                        Trace.WriteLine("BExItemNavBlock.ClearShapes: " + ex.Message)
                    End Try
                    ' The click handler is detached before Free, so a freed shape no longer calls
                    ' back into this item.
                    RemoveHandler lShape.Clicked, AddressOf OnIconClick
                    lShape.Free()
                End If
            Next
            oShapeList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' Frees the icons, runs the base deletion, detaches the drag-and-drop handlers, lets the
    ''' subclass clear its cells, drops the event sources and finally deletes the design shape from
    ''' the workbook.
    ''' </summary>
    Protected Overrides Sub Delete()
        ClearShapes()
        MyBase.Delete()

        RemoveHandler pDragAndDropProcessor.OnDrop, AddressOf DropHandler
        RemoveHandler pDragAndDropProcessor.DetermineDropSource, AddressOf DragHandler

        ' Runs while the application reference is still set, so subclass clearing code can reach
        ' the workbook.
        RenderClearOldRange()

        oBExApplication = Nothing
        pDragAndDropProcessor = Nothing

        Try
            ' The shape is looked up by name in this workbook. The base Application property still
            ' works here after oBExApplication has been set to Nothing.
            BExConnect.GetShape(DesignShape.Name, Application.WorkbookName).Delete()
        Catch ex As COMException
            Trace.WriteLine("BExExcelItem.Delete1" & ex.Message)
        Catch exNRE As NullReferenceException
            Trace.WriteLine("BExExcelItem.Delete2" & exNRE.Message)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Opens the properties dialog for the clicked design shape, and asks for the workbook password
    ''' first when the workbook is protected.
    ''' </summary>
    Private Sub DesignShapeClicked(ByVal iShape As BExShape, ByVal iParent As dramevel.bi.et.analyzer.api.BExItem) Handles pDesignShape.Clicked
        Try

            If Application.Properties.ProtectWB AndAlso Not Application.PasswordValidated Then
                Dim lPasswordDialog As New BExPassword(Application)
                lPasswordDialog.ShowDialog()
            End If

            ' Checked again after the dialog, so a cancelled or wrong password ends the click
            ' without opening the properties.
            If Application.Properties.ProtectWB AndAlso Not Application.PasswordValidated Then Exit Sub

            PropertiesDialog()

        Catch ex As dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException

            BExTools.ShowServerErrorBox(ex)

        End Try
    End Sub

    ''' <summary>
    ''' Answers the drag processor's question of which item owns the dragged cells, but only while
    ''' the application is synchronized. An item whose range overlaps the dragged cells fills in the
    ''' drop source.
    ''' </summary>
    Private Sub DragHandler(ByVal iRangeAddress As String, ByVal iSheetName As String, ByVal iDropSource As BExDragAndDropProcessor.BExDropSource) Handles pDragAndDropProcessor.DetermineDropSource
        If Application.Synchronize Then

            ' check if drop source intersects with this item
            Dim l_Range As Object = Me.Range(iSheetName, iRangeAddress)
            If l_Range Is Nothing Then Return
            If Me.IntersectsWith(l_Range, Me.Range) Then
                iDropSource.RangeAddress = iRangeAddress
                iDropSource.SheetName = iSheetName
                iDropSource.Item = Me
                ' Undefined is only a default here. OnDrag lets the subclass set a more specific
                ' source type.
                iDropSource.DragDropSourceType = BExDragAndDropProcessor.BExDragDropSourceType.Undefined

                OnDrag(iDropSource)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Passes a drop onto cells that overlap this item's range to OnDrop. cHandled is passed by
    ''' reference, so the subclass can tell the processor the drop was consumed.
    ''' </summary>
    Private Sub DropHandler(ByVal iDropSource As BExDragAndDropProcessor.BExDropSource, ByVal iRangeAddress As String, ByVal iSheetName As String, ByRef cHandled As Boolean) Handles pDragAndDropProcessor.OnDrop
        If Application.Synchronize Then
            Try
                ' check if data source for drop intersects with this item
                Dim l_Range As Object = Me.Range(iSheetName, iRangeAddress)
                If l_Range Is Nothing Then Return

                If Me.IntersectsWith(l_Range, Me.Range) Then
                    OnDrop(l_Range, iDropSource, cHandled)
                End If

            Catch ex As COMException
                Trace.WriteLine("BExExcelItem.OnDrop: " & ex.Message)
            Catch item As dramevel.bi.et.analyzer.api.BExItem.DeleteMe
                Trace.WriteLine("BExExcelItem.OnDrop: " & item.Message)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Hands the click to OnIconClickThreaded through a BExThreads executer, which also receives
    ''' the shape and parent. BExThreads.Execute decides how it runs.
    ''' </summary>
    Protected Sub OnIconClick(ByVal iShape As BExShape, ByVal iParent As dramevel.bi.et.analyzer.api.BExItem)
        Trace.WriteLine("onIconClick BExExcelItem")
        Dim lProcessIconClickThreaded As BExThreads.BExExecuter = New BExThreads.ProcessIconClickThreaded(AddressOf Me.OnIconClickThreaded, iShape, iParent)
        BExThreads.Execute(lProcessIconClickThreaded)
    End Sub

    ''' <summary>
    ''' Answers the application's query for the item that covers a range by setting iExcelItem to
    ''' this item on overlap. Lookup failures leave iExcelItem unchanged.
    ''' </summary>
    Private Sub IsInRange(ByVal iRange As Object, ByRef iExcelItem As BExExcelItem) Handles oBExApplication.IsInRange
        Try
            If Me.IntersectsWith(iRange, Me.Range) Then
                iExcelItem = Me
            End If
        Catch ex As MissingMemberException
        Catch ex As NullReferenceException
        Catch ex As COMException
        End Try
    End Sub

    ''' <summary>
    ''' Sets eIsInRange only to True, never back to False, so the caller's value stands when there
    ''' is no overlap. OnIsInRange may still change the result after a hit.
    ''' </summary>
    Private Sub IsInRange(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef eIsInRange As Boolean) Handles pDragAndDropProcessor.IsInRange
        Dim l_Range As Object

        Try
            l_Range = Me.Range(iSheetName, iRangeAddress)
            If Me.IntersectsWith(l_Range, Me.Range) Then
                eIsInRange = True
                OnIsInRange(eIsInRange)

            End If
        Catch ex As MissingMemberException
        Catch ex As NullReferenceException
        End Try
    End Sub

    ''' <summary>
    ''' True when iRangeRight lies entirely inside iRangeLeft on the same sheet name. Ends are
    ''' compared as start plus count. Example: left B2:D6 (row 2, column 2, 5 rows, 3 columns) and
    ''' right C3:D4 give 3&gt;=2, 3&gt;=2, 3+2&lt;=2+5 and 4+2... that is, 5&lt;=7 and 6&lt;=...
    ''' checked as 3+2&lt;=2+3 for columns, which holds, so the result is True.
    ''' </summary>
    Friend Shared Function IsSubSet(ByVal iRangeLeft As Object, ByVal iRangeRight As Object) As Boolean

        If iRangeLeft Is Nothing Then Return False
        If iRangeRight Is Nothing Then Return False

        ' Only the sheet names are compared, so equal names in two workbooks pass this test.
        If iRangeLeft.Worksheet.Name <> iRangeRight.Worksheet.Name Then Return False

        If ((iRangeLeft.Row <= iRangeRight.Row) And (iRangeLeft.Column <= iRangeRight.Column)) AndAlso (((iRangeRight.Rows.Count + iRangeRight.Row) <= (iRangeLeft.Rows.Count + iRangeLeft.Row)) And ((iRangeRight.Columns.Count + iRangeRight.Column) <= (iRangeLeft.Columns.Count + iRangeLeft.Column))) Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Treats each range as a rectangle in column/row units and lets System.Drawing.Rectangle
    ''' decide. Both arguments must be ranges, because a Nothing argument raises
    ''' NullReferenceException, which several callers catch.
    ''' </summary>
    Friend Shared Function IntersectsWith(ByVal iRangeLeft As Object, ByVal iRangeRight As Object) As Boolean
        Dim pRectLeft As Rectangle
        Dim pRectRight As Rectangle

        If (iRangeLeft.Worksheet.Name <> iRangeRight.Worksheet.Name) Then Return False

        pRectLeft.X = iRangeLeft.Column
        pRectLeft.Y = iRangeLeft.Row
        pRectLeft.Width = iRangeLeft.Columns.Count
        pRectLeft.Height = iRangeLeft.Rows.Count

        pRectRight.X = iRangeRight.Column
        pRectRight.Y = iRangeRight.Row
        pRectRight.Width = iRangeRight.Columns.Count
        pRectRight.Height = iRangeRight.Rows.Count

        ' Rectangle.IntersectsWith requires a real overlap. Example: A1:B2 (x 1, width 2) and C1
        ' (x 3) fail the test 3 < 1+2, so touching ranges do not intersect.
        IntersectsWith = pRectLeft.IntersectsWith(pRectRight)

    End Function

    ''' <summary>
    ''' Collects the base properties and then this item's own. The property names must match what
    ''' SetAttributes, SetAttributesContextMenu and SetDesignShape read back. Rethrows the DeleteMe
    ''' raised when the sheet name cannot be read.
    ''' </summary>
    Protected Overrides Function GetAttributes() As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp()

        Dim lpropList As New Collections.ArrayList

        lpropList.AddRange(MyBase.GetAttributes())

        'BExItems
        GetAttributesGeneral(lpropList)

        'Shapes
        GetAttributesShapes(lpropList)

        'ContextMenu
        GetAttributesContextMenu(lpropList)
        GetAttributesCustomContextMenu(lpropList)

        'Excel related

        Dim prop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp

        ' EXCEL_NAME is saved, but Create replaces it with a new name on load.
        prop.Name = "EXCEL_NAME"
        prop.Value = pExcelName
        lpropList.Add(prop)

        GetAttributes = CType(lpropList.ToArray(GetType(dramevel.bi.et.analyzer.api.BExDeSer_ItemProp)), dramevel.bi.et.analyzer.api.BExDeSer_ItemProp())

    End Function

    ''' <summary>
    ''' Writes two properties per possible entry: its visibility and the entry itself.
    ''' </summary>
    Private Sub GetAttributesContextMenu(ByVal iPropList As IList)

        Dim lprop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp

        ' A subclass without possible entries writes no standard-menu properties.
        If Me.PossibleContextMenuEntries Is Nothing Then Exit Sub

        For Each lEntry As BExItemContextMenu.BExEntries In Me.PossibleContextMenuEntries

            lprop.Name = "CONTEXT_MENU_VISIBILITY"
            ' Index is incremented once per entry, so the visibility and item properties of one
            ' entry share the same index (1, 2, and so on). SetAttributesContextMenu pairs them by
            ' that index.
            lprop.Index += 1

            ' CStr turns the enum into its numeric text, which SetAttributesContextMenu reads back
            ' with CInt.
            lprop.Value = CStr(Me.ContextMenuEntryVisibility(lEntry))
            iPropList.Add(lprop)

            lprop.Name = "CONTEXT_MENU_ITEM"
            lprop.Value = CStr(lEntry)

            iPropList.Add(lprop)

        Next

    End Sub

    ''' <summary>
    ''' Writes six properties per custom entry, all under one shared index. Visibility, position and
    ''' cell type are saved as enum names, which SetAttributes matches by name when loading.
    ''' </summary>
    Private Sub GetAttributesCustomContextMenu(ByVal iPropList As IList)

        Dim lprop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp

        For Each pEntry As BExMenuCustomizationEntry In Me.ContextMenu.CustomMenuItems
            lprop.Name = "CCONTEXT_MENU_VISIBILITY"
            lprop.Index += 1
            lprop.Value = pEntry.Visibility.ToString()
            iPropList.Add(lprop)

            lprop.Name = "CCONTEXT_MENU_ITEM"
            lprop.Value = pEntry.Text
            iPropList.Add(lprop)

            lprop.Name = "CCONTEXT_MENU_KEY"
            lprop.Value = pEntry.Key
            iPropList.Add(lprop)

            lprop.Name = "CCONTEXT_MENU_POSITION"
            lprop.Value = pEntry.Position.ToString()
            iPropList.Add(lprop)

            lprop.Name = "CCONTEXT_MENU_CELLTYPE"
            lprop.Value = pEntry.CellType.ToString()
            iPropList.Add(lprop)

            lprop.Name = "CCONTEXT_MENU_FUNCTION"
            lprop.Value = pEntry.FunctionName
            iPropList.Add(lprop)

        Next

    End Sub

    ''' <summary>
    ''' Writes the design shape name, sheet, range and the display texts. None of these properties
    ''' sets an Index, so each keeps the default.
    ''' </summary>
    Private Sub GetAttributesGeneral(ByVal iPropList As IList)
        Dim lprop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp

        lprop.Name = "DESIGN_SHAPE"
        lprop.Value = pDesignShape.Name

        iPropList.Add(lprop)

        lprop.Name = "SHEET"
        Try
            lprop.Value = Worksheet.Name
        Catch ex As COMException
            ' A sheet that can no longer be read means the item's sheet is gone, so saving signals
            ' that the item should be deleted.
            Throw New dramevel.bi.et.analyzer.api.BExItem.DeleteMe
        End Try

        iPropList.Add(lprop)

        lprop.Name = "RANGE"
        lprop.Value = oRangeAddress
        iPropList.Add(lprop)

        lprop.Name = "DISPLAY_QUERY_NAME"
        lprop.Value = pQueryName
        iPropList.Add(lprop)

        lprop.Name = "DISPLAY_QUERY_DESCRIPTION"
        lprop.Value = pQueryText
        iPropList.Add(lprop)

        lprop.Name = "INFOCUBE"
        lprop.Value = pInfoCubeName
        iPropList.Add(lprop)

        lprop.Name = "DISPLAY_INFO_CUBE_DESCRIPTION"
        lprop.Value = pInfoCubeText
        iPropList.Add(lprop)

    End Sub

    ''' <summary>
    ''' Writes name, command and type for each icon under a shared index. Nothing entries are
    ''' skipped without using up an index.
    ''' </summary>
    Private Sub GetAttributesShapes(ByVal iPropList As IList)

        Dim pprop As dramevel.bi.et.analyzer.api.BExDeSer_ItemProp

        For Each pShape As BExShape In oShapeList
            If Not pShape Is Nothing Then
                pprop.Name = "SHAPE_NAME"
                pprop.Index += 1
                pprop.Value = pShape.Name
                iPropList.Add(pprop)

                pprop.Name = "SHAPE_COMMAND"
                pprop.Value = pShape.Command
                iPropList.Add(pprop)

                pprop.Name = "SHAPE_TYPE"
                pprop.Value = pShape.Id
                iPropList.Add(pprop)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Converts absolute sheet coordinates into offsets from the item's top-left cell. Example: a
    ''' range starting at C5 (column 3, row 5) maps column 4, row 7 to (1, 2).
    ''' </summary>
    Public Overridable Function GetItemCoordinates(ByVal iRangeX As Integer, ByVal iRangeY As Integer) As Point
        Dim Point As System.Drawing.Point

        Point.X = iRangeX - Me.Range.Column
        Point.Y = iRangeY - Me.Range.Row

        Return Point
    End Function

    ''' <summary>
    ''' Looks up which dimension sits at a cell of this item and returns it from the data provider's
    ''' request.
    ''' </summary>
    Friend Function GetInfoObjectFromLocation(ByVal iWorkbookName As String, ByVal iWorksheetName _
                    As String, ByVal iAddress As String) As dramevel.bi.et.analyzer.api.BExDimension

        Dim lInfoObjectLocation As New BExExcelItem.InfoObjectLocation

        lInfoObjectLocation.WorksheetName = iWorksheetName
        lInfoObjectLocation.RangeAddress = iAddress

        ' The key is rebuilt from sheet name and address, so it equals the stored
        ' InfoObjectLocation through structure equality.
        Return Me.DataProvider.Request.Dimensions(CStr(oInfoObjectLocation(lInfoObjectLocation)))

    End Function

    ''' <summary>
    ''' Runs only when no theme is set and style updates are not off. It copies the styles and the
    ''' color palette of the add-in workbook into the workbook of this item's sheet.
    ''' </summary>
    Friend Sub MergeStyles(Optional ByVal iDisableAlerts As Boolean = False)

        If Not Application.Properties.Theme = "" Or Application.Properties.StyleUpdateMode = dramevel.bi.et.analyzer.api.BExApplicationProperties.BExStyleUpdateMode.StyleOff Then Return

        Dim lWorkSheet As Object = Worksheet

        Dim pDisplayAlerts As Boolean
        ' When requested, Excel alerts are switched off around the merge and the previous setting
        ' is put back afterwards, so the merge does not prompt the user.
        If iDisableAlerts Then
            pDisplayAlerts = lWorkSheet.Application.DisplayAlerts
            lWorkSheet.Application.DisplayAlerts = False
        End If
        lWorkSheet.Parent.styles.merge(lWorkSheet.Application.Workbooks("BExAnalyzer.xla"))
        lWorkSheet.Parent.colors = lWorkSheet.Application.Workbooks("BExAnalyzer.xla").Colors
        If iDisableAlerts Then
            lWorkSheet.Application.DisplayAlerts = pDisplayAlerts
        End If
    End Sub

    ''' <summary>
    ''' Detaches the drag-and-drop handlers and drops the cached COM references. pIsDisposed makes a
    ''' second call do nothing.
    ''' </summary>
    Protected Overrides Sub OnDispose()
        If Not pIsDisposed Then
            RemoveHandler pDragAndDropProcessor.OnDrop, AddressOf DropHandler
            RemoveHandler pDragAndDropProcessor.DetermineDropSource, AddressOf DragHandler

            pRange = Nothing
            pDragAndDropProcessor = Nothing
            pWorksheet = Nothing
            oBExApplication = Nothing
            pIsDisposed = True
        End If
    End Sub

    ''' <summary>
    ''' Hook for subclasses to refine the drop source after DragHandler has claimed it. Does nothing
    ''' by default.
    ''' </summary>
    Protected Overridable Sub OnDrag(ByVal iDropSource As BExDragAndDropProcessor.BExDropSource)
    End Sub

    ''' <summary>
    ''' Hook for subclasses to act on a drop onto this item and set cHandled. Does nothing by
    ''' default.
    ''' </summary>
    Protected Overridable Sub OnDrop(ByVal iTargetRange As Object, ByVal iDropSource As BExDragAndDropProcessor.BExDropSource, ByRef cHandled As Boolean)
    End Sub

    ''' <summary>
    ''' Hook for a drop that has no target item. Does nothing by default.
    ''' </summary>
    Friend Overridable Sub OnDropNoTarget(ByVal iDragDropSource As BExDragAndDropProcessor.BExDropSource, _
                   ByVal iTargetSheetName As String, ByVal iTargetRangeName As String)
    End Sub

    ''' <summary>
    ''' Forces a render even if the data is unchanged.
    ''' </summary>
    Friend Sub OnFrontendDataChanged()
        RenderData(True)
    End Sub

    ''' <summary>
    ''' Work behind an icon click, run through BExThreads. Does nothing by default.
    ''' </summary>
    Protected Overridable Sub OnIconClickThreaded(ByVal iShape As BExShape)
    End Sub

    ''' <summary>
    ''' Lets a subclass veto or confirm a hit reported by the drag-drop IsInRange handler.
    ''' </summary>
    Protected Overridable Sub OnIsInRange(ByRef cIsInRange As Boolean)
    End Sub

#Region "Functions from old (NT) BExItemDrop (Design) [from 6]"

    ''' <summary>
    ''' After a save, ResetAddress rebuilds the location map.
    ''' </summary>
    Protected Sub PostProcessSave() Handles oBExApplication.PostProcesSave
        ResetAddress()
    End Sub

    ''' <summary>
    ''' Re-reads the address from the design shape's corners, so a move or resize of the shape in
    ''' design mode becomes the new range. Example: a shape spanning B2 to D6 gives "$B$2:$D$6".
    ''' After OK, the shape is snapped back onto that range.
    ''' </summary>
    Public NotOverridable Overrides Sub PropertiesDialog()

        Dim pForm As Form

        Try
            RangeAddress = DesignShape.Control.TopLeftCell.address & ":" & DesignShape.Control.BottomRightCell.address
        Catch exCOM As COMException
            ' A shape without a readable control or corner cells means the item is gone.
            Throw New dramevel.bi.et.analyzer.api.BExItem.DeleteMe

        Catch exNRE As NullReferenceException
            Throw New dramevel.bi.et.analyzer.api.BExItem.DeleteMe

        End Try

        pForm = Me.PropertiesForm

        Select Case pForm.ShowDialog()
            Case System.Windows.Forms.DialogResult.Abort
                ' On Abort, a connection-lost exception in the Tag is thrown again. Any other Tag
                ' is reported as invalid.
                If TypeOf pForm.Tag Is dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException Then
                    Throw DirectCast(pForm.Tag, dramevel.bi.et.analyzer.api.BExApplication.BExConnectionLostException)
                Else
                    BExXMessage.RaiseXMessage(New Exception("Invalid Tag of Properties Dialog"))
                End If

            Case System.Windows.Forms.DialogResult.OK
                Try
                    DesignShape.Control.Top = Range.Top
                    DesignShape.Control.left = Range.left
                    ' The shape is kept 2 points smaller than the range in each direction.
                    DesignShape.Control.height = Range.height - 2
                    DesignShape.Control.width = Range.width - 2

                Catch ex As COMException
                    Trace.WriteLine("BExExcelItem.PropertiesDialog: " & ex.Message)
                Catch ex As NullReferenceException
                    Trace.WriteLine("BExExcelItem.PropertiesDialog: " & ex.Message)
                End Try
        End Select

    End Sub

    ''' <summary>
    ''' Returns 0 unless a subclass overrides it.
    ''' </summary>
    Friend Overridable Function RecordCount() As Integer
    End Function

    ''' <summary>
    ''' Hook for subclasses to clear their rendered cells. Delete calls it.
    ''' </summary>
    Protected Overridable Sub RenderClearOldRange()
    End Sub

    ''' <summary>
    ''' The base rendering only checks that the range can still be resolved and signals deletion
    ''' when it cannot.
    ''' </summary>
    Protected Overrides Sub RenderData(Optional ByVal iForceRendering As Boolean = False)
        If Range Is Nothing Then
            Throw New dramevel.bi.et.analyzer.api.BExItem.DeleteMe
        End If
    End Sub

    ''' <summary>
    ''' Copies every mapping into a temporary table, clears the map and re-adds each value under a
    ''' newly built key with the same sheet name and address. The map ends with the same mappings.
    ''' </summary>
    Protected Sub ResetAddress()
        Dim lAddressToResultAddressMap As New Hashtable
        Dim lAddress As InfoObjectLocation
        Dim lResultAddress As String
        Dim lWorkbookName As String

        lWorkbookName = Application.Workbook.Name

        For Each lAddress In oInfoObjectLocation.Keys

            lResultAddress = oInfoObjectLocation(lAddress)
            Dim lNewAddress As New InfoObjectLocation

            With lNewAddress
                .RangeAddress = lAddress.RangeAddress
                .WorksheetName = lAddress.WorksheetName
            End With

            lAddressToResultAddressMap.Add(lNewAddress, lResultAddress)

        Next

        ' The map is cleared only after all entries have been copied out, because clearing a
        ' Hashtable while enumerating its Keys would fail.
        oInfoObjectLocation.Clear()

        For Each lAddress In lAddressToResultAddressMap.Keys

            lResultAddress = lAddressToResultAddressMap(lAddress)

            Dim lNewAddress As New InfoObjectLocation

            With lNewAddress
                .RangeAddress = lAddress.RangeAddress
                .WorksheetName = lAddress.WorksheetName
            End With

            oInfoObjectLocation.Add(lNewAddress, lResultAddress)

        Next

    End Sub

    ''' <summary>
    ''' Restores the item from a parameter set: range, Excel name, icons, custom and standard
    ''' context menus, design shape position and display texts. Exceptions anywhere below, including
    ''' the CreationFailed raised for a picture that cannot be added, end at the outer handler,
    ''' which reports them through RaiseXMessage.
    ''' </summary>
    Protected Overrides Sub SetAttributes(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)
        Dim lNewShape As BExShape
        Dim lobject As Object
        Dim lrng As Object
        Dim lShapeListTemp As IDictionary
        Dim lCellTypeName As String
        Dim lindex As Int32
        Dim lcommand As String
        Dim lshapeName As String
        Dim lShapeId As String
        Dim lPossibleShape As Object
        Dim lCustomContextMenuKey As String
        Dim lCustomContextMenuItem As String
        Dim lCustomContextMenuVisibility As String
        Dim lCustomContextMenuPosition As String
        Dim pPosition As BExItemContextMenu.Position
        Dim pCellType As BExItemContextMenu.CellType
        Dim lVisibility As BExMenuItem.BExVisibility
        Dim lCustomContextMenuFunction As String

        Try
            MyBase.SetAttributes(iParameter)

            Dim lOldAddress, lNewAddress As String
            lOldAddress = oRangeAddress
            lNewAddress = iParameter.Item("RANGE")
            ' When the saved range differs from the current one, the old cells are cleared before
            ' the address moves. During Create both addresses are equal, so nothing is cleared.
            If lOldAddress <> lNewAddress Then
                Try
                    Me.Range(Worksheet.Name, oRangeAddress).Clear()
                Catch ex As COMException
                End Try
            End If
            RangeAddress = lNewAddress

            'ExcelName
            pExcelName = iParameter.Item("EXCEL_NAME")

            'Shapes
            lShapeListTemp = iParameter.ItemList("SHAPE_NAME")

            ' The keys of ItemList are the property indexes, and each index fetches the matching
            ' name, command and type of one icon.
            For Each lindex In lShapeListTemp.Keys
                lshapeName = iParameter.Item("SHAPE_NAME", lindex)
                lcommand = iParameter.Item("SHAPE_COMMAND", lindex)
                lShapeId = iParameter.Item("SHAPE_TYPE", lindex)

                Try
                    ' A shape name that cannot be found raises ArgumentException, which skips that
                    ' icon.
                    lPossibleShape = Worksheet.Shapes.Item(lshapeName)

                    Try
                        lNewShape = BExShape.CreateShapeFromExistingExcelObject(lPossibleShape, lcommand, lShapeId, Me)
                    Catch ex As BExShape.FailedToAddPicture
                        Throw New dramevel.bi.et.analyzer.api.BExItem.CreationFailed
                    End Try
                    oShapeList.Add(lNewShape)
                    ' Each restored icon routes its clicks to OnIconClick. ClearShapes detaches
                    ' this again.
                    AddHandler lNewShape.Clicked, AddressOf OnIconClick
                Catch ex As ArgumentException
                End Try
            Next

            ' The custom menu is emptied first, so only the saved entries remain.
            ContextMenu.ClearCustomMenuItems()
            lShapeListTemp = iParameter.ItemList("CCONTEXT_MENU_ITEM")

            For Each lindex In lShapeListTemp.Keys
                lCustomContextMenuKey = iParameter.Item("CCONTEXT_MENU_KEY", lindex)
                lCustomContextMenuItem = iParameter.Item("CCONTEXT_MENU_ITEM", lindex)
                lCustomContextMenuVisibility = iParameter.Item("CCONTEXT_MENU_VISIBILITY", lindex)
                ' Visibility, position and cell type are matched against enum names. A string that
                ' matches none leaves the variable holding the value from the previous index, or
                ' the default for the first one.
                If lCustomContextMenuVisibility = BExMenuItem.BExVisibility.Always.ToString Then
                    lVisibility = BExMenuItem.BExVisibility.Always
                ElseIf (lCustomContextMenuVisibility = BExMenuItem.BExVisibility.Never.ToString) Then
                    lVisibility = BExMenuItem.BExVisibility.Never
                End If

                lCustomContextMenuPosition = iParameter.Item("CCONTEXT_MENU_POSITION", lindex)

                If lCustomContextMenuPosition = BExItemContextMenu.Position.Bottom.ToString Then
                    pPosition = BExItemContextMenu.Position.Bottom
                ElseIf lCustomContextMenuPosition = BExItemContextMenu.Position.Top.ToString Then
                    pPosition = BExItemContextMenu.Position.Top
                End If

                lCellTypeName = iParameter.Item("CCONTEXT_MENU_CELLTYPE", lindex)

                If lCellTypeName = BExItemContextMenu.CellType.All.ToString Then
                    pCellType = BExItemContextMenu.CellType.All
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Attribute.ToString Then
                    pCellType = BExItemContextMenu.CellType.Attribute
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Caption.ToString Then
                    pCellType = BExItemContextMenu.CellType.Caption
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Characteristic.ToString Then
                    pCellType = BExItemContextMenu.CellType.Characteristic
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Data.ToString Then
                    pCellType = BExItemContextMenu.CellType.Data
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Error.ToString Then
                    pCellType = BExItemContextMenu.CellType.Error
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Form.ToString Then
                    pCellType = BExItemContextMenu.CellType.Form
                ElseIf lCellTypeName = BExItemContextMenu.CellType.Structure.ToString Then
                    pCellType = BExItemContextMenu.CellType.Structure
                End If

                lCustomContextMenuItem = iParameter.Item("CCONTEXT_MENU_ITEM", lindex)
                lCustomContextMenuFunction = iParameter.Item("CCONTEXT_MENU_FUNCTION", lindex)

                ' SetCustomMenuItem updates the entry with the same key or adds a new one.
                ContextMenu.SetCustomMenuItem(lCustomContextMenuKey, lVisibility, pPosition, lCustomContextMenuFunction, pCellType, lCustomContextMenuItem)

            Next

            ' The new range is resolved on the current sheet. The shape is kept 1 point smaller,
            ' and a null failure on height or width is traced separately.
            Try

                ' First, get the range on the current sheet and set the design shape to the drawn temp range
                lrng = Me.Range(Worksheet.Name, lNewAddress)

                lobject = DesignShape.Control

                lobject.Left = lrng.Left
                lobject.Top = lrng.Top

                Try
                    lobject.Height = lrng.Height - 1
                Catch ex As NullReferenceException
                    Trace.WriteLine("BExExcelItem.SetAttribute: 01")
                End Try
                Try
                    lobject.Width = lrng.Width - 1
                Catch ex As NullReferenceException
                    Trace.WriteLine("BExExcelItem.SetAttribute: 02")
                End Try
            Catch ex As COMException

                ' When the new range cannot be used, the shape is placed over the old range at
                ' full size and the old address is restored.
                Try
                    lrng = Me.Range(Worksheet.Name, lOldAddress)

                    lobject = DesignShape.Control

                    lobject.Left = lrng.Left
                    lobject.Top = lrng.Top
                    lobject.Height = lrng.Height
                    lobject.Width = lrng.Width

                    RangeAddress = lOldAddress

                Catch exCOM As COMException
                    Trace.WriteLine("BexExcelItem.SetAttributes -> Exception ")
                End Try

                Trace.WriteLine("BexExcelItem.SetAttributes -> Exception " + ex.StackTrace)
            End Try

            'ContextMenu
            SetAttributesContextMenu(iParameter)

            'Query
            pInfoCubeText = iParameter.Item("DISPLAY_INFO_CUBE_DESCRIPTION")
            ' These texts are kept only so that GetAttributesGeneral can save them again.
            pInfoCubeName = iParameter.Item("INFOCUBE")
            pQueryText = iParameter.Item("DISPLAY_QUERY_DESCRIPTION")
            pQueryName = iParameter.Item("DISPLAY_QUERY_NAME")

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Pairs CONTEXT_MENU_ITEM and CONTEXT_MENU_VISIBILITY by their shared index. Both are numeric
    ''' text, and each pair sets one entry through the default property. The first value that cannot
    ''' be converted stops the loop and is reported.
    ''' </summary>
    Private Sub SetAttributesContextMenu(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)

        Dim lListEntries As IDictionary = iParameter.ItemList("CONTEXT_MENU_ITEM")
        Dim lEntryIndex As Integer
        Dim lEntryStr As String
        Dim lVisibilityStr As String
        Dim lEntry As BExItemContextMenu.BExEntries
        Dim lVisibility As BExItemContextMenu.BExVisibility

        Try
            For Each lEntryIndex In lListEntries.Keys
                lEntryStr = iParameter.Item("CONTEXT_MENU_ITEM", lEntryIndex)
                lVisibilityStr = iParameter.Item("CONTEXT_MENU_VISIBILITY", lEntryIndex)

                lEntry = CType(CInt(lEntryStr), BExItemContextMenu.BExEntries)
                lVisibility = CType(CInt(lVisibilityStr), BExItemContextMenu.BExVisibility)

                ContextMenuEntryVisibility(lEntry) = lVisibility
            Next
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Hook for subclasses. Empty by default.
    ''' </summary>
    Protected Overridable Sub SetDefaultProperties()

    End Sub

    ''' <summary>
    ''' When the item's range overlaps iRange, the design shape is selected and True is returned.
    ''' </summary>
    Friend Function ShapeOverRange(ByVal iRange As Object) As Boolean
        If Me.IntersectsWith(Me.Range, iRange) Then
            DesignShape.Control.Select()
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' SwitchToRuntimeMode reads this flag.
    ''' </summary>
    Friend Sub ShapeWasRightClicked()
        pShapeWasRightClicked = True
    End Sub

    ''' <summary>
    ''' Finds the design shape named in DESIGN_SHAPE on any sheet of the workbook, or creates one
    ''' from the template on the sheet named by SHEET. Either way the result is wrapped as
    ''' pDesignShape and its sheet name is recorded.
    ''' </summary>
    Private Sub SetDesignShape(ByVal iParameter As dramevel.bi.et.analyzer.api.BExParameter)
        Dim pOnAction As String
        Dim pShape As Object
        Dim lShapeName As String = iParameter.Item("DESIGN_SHAPE")

        If Not (lShapeName = "") Then
            'when opening an existing workbook search for a shape which fits
            For Each pTestSheet As Object In Application.Workbook.WorkSheets
                ' The inner loop does not stop early, so the last shape with the name on a sheet
                ' is used. The outer loop stops at the first sheet that has one.
                For Each pTempShape As Object In pTestSheet.Shapes
                    If pTempShape.Name = lShapeName Then
                        pShape = pTempShape
                    End If
                Next
                'if the shape was found then rewrite its onaction property
                If pShape IsNot Nothing Then
                    Try
                        pOnAction = pShape.OnAction
                        ' Only the macro name after the last "!" is kept. For example,
                        ' "'Book1.xls'!DesignIconClicked" becomes "DesignIconClicked", so the
                        ' macro is no longer tied to one workbook's name.
                        If Len(pOnAction) > 0 Then
                            'remove sheet name (all before last !)
                            pOnAction = pOnAction.Substring(pOnAction.LastIndexOf("!") + 1)
                            If Len(pOnAction) > 0 Then pShape.OnAction = pOnAction
                        End If

                    Catch ex As COMException
                        Trace.WriteLine("BExExcelItem.SetDesignShape: " + ex.Message)
                        ' A COM failure ends the search, but a shape found so far is still wrapped
                        ' below.
                        Exit For
                    End Try
                End If

                If Not pShape Is Nothing Then Exit For
            Next
        End If

        If pShape Is Nothing Then
            Try
                ' The new shape runs the DesignIconClicked macro and moves with its cells. A
                ' picture failure becomes CreationFailed; a COM failure, such as a missing sheet,
                ' becomes DeleteMe.
                pDesignShape = BExShape.CreateShapeFromFile( _
                                 "DesignMode", _
                                 Application.Workbook.Sheets(iParameter.Item("SHEET")), _
                                 DesignShapeTemplateName, _
                                 Me, _
                                 "DesignIconClicked", "", "", True, BExShape.BExShapePlacement.Move)
            Catch ex As BExShape.FailedToAddPicture
                Throw New dramevel.bi.et.analyzer.api.BExItem.CreationFailed
            Catch ex As COMException
                Throw New dramevel.bi.et.analyzer.api.BExItem.DeleteMe
            End Try

            ' A new shape is positioned and shown at once in design mode. Otherwise it stays
            ' hidden until the next switch to design mode.
            If (BExMenu.DesignMode) Then
                SwitchToDesignMode()
            Else
                pDesignShape.Control.Visible = MsoTriState.msoFalse
            End If
        Else
            pDesignShape = BExShape.CreateShapeFromExistingExcelObject(pShape, "", DesignShapeTemplateName, Me)
        End If

        ' Captured for the Worksheet property's last fallback.
        pWorksheetName = DesignShape.Control.Parent.Name
    End Sub

    ''' <summary>
    ''' Reacts only for the active workbook. An item without a design shape is removed; otherwise
    ''' the range is refreshed from the Excel name and the design shape is laid over the cells,
    ''' locked, unrotated and in front.
    ''' </summary>
    Protected Sub SwitchToDesignMode() Handles oBExApplication.SwitchToDesignMode
        Dim lAddress As String

        Try
            If Application.WorkbookName <> BExConnect.ActiveWorkbookName Then
                Exit Sub
            End If
        Catch ex As NullReferenceException
            Exit Sub
        End Try

        Trace.WriteLine("BExExcelItem.SwitchToDesignMode: " & Name)

        If pDesignShape Is Nothing OrElse pDesignShape.Control Is Nothing Then
            Application.Items.Delete(Name)
            Trace.WriteLine("BExExcelItem.SwitchToDesignMode: Name: " & Name & " was deleted!")
        Else
            Trace.WriteLine("BExExcelItem.SwitchToDesignMode: Name: " & Name & "ShapeRange: " & pDesignShape.Name)

            Try
                ' Everything up to the last "!" is dropped, so a name value ending in !$B$4:$F$20
                ' becomes the address $B$4:$F$20. This picks up any shift Excel applied to the
                ' name.
                lAddress = CStr(Application.GetExcelValueForName(ExcelName))
                If lAddress <> "" Then
                    lAddress = lAddress.Substring(lAddress.LastIndexOf("!") + 1)
                    If lAddress <> "" Then
                        RangeAddress = lAddress
                    End If
                End If
            Catch ex As NullReferenceException
                Trace.WriteLine("BExExcelItem.SwitchToDesignMode (" & Name & "):" & ex.Message)
            Catch ex As COMException
                Trace.WriteLine("BExExcelItem.Setting the name address to the address of the item failed ")
            End Try

            Try
                ' When the clip area's data range has more rows than the item's range, the shape
                ' covers the data range inset by 1 point. Otherwise it covers the item's own
                ' range.
                If Not oClipArea Is Nothing AndAlso Not oClipArea.DataRange Is Nothing AndAlso oClipArea.DataRange.Rows.count > Range.rows.count Then
                    pDesignShape.Control.Top = CInt(oClipArea.DataRange.Top + 1)
                    pDesignShape.Control.Left = CInt(oClipArea.DataRange.Left + 1)
                    ' The aspect ratio is unlocked before sizing, so setting the width does not
                    ' also rescale the height.
                    pDesignShape.Control.LockAspectRatio = MsoTriState.msoFalse
                    pDesignShape.Control.Width = CInt(oClipArea.DataRange.Width - 1)
                    pDesignShape.Control.LockAspectRatio = MsoTriState.msoFalse
                    pDesignShape.Control.Height = CInt(oClipArea.DataRange.Height - 1)
                    ' Free-floating placement keeps the shape from resizing when cells underneath
                    ' change in design mode.
                    pDesignShape.Control.Placement = cPlacement_FreeFloating
                    pDesignShape.Control.Locked = True
                    pDesignShape.Control.ZOrder(MsoZOrderCmd.msoBringToFront)
                    pDesignShape.Control.Rotation = 0
                    pDesignShape.Control.Visible = MsoTriState.msoTrue
                Else
                    pDesignShape.Control.Top = Range.Top
                    pDesignShape.Control.Left = Range.Left
                    pDesignShape.Control.LockAspectRatio = MsoTriState.msoFalse
                    pDesignShape.Control.Width = Range.Width - 1
                    pDesignShape.Control.Height = Range.Height - 1
                    pDesignShape.Control.Placement = cPlacement_FreeFloating
                    pDesignShape.Control.Locked = True
                    pDesignShape.Control.ZOrder(MsoZOrderCmd.msoBringToFront)
                    pDesignShape.Control.Rotation = 0
                    pDesignShape.Control.Visible = MsoTriState.msoTrue
                End If
            Catch ex As COMException
                Trace.WriteLine("Setting the design shape to the item has failed")
            Catch ex As NullReferenceException
                Trace.WriteLine("Setting the design shape to the item has failed")
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
        End If
    End Sub

    ''' <summary>
    ''' On the switch to analysis mode, an item without a design shape is removed. Otherwise data is
    ''' marked changed, a right-click edit is applied, and the shape is hidden.
    ''' </summary>
    Private Sub SwitchToRuntimeMode() Handles oBExApplication.SwitchToAnalysisMode

        If pDesignShape Is Nothing OrElse pDesignShape.Control Is Nothing Then
            Application.Items.Delete(Name)
        Else
            oCurrentlySwitchingToOlapMode = True

            ' Runs while oCurrentlySwitchingToOlapMode is True, so subclass handlers see the
            ' switch in progress.
            SetDataChanged()

            If pShapeWasRightClicked Then
                Try
                    ' The range is taken from the shape's corner cells and the shape is snapped to
                    ' it at full size. A COM failure means the shape is gone, so the item is
                    ' deleted.
                    RangeAddress = DesignShape.Control.TopLeftCell.address & ":" & DesignShape.Control.BottomRightCell.address
                    DesignShape.Control.Top = Me.Range.Top
                    DesignShape.Control.Left = Me.Range.Left
                    DesignShape.Control.Width = Me.Range.Width
                    DesignShape.Control.Height = Me.Range.Height
                Catch ex As COMException
                    Application.Items.Delete(Name)
                    Exit Sub
                End Try
                'Even if the rightclick is handled the postprocess of the rightclick processing
                'would make the optionsetting handled,
                'if a paste is triggered shapewasrightclicked would never be set to false
                pShapeWasRightClicked = False
            End If
            Try
                pDesignShape.Control.Visible = MsoTriState.msoFalse

                pDesignShape.Control.Rotation = 0

            Catch ex As COMException
                Trace.WriteLine("BExExcelItem.SwitchToRuntimeMode 1: " + ex.Message)
            End Try

            oCurrentlySwitchingToOlapMode = False
        End If
    End Sub

    ''' <summary>
    ''' Hook called with the F4 cell once the item has claimed it. Does nothing by default.
    ''' </summary>
    Protected Overridable Sub OnF4ValueHelp(ByVal iRange As Object)
    End Sub

    ''' <summary>
    ''' Claims an F4 value help for a cell in this item's columns at or below its last row, provided
    ''' every cell between the item and the clicked cell in that column is filled. It then calls
    ''' OnF4ValueHelp and marks the request as handled.
    ''' </summary>
    Private Sub oBExApplication_F4ValueHelp(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cHandled As Boolean) Handles oBExApplication.F4ValueHelp
        If cHandled Then
            Exit Sub
        End If

        Dim lRange As Object

        If Not Me.WorksheetName = iSheetName Then
            Exit Sub
        End If

        Dim lColumnStart, lRangeColumnStart, lRowEnd As Integer

        lRange = Me.Range(iSheetName, iRangeAddress)

        lColumnStart = lRange.Column
        lRangeColumnStart = Me.Range.column
        Dim lRowStart As Integer = lRange.Row
        ' lRowEnd is the first row after the item. Example: rows 5 to 9 (Row 5, 5 rows) give 10.
        lRowEnd = Me.Range.Row + Me.Range.Rows.count

        If Not lColumnStart >= lRangeColumnStart Then
            Exit Sub
        End If

        ' The column test is exclusive of start plus count, so only the item's own columns
        ' are accepted. Example: item columns 3 to 5 (Column 3, count 3) accepts clicked
        ' columns 3 to 5.
        If Not lColumnStart < lRangeColumnStart + Me.Range.columns.count Then
            Exit Sub
        End If

        ' Only cells on or below that first row after the item pass.
        If Not lRowStart >= lRowEnd Then
            Exit Sub
        End If

        Dim lRow As Integer

        ' lRange(0,1) is the cell just above the clicked cell, lRange(-1,1) the next one up, and
        ' so on. Example: lRowEnd 10 and click row 12 check rows 11 and 10. A click on row 10
        ' checks nothing.
        For lRow = 0 To lRowStart - lRowEnd - 1
            If lRange(-1 * lRow, 1) Is Nothing OrElse lRange(-1 * lRow, 1).value Is Nothing Then
                Exit Sub
            Else
                If lRange(-1 * lRow, 1).value.ToString.Trim = "" Then
                    Exit Sub
                End If
            End If
        Next

        OnF4ValueHelp(lRange)

        ' Setting this stops later items from acting on the same F4 request.
        cHandled = True

    End Sub

#End Region

#End Region

#Region "Public Classes "

    ''' <summary>
    ''' Holds one item's custom context-menu entries as an ordered list searched by key. A shared
    ''' table describes the standard entries.
    ''' </summary>
    Public Class BExMenuCustomization

#Region "Private/Friend Members"

        ''' <summary>
        ''' Ordered list of BExMenuCustomizationEntry objects. Lookups return the first entry whose
        ''' key matches.
        ''' </summary>
        Protected oCustomMenu As IList
        ''' <summary>
        ''' Keyed by entry key. Visibility checks this table before the custom list.
        ''' </summary>
        Protected oStandardMenu As IDictionary

        ''' <summary>
        ''' Shared table of standard entries, keyed by MenuEntry and built once by the shared
        ''' constructor.
        ''' </summary>
        Private Shared psDic As IDictionary

        Private Shared Sub Add(ByVal iInternalKey As MenuEntry, ByVal iKey As String, ByVal iText As String)
            If psDic Is Nothing Then
                psDic = New Hashtable
            End If

            Dim lEntry As Entry
            lEntry.InternalKey = iInternalKey
            lEntry.Key = iKey
            lEntry.Text = iText
            ' Hashtable.Add throws on a repeated MenuEntry, so each one can be registered only
            ' once.
            psDic.Add(iInternalKey, lEntry)
        End Sub

        ''' <summary>
        ''' Registers every standard entry with its key string and localized text. A leading &amp;
        ''' marks the first letter as the accelerator in Office menu captions.
        ''' </summary>
        Shared Sub New()
            Add(MenuEntry.Back, "033", BExAddInTexts.Back)
            Add(MenuEntry.BackToStart, "034", BExAddInTexts.BackToStart)
            Add(MenuEntry.Forward, "278", BExAddInTexts.Forward)
            Add(MenuEntry.Filter, "141", "&" & BExAddInTexts.KeepFilterValue)
            Add(MenuEntry.FilterOnAxis, "310", "&" & BExAddInTexts.KeepFilterValueOnAxis)
            Add(MenuEntry.SelectFilter, "L30", BExAddInTexts.SelectFilterValue)
            Add(MenuEntry.RemoveFilter, "273", BExAddInTexts.RemoveFilter)
            Add(MenuEntry.FilterDrillDown, "140", BExAddInTexts.FilterAndDrillDown)
            Add(MenuEntry.DrillDown, "052", BExAddInTexts.DrillDown(""))
            Add(MenuEntry.ExchangeObjects, "053", BExAddInTexts.ExchangeWith("&"))
            Add(MenuEntry.RemoveDrillDown, "191", BExAddInTexts.RemoveDrillDown)
            Add(MenuEntry.SwitchAxis, "312", BExAddInTexts.SwapAxes)
            Add(MenuEntry.Sort, "185", BExAddInTexts.SortAscending)
            Add(MenuEntry.CalculateResult, "L02", BExAddInTexts.CalculateResult)
            Add(MenuEntry.CalculateValue, "L03", BExAddInTexts.CalculateValue)
            Add(MenuEntry.CumulateValue, "L04", BExAddInTexts.CumulateValues)
            Add(MenuEntry.QueryProperties, "504", BExAddInTexts.QueryProperties)
            Add(MenuEntry.CurrencyConversion, "035", BExAddInTexts.CurrencyConversion)
            Add(MenuEntry.HierarchyStateActivate, "L24", BExAddInTexts.ActivateHierarchy)
            Add(MenuEntry.HierarchyStateDeactivate, "L25", BExAddInTexts.DeactivateHierarchy)
            Add(MenuEntry.HierarchyNodeExpand, "293", BExAddInTexts.ExpandHierarchyNode)
            Add(MenuEntry.HierarchyNodeCollapse, "294", BExAddInTexts.CollapseHierarchyNode)
            Add(MenuEntry.HierarchyDrill, "216", BExAddInTexts.HierarchyDrill)
            Add(MenuEntry.CharacteristicProperties, "503", BExAddInTexts.PropertiesWithDots)
            Add(MenuEntry.F4, "F4", BExAddInTexts.SelectValue)
            Add(MenuEntry.ValueCheck, "ValueCheck", BExAddInTexts.TransferValues)
            Add(MenuEntry.ValueSubmit, "ValueSubmit", BExAddInTexts.SaveValues)
        End Sub

#End Region

#Region "Public Methods "

        ''' <summary>
        ''' Empties the custom entries. The standard table is left as it is.
        ''' </summary>
        Public Sub ClearCustomMenuItems()
            oCustomMenu.Clear()
        End Sub

#End Region

#Region "Constructor/Destructor"

        ''' <summary>
        ''' Both collections start empty.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            oStandardMenu = New Hashtable
            oCustomMenu = New ArrayList
        End Sub

#End Region

#Region "Public Members  "

        ''' <summary>
        ''' Updates the entry with the same key or appends a new one, so keys stay unique within the
        ''' list.
        ''' </summary>
        Friend Sub SetCustomMenuItem(ByVal iKey As String, ByVal iVisibility As BExMenuItem.BExVisibility, ByVal iPosition As BExItemContextMenu.Position, ByVal iFunction As String, ByVal iCellType As BExItemContextMenu.CellType, ByVal iText As String)

            Dim lFound As Boolean = False

            ' Entries are class instances, so setting the loop variable's properties changes the
            ' stored entry itself.
            For Each l_entry As BExExcelItem.BExMenuCustomizationEntry In oCustomMenu
                If (l_entry.Key = iKey) Then
                    l_entry.Visibility = iVisibility
                    l_entry.Position = iPosition
                    l_entry.FunctionName = iFunction
                    l_entry.CellType = iCellType
                    l_entry.Text = iText
                    lFound = True
                    Exit For
                End If
            Next

            If Not lFound Then
                ' Position and cell type go through the String parameters of the entry constructor
                ' as numeric text and are converted back there with CInt.
                oCustomMenu.Add(New BExExcelItem.BExMenuCustomizationEntry(iKey, iVisibility, iPosition, iFunction, iCellType, iText))
            End If

        End Sub
#End Region

#Region "Friend Members  "

        ''' <summary>
        ''' Falls back to All when no custom entry has the key.
        ''' </summary>
        Default Public ReadOnly Property CellType(ByVal iKey As String) As BExItemContextMenu.CellType
            Get
                For Each l_entry As BExMenuCustomizationEntry In oCustomMenu
                    If (l_entry.Key = iKey) Then
                        Return l_entry.CellType
                    End If
                Next

                Return BExItemContextMenu.CellType.All
            End Get
        End Property

        ''' <summary>
        ''' Returns the live list, so callers see later changes.
        ''' </summary>
        Public ReadOnly Property CustomMenuItems() As ICollection
            Get
                Return oCustomMenu
            End Get
        End Property

        ''' <summary>
        ''' Keys come out in list order.
        ''' </summary>
        Public ReadOnly Property CustomMenuItemKeys() As ICollection
            Get
                'Creates a collection of the custom menu item keys.
                Dim list As New ArrayList
                For Each entry As BExMenuCustomizationEntry In oCustomMenu
                    list.Add(entry.Key)
                Next

                Return list
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when no custom entry has the key.
        ''' </summary>
        Public ReadOnly Property FunctionName(ByVal iKey As String) As String
            Get
                For Each l_entry As BExMenuCustomizationEntry In oCustomMenu
                    If (l_entry.Key = iKey) Then
                        Return l_entry.FunctionName
                    End If
                Next

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Falls back to Bottom when no custom entry has the key.
        ''' </summary>
        Public ReadOnly Property Position(ByVal iKey As String) As BExItemContextMenu.Position
            Get
                For Each l_entry As BExMenuCustomizationEntry In oCustomMenu
                    If (l_entry.Key = iKey) Then
                        Return l_entry.Position
                    End If
                Next

                Return BExItemContextMenu.Position.Bottom
            End Get
        End Property

        ''' <summary>
        ''' Returns Nothing when no custom entry has the key.
        ''' </summary>
        Public ReadOnly Property Text(ByVal iKey As String) As String
            Get
                For Each l_entry As BExMenuCustomizationEntry In oCustomMenu
                    If (l_entry.Key = iKey) Then
                        Return l_entry.Text
                    End If
                Next

                Return Nothing
            End Get
        End Property

        ''' <summary>
        ''' Checks the standard table first, then the custom list. A key found in neither is Never
        ''' visible.
        ''' </summary>
        Friend ReadOnly Property Visibility(ByVal iKey As String) As BExMenuItem.BExVisibility
            Get
                Dim l_menuEntry As BExMenuCustomizationEntry

                If oStandardMenu.Contains(iKey) Then
                    l_menuEntry = CType(oStandardMenu(iKey), BExMenuCustomizationEntry)
                    Return l_menuEntry.Visibility
                Else
                    For Each l_entry As BExMenuCustomizationEntry In oCustomMenu
                        If (l_entry.Key = iKey) Then
                            Return l_entry.Visibility
                        End If
                    Next

                    Return BExMenuItem.BExVisibility.Never
                End If
            End Get
        End Property

        ''' <summary>
        ''' Returns the standard table's live value collection.
        ''' </summary>
        Public ReadOnly Property StandardMenuItems() As ICollection
            Get
                Return oStandardMenu.Values
            End Get
        End Property
#End Region

#Region "Public Classes and Structures "

        ' <summary>
        ' Type of standard menu entries.
        ' </summary>

        Public Structure Entry
            ''' <summary>
            ''' Identifies the entry inside the standard table.
            ''' </summary>
            Dim InternalKey As MenuEntry
            Dim Key As String
            Dim Text As String
        End Structure

        ''' <summary>
        ''' Numbering starts at 0 and follows declaration order.
        ''' </summary>
        Public Enum MenuEntry
            Back = 0
            Forward
            BackToStart
            Filter
            FilterOnAxis
            SelectFilter
            RemoveFilter
            FilterDrillDown
            DrillDown
            ExchangeObjects
            RemoveDrillDown
            SwitchAxis
            Sort
            CalculateResult
            CalculateValue
            CumulateValue
            QueryProperties
            CurrencyConversion
            HierarchyStateActivate
            HierarchyStateDeactivate
            HierarchyNodeExpand
            HierarchyNodeCollapse
            HierarchyDrill
            CharacteristicProperties
            F4
            ValueSubmit
            ValueCheck
        End Enum

#End Region

    End Class

    ' <summary>
    ' This class contains the standard menu as well as the custom menu entries.
    ' </summary>

    Public Class BExMenuCustomizationEntry
#Region "Private/Friend Members"

        ''' <summary>
        ''' Holds one context-menu entry. The fields are set by the constructors and changed through
        ''' the properties.
        ''' </summary>
        Protected oCellType As BExItemContextMenu.CellType
        Protected oFunction As String
        Protected oKey As String
        Protected oPosition As BExItemContextMenu.Position
        ''' <summary>
        ''' Friend, so code in the assembly can change the visibility without the property.
        ''' </summary>
        Friend oVisibility As BExMenuItem.BExVisibility

        Protected oText As String

        ''' <summary>
        ''' Position and cell type arrive as numeric text, for example "1". Non-numeric text makes
        ''' CInt throw InvalidCastException.
        ''' </summary>
        Friend Sub New(ByVal iKey As String, ByVal iVisibility As BExMenuItem.BExVisibility, ByVal iPosition As String, ByVal iFunction As String, ByVal iCellType As String, ByVal iText As String)
            oKey = iKey
            oVisibility = iVisibility
            oPosition = CType(CInt(iPosition), BExItemContextMenu.Position)
            oFunction = iFunction
            oCellType = CType(CInt(iCellType), BExItemContextMenu.CellType)
            oText = iText
        End Sub

        ''' <summary>
        ''' An entry without position, function or cell type defaults to Bottom, no function and
        ''' All.
        ''' </summary>
        Friend Sub New(ByVal iKey As String, ByVal iVisibility As BExMenuItem.BExVisibility, ByVal iText As String)
            oKey = iKey
            oVisibility = iVisibility
            oPosition = BExItemContextMenu.Position.Bottom
            oFunction = Nothing
            oCellType = BExItemContextMenu.CellType.All
            oText = iText
        End Sub

#End Region

#Region "Public Members "

        Public Property CellType() As BExItemContextMenu.CellType
            Get
                Return oCellType
            End Get
            Set(ByVal Value As BExItemContextMenu.CellType)
                oCellType = Value
            End Set
        End Property

        Public Property FunctionName() As String
            Get
                Return oFunction
            End Get
            Set(ByVal Value As String)
                oFunction = Value
            End Set
        End Property

        Public ReadOnly Property Key() As String
            Get
                Return oKey
            End Get
        End Property

        Public Property Position() As BExItemContextMenu.Position
            Get
                Return oPosition
            End Get
            Set(ByVal Value As BExItemContextMenu.Position)
                oPosition = Value
            End Set
        End Property

        Public Property Text() As String
            Get
                Return oText
            End Get
            Set(ByVal Value As String)
                oText = Value
            End Set
        End Property

#End Region

#Region "Friend Members "

        Friend Property Visibility() As BExMenuItem.BExVisibility
            Get
                Return oVisibility
            End Get
            Set(ByVal Value As BExMenuItem.BExVisibility)
                oVisibility = Value
            End Set
        End Property
#End Region

    End Class

#End Region

End Class
