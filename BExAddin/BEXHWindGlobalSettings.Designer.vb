<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BEXHWindGlobalSettings
  Inherits System.Windows.Forms.Form

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  Friend WithEvents cbxRecordTrace As System.Windows.Forms.CheckBox
  Friend WithEvents btnDisplayTrace As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOkay As System.Windows.Forms.Button
  Friend WithEvents ttpGlobalSetting As System.Windows.Forms.ToolTip
  Friend WithEvents btnTechnicalNames As System.Windows.Forms.Button
  Friend WithEvents btnDisplayStatInfo As System.Windows.Forms.Button
  Friend WithEvents cbxKeepStatistic As System.Windows.Forms.CheckBox
  Friend WithEvents btnCurrentDefault As System.Windows.Forms.Button
  Friend WithEvents btnUseDefault As System.Windows.Forms.Button
  Friend WithEvents btnSAP As System.Windows.Forms.Button
  Friend WithEvents tbxCurrentDefaultWorkbook As System.Windows.Forms.TextBox
  Friend WithEvents lblCurrentDefaultWorkbook As System.Windows.Forms.Label
  Friend WithEvents cbxGlobal As System.Windows.Forms.CheckBox
  Friend WithEvents tbxTraceFileName As System.Windows.Forms.TextBox
  Friend WithEvents lblTraceFileName As System.Windows.Forms.Label
  Friend WithEvents cbxShowSystemName As System.Windows.Forms.CheckBox
  Friend WithEvents cbxLaunchLegacyVersion As System.Windows.Forms.CheckBox
  Friend WithEvents nudObjectsInHistory As System.Windows.Forms.NumericUpDown
  Friend WithEvents cbxLogOnWithGuiAttached As System.Windows.Forms.CheckBox
  Friend WithEvents lblMaxNumber As System.Windows.Forms.Label
  Friend WithEvents tbcSettings As System.Windows.Forms.TabControl
  Friend WithEvents tbpTrace As System.Windows.Forms.TabPage
  Friend WithEvents tbpDefaultWorkbook As System.Windows.Forms.TabPage
  Friend WithEvents tbpBehaviour As System.Windows.Forms.TabPage
  Friend WithEvents tbpStatistic As System.Windows.Forms.TabPage
  Friend WithEvents cbxIsAddin As System.Windows.Forms.CheckBox
  Friend WithEvents hlpGlobalSettings As System.Windows.Forms.HelpProvider

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BEXHWindGlobalSettings))
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOkay = New System.Windows.Forms.Button()
    Me.btnDisplayTrace = New System.Windows.Forms.Button()
    Me.cbxRecordTrace = New System.Windows.Forms.CheckBox()
    Me.ttpGlobalSetting = New System.Windows.Forms.ToolTip(Me.components)
    Me.btnTechnicalNames = New System.Windows.Forms.Button()
    Me.tbcSettings = New System.Windows.Forms.TabControl()
    Me.tbpBehaviour = New System.Windows.Forms.TabPage()
    Me.cbxIsAddin = New System.Windows.Forms.CheckBox()
    Me.cbxShowSystemName = New System.Windows.Forms.CheckBox()
    Me.cbxLaunchLegacyVersion = New System.Windows.Forms.CheckBox()
    Me.nudObjectsInHistory = New System.Windows.Forms.NumericUpDown()
    Me.cbxLogOnWithGuiAttached = New System.Windows.Forms.CheckBox()
    Me.lblMaxNumber = New System.Windows.Forms.Label()
    Me.tbpDefaultWorkbook = New System.Windows.Forms.TabPage()
    Me.cbxGlobal = New System.Windows.Forms.CheckBox()
    Me.lblCurrentDefaultWorkbook = New System.Windows.Forms.Label()
    Me.tbxCurrentDefaultWorkbook = New System.Windows.Forms.TextBox()
    Me.btnSAP = New System.Windows.Forms.Button()
    Me.btnUseDefault = New System.Windows.Forms.Button()
    Me.btnCurrentDefault = New System.Windows.Forms.Button()
    Me.tbpTrace = New System.Windows.Forms.TabPage()
    Me.lblTraceFileName = New System.Windows.Forms.Label()
    Me.tbxTraceFileName = New System.Windows.Forms.TextBox()
    Me.tbpStatistic = New System.Windows.Forms.TabPage()
    Me.cbxKeepStatistic = New System.Windows.Forms.CheckBox()
    Me.btnDisplayStatInfo = New System.Windows.Forms.Button()
    Me.hlpGlobalSettings = New System.Windows.Forms.HelpProvider()
    Me.tbcSettings.SuspendLayout()
    Me.tbpBehaviour.SuspendLayout()
    CType(Me.nudObjectsInHistory, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.tbpDefaultWorkbook.SuspendLayout()
    Me.tbpTrace.SuspendLayout()
    Me.tbpStatistic.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnCancel.Location = New System.Drawing.Point(392, 184)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(80, 22)
    Me.btnCancel.TabIndex = 13
    Me.btnCancel.Text = "Cancel"
    '
    'btnOkay
    '
    Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnOkay.Location = New System.Drawing.Point(304, 184)
    Me.btnOkay.Name = "btnOkay"
    Me.btnOkay.Size = New System.Drawing.Size(80, 22)
    Me.btnOkay.TabIndex = 12
    Me.btnOkay.Text = "OK"
    '
    'btnDisplayTrace
    '
    Me.btnDisplayTrace.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnDisplayTrace.Location = New System.Drawing.Point(16, 96)
    Me.btnDisplayTrace.Name = "btnDisplayTrace"
    Me.btnDisplayTrace.Size = New System.Drawing.Size(128, 24)
    Me.btnDisplayTrace.TabIndex = 3
    Me.btnDisplayTrace.Text = "Display Trace"
    '
    'cbxRecordTrace
    '
    Me.cbxRecordTrace.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxRecordTrace.Location = New System.Drawing.Point(16, 72)
    Me.cbxRecordTrace.Name = "cbxRecordTrace"
    Me.cbxRecordTrace.Size = New System.Drawing.Size(296, 16)
    Me.cbxRecordTrace.TabIndex = 2
    Me.cbxRecordTrace.Text = "Record Trace"
    '
    'btnTechnicalNames
    '
    Me.btnTechnicalNames.AccessibleRole = System.Windows.Forms.AccessibleRole.PushButton
    Me.btnTechnicalNames.FlatStyle = System.Windows.Forms.FlatStyle.Popup
    Me.btnTechnicalNames.Image = CType(resources.GetObject("btnTechnicalNames.Image"), System.Drawing.Image)
    Me.btnTechnicalNames.Location = New System.Drawing.Point(16, 184)
    Me.btnTechnicalNames.Name = "btnTechnicalNames"
    Me.btnTechnicalNames.Size = New System.Drawing.Size(22, 22)
    Me.btnTechnicalNames.TabIndex = 11
    '
    'tbcSettings
    '
    Me.tbcSettings.Controls.Add(Me.tbpBehaviour)
    Me.tbcSettings.Controls.Add(Me.tbpDefaultWorkbook)
    Me.tbcSettings.Controls.Add(Me.tbpTrace)
    Me.tbcSettings.Controls.Add(Me.tbpStatistic)
    Me.tbcSettings.Location = New System.Drawing.Point(8, 8)
    Me.tbcSettings.Name = "tbcSettings"
    Me.tbcSettings.SelectedIndex = 0
    Me.tbcSettings.Size = New System.Drawing.Size(472, 168)
    Me.tbcSettings.TabIndex = 20
    '
    'tbpBehaviour
    '
    Me.tbpBehaviour.Controls.Add(Me.cbxIsAddin)
    Me.tbpBehaviour.Controls.Add(Me.cbxShowSystemName)
    Me.tbpBehaviour.Controls.Add(Me.cbxLaunchLegacyVersion)
    Me.tbpBehaviour.Controls.Add(Me.nudObjectsInHistory)
    Me.tbpBehaviour.Controls.Add(Me.cbxLogOnWithGuiAttached)
    Me.tbpBehaviour.Controls.Add(Me.lblMaxNumber)
    Me.tbpBehaviour.Location = New System.Drawing.Point(4, 22)
    Me.tbpBehaviour.Name = "tbpBehaviour"
    Me.tbpBehaviour.Size = New System.Drawing.Size(464, 142)
    Me.tbpBehaviour.TabIndex = 2
    Me.tbpBehaviour.Text = "Behaviour"
    '
    'cbxIsAddin
    '
    Me.cbxIsAddin.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxIsAddin.Location = New System.Drawing.Point(16, 110)
    Me.cbxIsAddin.Name = "cbxIsAddin"
    Me.cbxIsAddin.Size = New System.Drawing.Size(384, 16)
    Me.cbxIsAddin.TabIndex = 23
    Me.cbxIsAddin.Text = "Launch BExAnalyzer automatically with Excel"
    '
    'cbxShowSystemName
    '
    Me.cbxShowSystemName.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxShowSystemName.Location = New System.Drawing.Point(16, 40)
    Me.cbxShowSystemName.Name = "cbxShowSystemName"
    Me.cbxShowSystemName.Size = New System.Drawing.Size(384, 16)
    Me.cbxShowSystemName.TabIndex = 22
    Me.cbxShowSystemName.Text = "Display System Name in Local History"
    '
    'cbxLaunchLegacyVersion
    '
    Me.cbxLaunchLegacyVersion.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxLaunchLegacyVersion.Location = New System.Drawing.Point(16, 88)
    Me.cbxLaunchLegacyVersion.Name = "cbxLaunchLegacyVersion"
    Me.cbxLaunchLegacyVersion.Size = New System.Drawing.Size(384, 16)
    Me.cbxLaunchLegacyVersion.TabIndex = 21
    Me.cbxLaunchLegacyVersion.Text = "Launch legacy version from RRMX"
    '
    'nudObjectsInHistory
    '
    Me.nudObjectsInHistory.Location = New System.Drawing.Point(272, 16)
    Me.nudObjectsInHistory.Maximum = New Decimal(New Integer() {50, 0, 0, 0})
    Me.nudObjectsInHistory.Name = "nudObjectsInHistory"
    Me.nudObjectsInHistory.Size = New System.Drawing.Size(40, 20)
    Me.nudObjectsInHistory.TabIndex = 19
    '
    'cbxLogOnWithGuiAttached
    '
    Me.cbxLogOnWithGuiAttached.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxLogOnWithGuiAttached.Location = New System.Drawing.Point(16, 64)
    Me.cbxLogOnWithGuiAttached.Name = "cbxLogOnWithGuiAttached"
    Me.cbxLogOnWithGuiAttached.Size = New System.Drawing.Size(392, 16)
    Me.cbxLogOnWithGuiAttached.TabIndex = 20
    Me.cbxLogOnWithGuiAttached.Text = "Log on with Attached SAP GUI"
    '
    'lblMaxNumber
    '
    Me.lblMaxNumber.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.lblMaxNumber.Location = New System.Drawing.Point(16, 16)
    Me.lblMaxNumber.Name = "lblMaxNumber"
    Me.lblMaxNumber.Size = New System.Drawing.Size(232, 18)
    Me.lblMaxNumber.TabIndex = 18
    Me.lblMaxNumber.Text = "Maximum Number of Objects in Local History"
    '
    'tbpDefaultWorkbook
    '
    Me.tbpDefaultWorkbook.Controls.Add(Me.cbxGlobal)
    Me.tbpDefaultWorkbook.Controls.Add(Me.lblCurrentDefaultWorkbook)
    Me.tbpDefaultWorkbook.Controls.Add(Me.tbxCurrentDefaultWorkbook)
    Me.tbpDefaultWorkbook.Controls.Add(Me.btnSAP)
    Me.tbpDefaultWorkbook.Controls.Add(Me.btnUseDefault)
    Me.tbpDefaultWorkbook.Controls.Add(Me.btnCurrentDefault)
    Me.tbpDefaultWorkbook.Location = New System.Drawing.Point(4, 22)
    Me.tbpDefaultWorkbook.Name = "tbpDefaultWorkbook"
    Me.tbpDefaultWorkbook.Size = New System.Drawing.Size(464, 142)
    Me.tbpDefaultWorkbook.TabIndex = 1
    Me.tbpDefaultWorkbook.Text = "Default Workbook"
    '
    'cbxGlobal
    '
    Me.cbxGlobal.Location = New System.Drawing.Point(16, 112)
    Me.cbxGlobal.Name = "cbxGlobal"
    Me.cbxGlobal.Size = New System.Drawing.Size(312, 16)
    Me.cbxGlobal.TabIndex = 20
    Me.cbxGlobal.Text = "Global default workbook"
    '
    'lblCurrentDefaultWorkbook
    '
    Me.lblCurrentDefaultWorkbook.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.lblCurrentDefaultWorkbook.Location = New System.Drawing.Point(16, 16)
    Me.lblCurrentDefaultWorkbook.Name = "lblCurrentDefaultWorkbook"
    Me.lblCurrentDefaultWorkbook.Size = New System.Drawing.Size(424, 23)
    Me.lblCurrentDefaultWorkbook.TabIndex = 19
    Me.lblCurrentDefaultWorkbook.Text = "Current Default Workbook"
    '
    'tbxCurrentDefaultWorkbook
    '
    Me.tbxCurrentDefaultWorkbook.Location = New System.Drawing.Point(16, 40)
    Me.tbxCurrentDefaultWorkbook.Name = "tbxCurrentDefaultWorkbook"
    Me.tbxCurrentDefaultWorkbook.ReadOnly = True
    Me.tbxCurrentDefaultWorkbook.Size = New System.Drawing.Size(424, 20)
    Me.tbxCurrentDefaultWorkbook.TabIndex = 18
    '
    'btnSAP
    '
    Me.btnSAP.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnSAP.Location = New System.Drawing.Point(312, 72)
    Me.btnSAP.Name = "btnSAP"
    Me.btnSAP.Size = New System.Drawing.Size(136, 24)
    Me.btnSAP.TabIndex = 17
    Me.btnSAP.Text = "Use SAP Standard"
    '
    'btnUseDefault
    '
    Me.btnUseDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnUseDefault.Location = New System.Drawing.Point(168, 72)
    Me.btnUseDefault.Name = "btnUseDefault"
    Me.btnUseDefault.Size = New System.Drawing.Size(136, 24)
    Me.btnUseDefault.TabIndex = 12
    Me.btnUseDefault.Text = "Use Default"
    '
    'btnCurrentDefault
    '
    Me.btnCurrentDefault.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnCurrentDefault.Location = New System.Drawing.Point(16, 72)
    Me.btnCurrentDefault.Name = "btnCurrentDefault"
    Me.btnCurrentDefault.Size = New System.Drawing.Size(144, 24)
    Me.btnCurrentDefault.TabIndex = 11
    Me.btnCurrentDefault.Text = "Use Current"
    '
    'tbpTrace
    '
    Me.tbpTrace.Controls.Add(Me.lblTraceFileName)
    Me.tbpTrace.Controls.Add(Me.tbxTraceFileName)
    Me.tbpTrace.Controls.Add(Me.cbxRecordTrace)
    Me.tbpTrace.Controls.Add(Me.btnDisplayTrace)
    Me.tbpTrace.Location = New System.Drawing.Point(4, 22)
    Me.tbpTrace.Name = "tbpTrace"
    Me.tbpTrace.Size = New System.Drawing.Size(464, 142)
    Me.tbpTrace.TabIndex = 0
    Me.tbpTrace.Text = "Trace"
    '
    'lblTraceFileName
    '
    Me.lblTraceFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.lblTraceFileName.Location = New System.Drawing.Point(16, 16)
    Me.lblTraceFileName.Name = "lblTraceFileName"
    Me.lblTraceFileName.Size = New System.Drawing.Size(296, 18)
    Me.lblTraceFileName.TabIndex = 4
    Me.lblTraceFileName.Text = "Trace File Name"
    '
    'tbxTraceFileName
    '
    Me.tbxTraceFileName.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.tbxTraceFileName.Location = New System.Drawing.Point(16, 40)
    Me.tbxTraceFileName.Name = "tbxTraceFileName"
    Me.tbxTraceFileName.ReadOnly = True
    Me.tbxTraceFileName.Size = New System.Drawing.Size(432, 20)
    Me.tbxTraceFileName.TabIndex = 2
    '
    'tbpStatistic
    '
    Me.tbpStatistic.Controls.Add(Me.cbxKeepStatistic)
    Me.tbpStatistic.Controls.Add(Me.btnDisplayStatInfo)
    Me.tbpStatistic.Location = New System.Drawing.Point(4, 22)
    Me.tbpStatistic.Name = "tbpStatistic"
    Me.tbpStatistic.Size = New System.Drawing.Size(464, 142)
    Me.tbpStatistic.TabIndex = 3
    Me.tbpStatistic.Text = "Statistic"
    '
    'cbxKeepStatistic
    '
    Me.cbxKeepStatistic.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.cbxKeepStatistic.Location = New System.Drawing.Point(16, 24)
    Me.cbxKeepStatistic.Name = "cbxKeepStatistic"
    Me.cbxKeepStatistic.Size = New System.Drawing.Size(416, 16)
    Me.cbxKeepStatistic.TabIndex = 21
    Me.cbxKeepStatistic.Text = "Collect Statistic Information"
    '
    'btnDisplayStatInfo
    '
    Me.btnDisplayStatInfo.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnDisplayStatInfo.Location = New System.Drawing.Point(16, 56)
    Me.btnDisplayStatInfo.Name = "btnDisplayStatInfo"
    Me.btnDisplayStatInfo.Size = New System.Drawing.Size(192, 24)
    Me.btnDisplayStatInfo.TabIndex = 20
    Me.btnDisplayStatInfo.Text = "Display Statistic Information"
    '
    'BEXHWindGlobalSettings
    '
    Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(490, 215)
    Me.Controls.Add(Me.tbcSettings)
    Me.Controls.Add(Me.btnTechnicalNames)
    Me.Controls.Add(Me.btnOkay)
    Me.Controls.Add(Me.btnCancel)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.HelpButton = True
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "BEXHWindGlobalSettings"
    Me.Text = "Global Settings"
    Me.tbcSettings.ResumeLayout(False)
    Me.tbpBehaviour.ResumeLayout(False)
    CType(Me.nudObjectsInHistory, System.ComponentModel.ISupportInitialize).EndInit()
    Me.tbpDefaultWorkbook.ResumeLayout(False)
    Me.tbpDefaultWorkbook.PerformLayout()
    Me.tbpTrace.ResumeLayout(False)
    Me.tbpTrace.PerformLayout()
    Me.tbpStatistic.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
