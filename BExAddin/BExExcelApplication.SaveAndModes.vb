' Handles saving the workbook to the BI server, setting a user's default workbook, updating
' defined names, showing messages, and switching between analysis and design mode. SaveWorkbook
' either hands a never-stored workbook to SaveNewWorkbook or saves the file locally with its
' windows hidden, reads the file back as bytes and sends it to the server through
' RSR_NET_INTERFACE. Before saving, a workbook in design mode is switched to analysis mode, which
' restores the window procedures recorded in pWindowList. The pServerSave flag is true only while
' the local Save runs.
Option Strict Off
Option Explicit On 

Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Drawing
Imports System.Threading
Imports System.Collections
Imports dramevel.bi.et.Communication.RSR_XLS_RFC
Imports SAP.Connector

Partial Public Class BExExcelApplication
    Inherits BExApplication

#Region "Member Variables"

#End Region

#Region "Save Workbook RFC Call"
    Friend Sub SaveWorkbook()


        ' Check the 3x variables
        Dim it_message As BICS_PROV_T_MESSAGE
        Dim iWorkbookContent As Byte()

        'set userinfo for c#add-in
        Me.UserInfo = ""

        ' The "Upgraded 3.x Workbook" marker in the Comments property asks for confirmation only
        ' when Excel is visible; a hidden Excel saves without asking.
        If CStr(Me.Workbook.BuiltInDocumentProperties("Comments").value) = "Upgraded 3.x Workbook" Then
            If CBool(Me.Workbook.application.Visible) Then
                If MsgBox(BExAddInTexts.OverwriteTheOld3xWorkbookWithThisUpgradedOne, MsgBoxStyle.YesNo, BExAddInTexts.SaveUpgraded3xWorkbook) = MsgBoxResult.No Then
                    Exit Sub
                End If
            End If
            ' Clearing the marker here means the saved file no longer carries it, and a recursive
            ' call from the reconnect branch does not ask again.
            Me.Workbook.BuiltInDocumentProperties("Comments") = ""
        End If

        If Not pLoadedFromServer Then
            ' Workbook was never stored in BI server
            SaveNewWorkbook()
        Else

            ' When the transport dialog is active but no SAP GUI is attached, the user may
            ' reconnect with the GUI attached; answering No aborts the save.
            If CommunicationFactory.SAPConnection.CTODlgActive _
                And Not (CommunicationFactory.SAPConnection.IsGUIAttached) Then

                If MsgBox(BExAddInTexts.TheStandardTransportSystemIsActive _
                            & vbCr _
                            & BExAddInTexts.AndYouAreNotConnectedWithAttachedSapgui _
                            & vbCr _
                            & BExAddInTexts.DoYouWantToReconnectWithSapGuiAttached _
                            , MsgBoxStyle.MsgBoxHelp + MsgBoxStyle.YesNo _
                            , BExAddInTexts.BusinessExplorer) _
                        = MsgBoxResult.Yes Then

                    ' Logoff will delete current Systems
                    CommunicationFactory.LogOff()
                    ' The flag is set before Logon so that the new connection is opened with the
                    ' GUI attached.
                    BExUserSettings.LogOnWithGUIAttached = True
                    BExConnect.Logon()
                    ' If logon fails, nothing is saved and no message is shown here; on success
                    ' the whole method runs again from the top.
                    If CommunicationFactory.Connected Then
                        ' connection successful: try to save workbook.
                        Me.SaveWorkbook()
                    End If
                Else
                    Exit Sub
                End If

            Else
                ' Workbok was loaded from a specific server
                ' If the workbok was loaded in the design mode then switch
                ' to analysis mode (but do not connect).
                If Me.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.DesignMode Then
                    ' Switching to analysis mode unhooks the design-mode window procedures before
                    ' Excel saves.
                    Me.SwitchModeToAnalysisMode()
                End If

                ' The original ScreenUpdating value is restored both in the Finally block and
                ' again after it.
                Dim screenUpdateFlag As Boolean = BExConnect.ExcelApplication.ScreenUpdating
                BExConnect.ExcelApplication.ScreenUpdating = False

                Dim iWorkbook As Object = Me.Workbook

                ' pServerSave is reset in Finally, so it is false again even if Save throws; that
                ' exception then propagates to the caller.
                pServerSave = True
                Try
                ' save in a modal window and close it immediately
                ' avoids freeze after saving
                For iWindow As Integer = 1 To iWorkbook.windows.count
                    System.Diagnostics.Trace.WriteLine("BExExcelApplication - SaveWorkbook ---- Windows visible is set to false")
                    iWorkbook.windows(iWindow).Visible = False
                Next
                iWorkbook.Save()
                Finally
                For iWindow As Integer = 1 To iWorkbook.windows.count
                    System.Diagnostics.Trace.WriteLine("BExExcelApplication - SaveWorkbook ---- Windows visible is set to true after save")
                    iWorkbook.windows(iWindow).Visible = True
                Next
                pServerSave = False
                BExConnect.ExcelApplication.ScreenUpdating = screenUpdateFlag
                End Try

                ' The cached workbook reference and name are refreshed after the save, and
                ' pAdjustName is cleared.
                pWorkbook = iWorkbook
                pWorkbookName = iWorkbook.Name
                pAdjustName = False

                BExConnect.ExcelApplication.ScreenUpdating = screenUpdateFlag

                ' Get path from newly saved Workbook
                Dim myWorkbookPath As String
                ' The path of the just-saved file is used to read back exactly the bytes Excel
                ' wrote.
                myWorkbookPath = Me.Workbook.Path & "\" & Me.Workbook.Name

                ' Read the file as an Byte-Array
                iWorkbookContent = GetBytesFromFile(myWorkbookPath)

                ' Insert all dataproviders into a BExParameter Object 
                Dim myIX As Integer
                Dim parx As New BExParameter()
                myIX = 0
                ' Only providers with a non-empty GenUniId are added, with dense indices: of three
                ' providers where the second has none, the first gets index 0 and the third gets
                ' index 1.
                For Each dp As BExDataProvider In Me.DataProviders
                    If dp.GenUniId <> "" Then
                        parx.Add("GENUNIID", myIX, dp.GenUniId)
                        myIX = myIX + 1
                    End If
                Next

                ' Call RFC SAVE_EXISTING_WORKBOOK with given WorkbookID
                If BExMenu.DesignMode Then
                    ' ApplicationMode follows BExMenu.DesignMode, so a workbook switched to
                    ' analysis mode above is marked as design mode again if the menu is still in
                    ' design mode.
                    Me.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.DesignMode
                Else
                    Me.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.AnalysisMode
                End If

                parx.Add("APPLICATION", BExConstants.cCMDSaveExistingWorkbook)
                parx.Add(BExConstants.cCMDWorkbookID, pWorkbookID)
                parx.Add(BExConstants.cParameterSystemId, CommunicationFactory.SAPConnection.BWSystem)

                ' The parameter string, the user info and the file bytes go to the server in a
                ' single call.
                CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(parx.ToString(), UserInfo, iWorkbookContent, it_message)

            End If
        End If

    End Sub
