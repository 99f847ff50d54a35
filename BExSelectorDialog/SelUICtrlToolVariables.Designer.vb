Partial Class SelUICtrlToolVariables
    Inherits SelUICtrlToolBase

    'Diese Klasse überschreibt den Löschvorgang des Formulars dispose, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents pnlViewContainer As System.Windows.Forms.Panel
    Friend WithEvents tbVariables As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiVarCreate As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiVarEdit As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents tbiVarDelete As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    Friend WithEvents lblVariableType As System.Windows.Forms.Label
    Friend WithEvents cmbVariableType As System.Windows.Forms.ComboBox
    Friend WithEvents edtVarHierDisplay As System.Windows.Forms.TextBox
    Friend WithEvents btnVarHier As System.Windows.Forms.Button
    Friend WithEvents lblVariableHierarchy As System.Windows.Forms.Label
    Friend WithEvents picVarHier As System.Windows.Forms.PictureBox

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlTop = New System.Windows.Forms.Panel
        Me.cmbVariableType = New System.Windows.Forms.ComboBox
        Me.tbVariables = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        Me.tbiVarCreate = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiVarEdit = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.tbiVarDelete = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
        Me.lblVariableType = New System.Windows.Forms.Label
        Me.pnlBottom = New System.Windows.Forms.Panel
        Me.picVarHier = New System.Windows.Forms.PictureBox
        Me.lblVariableHierarchy = New System.Windows.Forms.Label
        Me.edtVarHierDisplay = New System.Windows.Forms.TextBox
        Me.btnVarHier = New System.Windows.Forms.Button
        Me.pnlViewContainer = New System.Windows.Forms.Panel
        Me.pnlTop.SuspendLayout()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.Controls.Add(Me.cmbVariableType)
        Me.pnlTop.Controls.Add(Me.tbVariables)
        Me.pnlTop.Controls.Add(Me.lblVariableType)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(280, 24)
        Me.pnlTop.TabIndex = 1
        '
        'cmbVariableType
        '
        Me.cmbVariableType.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbVariableType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbVariableType.Location = New System.Drawing.Point(80, 2)
        Me.cmbVariableType.Name = "cmbVariableType"
        Me.cmbVariableType.Size = New System.Drawing.Size(125, 21)
        Me.cmbVariableType.TabIndex = 4
        '
        'tbVariables
        '
        Me.tbVariables.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbVariables.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(CType(Nothing, Syncfusion.Windows.Forms.Tools.XPMenus.BarManager), "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), CType(Nothing, Syncfusion.Windows.Forms.Tools.XPMenus.BarItemsDesignTime), CType(Nothing, Integer()))
        Me.tbVariables.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiVarCreate, Me.tbiVarEdit, Me.tbiVarDelete})
        Me.tbVariables.Location = New System.Drawing.Point(205, 0)
        Me.tbVariables.Name = "tbVariables"
        Me.tbVariables.Size = New System.Drawing.Size(72, 28)
        Me.tbVariables.TabIndex = 1
        '
        'tbiVarCreate
        '
        Me.tbiVarCreate.CategoryIndex = -1
        Me.tbiVarCreate.ID = ""
        '
        'tbiVarEdit
        '
        Me.tbiVarEdit.CategoryIndex = -1
        Me.tbiVarEdit.ID = ""
        '
        'tbiVarDelete
        '
        Me.tbiVarDelete.CategoryIndex = -1
        Me.tbiVarDelete.ID = ""
        '
        'lblVariableType
        '
        Me.lblVariableType.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblVariableType.Location = New System.Drawing.Point(0, 5)
        Me.lblVariableType.Name = "lblVariableType"
        Me.lblVariableType.Size = New System.Drawing.Size(80, 21)
        Me.lblVariableType.TabIndex = 0
        Me.lblVariableType.Text = "Type"
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.picVarHier)
        Me.pnlBottom.Controls.Add(Me.lblVariableHierarchy)
        Me.pnlBottom.Controls.Add(Me.edtVarHierDisplay)
        Me.pnlBottom.Controls.Add(Me.btnVarHier)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 266)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(280, 21)
        Me.pnlBottom.TabIndex = 3
        '
        'picVarHier
        '
        Me.picVarHier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picVarHier.Location = New System.Drawing.Point(257, 2)
        Me.picVarHier.Name = "picVarHier"
        Me.picVarHier.Size = New System.Drawing.Size(17, 17)
        Me.picVarHier.TabIndex = 25
        Me.picVarHier.TabStop = False
        Me.picVarHier.Visible = False
        '
        'lblVariableHierarchy
        '
        Me.lblVariableHierarchy.Location = New System.Drawing.Point(3, 0)
        Me.lblVariableHierarchy.Name = "lblVariableHierarchy"
        Me.lblVariableHierarchy.Size = New System.Drawing.Size(117, 21)
        Me.lblVariableHierarchy.TabIndex = 24
        Me.lblVariableHierarchy.Text = "Variable Hierarchy"
        Me.lblVariableHierarchy.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'edtVarHierDisplay
        '
        Me.edtVarHierDisplay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.edtVarHierDisplay.Enabled = False
        Me.edtVarHierDisplay.Location = New System.Drawing.Point(120, 0)
        Me.edtVarHierDisplay.Name = "edtVarHierDisplay"
        Me.edtVarHierDisplay.Size = New System.Drawing.Size(132, 20)
        Me.edtVarHierDisplay.TabIndex = 21
        Me.edtVarHierDisplay.Text = ""
        '
        'btnVarHier
        '
        Me.btnVarHier.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnVarHier.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnVarHier.Location = New System.Drawing.Point(255, 0)
        Me.btnVarHier.Name = "btnVarHier"
        Me.btnVarHier.Size = New System.Drawing.Size(21, 21)
        Me.btnVarHier.TabIndex = 23
        Me.btnVarHier.Text = ".."
        '
        'pnlViewContainer
        '
        Me.pnlViewContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlViewContainer.Location = New System.Drawing.Point(0, 25)
        Me.pnlViewContainer.Name = "pnlViewContainer"
        Me.pnlViewContainer.Size = New System.Drawing.Size(280, 238)
        Me.pnlViewContainer.TabIndex = 4
        '
        'SelUICtrlToolVariables
        '
        Me.Controls.Add(Me.pnlViewContainer)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "SelUICtrlToolVariables"
        Me.Size = New System.Drawing.Size(280, 289)
        Me.pnlTop.ResumeLayout(False)
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
