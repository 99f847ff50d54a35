Imports System.ComponentModel

Partial Class BExSaveVariant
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExSaveVariant))
        Me.cbxVariants = New System.Windows.Forms.ComboBox
        Me.rdbOverwrite = New System.Windows.Forms.RadioButton
        Me.txtVariantName = New System.Windows.Forms.TextBox
        Me.lblName = New System.Windows.Forms.Label
        Me.rdbNew = New System.Windows.Forms.RadioButton
        Me.cmdOk = New System.Windows.Forms.Button
        Me.cmdCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'cbxVariants
        '
        Me.cbxVariants.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxVariants.Location = New System.Drawing.Point(74, 96)
        Me.cbxVariants.Name = "cbxVariants"
        Me.cbxVariants.Size = New System.Drawing.Size(296, 21)
        Me.cbxVariants.TabIndex = 18
        '
        'rdbOverwrite
        '
        Me.rdbOverwrite.Location = New System.Drawing.Point(8, 72)
        Me.rdbOverwrite.Name = "rdbOverwrite"
        Me.rdbOverwrite.Size = New System.Drawing.Size(232, 16)
        Me.rdbOverwrite.TabIndex = 17
        Me.rdbOverwrite.Text = "Overwrite existing variant"
        '
        'txtVariantName
        '
        Me.txtVariantName.Location = New System.Drawing.Point(72, 32)
        Me.txtVariantName.MaxLength = 40
        Me.txtVariantName.Name = "txtVariantName"
        Me.txtVariantName.Size = New System.Drawing.Size(296, 20)
        Me.txtVariantName.TabIndex = 16
        Me.txtVariantName.Text = ""
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Location = New System.Drawing.Point(8, 32)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(34, 16)
        Me.lblName.TabIndex = 15
        Me.lblName.Text = "Name"
        '
        'rdbNew
        '
        Me.rdbNew.Checked = True
        Me.rdbNew.Location = New System.Drawing.Point(8, 8)
        Me.rdbNew.Name = "rdbNew"
        Me.rdbNew.Size = New System.Drawing.Size(232, 16)
        Me.rdbNew.TabIndex = 14
        Me.rdbNew.TabStop = True
        Me.rdbNew.Text = "Save as new variant"
        '
        'cmdOk
        '
        Me.cmdOk.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdOk.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdOk.Location = New System.Drawing.Point(184, 128)
        Me.cmdOk.Name = "cmdOk"
        Me.cmdOk.Size = New System.Drawing.Size(88, 24)
        Me.cmdOk.TabIndex = 13
        Me.cmdOk.Text = "Ok"
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.cmdCancel.Location = New System.Drawing.Point(280, 128)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 24)
        Me.cmdCancel.TabIndex = 12
        Me.cmdCancel.Text = "Cancel"
        '
        'BExSaveVariant
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(376, 158)
        Me.Controls.Add(Me.cbxVariants)
        Me.Controls.Add(Me.rdbOverwrite)
        Me.Controls.Add(Me.txtVariantName)
        Me.Controls.Add(Me.lblName)
        Me.Controls.Add(Me.rdbNew)
        Me.Controls.Add(Me.cmdOk)
        Me.Controls.Add(Me.cmdCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "BExSaveVariant"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Save Variant"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents cmdOk As System.Windows.Forms.Button
    Friend WithEvents txtVariantName As System.Windows.Forms.TextBox
    Friend WithEvents rdbOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents cbxVariants As System.Windows.Forms.ComboBox
    Friend WithEvents rdbNew As System.Windows.Forms.RadioButton
End Class
