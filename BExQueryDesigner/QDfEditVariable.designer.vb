Partial Class QDfEditVariable
    Inherits QDfEditBase

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        OnDispose(disposing)
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.oProp = New dramevel.bi.et.QueryDesigner.QDuPropPageVariable
        Me.oCancel = New System.Windows.Forms.Button
        Me.oOK = New System.Windows.Forms.Button
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oToolbar = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        CType(Me.oProp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oProp
        '
        Me.oProp.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oProp.BackColor = System.Drawing.SystemColors.Window
        Me.oProp.Location = New System.Drawing.Point(0, 23)
        Me.oProp.MultilineTabs = True
        Me.oProp.Name = "oProp"
        Me.oProp.ReadOnly = False
        Me.oProp.Size = New System.Drawing.Size(360, 378)
        Me.oProp.TabIndex = 1
        Me.oProp.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oCancel
        '
        Me.oCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oCancel.Location = New System.Drawing.Point(273, 411)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.Size = New System.Drawing.Size(75, 23)
        Me.oCancel.TabIndex = 0
        Me.oCancel.Text = "Cancel"
        '
        'oOK
        '
        Me.oOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.oOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oOK.Location = New System.Drawing.Point(191, 411)
        Me.oOK.Name = "oOK"
        Me.oOK.Size = New System.Drawing.Size(75, 23)
        Me.oOK.TabIndex = 2
        Me.oOK.Text = "OK"
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'oToolbar
        '
        Me.oToolbar.BackgroundColor = New Syncfusion.Drawing.BrushInfo
        Me.oToolbar.Dock = System.Windows.Forms.DockStyle.Top
        Me.oToolbar.Location = New System.Drawing.Point(0, 0)
        Me.oToolbar.Name = "oToolbar"
        Me.oToolbar.Size = New System.Drawing.Size(360, 23)
        Me.oToolbar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oToolbar.TabIndex = 3
        Me.oToolbar.Text = "EditElement"
        '
        'QDfEditVariable
        '
        Me.AcceptButton = Me.oOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oCancel
        Me.ClientSize = New System.Drawing.Size(360, 446)
        Me.Controls.Add(Me.oProp)
        Me.Controls.Add(Me.oToolbar)
        Me.Controls.Add(Me.oOK)
        Me.Controls.Add(Me.oCancel)
        Me.Name = "QDfEditVariable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit variable"
        CType(Me.oProp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oCancel As System.Windows.Forms.Button
    Friend WithEvents oOK As System.Windows.Forms.Button
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oToolbar As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Private WithEvents oProp As QDuPropPageVariable

End Class