#End Region


#Region "SetDefaultWorkbook"
    ''' <summary>
    ''' Sends SET_DEFAULT_WORKBOOK for the current BW user only when connected; otherwise it does
    ''' nothing. GLOBAL is added only when iGlobal is true, and no workbook content is sent.
    ''' </summary>
    Friend Shared Sub SetDefaultWorkbook(ByVal iDefaultWorkbook As String, ByVal iGlobal As Boolean)
        Dim iPar As New BExParameter
        Dim iUserInfo As String
        Dim iWorkbookContent As Byte() = Nothing

        iUserInfo = ""
        Dim it_message As BICS_PROV_T_MESSAGE
        If CommunicationFactory.Connected Then
            iPar.Add("CMD", "SET_DEFAULT_WORKBOOK")
            iPar.Add("DEFAULT_WORKBOOK", iDefaultWorkbook)
            iPar.Add("USER", CommunicationFactory.SAPConnection.BWUser)
            If iGlobal Then
                iPar.Add("GLOBAL", "X")
            End If
            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(iPar.ToString(), iUserInfo, iWorkbookContent, it_message)
        End If
    End Sub
#End Region

#Region "SetNameAddress"

    ''' <summary>
    ''' Changes the value of the first defined name matching iName, writing only when the value
    ''' differs. The application's ReferenceStyle is written back on every exit path, including
    ''' after a COMException. If no name matches, nothing changes.
    ''' </summary>
    Friend Sub SetNameAddress(ByVal iName As String, ByVal iAddress As String)
        Dim iOldReferenceStyle As Integer
        Try
            Dim iNameEntry As Object

            iOldReferenceStyle = BExConnect.ExcelApplication.ReferenceStyle 'cellname
            ' A negative reference style is replaced with 1 so that the value written back is
            ' positive.
            If iOldReferenceStyle < 0 Then
                iOldReferenceStyle = 1
            End If
            For Each iNameEntry In Workbook.Names
                If iNameEntry.Name = iName Then
                    If iNameEntry.Value <> iAddress Then
                        iNameEntry.Value = iAddress
                    End If
                    BExConnect.ExcelApplication.ReferenceStyle = iOldReferenceStyle
                    Exit Sub
                End If
            Next
        Catch ex As COMException
            System.Diagnostics.Trace.WriteLine("BExExcelApplication.SetNameAddress: ComException thrown " & ex.Message)
        End Try
        BExConnect.ExcelApplication.ReferenceStyle = iOldReferenceStyle
    End Sub
#End Region

#Region "Message Parser"

    ''' <summary>
    ''' Wraps the popup listing Messages in a BExInvoker so that BExConnect.ShowForm displays it.
    ''' </summary>
    Public Sub ShowMessages()
        Dim myBExInvoker As New BExInvoker
        Dim myMessagePopup As Form
        myMessagePopup = New BExMessagePopup(Messages)
        myBExInvoker.SetForm(myMessagePopup)
        BExConnect.ShowForm(myBExInvoker)
    End Sub
