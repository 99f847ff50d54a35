' Tests for the older open and save dialogs, each run inside an OpenSaveServer logon. Each test
' builds a DialogDriver with its form steps in order, then calls Run, which takes no driver. After
' Run returns, the test checks that the driver finished (its ToString is the failure text), plus
' OKCode and what the dialog or the server store reports. The favorites test removes the entry it
' added from the shared store before asserting, so a failed assertion leaves nothing behind for
' other tests in the "Server" collection.
Imports DataWarehouseServer
Imports dramevel.bi.et.common.BExDialogOpenSave

''' <summary>The older open and save dialogs of BExDialogOpenSave, called from outside by their public classes.</summary>
<Collection("Server")>
Public Class OldDialogTests

    <Fact>
    Public Sub OldOpenDialogReturnsQueryFromRole()
        Using New OpenSaveServer
            Dim lDialog As New BEXOpenDialog
            ' CreateBExGlobalResource must succeed before the open dialog is configured and run;
            ' both open-dialog tests make this call first.
            Assert.True(lDialog.CreateBExGlobalResource())
            lDialog.ObjectTypeString = "QU"
            ' The driver picks the roles view (tag "R"), selects the "Sales by Year" node and
            ' confirms with cmdOK, so OKCode 0 and the selected item's key and technical name are
            ' checked.
            Dim lDriver As New DialogDriver(DialogDriver.Shown("BExOpenForm"), DialogDriver.ClickTagged("R"),
                                            DialogDriver.SelectNode("Sales by Year", ""), DialogDriver.Click("cmdOK"))
            lDialog.Run()
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(0, lDialog.OKCode)
            Assert.Equal("4A1B00000000000000000QU02", lDialog.SelectedItem.SAPGuid)
            Assert.Equal("ZSALES_Q002", lDialog.SelectedItem.Techname)
        End Using
    End Sub

    <Fact>
    Public Sub OldSaveDialogNamesFolderAndObject()
        Using New OpenSaveServer
            Dim lDialog As New BExSaveDialog
            lDialog.ObjectTypeString = "QU"
            lDialog.CheckObject = True
            lDialog.Description = "Old Dialog Query"
            lDialog.Techname = "ZOLD_Q1"
            ' No save step types a name; the object's name and text come from the Techname and
            ' Description set above. The " (Favorites)" node then resolves to the user's favorites
            ' role with node "0000000001".
            Dim lDriver As New DialogDriver(DialogDriver.Shown("BExSaveForm"), DialogDriver.ClickNode(" (Favorites)"), DialogDriver.Click("cmdSave"))
            lDialog.Run()
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(0, lDialog.OKCode)
            Assert.Equal("ZOLD_Q1", lDialog.SavedObject.Techname)
            Assert.Equal("SAP_BW__FAVORITES_TESTUSER", lDialog.SavedObject.Role.Trim())
            Assert.Equal("0000000001", lDialog.SavedObject.Node)
        End Using
    End Sub

    <Fact>
    Public Sub OldSaveDialogAsksBeforeOverwriting()
        Using New OpenSaveServer
            Dim lDialog As New BExSaveDialog
            lDialog.ObjectTypeString = "QU"
            lDialog.CheckObject = True
            lDialog.Description = "Sales by Country"
            lDialog.Techname = "ZSALES_Q001"
            ' lDriver is declared apart from its construction so the lambda in the step list can
            ' capture it. The trailing () runs the function that AnswerMessage returns each time
            ' that step is evaluated, rather than once when the list is built.
            Dim lDriver As DialogDriver = Nothing
            ' "ZSALES_Q001" already exists, so saving raises the overwrite question. Answering
            ' "No" returns to the save form, where cancel ends the dialog with OKCode 1.
            lDriver = New DialogDriver(DialogDriver.Shown("BExSaveForm"), DialogDriver.ClickNode(" (Favorites)"), DialogDriver.Click("cmdSave"),
                                       Function() lDriver.AnswerMessage("BExSaveForm", "No")(), DialogDriver.Shown("BExSaveForm"), DialogDriver.Click("cmdCancel"))
            lDialog.Run()
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(1, lDialog.OKCode)
            ' Only the overwrite question may have been shown; a second message would mean the
            ' "No" answer was not respected.
            Assert.Equal(1, lDriver.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub OldOpenDialogAddsQueryToFavorites()
        Using New OpenSaveServer
            Dim lDialog As New BEXOpenDialog
            Assert.True(lDialog.CreateBExGlobalResource())
            lDialog.ObjectTypeString = "QU"
            lDialog.ShowFavorites = True
            Dim lDriver As New DialogDriver(DialogDriver.Shown("BExOpenForm"), DialogDriver.ClickTagged("R"), DialogDriver.SelectNode("Sales by Year", ""),
                                            Function()
                                                ' The toolbar's Add to Favorites, once the selection has enabled it.
                                                Dim lBar As ToolBar = CType(DialogDriver.Find("ocxToolbar"), ToolBar)
                                                ' The Add to Favorites button is a non-public
                                                ' property of the top form, so it is read through
                                                ' reflection.
                                                Dim lButton As ToolBarButton = CType(DialogDriver.TopForm().GetType().GetProperty("TBB_NEW_FAVORITE", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(DialogDriver.TopForm(), Nothing), ToolBarButton)
                                                ' Returning False keeps this step unfinished while
                                                ' the button is still disabled.
                                                If Not lButton.Enabled Then Return False
                                                ' ToolBar raises ButtonClick only through its
                                                ' protected OnButtonClick, hence the reflection.
                                                ' BeginInvoke posts the click instead of waiting for
                                                ' it, so this step returns while the
                                                ' FavoritesTreeForm that the click opens is still
                                                ' up.
                                                lBar.BeginInvoke(New MethodInvoker(Sub() GetType(ToolBar).GetMethod("OnButtonClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lBar, New Object() {New ToolBarButtonClickEventArgs(lButton)})))
                                                Return True
                                            End Function,
                                            DialogDriver.Shown("FavoritesTreeForm"), DialogDriver.Click("cmdOK"),
                                            DialogDriver.Shown("BExOpenForm"), DialogDriver.ClickTagged("F"), DialogDriver.SelectNode("Sales by Year", ""), DialogDriver.Click("cmdCancel"))
            lDialog.Run()
            Dim lFavorites As List(Of Row) = CType(Store.Get("OS_FOLDERS", "FA:TESTUSER"), List(Of Row))
            ' RemoveAll both counts and deletes the new favorite, so the store is cleaned before
            ' any assertion can fail. A missing list counts as 0.
            Dim lStored As Integer = If(lFavorites Is Nothing, 0, lFavorites.RemoveAll(Function(r) r.Text("KEY") = "4A1B00000000000000000QU02"))
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(1, lStored)
            ' The final step cancels the open dialog, so OKCode is 1 even though the favorite was
            ' stored.
            Assert.Equal(1, lDialog.OKCode)
        End Using
    End Sub

    <Fact>
    Public Sub RolesTreeTakesARootFolderFromTheServer()
        ' RolesTreeForm is not public; it is looked up by name and created with its non-public
        ' constructor.
        Dim lType As Type = GetType(BEXOpenDialog).Assembly.GetType("dramevel.bi.et.common.BExDialogOpenSave.RolesTreeForm")
        Using lForm As Form = CType(Activator.CreateInstance(lType, True), Form)
            ' InitTree runs before FillTree, matching the order the form needs before nodes can be
            ' added.
            lType.GetMethod("InitTree", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lForm, Nothing)
            Dim lNodes As New RZX2.RSZW_TREENODESTable
            Dim lRow As New RZX2.RSZW_TREENODES
            lRow.NODEID = "0000000001"
            ' An empty PARENTID makes this row a root node, which is the case under test.
            lRow.PARENTID = ""
            lRow.OBJTYPE = "QU"
            lRow.OBJTEXT = "Sales"
            lRow.ISFOLDER = "X"
            lRow.ICONID = "0"
            lNodes.Add(lRow)
            lType.GetMethod("FillTree", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lForm, New Object() {lNodes})
            Dim lTree As xBExTableTree = CType(lType.GetProperty("RolesTree").GetValue(lForm, Nothing), xBExTableTree)
            ' NodesK is keyed by the row's NODEID, and the "Text" item carries OBJTEXT.
            Assert.Equal("Sales", lTree.NodesK("0000000001").Items("Text").Text)
        End Using
    End Sub
End Class
