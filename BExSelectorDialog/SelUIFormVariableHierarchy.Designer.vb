Partial Class SelUIFormVariableHierarchy
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rdbHierVariable As System.Windows.Forms.RadioButton
    Friend WithEvents cmbHierName As System.Windows.Forms.ComboBox
    Friend WithEvents pnlHierNameSelector As System.Windows.Forms.Panel
    Friend WithEvents pnlHierVersionSelector As System.Windows.Forms.Panel
    Friend WithEvents pnlHierDateSelector As System.Windows.Forms.Panel
    Friend WithEvents rdbHierVersionVar As System.Windows.Forms.RadioButton
    Friend WithEvents rdbHierVersion As System.Windows.Forms.RadioButton
    Friend WithEvents pnlDialogResult As System.Windows.Forms.Panel
    Friend WithEvents rdbHierDate As System.Windows.Forms.RadioButton
    Friend WithEvents rdbDefaultKeyDate As System.Windows.Forms.RadioButton
    Friend WithEvents vhpHierVariables As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents vhpHierVersionVariable As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents vhpHierVersion As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents vhpHierDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rdbHierarchyName As System.Windows.Forms.RadioButton
    Friend WithEvents lblHierDateSelection As System.Windows.Forms.Label
    Friend WithEvents lblHierVersionSelection As System.Windows.Forms.Label
    Friend WithEvents lblHierSelection As System.Windows.Forms.Label
    Friend WithEvents rdbTemporaryHier As System.Windows.Forms.RadioButton
    Friend WithEvents rdbHierDateVariable As System.Windows.Forms.RadioButton
    Friend WithEvents vhpTempHier As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents vhpHierDateVariable As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents hlpVariableHierarchySelector As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelUIFormVariableHierarchy))
        Me.pnlHierNameSelector = New System.Windows.Forms.Panel
        Me.lblHierSelection = New System.Windows.Forms.Label
        Me.cmbHierName = New System.Windows.Forms.ComboBox
        Me.vhpHierVariables = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.rdbHierarchyName = New System.Windows.Forms.RadioButton
        Me.rdbHierVariable = New System.Windows.Forms.RadioButton
        Me.pnlHierVersionSelector = New System.Windows.Forms.Panel
        Me.lblHierVersionSelection = New System.Windows.Forms.Label
        Me.vhpHierVersionVariable = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.vhpHierVersion = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.rdbHierVersionVar = New System.Windows.Forms.RadioButton
        Me.rdbHierVersion = New System.Windows.Forms.RadioButton
        Me.pnlHierDateSelector = New System.Windows.Forms.Panel
        Me.lblHierDateSelection = New System.Windows.Forms.Label
        Me.vhpTempHier = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.rdbTemporaryHier = New System.Windows.Forms.RadioButton
        Me.rdbDefaultKeyDate = New System.Windows.Forms.RadioButton
        Me.vhpHierDateVariable = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.vhpHierDate = New System.Windows.Forms.DateTimePicker
        Me.rdbHierDateVariable = New System.Windows.Forms.RadioButton
        Me.rdbHierDate = New System.Windows.Forms.RadioButton
        Me.pnlDialogResult = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.hlpVariableHierarchySelector = New System.Windows.Forms.HelpProvider
        Me.pnlHierNameSelector.SuspendLayout()
        Me.pnlHierVersionSelector.SuspendLayout()
        Me.pnlHierDateSelector.SuspendLayout()
        Me.pnlDialogResult.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlHierNameSelector
        '
        Me.pnlHierNameSelector.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlHierNameSelector.Controls.Add(Me.lblHierSelection)
        Me.pnlHierNameSelector.Controls.Add(Me.cmbHierName)
        Me.pnlHierNameSelector.Controls.Add(Me.vhpHierVariables)
        Me.pnlHierNameSelector.Controls.Add(Me.rdbHierarchyName)
        Me.pnlHierNameSelector.Controls.Add(Me.rdbHierVariable)
        Me.pnlHierNameSelector.Location = New System.Drawing.Point(4, 0)
        Me.pnlHierNameSelector.Name = "pnlHierNameSelector"
        Me.pnlHierNameSelector.Size = New System.Drawing.Size(300, 80)
        Me.pnlHierNameSelector.TabIndex = 11
        '
        'lblHierSelection
        '
        Me.lblHierSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHierSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHierSelection.Location = New System.Drawing.Point(8, 8)
        Me.lblHierSelection.Name = "lblHierSelection"
        Me.lblHierSelection.Size = New System.Drawing.Size(192, 16)
        Me.lblHierSelection.TabIndex = 24
        Me.lblHierSelection.Text = "Choose the Hierarchy"
        '
        'cmbHierName
        '
        Me.cmbHierName.Location = New System.Drawing.Point(127, 28)
        Me.cmbHierName.Name = "cmbHierName"
        Me.cmbHierName.Size = New System.Drawing.Size(162, 21)
        Me.cmbHierName.TabIndex = 2
        '
        'vhpHierVariables
        '
        Me.vhpHierVariables.IsEditable = False
        Me.vhpHierVariables.Location = New System.Drawing.Point(128, 56)
        Me.vhpHierVariables.Name = "vhpHierVariables"
        Me.vhpHierVariables.RequireValidation = True
        Me.vhpHierVariables.SelectorContext = Nothing
        Me.vhpHierVariables.Size = New System.Drawing.Size(162, 21)
        Me.vhpHierVariables.TabIndex = 4
        '
        'rdbHierarchyName
        '
        Me.rdbHierarchyName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierarchyName.Location = New System.Drawing.Point(8, 31)
        Me.rdbHierarchyName.Name = "rdbHierarchyName"
        Me.rdbHierarchyName.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierarchyName.TabIndex = 1
        Me.rdbHierarchyName.Text = "Hierarchy"
        '
        'rdbHierVariable
        '
        Me.rdbHierVariable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierVariable.Location = New System.Drawing.Point(8, 56)
        Me.rdbHierVariable.Name = "rdbHierVariable"
        Me.rdbHierVariable.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierVariable.TabIndex = 3
        Me.rdbHierVariable.Text = "Variables"
        '
        'pnlHierVersionSelector
        '
        Me.pnlHierVersionSelector.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlHierVersionSelector.Controls.Add(Me.lblHierVersionSelection)
        Me.pnlHierVersionSelector.Controls.Add(Me.vhpHierVersionVariable)
        Me.pnlHierVersionSelector.Controls.Add(Me.vhpHierVersion)
        Me.pnlHierVersionSelector.Controls.Add(Me.rdbHierVersionVar)
        Me.pnlHierVersionSelector.Controls.Add(Me.rdbHierVersion)
        Me.pnlHierVersionSelector.Location = New System.Drawing.Point(5, 88)
        Me.pnlHierVersionSelector.Name = "pnlHierVersionSelector"
        Me.pnlHierVersionSelector.Size = New System.Drawing.Size(300, 80)
        Me.pnlHierVersionSelector.TabIndex = 12
        '
        'lblHierVersionSelection
        '
        Me.lblHierVersionSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHierVersionSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHierVersionSelection.Location = New System.Drawing.Point(8, 8)
        Me.lblHierVersionSelection.Name = "lblHierVersionSelection"
        Me.lblHierVersionSelection.Size = New System.Drawing.Size(192, 16)
        Me.lblHierVersionSelection.TabIndex = 23
        Me.lblHierVersionSelection.Text = "Choose the Hierarchy Version"
        '
        'vhpHierVersionVariable
        '
        Me.vhpHierVersionVariable.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.vhpHierVersionVariable.IsEditable = False
        Me.vhpHierVersionVariable.Location = New System.Drawing.Point(128, 54)
        Me.vhpHierVersionVariable.Name = "vhpHierVersionVariable"
        Me.vhpHierVersionVariable.RequireValidation = True
        Me.vhpHierVersionVariable.SelectorContext = Nothing
        Me.vhpHierVersionVariable.Size = New System.Drawing.Size(162, 21)
        Me.vhpHierVersionVariable.TabIndex = 8
        '
        'vhpHierVersion
        '
        Me.vhpHierVersion.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.vhpHierVersion.IsEditable = False
        Me.vhpHierVersion.Location = New System.Drawing.Point(128, 30)
        Me.vhpHierVersion.Name = "vhpHierVersion"
        Me.vhpHierVersion.RequireValidation = True
        Me.vhpHierVersion.SelectorContext = Nothing
        Me.vhpHierVersion.Size = New System.Drawing.Size(162, 21)
        Me.vhpHierVersion.TabIndex = 6
        '
        'rdbHierVersionVar
        '
        Me.rdbHierVersionVar.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.rdbHierVersionVar.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierVersionVar.Location = New System.Drawing.Point(8, 54)
        Me.rdbHierVersionVar.Name = "rdbHierVersionVar"
        Me.rdbHierVersionVar.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierVersionVar.TabIndex = 7
        Me.rdbHierVersionVar.Text = "Variables"
        '
        'rdbHierVersion
        '
        Me.rdbHierVersion.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.rdbHierVersion.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierVersion.Location = New System.Drawing.Point(8, 32)
        Me.rdbHierVersion.Name = "rdbHierVersion"
        Me.rdbHierVersion.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierVersion.TabIndex = 5
        Me.rdbHierVersion.Text = "Hierarchy Version"
        '
        'pnlHierDateSelector
        '
        Me.pnlHierDateSelector.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlHierDateSelector.Controls.Add(Me.lblHierDateSelection)
        Me.pnlHierDateSelector.Controls.Add(Me.vhpTempHier)
        Me.pnlHierDateSelector.Controls.Add(Me.rdbTemporaryHier)
        Me.pnlHierDateSelector.Controls.Add(Me.rdbDefaultKeyDate)
        Me.pnlHierDateSelector.Controls.Add(Me.vhpHierDateVariable)
        Me.pnlHierDateSelector.Controls.Add(Me.vhpHierDate)
        Me.pnlHierDateSelector.Controls.Add(Me.rdbHierDateVariable)
        Me.pnlHierDateSelector.Controls.Add(Me.rdbHierDate)
        Me.pnlHierDateSelector.Location = New System.Drawing.Point(5, 176)
        Me.pnlHierDateSelector.Name = "pnlHierDateSelector"
        Me.pnlHierDateSelector.Size = New System.Drawing.Size(300, 128)
        Me.pnlHierDateSelector.TabIndex = 13
        '
        'lblHierDateSelection
        '
        Me.lblHierDateSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHierDateSelection.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHierDateSelection.Location = New System.Drawing.Point(8, 8)
        Me.lblHierDateSelection.Name = "lblHierDateSelection"
        Me.lblHierDateSelection.Size = New System.Drawing.Size(192, 16)
        Me.lblHierDateSelection.TabIndex = 22
        Me.lblHierDateSelection.Text = "Choose the Hierarchy Date"
        '
        'vhpTempHier
        '
        Me.vhpTempHier.IsEditable = False
        Me.vhpTempHier.Location = New System.Drawing.Point(128, 104)
        Me.vhpTempHier.Name = "vhpTempHier"
        Me.vhpTempHier.RequireValidation = True
        Me.vhpTempHier.Selections = Nothing
        Me.vhpTempHier.SelectorContext = Nothing
        Me.vhpTempHier.Size = New System.Drawing.Size(162, 21)
        Me.vhpTempHier.TabIndex = 15
        '
        'rdbTemporaryHier
        '
        Me.rdbTemporaryHier.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbTemporaryHier.Location = New System.Drawing.Point(8, 104)
        Me.rdbTemporaryHier.Name = "rdbTemporaryHier"
        Me.rdbTemporaryHier.Size = New System.Drawing.Size(120, 16)
        Me.rdbTemporaryHier.TabIndex = 14
        Me.rdbTemporaryHier.Text = "Temp Hier Join"
        '
        'rdbDefaultKeyDate
        '
        Me.rdbDefaultKeyDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbDefaultKeyDate.Location = New System.Drawing.Point(8, 26)
        Me.rdbDefaultKeyDate.Name = "rdbDefaultKeyDate"
        Me.rdbDefaultKeyDate.Size = New System.Drawing.Size(288, 24)
        Me.rdbDefaultKeyDate.TabIndex = 9
        Me.rdbDefaultKeyDate.Text = "Default Date from the Query"
        '
        'vhpHierDateVariable
        '
        Me.vhpHierDateVariable.IsEditable = False
        Me.vhpHierDateVariable.Location = New System.Drawing.Point(128, 80)
        Me.vhpHierDateVariable.Name = "vhpHierDateVariable"
        Me.vhpHierDateVariable.RequireValidation = True
        Me.vhpHierDateVariable.SelectorContext = Nothing
        Me.vhpHierDateVariable.Size = New System.Drawing.Size(162, 21)
        Me.vhpHierDateVariable.TabIndex = 13
        '
        'vhpHierDate
        '
        Me.vhpHierDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.vhpHierDate.Location = New System.Drawing.Point(128, 56)
        Me.vhpHierDate.Name = "vhpHierDate"
        Me.vhpHierDate.Size = New System.Drawing.Size(162, 20)
        Me.vhpHierDate.TabIndex = 11
        '
        'rdbHierDateVariable
        '
        Me.rdbHierDateVariable.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierDateVariable.Location = New System.Drawing.Point(8, 80)
        Me.rdbHierDateVariable.Name = "rdbHierDateVariable"
        Me.rdbHierDateVariable.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierDateVariable.TabIndex = 12
        Me.rdbHierDateVariable.Text = "Variables"
        '
        'rdbHierDate
        '
        Me.rdbHierDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbHierDate.Location = New System.Drawing.Point(8, 56)
        Me.rdbHierDate.Name = "rdbHierDate"
        Me.rdbHierDate.Size = New System.Drawing.Size(120, 16)
        Me.rdbHierDate.TabIndex = 10
        Me.rdbHierDate.Text = "Date"
        '
        'pnlDialogResult
        '
        Me.pnlDialogResult.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.pnlDialogResult.Controls.Add(Me.btnCancel)
        Me.pnlDialogResult.Controls.Add(Me.btnOK)
        Me.pnlDialogResult.Location = New System.Drawing.Point(4, 312)
        Me.pnlDialogResult.Name = "pnlDialogResult"
        Me.pnlDialogResult.Size = New System.Drawing.Size(300, 24)
        Me.pnlDialogResult.TabIndex = 14
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(203, 0)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(107, 0)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 16
        Me.btnOK.Text = "OK"
        '
        'SelUIFormVariableHierarchy
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(306, 343)
        Me.Controls.Add(Me.pnlHierDateSelector)
        Me.Controls.Add(Me.pnlHierVersionSelector)
        Me.Controls.Add(Me.pnlHierNameSelector)
        Me.Controls.Add(Me.pnlDialogResult)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelUIFormVariableHierarchy"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Select Hierarchy"
        Me.pnlHierNameSelector.ResumeLayout(False)
        Me.pnlHierVersionSelector.ResumeLayout(False)
        Me.pnlHierDateSelector.ResumeLayout(False)
        Me.pnlDialogResult.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
