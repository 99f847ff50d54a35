''' <summary>Help menu: the about box.</summary>
Public Class AboutTests

    <Fact>
    Public Sub AboutMacroShowsTheAboutBox()
        Host.OnHost(Function() Host.App IsNot Nothing)
        ' This is obtained before RunMacro starts the macro, and its result is read only after the
        ' macro has run.
        Dim lSeen As Func(Of String) = Host.CloseNextDialog()
        Host.RunMacro("MenuAbout")
        Assert.NotNull(lSeen())
    End Sub

End Class
