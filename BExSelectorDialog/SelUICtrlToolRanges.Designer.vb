Partial Class SelUICtrlToolRanges

#Region "Dispose() --> Standard way"
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub
#End Region

    Friend WithEvents pnlViewSelector As System.Windows.Forms.Panel
    Friend WithEvents cmbViews As System.Windows.Forms.ComboBox
    Friend WithEvents lblShowView As System.Windows.Forms.Label
    Friend WithEvents pnlViewContainer As System.Windows.Forms.Panel
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlViewSelector = New System.Windows.Forms.Panel()
        Me.cmbViews = New System.Windows.Forms.ComboBox()
        Me.lblShowView = New System.Windows.Forms.Label()
        Me.pnlViewContainer = New System.Windows.Forms.Panel()
        Me.pnlViewSelector.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlViewSelector
        '
        Me.pnlViewSelector.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlViewSelector.Controls.Add(Me.cmbViews)
        Me.pnlViewSelector.Controls.Add(Me.lblShowView)
        Me.pnlViewSelector.Location = New System.Drawing.Point(0, 0)
        Me.pnlViewSelector.Name = "pnlViewSelector"
        Me.pnlViewSelector.Size = New System.Drawing.Size(280, 21)
        Me.pnlViewSelector.TabIndex = 1
        Me.pnlViewSelector.Visible = False
        '
        'cmbViews
        '
        Me.cmbViews.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmbViews.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbViews.Items.AddRange(New Object() {"History", "All", "Variables"})
        Me.cmbViews.Location = New System.Drawing.Point(120, 0)
        Me.cmbViews.Name = "cmbViews"
        Me.cmbViews.Size = New System.Drawing.Size(160, 21)
        Me.cmbViews.TabIndex = 1
        '
        'lblShowView
        '
        Me.lblShowView.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblShowView.Location = New System.Drawing.Point(0, 5)
        Me.lblShowView.Name = "lblShowView"
        Me.lblShowView.Size = New System.Drawing.Size(120, 21)
        Me.lblShowView.TabIndex = 0
        Me.lblShowView.Text = "Show"
        '
        'pnlViewContainer
        '
        Me.pnlViewContainer.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlViewContainer.Location = New System.Drawing.Point(0, 24)
        Me.pnlViewContainer.Name = "pnlViewContainer"
        Me.pnlViewContainer.Size = New System.Drawing.Size(280, 236)
        Me.pnlViewContainer.TabIndex = 4
        '
        'SelUICtrlToolRanges
        '
        Me.Controls.Add(Me.pnlViewContainer)
        Me.Controls.Add(Me.pnlViewSelector)
        Me.Name = "SelUICtrlToolRanges"
        Me.Size = New System.Drawing.Size(280, 289)
        Me.pnlViewSelector.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
