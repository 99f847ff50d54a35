''' <summary>Items inserted from the design toolbox in design mode, and their properties dialogs.</summary>
Public Class DesignItemTests

    ''' <summary>Toolbox button tags and the item classes they insert.</summary>
    Private Shared ReadOnly psItems As String(,) = {
        {"BExItemGrid", "BExItemGrid"}, {"BExItemNavBlock", "BExItemNavBlock"}, {"BExItemFilter", "BExItemFilter"},
        {"BExItemButton", "BExItemButton"}, {"BExItemDropDown", "BExItemDropDownBox"}, {"BExItemCheckBox", "BExItemCheckbox"},
        {"BExItemRadio", "BExItemRadio"}, {"BExItemConditionList", "BExItemConditionList"},
        {"BExItemExceptionList", "BExItemExceptionList"}, {"BExItemText", "BExItemTextElement"}, {"BExItemMessageList", "BExItemMessageList"}}

    Private Shared Function Items() As List(Of Object)
        Return Host.OnHost(Function()
                               Dim lItems As New List(Of Object)
                               For Each lItem As Object In Host.Connect.Application(Host.App.ActiveWorkbook.Name).Items
                                   lItems.Add(lItem)
                               Next
                               Return lItems
                           End Function)
    End Function

    ''' <summary>Inserts the item of the toolbox button at the cell; returns the new item.</summary>
    Friend Shared Function Insert(ByVal iRow As Integer, ByVal iColumn As Integer, ByVal iTag As String) As Object
        Dim lBefore As List(Of Object) = Items()
        Host.OnHost(Function() Host.App.ActiveSheet.Cells(iRow, iColumn).Select())
        Host.ClickButton("BEx Design Toolbox", iTag)
        Host.WaitForBackend()
        Return Items().Except(lBefore).SingleOrDefault()
    End Function

    ''' <summary>Opens the query into a new workbook, then inserts each toolbox item in a free cell of row 10; returns the new items.</summary>
    Private Shared Function InsertAll() As List(Of Object)
        Host.OpenQuery("ZSALES_Q001")
        Dim lNew As New List(Of Object)
        For i As Integer = 0 To psItems.GetLength(0) - 1
            lNew.Add(Insert(10, 2 * i + 1, psItems(i, 0)))
        Next
        Return lNew
    End Function

    Private Shared Function ShapeName(ByVal iItem As Object) As String
        Dim lShape As Object = iItem.GetType().GetProperty("DesignShape", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(iItem)
        Return lShape.Name
    End Function

    ''' <summary>A click on the item's design shape runs its macro with the shape as caller: the item's properties dialog.</summary>
    Private Shared Sub ClickDesignShape(ByVal iItem As Object)
        GetType(Excel.HostProgram).GetField("Caller", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, ShapeName(iItem))
        Host.RunMacro("DesignIconClicked")
    End Sub

    Friend Shared Sub DesignModeOff()
        If Host.OnHost(Function() CInt(Host.App.CommandBars("BEx Design Toolbox").Controls("BExDesignMode").State)) <> 0 Then
            Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        End If
    End Sub

    <Fact>
    Public Sub EachToolboxButtonInsertsItsItemWithItsDesignShape()
        Dim lItems As List(Of Object) = InsertAll()
        Try
            Dim lBook As String = Host.OnHost(Function() CStr(Host.App.ActiveWorkbook.Name))
            For i As Integer = 0 To psItems.GetLength(0) - 1
                Assert.Equal(psItems(i, 1), lItems(i)?.GetType().Name)
                Assert.NotNull(Host.RunMacro("GetShape", ShapeName(lItems(i)), lBook))
            Next
        Finally
            DesignModeOff()
        End Try
    End Sub

    Private Shared Function Prop(ByVal iItem As Object, ByVal iName As String) As String
        Return Host.OnHost(Function() CStr(dramevel.bi.et.analyzer.addin.BExExcelItem.CopyTo(iItem.Serialize()).Item(iName)))
    End Function

    ''' <summary>Once the dialog has loaded the item: the button text, the message list's warnings or else the data provider is changed, then OK.</summary>
    Private Shared Function ChangeAndOk(ByVal iClass As String) As Func(Of Form, Boolean)
        Return Function(f)
                   If If(Host.Find(f, "tbxItemName"), Host.Find(f, "txbItemName")).Text = "" Then Return False
                   If iClass = "BExItemFilter" Then CType(Host.Find(f, "cbxDisplayCharText"), CheckBox).Checked = True
                   Select Case iClass
                       Case "BExItemButton"
                           Host.Find(f, "tbxButtonText").Text = "Go"
                       Case "BExItemMessageList"
                           CType(Host.Find(f, "chxDisplayWarnings"), CheckBox).Checked = True
                       Case Else
                           CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedItem = "DATA_PROVIDER_1"
                   End Select
                   Return ViewTests.Click("cmdOkay")(f)
               End Function
    End Function

    ''' <summary>Changes the item in its properties dialog, opened by a click on its design shape; the host takes clicks again after OK.</summary>
    Friend Shared Sub ChangeInPropertiesDialog(ByVal iItem As Object)
        Dim lClass As String = iItem.GetType().Name
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog(lClass & "Properties", ChangeAndOk(lClass))
        ClickDesignShape(iItem)
        Host.WaitForBackend()
        Assert.True(lDone(), lClass)
        Assert.True(Host.Usable(), lClass)
    End Sub

    <Fact>
    Public Sub PropertiesDialogOfEachItemChangesIt()
        Dim lItems As List(Of Object) = InsertAll()
        Try
            For Each lItem As Object In lItems
                Dim lClass As String = lItem.GetType().Name
                ChangeInPropertiesDialog(lItem)
                Select Case lClass
                    Case "BExItemButton"
                        Assert.Equal("Go", Prop(lItem, "BUTTONTEXT"))
                    Case "BExItemMessageList"
                        Assert.Equal("X", Prop(lItem, "DISPLAYWARNINGS"))
                    Case Else
                        Assert.Equal("DATA_PROVIDER_1", Prop(lItem, "DATA_PROVIDER"))
                End Select
            Next
            ' Back in runtime mode the new grid renders its data provider at its cell and the button shows its text.
            DesignModeOff()
            Host.WaitForBackend()
            Assert.Equal("Germany", Host.OnHost(Function() Host.App.ActiveSheet.Cells(11, 1).Value))
            Assert.Equal("Go", Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(lItems(3).Name).Object.Caption))
        Finally
            DesignModeOff()
        End Try
    End Sub

    <Fact>
    Public Sub GridGetsAFreeDataProviderNameFromCreateAndANavigationPaneFollows()
        Host.LogOnWhenAsked()
        Host.OnHost(Function() Host.App.Workbooks.Add())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Dim lGrid As Object = Insert(3, 2, "BExItemGrid")
        ' Create: the query picked in the open dialog gets a new data provider, named though the combo's selection is empty.
        ' The search view clears its search string once it has loaded, at times after the string was typed: typed again and
        ' searched until the list shows the query.
        Dim lSearched As Func(Of Form, Boolean) =
            Function(f)
                If ViewTests.SelectEntry("Sales by Country")(f) Then Return True
                If Host.Find(f, "edtSearchString").Text <> "Sales by*" Then
                    ViewTests.TypeText("edtSearchString", "Sales by*")(f)
                    ViewTests.Click("btnStartSearch")(f)
                End If
                Return False
            End Function
        Dim lCreated As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.View("SE"), lSearched, ViewTests.Click("btnOK"))
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExItemGridProperties", ViewTests.Click("cmdDataProviderCreate"),
            Function(f) CType(Host.Find(f, "cbxDataProviderName"), ComboBox).Items.Count > 1 AndAlso ViewTests.Click("cmdOkay")(f))
        ClickDesignShape(lGrid)
        Assert.True(lCreated())
        Assert.True(lDone())
        Assert.Equal("DATA_PROVIDER_1", Prop(lGrid, "DATA_PROVIDER"))
        ' A navigation pane inserted next is no command of a data provider named "" (the server refused it and closed the connection).
        Host.WhenFormOpens("BExServerError", Sub(f) f.Close())
        Insert(3, 6, "BExItemNavBlock")
        Assert.True(dramevel.bi.et.Communication.CommunicationFactory.Connected)
        DesignModeOff()
        Host.WaitForBackend()
        Assert.Equal("Germany", Host.OnHost(Function() Host.App.ActiveSheet.Cells(4, 2).Value))
    End Sub

    <Fact>
    Public Sub DesignModeSwitchesInANewWorkbookOnceOneWithANavigationPaneIsClosed()
        Host.OpenQuery("ZSALES_Q001")
        Insert(2, 5, "BExItemNavBlock")
        DesignModeOff()
        Host.OnHost(Function()
                        Host.App.ActiveWorkbook.Close(False)
                        Return True
                    End Function)
        ' The closed workbook's navigation pane no longer answers the switch (it ended the host).
        Host.OpenQuery("ZSALES_Q001")
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        DesignModeOff()
        Assert.Equal(0, Host.OnHost(Function() CInt(Host.App.CommandBars("BEx Design Toolbox").Controls("BExDesignMode").State)))
    End Sub

    Private Shared Function Column(ByVal iColumn As String, ByVal iFrom As Integer, ByVal iTo As Integer) As String
        Return Host.OnHost(Function() String.Join(",", Enumerable.Range(iFrom, iTo - iFrom + 1).Select(Function(r) CStr(Host.App.ActiveSheet.Range(iColumn & r).Value))))
    End Function

    <Fact>
    Public Sub NavigationPaneAndFilterListShowTheCharacteristicsAndAStructureOpensTheLocalFormula()
        Host.OpenQuery("ZSALES_Q001")
        Try
            ChangeInPropertiesDialog(Insert(2, 5, "BExItemNavBlock"))
            ChangeInPropertiesDialog(Insert(10, 5, "BExItemFilter"))
        Finally
            DesignModeOff()
        End Try
        Host.WaitForBackend()
        Assert.Equal("Calendar Year,Country,Key Figures", Column("E", 2, 4))
        Assert.Equal("Calendar Year,Country,Key Figures", Column("E", 10, 12))
        ' A double-click on the structure in the navigation pane: a formula of two key figures gives a column.
        CellTests.EnterPriceFormula()
        Assert.True(Host.DoubleClick("E4"))
        Host.WaitForBackend()
        Assert.True(Host.Usable())
        Assert.Equal("Price,12.53,12.3,12,16.67,14.07", Column("D", 1, 6))
        ' The structure's cell, selected now, opens the dialog again (a click on the selected cell starts no cell edit).
        Dim lAgain As Boolean
        Host.WhenFormOpens("BExHWindLocalFormula", Sub(f)
                                                        lAgain = True
                                                        CType(Host.Find(f, "btnCancel"), Button).PerformClick()
                                                    End Sub)
        Assert.True(Host.DoubleClick("E4"))
        Assert.True(lAgain)
        ' The workbook is saved with the formula (the request of its data provider, kept in the workbook, holds the formula's steps).
        Host.OnHost(Function()
                        Host.App.ActiveWorkbook.Save()
                        Return True
                    End Function)
        Assert.True(Host.Usable())
    End Sub

    ''' <summary>Inserts the item at F2 into the query's workbook, gives it DATA_PROVIDER_1 and Country in its properties dialog and leaves design mode.</summary>
    Private Shared Function InsertOnCountry(ByVal iTag As String) As Object
        Host.OpenQuery("ZSALES_Q001")
        Host.WhenFormOpens("BExServerError", Sub(f) f.Close())
        Return InsertOn(iTag, 6, "Country")
    End Function

    ''' <summary>Inserts the item in row 2 of the column into the active workbook, gives it DATA_PROVIDER_1 and the characteristic in its properties dialog and leaves design mode.</summary>
    Private Shared Function InsertOn(ByVal iTag As String, ByVal iColumn As Integer, ByVal iCharacteristic As String) As Object
        Dim lItem As Object = Insert(2, iColumn, iTag)
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog(lItem.GetType().Name & "Properties",
            Function(f)
                CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedItem = "DATA_PROVIDER_1"
                Return CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedIndex >= 0
            End Function,
            Function(f)
                Dim lBox As ComboBox = CType(Host.Find(f, "cbxDimension"), ComboBox)
                lBox.SelectedIndex = lBox.FindStringExact(iCharacteristic)
                Return lBox.SelectedIndex >= 0
            End Function, ViewTests.Click("cmdOkay"))
        ClickDesignShape(lItem)
        Assert.True(lDone())
        DesignModeOff()
        Host.WaitForBackend()
        Return lItem
    End Function

    ''' <summary>The user sets the property of the sheet's control; the host runs the event sub that the add-in wrote for it.</summary>
    Private Shared Sub UseControl(ByVal iControl As Object, ByVal iProperty As String, ByVal iValue As Object)
        Host.OnHost(Function()
                        CallByName(iControl.Object, iProperty, CallType.Let, iValue)
                        Return GetType(Excel.HostProgram).GetMethod("RunControlEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {Host.App.ActiveSheet, iControl})
                    End Function)
        Host.WaitForBackend()
    End Sub

    <Fact>
    Public Sub DropdownListsThePostedValuesOfItsCharacteristicAndFiltersTheGrid()
        Dim lItem As Object = InsertOnCountry("BExItemDropDown")
        ' The country without facts (GB) is not listed; France chosen filters the grid.
        Dim lControl As Object = Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(lItem.Name))
        Assert.Equal("Germany,France,Italy,United States,", Host.OnHost(Function() String.Join(",", CType(lControl.Object.List, String()))))
        UseControl(lControl, "ListIndex", 1)
        Assert.Equal("Country,France,Overall Result", Column("A", 1, 3))
    End Sub

    <Fact>
    Public Sub CheckboxGroupFiltersTheGridToTheTickedValuesOnSubmit()
        Dim lItem As Object = InsertOnCountry("BExItemCheckBox")
        Dim lControl As Func(Of String, Object) = Function(n) Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(lItem.Name & n))
        For Each lName As String In {"_FR", "_IT", "_Submit"}
            UseControl(lControl(lName), "Value", True)
        Next
        Assert.Equal("Country,France,Italy,Overall Result", Column("A", 1, 4))
        ' The data provider's filter from the server ticks the submitted boxes again; Clear removes it.
        Assert.True(Host.OnHost(Function() CBool(lControl("_FR").Object.Value)))
        UseControl(lControl("_Clear"), "Value", True)
        Assert.Equal("Country,Germany,France,Italy,United States,Overall Result", Column("A", 1, 6))
    End Sub

    <Fact>
    Public Sub CheckboxGroupSubmitAndClearTouchOnlyTheCharacteristicOfTheirItem()
        Host.OpenQuery("ZSALES_Q001")
        Dim lYear As Object = InsertOn("BExItemCheckBox", 10, "Calendar Year")
        Dim lCountry As Object = InsertOn("BExItemCheckBox", 6, "Country")
        Dim lControl As Func(Of Object, String, Object) = Function(i, n) Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(i.Name & n))
        ' The item on Calendar Year hears each click first. 2025 ticked there but not submitted, the submit of France
        ' filters Country alone (France in all years), and the clear of the item on Country removes that filter.
        UseControl(lControl(lYear, "_2025"), "Value", True)
        UseControl(lControl(lCountry, "_FR"), "Value", True)
        UseControl(lControl(lCountry, "_Submit"), "Value", True)
        Assert.Equal("Country,France,Overall Result", Column("A", 1, 3))
        Assert.Equal("Revenue,135.25", Column("B", 1, 2))
        UseControl(lControl(lCountry, "_Clear"), "Value", True)
        Assert.Equal("Country,Germany,France,Italy,United States,Overall Result", Column("A", 1, 6))
    End Sub

    <Fact>
    Public Sub RadioButtonFiltersOnlyTheCharacteristicOfItsItem()
        ' The item on Calendar Year comes first; a click on France of the item on Country filters Country alone.
        Host.OpenQuery("ZSALES_Q001")
        InsertOn("BExItemRadio", 8, "Calendar Year")
        Dim lItem As Object = InsertOn("BExItemRadio", 6, "Country")
        UseControl(Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(lItem.Name & "_FR")), "Value", True)
        Assert.Equal("Country,France,Overall Result", Column("A", 1, 3))
    End Sub

    <Fact>
    Public Sub TextItemShowsTheTextsOfItsQuery()
        Host.OpenQuery("ZSALES_Q001")
        Dim lItem As Object = Insert(2, 6, "BExItemText")
        ' the data provider given, its query's description and last changer ticked among the constants, shown with their captions
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExItemTextElementProperties",
            Function(f)
                CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedItem = "DATA_PROVIDER_1"
                CType(Host.Find(f, "cbxDisplayCaption"), CheckBox).Checked = True
                Dim lList As CheckedListBox = CType(Host.Find(f, "chklstDisplayElements"), CheckedListBox)
                For i As Integer = 0 To lList.Items.Count - 1
                    If {"REPTXTLG", "MODUSER"}.Contains(CStr(CallByName(lList.Items(i), "Key", CallType.Get))) Then lList.SetItemChecked(i, True)
                Next
                Return lList.CheckedItems.Count = 2
            End Function, ViewTests.Click("cmdOkay"))
        ClickDesignShape(lItem)
        Assert.True(lDone())
        DesignModeOff()
        Host.WaitForBackend()
        Assert.Equal("Query Description,Last Changed By", Column("F", 2, 3))
        Assert.Equal("Sales by Country,TESTUSER", Column("G", 2, 3))
    End Sub

    <Fact>
    Public Sub ButtonSendsItsCommandsAndThoseOfItsCommandRangeToTheDataProvider()
        Host.OpenQuery("ZSALES_Q001")
        Dim lItem As Object = Insert(2, 6, "BExItemButton")
        Host.OnHost(Function()
                        For Each lCell As String() In {({"H1", "FILTER_VALUE"}), ({"I1", "0"}), ({"J1", "FR"})}
                            Host.App.ActiveSheet.Range(lCell(0)).Value = lCell(1)
                        Next
                        Return True
                    End Function)
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExItemButtonProperties",
            Function(f)
                Dim lTable As DataTable = CType(CType(Host.Find(f, "pNamedValueGrid"), DataGrid).DataSource, DataTable)
                lTable.Rows.Add("CMD", 0, "SET_FILTER") : lTable.Rows.Add("DATA_PROVIDER", 0, "DATA_PROVIDER_1") : lTable.Rows.Add("FILTER_IOBJNM", 0, "0COUNTRY")
                Return True
            End Function, ViewTests.TypeText("tbxCommandRange", "H1:J1"), ViewTests.Click("cmdOkay"))
        ClickDesignShape(lItem)
        Assert.True(lDone())
        DesignModeOff()
        Host.WaitForBackend()
        UseControl(Host.OnHost(Function() Host.App.ActiveSheet.OLEObjects(lItem.Name)), "Value", True)
        Assert.Equal("Country,France,Overall Result", Column("A", 1, 3))
    End Sub

    <Fact>
    Public Sub ButtonGivesWayToItsDesignShapeInDesignModeAndComesBackAfter()
        Host.OpenQuery("ZSALES_Q001")
        Dim lItem As Object = Insert(2, 6, "BExItemButton")
        DesignModeOff()
        Host.WaitForBackend()
        Dim lVisible As Func(Of Boolean) = Function() Host.OnHost(Function() CBool(Host.App.ActiveSheet.OLEObjects(lItem.Name).Visible))
        Assert.True(lVisible())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.WaitForBackend()
        Assert.False(lVisible())
        DesignModeOff()
        Host.WaitForBackend()
        Assert.True(lVisible())
    End Sub

    <Fact>
    Public Sub CommandWizardParameterValuesAndTheirCloneChangeApart()
        Dim lOriginal As New dramevel.bi.et.analyzer.addin.BExCWParamValues()
        For Each lName As String In {"CMD", "DATA_PROVIDER"}
            Dim lValue As dramevel.bi.et.analyzer.addin.BExCWParamValue = CType(Activator.CreateInstance(GetType(dramevel.bi.et.analyzer.addin.BExCWParamValue), True), dramevel.bi.et.analyzer.addin.BExCWParamValue)
            lValue.Name = lName
            lOriginal.Add(lValue)
        Next
        Dim lClone As dramevel.bi.et.analyzer.addin.BExCWParamValues = CType(lOriginal.Clone(), dramevel.bi.et.analyzer.addin.BExCWParamValues)
        lClone.Remove("CMD")
        Assert.Equal("CMD,DATA_PROVIDER", String.Join(",", lOriginal.Cast(Of dramevel.bi.et.analyzer.addin.BExCWParamValue)().Select(Function(v) v.Name)))
        Assert.True(lOriginal.Contains("CMD") AndAlso Not lClone.Contains("CMD") AndAlso lClone.Count = 1)
    End Sub

    <Fact>
    Public Sub FilterListMovesTwoAdjacentCharacteristicsDownTogether()
        Host.OpenQuery("ZSALES_Q001")
        Dim lItem As Object = Insert(10, 5, "BExItemFilter")
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExItemFilterProperties",
            Function(f)
                CType(Host.Find(f, "cbxDataProviderName"), ComboBox).SelectedItem = "DATA_PROVIDER_1"
                CType(Host.Find(f, "cbxDisplayCharText"), CheckBox).Checked = True
                Return CType(Host.Find(f, "ltvDimensionPool"), ListView).Items.Count = 3
            End Function,
            Function(f)
                ' All three characteristics to the selected ones, then the first two one place down.
                CType(Host.Find(f, "TabControl1"), TabControl).SelectedTab = CType(Host.Find(f, "tabSpecific"), TabPage)
                For Each lEntry As ListViewItem In CType(Host.Find(f, "ltvDimensionPool"), ListView).Items
                    lEntry.Selected = True
                Next
                CType(Host.Find(f, "btnMoveRight"), Button).PerformClick()
                Dim lSelected As ListView = CType(Host.Find(f, "ltvSelectedDimensions"), ListView)
                lSelected.Items(0).Selected = True
                lSelected.Items(1).Selected = True
                CType(Host.Find(f, "btnMoveDown"), Button).PerformClick()
                Return True
            End Function, ViewTests.Click("cmdOkay"))
        ClickDesignShape(lItem)
        Assert.True(lDone())
        DesignModeOff()
        Host.WaitForBackend()
        Assert.Equal("Key Figures,Calendar Year,Country", Column("E", 10, 12))
    End Sub

End Class
