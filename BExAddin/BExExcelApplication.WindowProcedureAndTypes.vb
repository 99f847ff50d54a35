' Intercepts window messages for a subclassed Excel window so that double clicks and right clicks
' act on add-in items, and declares the nested delegates, enums and structures the application
' class uses. The procedure works in two modes, depending on whether pSelectedItem holds an item.
' A right click finds the object under the cursor with RangeFromPoint and opens the design-mode
' menu for it. When that object is a shape rather than a cell range, it is matched by name against
' Items instead. Any message not handled is passed to the original procedure, which is looked up
' by window handle in pWindowList through a WindowProcedureTuple.
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.analyzer.api

Partial Public Class BExExcelApplication
    Inherits BExApplication

    ''' <summary>
    ''' Returns 0 for the messages it handles itself, so the original procedure never sees them.
    ''' Other messages return whatever CallWindowProc returns. In the branch without a selected
    ''' item, a handled right click reaches End Function and so returns the default value 0.
    ''' </summary>
    Private Function WindowProcedureDesignMode(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer
        ' With an item selected, a double click opens that item's properties and a matched shape
        ' has its rotation reset. Without a selected item, double clicks fall to Case Else and are
        ' forwarded.
        If pSelectedItem IsNot Nothing Then
            Select Case iMessage
                Case BExWinAPI.cWM_LBUTTONDBLCLK
                    ' Rotation is set back to 0 before the properties dialog opens.
                    pSelectedItem.DesignShape.Control.rotation = 0
                    pSelectedItem.PropertiesDialog()
                Case BExWinAPI.cWM_RBUTTONDOWN
                    'Get item
                    With Cursor.Position
                        Dim lRange As Object = Nothing
                        ' Cursor.Position gives screen coordinates, which RangeFromPoint takes
                        ' directly. If it yields Nothing, the click is swallowed and nothing else
                        ' happens.
                        lRange = Me.Workbook.windows(1).RangeFromPoint(.X, .Y)
                        If Not (lRange Is Nothing) Then
                            Try
                                ' Reading address through late binding is the type test. A shape
                                ' has no such member, so MissingMemberException sends control to
                                ' the shape-matching handler below.
                                Dim lAddress As String = CType(lRange.address, String)
                                lRange.select()
                                DesignModeRightClick(lRange)
                            Catch ex As COMException
                                Trace.WriteLine("BExApplication.WindowProcedureDesignMode-01: " & ex.Message)
                            Catch ex As System.MissingMemberException
                                'In Win 7, in design mode, one is able to select the button for rotation
                                'lRange has no member "address" because it is not a range but a
                                'microsoft.office.interop.excel.drawings.shape
                                Try
                                    Dim lFound As Boolean
                                    ' Only the first item whose DesignShape.Name equals the
                                    ' clicked shape's name is used. The context menu is then
                                    ' opened for that item's Range, not for the shape.
                                    For Each lItem As BExExcelItem In Items
                                        If lItem.DesignShape.Name = lRange.Name Then
                                            DesignModeRightClick(lItem.Range)
                                            Me.pSelectedItem = lItem
                                            lItem.ShapeWasRightClicked()
                                            pSelectedItem.DesignShape.Control.rotation = 0
                                            lFound = True
                                            Exit For
                                        End If
                                    Next
                                    ' When no item matches, the selection is cleared, so later
                                    ' messages take the branch without a selected item.
                                    If lFound = False Then
                                        Me.pSelectedItem = Nothing
                                    End If
                                Catch ex2 As COMException
                                    Trace.WriteLine("BExApplication.WindowProcedureDesignMode-02: " & ex2.Message)
                                End Try
                            End Try
                        End If
                    End With
                Case Else
                    Dim lHook As BExExcelApplication.WindowProcedureTuple
                    ' The tuple stored under this window handle supplies the original procedure to
                    ' chain to.
                    lHook = CType(pWindowList.Item(iWindowHandle), WindowProcedureTuple)
                    Return BExWinAPI.CallWindowProc(lHook.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
            End Select
            ' Double clicks and right-button-down messages stop here and are not passed on to
            ' Excel.
            Return 0
        Else
            Select Case iMessage
                Case BExWinAPI.cWM_RBUTTONDOWN
                    'Get item
                    With Cursor.Position
                        Dim lRange As Object = Nothing
                        lRange = Me.Workbook.windows(1).RangeFromPoint(.X, .Y)
                        If Not (lRange Is Nothing) Then
                            Try
                                Dim lAddress As String = CType(lRange.address, String)
                                lRange.select()
                                DesignModeRightClick(lRange)
                            Catch ex As COMException
                                Trace.WriteLine("BExApplication.WindowProcedureDesignMode-01: " & ex.Message)
                            Catch ex As System.MissingMemberException
                                'In Win 7, in design mode, one is able to select the button for rotation
                                'lRange has no member "address" because it is not a range but a
                                'microsoft.office.interop.excel.drawings.shape
                                Try
                                    Dim lFound As Boolean
                                    For Each lItem As BExExcelItem In Items
                                        ' This matches the shape the same way as the branch above,
                                        ' but leaves the item's rotation unchanged.
                                        If lItem.DesignShape.Name = lRange.Name Then
                                            DesignModeRightClick(lItem.Range)
                                            Me.pSelectedItem = lItem
                                            lItem.ShapeWasRightClicked()
                                            lFound = True
                                            Exit For
                                        End If
                                    Next
                                    If lFound = False Then
                                        Me.pSelectedItem = Nothing
                                    End If
                                Catch ex2 As COMException
                                    Trace.WriteLine("BExApplication.WindowProcedureDesignMode-02: " & ex2.Message)
                                End Try
                            End Try
                        End If
                    End With
                Case Else
                    Dim lHook As BExExcelApplication.WindowProcedureTuple
                    lHook = CType(pWindowList.Item(iWindowHandle), WindowProcedureTuple)
                    Return BExWinAPI.CallWindowProc(lHook.OriginalProcedure, iWindowHandle, iMessage, iwParam, ilParam)
            End Select
        End If
    End Function

    ''' <summary>
    ''' Thrown without a message. Callers can only tell this condition apart by its type.
    ''' </summary>
    Friend Class WorkbookNotFound
        Inherits System.Exception

        Friend Sub New()
        End Sub
    End Class

    Public Delegate Sub AutoFitEventHandler()

    ''' <summary>
    ''' True is 0 and False is 1, so these values do not line up with the numbers of a Boolean.
    ''' NoAccessToProject covers the case where the macros cannot be examined.
    ''' </summary>
    Public Enum BExHasMacrosAttached As Integer
        [True] = 0
        [False] = 1
        NoAccessToProject = 2
    End Enum

    Public Delegate Sub ButtonClickEventHandler(ByVal iButtonName As String)
    Public Delegate Sub CheckBoxClickEventHandler(ByVal lCheckBoxName As String, ByVal iValue As Boolean)
    Public Delegate Sub ClearClickEventHandler()
    Public Delegate Sub ComboBoxChangeEventHandler(ByVal iComboBoxName As String)
    ''' <summary>
    ''' The ByRef cCancel lets a handler tell the raiser to cancel the default double-click action.
    ''' </summary>
    Friend Delegate Sub DoubleClickEventHandler(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean)
    ''' <summary>
    ''' A handler sets cHandled to report that it has dealt with the F4 key.
    ''' </summary>
    Friend Delegate Sub F4ValueHelpEventHandler(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cHandled As Boolean)
    ''' <summary>
    ''' The handler returns the matching item through eItem, which stays Nothing if no item covers
    ''' iRange.
    ''' </summary>
    Friend Delegate Sub IsInRangeEventHandler(ByVal iRange As Object, ByRef eItem As BExExcelItem)
    Friend Delegate Sub PostProcesSaveEventHandler()

    Private Enum PropertyType As Integer
        [String] = 4
    End Enum

    Public Delegate Sub ProtectSheetEventHandler()
    Public Delegate Sub RadioButtonClickEventHandler(ByVal lRadioButtonName As String)

    ''' <summary>
    ''' Holds a column width for a range, identified by worksheet name and address.
    ''' </summary>
    Friend Structure RangeColumnWidth
        Friend lWorksheetName As String
        Friend RangeAddress As String
        Friend ColumnWidth As Integer
    End Structure

    Friend Delegate Sub SelectionChangedEventHandler(ByVal iSheetName As String, ByVal iRangeAddress As String)

    Friend Structure SheetAddress
        Friend lWorksheetName As String
        Friend RangeAddress As String
    End Structure

    ''' <summary>
    ''' As with double click, cCancel lets a handler suppress the default right-click behaviour.
    ''' </summary>
    Public Delegate Sub SheetBeforeRightClickEventHandler(ByVal iSheetName As String, ByVal iRangeAddress As String, ByRef cCancel As Boolean)
    Public Delegate Sub SheetChangedEventHandler(ByVal iSheetName As String, ByVal iRangeAddress As String)
    Public Delegate Sub SubmitClickEventHandler()
    Friend Delegate Sub SwitchToAnalysisModeEventHandler()
    Friend Delegate Sub SwitchToDesignModeEventHandler()

    Private Enum Visibility As Integer
        VeryHidden = 2
    End Enum

    ''' <summary>
    ''' OriginalProcedure keeps the previous window procedure as an Integer so that unhandled
    ''' messages can be chained to it. CurrentProcedure holds the managed delegate given to native
    ''' code, and keeping this reference keeps that callback reachable while the window is
    ''' subclassed.
    ''' </summary>
    Private Structure WindowProcedureTuple
        Public Handle As Integer
        Public OriginalProcedure As Integer
        Public CurrentProcedure As BExWinAPI.SubClassProcDelegate
    End Structure

End Class
