''' <summary>The query designer started from the add-in's Tools menu on the active query; the user closes it.</summary>
Public Class ToolsTests

    <Fact>
    Public Sub ToolsMenuStartsTheQueryDesignerOnTheActiveQuery()
        Host.OpenQuery("ZSALES_Q001")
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
                    lDesigner.BeginInvoke(Sub() lDesigner.Close())
                    Do While Now < lUntil AndAlso System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Contains(lDesigner)
                        Threading.Thread.Sleep(200)
                        For Each f As Form In New ArrayList(System.Windows.Forms.Application.OpenForms).Cast(Of Form)().Where(Function(x) x.GetType().Name = "MessageBoxForm").ToList()
                            lError = String.Join(" ", f.Controls.Cast(Of Control)().Select(Function(c) c.Text))
                            f.BeginInvoke(Sub() f.Close())
                        Next
                    Loop
                    lClosed = Not System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Contains(lDesigner)
                    Exit Do
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
        Host.RunMacro("MenuToolsQueryDesigner")
        lThread.Join()
        Assert.Equal("BEx Query Designer - Query: Sales by Country", lTitle)
        Assert.Null(lError)
        Assert.True(lClosed)
    End Sub

End Class
