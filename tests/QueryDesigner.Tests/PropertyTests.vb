''' <summary>
''' The properties view of a new query on ZSALES_C1: a property changed through its page's control as the user changes it.
''' </summary>
<Collection("Designer")>
Public Class PropertyTests
    Implements IDisposable

    ''' <summary>Leaves a new query behind, the changed one dropped (No to saving it).</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim lDriver As New Designer(Designer.Shown("QDfMessageBox"),
                                    Function()
                                        Dim lNo As Button = Designer.TopForm().Controls.OfType(Of Button)().FirstOrDefault(Function(b) b.DialogResult = DialogResult.No)
                                        If lNo Is Nothing Then Return False
                                        lNo.BeginInvoke(New MethodInvoker(AddressOf lNo.PerformClick))
                                        Return True
                                    End Function)
        Designer.NewQuery("ZSALES_C1")
        Designer.WaitForCheck()
    End Sub

    <Fact>
    Public Sub DescriptionTypedOnTheQueryPageIsTheQuerysText()
        Designer.NewQuery("ZSALES_C1")
        Designer.Execute("PropertiesQuery")
        Designer.WaitForCheck()
        Dim lPage As QDuPropPageQuery = All(Designer.App().MainWindow).OfType(Of QDuPropPageQuery)().Single(Function(p) p.Visible)
        Dim lEdit As TextBox = CType(lPage.oTextBoxDescription.Controls.Find("oEdit", True).Single(), TextBox)

        lEdit.Text = "Sales by country"
        Raise(lEdit, "OnLeave", EventArgs.Empty)
        Designer.WaitForCheck()

        Assert.Equal("Sales by country", Designer.App().Query.Text.Value)
    End Sub

    <Fact>
    Public Sub ResultLinesChosenOnTheCharacteristicsPageAreTheDrilldownsSetting()
        Designer.NewQuery("ZSALES_C1")
        SelectNode(Node(QDeAreaType.InfoProvider, "Country"))
        Designer.Execute("Copy")
        SelectNode(Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.Row).Root)
        Designer.Execute("Paste")
        Designer.WaitForCheck()
        SelectNode(Node(QDeAreaType.Row, "Country"))
        Designer.Execute("ViewProperties")
        Designer.WaitForCheck()
        Dim lPage As QDuPropPageDrilldown = All(Designer.App().MainWindow).OfType(Of QDuPropPageDrilldown)().Single(Function(p) p.Visible)
        Dim lDrilldown As QDbDrilldown = CType(Designer.App().Query.Sheet.Rows.Using(0), QDbDrilldown)
        Dim lOld As String = lDrilldown.DisplayResult.Value

        lPage.oDisplayResult.oDropDown.SelectedIndex = If(lPage.oDisplayResult.oDropDown.SelectedIndex = 0, 1, 0)
        Designer.WaitForCheck()

        Assert.NotEqual(lOld, lDrilldown.DisplayResult.Value)
        Assert.Equal(lPage.oDisplayResult.Value, lDrilldown.DisplayResult.Value)
    End Sub

    ''' <summary>Selects the node as a click on it does (its tab in front).</summary>
    Private Shared Sub SelectNode(ByVal iNode As QDbViewNode)
        Dim lPage As Control = iNode.TreeView
        While Not TypeOf lPage Is TabPage
            lPage = lPage.Parent
        End While
        CType(lPage.Parent, TabControl).SelectedTab = CType(lPage, TabPage)
        iNode.TreeView.SelectedNode = iNode
        System.Windows.Forms.Application.DoEvents()
    End Sub

    Private Shared Function Node(ByVal iArea As QDeAreaType, ByVal iText As String) As QDbViewNode
        Return Nodes(Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = iArea).Root).First(Function(n) n.Text = iText)
    End Function

    Private Shared Function Nodes(ByVal iNode As Syncfusion.Windows.Forms.Tools.TreeNodeAdv) As IEnumerable(Of QDbViewNode)
        Return iNode.Nodes.Cast(Of QDbViewNode)().SelectMany(Function(n) {n}.Concat(Nodes(n)))
    End Function

    Private Shared Function All(ByVal iControl As Control) As IEnumerable(Of Control)
        Return iControl.Controls.Cast(Of Control)().SelectMany(Function(c) {c}.Concat(All(c)))
    End Function

    Private Shared Sub Raise(ByVal iTarget As Object, ByVal iMethod As String, ByVal iArgs As Object)
        Dim lType As Type = iTarget.GetType()
        Dim lMethod As Reflection.MethodInfo = Nothing
        While lMethod Is Nothing
            lMethod = lType.GetMethod(iMethod, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic, Nothing, {iArgs.GetType()}, Nothing)
            lType = lType.BaseType
        End While
        lMethod.Invoke(iTarget, {iArgs})
    End Sub
End Class
