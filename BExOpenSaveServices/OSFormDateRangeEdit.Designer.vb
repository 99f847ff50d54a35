Partial Class OSFormDateRangeEdit
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer"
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

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
       Friend WithEvents gbBorder As System.Windows.Forms.GroupBox
       Friend WithEvents btnCancel As System.Windows.Forms.Button
       Friend WithEvents btnOK As System.Windows.Forms.Button
	Friend WithEvents dtpTo As System.Windows.Forms.DateTimePicker
       Friend WithEvents lblTo As System.Windows.Forms.Label
       Friend WithEvents dtpFrom As System.Windows.Forms.DateTimePicker
	Friend WithEvents lblFrom As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
           Me.gbBorder = New System.Windows.Forms.GroupBox()
           Me.btnCancel = New System.Windows.Forms.Button()
           Me.btnOK = New System.Windows.Forms.Button()
           Me.lblTo = New System.Windows.Forms.Label()
           Me.dtpTo = New System.Windows.Forms.DateTimePicker()
           Me.lblFrom = New System.Windows.Forms.Label()
           Me.dtpFrom = New System.Windows.Forms.DateTimePicker()
           Me.gbBorder.SuspendLayout()
           Me.SuspendLayout()
           '
           'gbBorder
           '
           Me.gbBorder.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.gbBorder.Controls.Add(Me.btnCancel)
           Me.gbBorder.Controls.Add(Me.btnOK)
           Me.gbBorder.Controls.Add(Me.lblTo)
           Me.gbBorder.Controls.Add(Me.dtpTo)
           Me.gbBorder.Controls.Add(Me.lblFrom)
           Me.gbBorder.Controls.Add(Me.dtpFrom)
           Me.gbBorder.FlatStyle = System.Windows.Forms.FlatStyle.System
           Me.gbBorder.Location = New System.Drawing.Point(0, -4)
           Me.gbBorder.Name = "gbBorder"
           Me.gbBorder.Size = New System.Drawing.Size(200, 85)
           Me.gbBorder.TabIndex = 7
           Me.gbBorder.TabStop = False
           '
           'btnCancel
           '
           Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
           Me.btnCancel.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.btnCancel.Location = New System.Drawing.Point(108, 59)
           Me.btnCancel.Name = "btnCancel"
           Me.btnCancel.Size = New System.Drawing.Size(88, 22)
           Me.btnCancel.TabIndex = 6
           Me.btnCancel.Text = "Cancel"
           '
           'btnOK
           '
           Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.btnOK.FlatStyle = System.Windows.Forms.FlatStyle.Flat
           Me.btnOK.Location = New System.Drawing.Point(27, 59)
           Me.btnOK.Name = "btnOK"
           Me.btnOK.Size = New System.Drawing.Size(80, 22)
           Me.btnOK.TabIndex = 5
           Me.btnOK.Text = "OK"
           '
           'lblTo
           '
           Me.lblTo.Location = New System.Drawing.Point(3, 37)
           Me.lblTo.Name = "lblTo"
           Me.lblTo.Size = New System.Drawing.Size(48, 16)
           Me.lblTo.TabIndex = 3
           Me.lblTo.Text = "To"
           '
           'dtpTo
           '
           Me.dtpTo.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.dtpTo.Format = System.Windows.Forms.DateTimePickerFormat.Short
           Me.dtpTo.Location = New System.Drawing.Point(51, 32)
           Me.dtpTo.Name = "dtpTo"
           Me.dtpTo.ShowCheckBox = True
           Me.dtpTo.Size = New System.Drawing.Size(146, 20)
           Me.dtpTo.TabIndex = 4
           '
           'lblFrom
           '
           Me.lblFrom.Location = New System.Drawing.Point(3, 12)
           Me.lblFrom.Name = "lblFrom"
           Me.lblFrom.Size = New System.Drawing.Size(48, 16)
           Me.lblFrom.TabIndex = 1
           Me.lblFrom.Text = "From"
           '
           'dtpFrom
           '
           Me.dtpFrom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                       Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
           Me.dtpFrom.Format = System.Windows.Forms.DateTimePickerFormat.Short
           Me.dtpFrom.Location = New System.Drawing.Point(51, 8)
           Me.dtpFrom.Name = "dtpFrom"
           Me.dtpFrom.ShowCheckBox = True
           Me.dtpFrom.Size = New System.Drawing.Size(146, 20)
           Me.dtpFrom.TabIndex = 2
           '
           'OSFormDateRangeEdit
           '
           Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
           Me.BackColor = System.Drawing.SystemColors.Window
           Me.ClientSize = New System.Drawing.Size(200, 80)
           Me.Controls.Add(Me.gbBorder)
           Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
           Me.MaximizeBox = False
           Me.MinimizeBox = False
           Me.MinimumSize = New System.Drawing.Size(168, 80)
           Me.Name = "OSFormDateRangeEdit"
           Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
           Me.Text = "Edit Date Range"
           Me.gbBorder.ResumeLayout(False)
           Me.ResumeLayout(False)

       End Sub
#End Region
   End Class
