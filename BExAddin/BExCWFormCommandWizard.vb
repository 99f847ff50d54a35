' Walks the user through building a command: item groups are shown in a tree, the items of the
' chosen group in a list view, then the chosen item's parameters as tabs. The active step lives in
' pCurrentStep. Each Next records the selection on that step, pushes it onto BExCWHistory and
' builds the following step, while Back takes a step from that history and repaints it.
' PaintScreenForItems picks which of the three controls is visible from the step's category. On
' Finish the parameter choices are written into pCommand, which the Command property exposes.
#Region "Imports"

Imports System.ComponentModel
Imports System.Resources

Imports System.Windows.Forms
Imports System.Drawing
Imports Syncfusion.Windows.Forms

Imports dramevel.bi.et.controls
Imports dramevel.bi.et.analyzer.addin.BExCWMetaDataHelper

#End Region

Partial Public Class BExCWFormCommandWizard

    ''' <summary>
    ''' Decides the first step in Load: NewCommand starts at the top-level item groups, and any
    ''' other mode opens straight on the parameters of pMetaItem.
    ''' </summary>
    Private pEditMode As CWTEditMode
    Private pCommand As BExCWCommand
    ''' <summary>
    ''' The item whose parameters are edited. It is set by the constructor and replaced when an item
    ''' is picked in the list view step, and ConvertToKeyValue uses its Name when it has to create a
    ''' new command.
    ''' </summary>
    Private pMetaItem As BExCWMetaItem
    Private pCurrentStep As BExCWStep

#Region "Constructors"

    ''' <summary>
    ''' Only runs the designer initialisation and is private, so other code has to go through the
    ''' Friend constructor, which supplies mode, command and item.
    ''' </summary>
    Private Sub New()
        MyBase.New()

        'This call is required for the Windows Form Designer.
        InitializeComponent()

    End Sub

    Friend Sub New(ByVal iEditMode As CWTEditMode, ByVal iCommand As BExCWCommand, ByVal iMetaItem As BExCWMetaItem)
        Me.New()

        ' Editing needs an existing command, because its name is used below to find the meta item
        ' and its key-value notation receives the edited values.
        If iEditMode = CWTEditMode.EditCommand Then
            If iCommand Is Nothing Then
                Throw New Exception("Invalid Operation : Command should be present to edit")
            End If
        End If

        ' When editing without a meta item, the item is looked up by the command's name. In every
        ' other case the supplied item is kept as given, even if it is Nothing.
        If iEditMode = CWTEditMode.EditCommand AndAlso iMetaItem Is Nothing Then
            pMetaItem = GetItemByCommandName(iCommand.Name)
        Else
            pMetaItem = iMetaItem
        End If
        pCommand = iCommand
        pEditMode = iEditMode
    End Sub

#End Region

#Region "Private Methods"

    'Page load initialisation.
    Private Sub BExCWCreateCmdCategory_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If pEditMode = CWTEditMode.NewCommand Then
            Dim topItemGroups As BExCWMetaItems
            topItemGroups = GetTopLevelItemGroups()
            'initial step
            pCurrentStep = New BExCWStep(0, Nothing, topItemGroups)
        Else
            ' Edit mode skips the group and item steps, so step 0 is already the parameter page.
            pCurrentStep = New BExCWStep(0, Nothing, pMetaItem.Parameters)
        End If

        Me.PaintScreenForItems(pCurrentStep)
    End Sub

    'Shows the help text of the selected category.
    Private Sub treTreeView_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles treTreeView.AfterSelect
        Dim selectedMetaItem As BExCWMetaItem
        Dim selectedNode As System.Windows.Forms.TreeNode

        selectedNode = Me.treTreeView.SelectedNode
        ' The Tag holds the meta item that ShowInTree attached to the node.
        selectedMetaItem = selectedNode.Tag
        Me.lblHelpPanel.Text = selectedMetaItem.HelpText
        Me.btnNext.Enabled = True
    End Sub

    Private Sub btnNext_Click(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles btnNext.Click
        OnNextButtonClicked()
    End Sub

    Private Sub btnCancel_Click(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles btnCancel.Click
        Close()
    End Sub

    Private Sub btnBack_Click(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles btnBack.Click
        ' If the history yields no step, the form closes instead of repainting.
        pCurrentStep = BExCWHistory.Back()
        If pCurrentStep Is Nothing Then
            Close()
        Else
            PaintScreenForItems(pCurrentStep)
        End If
    End Sub

    'Shows the help text of the selected item.
    Private Sub lsvListView_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvListView.SelectedIndexChanged
        Dim selectedMetaItem As BExCWMetaItem
        ' The event also fires when a selection is cleared. Keeping Next disabled with no
        ' selection protects OnNextButtonClicked, which reads SelectedItems(0) without checking
        ' the count.
        If Me.lsvListView.SelectedItems.Count > 0 Then
            selectedMetaItem = Me.lsvListView.SelectedItems(0).Tag
            Me.lblHelpPanel.Text = selectedMetaItem.HelpText
            Me.btnNext.Enabled = True
        Else
            Me.btnNext.Enabled = False
        End If
    End Sub

    Private Sub tbcParameters_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbcParameters.SelectedIndexChanged
        ' SelectedTab is Nothing while the tab pages are cleared, or when there are no parameters.
        If tbcParameters.SelectedTab Is Nothing Then
        Else
            Dim itemParam As BExCWItemParam = tbcParameters.SelectedTab.Tag

            If itemParam IsNot Nothing Then
                lblDescriptionPanel.Text = itemParam.Description
                lblHelpPanel.Text = itemParam.HelpText
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-clicks share the Next path, where the check on btnNext.Enabled stops an advance with
    ''' nothing selected.
    ''' </summary>
    Private Sub lsvListView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lsvListView.DoubleClick
        OnNextButtonClicked()
    End Sub

    Private Sub treTreeView_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles treTreeView.DoubleClick
        OnNextButtonClicked()
    End Sub
#End Region

#Region "Display Methods"

    Private Sub ShowInTree(ByVal iItems As BExCWMetaItems)
        Dim treeNode As System.Windows.Forms.TreeNode
        Dim metaItem As BExCWMetaItem
        Me.treTreeView.Nodes.Clear()
        For Each metaItem In iItems
            treeNode = New System.Windows.Forms.TreeNode(metaItem.Description)
            treeNode.Tag = metaItem
            Me.treTreeView.Nodes.Add(treeNode)
        Next
    End Sub

    Private Sub ShowInListView(ByVal iItems As BExCWMetaItems)
        Dim listViewItem As System.Windows.Forms.ListViewItem
        Dim metaItem As BExCWMetaItem
        Me.lsvListView.Items.Clear()
        For Each metaItem In iItems
            listViewItem = New System.Windows.Forms.ListViewItem(metaItem.Description)
            'To retrieve the meta item when clicked in the listview
            listViewItem.Tag = metaItem
            Me.lsvListView.Items.Add(listViewItem)
        Next
    End Sub

    Private Sub ShowInTabControl(ByVal iParams As BExCWItemParams)
        Dim tapPage As System.Windows.Forms.TabPage
        Dim itemParam As BExCWItemParam
        Me.tbcParameters.TabPages.Clear()
        For Each itemParam In iParams
            tapPage = New System.Windows.Forms.TabPage(itemParam.Name)
            ' ConvertToKeyValue later reads Controls(0) of each tab, so the parameter control must
            ' stay the first control added to the page.
            tapPage.Controls.Add(CreateParamItem(itemParam))
            tapPage.Location = New System.Drawing.Point(4, 22)
            tapPage.Name = itemParam.Name
            tapPage.Size = New System.Drawing.Size(552, 142)
            tapPage.Tag = itemParam
            Me.tbcParameters.TabPages.Add(tapPage)
        Next
    End Sub

    Private Function CreateParamItem(ByVal iParam As BExCWItemParam) As BExCWCtrlParamSelection
        Dim ctrl As BExCWCtrlParamSelection

        ctrl = New BExCWCtrlParamSelection(iParam)
        ctrl.Location = New Point(6, 25)
        ctrl.Name = "p" & iParam.Name
        ctrl.Size = New Size(540, 130)

        Return ctrl
    End Function

    Private Sub PaintScreenForItems(ByVal iStep As BExCWStep)
        ' Next starts disabled on every repaint. It is re-enabled only by a restored selection, a
        ' user selection, or the parameter step.
        btnNext.Enabled = False
        Select Case iStep.ItemCategory
            'paint itemgroups
            Case CWTItemCategory.ItemGroup
                treTreeView.Visible = True
                lsvListView.Visible = False
                tbcParameters.Visible = False
                btnNext.Text = "Next >>"
                ShowInTree(iStep.MetaItems)
                ' A step reached through Back keeps the item chosen before, so that choice is
                ' shown selected again and the user can go forward at once.
                If iStep.SelectedMetaItem IsNot Nothing Then
                    SelectNodeByMetaItem(iStep.SelectedMetaItem)
                    btnNext.Enabled = True
                End If
                'paint items
            Case CWTItemCategory.Item
                treTreeView.Visible = False
                lsvListView.Visible = True
                tbcParameters.Visible = False
                btnNext.Text = "Next >>"
                ShowInListView(iStep.MetaItems)
                If iStep.SelectedMetaItem IsNot Nothing Then
                    SelectListItemByMetaItem(iStep.SelectedMetaItem)
                    btnNext.Enabled = True
                End If
                'paint parameters
            Case CWTItemCategory.ItemParams
                treTreeView.Visible = False
                lsvListView.Visible = False
                tbcParameters.Visible = True
                ' The parameter step is the last one, so the button becomes Finish and is enabled
                ' without any selection.
                btnNext.Text = "Finish"
                btnNext.Enabled = True
                ShowInTabControl(iStep.ItemParams)
        End Select
    End Sub

    Private Sub SelectNodeByMetaItem(ByVal iItem As BExCWMetaItem)
        Dim treeNode As System.Windows.Forms.TreeNode
        For Each treeNode In Me.treTreeView.Nodes
            ' The test compares references, so a node is selected only if its Tag is the very same
            ' meta item object stored in the step.
            If CType(treeNode.Tag, BExCWMetaItem) Is iItem Then
                treTreeView.SelectedNode = treeNode
                treTreeView.[Select]()
            End If
        Next
    End Sub

    Private Sub SelectListItemByMetaItem(ByVal iItem As BExCWMetaItem)
        Dim listViewItem As System.Windows.Forms.ListViewItem
        For Each listViewItem In Me.lsvListView.Items
            If CType(listViewItem.Tag, BExCWMetaItem) Is iItem Then
                ' Clearing first leaves exactly one item selected. The clear briefly fires
                ' SelectedIndexChanged, which disables Next until the item is selected again.
                lsvListView.SelectedItems.Clear()
                listViewItem.Selected = True
            End If
        Next
    End Sub
#End Region

#Region "Helpers"

    Friend ReadOnly Property Command() As BExCWCommand
        Get
            Return pCommand
        End Get
    End Property

    ''' <summary>
    ''' Creates the command if none exists, which is the new-command case. Then it copies every
    ''' tab's key and value pair into KeyValueNotation. An existing key is removed before Add, so
    ''' the latest choice replaces it instead of being added a second time. Tabs missing a key or a
    ''' value leave any earlier entry unchanged.
    ''' </summary>
    Private Sub ConvertToKeyValue()
        Dim keyvalue As Hashtable = New Hashtable

        If pCommand Is Nothing Then
            pCommand = New BExCWCommand(pMetaItem.Name)
        End If
        Dim ctrl As BExCWCtrlParamSelection
        For Each tabpage As TabPage In tbcParameters.TabPages
            ' Relies on the parameter control that ShowInTabControl added as the page's first
            ' control.
            ctrl = tabpage.Controls(0)
            If Not ctrl.SelectedKey Is Nothing AndAlso Not ctrl.SelectedValue Is Nothing Then
                If pCommand.KeyValueNotation.Contains(ctrl.SelectedKey) Then
                    pCommand.KeyValueNotation.Remove(ctrl.SelectedKey)
                End If
                pCommand.KeyValueNotation.Add(ctrl.SelectedKey, ctrl.SelectedValue)
            End If
        Next
    End Sub

    Private Sub OnNextButtonClicked()
        ' Enter points such as double-clicks may arrive with no valid selection. Next is enabled
        ' only when a selection or the parameter page exists.
        If Not btnNext.Enabled Then
            Exit Sub
        End If
        Dim selectedMetaItem As BExCWMetaItem
        Dim nextMetaItems As BExCWMetaItems
        ' The group step reads the tree selection and fetches that group's children as the next
        ' items. The item step reads the list selection. Any other category means the parameter
        ' page, which finishes the wizard.
        If pCurrentStep.ItemCategory = CWTItemCategory.ItemGroup Then
            'get the selected node
            selectedMetaItem = Me.treTreeView.SelectedNode.Tag
            'the child items are the meta item for the selected node
            nextMetaItems = GetChildrenForItem(selectedMetaItem)
        ElseIf pCurrentStep.ItemCategory = CWTItemCategory.Item Then
            'get the selected node
            selectedMetaItem = Me.lsvListView.SelectedItems(0).Tag
            ' Remembered so that ConvertToKeyValue can name a new command after the item chosen
            ' here.
            pMetaItem = selectedMetaItem
        Else
            ' Finish writes the parameters and closes without adding the parameter step to the
            ' history.
            ConvertToKeyValue()
            Close()
            Exit Sub
        End If

        'before going next, copy the existing as current step is changed
        pCurrentStep.SelectedMetaItem = selectedMetaItem
        'go next
        BExCWHistory.Add(pCurrentStep)
        ' Each forward move adds one to StepCount. For example, groups at step 0 lead to that
        ' group's items at step 1, and picking an item leads to its parameters at step 2.
        If pCurrentStep.ItemCategory = CWTItemCategory.Item Then
            pCurrentStep = New BExCWStep(pCurrentStep.StepCount + 1, Nothing, selectedMetaItem.Parameters)
        ElseIf pCurrentStep.ItemCategory = CWTItemCategory.ItemGroup Then
            pCurrentStep = New BExCWStep(pCurrentStep.StepCount + 1, Nothing, nextMetaItems)
        End If
        PaintScreenForItems(pCurrentStep)
    End Sub
#End Region
End Class
