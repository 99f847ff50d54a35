' Exercises the shared GUI library: message collections and the message box, the status bar, the
' prompt box, the list of recently opened documents and its menu, the splash and about screens,
' and server dialogs. Each modal form is shown inside a DialogCloser whose callback receives the
' open form, reads its controls through Find and stores what it saw in a local, which is asserted
' after the call returns. Tests that need a server log on with TestDestination and log off in
' Finally, so a failing assertion still ends the session.
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.BExMsg
Imports dramevel.bi.et.common.BExSB
Imports dramevel.bi.et.common.BExOH
Imports dramevel.bi.et.common.BExControls

Public Class MessageTests

    <Fact>
    Public Sub MessageBoxListsEveryMessage()
        Dim lMessages As New BExMessages
        lMessages.Append(New BExMessage(BExMessageType.Error, "first problem"))
        lMessages.Append(New BExMessage(BExMessageType.Warning, "second problem"))
        Dim lRows As New Collections.Generic.List(Of String)
        ' This runs while the modal box is still open. One row is expected per message, in append
        ' order, with the message text in the fourth column.
        Using lCloser As New DialogCloser(Sub(f)
                                               For Each lItem As ListViewItem In CType(Find(f, "ListView1"), ListView).Items
                                                   lRows.Add(lItem.SubItems(3).Text)
                                               Next
                                           End Sub)
            ' Returns only after the box is closed, so lRows is complete by the time of the
            ' assertion below.
            BExMessageGlobal.BExMsgBox(lMessages, "Summary", "Title")
        End Using

        Assert.Equal(New String() {"first problem", "second problem"}, lRows.ToArray)
    End Sub

    <Fact>
    Public Sub MostSevereMessageTypeWinsAndAFailedCallGetsAnError()
        Dim lMessages As New BExMessages
        lMessages.Append(New BExMessage(BExMessageType.Warning, "w"))
        lMessages.Append(New BExMessage(BExMessageType.Error, "e"))
        lMessages.Append(New BExMessage(BExMessageType.Information, "i"))
        ' Assert.Same compares references, so MaxMessageType must return the Error instance
        ' itself. Error wins even though it was appended second, between Warning and Information.
        Assert.Same(BExMessageType.Error, lMessages.MaxMessageType)

        ' Built from an empty list with False, the collection is expected to add one message of
        ' its own whose type is a critical error, so a failed call with no messages still reports
        ' an error.
        Dim lFailed As New BExMessages(New ArrayList, False)
        Assert.Equal(1, lFailed.Count)
        Assert.True(lFailed.MaxMessageType.IsCriticalError)
    End Sub

    <Fact>
    Public Sub FailedServerCallWithAnEmptyMessageTableGetsAnError()
        ' The same rule holds when the failed call's message table is empty.
        Dim lFailed As New BExMessages(New RSBOLAP_BICS.BICS_PROV_MESSAGETable, False)
        Assert.Equal(1, lFailed.Count)
        Assert.True(lFailed.MaxMessageType.IsCriticalError)
    End Sub

    <Fact>
    Public Sub RfcMessageListShowsTheMessages()
        Using lForm As New BExfrmRFCMessages
            lForm.MsgInfo = "Server said"
            lForm.MsgArray = New String() {"one", "two"}
            lForm.Show()
            System.Windows.Forms.Application.DoEvents()
            Assert.Equal(2, CType(Find(lForm, "lstRFCMsg"), ListView).Items.Count)
        End Using
    End Sub

End Class

