Partial Public Class BExItemMessageListProperties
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
       Private WithEvents cmdOkay As System.Windows.Forms.Button
       Private WithEvents cmdCancel As System.Windows.Forms.Button
       Private WithEvents lblItemName As System.Windows.Forms.Label
       Private WithEvents txbItemName As System.Windows.Forms.TextBox
       Private WithEvents pRangeDisplay As BExRangeDisplay
       Private WithEvents pClippingDisplay As BExClippingYDisplay
       Private WithEvents cbxAutoFit As System.Windows.Forms.CheckBox
       Friend WithEvents chxDisplayInformation As System.Windows.Forms.CheckBox
       Friend WithEvents ttpMessageListProperty As System.Windows.Forms.ToolTip
       Private WithEvents tabGeneral As System.Windows.Forms.TabPage
       Private WithEvents tabContextMenu As System.Windows.Forms.TabPage
       Private WithEvents tabClipping As System.Windows.Forms.TabPage
       Private WithEvents tbcProperties As System.Windows.Forms.TabControl
       Private WithEvents chxDisplayWarnings As System.Windows.Forms.CheckBox
       Friend WithEvents chxDisplaySuccess As System.Windows.Forms.CheckBox
       Friend WithEvents hlpMessage As System.Windows.Forms.HelpProvider

       'Required by the Windows Form Designer
       Private components As System.ComponentModel.IContainer

       'NOTE: The following procedure is required by the Windows Form Designer
       'It can be modified using the Windows Form Designer.  
       'Do not modify it using the code editor.
       Private Sub InitializeComponent()
           Me.components = New System.ComponentModel.Container
           Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemMessageListProperties))
           Me.lblItemName = New System.Windows.Forms.Label
           Me.cmdCancel = New System.Windows.Forms.Button
           Me.cmdOkay = New System.Windows.Forms.Button
           Me.txbItemName = New System.Windows.Forms.TextBox
           Me.tbcProperties = New System.Windows.Forms.TabControl
           Me.tabGeneral = New System.Windows.Forms.TabPage
           Me.chxDisplayInformation = New System.Windows.Forms.CheckBox
           Me.chxDisplaySuccess = New System.Windows.Forms.CheckBox
           Me.chxDisplayWarnings = New System.Windows.Forms.CheckBox
           Me.pRangeDisplay = New BExRangeDisplay
           Me.cbxAutoFit = New System.Windows.Forms.CheckBox
           Me.tabContextMenu = New System.Windows.Forms.TabPage
           Me.tabClipping = New System.Windows.Forms.TabPage
           Me.pClippingDisplay = New BExClippingYDisplay
           Me.ttpMessageListProperty = New System.Windows.Forms.ToolTip(Me.components)
           Me.hlpMessage = New System.Windows.Forms.HelpProvider
           Me.tbcProperties.SuspendLayout()
           Me.tabGeneral.SuspendLayout()
           Me.tabClipping.SuspendLayout()
           Me.SuspendLayout()
           '
           'lblItemName
           '
           Me.lblItemName.Location = New System.Drawing.Point(8, 8)
           Me.lblItemName.Name = "lblItemName"
           Me.lblItemName.Size = New System.Drawing.Size(184, 18)
           Me.lblItemName.TabIndex = 0
           Me.lblItemName.Text = "Item name"
           '
           'cmdCancel
           '
           Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.cmdCancel.Location = New System.Drawing.Point(224, 272)
           Me.cmdCancel.Name = "cmdCancel"
           Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
           Me.cmdCancel.TabIndex = 2
           Me.cmdCancel.Text = "Cancel"
           '
           'cmdOkay
           '
           Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.cmdOkay.Location = New System.Drawing.Point(144, 272)
           Me.cmdOkay.Name = "cmdOkay"
           Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
           Me.cmdOkay.TabIndex = 1
           Me.cmdOkay.Text = "OK"
           '
           'txbItemName
           '
           Me.txbItemName.Location = New System.Drawing.Point(8, 26)
           Me.txbItemName.Name = "txbItemName"
           Me.txbItemName.ReadOnly = True
           Me.txbItemName.TabIndex = 1
           Me.txbItemName.Text = ""
           '
           'tbcProperties
           '
           Me.tbcProperties.Controls.Add(Me.tabGeneral)
           Me.tbcProperties.Controls.Add(Me.tabContextMenu)
           Me.tbcProperties.Controls.Add(Me.tabClipping)
           Me.tbcProperties.Location = New System.Drawing.Point(8, 54)
           Me.tbcProperties.Name = "tbcProperties"
           Me.tbcProperties.SelectedIndex = 0
           Me.tbcProperties.Size = New System.Drawing.Size(296, 210)
           Me.tbcProperties.TabIndex = 0
           '
           'tabGeneral
           '
           Me.tabGeneral.Controls.Add(Me.chxDisplayInformation)
           Me.tabGeneral.Controls.Add(Me.chxDisplaySuccess)
           Me.tabGeneral.Controls.Add(Me.chxDisplayWarnings)
           Me.tabGeneral.Controls.Add(Me.pRangeDisplay)
           Me.tabGeneral.Controls.Add(Me.cbxAutoFit)
           Me.tabGeneral.Location = New System.Drawing.Point(4, 22)
           Me.tabGeneral.Name = "tabGeneral"
           Me.tabGeneral.Size = New System.Drawing.Size(288, 184)
           Me.tabGeneral.TabIndex = 0
           Me.tabGeneral.Text = "General"
           '
           'chxDisplayInformation
           '
           Me.chxDisplayInformation.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.chxDisplayInformation.Location = New System.Drawing.Point(8, 120)
           Me.chxDisplayInformation.Name = "chxDisplayInformation"
           Me.chxDisplayInformation.Size = New System.Drawing.Size(120, 24)
           Me.chxDisplayInformation.TabIndex = 5
           Me.chxDisplayInformation.Text = "Display Information"
           '
           'chxDisplaySuccess
           '
           Me.chxDisplaySuccess.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.chxDisplaySuccess.Location = New System.Drawing.Point(8, 88)
           Me.chxDisplaySuccess.Name = "chxDisplaySuccess"
           Me.chxDisplaySuccess.Size = New System.Drawing.Size(152, 24)
           Me.chxDisplaySuccess.TabIndex = 4
           Me.chxDisplaySuccess.Text = "Display success"
           '
           'chxDisplayWarnings
           '
           Me.chxDisplayWarnings.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.chxDisplayWarnings.Location = New System.Drawing.Point(8, 56)
           Me.chxDisplayWarnings.Name = "chxDisplayWarnings"
           Me.chxDisplayWarnings.Size = New System.Drawing.Size(120, 24)
           Me.chxDisplayWarnings.TabIndex = 3
           Me.chxDisplayWarnings.Text = "Display Warnings"
           '
           'pRangeDisplay
           '
           Me.pRangeDisplay.Location = New System.Drawing.Point(8, 8)
           Me.pRangeDisplay.Name = "pRangeDisplay"
           Me.pRangeDisplay.Size = New System.Drawing.Size(248, 40)
           Me.pRangeDisplay.TabIndex = 2
           '
           'cbxAutoFit
           '
           Me.cbxAutoFit.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.cbxAutoFit.Location = New System.Drawing.Point(8, 152)
           Me.cbxAutoFit.Name = "cbxAutoFit"
           Me.cbxAutoFit.Size = New System.Drawing.Size(120, 24)
           Me.cbxAutoFit.TabIndex = 6
           Me.cbxAutoFit.Text = "AutoFit"
           '
           'tabContextMenu
           '
           Me.tabContextMenu.Location = New System.Drawing.Point(4, 22)
           Me.tabContextMenu.Name = "tabContextMenu"
           Me.tabContextMenu.Size = New System.Drawing.Size(288, 184)
           Me.tabContextMenu.TabIndex = 1
           Me.tabContextMenu.Text = "Context Menu"
           '
           'tabClipping
           '
           Me.tabClipping.Controls.Add(Me.pClippingDisplay)
           Me.tabClipping.Location = New System.Drawing.Point(4, 22)
           Me.tabClipping.Name = "tabClipping"
           Me.tabClipping.Size = New System.Drawing.Size(288, 184)
           Me.tabClipping.TabIndex = 2
           Me.tabClipping.Text = "Clipping"
           '
           'pClippingDisplay
           '
           Me.pClippingDisplay.Location = New System.Drawing.Point(0, 8)
           Me.pClippingDisplay.Name = "pClippingDisplay"
           Me.pClippingDisplay.Size = New System.Drawing.Size(232, 120)
           Me.pClippingDisplay.TabIndex = 0
           '
           'BExItemMessageListProperties
           '
           Me.AcceptButton = Me.cmdOkay
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.CancelButton = Me.cmdCancel
           Me.ClientSize = New System.Drawing.Size(314, 303)
           Me.Controls.Add(Me.tbcProperties)
           Me.Controls.Add(Me.txbItemName)
           Me.Controls.Add(Me.cmdOkay)
           Me.Controls.Add(Me.cmdCancel)
           Me.Controls.Add(Me.lblItemName)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
           Me.HelpButton = True
           Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.Name = "BExItemMessageListProperties"
           Me.Text = "Item Properties"
           Me.tbcProperties.ResumeLayout(False)
           Me.tabGeneral.ResumeLayout(False)
           Me.tabClipping.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub

   End Class
