''' <summary>
''' The properties view of a new query on ZSALES_C1: a property changed through its page's control as the user changes it.
''' </summary>
<Collection("Designer")>
Public Class PropertyTests
    Implements IDisposable

    ''' <summary>
    ''' Each test leaves a new query open, and Dispose discards it after every test so that no query
    ''' carries over to the next one.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Designer.DiscardQuery()
    End Sub

    <Fact>
    Public Sub DescriptionTypedOnTheQueryPageIsTheQuerysText()
        Designer.NewQuery("ZSALES_C1")
        Designer.Execute("PropertiesQuery")
        Designer.WaitForCheck()
        ' Only the visible page counts, and Single fails the test if none or more than one is
        ' shown.
        Dim lPage As QDuPropPageQuery = Designer.All(Designer.App().MainWindow).OfType(Of QDuPropPageQuery)().Single(Function(p) p.Visible)
        Dim lEdit As TextBox = CType(lPage.oTextBoxDescription.Controls.Find("oEdit", True).Single(), TextBox)

        lEdit.Text = "Sales by country"
        ' The text is committed as the user commits it, by leaving the field. WaitForCheck then
        ' lets the designer finish before the query's text is read.
        Designer.Raise(lEdit, "OnLeave", EventArgs.Empty)
        Designer.WaitForCheck()

        Assert.Equal("Sales by country", Designer.App().Query.Text.Value)
    End Sub

    <Fact>
    Public Sub ResultLinesChosenOnTheCharacteristicsPageAreTheDrilldownsSetting()
        Designer.NewQuery("ZSALES_C1")
        ' Country is copied from the InfoProvider tree and pasted onto the Rows tree's root, so
        ' the rows hold a drilldown whose property page can be opened.
        Designer.SelectNode(Node(QDeAreaType.InfoProvider, "Country"))
        Designer.Execute("Copy")
        Designer.SelectNode(Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.Row).Root)
        Designer.Execute("Paste")
        Designer.WaitForCheck()
        Designer.SelectNode(Node(QDeAreaType.Row, "Country"))
        Designer.Execute("ViewProperties")
        Designer.WaitForCheck()
        Dim lPage As QDuPropPageDrilldown = Designer.All(Designer.App().MainWindow).OfType(Of QDuPropPageDrilldown)().Single(Function(p) p.Visible)
        ' Rows.Using(0) is read as the pasted Country drilldown, and its old setting is kept to
        ' prove a change.
        Dim lDrilldown As QDbDrilldown = CType(Designer.App().Query.Sheet.Rows.Using(0), QDbDrilldown)
        Dim lOld As String = lDrilldown.DisplayResult.Value

        ' This flips the dropdown between its first two entries so the value changes whatever it
        ' started as: index 0 becomes 1, and any other index becomes 0.
        lPage.oDisplayResult.oDropDown.SelectedIndex = If(lPage.oDisplayResult.oDropDown.SelectedIndex = 0, 1, 0)
        Designer.WaitForCheck()

        Assert.NotEqual(lOld, lDrilldown.DisplayResult.Value)
        ' Besides changing, the model must hold exactly the value that the page's control now
        ' shows.
        Assert.Equal(lPage.oDisplayResult.Value, lDrilldown.DisplayResult.Value)
    End Sub

    ''' <summary>
    ''' Returns the first node with this text in the tree of the given area; Single throws unless
    ''' exactly one tree has that area, and First throws if no node matches.
    ''' </summary>
    Private Shared Function Node(ByVal iArea As QDeAreaType, ByVal iText As String) As QDbViewNode
        Return Designer.Nodes(Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = iArea).Root).First(Function(n) n.Text = iText)
    End Function
End Class
