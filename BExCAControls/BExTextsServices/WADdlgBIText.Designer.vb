Namespace BExTextsServices
Partial Class WADdlgBIText
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents txtReportName As dramevel.bi.et.common.BExControls.BExBCTextBox
    Friend WithEvents btnRetrieve As System.Windows.Forms.Button
    Friend WithEvents txtOrig As System.Windows.Forms.TextBox
    Friend WithEvents btnNew As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents btnChange As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents rbnTemplateText As System.Windows.Forms.RadioButton
    Friend WithEvents rbnReportText As System.Windows.Forms.RadioButton
    Friend WithEvents txtReportKey As dramevel.bi.et.common.BExControls.BExBCDataBoundComboBox
    Friend WithEvents rbnDirectText As System.Windows.Forms.RadioButton
    Friend WithEvents txtDirect As System.Windows.Forms.TextBox
    Friend WithEvents rbnBExTextpool As System.Windows.Forms.RadioButton
    Friend WithEvents cmbBExTextpoolKey As dramevel.bi.et.common.BExControls.BExBCDataBoundComboBox
    Friend WithEvents btnMaintainBExTextpool As System.Windows.Forms.Button
    Friend WithEvents grpTextType As System.Windows.Forms.GroupBox
    Friend WithEvents lblReport As System.Windows.Forms.Label
    Friend WithEvents lblKey As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(WADdlgBIText))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.rbnTemplateText = New System.Windows.Forms.RadioButton
        Me.btnNew = New System.Windows.Forms.Button
        Me.rbnReportText = New System.Windows.Forms.RadioButton
        Me.txtReportName = New dramevel.bi.et.common.BExControls.BExBCTextBox
        Me.btnRetrieve = New System.Windows.Forms.Button
        Me.txtOrig = New System.Windows.Forms.TextBox
        Me.btnChange = New System.Windows.Forms.Button
        Me.txtReportKey = New dramevel.bi.et.common.BExControls.BExBCDataBoundComboBox
        Me.btnSave = New System.Windows.Forms.Button
        Me.rbnDirectText = New System.Windows.Forms.RadioButton
        Me.txtDirect = New System.Windows.Forms.TextBox
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.rbnBExTextpool = New System.Windows.Forms.RadioButton
        Me.cmbBExTextpoolKey = New dramevel.bi.et.common.BExControls.BExBCDataBoundComboBox
        Me.btnMaintainBExTextpool = New System.Windows.Forms.Button
        Me.grpTextType = New System.Windows.Forms.GroupBox
        Me.lblReport = New System.Windows.Forms.Label
        Me.lblKey = New System.Windows.Forms.Label
        Me.lblText = New System.Windows.Forms.Label
        Me.grpTextType.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(352, 267)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 22)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(440, 266)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 22)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "Cancel"
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.Location = New System.Drawing.Point(4, 267)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(80, 22)
        Me.btnHelp.TabIndex = 4
        Me.btnHelp.Text = "Help"
        '
        'rbnTemplateText
        '
        Me.rbnTemplateText.Location = New System.Drawing.Point(8, 40)
        Me.rbnTemplateText.Name = "rbnTemplateText"
        Me.rbnTemplateText.Size = New System.Drawing.Size(416, 16)
        Me.rbnTemplateText.TabIndex = 6
        Me.rbnTemplateText.Text = "Localized text stored within the template/reusable web item"
        '
        'btnNew
        '
        Me.btnNew.Image = CType(resources.GetObject("btnNew.Image"), System.Drawing.Image)
        Me.btnNew.Location = New System.Drawing.Point(432, 56)
        Me.btnNew.Name = "btnNew"
        Me.btnNew.Size = New System.Drawing.Size(24, 24)
        Me.btnNew.TabIndex = 8
        '
        'rbnReportText
        '
        Me.rbnReportText.Checked = True
        Me.rbnReportText.Location = New System.Drawing.Point(8, 136)
        Me.rbnReportText.Name = "rbnReportText"
        Me.rbnReportText.Size = New System.Drawing.Size(368, 16)
        Me.rbnReportText.TabIndex = 9
        Me.rbnReportText.TabStop = True
        Me.rbnReportText.Text = "Localized Report-texts (deprecated) "
        '
        'txtReportName
        '
        Me.txtReportName.Charlist = ""
        Me.txtReportName.InitReg = "ABRACADABRA"
        Me.txtReportName.Location = New System.Drawing.Point(72, 152)
        Me.txtReportName.Name = "txtReportName"
        Me.txtReportName.RegKeyAppKey = ""
        Me.txtReportName.RegKeyValueKey = ""
        Me.txtReportName.RegMode = dramevel.bi.et.common.BExControls.BExControlsConst.EnumRegMode.eNone
        Me.txtReportName.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.eNone
        Me.txtReportName.Size = New System.Drawing.Size(192, 20)
        Me.txtReportName.TabIndex = 10
        Me.txtReportName.Text = "ABRACADABRA"
        '
        'btnRetrieve
        '
        Me.btnRetrieve.Location = New System.Drawing.Point(432, 152)
        Me.btnRetrieve.Name = "btnRetrieve"
        Me.btnRetrieve.Size = New System.Drawing.Size(88, 22)
        Me.btnRetrieve.TabIndex = 11
        Me.btnRetrieve.Text = "Retrieve text"
        '
        'txtOrig
        '
        Me.txtOrig.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrig.BackColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.txtOrig.Location = New System.Drawing.Point(4, 200)
        Me.txtOrig.Multiline = True
        Me.txtOrig.Name = "txtOrig"
        Me.txtOrig.Size = New System.Drawing.Size(521, 56)
        Me.txtOrig.TabIndex = 15
        Me.txtOrig.Text = "The sun ain't gonna shine anymore"
        '
        'btnChange
        '
        Me.btnChange.Image = CType(resources.GetObject("btnChange.Image"), System.Drawing.Image)
        Me.btnChange.Location = New System.Drawing.Point(464, 56)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(24, 24)
        Me.btnChange.TabIndex = 16
        '
        'txtReportKey
        '
        Me.txtReportKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.txtReportKey.DropDownWidth = 300
        Me.txtReportKey.Items.AddRange(New Object() {"003        is more than love", "004       This is Fancy", "005       I Like that", "006      More than this"})
        Me.txtReportKey.Location = New System.Drawing.Point(320, 152)
        Me.txtReportKey.Name = "txtReportKey"
        Me.txtReportKey.SelectedKey = "001"
        Me.txtReportKey.Size = New System.Drawing.Size(56, 21)
        Me.txtReportKey.TabIndex = 17
        Me.txtReportKey.Text = "001"
        '
        'btnSave
        '
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.Location = New System.Drawing.Point(496, 56)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(24, 24)
        Me.btnSave.TabIndex = 18
        '
        'rbnDirectText
        '
        Me.rbnDirectText.Location = New System.Drawing.Point(8, 16)
        Me.rbnDirectText.Name = "rbnDirectText"
        Me.rbnDirectText.Size = New System.Drawing.Size(416, 16)
        Me.rbnDirectText.TabIndex = 19
        Me.rbnDirectText.Text = "Local (non-translated) text"
        '
        'txtDirect
        '
        Me.txtDirect.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDirect.BackColor = System.Drawing.Color.White
        Me.txtDirect.Location = New System.Drawing.Point(4, 200)
        Me.txtDirect.Multiline = True
        Me.txtDirect.Name = "txtDirect"
        Me.txtDirect.Size = New System.Drawing.Size(521, 56)
        Me.txtDirect.TabIndex = 20
        Me.txtDirect.Text = "IBM web's fear"
        '
        'rbnBExTextpool
        '
        Me.rbnBExTextpool.Location = New System.Drawing.Point(8, 80)
        Me.rbnBExTextpool.Name = "rbnBExTextpool"
        Me.rbnBExTextpool.Size = New System.Drawing.Size(424, 16)
        Me.rbnBExTextpool.TabIndex = 21
        Me.rbnBExTextpool.Text = "localized texts stored globally in a table"
        '
        'cmbBExTextpoolKey
        '
        Me.cmbBExTextpoolKey.DropDownWidth = 300
        Me.cmbBExTextpoolKey.Items.AddRange(New Object() {"003        is more than love", "004       This is Fancy", "005       I Like that", "006      More than this"})
        Me.cmbBExTextpoolKey.Location = New System.Drawing.Point(32, 104)
        Me.cmbBExTextpoolKey.Name = "cmbBExTextpoolKey"
        Me.cmbBExTextpoolKey.SelectedKey = "001"
        Me.cmbBExTextpoolKey.Size = New System.Drawing.Size(232, 21)
        Me.cmbBExTextpoolKey.TabIndex = 22
        Me.cmbBExTextpoolKey.Text = "001"
        '
        'btnMaintainBExTextpool
        '
        Me.btnMaintainBExTextpool.Location = New System.Drawing.Point(432, 104)
        Me.btnMaintainBExTextpool.Name = "btnMaintainBExTextpool"
        Me.btnMaintainBExTextpool.Size = New System.Drawing.Size(88, 22)
        Me.btnMaintainBExTextpool.TabIndex = 23
        Me.btnMaintainBExTextpool.Text = "Maintain"
        '
        'grpTextType
        '
        Me.grpTextType.Controls.Add(Me.lblKey)
        Me.grpTextType.Controls.Add(Me.lblReport)
        Me.grpTextType.Controls.Add(Me.txtReportName)
        Me.grpTextType.Controls.Add(Me.btnMaintainBExTextpool)
        Me.grpTextType.Controls.Add(Me.btnSave)
        Me.grpTextType.Controls.Add(Me.rbnDirectText)
        Me.grpTextType.Controls.Add(Me.btnNew)
        Me.grpTextType.Controls.Add(Me.txtReportKey)
        Me.grpTextType.Controls.Add(Me.cmbBExTextpoolKey)
        Me.grpTextType.Controls.Add(Me.btnRetrieve)
        Me.grpTextType.Controls.Add(Me.rbnTemplateText)
        Me.grpTextType.Controls.Add(Me.rbnBExTextpool)
        Me.grpTextType.Controls.Add(Me.btnChange)
        Me.grpTextType.Controls.Add(Me.rbnReportText)
        Me.grpTextType.Location = New System.Drawing.Point(0, 0)
        Me.grpTextType.Name = "grpTextType"
        Me.grpTextType.Size = New System.Drawing.Size(528, 176)
        Me.grpTextType.TabIndex = 24
        Me.grpTextType.TabStop = False
        Me.grpTextType.Text = "Text type"
        '
        'lblReport
        '
        Me.lblReport.Location = New System.Drawing.Point(23, 156)
        Me.lblReport.Name = "lblReport"
        Me.lblReport.Size = New System.Drawing.Size(48, 16)
        Me.lblReport.TabIndex = 24
        Me.lblReport.Text = "Report"
        '
        'lblKey
        '
        Me.lblKey.Location = New System.Drawing.Point(272, 156)
        Me.lblKey.Name = "lblKey"
        Me.lblKey.Size = New System.Drawing.Size(48, 16)
        Me.lblKey.TabIndex = 25
        Me.lblKey.Text = "Key"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(0, 184)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(48, 16)
        Me.lblText.TabIndex = 26
        Me.lblText.Text = "Text"
        '
        'WADdlgBIText
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(528, 293)
        Me.Controls.Add(Me.grpTextType)
        Me.Controls.Add(Me.txtDirect)
        Me.Controls.Add(Me.txtOrig)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblText)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "WADdlgBIText"
        Me.Text = "Edit Text (Language EN)"
        Me.grpTextType.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
