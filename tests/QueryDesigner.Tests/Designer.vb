''' <summary>
''' One designer session for the job tests (the designer's commands are registered once per process): logged on to
''' the server stand-in, the main window shown, and a small driver that acts as the user of the modal dialogs the
''' commands open (a UI timer runs the steps in turn, each retried until it returns True, then closes the message boxes
''' that follow, keeping their text in Message; after 30 s it stops and closes the dialogs).
''' </summary>
Friend Class Designer
    Private Shared msApp As QDbApplicationData

    Public Shared Function App() As QDbApplicationData
        If Not CommunicationFactory.Connected Then
            Dim lDest As New SAP.Connector.Destination
            lDest.AppServerHost = "localhost"
            lDest.Client = 1
            lDest.Username = "testuser"
            lDest.Password = "test1234"
            lDest.Language = "EN"
            CommunicationFactory.LogOn(lDest)
        End If
        If msApp Is Nothing Then
            msApp = New QDbApplicationData
            msApp.Init()
            msApp.MainWindow.Show()
            System.Windows.Forms.Application.DoEvents()
        End If
        WaitForCheck()
        Return msApp
    End Function

    ''' <summary>
    ''' Pumps the UI thread until the designer's background query check has ended (it shows its messages through the
    ''' main window's Invoke, and while it runs the server's messages of a command are not fetched).
    ''' </summary>
    Public Shared Sub WaitForCheck()
        Dim lField As Reflection.FieldInfo = GetType(QDbMessageManager).GetField("mCheckThread", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(30)
        Do
            System.Windows.Forms.Application.DoEvents()
            Dim lThread As System.Threading.Thread = CType(lField.GetValue(Nothing), System.Threading.Thread)
            If lThread Is Nothing OrElse lThread.Join(20) OrElse DateTime.Now > lEnd Then Exit Do
        Loop
    End Sub

    ''' <summary>Runs the named command as a click on its menu item does (the shared command in the current context).</summary>
    Public Shared Sub Execute(ByVal iCommandName As String)
        App().CurrentCommandManager.DoExecuteCommand(QDbApplicationData.Commands().Item(iCommandName))
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>A new query on the InfoProvider, loaded as the new-query command loads it.</summary>
    Public Shared Sub NewQuery(ByVal iInfoProvider As String)
        App().SyncLoadInfoProvider(iInfoProvider)
    End Sub

    ''' <summary>Stores a query on ZSALES_C1 with one restricted key figure (0COUNTRY = iValue) on the server; returns its code.</summary>
    Public Shared Function SaveOnServer(ByVal iName As String, ByVal iValue As String) As Integer
        App()
        Dim lTables As New Hashtable
        Dim lDir As New RSZ_X_ELTDIRTable, lXRef As New RSZ_X_ELTXREFTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "REP", .REUSABLE = "X", .TXTLG = iName})
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-2", .DEFTP = "SEL", .TXTLG = "Country " & iValue})
        lXRef.Add(New RSZ_X_ELTXREF With {.SELTUID = "!VIRTUAL-1", .TELTUID = "!VIRTUAL-2", .LAYTP = "COL", .POSN = "1", .FLAT_POSN = "0"})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = iName})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-2", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = iValue, .LOWFLAG = "1"})
        lTables.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lTables.Add(IRZX0.QueryTableName.RszEltXRef, lXRef)
        lTables.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lTables.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lTables.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lTables.Add(IRZX0.QueryTableName.RszRange, lRange)
        lTables.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        Dim lGenUniId As String = Nothing, lSubrc As Integer = -1
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lTables, lGenUniId, lSubrc)
        Return lSubrc
    End Function

    ''' <summary>Stores a reusable restricted key figure on ZSALES_C1 (0COUNTRY = iValue) on the server; returns its UID there.</summary>
    Public Shared Function SaveRestrictedOnServer(ByVal iName As String, ByVal iText As String, ByVal iValue As String) As String
        App()
        Dim lTables As New Hashtable, lSubrc As Integer = -1, lGen As String = Nothing
        Dim lDir As New RSZ_X_ELTDIRTable, lCompDir As New RSZ_X_COMPDIRTable, lCompIc As New RSZ_X_COMPICTable
        Dim lSelect As New RSZ_X_SELECTTable, lRange As New RSZ_X_RANGETable
        lDir.Add(New RSZ_X_ELTDIR With {.ELTUID = "!VIRTUAL-1", .DEFTP = "SEL", .REUSABLE = "X", .TXTLG = iText})
        lCompDir.Add(New RSZ_X_COMPDIR With {.COMPUID = "!VIRTUAL-1", .COMPID = iName})
        lCompIc.Add(New RSZ_X_COMPIC With {.COMPUID = "!VIRTUAL-1", .INFOCUBE = "ZSALES_C1"})
        lSelect.Add(New RSZ_X_SELECT With {.ELTUID = "!VIRTUAL-1", .IOBJNM = "0COUNTRY"})
        lRange.Add(New RSZ_X_RANGE With {.ELTUID = "!VIRTUAL-1", .IOBJNM = "0COUNTRY", .SIGN = "I", .OPT = "EQ", .LOW = iValue, .LOWFLAG = "1"})
        lTables.Add(IRZX0.QueryTableName.RszEltDir, lDir)
        lTables.Add(IRZX0.QueryTableName.RszCompDir, lCompDir)
        lTables.Add(IRZX0.QueryTableName.RszCompIc, lCompIc)
        lTables.Add(IRZX0.QueryTableName.RszSelect, lSelect)
        lTables.Add(IRZX0.QueryTableName.RszRange, lRange)
        lTables.Add(IRZX0.QueryTableName.RszUidServer, New RSZ_X_UID_SERVERTable)
        CommunicationFactory.RZX0.rszxComponentSetNew("!VIRTUAL-1", Nothing, Nothing, Nothing, "0000000000", lTables, lGen, lSubrc)
        Assert.Equal(0, lSubrc)
        Return CType(lTables(IRZX0.QueryTableName.RszUidServer), RSZ_X_UID_SERVERTable).Cast(Of RSZ_X_UID_SERVER).Single().ACTUAL
    End Function

    ''' <summary>Expands the folder node and waits (10 s at most) until its loading thread has put in a node that iFound accepts.</summary>
    Public Shared Sub Expand(ByVal iFolder As QDbViewNode, ByVal iFound As Func(Of QDbViewNode, Boolean))
        iFolder.Expanded = True
        Dim lEnd As DateTime = DateTime.Now.AddSeconds(10)
        Do
            System.Windows.Forms.Application.DoEvents()
        Loop Until Nodes(iFolder).Any(iFound) OrElse DateTime.Now > lEnd
    End Sub

    Public Shared Function Trees() As List(Of QDuHeaderTree)
        Return All(App().MainWindow).OfType(Of QDuHeaderTree)().ToList()
    End Function

    Private ReadOnly mSteps As Func(Of Boolean)()
    Private mIndex As Integer
    Private mBusy As Boolean
    Private ReadOnly mTimer As New Timer With {.Interval = 200}
    Private ReadOnly mStart As DateTime = DateTime.Now

    Private Shared msCurrent As Designer

    Public Sub New(ByVal ParamArray iSteps() As Func(Of Boolean))
        If msCurrent IsNot Nothing Then msCurrent.mTimer.Stop()
        msCurrent = Me
        mSteps = iSteps
        AddHandler mTimer.Tick, AddressOf Tick
        mTimer.Start()
    End Sub

    Public ReadOnly Property Done() As Boolean
        Get
            Return mIndex >= mSteps.Length
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return "stopped at step " & (mIndex + 1) & " of " & mSteps.Length & "; top form: " & If(TopForm() Is Nothing, "", TopForm().Name)
    End Function

    Private Sub Tick(ByVal sender As Object, ByVal e As EventArgs)
        If mBusy Then Exit Sub
        mBusy = True
        Try
            ' A step that throws is retried; the time limit below still closes its dialog.
            Try
                If mIndex < mSteps.Length Then
                    If mSteps(mIndex)() Then mIndex += 1
                Else
                    CloseMessage()()
                End If
            Catch
            End Try
            If (DateTime.Now - mStart).TotalSeconds > 30 Then
                mTimer.Stop()
                For Each lForm As Form In System.Windows.Forms.Application.OpenForms.Cast(Of Form)().ToList()
                    If Not TypeOf lForm Is QDfMain Then lForm.Close()
                Next
            End If
        Catch
        Finally
            mBusy = False
        End Try
    End Sub

    Public Shared Function TopForm() As Form
        Dim lForms As FormCollection = System.Windows.Forms.Application.OpenForms
        For i As Integer = lForms.Count - 1 To 0 Step -1
            If lForms(i).Visible Then Return lForms(i)
        Next
        Return Nothing
    End Function

    Public Shared Function Find(ByVal iName As String) As Control
        Dim lForm As Form = TopForm()
        If lForm Is Nothing Then Return Nothing
        If lForm.Name = iName Then Return lForm
        Dim lFound() As Control = lForm.Controls.Find(iName, True)
        Return If(lFound.Length > 0, lFound(0), Nothing)
    End Function

    Public Shared Function Shown(ByVal iFormName As String) As Func(Of Boolean)
        Return Function() TopForm() IsNot Nothing AndAlso TopForm().Name = iFormName
    End Function

    Public Shared Function Click(ByVal iName As String) As Func(Of Boolean)
        Return Function()
                   Dim lButton As Button = TryCast(Find(iName), Button)
                   If lButton Is Nothing OrElse Not lButton.Enabled Then Return False
                   lButton.BeginInvoke(New MethodInvoker(AddressOf lButton.PerformClick))
                   Return True
               End Function
    End Function

    Public Shared Function Disabled(ByVal iName As String) As Func(Of Boolean)
        Return Function() Find(iName) IsNot Nothing AndAlso Not Find(iName).Enabled
    End Function

    Public Shared Function TypeText(ByVal iName As String, ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   Dim lBox As Control = Find(iName)
                   If lBox Is Nothing Then Return False
                   lBox.Text = iText
                   Return True
               End Function
    End Function

    ''' <summary>Step of the open dialog: shows its view with this id (FO: the InfoAreas).</summary>
    Public Shared Function View(ByVal iViewID As String) As Func(Of Boolean)
        Return Function()
                   Dim lSelector As Object = Find("mViewSelector")
                   If lSelector Is Nothing Then Return False
                   For i As Integer = 0 To lSelector.GroupViewItems.Count - 1
                       If CStr(lSelector.GroupViewItems(i).Tag) = iViewID Then lSelector.SelectedItem = i : Return True
                   Next
                   Return False
               End Function
    End Function

    ''' <summary>Step of the open dialog: selects the entry with this text once its list shows it.</summary>
    Public Shared Function SelectEntry(ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   Dim lList As ListView = TryCast(Find("mListView"), ListView)
                   Dim lItem As ListViewItem = If(lList Is Nothing, Nothing, lList.Items.Cast(Of ListViewItem)().FirstOrDefault(Function(i) i.Text = iText))
                   If lItem Is Nothing Then Return False
                   lList.SelectedItems.Clear()
                   lItem.Selected = True
                   Return True
               End Function
    End Function

    ''' <summary>Step: a message box is open; it is closed and its text kept in Message.</summary>
    Public Shared Function CloseMessage() As Func(Of Boolean)
        Return Function()
                   Dim lForm As Form = If(Form.ActiveForm, TopForm())
                   If lForm Is Nothing OrElse TypeOf lForm Is QDfMain Then Return False
                   Message &= lForm.Text & ": " & String.Join(" ", All(lForm).Select(Function(c) c.Text)) & " | "
                   lForm.BeginInvoke(New MethodInvoker(AddressOf lForm.Close))
                   Return True
               End Function
    End Function
    Public Shared Message As String = ""


    Public Shared Function All(ByVal iControl As Control) As IEnumerable(Of Control)
        Return iControl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Public Shared Function Nodes(ByVal iNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv) As IEnumerable(Of QDbViewNode)
        Return iNode.Nodes.Cast(Of QDbViewNode)().SelectMany(Function(n) {n}.Concat(Nodes(n))).ToList()
    End Function

    Public Shared Function Nodes(ByVal iNodes As Syncfusion.Windows.Forms.Tools.TreeNodeAdvCollection) As IEnumerable(Of QDbViewNode)
        Return iNodes.Cast(Of Object)().OfType(Of QDbViewNode)().SelectMany(Function(n) {n}.Concat(Nodes(n.Nodes)))
    End Function

    ''' <summary>A tree of the open element editor (LeftTree: the InfoProvider, RightTree: the details).</summary>
    Public Shared Function EditorTree(ByVal iName As String) As QDuHeaderTree
        Return CType(Find("QDfElement").Controls.Find(iName, True)(0), QDuHeaderTree)
    End Function

    ''' <summary>Step of the element editor: Country's folders expanded, the node each of iNodes picks copied to the details.</summary>
    Public Shared Function CopyToDetails(ByVal ParamArray iNodes() As Func(Of QDbViewNode, Boolean)) As Func(Of Boolean)
        Return Function()
                   For Each lFolder As QDbViewNode In Nodes(EditorTree("LeftTree").Nodes).Where(Function(n) TypeOf n.Parent Is QDbViewNode AndAlso CType(n.Parent, QDbViewNode).Text = "Country").ToList()
                       lFolder.Expanded = True
                   Next
                   Dim lPicked As List(Of QDbViewNode) = iNodes.Select(Function(p) Nodes(EditorTree("LeftTree").Nodes).FirstOrDefault(p)).ToList()
                   If lPicked.Contains(Nothing) Then Return False
                   For Each lNode As QDbViewNode In lPicked
                       EditorTree("LeftTree").SelectedNode = lNode
                       Execute("Copy")
                       EditorTree("RightTree").SelectedNode = EditorTree("RightTree").Root
                       Execute("Paste")
                   Next
                   Return True
               End Function
    End Function

    ''' <summary>Brings the tab holding the node's tree to the front.</summary>
    Public Shared Sub Front(ByVal iNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv)
        Dim lPage As Control = iNode.TreeView
        While Not TypeOf lPage Is TabPage
            lPage = lPage.Parent
        End While
        CType(lPage.Parent, TabControl).SelectedTab = CType(lPage, TabPage)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Selects the node as a click on it does (its tab in front).</summary>
    Public Shared Sub SelectNode(ByVal iNode As QDbViewNode)
        Front(iNode)
        iNode.TreeView.SelectedNode = iNode
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>Calls the control's protected event method (OnX) as its own event handling does.</summary>
    Public Shared Sub Raise(ByVal iTarget As Object, ByVal iMethod As String, ByVal iArgs As Object)
        Dim lType As Type = iTarget.GetType()
        Dim lMethod As Reflection.MethodInfo = Nothing
        While lMethod Is Nothing
            lMethod = lType.GetMethod(iMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {iArgs.GetType()}, Nothing)
            lType = lType.BaseType
        End While
        lMethod.Invoke(iTarget, {iArgs})
    End Sub

    ''' <summary>Leaves a new query behind, a changed one dropped as the user does (No to saving it).</summary>
    Public Shared Sub DiscardQuery()
        Dim lDriver As New Designer(Shown("QDfMessageBox"),
                                    Function()
                                        Dim lNo As Button = TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                        If lNo Is Nothing Then Return False
                                        lNo.BeginInvoke(New MethodInvoker(AddressOf lNo.PerformClick))
                                        Return True
                                    End Function)
        NewQuery("ZSALES_C1")
        WaitForCheck()
    End Sub
End Class

''' <summary>The designer session's end: a query check still running is let finish (else the process does not end).</summary>
<CollectionDefinition("Designer")>
Public Class DesignerCollection
    Implements ICollectionFixture(Of DesignerSession)
End Class

Public Class DesignerSession
    Implements IDisposable
    Public Sub Dispose() Implements IDisposable.Dispose
        Designer.WaitForCheck()
    End Sub
End Class
