' Replaces the window procedure of one child window of the Excel main window, found by class name,
' so that a left double-click on it shows the active workbook's messages in a popup, or an
' information box when there are none. Initialize finds the handle, wraps NewWindowProc in a
' delegate held in a shared field, installs it and stores the procedure it replaced. UnHook puts
' that stored procedure back and Hook installs the delegate again. NewWindowProc hands every
' message on to the stored procedure, so Initialize must run before Hook, UnHook or Dispose.
Imports System.Text

Friend NotInheritable Class BExStatusBar

    Private Sub New()

    End Sub

    Private Const cGW_CHILD As Integer = 5
    Private Const cGW_HWNDFIRST As Integer = 0
    Private Const cGW_HWNDNEXT As Integer = 2

    Private Const cWM_LBUTTONDBLCLK = &H203 '515

    Private Shared psOldWindowProc As Integer
    Private Shared psStatsBarHandle As Integer

    Private Const cGWL_WNDPROC = (-4)

    Private Const WM_USER = &H400&

    Private Shared psDelegate As BExWinAPI.SubClassProcDelegate

    ''' <summary>
    ''' Walks the sibling list that starts at the parent's first child. Each window's class name is
    ''' read with a maximum count of 7 and cut at the first null character, then compared with
    ''' iName. Returns the first matching handle, or IntPtr.Zero once GW_HWNDNEXT yields no further
    ''' window.
    ''' </summary>
    Private Shared Function GetWindowsHandleOfChildFromClass(ByVal iParentWindowHandle As IntPtr, _
                                                             ByVal iName As String) As IntPtr

        Dim lCount As Long = 7
        Dim lClassName As New String(vbNullChar, 255)
        Dim lBuilder As New StringBuilder
        Dim lHandle As IntPtr = BExWinAPI.GetWindow32(iParentWindowHandle, cGW_CHILD)
        Dim lNext As Long
        lHandle = BExWinAPI.GetWindow32(lHandle, cGW_HWNDFIRST)    ' Holt Anfang von Kindliste
        BExWinAPI.GetClassName32(lHandle, lClassName, lCount)
        For Each lChar As Char In lClassName
            If lChar <> vbNullChar Then
                lBuilder.Append(lChar)
            Else
                Exit For
            End If
        Next
        If lBuilder.ToString = iName Then
            Return lHandle
        End If
        While Not lHandle.Equals(System.IntPtr.Zero)
            lHandle = BExWinAPI.GetWindow32(lHandle, cGW_HWNDNEXT)
            lNext = BExWinAPI.GetClassName32(lHandle, lClassName, lCount)
            lBuilder = New StringBuilder
            For Each lChar As Char In lClassName
                If lChar <> vbNullChar Then
                    lBuilder.Append(lChar)
                Else
                    Exit For
                End If
            Next
            If lBuilder.ToString = iName Then
                Return lHandle
            End If
        End While
        Return IntPtr.Zero

    End Function

    Friend Shared Sub Hook()
        Try
            BExWinAPI.SetWindowLong(psStatsBarHandle, cGWL_WNDPROC, psDelegate)
        Catch ex As TypeLoadException
            Trace.WriteLine("BExStatusBar.Hook: " + ex.Message)
        End Try
    End Sub

    Friend Shared Sub UnHook()
        Try
            BExWinAPI.SetWindowLongFromPointer(psStatsBarHandle, cGWL_WNDPROC, psOldWindowProc)
        Catch ex As TypeLoadException
            Trace.WriteLine("BExStatusBar.UnHook: " + ex.Message)
        End Try
    End Sub

    Friend Shared Sub Initialize()
        ' Without the window library (user32) the status bar keeps Excel's own behaviour; the failure is traced.
        Try
        If BExConnect.ExcelVersion < 8 Then
            ' The class name searched for depends on BExConnect.ExcelVersion. The handle is
            ' narrowed to Integer because the shared fields and SetWindowLong take Integer.
            psStatsBarHandle = GetWindowsHandleOfChildFromClass(BExConnect.ExcelWindow.Handle, "EXCEL8").ToInt32
        Else
            psStatsBarHandle = GetWindowsHandleOfChildFromClass(BExConnect.ExcelWindow.Handle, "EXCEL4").ToInt32
        End If

        ' The delegate is kept in a shared field so it stays referenced for as long as the native
        ' window may call it.
        psDelegate = New BExWinAPI.SubClassProcDelegate(AddressOf NewWindowProc)

        psOldWindowProc = BExWinAPI.SetWindowLong(psStatsBarHandle, cGWL_WNDPROC, psDelegate)
        Catch ex As TypeLoadException
            Trace.WriteLine("BExStatusBar.Initialize: " + ex.Message)
        End Try
    End Sub

    Friend Shared Sub Dispose()
        ' The old procedure is restored before the delegate is released, so the window never calls
        ' a delegate that has been dropped.
        UnHook()
        psDelegate = Nothing
    End Sub

    Friend Shared Function NewWindowProc(ByVal iWindowHandle As Integer, ByVal iMessage As Integer, ByVal iwParam As Integer, ByVal ilParam As Integer) As Integer
        Try
            If iMessage = cWM_LBUTTONDBLCLK Then
                ' Does nothing on a double-click when no workbook is active.
                If BExConnect.ActiveWorkbookName <> "" Then

                    If BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName).Messages.Count = 0 Then
                        MsgBox(BExAddInTexts.CurrentlyThereAreNoMessages, MsgBoxStyle.Information, BExAddInTexts.BusinessExplorer)
                    Else
                        Dim lForm As Form
                        Dim lInvoker As BExInvoker

                        lForm = New BExMessagePopup(BExExcelApplication.BExApplication(BExConnect.ActiveWorkbookName).Messages)
                        lInvoker = New BExInvoker
                        lInvoker.SetForm(lForm)
                        BExConnect.SetStatusBar("Well Done!")
                        BExConnect.ShowForm(lInvoker)
                        BExConnect.SetStatusBar(BExAddInTexts.Ready)
                    End If
                End If
            End If

            ' Every message, including the handled double-click, is forwarded so Excel keeps its
            ' own behaviour. If an exception is raised, the function falls through and returns 0.
            Dim loldWindowProc As Integer = BExWinAPI.CallWindowProc(psOldWindowProc, iWindowHandle, iMessage, iwParam, ilParam)

            Return loldWindowProc
        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Function

End Class
