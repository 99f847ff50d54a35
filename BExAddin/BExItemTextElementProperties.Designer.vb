Partial Class BExItemTextElementProperties
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl

    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents txbItemName As System.Windows.Forms.TextBox
    Private WithEvents tabGeneral As System.Windows.Forms.TabPage
    Private WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Private WithEvents pRangeDisplay As BExRangeDisplay
    Private WithEvents cbxAutoFit As System.Windows.Forms.CheckBox
    Private WithEvents cbxDisplayCaption As System.Windows.Forms.CheckBox
    Private WithEvents chklstDisplayElements As System.Windows.Forms.CheckedListBox
    Private WithEvents cmdSelectAll As System.Windows.Forms.Button
    Friend WithEvents cmdDeSelectAll As System.Windows.Forms.Button
    Private WithEvents tabConstants As System.Windows.Forms.TabPage
    Friend WithEvents tabFilters As System.Windows.Forms.TabPage
    Friend WithEvents chklstDisplayFilters As System.Windows.Forms.CheckedListBox
    Friend WithEvents cmdSelectAllFilters As System.Windows.Forms.Button
    Friend WithEvents cmdDeselectFilters As System.Windows.Forms.Button
    Friend WithEvents cbxDisplayStaticFilters As System.Windows.Forms.CheckBox
    Friend WithEvents ttpTextElementProperty As System.Windows.Forms.ToolTip
    Friend WithEvents chxDisplayFormats As System.Windows.Forms.CheckBox
    Friend WithEvents hlpText As System.Windows.Forms.HelpProvider


    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemTextElementProperties))
        Me.lblItemName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOkay = New System.Windows.Forms.Button
        Me.txbItemName = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.chxDisplayFormats = New System.Windows.Forms.CheckBox
        Me.cbxDisplayCaption = New System.Windows.Forms.CheckBox
        Me.cbxAutoFit = New System.Windows.Forms.CheckBox
        Me.pRangeDisplay = New BExRangeDisplay
        Me.pDataProviderDisplay = New BExDataProviderDisplay
        Me.tabConstants = New System.Windows.Forms.TabPage
        Me.cmdSelectAll = New System.Windows.Forms.Button
        Me.cmdDeSelectAll = New System.Windows.Forms.Button
        Me.chklstDisplayElements = New System.Windows.Forms.CheckedListBox
        Me.tabFilters = New System.Windows.Forms.TabPage
        Me.cbxDisplayStaticFilters = New System.Windows.Forms.CheckBox
        Me.cmdSelectAllFilters = New System.Windows.Forms.Button
        Me.cmdDeselectFilters = New System.Windows.Forms.Button
        Me.chklstDisplayFilters = New System.Windows.Forms.CheckedListBox
        Me.ttpTextElementProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpText = New System.Windows.Forms.HelpProvider
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabConstants.SuspendLayout()
        Me.tabFilters.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(104, 24)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Text element name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(293, 264)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(213, 264)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.TabIndex = 1
        Me.cmdOkay.Text = "Ok"
        '
        'txbItemName
        '
        Me.txbItemName.Location = New System.Drawing.Point(8, 24)
        Me.txbItemName.Name = "txbItemName"
        Me.txbItemName.ReadOnly = True
        Me.txbItemName.TabIndex = 4
        Me.txbItemName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabConstants)
        Me.TabControl1.Controls.Add(Me.tabFilters)
        Me.TabControl1.Location = New System.Drawing.Point(8, 56)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(360, 192)
        Me.TabControl1.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.chxDisplayFormats)
        Me.tabGeneral.Controls.Add(Me.cbxDisplayCaption)
        Me.tabGeneral.Controls.Add(Me.cbxAutoFit)
        Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
        Me.tabGeneral.Controls.Add(Me.pDataProviderDisplay)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(352, 166)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'chxDisplayFormats
        '
        Me.chxDisplayFormats.Location = New System.Drawing.Point(128, 112)
        Me.chxDisplayFormats.Name = "chxDisplayFormats"
        Me.chxDisplayFormats.Size = New System.Drawing.Size(120, 24)
        Me.chxDisplayFormats.TabIndex = 10
        Me.chxDisplayFormats.Text = "Display Formats"
        '
        'cbxDisplayCaption
        '
        Me.cbxDisplayCaption.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayCaption.Location = New System.Drawing.Point(8, 144)
        Me.cbxDisplayCaption.Name = "cbxDisplayCaption"
        Me.cbxDisplayCaption.TabIndex = 9
        Me.cbxDisplayCaption.Text = "Display Title"
        '
        'cbxAutoFit
        '
        Me.cbxAutoFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAutoFit.Location = New System.Drawing.Point(8, 112)
        Me.cbxAutoFit.Name = "cbxAutoFit"
        Me.cbxAutoFit.TabIndex = 8
        Me.cbxAutoFit.Text = "Autofit"
        '
        'pRangeDisplay
        '
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 56)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(160, 56)
        Me.pRangeDisplay.TabIndex = 1
        '
        'pDataProviderDisplay
        '
        Me.pDataProviderDisplay.DataProviderName = ""
        Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(200, 56)
        Me.pDataProviderDisplay.TabIndex = 0
        '
        'tabConstants
        '
        Me.tabConstants.Controls.Add(Me.cmdSelectAll)
        Me.tabConstants.Controls.Add(Me.cmdDeSelectAll)
        Me.tabConstants.Controls.Add(Me.chklstDisplayElements)
        Me.tabConstants.Location = New System.Drawing.Point(4, 22)
        Me.tabConstants.Name = "tabConstants"
        Me.tabConstants.Size = New System.Drawing.Size(352, 166)
        Me.tabConstants.TabIndex = 1
        Me.tabConstants.Text = "Constants"
        '
        'cmdSelectAll
        '
        Me.cmdSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectAll.Location = New System.Drawing.Point(176, 141)
        Me.cmdSelectAll.Name = "cmdSelectAll"
        Me.cmdSelectAll.TabIndex = 17
        Me.cmdSelectAll.Text = "Select all"
        '
        'cmdDeSelectAll
        '
        Me.cmdDeSelectAll.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDeSelectAll.Location = New System.Drawing.Point(264, 141)
        Me.cmdDeSelectAll.Name = "cmdDeSelectAll"
        Me.cmdDeSelectAll.TabIndex = 18
        Me.cmdDeSelectAll.Text = "Deselect all"
        '
        'chklstDisplayElements
        '
        Me.chklstDisplayElements.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.chklstDisplayElements.Location = New System.Drawing.Point(8, 8)
        Me.chklstDisplayElements.Name = "chklstDisplayElements"
        Me.chklstDisplayElements.Size = New System.Drawing.Size(344, 124)
        Me.chklstDisplayElements.TabIndex = 16
        '
        'tabFilters
        '
        Me.tabFilters.Controls.Add(Me.cbxDisplayStaticFilters)
        Me.tabFilters.Controls.Add(Me.cmdSelectAllFilters)
        Me.tabFilters.Controls.Add(Me.cmdDeselectFilters)
        Me.tabFilters.Controls.Add(Me.chklstDisplayFilters)
        Me.tabFilters.Location = New System.Drawing.Point(4, 22)
        Me.tabFilters.Name = "tabFilters"
        Me.tabFilters.Size = New System.Drawing.Size(352, 166)
        Me.tabFilters.TabIndex = 2
        Me.tabFilters.Text = "Filters"
        '
        'cbxDisplayStaticFilters
        '
        Me.cbxDisplayStaticFilters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayStaticFilters.Location = New System.Drawing.Point(8, 136)
        Me.cbxDisplayStaticFilters.Name = "cbxDisplayStaticFilters"
        Me.cbxDisplayStaticFilters.Size = New System.Drawing.Size(144, 24)
        Me.cbxDisplayStaticFilters.TabIndex = 19
        Me.cbxDisplayStaticFilters.Text = "Display all static filters"
        '
        'cmdSelectAllFilters
        '
        Me.cmdSelectAllFilters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdSelectAllFilters.Location = New System.Drawing.Point(184, 136)
        Me.cmdSelectAllFilters.Name = "cmdSelectAllFilters"
        Me.cmdSelectAllFilters.TabIndex = 20
        Me.cmdSelectAllFilters.Text = "Select all"
        '
        'cmdDeselectFilters
        '
        Me.cmdDeselectFilters.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdDeselectFilters.Location = New System.Drawing.Point(264, 136)
        Me.cmdDeselectFilters.Name = "cmdDeselectFilters"
        Me.cmdDeselectFilters.TabIndex = 21
        Me.cmdDeselectFilters.Text = "Deselect all"
        '
        'chklstDisplayFilters
        '
        Me.chklstDisplayFilters.Location = New System.Drawing.Point(8, 8)
        Me.chklstDisplayFilters.Name = "chklstDisplayFilters"
        Me.chklstDisplayFilters.Size = New System.Drawing.Size(336, 124)
        Me.chklstDisplayFilters.TabIndex = 17
        '
        'BExItemTextElementProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(378, 296)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.txbItemName)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblItemName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemTextElementProperties"
        Me.Text = "Text Element Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabConstants.ResumeLayout(False)
        Me.tabFilters.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
