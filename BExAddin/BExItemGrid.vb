' Represents a grid item on a worksheet that shows a data provider's result and keeps the grid's
' display options, its clip area, print settings and context menu defaults. The constructor
' creates the clip area and lists, and Create then attaches the application's drag-and-drop
' processor and the data provider's change log. The clip area supplies the displayed and data
' ranges, which AdjustItemRange and AdjustPrintArea copy into the item range and page setup.
' PrintTitle derives the title block from the result grid's first data cell. ConvertLocalCalc
' turns relative input such as "*2" or "+10%" into a new number based on the cell's old value.
#Region " Imports "

Imports System
Imports System.Collections
Imports System.Drawing
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common

#End Region

<CLSCompliantAttribute(False)> Partial Public Class BExItemGrid : Inherits BExExcelItem


#Region " Declarations "

    ' _________________________________________________________________________________
    '
    ' Constants
    ' _________________________________________________________________________________

#Region "Constants"

    ''' <summary>
    ''' Command identifiers for sorting by attribute key or text, by key, by text and by value, each
    ''' in ascending and descending order.
    ''' </summary>
    Private Const cCmdSortAttributeKeyAscending As String = "SortAttributeKeyAscending"
    Private Const cCmdSortAttributeTextAscending As String = "SortAttributeTextAscending"
    Private Const cCmdSortAttributeKeyDescending As String = "SortAttributeKeyDescending"
    Private Const cCmdSortAttributeTextDescending As String = "SortAttributeTextDescending"
    Private Const cCmdSortKeyAscending As String = "SortKeyAscending"
    Private Const cCmdSortTextAscending As String = "SortTextAscending"
    Private Const cCmdSortKeyDescending As String = "SortKeyDescending"
    Private Const cCmdSortTextDescending As String = "SortTextDescending"
    Private Const cCmdSortValueAscending As String = "SortValueAscending"
    Private Const cCmdSortValueDescending As String = "SortValueDescending"
    Private Const cIconDocumentIcon As String = "Document.bmp"
    Private Const cShiftNumber As Integer = 9
    ''' <summary>
    ''' Text of the worksheet function calls, ending in the opening parenthesis.
    ''' </summary>
    Private Const cGetData As String = "BExGetData("
    Private Const cSetData As String = "BExSetData("

#End Region

#Region "Variables"

    ' _________________________________________________________________________________
    '
    '    Variables
    ' _________________________________________________________________________________

#Region "Property"

    ' ________________________________________________________________________
    '  MEMBERS FOR PROPERTIES
    '   
    ' ________________________________________________________________________

    Private pAutoFit As Boolean
    Private pCharts As IList
    ''' <summary>
    ''' Declared WithEvents so this class can handle the processor's events; Create assigns the
    ''' application's shared processor.
    ''' </summary>
    Private WithEvents pDragAndDropProcessor As BExDragAndDropProcessor
    Private pFormat As Boolean
    Private pFormula As Boolean
    Private pDisplaySortIcons As Boolean
    Private pDisplayHierarchyIcons As Boolean
    Private pNavigation As Boolean
    Private pProtection As Boolean
    ''' <summary>
    ''' Assigned in Create only when a data provider exists, so it stays Nothing for an item without
    ''' one.
    ''' </summary>
    Private WithEvents pChangeLog As BExChangeLog

#End Region

    ' ________________________________________________________________________
    '  MEMBERS FOR INTERNAL USE
    '   
    ' ________________________________________________________________________

    Private pOldRangeAddress As String
    Private pAdjustPrintArea As Boolean
    ''' <summary>
    ''' Created empty in the constructor, so it is never Nothing afterwards.
    ''' </summary>
    Private pInputRanges As ArrayList
    ''' <summary>
    ''' Set by ConvertToFormula before the grid is rendered again.
    ''' </summary>
    Private pIsToBeDeleted As Boolean
    ''' <summary>
    ''' Starts as an empty string rather than Nothing.
    ''' </summary>
    Private pRangeOfNewLines As String = ""
    Private pNewLinesReported As Boolean

#End Region

#End Region

