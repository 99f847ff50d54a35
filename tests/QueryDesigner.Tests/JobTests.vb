''' <summary>The query designer's jobs, each run through its command as the main window's command manager runs it.</summary>
<Collection("Designer")>
Public Class JobTests

    <Fact>
    Public Sub NewQueryOnAnInfoProviderFillsTheInfoProviderView()
        Designer.NewQuery("ZSALES_C1")
        Assert.Equal("ZSALES_C1", Designer.App().Query.InfoProvider.Name.Value)
        Dim lTree As QDuHeaderTree = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.InfoProvider)
        Assert.Equal("Sales Cube", lTree.Root.Text)
        Assert.Equal(2, Designer.App().Query.InfoProvider.Dimensions.Count)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        Designer.App()
        Dim lShown As String = ""
        Dim lDriver As New Designer(Function()
                                        Dim lForm As Form = Designer.TopForm()
                                        If lForm Is Nothing OrElse TypeOf lForm Is QDfMain Then Return False
                                        lShown = lForm.Name
                                        lForm.BeginInvoke(New MethodInvoker(AddressOf lForm.Close))
                                        Return True
                                    End Function)
        Designer.Execute("About")
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.NotEqual("", lShown)
    End Sub
End Class
