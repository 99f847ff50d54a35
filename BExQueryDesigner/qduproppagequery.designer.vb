Option Strict Off
Option Explicit On
Partial Class QDuPropPageQuery
    Inherits QDuPropPageBase
#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDuPropPageQuery))
        Me.oTabControl = New System.Windows.Forms.TabControl
        Me.oPageGeneral = New QDiTabPage
        Me.oTextBoxDescription = New QDuPropItemTextBoxEdit()
        Me.oGroupGeneral = New QDiGroupBox
        Me.oTextBoxTechnicalName = New QDuPropItemTextBoxEdit()
        Me.oTextBoxInfoProvider = New QDuPropItemTextBoxEdit()
        Me.oTextBoxKeyDate = New QDuPropItemTextBoxNamedObject()
        Me.oLastChangedSpacer = New System.Windows.Forms.Panel
        Me.oGroupLastChanged = New QDiGroupBox
        Me.oLastChanged = New QDiLabel
        Me.oPageVariableOrder = New QDiTabPage
        Me.oDefaultGroupVariableOrder = New QDuPropItemDefaultGroup()
        Me.oGroupVariableOrder = New QDiGroupBox
        Me.oPanelVariableOrder = New System.Windows.Forms.Panel
        Me.oButtonVariableOrderDown = New QDiButtonCommand
        Me.oPanelButtonUpDownSpacer = New System.Windows.Forms.Panel
        Me.oButtonVariableOrderUp = New QDiButtonCommand
        Me.oTreeVariableOrder = New QDuHeaderTree
        Me.oPageDisplay = New QDiTabPage
        Me.oDefaultGroupDisplayOptions = New QDuPropItemDefaultGroup()
        Me.oGroupDisplayOptions = New QDiGroupBox
        Me.oCheckBoxShowStyles = New QDuPropItemCheckBox()
        Me.oCheckBoxShowMultiTxt = New QDuPropItemCheckBox()
        Me.oCheckBoxShowFormats = New QDuPropItemCheckBox()
        Me.oCheckBoxShowBorUrl = New QDuPropItemCheckBox()
        Me.oDefaultGroupDocumentLinks = New QDuPropItemDefaultGroup()
        Me.oGroupDocumentLinks = New QDiGroupBox
        Me.oCheckBoxShowDocuLinksInfoProvider = New QDuPropItemCheckBox()
        Me.oCheckBoxShowDocuLinksMaster = New QDuPropItemCheckBox()
        Me.oCheckBoxShowDocuLinksMeta = New QDuPropItemCheckBox()
        Me.oPageRowsCols = New QDiTabPage
        Me.oGroupResultPosition = New QDiGroupBox
        Me.oRadioResultRows = New QDuPropItemRadioButton()
        Me.oRadioResultCols = New QDuPropItemRadioButton()
        Me.oGroupZeroSuppression = New QDiGroupBox
        Me.oZeroSuppression = New QDuPropItemRadioButton()
        Me.oZeroSuppressionUsage = New QDuPropItemRadioButton()
        Me.oZeroSuppressionVisualization = New System.Windows.Forms.PictureBox()
        Me.oPageValuePresentation = New QDiTabPage
        Me.oSignPresentation = New QDuPropItemRadioButtonKeyed()
        Me.oGroupZeroPresentation = New QDuPropItemDefaultGroup()
        Me.oGroupConstantSelection = New QDiGroupBox
        Me.oZeroPresentation = New QDuPropItemComboBoxKeyed()
        Me.oZeroString = New QDuPropItemTextBoxEdit()
        Me.oPagePlanning = New QDiTabPage
        Me.oLabelPlanning = New QDiLabel
        Me.oDefaultInputMode = New QDuPropItemDefaultGroup()
        Me.oGroupInputMode = New QDiGroupBox
        Me.oInputMode = New QDuPropItemCheckBox()
        Me.oPageExtended = New QDiTabPage
        Me.oUID = New QDuPropItemTextBoxEdit()
        Me.oDefaultRfcSupport = New QDuPropItemDefaultGroup()
        Me.oGroupRfcSupport = New QDiGroupBox
        Me.oRfcSupport = New QDuPropItemCheckBox()
        Me.oTextBoxActualData = New QDuPropItemComboBoxVariable()
        Me.oTextBoxAddNLS = New QDuPropItemComboBoxVariable()
        Me.oLayoutGeneral = New QDdLayoutProperty(Me.components)
        Me.oLayoutDisplay = New QDdLayoutProperty(Me.components)
        Me.oLayoutVariableOrder = New QDdLayoutProperty(Me.components)
        Me.oLayoutRowsCols = New QDdLayoutProperty(Me.components)
        Me.oLayoutCells = New QDdLayoutProperty(Me.components)
        Me.oEventDispatcher = New QDdEventDispatcher(Me.components)
        Me.oLayoutExtended = New QDdLayoutProperty(Me.components)
        Me.oLayoutPlanning = New QDdLayoutProperty(Me.components)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oTabControl.SuspendLayout()
        Me.oPageGeneral.SuspendLayout()
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupGeneral.SuspendLayout()
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxInfoProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxKeyDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupLastChanged.SuspendLayout()
        Me.oPageVariableOrder.SuspendLayout()
        CType(Me.oDefaultGroupVariableOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultGroupVariableOrder.SuspendLayout()
        CType(Me.oGroupVariableOrder.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupVariableOrder.SuspendLayout()
        Me.oPanelVariableOrder.SuspendLayout()
        CType(Me.oTreeVariableOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageDisplay.SuspendLayout()
        CType(Me.oDefaultGroupDisplayOptions, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultGroupDisplayOptions.SuspendLayout()
        CType(Me.oGroupDisplayOptions.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDisplayOptions.SuspendLayout()
        CType(Me.oCheckBoxShowStyles, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckBoxShowMultiTxt, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckBoxShowFormats, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckBoxShowBorUrl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultGroupDocumentLinks, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultGroupDocumentLinks.SuspendLayout()
        CType(Me.oGroupDocumentLinks.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupDocumentLinks.SuspendLayout()
        CType(Me.oCheckBoxShowDocuLinksInfoProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckBoxShowDocuLinksMaster, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oCheckBoxShowDocuLinksMeta, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageRowsCols.SuspendLayout()
        CType(Me.oGroupResultPosition.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupResultPosition.SuspendLayout()
        CType(Me.oRadioResultRows, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRadioResultCols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupZeroSuppression.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupZeroSuppression.SuspendLayout()
        CType(Me.oZeroSuppression, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oZeroSuppressionUsage, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oZeroSuppressionVisualization, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageValuePresentation.SuspendLayout()
        CType(Me.oSignPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oGroupZeroPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupZeroPresentation.SuspendLayout()
        CType(Me.oGroupConstantSelection.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupConstantSelection.SuspendLayout()
        CType(Me.oZeroPresentation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oZeroString, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPagePlanning.SuspendLayout()
        CType(Me.oDefaultInputMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultInputMode.SuspendLayout()
        CType(Me.oGroupInputMode.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupInputMode.SuspendLayout()
        CType(Me.oInputMode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oPageExtended.SuspendLayout()
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oDefaultRfcSupport, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oDefaultRfcSupport.SuspendLayout()
        CType(Me.oGroupRfcSupport.GroupLayout, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.oGroupRfcSupport.SuspendLayout()
        CType(Me.oRfcSupport, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxActualData, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oTextBoxAddNLS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutVariableOrder, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutRowsCols, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutCells, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutExtended, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oTabControl
        '
        Me.oTabControl.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTabControl.Controls.Add(Me.oPageGeneral)
        Me.oTabControl.Controls.Add(Me.oPageVariableOrder)
        Me.oTabControl.Controls.Add(Me.oPageDisplay)
        Me.oTabControl.Controls.Add(Me.oPageRowsCols)
        Me.oTabControl.Controls.Add(Me.oPageValuePresentation)
        Me.oTabControl.Controls.Add(Me.oPagePlanning)
        Me.oTabControl.Controls.Add(Me.oPageExtended)
        Me.oTabControl.HotTrack = True
        Me.oTabControl.Location = New System.Drawing.Point(0, 0)
        Me.oTabControl.Multiline = True
        Me.oTabControl.Name = "oTabControl"
        Me.oTabControl.Padding = New System.Drawing.Point(0, 0)
        Me.oTabControl.SelectedIndex = 0
        Me.oTabControl.Size = New System.Drawing.Size(210, 444)
        Me.oTabControl.TabIndex = 0
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Controls.Add(Me.oTextBoxDescription)
        Me.oPageGeneral.Controls.Add(Me.oGroupGeneral)
        Me.oPageGeneral.Controls.Add(Me.oTextBoxKeyDate)
        Me.oPageGeneral.Controls.Add(Me.oLastChangedSpacer)
        Me.oPageGeneral.Controls.Add(Me.oGroupLastChanged)
        Me.oPageGeneral.Location = New System.Drawing.Point(4, 58)
        Me.oPageGeneral.Name = "oPageGeneral"
        Me.oPageGeneral.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageGeneral.Size = New System.Drawing.Size(202, 382)
        Me.oPageGeneral.TabIndex = 0
        Me.oPageGeneral.Text = "General"
        '
        'oTextBoxDescription
        '
        Me.oTextBoxDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxDescription.CheckInteger = False
        Me.oTextBoxDescription.CheckTechnicalName = False
        Me.oTextBoxDescription.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxDescription.EditText = ""
        Me.oTextBoxDescription.ErrorProvider = Nothing
        Me.oTextBoxDescription.GlobalDefault = Nothing
        Me.oTextBoxDescription.GroupRendering = True
        Me.oTextBoxDescription.IsNumber = False
        Me.oTextBoxDescription.Location = New System.Drawing.Point(5, 5)
        Me.oTextBoxDescription.Name = "oTextBoxDescription"
        Me.oTextBoxDescription.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxDescription.PreventChangedEvent = False
        Me.oTextBoxDescription.Size = New System.Drawing.Size(192, 38)
        Me.oTextBoxDescription.TabIndex = 0
        Me.oTextBoxDescription.Text = "Description"
        Me.oTextBoxDescription.TextDefault = "Use precalculated default text"
        Me.oTextBoxDescription.WithDefault = False
        '
        'oGroupGeneral
        '
        Me.oGroupGeneral.Controls.Add(Me.oTextBoxTechnicalName)
        Me.oGroupGeneral.Controls.Add(Me.oTextBoxInfoProvider)
        Me.oGroupGeneral.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupGeneral.GroupLayout.MinimumItemWidth = 200
        Me.oGroupGeneral.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupGeneral.Location = New System.Drawing.Point(5, 48)
        Me.oGroupGeneral.Name = "oGroupGeneral"
        Me.oGroupGeneral.Size = New System.Drawing.Size(192, 81)
        Me.oGroupGeneral.TabIndex = 1
        Me.oGroupGeneral.Text = "oGroupGeneral"
        '
        'oTextBoxTechnicalName
        '
        Me.oTextBoxTechnicalName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxTechnicalName.CheckInteger = False
        Me.oTextBoxTechnicalName.CheckTechnicalName = False
        Me.oTextBoxTechnicalName.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxTechnicalName.EditText = ""
        Me.oTextBoxTechnicalName.ErrorProvider = Nothing
        Me.oTextBoxTechnicalName.GlobalDefault = Nothing
        Me.oTextBoxTechnicalName.GroupRendering = True
        Me.oTextBoxTechnicalName.IsNumber = False
        Me.oTextBoxTechnicalName.Location = New System.Drawing.Point(0, 0)
        Me.oTextBoxTechnicalName.Name = "oTextBoxTechnicalName"
        Me.oTextBoxTechnicalName.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxTechnicalName.PreventChangedEvent = False
        Me.oTextBoxTechnicalName.ReadOnly = True
        Me.oTextBoxTechnicalName.Size = New System.Drawing.Size(192, 38)
        Me.oTextBoxTechnicalName.TabIndex = 0
        Me.oTextBoxTechnicalName.Text = "Technical name"
        Me.oTextBoxTechnicalName.ToUpper = True
        Me.oTextBoxTechnicalName.WithDefault = False
        Me.oTextBoxTechnicalName.WithVariables = False
        '
        'oTextBoxInfoProvider
        '
        Me.oTextBoxInfoProvider.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxInfoProvider.CheckInteger = False
        Me.oTextBoxInfoProvider.CheckTechnicalName = False
        Me.oTextBoxInfoProvider.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxInfoProvider.EditText = ""
        Me.oTextBoxInfoProvider.ErrorProvider = Nothing
        Me.oTextBoxInfoProvider.GlobalDefault = Nothing
        Me.oTextBoxInfoProvider.GroupRendering = True
        Me.oTextBoxInfoProvider.IsNumber = False
        Me.oTextBoxInfoProvider.Location = New System.Drawing.Point(0, 43)
        Me.oTextBoxInfoProvider.Name = "oTextBoxInfoProvider"
        Me.oTextBoxInfoProvider.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxInfoProvider.PreventChangedEvent = False
        Me.oTextBoxInfoProvider.ReadOnly = True
        Me.oTextBoxInfoProvider.Size = New System.Drawing.Size(192, 38)
        Me.oTextBoxInfoProvider.TabIndex = 1
        Me.oTextBoxInfoProvider.Text = "InfoProvider"
        Me.oTextBoxInfoProvider.WithDefault = False
        Me.oTextBoxInfoProvider.WithVariables = False
        '
        'oTextBoxKeyDate
        '
        Me.oTextBoxKeyDate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTextBoxKeyDate.CheckInteger = False
        Me.oTextBoxKeyDate.CheckTechnicalName = False
        Me.oTextBoxKeyDate.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oTextBoxKeyDate.EditText = ""
        Me.oTextBoxKeyDate.ErrorProvider = Nothing
        Me.oTextBoxKeyDate.GlobalDefault = Nothing
        Me.oTextBoxKeyDate.GroupRendering = True
        Me.oTextBoxKeyDate.IsConstant = False
        Me.oTextBoxKeyDate.IsNumber = False
        Me.oLayoutGeneral.SetLayoutExtension(Me.oTextBoxKeyDate, New QDhLayoutExtension(False, 200, 0, 0, 0, 0, False, False))
        Me.oTextBoxKeyDate.Location = New System.Drawing.Point(5, 134)
        Me.oTextBoxKeyDate.Name = "oTextBoxKeyDate"
        Me.oTextBoxKeyDate.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oTextBoxKeyDate.PreventChangedEvent = False
        Me.oTextBoxKeyDate.Size = New System.Drawing.Size(192, 55)
        Me.oTextBoxKeyDate.TabIndex = 2
        Me.oTextBoxKeyDate.Text = "Key date"
        Me.oTextBoxKeyDate.TextDefault = "Use default date"
        Me.oTextBoxKeyDate.Value = Nothing
        Me.oTextBoxKeyDate.WithF4 = True
        '
        'oLastChangedSpacer
        '
        Me.oLastChangedSpacer.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oLayoutGeneral.SetLayoutExtension(Me.oLastChangedSpacer, New QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oLastChangedSpacer.Location = New System.Drawing.Point(5, 299)
        Me.oLastChangedSpacer.Name = "oLastChangedSpacer"
        Me.oLastChangedSpacer.Size = New System.Drawing.Size(192, 8)
        Me.oLastChangedSpacer.TabIndex = 4
        '
        'oGroupLastChanged
        '
        Me.oGroupLastChanged.Controls.Add(Me.oLastChanged)
        Me.oGroupLastChanged.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.oGroupLastChanged.GroupLabelDisplay = True
        Me.oGroupLastChanged.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupLastChanged.GroupLayout.MinimumItemWidth = 200
        Me.oGroupLastChanged.GroupTextColor = System.Drawing.Color.Transparent
        Me.oLayoutGeneral.SetLayoutExtension(Me.oGroupLastChanged, New QDhLayoutExtension(True, 200, 0, 0, 0, 0, False, False))
        Me.oGroupLastChanged.Location = New System.Drawing.Point(5, 307)
        Me.oGroupLastChanged.Name = "oGroupLastChanged"
        Me.oGroupLastChanged.Padding = New System.Windows.Forms.Padding(5, 1, 1, 1)
        Me.oGroupLastChanged.Size = New System.Drawing.Size(192, 53)
        Me.oGroupLastChanged.TabIndex = 3
        Me.oGroupLastChanged.Text = "Last Changed On/By"
        '
        'oLastChanged
        '
        Me.oLastChanged.Location = New System.Drawing.Point(5, 14)
        Me.oLastChanged.Name = "oLastChanged"
        Me.oLastChanged.Size = New System.Drawing.Size(186, 38)
        Me.oLastChanged.TabIndex = 0
        Me.oLastChanged.Text = "owner, lastchangedby, lastchangedon"
        '
        'oPageVariableOrder
        '
        Me.oPageVariableOrder.Controls.Add(Me.oDefaultGroupVariableOrder)
        Me.oPageVariableOrder.Location = New System.Drawing.Point(4, 58)
        Me.oPageVariableOrder.Name = "oPageVariableOrder"
        Me.oPageVariableOrder.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageVariableOrder.Size = New System.Drawing.Size(202, 382)
        Me.oPageVariableOrder.TabIndex = 1
        Me.oPageVariableOrder.Text = "Variable order"
        '
        'oDefaultGroupVariableOrder
        '
        Me.oDefaultGroupVariableOrder.Checked = False
        Me.oDefaultGroupVariableOrder.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultGroupVariableOrder.Controls.Add(Me.oGroupVariableOrder)
        Me.oDefaultGroupVariableOrder.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oDefaultGroupVariableOrder.ErrorProvider = Nothing
        Me.oDefaultGroupVariableOrder.GlobalDefault = Nothing
        Me.oDefaultGroupVariableOrder.GroupRendering = True
        Me.oDefaultGroupVariableOrder.LayoutDirection = QDeLayoutDirection.None
        Me.oDefaultGroupVariableOrder.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultGroupVariableOrder.Name = "oDefaultGroupVariableOrder"
        Me.oDefaultGroupVariableOrder.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultGroupVariableOrder.PreventChangedEvent = False
        Me.oDefaultGroupVariableOrder.ResizeContainer = False
        Me.oDefaultGroupVariableOrder.Size = New System.Drawing.Size(192, 372)
        Me.oDefaultGroupVariableOrder.TabIndex = 18
        Me.oDefaultGroupVariableOrder.Text = "Variable Order"
        Me.oDefaultGroupVariableOrder.ThreeState = False
        Me.oDefaultGroupVariableOrder.WithDefault = False
        '
        'oGroupVariableOrder
        '
        Me.oGroupVariableOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupVariableOrder.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupVariableOrder.Controls.Add(Me.oPanelVariableOrder)
        Me.oGroupVariableOrder.Controls.Add(Me.oTreeVariableOrder)
        Me.oGroupVariableOrder.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupVariableOrder.GroupLayout.ResizeContainer = False
        Me.oGroupVariableOrder.GroupTextColor = System.Drawing.Color.Transparent
        Me.oGroupVariableOrder.Location = New System.Drawing.Point(2, 15)
        Me.oGroupVariableOrder.Name = "oGroupVariableOrder"
        Me.oGroupVariableOrder.Size = New System.Drawing.Size(190, 357)
        Me.oGroupVariableOrder.TabIndex = 7
        Me.oGroupVariableOrder.Text = "QDuGroupBox1"
        '
        'oPanelVariableOrder
        '
        Me.oPanelVariableOrder.Controls.Add(Me.oButtonVariableOrderDown)
        Me.oPanelVariableOrder.Controls.Add(Me.oPanelButtonUpDownSpacer)
        Me.oPanelVariableOrder.Controls.Add(Me.oButtonVariableOrderUp)
        Me.oPanelVariableOrder.Dock = System.Windows.Forms.DockStyle.Top
        Me.oPanelVariableOrder.Location = New System.Drawing.Point(0, 0)
        Me.oPanelVariableOrder.Name = "oPanelVariableOrder"
        Me.oPanelVariableOrder.Padding = New System.Windows.Forms.Padding(5)
        Me.oPanelVariableOrder.Size = New System.Drawing.Size(190, 32)
        Me.oPanelVariableOrder.TabIndex = 15
        '
        'oButtonVariableOrderDown
        '
        Me.oButtonVariableOrderDown.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oButtonVariableOrderDown.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonVariableOrderDown.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonVariableOrderDown.Dock = System.Windows.Forms.DockStyle.Left
        Me.oButtonVariableOrderDown.ImageAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.oButtonVariableOrderDown.IsMouseDown = False
        Me.oButtonVariableOrderDown.Location = New System.Drawing.Point(64, 5)
        Me.oButtonVariableOrderDown.Name = "oButtonVariableOrderDown"
        Me.oButtonVariableOrderDown.PresentationStyle = QDiButtonCommand.Presentation.Icon
        Me.oButtonVariableOrderDown.Size = New System.Drawing.Size(48, 22)
        Me.oButtonVariableOrderDown.TabIndex = 1
        Me.oButtonVariableOrderDown.Text = "Down"
        Me.oButtonVariableOrderDown.UseVisualStyle = True
        '
        'oPanelButtonUpDownSpacer
        '
        Me.oPanelButtonUpDownSpacer.Dock = System.Windows.Forms.DockStyle.Left
        Me.oPanelButtonUpDownSpacer.Location = New System.Drawing.Point(53, 5)
        Me.oPanelButtonUpDownSpacer.Name = "oPanelButtonUpDownSpacer"
        Me.oPanelButtonUpDownSpacer.Size = New System.Drawing.Size(11, 22)
        Me.oPanelButtonUpDownSpacer.TabIndex = 2
        '
        'oButtonVariableOrderUp
        '
        Me.oButtonVariableOrderUp.Appearance = Syncfusion.Windows.Forms.ButtonAppearance.Office2007
        Me.oButtonVariableOrderUp.BorderStyleAdv = CType(9, Syncfusion.Windows.Forms.ButtonAdvBorderStyle)
        Me.oButtonVariableOrderUp.ComboEditBackColor = System.Drawing.Color.Empty
        Me.oButtonVariableOrderUp.Dock = System.Windows.Forms.DockStyle.Left
        Me.oButtonVariableOrderUp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.oButtonVariableOrderUp.IsMouseDown = False
        Me.oButtonVariableOrderUp.Location = New System.Drawing.Point(5, 5)
        Me.oButtonVariableOrderUp.Name = "oButtonVariableOrderUp"
        Me.oButtonVariableOrderUp.PresentationStyle = QDiButtonCommand.Presentation.Icon
        Me.oButtonVariableOrderUp.Size = New System.Drawing.Size(48, 22)
        Me.oButtonVariableOrderUp.TabIndex = 0
        Me.oButtonVariableOrderUp.Text = "Up"
        Me.oButtonVariableOrderUp.UseVisualStyle = True
        '
        'oTreeVariableOrder
        '
        Me.oTreeVariableOrder.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oTreeVariableOrder.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oTreeVariableOrder.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oTreeVariableOrder, True)
        Me.oTreeVariableOrder.EnsureVisibleSelectedNode = False
        Me.oTreeVariableOrder.HeaderVisible = False
        Me.oTreeVariableOrder.HideSelection = False
        Me.oTreeVariableOrder.Location = New System.Drawing.Point(0, 37)
        Me.oTreeVariableOrder.MinimumSize = New System.Drawing.Size(10, 10)
        Me.oTreeVariableOrder.mTooltip = Nothing
        Me.oTreeVariableOrder.Name = "oTreeVariableOrder"
        Me.oTreeVariableOrder.Size = New System.Drawing.Size(190, 317)
        Me.oTreeVariableOrder.SortAllowed = False
        Me.oTreeVariableOrder.TabIndex = 14
        '
        'oPageDisplay
        '
        Me.oPageDisplay.Controls.Add(Me.oDefaultGroupDisplayOptions)
        Me.oPageDisplay.Controls.Add(Me.oDefaultGroupDocumentLinks)
        Me.oPageDisplay.Location = New System.Drawing.Point(4, 58)
        Me.oPageDisplay.Name = "oPageDisplay"
        Me.oPageDisplay.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageDisplay.Size = New System.Drawing.Size(202, 382)
        Me.oPageDisplay.TabIndex = 2
        Me.oPageDisplay.Text = "Display"
        '
        'oDefaultGroupDisplayOptions
        '
        Me.oDefaultGroupDisplayOptions.Checked = False
        Me.oDefaultGroupDisplayOptions.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultGroupDisplayOptions.Controls.Add(Me.oGroupDisplayOptions)
        Me.oDefaultGroupDisplayOptions.ErrorProvider = Nothing
        Me.oDefaultGroupDisplayOptions.GlobalDefault = Nothing
        Me.oDefaultGroupDisplayOptions.GroupRendering = True
        Me.oDefaultGroupDisplayOptions.Location = New System.Drawing.Point(5, 5)
        Me.oDefaultGroupDisplayOptions.Name = "oDefaultGroupDisplayOptions"
        Me.oDefaultGroupDisplayOptions.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultGroupDisplayOptions.PreventChangedEvent = False
        Me.oDefaultGroupDisplayOptions.Size = New System.Drawing.Size(192, 137)
        Me.oDefaultGroupDisplayOptions.TabIndex = 14
        Me.oDefaultGroupDisplayOptions.Text = "Display options"
        Me.oDefaultGroupDisplayOptions.ThreeState = False
        Me.oDefaultGroupDisplayOptions.WithDefault = False
        '
        'oGroupDisplayOptions
        '
        Me.oGroupDisplayOptions.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupDisplayOptions.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDisplayOptions.Controls.Add(Me.oCheckBoxShowStyles)
        Me.oGroupDisplayOptions.Controls.Add(Me.oCheckBoxShowMultiTxt)
        Me.oGroupDisplayOptions.Controls.Add(Me.oCheckBoxShowFormats)
        Me.oGroupDisplayOptions.Controls.Add(Me.oCheckBoxShowBorUrl)
        Me.oGroupDisplayOptions.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupDisplayOptions.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupDisplayOptions.Location = New System.Drawing.Point(2, 15)
        Me.oGroupDisplayOptions.Name = "oGroupDisplayOptions"
        Me.oGroupDisplayOptions.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupDisplayOptions.Size = New System.Drawing.Size(190, 120)
        Me.oGroupDisplayOptions.TabIndex = 2
        Me.oGroupDisplayOptions.Text = "Display options"
        '
        'oCheckBoxShowStyles
        '
        Me.oCheckBoxShowStyles.Checked = False
        Me.oCheckBoxShowStyles.ErrorProvider = Nothing
        Me.oCheckBoxShowStyles.GlobalDefault = Nothing
        Me.oCheckBoxShowStyles.Location = New System.Drawing.Point(5, 5)
        Me.oCheckBoxShowStyles.Name = "oCheckBoxShowStyles"
        Me.oCheckBoxShowStyles.PreventChangedEvent = False
        Me.oCheckBoxShowStyles.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowStyles.TabIndex = 4
        Me.oCheckBoxShowStyles.Text = "Adjust Formatting after Refresh"
        Me.oCheckBoxShowStyles.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowStyles.WithDefault = False
        '
        'oCheckBoxShowMultiTxt
        '
        Me.oCheckBoxShowMultiTxt.Checked = False
        Me.oCheckBoxShowMultiTxt.ErrorProvider = Nothing
        Me.oCheckBoxShowMultiTxt.GlobalDefault = Nothing
        Me.oCheckBoxShowMultiTxt.Location = New System.Drawing.Point(5, 32)
        Me.oCheckBoxShowMultiTxt.Name = "oCheckBoxShowMultiTxt"
        Me.oCheckBoxShowMultiTxt.PreventChangedEvent = False
        Me.oCheckBoxShowMultiTxt.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowMultiTxt.TabIndex = 3
        Me.oCheckBoxShowMultiTxt.Text = "Suppress Repeating Key Figures"
        Me.oCheckBoxShowMultiTxt.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowMultiTxt.WithDefault = False
        '
        'oCheckBoxShowFormats
        '
        Me.oCheckBoxShowFormats.Checked = False
        Me.oCheckBoxShowFormats.ErrorProvider = Nothing
        Me.oCheckBoxShowFormats.GlobalDefault = Nothing
        Me.oCheckBoxShowFormats.Location = New System.Drawing.Point(5, 59)
        Me.oCheckBoxShowFormats.Name = "oCheckBoxShowFormats"
        Me.oCheckBoxShowFormats.PreventChangedEvent = False
        Me.oCheckBoxShowFormats.Size = New System.Drawing.Size(180, 34)
        Me.oCheckBoxShowFormats.TabIndex = 2
        Me.oCheckBoxShowFormats.Text = "Show Scaling Factors for Key Figures"
        Me.oCheckBoxShowFormats.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowFormats.WithDefault = False
        '
        'oCheckBoxShowBorUrl
        '
        Me.oCheckBoxShowBorUrl.Checked = False
        Me.oCheckBoxShowBorUrl.ErrorProvider = Nothing
        Me.oCheckBoxShowBorUrl.GlobalDefault = Nothing
        Me.oCheckBoxShowBorUrl.Location = New System.Drawing.Point(5, 98)
        Me.oCheckBoxShowBorUrl.Name = "oCheckBoxShowBorUrl"
        Me.oCheckBoxShowBorUrl.PreventChangedEvent = False
        Me.oCheckBoxShowBorUrl.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowBorUrl.TabIndex = 1
        Me.oCheckBoxShowBorUrl.Text = "Show Drag and Relate Links"
        Me.oCheckBoxShowBorUrl.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowBorUrl.Visible = False
        Me.oCheckBoxShowBorUrl.WithDefault = False
        '
        'oDefaultGroupDocumentLinks
        '
        Me.oDefaultGroupDocumentLinks.Checked = False
        Me.oDefaultGroupDocumentLinks.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultGroupDocumentLinks.Controls.Add(Me.oGroupDocumentLinks)
        Me.oDefaultGroupDocumentLinks.ErrorProvider = Nothing
        Me.oDefaultGroupDocumentLinks.GlobalDefault = Nothing
        Me.oDefaultGroupDocumentLinks.GroupRendering = True
        Me.oDefaultGroupDocumentLinks.Location = New System.Drawing.Point(5, 147)
        Me.oDefaultGroupDocumentLinks.Name = "oDefaultGroupDocumentLinks"
        Me.oDefaultGroupDocumentLinks.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultGroupDocumentLinks.PreventChangedEvent = False
        Me.oDefaultGroupDocumentLinks.Size = New System.Drawing.Size(192, 98)
        Me.oDefaultGroupDocumentLinks.TabIndex = 15
        Me.oDefaultGroupDocumentLinks.Text = "Document links"
        Me.oDefaultGroupDocumentLinks.ThreeState = False
        Me.oDefaultGroupDocumentLinks.WithDefault = False
        '
        'oGroupDocumentLinks
        '
        Me.oGroupDocumentLinks.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupDocumentLinks.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupDocumentLinks.Controls.Add(Me.oCheckBoxShowDocuLinksInfoProvider)
        Me.oGroupDocumentLinks.Controls.Add(Me.oCheckBoxShowDocuLinksMaster)
        Me.oGroupDocumentLinks.Controls.Add(Me.oCheckBoxShowDocuLinksMeta)
        Me.oGroupDocumentLinks.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupDocumentLinks.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupDocumentLinks.Location = New System.Drawing.Point(2, 15)
        Me.oGroupDocumentLinks.Name = "oGroupDocumentLinks"
        Me.oGroupDocumentLinks.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupDocumentLinks.Size = New System.Drawing.Size(190, 81)
        Me.oGroupDocumentLinks.TabIndex = 1
        Me.oGroupDocumentLinks.Text = "Document links"
        '
        'oCheckBoxShowDocuLinksInfoProvider
        '
        Me.oCheckBoxShowDocuLinksInfoProvider.Checked = False
        Me.oCheckBoxShowDocuLinksInfoProvider.ErrorProvider = Nothing
        Me.oCheckBoxShowDocuLinksInfoProvider.GlobalDefault = Nothing
        Me.oCheckBoxShowDocuLinksInfoProvider.Location = New System.Drawing.Point(5, 5)
        Me.oCheckBoxShowDocuLinksInfoProvider.Name = "oCheckBoxShowDocuLinksInfoProvider"
        Me.oCheckBoxShowDocuLinksInfoProvider.PreventChangedEvent = False
        Me.oCheckBoxShowDocuLinksInfoProvider.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowDocuLinksInfoProvider.TabIndex = 4
        Me.oCheckBoxShowDocuLinksInfoProvider.Text = "for InfoProvider Data"
        Me.oCheckBoxShowDocuLinksInfoProvider.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowDocuLinksInfoProvider.WithDefault = False
        '
        'oCheckBoxShowDocuLinksMaster
        '
        Me.oCheckBoxShowDocuLinksMaster.Checked = False
        Me.oCheckBoxShowDocuLinksMaster.ErrorProvider = Nothing
        Me.oCheckBoxShowDocuLinksMaster.GlobalDefault = Nothing
        Me.oCheckBoxShowDocuLinksMaster.Location = New System.Drawing.Point(5, 32)
        Me.oCheckBoxShowDocuLinksMaster.Name = "oCheckBoxShowDocuLinksMaster"
        Me.oCheckBoxShowDocuLinksMaster.PreventChangedEvent = False
        Me.oCheckBoxShowDocuLinksMaster.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowDocuLinksMaster.TabIndex = 3
        Me.oCheckBoxShowDocuLinksMaster.Text = "for Master Data"
        Me.oCheckBoxShowDocuLinksMaster.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowDocuLinksMaster.WithDefault = False
        '
        'oCheckBoxShowDocuLinksMeta
        '
        Me.oCheckBoxShowDocuLinksMeta.Checked = False
        Me.oCheckBoxShowDocuLinksMeta.ErrorProvider = Nothing
        Me.oCheckBoxShowDocuLinksMeta.GlobalDefault = Nothing
        Me.oCheckBoxShowDocuLinksMeta.Location = New System.Drawing.Point(5, 59)
        Me.oCheckBoxShowDocuLinksMeta.Name = "oCheckBoxShowDocuLinksMeta"
        Me.oCheckBoxShowDocuLinksMeta.PreventChangedEvent = False
        Me.oCheckBoxShowDocuLinksMeta.Size = New System.Drawing.Size(180, 22)
        Me.oCheckBoxShowDocuLinksMeta.TabIndex = 2
        Me.oCheckBoxShowDocuLinksMeta.Text = "for Meta Data"
        Me.oCheckBoxShowDocuLinksMeta.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oCheckBoxShowDocuLinksMeta.WithDefault = False
        '
        'oPageRowsCols
        '
        Me.oPageRowsCols.Controls.Add(Me.oGroupResultPosition)
        Me.oPageRowsCols.Controls.Add(Me.oGroupZeroSuppression)
        Me.oPageRowsCols.Location = New System.Drawing.Point(4, 58)
        Me.oPageRowsCols.Name = "oPageRowsCols"
        Me.oPageRowsCols.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageRowsCols.Size = New System.Drawing.Size(215, 323)
        Me.oPageRowsCols.TabIndex = 3
        Me.oPageRowsCols.Text = "Rows/Columns"
        '
        'oGroupResultPosition
        '
        Me.oGroupResultPosition.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupResultPosition.BackColor = System.Drawing.Color.Transparent
        Me.oGroupResultPosition.Controls.Add(Me.oRadioResultRows)
        Me.oGroupResultPosition.Controls.Add(Me.oRadioResultCols)
        Me.oGroupResultPosition.GroupLabelDisplay = True
        Me.oGroupResultPosition.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupResultPosition.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupResultPosition.Location = New System.Drawing.Point(10, 10)
        Me.oGroupResultPosition.Name = "oGroupResultPosition"
        Me.oGroupResultPosition.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupResultPosition.Size = New System.Drawing.Size(107, 18)
        Me.oGroupResultPosition.TabIndex = 3
        Me.oGroupResultPosition.Text = "Result position"
        '
        'oRadioResultRows
        '
        Me.oRadioResultRows.ErrorProvider = Nothing
        Me.oRadioResultRows.GlobalDefault = Nothing
        Me.oRadioResultRows.GroupRendering = True
        Me.oRadioResultRows.Location = New System.Drawing.Point(10, 18)
        Me.oRadioResultRows.Name = "oRadioResultRows"
        Me.oRadioResultRows.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oRadioResultRows.PreventChangedEvent = False
        Me.oRadioResultRows.Size = New System.Drawing.Size(180, 10)
        Me.oRadioResultRows.TabIndex = 9
        Me.oRadioResultRows.Text = "Rows"
        Me.oRadioResultRows.TextDefault = "Use keyfigure setting"
        Me.oRadioResultRows.WithDefault = False
        '
        'oRadioResultCols
        '
        Me.oRadioResultCols.ErrorProvider = Nothing
        Me.oRadioResultCols.GlobalDefault = Nothing
        Me.oRadioResultCols.GroupRendering = True
        Me.oRadioResultCols.Location = New System.Drawing.Point(10, 49)
        Me.oRadioResultCols.Name = "oRadioResultCols"
        Me.oRadioResultCols.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oRadioResultCols.PreventChangedEvent = False
        Me.oRadioResultCols.Size = New System.Drawing.Size(180, 10)
        Me.oRadioResultCols.TabIndex = 5
        Me.oRadioResultCols.Text = "Columns"
        Me.oRadioResultCols.TextDefault = "Use keyfigure setting"
        Me.oRadioResultCols.WithDefault = False
        '
        'oGroupZeroSuppression
        '
        Me.oGroupZeroSuppression.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupZeroSuppression.BackColor = System.Drawing.Color.Transparent
        Me.oGroupZeroSuppression.Controls.Add(Me.oZeroSuppression)
        Me.oGroupZeroSuppression.Controls.Add(Me.oZeroSuppressionUsage)
        Me.oGroupZeroSuppression.Controls.Add(Me.oZeroSuppressionVisualization)
        Me.oGroupZeroSuppression.GroupLabelDisplay = True
        Me.oGroupZeroSuppression.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupZeroSuppression.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupZeroSuppression.Location = New System.Drawing.Point(10, 92)
        Me.oGroupZeroSuppression.Name = "oGroupZeroSuppression"
        Me.oGroupZeroSuppression.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupZeroSuppression.Size = New System.Drawing.Size(107, 18)
        Me.oGroupZeroSuppression.TabIndex = 4
        Me.oGroupZeroSuppression.Text = "Zero suppression"
        '
        'oZeroSuppression
        '
        Me.oZeroSuppression.ErrorProvider = Nothing
        Me.oZeroSuppression.GlobalDefault = Nothing
        Me.oZeroSuppression.GroupRendering = True
        Me.oZeroSuppression.Location = New System.Drawing.Point(10, 18)
        Me.oZeroSuppression.Name = "oZeroSuppression"
        Me.oZeroSuppression.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oZeroSuppression.PreventChangedEvent = False
        Me.oZeroSuppression.Size = New System.Drawing.Size(180, 10)
        Me.oZeroSuppression.TabIndex = 9
        Me.oZeroSuppression.Text = "Zero suppression"
        Me.oZeroSuppression.TextDefault = "Use keyfigure setting"
        Me.oZeroSuppression.WithDefault = False
        '
        'oZeroSuppressionUsage
        '
        Me.oZeroSuppressionUsage.ErrorProvider = Nothing
        Me.oZeroSuppressionUsage.GlobalDefault = Nothing
        Me.oZeroSuppressionUsage.GroupRendering = True
        Me.oZeroSuppressionUsage.Location = New System.Drawing.Point(10, 49)
        Me.oZeroSuppressionUsage.Name = "oZeroSuppressionUsage"
        Me.oZeroSuppressionUsage.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oZeroSuppressionUsage.PreventChangedEvent = False
        Me.oZeroSuppressionUsage.Size = New System.Drawing.Size(180, 10)
        Me.oZeroSuppressionUsage.TabIndex = 10
        Me.oZeroSuppressionUsage.Text = "Affects"
        Me.oZeroSuppressionUsage.TextDefault = "Use keyfigure setting"
        Me.oZeroSuppressionUsage.WithDefault = False
        '
        'oZeroSuppressionVisualization
        '
        Me.oZeroSuppressionVisualization.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oZeroSuppressionVisualization.Location = New System.Drawing.Point(10, 80)
        Me.oZeroSuppressionVisualization.Name = "oZeroSuppressionVisualization"
        Me.oZeroSuppressionVisualization.Size = New System.Drawing.Size(163, 78)
        Me.oZeroSuppressionVisualization.TabIndex = 5
        Me.oZeroSuppressionVisualization.TabStop = False
        '
        'oPageValuePresentation
        '
        Me.oPageValuePresentation.Controls.Add(Me.oSignPresentation)
        Me.oPageValuePresentation.Controls.Add(Me.oGroupZeroPresentation)
        Me.oPageValuePresentation.Location = New System.Drawing.Point(4, 58)
        Me.oPageValuePresentation.Name = "oPageValuePresentation"
        Me.oPageValuePresentation.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageValuePresentation.Size = New System.Drawing.Size(215, 323)
        Me.oPageValuePresentation.TabIndex = 4
        Me.oPageValuePresentation.Text = "Value presentation"
        '
        'oSignPresentation
        '
        Me.oSignPresentation.ErrorProvider = Nothing
        Me.oSignPresentation.GlobalDefault = Nothing
        Me.oSignPresentation.GroupRendering = True
        Me.oSignPresentation.Location = New System.Drawing.Point(10, 10)
        Me.oSignPresentation.Name = "oSignPresentation"
        Me.oSignPresentation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oSignPresentation.PreventChangedEvent = False
        Me.oSignPresentation.Size = New System.Drawing.Size(124, 10)
        Me.oSignPresentation.TabIndex = 10
        Me.oSignPresentation.Text = "Sign presentation"
        Me.oSignPresentation.TextDefault = "Use keyfigure setting"
        Me.oSignPresentation.WithDefault = False
        '
        'oGroupZeroPresentation
        '
        Me.oGroupZeroPresentation.Checked = False
        Me.oGroupZeroPresentation.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oGroupZeroPresentation.Controls.Add(Me.oGroupConstantSelection)
        Me.oGroupZeroPresentation.ErrorProvider = Nothing
        Me.oGroupZeroPresentation.GlobalDefault = Nothing
        Me.oGroupZeroPresentation.GroupRendering = True
        Me.oGroupZeroPresentation.Location = New System.Drawing.Point(10, 42)
        Me.oGroupZeroPresentation.Name = "oGroupZeroPresentation"
        Me.oGroupZeroPresentation.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oGroupZeroPresentation.PreventChangedEvent = False
        Me.oGroupZeroPresentation.Size = New System.Drawing.Size(124, 10)
        Me.oGroupZeroPresentation.TabIndex = 13
        Me.oGroupZeroPresentation.Text = "Zero presentation"
        Me.oGroupZeroPresentation.ThreeState = False
        Me.oGroupZeroPresentation.WithDefault = False
        '
        'oGroupConstantSelection
        '
        Me.oGroupConstantSelection.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupConstantSelection.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupConstantSelection.Controls.Add(Me.oZeroPresentation)
        Me.oGroupConstantSelection.Controls.Add(Me.oZeroString)
        Me.oGroupConstantSelection.GroupLayout.LayoutDirection = QDeLayoutDirection.Horizontal
        Me.oGroupConstantSelection.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupConstantSelection.Location = New System.Drawing.Point(2, 13)
        Me.oGroupConstantSelection.Name = "oGroupConstantSelection"
        Me.oGroupConstantSelection.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupConstantSelection.Size = New System.Drawing.Size(122, 10)
        Me.oGroupConstantSelection.TabIndex = 12
        '
        'oZeroPresentation
        '
        Me.oZeroPresentation.ErrorProvider = Nothing
        Me.oZeroPresentation.GlobalDefault = Me.oGroupZeroPresentation
        Me.oZeroPresentation.Location = New System.Drawing.Point(10, 10)
        Me.oZeroPresentation.Name = "oZeroPresentation"
        Me.oZeroPresentation.PreventChangedEvent = False
        Me.oZeroPresentation.Size = New System.Drawing.Size(102, 10)
        Me.oZeroPresentation.TabIndex = 3
        Me.oZeroPresentation.Text = "Present zeros"
        Me.oZeroPresentation.TextDefault = "Use keyfigure setting"
        Me.oZeroPresentation.WithVariables = True
        '
        'oZeroString
        '
        Me.oZeroString.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oZeroString.CheckInteger = False
        Me.oZeroString.CheckTechnicalName = False
        Me.oZeroString.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oZeroString.EditText = ""
        Me.oZeroString.Enabled = False
        Me.oZeroString.ErrorProvider = Nothing
        Me.oZeroString.GlobalDefault = Nothing
        Me.oZeroString.IsNumber = False
        Me.oZeroString.Location = New System.Drawing.Point(10, 52)
        Me.oZeroString.Name = "oZeroString"
        Me.oZeroString.PreventChangedEvent = False
        Me.oZeroString.Size = New System.Drawing.Size(102, 10)
        Me.oZeroString.TabIndex = 8
        Me.oZeroString.Text = "Display zero's as..."
        Me.oZeroString.WithDefault = False
        Me.oZeroString.WithVariables = False
        '
        'oPagePlanning
        '
        Me.oPagePlanning.Controls.Add(Me.oLabelPlanning)
        Me.oPagePlanning.Controls.Add(Me.oDefaultInputMode)
        Me.oPagePlanning.Location = New System.Drawing.Point(4, 58)
        Me.oPagePlanning.Name = "oPagePlanning"
        Me.oPagePlanning.Padding = New System.Windows.Forms.Padding(5)
        Me.oPagePlanning.Size = New System.Drawing.Size(202, 382)
        Me.oPagePlanning.TabIndex = 6
        Me.oPagePlanning.Text = "Planning"
        '
        'oLabelPlanning
        '
        Me.oLabelPlanning.AutoHeight = True
        Me.oLabelPlanning.Location = New System.Drawing.Point(5, 5)
        Me.oLabelPlanning.Name = "oLabelPlanning"
        Me.oLabelPlanning.Size = New System.Drawing.Size(192, 100)
        Me.oLabelPlanning.TabIndex = 0
        Me.oLabelPlanning.Text = resources.GetString("oLabelPlanning.Text")
        '
        'oDefaultInputMode
        '
        Me.oDefaultInputMode.Checked = False
        Me.oDefaultInputMode.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultInputMode.Controls.Add(Me.oGroupInputMode)
        Me.oDefaultInputMode.ErrorProvider = Nothing
        Me.oDefaultInputMode.GlobalDefault = Nothing
        Me.oDefaultInputMode.GroupRendering = True
        Me.oDefaultInputMode.Location = New System.Drawing.Point(5, 110)
        Me.oDefaultInputMode.Name = "oDefaultInputMode"
        Me.oDefaultInputMode.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultInputMode.PreventChangedEvent = False
        Me.oDefaultInputMode.Size = New System.Drawing.Size(192, 44)
        Me.oDefaultInputMode.TabIndex = 15
        Me.oDefaultInputMode.Text = "Edit mode"
        Me.oDefaultInputMode.ThreeState = False
        Me.oDefaultInputMode.WithDefault = False
        '
        'oGroupInputMode
        '
        Me.oGroupInputMode.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupInputMode.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupInputMode.Controls.Add(Me.oInputMode)
        Me.oGroupInputMode.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupInputMode.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupInputMode.Location = New System.Drawing.Point(2, 15)
        Me.oGroupInputMode.Name = "oGroupInputMode"
        Me.oGroupInputMode.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupInputMode.Size = New System.Drawing.Size(190, 27)
        Me.oGroupInputMode.TabIndex = 2
        Me.oGroupInputMode.Text = "Display options"
        '
        'oInputMode
        '
        Me.oInputMode.Checked = False
        Me.oInputMode.ErrorProvider = Nothing
        Me.oInputMode.GlobalDefault = Nothing
        Me.oInputMode.Location = New System.Drawing.Point(5, 5)
        Me.oInputMode.Name = "oInputMode"
        Me.oInputMode.PreventChangedEvent = False
        Me.oInputMode.Size = New System.Drawing.Size(180, 22)
        Me.oInputMode.TabIndex = 2
        Me.oInputMode.Text = "Start in edit mode"
        Me.oInputMode.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oInputMode.WithDefault = False
        '
        'oPageExtended
        '
        Me.oPageExtended.Controls.Add(Me.oUID)
        Me.oPageExtended.Controls.Add(Me.oDefaultRfcSupport)
        Me.oPageExtended.Controls.Add(Me.oTextBoxActualData)
        Me.oPageExtended.Controls.Add(Me.oTextBoxAddNLS)
        Me.oPageExtended.Location = New System.Drawing.Point(4, 58)
        Me.oPageExtended.Name = "oPageExtended"
        Me.oPageExtended.Padding = New System.Windows.Forms.Padding(5)
        Me.oPageExtended.Size = New System.Drawing.Size(202, 382)
        Me.oPageExtended.TabIndex = 5
        Me.oPageExtended.Text = "Extended"
        '
        'oUID
        '
        Me.oUID.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oUID.CheckInteger = False
        Me.oUID.CheckTechnicalName = False
        Me.oUID.EditBoxReadOnly = QDeEditBoxReadOnly.AsControl
        Me.oUID.EditText = ""
        Me.oUID.Enabled = False
        Me.oUID.ErrorProvider = Nothing
        Me.oUID.GlobalDefault = Nothing
        Me.oUID.GroupRendering = True
        Me.oUID.IsNumber = False
        Me.oUID.Location = New System.Drawing.Point(5, 5)
        Me.oUID.Name = "oUID"
        Me.oUID.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oUID.PreventChangedEvent = False
        Me.oUID.ReadOnly = True
        Me.oUID.Size = New System.Drawing.Size(192, 38)
        Me.oUID.TabIndex = 2
        Me.oUID.Text = "UID"
        Me.oUID.WithDefault = False
        Me.oUID.WithVariables = False
        '
        'oDefaultRfcSupport
        '
        Me.oDefaultRfcSupport.Checked = False
        Me.oDefaultRfcSupport.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.oDefaultRfcSupport.Controls.Add(Me.oGroupRfcSupport)
        Me.oDefaultRfcSupport.ErrorProvider = Nothing
        Me.oDefaultRfcSupport.GlobalDefault = Nothing
        Me.oDefaultRfcSupport.GroupRendering = True
        Me.oDefaultRfcSupport.Location = New System.Drawing.Point(5, 48)
        Me.oDefaultRfcSupport.Name = "oDefaultRfcSupport"
        Me.oDefaultRfcSupport.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.oDefaultRfcSupport.PreventChangedEvent = False
        Me.oDefaultRfcSupport.Size = New System.Drawing.Size(192, 56)
        Me.oDefaultRfcSupport.TabIndex = 14
        Me.oDefaultRfcSupport.Text = "Release for OLE DB for OLAP"
        Me.oDefaultRfcSupport.ThreeState = False
        Me.oDefaultRfcSupport.WithDefault = False
        '
        'oGroupRfcSupport
        '
        Me.oGroupRfcSupport.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oGroupRfcSupport.BackColor = System.Drawing.SystemColors.Window
        Me.oGroupRfcSupport.Controls.Add(Me.oRfcSupport)
        Me.oGroupRfcSupport.GroupLayout.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oGroupRfcSupport.GroupTextColor = System.Drawing.Color.Blue
        Me.oGroupRfcSupport.Location = New System.Drawing.Point(2, 15)
        Me.oGroupRfcSupport.Name = "oGroupRfcSupport"
        Me.oGroupRfcSupport.Padding = New System.Windows.Forms.Padding(5, 5, 5, 0)
        Me.oGroupRfcSupport.Size = New System.Drawing.Size(190, 39)
        Me.oGroupRfcSupport.TabIndex = 2
        Me.oGroupRfcSupport.Text = "Display options"
        '
        'oRfcSupport
        '
        Me.oRfcSupport.Checked = False
        Me.oRfcSupport.ErrorProvider = Nothing
        Me.oRfcSupport.GlobalDefault = Nothing
        Me.oRfcSupport.Location = New System.Drawing.Point(5, 5)
        Me.oRfcSupport.Name = "oRfcSupport"
        Me.oRfcSupport.PreventChangedEvent = False
        Me.oRfcSupport.Size = New System.Drawing.Size(180, 34)
        Me.oRfcSupport.TabIndex = 2
        Me.oRfcSupport.Text = "Allow External Access for this Query"
        Me.oRfcSupport.Value = System.Windows.Forms.CheckState.Unchecked
        Me.oRfcSupport.WithDefault = False
        '
        'oTextBoxActualData
        '
        Me.oTextBoxActualData.ErrorProvider = Nothing
        Me.oTextBoxActualData.GroupRendering = True
        Me.oTextBoxActualData.Location = New System.Drawing.Point(0, 42)
        Me.oTextBoxActualData.Name = "oTextBoxActualData"
        Me.oTextBoxActualData.PreventChangedEvent = False
        Me.oTextBoxActualData.Size = New System.Drawing.Size(180, 37)
        Me.oTextBoxActualData.TabIndex = 2
        Me.oTextBoxActualData.Text = "Data actuality"
        Me.oTextBoxActualData.TextDefault = "Use InfoProvider setting"
        Me.oTextBoxActualData.VariableCharacteristicName = "0ACTUALDATA"
        Me.oTextBoxActualData.WithDefault = True
        Me.oTextBoxActualData.WithVariables = True
        '
        'oTextBoxAddNLS
        '
        Me.oTextBoxAddNLS.ErrorProvider = Nothing
        Me.oTextBoxAddNLS.GroupRendering = True
        Me.oTextBoxAddNLS.Location = New System.Drawing.Point(0, 42)
        Me.oTextBoxAddNLS.Name = "oTextBoxAddNLS"
        Me.oTextBoxAddNLS.PreventChangedEvent = False
        Me.oTextBoxAddNLS.Size = New System.Drawing.Size(180, 37)
        Me.oTextBoxAddNLS.TabIndex = 2
        Me.oTextBoxAddNLS.Text = "Use Near Line Storage (NLS)"
        Me.oTextBoxAddNLS.TextDefault = "Use InfoProvider setting"
        Me.oTextBoxAddNLS.VariableCharacteristicName = "0NEARLINE"
        Me.oTextBoxAddNLS.WithDefault = True
        Me.oTextBoxAddNLS.WithVariables = True
        '
        'oLayoutGeneral
        '
        Me.oLayoutGeneral.LayoutContainer = Me.oPageGeneral
        Me.oLayoutGeneral.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutGeneral.ResizeContainer = False
        '
        'oLayoutDisplay
        '
        Me.oLayoutDisplay.LayoutContainer = Me.oPageDisplay
        Me.oLayoutDisplay.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutDisplay.ResizeContainer = False
        '
        'oLayoutVariableOrder
        '
        Me.oLayoutVariableOrder.LayoutContainer = Me.oPageVariableOrder
        Me.oLayoutVariableOrder.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutVariableOrder.ResizeContainer = False
        '
        'oLayoutRowsCols
        '
        Me.oLayoutRowsCols.LayoutContainer = Me.oPageRowsCols
        Me.oLayoutRowsCols.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutRowsCols.ResizeContainer = False
        '
        'oLayoutCells
        '
        Me.oLayoutCells.LayoutContainer = Me.oPageValuePresentation
        Me.oLayoutCells.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutCells.ResizeContainer = False
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oLayoutExtended
        '
        Me.oLayoutExtended.LayoutContainer = Me.oPageExtended
        Me.oLayoutExtended.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutExtended.ResizeContainer = False
        '
        'oLayoutPlanning
        '
        Me.oLayoutPlanning.LayoutContainer = Me.oPagePlanning
        Me.oLayoutPlanning.LayoutDirection = QDeLayoutDirection.Vertical
        Me.oLayoutPlanning.ResizeContainer = False
        '
        'QDuPropPageQuery
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.oTabControl)
        Me.Name = "QDuPropPageQuery"
        Me.Size = New System.Drawing.Size(210, 444)
        CType(Me.mErrorProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oTabControl.ResumeLayout(False)
        Me.oPageGeneral.ResumeLayout(False)
        CType(Me.oTextBoxDescription, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupGeneral.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupGeneral.ResumeLayout(False)
        CType(Me.oTextBoxTechnicalName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxInfoProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxKeyDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupLastChanged.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupLastChanged.ResumeLayout(False)
        Me.oPageVariableOrder.ResumeLayout(False)
        CType(Me.oDefaultGroupVariableOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultGroupVariableOrder.ResumeLayout(False)
        CType(Me.oGroupVariableOrder.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupVariableOrder.ResumeLayout(False)
        Me.oPanelVariableOrder.ResumeLayout(False)
        CType(Me.oTreeVariableOrder, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageDisplay.ResumeLayout(False)
        CType(Me.oDefaultGroupDisplayOptions, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultGroupDisplayOptions.ResumeLayout(False)
        CType(Me.oGroupDisplayOptions.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDisplayOptions.ResumeLayout(False)
        CType(Me.oCheckBoxShowStyles, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckBoxShowMultiTxt, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckBoxShowFormats, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckBoxShowBorUrl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultGroupDocumentLinks, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultGroupDocumentLinks.ResumeLayout(False)
        CType(Me.oGroupDocumentLinks.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupDocumentLinks.ResumeLayout(False)
        CType(Me.oCheckBoxShowDocuLinksInfoProvider, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckBoxShowDocuLinksMaster, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oCheckBoxShowDocuLinksMeta, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageRowsCols.ResumeLayout(False)
        CType(Me.oGroupResultPosition.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupResultPosition.ResumeLayout(False)
        CType(Me.oRadioResultRows, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRadioResultCols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupZeroSuppression.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupZeroSuppression.ResumeLayout(False)
        CType(Me.oZeroSuppression, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oZeroSuppressionUsage, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oZeroSuppressionVisualization, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageValuePresentation.ResumeLayout(False)
        CType(Me.oSignPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oGroupZeroPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupZeroPresentation.ResumeLayout(False)
        CType(Me.oGroupConstantSelection.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupConstantSelection.ResumeLayout(False)
        CType(Me.oZeroPresentation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oZeroString, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPagePlanning.ResumeLayout(False)
        CType(Me.oDefaultInputMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultInputMode.ResumeLayout(False)
        CType(Me.oGroupInputMode.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupInputMode.ResumeLayout(False)
        CType(Me.oInputMode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oPageExtended.ResumeLayout(False)
        CType(Me.oUID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oDefaultRfcSupport, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oDefaultRfcSupport.ResumeLayout(False)
        CType(Me.oGroupRfcSupport.GroupLayout, System.ComponentModel.ISupportInitialize).EndInit()
        Me.oGroupRfcSupport.ResumeLayout(False)
        CType(Me.oRfcSupport, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxAddNLS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oTextBoxActualData, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutGeneral, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutDisplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutVariableOrder, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutRowsCols, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutCells, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutExtended, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oLayoutPlanning, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oPageGeneral As QDiTabPage
    Protected WithEvents oTabControl As System.Windows.Forms.TabControl
    Friend WithEvents oLayoutGeneral As QDdLayoutProperty
    Friend WithEvents oGroupGeneral As QDiGroupBox
    Friend WithEvents oGroupDocumentLinks As QDiGroupBox
    Friend WithEvents oLayoutDisplay As QDdLayoutProperty
    Friend WithEvents oLayoutVariableOrder As QDdLayoutProperty
    Friend WithEvents oLayoutRowsCols As QDdLayoutProperty
    Friend WithEvents oLayoutCells As QDdLayoutProperty
    Friend WithEvents oGroupDisplayOptions As QDiGroupBox
    Friend WithEvents oGroupResultPosition As QDiGroupBox
    Friend WithEvents oGroupZeroSuppression As QDiGroupBox
    Friend WithEvents oZeroSuppression As QDuPropItemRadioButton
    Friend WithEvents oZeroSuppressionUsage As QDuPropItemRadioButton
    Friend WithEvents oSignPresentation As QDuPropItemRadioButtonKeyed
    Friend WithEvents oGroupConstantSelection As QDiGroupBox
    Friend WithEvents oZeroPresentation As QDuPropItemComboBoxKeyed
    Friend WithEvents oZeroString As QDuPropItemTextBoxEdit
    Friend WithEvents oGroupZeroPresentation As QDuPropItemDefaultGroup
    Friend WithEvents oTextBoxTechnicalName As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxInfoProvider As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxDescription As QDuPropItemTextBoxEdit
    Friend WithEvents oTextBoxKeyDate As QDuPropItemTextBoxNamedObject
    Friend WithEvents oTextBoxActualData As QDuPropItemComboBoxVariable
    Friend WithEvents oTextBoxAddNLS As QDuPropItemComboBoxVariable
    Friend WithEvents oRadioResultRows As QDuPropItemRadioButton
    Friend WithEvents oRadioResultCols As QDuPropItemRadioButton
    Friend WithEvents oCheckBoxShowStyles As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowMultiTxt As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowFormats As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowBorUrl As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowDocuLinksInfoProvider As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowDocuLinksMaster As QDuPropItemCheckBox
    Friend WithEvents oCheckBoxShowDocuLinksMeta As QDuPropItemCheckBox
    Friend WithEvents oZeroSuppressionVisualization As System.Windows.Forms.PictureBox
    Friend WithEvents oPageVariableOrder As QDiTabPage
    Friend WithEvents oPageDisplay As QDiTabPage
    Friend WithEvents oPageRowsCols As QDiTabPage
    Friend WithEvents oPageValuePresentation As QDiTabPage
    Friend WithEvents oDefaultGroupVariableOrder As QDuPropItemDefaultGroup
    Friend WithEvents oGroupVariableOrder As QDiGroupBox
    Friend WithEvents oTreeVariableOrder As QDuHeaderTree
    Friend WithEvents oPanelVariableOrder As System.Windows.Forms.Panel
    Friend WithEvents oButtonVariableOrderUp As QDiButtonCommand
    Friend WithEvents oButtonVariableOrderDown As QDiButtonCommand
    Friend WithEvents oPanelButtonUpDownSpacer As System.Windows.Forms.Panel
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oDefaultGroupDisplayOptions As QDuPropItemDefaultGroup
    Friend WithEvents oDefaultGroupDocumentLinks As QDuPropItemDefaultGroup
    Friend WithEvents oPageExtended As QDiTabPage
    Friend WithEvents oRfcSupport As QDuPropItemCheckBox
    Friend WithEvents oDefaultRfcSupport As QDuPropItemDefaultGroup
    Friend WithEvents oGroupRfcSupport As QDiGroupBox
    Friend WithEvents oLayoutExtended As QDdLayoutProperty
    Friend WithEvents oGroupLastChanged As QDiGroupBox
    Friend WithEvents oLastChanged As QDiLabel
    Friend WithEvents oLastChangedSpacer As System.Windows.Forms.Panel
    Friend WithEvents oPagePlanning As QDiTabPage
    Friend WithEvents oLabelPlanning As QDiLabel
    Friend WithEvents oDefaultInputMode As QDuPropItemDefaultGroup
    Friend WithEvents oGroupInputMode As QDiGroupBox
    Friend WithEvents oInputMode As QDuPropItemCheckBox
    Friend WithEvents oLayoutPlanning As QDdLayoutProperty
    Friend WithEvents oUID As QDuPropItemTextBoxEdit
#End Region
End Class
