Partial Class BExItemExceptionListProperties
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents TabControl1 As System.Windows.Forms.TabControl
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents txbItemName As System.Windows.Forms.TextBox
    Private WithEvents pContextMenuDisplay As BExContextMenuDisplay
    Private WithEvents tabGeneral As System.Windows.Forms.TabPage
    Private WithEvents tabContextMenu As System.Windows.Forms.TabPage
    Friend WithEvents ttpExceptionListProperty As System.Windows.Forms.ToolTip
    Friend WithEvents grpProperties As System.Windows.Forms.GroupBox
    Friend WithEvents pRangeDisplay As BExRangeDisplay
    Friend WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Friend WithEvents hlpException As System.Windows.Forms.HelpProvider
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemExceptionListProperties))
        Me.lblItemName = New System.Windows.Forms.Label
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdOkay = New System.Windows.Forms.Button
        Me.txbItemName = New System.Windows.Forms.TextBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.tabContextMenu = New System.Windows.Forms.TabPage
        Me.tabGeneral = New System.Windows.Forms.TabPage
        Me.ttpExceptionListProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.grpProperties = New System.Windows.Forms.GroupBox
        Me.pRangeDisplay = New dramevel.bi.et.analyzer.addin.BExRangeDisplay
        Me.pDataProviderDisplay = New dramevel.bi.et.analyzer.addin.BExDataProviderDisplay
        Me.hlpException = New System.Windows.Forms.HelpProvider
        Me.TabControl1.SuspendLayout()
        Me.grpProperties.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(112, 18)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Item Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(224, 176)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(136, 176)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
        Me.cmdOkay.TabIndex = 3
        Me.cmdOkay.Text = "OK"
        '
        'txbItemName
        '
        Me.txbItemName.Location = New System.Drawing.Point(8, 26)
        Me.txbItemName.Name = "txbItemName"
        Me.txbItemName.ReadOnly = True
        Me.txbItemName.TabIndex = 6
        Me.txbItemName.Text = ""
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.tabContextMenu)
        Me.TabControl1.Controls.Add(Me.tabGeneral)
        Me.TabControl1.Location = New System.Drawing.Point(8, 54)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(296, 114)
        Me.TabControl1.TabIndex = 0
        Me.TabControl1.Visible = False
        '
        'tabContextMenu
        '
        Me.tabContextMenu.Location = New System.Drawing.Point(4, 22)
        Me.tabContextMenu.Name = "tabContextMenu"
        Me.tabContextMenu.Size = New System.Drawing.Size(288, 88)
        Me.tabContextMenu.TabIndex = 1
        Me.tabContextMenu.Text = "Context Menu"
        '
        'tabGeneral
        '
        Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tabGeneral.Name = "tabGeneral"
        Me.tabGeneral.Size = New System.Drawing.Size(288, 88)
        Me.tabGeneral.TabIndex = 0
        Me.tabGeneral.Text = "General"
        '
        'ttpExceptionListProperty
        '
        '
        'grpProperties
        '
        Me.grpProperties.Controls.Add(Me.pRangeDisplay)
        Me.grpProperties.Controls.Add(Me.pDataProviderDisplay)
        Me.grpProperties.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpProperties.Location = New System.Drawing.Point(8, 48)
        Me.grpProperties.Name = "grpProperties"
        Me.grpProperties.Size = New System.Drawing.Size(296, 120)
        Me.grpProperties.TabIndex = 5
        Me.grpProperties.TabStop = False
        '
        'pRangeDisplay
        '
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 72)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(104, 40)
        Me.pRangeDisplay.TabIndex = 2
        '
        'pDataProviderDisplay
        '
        Me.pDataProviderDisplay.DataProviderName = ""
        Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 24)
        Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(208, 48)
        Me.pDataProviderDisplay.TabIndex = 1
        '
        'BExItemExceptionListProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(314, 207)
        Me.Controls.Add(Me.txbItemName)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblItemName)
        Me.Controls.Add(Me.grpProperties)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemExceptionListProperties"
        Me.Text = "Item Properties"
        Me.TabControl1.ResumeLayout(False)
        Me.grpProperties.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
