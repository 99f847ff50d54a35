Imports DataWarehouseServer
Imports dramevel.bi.et.common.BExDialogOpenSave

''' <summary>The older open and save dialogs of 008, called from outside by their public classes.</summary>
<Collection("Server")>
Public Class OldDialogTests

    <Fact>
    Public Sub OldOpenDialogReturnsQueryFromRole()
        Using New OpenSaveServer
            Dim lDialog As New BEXOpenDialog
            Assert.True(lDialog.CreateBExGlobalResource())
            lDialog.ObjectTypeString = "QU"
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
            Dim lDriver As DialogDriver = Nothing
            lDriver = New DialogDriver(DialogDriver.Shown("BExSaveForm"), DialogDriver.ClickNode(" (Favorites)"), DialogDriver.Click("cmdSave"),
                                       Function() lDriver.AnswerMessage("BExSaveForm", "No")(), DialogDriver.Shown("BExSaveForm"), DialogDriver.Click("cmdCancel"))
            lDialog.Run()
            Assert.True(lDriver.Done, lDriver.ToString())
            Assert.Equal(1, lDialog.OKCode)
            Assert.Equal(1, lDriver.Messages.Count)
        End Using
    End Sub
End Class
