''' <summary>The query designer started from the add-in's Tools menu on the active query; the user ends it.</summary>
Public Class ToolsTests

    ''' <summary>
    ''' On its own thread: when the designer shows the query, keeps its title and runs iEnd on it, then closes the message
    ''' boxes until it has closed. Returns the title, the text of a message box (Nothing when none) and whether it closed.
    ''' </summary>
    Private Shared Function WhenDesignerOpens(ByVal iEnd As Action(Of Form)) As Func(Of Tuple(Of String, String, Boolean))
        Dim lTitle As String = Nothing
        Dim lError As String = Nothing
        Dim lClosed As Boolean = False
        Dim lThread As New Threading.Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Do While Now < lUntil
                    Threading.Thread.Sleep(200)
                    Dim lForms As List(Of Form) = New ArrayList(System.Windows.Forms.Application.OpenForms).Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name <> "HostWindow").ToList()
                    Dim lDesigner As Form = lForms.FirstOrDefault(Function(f) f.Name = "QDfMain" AndAlso f.Text.Contains("Sales by Country"))
                    If lDesigner Is Nothing Then Continue Do
                    lTitle = lDesigner.Text
                    lDesigner.BeginInvoke(Sub() iEnd(lDesigner))
                    Do While Now < lUntil AndAlso lDesigner.Visible
                        Threading.Thread.Sleep(200)
                        For Each f As Form In New ArrayList(System.Windows.Forms.Application.OpenForms).Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                            lError = String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                            f.BeginInvoke(Sub() f.Close())
                        Next
                    Loop
                    lClosed = Not lDesigner.Visible
                    Exit Do
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
        Return Function()
                   lThread.Join()
                   Return Tuple.Create(lTitle, lError, lClosed)
               End Function
    End Function

    <Fact>
    Public Sub ToolsMenuStartsTheQueryDesignerOnTheActiveQuery()
        Host.OpenQuery("ZSALES_Q001")
        Dim lEnded As Func(Of Tuple(Of String, String, Boolean)) = WhenDesignerOpens(Sub(d) d.Close())
        Host.RunMacro("MenuToolsQueryDesigner")
        Dim lResult As Tuple(Of String, String, Boolean) = lEnded()
        Assert.Equal("BEx Query Designer - Query: Sales by Country", lResult.Item1)
        Assert.Null(lResult.Item2)
        Assert.True(lResult.Item3)
        Assert.True(Host.Usable())
    End Sub

    <Fact>
    Public Sub ExitAndUseTheQueryOpensItInTheWorkbook()
        Host.OpenQuery("ZSALES_Q001")
        Dim lBook As Object = Host.OnHost(Function() Host.App.ActiveWorkbook)
        ' The menu's Exit and use the query, run as the window's closing runs its Quit command.
        Dim lEnded As Func(Of Tuple(Of String, String, Boolean)) = WhenDesignerOpens(
            Sub(d)
                Dim lManager As Object = d.GetType().GetMethod("CommandManager").Invoke(d, Nothing)
                Dim lCommand As Object = lManager.GetType().GetMethod("CommandGet", {GetType(String)}).Invoke(lManager, {"Exit"})
                lManager.GetType().GetMethod("DoExecuteCommand").Invoke(lManager, {lCommand})
            End Sub)
        Host.RunMacro("MenuToolsQueryDesigner")
        Assert.True(lEnded().Item3)
        Host.WaitForBackend()
        Assert.True(Host.Usable())
        ' The workbook of the query is closed and the query opens anew.
        Assert.True(Host.WaitUntil(Function() Host.App.ActiveWorkbook IsNot lBook AndAlso QueryTests.SheetHolds(745.75)))
    End Sub

End Class
