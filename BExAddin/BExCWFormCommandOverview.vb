''' <summary>
''' A dialog that shows a BExCWCommands collection in a list view and lets the user add, edit,
''' delete and reorder its commands. Additions, edits and deletions change the collection the form
''' holds straight away. Up and Down move only list view rows. Each row's Tag holds the
''' BExCWMetaItem found for a command name, and the handlers use that Tag's Name to find the command
''' again. OK then puts the collection in the same order as the rows.
''' </summary>
Public Class BExCWFormCommandOverview
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Private, so callers go through the constructor below, which chains here for the designer
    ''' setup.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Friend Sub New(ByVal iCommands As BExCWCommands)
        Me.New()

        pCommands = iCommands
        ' A missing collection is replaced by a new one, so Load and the button handlers have
        ' something to enumerate.
        If pCommands Is Nothing Then
            pCommands = New BExCWCommands("dummy")
        End If
    End Sub

#End Region

#Region " Event Handlers "

    Private Sub btnNewCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewCmd.Click
        ' New-command mode passes no existing command and no meta item to the wizard.
        Dim frmNewCommand As New BExCWFormCommandWizard(CWTEditMode.NewCommand, Nothing, Nothing)

        Dim dlgRes As System.Windows.Forms.DialogResult = frmNewCommand.ShowDialog()

        If dlgRes = Windows.Forms.DialogResult.OK Then
            'Check first if the new command is already in the collection and then delete it.
            If pCommands.Contains(frmNewCommand.Command) Then pCommands.Remove(frmNewCommand.Command.Name)

            'In all cases, add the new command to the collection
            pCommands.Add(frmNewCommand.Command)

            ' Commands in ListView aktualisieren
            LoadCommandList(pCommands)
        End If

        ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here.
        frmNewCommand.Dispose()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region " Properties "

    ''' <summary>
    ''' Returns the same instance the handlers change. Setting it does not refill the list view;
    ''' only the next Load does.
    ''' </summary>
    Friend Property Commands() As BExCWCommands
        Get
            Return pCommands
        End Get
        Set(ByVal Value As BExCWCommands)
            pCommands = Value
        End Set
    End Property

#End Region

