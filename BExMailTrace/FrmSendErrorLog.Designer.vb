<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmSendErrorLog
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lbl4 As System.Windows.Forms.Label
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents btnConfig As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents lbl5 As System.Windows.Forms.Label
    Friend WithEvents lbl6 As System.Windows.Forms.Label
    Friend WithEvents txtEmailSize As System.Windows.Forms.TextBox
    Friend WithEvents chkFrontend As System.Windows.Forms.CheckBox
    Friend WithEvents cmbDir As System.Windows.Forms.ComboBox
    Friend WithEvents chkMemorize As System.Windows.Forms.CheckBox
    Friend WithEvents chkDelFile As System.Windows.Forms.CheckBox
    Friend WithEvents chkLeanDump As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnTrace As System.Windows.Forms.Button
    Friend WithEvents grpSettings As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbMode As System.Windows.Forms.ComboBox

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmSendErrorLog))
        Me.ProgressBar = New System.Windows.Forms.ProgressBar
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lbl4 = New System.Windows.Forms.Label
        Me.lbl2 = New System.Windows.Forms.Label
        Me.lbl1 = New System.Windows.Forms.Label
        Me.lbl3 = New System.Windows.Forms.Label
        Me.btnHelp = New System.Windows.Forms.Button
        Me.grpSettings = New System.Windows.Forms.GroupBox
        Me.btnTrace = New System.Windows.Forms.Button
        Me.chkLeanDump = New System.Windows.Forms.CheckBox
        Me.chkDelFile = New System.Windows.Forms.CheckBox
        Me.chkMemorize = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbMode = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cmbDir = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtEmailSize = New System.Windows.Forms.TextBox
        Me.chkFrontend = New System.Windows.Forms.CheckBox
        Me.btnConfig = New System.Windows.Forms.Button
        Me.grpSettings.SuspendLayout()
        Me.SuspendLayout()
        '
        'ProgressBar
        '
        Me.ProgressBar.Location = New System.Drawing.Point(0, 160)
        Me.ProgressBar.Maximum = 260
        Me.ProgressBar.Name = "ProgressBar"
        Me.ProgressBar.Size = New System.Drawing.Size(312, 16)
        Me.ProgressBar.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(248, 128)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Cancel"
        '
        'lbl4
        '
        Me.lbl4.BackColor = System.Drawing.Color.Transparent
        Me.lbl4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl4.ForeColor = System.Drawing.Color.White
        Me.lbl4.Location = New System.Drawing.Point(16, 56)
        Me.lbl4.Name = "lbl4"
        Me.lbl4.Size = New System.Drawing.Size(208, 16)
        Me.lbl4.TabIndex = 2
        Me.lbl4.Text = "4. E-Mail ( Outlook only)"
        Me.lbl4.Visible = False
        '
        'lbl2
        '
        Me.lbl2.BackColor = System.Drawing.Color.Transparent
        Me.lbl2.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl2.ForeColor = System.Drawing.Color.White
        Me.lbl2.Location = New System.Drawing.Point(16, 24)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(232, 16)
        Me.lbl2.TabIndex = 3
        Me.lbl2.Text = "2. Collect Trace File Information"
        '
        'lbl1
        '
        Me.lbl1.BackColor = System.Drawing.Color.Transparent
        Me.lbl1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl1.ForeColor = System.Drawing.Color.White
        Me.lbl1.Location = New System.Drawing.Point(16, 10)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(224, 16)
        Me.lbl1.TabIndex = 4
        Me.lbl1.Text = "1. Collect Error and System Information"
        '
        'lbl3
        '
        Me.lbl3.BackColor = System.Drawing.Color.Transparent
        Me.lbl3.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl3.ForeColor = System.Drawing.Color.White
        Me.lbl3.Location = New System.Drawing.Point(16, 40)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(224, 16)
        Me.lbl3.TabIndex = 5
        Me.lbl3.Text = "3. Prepare E-Mail"
        '
        'btnHelp
        '
        Me.btnHelp.Location = New System.Drawing.Point(248, 96)
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.Size = New System.Drawing.Size(56, 24)
        Me.btnHelp.TabIndex = 8
        Me.btnHelp.Text = "Help"
        Me.btnHelp.Visible = False
        '
        'grpSettings
        '
        Me.grpSettings.Controls.Add(Me.btnTrace)
        Me.grpSettings.Controls.Add(Me.chkLeanDump)
        Me.grpSettings.Controls.Add(Me.chkDelFile)
        Me.grpSettings.Controls.Add(Me.chkMemorize)
        Me.grpSettings.Controls.Add(Me.Label4)
        Me.grpSettings.Controls.Add(Me.cmbMode)
        Me.grpSettings.Controls.Add(Me.Label3)
        Me.grpSettings.Controls.Add(Me.cmbDir)
        Me.grpSettings.Controls.Add(Me.Label1)
        Me.grpSettings.Controls.Add(Me.txtEmailSize)
        Me.grpSettings.Controls.Add(Me.chkFrontend)
        Me.grpSettings.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.grpSettings.Location = New System.Drawing.Point(0, -3)
        Me.grpSettings.Name = "grpSettings"
        Me.grpSettings.Size = New System.Drawing.Size(312, 160)
        Me.grpSettings.TabIndex = 9
        Me.grpSettings.TabStop = False
        Me.grpSettings.Text = "Settings"
        Me.grpSettings.Visible = False
        '
        'btnTrace
        '
        Me.btnTrace.Location = New System.Drawing.Point(184, 56)
        Me.btnTrace.Name = "btnTrace"
        Me.btnTrace.Size = New System.Drawing.Size(96, 24)
        Me.btnTrace.TabIndex = 11
        Me.btnTrace.Text = "Turn on Trace"
        '
        'chkLeanDump
        '
        Me.chkLeanDump.Location = New System.Drawing.Point(8, 16)
        Me.chkLeanDump.Name = "chkLeanDump"
        Me.chkLeanDump.Size = New System.Drawing.Size(128, 16)
        Me.chkLeanDump.TabIndex = 10
        Me.chkLeanDump.Text = "Lean Dump"
        '
        'chkDelFile
        '
        Me.chkDelFile.Location = New System.Drawing.Point(8, 86)
        Me.chkDelFile.Name = "chkDelFile"
        Me.chkDelFile.Size = New System.Drawing.Size(168, 24)
        Me.chkDelFile.TabIndex = 9
        Me.chkDelFile.Text = "Remove File after Sending"
        '
        'chkMemorize
        '
        Me.chkMemorize.Location = New System.Drawing.Point(167, 11)
        Me.chkMemorize.Name = "chkMemorize"
        Me.chkMemorize.Size = New System.Drawing.Size(136, 24)
        Me.chkMemorize.TabIndex = 8
        Me.chkMemorize.Text = "Memorize Settings"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 16)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "Operation Mode"
        '
        'cmbMode
        '
        Me.cmbMode.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMode.Items.AddRange(New Object() {"Off", "Prompt", "Prompt(No E-Mail, File Creation only) ", "Silent", "Silent (No E-Mail,File Creation Only)", "Silent in Background Task ", "Silent in Background Task (No E-Mail,File Creation Only)"})
        Me.cmbMode.Location = New System.Drawing.Point(104, 112)
        Me.cmbMode.Name = "cmbMode"
        Me.cmbMode.Size = New System.Drawing.Size(200, 21)
        Me.cmbMode.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 136)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "E-Mail Directory:"
        '
        'cmbDir
        '
        Me.cmbDir.Location = New System.Drawing.Point(104, 136)
        Me.cmbDir.Name = "cmbDir"
        Me.cmbDir.Size = New System.Drawing.Size(200, 21)
        Me.cmbDir.TabIndex = 4
        Me.cmbDir.Text = "cmbDir"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(48, 63)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(112, 16)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "kb  E-Mail size"
        '
        'txtEmailSize
        '
        Me.txtEmailSize.Location = New System.Drawing.Point(8, 60)
        Me.txtEmailSize.Name = "txtEmailSize"
        Me.txtEmailSize.Size = New System.Drawing.Size(40, 20)
        Me.txtEmailSize.TabIndex = 1
        Me.txtEmailSize.Text = ""
        '
        'chkFrontend
        '
        Me.chkFrontend.Location = New System.Drawing.Point(8, 39)
        Me.chkFrontend.Name = "chkFrontend"
        Me.chkFrontend.Size = New System.Drawing.Size(168, 16)
        Me.chkFrontend.TabIndex = 0
        Me.chkFrontend.Text = "Include Frontend-Check"
        '
        'btnConfig
        '
        Me.btnConfig.Location = New System.Drawing.Point(248, 64)
        Me.btnConfig.Name = "btnConfig"
        Me.btnConfig.Size = New System.Drawing.Size(56, 24)
        Me.btnConfig.TabIndex = 10
        Me.btnConfig.Text = "Settings"
        Me.btnConfig.Visible = False
        '
        'FrmSendErrorLog
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackgroundImage = CType(resources.GetObject("$this.BackgroundImage"), System.Drawing.Image)
        Me.ClientSize = New System.Drawing.Size(312, 157)
        Me.Controls.Add(Me.btnConfig)
        Me.Controls.Add(Me.btnHelp)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.lbl4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.ProgressBar)
        Me.Controls.Add(Me.grpSettings)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmSendErrorLog"
        Me.Text = "Web Application Designer Bug Report"
        Me.grpSettings.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
