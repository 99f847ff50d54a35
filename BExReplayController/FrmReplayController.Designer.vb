Partial Public Class FrmReplayController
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Friend WithEvents btnStep As System.Windows.Forms.Button
    Friend WithEvents dtbREPLAYSTEPS As System.Data.DataTable
    Friend WithEvents dcoSTEPNO As System.Data.DataColumn
    Friend WithEvents dcoMEMBERNAME As System.Data.DataColumn
    Friend WithEvents dcoVALUE As System.Data.DataColumn
    Friend WithEvents dcoCONTROLPATH As System.Data.DataColumn
    Friend WithEvents dcoCREATETIME As System.Data.DataColumn
    Friend WithEvents dstReplay As System.Data.DataSet
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem2 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem6 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem8 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem9 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem10 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem12 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem13 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem14 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem15 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem11 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem16 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem17 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem19 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem20 As System.Windows.Forms.MenuItem
    Friend WithEvents StatusBar1 As System.Windows.Forms.StatusBar
    Friend WithEvents MenuItem22 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem23 As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem24 As System.Windows.Forms.MenuItem
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents btnQuit As System.Windows.Forms.Button
    Friend WithEvents btnBranch As System.Windows.Forms.Button
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents gstReplaysteps As System.Windows.Forms.DataGridTableStyle
    Friend WithEvents gcoMEMBERNAME As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoCONTROLPATH As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoCREATETIME As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents grdREPLAYSTEPS As System.Windows.Forms.DataGrid
    Friend WithEvents MenuItem21 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuOpen As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSave As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSaveAs As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuitReplay As System.Windows.Forms.MenuItem
    Friend WithEvents mnuHighlight As System.Windows.Forms.MenuItem
    Friend WithEvents mnuQuick As System.Windows.Forms.MenuItem
    Friend WithEvents mnuFast As System.Windows.Forms.MenuItem
    Friend WithEvents mnuSlow As System.Windows.Forms.MenuItem
    Friend WithEvents mnuCrawling As System.Windows.Forms.MenuItem
    Friend WithEvents mnuNormal As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem3 As System.Windows.Forms.MenuItem
    Friend WithEvents mnuUpdateTable As System.Windows.Forms.MenuItem
    Friend WithEvents gcoREPLAYED As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoHIGHLIGHTCONTROLPATH As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents dcoTYPE As System.Data.DataColumn
    Friend WithEvents dcoREPLAYED As System.Data.DataColumn
    Friend WithEvents dcoHIGHLIGHTCONTROLPATH As System.Data.DataColumn
    Friend WithEvents dcoDISPLAYSTRING As System.Data.DataColumn
    Friend WithEvents gcoSTEPNO As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoTYPE As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoVALUE As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents gcoDISPLAYSTRING As System.Windows.Forms.DataGridTextBoxColumn
    Friend WithEvents mnuHelp As System.Windows.Forms.MenuItem
    Friend WithEvents mnuReplay As System.Windows.Forms.MenuItem
    Friend WithEvents mnuRecord As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem5 As System.Windows.Forms.MenuItem

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.grdREPLAYSTEPS = New System.Windows.Forms.DataGrid
        Me.dstReplay = New System.Data.DataSet
        Me.dtbREPLAYSTEPS = New System.Data.DataTable
        Me.dcoSTEPNO = New System.Data.DataColumn
        Me.dcoDISPLAYSTRING = New System.Data.DataColumn
        Me.dcoMEMBERNAME = New System.Data.DataColumn
        Me.dcoVALUE = New System.Data.DataColumn
        Me.dcoCONTROLPATH = New System.Data.DataColumn
        Me.dcoCREATETIME = New System.Data.DataColumn
        Me.dcoTYPE = New System.Data.DataColumn
        Me.dcoREPLAYED = New System.Data.DataColumn
        Me.dcoHIGHLIGHTCONTROLPATH = New System.Data.DataColumn
        Me.gstReplaysteps = New System.Windows.Forms.DataGridTableStyle
        Me.gcoREPLAYED = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoSTEPNO = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoTYPE = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoDISPLAYSTRING = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoVALUE = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoCREATETIME = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoMEMBERNAME = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoCONTROLPATH = New System.Windows.Forms.DataGridTextBoxColumn
        Me.gcoHIGHLIGHTCONTROLPATH = New System.Windows.Forms.DataGridTextBoxColumn
        Me.btnStep = New System.Windows.Forms.Button
        Me.MainMenu1 = New System.Windows.Forms.MainMenu
        Me.MenuItem1 = New System.Windows.Forms.MenuItem
        Me.mnuOpen = New System.Windows.Forms.MenuItem
        Me.mnuSave = New System.Windows.Forms.MenuItem
        Me.mnuSaveAs = New System.Windows.Forms.MenuItem
        Me.MenuItem22 = New System.Windows.Forms.MenuItem
        Me.MenuItem23 = New System.Windows.Forms.MenuItem
        Me.MenuItem24 = New System.Windows.Forms.MenuItem
        Me.MenuItem6 = New System.Windows.Forms.MenuItem
        Me.mnuQuitReplay = New System.Windows.Forms.MenuItem
        Me.MenuItem8 = New System.Windows.Forms.MenuItem
        Me.MenuItem2 = New System.Windows.Forms.MenuItem
        Me.MenuItem10 = New System.Windows.Forms.MenuItem
        Me.MenuItem12 = New System.Windows.Forms.MenuItem
        Me.MenuItem13 = New System.Windows.Forms.MenuItem
        Me.MenuItem14 = New System.Windows.Forms.MenuItem
        Me.MenuItem15 = New System.Windows.Forms.MenuItem
        Me.MenuItem11 = New System.Windows.Forms.MenuItem
        Me.MenuItem16 = New System.Windows.Forms.MenuItem
        Me.MenuItem19 = New System.Windows.Forms.MenuItem
        Me.MenuItem20 = New System.Windows.Forms.MenuItem
        Me.MenuItem9 = New System.Windows.Forms.MenuItem
        Me.mnuHighlight = New System.Windows.Forms.MenuItem
        Me.MenuItem21 = New System.Windows.Forms.MenuItem
        Me.mnuQuick = New System.Windows.Forms.MenuItem
        Me.mnuFast = New System.Windows.Forms.MenuItem
        Me.mnuNormal = New System.Windows.Forms.MenuItem
        Me.mnuSlow = New System.Windows.Forms.MenuItem
        Me.mnuCrawling = New System.Windows.Forms.MenuItem
        Me.MenuItem17 = New System.Windows.Forms.MenuItem
        Me.mnuHelp = New System.Windows.Forms.MenuItem
        Me.MenuItem3 = New System.Windows.Forms.MenuItem
        Me.mnuUpdateTable = New System.Windows.Forms.MenuItem
        Me.StatusBar1 = New System.Windows.Forms.StatusBar
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnBranch = New System.Windows.Forms.Button
        Me.btnQuit = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.mnuReplay = New System.Windows.Forms.MenuItem
        Me.mnuRecord = New System.Windows.Forms.MenuItem
        Me.MenuItem5 = New System.Windows.Forms.MenuItem
        CType(Me.grdREPLAYSTEPS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dstReplay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dtbREPLAYSTEPS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdREPLAYSTEPS
        '
        Me.grdREPLAYSTEPS.AllowNavigation = False
        Me.grdREPLAYSTEPS.AllowSorting = False
        Me.grdREPLAYSTEPS.CaptionVisible = False
        Me.grdREPLAYSTEPS.DataMember = "REPLAYSTEPS"
        Me.grdREPLAYSTEPS.DataSource = Me.dstReplay
        Me.grdREPLAYSTEPS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdREPLAYSTEPS.FlatMode = True
        Me.grdREPLAYSTEPS.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.grdREPLAYSTEPS.Location = New System.Drawing.Point(0, 32)
        Me.grdREPLAYSTEPS.Name = "grdREPLAYSTEPS"
        Me.grdREPLAYSTEPS.Size = New System.Drawing.Size(512, 363)
        Me.grdREPLAYSTEPS.TabIndex = 6
        Me.grdREPLAYSTEPS.TableStyles.AddRange(New System.Windows.Forms.DataGridTableStyle() {Me.gstReplaysteps})
        Me.ToolTip1.SetToolTip(Me.grdREPLAYSTEPS, "Click on a Step to move forward to this step, Right Click to Alter Value")
        '
        'dstReplay
        '
        Me.dstReplay.DataSetName = "dstReplay"
        Me.dstReplay.Locale = New System.Globalization.CultureInfo("de-DE")
        Me.dstReplay.Tables.AddRange(New System.Data.DataTable() {Me.dtbREPLAYSTEPS})
        '
        'dtbREPLAYSTEPS
        '
        Me.dtbREPLAYSTEPS.Columns.AddRange(New System.Data.DataColumn() {Me.dcoSTEPNO, Me.dcoDISPLAYSTRING, Me.dcoMEMBERNAME, Me.dcoVALUE, Me.dcoCONTROLPATH, Me.dcoCREATETIME, Me.dcoTYPE, Me.dcoREPLAYED, Me.dcoHIGHLIGHTCONTROLPATH})
        Me.dtbREPLAYSTEPS.TableName = "REPLAYSTEPS"
        '
        'dcoSTEPNO
        '
        Me.dcoSTEPNO.Caption = "No"
        Me.dcoSTEPNO.ColumnName = "STEPNO"
        Me.dcoSTEPNO.DataType = GetType(Integer)
        Me.dcoSTEPNO.ReadOnly = True
        '
        'dcoDISPLAYSTRING
        '
        Me.dcoDISPLAYSTRING.Caption = "Step"
        Me.dcoDISPLAYSTRING.ColumnName = "DISPLAYSTRING"
        Me.dcoDISPLAYSTRING.ReadOnly = True
        '
        'dcoMEMBERNAME
        '
        Me.dcoMEMBERNAME.Caption = "Method/Property"
        Me.dcoMEMBERNAME.ColumnName = "MEMBERNAME"
        Me.dcoMEMBERNAME.ReadOnly = True
        '
        'dcoVALUE
        '
        Me.dcoVALUE.Caption = "Value"
        Me.dcoVALUE.ColumnName = "VALUE"
        '
        'dcoCONTROLPATH
        '
        Me.dcoCONTROLPATH.ColumnName = "CONTROLPATH"
        Me.dcoCONTROLPATH.ReadOnly = True
        '
        'dcoCREATETIME
        '
        Me.dcoCREATETIME.Caption = "Time"
        Me.dcoCREATETIME.ColumnName = "CREATETIME"
        Me.dcoCREATETIME.DataType = GetType(System.DateTime)
        Me.dcoCREATETIME.ReadOnly = True
        '
        'dcoTYPE
        '
        Me.dcoTYPE.Caption = "Typ"
        Me.dcoTYPE.ColumnName = "TYPE"
        '
        'dcoREPLAYED
        '
        Me.dcoREPLAYED.ColumnName = "REPLAYED"
        Me.dcoREPLAYED.DataType = GetType(Boolean)
        '
        'dcoHIGHLIGHTCONTROLPATH
        '
        Me.dcoHIGHLIGHTCONTROLPATH.ColumnName = "HIGHLIGHCONTROLPATH"
        '
        'gstReplaysteps
        '
        Me.gstReplaysteps.AllowSorting = False
        Me.gstReplaysteps.AlternatingBackColor = System.Drawing.SystemColors.Info
        Me.gstReplaysteps.DataGrid = Me.grdREPLAYSTEPS
        Me.gstReplaysteps.GridColumnStyles.AddRange(New System.Windows.Forms.DataGridColumnStyle() {Me.gcoREPLAYED, Me.gcoSTEPNO, Me.gcoTYPE, Me.gcoDISPLAYSTRING, Me.gcoVALUE, Me.gcoCREATETIME, Me.gcoMEMBERNAME, Me.gcoCONTROLPATH, Me.gcoHIGHLIGHTCONTROLPATH})
        Me.gstReplaysteps.GridLineColor = System.Drawing.SystemColors.Desktop
        Me.gstReplaysteps.HeaderForeColor = System.Drawing.Color.IndianRed
        Me.gstReplaysteps.MappingName = "REPLAYSTEPS"
        Me.gstReplaysteps.SelectionBackColor = System.Drawing.Color.DarkOrange
        Me.gstReplaysteps.SelectionForeColor = System.Drawing.Color.DarkGreen
        '
        'gcoREPLAYED
        '
        Me.gcoREPLAYED.Format = ""
        Me.gcoREPLAYED.FormatInfo = Nothing
        Me.gcoREPLAYED.HeaderText = "X"
        Me.gcoREPLAYED.MappingName = "REPLAYED"
        Me.gcoREPLAYED.NullText = "-"
        Me.gcoREPLAYED.Width = 16
        '
        'gcoSTEPNO
        '
        Me.gcoSTEPNO.Alignment = System.Windows.Forms.HorizontalAlignment.Right
        Me.gcoSTEPNO.Format = ""
        Me.gcoSTEPNO.FormatInfo = Nothing
        Me.gcoSTEPNO.HeaderText = "No"
        Me.gcoSTEPNO.MappingName = "STEPNO"
        Me.gcoSTEPNO.ReadOnly = True
        Me.gcoSTEPNO.Width = 32
        '
        'gcoTYPE
        '
        Me.gcoTYPE.Format = "bold"
        Me.gcoTYPE.FormatInfo = Nothing
        Me.gcoTYPE.HeaderText = "Type"
        Me.gcoTYPE.MappingName = "TYPE"
        Me.gcoTYPE.ReadOnly = True
        Me.gcoTYPE.Width = 16
        '
        'gcoDISPLAYSTRING
        '
        Me.gcoDISPLAYSTRING.Format = ""
        Me.gcoDISPLAYSTRING.FormatInfo = Nothing
        Me.gcoDISPLAYSTRING.HeaderText = "Action"
        Me.gcoDISPLAYSTRING.MappingName = "DISPLAYSTRING"
        Me.gcoDISPLAYSTRING.Width = 110
        '
        'gcoVALUE
        '
        Me.gcoVALUE.Format = ""
        Me.gcoVALUE.FormatInfo = Nothing
        Me.gcoVALUE.HeaderText = "Value"
        Me.gcoVALUE.MappingName = "VALUE"
        Me.gcoVALUE.Width = 110
        '
        'gcoCREATETIME
        '
        Me.gcoCREATETIME.Format = ""
        Me.gcoCREATETIME.FormatInfo = Nothing
        Me.gcoCREATETIME.HeaderText = "Recording Time"
        Me.gcoCREATETIME.MappingName = "CREATETIME"
        Me.gcoCREATETIME.ReadOnly = True
        Me.gcoCREATETIME.Width = 75
        '
        'gcoMEMBERNAME
        '
        Me.gcoMEMBERNAME.Format = ""
        Me.gcoMEMBERNAME.FormatInfo = Nothing
        Me.gcoMEMBERNAME.HeaderText = "Member"
        Me.gcoMEMBERNAME.MappingName = "MEMBERNAME"
        Me.gcoMEMBERNAME.ReadOnly = True
        Me.gcoMEMBERNAME.Width = 75
        '
        'gcoCONTROLPATH
        '
        Me.gcoCONTROLPATH.Format = ""
        Me.gcoCONTROLPATH.FormatInfo = Nothing
        Me.gcoCONTROLPATH.HeaderText = "Control"
        Me.gcoCONTROLPATH.MappingName = "CONTROLPATH"
        Me.gcoCONTROLPATH.ReadOnly = True
        Me.gcoCONTROLPATH.Width = 140
        '
        'gcoHIGHLIGHTCONTROLPATH
        '
        Me.gcoHIGHLIGHTCONTROLPATH.Format = ""
        Me.gcoHIGHLIGHTCONTROLPATH.FormatInfo = Nothing
        Me.gcoHIGHLIGHTCONTROLPATH.HeaderText = "Highlight-Control Path"
        Me.gcoHIGHLIGHTCONTROLPATH.MappingName = "HIGHLIGHCONTROLPATH"
        Me.gcoHIGHLIGHTCONTROLPATH.Width = 90
        '
        'btnStep
        '
        Me.btnStep.Dock = System.Windows.Forms.DockStyle.Fill
        Me.btnStep.Location = New System.Drawing.Point(0, 0)
        Me.btnStep.Name = "btnStep"
        Me.btnStep.Size = New System.Drawing.Size(360, 32)
        Me.btnStep.TabIndex = 11
        Me.btnStep.Text = "Next"
        Me.ToolTip1.SetToolTip(Me.btnStep, "Perform next Replay Step (Note, you can directly jump to a Step by clicking on t" & _
        "he line in the Table)")
        '
        'MainMenu1
        '
        Me.MainMenu1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem1, Me.MenuItem2, Me.MenuItem9, Me.MenuItem17, Me.MenuItem3})
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 0
        Me.MenuItem1.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuOpen, Me.mnuSave, Me.mnuSaveAs, Me.MenuItem22, Me.MenuItem6, Me.mnuQuitReplay, Me.MenuItem8})
        Me.MenuItem1.Text = "File"
        '
        'mnuOpen
        '
        Me.mnuOpen.Index = 0
        Me.mnuOpen.Text = "Open"
        '
        'mnuSave
        '
        Me.mnuSave.Index = 1
        Me.mnuSave.Shortcut = System.Windows.Forms.Shortcut.CtrlS
        Me.mnuSave.Text = "Save"
        '
        'mnuSaveAs
        '
        Me.mnuSaveAs.Index = 2
        Me.mnuSaveAs.Text = "Save as..."
        '
        'MenuItem22
        '
        Me.MenuItem22.Index = 3
        Me.MenuItem22.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem23, Me.MenuItem24})
        Me.MenuItem22.Text = "Save Special"
        '
        'MenuItem23
        '
        Me.MenuItem23.Index = 0
        Me.MenuItem23.Text = "Up to Here"
        '
        'MenuItem24
        '
        Me.MenuItem24.Index = 1
        Me.MenuItem24.Text = "Up To ..."
        '
        'MenuItem6
        '
        Me.MenuItem6.Index = 4
        Me.MenuItem6.Text = "-"
        '
        'mnuQuitReplay
        '
        Me.mnuQuitReplay.Index = 5
        Me.mnuQuitReplay.Text = "Quit Replay"
        '
        'MenuItem8
        '
        Me.MenuItem8.Index = 6
        Me.MenuItem8.Text = ""
        '
        'MenuItem2
        '
        Me.MenuItem2.Index = 1
        Me.MenuItem2.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuReplay, Me.mnuRecord, Me.MenuItem5, Me.MenuItem10, Me.MenuItem12, Me.MenuItem19, Me.MenuItem20})
        Me.MenuItem2.Text = "Action"
        '
        'MenuItem10
        '
        Me.MenuItem10.Index = 3
        Me.MenuItem10.Text = "Restart Trace up to this point"
        '
        'MenuItem12
        '
        Me.MenuItem12.Index = 4
        Me.MenuItem12.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.MenuItem13, Me.MenuItem14, Me.MenuItem15, Me.MenuItem11, Me.MenuItem16})
        Me.MenuItem12.Text = "Restart App"
        '
        'MenuItem13
        '
        Me.MenuItem13.Index = 0
        Me.MenuItem13.Text = "in Record Mode using this trace"
        '
        'MenuItem14
        '
        Me.MenuItem14.Index = 1
        Me.MenuItem14.Text = "in Replay Mode intial "
        '
        'MenuItem15
        '
        Me.MenuItem15.Index = 2
        Me.MenuItem15.Text = "in Replay Mode using this trace"
        '
        'MenuItem11
        '
        Me.MenuItem11.Index = 3
        Me.MenuItem11.Text = "In Replay Mode up to this point (S)"
        '
        'MenuItem16
        '
        Me.MenuItem16.Index = 4
        Me.MenuItem16.Text = "In Replay Mode up to S-1"
        '
        'MenuItem19
        '
        Me.MenuItem19.Index = 5
        Me.MenuItem19.Text = "-"
        '
        'MenuItem20
        '
        Me.MenuItem20.Index = 6
        Me.MenuItem20.Shortcut = System.Windows.Forms.Shortcut.F6
        Me.MenuItem20.Text = "Next Step"
        '
        'MenuItem9
        '
        Me.MenuItem9.Index = 2
        Me.MenuItem9.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHighlight, Me.MenuItem21})
        Me.MenuItem9.Text = "Configuration"
        '
        'mnuHighlight
        '
        Me.mnuHighlight.Checked = True
        Me.mnuHighlight.DefaultItem = True
        Me.mnuHighlight.Index = 0
        Me.mnuHighlight.Shortcut = System.Windows.Forms.Shortcut.CtrlH
        Me.mnuHighlight.Text = "Visualize Step"
        '
        'MenuItem21
        '
        Me.MenuItem21.Index = 1
        Me.MenuItem21.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuQuick, Me.mnuFast, Me.mnuNormal, Me.mnuSlow, Me.mnuCrawling})
        Me.MenuItem21.Text = "Speed"
        '
        'mnuQuick
        '
        Me.mnuQuick.Index = 0
        Me.mnuQuick.RadioCheck = True
        Me.mnuQuick.Text = "Quick"
        '
        'mnuFast
        '
        Me.mnuFast.Index = 1
        Me.mnuFast.RadioCheck = True
        Me.mnuFast.Text = "Fast"
        '
        'mnuNormal
        '
        Me.mnuNormal.Checked = True
        Me.mnuNormal.Index = 2
        Me.mnuNormal.RadioCheck = True
        Me.mnuNormal.Text = "Normal"
        '
        'mnuSlow
        '
        Me.mnuSlow.Index = 3
        Me.mnuSlow.RadioCheck = True
        Me.mnuSlow.Text = "Slow"
        '
        'mnuCrawling
        '
        Me.mnuCrawling.Index = 4
        Me.mnuCrawling.RadioCheck = True
        Me.mnuCrawling.Text = "Crawling"
        '
        'MenuItem17
        '
        Me.MenuItem17.Index = 3
        Me.MenuItem17.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuHelp})
        Me.MenuItem17.Text = "Help"
        '
        'mnuHelp
        '
        Me.mnuHelp.Index = 0
        Me.mnuHelp.Text = "Help"
        '
        'MenuItem3
        '
        Me.MenuItem3.Index = 4
        Me.MenuItem3.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.mnuUpdateTable})
        Me.MenuItem3.Text = "DEBUG"
        '
        'mnuUpdateTable
        '
        Me.mnuUpdateTable.Index = 0
        Me.mnuUpdateTable.Text = "UPDATETABLE"
        '
        'StatusBar1
        '
        Me.StatusBar1.Location = New System.Drawing.Point(0, 395)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(512, 22)
        Me.StatusBar1.TabIndex = 13
        Me.StatusBar1.Text = "StatusBar1"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnStep)
        Me.Panel1.Controls.Add(Me.btnBranch)
        Me.Panel1.Controls.Add(Me.btnQuit)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(512, 32)
        Me.Panel1.TabIndex = 14
        '
        'btnBranch
        '
        Me.btnBranch.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnBranch.Location = New System.Drawing.Point(360, 0)
        Me.btnBranch.Name = "btnBranch"
        Me.btnBranch.Size = New System.Drawing.Size(72, 32)
        Me.btnBranch.TabIndex = 13
        Me.btnBranch.Text = "Branch "
        Me.ToolTip1.SetToolTip(Me.btnBranch, "Branch and Record Trace (You will be prompted on Application Exit ) ")
        '
        'btnQuit
        '
        Me.btnQuit.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnQuit.Location = New System.Drawing.Point(432, 0)
        Me.btnQuit.Name = "btnQuit"
        Me.btnQuit.Size = New System.Drawing.Size(80, 32)
        Me.btnQuit.TabIndex = 12
        Me.btnQuit.Text = "Quit Replay"
        '
        'mnuReplay
        '
        Me.mnuReplay.Checked = True
        Me.mnuReplay.Enabled = False
        Me.mnuReplay.Index = 0
        Me.mnuReplay.Text = "Replay"
        '
        'mnuRecord
        '
        Me.mnuRecord.Enabled = False
        Me.mnuRecord.Index = 1
        Me.mnuRecord.Text = "Record"
        '
        'MenuItem5
        '
        Me.MenuItem5.Index = 2
        Me.MenuItem5.Text = "-"
        '
        'FrmReplayController
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(512, 417)
        Me.Controls.Add(Me.grdREPLAYSTEPS)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.StatusBar1)
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmReplayController"
        Me.Text = "ReplayController"
        Me.ToolTip1.SetToolTip(Me, "the Tooltip")
        CType(Me.grdREPLAYSTEPS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dstReplay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dtbREPLAYSTEPS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
