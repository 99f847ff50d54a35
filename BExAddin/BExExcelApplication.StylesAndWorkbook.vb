' Translates between workbook style names and theme style values, finds the workbook's Excel
' window handles, resolves the workbook COM object and its current name, and restores Excel state
' after rendering. Most members go through Workbook, which looks the workbook up by WorkbookName
' each time it is read, so Hwnd, SubWindowHandleList, AddExcelName and AddMissingStylesFromTheme
' all depend on the name being current. WorkbookName uses the shared pAdjustName flag, psDic and
' psHeuristicNames to follow a SaveAs rename before the lookup happens. Style, StyleList and
' StyleName cover the same 31 styles and must be kept in step when one changes.
Option Strict Off
Option Explicit On
Imports System.Diagnostics.CodeAnalysis
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.formular.CommonFormular
Imports dramevel.bi.et.common.Interfaces
Imports dramevel.bi.et.communication

Partial Public Class BExExcelApplication
    Inherits BExApplication

#Region " Member variables "

#End Region


#Region " Public properties "

    ''' <summary>
    ''' Maps a style name to its theme value by exact string match, which is case-sensitive under
    ''' the default Option Compare Binary. Any name not in the table, such as a built-in Excel
    ''' style, leaves the result as Nothing converted to the property type. For each of the 31
    ''' names, StyleName(Style(name)) gives back the same name.
    ''' </summary>
    Private Shared ReadOnly Property Style(ByVal iStyleName As String) As Common.BExTheme.BExStyle
        Get
            Style = Nothing
            Select Case iStyleName
                Case "SAPBEXaggData"
                    Style = Common.BExTheme.BExStyle.AggData
                Case "SAPBEXaggDataEmph"
                    Style = Common.BExTheme.BExStyle.AggDataEmph
                Case "SAPBEXaggItem"
                    Style = Common.BExTheme.BExStyle.AggItem
                Case "SAPBEXchaText"
                    Style = Common.BExTheme.BExStyle.ChaText
                Case "SAPBEXexcBad7"
                    Style = Common.BExTheme.BExStyle.ExcBad7
                Case "SAPBEXexcBad8"
                    Style = Common.BExTheme.BExStyle.ExcBad8
                Case "SAPBEXexcBad9"
                    Style = Common.BExTheme.BExStyle.ExcBad9
                Case "SAPBEXexcCritical4"
                    Style = Common.BExTheme.BExStyle.ExcCritical4
                Case "SAPBEXexcCritical5"
                    Style = Common.BExTheme.BExStyle.ExcCritical5
                Case "SAPBEXexcCritical6"
                    Style = Common.BExTheme.BExStyle.ExcCritical6
                Case "SAPBEXexcGood1"
                    Style = Common.BExTheme.BExStyle.ExcGood1
                Case "SAPBEXexcGood2"
                    Style = Common.BExTheme.BExStyle.ExcGood2
                Case "SAPBEXexcGood3"
                    Style = Common.BExTheme.BExStyle.ExcGood3
                Case "SAPBEXfilterDrill"
                    Style = Common.BExTheme.BExStyle.FilterDrill
                Case "SAPBEXfilterItem"
                    Style = Common.BExTheme.BExStyle.FilterItem
                Case "SAPBEXfilterText"
                    Style = Common.BExTheme.BExStyle.FilterText
                Case "SAPBEXformats"
                    Style = Common.BExTheme.BExStyle.Formats
                Case "SAPBEXheaderItem"
                    Style = Common.BExTheme.BExStyle.HeaderItem
                Case "SAPBEXheaderText"
                    Style = Common.BExTheme.BExStyle.HeaderText
                Case "SAPBEXHLevel0"
                    Style = Common.BExTheme.BExStyle.HLevel0
                Case "SAPBEXHLevel1"
                    Style = Common.BExTheme.BExStyle.HLevel1
                Case "SAPBEXHLevel2"
                    Style = Common.BExTheme.BExStyle.HLevel2
                Case "SAPBEXHLevel3"
                    Style = Common.BExTheme.BExStyle.HLevel3
                Case "SAPBEXstdData"
                    Style = Common.BExTheme.BExStyle.StdData
                Case "SAPBEXstdDataEmph"
                    Style = Common.BExTheme.BExStyle.StdDataEmph
                Case "SAPBEXstdItem"
                    Style = Common.BExTheme.BExStyle.StdItem
                Case "SAPBEXtitle"
                    Style = Common.BExTheme.BExStyle.Title
                Case "SAPBEXresDataEmph"
                    Style = Common.BExTheme.BExStyle.ResDataEmph
                Case "SAPBEXresData"
                    Style = Common.BExTheme.BExStyle.ResData
                Case "SAPBEXunassignedItem"
                    Style = Common.BExTheme.BExStyle.UnassignedItem
                Case "SAPBEXundefined"
                    Style = Common.BExTheme.BExStyle.Undefined
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Builds a new ArrayList on every read, so a caller may remove entries without affecting later
    ''' reads; AddMissingStylesFromTheme relies on this. It holds the same 31 values that Style and
    ''' StyleName handle.
    ''' </summary>
    Friend Shared ReadOnly Property StyleList() As IList
        Get
            Dim lList As New ArrayList
            lList.Add(BExTheme.BExStyle.AggData)
            lList.Add(BExTheme.BExStyle.AggDataEmph)
            lList.Add(BExTheme.BExStyle.AggItem)
            lList.Add(BExTheme.BExStyle.ChaText)
            lList.Add(BExTheme.BExStyle.ExcBad7)
            lList.Add(BExTheme.BExStyle.ExcBad8)
            lList.Add(BExTheme.BExStyle.ExcBad9)
            lList.Add(BExTheme.BExStyle.ExcCritical4)
            lList.Add(BExTheme.BExStyle.ExcCritical5)
            lList.Add(BExTheme.BExStyle.ExcCritical6)
            lList.Add(BExTheme.BExStyle.ExcGood1)
            lList.Add(BExTheme.BExStyle.ExcGood2)
            lList.Add(BExTheme.BExStyle.ExcGood3)
            lList.Add(BExTheme.BExStyle.FilterDrill)
            lList.Add(BExTheme.BExStyle.FilterItem)
            lList.Add(BExTheme.BExStyle.FilterText)
            lList.Add(BExTheme.BExStyle.Formats)
            lList.Add(BExTheme.BExStyle.HeaderItem)
            lList.Add(BExTheme.BExStyle.HeaderText)
            lList.Add(BExTheme.BExStyle.HLevel0)
            lList.Add(BExTheme.BExStyle.HLevel1)
            lList.Add(BExTheme.BExStyle.HLevel2)
            lList.Add(BExTheme.BExStyle.HLevel3)
            lList.Add(BExTheme.BExStyle.StdData)
            lList.Add(BExTheme.BExStyle.StdDataEmph)
            lList.Add(BExTheme.BExStyle.StdItem)
            lList.Add(BExTheme.BExStyle.Title)
            lList.Add(BExTheme.BExStyle.ResDataEmph)
            lList.Add(BExTheme.BExStyle.ResData)
            lList.Add(BExTheme.BExStyle.UnassignedItem)
            lList.Add(BExTheme.BExStyle.Undefined)
            StyleList = lList
        End Get
    End Property

    ''' <summary>
    ''' Inverse of Style: returns the workbook style name for a theme value, and an empty string for
    ''' any value outside the 31 handled cases.
    ''' </summary>
    Private Shared ReadOnly Property StyleName(ByVal iStyle As Common.BExTheme.BExStyle) As String
        Get
            Dim lName As String
            Select Case iStyle
                Case Common.BExTheme.BExStyle.AggData
                    lName = "SAPBEXaggData"
                Case Common.BExTheme.BExStyle.AggDataEmph
                    lName = "SAPBEXaggDataEmph"
                Case Common.BExTheme.BExStyle.AggItem
                    lName = "SAPBEXaggItem"
                Case Common.BExTheme.BExStyle.ChaText
                    lName = "SAPBEXchaText"
                Case Common.BExTheme.BExStyle.ExcBad7
                    lName = "SAPBEXexcBad7"
                Case Common.BExTheme.BExStyle.ExcBad8
                    lName = "SAPBEXexcBad8"
                Case Common.BExTheme.BExStyle.ExcBad9
                    lName = "SAPBEXexcBad9"
                Case Common.BExTheme.BExStyle.ExcCritical4
                    lName = "SAPBEXexcCritical4"
                Case Common.BExTheme.BExStyle.ExcCritical5
                    lName = "SAPBEXexcCritical5"
                Case Common.BExTheme.BExStyle.ExcCritical6
                    lName = "SAPBEXexcCritical6"
                Case Common.BExTheme.BExStyle.ExcGood1
                    lName = "SAPBEXexcGood1"
                Case Common.BExTheme.BExStyle.ExcGood2
                    lName = "SAPBEXexcGood2"
                Case Common.BExTheme.BExStyle.ExcGood3
                    lName = "SAPBEXexcGood3"
                Case Common.BExTheme.BExStyle.FilterDrill
                    lName = "SAPBEXfilterDrill"
                Case Common.BExTheme.BExStyle.FilterItem
                    lName = "SAPBEXfilterItem"
                Case Common.BExTheme.BExStyle.FilterText
                    lName = "SAPBEXfilterText"
                Case Common.BExTheme.BExStyle.Formats
                    lName = "SAPBEXformats"
                Case Common.BExTheme.BExStyle.HeaderItem
                    lName = "SAPBEXheaderItem"
                Case Common.BExTheme.BExStyle.HeaderText
                    lName = "SAPBEXheaderText"
                Case Common.BExTheme.BExStyle.HLevel0
                    lName = "SAPBEXHLevel0"
                Case Common.BExTheme.BExStyle.HLevel1
                    lName = "SAPBEXHLevel1"
                Case Common.BExTheme.BExStyle.HLevel2
                    lName = "SAPBEXHLevel2"
                Case Common.BExTheme.BExStyle.HLevel3
                    lName = "SAPBEXHLevel3"
                Case Common.BExTheme.BExStyle.StdData
                    lName = "SAPBEXstdData"
                Case Common.BExTheme.BExStyle.StdDataEmph
                    lName = "SAPBEXstdDataEmph"
                Case Common.BExTheme.BExStyle.StdItem
                    lName = "SAPBEXstdItem"
                Case Common.BExTheme.BExStyle.Title
                    lName = "SAPBEXtitle"
                Case Common.BExTheme.BExStyle.ResDataEmph
                    lName = "SAPBEXresDataEmph"
                Case Common.BExTheme.BExStyle.ResData
                    lName = "SAPBEXresData"
                Case Common.BExTheme.BExStyle.UnassignedItem
                    lName = "SAPBEXunassignedItem"
                Case Common.BExTheme.BExStyle.Undefined
                    lName = "SAPBEXundefined"
                Case Else
                    lName = ""
            End Select
            StyleName = lName
        End Get
    End Property

    ''' <summary>
    '''   Get the Excel window Hwnd-handles for each workbook status window 
    '''   Return the list as an array
    ''' </summary>
    ''' <value></value>
    ''' <remarks>
    ''' </remarks>
    Friend ReadOnly Property SubWindowHandleList() As Integer()
        Get
            ' Handles are gathered in an ArrayList because the number of matching windows is not
            ' known in advance.
            Dim lSubWindowHandleList As New ArrayList
            Dim lWindowHwnd As Integer
            Dim lHwnd As Integer
            Dim lCaption As String
            Dim lWnd As Object
            ' XLDESK is the child of the main Excel window that holds the workbook windows, so the
            ' later searches look only beneath it.
            lHwnd = BExWinAPI.FindWindowEx(Hwnd, 0, "XLDESK", "")
            If lHwnd = 0 Then
                BExXMessage.RaiseXMessage(New Exception("Did not find XLDESK"))
            End If
            ' First pass: finds the EXCEL7 child whose title equals each window caption exactly,
            ' with FindWindowEx returning the first match after handle 0.
            For Each lWnd In Workbook.Windows
                lWindowHwnd = 0
                lCaption = lWnd.caption
                lWindowHwnd = BExWinAPI.FindWindowEx(lHwnd, 0, "EXCEL7", lCaption)
                If lWindowHwnd <> 0 Then
                    lSubWindowHandleList.Add(lWindowHwnd)
                End If
            Next
            ' Second pass for read-only workbooks, whose window titles carry the caption followed
            ' by two spaces and "[Read-Only]". For example, a read-only window captioned "Book1"
            ' is only found here, as "Book1  [Read-Only]".
            For Each lWnd In Workbook.Windows
                lWindowHwnd = 0
                lCaption = (lWnd.caption & "  [Read-Only]")
                lWindowHwnd = BExWinAPI.FindWindowEx(lHwnd, 0, "EXCEL7", lCaption)
                If lWindowHwnd <> 0 Then
                    lSubWindowHandleList.Add(lWindowHwnd)
                End If
            Next
            ' ToArray with an element type creates a real Integer array, so the DirectCast
            ' succeeds. When no window matched, the result is an empty array, not Nothing.
            SubWindowHandleList = DirectCast(lSubWindowHandleList.ToArray(GetType(Integer)), Integer())
        End Get
    End Property