#End Region

#Region "Switch between Modes"
    ''' <summary>
    ''' Unhooks first, then resets PasswordValidated so that the next switch to design mode asks for
    ''' the password again. Synchronize ends up true only when a connection exists.
    ''' </summary>
    Friend Sub SwitchModeToAnalysisMode()
        Call UnhookDesignMode()
        Me.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.AnalysisMode
        Me.PasswordValidated = False

        RaiseEvent SwitchToAnalysisMode()

        If CommunicationFactory.Connected Then
            Synchronize = True
        Else
            Synchronize = False
        End If
    End Sub

    ''' <summary>
    ''' For a protected workbook the password dialog is shown only if the password has not yet been
    ''' validated; the second check rejects a cancelled or wrong entry. If Logon does not connect,
    ''' the function ends without a Return and yields False, leaving the mode unchanged.
    ''' </summary>
    Friend Function SwitchModeToDesignMode() As Boolean
        If (Me.Properties.ProtectWB AndAlso Not Me.PasswordValidated) Then
            Dim password As New BExPassword(Me)
            password.ShowDialog()
        End If

        If (Me.Properties.ProtectWB AndAlso Not Me.PasswordValidated) Then
            Return False
        End If
        ' Unprotect runs after the password check.
        Call Unprotect(True)
        BExConnect.Logon()

        If CommunicationFactory.Connected Then
            Me.Properties.ApplicationMode = BExApplicationProperties.BExApplicationMode.DesignMode
            ' The menu is refreshed only when the workbook has no server state.
            If Not Me.ServerStateExists Then
                BExMenu.Refresh()
            End If
            ' Set workbook in design mode, synchronization events need to be hooked.

            RaiseEvent SwitchToDesignMode()
            'Design Mode
            HookWMQForDesignMode()
            Return True
        End If
    End Function
#End Region

    ''' <summary>
    ''' Wraps the RFC exception and its server message table into a BExConnectionLostException.
    ''' </summary>
    Friend Shared Sub ThrowConnectionLostException(ByVal iException As RfcException, _
                                                    ByVal itMessage As BICS_PROV_T_MESSAGE)
        Throw New BExConnectionLostException(iException, itMessage)
    End Sub

#Region "design-communication"

    ''' <summary>
    ''' Restores the original window procedure for every hooked handle, skipping key 0, which can
    ''' appear when a container is deleted at runtime. The table is then replaced with an empty one,
    ''' so a repeated call does nothing.
    ''' </summary>
    Private Sub UnhookDesignMode()
        Dim iWindowListEntry As WindowProcedureTuple
        If Not pWindowList Is Nothing Then
            For Each iRuntimeIdx As Integer In pWindowList.Keys
                'If BExContainer is deleted at runtime, it is possible that runtimeIdx==0
                If iRuntimeIdx <> 0 Then
                    iWindowListEntry = pWindowList(iRuntimeIdx)
                    BExWinAPI.SetWindowLongFromPointer(iWindowListEntry.Handle, BExWinAPI.cGWL_WNDPROC, iWindowListEntry.OriginalProcedure)
                    System.Diagnostics.Trace.WriteLine("BExExcelAppliction.UnHookDesignMode: Unhooking Handle " & iWindowListEntry.Handle.ToString("X") & "Application: " & WorkbookName & " in Thread: " & Thread.CurrentThread.Name)
                End If
            Next
        End If
        pWindowList = New Hashtable()
        System.Diagnostics.Trace.Flush()
    End Sub

    ''' <summary>
    ''' Each sheet is unprotected without a password in its own Try, so a failure on one sheet is
    ''' logged and the remaining sheets are still processed. The outer catch covers failures while
    ''' enumerating Sheets.
    ''' </summary>
    Public Sub Unprotect(Optional ByVal iOnlyDrawingObjects As Boolean = False)
        Try

            For Each sheet As Object In Workbook.Sheets
                Try
                    sheet.unProtect()
                Catch ex As COMException
                    System.Diagnostics.Trace.WriteLine("BExExcelApplication.Unprotect: " & ex.Message)
                End Try
            Next

        Catch ex As COMException
            System.Diagnostics.Trace.WriteLine("BExExcelApplication.Unprotect: " & ex.Message)
        End Try
    End Sub
#End Region
End Class
