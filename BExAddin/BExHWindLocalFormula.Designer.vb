Partial Friend Class BExHWindLocalFormula
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents Button9 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Button14 As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button
    Friend WithEvents tbxText As System.Windows.Forms.TextBox
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents Button17 As System.Windows.Forms.Button
    Friend WithEvents ttpGlobalSetting As System.Windows.Forms.ToolTip
    Friend WithEvents trvMembers As System.Windows.Forms.TreeView
    Friend WithEvents lblTraceFileName As System.Windows.Forms.Label
    Friend WithEvents tbxName As System.Windows.Forms.TextBox
    Friend WithEvents Button19 As System.Windows.Forms.Button
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents Button18 As System.Windows.Forms.Button
    Friend WithEvents trvFunctions As System.Windows.Forms.TreeView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim res As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHWindLocalFormula))
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOkay = New System.Windows.Forms.Button
        Me.tbxName = New System.Windows.Forms.TextBox
        Me.lblTraceFileName = New System.Windows.Forms.Label
        Me.ttpGlobalSetting = New System.Windows.Forms.ToolTip(Me.components)
        Me.lblText = New System.Windows.Forms.Label
        Me.tbxText = New System.Windows.Forms.TextBox
        Me.trvMembers = New System.Windows.Forms.TreeView
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.trvFunctions = New System.Windows.Forms.TreeView
        Me.Button18 = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnCancel.Location = New System.Drawing.Point(360, 360)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 22)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "Cancel"
        '
        'btnOkay
        '
        Me.btnOkay.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnOkay.Location = New System.Drawing.Point(272, 360)
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.Size = New System.Drawing.Size(80, 22)
        Me.btnOkay.TabIndex = 12
        Me.btnOkay.Text = "OK"
        '
        'tbxName
        '
        Me.tbxName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbxName.Location = New System.Drawing.Point(16, 32)
        Me.tbxName.Name = "tbxName"
        Me.tbxName.Size = New System.Drawing.Size(150, 20)
        Me.tbxName.TabIndex = 1
        Me.tbxName.Text = ""
        '
        'lblTraceFileName
        '
        Me.lblTraceFileName.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblTraceFileName.Location = New System.Drawing.Point(16, 8)
        Me.lblTraceFileName.Name = "lblTraceFileName"
        Me.lblTraceFileName.Size = New System.Drawing.Size(96, 18)
        Me.lblTraceFileName.TabIndex = 0
        Me.lblTraceFileName.Text = "Description"
        '
        'lblText
        '
        Me.lblText.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.lblText.Location = New System.Drawing.Point(16, 56)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(96, 18)
        Me.lblText.TabIndex = 14
        Me.lblText.Text = "Formula"
        '
        'tbxText
        '
        Me.tbxText.AllowDrop = True
        Me.tbxText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbxText.Location = New System.Drawing.Point(16, 80)
        Me.tbxText.Multiline = True
        Me.tbxText.Name = "tbxText"
        Me.tbxText.Size = New System.Drawing.Size(312, 88)
        Me.tbxText.TabIndex = 15
        Me.tbxText.Text = ""
        '
        'trvMembers
        '
        Me.trvMembers.ImageIndex = -1
        Me.trvMembers.Location = New System.Drawing.Point(16, 176)
        Me.trvMembers.Name = "trvMembers"
        Me.trvMembers.SelectedImageIndex = -1
        Me.trvMembers.Size = New System.Drawing.Size(176, 168)
        Me.trvMembers.TabIndex = 16
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(344, 48)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(24, 24)
        Me.Button1.TabIndex = 17
        Me.Button1.Text = "7"
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(376, 48)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(24, 24)
        Me.Button2.TabIndex = 18
        Me.Button2.Text = "8"
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(408, 48)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(24, 24)
        Me.Button3.TabIndex = 19
        Me.Button3.Text = "9"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(232, 184)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(24, 24)
        Me.Button4.TabIndex = 20
        Me.Button4.Text = "-"
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(344, 80)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(24, 24)
        Me.Button5.TabIndex = 21
        Me.Button5.Text = "4"
        '
        'Button6
        '
        Me.Button6.Location = New System.Drawing.Point(376, 80)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(24, 24)
        Me.Button6.TabIndex = 22
        Me.Button6.Text = "5"
        '
        'Button7
        '
        Me.Button7.Location = New System.Drawing.Point(408, 80)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(24, 24)
        Me.Button7.TabIndex = 23
        Me.Button7.Text = "6"
        '
        'Button8
        '
        Me.Button8.Location = New System.Drawing.Point(200, 184)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(24, 24)
        Me.Button8.TabIndex = 24
        Me.Button8.Text = "+"
        '
        'Button9
        '
        Me.Button9.Location = New System.Drawing.Point(200, 216)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(24, 24)
        Me.Button9.TabIndex = 28
        Me.Button9.Text = "*"
        '
        'Button10
        '
        Me.Button10.Location = New System.Drawing.Point(408, 112)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(24, 24)
        Me.Button10.TabIndex = 27
        Me.Button10.Text = "3"
        '
        'Button11
        '
        Me.Button11.Location = New System.Drawing.Point(376, 112)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(24, 24)
        Me.Button11.TabIndex = 26
        Me.Button11.Text = "2"
        '
        'Button12
        '
        Me.Button12.Location = New System.Drawing.Point(344, 112)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(24, 24)
        Me.Button12.TabIndex = 25
        Me.Button12.Text = "1"
        '
        'Button13
        '
        Me.Button13.Location = New System.Drawing.Point(200, 248)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(24, 24)
        Me.Button13.TabIndex = 29
        Me.Button13.Text = "("
        '
        'Button14
        '
        Me.Button14.Location = New System.Drawing.Point(232, 248)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(24, 24)
        Me.Button14.TabIndex = 30
        Me.Button14.Text = ")"
        '
        'Button15
        '
        Me.Button15.Location = New System.Drawing.Point(408, 144)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(24, 24)
        Me.Button15.TabIndex = 31
        Me.Button15.Text = "."
        '
        'Button16
        '
        Me.Button16.Location = New System.Drawing.Point(344, 144)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(56, 24)
        Me.Button16.TabIndex = 32
        Me.Button16.Text = "0"
        '
        'Button17
        '
        Me.Button17.Location = New System.Drawing.Point(232, 216)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(24, 24)
        Me.Button17.TabIndex = 33
        Me.Button17.Text = "/"
        '
        'Button19
        '
        Me.Button19.Location = New System.Drawing.Point(200, 280)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(24, 24)
        Me.Button19.TabIndex = 35
        Me.Button19.Text = "^"
        '
        'trvFunctions
        '
        Me.trvFunctions.ImageIndex = -1
        Me.trvFunctions.Location = New System.Drawing.Point(264, 184)
        Me.trvFunctions.Name = "trvFunctions"
        Me.trvFunctions.SelectedImageIndex = -1
        Me.trvFunctions.Size = New System.Drawing.Size(176, 160)
        Me.trvFunctions.TabIndex = 36
        '
        'Button18
        '
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.Button18.Location = New System.Drawing.Point(184, 360)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(80, 22)
        Me.Button18.TabIndex = 37
        Me.Button18.Text = "Check"
        Me.Button18.Visible = False
        '
        'BExHWindLocalFormula
        '
        Me.AcceptButton = Me.btnOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(450, 391)
        Me.Controls.Add(Me.Button18)
        Me.Controls.Add(Me.trvFunctions)
        Me.Controls.Add(Me.Button19)
        Me.Controls.Add(Me.Button17)
        Me.Controls.Add(Me.Button16)
        Me.Controls.Add(Me.Button15)
        Me.Controls.Add(Me.Button14)
        Me.Controls.Add(Me.Button13)
        Me.Controls.Add(Me.Button9)
        Me.Controls.Add(Me.Button10)
        Me.Controls.Add(Me.Button11)
        Me.Controls.Add(Me.Button12)
        Me.Controls.Add(Me.Button8)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.Button6)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.trvMembers)
        Me.Controls.Add(Me.lblText)
        Me.Controls.Add(Me.tbxText)
        Me.Controls.Add(Me.tbxName)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.lblTraceFileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(res.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExHWindLocalFormula"
        Me.Text = "Local Formula"
        Me.ResumeLayout(False)

    End Sub

End Class
