''' <summary>The grid's dialogs: the query properties of a data cell, Change Data Provider from the grid's properties in design mode.</summary>
Public Class GridDialogTests

    <Fact>
    Public Sub DoubleClickOnADataCellShowsTheQueryProperties()
        Host.OpenQuery("ZSALES_Q001")
        Dim lSeen As String = Nothing
        Dim lHierarchy As String = Nothing
        ' The steps are set up before the double-click that opens the dialog. The returned
        ' function is asserted afterwards: the first step records what the dialog shows, then
        ' btnCancel closes it.
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExHWindQueryProperties",
            Function(f)
                Dim lRows As ListBox = CType(Host.Find(f, "lbxRows"), ListBox)
                ' Joins the caption and the row items. The caption "Local Query Properties of
                ' Sales by Country" and the single row "Country" give the expected text.
                lSeen = f.Text & ": " & String.Join(",", lRows.Items.Cast(Of Object)().Select(Function(i) lRows.GetItemText(i)))
                ' The rows hierarchy combo's tooltip and accessible name give the selected row's text.
                Dim lCombo As Control = Host.Find(f, "cmbUniversalHierarchyRows")
                ' ttpLocalQueryProp is a non-public property of the form, so the tooltip is
                ' reached by reflection.
                lHierarchy = CType(f.GetType().GetProperty("ttpLocalQueryProp", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ToolTip).GetToolTip(lCombo) & "/" & lCombo.AccessibleName
                Return True
            End Function, ViewTests.Click("btnCancel"))
        ' The host's double-click on B3 (France's revenue), as its grid raises it.
        Host.OnHost(Function() Host.App.GetType().GetMethod("DoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Host.App, {Host.App.ActiveSheet.Range("B3")}))
        Assert.True(lDone())
        Assert.Equal("Local Query Properties of Sales by Country: Country", lSeen)
        Assert.Equal("Country/Country", lHierarchy)
    End Sub

    <Fact>
    Public Sub QueryPropertiesTakeADoubleClickOnAnEmptyListAndTheTechnicalNames()
        Host.OpenQuery("ZSALES_Q001")
        Dim lSeen As String = Nothing
        Dim lDone As Func(Of Boolean) = ViewTests.DriveDialog("BExHWindQueryProperties",
            Function(f)
                CType(Host.Find(f, "lbxSlicer"), ListBox).SelectedIndex = 0
                Return True
            End Function, ViewTests.Click("btnMoveSlicerToRow"),
            Function(f)
                ' Errors are caught so that a failure reaches the final assertion as lSeen.
                ' GetBaseException unwraps the TargetInvocationException that reflection's Invoke
                ' puts around it.
                Try
                    ' Calendar Year into the rows leaves the free characteristics empty: a double-click there opens nothing.
                    Dim lFree As ListBox = CType(Host.Find(f, "lbxSlicer"), ListBox)
                    ' OnMouseDown is protected, so reflection raises it. A Clicks count of 2 makes
                    ' it a double-click on the list, which is now empty.
                    GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lFree, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
                    ' The technical names rebuild the universal hierarchy's rows: Country, the first level.
                    CType(Host.Find(f, "btnTechnicalNames"), Button).PerformClick()
                    Dim lRows As ComboBox = CType(Host.Find(f, "cmbUniversalHierarchyRows"), ComboBox)
                    ' The item text carries the technical name after the text, and the value is
                    ' the level, giving "Country[0COUNTRY] 1".
                    lSeen = lRows.GetItemText(lRows.SelectedItem) & " " & CStr(lRows.SelectedValue)
                Catch ex As Exception
                    lSeen = ex.GetBaseException().Message
                End Try
                Return True
            End Function, ViewTests.Click("btnCancel"))
        Host.DoubleClick("B2")
        Assert.True(lDone())
        Assert.Equal("Country[0COUNTRY] 1", lSeen)
    End Sub

    <Fact>
    Public Sub ChangeDataProviderAssignsAnotherQueryToTheGrid()
        Host.OpenQuery("ZSALES_Q001")
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.WaitForBackend()
        ' The first item the add-in holds under the active workbook's name is taken as the grid.
        ' It is read after design mode is on and the backend has finished.
        Dim lGrid As Object = Host.OnHost(Function() CType(Host.Connect.Application(CStr(Host.App.ActiveWorkbook.Name)).Items, IEnumerable).Cast(Of Object)().First())
        ' DesignShape is non-public and is read by reflection. Its Name becomes the macro's
        ' caller.
        Dim lShape As Object = lGrid.GetType().GetProperty("DesignShape", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(lGrid)
        ' Three nested dialogs are armed before the macro runs. The grid's properties open Change
        ' Data Provider, and its Assign Query opens the file dialog where the query name is typed.
        Dim lProperties As Func(Of Boolean) = ViewTests.DriveDialog("BExItemGridProperties", ViewTests.Click("cmdDataProviderChange"), ViewTests.Click("cmdOkay"))
        Dim lChanged As Func(Of Boolean) = ViewTests.DriveDialog("BExChangeDataProvider", ViewTests.Click("BExAssignQuery"),
            Function(f) Host.Find(f, "tbxQueryView").Text = "Sales by Year", ViewTests.Click("btnOkayButton"))
        Dim lOpened As Func(Of Boolean) = ViewTests.DriveDialog("OSDialogForm", ViewTests.TypeText("edtName", "Sales by Year"), ViewTests.Click("btnOK"))
        ' A click on the grid's design shape runs its macro with the shape as caller.
        GetType(Excel.HostProgram).GetField("Caller", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).SetValue(Nothing, lShape.Name)
        Host.RunMacro("DesignIconClicked")
        Host.WaitForBackend()
        ' Checked innermost first, in the order the nested dialogs close. AndAlso stops at the
        ' first chain that failed.
        Assert.True(lOpened() AndAlso lChanged() AndAlso lProperties())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Host.WaitForBackend()
        ' The grid shows the years of the other query: 2025 sums 120.50, 95.25 and 200.
        Assert.True(Host.WaitUntil(Function() QueryTests.SheetHolds(415.75) AndAlso Not QueryTests.SheetHolds("Germany")))
    End Sub

    ''' <summary>Country's properties, opened by a double-click in the rows of the query properties and driven by the steps, with a
    ''' server that gives Country two displayed attributes; returns the attribute commands sent, each ATTRINM/POSITION/ACTIVE.</summary>
    Private Shared Function AttributeCommands(ByVal ParamArray iSteps() As Func(Of Form, Boolean)) As List(Of String)
        Dim lSent As New List(Of String)
        ' The current handler is kept to answer every other call, and it is registered again in
        ' the Finally block.
        Dim lServer As Action(Of DataWarehouseServer.Session, DataWarehouseServer.RfcCall) = DataWarehouseServer.Functions.Find("RSR_NET_INTERFACE")
        DataWarehouseServer.Functions.Register("RSR_NET_INTERFACE",
            Sub(s, c)
                ' Calls without SET_ATTRIBUTE go to the kept handler, and its empty attribute list
                ' is then filled. For i = 0 and 1 this gives 0REGION0 at position 1 and 0REGION1
                ' at position 2, both of 0COUNTRY.
                If Not c.Text("I_INPUT").Contains(">SET_ATTRIBUTE<") Then
                    lServer(s, c)
                    c.Set("E_OUTPUT", c.Text("E_OUTPUT").Replace("<ATR />", "<ATR>" & String.Concat({0, 1}.Select(Function(i) "<RRX_ATR><IOBJNM>0COUNTRY</IOBJNM><ATTRINM>0REGION" & i & "</ATTRINM><POSIT>" & (i + 1) & "</POSIT></RRX_ATR>")) & "</ATR>"))
                    Return
                End If
                ' I_INPUT is XML whose root children each hold a Name and a Value. ToDictionary
                ' throws if a Name repeats.
                Dim lValues As Dictionary(Of String, String) = Xml.Linq.XDocument.Parse(c.Text("I_INPUT")).Root.Elements().ToDictionary(Function(e) e.Element("Name").Value, Function(e) e.Element("Value").Value)
                ' A parameter that is not sent leaves an empty slot. A command carrying only
                ' ATTRINM 0REGION0 is recorded as "0REGION0//".
                lSent.Add(String.Join("/", {"ATTRINM", "POSITION", "ACTIVE"}.Select(Function(n) If(lValues.ContainsKey(n), lValues(n), ""))))
                ' SET_ATTRIBUTE is answered as a success without the kept handler.
                c.Set("E_OUTPUT", "") : c.Set("E_SUBRC", 0)
            End Sub)
        Try
            Host.OpenQuery("ZSALES_Q001")
            ' Country's steps are armed first, since its dialog opens from within the query
            ' properties.
            Dim lCountry As Func(Of Boolean) = ViewTests.DriveDialog("BExHWindCharacteristicProperties", iSteps)
            Dim lQuery As Func(Of Boolean) = ViewTests.DriveDialog("BExHWindQueryProperties",
                Function(f)
                    Dim lRows As Control = Host.Find(f, "lbxRows")
                    ' BeginInvoke posts the double-click, so this step returns before Country's
                    ' modal dialog opens and blocks. The next step waits until that dialog has
                    ' closed.
                    f.BeginInvoke(New MethodInvoker(Sub() GetType(Control).GetMethod("OnMouseDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(lRows, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})))
                    Return True
                End Function, Function(f) Not System.Windows.Forms.Application.OpenForms.Cast(Of Form)().Any(Function(x) x.Name = "BExHWindCharacteristicProperties"), ViewTests.Click("btnCancel"))
            Host.DoubleClick("B2")
            Assert.True(lQuery() AndAlso lCountry())
            ' Waits so that the commands sent when the dialogs close are in lSent before it is
            ' returned.
            Host.WaitForBackend()
        Finally
            ' Restored even when a step or assertion fails, so later tests use the plain server.
            DataWarehouseServer.Functions.Register("RSR_NET_INTERFACE", lServer)
        End Try
        Return lSent
    End Function

    <Fact>
    Public Sub DisplayedAttributeTakenToTheAvailableOnesIsHidden()
        Dim lTaken As String = Nothing
        Dim lSent As List(Of String) = AttributeCommands(
            Function(f)
                CType(Host.Find(f, "tctrlProperties"), TabControl).SelectedTab = CType(Host.Find(f, "tbpAttributes"), TabPage)
                lTaken = CStr(CType(Host.Find(f, "lbxDisplayedAttributes"), ListBox).SelectedValue)
                Return True
            End Function, ViewTests.Click("btnMoveLeft"), ViewTests.Click("btnOk"))
        ' Exactly one command is expected, with position and active flag empty: hiding sends only
        ' the attribute name.
        Assert.Equal({lTaken & "//"}, lSent)
    End Sub

    <Fact>
    Public Sub DisplayedAttributeMovedUpIsSentAtItsNewPlace()
        Dim lMoved As String = Nothing
        Dim lSent As List(Of String) = AttributeCommands(
            Function(f)
                CType(Host.Find(f, "tctrlProperties"), TabControl).SelectedTab = CType(Host.Find(f, "tbpAttributes"), TabPage)
                Dim lDisplayed As ListBox = CType(Host.Find(f, "lbxDisplayedAttributes"), ListBox)
                ' Picks the second displayed attribute, so moving it up brings it to position 1.
                lDisplayed.SelectedIndex = 1
                lMoved = CStr(lDisplayed.SelectedValue)
                Return True
            End Function, ViewTests.Click("btnMoveUp"), ViewTests.Click("btnOk"))
        ' Only the first command is checked: the moved attribute at position 1 with the active
        ' flag X.
        Assert.Equal(lMoved & "/1/X", lSent.FirstOrDefault())
    End Sub

End Class
