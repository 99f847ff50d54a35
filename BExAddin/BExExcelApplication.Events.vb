#Region "Imports"
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExApplicationProperties
Imports dramevel.bi.et.analyzer.api.userevents
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.constants
Imports dramevel.bi.et.Communication
Imports System.Runtime.InteropServices
#End Region

''' this is the class which binds all excel specific modules together
Partial Public Class BExExcelApplication
    Inherits api.BExApplication


#Region "Events"
    Friend Event SelectionChanged As SelectionChangedEventHandler
    Friend Event DoubleClick As DoubleClickEventHandler
    Friend Event F4ValueHelp As F4ValueHelpEventHandler
#End Region

    ' name of the type library reference that is removed from the workbook's VBA project

    ' more control of the property filling before workbook saving


#Region "Public Methods"
#Region "BExExcelApplication.Protect"
    '-------------------------------------------------------------
    ' BExExcelApplication::Protect
    '
    ''' <summary>
    ''' Protects all sheets of the workbook
    ''' </summary>
    ''' <param name="iCheckPasswordProtection">only protect if the workbook protection is set</param>
    ''' <param name="iOnlyDrawingObjects"></param>
    ''' <param name="iContents"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub Protect(Optional ByVal iCheckPasswordProtection As Boolean = False, _
                       Optional ByVal iOnlyDrawingObjects As Boolean = False, _
                       Optional ByVal iContents As Boolean = True)
        Dim doProtect As Boolean
        ' Without the check, every sheet is protected. With the check, sheets are protected only
        ' when ProtectWB is set.
        If Not iCheckPasswordProtection Then
            doProtect = True
        ElseIf Properties.ProtectWB Then
            doProtect = True
        Else
            doProtect = False
        End If

        Dim sheet As Object
        If doProtect Then
            Try
                ' Workbook.Sheets also contains chart sheets. Because sheet is late bound, the
                ' named arguments are resolved at run time for each sheet type.
                For Each sheet In Workbook.Sheets
                    ' Errors are caught per sheet, so one sheet that cannot be protected does not
                    ' stop the rest. The outer Catch covers failures while enumerating Sheets.
                    Try
                        ' No password is passed, so the protection can be removed without one.
                        sheet.Protect(DrawingObjects:=iOnlyDrawingObjects, Contents:=iContents)
                    Catch exp As COMException
                        Trace.WriteLine("BExExcelApplication.Protect: " & exp.Message)
                    Catch exp As Exception
                        BExXMessage.RaiseXMessage(exp)
                    End Try
                Next
            Catch exp As COMException
                Trace.WriteLine("BExExcelApplication.Protect: " & exp.Message)
            End Try
        End If
    End Sub

#Region "BExExcelApplication.QueryDefChanged"
    '-------------------------------------------------------------
    ' BExExcelApplication::QueryDefChanged
    '
    ''' <summary>
    ''' Closes the active workbook and opens the changed query
    ''' </summary>
    ''' <param name="iNewQueryName"></param>
    ''' <param name="iOldQueryName"></param>
    ''' <param name="iInfocube"></param>
    '-------------------------------------------------------------
#End Region
    Friend Shared Sub QueryDefChanged(ByVal iNewQueryName As String, ByVal iOldQueryName As String, _
                                      ByVal iInfocube As String)
        Dim parameter As New api.BExParameter
        ' An empty name means no active workbook, and nothing is closed.
        If BExConnect.ActiveWorkbookName <> "" Then
            ' The workbook is closed without saving, so unsaved changes in it are lost before the
            ' changed query opens.
            BExApplication(BExConnect.ActiveWorkbookName).Workbook.Close(SaveChanges:=False)
        End If
        parameter.Add("QUERY", iNewQueryName)
        parameter.Add("INFOCUBE", iInfocube)
        parameter.Add("RRI_VARIABLE_VALUE", "")
        ' The new query is opened through BExThreads and not on this call's stack. The workbook
        ' above is already closed when it runs.
        BExThreads.Execute(New BExThreads.ProcessParameterSubExecuter(AddressOf OpenQueryThreaded, parameter))
    End Sub

#Region "BExExcelApplication.QueryDeleted"
    '-------------------------------------------------------------
    ' BExExcelApplication::QueryDeleted
    '
    ''' <summary>
    ''' Closes the active workbook after its query has been deleted
    ''' </summary>
    ''' <param name="iNewQueryName"></param>
    ''' <param name="iOldQueryName"></param>
    ''' <param name="iInfocube"></param>
    '-------------------------------------------------------------
#End Region
    Friend Shared Sub QueryDeleted(ByVal iNewQueryName As String, ByVal iOldQueryName As String, _
                                   ByVal iInfocube As String)
        Dim parameter As New api.BExParameter
        If BExConnect.ActiveWorkbookName <> "" Then
            ' The workbook is closed without saving and nothing is reopened.
            BExApplication(BExConnect.ActiveWorkbookName).Workbook.Close(SaveChanges:=False)
        End If
    End Sub

#Region "BExExcelApplication.RaiseBeforeRightClick"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseBeforeRightClick
    '
    ''' <summary>
    ''' Raises SheetBeforeRightClick for this workbook
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    ''' <param name="iSheetName"></param>
    ''' <param name="iRangeAddress"></param>
    ''' <param name="eCancel"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseBeforeRightClick(ByVal iWorkbookName As String, ByVal iSheetName As String, _
                                        ByVal iRangeAddress As String, ByRef eCancel As Boolean)
        Try
            ' Every instance receives clicks from all open workbooks. The name check limits
            ' listeners to this workbook. eCancel is ByRef, so a value set by a handler reaches
            ' the caller.
            If iWorkbookName = Workbook.Name Then
                RaiseEvent SheetBeforeRightClick(iSheetName, iRangeAddress, eCancel)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseButtonClick"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseButtonClick
    '
    ''' <summary>
    ''' Raises ButtonClick for this workbook
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    ''' <param name="iButtonName"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseButtonClick(ByVal iWorkbookName As String, ByVal iButtonName As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent ButtonClick(iButtonName)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseClearClick"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseClearClick
    '
    ''' <summary>
    ''' Raises ClearClick for this workbook
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseClearClick(ByVal iWorkbookName As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent ClearClick()
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseCombobox"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseCombobox
    '
    ''' <summary>
    ''' Raises ComboBoxChange for this workbook
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    ''' <param name="iComboBoxName"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseComboBoxChange(ByVal iWorkbookName As String, ByVal iComboBoxName As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent ComboBoxChange(iComboBoxName)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the other Raise methods, this one neither checks the workbook name nor catches
    ''' exceptions from handlers. The cancel flag set by handlers is discarded.
    ''' </summary>
    Friend Sub RaiseF4ValueHelp(ByVal iSheetName As String, ByVal iRangeAddress As String)
        Dim canceled As Boolean
        RaiseEvent F4ValueHelp(iSheetName, iRangeAddress, canceled)
    End Sub


    ''' <summary>
    ''' we need the workbookname to get the right workbook for the application
    ''' in case of more than one open
    ''' </summary>
    ''' <param name="iWorkbookName">The workbook to which the radiobutton belongs.</param>
    ''' <param name="iRadioButtonName">The name of the radiobutton which has been clicked.</param>
    Public Sub RaiseRadioButtonClick(ByVal iWorkbookName As String, ByVal iRadioButtonName As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent RadioButtonClick(iRadioButtonName)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

    ''' <summary>
    ''' we need the workbookname to get the right workbook for the application
    ''' in case of more than one open 
    ''' </summary>
    ''' <param name="iWorkbookName">The workbook to which the checkbox belongs</param>
    ''' <param name="iCheckBoxName">The name of the checkbox which has been clicked.</param>
    ''' <param name="iValue">value of the checkbox</param>
    Public Sub RaiseCheckBoxClick(ByVal iWorkbookName As String, ByVal iCheckBoxName As String, _
                                  ByVal iValue As Boolean)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent CheckBoxClick(iCheckBoxName, iValue)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub


#Region "BExExcelApplication.RaiseDoubleClick"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseDoubleClick
    '
    ''' <summary>
    ''' Raises DoubleClick for this workbook and, if not cancelled, F4ValueHelp
    ''' </summary>
    ''' <param name="iSheetName"></param>
    ''' <param name="iRangeAddress"></param>
    ''' <remarks>
    ''' calls    :BExStatusBar.Hook
    ''' </remarks>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseDoubleClick(ByVal iWorkbookName As String, ByVal iSheetName As String, _
                                ByVal iRangeAddress As String, ByRef cCancel As Boolean)
        Try
            ' The hook is set before the workbook check, so it runs for a double-click in any
            ' workbook.
            BExStatusBar.Hook()
            If iWorkbookName = Workbook.Name Then
                RaiseEvent DoubleClick(iSheetName, iRangeAddress, cCancel)
            End If
            ' DoubleClick handlers share cCancel with the value help. A handler that sets it to
            ' True suppresses the F4ValueHelp event.
            If Not cCancel AndAlso iWorkbookName = Workbook.Name Then
                ' If the event was not cancelled, then forward it to the
                ' value help
                RaiseEvent F4ValueHelp(iSheetName, iRangeAddress, cCancel)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseSelectionChange"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseSelectionChange
    '
    ''' <summary>
    ''' Raises SelectionChanged for this workbook
    ''' </summary>
    ''' <param name="iSheetName"></param>
    ''' <param name="iRangeAddress"></param>
    ''' <remarks>
    ''' calls    :BExStatusBar.Hook
    ''' </remarks>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseSelectionChange(ByVal iWorkbookName As String, ByVal iSheetName As String, _
                                    ByVal iRangeAddress As String)
        Try
            ' The hook is set before the workbook check, so it runs for a selection change in any
            ' workbook.
            BExStatusBar.Hook()
            If iWorkbookName = Workbook.Name Then
                RaiseEvent SelectionChanged(iSheetName, iRangeAddress)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseSheet_Change"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseSheet_Change
    '
    ''' <summary>
    ''' Raises SheetChanged for this workbook
    ''' </summary>
    ''' <param name="iSheetName"></param>
    ''' <param name="iRangeAddress"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseSheetChange(ByVal iWorkbookName As String, ByVal iSheetName As String, _
                                ByVal iRangeAddress As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent SheetChanged(iSheetName, iRangeAddress)
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub


#Region "BExExcelApplication.RaiseSubmitClick"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseSubmitClick
    '
    ''' <summary>
    ''' Raises SubmitClick for this workbook
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    '-------------------------------------------------------------
#End Region
    Public Sub RaiseSubmitClick(ByVal iWorkbookName As String)
        Try
            If iWorkbookName = Workbook.Name Then
                RaiseEvent SubmitClick()
            End If
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try
    End Sub

#Region "BExExcelApplication.RaiseWorkbookBeforeSave"
    '-------------------------------------------------------------
    ' BExExcelApplication::RaiseWorkbookBeforeSave
    '
    ''' <summary>
    ''' Persists the application and stores the workbook name before saving
    ''' </summary>
    ''' <param name="iWorkbookName"></param>
    ''' <remarks>
    ''' calls    :BExExcelApplication.PersistApplication
    '''           BExExcelApplication.WorkbookName
    ''' </remarks>
    '-------------------------------------------------------------
#End Region
    Friend Sub RaiseWorkbookBeforeSave(ByVal iWorkbookName As String)
        ' Every instance receives the event for every workbook. Only the instance that owns the
        ' saved workbook may persist and write the property.
        If WorkbookName <> iWorkbookName Then
            Exit Sub
        End If
        ' DateTime ticks are 100 ns each. A save taking 0.5 s adds 5,000,000 to the counter.
        Dim startTicks As Long = System.DateTime.Now.Ticks

        Trace.WriteLine("BExExcelApplication.RaiseWorkbookBeforeSave:01")

        ' A failure while persisting is reported, but the save still goes on to record the name.
        Try
            PersistApplication()
        Catch exp As Exception
            BExXMessage.RaiseXMessage(exp)
        End Try

        ' keep the current workbook name in a custom document property
        Try
            ' Add fails with a COMException when the property already exists from an earlier save.
            ' In that case its value is overwritten instead. Exceptions of any other type from Add
            ' are not caught here.
            Workbook.CustomDocumentProperties.Add("BExAnalyzer_OldName", _
                                                  False, _
                                                  PropertyType.String, _
                                                  Me.WorkbookName)
        Catch exp As COMException
            Try
                Workbook.CustomDocumentProperties.Item("BExAnalyzer_OldName").Value = Me.WorkbookName
            Catch exp1 As Exception
                BExXMessage.RaiseXMessage(exp1)
            End Try
        End Try

        ' server save workbook name should stay as is, so we need to reset it

        pAdjustName = Not pServerSave

        ' monitor values for workbook save
        BExPerformanceCounter.IncreaseSaveWorkbook(System.DateTime.Now.Ticks - startTicks)
    End Sub

#Region "BExExcelApplication.RemoveVBACode"
    '-------------------------------------------------------------
    ' BExExcelApplication::RemoveVBACode
    '
    ''' <summary>
    ''' Removes the interface module and the type library reference from the workbook's
    ''' VBA project, as long as VBA access is given
    ''' </summary>
    '-------------------------------------------------------------
#End Region
    Public Sub RemoveVBACode()
        Dim xlVbComp As Object
        Dim xlBEXApi As Object

        Try
            ' A missing module throws IndexOutOfRangeException. Without access to the VBA project
            ' a COMException is thrown instead. Each case only writes a trace line.
            xlVbComp = Me.Workbook.VBProject.VBComponents("BExInterfaceModule")
            Me.Workbook.VBProject.VBComponents.Remove(xlVbComp)
        Catch exp As System.IndexOutOfRangeException
            Trace.WriteLine("BExExcelApplication.RemoveVBACode: Macros not found")
        Catch exp As System.Runtime.InteropServices.COMException
            Trace.WriteLine("BExExcelApplication.RemoveVBACode: ComException")
        End Try

        ' This is a separate Try block, so the reference is still removed when the module was
        ' missing or could not be removed.
        Try
            xlBEXApi = Me.Workbook.VBProject.References(cBexApiTlbName)
            Me.Workbook.VBProject.References.Remove(xlBEXApi)
        Catch exp As System.IndexOutOfRangeException
            Trace.WriteLine("BExExcelApplication.RemoveVBACode: Reference not found")
        Catch exp As System.Runtime.InteropServices.COMException
            Trace.WriteLine("BExExcelApplication.RemoveVBACode: ComException2")
        End Try
    End Sub

#End Region

    Friend Sub SaveNewWorkbook()
        ' Only this case is intercepted: the standard transport dialog is active but the
        ' connection has no desktop client attached. After a successful reconnect the method calls
        ' itself, so the condition is checked again, and the question comes back if the new
        ' connection is still not attached. If the user answers No, or the logon does not connect,
        ' nothing is saved.
        If CommunicationFactory.SAPConnection.CTODlgActive And Not CommunicationFactory.SAPConnection.IsGUIAttached Then
            If MsgBox(BExAddInTexts.TheStandardTransportSystemIsActive & vbCr & _
            BExAddInTexts.AndYouAreNotConnectedWithAttachedSapgui & vbCr & _
                                 BExAddInTexts.DoYouWantToReconnectWithSapGuiAttached, MsgBoxStyle.YesNo, BExAddInTexts.BusinessExplorer) = MsgBoxResult.Yes Then
                ' Logging off before the settings flag is set means the following logon opens a
                ' new connection with the desktop client attached. The current connection is not
                ' reused.
                CommunicationFactory.LogOff()
                BExUserSettings.LogOnWithGUIAttached = True
                BExConnect.Logon()
                If (CommunicationFactory.Connected) Then
                    SaveNewWorkbook()
                End If
            End If
        Else
            ' Saving always takes place in analysis mode, so a workbook in design mode is switched
            ' before the save dialog opens.
            If Properties.ApplicationMode = BExApplicationMode.eDesignMode Then
                ' the community manager should be the only one, who can save a workbook in design mode.
                SwitchModeToAnalysisMode()
            End If

            BExConnect.ExcelApplication.Cursor = BExConnect.MousePointer.Wait

            ' DoWorkbookSaving is handed over as a callback. The save dialog decides whether, and
            ' when, it runs.
            Dim messages As BExMsg.BExMessages = BExHelpWindows.SaveWorkbook(Workbook.Title, _
                                                  AddressOf Me.DoWorkbookSaving)

            If Not messages Is Nothing AndAlso messages.Count > 0 Then
            End If
            BExConnect.ExcelApplication.Cursor = BExConnect.MousePointer.Default
        End If
    End Sub

End Class
