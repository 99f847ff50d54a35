Partial Friend Class QDfMain
	Inherits QDfForm

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    '
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim Row_Header_Style1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Column_Header_Style1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Standard_Style1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Header_Style1 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Row_Header_Style2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Column_Header_Style2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Standard_Style2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim Header_Style2 As Syncfusion.Windows.Forms.Grid.GridBaseStyle = New Syncfusion.Windows.Forms.Grid.GridBaseStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDfMain))
        Me.oFilter = New dramevel.bi.et.QueryDesigner.QDuDoubleTree
        Me.oQueryView = New dramevel.bi.et.QueryDesigner.QDuView
        Me.oConditions = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oExceptions = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oWhereUsed = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.lstSearch = New System.Windows.Forms.ListBox
        Me.oTabularView = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oAssistant = New dramevel.bi.et.QueryDesigner.QDuAssistant
        Me.oTaskBar = New dramevel.bi.et.QueryDesigner.QDuTaskBar
        Me.oDocuments = New dramevel.bi.et.QueryDesigner.QDuHTML
        Me.oMessageList = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oHostProperties = New dramevel.bi.et.QueryDesigner.QDuHostControl
        Me.oProperties = New dramevel.bi.et.QueryDesigner.QDuPropPages
        Me.oPropertySelector = New dramevel.bi.et.QueryDesigner.QDuDropDownTree
        Me.oInfoProvider = New dramevel.bi.et.QueryDesigner.QDuHeaderTree
        Me.oCells = New QDiPanel
        Me.oCell = New QDiGrid
        Me.oCellExternal = New QDiGrid
        Me.barNew = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barOpen = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSave = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barCut = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barCopy = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barPaste = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barDelete = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barRemove = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.StatusBarAdv1 = New Syncfusion.Windows.Forms.Tools.StatusBarAdv
        Me.StatusBarAdvPanel1 = New Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
        Me.StatusBarAdvPanel2 = New Syncfusion.Windows.Forms.Tools.StatusBarAdvPanel
        Me.oMenuManager = New Syncfusion.Windows.Forms.Tools.XPMenus.MainFrameBarManager(Me)
        Me.tbarMain = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "MainMenu")
        Me.oParentBarQuery = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barCheck = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSaveAs = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barQueryDelete = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barWhereUsedQuery = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barDocumentQuery = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barQueryProperties = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barWeb = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barPrint = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarPublish = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.oBarPublishInRole = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oBarPublishInPortal = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oBarPublishInBroadcaster = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oRecentQueries = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.lbarQueriesList = New Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
        Me.barExit = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barAbort = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarEdit = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barChangeEditDisplay = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barUndo = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barUndoList = New Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
        Me.barRedo = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barRedoList = New Syncfusion.Windows.Forms.Tools.XPMenus.ListBarItem
        Me.oParentBarView = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.oParentBarPredefined = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barPredefinedDefault = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barPredefinedOldQueryDesinger = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewToolbarList = New Syncfusion.Windows.Forms.Tools.XPMenus.ToolbarListBarItem
        Me.barToggleTechName = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barTechnicalNameText = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barTechnicalNameKeyText = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barTechnicalNameTextKey = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barTechnicalNameKey = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barTechnicalNameUID = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewProperties = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewTaskBar = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewAssistant = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewInfoProvider = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewFilter = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewQueryView = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewFlat = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewCells = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewExceptions = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewConditions = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewMessages = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewWhereUsed = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewDocumetation = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barViewSearchResults = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barRefresh = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarTools = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barSaveAll = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSearch = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSearchNext = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barExpand = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barCollapse = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barOptions = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarHelp = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barHelp = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barMessageNavigate = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barMessageExplain = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarMessageCorrect = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barRestrict = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barAbout = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextContainer = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.oParentBarContext = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.oParentBarContextCommon = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barPasteAsChild = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextErrorHelp = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barWhereUsed = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextStructure = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barNewSelection = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barNewFormula = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barNewFormatter = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSaveElement = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSaveAsElement = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barDereference = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSelectAll = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextVariable = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barNewVariable = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barEditElement = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextFilter = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.oParentBarContextRange = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.barConstantSelection = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextStructureMember = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.oParentBarContextError = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.oParentBarContextRowsCols = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewStructure = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextEditElement = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barCreateInverseFormulas = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextNewCell = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewReference = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextNewCalculated = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewCalculated = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextNewRestricted = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewRestricted = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextInsertIntoFormula = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barInsertToken = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextDeleteFromFormula = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barDeleteToken = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextProperties = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.oParentBarContextConditionArea = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewCondition = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextExceptionArea = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barNewException = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oParentBarContextSave = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.oParentBarContextDocument = New dramevel.bi.et.QueryDesigner.QDiParentBarItem
        Me.barDocument = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.tbarStandard = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "Standard")
        Me.tbarView = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "View")
        Me.tbarQuery = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "Actions")
        Me.tbarEdit = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "Edit")
        Me.tbarExtras = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "Extras")
        Me.tBarEditElement = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "EditElement")
        Me.tBarExit = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Me.oMenuManager, "Exit")
        Me.barEditVariable = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barExpandAll = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barCollapseAll = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSelectAllChildren = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barDeselectAllChildren = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barSelectAllSiblings = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.barDeselectAllSiblings = New dramevel.bi.et.QueryDesigner.QDiBarItem
        Me.oContextMenu = New Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu(Me.components)
        Me.oPopupMenusManager = New Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager(Me.components)
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oButtonRestoreDefault = New QDiButtonCommand
        Me.oTextRestoreHint = New QDiLabel
        CType(Me.oConditions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oExceptions, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oWhereUsed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTabularView, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oMessageList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oHostProperties.SuspendLayout()
        CType(Me.oInfoProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oCells.SuspendLayout()
        CType(Me.oCell, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCellExternal, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarAdv1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusBarAdv1.SuspendLayout()
        CType(Me.StatusBarAdvPanel1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StatusBarAdvPanel2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oMenuManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oFilter
        '
        Me.oEventDispatcher.SetDispatchEvents(Me.oFilter, True)
        Me.oFilter.Location = New System.Drawing.Point(184, 104)
        Me.oFilter.Name = "oFilter"
        Me.oFilter.Size = New System.Drawing.Size(180, 152)
        Me.oFilter.TabIndex = 2
        Me.oFilter.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Text
        '
        'oQueryView
        '
        Me.oEventDispatcher.SetDispatchEvents(Me.oQueryView, True)
        Me.oQueryView.Location = New System.Drawing.Point(368, 104)
        Me.oQueryView.Name = "oQueryView"
        Me.oQueryView.Size = New System.Drawing.Size(180, 152)
        Me.oQueryView.TabIndex = 3
        Me.oQueryView.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Text
        '
        'oConditions
        '
        Me.oConditions.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oConditions.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oConditions, True)
        Me.oConditions.EnsureVisibleSelectedNode = False
        Me.oConditions.HeaderText = "Conditions"
        Me.oConditions.Location = New System.Drawing.Point(552, 264)
        Me.oConditions.mTooltip = Nothing
        Me.oConditions.Name = "oConditions"
        Me.oConditions.ShowSelectionInView = True
        Me.oConditions.Size = New System.Drawing.Size(180, 200)
        Me.oConditions.SortAllowed = False
        Me.oConditions.TabIndex = 7
        '
        'oExceptions
        '
        Me.oExceptions.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oExceptions.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oExceptions, True)
        Me.oExceptions.EnsureVisibleSelectedNode = False
        Me.oExceptions.HeaderText = "Exceptions"
        Me.oExceptions.Location = New System.Drawing.Point(368, 264)
        Me.oExceptions.mTooltip = Nothing
        Me.oExceptions.Name = "oExceptions"
        Me.oExceptions.ShowSelectionInView = True
        Me.oExceptions.Size = New System.Drawing.Size(180, 200)
        Me.oExceptions.SortAllowed = False
        Me.oExceptions.TabIndex = 6
        '
        'oWhereUsed
        '
        Me.oWhereUsed.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oWhereUsed.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oWhereUsed, True)
        Me.oWhereUsed.EnsureVisibleSelectedNode = False
        Me.oWhereUsed.HeaderText = "Where used list"
        Me.oWhereUsed.HeaderVisible = False
        Me.oWhereUsed.Location = New System.Drawing.Point(216, 592)
        Me.oWhereUsed.mTooltip = Nothing
        Me.oWhereUsed.Name = "oWhereUsed"
        Me.oWhereUsed.Size = New System.Drawing.Size(180, 48)
        Me.oWhereUsed.SortAllowed = False
        Me.oWhereUsed.TabIndex = 12
        '
        'lstSearch
        '
        Me.lstSearch.Items.AddRange(New Object() {"""Ret"" found in ""RetMenge [RTNSQTY]""", """Ret"" found in ""Retouren [RTNSVAL]""", ""})
        Me.lstSearch.Location = New System.Drawing.Point(424, 592)
        Me.lstSearch.Name = "lstSearch"
        Me.lstSearch.Size = New System.Drawing.Size(200, 43)
        Me.lstSearch.TabIndex = 18
        '
        'oTabularView
        '
        Me.oTabularView.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTabularView.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oTabularView, True)
        Me.oTabularView.EnsureVisibleSelectedNode = False
        Me.oTabularView.HeaderText = "Tabular view"
        Me.oTabularView.Location = New System.Drawing.Point(552, 112)
        Me.oTabularView.mTooltip = Nothing
        Me.oTabularView.Name = "oTabularView"
        Me.oTabularView.ShowSelectionInView = True
        Me.oTabularView.Size = New System.Drawing.Size(180, 144)
        Me.oTabularView.SortAllowed = False
        Me.oTabularView.TabIndex = 5
        '
        'oAssistant
        '
        Me.oAssistant.CurrentPageIndex = dramevel.bi.et.QueryDesigner.QDeAssistantPage.Start
        Me.oEventDispatcher.SetDispatchEvents(Me.oAssistant, True)
        Me.oAssistant.Location = New System.Drawing.Point(760, 456)
        Me.oAssistant.Name = "oAssistant"
        Me.oAssistant.Size = New System.Drawing.Size(180, 180)
        Me.oAssistant.TabIndex = 0
        Me.oAssistant.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oTaskBar
        '
        Me.oEventDispatcher.SetDispatchEvents(Me.oTaskBar, True)
        Me.oTaskBar.Location = New System.Drawing.Point(760, 104)
        Me.oTaskBar.Name = "oTaskBar"
        Me.oTaskBar.Size = New System.Drawing.Size(180, 128)
        Me.oTaskBar.TabIndex = 0
        Me.oTaskBar.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oDocuments
        '
        Me.oDocuments.Location = New System.Drawing.Point(0, 267)
        Me.oDocuments.Name = "oDocuments"
        Me.oDocuments.Size = New System.Drawing.Size(180, 200)
        Me.oDocuments.TabIndex = 24
        '
        'oMessageList
        '
        Me.oMessageList.AccessibleName = "Messages"
        Me.oMessageList.AccessibleRole = System.Windows.Forms.AccessibleRole.List
        Me.oMessageList.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oMessageList.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oMessageList, True)
        Me.oMessageList.EnsureVisibleSelectedNode = False
        Me.oMessageList.HeaderText = "Text"
        Me.oMessageList.HeaderVisible = False
        Me.oMessageList.Location = New System.Drawing.Point(8, 592)
        Me.oMessageList.mTooltip = Nothing
        Me.oMessageList.Name = "oMessageList"
        Me.oMessageList.Size = New System.Drawing.Size(180, 48)
        Me.oMessageList.SortAllowed = False
        Me.oMessageList.TabIndex = 6
        '
        'oHostProperties
        '
        Me.oHostProperties.Controls.Add(Me.oProperties)
        Me.oHostProperties.Controls.Add(Me.oPropertySelector)
        Me.oHostProperties.Location = New System.Drawing.Point(744, 264)
        Me.oHostProperties.Name = "oHostProperties"
        Me.oHostProperties.Size = New System.Drawing.Size(180, 180)
        Me.oHostProperties.TabIndex = 24
        '
        'oProperties
        '
        Me.oProperties.BackColor = System.Drawing.SystemColors.Window
        Me.oEventDispatcher.SetDispatchEvents(Me.oProperties, True)
        Me.oProperties.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oProperties.Location = New System.Drawing.Point(0, 23)
        Me.oProperties.Name = "oProperties"
        Me.oProperties.Size = New System.Drawing.Size(180, 157)
        Me.oProperties.TabIndex = 23
        Me.oProperties.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oPropertySelector
        '
        Me.oEventDispatcher.SetDispatchEvents(Me.oPropertySelector, True)
        Me.oPropertySelector.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPropertySelector.Location = New System.Drawing.Point(0, 0)
        Me.oPropertySelector.Name = "oPropertySelector"
        Me.oPropertySelector.Size = New System.Drawing.Size(180, 23)
        Me.oPropertySelector.TabIndex = 24
        Me.oPropertySelector.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Text
        '
        'oInfoProvider
        '
        Me.oInfoProvider.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oInfoProvider.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oInfoProvider, True)
        Me.oInfoProvider.EnsureVisibleSelectedNode = False
        Me.oInfoProvider.HeaderText = "InfoProvider"
        Me.oInfoProvider.Location = New System.Drawing.Point(0, 120)
        Me.oInfoProvider.mTooltip = Nothing
        Me.oInfoProvider.Name = "oInfoProvider"
        Me.oInfoProvider.ShowSelectionInView = True
        Me.oInfoProvider.Size = New System.Drawing.Size(180, 136)
        Me.oInfoProvider.SortAllowed = False
        Me.oInfoProvider.TabIndex = 39
        Me.oPopupMenusManager.SetXPContextMenu(Me.oInfoProvider, Me.oContextMenu)
        '
        'oCells
        '
        Me.oCells.Controls.Add(Me.oCell)
        Me.oCells.Controls.Add(Me.oCellExternal)
        Me.oCells.Location = New System.Drawing.Point(184, 272)
        Me.oCells.Name = "oCells"
        Me.oCells.Size = New System.Drawing.Size(180, 200)
        Me.oCells.TabIndex = 39
        '
        'oCell
        '
        Me.oCell.ActivateCurrentCellBehavior = CType(17, Syncfusion.Windows.Forms.Grid.GridCellActivateAction)
        Me.oCell.AllowSelection = CType(252, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.oCell.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(191, Byte), Integer))
        Row_Header_Style1.Name = "Row Header"
        Row_Header_Style1.StyleInfo.BaseStyle = "Header"
        Row_Header_Style1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Row_Header_Style1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        Row_Header_Style1.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Row_Header_Style1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(3, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Row_Header_Style1.StyleInfo.WrapText = False
        Column_Header_Style1.Name = "Column Header"
        Column_Header_Style1.StyleInfo.BaseStyle = "Header"
        Column_Header_Style1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        Column_Header_Style1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Column_Header_Style1.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Column_Header_Style1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(4, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Column_Header_Style1.StyleInfo.WrapText = False
        Standard_Style1.Name = "Standard"
        Standard_Style1.StyleInfo.AllowEnter = True
        Standard_Style1.StyleInfo.CellType = "TextBox"
        Standard_Style1.StyleInfo.Font.Facename = "Tahoma"
        Standard_Style1.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Standard_Style1.StyleInfo.ImageList = Nothing
        Standard_Style1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        Standard_Style1.StyleInfo.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Standard_Style1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Standard_Style1.StyleInfo.WrapText = False
        Header_Style1.Name = "Header"
        Header_Style1.StyleInfo.AllowEnter = True
        Header_Style1.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style1.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style1.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style1.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style1.StyleInfo.CellType = "TextBox"
        Header_Style1.StyleInfo.Font.Bold = True
        Header_Style1.StyleInfo.ImageSizeMode = CType(1, Syncfusion.Windows.Forms.Grid.GridImageSizeMode)
        Header_Style1.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(1, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Header_Style1.StyleInfo.ReadOnly = False
        Header_Style1.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Header_Style1.StyleInfo.WrapText = False
        Me.oCell.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {Row_Header_Style1, Column_Header_Style1, Standard_Style1, Header_Style1})
        Me.oCell.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 35)})
        Me.oCell.ControllerOptions = CType(113, Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.oCell.DefaultColWidth = 80
        Me.oCell.DefaultGridBorderStyle = CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle)
        Me.oCell.DefaultRowHeight = 20
        Me.oEventDispatcher.SetDispatchEvents(Me.oCell, True)
        Me.oCell.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oCell.HorizontalScrollTips = True
        Me.oCell.HorizontalThumbTrack = True
        Me.oCell.Location = New System.Drawing.Point(0, 0)
        Me.oCell.MinResizeColSize = 10
        Me.oCell.MinResizeRowSize = 10
        Me.oCell.Name = "oCell"
        Me.oCell.NumberedColHeaders = False
        Me.oCell.NumberedRowHeaders = False
        Me.oCell.Properties.ColHeaders = False
        Me.oCell.Properties.RowHeaders = False
        Me.oCell.ResizeColsBehavior = CType(54, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.oCell.ResizeRowsBehavior = CType(54, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.oCell.Root = Nothing
        Me.oCell.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
        Me.oCell.SelectedViews = Nothing
        Me.oCell.Size = New System.Drawing.Size(180, 163)
        Me.oCell.SmartSizeBox = False
        Me.oCell.TabIndex = 38
        Me.oCell.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oCell.Text = "oCell"
        Me.oCell.VerticalScrollTips = True
        Me.oCell.VerticalThumbTrack = True
        '
        'oCellExternal
        '
        Me.oCellExternal.ActivateCurrentCellBehavior = CType(17, Syncfusion.Windows.Forms.Grid.GridCellActivateAction)
        Me.oCellExternal.AllowSelection = CType(252, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.oCellExternal.AlphaBlendSelectionColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(178, Byte), Integer), CType(CType(180, Byte), Integer), CType(CType(191, Byte), Integer))
        Row_Header_Style2.Name = "Row Header"
        Row_Header_Style2.StyleInfo.BaseStyle = "Header"
        Row_Header_Style2.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Row_Header_Style2.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        Row_Header_Style2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Row_Header_Style2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(3, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Column_Header_Style2.Name = "Column Header"
        Column_Header_Style2.StyleInfo.BaseStyle = "Header"
        Column_Header_Style2.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(1, Syncfusion.Windows.Forms.Grid.GridBorderStyle))
        Column_Header_Style2.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Column_Header_Style2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Column_Header_Style2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(4, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Standard_Style2.Name = "Standard"
        Standard_Style2.StyleInfo.AllowEnter = True
        Standard_Style2.StyleInfo.CellType = "TextBox"
        Standard_Style2.StyleInfo.Font.Facename = "Tahoma"
        Standard_Style2.StyleInfo.HorizontalAlignment = Syncfusion.Windows.Forms.Grid.GridHorizontalAlignment.Left
        Standard_Style2.StyleInfo.ImageList = Nothing
        Standard_Style2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(System.Drawing.SystemColors.Window)
        Standard_Style2.StyleInfo.Trimming = System.Drawing.StringTrimming.EllipsisCharacter
        Standard_Style2.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Standard_Style2.StyleInfo.WrapText = False
        Header_Style2.Name = "Header"
        Header_Style2.StyleInfo.AllowEnter = True
        Header_Style2.StyleInfo.Borders.Bottom = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style2.StyleInfo.Borders.Left = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style2.StyleInfo.Borders.Right = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style2.StyleInfo.Borders.Top = New Syncfusion.Windows.Forms.Grid.GridBorder(CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle), System.Drawing.Color.DarkGoldenrod)
        Header_Style2.StyleInfo.CellType = "TextBox"
        Header_Style2.StyleInfo.Font.Bold = True
        Header_Style2.StyleInfo.ImageSizeMode = CType(1, Syncfusion.Windows.Forms.Grid.GridImageSizeMode)
        Header_Style2.StyleInfo.Interior = New Syncfusion.Drawing.BrushInfo(CType(1, Syncfusion.Drawing.GradientStyle), System.Drawing.Color.FromArgb(CType(CType(203, Byte), Integer), CType(CType(199, Byte), Integer), CType(CType(184, Byte), Integer)), System.Drawing.Color.FromArgb(CType(CType(238, Byte), Integer), CType(CType(234, Byte), Integer), CType(CType(216, Byte), Integer)))
        Header_Style2.StyleInfo.ReadOnly = False
        Header_Style2.StyleInfo.VerticalAlignment = Syncfusion.Windows.Forms.Grid.GridVerticalAlignment.Middle
        Me.oCellExternal.BaseStylesMap.AddRange(New Syncfusion.Windows.Forms.Grid.GridBaseStyle() {Row_Header_Style2, Column_Header_Style2, Standard_Style2, Header_Style2})
        Me.oCellExternal.ColWidthEntries.AddRange(New Syncfusion.Windows.Forms.Grid.GridColWidth() {New Syncfusion.Windows.Forms.Grid.GridColWidth(0, 35)})
        Me.oCellExternal.ControllerOptions = CType(113, Syncfusion.Windows.Forms.Grid.GridControllerOptions)
        Me.oCellExternal.DefaultColWidth = 80
        Me.oCellExternal.DefaultGridBorderStyle = CType(6, Syncfusion.Windows.Forms.Grid.GridBorderStyle)
        Me.oCellExternal.DefaultRowHeight = 20
        Me.oEventDispatcher.SetDispatchEvents(Me.oCellExternal, True)
        Me.oCellExternal.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oCellExternal.HorizontalScrollTips = True
        Me.oCellExternal.HorizontalThumbTrack = True
        Me.oCellExternal.Location = New System.Drawing.Point(0, 163)
        Me.oCellExternal.MinResizeColSize = 10
        Me.oCellExternal.MinResizeRowSize = 10
        Me.oCellExternal.Name = "oCellExternal"
        Me.oCellExternal.NumberedColHeaders = False
        Me.oCellExternal.NumberedRowHeaders = False
        Me.oCellExternal.Properties.ColHeaders = False
        Me.oCellExternal.Properties.RowHeaders = False
        Me.oCellExternal.ResizeColsBehavior = CType(54, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.oCellExternal.ResizeRowsBehavior = CType(54, Syncfusion.Windows.Forms.Grid.GridResizeCellsBehavior)
        Me.oCellExternal.Root = Nothing
        Me.oCellExternal.RowCount = 1
        Me.oCellExternal.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.Left
        Me.oCellExternal.SelectedViews = Nothing
        Me.oCellExternal.Size = New System.Drawing.Size(180, 37)
        Me.oCellExternal.SmartSizeBox = False
        Me.oCellExternal.TabIndex = 40
        Me.oCellExternal.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        Me.oCellExternal.Text = "GridControl1"
        Me.oCellExternal.VerticalScrollTips = True
        Me.oCellExternal.VerticalThumbTrack = True
        '
        'barNew
        '
        Me.barNew.CategoryIndex = 3
        Me.barNew.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNew.ID = "NewQuery"
        Me.barNew.Shortcut = System.Windows.Forms.Shortcut.CtrlN
        Me.barNew.Text = "New"
        '
        'barOpen
        '
        Me.barOpen.CategoryIndex = 3
        Me.barOpen.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barOpen.ID = "OpenQuery"
        Me.barOpen.Shortcut = System.Windows.Forms.Shortcut.CtrlO
        Me.barOpen.Text = "Open"
        '
        'barSave
        '
        Me.barSave.CategoryIndex = 3
        Me.barSave.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSave.ID = "SaveQuery"
        Me.barSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.barSave.Text = "Save"
        '
        'barCut
        '
        Me.barCut.CategoryIndex = 4
        Me.barCut.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCut.ID = "Cut"
        Me.barCut.MergeOrder = 100
        Me.barCut.Shortcut = System.Windows.Forms.Shortcut.CtrlX
        Me.barCut.Text = "Cut"
        '
        'barCopy
        '
        Me.barCopy.CategoryIndex = 4
        Me.barCopy.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCopy.ID = "Copy"
        Me.barCopy.MergeOrder = 100
        Me.barCopy.Shortcut = System.Windows.Forms.Shortcut.CtrlC
        Me.barCopy.Text = "Copy"
        '
        'barPaste
        '
        Me.barPaste.CategoryIndex = 4
        Me.barPaste.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barPaste.ID = "Paste"
        Me.barPaste.MergeOrder = 100
        Me.barPaste.Shortcut = System.Windows.Forms.Shortcut.CtrlV
        Me.barPaste.Text = "Paste"
        '
        'barDelete
        '
        Me.barDelete.CategoryIndex = 4
        Me.barDelete.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDelete.ID = "Delete"
        Me.barDelete.MergeOrder = 100
        Me.barDelete.Text = "Delete"
        '
        'barRemove
        '
        Me.barRemove.CategoryIndex = 4
        Me.barRemove.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barRemove.ID = "RemoveModelObject"
        Me.barRemove.MergeOrder = 100
        Me.barRemove.Shortcut = System.Windows.Forms.Shortcut.Del
        Me.barRemove.Text = "Remove"
        '
        'StatusBarAdv1
        '
        Me.StatusBarAdv1.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.StatusBarAdv1.Border3DStyle = System.Windows.Forms.Border3DStyle.Flat
        Me.StatusBarAdv1.BorderColor = System.Drawing.Color.Black
        Me.StatusBarAdv1.BorderSides = System.Windows.Forms.Border3DSide.Top
        Me.StatusBarAdv1.BorderSingle = System.Windows.Forms.ButtonBorderStyle.None
        Me.StatusBarAdv1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.StatusBarAdv1.Controls.Add(Me.StatusBarAdvPanel1)
        Me.StatusBarAdv1.Controls.Add(Me.StatusBarAdvPanel2)
        Me.StatusBarAdv1.CustomLayoutBounds = New System.Drawing.Rectangle(0, 0, 0, 0)
        Me.StatusBarAdv1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.StatusBarAdv1.Location = New System.Drawing.Point(0, 656)
        Me.StatusBarAdv1.Name = "StatusBarAdv1"
        Me.StatusBarAdv1.Padding = New System.Windows.Forms.Padding(3)
        Me.StatusBarAdv1.Size = New System.Drawing.Size(976, 22)
        Me.StatusBarAdv1.Spacing = New System.Drawing.Size(2, 1)
        Me.StatusBarAdv1.TabIndex = 5
        '
        'StatusBarAdvPanel1
        '
        Me.StatusBarAdvPanel1.Alignment = System.Windows.Forms.HorizontalAlignment.Left
        Me.StatusBarAdvPanel1.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.StatusBarAdvPanel1.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.StatusBarAdvPanel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusBarAdvPanel1.HAlign = CType(3, Syncfusion.Windows.Forms.Tools.HorzFlowAlign)
        Me.StatusBarAdvPanel1.Location = New System.Drawing.Point(0, 1)
        Me.StatusBarAdvPanel1.Name = "StatusBarAdvPanel1"
        Me.StatusBarAdvPanel1.PreferredSize = New System.Drawing.Size(99, 16)
        Me.StatusBarAdvPanel1.Size = New System.Drawing.Size(907, 20)
        Me.StatusBarAdvPanel1.TabIndex = 0
        Me.StatusBarAdvPanel1.Text = Nothing
        '
        'StatusBarAdvPanel2
        '
        Me.StatusBarAdvPanel2.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.StatusBarAdvPanel2.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.StatusBarAdvPanel2.BorderColor = System.Drawing.SystemColors.ControlDark
        Me.StatusBarAdvPanel2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.StatusBarAdvPanel2.HAlign = CType(1, Syncfusion.Windows.Forms.Tools.HorzFlowAlign)
        Me.StatusBarAdvPanel2.Location = New System.Drawing.Point(909, 1)
        Me.StatusBarAdvPanel2.Name = "StatusBarAdvPanel2"
        Me.StatusBarAdvPanel2.Size = New System.Drawing.Size(50, 20)
        Me.StatusBarAdvPanel2.TabIndex = 0
        Me.StatusBarAdvPanel2.Text = Nothing
        '
        'oMenuManager
        '
        Me.oMenuManager.AllowUserRenaming = False
        Me.oMenuManager.AutoLoadToolBarPositions = False
        Me.oMenuManager.AutoPersistCustomization = False
        Me.oMenuManager.BarPositionInfo = CType(resources.GetObject("oMenuManager.BarPositionInfo"), System.IO.MemoryStream)
        Me.oMenuManager.Bars.Add(Me.tbarMain)
        Me.oMenuManager.Bars.Add(Me.tbarStandard)
        Me.oMenuManager.Bars.Add(Me.tbarView)
        Me.oMenuManager.Bars.Add(Me.tbarQuery)
        Me.oMenuManager.Bars.Add(Me.tbarEdit)
        Me.oMenuManager.Bars.Add(Me.tbarExtras)
        Me.oMenuManager.Bars.Add(Me.tBarEditElement)
        Me.oMenuManager.Bars.Add(Me.tBarExit)
        Me.oMenuManager.Categories.Add("MainMenu")
        Me.oMenuManager.Categories.Add("ContextMenu")
        Me.oMenuManager.Categories.Add("ContextCommands")
        Me.oMenuManager.Categories.Add("Query")
        Me.oMenuManager.Categories.Add("Edit")
        Me.oMenuManager.Categories.Add("View")
        Me.oMenuManager.Categories.Add("Help")
        Me.oMenuManager.Categories.Add("Extras")
        Me.oMenuManager.Categories.Add("Tree")
        Me.oMenuManager.CategoriesToIgnoreInCustDialog.AddRange(New Integer() {1, 2})
        Me.oMenuManager.CurrentBaseFormType = "dramevel.bi.et.QueryDesigner.QDfForm"
        Me.oEventDispatcher.SetDispatchEvents(Me.oMenuManager, True)
        Me.oMenuManager.EnableCustomizing = False
        Me.oMenuManager.ExpandPartialMenusAfterDelay = False
        Me.oMenuManager.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oMenuManager.Form = Me
        Me.oMenuManager.ImageList = Nothing
        Me.oMenuManager.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewStructure, Me.barNewSelection, Me.barNewFormula, Me.barCreateInverseFormulas, Me.barNewFormatter, Me.oParentBarQuery, Me.barDereference, Me.barNewVariable, Me.barEditVariable, Me.barRestrict, Me.barEditElement, Me.barMessageNavigate, Me.barMessageExplain, Me.oParentBarEdit, Me.oParentBarMessageCorrect, Me.barCopy, Me.oParentBarView, Me.oParentBarTools, Me.barPredefinedDefault, Me.oParentBarHelp, Me.oParentBarContextContainer, Me.barCut, Me.oParentBarContext, Me.oParentBarContextCommon, Me.barNew, Me.oParentBarContextStructure, Me.oParentBarContextVariable, Me.barPaste, Me.barViewAssistant, Me.barRemove, Me.barDelete, Me.barOpen, Me.barUndo, Me.barViewTaskBar, Me.barUndoList, Me.barCheck, Me.barRedo, Me.barViewInfoProvider, Me.barRedoList, Me.barViewFilter, Me.barWhereUsed, Me.barSave, Me.barViewProperties, Me.barViewQueryView, Me.barSaveAs, Me.barWhereUsedQuery, Me.oParentBarContextDocument, Me.barDocument, Me.barDocumentQuery, Me.barViewFlat, Me.barQueryDelete, Me.barViewCells, Me.barViewExceptions, Me.barQueryProperties, Me.barViewConditions, Me.barWeb, Me.barViewMessages, Me.barPrint, Me.barViewDocumetation, Me.barViewWhereUsed, Me.oRecentQueries, Me.barViewSearchResults, Me.barExit, Me.barAbort, Me.barViewToolbarList, Me.lbarQueriesList, Me.barHelp, Me.barAbout, Me.barToggleTechName, Me.barSearch, Me.barSearchNext, Me.barExpand, Me.barCollapse, Me.barExpandAll, Me.barCollapseAll, Me.barOptions, Me.barSelectAllChildren, Me.barDeselectAllChildren, Me.barSelectAllSiblings, Me.barDeselectAllSiblings, Me.oParentBarContextFilter, Me.barTechnicalNameKey, Me.barTechnicalNameKeyText, Me.barTechnicalNameText, Me.barTechnicalNameTextKey, Me.barTechnicalNameUID, Me.oParentBarContextRange, Me.oParentBarContextStructureMember, Me.oParentBarContextError, Me.oParentBarContextErrorHelp, Me.oParentBarContextRowsCols, Me.oParentBarContextEditElement, Me.oParentBarContextNewCell, Me.barNewReference, Me.barSelectAll, Me.oParentBarContextNewCalculated, Me.oParentBarContextNewRestricted, Me.barNewCalculated, Me.barNewRestricted, Me.oParentBarContextInsertIntoFormula, Me.oParentBarContextDeleteFromFormula, Me.barInsertToken, Me.barDeleteToken, Me.barChangeEditDisplay, Me.barSaveElement, Me.barSaveAsElement, Me.barPasteAsChild, Me.oParentBarPredefined, Me.barPredefinedOldQueryDesinger, Me.oParentBarContextProperties, Me.barNewCondition, Me.oParentBarContextConditionArea, Me.barNewException, Me.oParentBarContextExceptionArea, Me.oParentBarContextSave, Me.oParentBarPublish, Me.oBarPublishInBroadcaster, Me.oBarPublishInPortal, Me.oBarPublishInRole, Me.barConstantSelection, Me.barSaveAll, Me.barRefresh})
        Me.oMenuManager.LargeImageList = Nothing
        Me.oMenuManager.PartialMenusResetDelay = 1
        Me.oMenuManager.ResetCustomization = False
        Me.oMenuManager.ShowItemsInCustomizationDialog = False
        Me.oMenuManager.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        '
        'tbarMain
        '
        Me.tbarMain.BarName = "MainMenu"
        Me.tbarMain.BarStyle = CType(58, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarMain.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.oParentBarQuery, Me.oParentBarEdit, Me.oParentBarView, Me.oParentBarTools, Me.oParentBarHelp, Me.oParentBarContextContainer})
        Me.tbarMain.Manager = Me.oMenuManager
        '
        'oParentBarQuery
        '
        Me.oParentBarQuery.CategoryIndex = 0
        Me.oParentBarQuery.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarQuery.ID = "Query"
        Me.oParentBarQuery.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNew, Me.barOpen, Me.barCheck, Me.barSave, Me.barSaveAs, Me.barQueryDelete, Me.barWhereUsedQuery, Me.barDocumentQuery, Me.barQueryProperties, Me.barWeb, Me.barPrint, Me.oParentBarPublish, Me.oRecentQueries, Me.barExit, Me.barAbort})
        Me.oParentBarQuery.PaintStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle)
        Me.oParentBarQuery.SeparatorIndices.AddRange(New Integer() {7, 9, 10})
        Me.oParentBarQuery.Text = "Query"
        '
        'barCheck
        '
        Me.barCheck.CategoryIndex = 3
        Me.barCheck.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCheck.ID = "Check"
        Me.barCheck.Text = "Check"
        '
        'barSaveAs
        '
        Me.barSaveAs.CategoryIndex = 3
        Me.barSaveAs.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSaveAs.ID = "SaveAsQuery"
        Me.barSaveAs.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftS
        Me.barSaveAs.Text = "Save As..."
        '
        'barQueryDelete
        '
        Me.barQueryDelete.CategoryIndex = 3
        Me.barQueryDelete.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barQueryDelete.ID = "DeleteQuery"
        Me.barQueryDelete.Text = "Delete"
        '
        'barWhereUsedQuery
        '
        Me.barWhereUsedQuery.CategoryIndex = 3
        Me.barWhereUsedQuery.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barWhereUsedQuery.ID = "WhereUsedQuery"
        Me.barWhereUsedQuery.Text = "Where Used..."
        '
        'barDocumentQuery
        '
        Me.barDocumentQuery.CategoryIndex = 3
        Me.barDocumentQuery.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDocumentQuery.ID = "DocumentQuery"
        Me.barDocumentQuery.Text = "Documentation"
        '
        'barQueryProperties
        '
        Me.barQueryProperties.CategoryIndex = 3
        Me.barQueryProperties.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barQueryProperties.ID = "PropertiesQuery"
        Me.barQueryProperties.Text = "Query properties"
        '
        'barWeb
        '
        Me.barWeb.CategoryIndex = 3
        Me.barWeb.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barWeb.ID = "Preview"
        Me.barWeb.Shortcut = System.Windows.Forms.Shortcut.CtrlR
        Me.barWeb.Text = "Preview in Web..."
        '
        'barPrint
        '
        Me.barPrint.CategoryIndex = 3
        Me.barPrint.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barPrint.ID = "Print"
        Me.barPrint.Text = "Print..."
        '
        'oParentBarPublish
        '
        Me.oParentBarPublish.CategoryIndex = 5
        Me.oParentBarPublish.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarPublish.ID = "PublishIn"
        Me.oParentBarPublish.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.oBarPublishInRole, Me.oBarPublishInPortal, Me.oBarPublishInBroadcaster})
        Me.oParentBarPublish.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarPublish.Text = "Publish"
        '
        'oBarPublishInRole
        '
        Me.oBarPublishInRole.CategoryIndex = -1
        Me.oBarPublishInRole.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oBarPublishInRole.ID = "PublishInRole"
        Me.oBarPublishInRole.Text = "In Role"
        '
        'oBarPublishInPortal
        '
        Me.oBarPublishInPortal.CategoryIndex = -1
        Me.oBarPublishInPortal.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oBarPublishInPortal.ID = "PublishInPortal"
        Me.oBarPublishInPortal.Text = "In Portal"
        '
        'oBarPublishInBroadcaster
        '
        Me.oBarPublishInBroadcaster.CategoryIndex = -1
        Me.oBarPublishInBroadcaster.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oBarPublishInBroadcaster.ID = "PublishInBroadcaster"
        Me.oBarPublishInBroadcaster.Text = "BEx Broadcaster"
        '
        'oRecentQueries
        '
        Me.oRecentQueries.CategoryIndex = 3
        Me.oRecentQueries.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oRecentQueries.ID = "Recent"
        Me.oRecentQueries.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.lbarQueriesList})
        Me.oRecentQueries.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oRecentQueries.Text = "Recent queries..."
        '
        'lbarQueriesList
        '
        Me.lbarQueriesList.CategoryIndex = 3
        Me.lbarQueriesList.ChildCaptions.AddRange(New String() {"MyQuery [WPQN1]", "Query 2 [WPQT2]", "Neue .NET Query [WPQN2]", "Test Selectionsobjekt [WPSO1]"})
        Me.lbarQueriesList.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbarQueriesList.ID = "RecentList"
        Me.lbarQueriesList.Text = "Recent queries list"
        '
        'barExit
        '
        Me.barExit.CategoryIndex = 3
        Me.barExit.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barExit.ID = "Exit"
        Me.barExit.Shortcut = System.Windows.Forms.Shortcut.CtrlE
        Me.barExit.Text = "Exit and use Query"
        '
        'barAbort
        '
        Me.barAbort.CategoryIndex = 3
        Me.barAbort.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barAbort.ID = "Quit"
        Me.barAbort.Shortcut = System.Windows.Forms.Shortcut.CtrlQ
        Me.barAbort.Text = "Quit"
        '
        'oParentBarEdit
        '
        Me.oParentBarEdit.CategoryIndex = 0
        Me.oParentBarEdit.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarEdit.ID = "Edit"
        Me.oParentBarEdit.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barChangeEditDisplay, Me.barCut, Me.barCopy, Me.barPaste, Me.barRemove, Me.barDelete, Me.barUndo, Me.barRedo})
        Me.oParentBarEdit.SeparatorIndices.AddRange(New Integer() {1, 6})
        Me.oParentBarEdit.Text = "Edit"
        '
        'barChangeEditDisplay
        '
        Me.barChangeEditDisplay.CategoryIndex = 4
        Me.barChangeEditDisplay.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barChangeEditDisplay.ID = "ChangeEditDisplay"
        Me.barChangeEditDisplay.Text = "ChangeEditDisplay"
        '
        'barUndo
        '
        Me.barUndo.CategoryIndex = 4
        Me.barUndo.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barUndo.Enabled = False
        Me.barUndo.ID = "Undo"
        Me.barUndo.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barUndoList})
        Me.barUndo.ParentStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItemStyle)
        Me.barUndo.Shortcut = System.Windows.Forms.Shortcut.CtrlZ
        Me.barUndo.Text = "Undo"
        '
        'barUndoList
        '
        Me.barUndoList.CategoryIndex = 4
        Me.barUndoList.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barUndoList.ID = "UndoList"
        Me.barUndoList.Text = "Undo list"
        Me.barUndoList.UseNumberedList = False
        '
        'barRedo
        '
        Me.barRedo.CategoryIndex = 4
        Me.barRedo.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barRedo.Enabled = False
        Me.barRedo.ID = "Redo"
        Me.barRedo.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barRedoList})
        Me.barRedo.ParentStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItemStyle)
        Me.barRedo.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftZ
        Me.barRedo.Text = "Redo"
        '
        'barRedoList
        '
        Me.barRedoList.CategoryIndex = 4
        Me.barRedoList.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barRedoList.ID = "RedoList"
        Me.barRedoList.PaintStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.PaintStyle)
        Me.barRedoList.Text = "Redo list"
        Me.barRedoList.UseNumberedList = False
        '
        'oParentBarView
        '
        Me.oParentBarView.CategoryIndex = 0
        Me.oParentBarView.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarView.ID = "View"
        Me.oParentBarView.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.oParentBarPredefined, Me.barViewToolbarList, Me.barToggleTechName, Me.barViewProperties, Me.barViewTaskBar, Me.barViewAssistant, Me.barViewInfoProvider, Me.barViewFilter, Me.barViewQueryView, Me.barViewFlat, Me.barViewCells, Me.barViewExceptions, Me.barViewConditions, Me.barViewMessages, Me.barViewWhereUsed, Me.barViewDocumetation, Me.barViewSearchResults, Me.barRefresh})
        Me.oParentBarView.SeparatorIndices.AddRange(New Integer() {1, 2, 3, 6, 13, 17})
        Me.oParentBarView.Text = "View"
        '
        'oParentBarPredefined
        '
        Me.oParentBarPredefined.CategoryIndex = 5
        Me.oParentBarPredefined.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarPredefined.ID = "Predefined"
        Me.oParentBarPredefined.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barPredefinedDefault, Me.barPredefinedOldQueryDesinger})
        Me.oParentBarPredefined.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarPredefined.Text = "Predefined"
        '
        'barPredefinedDefault
        '
        Me.barPredefinedDefault.CategoryIndex = 5
        Me.barPredefinedDefault.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barPredefinedDefault.ID = "PredefinedDefault"
        Me.barPredefinedDefault.Text = "Query Designer default"
        '
        'barPredefinedOldQueryDesinger
        '
        Me.barPredefinedOldQueryDesinger.CategoryIndex = 5
        Me.barPredefinedOldQueryDesinger.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barPredefinedOldQueryDesinger.ID = "PredefinedOldQueryDesigner"
        Me.barPredefinedOldQueryDesinger.Text = "Query Designer 3.x"
        '
        'barViewToolbarList
        '
        Me.barViewToolbarList.CategoryIndex = 5
        Me.barViewToolbarList.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewToolbarList.ID = "ViewToolbarList"
        Me.barViewToolbarList.Text = "Toolbar list"
        '
        'barToggleTechName
        '
        Me.barToggleTechName.CategoryIndex = 7
        Me.barToggleTechName.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barToggleTechName.ID = "TechnicalNameToggle"
        Me.barToggleTechName.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barTechnicalNameText, Me.barTechnicalNameKeyText, Me.barTechnicalNameTextKey, Me.barTechnicalNameKey, Me.barTechnicalNameUID})
        Me.barToggleTechName.ParentStyle = CType(1, Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItemStyle)
        Me.barToggleTechName.Shortcut = System.Windows.Forms.Shortcut.F12
        Me.barToggleTechName.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.barToggleTechName.Text = "Toggle technical name"
        '
        'barTechnicalNameText
        '
        Me.barTechnicalNameText.CategoryIndex = 7
        Me.barTechnicalNameText.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barTechnicalNameText.ID = "TechnicalNameText"
        Me.barTechnicalNameText.Text = "Text"
        '
        'barTechnicalNameKeyText
        '
        Me.barTechnicalNameKeyText.CategoryIndex = 7
        Me.barTechnicalNameKeyText.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barTechnicalNameKeyText.ID = "TechnicalNameKeyText"
        Me.barTechnicalNameKeyText.Text = "[Key] Text"
        '
        'barTechnicalNameTextKey
        '
        Me.barTechnicalNameTextKey.CategoryIndex = 7
        Me.barTechnicalNameTextKey.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barTechnicalNameTextKey.ID = "TechnicalNameTextKey"
        Me.barTechnicalNameTextKey.Text = "Text [Key]"
        '
        'barTechnicalNameKey
        '
        Me.barTechnicalNameKey.CategoryIndex = 7
        Me.barTechnicalNameKey.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barTechnicalNameKey.ID = "TechnicalNameKey"
        Me.barTechnicalNameKey.Text = "[Key]"
        '
        'barTechnicalNameUID
        '
        Me.barTechnicalNameUID.CategoryIndex = 7
        Me.barTechnicalNameUID.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barTechnicalNameUID.ID = "TechnicalNameUID"
        Me.barTechnicalNameUID.Text = "UID"
        '
        'barViewProperties
        '
        Me.barViewProperties.CategoryIndex = 5
        Me.barViewProperties.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewProperties.ID = "ViewProperties"
        Me.barViewProperties.IsDoubleclick = True
        Me.barViewProperties.MergeOrder = 100
        Me.barViewProperties.Shortcut = System.Windows.Forms.Shortcut.CtrlP
        Me.barViewProperties.Text = "Properties"
        '
        'barViewTaskBar
        '
        Me.barViewTaskBar.CategoryIndex = 5
        Me.barViewTaskBar.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewTaskBar.ID = "ViewTaskBar"
        Me.barViewTaskBar.Text = "Tasks"
        '
        'barViewAssistant
        '
        Me.barViewAssistant.CategoryIndex = 5
        Me.barViewAssistant.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewAssistant.ID = "ViewAssistant"
        Me.barViewAssistant.Text = "Assistant"
        '
        'barViewInfoProvider
        '
        Me.barViewInfoProvider.CategoryIndex = 5
        Me.barViewInfoProvider.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewInfoProvider.ID = "ViewInfoProvider"
        Me.barViewInfoProvider.Text = "InfoProvider"
        '
        'barViewFilter
        '
        Me.barViewFilter.CategoryIndex = 5
        Me.barViewFilter.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewFilter.ID = "ViewFilter"
        Me.barViewFilter.Text = "Filter"
        '
        'barViewQueryView
        '
        Me.barViewQueryView.CategoryIndex = 5
        Me.barViewQueryView.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewQueryView.ID = "ViewQueryView"
        Me.barViewQueryView.Text = "Query view"
        '
        'barViewFlat
        '
        Me.barViewFlat.CategoryIndex = 5
        Me.barViewFlat.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewFlat.ID = "ViewFlat"
        Me.barViewFlat.Text = "Tabular view"
        '
        'barViewCells
        '
        Me.barViewCells.CategoryIndex = 5
        Me.barViewCells.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewCells.ID = "ViewCells"
        Me.barViewCells.Text = "Cells"
        '
        'barViewExceptions
        '
        Me.barViewExceptions.CategoryIndex = 5
        Me.barViewExceptions.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewExceptions.ID = "ViewExceptions"
        Me.barViewExceptions.Text = "Exceptions"
        '
        'barViewConditions
        '
        Me.barViewConditions.CategoryIndex = 5
        Me.barViewConditions.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewConditions.ID = "ViewConditions"
        Me.barViewConditions.Text = "Conditions"
        '
        'barViewMessages
        '
        Me.barViewMessages.CategoryIndex = 5
        Me.barViewMessages.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewMessages.ID = "ViewMessages"
        Me.barViewMessages.Text = "Messages"
        '
        'barViewWhereUsed
        '
        Me.barViewWhereUsed.CategoryIndex = 5
        Me.barViewWhereUsed.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewWhereUsed.ID = "ViewWhereUsed"
        Me.barViewWhereUsed.Text = "Where used list"
        '
        'barViewDocumetation
        '
        Me.barViewDocumetation.CategoryIndex = 5
        Me.barViewDocumetation.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewDocumetation.ID = "ViewDocumentation"
        Me.barViewDocumetation.Text = "Documentation"
        '
        'barViewSearchResults
        '
        Me.barViewSearchResults.CategoryIndex = 5
        Me.barViewSearchResults.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barViewSearchResults.ID = "ViewSearchResults"
        Me.barViewSearchResults.Text = "Search results"
        '
        'barRefresh
        '
        Me.barRefresh.CategoryIndex = 5
        Me.barRefresh.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barRefresh.ID = "Refresh"
        Me.barRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.barRefresh.Text = "Refresh"
        '
        'oParentBarTools
        '
        Me.oParentBarTools.CategoryIndex = 0
        Me.oParentBarTools.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarTools.ID = "Extras"
        Me.oParentBarTools.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barSaveAll, Me.barSearch, Me.barSearchNext, Me.barExpand, Me.barCollapse, Me.barOptions})
        Me.oParentBarTools.SeparatorIndices.AddRange(New Integer() {1, 3, 5})
        Me.oParentBarTools.Text = "Extras"
        '
        'barSaveAll
        '
        Me.barSaveAll.CategoryIndex = 7
        Me.barSaveAll.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSaveAll.ID = "SaveAll"
        Me.barSaveAll.Shortcut = System.Windows.Forms.Shortcut.CtrlShiftA
        Me.barSaveAll.Text = "SaveAll"
        '
        'barSearch
        '
        Me.barSearch.CategoryIndex = 7
        Me.barSearch.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSearch.ID = "Search"
        Me.barSearch.Shortcut = System.Windows.Forms.Shortcut.CtrlF
        Me.barSearch.Text = "Search"
        '
        'barSearchNext
        '
        Me.barSearchNext.CategoryIndex = 7
        Me.barSearchNext.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSearchNext.ID = "SearchNext"
        Me.barSearchNext.Shortcut = System.Windows.Forms.Shortcut.F3
        Me.barSearchNext.Text = "Search next"
        '
        'barExpand
        '
        Me.barExpand.CategoryIndex = 8
        Me.barExpand.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barExpand.ID = "Expand"
        Me.barExpand.Text = "Expand"
        '
        'barCollapse
        '
        Me.barCollapse.CategoryIndex = 8
        Me.barCollapse.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCollapse.ID = "Collapse"
        Me.barCollapse.Text = "Collapse"
        '
        'barOptions
        '
        Me.barOptions.CategoryIndex = 7
        Me.barOptions.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barOptions.ID = "Options"
        Me.barOptions.Text = "Options"
        '
        'oParentBarHelp
        '
        Me.oParentBarHelp.CategoryIndex = 0
        Me.oParentBarHelp.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarHelp.ID = "HelpMenu"
        Me.oParentBarHelp.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barHelp, Me.barMessageNavigate, Me.barMessageExplain, Me.oParentBarMessageCorrect, Me.barAbout})
        Me.oParentBarHelp.SeparatorIndices.AddRange(New Integer() {1, 4})
        Me.oParentBarHelp.Text = "Help"
        '
        'barHelp
        '
        Me.barHelp.CategoryIndex = 6
        Me.barHelp.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barHelp.ID = "Help"
        Me.barHelp.Shortcut = System.Windows.Forms.Shortcut.F1
        Me.barHelp.Text = "Query Designer help..."
        '
        'barMessageNavigate
        '
        Me.barMessageNavigate.CategoryIndex = 2
        Me.barMessageNavigate.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barMessageNavigate.ID = "MessageNavigate"
        Me.barMessageNavigate.IsDoubleclick = True
        Me.barMessageNavigate.Text = "Navigate to message source"
        '
        'barMessageExplain
        '
        Me.barMessageExplain.CategoryIndex = 2
        Me.barMessageExplain.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barMessageExplain.ID = "MessageExplain"
        Me.barMessageExplain.IsDoubleclick = True
        Me.barMessageExplain.Text = "Explain this message"
        '
        'oParentBarMessageCorrect
        '
        Me.oParentBarMessageCorrect.CategoryIndex = 2
        Me.oParentBarMessageCorrect.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarMessageCorrect.ID = "MessageCorrect"
        Me.oParentBarMessageCorrect.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barRestrict})
        Me.oParentBarMessageCorrect.Text = "Correction options"
        '
        'barRestrict
        '
        Me.barRestrict.CategoryIndex = 2
        Me.barRestrict.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barRestrict.ID = "SelectValues"
        Me.barRestrict.IsDoubleclick = True
        Me.barRestrict.Text = "Restrict..."
        '
        'barAbout
        '
        Me.barAbout.CategoryIndex = 6
        Me.barAbout.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barAbout.ID = "About"
        Me.barAbout.Text = "About..."
        '
        'oParentBarContextContainer
        '
        Me.oParentBarContextContainer.CategoryIndex = 1
        Me.oParentBarContextContainer.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextContainer.ID = "ContextContainer"
        Me.oParentBarContextContainer.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.oParentBarContext, Me.oParentBarContextCommon, Me.oParentBarContextStructure, Me.oParentBarContextVariable, Me.oParentBarContextFilter, Me.oParentBarContextRange, Me.oParentBarContextStructureMember, Me.oParentBarContextError, Me.oParentBarContextRowsCols, Me.oParentBarContextEditElement, Me.oParentBarContextNewCell, Me.oParentBarContextNewCalculated, Me.oParentBarContextNewRestricted, Me.oParentBarContextInsertIntoFormula, Me.oParentBarContextDeleteFromFormula, Me.oParentBarContextProperties, Me.oParentBarContextConditionArea, Me.oParentBarContextExceptionArea, Me.oParentBarContextSave, Me.oParentBarContextDocument})
        Me.oParentBarContextContainer.Text = "ContextContainer"
        Me.oParentBarContextContainer.Visible = False
        '
        'oParentBarContext
        '
        Me.oParentBarContext.CategoryIndex = 1
        Me.oParentBarContext.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContext.ID = "0"
        Me.oParentBarContext.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContext.Text = "Context"
        '
        'oParentBarContextCommon
        '
        Me.oParentBarContextCommon.CategoryIndex = 1
        Me.oParentBarContextCommon.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextCommon.ID = "&H1"
        Me.oParentBarContextCommon.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barCut, Me.barCopy, Me.barPaste, Me.barPasteAsChild, Me.barRemove, Me.barDelete, Me.oParentBarContextErrorHelp, Me.barWhereUsed})
        Me.oParentBarContextCommon.MergeOrder = 100
        Me.oParentBarContextCommon.SeparatorIndices.AddRange(New Integer() {0, 6, 7})
        Me.oParentBarContextCommon.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextCommon.Text = "ContextCommon"
        '
        'barPasteAsChild
        '
        Me.barPasteAsChild.CategoryIndex = 4
        Me.barPasteAsChild.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barPasteAsChild.ID = "PasteAsChild"
        Me.barPasteAsChild.MergeOrder = 100
        Me.barPasteAsChild.Text = "Paste as child"
        '
        'oParentBarContextErrorHelp
        '
        Me.oParentBarContextErrorHelp.CategoryIndex = 2
        Me.oParentBarContextErrorHelp.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextErrorHelp.ID = "MessageHelp"
        Me.oParentBarContextErrorHelp.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barMessageExplain, Me.oParentBarMessageCorrect})
        Me.oParentBarContextErrorHelp.MergeOrder = 100
        Me.oParentBarContextErrorHelp.Text = "Message help"
        '
        'barWhereUsed
        '
        Me.barWhereUsed.CategoryIndex = 4
        Me.barWhereUsed.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barWhereUsed.ID = "WhereUsed"
        Me.barWhereUsed.MergeOrder = 100
        Me.barWhereUsed.Text = "Where used list"
        '
        'oParentBarContextStructure
        '
        Me.oParentBarContextStructure.CategoryIndex = 1
        Me.oParentBarContextStructure.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextStructure.ID = "&H2"
        Me.oParentBarContextStructure.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewSelection, Me.barNewFormula, Me.barNewFormatter, Me.barSaveElement, Me.barSaveAsElement, Me.barDereference, Me.barSelectAll})
        Me.oParentBarContextStructure.MergeOrder = 10
        Me.oParentBarContextStructure.SeparatorIndices.AddRange(New Integer() {0, 3, 6})
        Me.oParentBarContextStructure.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextStructure.Text = "ContextStructure"
        '
        'barNewSelection
        '
        Me.barNewSelection.CategoryIndex = 2
        Me.barNewSelection.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewSelection.ID = "NewSelection"
        Me.barNewSelection.MergeOrder = 10
        Me.barNewSelection.Text = "New selection"
        '
        'barNewFormula
        '
        Me.barNewFormula.CategoryIndex = 2
        Me.barNewFormula.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewFormula.ID = "NewFormula"
        Me.barNewFormula.MergeOrder = 10
        Me.barNewFormula.Text = "New formula"
        '
        'barNewFormatter
        '
        Me.barNewFormatter.CategoryIndex = 2
        Me.barNewFormatter.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewFormatter.ID = "NewFormatter"
        Me.barNewFormatter.MergeOrder = 10
        Me.barNewFormatter.Text = "New formatter"
        '
        'barSaveElement
        '
        Me.barSaveElement.CategoryIndex = 7
        Me.barSaveElement.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSaveElement.ID = "SaveElement"
        Me.barSaveElement.MergeOrder = 50
        Me.barSaveElement.Text = "Save"
        '
        'barSaveAsElement
        '
        Me.barSaveAsElement.CategoryIndex = 7
        Me.barSaveAsElement.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSaveAsElement.ID = "SaveAsElement"
        Me.barSaveAsElement.MergeOrder = 50
        Me.barSaveAsElement.Text = "Save as..."
        '
        'barDereference
        '
        Me.barDereference.CategoryIndex = 2
        Me.barDereference.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDereference.ID = "Dereference"
        Me.barDereference.MergeOrder = 10
        Me.barDereference.Text = "Remove reference"
        '
        'barSelectAll
        '
        Me.barSelectAll.CategoryIndex = 2
        Me.barSelectAll.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSelectAll.ID = "SelectAll"
        Me.barSelectAll.MergeOrder = 30
        Me.barSelectAll.Shortcut = System.Windows.Forms.Shortcut.CtrlA
        Me.barSelectAll.Text = "Select all"
        '
        'oParentBarContextVariable
        '
        Me.oParentBarContextVariable.CategoryIndex = 1
        Me.oParentBarContextVariable.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextVariable.ID = "&H4"
        Me.oParentBarContextVariable.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewVariable, Me.barEditElement})
        Me.oParentBarContextVariable.SeparatorIndices.AddRange(New Integer() {0})
        Me.oParentBarContextVariable.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextVariable.Text = "ContextVariable"
        '
        'barNewVariable
        '
        Me.barNewVariable.CategoryIndex = 2
        Me.barNewVariable.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewVariable.ID = "NewVariable"
        Me.barNewVariable.MergeOrder = 30
        Me.barNewVariable.Text = "New variable"
        '
        'barEditElement
        '
        Me.barEditElement.CategoryIndex = 2
        Me.barEditElement.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barEditElement.ID = "EditElement"
        Me.barEditElement.IsDoubleclick = True
        Me.barEditElement.MergeOrder = 5
        Me.barEditElement.Text = "Edit..."
        '
        'oParentBarContextFilter
        '
        Me.oParentBarContextFilter.CategoryIndex = 1
        Me.oParentBarContextFilter.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextFilter.ID = "&H8"
        Me.oParentBarContextFilter.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barSaveElement, Me.barSaveAsElement, Me.barDereference})
        Me.oParentBarContextFilter.MergeOrder = 10
        Me.oParentBarContextFilter.SeparatorIndices.AddRange(New Integer() {0})
        Me.oParentBarContextFilter.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextFilter.Text = "ContextFilter"
        '
        'oParentBarContextRange
        '
        Me.oParentBarContextRange.CategoryIndex = 1
        Me.oParentBarContextRange.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextRange.ID = "&H10"
        Me.oParentBarContextRange.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barRestrict, Me.barConstantSelection})
        Me.oParentBarContextRange.SeparatorIndices.AddRange(New Integer() {0, 1})
        Me.oParentBarContextRange.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextRange.Text = "ContextRange"
        '
        'barConstantSelection
        '
        Me.barConstantSelection.CategoryIndex = 2
        Me.barConstantSelection.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barConstantSelection.ID = "ConstantSelection"
        Me.barConstantSelection.IsDoubleclick = True
        Me.barConstantSelection.Text = "Constant selection"
        '
        'oParentBarContextStructureMember
        '
        Me.oParentBarContextStructureMember.CategoryIndex = 1
        Me.oParentBarContextStructureMember.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextStructureMember.ID = "&H20"
        Me.oParentBarContextStructureMember.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewSelection, Me.barNewFormula, Me.barNewFormatter, Me.barSelectAll})
        Me.oParentBarContextStructureMember.SeparatorIndices.AddRange(New Integer() {0, 3})
        Me.oParentBarContextStructureMember.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextStructureMember.Text = "ContextStructureMember"
        '
        'oParentBarContextError
        '
        Me.oParentBarContextError.CategoryIndex = 1
        Me.oParentBarContextError.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextError.ID = "&H40"
        Me.oParentBarContextError.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barMessageNavigate, Me.barMessageExplain, Me.oParentBarMessageCorrect})
        Me.oParentBarContextError.SeparatorIndices.AddRange(New Integer() {2})
        Me.oParentBarContextError.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextError.Text = "ContextMessage"
        Me.oParentBarContextError.Visible = False
        '
        'oParentBarContextRowsCols
        '
        Me.oParentBarContextRowsCols.CategoryIndex = 1
        Me.oParentBarContextRowsCols.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextRowsCols.ID = "&H80"
        Me.oParentBarContextRowsCols.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewStructure})
        Me.oParentBarContextRowsCols.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextRowsCols.Text = "ContextRowsCols"
        '
        'barNewStructure
        '
        Me.barNewStructure.CategoryIndex = 2
        Me.barNewStructure.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewStructure.ID = "NewStructure"
        Me.barNewStructure.MergeOrder = 5
        Me.barNewStructure.Text = "New structure"
        '
        'oParentBarContextEditElement
        '
        Me.oParentBarContextEditElement.CategoryIndex = 1
        Me.oParentBarContextEditElement.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextEditElement.ID = "&H100"
        Me.oParentBarContextEditElement.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barEditElement, Me.barCreateInverseFormulas})
        Me.oParentBarContextEditElement.SeparatorIndices.AddRange(New Integer() {0})
        Me.oParentBarContextEditElement.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextEditElement.Text = "ContextEditElement"
        '
        'barCreateInverseFormulas
        '
        Me.barCreateInverseFormulas.CategoryIndex = 2
        Me.barCreateInverseFormulas.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCreateInverseFormulas.ID = "CreateInverseFormulas"
        Me.barCreateInverseFormulas.MergeOrder = 10
        Me.barCreateInverseFormulas.Text = "Create inverse formulas"
        '
        'oParentBarContextNewCell
        '
        Me.oParentBarContextNewCell.CategoryIndex = 1
        Me.oParentBarContextNewCell.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextNewCell.ID = "&H200"
        Me.oParentBarContextNewCell.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewReference, Me.barNewSelection, Me.barNewFormula})
        Me.oParentBarContextNewCell.SeparatorIndices.AddRange(New Integer() {2})
        Me.oParentBarContextNewCell.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextNewCell.Text = "ContextNewCell"
        '
        'barNewReference
        '
        Me.barNewReference.CategoryIndex = 2
        Me.barNewReference.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewReference.ID = "NewReference"
        Me.barNewReference.IsDoubleclick = True
        Me.barNewReference.MergeOrder = 10
        Me.barNewReference.Text = "New reference"
        '
        'oParentBarContextNewCalculated
        '
        Me.oParentBarContextNewCalculated.CategoryIndex = 1
        Me.oParentBarContextNewCalculated.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextNewCalculated.ID = "&H400"
        Me.oParentBarContextNewCalculated.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewCalculated})
        Me.oParentBarContextNewCalculated.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextNewCalculated.Text = "ContextNewCalculated"
        '
        'barNewCalculated
        '
        Me.barNewCalculated.CategoryIndex = 2
        Me.barNewCalculated.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewCalculated.ID = "NewCalculated"
        Me.barNewCalculated.MergeOrder = 20
        Me.barNewCalculated.Text = "New calculated keyfigure"
        '
        'oParentBarContextNewRestricted
        '
        Me.oParentBarContextNewRestricted.CategoryIndex = 1
        Me.oParentBarContextNewRestricted.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextNewRestricted.ID = "&H800"
        Me.oParentBarContextNewRestricted.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewRestricted})
        Me.oParentBarContextNewRestricted.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextNewRestricted.Text = "ContextNewRestricted"
        '
        'barNewRestricted
        '
        Me.barNewRestricted.CategoryIndex = 2
        Me.barNewRestricted.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewRestricted.ID = "NewRestricted"
        Me.barNewRestricted.MergeOrder = 30
        Me.barNewRestricted.Text = "New restricted keyfigure"
        '
        'oParentBarContextInsertIntoFormula
        '
        Me.oParentBarContextInsertIntoFormula.CategoryIndex = 1
        Me.oParentBarContextInsertIntoFormula.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextInsertIntoFormula.ID = "&H1000"
        Me.oParentBarContextInsertIntoFormula.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barInsertToken})
        Me.oParentBarContextInsertIntoFormula.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextInsertIntoFormula.Text = "ContextInsertIntoFormula"
        '
        'barInsertToken
        '
        Me.barInsertToken.CategoryIndex = 2
        Me.barInsertToken.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barInsertToken.ID = "InsertToken"
        Me.barInsertToken.IsDoubleclick = True
        Me.barInsertToken.MergeOrder = 1
        Me.barInsertToken.Text = "Insert into formula"
        '
        'oParentBarContextDeleteFromFormula
        '
        Me.oParentBarContextDeleteFromFormula.CategoryIndex = 1
        Me.oParentBarContextDeleteFromFormula.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextDeleteFromFormula.ID = "&H20000"
        Me.oParentBarContextDeleteFromFormula.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barCut, Me.barCopy, Me.barPaste, Me.barDeleteToken})
        Me.oParentBarContextDeleteFromFormula.SeparatorIndices.AddRange(New Integer() {3})
        Me.oParentBarContextDeleteFromFormula.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextDeleteFromFormula.Text = "ContextDeleteFromFormula"
        '
        'barDeleteToken
        '
        Me.barDeleteToken.CategoryIndex = 2
        Me.barDeleteToken.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDeleteToken.ID = "DeleteToken"
        Me.barDeleteToken.MergeOrder = 10
        Me.barDeleteToken.Text = "Remove from formula"
        '
        'oParentBarContextProperties
        '
        Me.oParentBarContextProperties.CategoryIndex = 1
        Me.oParentBarContextProperties.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextProperties.ID = "&H2000"
        Me.oParentBarContextProperties.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barViewProperties})
        Me.oParentBarContextProperties.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextProperties.Text = "ContextProperties"
        '
        'oParentBarContextConditionArea
        '
        Me.oParentBarContextConditionArea.CategoryIndex = 1
        Me.oParentBarContextConditionArea.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextConditionArea.ID = "&H4000"
        Me.oParentBarContextConditionArea.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewCondition})
        Me.oParentBarContextConditionArea.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextConditionArea.Text = "ContextConditionArea"
        '
        'barNewCondition
        '
        Me.barNewCondition.CategoryIndex = 2
        Me.barNewCondition.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewCondition.ID = "NewCondition"
        Me.barNewCondition.MergeOrder = 10
        Me.barNewCondition.Text = "New condition"
        '
        'oParentBarContextExceptionArea
        '
        Me.oParentBarContextExceptionArea.CategoryIndex = 1
        Me.oParentBarContextExceptionArea.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextExceptionArea.ID = "&H8000"
        Me.oParentBarContextExceptionArea.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNewException})
        Me.oParentBarContextExceptionArea.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextExceptionArea.Text = "ContextExceptionArea"
        '
        'barNewException
        '
        Me.barNewException.CategoryIndex = 2
        Me.barNewException.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barNewException.ID = "NewException"
        Me.barNewException.MergeOrder = 10
        Me.barNewException.Text = "New exception"
        '
        'oParentBarContextSave
        '
        Me.oParentBarContextSave.CategoryIndex = 1
        Me.oParentBarContextSave.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextSave.ID = "&H10000"
        Me.oParentBarContextSave.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barSaveElement})
        Me.oParentBarContextSave.SeparatorIndices.AddRange(New Integer() {0})
        Me.oParentBarContextSave.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextSave.Text = "ContextSave"
        '
        'oParentBarContextDocument
        '
        Me.oParentBarContextDocument.CategoryIndex = 1
        Me.oParentBarContextDocument.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.oParentBarContextDocument.ID = "&H40000"
        Me.oParentBarContextDocument.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barDocument})
        Me.oParentBarContextDocument.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oParentBarContextDocument.Text = "ContextDocument"
        '
        'barDocument
        '
        Me.barDocument.CategoryIndex = 3
        Me.barDocument.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDocument.ID = "Document"
        Me.barDocument.MergeOrder = 200
        Me.barDocument.Text = "Documentation"
        '
        'tbarStandard
        '
        Me.tbarStandard.AllowCustomizing = False
        Me.tbarStandard.BarName = "Standard"
        Me.tbarStandard.BarStyle = CType(72, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarStandard.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNew, Me.barOpen, Me.barSave, Me.barSaveAll, Me.barWeb, Me.barCheck, Me.barQueryProperties, Me.barCut, Me.barCopy, Me.barPaste, Me.barUndo, Me.barRedo, Me.barSearch, Me.barSearchNext})
        Me.tbarStandard.Manager = Me.oMenuManager
        Me.tbarStandard.SeparatorIndices.AddRange(New Integer() {4, 7})
        '
        'tbarView
        '
        Me.tbarView.AllowCustomizing = False
        Me.tbarView.BarName = "View"
        Me.tbarView.BarStyle = CType(72, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarView.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barViewInfoProvider, Me.barViewFilter, Me.barViewQueryView, Me.barViewFlat, Me.barViewCells, Me.barViewConditions, Me.barViewExceptions, Me.barViewProperties, Me.barViewTaskBar, Me.barViewMessages, Me.barViewWhereUsed, Me.barViewDocumetation, Me.barToggleTechName})
        Me.tbarView.Manager = Me.oMenuManager
        Me.tbarView.SeparatorIndices.AddRange(New Integer() {1, 7, 9, 11, 12})
        '
        'tbarQuery
        '
        Me.tbarQuery.AllowCustomizing = False
        Me.tbarQuery.BarName = "Actions"
        Me.tbarQuery.BarStyle = CType(72, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarQuery.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barNew, Me.barOpen, Me.barSave, Me.barSaveAs, Me.barQueryDelete, Me.barWhereUsedQuery, Me.barDocumentQuery})
        Me.tbarQuery.Manager = Me.oMenuManager
        '
        'tbarEdit
        '
        Me.tbarEdit.AllowCustomizing = False
        Me.tbarEdit.BarName = "Edit"
        Me.tbarEdit.BarStyle = CType(72, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarEdit.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barCut, Me.barCopy, Me.barPaste, Me.barRemove, Me.barDelete, Me.barUndo, Me.barRedo})
        Me.tbarEdit.Manager = Me.oMenuManager
        Me.tbarEdit.SeparatorIndices.AddRange(New Integer() {5, 7})
        '
        'tbarExtras
        '
        Me.tbarExtras.AllowCustomizing = False
        Me.tbarExtras.BarName = "Extras"
        Me.tbarExtras.BarStyle = CType(72, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tbarExtras.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barSearch, Me.barSearchNext, Me.barExpand, Me.barCollapse, Me.barToggleTechName, Me.barHelp})
        Me.tbarExtras.Manager = Me.oMenuManager
        Me.tbarExtras.SeparatorIndices.AddRange(New Integer() {2, 4, 5})
        '
        'tBarEditElement
        '
        Me.tBarEditElement.AllowCustomizing = False
        Me.tBarEditElement.AllowHiding = False
        Me.tBarEditElement.AllowItemsReorderOnShrunk = False
        Me.tBarEditElement.BarName = "EditElement"
        Me.tBarEditElement.BarStyle = CType(64, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tBarEditElement.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barChangeEditDisplay, Me.barSaveElement, Me.barToggleTechName})
        Me.tBarEditElement.Manager = Me.oMenuManager
        Me.tBarEditElement.SeparatorIndices.AddRange(New Integer() {2})
        '
        'tBarExit
        '
        Me.tBarExit.AllowCustomizing = False
        Me.tBarExit.BarName = "Exit"
        Me.tBarExit.BarStyle = CType(65, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle)
        Me.tBarExit.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.barExit, Me.barAbort})
        Me.tBarExit.Manager = Me.oMenuManager
        '
        'barEditVariable
        '
        Me.barEditVariable.CategoryIndex = 2
        Me.barEditVariable.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barEditVariable.ID = "EditVariable"
        Me.barEditVariable.MergeOrder = 5
        Me.barEditVariable.Text = "Edit variable"
        '
        'barExpandAll
        '
        Me.barExpandAll.CategoryIndex = 8
        Me.barExpandAll.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barExpandAll.ID = "ExpandAll"
        Me.barExpandAll.Text = "Expand all"
        '
        'barCollapseAll
        '
        Me.barCollapseAll.CategoryIndex = 8
        Me.barCollapseAll.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barCollapseAll.ID = "CollapseAll"
        Me.barCollapseAll.Text = "Collapse all"
        '
        'barSelectAllChildren
        '
        Me.barSelectAllChildren.CategoryIndex = 8
        Me.barSelectAllChildren.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSelectAllChildren.ID = "SelectAllChildren"
        Me.barSelectAllChildren.Text = "Select all children"
        '
        'barDeselectAllChildren
        '
        Me.barDeselectAllChildren.CategoryIndex = 8
        Me.barDeselectAllChildren.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDeselectAllChildren.ID = "DeselectAllChildren"
        Me.barDeselectAllChildren.Text = "Deselect all children"
        '
        'barSelectAllSiblings
        '
        Me.barSelectAllSiblings.CategoryIndex = 8
        Me.barSelectAllSiblings.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barSelectAllSiblings.ID = "SelectAllSiblings"
        Me.barSelectAllSiblings.Text = "Select all siblings"
        '
        'barDeselectAllSiblings
        '
        Me.barDeselectAllSiblings.CategoryIndex = 8
        Me.barDeselectAllSiblings.CustomTextFont = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.barDeselectAllSiblings.ID = "DeselectAllSiblings"
        Me.barDeselectAllSiblings.Text = "Deselect all siblings"
        '
        'oContextMenu
        '
        Me.oContextMenu.ParentBarItem = Me.oParentBarContext
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oButtonRestoreDefault
        '
        Me.oButtonRestoreDefault.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oButtonRestoreDefault.Appearance = CType(3, Syncfusion.Windows.Forms.ButtonAppearance)
        Me.oButtonRestoreDefault.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonRestoreDefault.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonRestoreDefault.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.oButtonRestoreDefault.InheritVisible = False
        Me.oButtonRestoreDefault.IsMouseDown = False
        Me.oButtonRestoreDefault.Location = New System.Drawing.Point(20, 144)
        Me.oButtonRestoreDefault.Name = "oButtonRestoreDefault"
        Me.oButtonRestoreDefault.PresentationStyle = dramevel.bi.et.QueryDesigner.QDiButtonCommand.Presentation.Text
        Me.oButtonRestoreDefault.Size = New System.Drawing.Size(936, 32)
        Me.oButtonRestoreDefault.TabIndex = 40
        Me.oButtonRestoreDefault.Text = "Press here to restore standard view"
        Me.oButtonRestoreDefault.UseVisualStyle = False
        '
        'oTextRestoreHint
        '
        Me.oTextRestoreHint.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextRestoreHint.Location = New System.Drawing.Point(0, 184)
        Me.oTextRestoreHint.Name = "oTextRestoreHint"
        Me.oTextRestoreHint.Size = New System.Drawing.Size(976, 13)
        Me.oTextRestoreHint.TabIndex = 41
        Me.oTextRestoreHint.Text = "Use menu ""View->Predefined"" to restore other views"
        Me.oTextRestoreHint.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'QDfMain
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(976, 678)
        Me.Controls.Add(Me.oInfoProvider)
        Me.Controls.Add(Me.oFilter)
        Me.Controls.Add(Me.oQueryView)
        Me.Controls.Add(Me.oTabularView)
        Me.Controls.Add(Me.oCells)
        Me.Controls.Add(Me.oConditions)
        Me.Controls.Add(Me.oExceptions)
        Me.Controls.Add(Me.oDocuments)
        Me.Controls.Add(Me.oMessageList)
        Me.Controls.Add(Me.oWhereUsed)
        Me.Controls.Add(Me.lstSearch)
        Me.Controls.Add(Me.oAssistant)
        Me.Controls.Add(Me.oTaskBar)
        Me.Controls.Add(Me.oHostProperties)
        Me.Controls.Add(Me.oTextRestoreHint)
        Me.Controls.Add(Me.oButtonRestoreDefault)
        Me.Controls.Add(Me.StatusBarAdv1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "QDfMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Query Designer"
        CType(Me.oConditions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oExceptions, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oWhereUsed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTabularView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oMessageList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oHostProperties.ResumeLayout(False)
        CType(Me.oInfoProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oCells.ResumeLayout(False)
        CType(Me.oCell, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCellExternal, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarAdv1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusBarAdv1.ResumeLayout(False)
        CType(Me.StatusBarAdvPanel1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StatusBarAdvPanel2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oMenuManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