Public Class StatusBarTests

    <Fact>
    Public Sub StatusBarShowsTheMessageOnOneLine()
        Using lForm As New Form, lCloser As New DialogCloser
            lCloser.Keep(lForm)
            Dim lBar As New BExStatusBar
            lBar.Dock = DockStyle.Bottom
            lForm.Controls.Add(lBar)
            lForm.Show()
            System.Windows.Forms.Application.DoEvents()

            ' The message is set through BExSBMgr, not on lBar, and its line break is expected to
            ' become a semicolon and a space in pnlMessage.
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.eWarning, "first" & vbCrLf & "second"))

            Assert.Equal("first; second", Find(lBar, "pnlMessage").Text)
            lBar.Terminate()
        End Using
    End Sub

    <Fact>
    Public Sub PromptBoxAnswersWithTheDefaultButton()
        ' The closer clicks the form's AcceptButton. DefaultButton2 of YesNo makes that button No,
        ' so No is the expected answer.
        Using lCloser As New DialogCloser(Sub(f) CType(f.AcceptButton, Button).PerformClick())
            Assert.Equal(DialogResult.No, FrmBExPrompt.PromptBox("Continue?", MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Question"))
        End Using
    End Sub

End Class

Public Class OpenHistoryTests

    <Fact>
    Public Sub ReopenedDocumentMovesToTheTopOfTheMenu()
        BExOpenHistory.RecordDocumentOpen("QUERY_ONE", "Query one", BExObjects.BExObjectType.BExReport)
        ' The pauses keep the three recordings apart in time. The reopened QUERY_ONE is then
        ' expected at the top of the list and in the first menu entry, which starts with its
        ' position 1.
        Threading.Thread.Sleep(20)
        BExOpenHistory.RecordDocumentOpen("QUERY_TWO", "Query two", BExObjects.BExObjectType.BExReport)
        Threading.Thread.Sleep(20)
        BExOpenHistory.RecordDocumentOpen("QUERY_ONE", "Query one", BExObjects.BExObjectType.BExReport)

        Dim lList As BExOHdtsOpenHistory.dtaBExOHDataTable = BExOpenHistory.GetCurrentList()
        Assert.Equal("QUERY_ONE", lList.Rows(0)("TECHNAME"))
        Dim lMenu As New MenuItem
        BExOpenHistory.SetMenuOH(lMenu)
        Assert.StartsWith("1 ", lMenu.MenuItems(0).Text)
        Assert.Contains("Query one", lMenu.MenuItems(0).Text)

        Using lForm As New Form
            Dim lView As New BExOHLinkListView
            lForm.Controls.Add(lView)
            ' Nothing is asserted for the view; it only has to initialise and show without
            ' throwing.
            lView.Init(BExObjects.BExObjectType.BExReport)
            lForm.Show()
            System.Windows.Forms.Application.DoEvents()
        End Using
    End Sub

    <Fact>
    Public Sub ReopenedDocumentMovesToTheTopOfTheMenuAlreadyShown()
        ' The menu is built before the recordings, so it is expected to be updated by each later
        ' RecordDocumentOpen, not only by SetMenuOH.
        Dim lMenu As New MenuItem
        BExOpenHistory.SetMenuOH(lMenu)
        BExOpenHistory.RecordDocumentOpen("QUERY_THREE", "Query three", BExObjects.BExObjectType.BExReport)
        Threading.Thread.Sleep(20)
        BExOpenHistory.RecordDocumentOpen("QUERY_FOUR", "Query four", BExObjects.BExObjectType.BExReport)
        Threading.Thread.Sleep(20)
        BExOpenHistory.RecordDocumentOpen("QUERY_THREE", "Query three", BExObjects.BExObjectType.BExReport)
        Assert.Contains("Query three", lMenu.MenuItems(0).Text)
    End Sub

End Class

Public Class SplashTests

    <Fact>
    Public Sub SplashScreenShowsAndHidesAndAboutBoxOpens()
        Dim lVersion As FileVersionInfo = FileVersionInfo.GetVersionInfo(GetType(BExSplashScreen).Assembly.Location)
        BExSplashScreen.ShowSplashScreen(BExApps.Analyzer, lVersion, "")
        ' The splash form is found by its type name among the open forms. After hiding, it must
        ' not be open at all, not merely invisible.
        Assert.Contains(System.Windows.Forms.Application.OpenForms.Cast(Of Form), Function(f) f.Visible AndAlso f.GetType.Name = "BExFormSplashScreen")
        BExSplashScreen.HideSplashScreen()
        Assert.DoesNotContain(System.Windows.Forms.Application.OpenForms.Cast(Of Form), Function(f) f.GetType.Name = "BExFormSplashScreen")

        Using lCloser As New DialogCloser
            BExSplashScreen.ShowAboutBox(BExApps.QueryDesigner, lVersion, "", Nothing, Nothing)
            ' Seen is expected to list the splash form's type name, so the about box is shown
            ' through that same form.
            Assert.Contains("BExFormSplashScreen", lCloser.Seen)
        End Using
    End Sub

End Class

Public Class ServerDialogTests

    <Fact>
    Public Sub SystemInformationShowsTheLoggedOnUser()
        CommunicationFactory.LogOn(TestDestination())
        Try
            Dim lUser As String = Nothing
            ' Other forms passing through the closer are ignored. If the properties form never
            ' appears, lUser stays Nothing and ToUpper below throws, failing the test.
            Using lCloser As New DialogCloser(Sub(f) If TypeOf f Is BExSystemProperties Then lUser = Find(f, "txtUserName").Text)
                BExSystemProperties.ShowSystemInformation()
            End Using
            Assert.Equal("TESTUSER", lUser.ToUpper)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

End Class

Public Class CAServiceDialogTests

    <Fact>
    Public Sub WhereUsedListGroupsTheUsersByType()
        Dim lUseList As New RZX2.RSZW_USELISTTable
        ' Two QU rows and one WB row are added, the WB row with icon 5, so the tree is expected to
        ' hold two type folders.
        For Each lRef As String() In New String()() {New String() {"QU", "Q1", "Query one"}, New String() {"QU", "Q2", "Query two"}, New String() {"WB", "W1", "Workbook one"}}
            Dim lRow As RZX2.RSZW_USELIST = CType(lUseList.AddNew(), RZX2.RSZW_USELIST)
            lRow.REFOBJTYPE = lRef(0)
            lRow.REFOBJID = lRef(1)
            lRow.REFOBJTEXT = lRef(2)
            If lRef(0) = "WB" Then lRow.REFOBJICON = "5"
        Next
        Dim lDialog As New CACommonGuiServices.UseListDialog
        lDialog.SetObjectInfo("IO", "Customer", "0CUSTOMER")
        lDialog.UseList = lUseList
        Dim lFolders As Integer = -1
        Dim lHeading As String = Nothing, lSelected As String = Nothing
        Using lCloser As New DialogCloser(Sub(f)
                                              If f.GetType.Name <> "frmUseList" Then Return
                                              lHeading = Find(f, "lblHeading").Text
                                              ' ocxTree is typed as Object, so Nodes, GetNodeByKey
                                              ' and Selected are bound late at run time.
                                              Dim lTree As Object = Find(f, "ocxTree")
                                              lFolders = lTree.Nodes.Count
                                              ' the row of Query two, then a folder, which keeps the row
                                              lTree.GetNodeByKey("L2").Selected = True
                                              lTree.GetNodeByKey("QU").Selected = True
                                              lSelected = CObj(f).SelectedObjID
                                          End Sub)
            lDialog.Run()
        End Using
        Assert.Contains("Customer", lHeading)
        Assert.Equal(2, lFolders)
        Assert.Equal("Q2", lSelected)
    End Sub

    <Fact>
    Public Sub WhereUsedListClosedLeavesTheWindowBelowUsable()
        Dim lOwner As New Form
        lOwner.Show()
        Dim lDialog As New CACommonGuiServices.UseListDialog
        lDialog.UseList = New RZX2.RSZW_USELISTTable
        ' A Windows Forms timer ticks on the UI thread, so it still fires inside the modal loop of
        ' Run. It stops itself first, so the OK click happens once, after 300 ms.
        Dim lTimer As New Timer With {.Interval = 300}
        AddHandler lTimer.Tick, Sub()
                                    lTimer.Stop()
                                    ' First throws if the list form is not open by the first tick.
                                    Dim lList As Form = System.Windows.Forms.Application.OpenForms.Cast(Of Form).First(Function(f) f.GetType.Name = "frmUseList")
                                    CType(Find(lList, "cmdOK"), Button).PerformClick()
                                End Sub
        lTimer.Start()
        lDialog.Run()
        ' Enabled is read before the owner is closed. While a modal dialog is open, other windows
        ' are disabled, so true here means they were enabled again.
        Dim lUsable As Boolean = lOwner.Enabled
        lOwner.Close()
        Assert.True(lUsable)
    End Sub

    <Fact>
    Public Sub DidYouKnowShowsAMessageOfTheClass()
        CommunicationFactory.LogOn(TestDestination())
        Try
            Dim lTitle As String = Nothing
            Using lCloser As New DialogCloser(Sub(f)
                                                  If f.GetType.Name = "FrmBExDidYouKnow" Then lTitle = Find(f, "lblTitle").Text
                                              End Sub)
                ' The title must start with "Did you know:" followed by either of two texts, so
                ' either message delivered for RS_FRONTEND_INIT passes.
                BExDidYouKnow.BExDidYouKnowProcessor.RunForm(BExDidYouKnow.BExDidYouKnowProcessor.EnumDidYouKnowStyle.DEFAULTSTYLE, "RS_FRONTEND_INIT")
            End Using
            Assert.Matches("^Did you know: (Component|Update the frontend)", lTitle)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

    <Fact>
    Public Sub TextPoolMaintenanceListsTheServerTexts()
        CommunicationFactory.LogOn(TestDestination())
        Try
            Dim lRows As Integer = -1
            Using lCloser As New DialogCloser(Sub(f)
                                                  ' Rows are counted through the DataView bound to the
                                                  ' grid. lRows stays -1 if the form never appears,
                                                  ' which fails the check below.
                                                  If f.GetType.Name = "BExdlgTextpoolMaintenance" Then lRows = CType(CType(Find(f, "dtgTextpool"), DataGrid).DataSource, DataView).Count
                                              End Sub)
                BExTextsServices.BExdlgTextpoolMaintenance.MaintainBExTextpool(Nothing)
            End Using
            Assert.True(lRows > 0)
        Finally
            CommunicationFactory.LogOff()
        End Try
    End Sub

End Class
