Option Strict Off
Option Explicit On 

Partial Class SelUIFormSettingsDialog
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents tbcSettings As System.Windows.Forms.TabControl
    Friend WithEvents tbpGeneral As System.Windows.Forms.TabPage
    Friend WithEvents tbpAttributes As System.Windows.Forms.TabPage
    Friend WithEvents grpValues As System.Windows.Forms.GroupBox
    Friend WithEvents rdbValStandard As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents grpAttributes As System.Windows.Forms.GroupBox
    Friend WithEvents rdbStandard As System.Windows.Forms.RadioButton
    Friend WithEvents lsvAllAttributes As System.Windows.Forms.ListView
    Friend WithEvents lsvSelectedAttributes As System.Windows.Forms.ListView
    Friend WithEvents btnToRight As System.Windows.Forms.Button
    Friend WithEvents btnToLeft As System.Windows.Forms.Button
    Friend WithEvents chkSaveSettings As System.Windows.Forms.CheckBox
    Friend WithEvents lvcAllAttribute As System.Windows.Forms.ColumnHeader
    Friend WithEvents lvcSelectedAttributes As System.Windows.Forms.ColumnHeader
    Friend WithEvents cmbDisplayType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDisplayType As System.Windows.Forms.Label
    Friend WithEvents lblTextType As System.Windows.Forms.Label
    Friend WithEvents cmbTextType As System.Windows.Forms.ComboBox
    Friend WithEvents pnlAreaSelFooter As System.Windows.Forms.Panel
    Friend WithEvents tbMoveDown As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents lblChangeOrder As System.Windows.Forms.Label
    Friend WithEvents tbMoveUp As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiSelMoveTop As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveUp As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveDown As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiSelMoveBottom As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents pnlLeft As System.Windows.Forms.Panel
    Friend WithEvents pnlRight As System.Windows.Forms.Panel
    Friend WithEvents rdbCustom As System.Windows.Forms.RadioButton
    Friend WithEvents rdbValCustom As System.Windows.Forms.RadioButton
    Friend WithEvents tbDisplay As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiDisplay As Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
    Friend WithEvents tbiDefault As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiTextKey As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiKeyText As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents ttSettings As System.Windows.Forms.ToolTip
    Friend WithEvents picToRight As System.Windows.Forms.PictureBox
    Friend WithEvents picToLeft As System.Windows.Forms.PictureBox
    Friend WithEvents hlpSelSettingsForm As System.Windows.Forms.HelpProvider
    Friend WithEvents tbpRestrictions As System.Windows.Forms.TabPage
    Friend WithEvents grpMaxValues As System.Windows.Forms.GroupBox
    Friend WithEvents rdbMaxValues As System.Windows.Forms.RadioButton
    Friend WithEvents rdbAllValues As System.Windows.Forms.RadioButton
    Friend WithEvents nudMaxValues As System.Windows.Forms.NumericUpDown
    Friend WithEvents grpReadModes As System.Windows.Forms.GroupBox
    Friend WithEvents cmbReadMode As System.Windows.Forms.ComboBox
    Friend WithEvents rdbDefaultReadMode As System.Windows.Forms.RadioButton
    Friend WithEvents rdbCustReadMode As System.Windows.Forms.RadioButton
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(SelUIFormSettingsDialog))
        Me.tbcSettings = New System.Windows.Forms.TabControl
        Me.tbpGeneral = New System.Windows.Forms.TabPage
        Me.grpValues = New System.Windows.Forms.GroupBox
        Me.rdbValCustom = New System.Windows.Forms.RadioButton
        Me.lblTextType = New System.Windows.Forms.Label
        Me.cmbTextType = New System.Windows.Forms.ComboBox
        Me.lblDisplayType = New System.Windows.Forms.Label
        Me.cmbDisplayType = New System.Windows.Forms.ComboBox
        Me.rdbValStandard = New System.Windows.Forms.RadioButton
        Me.tbpRestrictions = New System.Windows.Forms.TabPage
        Me.grpReadModes = New System.Windows.Forms.GroupBox
        Me.rdbCustReadMode = New System.Windows.Forms.RadioButton
        Me.rdbDefaultReadMode = New System.Windows.Forms.RadioButton
        Me.cmbReadMode = New System.Windows.Forms.ComboBox
        Me.grpMaxValues = New System.Windows.Forms.GroupBox
        Me.rdbMaxValues = New System.Windows.Forms.RadioButton
        Me.rdbAllValues = New System.Windows.Forms.RadioButton
        Me.nudMaxValues = New System.Windows.Forms.NumericUpDown
        Me.tbpAttributes = New System.Windows.Forms.TabPage
        Me.grpAttributes = New System.Windows.Forms.GroupBox
        Me.pnlLeft = New System.Windows.Forms.Panel
        Me.lsvAllAttributes = New System.Windows.Forms.ListView
        Me.lvcAllAttribute = New System.Windows.Forms.ColumnHeader
        Me.rdbCustom = New System.Windows.Forms.RadioButton
        Me.rdbStandard = New System.Windows.Forms.RadioButton
        Me.pnlRight = New System.Windows.Forms.Panel
        Me.picToLeft = New System.Windows.Forms.PictureBox
        Me.picToRight = New System.Windows.Forms.PictureBox
        Me.tbDisplay = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiDisplay = New Syncfusion.Windows.Forms.Tools.XPMenus.ParentBarItem
        Me.tbiDefault = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiTextKey = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiKeyText = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnToLeft = New System.Windows.Forms.Button
        Me.btnToRight = New System.Windows.Forms.Button
        Me.lsvSelectedAttributes = New System.Windows.Forms.ListView
        Me.lvcSelectedAttributes = New System.Windows.Forms.ColumnHeader
        Me.pnlAreaSelFooter = New System.Windows.Forms.Panel
        Me.tbMoveDown = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiSelMoveDown = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelMoveBottom = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.lblChangeOrder = New System.Windows.Forms.Label
        Me.tbMoveUp = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiSelMoveTop = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiSelMoveUp = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.chkSaveSettings = New System.Windows.Forms.CheckBox
        Me.ttSettings = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpSelSettingsForm = New System.Windows.Forms.HelpProvider
        Me.tbcSettings.SuspendLayout()
        Me.tbpGeneral.SuspendLayout()
        Me.grpValues.SuspendLayout()
        Me.tbpRestrictions.SuspendLayout()
        Me.grpReadModes.SuspendLayout()
        Me.grpMaxValues.SuspendLayout()
        CType(Me.nudMaxValues, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbpAttributes.SuspendLayout()
        Me.grpAttributes.SuspendLayout()
        Me.pnlLeft.SuspendLayout()
        Me.pnlRight.SuspendLayout()
        Me.pnlAreaSelFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'tbcSettings
        '
        Me.tbcSettings.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.tbcSettings.Controls.Add(Me.tbpGeneral)
        Me.tbcSettings.Controls.Add(Me.tbpRestrictions)
        Me.tbcSettings.Controls.Add(Me.tbpAttributes)
        Me.tbcSettings.Location = New System.Drawing.Point(8, 8)
        Me.tbcSettings.Name = "tbcSettings"
        Me.tbcSettings.SelectedIndex = 0
        Me.tbcSettings.Size = New System.Drawing.Size(456, 280)
        Me.tbcSettings.TabIndex = 0
        '
        'tbpGeneral
        '
        Me.tbpGeneral.Controls.Add(Me.grpValues)
        Me.tbpGeneral.Location = New System.Drawing.Point(4, 22)
        Me.tbpGeneral.Name = "tbpGeneral"
        Me.tbpGeneral.Size = New System.Drawing.Size(448, 254)
        Me.tbpGeneral.TabIndex = 0
        Me.tbpGeneral.Text = "General Display"
        '
        'grpValues
        '
        Me.grpValues.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.grpValues.Controls.Add(Me.rdbValCustom)
        Me.grpValues.Controls.Add(Me.lblTextType)
        Me.grpValues.Controls.Add(Me.cmbTextType)
        Me.grpValues.Controls.Add(Me.lblDisplayType)
        Me.grpValues.Controls.Add(Me.cmbDisplayType)
        Me.grpValues.Controls.Add(Me.rdbValStandard)
        Me.grpValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpValues.Location = New System.Drawing.Point(8, 8)
        Me.grpValues.Name = "grpValues"
        Me.grpValues.Size = New System.Drawing.Size(432, 240)
        Me.grpValues.TabIndex = 0
        Me.grpValues.TabStop = False
        Me.grpValues.Text = "Display Values As"
        '
        'rdbValCustom
        '
        Me.rdbValCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbValCustom.Location = New System.Drawing.Point(16, 56)
        Me.rdbValCustom.Name = "rdbValCustom"
        Me.rdbValCustom.Size = New System.Drawing.Size(200, 21)
        Me.rdbValCustom.TabIndex = 2
        Me.rdbValCustom.Text = "Custom"
        '
        'lblTextType
        '
        Me.lblTextType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTextType.Location = New System.Drawing.Point(32, 136)
        Me.lblTextType.Name = "lblTextType"
        Me.lblTextType.Size = New System.Drawing.Size(112, 16)
        Me.lblTextType.TabIndex = 7
        Me.lblTextType.Text = "Text type  :"
        '
        'cmbTextType
        '
        Me.cmbTextType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTextType.Location = New System.Drawing.Point(32, 152)
        Me.cmbTextType.Name = "cmbTextType"
        Me.cmbTextType.Size = New System.Drawing.Size(184, 21)
        Me.cmbTextType.TabIndex = 4
        '
        'lblDisplayType
        '
        Me.lblDisplayType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblDisplayType.Location = New System.Drawing.Point(32, 88)
        Me.lblDisplayType.Name = "lblDisplayType"
        Me.lblDisplayType.Size = New System.Drawing.Size(112, 16)
        Me.lblDisplayType.TabIndex = 6
        Me.lblDisplayType.Text = "Display as :"
        '
        'cmbDisplayType
        '
        Me.cmbDisplayType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDisplayType.Location = New System.Drawing.Point(32, 104)
        Me.cmbDisplayType.Name = "cmbDisplayType"
        Me.cmbDisplayType.Size = New System.Drawing.Size(184, 21)
        Me.cmbDisplayType.TabIndex = 3
        '
        'rdbValStandard
        '
        Me.rdbValStandard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbValStandard.Location = New System.Drawing.Point(16, 24)
        Me.rdbValStandard.Name = "rdbValStandard"
        Me.rdbValStandard.Size = New System.Drawing.Size(200, 21)
        Me.rdbValStandard.TabIndex = 1
        Me.rdbValStandard.Text = "Default (Text)"
        '
        'tbpRestrictions
        '
        Me.tbpRestrictions.Controls.Add(Me.grpReadModes)
        Me.tbpRestrictions.Controls.Add(Me.grpMaxValues)
        Me.tbpRestrictions.Location = New System.Drawing.Point(4, 22)
        Me.tbpRestrictions.Name = "tbpRestrictions"
        Me.tbpRestrictions.Size = New System.Drawing.Size(448, 254)
        Me.tbpRestrictions.TabIndex = 2
        Me.tbpRestrictions.Text = "Value Restrictions"
        '
        'grpReadModes
        '
        Me.grpReadModes.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.grpReadModes.Controls.Add(Me.rdbCustReadMode)
        Me.grpReadModes.Controls.Add(Me.rdbDefaultReadMode)
        Me.grpReadModes.Controls.Add(Me.cmbReadMode)
        Me.grpReadModes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpReadModes.Location = New System.Drawing.Point(8, 128)
        Me.grpReadModes.Name = "grpReadModes"
        Me.grpReadModes.Size = New System.Drawing.Size(432, 112)
        Me.grpReadModes.TabIndex = 12
        Me.grpReadModes.TabStop = False
        Me.grpReadModes.Text = " Read Mode Setting"
        '
        'rdbCustReadMode
        '
        Me.rdbCustReadMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbCustReadMode.Location = New System.Drawing.Point(16, 48)
        Me.rdbCustReadMode.Name = "rdbCustReadMode"
        Me.rdbCustReadMode.Size = New System.Drawing.Size(192, 21)
        Me.rdbCustReadMode.TabIndex = 11
        Me.rdbCustReadMode.Text = "Custom"
        '
        'rdbDefaultReadMode
        '
        Me.rdbDefaultReadMode.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbDefaultReadMode.Location = New System.Drawing.Point(16, 24)
        Me.rdbDefaultReadMode.Name = "rdbDefaultReadMode"
        Me.rdbDefaultReadMode.Size = New System.Drawing.Size(192, 21)
        Me.rdbDefaultReadMode.TabIndex = 10
        Me.rdbDefaultReadMode.Text = "Default"
        '
        'cmbReadMode
        '
        Me.cmbReadMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReadMode.Location = New System.Drawing.Point(32, 80)
        Me.cmbReadMode.Name = "cmbReadMode"
        Me.cmbReadMode.Size = New System.Drawing.Size(184, 21)
        Me.cmbReadMode.TabIndex = 8
        '
        'grpMaxValues
        '
        Me.grpMaxValues.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.grpMaxValues.Controls.Add(Me.rdbMaxValues)
        Me.grpMaxValues.Controls.Add(Me.rdbAllValues)
        Me.grpMaxValues.Controls.Add(Me.nudMaxValues)
        Me.grpMaxValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpMaxValues.Location = New System.Drawing.Point(8, 8)
        Me.grpMaxValues.Name = "grpMaxValues"
        Me.grpMaxValues.Size = New System.Drawing.Size(432, 112)
        Me.grpMaxValues.TabIndex = 11
        Me.grpMaxValues.TabStop = False
        Me.grpMaxValues.Text = "No of Displayed Values"
        '
        'rdbMaxValues
        '
        Me.rdbMaxValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbMaxValues.Location = New System.Drawing.Point(16, 48)
        Me.rdbMaxValues.Name = "rdbMaxValues"
        Me.rdbMaxValues.Size = New System.Drawing.Size(200, 21)
        Me.rdbMaxValues.TabIndex = 2
        Me.rdbMaxValues.Text = "Maximum Values"
        '
        'rdbAllValues
        '
        Me.rdbAllValues.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbAllValues.Location = New System.Drawing.Point(16, 24)
        Me.rdbAllValues.Name = "rdbAllValues"
        Me.rdbAllValues.Size = New System.Drawing.Size(200, 21)
        Me.rdbAllValues.TabIndex = 1
        Me.rdbAllValues.Text = "All Values"
        '
        'nudMaxValues
        '
        Me.nudMaxValues.Location = New System.Drawing.Point(32, 80)
        Me.nudMaxValues.Maximum = New Decimal(New Integer() {100000, 0, 0, 0})
        Me.nudMaxValues.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.nudMaxValues.Name = "nudMaxValues"
        Me.nudMaxValues.Size = New System.Drawing.Size(184, 20)
        Me.nudMaxValues.TabIndex = 9
        Me.nudMaxValues.Value = New Decimal(New Integer() {1000, 0, 0, 0})
        '
        'tbpAttributes
        '
        Me.tbpAttributes.Controls.Add(Me.grpAttributes)
        Me.tbpAttributes.Location = New System.Drawing.Point(4, 22)
        Me.tbpAttributes.Name = "tbpAttributes"
        Me.tbpAttributes.Size = New System.Drawing.Size(448, 254)
        Me.tbpAttributes.TabIndex = 1
        Me.tbpAttributes.Text = "Value Help Dialog"
        '
        'grpAttributes
        '
        Me.grpAttributes.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.grpAttributes.Controls.Add(Me.pnlLeft)
        Me.grpAttributes.Controls.Add(Me.pnlRight)
        Me.grpAttributes.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.grpAttributes.Location = New System.Drawing.Point(8, 8)
        Me.grpAttributes.Name = "grpAttributes"
        Me.grpAttributes.Size = New System.Drawing.Size(432, 240)
        Me.grpAttributes.TabIndex = 0
        Me.grpAttributes.TabStop = False
        Me.grpAttributes.Text = "Display Attribute Columns in Dialog"
        '
        'pnlLeft
        '
        Me.pnlLeft.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.pnlLeft.Controls.Add(Me.lsvAllAttributes)
        Me.pnlLeft.Controls.Add(Me.rdbCustom)
        Me.pnlLeft.Controls.Add(Me.rdbStandard)
        Me.pnlLeft.Location = New System.Drawing.Point(3, 16)
        Me.pnlLeft.Name = "pnlLeft"
        Me.pnlLeft.Size = New System.Drawing.Size(197, 220)
        Me.pnlLeft.TabIndex = 7
        '
        'lsvAllAttributes
        '
        Me.lsvAllAttributes.AllowDrop = True
        Me.lsvAllAttributes.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.lsvAllAttributes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvcAllAttribute})
        Me.lsvAllAttributes.FullRowSelect = True
        Me.lsvAllAttributes.HideSelection = False
        Me.lsvAllAttributes.Location = New System.Drawing.Point(16, 54)
        Me.lsvAllAttributes.Name = "lsvAllAttributes"
        Me.lsvAllAttributes.Size = New System.Drawing.Size(176, 130)
        Me.lsvAllAttributes.TabIndex = 10
        Me.lsvAllAttributes.View = System.Windows.Forms.View.Details
        '
        'lvcAllAttribute
        '
        Me.lvcAllAttribute.Text = "All Attributes"
        Me.lvcAllAttribute.Width = 172
        '
        'rdbCustom
        '
        Me.rdbCustom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbCustom.Location = New System.Drawing.Point(16, 28)
        Me.rdbCustom.Name = "rdbCustom"
        Me.rdbCustom.Size = New System.Drawing.Size(200, 21)
        Me.rdbCustom.TabIndex = 9
        Me.rdbCustom.Text = "Custom"
        '
        'rdbStandard
        '
        Me.rdbStandard.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.rdbStandard.Location = New System.Drawing.Point(16, 6)
        Me.rdbStandard.Name = "rdbStandard"
        Me.rdbStandard.Size = New System.Drawing.Size(176, 21)
        Me.rdbStandard.TabIndex = 8
        Me.rdbStandard.Text = "Default ( No Attributes )"
        '
        'pnlRight
        '
        Me.pnlRight.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.pnlRight.Controls.Add(Me.picToLeft)
        Me.pnlRight.Controls.Add(Me.picToRight)
        Me.pnlRight.Controls.Add(Me.tbDisplay)
        Me.pnlRight.Controls.Add(Me.btnToLeft)
        Me.pnlRight.Controls.Add(Me.btnToRight)
        Me.pnlRight.Controls.Add(Me.lsvSelectedAttributes)
        Me.pnlRight.Controls.Add(Me.pnlAreaSelFooter)
        Me.pnlRight.Location = New System.Drawing.Point(200, 16)
        Me.pnlRight.Name = "pnlRight"
        Me.pnlRight.Size = New System.Drawing.Size(224, 220)
        Me.pnlRight.TabIndex = 8
        '
        'picToLeft
        '
        Me.picToLeft.Location = New System.Drawing.Point(6, 130)
        Me.picToLeft.Name = "picToLeft"
        Me.picToLeft.Size = New System.Drawing.Size(20, 20)
        Me.picToLeft.TabIndex = 9
        Me.picToLeft.TabStop = False
        '
        'picToRight
        '
        Me.picToRight.Location = New System.Drawing.Point(6, 98)
        Me.picToRight.Name = "picToRight"
        Me.picToRight.Size = New System.Drawing.Size(20, 20)
        Me.picToRight.TabIndex = 8
        Me.picToRight.TabStop = False
        '
        'tbDisplay
        '
        Me.tbDisplay.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbDisplay.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiDisplay})
        Me.tbDisplay.Location = New System.Drawing.Point(43, 8)
        Me.tbDisplay.Name = "tbDisplay"
        Me.tbDisplay.Size = New System.Drawing.Size(32, 28)
        Me.tbDisplay.TabIndex = 7
        '
        'tbiDisplay
        '
        Me.tbiDisplay.CategoryIndex = -1
        Me.tbiDisplay.ID = ""
        Me.tbiDisplay.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiDefault, Me.tbiText, Me.tbiKey, Me.tbiTextKey, Me.tbiKeyText})
        '
        'tbiDefault
        '
        Me.tbiDefault.CategoryIndex = -1
        Me.tbiDefault.Checked = True
        Me.tbiDefault.ID = "(default)"
        Me.tbiDefault.Text = "(default)"
        '
        'tbiText
        '
        Me.tbiText.CategoryIndex = -1
        Me.tbiText.ID = "Text"
        Me.tbiText.Text = "Text"
        '
        'tbiKey
        '
        Me.tbiKey.CategoryIndex = -1
        Me.tbiKey.ID = "[Key]"
        Me.tbiKey.Text = "[Key]"
        '
        'tbiTextKey
        '
        Me.tbiTextKey.CategoryIndex = -1
        Me.tbiTextKey.ID = "Text [ Key ]"
        Me.tbiTextKey.Text = "Text [Key]"
        '
        'tbiKeyText
        '
        Me.tbiKeyText.CategoryIndex = -1
        Me.tbiKeyText.ID = "[Key] Text"
        Me.tbiKeyText.Text = "[Key] Text"
        '
        'btnToLeft
        '
        Me.btnToLeft.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnToLeft.Location = New System.Drawing.Point(0, 128)
        Me.btnToLeft.Name = "btnToLeft"
        Me.btnToLeft.Size = New System.Drawing.Size(32, 24)
        Me.btnToLeft.TabIndex = 12
        Me.btnToLeft.Text = "<"
        '
        'btnToRight
        '
        Me.btnToRight.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnToRight.Location = New System.Drawing.Point(0, 96)
        Me.btnToRight.Name = "btnToRight"
        Me.btnToRight.Size = New System.Drawing.Size(32, 24)
        Me.btnToRight.TabIndex = 11
        Me.btnToRight.Text = ">"
        '
        'lsvSelectedAttributes
        '
        Me.lsvSelectedAttributes.AllowDrop = True
        Me.lsvSelectedAttributes.Anchor = (CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.lsvSelectedAttributes.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.lvcSelectedAttributes})
        Me.lsvSelectedAttributes.FullRowSelect = True
        Me.lsvSelectedAttributes.HideSelection = False
        Me.lsvSelectedAttributes.Location = New System.Drawing.Point(38, 54)
        Me.lsvSelectedAttributes.Name = "lsvSelectedAttributes"
        Me.lsvSelectedAttributes.Size = New System.Drawing.Size(176, 130)
        Me.lsvSelectedAttributes.TabIndex = 13
        Me.lsvSelectedAttributes.View = System.Windows.Forms.View.Details
        '
        'lvcSelectedAttributes
        '
        Me.lvcSelectedAttributes.Text = "Shown Attributes"
        Me.lvcSelectedAttributes.Width = 172
        '
        'pnlAreaSelFooter
        '
        Me.pnlAreaSelFooter.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.pnlAreaSelFooter.Controls.Add(Me.tbMoveDown)
        Me.pnlAreaSelFooter.Controls.Add(Me.lblChangeOrder)
        Me.pnlAreaSelFooter.Controls.Add(Me.tbMoveUp)
        Me.pnlAreaSelFooter.Location = New System.Drawing.Point(36, 189)
        Me.pnlAreaSelFooter.Name = "pnlAreaSelFooter"
        Me.pnlAreaSelFooter.Size = New System.Drawing.Size(182, 26)
        Me.pnlAreaSelFooter.TabIndex = 6
        '
        'tbMoveDown
        '
        Me.tbMoveDown.Anchor = (CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.tbMoveDown.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbMoveDown.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiSelMoveDown, Me.tbiSelMoveBottom})
        Me.tbMoveDown.Location = New System.Drawing.Point(132, 0)
        Me.tbMoveDown.Name = "tbMoveDown"
        Me.tbMoveDown.Size = New System.Drawing.Size(48, 28)
        Me.tbMoveDown.TabIndex = 15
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
        Me.lblChangeOrder.Anchor = (CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.lblChangeOrder.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblChangeOrder.Location = New System.Drawing.Point(53, 0)
        Me.lblChangeOrder.Name = "lblChangeOrder"
        Me.lblChangeOrder.Size = New System.Drawing.Size(83, 24)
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
        Me.tbMoveUp.Size = New System.Drawing.Size(48, 28)
        Me.tbMoveUp.TabIndex = 14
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
        'btnCancel
        '
        Me.btnCancel.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(360, 309)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(88, 24)
        Me.btnCancel.TabIndex = 7
        Me.btnCancel.Text = "Cancel"
        '
        'btnOK
        '
        Me.btnOK.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles))
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOK.Location = New System.Drawing.Point(264, 309)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(88, 24)
        Me.btnOK.TabIndex = 6
        Me.btnOK.Text = "OK"
        '
        'chkSaveSettings
        '
        Me.chkSaveSettings.Anchor = (CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles))
        Me.chkSaveSettings.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.chkSaveSettings.Location = New System.Drawing.Point(16, 296)
        Me.chkSaveSettings.Name = "chkSaveSettings"
        Me.chkSaveSettings.Size = New System.Drawing.Size(208, 21)
        Me.chkSaveSettings.TabIndex = 5
        Me.chkSaveSettings.Text = "Use These Settings Next Time"
        '
        'SelUIFormSettingsDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(490, 343)
        Me.Controls.Add(Me.chkSaveSettings)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.tbcSettings)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(496, 368)
        Me.Name = "SelUIFormSettingsDialog"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "SelUIFormSettingsDialog"
        Me.tbcSettings.ResumeLayout(False)
        Me.tbpGeneral.ResumeLayout(False)
        Me.grpValues.ResumeLayout(False)
        Me.tbpRestrictions.ResumeLayout(False)
        Me.grpReadModes.ResumeLayout(False)
        Me.grpMaxValues.ResumeLayout(False)
        CType(Me.nudMaxValues, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbpAttributes.ResumeLayout(False)
        Me.grpAttributes.ResumeLayout(False)
        Me.pnlLeft.ResumeLayout(False)
        Me.pnlRight.ResumeLayout(False)
        Me.pnlAreaSelFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
