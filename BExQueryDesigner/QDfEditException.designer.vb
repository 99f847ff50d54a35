Partial Class QDfEditException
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
        Me.oProperties = New dramevel.bi.et.QueryDesigner.QDuPropPageException
        Me.oOK = New System.Windows.Forms.Button
        Me.oCancel = New System.Windows.Forms.Button
        Me.oEventDispatcher = New dramevel.bi.et.QueryDesigner.QDdEventDispatcher(Me.components)
        Me.oToolbar = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
        CType(Me.oProperties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oProperties
        '
        Me.oProperties.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oProperties.BackColor = System.Drawing.SystemColors.Window
        Me.oProperties.DetailEditor = Nothing
        Me.oProperties.DetailEditor2 = Nothing
        Me.oProperties.Location = New System.Drawing.Point(0, 23)
        Me.oProperties.MultilineTabs = False
        Me.oProperties.Name = "oProperties"
        Me.oProperties.ReadOnly = False
        Me.oProperties.Size = New System.Drawing.Size(555, 532)
        Me.oProperties.TabIndex = 1
        Me.oProperties.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oOK
        '
        Me.oOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.oOK.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oOK.Location = New System.Drawing.Point(386, 565)
        Me.oOK.Name = "oOK"
        Me.oOK.Size = New System.Drawing.Size(75, 23)
        Me.oOK.TabIndex = 2
        Me.oOK.Text = "OK"
        '
        'oCancel
        '
        Me.oCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oCancel.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.oCancel.Location = New System.Drawing.Point(468, 565)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.Size = New System.Drawing.Size(75, 23)
        Me.oCancel.TabIndex = 0
        Me.oCancel.Text = "Cancel"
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
        Me.oToolbar.Size = New System.Drawing.Size(555, 23)
        Me.oToolbar.Style = Syncfusion.Windows.Forms.VisualStyle.Office2003
        Me.oToolbar.TabIndex = 3
        Me.oToolbar.Text = "EditElement"
        '
        'QDfEditException
        '
        Me.AcceptButton = Me.oOK
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oCancel
        Me.ClientSize = New System.Drawing.Size(555, 600)
        Me.Controls.Add(Me.oProperties)
        Me.Controls.Add(Me.oToolbar)
        Me.Controls.Add(Me.oOK)
        Me.Controls.Add(Me.oCancel)
        Me.Name = "QDfEditVariable"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Edit structure member"
        CType(Me.oProperties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents oOK As System.Windows.Forms.Button
    Private WithEvents oProperties As QDuPropPageException
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oToolbar As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents oCancel As System.Windows.Forms.Button

End Class
