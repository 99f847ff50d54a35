' A user control that lists variables in a table view, filters them by variable type and variable
' hierarchy, and lets the user create, edit and delete them through the controller's variable
' editor. InitFromController fills the toolbar and the type combo and then builds the table view.
' The controller's VariablesLoaded event hands over rows, which are stored in pVariables and drawn
' on the UI thread. After any successful create, edit or delete, the controller's variables and
' cache are cleared and data is reloaded, which raises VariablesLoaded again.
Imports dramevel.bi.et.common
Imports dramevel.bi.et.selector.api
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' -----------------------------------------------------------------------------
''' <summary>
''' Implements the variables view
''' </summary>
''' -----------------------------------------------------------------------------
Partial Friend Class SelUICtrlToolVariables
    Inherits SelUICtrlToolBase

    ''' <summary>
    ''' Has no arguments, so a listener reads the rows through GetCurrentSelection.
    ''' </summary>
    Public Event SelectionItemDoubleClicked()

    ''' <summary>
    ''' Created in InitViewControl rather than by the designer; the Handles clauses only start
    ''' working once it is assigned there.
    ''' </summary>
    Private WithEvents mView As SelUICtrlTableView

    ''' <summary>
    ''' The getter casts the base mController, so a controller of any other type makes it throw an
    ''' InvalidCastException.
    ''' </summary>
    Public Property Controller() As SelUIToolVariablesController
        Get
            Return CType(mController, SelUIToolVariablesController)
        End Get
        Set(ByVal Value As SelUIToolVariablesController)
            MyBase.Controller = Value
        End Set
    End Property

    Public Overrides Sub UpdateData()
        If Not mController Is Nothing Then
            mController.UpdateData()
        End If
    End Sub

    ''' <summary>
    ''' The controller turns the selected table rows into the selection object.
    ''' </summary>
    Public Overrides Function GetCurrentSelection() As SelUISelection
        Dim rows As SelUITableRows = Me.mView.SelectedRows
        Return Controller.GetSelectionFromTableRows(rows)
    End Function

    Protected Overrides Sub InitFromController()
        lblVariableHierarchy.Text = SELTexts.VariableHierarchy
        ' The whole toolbar is hidden when maintenance is not allowed, so create, edit and delete
        ' cannot be reached.
        Me.tbVariables.Visible = Me.Controller.AllowVariablesMaintenance

        Me.tbiVarCreate.Tooltip = SELTexts.CreateVariableToolTip
        Me.tbiVarCreate.ImageList = BExSharedImageList.SmallImageList
        Me.tbiVarCreate.ImageIndex = 120
        Me.tbiVarEdit.Tooltip = SELTexts.EditVariableToolTip
        Me.tbiVarEdit.ImageList = BExSharedImageList.SmallImageList
        Me.tbiVarEdit.ImageIndex = 16
        ' Edit and delete stay disabled until UpdateToolbar sees exactly one selected row.
        Me.tbiVarEdit.Enabled = False
        Me.tbiVarDelete.Tooltip = SELTexts.DeleteVariableToolTip
        Me.tbiVarDelete.ImageList = BExSharedImageList.SmallImageList
        Me.tbiVarDelete.ImageIndex = 10
        Me.tbiVarDelete.Enabled = False
        Me.picVarHier.Image = BExSharedImageList.SmallImageList.Images(14)   'SC_expand.gif

        ' Setting the combo's index inside InitVariableTypes raises OnVariableTypeChanged before
        ' mView exists, which works because that path never touches mView.
        InitVariableTypes()
        InitViewControl()
    End Sub

    Protected Overrides Sub InitControllerEventHandlers()
        MyBase.InitControllerEventHandlers()
        ' Adds its own handler after the base handlers are registered.
        AddHandler Controller.VariablesLoaded, AddressOf mController_VariablesLoaded
    End Sub

    Protected Overrides Sub OnDisplayModeChanged()
        Me.mView.ChangeDisplayMode(Controller.DisplayMode)
    End Sub

    Private Sub mView_SelectedRowsChanged() Handles mView.SelectedRowsChanged
        UpdateToolbar()
    End Sub

    Private Sub tbiVarCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbiVarCreate.Click
        OnVariableCreate()
    End Sub

    Private Sub tbiVarEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbiVarEdit.Click
        OnVariableEdit()
    End Sub

    Private Sub tbiVarDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tbiVarDelete.Click
        OnVariableDelete()
    End Sub

    Private Sub cmbVariableType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbVariableType.SelectedIndexChanged
        OnVariableTypeChanged()
    End Sub

    Private Sub mView_ItemsDragDropped() Handles mView.ItemsDragDropped
        OnItemsDragDropped()
    End Sub

    Private Sub mView_RowDoubleClicked() Handles mView.RowDoubleClicked
        RaiseEvent SelectionItemDoubleClicked()
    End Sub

    ''' <summary>
    ''' Moving rows to the right is reported the same way as a double-click.
    ''' </summary>
    Private Sub mView_RowsMovedToRight() Handles mView.RowsMovedToRight
        RaiseEvent SelectionItemDoubleClicked()
    End Sub

    Private Sub btnVarHier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVarHier.Click
        OnVarHierSelectionInvoked()
    End Sub

    Private Sub picVarHier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles picVarHier.Click
        OnVarHierSelectionInvoked()
    End Sub
    'Subs for controller events
    '##########################

    Private pVariables As SelUITableRows
    ''' <summary>
    ''' Invoke runs DisplayVariables on the control's UI thread and waits for it, so rows loaded on
    ''' another thread are drawn safely; it needs the control's window handle to exist.
    ''' </summary>
    Private Sub mController_VariablesLoaded(ByVal iTableRows As SelUITableRows)
        Dim delDisplayVariablesMI As New delDisplayVariables(AddressOf DisplayVariables)
        Me.pVariables = iTableRows

        Me.Invoke(delDisplayVariablesMI)
    End Sub

    ''' <summary>
    ''' Rebuilds the combo from the allowed types, selects the first entry and locks the combo when
    ''' only one entry exists. For example, allowed types {FormulaVariables} give one selected entry
    ''' and a disabled combo, while Nothing gives an empty combo with no selection.
    ''' </summary>
    Private Sub InitVariableTypes()
        Me.cmbVariableType.Items.Clear()
        If Not Controller.AllowedVariableTypes Is Nothing Then
            Dim [type] As SELUIVariableType
            For Each [type] In Controller.AllowedVariableTypes
                AddVariableType([type])
            Next
        End If

        If Me.cmbVariableType.Items.Count > 0 Then
            Me.cmbVariableType.SelectedIndex = 0
        End If
        If Me.cmbVariableType.Items.Count = 1 Then
            Me.cmbVariableType.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Adds at most one combo entry per call, with keys 1 to 5. None adds nothing, and any type not
    ''' listed falls into Case Else, which is stored as FlatVariables with key 1.
    ''' </summary>
    Private Sub AddVariableType(ByVal iEntry As SELUIVariableType)
        Dim Entry As New SelComboBoxEntry
        Select Case iEntry
            Case SELUIVariableType.HierNodeVariables
                Entry = New SelComboBoxEntry
                Entry.Key = 2
                Entry.Text = "Hierarchy Node Variables"
                Entry.Value = SELUIVariableType.HierNodeVariables
                Me.cmbVariableType.Items.Add(Entry)
            Case SELUIVariableType.HierarchyVariables
                Entry = New SelComboBoxEntry
                Entry.Key = 3
                Entry.Text = "Hierarchy Variables"
                Entry.Value = SELUIVariableType.HierarchyVariables
                Me.cmbVariableType.Items.Add(Entry)
            Case SELUIVariableType.FormulaVariables
                Entry = New SelComboBoxEntry
                Entry.Key = 5
                Entry.Text = "Formula Variables"
                Entry.Value = SELUIVariableType.FormulaVariables
                Me.cmbVariableType.Items.Add(Entry)
            Case SELUIVariableType.TextVariables
                Entry = New SelComboBoxEntry
                Entry.Key = 4
                Entry.Text = "Text Variables"
                Entry.Value = SELUIVariableType.TextVariables
                Me.cmbVariableType.Items.Add(Entry)
            Case SELUIVariableType.None
            Case Else
                Entry = New SelComboBoxEntry
                Entry.Key = 1
                Entry.Text = "Characteristic Value Variables"
                Entry.Value = SELUIVariableType.FlatVariables
                Me.cmbVariableType.Items.Add(Entry)
        End Select
    End Sub

    Private Sub InitViewControl()
        Me.mView = New SelUICtrlTableView
        ' The view may allow several rows, but edit and delete still need exactly one.
        mView.AllowMultipleSelection = Controller.AllowMultiSelection
        ' The view gets a single column titled with the name text.
        Me.mView.SetColumns(New SelUITableColumn(String.Empty, SELTexts.Name), Nothing)
        Me.mView.Dock = DockStyle.Fill
        Me.pnlViewContainer.Controls.Add(mView)
    End Sub

    Private Sub DisplayVariables()
        Me.mView.DisplayRows(pVariables)
    End Sub

    Private Sub OnVariableCreate()
        Controller.VariableEditor.SetRestrictions(False, False)
        ' The new variable's type comes from the controller and is tied to the tech name of the
        ' current selection object.
        Dim success As Boolean = Controller.VariableEditor.NewVariable(Controller.VariableTypeForCreation, Controller.Context.SelectionObject.TechName)
        If success Then
            ' Variables and cache are cleared before UpdateData, so the reload cannot return the
            ' old list.
            Controller.ClearVariables()
            Controller.ClearCache()
            Controller.UpdateData()
        End If
    End Sub

    Private Sub OnVariableEdit()
        Dim rows As SelUITableRows = Me.mView.SelectedRows
        ' Reads the row at index 1, relying on the toolbar enabling this action only for exactly
        ' one selected row.
        Dim var As ISelVariable = CType(rows(1).Tag, ISelVariable)
        Controller.VariableEditor.SetRestrictions(False, False)
        Dim success As Boolean = Controller.VariableEditor.EditVariableByUID(var.Uid)
        If success Then
            'pre assign the editor values with the current variable in case nothing was changed in the editor and neither the
            'InputComplete nor the InputCancelled event is fired!!!
            Controller.VariableEditor.GetEditorResult(var.Uid, var.TechName, var.VariableType, var.LongText, var.IsContextFree, var.ParameterSelection, var.IsDate, var.IsVersion)

            'var was updated - reload all variables for the current hierarchy from the server
            Controller.ClearVariables()
            Controller.ClearCache()
            Controller.UpdateData()
        End If

    End Sub

    Private Sub OnVariableDelete()
        Dim rows As SelUITableRows = Me.mView.SelectedRows
        ' Same single-row assumption as in OnVariableEdit.
        Dim var As ISelVariable = CType(rows(1).Tag, ISelVariable)
        Controller.VariableEditor.SetRestrictions(False, False)
        Dim success As Boolean = Controller.VariableEditor.DeleteVariableByUID(var.Uid)
        If success Then
            'var was updated - reload all variables for the current hierarchy from the server
            Controller.ClearVariables()
            Controller.ClearCache()
            Controller.UpdateData()
        End If
    End Sub

    Private Sub UpdateToolbar()
        ' Nothing, zero rows or several rows all disable both buttons.
        Me.tbiVarEdit.Enabled = (Not mView.SelectedRows Is Nothing) AndAlso (mView.SelectedRows.Count = 1)
        Me.tbiVarDelete.Enabled = (Not mView.SelectedRows Is Nothing) AndAlso (mView.SelectedRows.Count = 1)
    End Sub

    Private Sub OnVariableTypeChanged()
        Dim entryType As SelComboBoxEntry = CType(Me.cmbVariableType.SelectedItem, SelComboBoxEntry)
        ' The entry's Value holds the enum set in AddVariableType, converted back here.
        Controller.CurrentVariableType = CType(entryType.Value, SELUIVariableType)
        UpdateVariableHierarchyPanel()
    End Sub

    Private pVarHierSelector As ISelSelector
    Private pVarHierValues As ISelFullSelectedValues

    ''' <summary>
    ''' The selector is created once and reused, and receives the last chosen values so it opens
    ''' with them; the context is refreshed on every call. Cancelling leaves the stored values and
    ''' the panel unchanged.
    ''' </summary>
    Private Sub OnVarHierSelectionInvoked()
        Dim selected As Boolean = False
        Dim removed As Boolean = False
        If pVarHierSelector Is Nothing Then
            pVarHierSelector = New SelUIHierarchySelector
        End If
        pVarHierSelector.SelectorContext = Controller.Context
        If Not pVarHierSelector Is Nothing Then
            pVarHierSelector.Selections = pVarHierValues
        End If
        selected = pVarHierSelector.ShowSelector()
        If selected Then
            'if selected, keep the value only for the supported hierarchy name flags
            pVarHierValues = pVarHierSelector.Selections
            ' Only the first selected value is used. A value whose flag is neither ONLY_THIS nor
            ' ONLY_THIS_WITH_HIER is replaced by Nothing, which clears the controller's hierarchy
            ' value.
            Dim fsv As ISelFullSelectedValue = pVarHierValues(0)
            If Not (fsv.HierNameFlag = SELTLowHighFlag.SELC_ONLY_THIS OrElse _
            fsv.HierNameFlag = SELTLowHighFlag.SELC_ONLY_THIS_WITH_HIER) Then fsv = Nothing

            Controller.CurrentVarHierarchyValue = fsv
            UpdateVariableHierarchyPanel()
        End If
    End Sub

    Private Sub UpdateVariableHierarchyPanel()
        ' The panel is shown only when the controller enables a variable hierarchy, and its text
        ' is built from the current value.
        Me.pnlBottom.Visible = Controller.VariableHierarchyEnabled
        Me.edtVarHierDisplay.Text = SelUIUtil.GetVarHierText(Controller.CurrentVarHierarchyValue)
    End Sub

    ''' <summary>
    ''' Only builds the designer controls; all controller-dependent setup waits for
    ''' InitFromController.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Matches DisplayVariables so it can be passed to Invoke.
    ''' </summary>
    Private Delegate Sub delDisplayVariables()

End Class
