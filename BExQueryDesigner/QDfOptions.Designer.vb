Partial Friend Class QDfOptions
    Inherits QDfForm

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

#Region "Generated code"
    Friend WithEvents oOK As System.Windows.Forms.Button
    Friend WithEvents oCancel As System.Windows.Forms.Button
    Friend WithEvents oToolBar As System.Windows.Forms.ToolBar
    Friend WithEvents oDefault As System.Windows.Forms.ToolBarButton
    Friend WithEvents oCmbTechnicalNamePresentation As System.Windows.Forms.ComboBox
    Friend WithEvents oLblTechnicalNamePresentation As System.Windows.Forms.Label
    Friend WithEvents oGrbQDLayout As System.Windows.Forms.GroupBox
    Friend WithEvents oRdbQDLayout1 As System.Windows.Forms.RadioButton
    Friend WithEvents oRdbQDLayout2 As System.Windows.Forms.RadioButton
    Friend WithEvents oCbxDisplayTextsForTesters As System.Windows.Forms.CheckBox
    Friend WithEvents oChkHelpExtern As System.Windows.Forms.CheckBox
    Friend WithEvents oChkMaxim As System.Windows.Forms.CheckBox
    Friend WithEvents oChkFenmetor As System.Windows.Forms.CheckBox
    Friend WithEvents oTables2HTML As System.Windows.Forms.Button
    Friend WithEvents oBtnTestMaxim As System.Windows.Forms.Button
    Friend WithEvents oBtnTestFenmetor As System.Windows.Forms.Button

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.oOK = New System.Windows.Forms.Button
        Me.oCancel = New System.Windows.Forms.Button
        Me.oToolBar = New System.Windows.Forms.ToolBar
        Me.oDefault = New System.Windows.Forms.ToolBarButton
        Me.oCmbTechnicalNamePresentation = New System.Windows.Forms.ComboBox
        Me.oLblTechnicalNamePresentation = New System.Windows.Forms.Label
        Me.oRdbQDLayout1 = New System.Windows.Forms.RadioButton
        Me.oGrbQDLayout = New System.Windows.Forms.GroupBox
        Me.oRdbQDLayout2 = New System.Windows.Forms.RadioButton
        Me.oCbxDisplayTextsForTesters = New System.Windows.Forms.CheckBox
        Me.oChkHelpExtern = New System.Windows.Forms.CheckBox
        Me.oChkMaxim = New System.Windows.Forms.CheckBox
        Me.oChkFenmetor = New System.Windows.Forms.CheckBox
        Me.oTables2HTML = New System.Windows.Forms.Button
        Me.oBtnTestMaxim = New System.Windows.Forms.Button
        Me.oBtnTestFenmetor = New System.Windows.Forms.Button
        Me.oGrbQDLayout.SuspendLayout()
        Me.SuspendLayout()
        'oOK
        Me.oOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.oOK.Location = New System.Drawing.Point(208, 328)
        Me.oOK.Name = "oOK"
        Me.oOK.Size = New System.Drawing.Size(75, 23)
        Me.oOK.TabIndex = 1
        Me.oOK.Text = "OK"
        'oCancel
        Me.oCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oCancel.Location = New System.Drawing.Point(128, 328)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.Size = New System.Drawing.Size(75, 23)
        Me.oCancel.TabIndex = 2
        Me.oCancel.Text = "Cancel"
        'oToolBar
        Me.oToolBar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.oDefault})
        Me.oToolBar.DropDownArrows = True
        Me.oToolBar.Location = New System.Drawing.Point(0, 0)
        Me.oToolBar.Name = "oToolBar"
        Me.oToolBar.ShowToolTips = True
        Me.oToolBar.Size = New System.Drawing.Size(288, 42)
        Me.oToolBar.TabIndex = 3
        'oDefault
        Me.oDefault.Name = "oDefault"
        Me.oDefault.Text = "Default"
        Me.oDefault.ToolTipText = "Default settings"
        'oCmbTechnicalNamePresentation
        Me.oCmbTechnicalNamePresentation.Location = New System.Drawing.Point(120, 56)
        Me.oCmbTechnicalNamePresentation.Name = "oCmbTechnicalNamePresentation"
        Me.oCmbTechnicalNamePresentation.Size = New System.Drawing.Size(121, 21)
        Me.oCmbTechnicalNamePresentation.TabIndex = 2
        'oLblTechnicalNamePresentation
        Me.oLblTechnicalNamePresentation.Location = New System.Drawing.Point(8, 56)
        Me.oLblTechnicalNamePresentation.Name = "oLblTechnicalNamePresentation"
        Me.oLblTechnicalNamePresentation.Size = New System.Drawing.Size(104, 23)
        Me.oLblTechnicalNamePresentation.TabIndex = 1
        Me.oLblTechnicalNamePresentation.Text = "oLblTechnicalNamePresentation"
        'oRdbQDLayout1
        Me.oRdbQDLayout1.Location = New System.Drawing.Point(8, 16)
        Me.oRdbQDLayout1.Name = "oRdbQDLayout1"
        Me.oRdbQDLayout1.Size = New System.Drawing.Size(192, 20)
        Me.oRdbQDLayout1.TabIndex = 0
        Me.oRdbQDLayout1.Text = "oRdbQDLayout1"
        'oGrbQDLayout
        Me.oGrbQDLayout.Controls.Add(Me.oRdbQDLayout2)
        Me.oGrbQDLayout.Controls.Add(Me.oRdbQDLayout1)
        Me.oGrbQDLayout.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oGrbQDLayout.Location = New System.Drawing.Point(16, 88)
        Me.oGrbQDLayout.Name = "oGrbQDLayout"
        Me.oGrbQDLayout.Size = New System.Drawing.Size(216, 64)
        Me.oGrbQDLayout.TabIndex = 0
        Me.oGrbQDLayout.TabStop = False
        Me.oGrbQDLayout.Text = "Main Form Layout"
        'oRdbQDLayout2
        Me.oRdbQDLayout2.Location = New System.Drawing.Point(8, 40)
        Me.oRdbQDLayout2.Name = "oRdbQDLayout2"
        Me.oRdbQDLayout2.Size = New System.Drawing.Size(192, 20)
        Me.oRdbQDLayout2.TabIndex = 1
        Me.oRdbQDLayout2.Text = "oRdbQDLayout2"
        'oCbxDisplayTextsForTesters
        Me.oCbxDisplayTextsForTesters.Location = New System.Drawing.Point(24, 184)
        Me.oCbxDisplayTextsForTesters.Name = "oCbxDisplayTextsForTesters"
        Me.oCbxDisplayTextsForTesters.Size = New System.Drawing.Size(192, 24)
        Me.oCbxDisplayTextsForTesters.TabIndex = 5
        Me.oCbxDisplayTextsForTesters.Text = "oCbxDisplayTextsForTesters"
        'oChkHelpExtern
        Me.oChkHelpExtern.Location = New System.Drawing.Point(24, 160)
        Me.oChkHelpExtern.Name = "oChkHelpExtern"
        Me.oChkHelpExtern.Size = New System.Drawing.Size(190, 24)
        Me.oChkHelpExtern.TabIndex = 4
        Me.oChkHelpExtern.Text = "oChkHelpExtern"
        'oChkMaxim
        Me.oChkMaxim.Location = New System.Drawing.Point(24, 232)
        Me.oChkMaxim.Name = "oChkMaxim"
        Me.oChkMaxim.Size = New System.Drawing.Size(104, 24)
        Me.oChkMaxim.TabIndex = 6
        Me.oChkMaxim.Text = "Test for Alex"
        'oChkFenmetor
        Me.oChkFenmetor.Location = New System.Drawing.Point(168, 232)
        Me.oChkFenmetor.Name = "oChkFenmetor"
        Me.oChkFenmetor.Size = New System.Drawing.Size(104, 24)
        Me.oChkFenmetor.TabIndex = 8
        Me.oChkFenmetor.Text = "Test for Fenmetor"
        'oTables2HTML
        Me.oTables2HTML.Location = New System.Drawing.Point(16, 328)
        Me.oTables2HTML.Name = "oTables2HTML"
        Me.oTables2HTML.Size = New System.Drawing.Size(96, 23)
        Me.oTables2HTML.TabIndex = 9
        Me.oTables2HTML.Text = "Tables to HTML"
        'oBtnTestMaxim
        Me.oBtnTestMaxim.Location = New System.Drawing.Point(24, 256)
        Me.oBtnTestMaxim.Name = "oBtnTestMaxim"
        Me.oBtnTestMaxim.Size = New System.Drawing.Size(96, 23)
        Me.oBtnTestMaxim.TabIndex = 10
        Me.oBtnTestMaxim.Text = "Test for Alex"
        'oBtnTestFenmetor
        Me.oBtnTestFenmetor.Location = New System.Drawing.Point(168, 256)
        Me.oBtnTestFenmetor.Name = "oBtnTestFenmetor"
        Me.oBtnTestFenmetor.Size = New System.Drawing.Size(96, 23)
        Me.oBtnTestFenmetor.TabIndex = 11
        Me.oBtnTestFenmetor.Text = "Test for Fenmetor"
        'QDfOptions
        Me.AcceptButton = Me.oOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oCancel
        Me.ClientSize = New System.Drawing.Size(288, 357)
        Me.Controls.Add(Me.oBtnTestFenmetor)
        Me.Controls.Add(Me.oBtnTestMaxim)
        Me.Controls.Add(Me.oTables2HTML)
        Me.Controls.Add(Me.oChkFenmetor)
        Me.Controls.Add(Me.oChkMaxim)
        Me.Controls.Add(Me.oChkHelpExtern)
        Me.Controls.Add(Me.oCbxDisplayTextsForTesters)
        Me.Controls.Add(Me.oGrbQDLayout)
        Me.Controls.Add(Me.oLblTechnicalNamePresentation)
        Me.Controls.Add(Me.oCmbTechnicalNamePresentation)
        Me.Controls.Add(Me.oToolBar)
        Me.Controls.Add(Me.oCancel)
        Me.Controls.Add(Me.oOK)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QDfOptions"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Query Designer options"
        Me.oGrbQDLayout.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
