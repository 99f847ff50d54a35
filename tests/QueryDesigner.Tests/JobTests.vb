''' <summary>The query designer's jobs, each run through its command as the main window's command manager runs it.</summary>
<Collection("Designer")>
Public Class JobTests

    <Fact>
    Public Sub NewQueryOnAnInfoProviderFillsTheInfoProviderView()
        Designer.NewQuery("ZSALES_C1")
        Assert.Equal("ZSALES_C1", Designer.App().Query.InfoProvider.Name.Value)
        ' Single fails the test if the InfoProvider area has no tree or more than one, so this
        ' also checks that exactly one such view was built.
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Assert.Equal("Sales Cube", lTree.Root.Text)
        ' The dimensions are read from the query model that the tree above displays, so both the
        ' model and its display are checked after the load.
        Assert.Equal(2, Designer.App().Query.InfoProvider.Dimensions.Count)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        ' The result is discarded; the call makes sure the designer's application exists before
        ' the driver is built and the command runs.
        Designer.App()
        Dim lShown As String = ""
        ' The step returns False while no form is on top or the top form is the main window, and
        ' True once another form is up. It records that form's name and closes it through
        ' BeginInvoke, so the close runs from the message loop after the step has returned, not
        ' inside it.
        Dim lDriver As New Designer(Function()
                                        Dim lForm As Form = Designer.TopForm()
                                        If lForm Is Nothing OrElse TypeOf lForm Is QDfMain Then Return False
                                        lShown = lForm.Name
                                        lForm.BeginInvoke(New MethodInvoker(AddressOf lForm.Close))
                                        Return True
                                    End Function)
        Designer.Execute("About")
        ' The driver's own text is the assertion message, shown if its steps were not all done.
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.NotEqual("", lShown)
    End Sub
    <Fact>
    Public Sub CheckOfAQueryRestrictedOnAnUnknownValueShowsTheServersMessage()
        Designer.App()
        ' The query must exist on the server before SyncLoadQuery can open it, and the assertion
        ' on the result stops the test here rather than at the load.
        Assert.Equal(0, Designer.SaveOnServer("ZQD_CHECK_TEST", "XX"))

        Designer.App().SyncLoadQuery("ZQD_CHECK_TEST")
        Assert.Equal("ZQD_CHECK_TEST", Designer.App().Query.Name.Value)
        Designer.Execute("Check")
        ' Check works in the background, so the message list is read only after WaitForCheck; read
        ' earlier, it could still lack the server's message.
        Designer.WaitForCheck()

        ' MessageList is walked as a plain collection with each item cast, so the numbers are
        ' copied into a typed list that Assert.Contains can search.
        Dim lNumbers As New List(Of Integer)
        For Each lMessage As QDbMessage In QDbMessageManager.MessageList
            lNumbers.Add(lMessage.Number)
        Next
        Assert.Contains(108, lNumbers)
    End Sub
    <Fact>
    Public Sub RedisplayNoticeRaisedOnTheCheckThreadIsQueuedOnTheWindowsThread()
        Designer.NewQuery("ZSALES_C1")
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Dim lView As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) TypeOf n.ModelObject Is QDbKeyFigure)
        ' The field is private and shared in QDbViewManager, so reflection reads it; it is the
        ' queue the notice should land in.
        Dim lQueue As QDcView = CType(GetType(QDbViewManager).GetField("msNeedRefresh", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), QDcView)
        ' a notice raised on another thread, as QDbMessageManager.LocalCheckQuery raises them
        Dim lCheck As New Threading.Thread(Sub() CType(lView.ModelObject, QDbNamedObject).OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly))
        ' Start and then Join: the notice is raised on the other thread and that thread has
        ' finished before any assertion runs.
        lCheck.Start()
        lCheck.Join()
        ' Right after the other thread ends, the node is not yet in the queue, because the notice
        ' only posted its work to the windows thread.
        Assert.False(lQueue.Contains(lView))
        ' DoEvents runs the posted work on this thread, which is the windows thread, and only then
        ' is the node queued.
        System.Windows.Forms.Application.DoEvents()
        Assert.True(lQueue.Contains(lView))
    End Sub
    <Fact>
    Public Sub SaveAsRefusesAnEmptyNameThenSavesAndTheQueryOpensAgain()
        Designer.NewQuery("ZSALES_C1")
        ' The steps run in order. They wait for the save dialog and clear the technical name. They
        ' type a description and check that OK is still disabled, which shows that a description
        ' alone does not enable OK. Then they enter a name and press OK.
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.TypeText("edtTechName", ""), Designer.TypeText("edtDescription", "Saved by the designer"),
                                    Designer.Disabled("btnOK"), Designer.TypeText("edtTechName", "ZQD_SAVEAS"), Designer.Click("btnOK"))
        Designer.Execute("SaveAsQuery")
        Assert.True(lDriver.Done, lDriver.ToString())

        ' A new query is opened before the load, so the query checked below comes from the load of
        ' ZQD_SAVEAS and not from the state the save left open.
        Designer.NewQuery("ZSALES_C1")
        Designer.App().SyncLoadQuery("ZQD_SAVEAS")
        Assert.Equal("ZQD_SAVEAS", Designer.App().Query.Name.Value)
        Assert.Equal("Saved by the designer", Designer.App().Query.Text.Value)
        Assert.DoesNotContain(QDbMessageManager.MessageList.Cast(Of QDbMessage)(), Function(m) m.Number = 30)
    End Sub

    <Fact>
    Public Sub SaveAsOfAQueryTheServerWarnsAboutIsSavedAndOpenedUnderTheNewName()
        Designer.SaveOnServer("ZQD_WARN_SRC", "XX")
        Designer.App().SyncLoadQuery("ZQD_WARN_SRC")
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.TypeText("edtTechName", "ZQD_WARNED"), Designer.Click("btnOK"))
        Designer.Execute("SaveAsQuery")
        Assert.True(lDriver.Done, lDriver.ToString())
        ' After the save, the designer holds the query under the new name and no longer treats it
        ' as new.
        Assert.Equal("ZQD_WARNED", Designer.App().Query.Name.Value)
        Assert.False(Designer.App().Query.IsNew)
    End Sub

    <Fact>
    Public Sub DocumentsOfTheQueryShowTheServersDocumentsAddress()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        Designer.Execute("DocumentQuery")
        ' Equal compares the whole address, so the host part must match this machine's name in
        ' lower case.
        Assert.Equal("http://" & Environment.MachineName.ToLowerInvariant() & ":8000/bw/docu?TLOGO=ELEM&OBJNM=ZSALES_Q001", Designer.App().MainWindow.DocumentUrl)
    End Sub

    <Fact>
    Public Sub SavingAQueryWithAnEmptyStructureAsksWhetherToSaveItNevertheless()
        Designer.NewQuery("ZSALES_C1")
        Try
            ' CalculateContext sets what the commands act on; with the columns as context,
            ' NewStructure adds the structure there and leaves it without members.
            Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query.Sheet.Columns)
            Designer.Execute("NewStructure")
            ' Designer.Message is shared, so it is reset here and the assertion below sees only
            ' text set during this save.
            Designer.Message = ""
            ' The driver's only step closes the message that the save shows for the empty
            ' structure.
            Dim lDriver As New Designer(Designer.CloseMessage())
            ' The context moves back from the columns to the query itself, which SaveQuery saves.
            Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
            Designer.Execute("SaveQuery")
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Contains("is not correct", Designer.Message)
        Finally
            ' Done in Finally so the unsaved query with its empty structure is discarded even
            ' after a failed assertion and does not reach the next test.
            Designer.DiscardQuery()
        End Try
    End Sub

    <Fact>
    Public Sub AQueryWithAnEmptyStructureIsSavedWhenTheUserSavesItNevertheless()
        Designer.NewQuery("ZSALES_C1")
        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query.Sheet.Columns)
        Designer.Execute("NewStructure")
        ' The first step looks on the top form for a button whose text, with the & accelerator
        ' marks removed, is Yes. It returns False until such a button exists and posts its
        ' PerformClick with BeginInvoke, so the click runs from the message loop. The remaining
        ' steps fill in and confirm the save dialog, which follows because the query is still new.
        Dim lDriver As New Designer(Function()
                                        Dim lYes As Button = If(Designer.TopForm() Is Nothing, Nothing, Designer.All(Designer.TopForm()).OfType(Of Button)().FirstOrDefault(Function(b) b.Text.Replace("&", "") = "Yes"))
                                        If lYes IsNot Nothing Then lYes.BeginInvoke(New MethodInvoker(AddressOf lYes.PerformClick))
                                        Return lYes IsNot Nothing
                                    End Function,
                                    Designer.Shown("OSDialogForm"), Designer.TypeText("edtTechName", "ZQD_EMPTY"), Designer.TypeText("edtDescription", "Empty structure"), Designer.Click("btnOK"))
        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
        Designer.Execute("SaveQuery")
        Assert.True(lDriver.Done, lDriver.ToString())
        ' The designer switches away to a new query before the load, so the name check reads the
        ' saved query from the server.
        Designer.NewQuery("ZSALES_C1")
        Designer.App().SyncLoadQuery("ZQD_EMPTY")
        Assert.Equal("ZQD_EMPTY", Designer.App().Query.Name.Value)
    End Sub

    ''' <summary>
    ''' The values of Country load on the expand's worker thread (held at the connection) while the UI thread redisplays
    ''' Country, as a load of its variables asks: the redisplay takes Country's folders out of the tree until it adds them
    ''' again, and the load ends in that moment.
    ''' </summary>
    <Fact>
    Public Sub ValuesLoadingWhileTheirCharacteristicIsRedisplayedAreShown()
        Designer.NewQuery("ZSALES_C1")
        ' The new query's background check finishes first, so it does not run at the same time as
        ' the redisplay below.
        Designer.WaitForCheck()
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Dim lCountry As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) n.Text = "Country")
        Dim lFolder As QDbViewNode = Designer.Nodes(lCountry).First(Function(n) n.Text = "Values")
        ' The folder's model object carries the Loaded flag, which tells the handler when the
        ' worker thread's load has ended.
        Dim lValues As QDcValue = CType(lFolder.ModelObject, QDcValue)
        Dim lOut As Boolean
        ' The handler acts once, on the first change to Country's children after the folder has
        ' left the tree (its Parent is Nothing). It sets lOut, releases the connection so the load
        ' can go on, and waits up to 5 seconds for Loaded and then a further 300 ms, so the load
        ' ends while the folder is still out.
        AddHandler lCountry.Nodes.CollectionChanged, Sub()
                                                         If lOut OrElse lFolder.Parent IsNot Nothing Then Exit Sub
                                                         lOut = True
                                                         ' The handler runs on this thread inside Redisplay,
                                                         ' and this thread entered the monitor below, so it
                                                         ' can exit it here; lOut keeps Finally from exiting
                                                         ' a second time.
                                                         Threading.Monitor.Exit(QDgGlobal.ConnectionSync)
                                                         Dim lEnd As DateTime = DateTime.Now.AddSeconds(5)
                                                         While Not lValues.Loaded AndAlso DateTime.Now < lEnd
                                                             Threading.Thread.Sleep(20)
                                                         End While
                                                         Threading.Thread.Sleep(300)
                                                     End Sub
        ' While this thread holds ConnectionSync, the expand's worker thread waits at the
        ' connection until the handler releases it.
        Threading.Monitor.Enter(QDgGlobal.ConnectionSync)
        Try
            lFolder.Expanded = True
            CType(lCountry.ModelObject, QDbCharacteristic).OnRedisplayNecessary(QDaChangeDetailEventArgs.TextAndUsing)
            ' Redisplay carries out the pending redisplay on this thread now; that raises the
            ' CollectionChanged event the handler waits for.
            QDbViewManager.Redisplay()
        Finally
            If Not lOut Then Threading.Monitor.Exit(QDgGlobal.ConnectionSync)
        End Try
        ' lOut is True only if the folder actually left the tree during the redisplay, so the race
        ' the test aims at took place.
        Assert.True(lOut)
        ' Expand is given a predicate for value nodes; the assertion then confirms that the values
        ' show under the folder after it came back.
        Designer.Expand(lFolder, Function(n) TypeOf n.ModelObject Is QDbValue)
        Assert.Contains(Designer.Nodes(lFolder), Function(n) TypeOf n.ModelObject Is QDbValue)
    End Sub

    <Fact>
    Public Sub ExpandOfTwoSelectedValueFoldersLoadsTheValuesOfBoth()
        Designer.NewQuery("ZSALES_C1")
        Designer.WaitForCheck()
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        ' A view collection built by hand stands for a selection of the two Values folders in the
        ' tree.
        Dim lFolders As New QDcView("selected value folders")
        For Each lName As String In {"Country", "Calendar Year"}
            Dim lCharacteristic As QDbViewNode = Designer.Nodes(lTree.Root).First(Function(n) n.Text = lName)
            Dim lFolder As QDbViewNode = Designer.Nodes(lCharacteristic).First(Function(n) n.Text = "Values")
            ' Loaded is reset, so both folders must load again and an earlier load cannot satisfy
            ' the wait below.
            CType(lFolder.ModelObject, QDcValue).Loaded = False
            lFolders.Add(lFolder, False)
        Next
        Dim lManager As QDbCommandManager = Designer.App().CurrentCommandManager
        ' The Expand command is fetched with a context that holds both folders and is executed
        ' directly.
        lManager.DoExecuteCommand(lManager.CommandGet("Expand", New QDbCommandContext(QDeAreaType.InfoProvider, lFolders)))
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(10)
        ' DoEvents lets the loads' results reach the folders; the loop stops when both are loaded
        ' or after 10 seconds, and the assertions below then report any folder that failed.
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until lFolders.Cast(Of QDbViewNode)().All(Function(f) CType(f.ModelObject, QDcValue).Loaded) OrElse DateTime.Now > lEnd
        Designer.WaitForCheck()
        For Each lFolder As QDbViewNode In lFolders
            ' The message names the folder's parent characteristic node, so a failure shows which
            ' folder did not load.
            Assert.True(CType(lFolder.ModelObject, QDcValue).Loaded, lFolder.Parent.ToString())
        Next
    End Sub
End Class
