<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BExItemButtonProperties
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExItemButtonProperties))
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOkay = New System.Windows.Forms.Button()
        Me.tbxItemName = New System.Windows.Forms.TextBox()
        Me.lblItemName = New System.Windows.Forms.Label()
        Me.pNamedValueGrid = New System.Windows.Forms.DataGrid()
        Me.tbxCommandRange = New System.Windows.Forms.TextBox()
        Me.lblButtonText = New System.Windows.Forms.Label()
        Me.lblCommandRange = New System.Windows.Forms.Label()
        Me.tbxButtonText = New System.Windows.Forms.TextBox()
        Me.pRangeDisplay = New dramevel.bi.et.analyzer.addin.BExRangeDisplay()
        Me.ttpButtonProperty = New System.Windows.Forms.ToolTip(Me.components)
        Me.hlpButton = New System.Windows.Forms.HelpProvider()
        Me.btnCommandWizard = New System.Windows.Forms.Button()
        CType(Me.pNamedValueGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(520, 208)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(80, 22)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdOkay
        '
        Me.cmdOkay.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOkay.Location = New System.Drawing.Point(424, 208)
        Me.cmdOkay.Name = "cmdOkay"
        Me.cmdOkay.Size = New System.Drawing.Size(80, 22)
        Me.cmdOkay.TabIndex = 5
        Me.cmdOkay.Text = "OK"
        '
        'tbxItemName
        '
        Me.tbxItemName.Enabled = False
        Me.tbxItemName.Location = New System.Drawing.Point(8, 32)
        Me.tbxItemName.Name = "tbxItemName"
        Me.tbxItemName.Size = New System.Drawing.Size(104, 20)
        Me.tbxItemName.TabIndex = 9
        Me.tbxItemName.Text = ""
        '
        'lblItemName
        '
        Me.lblItemName.Location = New System.Drawing.Point(8, 8)
        Me.lblItemName.Name = "lblItemName"
        Me.lblItemName.Size = New System.Drawing.Size(112, 16)
        Me.lblItemName.TabIndex = 10
        Me.lblItemName.Text = "Button Group Name"
        '
        'pNamedValueGrid
        '
        Me.pNamedValueGrid.AccessibleRole = System.Windows.Forms.AccessibleRole.Table
        Me.pNamedValueGrid.CaptionText = "Static Parameters"
        Me.pNamedValueGrid.DataMember = ""
        Me.pNamedValueGrid.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.pNamedValueGrid.Location = New System.Drawing.Point(120, 8)
        Me.pNamedValueGrid.Name = "pNamedValueGrid"
        Me.pNamedValueGrid.Size = New System.Drawing.Size(480, 192)
        Me.pNamedValueGrid.TabIndex = 4
        '
        'tbxCommandRange
        '
        Me.tbxCommandRange.AccessibleDescription = "Command Range"
        Me.tbxCommandRange.Location = New System.Drawing.Point(8, 170)
        Me.tbxCommandRange.Name = "tbxCommandRange"
        Me.tbxCommandRange.Size = New System.Drawing.Size(104, 20)
        Me.tbxCommandRange.TabIndex = 3
        Me.tbxCommandRange.Text = ""
        '
        'lblButtonText
        '
        Me.lblButtonText.Location = New System.Drawing.Point(8, 104)
        Me.lblButtonText.Name = "lblButtonText"
        Me.lblButtonText.Size = New System.Drawing.Size(100, 16)
        Me.lblButtonText.TabIndex = 6
        Me.lblButtonText.Text = "Button Text"
        '
        'lblCommandRange
        '
        Me.lblCommandRange.Location = New System.Drawing.Point(8, 152)
        Me.lblCommandRange.Name = "lblCommandRange"
        Me.lblCommandRange.Size = New System.Drawing.Size(96, 18)
        Me.lblCommandRange.TabIndex = 11
        Me.lblCommandRange.Text = "Command Range"
        '
        'tbxButtonText
        '
        Me.tbxButtonText.AccessibleDescription = "Button Text"
        Me.tbxButtonText.AccessibleName = "Button Text"
        Me.tbxButtonText.Location = New System.Drawing.Point(8, 120)
        Me.tbxButtonText.Name = "tbxButtonText"
        Me.tbxButtonText.Size = New System.Drawing.Size(104, 20)
        Me.tbxButtonText.TabIndex = 2
        Me.tbxButtonText.Text = ""
        '
        'pRangeDisplay
        '
        Me.pRangeDisplay.Location = New System.Drawing.Point(8, 56)
        Me.pRangeDisplay.Name = "pRangeDisplay"
        Me.pRangeDisplay.Size = New System.Drawing.Size(104, 40)
        Me.pRangeDisplay.TabIndex = 1
        '
        'btnCommandWizard
        '
        Me.btnCommandWizard.Location = New System.Drawing.Point(296, 208)
        Me.btnCommandWizard.Name = "btnCommandWizard"
        Me.btnCommandWizard.Size = New System.Drawing.Size(120, 24)
        Me.btnCommandWizard.TabIndex = 12
        Me.btnCommandWizard.Text = "Command Wizard"
        Me.btnCommandWizard.Visible = False
        '
        'BExItemButtonProperties
        '
        Me.AcceptButton = Me.cmdOkay
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(602, 239)
        Me.Controls.Add(Me.btnCommandWizard)
        Me.Controls.Add(Me.pRangeDisplay)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOkay)
        Me.Controls.Add(Me.tbxItemName)
        Me.Controls.Add(Me.tbxCommandRange)
        Me.Controls.Add(Me.tbxButtonText)
        Me.Controls.Add(Me.lblItemName)
        Me.Controls.Add(Me.pNamedValueGrid)
        Me.Controls.Add(Me.lblButtonText)
        Me.Controls.Add(Me.lblCommandRange)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.HelpButton = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExItemButtonProperties"
        Me.Text = "Button Group Properties"
        CType(Me.pNamedValueGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents cmdOkay As System.Windows.Forms.Button
    Private WithEvents cmdCancel As System.Windows.Forms.Button
    Private WithEvents tbxItemName As System.Windows.Forms.TextBox
    Private WithEvents lblItemName As System.Windows.Forms.Label
    Friend WithEvents pNamedValueGrid As System.Windows.Forms.DataGrid
    Friend WithEvents pRangeDisplay As BExRangeDisplay
    Friend WithEvents tbxButtonText As System.Windows.Forms.TextBox
    Friend WithEvents tbxCommandRange As System.Windows.Forms.TextBox
    Friend WithEvents lblButtonText As System.Windows.Forms.Label
    Friend WithEvents lblCommandRange As System.Windows.Forms.Label
    Friend WithEvents ttpButtonProperty As System.Windows.Forms.ToolTip
    Friend WithEvents hlpButton As System.Windows.Forms.HelpProvider
    Friend WithEvents btnCommandWizard As System.Windows.Forms.Button
End Class
