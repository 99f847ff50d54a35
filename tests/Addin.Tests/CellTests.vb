Imports System.Threading
Imports System.Reflection

''' <summary>Jobs in the cells of a query's grid: F4 value help below an input-ready grid, the cell context menu's commands, the local formula dialog, drag and drop, clicks and Back.</summary>
Public Class CellTests

    ''' <summary>When the selector dialog opens, picks the value row with the text once the list shows it, adds it and presses OK.</summary>
    Private Shared Sub PickWhenAsked(ByVal iText As String)
        Dim lThread As New Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Dim lStep As Integer = 0
                Do While Now < lUntil AndAlso lStep < 3
                    Thread.Sleep(200)
                    For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                        If lForm.Name <> "SelUIDialogForm" OrElse Not lForm.Visible Then Continue For
                        lForm.Invoke(Sub()
                                         If lStep = 0 Then
                                             Dim lList As ListView = TryCast(Host.Find(lForm, "mTableView"), ListView)
                                             If lList Is Nothing Then Return
                                             For Each lItem As ListViewItem In lList.Items
                                                 If lItem.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(s) s.Text = iText) Then
                                                     lList.SelectedItems.Clear()
                                                     lItem.Selected = True
                                                     lStep = 1
                                                 End If
                                             Next
                                         Else
                                             Dim lButton As Button = CType(Host.Find(lForm, If(lStep = 1, "btnAddToSel", "btnOK")), Button)
                                             If lButton.Enabled Then
                                                 lButton.PerformClick()
                                                 lStep += 1
                                             End If
                                         End If
                                     End Sub)
                    Next
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
    End Sub

    <Fact>
    Public Sub F4BelowAnInputReadyGridWritesThePickedValueIntoTheCell()
        Host.OpenQuery("ZSALES_Q003")
        Host.OnHost(Function() Host.App.ActiveSheet.Range("A7").Select())
        PickWhenAsked("France")
        Host.RunMacro("F4ValueHelp")
        Assert.Equal("FR", Host.OnHost(Function() Host.App.ActiveSheet.Range("A7").Value))
    End Sub

    ''' <summary>
    ''' Right-click on the cell without the popup: builds the grid's context menu as the right-click does and runs the
    ''' entry with the text as ShowContextMenu runs the entry that TrackPopupMenu (user32) would return.
    ''' </summary>
    Friend Shared Sub ChooseInContextMenu(ByVal iAddress As String, ByVal iText As String, Optional ByVal iCaption As String = Nothing)
        Host.OnHost(Function()
                        Dim lCommand As Object = MenuCommand(iAddress, iText, iCaption)
                        Dim lGrid As Object = CType(Host.Connect.Application(CStr(Host.App.ActiveWorkbook.Name)).Items, IEnumerable).Cast(Of Object)().First()
                        Dim lThreads As Type = lGrid.GetType().Assembly.GetType("dramevel.bi.et.analyzer.addin.BExThreads")
                        If Not lCommand.UserInteractionThread Then lCommand = Activator.CreateInstance(lThreads.GetNestedType("ProcessExecuteAndRenderExecuter"), {lGrid.Application, lCommand})
                        Return lThreads.GetMethod("Execute", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, {lCommand})
                    End Function)
    End Sub

    ''' <summary>On the host's thread: builds the grid's context menu for the cell as the right-click does; returns the command of the entry with the text (after the caption, if given).</summary>
    Private Shared Function MenuCommand(ByVal iAddress As String, ByVal iText As String, Optional ByVal iCaption As String = Nothing) As Object
        Dim lFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
        Dim lGrid As Object = CType(Host.Connect.Application(CStr(Host.App.ActiveWorkbook.Name)).Items, IEnumerable).Cast(Of Object)().First()
        Dim lAddin As Assembly = lGrid.GetType().Assembly
        Dim lMenu As Object = Activator.CreateInstance(lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemGridContextMenu"), lFlags, Nothing, {lGrid}, Nothing)
        lMenu.GetType().GetMethod("BuildMenu", lFlags).Invoke(lMenu, {Host.App.ActiveSheet.Range(iAddress).Areas})
        Dim lEntries As ArrayList = lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemContextMenu").GetField("pMenuDefList", lFlags).GetValue(lMenu)
        Return (From e As Object In lEntries.Cast(Of Object)().SkipWhile(Function(c) iCaption IsNot Nothing AndAlso c.Text <> iCaption) Where e.Text = iText Select e.Command).First()
    End Function

    <Fact>
    Public Sub ExplainOfADataCellNamesItsCellOfTheResultSet()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A2", "Drill Calendar Year across")
        Host.WaitForBackend()
        ' C2, Germany's revenue of 2025, is the third column of the grid but column 1, row 1 of the result set.
        Dim lCommand As Object = Host.OnHost(Function() MenuCommand("C2", "Explain"))
        Assert.Equal(New Point(1, 1), lCommand.GetType().GetField("pCoordinate", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(lCommand))
    End Sub

    <Fact>
    Public Sub SwapAxesFromTheContextMenuTurnsTheGrid()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A2", "Swap Axes")
        Host.WaitForBackend()
        Assert.Equal("Germany", Host.OnHost(Function() Host.App.ActiveSheet.Range("B1").Value))
        Assert.Equal("Revenue", Host.OnHost(Function() Host.App.ActiveSheet.Range("A2").Value))
    End Sub

    Private Shared Function Column(ByVal iColumn As String, ByVal iRows As Integer) As String
        Return Host.OnHost(Function() String.Join(",", Enumerable.Range(1, iRows).Select(Function(r) CStr(Host.App.ActiveSheet.Range(iColumn & r).Value))))
    End Function

    <Fact>
    Public Sub DrillAcrossFromTheContextMenuAndBackTurnTheGrid()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A2", "Drill Calendar Year across")
        Host.WaitForBackend()
        Assert.Equal("Country,Germany,Germany,France", Column("A", 4))
        Assert.Equal("Calendar Year,2025,2026,2025", Column("B", 4))
        ChooseInContextMenu("B2", "Back")
        Host.WaitForBackend()
        Assert.Equal("Country,Germany,France", Column("A", 3))
        Assert.Equal("Revenue,200.5,135.25", Column("B", 3))
    End Sub

    <Fact>
    Public Sub FilterFromTheContextMenuKeepsTheValueAndRemoveFilterBringsTheOthersBack()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A3", "&Keep Filter Value")
        Host.WaitForBackend()
        Assert.Equal("Country,France,Overall Result,", Column("A", 4))
        ChooseInContextMenu("A2", "Remove Filter")
        Host.WaitForBackend()
        Assert.Equal("Country,Germany,France,Italy", Column("A", 4))
    End Sub

    <Fact>
    Public Sub SelectFilterValueFromTheContextMenuFiltersOnTheValuePickedInTheSelector()
        Host.OpenQuery("ZSALES_Q001")
        PickWhenAsked("France")
        ChooseInContextMenu("A2", "Select Filter Value...")
        Host.WaitForBackend()
        ' The selector's INVOKE_SELECTOR that the data provider sends on is no command the server refuses (it closed the connection).
        Assert.True(dramevel.bi.et.Communication.CommunicationFactory.Connected)
        Assert.Equal("Country,France,Overall Result,", Column("A", 4))
    End Sub

    <Fact>
    Public Sub FilterAndDrillDownFromTheContextMenuThenRemoveDrilldownKeepsTheFilter()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A3", "Calendar Year", "Filter and Drill Down")
        Host.WaitForBackend()
        Assert.Equal("Calendar Year,2025,2026,Overall Result", Column("A", 4))
        Assert.Equal("Revenue,95.25,40,135.25", Column("B", 4))
        ChooseInContextMenu("A2", "Remove Drilldown")
        Host.WaitForBackend()
        Assert.Equal("Revenue,135.25", Column("A", 2))
    End Sub

    <Fact>
    Public Sub SortFromTheContextMenuOrdersTheRows()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A2", "Sort Descending by Key")
        Host.WaitForBackend()
        Assert.Equal("Country,United States,Italy,France,Germany,Overall Result", Column("A", 6))
        ChooseInContextMenu("A2", "Sort Ascending by Text")
        Host.WaitForBackend()
        Assert.Equal("Country,France,Germany,Italy,United States,Overall Result", Column("A", 6))
    End Sub

    ''' <summary>
    ''' A user's drag of one cell onto another in drag-and-drop mode without the window hooks (user32): the processor asks the items
    ''' for the drag source as a press on the active cell does and drops it on the other cell as the button's release does.
    ''' </summary>
    Private Shared Sub DragAndDrop(ByVal iFrom As String, ByVal iTo As String)
        Host.OnHost(Function()
                        Dim lFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
                        Dim lGrid As Object = CType(Host.Connect.Application(CStr(Host.App.ActiveWorkbook.Name)).Items, IEnumerable).Cast(Of Object)().First()
                        Dim lApplication As Object = lGrid.Application
                        Dim lProcessor As Object = lApplication.GetType().GetProperty("DragAndDropProcessor", lFlags).GetValue(lApplication)
                        Dim lType As Type = lProcessor.GetType()
                        Dim lSource As Object = Activator.CreateInstance(lType.GetNestedType("BExDropSource"))
                        Dim lFrom As Object = Host.App.ActiveSheet.Range(iFrom)
                        CType(lType.GetField("DetermineDropSourceEvent", lFlags).GetValue(lProcessor), [Delegate]).DynamicInvoke(CStr(lFrom.Address), CStr(lFrom.Parent.Name), lSource)
                        lType.GetField("pDragSource", lFlags).SetValue(lProcessor, lSource)
                        lType.GetField("pDropAllowed", lFlags).SetValue(lProcessor, True)
                        Return lType.GetMethod("Drop", lFlags).Invoke(lProcessor, {Host.App.ActiveSheet.Range(iTo)})
                    End Function)
        Host.WaitForBackend()
    End Sub

    <Fact>
    Public Sub RowValuesDroppedOnAnotherCharacteristicMoveTheirCharacteristicBehindItWithoutFiltering()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A2", "Drill Calendar Year across")
        Host.WaitForBackend()
        DragAndDrop("A2", "B2")
        ' Calendar Year first, Country behind it, and no filter on Germany, the dragged value.
        Assert.Equal("Calendar Year,2025,2025,2025", Column("A", 4))
        Assert.Equal("Country,Germany,France,United States", Column("B", 4))
    End Sub

    <Fact>
    Public Sub RowValuesDroppedOnADataCellFilterOnThemWithoutAnError()
        Host.OpenQuery("ZSALES_Q001")
        Dim lDialog As Func(Of String) = Host.CloseNextDialog()
        DragAndDrop("A3", "B2")
        Assert.Null(lDialog())
        Assert.Equal("Country,France,Overall Result,", Column("A", 4))
    End Sub

    <Fact>
    Public Sub EnhancedSortEntriesSortAsTheirLabelsSay()
        Host.OpenQuery("ZSALES_Q001")
        ' The grid's enhanced sort, switched on in its context menu settings: its entries for Country, run as ChooseInContextMenu runs one.
        Host.OnHost(Function()
                        Dim lFlags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance
                        Dim lGrid As Object = CType(Host.Connect.Application(CStr(Host.App.ActiveWorkbook.Name)).Items, IEnumerable).Cast(Of Object)().First()
                        Dim lAddin As Assembly = lGrid.GetType().Assembly
                        Dim lEntry As Type = lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemContextMenu+BExEntries")
                        Dim lAlways As Object = [Enum].Parse(lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemContextMenu+BExVisibility"), "Always")
                        lGrid.GetType().GetProperty("ContextMenuEntryVisibility").SetValue(lGrid, lAlways, {[Enum].Parse(lEntry, "SortEnhanced")})
                        Dim lMenu As Object = Activator.CreateInstance(lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemGridContextMenu"), lFlags, Nothing, {lGrid}, Nothing)
                        lMenu.GetType().GetMethod("BuildMenuSortEnhanced", lFlags).Invoke(lMenu, {lGrid.DataProvider.Request.Dimensions.Item("0COUNTRY")})
                        Dim lEntries As ArrayList = lAddin.GetType("dramevel.bi.et.analyzer.addin.BExItemContextMenu").GetField("pMenuDefList", lFlags).GetValue(lMenu)
                        Dim lCommand As Object = (From e As Object In lEntries.Cast(Of Object)() Where e.Text = "Ascending by Text" Select e.Command).First()
                        Dim lThreads As Type = lAddin.GetType("dramevel.bi.et.analyzer.addin.BExThreads")
                        lCommand = Activator.CreateInstance(lThreads.GetNestedType("ProcessExecuteAndRenderExecuter"), {lGrid.Application, lCommand})
                        Return lThreads.GetMethod("Execute", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Static).Invoke(Nothing, {lCommand})
                    End Function)
        Host.WaitForBackend()
        ' By text France comes first; by key (DE, FR, IT, US) Germany would.
        Assert.Equal("Country,France,Germany,Italy,United States,Overall Result", Column("A", 6))
    End Sub

    ''' <summary>When the local formula dialog opens: the formula Price = Revenue / Quantity, OK.</summary>
    Friend Shared Sub EnterPriceFormula()
        Host.WhenFormOpens("BExHWindLocalFormula",
            Sub(f)
                Host.Find(f, "tbxName").Text = "Price"
                Host.Find(f, "tbxText").Text = "'Revenue' / 'Quantity'"
                CType(Host.Find(f, "btnOkay"), Button).PerformClick()
            End Sub)
    End Sub

    <Fact>
    Public Sub LocalFormulaFromTheContextMenuAddsAComputedColumn()
        Host.OpenQuery("ZSALES_Q001")
        EnterPriceFormula()
        ChooseInContextMenu("B1", "Add local formula")
        Host.WaitForBackend()
        Assert.Equal("Price", Host.OnHost(Function() Host.App.ActiveSheet.Range("D1").Value))
        Assert.Equal(12.53, Host.OnHost(Function() Host.App.ActiveSheet.Range("D2").Value))
    End Sub

    <Fact>
    Public Sub LocalFormulaReadsItsDecimalPointUnderACultureWithADecimalComma()
        Host.OpenQuery("ZSALES_Q001")
        ' The dialog's thread writes decimals with a comma, as a German user's does.
        Host.WhenFormOpens("BExHWindLocalFormula",
            Sub(f)
                Dim lCulture As Globalization.CultureInfo = Thread.CurrentThread.CurrentCulture
                Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
                Host.Find(f, "tbxName").Text = "Share"
                Host.Find(f, "tbxText").Text = "'Revenue' / 2.5"
                CType(Host.Find(f, "btnOkay"), Button).PerformClick()
                Thread.CurrentThread.CurrentCulture = lCulture
            End Sub)
        ChooseInContextMenu("B1", "Add local formula")
        Host.WaitForBackend()
        ' Germany's revenue 200.5 / 2.5, not / 25.
        Assert.Equal(80.2, Host.OnHost(Function() Host.App.ActiveSheet.Range("D2").Value))
    End Sub

    <Fact>
    Public Sub ClickAndRightClickIntoTheGridLeaveTheHostRunning()
        Host.OpenQuery("ZSALES_Q001")
        Dim lDialog As Func(Of String) = Host.CloseNextDialog()
        ' With drag and drop allowed a click into the grid hooks the sheet's windows; a right-click pops the menu up. Both need user32.
        Host.OnHost(Function() Host.App.ActiveSheet.Range("B3").Select())
        Host.OnHost(Function() Host.App.GetType().GetMethod("RightClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Host.App, {Host.App.ActiveSheet.Range("B3")}))
        Assert.Null(lDialog())
    End Sub

    <Fact>
    Public Sub BackUndoesTheQueryPropertiesOkAndThenTheNavigationBeforeIt()
        Host.OpenQuery("ZSALES_Q001")
        ChooseInContextMenu("A3", "&Keep Filter Value")
        Host.WaitForBackend()
        ' The query properties of a data cell: Calendar Year from the free characteristics into the rows, OK (each property is a command of its own).
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExHWindQueryProperties",
            Function(f)
                CType(Host.Find(f, "lbxSlicer"), ListBox).SelectedIndex = 0
                Return True
            End Function, ViewTests.Click("btnMoveSlicerToRow"), ViewTests.Click("btnOk"))
        Host.DoubleClick("B2")
        Assert.True(lDone())
        Host.WaitForBackend()
        Assert.Equal("Calendar Year", Host.OnHost(Function() Host.App.ActiveSheet.Range("B1").Value))
        ChooseInContextMenu("A2", "Back")
        Host.WaitForBackend()
        Assert.Equal("Country,France,Overall Result,", Column("A", 4))
        ChooseInContextMenu("A2", "Back")
        Host.WaitForBackend()
        Assert.Equal("Country,Germany,France,Italy", Column("A", 4))
    End Sub

End Class
