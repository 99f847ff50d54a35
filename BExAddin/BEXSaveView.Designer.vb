Partial Friend Class BEXSaveView
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BEXSaveView))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOkay = New System.Windows.Forms.Button
        Me.cbxRecordTrace = New System.Windows.Forms.CheckBox
        Me.tbxViewName = New System.Windows.Forms.TextBox
        Me.lblTraceFileName = New System.Windows.Forms.Label
        Me.ttpGlobalSetting = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblText = New System.Windows.Forms.Label
        Me.tbxText = New System.Windows.Forms.TextBox
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnCancel.Location = New System.Drawing.Point(104, 144)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 22)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'btnOkay
        '
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOkay.Location = New System.Drawing.Point(8, 144)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(80, 22)
        Me.btnOkay.TabIndex = 12
        Me.btnOkay.Text = "OK"
        '
        'cbxRecordTrace
        '
        Me.cbxRecordTrace.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cbxRecordTrace.Location = New System.Drawing.Point(16, 104)
        Me.cbxRecordTrace.Name = "cbxRecordTrace"
        Me.cbxRecordTrace.Size = New System.Drawing.Size(144, 16)
        Me.cbxRecordTrace.TabIndex = 2
        Me.cbxRecordTrace.Text = "Overwrite Existing View"
        '
        'tbxViewName
        '
        Me.tbxViewName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbxViewName.Location = New System.Drawing.Point(16, 32)
        Me.tbxViewName.Name = "tbxViewName"
        Me.tbxViewName.Size = New System.Drawing.Size(150, 20)
        Me.tbxViewName.TabIndex = 1
        Me.tbxViewName.Text = ""
        '
        'lblTraceFileName
        '
        Me.lblTraceFileName.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblTraceFileName.Location = New System.Drawing.Point(16, 8)
        Me.lblTraceFileName.Name = "lblTraceFileName"
        Me.lblTraceFileName.Size = New System.Drawing.Size(96, 18)
        Me.lblTraceFileName.TabIndex = 0
        Me.lblTraceFileName.Text = "Technical Name"
        '
        'lblText
        '
        Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblText.Location = New System.Drawing.Point(16, 56)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(96, 18)
        Me.lblText.TabIndex = 14
        Me.lblText.Text = "Text"
        '
        'tbxText
        '
        Me.tbxText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbxText.Location = New System.Drawing.Point(16, 80)
        Me.tbxText.Name = "tbxText"
        Me.tbxText.Size = New System.Drawing.Size(150, 20)
        Me.tbxText.TabIndex = 15
        Me.tbxText.Text = ""
        '
        'BEXSaveView
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(298, 176)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.tbxText)
        Me.Controls.Add(Me.tbxViewName)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.cbxRecordTrace)
        Me.Controls.Add(Me.lblTraceFileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BEXSaveView"
        Me.Text = "Save View"
        Me.ResumeLayout(False)

    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
#End Region

    Friend WithEvents cbxRecordTrace As System.Windows.Forms.CheckBox
    Friend WithEvents tbxText As System.Windows.Forms.TextBox
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents tbxViewName As System.Windows.Forms.TextBox
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents ttpGlobalSetting As System.Windows.Forms.ToolTip
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTraceFileName As System.Windows.Forms.Label
End Class
