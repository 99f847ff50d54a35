' Tests of BExOpenSaveServices dialogs as the analyzer and query designer call them, each inside
' an OpenSaveServer logon. Each test first builds a DialogDriver listing the expected form steps.
' It then calls a service method that shows the dialog, and afterwards checks the driver's Done,
' the returned result and the rows in DataWarehouseServer.Store. Several tests share the favorites
' list stored under "OS_FOLDERS"/"FA:TESTUSER" through Favorites, and remove what they added. The
' "Server" collection keeps these tests from running in parallel with the others that use the same
' store.
Imports DataWarehouseServer

''' <summary>Save as new, add to a role, delete and folders: the dialogs of BExOpenSaveServices as the analyzer and the query designer call them.</summary>
<Collection("Server")>
Public Class SaveTests

    <Fact>
    Public Sub ViewSavedAsNewIntoFavorites()
        Using New OpenSaveServer
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("FA"),
                                            DialogDriver.TypeText("edtTechName", "ZSAVED_V1"), DialogDriver.Click("btnOK"))
            ' The technical name passed in is empty; the name typed in the dialog ("ZSAVED_V1") is
            ' what comes back in ObjectInfo, while the text argument is kept.
            Dim lResult As OSSaveAsNewResult = OpenSaveServer.Services.SaveObjectAsNew(BExObjectType.eQueryView, "", "Saved View")
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal("ZSAVED_V1", lResult.ObjectInfo.ObjTechName)
            Assert.Equal("Saved View", lResult.ObjectInfo.ObjText)
            Assert.Equal("FA", lResult.SelectedFolderInfo.FolderViewID)
            ' The analyzer saves the view itself, then hands the key back.
            lResult.ObjectInfo.ObjKey = OpenSaveServer.SaveObject("VIEW", "ZSAVED_V1", "Saved View")
            ' PostProcessSaveAsNew needs the server key of the saved object, so it can only run
            ' after ObjKey is filled in. It then updates both the history and the chosen favorites
            ' folder.
            Dim lPost As OSPostProcSaveAsNewResult = OpenSaveServer.Services.PostProcessSaveAsNew(lResult)
            Assert.True(lPost.HistoryEntryUpdated)
            Assert.True(lPost.FolderEntryUpdated)
            Dim lHistory As OSHistory = OpenSaveServer.Services.GetHistory(BExObjectType.QueryView)
            ' The entry at index 1 of the query-view history carries the key that was just saved.
            Assert.Equal(lResult.ObjectInfo.ObjKey, lHistory(1).ObjectInformation.ObjKey)
        End Using
    End Sub

    <Fact>
    Public Sub SaveRefusesEmptyAndInvalidTechnicalNames()
        Using New OpenSaveServer
            Dim lDriver As DialogDriver = Nothing
            ' With an empty name, btnOK is only checked to be disabled, so no message arises. The
            ' name "9 INVALID" passes the button but is refused with one message. After that
            ' answer the form is shown again and cancelled.
            lDriver = New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("FA"),
                                       DialogDriver.TypeText("edtTechName", ""), DialogDriver.Disabled("btnOK"),
                                       DialogDriver.TypeText("edtTechName", "9 INVALID"),
                                       DialogDriver.Click("btnOK"), Function() lDriver.AnswerMessage("OSDialogForm")(),
                                       DialogDriver.Shown("OSDialogForm"), DialogDriver.Click("btnCancel"))
            Dim lResult As OSSaveAsNewResult = OpenSaveServer.Services.SaveObjectAsNew(BExObjectType.eQueryView, "", "Refused View")
            Assert.True(lDriver.Done, lDriver.ToString())
            ' A cancelled save-as-new returns Nothing, not an empty result.
            Assert.Null(lResult)
            Assert.Equal(1, lDriver.Messages.Count)
        End Using
    End Sub

    <Fact>
    Public Sub WorkbookAddedToRole()
        Using New OpenSaveServer
            ' The workbook is stored without a technical name or info provider, since only its key
            ' and text are used below.
            Dim lKey As String = OpenSaveServer.SaveObject("WORKBOOK", "", "Role Workbook", "")
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSFormCreateReference"), DialogDriver.SelectNode("Sales Reporting"), DialogDriver.Click("btnOK"))
            Dim lResult As OSCreateFolderRefResult = OpenSaveServer.Services.CreateObjectRefInFolder(BExObjectType.ExcelWorkbook, lKey, "Role Workbook", OSFolderView.Roles)
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.True(lResult.ReferenceCreated)
            Dim lRoles As List(Of Row) = CType(Store.Get("OS_FOLDERS", "RO"), List(Of Row))
            ' Selecting the "Sales Reporting" role must store the reference in the roles list "RO"
            ' with parent "R_SALES".
            Assert.Contains(lRoles, Function(r) r.Text("KEY") = lKey AndAlso r.Text("PARENT") = "R_SALES")
        End Using
    End Sub

    <Fact>
    Public Sub QueryDeletedFromSearchResult()
        Using New OpenSaveServer
            Dim lKey As String = OpenSaveServer.SaveObject("QUERY", "ZDELETE_Q1", "Query To Delete")
            Dim lDriver As DialogDriver = Nothing
            ' The search view "SE" finds the query through the trailing wildcard. Deleting is
            ' confirmed with "Yes", and the step after that waits until the entry is gone from the
            ' list.
            lDriver = New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("SE"),
                                       DialogDriver.TypeText("edtSearchString", "Query To*"), DialogDriver.Click("btnStartSearch"),
                                       DialogDriver.SelectEntry("Query To Delete"), DialogDriver.ClickItem("btnDelete"),
                                       Function() lDriver.AnswerMessage("OSDialogForm", "Yes")(),
                                       DialogDriver.ListLacks("Query To Delete"), DialogDriver.Click("btnCancel"))
            ' OpenObject is used only to show the dialog that the deletion happens in; the dialog
            ' is cancelled, so its result is not checked.
            OpenSaveServer.Services.OpenObject(BExObjectType.eQuery, New BExObjectType() {BExObjectType.eQuery})
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Null(Store.Get("QUERY", lKey))
        End Using
    End Sub

    <Fact>
    Public Sub QueryUsedByAViewIsNotDeletedAndItsUsesAreShown()
        Using New OpenSaveServer
            Dim lShown As String = ""
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSDialogFormWhereUsed"),
                                            Function()
                                                ' Two levels are flattened: each top node, followed
                                                ' by its direct children, joined with "|". Deeper
                                                ' nodes are not collected.
                                                lShown = String.Join("|", CType(DialogDriver.Find("mTree"), TreeView).Nodes.Cast(Of TreeNode)().SelectMany(Function(n) {n}.Concat(n.Nodes.Cast(Of TreeNode)())).Select(Function(n) n.Text))
                                                Return True
                                            End Function,
                                            DialogDriver.Click("btnOK"))
            ' The used query is expected to show the where-used form, which lists "Sales Germany".
            ' OK on that form ends the call with the query kept and exactly one user in
            ' WhereUsedList.
            Dim lResult As OSDeleteResult = OpenSaveServer.Services.DeleteObject(BExObjectType.Query, "4A1B00000000000000000QU01", False, False)
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.False(lResult.Deleted)
            Assert.Equal(1, lResult.CheckResult.WhereUsedList.Count)
            Assert.Contains("Sales Germany", lShown)
            Assert.NotNull(Store.Get("QUERY", "4A1B00000000000000000QU01"))
        End Using
    End Sub

    <Fact>
    Public Sub FavoriteRemovedWhileTheQueryStays()
        Using New OpenSaveServer
            Dim lKey As String = OpenSaveServer.SaveObject("QUERY", "ZREMOVE_Q1", "Removable Query")
            ' The first call creates the favorite through its own driver; only ReferenceCreated is
            ' asserted for it.
            Dim lAdd As New DialogDriver(DialogDriver.Shown("OSFormCreateReference"), DialogDriver.SelectNode("Favorites"), DialogDriver.Click("btnOK"))
            Assert.True(OpenSaveServer.Services.CreateObjectRefInFolder(BExObjectType.Query, lKey, "Removable Query", OSFolderView.Favorites).ReferenceCreated)
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("FA"),
                                            DialogDriver.SelectEntry("Removable Query"), DialogDriver.ClickItem("btnDelete"),
                                            DialogDriver.Shown("OSFormDelete"),
                                            Function()
                                                ' Choosing "rdbDeleteReference" removes only the
                                                ' favorites entry, which is why the query row must
                                                ' still be in the store afterwards.
                                                CType(DialogDriver.Find("rdbDeleteReference"), RadioButton).Checked = True
                                                Return True
                                            End Function,
                                            DialogDriver.Click("btnOK"), DialogDriver.ListLacks("Removable Query"), DialogDriver.Click("btnCancel"))
            OpenSaveServer.Services.OpenObject(BExObjectType.eQuery, New BExObjectType() {BExObjectType.eQuery})
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.DoesNotContain(Favorites(), Function(r) r.Text("KEY") = lKey)
            Assert.NotNull(Store.Get("QUERY", lKey))
        End Using
    End Sub

    <Fact>
    Public Sub FolderCreatedRenamedAndDeleted()
        Using New OpenSaveServer
            Dim lKey As String = OpenSaveServer.SaveObject("QUERY", "ZFOLDER_Q1", "Folder Query")
            Dim lRenamed As Boolean
            Dim lDriver As DialogDriver = Nothing
            ' The steps create a folder under Favorites, rename "New Folder", check that the
            ' renamed text already reached the store, then delete the folder with a "Yes" answer.
            lDriver = New DialogDriver(DialogDriver.Shown("OSFormCreateReference"), DialogDriver.SelectNode("Favorites"),
                                       DialogDriver.ClickItem("btnNewFolder"), DialogDriver.EditNode("New Folder", "Reports 2026"),
                                       Function()
                                           ' This step always returns True; it only records
                                           ' whether the rename was stored at that point.
                                           lRenamed = Favorites().Any(Function(r) r.Text("TEXT") = "Reports 2026")
                                           Return True
                                       End Function,
                                       DialogDriver.SelectNode("Reports 2026"), DialogDriver.ClickItem("btnDeleteFolder"),
                                       Function() lDriver.AnswerMessage("OSFormCreateReference", "Yes")(),
                                       Function() DialogDriver.Shown("OSFormCreateReference")() AndAlso Not Favorites().Any(Function(r) r.Text("FOLDER") = "X"),
                                       DialogDriver.Click("btnCancel"))
            ' Creating a folder is reported even though the dialog was cancelled and no reference
            ' to the query was made.
            Dim lResult As OSCreateFolderRefResult = OpenSaveServer.Services.CreateObjectRefInFolder(BExObjectType.Query, lKey, "Folder Query", OSFolderView.Favorites)
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.True(lRenamed)
            Assert.True(lResult.FolderCreated)
            Assert.False(lResult.ReferenceCreated)
        End Using
    End Sub

    <Fact>
    Public Sub NewFolderInAnUnreadFolderKeepsItsSubfolders()
        Using New OpenSaveServer
            ' Favorites returns Nothing while no list is stored, so one is created before rows are
            ' added to it.
            If Favorites() Is Nothing Then Store.Put("OS_FOLDERS", "FA:TESTUSER", New List(Of Row))
            ' "Projects" is a top-level favorites folder with "Archive" below it. Neither has been
            ' expanded in the tree when the new folder is made.
            Favorites().Add(New Row From {{"ID", "KEEP1"}, {"PARENT", ""}, {"FOLDER", "X"}, {"TEXT", "Projects"}})
            Favorites().Add(New Row From {{"ID", "KEEP2"}, {"PARENT", "KEEP1"}, {"FOLDER", "X"}, {"TEXT", "Archive"}})
            Dim lShown As String = ""
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSFormCreateReference"), DialogDriver.SelectNode("Projects"),
                                            DialogDriver.ClickItem("btnNewFolder"),
                                            Function()
                                                ' Nodes(0) is the tree's top node, and "Projects" is
                                                ' one of its children.
                                                Dim lProjects As TreeNode = CType(DialogDriver.Find("mTree"), TreeView).Nodes(0).Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = "Projects")
                                                lShown = String.Join("|", lProjects.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
                                                ' The step completes only once the new folder shows
                                                ' under Projects. lShown then also has to keep
                                                ' "Archive", which the final assertion checks.
                                                Return lShown.Contains("New Folder")
                                            End Function,
                                            DialogDriver.EditNode("New Folder", "Later"), DialogDriver.Click("btnCancel"))
            ' The result is not checked; the call only shows the dialog for the steps above.
            OpenSaveServer.Services.CreateObjectRefInFolder(BExObjectType.Query, "4A1B00000000000000000QU01", "Sales Germany", OSFolderView.Favorites)
            ' Removing every row whose parent is "KEEP1" also takes out a folder created under
            ' Projects, and this runs before the assertions so a failure leaves no rows behind.
            Favorites().RemoveAll(Function(r) r.Text("ID").StartsWith("KEEP") OrElse r.Text("PARENT") = "KEEP1")
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Contains("Archive", lShown)
        End Using
    End Sub

    <Fact>
    Public Sub DeleteCheckOfAUsedQueryReturnsTheReason()
        Using New OpenSaveServer
            Dim lMessages As dramevel.bi.et.common.BExMsg.BExMessages = Nothing
            ' With the two True flags, no dialog is driven. The refusal comes back in CheckResult
            ' and the messages are returned through peMessages.
            Dim lResult As OSDeleteResult = OpenSaveServer.Services.DeleteObject(BExObjectType.Query, "4A1B00000000000000000QU01", True, True, peMessages:=lMessages)
            Assert.False(lResult.CheckResult.OverallOK)
            Assert.NotNull(lMessages)
            Assert.Contains(lMessages.Cast(Of dramevel.bi.et.common.BExMsg.IBExMessage)(), Function(m) m.Text.Contains("is used by other objects"))
        End Using
    End Sub

    <Fact>
    Public Sub FolderCreatedInTheListTakesTheTypedName()
        Using New OpenSaveServer
            Dim lDriver As New DialogDriver(DialogDriver.Shown("OSDialogForm"), DialogDriver.View("FA"), DialogDriver.ClickItem("btnNewFolder"),
                                            Function()
                                                ' Under Mono the button-up of the right click that opened the context menu
                                                ' clears the list's selection while the new folder is in label edit.
                                                Dim lList As ListView = CType(DialogDriver.Find("mListView"), ListView)
                                                ' The step waits until "New Folder" is both listed
                                                ' and selected; clearing the selection earlier would
                                                ' not follow the state that the comment above
                                                ' describes.
                                                If Not lList.Items.Cast(Of ListViewItem)().Any(Function(i) i.Text = "New Folder" AndAlso i.Selected) Then Return False
                                                lList.SelectedItems.Clear()
                                                Return True
                                            End Function,
                                            DialogDriver.EditEntry("New Folder", "Typed Folder"), DialogDriver.Click("btnCancel"))
            ' The dialog is opened through a workbook save as new only to reach the list; the
            ' result is not used.
            OpenSaveServer.Services.SaveObjectAsNew(BExObjectType.eWorkbook, "", "Typed Workbook")
            Assert.True(lDriver.Done, lDriver.ToString())
            ' Exactly one folder row must carry the typed name, and RemoveAll deletes it in the
            ' same step.
            Assert.Equal(1, Favorites().RemoveAll(Function(r) r.Text("TEXT") = "Typed Folder" AndAlso r.Text("FOLDER") = "X"))
        End Using
    End Sub

    ''' <summary>
    ''' This reads the favorites list of the test user from the store, or Nothing when none is
    ''' stored yet.
    ''' </summary>
    Private Shared Function Favorites() As List(Of Row)
        Return CType(Store.Get("OS_FOLDERS", "FA:TESTUSER"), List(Of Row))
    End Function
End Class
