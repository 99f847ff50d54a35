Partial Class OSDialogForm
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form Designer ben身igt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnUp As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnDelete As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnNewFolder As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents tlbCommands As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents lblLookIn As System.Windows.Forms.Label
    Friend WithEvents mViewSelector As Syncfusion.Windows.Forms.Tools.GroupView
    Friend WithEvents mDialogCtrl As dramevel.bi.et.BExOpenSaveServices.OSDialogCtrl
    Friend WithEvents mPathDropDown As Syncfusion.Windows.Forms.Tools.ComboDropDown
    Friend WithEvents mPathTreeView As System.Windows.Forms.TreeView

    Friend WithEvents btnViews As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Friend WithEvents btnViewList As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnViewDetails As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnViewProperties As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnDisplay As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Friend WithEvents btnDisplayText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnDisplayKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnDisplayTextKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents btnDisplayKeyText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents mContextMenu As System.Windows.Forms.ContextMenu
    Friend WithEvents mErrorProvider As System.Windows.Forms.ErrorProvider
    Friend WithEvents cmNewFolder As System.Windows.Forms.MenuItem
    Friend WithEvents cmDisplay As System.Windows.Forms.MenuItem
    Friend WithEvents cmAddToFavos As System.Windows.Forms.MenuItem
    Friend WithEvents cmSep1 As System.Windows.Forms.MenuItem
    Friend WithEvents cmRenameFolder As System.Windows.Forms.MenuItem
    Friend WithEvents cmSep2 As System.Windows.Forms.MenuItem
    Friend WithEvents cmFolderUp As System.Windows.Forms.MenuItem
    Friend WithEvents cmGoto As System.Windows.Forms.MenuItem
    Friend WithEvents cmDisplayTextOnly As System.Windows.Forms.MenuItem
    Friend WithEvents cmDisplayKeyOnly As System.Windows.Forms.MenuItem
    Friend WithEvents cmDisplayTextKey As System.Windows.Forms.MenuItem
    Friend WithEvents cmDisplayKeyText As System.Windows.Forms.MenuItem
    Friend WithEvents pnlFieldsSave As System.Windows.Forms.Panel
    Friend WithEvents edtTechName As dramevel.bi.et.common.BExControls.BExBCTextBox
    Friend WithEvents lblTechName As System.Windows.Forms.Label
    Friend WithEvents edtDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlFieldsOpen As System.Windows.Forms.Panel
    Friend WithEvents lblType As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cbxType As System.Windows.Forms.ComboBox
    Friend WithEvents edtName As System.Windows.Forms.TextBox
    Friend WithEvents btnAddToFavos As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents edtType As System.Windows.Forms.TextBox
    Friend WithEvents cmSortBy As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByName As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByAttrib As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByLastChg As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByNameAsc As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByNameDesc As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByAttribAsc As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByAttribDesc As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByLastChgAsc As System.Windows.Forms.MenuItem
    Friend WithEvents cmSortByLastChgDesc As System.Windows.Forms.MenuItem
    Friend WithEvents mInitTimer As System.Windows.Forms.Timer
    Friend WithEvents mPropGetTimer As System.Windows.Forms.Timer
    Friend WithEvents btnToggleShowProps As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents cmShowProps As System.Windows.Forms.MenuItem
    Friend WithEvents btnRefresh As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents cmRefresh As System.Windows.Forms.MenuItem
    Friend WithEvents cmDelete As System.Windows.Forms.MenuItem

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(OSDialogForm))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.mPathTreeView = New System.Windows.Forms.TreeView
        Me.mPathDropDown = New Syncfusion.Windows.Forms.Tools.ComboDropDown
        Me.tlbCommands = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.btnUp = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnDelete = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnNewFolder = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnAddToFavos = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnRefresh = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnViews = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.btnViewList = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnViewDetails = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnViewProperties = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnToggleShowProps = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnDisplay = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.btnDisplayText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnDisplayKeyText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnDisplayTextKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnDisplayKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.lblLookIn = New System.Windows.Forms.Label
        Me.mViewSelector = New Syncfusion.Windows.Forms.Tools.GroupView
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.pnlFieldsOpen = New System.Windows.Forms.Panel
        Me.lblType = New System.Windows.Forms.Label
        Me.edtType = New System.Windows.Forms.TextBox
        Me.cbxType = New System.Windows.Forms.ComboBox
        Me.lblName = New System.Windows.Forms.Label
        Me.edtName = New System.Windows.Forms.TextBox
        Me.pnlFieldsSave = New System.Windows.Forms.Panel
        Me.lblDescription = New System.Windows.Forms.Label
        Me.edtDescription = New System.Windows.Forms.TextBox
        Me.lblTechName = New System.Windows.Forms.Label
        Me.edtTechName = New dramevel.bi.et.common.BExControls.BExBCTextBox
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.mDialogCtrl = New dramevel.bi.et.BExOpenSaveServices.OSDialogCtrl
        Me.mContextMenu = New System.Windows.Forms.ContextMenu
        Me.cmGoto = New System.Windows.Forms.MenuItem
        Me.cmFolderUp = New System.Windows.Forms.MenuItem
        Me.cmSep1 = New System.Windows.Forms.MenuItem
        Me.cmDelete = New System.Windows.Forms.MenuItem
        Me.cmNewFolder = New System.Windows.Forms.MenuItem
        Me.cmAddToFavos = New System.Windows.Forms.MenuItem
        Me.cmRenameFolder = New System.Windows.Forms.MenuItem
        Me.cmSep2 = New System.Windows.Forms.MenuItem
        Me.cmRefresh = New System.Windows.Forms.MenuItem
        Me.cmShowProps = New System.Windows.Forms.MenuItem
        Me.cmDisplay = New System.Windows.Forms.MenuItem
        Me.cmDisplayTextOnly = New System.Windows.Forms.MenuItem
        Me.cmDisplayKeyOnly = New System.Windows.Forms.MenuItem
        Me.cmDisplayTextKey = New System.Windows.Forms.MenuItem
        Me.cmDisplayKeyText = New System.Windows.Forms.MenuItem
        Me.cmSortBy = New System.Windows.Forms.MenuItem
        Me.cmSortByName = New System.Windows.Forms.MenuItem
        Me.cmSortByNameAsc = New System.Windows.Forms.MenuItem
        Me.cmSortByNameDesc = New System.Windows.Forms.MenuItem
        Me.cmSortByAttrib = New System.Windows.Forms.MenuItem
        Me.cmSortByAttribAsc = New System.Windows.Forms.MenuItem
        Me.cmSortByAttribDesc = New System.Windows.Forms.MenuItem
        Me.cmSortByLastChg = New System.Windows.Forms.MenuItem
        Me.cmSortByLastChgAsc = New System.Windows.Forms.MenuItem
        Me.cmSortByLastChgDesc = New System.Windows.Forms.MenuItem
        Me.mErrorProvider = New System.Windows.Forms.ErrorProvider
        Me.mInitTimer = New System.Windows.Forms.Timer(Me.components)
        Me.mPropGetTimer = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1.SuspendLayout()
        CType(Me.mPathDropDown, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.pnlFieldsOpen.SuspendLayout()
        Me.pnlFieldsSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.mPathTreeView)
        Me.Panel1.Controls.Add(Me.mPathDropDown)
        Me.Panel1.Controls.Add(Me.tlbCommands)
        Me.Panel1.Controls.Add(Me.lblLookIn)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(592, 32)
        Me.Panel1.TabIndex = 0
        '
        'mPathTreeView
        '
        Me.mPathTreeView.FullRowSelect = True
        Me.mPathTreeView.HideSelection = False
        Me.mPathTreeView.ImageIndex = -1
        Me.mPathTreeView.Indent = 19
        Me.mPathTreeView.Location = New System.Drawing.Point(128, 24)
        Me.mPathTreeView.Name = "mPathTreeView"
        Me.mPathTreeView.SelectedImageIndex = -1
        Me.mPathTreeView.ShowLines = False
        Me.mPathTreeView.ShowPlusMinus = False
        Me.mPathTreeView.ShowRootLines = False
        Me.mPathTreeView.Size = New System.Drawing.Size(200, 150)
        Me.mPathTreeView.TabIndex = 4
        '
        'mPathDropDown
        '
        Me.mPathDropDown.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.mPathDropDown.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.mPathDropDown.IgnoreThemeBackground = True
        Me.mPathDropDown.Location = New System.Drawing.Point(121, 6)
        Me.mPathDropDown.Name = "mPathDropDown"
        Me.mPathDropDown.PopupControl = Me.mPathTreeView
        Me.mPathDropDown.Size = New System.Drawing.Size(263, 21)
        Me.mPathDropDown.TabIndex = 1
        '
        'tlbCommands
        '
        Me.tlbCommands.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.tlbCommands.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tlbCommands.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.btnUp, Me.btnDelete, Me.btnNewFolder, Me.btnAddToFavos, Me.btnRefresh, Me.btnViews, Me.btnToggleShowProps, Me.btnDisplay})
        Me.tlbCommands.Location = New System.Drawing.Point(392, 4)
        Me.tlbCommands.Name = "tlbCommands"
        Me.tlbCommands.SeparatorIndices.AddRange(New Integer() {1, 4})
        Me.tlbCommands.Size = New System.Drawing.Size(192, 41)
        Me.tlbCommands.Style = Syncfusion.Windows.Forms.VisualStyle.Default
        Me.tlbCommands.TabIndex = 2
        Me.tlbCommands.Text = "XpToolBar1"
        '
        'btnUp
        '
        Me.btnUp.CategoryIndex = -1
        Me.btnUp.ID = "Up"
        Me.btnUp.ImageIndex = 0
        Me.btnUp.Text = "Up"
        Me.btnUp.Tooltip = "Display parent level"
        '
        'btnDelete
        '
        Me.btnDelete.CategoryIndex = -1
        Me.btnDelete.ID = "Delete"
        Me.btnDelete.ImageIndex = 2
        Me.btnDelete.Text = "Delete"
        Me.btnDelete.Tooltip = "Delete Item"
        '
        'btnNewFolder
        '
        Me.btnNewFolder.CategoryIndex = -1
        Me.btnNewFolder.ID = "New folder"
        Me.btnNewFolder.ImageIndex = 3
        Me.btnNewFolder.Text = "New folder"
        Me.btnNewFolder.Tooltip = "Create new folder"
        '
        'btnAddToFavos
        '
        Me.btnAddToFavos.CategoryIndex = -1
        Me.btnAddToFavos.ID = ""
        Me.btnAddToFavos.ImageIndex = 9
        '
        'btnRefresh
        '
        Me.btnRefresh.CategoryIndex = -1
        Me.btnRefresh.ID = ""
        '
        'btnViews
        '
        Me.btnViews.CategoryIndex = -1
        Me.btnViews.ID = "View"
        Me.btnViews.ImageIndex = 4
        Me.btnViews.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.btnViewList, Me.btnViewDetails, Me.btnViewProperties})
        Me.btnViews.Style = Syncfusion.Windows.Forms.VisualStyle.Default
        Me.btnViews.Text = "View"
        '
        'btnViewList
        '
        Me.btnViewList.CategoryIndex = -1
        Me.btnViewList.ID = "Large Icons"
        Me.btnViewList.ImageIndex = 5
        Me.btnViewList.Text = "List"
        '
        'btnViewDetails
        '
        Me.btnViewDetails.CategoryIndex = -1
        Me.btnViewDetails.ID = "Small Icons"
        Me.btnViewDetails.ImageIndex = 6
        Me.btnViewDetails.Text = "Details"
        '
        'btnViewProperties
        '
        Me.btnViewProperties.CategoryIndex = -1
        Me.btnViewProperties.ID = "Details"
        Me.btnViewProperties.ImageIndex = 7
        Me.btnViewProperties.Text = "Properties"
        '
        'btnToggleShowProps
        '
        Me.btnToggleShowProps.CategoryIndex = -1
        Me.btnToggleShowProps.ID = ""
        '
        'btnDisplay
        '
        Me.btnDisplay.CategoryIndex = -1
        Me.btnDisplay.ID = "Display"
        Me.btnDisplay.ImageIndex = 8
        Me.btnDisplay.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.btnDisplayText, Me.btnDisplayKeyText, Me.btnDisplayTextKey, Me.btnDisplayKey})
        Me.btnDisplay.ParentStyle = Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItemStyle.DropDown
        Me.btnDisplay.Text = "Display"
        Me.btnDisplay.Tooltip = "Display"
        '
        'btnDisplayText
        '
        Me.btnDisplayText.CategoryIndex = -1
        Me.btnDisplayText.ID = "Text"
        Me.btnDisplayText.Text = "Text"
        '
        'btnDisplayKeyText
        '
        Me.btnDisplayKeyText.CategoryIndex = -1
        Me.btnDisplayKeyText.ID = "Key and Text"
        Me.btnDisplayKeyText.Text = "Key and Text"
        '
        'btnDisplayTextKey
        '
        Me.btnDisplayTextKey.CategoryIndex = -1
        Me.btnDisplayTextKey.ID = "Text and Key"
        Me.btnDisplayTextKey.Text = "Text and Key"
        '
        'btnDisplayKey
        '
        Me.btnDisplayKey.CategoryIndex = -1
        Me.btnDisplayKey.ID = "Key"
        Me.btnDisplayKey.Text = "Key"
        '
        'lblLookIn
        '
        Me.lblLookIn.Location = New System.Drawing.Point(8, 8)
        Me.lblLookIn.Name = "lblLookIn"
        Me.lblLookIn.Size = New System.Drawing.Size(104, 16)
        Me.lblLookIn.TabIndex = 0
        Me.lblLookIn.Text = "Look in:"
        '
        'mViewSelector
        '
        Me.mViewSelector.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.mViewSelector.BackColor = System.Drawing.SystemColors.Control
        Me.mViewSelector.ButtonView = True
        Me.mViewSelector.ClipSelectionBounds = True
        Me.mViewSelector.FlatLook = True
        Me.mViewSelector.GroupViewItems.AddRange(New Syncfusion.Windows.Forms.Tools.GroupViewItem() {New Syncfusion.Windows.Forms.Tools.GroupViewItem("History", 0), New Syncfusion.Windows.Forms.Tools.GroupViewItem("Favorites", 1), New Syncfusion.Windows.Forms.Tools.GroupViewItem("All", 2)})
        Me.mViewSelector.HighlightItemColor = System.Drawing.Color.Lavender
        Me.mViewSelector.LargeImageList = Nothing
        Me.mViewSelector.Location = New System.Drawing.Point(0, 32)
        Me.mViewSelector.Name = "mViewSelector"
        Me.mViewSelector.SelectedHighlightItemColor = System.Drawing.Color.Lavender
        Me.mViewSelector.SelectedItem = 0
        Me.mViewSelector.SelectingItemColor = System.Drawing.Color.Lavender
        Me.mViewSelector.Size = New System.Drawing.Size(112, 328)
        Me.mViewSelector.SmallImageList = Nothing
        Me.mViewSelector.TabIndex = 1
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlBottom.BackColor = System.Drawing.SystemColors.Control
        Me.pnlBottom.Controls.Add(Me.pnlFieldsOpen)
        Me.pnlBottom.Controls.Add(Me.pnlFieldsSave)
        Me.pnlBottom.Controls.Add(Me.btnCancel)
        Me.pnlBottom.Controls.Add(Me.btnOK)
        Me.pnlBottom.Location = New System.Drawing.Point(112, 305)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(470, 64)
        Me.pnlBottom.TabIndex = 3
        '
        'pnlFieldsOpen
        '
        Me.pnlFieldsOpen.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlFieldsOpen.Controls.Add(Me.lblType)
        Me.pnlFieldsOpen.Controls.Add(Me.edtType)
        Me.pnlFieldsOpen.Controls.Add(Me.cbxType)
        Me.pnlFieldsOpen.Controls.Add(Me.lblName)
        Me.pnlFieldsOpen.Controls.Add(Me.edtName)
        Me.pnlFieldsOpen.Location = New System.Drawing.Point(200, 2)
        Me.pnlFieldsOpen.Name = "pnlFieldsOpen"
        Me.pnlFieldsOpen.Size = New System.Drawing.Size(168, 56)
        Me.pnlFieldsOpen.TabIndex = 6
        '
        'lblType
        '
        Me.lblType.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblType.Location = New System.Drawing.Point(12, 34)
        Me.lblType.Name = "lblType"
        Me.lblType.Size = New System.Drawing.Size(116, 16)
        Me.lblType.TabIndex = 8
        Me.lblType.Text = "Type:"
        '
        'edtType
        '
        Me.edtType.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.edtType.Location = New System.Drawing.Point(120, 32)
        Me.edtType.Name = "edtType"
        Me.edtType.ReadOnly = True
        Me.edtType.Size = New System.Drawing.Size(24, 20)
        Me.edtType.TabIndex = 11
        Me.edtType.Text = ""
        '
        'cbxType
        '
        Me.cbxType.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.cbxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxType.Location = New System.Drawing.Point(136, 30)
        Me.cbxType.Name = "cbxType"
        Me.cbxType.Size = New System.Drawing.Size(24, 21)
        Me.cbxType.TabIndex = 10
        '
        'lblName
        '
        Me.lblName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblName.Location = New System.Drawing.Point(12, 7)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(116, 16)
        Me.lblName.TabIndex = 7
        Me.lblName.Text = "Name:"
        '
        'edtName
        '
        Me.edtName.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.edtName.Location = New System.Drawing.Point(136, 6)
        Me.edtName.Name = "edtName"
        Me.edtName.Size = New System.Drawing.Size(24, 20)
        Me.edtName.TabIndex = 9
        Me.edtName.Text = ""
        '
        'pnlFieldsSave
        '
        Me.pnlFieldsSave.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.pnlFieldsSave.Controls.Add(Me.lblDescription)
        Me.pnlFieldsSave.Controls.Add(Me.edtDescription)
        Me.pnlFieldsSave.Controls.Add(Me.lblTechName)
        Me.pnlFieldsSave.Controls.Add(Me.edtTechName)
        Me.pnlFieldsSave.Location = New System.Drawing.Point(8, 2)
        Me.pnlFieldsSave.Name = "pnlFieldsSave"
        Me.pnlFieldsSave.Size = New System.Drawing.Size(192, 56)
        Me.pnlFieldsSave.TabIndex = 5
        '
        'lblDescription
        '
        Me.lblDescription.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblDescription.Location = New System.Drawing.Point(8, 6)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.Size = New System.Drawing.Size(128, 16)
        Me.lblDescription.TabIndex = 3
        Me.lblDescription.Text = "Description:"
        '
        'edtDescription
        '
        Me.edtDescription.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.edtDescription.Location = New System.Drawing.Point(136, 6)
        Me.edtDescription.Name = "edtDescription"
        Me.edtDescription.Size = New System.Drawing.Size(48, 20)
        Me.edtDescription.TabIndex = 4
        Me.edtDescription.Text = ""
        '
        'lblTechName
        '
        Me.lblTechName.Anchor = System.Windows.Forms.AnchorStyles.Left
        Me.lblTechName.Location = New System.Drawing.Point(8, 33)
        Me.lblTechName.Name = "lblTechName"
        Me.lblTechName.Size = New System.Drawing.Size(128, 16)
        Me.lblTechName.TabIndex = 6
        Me.lblTechName.Text = "Technical Name:"
        '
        'edtTechName
        '
        Me.edtTechName.Anchor = System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.edtTechName.Charlist = ""
        Me.edtTechName.InitReg = ""
        Me.edtTechName.Location = New System.Drawing.Point(136, 30)
        Me.edtTechName.MaxLength = 30
        Me.edtTechName.Name = "edtTechName"
        Me.edtTechName.RegKeyAppKey = ""
        Me.edtTechName.RegKeyValueKey = ""
        Me.edtTechName.RegMode = dramevel.bi.et.common.BExControls.BExControlsConst.EnumRegMode.None
        Me.edtTechName.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.None
        Me.edtTechName.Size = New System.Drawing.Size(48, 20)
        Me.edtTechName.TabIndex = 5
        Me.edtTechName.Text = ""
        Me.edtTechName.UseNativeCasing = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(376, 34)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(94, 22)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Right
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(376, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(94, 22)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'mDialogCtrl
        '
        Me.mDialogCtrl.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.mDialogCtrl.BackColor = System.Drawing.SystemColors.Control
        Me.mDialogCtrl.Controller = Nothing
        Me.mDialogCtrl.Location = New System.Drawing.Point(120, 32)
        Me.mDialogCtrl.Name = "mDialogCtrl"
        Me.mDialogCtrl.NodeEdit = False
        Me.mDialogCtrl.Size = New System.Drawing.Size(464, 271)
        Me.mDialogCtrl.TabIndex = 2
        '
        'mContextMenu
        '
        Me.mContextMenu.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmGoto, Me.cmFolderUp, Me.cmSep1, Me.cmDelete, Me.cmNewFolder, Me.cmAddToFavos, Me.cmRenameFolder, Me.cmSep2, Me.cmRefresh, Me.cmShowProps, Me.cmDisplay, Me.cmSortBy})
        '
        'cmGoto
        '
        Me.cmGoto.Index = 0
        Me.cmGoto.Text = "Go to"
        '
        'cmFolderUp
        '
        Me.cmFolderUp.Index = 1
        Me.cmFolderUp.Text = "Move Up one level"
        '
        'cmSep1
        '
        Me.cmSep1.Index = 2
        Me.cmSep1.Text = "-"
        '
        'cmDelete
        '
        Me.cmDelete.Index = 3
        Me.cmDelete.Text = "Remove from view"
        '
        'cmNewFolder
        '
        Me.cmNewFolder.Index = 4
        Me.cmNewFolder.Text = "New Folder ..."
        '
        'cmAddToFavos
        '
        Me.cmAddToFavos.Index = 5
        Me.cmAddToFavos.Text = "Add to Favorites"
        '
        'cmRenameFolder
        '
        Me.cmRenameFolder.Index = 6
        Me.cmRenameFolder.Text = "Rename Folder"
        '
        'cmSep2
        '
        Me.cmSep2.Index = 7
        Me.cmSep2.Text = "-"
        '
        'cmRefresh
        '
        Me.cmRefresh.Index = 8
        Me.cmRefresh.Text = "Refresh"
        '
        'cmShowProps
        '
        Me.cmShowProps.Index = 9
        Me.cmShowProps.Text = "Display Properties"
        '
        'cmDisplay
        '
        Me.cmDisplay.Index = 10
        Me.cmDisplay.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmDisplayTextOnly, Me.cmDisplayKeyOnly, Me.cmDisplayTextKey, Me.cmDisplayKeyText})
        Me.cmDisplay.Text = "Display"
        '
        'cmDisplayTextOnly
        '
        Me.cmDisplayTextOnly.Index = 0
        Me.cmDisplayTextOnly.Text = "Text Only"
        '
        'cmDisplayKeyOnly
        '
        Me.cmDisplayKeyOnly.Index = 1
        Me.cmDisplayKeyOnly.Text = "Key Only"
        '
        'cmDisplayTextKey
        '
        Me.cmDisplayTextKey.Index = 2
        Me.cmDisplayTextKey.Text = "Text and Key"
        '
        'cmDisplayKeyText
        '
        Me.cmDisplayKeyText.Index = 3
        Me.cmDisplayKeyText.Text = "Key and Text"
        '
        'cmSortBy
        '
        Me.cmSortBy.Index = 11
        Me.cmSortBy.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmSortByName, Me.cmSortByAttrib, Me.cmSortByLastChg})
        Me.cmSortBy.Text = "Sort by"
        '
        'cmSortByName
        '
        Me.cmSortByName.Index = 0
        Me.cmSortByName.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmSortByNameAsc, Me.cmSortByNameDesc})
        Me.cmSortByName.Text = "Name"
        '
        'cmSortByNameAsc
        '
        Me.cmSortByNameAsc.Index = 0
        Me.cmSortByNameAsc.Text = "Ascending"
        '
        'cmSortByNameDesc
        '
        Me.cmSortByNameDesc.Index = 1
        Me.cmSortByNameDesc.Text = "Descending"
        '
        'cmSortByAttrib
        '
        Me.cmSortByAttrib.Index = 1
        Me.cmSortByAttrib.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmSortByAttribAsc, Me.cmSortByAttribDesc})
        Me.cmSortByAttrib.Text = "Attribute"
        '
        'cmSortByAttribAsc
        '
        Me.cmSortByAttribAsc.Index = 0
        Me.cmSortByAttribAsc.Text = "Ascending"
        '
        'cmSortByAttribDesc
        '
        Me.cmSortByAttribDesc.Index = 1
        Me.cmSortByAttribDesc.Text = "Descending"
        '
        'cmSortByLastChg
        '
        Me.cmSortByLastChg.Index = 2
        Me.cmSortByLastChg.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.cmSortByLastChgAsc, Me.cmSortByLastChgDesc})
        Me.cmSortByLastChg.Text = "Last Changed"
        '
        'cmSortByLastChgAsc
        '
        Me.cmSortByLastChgAsc.Index = 0
        Me.cmSortByLastChgAsc.Text = "Ascending"
        '
        'cmSortByLastChgDesc
        '
        Me.cmSortByLastChgDesc.Index = 1
        Me.cmSortByLastChgDesc.Text = "Descending"
        '
        'mErrorProvider
        '
        Me.mErrorProvider.ContainerControl = Me
        '
        'mInitTimer
        '
        Me.mInitTimer.Interval = 50
        '
        'mPropGetTimer
        '
        Me.mPropGetTimer.Interval = 500
        '
        'OSDialogForm
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(592, 373)
        Me.Controls.Add(Me.mDialogCtrl)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.mViewSelector)
        Me.Controls.Add(Me.Panel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 400)
        Me.Name = "OSDialogForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Open"
        Me.Panel1.ResumeLayout(False)
        CType(Me.mPathDropDown, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.pnlFieldsOpen.ResumeLayout(False)
        Me.pnlFieldsSave.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
