Partial Class BExSaveForm
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            Static fTerminateCalled As Boolean
            If Not fTerminateCalled Then
                fTerminateCalled = True
            End If
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.picFooter = New System.Windows.Forms.Panel()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.ctlTechname = New dramevel.bi.et.common.BExControls.BExBCHistTextBox()
        Me.ctlDescription = New dramevel.bi.et.common.BExControls.BExBCHistTextBox()
        Me.lblDescription = New System.Windows.Forms.Label()
        Me.lblTechname = New System.Windows.Forms.Label()
        Me.ocxToolbary = New System.Windows.Forms.ToolBar()
        Me.ocxToolbar = New System.Windows.Forms.ToolBar()
        Me.TBB_CREATE_FOLDER = New System.Windows.Forms.ToolBarButton()
        Me.TBB_DELETE_FOLDER = New System.Windows.Forms.ToolBarButton()
        Me.TBB_SEP2 = New System.Windows.Forms.ToolBarButton()
        Me.TBB_SHOW_TECHNAME = New System.Windows.Forms.ToolBarButton()
        Me.TBB_SHOW_PROPERTIES = New System.Windows.Forms.ToolBarButton()
        Me.picHeader = New System.Windows.Forms.Panel()
        Me.lblView = New System.Windows.Forms.Label()
        Me.ocxOpenCtrl = New BExOpenCtrl()
        Me.picFooter.SuspendLayout()
        Me.SuspendLayout()
        '
        'picFooter
        '
        Me.picFooter.BackColor = System.Drawing.SystemColors.Control
        Me.picFooter.Controls.Add(Me.cmdCancel)
        Me.picFooter.Controls.Add(Me.cmdSave)
        Me.picFooter.Controls.Add(Me.ctlTechname)
        Me.picFooter.Controls.Add(Me.ctlDescription)
        Me.picFooter.Controls.Add(Me.lblDescription)
        Me.picFooter.Controls.Add(Me.lblTechname)
        Me.picFooter.Cursor = System.Windows.Forms.Cursors.Default
        Me.picFooter.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picFooter.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picFooter.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picFooter.Location = New System.Drawing.Point(0, 329)
        Me.picFooter.Name = "picFooter"
        Me.picFooter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picFooter.Size = New System.Drawing.Size(610, 105)
        Me.picFooter.TabIndex = 3
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCancel.Location = New System.Drawing.Point(448, 70)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(97, 28)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Cancel"
        '
        'cmdSave
        '
        Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSave.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSave.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSave.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSave.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSave.Location = New System.Drawing.Point(336, 70)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSave.Size = New System.Drawing.Size(97, 28)
        Me.cmdSave.TabIndex = 8
        Me.cmdSave.Text = "Save"
        '
        'ctlTechname
        '
        Me.ctlTechname.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlTechname.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctlTechname.Charlist = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
        Me.ctlTechname.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlTechname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlTechname.ForeColor = System.Drawing.Color.Black
        Me.ctlTechname.HistoryAging = System.TimeSpan.Parse("00:00:00")
        Me.ctlTechname.HistoryAutoFilter = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryAutoFilter.Char
        Me.ctlTechname.HistoryLength = 15
        Me.ctlTechname.HistoryRegistryMergeOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryRegistryMergeOrder.InMemoryLast
        Me.ctlTechname.HistorySortOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistorySortOrder.InMemoryLast
        Me.ctlTechname.InitReg = ""
        Me.ctlTechname.Location = New System.Drawing.Point(216, 40)
        Me.ctlTechname.Name = "ctlTechname"
        Me.ctlTechname.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.TextRestriction
        Me.ctlTechname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlTechname.Size = New System.Drawing.Size(353, 22)
        Me.ctlTechname.TabIndex = 10
        '
        'ctlDescription
        '
        Me.ctlDescription.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ctlDescription.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.ctlDescription.Charlist = ""
        Me.ctlDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctlDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ctlDescription.ForeColor = System.Drawing.Color.Black
        Me.ctlDescription.HistoryAging = System.TimeSpan.Parse("00:00:00")
        Me.ctlDescription.HistoryAutoFilter = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryAutoFilter.Char
        Me.ctlDescription.HistoryLength = 15
        Me.ctlDescription.HistoryRegistryMergeOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistoryRegistryMergeOrder.InMemoryLast
        Me.ctlDescription.HistorySortOrder = dramevel.bi.et.common.BExControls.BExBCHistTextBox.EnumHistorySortOrder.InMemoryLast
        Me.ctlDescription.InitReg = ""
        Me.ctlDescription.Location = New System.Drawing.Point(216, 8)
        Me.ctlDescription.Name = "ctlDescription"
        Me.ctlDescription.RestrictionMode = dramevel.bi.et.common.BExControls.IBExBCRestriction.BExBCRestrictionMode.NoRestriction
        Me.ctlDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctlDescription.Size = New System.Drawing.Size(353, 22)
        Me.ctlDescription.TabIndex = 11
        '
        'lblDescription
        '
        Me.lblDescription.BackColor = System.Drawing.SystemColors.Control
        Me.lblDescription.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDescription.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDescription.Location = New System.Drawing.Point(16, 12)
        Me.lblDescription.Name = "lblDescription"
        Me.lblDescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDescription.Size = New System.Drawing.Size(161, 17)
        Me.lblDescription.TabIndex = 4
        Me.lblDescription.Text = "Description"
        '
        'lblTechname
        '
        Me.lblTechname.BackColor = System.Drawing.SystemColors.Control
        Me.lblTechname.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTechname.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTechname.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTechname.Location = New System.Drawing.Point(16, 44)
        Me.lblTechname.Name = "lblTechname"
        Me.lblTechname.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTechname.Size = New System.Drawing.Size(161, 17)
        Me.lblTechname.TabIndex = 6
        Me.lblTechname.Text = "Technical Name"
        '
        'ocxToolbary
        '
        Me.ocxToolbary.DropDownArrows = True
        Me.ocxToolbary.Location = New System.Drawing.Point(440, 4)
        Me.ocxToolbary.Name = "ocxToolbary"
        Me.ocxToolbary.ShowToolTips = True
        Me.ocxToolbary.Size = New System.Drawing.Size(167, 42)
        Me.ocxToolbary.TabIndex = 1
        '
        'ocxToolbar
        '
        Me.ocxToolbar.Buttons.AddRange(New System.Windows.Forms.ToolBarButton() {Me.TBB_CREATE_FOLDER, Me.TBB_DELETE_FOLDER, Me.TBB_SEP2, Me.TBB_SHOW_TECHNAME, Me.TBB_SHOW_PROPERTIES})
        Me.ocxToolbar.DropDownArrows = True
        Me.ocxToolbar.Location = New System.Drawing.Point(0, 0)
        Me.ocxToolbar.Name = "ocxToolbar"
        Me.ocxToolbar.ShowToolTips = True
        Me.ocxToolbar.Size = New System.Drawing.Size(610, 28)
        Me.ocxToolbar.TabIndex = 8
        '
        'TBB_CREATE_FOLDER
        '
        Me.TBB_CREATE_FOLDER.ToolTipText = "Create Folder"
        '
        'TBB_DELETE_FOLDER
        '
        Me.TBB_DELETE_FOLDER.ToolTipText = "Delete Folder"
        '
        'TBB_SEP2
        '
        Me.TBB_SEP2.Style = System.Windows.Forms.ToolBarButtonStyle.Separator
        '
        'TBB_SHOW_TECHNAME
        '
        Me.TBB_SHOW_TECHNAME.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        '
        'TBB_SHOW_PROPERTIES
        '
        Me.TBB_SHOW_PROPERTIES.Style = System.Windows.Forms.ToolBarButtonStyle.ToggleButton
        Me.TBB_SHOW_PROPERTIES.ToolTipText = "show properties"
        '
        'picHeader
        '
        Me.picHeader.BackColor = System.Drawing.SystemColors.Control
        Me.picHeader.Cursor = System.Windows.Forms.Cursors.Default
        Me.picHeader.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.picHeader.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picHeader.Location = New System.Drawing.Point(8, 0)
        Me.picHeader.Name = "picHeader"
        Me.picHeader.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picHeader.Size = New System.Drawing.Size(601, 25)
        Me.picHeader.TabIndex = 2
        '
        'lblView
        '
        Me.lblView.BackColor = System.Drawing.SystemColors.Control
        Me.lblView.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblView.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblView.Location = New System.Drawing.Point(392, 8)
        Me.lblView.Name = "lblView"
        Me.lblView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblView.Size = New System.Drawing.Size(177, 17)
        Me.lblView.TabIndex = 10
        '
        'ocxOpenCtrl
        '
        Me.ocxOpenCtrl.BackColor = System.Drawing.SystemColors.Control
        Me.ocxOpenCtrl.Cursor = System.Windows.Forms.Cursors.Default
        Me.ocxOpenCtrl.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ocxOpenCtrl.DockPadding.All = 4
        Me.ocxOpenCtrl.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ocxOpenCtrl.ForeColor = System.Drawing.Color.Black
        Me.ocxOpenCtrl.interruptedByServer = False
        Me.ocxOpenCtrl.Location = New System.Drawing.Point(0, 28)
        Me.ocxOpenCtrl.Name = "ocxOpenCtrl"
        Me.ocxOpenCtrl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ocxOpenCtrl.Size = New System.Drawing.Size(610, 301)
        Me.ocxOpenCtrl.TabIndex = 4
        '
        'BExSaveForm
        '
        Me.AcceptButton = Me.cmdSave
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.ClientSize = New System.Drawing.Size(610, 434)
        Me.Controls.Add(Me.lblView)
        Me.Controls.Add(Me.ocxOpenCtrl)
        Me.Controls.Add(Me.picFooter)
        Me.Controls.Add(Me.ocxToolbar)
        Me.Controls.Add(Me.picHeader)
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "BExSaveForm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "BEx Save"
        Me.picFooter.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents cmdCancel As System.Windows.Forms.Button
    Public WithEvents cmdSave As System.Windows.Forms.Button
    Public WithEvents ctlTechname As dramevel.bi.et.common.BExControls.BExBCHistTextBox
    Public WithEvents ctlDescription As dramevel.bi.et.common.BExControls.BExBCHistTextBox
    Public WithEvents lblDescription As System.Windows.Forms.Label
    Public WithEvents lblTechname As System.Windows.Forms.Label
    Public WithEvents picFooter As System.Windows.Forms.Panel
    Public WithEvents ocxToolbary As System.Windows.Forms.ToolBar
    Public WithEvents lblView As System.Windows.Forms.Label
    Public WithEvents picHeader As System.Windows.Forms.Panel
    Public WithEvents ocxOpenCtrl As BExOpenCtrl
    Friend WithEvents ocxToolbar As System.Windows.Forms.ToolBar
    Friend WithEvents TBB_DELETE_FOLDER As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBB_CREATE_FOLDER As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBB_SEP2 As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBB_SHOW_TECHNAME As System.Windows.Forms.ToolBarButton
    Friend WithEvents TBB_SHOW_PROPERTIES As System.Windows.Forms.ToolBarButton
End Class
