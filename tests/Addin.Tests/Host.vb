Imports System.Threading

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The spreadsheet host stand-in started in this process, as BExAnalyzer.exe starts Excel.exe: its window
''' thread loads BExAddin.dll beside it, creates BExConnect and calls SetExcel. Macros run on that thread.
''' </summary>
Friend Module Host

    Private psApp As Object
    Private psWindow As Form

    ''' <summary>The host's application object once the add-in is started.</summary>
    Friend ReadOnly Property App() As Object
        Get
            If psApp Is Nothing Then Start()
            Return psApp
        End Get
    End Property

    Private Sub Start()
        Dim lThread As New Thread(Sub() Excel.HostProgram.Main())
        lThread.SetApartmentState(ApartmentState.STA)
        lThread.IsBackground = True
        lThread.Start()
        Dim lField As Reflection.FieldInfo = GetType(Excel.HostProgram).GetField("psApp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static)
        Dim lUntil As Date = Now.AddSeconds(60)
        Do While Now < lUntil
            Thread.Sleep(200)
            For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                If lForm.GetType().Name = "HostWindow" AndAlso lForm.Visible Then psWindow = lForm
            Next
            If psWindow IsNot Nothing Then
                ' The add-in is started when its toolbars are in place.
                Dim lStarted As Boolean = CBool(psWindow.Invoke(Function() HasBar("BEx Analysis Toolbox")))
                If lStarted Then
                    psApp = lField.GetValue(Nothing)
                    Return
                End If
            End If
        Loop
        Throw New TimeoutException("The host did not start the add-in.")
    End Sub

    Private Function HasBar(ByVal iName As String) As Boolean
        Dim lApp As Object = GetType(Excel.HostProgram).GetField("psApp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        For Each lBar As Object In lApp.CommandBars
            If lBar.Name = iName Then Return True
        Next
        Return False
    End Function

    ''' <summary>Runs the macro of the macro workbook on the host's thread, as a command bar or cell formula does.</summary>
    Friend Function RunMacro(ByVal iMacro As String, ByVal ParamArray iArgs() As Object) As Object
        Dim lApp As Object = App
        Dim lArgs As New List(Of Object) From {"BExAnalyzer.xla!" & iMacro}
        lArgs.AddRange(iArgs)
        Return psWindow.Invoke(Function() CallByName(lApp, "Run", CallType.Method, lArgs.ToArray()))
    End Function

    ''' <summary>The add-in's BExConnect that the host created.</summary>
    Friend ReadOnly Property Connect() As Object
        Get
            Dim lApp As Object = App
            Return AddIn
        End Get
    End Property

    ''' <summary>The add-in's BExConnect, wherever the macro workbook started it (also in a precalculation's application).</summary>
    Friend ReadOnly Property AddIn() As Object
        Get
            Return GetType(Excel.HostProgram).GetField("psConnect", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing)
        End Get
    End Property

    ''' <summary>Waits until the condition, looked at on the host's thread, holds (background actions finish on their own).</summary>
    Friend Function WaitUntil(ByVal iCondition As Func(Of Boolean)) As Boolean
        Dim lUntil As Date = Now.AddSeconds(60)
        Do While Now < lUntil
            Thread.Sleep(200)
            Try
                If CBool(psWindow.Invoke(iCondition)) Then Return True
            Catch ex As Exception
            End Try
        Loop
        Return False
    End Function

    ''' <summary>Waits for the add-in's background action and its status bar animation (BExThreads), after which a new action is taken (the animation's thread stands unstarted until the first action).</summary>
    Friend Sub WaitForBackend()
        Dim lThreads As Type = GetType(dramevel.bi.et.analyzer.addin.BExConnect).Assembly.GetType("dramevel.bi.et.analyzer.addin.BExThreads")
        For Each lName As String In {"psBackendThread", "psStatusBarThread"}
            Dim lThread As Thread = CType(lThreads.GetField(lName, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), Thread)
            If lThread IsNot Nothing AndAlso (lThread.ThreadState And ThreadState.Unstarted) = 0 Then lThread.Join(60000)
        Next
    End Sub

    ''' <summary>Clicks the toolbar button with the tag on the host's thread, as the host window does.</summary>
    Friend Sub ClickButton(ByVal iBar As String, ByVal iTag As String)
        OnHost(Function()
                   Dim lButton As Object = App.CommandBars(iBar).Controls(iTag)
                   Return lButton.GetType().GetMethod("RaiseClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lButton, Nothing)
               End Function)
    End Sub

    ''' <summary>Runs an action on the host's thread.</summary>
    Friend Function OnHost(Of T)(ByVal iFunction As Func(Of T)) As T
        Dim lApp As Object = App
        Return CType(psWindow.Invoke(iFunction), T)
    End Function

    ''' <summary>When a form with the name opens (and iReady holds for it), runs iAction on it on its own thread (a modal dialog blocks the macro until it closes).</summary>
    Friend Sub WhenFormOpens(ByVal iName As String, ByVal iAction As Action(Of Form), Optional ByVal iReady As Func(Of Form, Boolean) = Nothing)
        Dim lThread As New Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Do While Now < lUntil
                    Thread.Sleep(100)
                    For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                        ' Mono gives a form its thread only after its Load: until then Invoke runs here, beside the Load.
                        If lForm.Name = iName AndAlso lForm.Visible AndAlso lForm.InvokeRequired AndAlso (iReady Is Nothing OrElse CBool(lForm.Invoke(Function() iReady(lForm)))) Then
                            lForm.Invoke(Sub() iAction(lForm))
                            Return
                        End If
                    Next
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
    End Sub

    ''' <summary>Closes the next form that opens beside the host window and returns its type name (Nothing when none opens).</summary>
    Friend Function CloseNextDialog() As Func(Of String)
        Dim lSeen As String = Nothing
        Dim lThread As New Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Do While Now < lUntil AndAlso lSeen Is Nothing
                    Thread.Sleep(100)
                    For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                        If lForm IsNot psWindow AndAlso lForm.Visible AndAlso lForm.InvokeRequired Then
                            lSeen = lForm.GetType().Name
                            lForm.Invoke(Sub() lForm.Close())
                            Exit For
                        End If
                    Next
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
        Return Function()
                   lThread.Join()
                   Return lSeen
               End Function
    End Function

    ''' <summary>The host window takes clicks within 10 s (under Mono a modal dialog that is only hidden leaves its owner disabled for good).</summary>
    Friend Function Usable() As Boolean
        Dim lUntil As Date = Now.AddSeconds(10)
        Do Until OnHost(Function() psWindow.Enabled) OrElse Now > lUntil
            Thread.Sleep(100)
        Loop
        Return OnHost(Function() psWindow.Enabled)
    End Function

    ''' <summary>A user's double-click on the cell of the active sheet: the pointer over it in the host's grid, each click to the control under the pointer (a cell's edit box takes it); returns whether the add-in cancelled the cell edit.</summary>
    Friend Function DoubleClick(ByVal iAddress As String) As Boolean
        Return OnHost(Function()
                          Dim lGrid As DataGridView = CType(Find(psWindow, "SheetGrid"), DataGridView)
                          Dim lCell As Object = App.ActiveSheet.Range(iAddress)
                          Dim lBounds As Rectangle = lGrid.GetCellDisplayRectangle(CInt(lCell.Column) - 1, CInt(lCell.Row) - 1, False)
                          Dim lScreen As Point = lGrid.PointToScreen(New Point(lBounds.X + lBounds.Width \ 2, lBounds.Y + lBounds.Height \ 2))
                          Cursor.Position = lScreen
                          For lClicks As Integer = 1 To 2
                              Dim lTarget As Control = lGrid
                              Do While lTarget.GetChildAtPoint(lTarget.PointToClient(lScreen)) IsNot Nothing
                                  lTarget = lTarget.GetChildAtPoint(lTarget.PointToClient(lScreen))
                              Loop
                              Dim lArgs As New MouseEventArgs(MouseButtons.Left, lClicks, lTarget.PointToClient(lScreen).X, lTarget.PointToClient(lScreen).Y, 0)
                              For Each lEvent As String In If(lClicks = 1, {"OnMouseDown", "OnMouseUp"}, {"OnMouseDown", "OnDoubleClick", "OnMouseUp"})
                                  GetType(Control).GetMethod(lEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lTarget, {If(lEvent = "OnDoubleClick", EventArgs.Empty, lArgs)})
                              Next
                          Next
                          Return Not lGrid.IsCurrentCellInEditMode
                      End Function)
    End Function

    Friend Function Find(ByVal iParent As Control, ByVal iName As String) As Control
        Dim lFound() As Control = iParent.Controls.Find(iName, True)
        If lFound.Length = 0 Then Return Nothing
        Return lFound(0)
    End Function

    ''' <summary>Opens the query into a new workbook as the add-in's RunQuery does, logging on when asked, and waits for its grid.</summary>
    Friend Sub OpenQuery(ByVal iQuery As String)
        LogOnWhenAsked()
        OnHost(Function()
                   Connect.RunQuery(iQuery)
                   Return True
               End Function)
        WaitForBackend()
    End Sub

    ''' <summary>Fills the logon dialog with the server stand-in's test user.</summary>
    Friend Sub LogOnWhenAsked()
        WhenFormOpens("LogonDialog",
            Sub(f)
                ' Another test's watcher may have answered this dialog already.
                If Find(f, "txtUser") Is Nothing Then Return
                Find(f, "txtUser").Text = "testuser"
                Find(f, "txtPassword").Text = "test1234"
                CType(Find(f, "btnOK"), Button).PerformClick()
            End Sub)
    End Sub

End Module