#Region " Methods "

    Private Sub BExCWFormCommandOverview_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadCommandList(pCommands)
    End Sub

    ''' <summary>
    ''' Rebuilds every row from scratch. Each command's name is looked up in the metadata, whose
    ''' Description becomes the row text and whose item becomes the row Tag.
    ''' </summary>
    Private Sub LoadCommandList(ByVal iCommands As BExCWCommands)
        Dim listViewItem As System.Windows.Forms.ListViewItem
        Dim tmpMetaItem As BExCWMetaItem
        Dim tmpCommand As BExCWCommand
        lsvListView.Items.Clear()

        For Each tmpCommand In iCommands
            tmpMetaItem = BExCWMetaDataHelper.GetItemByCommandName(tmpCommand.Name)
            listViewItem = New Windows.Forms.ListViewItem(tmpMetaItem.Description)
            listViewItem.Tag = tmpMetaItem
            lsvListView.Items.Add(listViewItem)
        Next
    End Sub

    ''' <summary>
    ''' The Delete and Edit buttons are only ever enabled here, never disabled, so Edit checks the
    ''' selection again itself.
    ''' </summary>
    Private Sub lsvListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvListView.SelectedIndexChanged
        If lsvListView.SelectedItems.Count > 0 Then
            btnDeleteCmd.Enabled = True
            btnEditCmd.Enabled = True
        End If
    End Sub

    Private Sub btnDeleteCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteCmd.Click
        Dim deletedItems As New ArrayList
        Dim eItem As System.Windows.Forms.ListViewItem
        Dim dItem As System.Windows.Forms.ListViewItem
        Dim commandName As String

        ' Rows are gathered first and removed after the loop, since removing them while
        ' enumerating SelectedItems would change that collection mid-loop.
        For Each eItem In lsvListView.SelectedItems
            commandName = CType(eItem.Tag, BExCWMetaItem).Name
            If pCommands.Contains(commandName) Then pCommands.Remove(commandName)
            deletedItems.Add(eItem)
        Next

        For Each dItem In deletedItems
            lsvListView.Items.Remove(dItem)
        Next
    End Sub

    Private Sub btnEditCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditCmd.Click
        If lsvListView.SelectedItems.Count <= 0 Then
            Exit Sub
        End If

        Dim lvi As System.Windows.Forms.ListViewItem
        Dim commandName As String
        Dim command As BExCWCommand
        Dim commandIndex As Integer

        lvi = lsvListView.SelectedItems(0)

        commandName = CType(lvi.Tag, BExCWMetaItem).Name

        command = pCommands(commandName)

        Dim editDlgRes As System.Windows.Forms.DialogResult
        Dim frmEditCommand As New BExCWFormCommandWizard(CWTEditMode.EditCommand, command, CType(lvi.Tag, BExCWMetaItem))

        editDlgRes = frmEditCommand.ShowDialog()

        If editDlgRes = Windows.Forms.DialogResult.OK Then
            ' Through BExCWCollectionBase the name yields the command's position. The edited
            ' command goes back into that slot, so the order is kept: a command at position 2 is
            ' removed at 2 and inserted at 2.
            commandIndex = CType(pCommands, BExCWCollectionBase)(commandName)
            pCommands.RemoveAt(commandIndex)
            pCommands.Insert(commandIndex, frmEditCommand.Command)
            LoadCommandList(pCommands)
        End If

        frmEditCommand.Dispose()
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim nCmdName As String
        Dim nNewCommand As BExCWCommand
        Dim eItem As System.Windows.Forms.ListViewItem

        ' Only reachable if Commands was set to Nothing; the collection is then rebuilt from the
        ' row names, in row order.
        If pCommands Is Nothing Then
            pCommands = New BExCWCommands("dummy")
            'avoid enumeration problems
            For Each eItem In lsvListView.Items
                nCmdName = CType(eItem.Tag, BExCWMetaItem).Name
                nNewCommand = New BExCWCommand(nCmdName)
                pCommands.Add(nNewCommand)
            Next
        Else
            Dim nIndex As Integer = 0
            ' Each row's command is moved to the next position in turn. For a collection A, B, C
            ' and rows B, A: B goes to 0, giving B, A, C; then A goes to 1, giving B, A, C.
            ' Commands with no row end up after the listed ones.
            For Each eItem In lsvListView.Items
                nCmdName = CType(eItem.Tag, BExCWMetaItem).Name
                nNewCommand = pCommands(nCmdName)
                pCommands.Remove(nCmdName)
                pCommands.Insert(nIndex, nNewCommand)
                nIndex += 1
            Next
        End If
    End Sub

    Private Sub btnUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click
        If lsvListView.SelectedItems.Count <> 1 Then
            Exit Sub
        End If

        ' Row 0 cannot move up. Otherwise the row is taken out and reinserted one place higher, so
        ' a row at 3 moves to 2. The collection is reordered only on OK.
        Dim index As Int32 = lsvListView.SelectedIndices(0)
        Dim item As System.Windows.Forms.ListViewItem = lsvListView.SelectedItems(0)
        If index > 0 Then
            lsvListView.Items.Item(index).Remove()
            lsvListView.Items.Insert(index - 1, item)
        End If
    End Sub

    Private Sub btnDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDown.Click
        If lsvListView.SelectedItems.Count <> 1 Then
            Exit Sub
        End If

        Dim index As Int32 = lsvListView.SelectedIndices(0)
        Dim item As System.Windows.Forms.ListViewItem = lsvListView.SelectedItems(0)
        ' The last row cannot move down; any other row moves one place lower.
        If index < (lsvListView.Items.Count - 1) Then
            lsvListView.Items.Item(index).Remove()
            lsvListView.Items.Insert(index + 1, item)
        End If
    End Sub

    Private Sub chkUseRanges_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseRanges.CheckedChanged
        ' Writes the shared setting at once, whether or not the dialog is later confirmed.
        BExCWContext.UseRanges = chkUseRanges.Checked
    End Sub

#End Region

#Region " Member Variables "

    ''' <summary>
    ''' Holds the collection that all handlers read and change.
    ''' </summary>
    Private pCommands As BExCWCommands

#End Region

End Class
