Partial Class BExItemConditionListProperties
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Private WithEvents txbItemName As System.Windows.Forms.TextBox
    Private WithEvents pContextMenuDisplay As BExContextMenuDisplay
    Friend WithEvents ttpConditionListProperty As System.Windows.Forms.ToolTip
    Friend WithEvents pRangeDisplay As BExRangeDisplay
    Friend WithEvents pDataProviderDisplay As BExDataProviderDisplay
    Friend WithEvents hlpCondition As System.Windows.Forms.HelpProvider
    Friend WithEvents chbAutoFit As System.Windows.Forms.CheckBox
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As New System.Resources.ResourceManager(GetType(BExItemConditionListProperties))
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOkay = New System.Windows.Forms.Button()
        Me.txbItemName = New System.Windows.Forms.TextBox()
        Me.ttpConditionListProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.pRangeDisplay = New BExRangeDisplay()
        Me.pDataProviderDisplay = New BExDataProviderDisplay()
        Me.hlpCondition = New System.Windows.Forms.HelpProvider()
        Me.chbAutoFit = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(280, 18)
        Me.lblItemName.TabIndex = 0
        Me.lblItemName.Text = "Item Name"
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(224, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(136, 208)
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
        'pRangeDisplay
        '
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 104)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(128, 48)
        Me.pRangeDisplay.TabIndex = 2
        '
        'pDataProviderDisplay
        '
        Me.pDataProviderDisplay.DataProviderName = ""
        Me.pDataProviderDisplay.Location = New System.Drawing.Point(8, 64)
        Me.pDataProviderDisplay.Name = "pDataProviderDisplay"
        Me.pDataProviderDisplay.Size = New System.Drawing.Size(200, 48)
        Me.pDataProviderDisplay.TabIndex = 1
        '
        'chbAutoFit
        '
        Me.chbAutoFit.Location = New System.Drawing.Point(11, 160)
        Me.chbAutoFit.Name = "chbAutoFit"
        Me.chbAutoFit.Size = New System.Drawing.Size(173, 16)
        Me.chbAutoFit.TabIndex = 7
        Me.chbAutoFit.Text = "AutoFit"
        '
        'BExItemConditionListProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(314, 239)
        Me.Controls.Add(Me.chbAutoFit)
        Me.Controls.Add(Me.pRangeDisplay)
        Me.Controls.Add(Me.pDataProviderDisplay)
        Me.Controls.Add(Me.txbItemName)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lblItemName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemConditionListProperties"
        Me.Text = "Item Properties"
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