#Region "Properties"

    ''' <summary>
    ''' Auto fit is reported as off whenever the first column or first row of the item range is
    ''' hidden, and also when Range is Nothing and the access throws a NullReferenceException;
    ''' otherwise the stored flag decides.
    ''' </summary>
    Public Overrides ReadOnly Property AutoFitEnabled() As Boolean
        Get
            Try
                If Range.Columns(1).hidden = True Then
                    Return False
                End If
                If Range.Rows(1).hidden = True Then
                    Return False
                End If
                Return pAutoFit
            Catch ex As NullReferenceException
                Return False
            End Try
        End Get
    End Property

    Friend ReadOnly Property Charts() As IList
        Get
            Return pCharts
        End Get
    End Property

    Protected Overrides ReadOnly Property DesignShapeTemplateName() As String
        Get
            Return BExSharedImageList.FileName(BExSharedImageList.BExImage.DesignShapeGrid)
        End Get
    End Property

    ''' <summary>
    ''' Returns the same flag as the Format property.
    ''' </summary>
    Public Overrides ReadOnly Property DisplayFormats() As Boolean
        Get
            Return pFormat
        End Get
    End Property

    Friend ReadOnly Property DisplayHierarchyIcons() As Boolean
        Get
            Return pDisplayHierarchyIcons
        End Get
    End Property

    Friend ReadOnly Property DisplaySortIcons() As Boolean
        Get
            Return pDisplaySortIcons
        End Get
    End Property

    Public ReadOnly Property Format() As Boolean
        Get
            Return pFormat
        End Get
    End Property

    Friend ReadOnly Property Formula() As Boolean
        Get
            Return pFormula
        End Get
    End Property

    Friend ReadOnly Property Navigation() As Boolean
        Get
            Return pNavigation
        End Get
    End Property

    ''' <summary>
    ''' Resolves the stored address through the two-argument Range lookup with the worksheet's name,
    ''' so it gives a range on the sheet the item currently sits on.
    ''' </summary>
    Protected ReadOnly Property OldRange() As Object
        Get
            Return Range(CStr(Worksheet.Name), pOldRangeAddress)
        End Get
    End Property

    ''' <summary>
    ''' Builds a new array on each call; it lists the same 18 entries that CreateStandardContextMenu
    ''' assigns a visibility to.
    ''' </summary>
    Public Overrides ReadOnly Property PossibleContextMenuEntries() As BExItemContextMenu.BExEntries()
        Get
            Dim oEntries As New ArrayList
            oEntries.Add(BExItemContextMenu.BExEntries.Back)
            oEntries.Add(BExItemContextMenu.BExEntries.BackToStart)
            oEntries.Add(BExItemContextMenu.BExEntries.Properties)
            oEntries.Add(BExItemContextMenu.BExEntries.CheckValue)
            oEntries.Add(BExItemContextMenu.BExEntries.CurrencyConversion)
            oEntries.Add(BExItemContextMenu.BExEntries.DrillDown)
            oEntries.Add(BExItemContextMenu.BExEntries.Exchange)
            oEntries.Add(BExItemContextMenu.BExEntries.FilterAndDrillDown)
            oEntries.Add(BExItemContextMenu.BExEntries.KeepFilter)
            oEntries.Add(BExItemContextMenu.BExEntries.KeepFilterOnAxis)
            oEntries.Add(BExItemContextMenu.BExEntries.QueryProperties)
            oEntries.Add(BExItemContextMenu.BExEntries.RemoveDrillDown)
            oEntries.Add(BExItemContextMenu.BExEntries.RemoveFilter)
            oEntries.Add(BExItemContextMenu.BExEntries.SelectFilterValue)
            oEntries.Add(BExItemContextMenu.BExEntries.SortEnhanced)
            oEntries.Add(BExItemContextMenu.BExEntries.SortSimple)
            oEntries.Add(BExItemContextMenu.BExEntries.SubmitValues)
            oEntries.Add(BExItemContextMenu.BExEntries.SwapAxes)
            ' ToArray with the element type yields a typed array, so the DirectCast to the entry
            ' array type succeeds.
            Return DirectCast(oEntries.ToArray(GetType(BExItemContextMenu.BExEntries)), BExItemContextMenu.BExEntries())
        End Get
    End Property

    ''' <summary>
    ''' Spans from the item range's top-left cell to the cell one row above and one column left of
    ''' the first data cell, which covers the header rows and columns.
    ''' </summary>
    Private ReadOnly Property PrintTitle() As String
        Get
            Dim oFirstDataCell As Point
            Dim oTitleRange As Object
            Dim sAddress As String
            If Not Range Is Nothing AndAlso Not DataProvider.Result Is Nothing Then
                oFirstDataCell = DataProvider.Result.Grid.FirstDataCell
                Try
                    ' Cells(row, column) is relative to the item range; with the first data cell
                    ' at X=3, Y=4 the block runs from Cells(1,1) to Cells(3,2), three header rows
                    ' by two header columns.
                    oTitleRange = Worksheet.Range(Range.Cells(1, 1), Range.Cells(oFirstDataCell.Y - 1, oFirstDataCell.X - 1))
                    sAddress = CStr(oTitleRange.address)
                Catch ex As COMException
                End Try
            End If
            ' Nothing is returned when there is no range or no result, or when building the range
            ' raises a COMException.
            Return sAddress
        End Get
    End Property

    ''' <summary>
    ''' Creates a new properties dialog bound to this item on each access.
    ''' </summary>
    Protected Overrides ReadOnly Property PropertiesForm() As Form
        Get
            Return New BExItemGridProperties(Me)
        End Get
    End Property

    Friend ReadOnly Property Protection() As Boolean
        Get
            Return pProtection
        End Get
    End Property

#End Region

#Region "Methods"

    ''' <summary>
    ''' The clip area gets a reference to this item, so it can work from the item's range and data.
    ''' </summary>
    Public Sub New()
        pCharts = New ArrayList
        oClipArea = New BExClipArea(Me)
        pInputRanges = New ArrayList
    End Sub

    ''' <summary>
    ''' The item's range address is replaced with the clip area's display range only when the
    ''' vertical clip mode is Full; other modes leave the range unchanged.
    ''' </summary>
    Private Sub AdjustItemRange()
        If oClipArea.ClipModeY = BExClipArea.ClipMode.Full Then
            RangeAddress = CStr(oClipArea.DisplayRange().Address)
        End If
    End Sub

    ''' <summary>
    ''' Sets the print area to the clip area's data range and passes the one header block from
    ''' PrintTitle as both the title rows and the title columns.
    ''' </summary>
    Private Sub AdjustPrintArea(ByVal iSheet As Object)
        Dim oPageSetup As Object
        Try
            oPageSetup = iSheet.PageSetup
            oPageSetup.PrintArea = oClipArea.DataRange.Address
            oPageSetup.PrintTitleRows = PrintTitle
            oPageSetup.PrintTitleColumns = PrintTitle
        Catch ex As NullReferenceException
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Runs on the application's AutoFit event and resizes the range only while AutoFitEnabled is
    ''' true; errors are reported, not rethrown.
    ''' </summary>
    Private Sub AutoFit() Handles oBExApplication.AutoFit
        Try
            If AutoFitEnabled Then
                Range.Autofit()
            End If
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Applies an operator typed by the user to the old value: a leading "*", "+", "-" or "/" gives
    ''' multiply, add, subtract or divide, and a trailing "%" turns the operand into a percentage.
    ''' With old value 200, "*3" gives 600, "+10%" gives 220, "-10%" gives 180, "/4" gives 50, and
    ''' "/50%" gives 200 / 50 * 100 = 400. Any input that cannot be read throws
    ''' ConvertToLocalFailed.
    ''' </summary>
    Private Function ConvertLocalCalc(ByVal iValue As Object, ByVal iOldValue As String) As Double
        ' A Nothing input skips everything and returns the Double default of 0.
        If Not iValue Is Nothing Then
            Dim dValue, dOldValue As Double
            Dim sValue As String = iValue.ToString()

            ' The old value is parsed before the input is checked, so an unparsable old value
            ' fails even for short input.
            Try
                dOldValue = Double.Parse(iOldValue)
            Catch ex As InvalidCastException
                Throw New ConvertToLocalFailed
            Catch ex As FormatException
                Throw New ConvertToLocalFailed
            End Try

            ' Input shorter than two characters, such as a bare operator, returns 0 without
            ' throwing.
            If sValue.Length < 2 Then
                Exit Function
            End If

            ' Leading x characters are removed, first lowercase then uppercase, so "x*2" is
            ' treated like "*2".
            sValue = sValue.TrimStart("x"c)
            sValue = sValue.TrimStart("X"c)

            ' Input made only of x characters leaves nothing to read and is rejected.
            If sValue.Length = 0 Then
                Throw New ConvertToLocalFailed
            End If

            Select Case sValue.Chars(0)
                Case "*"c
                    If sValue.Trim(" "c).Chars(sValue.Trim(" "c).Length - 1) = "%"c Then
                        Try
                            ' Substring drops the operator and the final "%", so "*50%" reads 50
                            ' and with old value 200 yields 200 * 50 / 100 = 100.
                            dValue = Convert.ToDouble(sValue.Substring(1, sValue.Length - 2).Trim(" "c))
                            ConvertLocalCalc = dValue * dOldValue / 100
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    Else
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1).Trim(" "c))
                            ConvertLocalCalc = dValue * dOldValue
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    End If
                Case "+"c
                    If sValue.Chars(sValue.Length - 1) = "%"c Then
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1, sValue.Length - 2).Trim(" "c))
                            ConvertLocalCalc = dOldValue + dValue / 100 * dOldValue
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    Else
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1).Trim(" "c))
                            ConvertLocalCalc = dValue + dOldValue
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    End If
                Case "-"c
                    If sValue.Chars(sValue.Length - 1) = "%"c Then
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1, sValue.Length - 2).Trim(" "c))
                            ConvertLocalCalc = dOldValue - dValue / 100 * dOldValue
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    Else
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1).Trim(" "c))
                            ConvertLocalCalc = dOldValue - dValue
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    End If
                Case "/"c
                    If sValue.Chars(sValue.Length - 1) = "%"c Then
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1, sValue.Length - 2).Trim(" "c))
                            ConvertLocalCalc = dOldValue / dValue * 100
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    Else
                        Try
                            dValue = Convert.ToDouble(sValue.Substring(1).Trim(" "c))
                            ' Dividing by zero returns 0 instead of producing an infinite value.
                            If dValue <> 0 Then
                                ConvertLocalCalc = dOldValue / dValue
                            Else
                                ConvertLocalCalc = 0
                            End If
                        Catch ex As InvalidCastException
                            Throw New ConvertToLocalFailed
                        Catch ex As FormatException
                            Throw New ConvertToLocalFailed
                        End Try
                    End If
                ' Any first character other than the four operators is rejected.
                Case Else
                    Throw New ConvertToLocalFailed
            End Select
        End If
    End Function

    ''' <summary>
    ''' Switches the grid to formula mode: the flags are set and drag and drop is turned off and
    ''' unhooked before RenderData(True), so the new render runs with them already in place.
    ''' </summary>
    Friend Sub ConvertToFormula()
        pFormula = True
        Application.Properties.AllowDragAndDrop = False
        Application.DragAndDropProcessor.Unhook()
        pIsToBeDeleted = True
        RenderData(True)
    End Sub

    ''' <summary>
    ''' The base class runs first, so DataProvider is already available when the change log is
    ''' picked up.
    ''' </summary>
    Protected Overrides Sub Create(ByVal iParameter As api.BExParameter)
        MyBase.Create(iParameter)
        pDragAndDropProcessor = Application.DragAndDropProcessor
        If Not DataProvider Is Nothing Then
            pChangeLog = DataProvider.ChangeLog
        End If
    End Sub

    ''' <summary>
    ''' Gives each of the 18 grid entries a default visibility: KeepFilterOnAxis and SortEnhanced
    ''' are hidden with Never, and all others are Always shown.
    ''' </summary>
    Protected Overrides Sub CreateStandardContextMenu()
        Me(BExItemContextMenu.BExEntries.Back) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.BackToStart) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.Properties) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.CheckValue) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.CurrencyConversion) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.DrillDown) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.Exchange) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.FilterAndDrillDown) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.KeepFilter) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.KeepFilterOnAxis) = BExItemContextMenu.BExVisibility.Never
        Me(BExItemContextMenu.BExEntries.QueryProperties) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.RemoveDrillDown) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.RemoveFilter) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.SelectFilterValue) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.SortEnhanced) = BExItemContextMenu.BExVisibility.Never
        Me(BExItemContextMenu.BExEntries.SortSimple) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.SubmitValues) = BExItemContextMenu.BExVisibility.Always
        Me(BExItemContextMenu.BExEntries.SwapAxes) = BExItemContextMenu.BExVisibility.Always
    End Sub

#End Region

End Class