#End Region


#Region " Public methods "

    Public Overrides ReadOnly Property Hwnd() As Integer
        Get
            Try
                ' Late-bound call under Option Strict Off, so a member the COM object lacks
                ' surfaces as MissingMemberException.
                Hwnd = Me.Workbook.Application.Hwnd
            Catch ex As MissingMemberException
                ' Falls back to 1 when the workbook object has no Application member.
                Hwnd = 1
            End Try
        End Get
    End Property

    ''' <summary>Return the workbook object to ensure its existence
    '''  If the workbook is no longer open then Catch the exception and throw DeleteMe
    ''' </summary>
    ''' <value></value>
    ''' <returns>Excel-Workbook object or null</returns>
    ''' <remarks>
    ''' http://msdn.microsoft.com/en-us/library/office/ff837281(v=office.15).aspx</remarks>
    Public ReadOnly Property Workbook() As Object
        Get
            ' Each read resolves the workbook again by its current name, so the result reflects
            ' renames handled in WorkbookName.
            Dim lWorkbook As Object = Nothing
            Try
                ' Returns Nothing without any lookup when no Excel application is connected.
                If BExConnect.ExcelApplication Is Nothing Then Return Nothing
                ' Indexing Workbooks with a name that is no longer open raises a COMException,
                ' which is turned into DeleteMe below so callers can drop this application object.
                lWorkbook = BExConnect.ExcelApplication.Workbooks(WorkbookName)
            Catch ex As System.Runtime.InteropServices.COMException
                Throw New BExApplication.DeleteMe()
            Catch ex As Exception
                BExXMessage.RaiseXMessage(ex)
            End Try
            ' Reports an error when the lookup completed but produced no workbook object.
            If lWorkbook Is Nothing Then BExXMessage.RaiseXMessage(New Exception("No Workbook Assigned to the Application"))
            Workbook = lWorkbook
        End Get
    End Property

    Public ReadOnly Property WorkbookID() As String
        Get
            ' Returns the stored identifier with no lookup.
            WorkbookID = Me.pWorkbookID
        End Get
    End Property

    ''' <summary>
    '''   The name of the workbook; follows a rename via SaveAs.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>http://msdn.microsoft.com/en-us/library/office/ff841436(v=office.15).aspx</remarks>
    Public ReadOnly Property WorkbookName() As String
        Get
            ' While pAdjustName is set, the stored name may be stale, and the two passes below try
            ' to find the workbook it now has.
            Dim lWorkbook As Object
            ' Detect a change in the Workbook's name
            If Me.pAdjustName Then
                For Each lWorkbook In BExConnect.ExcelApplication.Workbooks
                    Try
                        ' The first open workbook with no custom document properties is taken to
                        ' be this unsaved workbook, and its name is adopted.
                        If Not lWorkbook.CustomDocumentProperties.Count > 0 Then
                            ' New (unsaved) Workbook
                            Me.pAdjustName = False
                            Me.pWorkbookName = lWorkbook.Name
                            Exit For
                        ElseIf lWorkbook.CustomDocumentProperties.Item("BExAnalyzer_OldName").Value = Me.pWorkbookName Then
                            ' Workbook was re-Named via SaveAs
                            BExShape.ChangeKeys(Me.pWorkbookName, lWorkbook.Name)
                            ' In a single-line If, both statements after the colon belong to the
                            ' Then part, so the entry is moved to the new key only when the old
                            ' key maps to this instance.
                            If psDic(Me.pWorkbookName) Is Me Then psDic.Remove(Me.pWorkbookName) : psDic(lWorkbook.Name) = Me
                            Me.pWorkbookName = lWorkbook.Name
                            Me.pAdjustName = False
                            Exit For
                        End If
                    Catch ex As Exception
                        ' A workbook without the BExAnalyzer_OldName property makes Item fail. The
                        ' error is reported and, if RaiseXMessage returns, the scan moves on to
                        ' the next workbook.
                        BExXMessage.RaiseXMessage(ex)
                    End Try
                Next
            End If
            ' Could not locate the workbook set ?
            If Me.pAdjustName Then
                ' Second pass: names registered through AddHeuristicName are looked up directly in
                ' Workbooks, using the same BExAnalyzer_OldName test.
                For Each lHeuristicName As String In psHeuristicNames
                    Try
                        lWorkbook = BExConnect.ExcelApplication.Workbooks(lHeuristicName)
                        If lWorkbook.CustomDocumentProperties.Item("BExAnalyzer_OldName").Value = Me.pWorkbookName Then
                            ' Workbook was re-Named via SaveAs
                            BExShape.ChangeKeys(Me.pWorkbookName, lWorkbook.Name)
                            If psDic(Me.pWorkbookName) Is Me Then psDic.Remove(Me.pWorkbookName) : psDic(lWorkbook.Name) = Me

                            Me.pWorkbookName = lWorkbook.Name
                            Me.pAdjustName = False
                            ' The entry is removed while its list is being enumerated, so the Exit
                            ' For that follows immediately is required to stop the loop before it
                            ' moves to the next item.
                            psHeuristicNames.Remove(lHeuristicName)
                            Exit For
                        End If
                    Catch ex As Exception
                        BExXMessage.RaiseXMessage(ex)
                    End Try
                Next
                Trace.WriteLine("BExExcelApplication.WorkbookName 01")
            End If
            ' Neither pass matched, so an error is raised. If it returns, the old stored name is
            ' returned unchanged.
            If Me.pAdjustName Then BExXMessage.RaiseXMessage(New System.Exception("Failed to find my workbook!"))
            WorkbookName = pWorkbookName
        End Get
    End Property

#End Region


#Region " Internal methods "

    ''' <summary>
    ''' Add a name to the workbook
    ''' </summary>
    ''' <param name="iName">Name of Region/Communication Area within the workbook</param>
    ''' <param name="iAddress">address of Region/Communication Area within the workbook</param>
    ''' <remarks>
    ''' http://msdn.microsoft.com/en-us/library/office/ff838222(v=office.15).aspx</remarks>
    Friend Sub AddExcelName(ByVal iName As String, _
            ByVal iAddress As String)
        ' iAddress is passed as the RefersTo argument of Names.Add, so it must be a valid
        ' reference formula for the workbook.
        Dim lName As Object

        Try
            ' Names.Add creates a workbook-level name; hiding it keeps it out of the Name Manager
            ' and name box.
            lName = Workbook.Names.Add(iName, iAddress)
            lName.Visible = False
        Catch ex As System.Runtime.InteropServices.COMException
            ' A failed Add is only traced, without details, so the caller gets no signal that the
            ' name was not created.
            Trace.WriteLine("BExExcelApplication.AddExcelName:  ")
        End Try
    End Sub

    ''' <summary>
    ''' Registers a workbook name for the second search pass in WorkbookName. The list is shared by
    ''' all instances.
    ''' </summary>
    Private Shared Sub AddHeuristicName(ByVal iName As String)
        psHeuristicNames.Add(iName)
    End Sub

    ''' <summary>
    ''' Creates only the theme styles the workbook lacks. For example, if the workbook already
    ''' contains "SAPBEXstdData" and "SAPBEXtitle", those two are removed from the fresh 31-entry
    ''' list and the other 29 are passed to UpdateStyleFromTheme.
    ''' </summary>
    Private Sub AddMissingStylesFromTheme()
        Dim lStyleList As IList = StyleList
        Dim lStyle As Object
        Dim lStyleEnum As BExTheme.BExStyle
        Dim lWorkbook As Object
        ' The workbook is read once and cached, because every access to Workbook repeats the name
        ' resolution and the Workbooks lookup.
        lWorkbook = Workbook
        For Each lStyle In lWorkbook.Styles
            ' Existing style names are mapped back to theme values so they can be matched against
            ' the list; names outside the table give the Style fallback value.
            lStyleEnum = Style(lStyle.Name)
            If lStyleList.Contains(lStyleEnum) Then
                lStyleList.Remove(lStyleEnum)
            End If
        Next
        ' The list is not modified inside this loop, so iterating it while creating styles is
        ' sound.
        For Each lStyleEnum In lStyleList
            ' The workbook's Colors are passed along with Styles, so the styles are built against
            ' this workbook's palette.
            Me.UpdateStyleFromTheme(lStyleEnum, lWorkbook.Styles, lWorkbook.Colors)
        Next
    End Sub

    ''' <summary>
    ''' Runs after a render. It recalculates, autofits, protects sheets and fixes column widths,
    ''' then restores the Interactive, ScreenUpdating and EnableEvents values saved in pInteractive,
    ''' pScreenUpdating and pEnableEvents.
    ''' </summary>
    Protected Overrides Sub AfterRender()
        Try
            ' A full recalculation comes first so that autofit and column widths are based on the
            ' final cell values.
            BExConnect.ExcelApplication.CalculateFull()

            AutofitRanges()

            ' Sheet protection is requested through an event and happens after autofit, which has
            ' to change the sheet.
            RaiseEvent ProtectSheet()

            EnsureColumnWidth()

            With BExConnect.ExcelApplication
                .Interactive = pInteractive
                .ScreenUpdating = pScreenUpdating
                ' A failure to re-enable events or run the second recalculation is only traced, so
                ' workbook protection and the toolbar update still run.
                Try
                    .EnableEvents = pEnableEvents
                    ' Recalculates again after events are re-enabled, so event-driven calculation
                    ' is included.
                    .CalculateFull()
                Catch ex As System.Runtime.InteropServices.COMException
                    Trace.WriteLine("BExExcelApplication.AfterRender: " & ex.Message)
                End Try

            End With

            ' Workbook protection is applied only when the ProtectWB property is set.
            If Properties.ProtectWB Then Me.Protect(False, False, True)

            BExMenu.AdjustToolbars(False)
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try
        ' Placed after the Try block, so the in-progress render marker is cleared both on success
        ' and after a caught and reported failure.
        SyncLock BExThreads.fsCurrentlyRendering
            BExThreads.fsCurrentlyRendering = ""
        End SyncLock
    End Sub

#End Region

End Class
