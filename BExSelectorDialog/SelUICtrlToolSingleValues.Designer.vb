Partial Class SelUICtrlToolSingleValues

#Region "Overrides"

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Windows Form Designer generated code"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.pnlDateSelector = New System.Windows.Forms.Panel
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.lblDate = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.picVarHier = New System.Windows.Forms.PictureBox
        Me.edtVarHierDisplay = New System.Windows.Forms.TextBox
        Me.chkVariableHierarchy = New System.Windows.Forms.CheckBox
        Me.btnVarHier = New System.Windows.Forms.Button
        Me.pnlSearch = New System.Windows.Forms.Panel
        Me.grpSearch = New System.Windows.Forms.GroupBox
        Me.picValueHelp = New System.Windows.Forms.PictureBox
        Me.btnStartSearch = New System.Windows.Forms.Button
        Me.mValueHelp3 = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.cmbAttrib3 = New System.Windows.Forms.ComboBox
        Me.edtParentNode = New System.Windows.Forms.TextBox
        Me.cmdValueHelp = New System.Windows.Forms.Button
        Me.mValueHelp2 = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.lblParentNode = New System.Windows.Forms.Label
        Me.cmbAttrib2 = New System.Windows.Forms.ComboBox
        Me.mValueHelp1 = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
        Me.lblHierNode = New System.Windows.Forms.Label
        Me.cmbAttrib1 = New System.Windows.Forms.ComboBox
        Me.lnkToggleSearch = New System.Windows.Forms.LinkLabel
        Me.pnlViewContainer = New System.Windows.Forms.Panel
        Me.pnlHierarchySelector = New System.Windows.Forms.Panel
        Me.mHierarchySelector = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlHierarchySelector
        Me.lblHierarchy = New System.Windows.Forms.Label
        Me.ttDialog = New System.Windows.Forms.ToolTip(Me.components)
        Me.pnlDateSelector.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.pnlSearch.SuspendLayout()
        Me.grpSearch.SuspendLayout()
        Me.pnlHierarchySelector.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlDateSelector
        '
        Me.pnlDateSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlDateSelector.Controls.Add(Me.dtpDate)
        Me.pnlDateSelector.Controls.Add(Me.lblDate)
        Me.pnlDateSelector.Location = New System.Drawing.Point(0, 25)
        Me.pnlDateSelector.Name = "pnlDateSelector"
        Me.pnlDateSelector.Size = New System.Drawing.Size(280, 21)
        Me.pnlDateSelector.TabIndex = 0
        Me.pnlDateSelector.Visible = False
        '
        'dtpDate
        '
        Me.dtpDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(120, 0)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(88, 20)
        Me.dtpDate.TabIndex = 2
        '
        'lblDate
        '
        Me.lblDate.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDate.Location = New System.Drawing.Point(0, 4)
        Me.lblDate.Name = "lblDate"
        Me.lblDate.Size = New System.Drawing.Size(120, 21)
        Me.lblDate.TabIndex = 4
        Me.lblDate.Text = "Date"
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.picVarHier)
        Me.pnlBottom.Controls.Add(Me.edtVarHierDisplay)
        Me.pnlBottom.Controls.Add(Me.chkVariableHierarchy)
        Me.pnlBottom.Controls.Add(Me.btnVarHier)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 266)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(280, 23)
        Me.pnlBottom.TabIndex = 1
        '
        'picVarHier
        '
        Me.picVarHier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picVarHier.Location = New System.Drawing.Point(257, 2)
        Me.picVarHier.Name = "picVarHier"
        Me.picVarHier.Size = New System.Drawing.Size(17, 17)
        Me.picVarHier.TabIndex = 19
        Me.picVarHier.TabStop = False
        Me.picVarHier.Visible = False
        '
        'edtVarHierDisplay
        '
        Me.edtVarHierDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtVarHierDisplay.Enabled = False
        Me.edtVarHierDisplay.Location = New System.Drawing.Point(120, 0)
        Me.edtVarHierDisplay.Name = "edtVarHierDisplay"
        Me.edtVarHierDisplay.Size = New System.Drawing.Size(132, 20)
        Me.edtVarHierDisplay.TabIndex = 12
        Me.edtVarHierDisplay.Text = ""
        Me.edtVarHierDisplay.Visible = False
        '
        'chkVariableHierarchy
        '
        Me.chkVariableHierarchy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkVariableHierarchy.Location = New System.Drawing.Point(3, 0)
        Me.chkVariableHierarchy.Name = "chkVariableHierarchy"
        Me.chkVariableHierarchy.Size = New System.Drawing.Size(117, 21)
        Me.chkVariableHierarchy.TabIndex = 11
        Me.chkVariableHierarchy.Text = "Variable Hierarchy"
        '
        'btnVarHier
        '
        Me.btnVarHier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVarHier.Location = New System.Drawing.Point(255, 0)
        Me.btnVarHier.Name = "btnVarHier"
        Me.btnVarHier.Size = New System.Drawing.Size(21, 21)
        Me.btnVarHier.TabIndex = 20
        Me.btnVarHier.Text = ".."
        Me.btnVarHier.Visible = False
        '
        'pnlSearch
        '
        Me.pnlSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlSearch.Controls.Add(Me.grpSearch)
        Me.pnlSearch.Controls.Add(Me.lnkToggleSearch)
        Me.pnlSearch.Location = New System.Drawing.Point(0, 53)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(280, 132)
        Me.pnlSearch.TabIndex = 2
        '
        'grpSearch
        '
        Me.grpSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grpSearch.Controls.Add(Me.picValueHelp)
        Me.grpSearch.Controls.Add(Me.btnStartSearch)
        Me.grpSearch.Controls.Add(Me.mValueHelp3)
        Me.grpSearch.Controls.Add(Me.cmbAttrib3)
        Me.grpSearch.Controls.Add(Me.edtParentNode)
        Me.grpSearch.Controls.Add(Me.cmdValueHelp)
        Me.grpSearch.Controls.Add(Me.mValueHelp2)
        Me.grpSearch.Controls.Add(Me.lblParentNode)
        Me.grpSearch.Controls.Add(Me.cmbAttrib2)
        Me.grpSearch.Controls.Add(Me.mValueHelp1)
        Me.grpSearch.Controls.Add(Me.lblHierNode)
        Me.grpSearch.Controls.Add(Me.cmbAttrib1)
        Me.grpSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpSearch.Location = New System.Drawing.Point(0, 16)
        Me.grpSearch.Name = "grpSearch"
        Me.grpSearch.Size = New System.Drawing.Size(280, 114)
        Me.grpSearch.TabIndex = 1
        Me.grpSearch.TabStop = False
        '
        'picValueHelp
        '
        Me.picValueHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picValueHelp.Location = New System.Drawing.Point(257, 37)
        Me.picValueHelp.Name = "picValueHelp"
        Me.picValueHelp.Size = New System.Drawing.Size(17, 17)
        Me.picValueHelp.TabIndex = 20
        Me.picValueHelp.TabStop = False
        '
        'btnStartSearch
        '
        Me.btnStartSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStartSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnStartSearch.Location = New System.Drawing.Point(170, 86)
        Me.btnStartSearch.Name = "btnStartSearch"
        Me.btnStartSearch.Size = New System.Drawing.Size(100, 22)
        Me.btnStartSearch.TabIndex = 10
        Me.btnStartSearch.Text = "Start Search"
        '
        'mValueHelp3
        '
        Me.mValueHelp3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mValueHelp3.IsEditable = True
        Me.mValueHelp3.Location = New System.Drawing.Point(120, 60)
        Me.mValueHelp3.Name = "mValueHelp3"
        Me.mValueHelp3.Selections = Nothing
        Me.mValueHelp3.SelectorContext = Nothing
        Me.mValueHelp3.Size = New System.Drawing.Size(156, 21)
        Me.mValueHelp3.TabIndex = 9
        '
        'cmbAttrib3
        '
        Me.cmbAttrib3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAttrib3.Location = New System.Drawing.Point(6, 60)
        Me.cmbAttrib3.Name = "cmbAttrib3"
        Me.cmbAttrib3.Size = New System.Drawing.Size(114, 21)
        Me.cmbAttrib3.TabIndex = 8
        '
        'edtParentNode
        '
        Me.edtParentNode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtParentNode.Enabled = False
        Me.edtParentNode.Location = New System.Drawing.Point(120, 35)
        Me.edtParentNode.Name = "edtParentNode"
        Me.edtParentNode.Size = New System.Drawing.Size(132, 20)
        Me.edtParentNode.TabIndex = 7
        Me.edtParentNode.Text = ""
        '
        'cmdValueHelp
        '
        Me.cmdValueHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdValueHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdValueHelp.Location = New System.Drawing.Point(255, 35)
        Me.cmdValueHelp.Name = "cmdValueHelp"
        Me.cmdValueHelp.Size = New System.Drawing.Size(21, 21)
        Me.cmdValueHelp.TabIndex = 17
        Me.cmdValueHelp.Text = ".."
        '
        'mValueHelp2
        '
        Me.mValueHelp2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mValueHelp2.IsEditable = True
        Me.mValueHelp2.Location = New System.Drawing.Point(120, 35)
        Me.mValueHelp2.Name = "mValueHelp2"
        Me.mValueHelp2.Selections = Nothing
        Me.mValueHelp2.SelectorContext = Nothing
        Me.mValueHelp2.Size = New System.Drawing.Size(156, 21)
        Me.mValueHelp2.TabIndex = 11
        '
        'lblParentNode
        '
        Me.lblParentNode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblParentNode.Location = New System.Drawing.Point(6, 40)
        Me.lblParentNode.Name = "lblParentNode"
        Me.lblParentNode.Size = New System.Drawing.Size(116, 21)
        Me.lblParentNode.TabIndex = 6
        Me.lblParentNode.Text = "Parent Node"
        Me.lblParentNode.Visible = False
        '
        'cmbAttrib2
        '
        Me.cmbAttrib2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAttrib2.Location = New System.Drawing.Point(6, 35)
        Me.cmbAttrib2.Name = "cmbAttrib2"
        Me.cmbAttrib2.Size = New System.Drawing.Size(114, 21)
        Me.cmbAttrib2.TabIndex = 10
        '
        'mValueHelp1
        '
        Me.mValueHelp1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mValueHelp1.IsEditable = True
        Me.mValueHelp1.Location = New System.Drawing.Point(120, 11)
        Me.mValueHelp1.Name = "mValueHelp1"
        Me.mValueHelp1.Selections = Nothing
        Me.mValueHelp1.SelectorContext = Nothing
        Me.mValueHelp1.Size = New System.Drawing.Size(156, 21)
        Me.mValueHelp1.TabIndex = 5
        '
        'lblHierNode
        '
        Me.lblHierNode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHierNode.Location = New System.Drawing.Point(6, 15)
        Me.lblHierNode.Name = "lblHierNode"
        Me.lblHierNode.Size = New System.Drawing.Size(116, 21)
        Me.lblHierNode.TabIndex = 4
        Me.lblHierNode.Text = "Hierarchy Node"
        Me.lblHierNode.Visible = False
        '
        'cmbAttrib1
        '
        Me.cmbAttrib1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbAttrib1.Location = New System.Drawing.Point(6, 10)
        Me.cmbAttrib1.Name = "cmbAttrib1"
        Me.cmbAttrib1.Size = New System.Drawing.Size(114, 21)
        Me.cmbAttrib1.TabIndex = 8
        '
        'lnkToggleSearch
        '
        Me.lnkToggleSearch.Location = New System.Drawing.Point(0, 0)
        Me.lnkToggleSearch.Name = "lnkToggleSearch"
        Me.lnkToggleSearch.Size = New System.Drawing.Size(260, 21)
        Me.lnkToggleSearch.TabIndex = 3
        Me.lnkToggleSearch.TabStop = True
        Me.lnkToggleSearch.Text = "Hide Search"
        '
        'pnlViewContainer
        '
        Me.pnlViewContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlViewContainer.Location = New System.Drawing.Point(0, 187)
        Me.pnlViewContainer.Name = "pnlViewContainer"
        Me.pnlViewContainer.Size = New System.Drawing.Size(280, 75)
        Me.pnlViewContainer.TabIndex = 3
        '
        'pnlHierarchySelector
        '
        Me.pnlHierarchySelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHierarchySelector.Controls.Add(Me.mHierarchySelector)
        Me.pnlHierarchySelector.Controls.Add(Me.lblHierarchy)
        Me.pnlHierarchySelector.Location = New System.Drawing.Point(0, 0)
        Me.pnlHierarchySelector.Name = "pnlHierarchySelector"
        Me.pnlHierarchySelector.Size = New System.Drawing.Size(280, 21)
        Me.pnlHierarchySelector.TabIndex = 4
        '
        'mHierarchySelector
        '
        Me.mHierarchySelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mHierarchySelector.Context = Nothing
        Me.mHierarchySelector.CurrentHierarchy = Nothing
        Me.mHierarchySelector.Location = New System.Drawing.Point(120, 0)
        Me.mHierarchySelector.Name = "mHierarchySelector"
        Me.mHierarchySelector.Size = New System.Drawing.Size(158, 21)
        Me.mHierarchySelector.TabIndex = 1
        '
        'lblHierarchy
        '
        Me.lblHierarchy.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblHierarchy.Location = New System.Drawing.Point(0, 5)
        Me.lblHierarchy.Name = "lblHierarchy"
        Me.lblHierarchy.Size = New System.Drawing.Size(120, 21)
        Me.lblHierarchy.TabIndex = 0
        Me.lblHierarchy.Text = "Hierarchy"
        '
        'SelUICtrlToolSingleValues
        '
        Me.AllowDrop = True
        Me.Controls.Add(Me.pnlHierarchySelector)
        Me.Controls.Add(Me.pnlViewContainer)
        Me.Controls.Add(Me.pnlSearch)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlDateSelector)
        Me.Name = "SelUICtrlToolSingleValues"
        Me.Size = New System.Drawing.Size(280, 289)
        Me.pnlDateSelector.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlSearch.ResumeLayout(False)
        Me.grpSearch.ResumeLayout(False)
        Me.pnlHierarchySelector.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlSearch As System.Windows.Forms.Panel
    Friend WithEvents lnkToggleSearch As System.Windows.Forms.LinkLabel
    Friend WithEvents pnlViewContainer As System.Windows.Forms.Panel
    Friend WithEvents grpSearch As System.Windows.Forms.GroupBox
    Friend WithEvents btnStartSearch As System.Windows.Forms.Button
    Friend WithEvents mValueHelp3 As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents cmbAttrib3 As System.Windows.Forms.ComboBox
    Friend WithEvents cmdValueHelp As System.Windows.Forms.Button
    Friend WithEvents edtParentNode As System.Windows.Forms.TextBox
    Friend WithEvents mValueHelp2 As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents mValueHelp1 As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlDDBox
    Friend WithEvents cmbAttrib2 As System.Windows.Forms.ComboBox
    Friend WithEvents cmbAttrib1 As System.Windows.Forms.ComboBox
    Friend WithEvents lblHierarchy As System.Windows.Forms.Label
    Friend WithEvents picValueHelp As System.Windows.Forms.PictureBox
    Friend WithEvents mHierarchySelector As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlHierarchySelector
    Friend WithEvents lblHierNode As System.Windows.Forms.Label
    Friend WithEvents lblParentNode As System.Windows.Forms.Label
    Friend WithEvents pnlHierarchySelector As System.Windows.Forms.Panel
    Friend WithEvents pnlDateSelector As System.Windows.Forms.Panel
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblDate As System.Windows.Forms.Label
    Friend WithEvents chkVariableHierarchy As System.Windows.Forms.CheckBox
    Friend WithEvents edtVarHierDisplay As System.Windows.Forms.TextBox
    Friend WithEvents picVarHier As System.Windows.Forms.PictureBox
    Friend WithEvents ttDialog As System.Windows.Forms.ToolTip
    Friend WithEvents btnVarHier As System.Windows.Forms.Button

End Class
