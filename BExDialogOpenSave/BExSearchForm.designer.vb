Option Strict Off
Option Explicit On

Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExControls
Imports VB = Microsoft.VisualBasic
Partial Friend Class BExSearchForm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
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
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents dateTo As System.Windows.Forms.DateTimePicker
    Public WithEvents dateFrom As System.Windows.Forms.DateTimePicker
    Public WithEvents rdbAllTime As System.Windows.Forms.RadioButton
    Public WithEvents rdbSpecTime As System.Windows.Forms.RadioButton
    Public WithEvents cmbTimeInterval As System.Windows.Forms.ComboBox
    Public WithEvents rdbTimeInterval As System.Windows.Forms.RadioButton
    Public WithEvents lblTo As System.Windows.Forms.Label
    Public WithEvents lblFrom As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents rdbAllUsers As System.Windows.Forms.RadioButton
    Public WithEvents rdbUserObjects As System.Windows.Forms.RadioButton
    Public WithEvents rdbMyObjects As System.Windows.Forms.RadioButton
    Public WithEvents cmbUser As dramevel.bi.et.common.BExControls.BExBCHistTextBox
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents cmbUserEdit As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents chkInfoCube As System.Windows.Forms.CheckBox
    Public WithEvents edtInfoCube As dramevel.bi.et.common.BExControls.BExBCHistTextBox
    Public WithEvents fraQueryGeneral As System.Windows.Forms.GroupBox
    Public WithEvents chkName As System.Windows.Forms.CheckBox
    Public WithEvents chkDescription As System.Windows.Forms.CheckBox
    Public WithEvents edtNameDesc As dramevel.bi.et.common.BExControls.BExBCHistTextBox
    Public WithEvents lblSearchIn As System.Windows.Forms.Label
    Public WithEvents lblSearchString As System.Windows.Forms.Label
    Public WithEvents fraGeneral As System.Windows.Forms.GroupBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSearch As System.Windows.Forms.Button
    Public WithEvents fraButtons As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExSearchForm))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.dateTo = New System.Windows.Forms.DateTimePicker
        Me.dateFrom = New System.Windows.Forms.DateTimePicker
        Me.rdbAllTime = New System.Windows.Forms.RadioButton
        Me.rdbSpecTime = New System.Windows.Forms.RadioButton
        Me.cmbTimeInterval = New System.Windows.Forms.ComboBox
        Me.rdbTimeInterval = New System.Windows.Forms.RadioButton
        Me.lblTo = New System.Windows.Forms.Label
        Me.lblFrom = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.rdbAllUsers = New System.Windows.Forms.RadioButton
        Me.rdbUserObjects = New System.Windows.Forms.RadioButton
        Me.rdbMyObjects = New System.Windows.Forms.RadioButton
        Me.cmbUser = New dramevel.bi.et.common.BExControls.BExBCHistTextBox
        Me.cmbUserEdit = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.fraQueryGeneral = New System.Windows.Forms.GroupBox
        Me.chkInfoCube = New System.Windows.Forms.CheckBox
        Me.edtInfoCube = New dramevel.bi.et.common.BExControls.BExBCHistTextBox
        Me.fraGeneral = New System.Windows.Forms.GroupBox
        Me.chkName = New System.Windows.Forms.CheckBox
        Me.chkDescription = New System.Windows.Forms.CheckBox
        Me.edtNameDesc = New dramevel.bi.et.common.BExControls.BExBCHistTextBox
        Me.lblSearchIn = New System.Windows.Forms.Label
        Me.lblSearchString = New System.Windows.Forms.Label
        Me.fraButtons = New System.Windows.Forms.Panel
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.cmdSearch = New System.Windows.Forms.Button
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.fraQueryGeneral.SuspendLayout()
        Me.fraGeneral.SuspendLayout()
        Me.fraButtons.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Frame2)
        Me.Frame3.Controls.Add(Me.Frame1)
        Me.Frame3.Controls.Add(Me.cmbUserEdit)
        Me.Frame3.Controls.Add(Me.Label1)
        Me.Frame3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(4, 128)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(413, 229)
        Me.Frame3.TabIndex = 12
        Me.Frame3.TabStop = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.dateTo)
        Me.Frame2.Controls.Add(Me.dateFrom)
        Me.Frame2.Controls.Add(Me.rdbAllTime)
        Me.Frame2.Controls.Add(Me.rdbSpecTime)
        Me.Frame2.Controls.Add(Me.cmbTimeInterval)
        Me.Frame2.Controls.Add(Me.rdbTimeInterval)
        Me.Frame2.Controls.Add(Me.lblTo)
        Me.Frame2.Controls.Add(Me.lblFrom)
        Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 132)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(397, 90)
        Me.Frame2.TabIndex = 19
        Me.Frame2.TabStop = False
        '
        'dateTo
        '
        Me.dateTo.CustomFormat = "##.##.####"
        Me.dateTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dateTo.Location = New System.Drawing.Point(296, 60)
        Me.dateTo.Name = "dateTo"
        Me.dateTo.Size = New System.Drawing.Size(93, 20)
        Me.dateTo.TabIndex = 28
        '
        'dateFrom
        '
        Me.dateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.dateFrom.Location = New System.Drawing.Point(152, 60)
        Me.dateFrom.Name = "dateFrom"
        Me.dateFrom.Size = New System.Drawing.Size(93, 20)
        Me.dateFrom.TabIndex = 27
        '
        'rdbAllTime
        '
        Me.rdbAllTime.BackColor = System.Drawing.SystemColors.Control
        Me.rdbAllTime.Checked = True
        Me.rdbAllTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbAllTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbAllTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAllTime.Location = New System.Drawing.Point(8, 16)
        Me.rdbAllTime.Name = "rdbAllTime"
        Me.rdbAllTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbAllTime.Size = New System.Drawing.Size(205, 17)
        Me.rdbAllTime.TabIndex = 23
        Me.rdbAllTime.TabStop = True
        Me.rdbAllTime.Text = "All Time"
        '
        'rdbSpecTime
        '
        Me.rdbSpecTime.BackColor = System.Drawing.SystemColors.Control
        Me.rdbSpecTime.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbSpecTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbSpecTime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbSpecTime.Location = New System.Drawing.Point(8, 64)
        Me.rdbSpecTime.Name = "rdbSpecTime"
        Me.rdbSpecTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbSpecTime.Size = New System.Drawing.Size(17, 17)
        Me.rdbSpecTime.TabIndex = 22
        Me.rdbSpecTime.TabStop = True
        '
        'cmbTimeInterval
        '
        Me.cmbTimeInterval.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTimeInterval.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTimeInterval.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTimeInterval.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbTimeInterval.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTimeInterval.Items.AddRange(New Object() {""})
        Me.cmbTimeInterval.Location = New System.Drawing.Point(152, 36)
        Me.cmbTimeInterval.Name = "cmbTimeInterval"
        Me.cmbTimeInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTimeInterval.Size = New System.Drawing.Size(237, 22)
        Me.cmbTimeInterval.TabIndex = 21
        '
        'rdbTimeInterval
        '
        Me.rdbTimeInterval.BackColor = System.Drawing.SystemColors.Control
        Me.rdbTimeInterval.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbTimeInterval.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbTimeInterval.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbTimeInterval.Location = New System.Drawing.Point(8, 36)
        Me.rdbTimeInterval.Name = "rdbTimeInterval"
        Me.rdbTimeInterval.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbTimeInterval.Size = New System.Drawing.Size(89, 25)
        Me.rdbTimeInterval.TabIndex = 20
        Me.rdbTimeInterval.TabStop = True
        Me.rdbTimeInterval.Text = "Time Interval"
        '
        'lblTo
        '
        Me.lblTo.BackColor = System.Drawing.SystemColors.Control
        Me.lblTo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTo.Location = New System.Drawing.Point(252, 64)
        Me.lblTo.Name = "lblTo"
        Me.lblTo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTo.Size = New System.Drawing.Size(37, 21)
        Me.lblTo.TabIndex = 25
        Me.lblTo.Text = "to"
        '
        'lblFrom
        '
        Me.lblFrom.BackColor = System.Drawing.SystemColors.Control
        Me.lblFrom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFrom.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFrom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFrom.Location = New System.Drawing.Point(28, 64)
        Me.lblFrom.Name = "lblFrom"
        Me.lblFrom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFrom.Size = New System.Drawing.Size(57, 17)
        Me.lblFrom.TabIndex = 24
        Me.lblFrom.Text = "from"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.rdbAllUsers)
        Me.Frame1.Controls.Add(Me.rdbUserObjects)
        Me.Frame1.Controls.Add(Me.rdbMyObjects)
        Me.Frame1.Controls.Add(Me.cmbUser)
        Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 40)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(397, 90)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        '
        'rdbAllUsers
        '
        Me.rdbAllUsers.BackColor = System.Drawing.SystemColors.Control
        Me.rdbAllUsers.Checked = True
        Me.rdbAllUsers.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbAllUsers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbAllUsers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbAllUsers.Location = New System.Drawing.Point(8, 16)
        Me.rdbAllUsers.Name = "rdbAllUsers"
        Me.rdbAllUsers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbAllUsers.Size = New System.Drawing.Size(261, 17)
        Me.rdbAllUsers.TabIndex = 17
        Me.rdbAllUsers.TabStop = True
        Me.rdbAllUsers.Text = "All Users"
        '
        'rdbUserObjects
        '
        Me.rdbUserObjects.BackColor = System.Drawing.SystemColors.Control
        Me.rdbUserObjects.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbUserObjects.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbUserObjects.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbUserObjects.Location = New System.Drawing.Point(8, 60)
        Me.rdbUserObjects.Name = "rdbUserObjects"
        Me.rdbUserObjects.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbUserObjects.Size = New System.Drawing.Size(129, 25)
        Me.rdbUserObjects.TabIndex = 16
        Me.rdbUserObjects.TabStop = True
        Me.rdbUserObjects.Text = "by User"
        '
        'rdbMyObjects
        '
        Me.rdbMyObjects.BackColor = System.Drawing.SystemColors.Control
        Me.rdbMyObjects.Cursor = System.Windows.Forms.Cursors.Default
        Me.rdbMyObjects.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rdbMyObjects.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rdbMyObjects.Location = New System.Drawing.Point(8, 40)
        Me.rdbMyObjects.Name = "rdbMyObjects"
        Me.rdbMyObjects.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rdbMyObjects.Size = New System.Drawing.Size(81, 17)
        Me.rdbMyObjects.TabIndex = 15
        Me.rdbMyObjects.TabStop = True
        Me.rdbMyObjects.Text = "by me"
        '
        'cmbUser
        '
        Me.cmbUser.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.cmbUser.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cmbUser.Charlist = ""
        Me.cmbUser.ForeColor = System.Drawing.Color.Black
        Me.cmbUser.HistoryAging = System.TimeSpan.Parse("00:00:00")
        Me.cmbUser.HistoryAutoFilter = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryAutoFilter.None
        Me.cmbUser.HistoryLength = 15
        Me.cmbUser.HistoryRegistryMergeOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryRegistryMergeOrder.RegistryLCRM
        Me.cmbUser.HistorySortOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistorySortOrder.AlphaNumericDesacending
        Me.cmbUser.InitReg = "cmbUser"
        Me.cmbUser.Location = New System.Drawing.Point(152, 60)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.BExUpperCase
        Me.cmbUser.Size = New System.Drawing.Size(237, 22)
        Me.cmbUser.TabIndex = 18
        Me.cmbUser.Text = "cmbUser"
        '
        'cmbUserEdit
        '
        Me.cmbUserEdit.BackColor = System.Drawing.SystemColors.Window
        Me.cmbUserEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUserEdit.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUserEdit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbUserEdit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbUserEdit.Location = New System.Drawing.Point(12, 12)
        Me.cmbUserEdit.Name = "cmbUserEdit"
        Me.cmbUserEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbUserEdit.Size = New System.Drawing.Size(389, 22)
        Me.cmbUserEdit.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(81, 17)
        Me.Label1.TabIndex = 26
        '
        'fraQueryGeneral
        '
        Me.fraQueryGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.fraQueryGeneral.Controls.Add(Me.chkInfoCube)
        Me.fraQueryGeneral.Controls.Add(Me.edtInfoCube)
        Me.fraQueryGeneral.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraQueryGeneral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraQueryGeneral.Location = New System.Drawing.Point(4, 76)
        Me.fraQueryGeneral.Name = "fraQueryGeneral"
        Me.fraQueryGeneral.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraQueryGeneral.Size = New System.Drawing.Size(413, 51)
        Me.fraQueryGeneral.TabIndex = 9
        Me.fraQueryGeneral.TabStop = False
        '
        'chkInfoCube
        '
        Me.chkInfoCube.BackColor = System.Drawing.SystemColors.Control
        Me.chkInfoCube.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkInfoCube.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkInfoCube.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkInfoCube.Location = New System.Drawing.Point(8, 16)
        Me.chkInfoCube.Name = "chkInfoCube"
        Me.chkInfoCube.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkInfoCube.Size = New System.Drawing.Size(193, 29)
        Me.chkInfoCube.TabIndex = 10
        Me.chkInfoCube.Text = "Only Queries in InfoCube"
        '
        'edtInfoCube
        '
        Me.edtInfoCube.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.edtInfoCube.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.edtInfoCube.Charlist = ""
        Me.edtInfoCube.ForeColor = System.Drawing.Color.Black
        Me.edtInfoCube.HistoryAging = System.TimeSpan.Parse("00:00:00")
        Me.edtInfoCube.HistoryAutoFilter = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryAutoFilter.None
        Me.edtInfoCube.HistoryLength = 15
        Me.edtInfoCube.HistoryRegistryMergeOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryRegistryMergeOrder.RegistryLCRM
        Me.edtInfoCube.HistorySortOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistorySortOrder.AlphaNumericDesacending
        Me.edtInfoCube.InitReg = "edtInfoCube"
        Me.edtInfoCube.Location = New System.Drawing.Point(208, 20)
        Me.edtInfoCube.Name = "edtInfoCube"
        Me.edtInfoCube.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.BExUpperCase
        Me.edtInfoCube.Size = New System.Drawing.Size(193, 22)
        Me.edtInfoCube.TabIndex = 11
        Me.edtInfoCube.Text = "edtInfoCube"
        '
        'fraGeneral
        '
        Me.fraGeneral.BackColor = System.Drawing.SystemColors.Control
        Me.fraGeneral.Controls.Add(Me.chkName)
        Me.fraGeneral.Controls.Add(Me.chkDescription)
        Me.fraGeneral.Controls.Add(Me.edtNameDesc)
        Me.fraGeneral.Controls.Add(Me.lblSearchIn)
        Me.fraGeneral.Controls.Add(Me.lblSearchString)
        Me.fraGeneral.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraGeneral.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraGeneral.Location = New System.Drawing.Point(4, 4)
        Me.fraGeneral.Name = "fraGeneral"
        Me.fraGeneral.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraGeneral.Size = New System.Drawing.Size(413, 69)
        Me.fraGeneral.TabIndex = 3
        Me.fraGeneral.TabStop = False
        '
        'chkName
        '
        Me.chkName.BackColor = System.Drawing.SystemColors.Control
        Me.chkName.Checked = True
        Me.chkName.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkName.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkName.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkName.Location = New System.Drawing.Point(288, 40)
        Me.chkName.Name = "chkName"
        Me.chkName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkName.Size = New System.Drawing.Size(113, 17)
        Me.chkName.TabIndex = 5
        Me.chkName.Text = "Technical Name"
        '
        'chkDescription
        '
        Me.chkDescription.BackColor = System.Drawing.SystemColors.Control
        Me.chkDescription.Checked = True
        Me.chkDescription.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDescription.Location = New System.Drawing.Point(160, 40)
        Me.chkDescription.Name = "chkDescription"
        Me.chkDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDescription.Size = New System.Drawing.Size(97, 17)
        Me.chkDescription.TabIndex = 4
        Me.chkDescription.Text = "Description"
        '
        'edtNameDesc
        '
        Me.edtNameDesc.BackColor = System.Drawing.SystemColors.ActiveCaptionText
        Me.edtNameDesc.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.edtNameDesc.Charlist = ""
        Me.edtNameDesc.ForeColor = System.Drawing.Color.Black
        Me.edtNameDesc.HistoryAging = System.TimeSpan.Parse("00:00:00")
        Me.edtNameDesc.HistoryAutoFilter = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryAutoFilter.None
        Me.edtNameDesc.HistoryLength = 15
        Me.edtNameDesc.HistoryRegistryMergeOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryRegistryMergeOrder.RegistryLCRM
        Me.edtNameDesc.HistorySortOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistorySortOrder.AlphaNumericDesacending
        Me.edtNameDesc.InitReg = "edtNameDesc"
        Me.edtNameDesc.Location = New System.Drawing.Point(160, 16)
        Me.edtNameDesc.Name = "edtNameDesc"
        Me.edtNameDesc.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.BExUpperCase
        Me.edtNameDesc.Size = New System.Drawing.Size(241, 22)
        Me.edtNameDesc.TabIndex = 6
        Me.edtNameDesc.Text = "edtNameDesc"
        '
        'lblSearchIn
        '
        Me.lblSearchIn.BackColor = System.Drawing.SystemColors.Control
        Me.lblSearchIn.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearchIn.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchIn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSearchIn.Location = New System.Drawing.Point(8, 43)
        Me.lblSearchIn.Name = "lblSearchIn"
        Me.lblSearchIn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSearchIn.Size = New System.Drawing.Size(153, 17)
        Me.lblSearchIn.TabIndex = 8
        Me.lblSearchIn.Text = "Search in"
        '
        'lblSearchString
        '
        Me.lblSearchString.BackColor = System.Drawing.SystemColors.Control
        Me.lblSearchString.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearchString.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearchString.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSearchString.Location = New System.Drawing.Point(8, 20)
        Me.lblSearchString.Name = "lblSearchString"
        Me.lblSearchString.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSearchString.Size = New System.Drawing.Size(153, 17)
        Me.lblSearchString.TabIndex = 7
        Me.lblSearchString.Text = "Search string"
        '
        'fraButtons
        '
        Me.fraButtons.BackColor = System.Drawing.SystemColors.Control
        Me.fraButtons.Controls.Add(Me.cmdCancel)
        Me.fraButtons.Controls.Add(Me.cmdSearch)
        Me.fraButtons.Cursor = System.Windows.Forms.Cursors.Default
        Me.fraButtons.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.fraButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fraButtons.Location = New System.Drawing.Point(4, 364)
        Me.fraButtons.Name = "fraButtons"
        Me.fraButtons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fraButtons.Size = New System.Drawing.Size(409, 33)
        Me.fraButtons.TabIndex = 0
        '
        'cmdCancel
        '
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(308, 4)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(97, 25)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSearch.Location = New System.Drawing.Point(204, 4)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(97, 25)
        Me.cmdSearch.TabIndex = 1
        Me.cmdSearch.Text = "Search"
        '
        'BExSearchForm
        '
        Me.AcceptButton = Me.cmdSearch
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(418, 404)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.fraQueryGeneral)
        Me.Controls.Add(Me.fraGeneral)
        Me.Controls.Add(Me.fraButtons)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExSearchForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Search for Queries"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.fraQueryGeneral.ResumeLayout(False)
        Me.fraGeneral.ResumeLayout(False)
        Me.fraButtons.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
