Option Strict Off
Option Explicit On
Partial Friend Class FolderNameForm
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ctlFolderName As System.Windows.Forms.TextBox
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents lblFolderCreate As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FolderNameForm))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ToolTip1.Active = True
        Me.ctlFolderName = New System.Windows.Forms.TextBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.lblFolderCreate = New System.Windows.Forms.Label()
        Me.Text = "Create Folder"
        Me.ClientSize = New System.Drawing.Size(256, 104)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Icon = CType(resources.GetObject("FolderNameForm.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.ControlBox = True
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "FolderNameForm"
        Me.ctlFolderName.AutoSize = False
        Me.ctlFolderName.Size = New System.Drawing.Size(241, 21)
        Me.ctlFolderName.Location = New System.Drawing.Point(8, 40)
        Me.ctlFolderName.TabIndex = 3
        Me.ctlFolderName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlFolderName.AcceptsReturn = True
        Me.ctlFolderName.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ctlFolderName.BackColor = System.Drawing.SystemColors.Window
        Me.ctlFolderName.CausesValidation = True
        Me.ctlFolderName.Enabled = True
        Me.ctlFolderName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctlFolderName.HideSelection = True
        Me.ctlFolderName.ReadOnly = False
        Me.ctlFolderName.MaxLength = 0
        Me.ctlFolderName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ctlFolderName.Multiline = False
        Me.ctlFolderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlFolderName.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ctlFolderName.TabStop = True
        Me.ctlFolderName.Visible = True
        Me.ctlFolderName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ctlFolderName.Name = "ctlFolderName"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.Text = "Cancel"
        Me.AcceptButton = Me.cmdOK
        Me.cmdCancel.Size = New System.Drawing.Size(73, 25)
        Me.cmdCancel.Location = New System.Drawing.Point(176, 72)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.CausesValidation = True
        Me.cmdCancel.Enabled = True
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.TabStop = True
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdOK.Text = "OK"
        Me.cmdOK.Size = New System.Drawing.Size(77, 25)
        Me.cmdOK.Location = New System.Drawing.Point(80, 72)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.CausesValidation = True
        Me.cmdOK.Enabled = True
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.TabStop = True
        Me.cmdOK.Name = "cmdOK"
        Me.lblFolderCreate.Text = "Folder Name :"
        Me.lblFolderCreate.Size = New System.Drawing.Size(217, 17)
        Me.lblFolderCreate.Location = New System.Drawing.Point(8, 16)
        Me.lblFolderCreate.TabIndex = 2
        Me.lblFolderCreate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFolderCreate.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lblFolderCreate.BackColor = System.Drawing.SystemColors.Control
        Me.lblFolderCreate.Enabled = True
        Me.lblFolderCreate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolderCreate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolderCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolderCreate.UseMnemonic = True
        Me.lblFolderCreate.Visible = True
        Me.lblFolderCreate.AutoSize = False
        Me.lblFolderCreate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lblFolderCreate.Name = "lblFolderCreate"
        Me.Controls.Add(ctlFolderName)
        Me.Controls.Add(cmdCancel)
        Me.Controls.Add(cmdOK)
        Me.Controls.Add(lblFolderCreate)
    End Sub
#End Region
End Class
