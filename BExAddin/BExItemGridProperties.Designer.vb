Partial Class BExItemGridProperties

    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)

        If disposing Then

            If Not (Me.components Is Nothing) Then

                Me.components.Dispose()

            End If

        End If

        MyBase.Dispose(disposing)

    End Sub

#Region "Windows Form Designer generated code"

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents tbxItemName As System.Windows.Forms.TextBox
    Private WithEvents cbxFormula As System.Windows.Forms.CheckBox
    Private WithEvents cbxFormat As System.Windows.Forms.CheckBox
    Private WithEvents cbxCellProtection As System.Windows.Forms.CheckBox
    Private WithEvents cbxNavigation As System.Windows.Forms.CheckBox
    Private WithEvents cbxAutoFit As System.Windows.Forms.CheckBox
    Private WithEvents tabGeneral As System.Windows.Forms.TabPage
    Private WithEvents tabCharts As System.Windows.Forms.TabPage
    Private WithEvents tabCustomContextMenu As System.Windows.Forms.TabPage
    Private WithEvents tabClipping As System.Windows.Forms.TabPage
    Private WithEvents tabTargetDP As System.Windows.Forms.TabPage
    Private WithEvents utlCustomContextMenuDisplay As dramevel.bi.et.analyzer.addin.BExCustomContextMenuDisplay
    Private WithEvents tabContextMenu As System.Windows.Forms.TabPage
    Private WithEvents utlRangeDisplay As dramevel.bi.et.analyzer.addin.BExRangeDisplay
    Private WithEvents utlTargetDataProviderDisplay As dramevel.bi.et.analyzer.addin.BExTargetDataProviderDisplay
    Private WithEvents utlClippingDisplay As dramevel.bi.et.analyzer.addin.BExClippingDisplay
    Private WithEvents utlAssociatedChartsDisplay As dramevel.bi.et.analyzer.addin.BExAssociatedChartsDisplay
    Friend WithEvents cbxAdjustPrintarea As System.Windows.Forms.CheckBox
    Friend WithEvents utlContextMenuDisplay As dramevel.bi.et.analyzer.addin.BExContextMenuDisplay
    Friend WithEvents utlDataProviderDisplay As dramevel.bi.et.analyzer.addin.BExDataProviderDisplay
    Friend WithEvents grpBehaviour As System.Windows.Forms.GroupBox
    Friend WithEvents ttpGridProperty As System.Windows.Forms.ToolTip
    Friend WithEvents cbxDisplaySortIcons As System.Windows.Forms.CheckBox
    Friend WithEvents cbxDisplayHierarchyIcons As System.Windows.Forms.CheckBox
    Friend WithEvents hlpGrid As System.Windows.Forms.HelpProvider
    Friend WithEvents cmdConvertToFormula As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemGridProperties))
        Me.lblItemName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOkay = New System.Windows.Forms.Button
        Me.tbxItemName = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.grpBehaviour = New System.Windows.Forms.GroupBox
        Me.cbxDisplayHierarchyIcons = New System.Windows.Forms.CheckBox
        Me.cbxDisplaySortIcons = New System.Windows.Forms.CheckBox
        Me.cbxFormula = New System.Windows.Forms.CheckBox
        Me.cbxAdjustPrintarea = New System.Windows.Forms.CheckBox
        Me.cbxCellProtection = New System.Windows.Forms.CheckBox
        Me.cbxFormat = New System.Windows.Forms.CheckBox
        Me.cbxNavigation = New System.Windows.Forms.CheckBox
        Me.cbxAutoFit = New System.Windows.Forms.CheckBox
        Me.utlDataProviderDisplay = New dramevel.bi.et.analyzer.addin.BExDataProviderDisplay
        Me.utlRangeDisplay = New dramevel.bi.et.analyzer.addin.BExRangeDisplay
        Me.tabClipping = New System.Windows.Forms.TabPage
        Me.utlClippingDisplay = New dramevel.bi.et.analyzer.addin.BExClippingDisplay
        Me.tabTargetDP = New System.Windows.Forms.TabPage
        Me.utlTargetDataProviderDisplay = New dramevel.bi.et.analyzer.addin.BExTargetDataProviderDisplay
        Me.tabCustomContextMenu = New System.Windows.Forms.TabPage
        Me.utlCustomContextMenuDisplay = New dramevel.bi.et.analyzer.addin.BExCustomContextMenuDisplay
        Me.tabCharts = New System.Windows.Forms.TabPage
        Me.utlAssociatedChartsDisplay = New dramevel.bi.et.analyzer.addin.BExAssociatedChartsDisplay
        Me.tabContextMenu = New System.Windows.Forms.TabPage
        Me.utlContextMenuDisplay = New dramevel.bi.et.analyzer.addin.BExContextMenuDisplay
        Me.ttpGridProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpGrid = New System.Windows.Forms.HelpProvider
        Me.cmdConvertToFormula = New System.Windows.Forms.Button
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.grpBehaviour.SuspendLayout()
        Me.tabClipping.SuspendLayout()
        Me.tabTargetDP.SuspendLayout()
        Me.tabCustomContextMenu.SuspendLayout()
        Me.tabCharts.SuspendLayout()
        Me.tabContextMenu.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(232, 18)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Item Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(224, 360)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(136, 360)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
        Me.cmdOkay.TabIndex = 1
        Me.cmdOkay.Text = "OK"
        '
        'tbxItemName
        '
        Me.tbxItemName.Location = New System.Drawing.Point(8, 26)
        Me.tbxItemName.Name = "tbxItemName"
        Me.tbxItemName.ReadOnly = True
        Me.tbxItemName.TabIndex = 4
        Me.tbxItemName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabClipping)
        Me.TabControl1.Controls.Add(Me.tabTargetDP)
        Me.TabControl1.Controls.Add(Me.tabCustomContextMenu)
        Me.TabControl1.Controls.Add(Me.tabCharts)
        Me.TabControl1.Controls.Add(Me.tabContextMenu)
        Me.TabControl1.Location = New System.Drawing.Point(8, 54)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(296, 290)
        Me.TabControl1.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.grpBehaviour)
        Me.tabGeneral.Controls.Add(Me.utlDataProviderDisplay)
        Me.tabGeneral.Controls.Add(Me.utlRangeDisplay)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(288, 264)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'grpBehaviour
        '
        Me.grpBehaviour.Controls.Add(Me.cbxDisplayHierarchyIcons)
        Me.grpBehaviour.Controls.Add(Me.cbxDisplaySortIcons)
        Me.grpBehaviour.Controls.Add(Me.cbxFormula)
        Me.grpBehaviour.Controls.Add(Me.cbxAdjustPrintarea)
        Me.grpBehaviour.Controls.Add(Me.cbxCellProtection)
        Me.grpBehaviour.Controls.Add(Me.cbxFormat)
        Me.grpBehaviour.Controls.Add(Me.cbxNavigation)
        Me.grpBehaviour.Controls.Add(Me.cbxAutoFit)
        Me.grpBehaviour.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpBehaviour.Location = New System.Drawing.Point(8, 112)
        Me.grpBehaviour.Name = "grpBehaviour"
        Me.grpBehaviour.Size = New System.Drawing.Size(272, 144)
        Me.grpBehaviour.TabIndex = 9
        Me.grpBehaviour.TabStop = False
        Me.grpBehaviour.Text = "Behavior"
        '
        'cbxDisplayHierarchyIcons
        '
        Me.cbxDisplayHierarchyIcons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayHierarchyIcons.Location = New System.Drawing.Point(136, 112)
        Me.cbxDisplayHierarchyIcons.Name = "cbxDisplayHierarchyIcons"
        Me.cbxDisplayHierarchyIcons.Size = New System.Drawing.Size(128, 24)
        Me.cbxDisplayHierarchyIcons.TabIndex = 9
        Me.cbxDisplayHierarchyIcons.Text = "Display Hierarchy Icons"
        '
        'cbxDisplaySortIcons
        '
        Me.cbxDisplaySortIcons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplaySortIcons.Location = New System.Drawing.Point(8, 112)
        Me.cbxDisplaySortIcons.Name = "cbxDisplaySortIcons"
        Me.cbxDisplaySortIcons.Size = New System.Drawing.Size(128, 24)
        Me.cbxDisplaySortIcons.TabIndex = 8
        Me.cbxDisplaySortIcons.Text = "Display Sort Icons"
        '
        'cbxFormula
        '
        Me.cbxFormula.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxFormula.Location = New System.Drawing.Point(8, 16)
        Me.cbxFormula.Name = "cbxFormula"
        Me.cbxFormula.TabIndex = 2
        Me.cbxFormula.Text = "Formula"
        '
        'cbxAdjustPrintarea
        '
        Me.cbxAdjustPrintarea.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAdjustPrintarea.Location = New System.Drawing.Point(8, 48)
        Me.cbxAdjustPrintarea.Name = "cbxAdjustPrintarea"
        Me.cbxAdjustPrintarea.Size = New System.Drawing.Size(128, 24)
        Me.cbxAdjustPrintarea.TabIndex = 3
        Me.cbxAdjustPrintarea.Text = "Adjust Print Area"
        '
        'cbxCellProtection
        '
        Me.cbxCellProtection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxCellProtection.Location = New System.Drawing.Point(8, 80)
        Me.cbxCellProtection.Name = "cbxCellProtection"
        Me.cbxCellProtection.Size = New System.Drawing.Size(128, 24)
        Me.cbxCellProtection.TabIndex = 4
        Me.cbxCellProtection.Text = "Cell Protection"
        '
        'cbxFormat
        '
        Me.cbxFormat.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxFormat.Location = New System.Drawing.Point(136, 16)
        Me.cbxFormat.Name = "cbxFormat"
        Me.cbxFormat.TabIndex = 5
        Me.cbxFormat.Text = "Format"
        '
        'cbxNavigation
        '
        Me.cbxNavigation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxNavigation.Location = New System.Drawing.Point(136, 48)
        Me.cbxNavigation.Name = "cbxNavigation"
        Me.cbxNavigation.TabIndex = 6
        Me.cbxNavigation.Text = "Navigation"
        '
        'cbxAutoFit
        '
        Me.cbxAutoFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAutoFit.Location = New System.Drawing.Point(136, 80)
        Me.cbxAutoFit.Name = "cbxAutoFit"
        Me.cbxAutoFit.TabIndex = 7
        Me.cbxAutoFit.Text = "Autofit"
        '
        'utlDataProviderDisplay
        '
        Me.utlDataProviderDisplay.DataProviderName = ""
        Me.utlDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
        Me.utlDataProviderDisplay.Name = "utlDataProviderDisplay"
        Me.utlDataProviderDisplay.Size = New System.Drawing.Size(216, 48)
        Me.utlDataProviderDisplay.TabIndex = 6
        '
        'utlRangeDisplay
        '
        Me.utlRangeDisplay.Location = New System.Drawing.Point(8, 64)
        Me.utlRangeDisplay.Name = "utlRangeDisplay"
        Me.utlRangeDisplay.Size = New System.Drawing.Size(104, 40)
        Me.utlRangeDisplay.TabIndex = 8
        '
        'tabClipping
        '
        Me.tabClipping.Controls.Add(Me.utlClippingDisplay)
        Me.tabClipping.Location = New System.Drawing.Point(4, 22)
        Me.tabClipping.Name = "tabClipping"
        Me.tabClipping.Size = New System.Drawing.Size(288, 264)
        Me.tabClipping.TabIndex = 5
        Me.tabClipping.Text = "Clipping"
        '
        'utlClippingDisplay
        '
        Me.utlClippingDisplay.Location = New System.Drawing.Point(8, 8)
        Me.utlClippingDisplay.Name = "utlClippingDisplay"
        Me.utlClippingDisplay.Size = New System.Drawing.Size(312, 144)
        Me.utlClippingDisplay.TabIndex = 0
        '
        'tabTargetDP
        '
        Me.tabTargetDP.Controls.Add(Me.utlTargetDataProviderDisplay)
        Me.tabTargetDP.Location = New System.Drawing.Point(4, 22)
        Me.tabTargetDP.Name = "tabTargetDP"
        Me.tabTargetDP.Size = New System.Drawing.Size(288, 264)
        Me.tabTargetDP.TabIndex = 2
        Me.tabTargetDP.Text = "Target DataProvider"
        '
        'utlTargetDataProviderDisplay
        '
        Me.utlTargetDataProviderDisplay.Location = New System.Drawing.Point(0, 0)
        Me.utlTargetDataProviderDisplay.Name = "utlTargetDataProviderDisplay"
        Me.utlTargetDataProviderDisplay.Size = New System.Drawing.Size(304, 240)
        Me.utlTargetDataProviderDisplay.TabIndex = 0
        '
        'tabCustomContextMenu
        '
        Me.tabCustomContextMenu.Controls.Add(Me.utlCustomContextMenuDisplay)
        Me.tabCustomContextMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabCustomContextMenu.Name = "tabCustomContextMenu"
        Me.tabCustomContextMenu.Size = New System.Drawing.Size(288, 264)
        Me.tabCustomContextMenu.TabIndex = 4
        Me.tabCustomContextMenu.Text = "CustomContextMenu"
        '
        'utlCustomContextMenuDisplay
        '
        Me.utlCustomContextMenuDisplay.Location = New System.Drawing.Point(0, 0)
        Me.utlCustomContextMenuDisplay.Name = "utlCustomContextMenuDisplay"
        Me.utlCustomContextMenuDisplay.Size = New System.Drawing.Size(328, 240)
        Me.utlCustomContextMenuDisplay.TabIndex = 0
        '
        'tabCharts
        '
        Me.tabCharts.Controls.Add(Me.utlAssociatedChartsDisplay)
        Me.tabCharts.Location = New System.Drawing.Point(4, 22)
        Me.tabCharts.Name = "tabCharts"
        Me.tabCharts.Size = New System.Drawing.Size(288, 264)
        Me.tabCharts.TabIndex = 3
        Me.tabCharts.Text = "Associated Charts"
        '
        'utlAssociatedChartsDisplay
        '
        Me.utlAssociatedChartsDisplay.Location = New System.Drawing.Point(0, 0)
        Me.utlAssociatedChartsDisplay.Name = "utlAssociatedChartsDisplay"
        Me.utlAssociatedChartsDisplay.Size = New System.Drawing.Size(312, 240)
        Me.utlAssociatedChartsDisplay.TabIndex = 0
        '
        'tabContextMenu
        '
        Me.tabContextMenu.Controls.Add(Me.utlContextMenuDisplay)
        Me.tabContextMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabContextMenu.Name = "tabContextMenu"
        Me.tabContextMenu.Size = New System.Drawing.Size(288, 264)
        Me.tabContextMenu.TabIndex = 1
        Me.tabContextMenu.Text = "ContextMenu"
        '
        'utlContextMenuDisplay
        '
        Me.utlContextMenuDisplay.Location = New System.Drawing.Point(8, 8)
        Me.utlContextMenuDisplay.Name = "utlContextMenuDisplay"
        Me.utlContextMenuDisplay.Size = New System.Drawing.Size(344, 224)
        Me.utlContextMenuDisplay.TabIndex = 0
        '
        'cmdConvertToFormula
        '
        Me.cmdConvertToFormula.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdConvertToFormula.Location = New System.Drawing.Point(8, 360)
        Me.cmdConvertToFormula.Name = "cmdConvertToFormula"
        Me.cmdConvertToFormula.Size = New System.Drawing.Size(120, 22)
        Me.cmdConvertToFormula.TabIndex = 5
        Me.cmdConvertToFormula.Text = "Convert to Formula"
        Me.cmdConvertToFormula.Visible = False
        '
        'BExItemGridProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(314, 391)
        Me.Controls.Add(Me.cmdConvertToFormula)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tbxItemName)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblItemName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemGridProperties"
        Me.Text = "Item Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.grpBehaviour.ResumeLayout(False)
        Me.tabClipping.ResumeLayout(False)
        Me.tabTargetDP.ResumeLayout(False)
        Me.tabCustomContextMenu.ResumeLayout(False)
        Me.tabCharts.ResumeLayout(False)
        Me.tabContextMenu.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
