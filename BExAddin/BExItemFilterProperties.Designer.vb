Partial Public Class BExItemFilterProperties
    Inherits System.Windows.Forms.Form

    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents txbItemName As System.Windows.Forms.TextBox
    Private WithEvents tabGeneral As System.Windows.Forms.TabPage
    Private WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Private WithEvents pRangeDisplay As BExRangeDisplay
    Private WithEvents tabSpecific As System.Windows.Forms.TabPage
    Private WithEvents cbxDisplayCharText As System.Windows.Forms.CheckBox
    Private WithEvents lblPresentationStyle As System.Windows.Forms.Label
    Private WithEvents btnMoveLeft As System.Windows.Forms.Button
    Private WithEvents btnMoveRight As System.Windows.Forms.Button
    Private WithEvents cbxPresentationStyle As System.Windows.Forms.ComboBox
    Friend WithEvents ttpFilterProperty As System.Windows.Forms.ToolTip
    Friend WithEvents cmdTechnicalNames As System.Windows.Forms.Button
    Friend WithEvents ltvDimensionPool As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ltvSelectedDimensions As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Private WithEvents btnMoveDown As System.Windows.Forms.Button
    Private WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents lblChangeOrder As System.Windows.Forms.Label
    Friend WithEvents hlpFilter As System.Windows.Forms.HelpProvider

