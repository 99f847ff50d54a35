Option Strict Off
Option Explicit On

Partial Public Class BExItemNavBlockProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    '---------------------------------------------------------------------------------------------
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    '---------------------------------------------------------------------------------------------
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemNavBlockProperties))
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOkay = New System.Windows.Forms.Button()
        Me.tbxItemName = New System.Windows.Forms.TextBox()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.tabGeneral = New System.Windows.Forms.TabPage()
        Me.cbxAutoFit = New System.Windows.Forms.CheckBox()
        Me.pRangeDisplay = New BExRangeDisplay()
        Me.pDataProviderDisplay = New BExDataProviderDisplay()
        Me.tabDimesions = New System.Windows.Forms.TabPage()
        Me.lblChangeOrder = New System.Windows.Forms.Label()
        Me.ltvSelectedDimensions = New System.Windows.Forms.ListView()
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader()
        Me.ltvDimensionPool = New System.Windows.Forms.ListView()
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader()
        Me.btnMoveDown = New System.Windows.Forms.Button()
        Me.btnMoveUp = New System.Windows.Forms.Button()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.tabDisplaySettings = New System.Windows.Forms.TabPage()
        Me.nudNumDimsPerRow = New System.Windows.Forms.NumericUpDown()
        Me.lblNumOfDimsPerRow = New System.Windows.Forms.Label()
        Me.cbxDisplayStyle = New System.Windows.Forms.CheckBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.cbxAllowNavigation = New System.Windows.Forms.CheckBox()
        Me.cbxDisplayIcons = New System.Windows.Forms.CheckBox()
        Me.cbxDisplayFilterTexts = New System.Windows.Forms.CheckBox()
        Me.gbxShowDimensions = New System.Windows.Forms.GroupBox()
        Me.cbxDimOnRows = New System.Windows.Forms.CheckBox()
        Me.cbxDimOnColumns = New System.Windows.Forms.CheckBox()
        Me.cbxDimOnSlicer = New System.Windows.Forms.CheckBox()
        Me.tabContextMenu = New System.Windows.Forms.TabPage()
        Me.tabClipping = New System.Windows.Forms.TabPage()
        Me.grbDisplayStyle = New System.Windows.Forms.GroupBox()
        Me.rdbCustomStyle = New System.Windows.Forms.RadioButton()
        Me.rdbClassicStyle = New System.Windows.Forms.RadioButton()
        Me.pClippingDisplay = New BExClippingYDisplay()
        Me.tabTargetDataProvider = New System.Windows.Forms.TabPage()
        Me.utlTargetDataProviderDisplay = New BExTargetDataProviderDisplay()
        Me.ttpNavBlockProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTechnicalNames = New System.Windows.Forms.Button()
        Me.hlpNavPane = New System.Windows.Forms.HelpProvider()
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabDimesions.SuspendLayout()
        Me.tabDisplaySettings.SuspendLayout()
        CType(Me.nudNumDimsPerRow, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.gbxShowDimensions.SuspendLayout()
        Me.tabClipping.SuspendLayout()
        Me.grbDisplayStyle.SuspendLayout()
        Me.tabTargetDataProvider.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(184, 18)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Item Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(328, 296)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(232, 296)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
        Me.cmdOkay.TabIndex = 2
        Me.cmdOkay.Text = "OK"
        '
        'tbxItemName
        '
        Me.tbxItemName.Location = New System.Drawing.Point(8, 26)
        Me.tbxItemName.Name = "tbxItemName"
        Me.tbxItemName.ReadOnly = True
        Me.tbxItemName.TabIndex = 5
        Me.tbxItemName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabDimesions)
        Me.TabControl1.Controls.Add(Me.tabDisplaySettings)
        Me.TabControl1.Controls.Add(Me.tabContextMenu)
        Me.TabControl1.Controls.Add(Me.tabClipping)
        Me.TabControl1.Controls.Add(Me.tabTargetDataProvider)
        Me.TabControl1.Location = New System.Drawing.Point(8, 56)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(400, 216)
        Me.TabControl1.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.cbxAutoFit)
        Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
        Me.tabGeneral.Controls.Add(Me.pDataProviderDisplay)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(392, 190)
        Me.tabGeneral.TabIndex = 1
        Me.tabGeneral.Text = "General"
        '
        'cbxAutoFit
        '
        Me.cbxAutoFit.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAutoFit.Location = New System.Drawing.Point(8, 112)
        Me.cbxAutoFit.Name = "cbxAutoFit"
        Me.cbxAutoFit.Size = New System.Drawing.Size(64, 24)
        Me.cbxAutoFit.TabIndex = 2
        Me.cbxAutoFit.Text = "Auto fit"
        '
        'pRangeDisplay
        '
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 64)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(248, 40)
        Me.pRangeDisplay.TabIndex = 1
        '
        'pDataProviderDisplay
        '
        Me.pDataProviderDisplay.DataProviderName = ""
        Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(224, 48)
        Me.pDataProviderDisplay.TabIndex = 0
        '
        'tabDimesions
        '
        Me.tabDimesions.Controls.Add(Me.lblChangeOrder)
        Me.tabDimesions.Controls.Add(Me.ltvSelectedDimensions)
        Me.tabDimesions.Controls.Add(Me.ltvDimensionPool)
        Me.tabDimesions.Controls.Add(Me.btnMoveDown)
        Me.tabDimesions.Controls.Add(Me.btnMoveUp)
        Me.tabDimesions.Controls.Add(Me.btnMoveLeft)
        Me.tabDimesions.Controls.Add(Me.btnMoveRight)
        Me.tabDimesions.Location = New System.Drawing.Point(4, 22)
        Me.tabDimesions.Name = "tabDimesions"
        Me.tabDimesions.Size = New System.Drawing.Size(392, 190)
        Me.tabDimesions.TabIndex = 3
        Me.tabDimesions.Text = "Display Dimensions"
        '
        'lblChangeOrder
        '
        Me.lblChangeOrder.Location = New System.Drawing.Point(240, 168)
        Me.lblChangeOrder.Name = "lblChangeOrder"
        Me.lblChangeOrder.Size = New System.Drawing.Size(120, 16)
        Me.lblChangeOrder.TabIndex = 22
        Me.lblChangeOrder.Text = "Reihenfolge ändern"
        '
        'ltvSelectedDimensions
        '
        Me.ltvSelectedDimensions.AllowDrop = True
        Me.ltvSelectedDimensions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ltvSelectedDimensions.FullRowSelect = True
        Me.ltvSelectedDimensions.GridLines = True
        Me.ltvSelectedDimensions.Location = New System.Drawing.Point(216, 8)
        Me.ltvSelectedDimensions.Name = "ltvSelectedDimensions"
        Me.ltvSelectedDimensions.Size = New System.Drawing.Size(168, 160)
        Me.ltvSelectedDimensions.TabIndex = 21
        Me.ltvSelectedDimensions.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Selected Dimensions"
        Me.ColumnHeader2.Width = 160
        '
        'ltvDimensionPool
        '
        Me.ltvDimensionPool.AllowDrop = True
        Me.ltvDimensionPool.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ltvDimensionPool.FullRowSelect = True
        Me.ltvDimensionPool.GridLines = True
        Me.ltvDimensionPool.Location = New System.Drawing.Point(8, 8)
        Me.ltvDimensionPool.Name = "ltvDimensionPool"
        Me.ltvDimensionPool.Size = New System.Drawing.Size(168, 160)
        Me.ltvDimensionPool.TabIndex = 20
        Me.ltvDimensionPool.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Available Dimensions"
        Me.ColumnHeader1.Width = 160
        '
        'btnMoveDown
        '
        Me.btnMoveDown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(216, 168)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.btnMoveDown.TabIndex = 14
        '
        'btnMoveUp
        '
        Me.btnMoveUp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(368, 168)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.btnMoveUp.TabIndex = 13
        Me.btnMoveUp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveLeft.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveLeft.Image = CType(resources.GetObject("btnMoveLeft.Image"), System.Drawing.Image)
        Me.btnMoveLeft.Location = New System.Drawing.Point(184, 104)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveLeft.TabIndex = 12
        '
        'btnMoveRight
        '
        Me.btnMoveRight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveRight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveRight.Image = CType(resources.GetObject("btnMoveRight.Image"), System.Drawing.Image)
        Me.btnMoveRight.Location = New System.Drawing.Point(184, 56)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveRight.TabIndex = 11
        '
        'tabDisplaySettings
        '
        Me.tabDisplaySettings.Controls.Add(Me.nudNumDimsPerRow)
        Me.tabDisplaySettings.Controls.Add(Me.lblNumOfDimsPerRow)
        Me.tabDisplaySettings.Controls.Add(Me.cbxDisplayStyle)
        Me.tabDisplaySettings.Controls.Add(Me.GroupBox1)
        Me.tabDisplaySettings.Controls.Add(Me.gbxShowDimensions)
        Me.tabDisplaySettings.Location = New System.Drawing.Point(4, 22)
        Me.tabDisplaySettings.Name = "tabDisplaySettings"
        Me.tabDisplaySettings.Size = New System.Drawing.Size(392, 190)
        Me.tabDisplaySettings.TabIndex = 4
        Me.tabDisplaySettings.Text = "Display settings"
        '
        'nudNumDimsPerRow
        '
        Me.nudNumDimsPerRow.Enabled = False
        Me.nudNumDimsPerRow.Location = New System.Drawing.Point(16, 152)
        Me.nudNumDimsPerRow.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudNumDimsPerRow.Name = "nudNumDimsPerRow"
        Me.nudNumDimsPerRow.Size = New System.Drawing.Size(48, 20)
        Me.nudNumDimsPerRow.TabIndex = 21
        Me.nudNumDimsPerRow.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblNumOfDimsPerRow
        '
        Me.lblNumOfDimsPerRow.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblNumOfDimsPerRow.Location = New System.Drawing.Point(16, 128)
        Me.lblNumOfDimsPerRow.Name = "lblNumOfDimsPerRow"
        Me.lblNumOfDimsPerRow.Size = New System.Drawing.Size(168, 24)
        Me.lblNumOfDimsPerRow.TabIndex = 21
        Me.lblNumOfDimsPerRow.Text = "Number of dimensions per row"
        '
        'cbxDisplayStyle
        '
        Me.cbxDisplayStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayStyle.Location = New System.Drawing.Point(224, 128)
        Me.cbxDisplayStyle.Name = "cbxDisplayStyle"
        Me.cbxDisplayStyle.Size = New System.Drawing.Size(184, 24)
        Me.cbxDisplayStyle.TabIndex = 20
        Me.cbxDisplayStyle.Text = "Display Horizontal"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbxAllowNavigation)
        Me.GroupBox1.Controls.Add(Me.cbxDisplayIcons)
        Me.GroupBox1.Controls.Add(Me.cbxDisplayFilterTexts)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.GroupBox1.Location = New System.Drawing.Point(8, 8)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(184, 112)
        Me.GroupBox1.TabIndex = 18
        Me.GroupBox1.TabStop = False
        '
        'cbxAllowNavigation
        '
        Me.cbxAllowNavigation.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxAllowNavigation.Location = New System.Drawing.Point(8, 48)
        Me.cbxAllowNavigation.Name = "cbxAllowNavigation"
        Me.cbxAllowNavigation.Size = New System.Drawing.Size(168, 24)
        Me.cbxAllowNavigation.TabIndex = 13
        Me.cbxAllowNavigation.Text = "Allow navigation"
        '
        'cbxDisplayIcons
        '
        Me.cbxDisplayIcons.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayIcons.Location = New System.Drawing.Point(8, 80)
        Me.cbxDisplayIcons.Name = "cbxDisplayIcons"
        Me.cbxDisplayIcons.Size = New System.Drawing.Size(168, 24)
        Me.cbxDisplayIcons.TabIndex = 14
        Me.cbxDisplayIcons.Text = "Display icons"
        '
        'cbxDisplayFilterTexts
        '
        Me.cbxDisplayFilterTexts.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayFilterTexts.Location = New System.Drawing.Point(8, 16)
        Me.cbxDisplayFilterTexts.Name = "cbxDisplayFilterTexts"
        Me.cbxDisplayFilterTexts.Size = New System.Drawing.Size(168, 24)
        Me.cbxDisplayFilterTexts.TabIndex = 12
        Me.cbxDisplayFilterTexts.Text = "Display filter texts"
        '
        'gbxShowDimensions
        '
        Me.gbxShowDimensions.Controls.Add(Me.cbxDimOnRows)
        Me.gbxShowDimensions.Controls.Add(Me.cbxDimOnColumns)
        Me.gbxShowDimensions.Controls.Add(Me.cbxDimOnSlicer)
        Me.gbxShowDimensions.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.gbxShowDimensions.Location = New System.Drawing.Point(200, 8)
        Me.gbxShowDimensions.Name = "gbxShowDimensions"
        Me.gbxShowDimensions.Size = New System.Drawing.Size(192, 112)
        Me.gbxShowDimensions.TabIndex = 19
        Me.gbxShowDimensions.TabStop = False
        '
        'cbxDimOnRows
        '
        Me.cbxDimOnRows.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDimOnRows.Location = New System.Drawing.Point(8, 16)
        Me.cbxDimOnRows.Name = "cbxDimOnRows"
        Me.cbxDimOnRows.Size = New System.Drawing.Size(176, 24)
        Me.cbxDimOnRows.TabIndex = 15
        Me.cbxDimOnRows.Text = "Show dimensions on row"
        '
        'cbxDimOnColumns
        '
        Me.cbxDimOnColumns.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDimOnColumns.Location = New System.Drawing.Point(8, 48)
        Me.cbxDimOnColumns.Name = "cbxDimOnColumns"
        Me.cbxDimOnColumns.Size = New System.Drawing.Size(176, 24)
        Me.cbxDimOnColumns.TabIndex = 16
        Me.cbxDimOnColumns.Text = "Show dimensions on column"
        '
        'cbxDimOnSlicer
        '
        Me.cbxDimOnSlicer.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDimOnSlicer.Location = New System.Drawing.Point(8, 80)
        Me.cbxDimOnSlicer.Name = "cbxDimOnSlicer"
        Me.cbxDimOnSlicer.Size = New System.Drawing.Size(176, 24)
        Me.cbxDimOnSlicer.TabIndex = 17
        Me.cbxDimOnSlicer.Text = "Show dimensions on slicer"
        '
        'tabContextMenu
        '
        Me.tabContextMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabContextMenu.Name = "tabContextMenu"
        Me.tabContextMenu.Size = New System.Drawing.Size(392, 190)
        Me.tabContextMenu.TabIndex = 0
        Me.tabContextMenu.Text = "Context Menu"
        '
        'tabClipping
        '
        Me.tabClipping.Controls.Add(Me.grbDisplayStyle)
        Me.tabClipping.Controls.Add(Me.pClippingDisplay)
        Me.tabClipping.Location = New System.Drawing.Point(4, 22)
        Me.tabClipping.Name = "tabClipping"
        Me.tabClipping.Size = New System.Drawing.Size(392, 190)
        Me.tabClipping.TabIndex = 2
        Me.tabClipping.Text = "Clipping"
        '
        'grbDisplayStyle
        '
        Me.grbDisplayStyle.Controls.Add(Me.rdbCustomStyle)
        Me.grbDisplayStyle.Controls.Add(Me.rdbClassicStyle)
        Me.grbDisplayStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grbDisplayStyle.Location = New System.Drawing.Point(184, 8)
        Me.grbDisplayStyle.Name = "grbDisplayStyle"
        Me.grbDisplayStyle.Size = New System.Drawing.Size(128, 96)
        Me.grbDisplayStyle.TabIndex = 1
        Me.grbDisplayStyle.TabStop = False
        Me.grbDisplayStyle.Text = "Display style"
        Me.grbDisplayStyle.Visible = False
        '
        'rdbCustomStyle
        '
        Me.rdbCustomStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbCustomStyle.Location = New System.Drawing.Point(8, 64)
        Me.rdbCustomStyle.Name = "rdbCustomStyle"
        Me.rdbCustomStyle.TabIndex = 1
        Me.rdbCustomStyle.Text = "Custom Style"
        '
        'rdbClassicStyle
        '
        Me.rdbClassicStyle.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbClassicStyle.Location = New System.Drawing.Point(8, 24)
        Me.rdbClassicStyle.Name = "rdbClassicStyle"
        Me.rdbClassicStyle.TabIndex = 0
        Me.rdbClassicStyle.Text = "Classic Style"
        '
        'pClippingDisplay
        '
        Me.pClippingDisplay.Location = New System.Drawing.Point(8, 8)
        Me.pClippingDisplay.Name = "pClippingDisplay"
        Me.pClippingDisplay.Size = New System.Drawing.Size(168, 104)
        Me.pClippingDisplay.TabIndex = 0
        '
        'tabTargetDataProvider
        '
        Me.tabTargetDataProvider.Controls.Add(Me.utlTargetDataProviderDisplay)
        Me.tabTargetDataProvider.Location = New System.Drawing.Point(4, 22)
        Me.tabTargetDataProvider.Name = "tabTargetDataProvider"
        Me.tabTargetDataProvider.Size = New System.Drawing.Size(392, 190)
        Me.tabTargetDataProvider.TabIndex = 5
        Me.tabTargetDataProvider.Text = "Target dataprovider"
        '
        'utlTargetDataProviderDisplay
        '
        Me.utlTargetDataProviderDisplay.Location = New System.Drawing.Point(72, 32)
        Me.utlTargetDataProviderDisplay.Name = "utlTargetDataProviderDisplay"
        Me.utlTargetDataProviderDisplay.Size = New System.Drawing.Size(304, 150)
        Me.utlTargetDataProviderDisplay.TabIndex = 1
        '
        'cmdTechnicalNames
        '
        Me.cmdTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTechnicalNames.Location = New System.Drawing.Point(8, 296)
        Me.cmdTechnicalNames.Name = "cmdTechnicalNames"
        Me.cmdTechnicalNames.Size = New System.Drawing.Size(22, 22)
        Me.cmdTechnicalNames.TabIndex = 1
        '
        'BExItemNavBlockProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(410, 327)
        Me.Controls.Add(Me.cmdTechnicalNames)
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
        Me.Name = "BExItemNavBlockProperties"
        Me.Text = "Navigation Block Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabDimesions.ResumeLayout(False)
        Me.tabDisplaySettings.ResumeLayout(False)
        CType(Me.nudNumDimsPerRow, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.gbxShowDimensions.ResumeLayout(False)
        Me.tabClipping.ResumeLayout(False)
        Me.grbDisplayStyle.ResumeLayout(False)
        Me.tabTargetDataProvider.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Private WithEvents GroupBox1 As GroupBox
    Private WithEvents cmdOkay As Button
    Private WithEvents pClippingDisplay As BExClippingYDisplay
    Private WithEvents tbxItemName As TextBox
    Private WithEvents cbxAutoFit As CheckBox
    Private WithEvents lblItemName As Label
    Private WithEvents cbxDisplayStyle As CheckBox
    Private WithEvents pRangeDisplay As BExRangeDisplay
    Private WithEvents tabDimesions As TabPage
    Private WithEvents cbxDimOnSlicer As CheckBox
    Private WithEvents cbxDimOnColumns As CheckBox
    Private WithEvents cbxDimOnRows As CheckBox
    Private WithEvents cbxAllowNavigation As CheckBox
    Private WithEvents cbxDisplayFilterTexts As CheckBox
    Private WithEvents gbxShowDimensions As GroupBox
    Private WithEvents nudNumDimsPerRow As NumericUpDown
    Private WithEvents lblNumOfDimsPerRow As Label

    Private WithEvents tabDisplaySettings As TabPage
    Private WithEvents tabTargetDataProvider As TabPage


    Friend WithEvents grbDisplayStyle As GroupBox
    Private WithEvents btnMoveLeft As Button
    Friend WithEvents rdbCustomStyle As RadioButton
    Private WithEvents btnMoveRight As Button
    Friend WithEvents rdbClassicStyle As RadioButton
    Friend WithEvents ttpNavBlockProperty As ToolTip
    Private WithEvents cbxDisplayIcons As CheckBox
    Friend WithEvents ltvDimensionPool As ListView
    Friend WithEvents hlpNavPane As System.Windows.Forms.HelpProvider
    Friend WithEvents ltvSelectedDimensions As ListView
    Friend WithEvents ColumnHeader2 As ColumnHeader
    Private WithEvents btnMoveDown As Button
    Private WithEvents tabClipping As TabPage
    Private WithEvents btnMoveUp As Button
    Friend WithEvents utlTargetDataProviderDisplay As BExTargetDataProviderDisplay
    Friend WithEvents lblChangeOrder As Label

    Friend WithEvents cmdTechnicalNames As Button
    Private WithEvents cmdCancel As Button
    Private WithEvents TabControl1 As TabControl
    Friend WithEvents ColumnHeader1 As ColumnHeader
    Private WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Private WithEvents pContextMenuDisplay As BExContextMenuDisplay
    Private WithEvents tabGeneral As TabPage

    Private WithEvents tabContextMenu As TabPage
End Class
