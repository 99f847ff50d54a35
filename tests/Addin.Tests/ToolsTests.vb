''' <summary>The query designer started from the add-in's Tools menu on the active query.</summary>
Public Class ToolsTests

    <Fact>
    Public Sub ToolsMenuStartsTheQueryDesignerOnTheActiveQuery()
        Host.LogOnWhenAsked()
        Host.OnHost(Function()
                        Host.Connect.RunQuery("ZSALES_Q001")
                        Return True
                    End Function)
        Host.WaitForBackend()
        Dim lTitle As String = Nothing
        Dim lThread As New Threading.Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Do While Now < lUntil
                    Threading.Thread.Sleep(200)
                    Dim lForms As List(Of Form) = New ArrayList(System.Windows.Forms.Application.OpenForms).Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.GetType().Name <> "HostWindow").ToList()
                    Dim lDesigner As Form = lForms.FirstOrDefault(Function(f) f.Name = "QDfMain" AndAlso f.Text.Contains("Sales by Country"))
                    If lDesigner Is Nothing Then Continue Do
                    Threading.Thread.Sleep(1000)
                    lTitle = lDesigner.Text
                    For Each f As Form In New ArrayList(System.Windows.Forms.Application.OpenForms).Cast(Of Form)().Reverse()
                        If f.GetType().Name <> "HostWindow" Then f.Invoke(Sub() f.Close())
                    Next
                    Exit Do
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
        Host.RunMacro("MenuToolsQueryDesigner")
        lThread.Join()
        Assert.Equal("BEx Query Designer - Query: Sales by Country", lTitle)
    End Sub

End Class
