' Tests of a new query's layout drive the designer through its trees and commands and then check
' the query model. Drag raises the source tree's item-drag event and keeps the dragged node and
' the allowed effects in shared fields, so a DropOn call has to follow it; DropOn reads those
' fields to raise drag-over and drag-drop on the target tree. Run executes a named command, and
' Pick executes an undo or redo list entry; both wait for the background check, so each assertion
' sees the finished state. Texts reduces an element's members to drilldown characteristic names or
' plain texts, which the assertions compare.
Imports Syncfusion.Windows.Forms.Tools

''' <summary>
''' The layout of a new query on ZSALES_C1: drag and drop from the InfoProvider view through the trees' own drag events,
''' structures, remove, undo and redo, cut, copy and paste, each through the commands as the command manager runs them.
''' </summary>
<Collection("Designer")>
Public Class LayoutTests
    Implements IDisposable

    Public Sub Dispose() Implements IDisposable.Dispose
        ' xUnit disposes the instance after each test; discarding the query keeps one test's
        ' layout from reaching the next.
        Designer.DiscardQuery()
    End Sub

    <Fact>
    Public Sub CharacteristicsAndKeyFiguresDraggedToRowsColumnsAndFilter()
        Designer.NewQuery("ZSALES_C1")
        Dim lProvider As QDuHeaderTree = Tree(QDeAreaType.InfoProvider)

        Drag(Node(lProvider, "Country"))
        DropOn(Tree(QDeAreaType.Row).Root)
        Drag(Node(lProvider, "Revenue"))
        DropOn(Tree(QDeAreaType.Column).Root)
        Drag(Node(lProvider, "Quantity"))
        ' Quantity is dropped on the Revenue node rather than on the root, which puts it into the
        ' same structure after Revenue, as the assertion expects.
        DropOn(Node(Tree(QDeAreaType.Column), "Revenue"))
        Drag(Node(lProvider, "Calendar Year"))
        DropOn(Tree(QDeAreaType.FilterSpace).Root)

        Dim lQuery As QDbQuery = Designer.App().Query
        Assert.Equal({"0COUNTRY"}, Texts(lQuery.Sheet.Rows))
        ' The key figures brought a single structure into the columns, so Single checks that the
        ' columns hold exactly that one element.
        Dim lStructure As QDbElement = Assert.Single(lQuery.Sheet.Columns.Using.Cast(Of QDbElement)())
        Assert.Equal({"Revenue", "Quantity"}, Texts(lStructure))
        Assert.Equal({"0CALYEAR"}, Texts(lQuery.Filter.FilterSpace))
        ' the key figures' structure characteristic comes with the InfoProvider's InfoObjects
        Assert.DoesNotContain(QDbMessageManager.MessageList.Cast(Of QDbMessage)(), Function(m) m.MessageType = QDeMessageType.Error)
    End Sub

    <Fact>
    Public Sub NewStructureInTheRowsTakesANewSelection()
        Designer.NewQuery("ZSALES_C1")
        Dim lRows As QDuHeaderTree = Tree(QDeAreaType.Row)

        Designer.SelectNode(lRows.Root)
        Run("NewStructure")
        ' Assert.IsType requires exactly QDbStructure, not a subclass, and returns the element as
        ' that type.
        Dim lStructure As QDbStructure = Assert.IsType(Of QDbStructure)(Assert.Single(Designer.App().Query.Sheet.Rows.Using.Cast(Of QDbElement)()))
        Designer.SelectNode(Designer.Nodes(lRows.Root).Single(Function(n) n.ModelObject Is lStructure))
        Run("NewSelection")

        Assert.IsType(Of QDbStructureMemberSelection)(Assert.Single(lStructure.Using.Cast(Of QDbElement)()))
    End Sub

    <Fact>
    Public Sub RemoveTakesTheSelectedElementOutOfTheQuery()
        Designer.NewQuery("ZSALES_C1")
        Drag(Node(Tree(QDeAreaType.InfoProvider), "Revenue"))
        DropOn(Tree(QDeAreaType.Column).Root)
        Drag(Node(Tree(QDeAreaType.InfoProvider), "Quantity"))
        DropOn(Node(Tree(QDeAreaType.Column), "Revenue"))

        Designer.SelectNode(Node(Tree(QDeAreaType.Column), "Revenue"))
        Run("RemoveModelObject")

        ' After the remove, the columns still hold their one structure, which now contains only
        ' Quantity.
        Assert.Equal({"Quantity"}, Texts(Designer.App().Query.Sheet.Columns.Using.Cast(Of QDbElement)().Single()))
    End Sub

    <Fact>
    Public Sub UndoAndRedoADropAndARemove()
        Designer.NewQuery("ZSALES_C1")
        Dim lRows As QDbElement = Designer.App().Query.Sheet.Rows
        Drag(Node(Tree(QDeAreaType.InfoProvider), "Country"))
        DropOn(Tree(QDeAreaType.Row).Root)

        ' The newest undo entry is the drop, so undoing it empties the rows, and redo puts Country
        ' back.
        Undo()
        Assert.Empty(Texts(lRows))
        Redo()
        Assert.Equal({"0COUNTRY"}, Texts(lRows))

        Designer.SelectNode(Node(Tree(QDeAreaType.Row), "Country"))
        Run("RemoveModelObject")
        Assert.Empty(Texts(lRows))
        ' One undo reverses only the remove, leaving the redone drop in place.
        Undo()
        Assert.Equal({"0COUNTRY"}, Texts(lRows))
    End Sub

    <Fact>
    Public Sub CopyAndCutArePastedAtTheSelectedTarget()
        Designer.NewQuery("ZSALES_C1")
        Drag(Node(Tree(QDeAreaType.InfoProvider), "Country"))
        DropOn(Tree(QDeAreaType.Row).Root)
        Dim lQuery As QDbQuery = Designer.App().Query

        Designer.SelectNode(Node(Tree(QDeAreaType.Row), "Country"))
        Run("Copy")
        Designer.SelectNode(Tree(QDeAreaType.FilterSpace).Root)
        Run("Paste")
        ' Copy leaves the source in place, so Country is now in both the filter and the rows.
        Assert.Equal({"0COUNTRY"}, Texts(lQuery.Filter.FilterSpace))
        Assert.Equal({"0COUNTRY"}, Texts(lQuery.Sheet.Rows))

        Designer.SelectNode(Node(Tree(QDeAreaType.Row), "Country"))
        Run("Cut")
        Designer.SelectNode(Tree(QDeAreaType.Column).Root)
        Run("Paste")
        ' Cut takes Country out of the rows, and the paste puts it into the columns.
        Assert.Empty(Texts(lQuery.Sheet.Rows))
        Assert.Equal({"0COUNTRY"}, Texts(lQuery.Sheet.Columns))
    End Sub

    <Fact>
    Public Sub KeyFigureCopiedInItsStructureIsPastedAsANewMember()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        ' The stored query's columns hold one structure; its members are Revenue and then
        ' Quantity, as the expected texts below show.
        Dim lStructure As QDbElement = Designer.App().Query.Sheet.Columns.Using.Cast(Of QDbElement)().Single()
        Dim lRevenue As QDbElement = CType(Node(Tree(QDeAreaType.Column), "Revenue").ModelObject, QDbElement)

        Designer.SelectNode(Node(Tree(QDeAreaType.Column), "Revenue"))
        Run("Copy")
        Designer.SelectNode(Node(Tree(QDeAreaType.Column), "Quantity"))
        ' Pasting on Quantity adds the copy after it, at index 2, giving Revenue, Quantity,
        ' Revenue.
        Run("Paste")

        Assert.Equal({"Revenue", "Quantity", "Revenue"}, Texts(lStructure))
        ' NotSame shows that the paste created a new member and did not add the same object a
        ' second time.
        Assert.NotSame(lRevenue, lStructure.Using(2))
    End Sub

    <Fact>
    Public Sub CalendarYearMovedIntoTheRowsOfAStoredQueryIsSavedAndOpensAgain()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        ' In the stored query, Calendar Year is taken from the aggregated area, not from the
        ' InfoProvider tree.
        Drag(Node(Tree(QDeAreaType.Aggregated), "Calendar Year"))
        DropOn(Tree(QDeAreaType.Row).Root)
        Assert.Equal({"0COUNTRY", "0CALYEAR"}, Texts(Designer.App().Query.Sheet.Rows))

        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
        Designer.Execute("SaveQuery")
        ' A new query is opened before the load, so the second load reads the saved state from the
        ' server.
        Designer.NewQuery("ZSALES_C1")
        Designer.App().SyncLoadQuery("ZSALES_Q001")

        Assert.Equal({"0COUNTRY", "0CALYEAR"}, Texts(Designer.App().Query.Sheet.Rows))
    End Sub

    <Fact>
    Public Sub SelectingTheFirstInverseFormulaOfAGroupOffersDownButNotUp()
        Dim lInverse As List(Of QDbElement) = InverseGroup()

        SelectInGroup(lInverse(0))

        ' SelectInGroup's CalculateContext sets the commands' Enabled flags for the selected
        ' inverse formula; the first one can move down but not up.
        Assert.True(QDbApplicationData.Commands().Item("InverseFormulaDown").Enabled)
        Assert.False(QDbApplicationData.Commands().Item("InverseFormulaUp").Enabled)
    End Sub

    <Fact>
    Public Sub InverseFormulaMovedDownTakesOnePlaceInItsGroup()
        Dim lInverse As List(Of QDbElement) = InverseGroup()

        SelectInGroup(lInverse(0))
        Run("InverseFormulaDown")

        Dim lGroup As IQDFormulaInverse = CType(lInverse(0), IQDFormulaInverse).GroupParent
        ' Moving the first member down swaps it with the second, so the order becomes 1, 0, 2.
        Assert.Equal({lInverse(1), lInverse(0), lInverse(2)}, lGroup.Group().Cast(Of QDbElement)())
    End Sub

    ''' <summary>A new query with a formula in its key figure structure and three inverse formulas in the formula's group, made as Create Inverse Formulas makes them.</summary>
    Private Shared Function InverseGroup() As List(Of QDbElement)
        Designer.NewQuery("ZSALES_C1")
        Drag(Node(Tree(QDeAreaType.InfoProvider), "Revenue"))
        DropOn(Tree(QDeAreaType.Column).Root)
        Dim lStructure As QDbStructure = CType(Designer.App().Query.Sheet.Columns.Using(0), QDbStructure)
        Dim lFormula As New QDbStructureMemberFormula()
        lStructure.UsingAdd(lFormula)
        ' The formula acts as the group through its IQDFormulaInverse interface.
        Dim lGroup As IQDFormulaInverse = lFormula
        Dim lInverse As New List(Of QDbElement)
        For i As Integer = 1 To 3
            ' Each inverse refers to Revenue, the structure's first member, and is linked both
            ' ways: it is added to the group, and the group is set as its parent. The tests read
            ' both links, through Group() and GroupParent.
            Dim lMember As IQDFormulaInverse = lGroup.CreateInverse()
            lMember.InversionReference = lStructure.Using(0)
            lGroup.GroupAdd(lMember)
            lMember.GroupParent = lGroup
            lInverse.Add(CType(lMember, QDbElement))
        Next
        Return lInverse
    End Function

    ''' <summary>Selects the inverse formula in its formula's group tree (the formula's properties show it), as a click there does.</summary>
    Private Shared Sub SelectInGroup(ByVal iInverse As QDbElement)
        Dim lFormula As QDbElement = CType(CType(iInverse, IQDFormulaInverse).GroupParent, QDbElement)
        ' The formula displayed in the FormulaGroup area gives a root node whose children are the
        ' group's members.
        Dim lRoot As QDbViewNode = CType(lFormula.ToDisplay(New QDbDisplayContext(QDeAreaType.FormulaGroup)), QDbViewNode)
        Dim lViews As New QDcView("LayoutTests")
        lViews.Add(Designer.Nodes(lRoot).First(Function(n) n.ModelObject Is iInverse))
        ' The context is calculated for the FormulaGroup area with this one node, as a click in
        ' that tree would, and that sets which commands are enabled.
        Designer.App().CurrentCommandManager.CalculateContext(lViews, QDeAreaType.FormulaGroup)
    End Sub

    ''' <summary>Runs the command as its menu item does, which only an enabled command offers.</summary>
    Private Shared Sub Run(ByVal iCommand As String)
        ' Failing on a disabled command keeps a test from doing what the menu would not let a user
        ' do.
        Assert.True(QDbApplicationData.Commands().Item(iCommand).Enabled, iCommand & " is disabled")
        Designer.Execute(iCommand)
        Designer.WaitForCheck()
    End Sub

    ''' <summary>Picks the newest entry of the undo list (the undo button offers it only to debug users).</summary>
    Private Shared Sub Undo()
        Pick(Designer.App().MainWindow.barUndoList)
    End Sub

    Private Shared Sub Redo()
        Pick(Designer.App().MainWindow.barRedoList)
    End Sub

    Private Shared Sub Pick(ByVal iList As Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem)
        Assert.NotEmpty(iList.ChildCaptions)
        ' BarItem's Clicked is not public, so reflection calls it on the list, passing 0 to pick
        ' the first, newest entry.
        GetType(Syncfusion.Windows.Forms.Tools.XPMenus.BarItem).GetMethod("Clicked", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(iList, {0})
        Designer.WaitForCheck()
    End Sub

    Private Shared Function Texts(ByVal iElement As QDbElement) As String()
        ' Drilldowns are listed by their characteristic's technical name, such as 0COUNTRY, and
        ' other members by their resolved plain text, such as Revenue.
        Return iElement.Using.Cast(Of QDbElement)().Select(Function(e) If(TypeOf e Is QDbDrilldown, CType(e, QDbDrilldown).Characteristic.Name.Value, e.Text.ValueResolvedPlain)).ToArray()
    End Function

    Private Shared Function Tree(ByVal iArea As QDeAreaType) As QDuHeaderTree
        Return Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = iArea)
    End Function

    Private Shared Function Node(ByVal iTree As QDuHeaderTree, ByVal iText As String) As QDbViewNode
        Return Designer.Nodes(iTree.Root).First(Function(n) n.Text = iText)
    End Function

    ''' <summary>Starts a drag of the node as its tree does once the mouse moves with the button down.</summary>
    Private Shared Sub Drag(ByVal iNode As QDbViewNode)
        Dim lTree As QDuHeaderTree = HeaderTree(iNode)
        ' The tree is given the selection and messages are pumped, so SelectedViewNodes sees it
        ' when the drag arguments are built.
        lTree.trvTree.SelectedNode = iNode
        System.Windows.Forms.Application.DoEvents()
        Dim lArgs As New QDaDragDropEventArgs(lTree.SelectedViewNodes(True), MouseButtons.Left)
        Designer.Raise(lTree, "OnItemDrag", lArgs)
        ' The dragged node and the allowed effects are kept in shared fields for the DropOn call
        ' that must follow.
        msDragged = {CType(iNode, TreeNodeAdv)}
        msEffects = lArgs.AllowedDragDropEffects
    End Sub
    Private Shared msDragged() As TreeNodeAdv
    Private Shared msEffects As DragDropEffects

    ''' <summary>
    ''' Moves the dragged nodes over the lower edge of the target node (below the last node for a tree's root) and drops
    ''' them there, through the target tree's own drag events; its tab is brought to the front first.
    ''' </summary>
    Private Shared Sub DropOn(ByVal iTarget As QDbViewNode)
        Dim lTree As QDiTree = CType(iTarget.TreeView, QDiTree)
        Designer.Front(iTarget)
        Dim lBounds As Rectangle = iTarget.Bounds
        ' A root has empty bounds, so the point lies 2 pixels in from the bottom-left of the
        ' tree's client area, below the last node; for any other node, it lies 2 pixels inside the
        ' node's lower-left corner.
        Dim lPoint As Point = lTree.PointToScreen(If(lBounds.IsEmpty, New Point(2, lTree.ClientSize.Height - 2), New Point(lBounds.Left + 2, lBounds.Bottom - 2)))
        Dim lData As New DataObject(msDragged)
        Dim lOver As DragEventArgs = Nothing
        ' Drag-over is raised twice, with new arguments each time; the drop uses the effect the
        ' last one set, and there is no drop when that effect is None.
        For i As Integer = 1 To 2
            lOver = New DragEventArgs(lData, 0, lPoint.X, lPoint.Y, msEffects, DragDropEffects.None)
            Designer.Raise(lTree, "OnDragOver", lOver)
        Next
        If lOver.Effect <> DragDropEffects.None Then
            Designer.Raise(lTree, "OnDragDrop", New DragEventArgs(lData, 0, lPoint.X, lPoint.Y, msEffects, lOver.Effect))
        End If
        ' Pumping messages and waiting for the check let the drop's work finish before the test
        ' reads the query.
        System.Windows.Forms.Application.DoEvents()
        Designer.WaitForCheck()
    End Sub

    Private Shared Function HeaderTree(ByVal iNode As TreeNodeAdv) As QDuHeaderTree
        Return Designer.Trees().Single(Function(t) t.trvTree Is iNode.TreeView)
    End Function
End Class
