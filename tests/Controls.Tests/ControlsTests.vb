' Shows each BExControls control on a form of its own, drives it as a user would, then checks what
' it kept or returned. Controls that keep a history in the registry get a fresh application key
' from NewAppKey, and a second instance created with the same key must read back what the first
' one stored. Controls that open a modal dialog are answered by the timer from AcceptDialogSoon,
' which must be started before the blocking SelectObject call. Static checks of CleanseStr and a
' key-press filter test close the class.
Imports dramevel.bi.et.common.BExControls.BExBCTwoColumnDD

''' <summary>
''' The BExControls controls, each shown once on a form under Xvfb and driven through its own job.
''' </summary>
Public Class ControlsTests

    Private Shared Function ShowOn(ByVal ParamArray iControls() As Control) As Form
        Dim lForm As New Form
        For Each lControl As Control In iControls
            ' Docking each control to the top keeps the controls stacked and visible on the form.
            lControl.Dock = DockStyle.Top
            lForm.Controls.Add(lControl)
        Next
        lForm.Show()
        ' DoEvents lets the form handle its pending messages, so the controls are shown before the
        ' test drives them.
        Application.DoEvents()
        Return lForm
    End Function

    ''' <summary>
    ''' A registry application key of its own for each test.
    ''' </summary>
    Private Shared Function NewAppKey() As String
        ' The "N" format gives 32 hex digits without hyphens, so each test's history is its own.
        Return "BExControlsTest_" & Guid.NewGuid.ToString("N")
    End Function

    ''' <summary>
    ''' Answers the next dialog that opens with OK, as a user accepting its proposal.
    ''' </summary>
    Private Shared Sub AcceptDialogSoon(ByVal iOwner As Form)
        Dim lTimer As New Timer
        lTimer.Interval = 300
        AddHandler lTimer.Tick, Sub()
                                    ' OpenForms is copied first because answering a dialog closes
                                    ' it, which would change the collection during the loop.
                                    For Each lForm As Form In New ArrayList(Application.OpenForms)
                                        ' Any open form other than the owner is taken as the
                                        ' dialog, and the timer stops so that only this dialog is
                                        ' answered.
                                        If lForm IsNot iOwner Then
                                            lTimer.Stop()
                                            If lForm.AcceptButton IsNot Nothing Then
                                                lForm.AcceptButton.PerformClick()
                                            Else
                                                ' Without an accept button, setting DialogResult
                                                ' closes the modal dialog with OK.
                                                lForm.DialogResult = DialogResult.OK
                                            End If
                                        End If
                                    Next
                                End Sub
        lTimer.Start()
    End Sub

    <Fact>
    Public Sub HistoryTextBoxOffersSavedTextsMostRecentFirst()
        Dim lApp As String = NewAppKey()
        Dim lBox As New BExBCHistTextBox
        Dim lForm As Form = ShowOn(lBox)
        lBox.RegKeyAppKey = lApp
        lBox.RegKeyValueKey = "SEARCH"
        lBox.HistoryInit()
        ' SALES is saved twice; the expected order SALES, MARGIN, COSTS shows the repeat moved to
        ' the front rather than added again.
        For Each lText As String In New String() {"SALES", "COSTS", "MARGIN", "SALES"}
            lBox.Text = lText
            lBox.HistorySaveToHistory()
        Next
        lForm.Close()

        ' A new box with the same keys, never shown on a form, must read the history back from the
        ' registry.
        Dim lNext As New BExBCHistTextBox
        lNext.RegKeyAppKey = lApp
        lNext.RegKeyValueKey = "SEARCH"
        lNext.HistoryInit()

        Assert.Equal(New Object() {"SALES", "MARGIN", "COSTS"}, lNext.Items.Cast(Of Object).ToArray())
    End Sub

    <Fact>
    Public Sub TwoColumnDropDownPutsLastPickedEntryFirst()
        Dim lApp As String = NewAppKey()
        Dim lEntries As New ArrayList
        lEntries.Add(New BExKeyValue("0CALMONTH", "Calendar month", False))
        lEntries.Add(New BExKeyValue("0COUNTRY", "Country", False))
        lEntries.Add(New BExKeyValue("0MATERIAL", "Material", False))
        Dim lDropDown As New BExBCTwoColumnDropDown
        lDropDown.DDKeyValueMode = BExBCTwoColumnDropDown.EnumDDKeyValueMode.TwoColumn
        Dim lOther As New TextBox
        Dim lForm As Form = ShowOn(lDropDown, lOther)
        lDropDown.SetDataSourceWithHistoryOn(lApp, "INFOOBJECT", lEntries)
        ' The pick is made while the drop-down has focus; focus then moves to lOther, and DoEvents
        ' processes the change before the form closes.
        lForm.ActiveControl = lDropDown
        lDropDown.SelectedItem = lEntries(2)
        lForm.ActiveControl = lOther
        Application.DoEvents()
        lForm.Close()

        Dim lNext As New BExBCTwoColumnDropDown
        lNext.SetDataSourceWithHistoryOn(lApp, "INFOOBJECT", lEntries)

        ' 0MATERIAL was third among the entries and now leads the list, with its display text
        ' kept.
        Dim lFirst As IBExCBItemKeyText = CType(lNext.DataSource(0), IBExCBItemKeyText)
        Assert.Equal("0MATERIAL", lFirst.getKey)
        Assert.Equal("Material", lFirst.getDisplayText)
    End Sub

    <Fact>
    Public Sub EditableTwoColumnDropDownPutsLastTypedKeyFirst()
        Dim lApp As String = NewAppKey()
        Dim lEntries As New ArrayList
        lEntries.Add(New BExKeyValue("0CALMONTH", "Calendar month", False))
        lEntries.Add(New BExKeyValue("0COUNTRY", "Country", False))
        Dim lDropDown As New BExBCTwoColumnDropDown
        Dim lOther As New TextBox
        Dim lForm As Form = ShowOn(lDropDown, lOther)
        lDropDown.DropDownStyle = ComboBoxStyle.DropDown
        lDropDown.SetDataSourceWithHistoryOn(lApp, "INFOOBJECT", lEntries)
        lForm.ActiveControl = lDropDown
        ' 0MATERIAL is typed rather than picked and is not among the entries, yet it must still
        ' head the next list.
        lDropDown.Text = "0MATERIAL"
        lForm.ActiveControl = lOther
        Application.DoEvents()
        lForm.Close()

        Dim lNext As New BExBCTwoColumnDropDown
        lNext.SetDataSourceWithHistoryOn(lApp, "INFOOBJECT", lEntries)

        Assert.Equal("0MATERIAL", CType(lNext.DataSource(0), IBExCBItemKeyText).getKey)
    End Sub

    <Fact>
    Public Sub TwoColumnDropDownWithoutAppKeyListsItsEntries()
        Dim lEntries As New ArrayList
        lEntries.Add(New BExKeyValue("0CALMONTH", "Calendar month", False))
        lEntries.Add(New BExKeyValue("0COUNTRY", "Country", False))
        Dim lDropDown As New BExBCTwoColumnDropDown

        ' With no app key given, the list holds the two entries.
        lDropDown.SetDataSourceWithHistoryOn("", "INFOOBJECT", lEntries)

        Assert.Equal(2, lDropDown.DataSource.Count)
    End Sub

    <Fact>
    Public Sub TwoColumnDropDownKeepsLowercaseLetters()
        Dim lDropDown As New BExBCTwoColumnDropDown
        Dim lForm As Form = ShowOn(lDropDown)
        lDropDown.DropDownStyle = ComboBoxStyle.DropDown
        ' lowercaseAZ must let lowercase text through unchanged.
        lDropDown.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
        lDropDown.Text = "sales"
        Dim lText As String = lDropDown.Text
        lForm.Close()

        Assert.Equal("sales", lText)
    End Sub

    <Fact>
    Public Sub ColourBoxTakesColourAcceptedInDialog()
        Dim lBox As New BExWebColorTextBox
        Dim lForm As Form = ShowOn(lBox)
        ' The colour set before opening the dialog must still be there after the dialog is
        ' accepted with its proposal.
        lBox.ColorString = "#336699"
        Dim lSelected As Boolean = False
        AddHandler lBox.ColorSelected, Sub(s, e) lSelected = True

        AcceptDialogSoon(lForm)
        Dim lResult As DialogResult = lBox.SelectObject()
        lForm.Close()

        Assert.Equal(DialogResult.OK, lResult)
        Assert.True(lSelected)
        Assert.Equal("#336699", lBox.ColorString)
    End Sub

    <Fact>
    Public Sub FileSelectBoxTakesFileAcceptedInDialog()
        ' A unique temp folder holding a real file is needed because SelectExistingFile mode works
        ' with a file that exists.
        Dim lDir As String = IO.Path.Combine(IO.Path.GetTempPath, "controls_" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(lDir)
        Dim lFile As String = IO.Path.Combine(lDir, "report.rtf")
        IO.File.WriteAllText(lFile, "{\rtf1}")
        Dim lBox As New BExFileSelectBox
        Dim lForm As Form = ShowOn(lBox)
        lBox.Mode = BExFileSelectBox.BExFileSelectMode.SelectExistingFile
        lBox.FileName = lFile
        Dim lSelected As Boolean = False
        AddHandler lBox.FileObjectSelected, Sub(s, e) lSelected = True

        AcceptDialogSoon(lForm)
        Dim lResult As DialogResult = lBox.SelectObject()
        lForm.Close()

        Assert.Equal(DialogResult.OK, lResult)
        Assert.True(lSelected)
        ' Backslashes are turned into slashes so that GetFileName finds the name whichever
        ' separator the box returns.
        Assert.Equal("report.rtf", IO.Path.GetFileName(lBox.FileName.Replace("\"c, "/"c)))
    End Sub

    <Fact>
    Public Sub TableTreeLoadsFolderChildrenOnceWhenExpanded()
        Dim lTree As New NBExTableTree
        Dim lForm As Form = ShowOn(lTree)
        ' AddColumns gives the tree a Text column and a UID column before any nodes are added.
        lTree.Columns.AddColumns("Text", "UID")
        Dim lLoads As Integer = 0
        ' The handler adds one leaf per call, numbered by lLoads, so a second load would show up
        ' as Query 2.
        AddHandler lTree.ExpandNoChildren, Sub(s, e)
                                               lLoads += 1
                                               lTree.NodesAdd(e.Node, BExTreeConst.TreeAddType.LastChild, "Q" & lLoads, "Query " & lLoads, Nothing, BExTreeConst.TreeNodeType.Leaf)
                                           End Sub
        Dim lRoot As IBExTreeNode = lTree.NodesAdd(Nothing, BExTreeConst.TreeAddType.LastSibling, "ROLES", "Roles", Nothing, BExTreeConst.TreeNodeType.Folder)
        Dim lFolder As IBExTreeNode = lTree.NodesAdd(lRoot, BExTreeConst.TreeAddType.LastChild, "SALES", "Sales", Nothing, BExTreeConst.TreeNodeType.Folder)
        lRoot.Expanded = True

        ' The second expansion finds a child already there, and ExpandNoChildren must not be
        ' raised again.
        lFolder.Expanded = True
        lFolder.Expanded = False
        lFolder.Expanded = True
        Application.DoEvents()
        lForm.Close()

        Assert.Equal(1, lLoads)
        Dim lTexts As New List(Of String)
        For Each lChild As IBExTreeNode In lFolder.Children
            lTexts.Add(lChild.Text)
        Next
        Assert.Equal(New String() {"Query 1"}, lTexts.ToArray())
        ' The key given to NodesAdd finds the very same node object.
        Assert.Same(lFolder, lTree.GetNodeByKey("SALES"))
    End Sub

    <Fact>
    Public Sub BrowserShowsLastDocumentItWasSent()
        Dim lBrowser As New BExHTMLBrowser.BExHTMLBrowser4
        Dim lForm As Form = ShowOn(lBrowser)
        ' about:blank is loaded first so the control has a document to replace.
        lBrowser.Navigate("about:blank", False)
        lBrowser.SetHTML("<html><body><p>Query changed</p></body></html>")
        ' Events are pumped for two seconds, with 20 ms sleeps between rounds, so the document can
        ' load before GetHTML reads it.
        Dim lUntil As DateTime = DateTime.Now.AddSeconds(2)
        While DateTime.Now < lUntil
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        End While
        Dim lHtml As String = lBrowser.GetHTML()
        lForm.Close()

        Assert.Contains("Query changed", lHtml)
    End Sub

    <Fact>
    Public Sub TextPoolKeyIsCleansedToNameCharacters()
        ' BIS_BW mode uppercases and keeps letters, digits and the underscore while dropping the
        ' hyphen, spaces and '!', so "zq_sales-2024 !" becomes "ZQ_SALES2024".
        Assert.Equal("ZQ_SALES2024", BExBCRestriction.CleanseStr("zq_sales-2024 !", IBExBCRestriction.BExBCRestrictionMode.BIS_BW, Nothing))
    End Sub

    <Fact>
    Public Sub MixedCaseTextKeepsLettersAndDigitsWithoutOwnList()
        ' This mode keeps case, letters, digits and the underscore: "Sales_2024 Q1!" loses its
        ' space and '!' to give "Sales_2024Q1". Passing Nothing means no list of allowed
        ' characters of its own.
        Assert.Equal("Sales_2024Q1", BExBCRestriction.CleanseStr("Sales_2024 Q1!", IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09, Nothing))
    End Sub

    <Fact>
    Public Sub MixedCaseHistoryBoxRejectsAKeyOutsideLettersAndDigits()
        Dim lBox As New BExBCHistoryTextBox
        lBox.RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
        Dim lKey As New KeyPressEventArgs("!"c)
        ' OnKeyPress is protected, so it is called through reflection; Handled set to True means
        ' the '!' was rejected.
        GetType(BExBCHistoryTextBox).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(lBox, New Object() {lKey})
        Assert.True(lKey.Handled)
    End Sub

End Class
