Partial Class SelUICtrlToolPersonalSelection
    Inherits SelUICtrlToolBase

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pnlTop As System.Windows.Forms.Panel
    Friend WithEvents lblPersonalSelections As System.Windows.Forms.Label
    Friend WithEvents pnlViewContainer As System.Windows.Forms.Panel
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents tbOptions As Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar
    Friend WithEvents tbiDelete As Syncfusion.Windows.Forms.Tools.XPMenus.BarItem
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.pnlTop = New System.Windows.Forms.Panel()
        Me.tbOptions = New Syncfusion.Windows.Forms.Tools.XPMenus.XPToolBar()
        Me.tbiDelete = New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem()
        Me.lblPersonalSelections = New System.Windows.Forms.Label()
        Me.pnlViewContainer = New System.Windows.Forms.Panel()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.pnlTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlTop
        '
        Me.pnlTop.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlTop.Controls.Add(Me.tbOptions)
        Me.pnlTop.Controls.Add(Me.lblPersonalSelections)
        Me.pnlTop.Location = New System.Drawing.Point(0, 0)
        Me.pnlTop.Name = "pnlTop"
        Me.pnlTop.Size = New System.Drawing.Size(280, 21)
        Me.pnlTop.TabIndex = 0
        '
        'tbOptions
        '
        Me.tbOptions.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tbOptions.Bar = New Syncfusion.Windows.Forms.Tools.XPMenus.Bar(Nothing, "", CType(81, Syncfusion.Windows.Forms.Tools.XPMenus.BarStyle), Nothing, Nothing)
        Me.tbOptions.Items.AddRange(New Syncfusion.Windows.Forms.Tools.XPMenus.BarItem() {Me.tbiDelete})
        Me.tbOptions.Location = New System.Drawing.Point(248, 0)
        Me.tbOptions.Name = "tbOptions"
        Me.tbOptions.Size = New System.Drawing.Size(32, 28)
        Me.tbOptions.TabIndex = 1
        '
        'tbiDelete
        '
        Me.tbiDelete.CategoryIndex = -1
        Me.tbiDelete.ID = ""
        '
        'lblPersonalSelections
        '
        Me.lblPersonalSelections.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.lblPersonalSelections.Location = New System.Drawing.Point(0, 5)
        Me.lblPersonalSelections.Name = "lblPersonalSelections"
        Me.lblPersonalSelections.Size = New System.Drawing.Size(150, 21)
        Me.lblPersonalSelections.TabIndex = 0
        Me.lblPersonalSelections.Text = "Label1"
        '
        'pnlViewContainer
        '
        Me.pnlViewContainer.Anchor = CType(((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right)), System.Windows.Forms.AnchorStyles)
        Me.pnlViewContainer.Location = New System.Drawing.Point(0, 25)
        Me.pnlViewContainer.Name = "pnlViewContainer"
        Me.pnlViewContainer.Size = New System.Drawing.Size(280, 238)
        Me.pnlViewContainer.TabIndex = 1
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType(((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Location = New System.Drawing.Point(0, 268)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(280, 21)
        Me.pnlBottom.TabIndex = 2
        '
        'SelUICtrlToolPersonalSelection
        '
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.pnlViewContainer)
        Me.Controls.Add(Me.pnlTop)
        Me.Name = "SelUICtrlToolPersonalSelection"
        Me.Size = New System.Drawing.Size(280, 289)
        Me.pnlTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
