''' <summary>The designer's main window: views, preview, options, exit, run through the commands as the menu runs them.</summary>
<Collection("Designer")>
Public Class MainWindowTests

    <Fact>
    Public Sub ViewCommandShowsItsViewAndClosingHidesIt()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        ' The command holds the view control, so the control is taken from it before the view is
        ' shown.
        Dim lCommand As QDbCommandViewBase = CType(QDbApplicationData.Commands().Item("ViewWhereUsed"), QDbCommandViewBase)
        Dim lView As Control = lCommand.ViewControl
        Designer.Execute("ViewWhereUsed")
        ' Settle pumps messages for about 400 ms in 20 ms steps, so the view's change has taken
        ' effect before Visible is read.
        Settle()
        Assert.True(lView.Visible)
        Assert.True(lCommand.Checked)
        ' The view is closed through DoViewCommand with its area, not through the command, and
        ' that must clear the command's check mark as well.
        Designer.App().CurrentCommandManager.DoViewCommand(QDeAreaType.WhereUsedInfo, QDeViewOpenMode.Close)
        Settle()
        Assert.False(lView.Visible)
        Assert.False(lCommand.Checked)
    End Sub

    <Fact>
    Public Sub PreviewOpensTheStartUrlOfTheSavedQueryInTheBrowser()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        Dim lBrowser As New Browser
        ' QDbLateBinding is not public, so it is found by name in the designer's assembly. Its
        ' shared mInternetExplorer field gets a Browser object that records Preview's navigation,
        ' and Finally clears the field again.
        Dim lField As Reflection.FieldInfo = GetType(QDbQuery).Assembly.GetType("dramevel.bi.et.QueryDesigner.QDbLateBinding").GetField("mInternetExplorer", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        lField.SetValue(Nothing, lBrowser)
        Try
            Designer.Execute("Preview")
        Finally
            lField.SetValue(Nothing, Nothing)
        End Try
        Settle()
        ' Only the start of the address is compared, up to the DUMMY= part.
        Assert.StartsWith("http://" & Environment.MachineName.ToLowerInvariant() & ":8000/bw/start?OBJTYPE=QU&TECHNAME=ZSALES_Q001&VARIABLE_SCREEN=X&DUMMY=", lBrowser.Url)
    End Sub

    ''' <summary>The browser the designer drives late bound (none here): keeps the address it is sent to.</summary>
    Public Class Browser
        ''' <summary>
        ''' Visible and AddressBar are there for the late-bound caller to set; only Navigate's
        ''' address is kept.
        ''' </summary>
        Public Visible, AddressBar As Boolean
        Public Url As String
        Public Sub Navigate(ByVal iUrl As String, ByVal iFlags As Object)
            Url = iUrl
        End Sub
    End Class

    <Fact>
    Public Sub OptionsChangedAndConfirmedAreKeptAndTheChosenLayoutIsApplied()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        Dim lMain As QDfMain = Designer.App().MainWindow
        ' The current settings are kept so that Finally can restore, save and apply them, and
        ' later tests see the options as they were.
        Dim lBefore As QDgUserSettings.QDsUserSettings = QDgUserSettings.Settings
        ' Check and Pick return False while the options dialog's control is not found; the last
        ' step confirms with OK.
        Dim lDriver As New Designer(Designer.Shown("QDfOptions"),
                                    Function() Check("oRdbQDLayout2"),
                                    Function() Pick("oCmbTechnicalNamePresentation", 3),
                                    Designer.Click("oOK"))
        Try
            Designer.Execute("Options")
            Settle()
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(QDeTechnicalNamePresentation.Key, Designer.App().TechnicalNamePresentation)
            Assert.True(lMain.oFilter.Visible AndAlso lMain.oQueryView.Visible)
            ' Running QDgUserSettings' static initializer again sets its shared values as at
            ' start-up, so the checks below read what the settings hold after the save.
            GetType(QDgUserSettings).TypeInitializer.Invoke(Nothing, Nothing)
            ' The second layout button gives layout 1, and index 3 of the combo gives presentation
            ' 3.
            Assert.Equal(1, QDgUserSettings.Layout)
            Assert.Equal(3, QDgUserSettings.TechnicalNamePresentation)
        Finally
            QDgUserSettings.FromUndo(lBefore)
            QDgUserSettings.Save()
            Designer.App().ApplyUserSettings()
        End Try
    End Sub

    <Fact>
    Public Sub QuitEndsTheRunOfTheDesignerStartedAsAProgram()
        ' Without the variable, the test starts itself again in a new mono process that runs only
        ' this method with the variable set, and that child process takes the branch below
        ' instead.
        If Environment.GetEnvironmentVariable("QD_RUN_AS_PROGRAM") Is Nothing Then
            ' The run ends every window of its process, so it runs in a test process of its own.
            Dim lStart As New ProcessStartInfo("mono", """" & Environment.GetCommandLineArgs()(0) & """ """ & GetType(MainWindowTests).Assembly.Location & """ -noshadow -method " & GetType(MainWindowTests).FullName & ".QuitEndsTheRunOfTheDesignerStartedAsAProgram")
            lStart.UseShellExecute = False
            lStart.RedirectStandardOutput = True
            lStart.EnvironmentVariables("QD_RUN_AS_PROGRAM") = "1"
            Dim lOutput As New Text.StringBuilder
            Using lRun As Process = Process.Start(lStart)
                AddHandler lRun.OutputDataReceived, Sub(iSender, iLine) lOutput.AppendLine(iLine.Data)
                lRun.BeginOutputReadLine()
                ' The parent waits up to 60 seconds and kills a hung run, then waits again so the
                ' process has ended and its output is complete.
                If Not lRun.WaitForExit(60000) Then lRun.Kill()
                lRun.WaitForExit()
            End Using
            ' Success is read from the test runner's summary line in the child process's output.
            Assert.Contains("Total: 1, Errors: 0, Failed: 0", lOutput.ToString())
            Return
        End If
        Dim lApp As QDbApplicationData = Designer.App()
        ' The menu item's click runs the command; the driver's Execute would pump the messages and take the run's end.
        Dim lDriver As New Designer(Function()
                                        lApp.CurrentCommandManager.DoExecuteCommand(QDbApplicationData.Commands().Item("Quit"))
                                        Return True
                                    End Function)
        ' Run(True) runs the designer's message loop; the driver's step issues Quit from inside
        ' that loop, and Run then returns False.
        Assert.False(lApp.Run(True))
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.True(lApp.MainWindow.IsDisposed)
    End Sub

    <Fact>
    Public Sub QuitAfterACancelledExitAsksAgainToSaveTheChangedQuery()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        ' The query is marked as changed, so both Exit and Quit ask whether to save it.
        Designer.App().Query.Changed(False) = True
        Try
            ' Cancelling the save question stops the exit; Quit afterwards has to ask again, and
            ' cancelling that too leaves the main window open.
            Dim lExit As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerCancel)
            Designer.Execute("Exit")
            Assert.True(lExit.Done, lExit.ToString())
            Dim lQuit As New Designer(Designer.Shown("QDfMessageBox"), AddressOf AnswerCancel)
            Designer.Execute("Quit")
            Assert.True(lQuit.Done, lQuit.ToString())
            Assert.False(Designer.App().MainWindow.IsDisposed)
        Finally
            Designer.DiscardQuery()
        End Try
    End Sub

    <Fact>
    Public Sub NewQueryAsksForTheInfoProviderAndLoadsIt()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.TypeText("edtName", "ZSALES_C1"), Designer.Click("btnOK"))
        Designer.Execute("NewQuery")
        Settle()
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.True(Designer.App().Query.IsNew)
        Assert.Equal("ZSALES_C1", Designer.App().Query.InfoProvider.Name.Value)
    End Sub

    <Fact>
    Public Sub NewQueryTakesTheInfoProviderPickedInTheInfoAreas()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        ' After the dialog appears, its view is switched, and each entry is selected and confirmed
        ' with OK, down to Sales Cube.
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.View("FO"),
                                    Designer.SelectEntry("Sales and Distribution"), Designer.Click("btnOK"), Designer.SelectEntry("Sales Europe"),
                                    Designer.Click("btnOK"), Designer.SelectEntry("Sales Cube"), Designer.Click("btnOK"))
        Designer.Execute("NewQuery")
        Settle()
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.True(Designer.App().Query.IsNew)
        Assert.Equal("ZSALES_C1", Designer.App().Query.InfoProvider.Name.Value)
    End Sub

    <Fact>
    Public Sub OpeningAQueryMissingOnTheServerShowsTheServersMessageText()
        ' Opening a query that does not exist does not throw; the server's message text ends up in
        ' the message list.
        Designer.App().SyncLoadQuery("ZQD_NOT_THERE")
        Settle()
        Dim lTexts As New List(Of String)
        For Each lMessage As QDbMessage In QDbMessageManager.MessageList
            lTexts.Add(lMessage.Text)
        Next
        Assert.Contains(lTexts, Function(t) t.Contains("Component ZQD_NOT_THERE does not exist"))
    End Sub

    Private Shared Function AnswerCancel() As Boolean
        ' Only the top form's direct controls are searched for the button whose DialogResult is
        ' Cancel; its click is posted, so it runs after the step returns.
        Dim lCancel As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.Cancel)
        If lCancel Is Nothing Then Return False
        lCancel.BeginInvoke(New MethodInvoker(AddressOf lCancel.PerformClick))
        Return True
    End Function

    Private Shared Function Check(ByVal iName As String) As Boolean
        Dim lButton As RadioButton = TryCast(Designer.Find(iName), RadioButton)
        If lButton Is Nothing Then Return False
        lButton.Checked = True
        Return True
    End Function

    Private Shared Function Pick(ByVal iName As String, ByVal iIndex As Integer) As Boolean
        Dim lBox As ComboBox = TryCast(Designer.Find(iName), ComboBox)
        ' The step also returns False while the combo has too few items for the index, so it
        ' cannot succeed before the list is filled.
        If lBox Is Nothing OrElse lBox.Items.Count <= iIndex Then Return False
        lBox.SelectedIndex = iIndex
        Return True
    End Function

    Private Shared Sub Settle()
        Dim lEnd As DateTime = DateTime.Now.AddMilliseconds(400)
        While DateTime.Now < lEnd
            System.Windows.Forms.Application.DoEvents()
            System.Threading.Thread.Sleep(20)
        End While
    End Sub
End Class
