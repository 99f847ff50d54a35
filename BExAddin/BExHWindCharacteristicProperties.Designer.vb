Partial Public Class BExHWindCharacteristicProperties
    Inherits System.Windows.Forms.Form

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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private WithEvents comboPresentation As System.Windows.Forms.ComboBox
    Private WithEvents comboTextType As System.Windows.Forms.ComboBox
    Private WithEvents comboSortObject As System.Windows.Forms.ComboBox
    Private WithEvents comboSortType As System.Windows.Forms.ComboBox
    Private WithEvents comboSuppressResultRows As System.Windows.Forms.ComboBox
    Private WithEvents comboSortDirection As System.Windows.Forms.ComboBox
    Private WithEvents chkHierarchyActive As System.Windows.Forms.CheckBox
    Private WithEvents comboHierarchies As System.Windows.Forms.ComboBox
    Private WithEvents tbpAttributes As System.Windows.Forms.TabPage
    Private WithEvents tbpHierarchy As System.Windows.Forms.TabPage
    Private WithEvents btnMoveLeft As System.Windows.Forms.Button
    Private WithEvents btnMoveRight As System.Windows.Forms.Button
    Private WithEvents btnTechnicalNames As System.Windows.Forms.Button
    Private WithEvents tctrlProperties As System.Windows.Forms.TabControl
    Private WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Private WithEvents lblSuppressResultRows As System.Windows.Forms.Label
    Private WithEvents lblSortDirection As System.Windows.Forms.Label
    Private WithEvents lblSortAccordingTo As System.Windows.Forms.Label
    Private WithEvents lblPresentation As System.Windows.Forms.Label
    Private WithEvents lblHierarchyName As System.Windows.Forms.Label
    Private WithEvents btnCancel As System.Windows.Forms.Button
    Private WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ttpChaProp As System.Windows.Forms.ToolTip
    Friend WithEvents hlpChaProperties As System.Windows.Forms.HelpProvider
    Friend WithEvents lbxAttributePool As System.Windows.Forms.ListBox
    Friend WithEvents lblAttributePool As System.Windows.Forms.Label
    Friend WithEvents lblDisplayedAttributes As System.Windows.Forms.Label
    Friend WithEvents lblChangeOrder As System.Windows.Forms.Label
    Friend WithEvents lbxDisplayedAttributes As System.Windows.Forms.ListBox
    Friend WithEvents btnMoveUp As System.Windows.Forms.Button
    Friend WithEvents btnMoveDown As System.Windows.Forms.Button
    Private WithEvents btnMoveUpTotal As System.Windows.Forms.Button
    Private WithEvents btnMoveDownTotal As System.Windows.Forms.Button
    Friend WithEvents lbxNodeTypes As System.Windows.Forms.ListBox

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHWindCharacteristicProperties))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.tctrlProperties = New System.Windows.Forms.TabControl
        Me.tbpGeneral = New System.Windows.Forms.TabPage
        Me.Label1 = New System.Windows.Forms.Label
        Me.comboSuppressResultRows = New System.Windows.Forms.ComboBox
        Me.comboSortDirection = New System.Windows.Forms.ComboBox
        Me.comboSortObject = New System.Windows.Forms.ComboBox
        Me.comboSortType = New System.Windows.Forms.ComboBox
        Me.comboTextType = New System.Windows.Forms.ComboBox
        Me.comboPresentation = New System.Windows.Forms.ComboBox
        Me.lblSuppressResultRows = New System.Windows.Forms.Label
        Me.lblSortDirection = New System.Windows.Forms.Label
        Me.lblSortAccordingTo = New System.Windows.Forms.Label
        Me.lblPresentation = New System.Windows.Forms.Label
        Me.tbpAttributes = New System.Windows.Forms.TabPage
        Me.lbxDisplayedAttributes = New System.Windows.Forms.ListBox
        Me.lblChangeOrder = New System.Windows.Forms.Label
        Me.btnMoveUp = New System.Windows.Forms.Button
        Me.btnMoveDown = New System.Windows.Forms.Button
        Me.lblDisplayedAttributes = New System.Windows.Forms.Label
        Me.lblAttributePool = New System.Windows.Forms.Label
        Me.lbxAttributePool = New System.Windows.Forms.ListBox
        Me.btnMoveUpTotal = New System.Windows.Forms.Button
        Me.btnMoveDownTotal = New System.Windows.Forms.Button
        Me.btnMoveLeft = New System.Windows.Forms.Button
        Me.btnMoveRight = New System.Windows.Forms.Button
        Me.tbpHierarchy = New System.Windows.Forms.TabPage
        Me.lbxNodeTypes = New System.Windows.Forms.ListBox
        Me.comboHierarchies = New System.Windows.Forms.ComboBox
        Me.lblHierarchyName = New System.Windows.Forms.Label
        Me.chkHierarchyActive = New System.Windows.Forms.CheckBox
        Me.btnTechnicalNames = New System.Windows.Forms.Button
        Me.ttpChaProp = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpChaProperties = New System.Windows.Forms.HelpProvider
        Me.tctrlProperties.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.tbpAttributes.SuspendLayout()
        Me.tbpHierarchy.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(384, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 22)
        Me.btnCancel.TabIndex = 16
        Me.btnCancel.Text = "Cancel"
        '
        'btnOk
        '
        Me.btnOk.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOk.Location = New System.Drawing.Point(296, 256)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 22)
        Me.btnOk.TabIndex = 15
        Me.btnOk.Text = "OK"
        '
        'tctrlProperties
        '
        Me.tctrlProperties.Controls.Add(Me.tbpGeneral)
        Me.tctrlProperties.Controls.Add(Me.tbpAttributes)
        Me.tctrlProperties.Controls.Add(Me.tbpHierarchy)
        Me.tctrlProperties.Location = New System.Drawing.Point(8, 8)
        Me.tctrlProperties.Name = "tctrlProperties"
        Me.tctrlProperties.SelectedIndex = 0
        Me.tctrlProperties.Size = New System.Drawing.Size(464, 240)
        Me.tctrlProperties.TabIndex = 2
        '
        'tbpGeneral
        '
        Me.tbpGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.tbpGeneral.Controls.Add(Me.Label1)
        Me.tbpGeneral.Controls.Add(Me.comboSuppressResultRows)
        Me.tbpGeneral.Controls.Add(Me.comboSortDirection)
        Me.tbpGeneral.Controls.Add(Me.comboSortObject)
        Me.tbpGeneral.Controls.Add(Me.comboSortType)
        Me.tbpGeneral.Controls.Add(Me.comboTextType)
        Me.tbpGeneral.Controls.Add(Me.comboPresentation)
        Me.tbpGeneral.Controls.Add(Me.lblSuppressResultRows)
        Me.tbpGeneral.Controls.Add(Me.lblSortDirection)
        Me.tbpGeneral.Controls.Add(Me.lblSortAccordingTo)
        Me.tbpGeneral.Controls.Add(Me.lblPresentation)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Size = New System.Drawing.Size(456, 214)
        Me.tbpGeneral.TabIndex = 0
        Me.tbpGeneral.Text = "General"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(136, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(168, 18)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Text Type"
        '
        'comboSuppressResultRows
        '
        Me.comboSuppressResultRows.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSuppressResultRows.Location = New System.Drawing.Point(8, 122)
        Me.comboSuppressResultRows.Name = "comboSuppressResultRows"
        Me.comboSuppressResultRows.Size = New System.Drawing.Size(100, 21)
        Me.comboSuppressResultRows.TabIndex = 11
        '
        'comboSortDirection
        '
        Me.comboSortDirection.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSortDirection.Location = New System.Drawing.Point(264, 75)
        Me.comboSortDirection.Name = "comboSortDirection"
        Me.comboSortDirection.Size = New System.Drawing.Size(100, 21)
        Me.comboSortDirection.TabIndex = 9
        '
        'comboSortObject
        '
        Me.comboSortObject.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSortObject.Location = New System.Drawing.Point(136, 75)
        Me.comboSortObject.Name = "comboSortObject"
        Me.comboSortObject.Size = New System.Drawing.Size(100, 21)
        Me.comboSortObject.TabIndex = 7
        '
        'comboSortType
        '
        Me.comboSortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboSortType.Location = New System.Drawing.Point(8, 75)
        Me.comboSortType.Name = "comboSortType"
        Me.comboSortType.Size = New System.Drawing.Size(100, 21)
        Me.comboSortType.TabIndex = 6
        '
        'comboTextType
        '
        Me.comboTextType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboTextType.Location = New System.Drawing.Point(136, 26)
        Me.comboTextType.Name = "comboTextType"
        Me.comboTextType.Size = New System.Drawing.Size(100, 21)
        Me.comboTextType.TabIndex = 4
        '
        'comboPresentation
        '
        Me.comboPresentation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPresentation.Location = New System.Drawing.Point(8, 26)
        Me.comboPresentation.Name = "comboPresentation"
        Me.comboPresentation.Size = New System.Drawing.Size(100, 21)
        Me.comboPresentation.TabIndex = 2
        '
        'lblSuppressResultRows
        '
        Me.lblSuppressResultRows.Location = New System.Drawing.Point(8, 104)
        Me.lblSuppressResultRows.Name = "lblSuppressResultRows"
        Me.lblSuppressResultRows.Size = New System.Drawing.Size(272, 18)
        Me.lblSuppressResultRows.TabIndex = 10
        Me.lblSuppressResultRows.Text = "Suppress result rows"
        '
        'lblSortDirection
        '
        Me.lblSortDirection.Location = New System.Drawing.Point(264, 56)
        Me.lblSortDirection.Name = "lblSortDirection"
        Me.lblSortDirection.Size = New System.Drawing.Size(144, 18)
        Me.lblSortDirection.TabIndex = 8
        Me.lblSortDirection.Text = "Sort direcetion"
        '
        'lblSortAccordingTo
        '
        Me.lblSortAccordingTo.Location = New System.Drawing.Point(8, 55)
        Me.lblSortAccordingTo.Name = "lblSortAccordingTo"
        Me.lblSortAccordingTo.Size = New System.Drawing.Size(168, 18)
        Me.lblSortAccordingTo.TabIndex = 5
        Me.lblSortAccordingTo.Text = "Sort according to"
        '
        'lblPresentation
        '
        Me.lblPresentation.Location = New System.Drawing.Point(8, 8)
        Me.lblPresentation.Name = "lblPresentation"
        Me.lblPresentation.Size = New System.Drawing.Size(128, 18)
        Me.lblPresentation.TabIndex = 1
        Me.lblPresentation.Text = "Presentation"
        '
        'tbpAttributes
        '
        Me.tbpAttributes.Controls.Add(Me.lbxDisplayedAttributes)
        Me.tbpAttributes.Controls.Add(Me.lblChangeOrder)
        Me.tbpAttributes.Controls.Add(Me.btnMoveUp)
        Me.tbpAttributes.Controls.Add(Me.btnMoveDown)
        Me.tbpAttributes.Controls.Add(Me.lblDisplayedAttributes)
        Me.tbpAttributes.Controls.Add(Me.lblAttributePool)
        Me.tbpAttributes.Controls.Add(Me.lbxAttributePool)
        Me.tbpAttributes.Controls.Add(Me.btnMoveUpTotal)
        Me.tbpAttributes.Controls.Add(Me.btnMoveDownTotal)
        Me.tbpAttributes.Controls.Add(Me.btnMoveLeft)
        Me.tbpAttributes.Controls.Add(Me.btnMoveRight)
        Me.tbpAttributes.Location = New System.Drawing.Point(4, 22)
        Me.tbpAttributes.Name = "tbpAttributes"
        Me.tbpAttributes.Size = New System.Drawing.Size(456, 214)
        Me.tbpAttributes.TabIndex = 1
        Me.tbpAttributes.Text = "Attributes"
        '
        'lbxDisplayedAttributes
        '
        Me.lbxDisplayedAttributes.AllowDrop = True
        Me.lbxDisplayedAttributes.Location = New System.Drawing.Point(256, 32)
        Me.lbxDisplayedAttributes.Name = "lbxDisplayedAttributes"
        Me.lbxDisplayedAttributes.Size = New System.Drawing.Size(190, 147)
        Me.lbxDisplayedAttributes.TabIndex = 20
        '
        'lblChangeOrder
        '
        Me.lblChangeOrder.Location = New System.Drawing.Point(304, 184)
        Me.lblChangeOrder.Name = "lblChangeOrder"
        Me.lblChangeOrder.Size = New System.Drawing.Size(104, 16)
        Me.lblChangeOrder.TabIndex = 19
        Me.lblChangeOrder.Text = "Change Order"
        Me.lblChangeOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMoveUp
        '
        Me.btnMoveUp.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveUp.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveUp.Image = CType(resources.GetObject("btnMoveUp.Image"), System.Drawing.Image)
        Me.btnMoveUp.Location = New System.Drawing.Point(276, 184)
        Me.btnMoveUp.Name = "btnMoveUp"
        Me.btnMoveUp.Size = New System.Drawing.Size(15, 15)
        Me.btnMoveUp.TabIndex = 18
        '
        'btnMoveDown
        '
        Me.btnMoveDown.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveDown.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveDown.Image = CType(resources.GetObject("btnMoveDown.Image"), System.Drawing.Image)
        Me.btnMoveDown.Location = New System.Drawing.Point(411, 184)
        Me.btnMoveDown.Name = "btnMoveDown"
        Me.btnMoveDown.Size = New System.Drawing.Size(15, 15)
        Me.btnMoveDown.TabIndex = 17
        '
        'lblDisplayedAttributes
        '
        Me.lblDisplayedAttributes.Location = New System.Drawing.Point(256, 8)
        Me.lblDisplayedAttributes.Name = "lblDisplayedAttributes"
        Me.lblDisplayedAttributes.Size = New System.Drawing.Size(152, 16)
        Me.lblDisplayedAttributes.TabIndex = 16
        Me.lblDisplayedAttributes.Text = "Displayed Attributes"
        '
        'lblAttributePool
        '
        Me.lblAttributePool.Location = New System.Drawing.Point(8, 8)
        Me.lblAttributePool.Name = "lblAttributePool"
        Me.lblAttributePool.Size = New System.Drawing.Size(152, 16)
        Me.lblAttributePool.TabIndex = 15
        Me.lblAttributePool.Text = "Pool of Attributes"
        '
        'lbxAttributePool
        '
        Me.lbxAttributePool.AllowDrop = True
        Me.lbxAttributePool.Location = New System.Drawing.Point(8, 32)
        Me.lbxAttributePool.Name = "lbxAttributePool"
        Me.lbxAttributePool.Size = New System.Drawing.Size(190, 147)
        Me.lbxAttributePool.TabIndex = 14
        '
        'btnMoveUpTotal
        '
        Me.btnMoveUpTotal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveUpTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveUpTotal.Image = CType(resources.GetObject("btnMoveUpTotal.Image"), System.Drawing.Image)
        Me.btnMoveUpTotal.Location = New System.Drawing.Point(256, 184)
        Me.btnMoveUpTotal.Name = "btnMoveUpTotal"
        Me.btnMoveUpTotal.Size = New System.Drawing.Size(15, 15)
        Me.btnMoveUpTotal.TabIndex = 5
        '
        'btnMoveDownTotal
        '
        Me.btnMoveDownTotal.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveDownTotal.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveDownTotal.Image = CType(resources.GetObject("btnMoveDownTotal.Image"), System.Drawing.Image)
        Me.btnMoveDownTotal.Location = New System.Drawing.Point(431, 184)
        Me.btnMoveDownTotal.Name = "btnMoveDownTotal"
        Me.btnMoveDownTotal.Size = New System.Drawing.Size(15, 15)
        Me.btnMoveDownTotal.TabIndex = 4
        Me.btnMoveDownTotal.TextAlign = System.Drawing.ContentAlignment.TopLeft
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveLeft.Image = CType(resources.GetObject("btnMoveLeft.Image"), System.Drawing.Image)
        Me.btnMoveLeft.Location = New System.Drawing.Point(216, 112)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveLeft.TabIndex = 3
        Me.btnMoveLeft.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnMoveRight
        '
        Me.btnMoveRight.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnMoveRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMoveRight.Image = CType(resources.GetObject("btnMoveRight.Image"), System.Drawing.Image)
        Me.btnMoveRight.Location = New System.Drawing.Point(216, 72)
        Me.btnMoveRight.Name = "btnMoveRight"
        Me.btnMoveRight.Size = New System.Drawing.Size(22, 22)
        Me.btnMoveRight.TabIndex = 2
        '
        'tbpHierarchy
        '
        Me.tbpHierarchy.Controls.Add(Me.lbxNodeTypes)
        Me.tbpHierarchy.Controls.Add(Me.comboHierarchies)
        Me.tbpHierarchy.Controls.Add(Me.lblHierarchyName)
        Me.tbpHierarchy.Controls.Add(Me.chkHierarchyActive)
        Me.tbpHierarchy.Location = New System.Drawing.Point(4, 22)
        Me.tbpHierarchy.Name = "tbpHierarchy"
        Me.tbpHierarchy.Size = New System.Drawing.Size(456, 214)
        Me.tbpHierarchy.TabIndex = 2
        Me.tbpHierarchy.Text = "Hierarchy"
        '
        'lbxNodeTypes
        '
        Me.lbxNodeTypes.Location = New System.Drawing.Point(8, 72)
        Me.lbxNodeTypes.Name = "lbxNodeTypes"
        Me.lbxNodeTypes.Size = New System.Drawing.Size(432, 134)
        Me.lbxNodeTypes.TabIndex = 4
        '
        'comboHierarchies
        '
        Me.comboHierarchies.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboHierarchies.Location = New System.Drawing.Point(8, 24)
        Me.comboHierarchies.Name = "comboHierarchies"
        Me.comboHierarchies.Size = New System.Drawing.Size(432, 21)
        Me.comboHierarchies.TabIndex = 2
        '
        'lblHierarchyName
        '
        Me.lblHierarchyName.Location = New System.Drawing.Point(8, 8)
        Me.lblHierarchyName.Name = "lblHierarchyName"
        Me.lblHierarchyName.Size = New System.Drawing.Size(100, 18)
        Me.lblHierarchyName.TabIndex = 1
        Me.lblHierarchyName.Text = "Hierarchy Name"
        '
        'chkHierarchyActive
        '
        Me.chkHierarchyActive.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkHierarchyActive.Location = New System.Drawing.Point(8, 48)
        Me.chkHierarchyActive.Name = "chkHierarchyActive"
        Me.chkHierarchyActive.Size = New System.Drawing.Size(136, 16)
        Me.chkHierarchyActive.TabIndex = 3
        Me.chkHierarchyActive.Text = "active"
        '
        'btnTechnicalNames
        '
        Me.btnTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
        Me.btnTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTechnicalNames.Image = CType(resources.GetObject("btnTechnicalNames.Image"), System.Drawing.Image)
        Me.btnTechnicalNames.Location = New System.Drawing.Point(16, 256)
        Me.btnTechnicalNames.Name = "btnTechnicalNames"
        Me.btnTechnicalNames.Size = New System.Drawing.Size(22, 22)
        Me.btnTechnicalNames.TabIndex = 14
        '
        'BExHWindCharacteristicProperties
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(482, 287)
        Me.Controls.Add(Me.btnTechnicalNames)
        Me.Controls.Add(Me.tctrlProperties)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExHWindCharacteristicProperties"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Properties of characteristic"
        Me.tctrlProperties.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.tbpAttributes.ResumeLayout(False)
        Me.tbpHierarchy.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
