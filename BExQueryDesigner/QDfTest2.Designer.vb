Partial Class QDfTest2
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents oSearch As QDuPropItemTextBoxEdit
    Friend WithEvents oLabel As System.Windows.Forms.Label
    Friend WithEvents oOk As System.Windows.Forms.Button
    Friend WithEvents oCancel As System.Windows.Forms.Button

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.oSearch = New dramevel.bi.et.QueryDesigner.QDuPropItemTextBoxEdit()
        Me.oLabel = New System.Windows.Forms.Label()
        Me.oOk = New System.Windows.Forms.Button()
        Me.oCancel = New System.Windows.Forms.Button()
        CType(Me.oSearch, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oSearch
        '
        Me.oSearch.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oSearch.GlobalDefault = Nothing
        Me.oSearch.Location = New System.Drawing.Point(8, 24)
        Me.oSearch.Multiline = True
        Me.oSearch.Name = "oSearch"
        Me.oSearch.Size = New System.Drawing.Size(272, 76)
        Me.oSearch.TabIndex = 0
        Me.oSearch.TechnicalNamePresentation = dramevel.bi.et.QueryDesigner.QDeTechnicalNamePresentation.Nil
        '
        'oLabel
        '
        Me.oLabel.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oLabel.Location = New System.Drawing.Point(8, 0)
        Me.oLabel.Name = "oLabel"
        Me.oLabel.Size = New System.Drawing.Size(272, 23)
        Me.oLabel.TabIndex = 1
        Me.oLabel.Text = "Find node"
        Me.oLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'oOk
        '
        Me.oOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oOk.Location = New System.Drawing.Point(128, 112)
        Me.oOk.Name = "oOk"
        Me.oOk.TabIndex = 2
        Me.oOk.Text = "OK"
        '
        'oCancel
        '
        Me.oCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.oCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.oCancel.Location = New System.Drawing.Point(208, 112)
        Me.oCancel.Name = "oCancel"
        Me.oCancel.TabIndex = 3
        Me.oCancel.Text = "Cancel"
        '
        'QDfTest2
        '
        Me.AcceptButton = Me.oOk
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.CancelButton = Me.oCancel
        Me.ClientSize = New System.Drawing.Size(288, 143)
        Me.Controls.Add(Me.oCancel)
        Me.Controls.Add(Me.oOk)
        Me.Controls.Add(Me.oLabel)
        Me.Controls.Add(Me.oSearch)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "QDfTest2"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "QDfTest2"
        CType(Me.oSearch, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