#Region " Windows Form Designer generated code "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    'Hinweis: Folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemFilterProperties))
        Me.lblItemName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOkay = New System.Windows.Forms.Button
        Me.txbItemName = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.cbxDisplayCharText = New System.Windows.Forms.CheckBox
        Me.pRangeDisplay = New BExRangeDisplay
        Me.pDataProviderDisplay = New BExDataProviderDisplay
        Me.tabSpecific = New System.Windows.Forms.TabPage
        Me.lblChangeOrder = New System.Windows.Forms.Label
        Me.ltvSelectedDimensions = New System.Windows.Forms.ListView
        Me.ColumnHeader2 = New System.Windows.Forms.ColumnHeader
        Me.ltvDimensionPool = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = New System.Windows.Forms.ColumnHeader
        Me.lblPresentationStyle = New System.Windows.Forms.Label
        Me.cbxPresentationStyle = New System.Windows.Forms.ComboBox
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.btnMoveLeft = New System.Windows.Forms.Button
        Me.btnMoveRight = New System.Windows.Forms.Button
        Me.ttpFilterProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdTechnicalNames = New System.Windows.Forms.Button
        Me.hlpFilter = New System.Windows.Forms.HelpProvider
        Me.TabControl1.SuspendLayout()
        Me.tabGeneral.SuspendLayout()
        Me.tabSpecific.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(128, 18)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Filter List Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(368, 320)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(280, 320)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
        Me.cmdOkay.TabIndex = 2
        Me.cmdOkay.Text = "OK"
        '
        'txbItemName
        '
        Me.txbItemName.Location = New System.Drawing.Point(8, 26)
        Me.txbItemName.Name = "txbItemName"
        Me.txbItemName.ReadOnly = True
        Me.txbItemName.TabIndex = 5
        Me.txbItemName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Controls.Add(Me.tabSpecific)
        Me.TabControl1.Location = New System.Drawing.Point(8, 54)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(440, 256)
        Me.TabControl1.TabIndex = 0
        '
        'tabGeneral
        '
        Me.tabGeneral.Controls.Add(Me.cbxDisplayCharText)
        Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
        Me.tabGeneral.Controls.Add(Me.pDataProviderDisplay)
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(432, 230)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'cbxDisplayCharText
        '
        Me.cbxDisplayCharText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxDisplayCharText.Location = New System.Drawing.Point(8, 112)
        Me.cbxDisplayCharText.Name = "cbxDisplayCharText"
        Me.cbxDisplayCharText.Size = New System.Drawing.Size(184, 24)
        Me.cbxDisplayCharText.TabIndex = 9
        Me.cbxDisplayCharText.Text = "Display Characteristic Text"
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
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(208, 48)
        Me.pDataProviderDisplay.TabIndex = 0
        '
        'tabSpecific
        '
        Me.tabSpecific.Controls.Add(Me.lblChangeOrder)
        Me.tabSpecific.Controls.Add(Me.ltvSelectedDimensions)
        Me.tabSpecific.Controls.Add(Me.ltvDimensionPool)
        Me.tabSpecific.Controls.Add(Me.lblPresentationStyle)
        Me.tabSpecific.Controls.Add(Me.cbxPresentationStyle)
        Me.tabSpecific.Controls.Add(Me.btnMoveDown)
        Me.tabSpecific.Controls.Add(Me.btnMoveUp)
        Me.tabSpecific.Controls.Add(Me.btnMoveLeft)
        Me.tabSpecific.Controls.Add(Me.btnMoveRight)
        Me.tabSpecific.Location = New System.Drawing.Point(4, 22)
        Me.tabSpecific.Name = "tabSpecific"
        Me.tabSpecific.Size = New System.Drawing.Size(432, 230)
        Me.tabSpecific.TabIndex = 1
        Me.tabSpecific.Text = "Dimensions"
        '
        'lblChangeOrder
        '
        Me.lblChangeOrder.Location = New System.Drawing.Point(264, 168)
        Me.lblChangeOrder.Name = "lblChangeOrder"
        Me.lblChangeOrder.Size = New System.Drawing.Size(120, 16)
        Me.lblChangeOrder.TabIndex = 30
        Me.lblChangeOrder.Text = "Reihenfolge ändern"
        '
        'ltvSelectedDimensions
        '
        Me.ltvSelectedDimensions.AllowDrop = True
        Me.ltvSelectedDimensions.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader2})
        Me.ltvSelectedDimensions.FullRowSelect = True
        Me.ltvSelectedDimensions.GridLines = True
        Me.ltvSelectedDimensions.Location = New System.Drawing.Point(240, 8)
        Me.ltvSelectedDimensions.Name = "ltvSelectedDimensions"
        Me.ltvSelectedDimensions.Size = New System.Drawing.Size(176, 160)
        Me.ltvSelectedDimensions.TabIndex = 29
        Me.ltvSelectedDimensions.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "Selected Dimensions"
        Me.ColumnHeader2.Width = 169
        '
        'ltvDimensionPool
        '
        Me.ltvDimensionPool.AllowDrop = True
        Me.ltvDimensionPool.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1})
        Me.ltvDimensionPool.FullRowSelect = True
        Me.ltvDimensionPool.GridLines = True
        Me.ltvDimensionPool.Location = New System.Drawing.Point(16, 8)
        Me.ltvDimensionPool.Name = "ltvDimensionPool"
        Me.ltvDimensionPool.Size = New System.Drawing.Size(176, 160)
        Me.ltvDimensionPool.TabIndex = 28
        Me.ltvDimensionPool.View = System.Windows.Forms.View.Details
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "Available Dimensions"
        Me.ColumnHeader1.Width = 169
        '
        'lblPresentationStyle
        '
        Me.lblPresentationStyle.Location = New System.Drawing.Point(16, 176)
        Me.lblPresentationStyle.Name = "lblPresentationStyle"
        Me.lblPresentationStyle.Size = New System.Drawing.Size(104, 16)
        Me.lblPresentationStyle.TabIndex = 23
        Me.lblPresentationStyle.Text = "Presentation Style"
        '
        'cbxPresentationStyle
        '
        Me.cbxPresentationStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPresentationStyle.Location = New System.Drawing.Point(16, 200)
        Me.cbxPresentationStyle.Name = "cbxPresentationStyle"
        Me.cbxPresentationStyle.Size = New System.Drawing.Size(120, 21)
        Me.cbxPresentationStyle.TabIndex = 22
        '
        'btnMoveDown
        '
        Me.btnMoveDown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveDown.Location = New System.Drawing.Point(240, 168)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(16, 16)
        Me.btnMoveDown.TabIndex = 20
        '
        'btnMoveUp
        '
        Me.btnMoveUp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveUp.Location = New System.Drawing.Point(392, 168)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(16, 16)
        Me.btnMoveUp.TabIndex = 19
        Me.btnMoveUp.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveLeft.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveLeft.Image = CType(resources.GetObject("btnMoveLeft.Image"), System.Drawing.Image)
        Me.btnMoveLeft.Location = New System.Drawing.Point(208, 104)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveLeft.TabIndex = 18
        '
        'btnMoveRight
        '
        Me.btnMoveRight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveRight.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnMoveRight.Image = CType(resources.GetObject("btnMoveRight.Image"), System.Drawing.Image)
        Me.btnMoveRight.Location = New System.Drawing.Point(208, 48)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveRight.TabIndex = 17
        '
        'cmdTechnicalNames
        '
        Me.cmdTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.cmdTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.cmdTechnicalNames.Location = New System.Drawing.Point(8, 320)
        Me.cmdTechnicalNames.Name = "cmdTechnicalNames"
        Me.cmdTechnicalNames.Size = New System.Drawing.Size(22, 22)
        Me.cmdTechnicalNames.TabIndex = 1
        '
        'BExItemFilterProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(458, 351)
        Me.Controls.Add(Me.cmdTechnicalNames)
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
        Me.Name = "BExItemFilterProperties"
        Me.Text = "Filter List Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.tabGeneral.ResumeLayout(False)
        Me.tabSpecific.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
