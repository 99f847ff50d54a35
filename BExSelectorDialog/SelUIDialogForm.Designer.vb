Partial Class SelUIDialogForm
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents mAreaMiddle As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaTop As System.Windows.Forms.Panel
    Friend WithEvents grpSeparatorTop As System.Windows.Forms.GroupBox
    Friend WithEvents pnlAreaTopRight As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaTopLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaBottom As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents pnlAreaMiddle As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaMiddleLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaMiddleRight As System.Windows.Forms.Panel
    Friend WithEvents pnlAreaVBar As System.Windows.Forms.Panel
    Friend WithEvents btnAddToSel As System.Windows.Forms.Button
    Friend WithEvents btnDelFromSel As System.Windows.Forms.Button
    Friend WithEvents splSplitter As System.Windows.Forms.Splitter
    Friend WithEvents pnlAreaSelHeader As System.Windows.Forms.Panel
    Friend WithEvents lblSelection As System.Windows.Forms.Label
    Friend WithEvents pnlAreaSelFooter As System.Windows.Forms.Panel
    Friend WithEvents tbDisplay As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiDisplayDefault As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiDisplayText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiDisplayKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiDisplayTextKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiDisplayKeyText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnToggleMoreLess As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlAreaToolSelector As System.Windows.Forms.Panel
    Friend WithEvents cmbTools As System.Windows.Forms.ComboBox
    Friend WithEvents lblSelectTool As System.Windows.Forms.Label
    Friend WithEvents mSelectionView As dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlSelectionView
    Friend WithEvents tbSelection As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiDisplay As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Friend WithEvents tbiSettings As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbMoveUp As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiSelSave As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelInclude As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelExclude As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveTop As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveUp As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbMoveDown As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiSelMoveDown As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveBottom As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents lblChangeOrder As System.Windows.Forms.Label
    Friend WithEvents ttDialog As System.Windows.Forms.ToolTip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents tbiSelOffset As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents picAddToSel As System.Windows.Forms.PictureBox
    Friend WithEvents picDelFromSel As System.Windows.Forms.PictureBox
    Friend WithEvents hlpSelDialogForm As System.Windows.Forms.HelpProvider

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelUIDialogForm))
        Me.pnlAreaTop = New System.Windows.Forms.Panel
        Me.grpSeparatorTop = New System.Windows.Forms.GroupBox
        Me.pnlAreaTopRight = New System.Windows.Forms.Panel
        Me.tbDisplay = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiDisplay = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.tbiDisplayDefault = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiDisplayText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiDisplayKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiDisplayTextKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiDisplayKeyText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSettings = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.pnlAreaTopLeft = New System.Windows.Forms.Panel
        Me.pnlAreaToolSelector = New System.Windows.Forms.Panel
        Me.cmbTools = New System.Windows.Forms.ComboBox
        Me.lblSelectTool = New System.Windows.Forms.Label
        Me.pnlAreaBottom = New System.Windows.Forms.Panel
        Me.btnToggleMoreLess = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnHelp = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.pnlAreaMiddle = New System.Windows.Forms.Panel
        Me.pnlAreaMiddleRight = New System.Windows.Forms.Panel
        Me.mSelectionView = New dramevel.bi.et.selector.BExSelectorDialog.SelUICtrlSelectionView
        Me.pnlAreaSelFooter = New System.Windows.Forms.Panel
        Me.tbMoveDown = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiSelMoveDown = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelMoveBottom = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.lblChangeOrder = New System.Windows.Forms.Label
        Me.tbMoveUp = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiSelMoveTop = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelMoveUp = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.pnlAreaSelHeader = New System.Windows.Forms.Panel
        Me.tbSelection = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiSelSave = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelInclude = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelExclude = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelOffset = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.lblSelection = New System.Windows.Forms.Label
        Me.pnlAreaVBar = New System.Windows.Forms.Panel
        Me.picDelFromSel = New System.Windows.Forms.PictureBox
        Me.picAddToSel = New System.Windows.Forms.PictureBox
        Me.splSplitter = New System.Windows.Forms.Splitter
        Me.btnDelFromSel = New System.Windows.Forms.Button
        Me.btnAddToSel = New System.Windows.Forms.Button
        Me.pnlAreaMiddleLeft = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.ttDialog = New System.Windows.Forms.ToolTip(Me.components)
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.hlpSelDialogForm = New System.Windows.Forms.HelpProvider
        Me.pnlAreaTop.SuspendLayout()
        Me.pnlAreaTopRight.SuspendLayout()
        Me.pnlAreaTopLeft.SuspendLayout()
        Me.pnlAreaToolSelector.SuspendLayout()
        Me.pnlAreaBottom.SuspendLayout()
        Me.pnlAreaMiddle.SuspendLayout()
        Me.pnlAreaMiddleRight.SuspendLayout()
        Me.pnlAreaSelFooter.SuspendLayout()
        Me.pnlAreaSelHeader.SuspendLayout()
        Me.pnlAreaVBar.SuspendLayout()
        Me.pnlAreaMiddleLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlAreaTop
        '
        Me.pnlAreaTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaTop.Controls.Add(Me.grpSeparatorTop)
        Me.pnlAreaTop.Controls.Add(Me.pnlAreaTopRight)
        Me.pnlAreaTop.Controls.Add(Me.pnlAreaTopLeft)
        Me.pnlAreaTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlAreaTop.Name = "pnlAreaTop"
        Me.pnlAreaTop.Size = New System.Drawing.Size(592, 34)
        Me.pnlAreaTop.TabIndex = 7
        '
        'grpSeparatorTop
        '
        Me.grpSeparatorTop.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpSeparatorTop.Location = New System.Drawing.Point(0, 29)
        Me.grpSeparatorTop.Name = "grpSeparatorTop"
        Me.grpSeparatorTop.Size = New System.Drawing.Size(590, 3)
        Me.grpSeparatorTop.TabIndex = 0
        Me.grpSeparatorTop.TabStop = False
        '
        'pnlAreaTopRight
        '
        Me.pnlAreaTopRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaTopRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaTopRight.Controls.Add(Me.tbDisplay)
        Me.pnlAreaTopRight.Location = New System.Drawing.Point(301, 0)
        Me.pnlAreaTopRight.Name = "pnlAreaTopRight"
        Me.pnlAreaTopRight.Size = New System.Drawing.Size(289, 28)
        Me.pnlAreaTopRight.TabIndex = 2
        '
        'tbDisplay
        '
        Me.tbDisplay.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbDisplay.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiDisplay, Me.tbiSettings})
        Me.tbDisplay.Location = New System.Drawing.Point(42, 3)
        Me.tbDisplay.Name = "tbDisplay"
        Me.tbDisplay.Size = New System.Drawing.Size(64, 28)
        Me.tbDisplay.TabIndex = 4
        '
        'tbiDisplay
        '
        Me.tbiDisplay.CategoryIndex = -1
        Me.tbiDisplay.ID = ""
        Me.tbiDisplay.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiDisplayDefault, Me.tbiDisplayText, Me.tbiDisplayKey, Me.tbiDisplayTextKey, Me.tbiDisplayKeyText})
        Me.tbiDisplay.ParentStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItemStyle)
        Me.tbiDisplay.Tooltip = "Display"
        '
        'tbiDisplayDefault
        '
        Me.tbiDisplayDefault.CategoryIndex = -1
        Me.tbiDisplayDefault.Checked = True
        Me.tbiDisplayDefault.ID = "(default)"
        Me.tbiDisplayDefault.Text = "(default)"
        '
        'tbiDisplayText
        '
        Me.tbiDisplayText.CategoryIndex = -1
        Me.tbiDisplayText.ID = "Text"
        Me.tbiDisplayText.Text = "Text"
        '
        'tbiDisplayKey
        '
        Me.tbiDisplayKey.CategoryIndex = -1
        Me.tbiDisplayKey.ID = "[Key]"
        Me.tbiDisplayKey.Text = "[Key]"
        '
        'tbiDisplayTextKey
        '
        Me.tbiDisplayTextKey.CategoryIndex = -1
        Me.tbiDisplayTextKey.ID = "Text [Key]"
        Me.tbiDisplayTextKey.Text = "Text [Key]"
        '
        'tbiDisplayKeyText
        '
        Me.tbiDisplayKeyText.CategoryIndex = -1
        Me.tbiDisplayKeyText.ID = "[Key] Text"
        Me.tbiDisplayKeyText.Text = "[Key] Text"
        '
        'tbiSettings
        '
        Me.tbiSettings.CategoryIndex = -1
        Me.tbiSettings.ID = ""
        Me.tbiSettings.Tooltip = "Personal Settings"
        '
        'pnlAreaTopLeft
        '
        Me.pnlAreaTopLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaTopLeft.Controls.Add(Me.pnlAreaToolSelector)
        Me.pnlAreaTopLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlAreaTopLeft.Name = "pnlAreaTopLeft"
        Me.pnlAreaTopLeft.Size = New System.Drawing.Size(300, 28)
        Me.pnlAreaTopLeft.TabIndex = 1
        '
        'pnlAreaToolSelector
        '
        Me.pnlAreaToolSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaToolSelector.Controls.Add(Me.cmbTools)
        Me.pnlAreaToolSelector.Controls.Add(Me.lblSelectTool)
        Me.pnlAreaToolSelector.Location = New System.Drawing.Point(0, 4)
        Me.pnlAreaToolSelector.Name = "pnlAreaToolSelector"
        Me.pnlAreaToolSelector.Size = New System.Drawing.Size(300, 21)
        Me.pnlAreaToolSelector.TabIndex = 2
        '
        'cmbTools
        '
        Me.cmbTools.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbTools.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTools.Items.AddRange(New Object() {"Single Values", "Value Ranges", "Favorites"})
        Me.cmbTools.Location = New System.Drawing.Point(80, 0)
        Me.cmbTools.Name = "cmbTools"
        Me.cmbTools.Size = New System.Drawing.Size(216, 21)
        Me.cmbTools.TabIndex = 3
        '
        'lblSelectTool
        '
        Me.lblSelectTool.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSelectTool.Location = New System.Drawing.Point(0, 4)
        Me.lblSelectTool.Name = "lblSelectTool"
        Me.lblSelectTool.Size = New System.Drawing.Size(80, 21)
        Me.lblSelectTool.TabIndex = 2
        Me.lblSelectTool.Text = "Show"
        '
        'pnlAreaBottom
        '
        Me.pnlAreaBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaBottom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaBottom.Controls.Add(Me.btnToggleMoreLess)
        Me.pnlAreaBottom.Controls.Add(Me.btnOK)
        Me.pnlAreaBottom.Controls.Add(Me.btnCancel)
        Me.pnlAreaBottom.Controls.Add(Me.btnHelp)
        Me.pnlAreaBottom.Controls.Add(Me.GroupBox1)
        Me.pnlAreaBottom.Location = New System.Drawing.Point(0, 310)
        Me.pnlAreaBottom.Name = "pnlAreaBottom"
        Me.pnlAreaBottom.Size = New System.Drawing.Size(578, 36)
        Me.pnlAreaBottom.TabIndex = 10
        '
        'btnToggleMoreLess
        '
        Me.btnToggleMoreLess.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnToggleMoreLess.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnToggleMoreLess.Location = New System.Drawing.Point(504, 8)
        Me.btnToggleMoreLess.Name = "btnToggleMoreLess"
        Me.btnToggleMoreLess.Size = New System.Drawing.Size(72, 24)
        Me.btnToggleMoreLess.TabIndex = 13
        Me.btnToggleMoreLess.Text = "<< Less"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(248, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 24)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(328, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 11
        Me.btnCancel.Text = "Cancel"
        '
        'btnHelp
        '
        Me.btnHelp.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHelp.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHelp.Location = New System.Drawing.Point(424, 8)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(72, 24)
        Me.btnHelp.TabIndex = 12
        Me.btnHelp.Text = "Help"
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(576, 3)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'pnlAreaMiddle
        '
        Me.pnlAreaMiddle.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaMiddle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaMiddle.Controls.Add(Me.pnlAreaMiddleRight)
        Me.pnlAreaMiddle.Controls.Add(Me.pnlAreaMiddleLeft)
        Me.pnlAreaMiddle.Location = New System.Drawing.Point(0, 38)
        Me.pnlAreaMiddle.Name = "pnlAreaMiddle"
        Me.pnlAreaMiddle.Size = New System.Drawing.Size(592, 272)
        Me.pnlAreaMiddle.TabIndex = 11
        '
        'pnlAreaMiddleRight
        '
        Me.pnlAreaMiddleRight.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaMiddleRight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaMiddleRight.Controls.Add(Me.mSelectionView)
        Me.pnlAreaMiddleRight.Controls.Add(Me.pnlAreaSelFooter)
        Me.pnlAreaMiddleRight.Controls.Add(Me.pnlAreaSelHeader)
        Me.pnlAreaMiddleRight.Controls.Add(Me.pnlAreaVBar)
        Me.pnlAreaMiddleRight.Location = New System.Drawing.Point(301, 0)
        Me.pnlAreaMiddleRight.Name = "pnlAreaMiddleRight"
        Me.pnlAreaMiddleRight.Size = New System.Drawing.Size(289, 272)
        Me.pnlAreaMiddleRight.TabIndex = 10
        '
        'mSelectionView
        '
        Me.mSelectionView.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.mSelectionView.DisplayMode = dramevel.bi.et.selector.BExSelectorDialog.SelUIDisplayMode.Default
        Me.mSelectionView.Location = New System.Drawing.Point(48, 26)
        Me.mSelectionView.Name = "mSelectionView"
        Me.mSelectionView.Size = New System.Drawing.Size(237, 216)
        Me.mSelectionView.TabIndex = 7
        '
        'pnlAreaSelFooter
        '
        Me.pnlAreaSelFooter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaSelFooter.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaSelFooter.Controls.Add(Me.tbMoveDown)
        Me.pnlAreaSelFooter.Controls.Add(Me.lblChangeOrder)
        Me.pnlAreaSelFooter.Controls.Add(Me.tbMoveUp)
        Me.pnlAreaSelFooter.Location = New System.Drawing.Point(48, 244)
        Me.pnlAreaSelFooter.Name = "pnlAreaSelFooter"
        Me.pnlAreaSelFooter.Size = New System.Drawing.Size(237, 26)
        Me.pnlAreaSelFooter.TabIndex = 4
        '
        'tbMoveDown
        '
        Me.tbMoveDown.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbMoveDown.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbMoveDown.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiSelMoveDown, Me.tbiSelMoveBottom})
        Me.tbMoveDown.Location = New System.Drawing.Point(185, 0)
        Me.tbMoveDown.Name = "tbMoveDown"
        Me.tbMoveDown.Size = New System.Drawing.Size(48, 28)
        Me.tbMoveDown.TabIndex = 9
        '
        'tbiSelMoveDown
        '
        Me.tbiSelMoveDown.CategoryIndex = -1
        Me.tbiSelMoveDown.ID = ""
        '
        'tbiSelMoveBottom
        '
        Me.tbiSelMoveBottom.CategoryIndex = -1
        Me.tbiSelMoveBottom.ID = ""
        '
        'lblChangeOrder
        '
        Me.lblChangeOrder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblChangeOrder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblChangeOrder.Location = New System.Drawing.Point(53, 3)
        Me.lblChangeOrder.Name = "lblChangeOrder"
        Me.lblChangeOrder.Size = New System.Drawing.Size(136, 21)
        Me.lblChangeOrder.TabIndex = 3
        Me.lblChangeOrder.Text = "Change order"
        Me.lblChangeOrder.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbMoveUp
        '
        Me.tbMoveUp.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbMoveUp.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiSelMoveTop, Me.tbiSelMoveUp})
        Me.tbMoveUp.Location = New System.Drawing.Point(0, 0)
        Me.tbMoveUp.Name = "tbMoveUp"
        Me.tbMoveUp.SeparatorIndices.AddRange(New Integer() {2, 4})
        Me.tbMoveUp.Size = New System.Drawing.Size(48, 28)
        Me.tbMoveUp.TabIndex = 8
        '
        'tbiSelMoveTop
        '
        Me.tbiSelMoveTop.CategoryIndex = -1
        Me.tbiSelMoveTop.ID = ""
        '
        'tbiSelMoveUp
        '
        Me.tbiSelMoveUp.CategoryIndex = -1
        Me.tbiSelMoveUp.ID = ""
        '
        'pnlAreaSelHeader
        '
        Me.pnlAreaSelHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaSelHeader.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaSelHeader.Controls.Add(Me.tbSelection)
        Me.pnlAreaSelHeader.Controls.Add(Me.lblSelection)
        Me.pnlAreaSelHeader.Location = New System.Drawing.Point(48, 0)
        Me.pnlAreaSelHeader.Name = "pnlAreaSelHeader"
        Me.pnlAreaSelHeader.Size = New System.Drawing.Size(237, 26)
        Me.pnlAreaSelHeader.TabIndex = 3
        '
        'tbSelection
        '
        Me.tbSelection.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbSelection.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbSelection.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiSelSave, Me.tbiSelInclude, Me.tbiSelExclude, Me.tbiSelOffset})
        Me.tbSelection.Location = New System.Drawing.Point(136, 0)
        Me.tbSelection.Name = "tbSelection"
        Me.tbSelection.SeparatorIndices.AddRange(New Integer() {1})
        Me.tbSelection.Size = New System.Drawing.Size(104, 28)
        Me.tbSelection.TabIndex = 1
        '
        'tbiSelSave
        '
        Me.tbiSelSave.CategoryIndex = -1
        Me.tbiSelSave.ID = ""
        '
        'tbiSelInclude
        '
        Me.tbiSelInclude.CategoryIndex = -1
        Me.tbiSelInclude.ID = ""
        '
        'tbiSelExclude
        '
        Me.tbiSelExclude.CategoryIndex = -1
        Me.tbiSelExclude.ID = ""
        '
        'tbiSelOffset
        '
        Me.tbiSelOffset.CategoryIndex = -1
        Me.tbiSelOffset.ID = ""
        '
        'lblSelection
        '
        Me.lblSelection.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblSelection.Location = New System.Drawing.Point(0, 5)
        Me.lblSelection.Name = "lblSelection"
        Me.lblSelection.Size = New System.Drawing.Size(104, 21)
        Me.lblSelection.TabIndex = 0
        Me.lblSelection.Text = "Selection"
        '
        'pnlAreaVBar
        '
        Me.pnlAreaVBar.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaVBar.Controls.Add(Me.picDelFromSel)
        Me.pnlAreaVBar.Controls.Add(Me.picAddToSel)
        Me.pnlAreaVBar.Controls.Add(Me.splSplitter)
        Me.pnlAreaVBar.Controls.Add(Me.btnDelFromSel)
        Me.pnlAreaVBar.Controls.Add(Me.btnAddToSel)
        Me.pnlAreaVBar.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlAreaVBar.Location = New System.Drawing.Point(0, 0)
        Me.pnlAreaVBar.Name = "pnlAreaVBar"
        Me.pnlAreaVBar.Size = New System.Drawing.Size(48, 270)
        Me.pnlAreaVBar.TabIndex = 2
        '
        'picDelFromSel
        '
        Me.picDelFromSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picDelFromSel.Location = New System.Drawing.Point(15, 138)
        Me.picDelFromSel.Name = "picDelFromSel"
        Me.picDelFromSel.Size = New System.Drawing.Size(18, 17)
        Me.picDelFromSel.TabIndex = 4
        Me.picDelFromSel.TabStop = False
        '
        'picAddToSel
        '
        Me.picAddToSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.picAddToSel.Location = New System.Drawing.Point(15, 106)
        Me.picAddToSel.Name = "picAddToSel"
        Me.picAddToSel.Size = New System.Drawing.Size(18, 17)
        Me.picAddToSel.TabIndex = 3
        Me.picAddToSel.TabStop = False
        '
        'splSplitter
        '
        Me.splSplitter.Location = New System.Drawing.Point(0, 0)
        Me.splSplitter.Name = "splSplitter"
        Me.splSplitter.Size = New System.Drawing.Size(3, 268)
        Me.splSplitter.TabIndex = 2
        Me.splSplitter.TabStop = False
        '
        'btnDelFromSel
        '
        Me.btnDelFromSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnDelFromSel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnDelFromSel.Location = New System.Drawing.Point(8, 136)
        Me.btnDelFromSel.Name = "btnDelFromSel"
        Me.btnDelFromSel.Size = New System.Drawing.Size(32, 21)
        Me.btnDelFromSel.TabIndex = 6
        Me.btnDelFromSel.Text = "<"
        '
        'btnAddToSel
        '
        Me.btnAddToSel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnAddToSel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnAddToSel.Location = New System.Drawing.Point(8, 104)
        Me.btnAddToSel.Name = "btnAddToSel"
        Me.btnAddToSel.Size = New System.Drawing.Size(32, 21)
        Me.btnAddToSel.TabIndex = 5
        Me.btnAddToSel.Text = ">"
        '
        'pnlAreaMiddleLeft
        '
        Me.pnlAreaMiddleLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom), System.Windows.Forms.AnchorStyles)
        Me.pnlAreaMiddleLeft.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlAreaMiddleLeft.Controls.Add(Me.Label1)
        Me.pnlAreaMiddleLeft.Location = New System.Drawing.Point(0, 0)
        Me.pnlAreaMiddleLeft.Name = "pnlAreaMiddleLeft"
        Me.pnlAreaMiddleLeft.Size = New System.Drawing.Size(300, 272)
        Me.pnlAreaMiddleLeft.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(72, 88)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(184, 72)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Tools are dynamically inserted here"
        '
        'ImageList1
        '
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'SelUIDialogForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 349)
        Me.Controls.Add(Me.pnlAreaMiddle)
        Me.Controls.Add(Me.pnlAreaBottom)
        Me.Controls.Add(Me.pnlAreaTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 350)
        Me.Name = "SelUIDialogForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Selector UI Prototype"
        Me.pnlAreaTop.ResumeLayout(False)
        Me.pnlAreaTopRight.ResumeLayout(False)
        Me.pnlAreaTopLeft.ResumeLayout(False)
        Me.pnlAreaToolSelector.ResumeLayout(False)
        Me.pnlAreaBottom.ResumeLayout(False)
        Me.pnlAreaMiddle.ResumeLayout(False)
        Me.pnlAreaMiddleRight.ResumeLayout(False)
        Me.pnlAreaSelFooter.ResumeLayout(False)
        Me.pnlAreaSelHeader.ResumeLayout(False)
        Me.pnlAreaVBar.ResumeLayout(False)
        Me.pnlAreaMiddleLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
