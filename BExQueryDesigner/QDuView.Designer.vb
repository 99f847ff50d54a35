<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QDuView
    Inherits System.Windows.Forms.UserControl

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

    Friend WithEvents panTop As QDiPanel
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents panBottom As QDiPanel
    Friend WithEvents Splitter2 As System.Windows.Forms.Splitter
    Friend WithEvents Splitter3 As System.Windows.Forms.Splitter
    Friend WithEvents imgSplitbar As System.Windows.Forms.PictureBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDuView))
        Me.oAggregated = New QDuHeaderTree
        Me.oColumns = New QDuHeaderTree
        Me.oRows = New QDuHeaderTree
        Me.panTop = New QDiPanel
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.panBottom = New QDiPanel
        Me.oPanelPreview = New System.Windows.Forms.Panel
        Me.oPreview = New Syncfusion.Windows.Forms.Grid.GridControl
        Me.PanelHeader = New QDiPanel
        Me.LabelText = New System.Windows.Forms.TextBox
        Me.LabelImage = New System.Windows.Forms.Label
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.Splitter3 = New System.Windows.Forms.Splitter
        Me.imgSplitbar = New System.Windows.Forms.PictureBox
        Me.oEventDispatcher = New QDdEventDispatcher(Me.components)
        CType(Me.oAggregated, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.oRows, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panTop.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.oPanelPreview.SuspendLayout()
        CType(Me.oPreview, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelHeader.SuspendLayout()
        CType(Me.imgSplitbar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'oAggregated
        '
        Me.oAggregated.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oAggregated.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oAggregated, True)
        Me.oAggregated.Dock = System.Windows.Forms.DockStyle.Left
        Me.oAggregated.EnsureVisibleSelectedNode = False
        Me.oAggregated.HeaderText = "Aggregated"
        Me.oAggregated.Location = New System.Drawing.Point(0, 0)
        Me.oAggregated.mTooltip = Nothing
        Me.oAggregated.Name = "oAggregated"
        Me.oAggregated.ShowSelectionInView = True
        Me.oAggregated.Size = New System.Drawing.Size(208, 152)
        Me.oAggregated.SortAllowed = False
        Me.oAggregated.TabIndex = 3
        '
        'oColumns
        '
        Me.oColumns.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oColumns.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oColumns, True)
        Me.oColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oColumns.EnsureVisibleSelectedNode = False
        Me.oColumns.HeaderText = "Columns"
        Me.oColumns.Location = New System.Drawing.Point(213, 0)
        Me.oColumns.mTooltip = Nothing
        Me.oColumns.Name = "oColumns"
        Me.oColumns.ShowSelectionInView = True
        Me.oColumns.Size = New System.Drawing.Size(219, 152)
        Me.oColumns.SortAllowed = False
        Me.oColumns.TabIndex = 4
        '
        'oRows
        '
        Me.oRows.BackgroundColor = New Syncfusion.Drawing.BrushInfo()
        Me.oRows.BackgroundText = Nothing
        Me.oEventDispatcher.SetDispatchEvents(Me.oRows, True)
        Me.oRows.Dock = System.Windows.Forms.DockStyle.Left
        Me.oRows.EnsureVisibleSelectedNode = False
        Me.oRows.HeaderText = "Rows"
        Me.oRows.Location = New System.Drawing.Point(0, 0)
        Me.oRows.mTooltip = Nothing
        Me.oRows.Name = "oRows"
        Me.oRows.ShowSelectionInView = True
        Me.oRows.Size = New System.Drawing.Size(208, 155)
        Me.oRows.SortAllowed = False
        Me.oRows.TabIndex = 5
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.oColumns)
        Me.panTop.Controls.Add(Me.Splitter1)
        Me.panTop.Controls.Add(Me.oAggregated)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(432, 152)
        Me.panTop.TabIndex = 7
        '
        'Splitter1
        '
        Me.Splitter1.Location = New System.Drawing.Point(208, 0)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(5, 152)
        Me.Splitter1.TabIndex = 4
        Me.Splitter1.TabStop = False
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.oPanelPreview)
        Me.panBottom.Controls.Add(Me.Splitter2)
        Me.panBottom.Controls.Add(Me.oRows)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBottom.Location = New System.Drawing.Point(0, 157)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(432, 155)
        Me.panBottom.TabIndex = 8
        '
        'oPanelPreview
        '
        Me.oPanelPreview.Controls.Add(Me.oPreview)
        Me.oPanelPreview.Controls.Add(Me.PanelHeader)
        Me.oPanelPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPanelPreview.Location = New System.Drawing.Point(213, 0)
        Me.oPanelPreview.Name = "oPanelPreview"
        Me.oPanelPreview.Size = New System.Drawing.Size(219, 155)
        Me.oPanelPreview.TabIndex = 7
        '
        'oPreview
        '
        Me.oPreview.AllowSelection = CType(0, Syncfusion.Windows.Forms.Grid.GridSelectionFlags)
        Me.oPreview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oPreview.Location = New System.Drawing.Point(0, 20)
        Me.oPreview.Name = "oPreview"
        Me.oPreview.NumberedColHeaders = False
        Me.oPreview.NumberedRowHeaders = False
        Me.oPreview.Properties.ColHeaders = False
        Me.oPreview.Properties.RowHeaders = False
        Me.oPreview.SelectCellsMouseButtonsMask = System.Windows.Forms.MouseButtons.None
        Me.oPreview.Size = New System.Drawing.Size(219, 135)
        Me.oPreview.SmartSizeBox = False
        Me.oPreview.TabIndex = 7
        Me.oPreview.TabStop = False
        Me.oPreview.Text = "oPreview"
        '
        'PanelHeader
        '
        Me.PanelHeader.Controls.Add(Me.LabelText)
        Me.PanelHeader.Controls.Add(Me.LabelImage)
        Me.PanelHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelHeader.Location = New System.Drawing.Point(0, 0)
        Me.PanelHeader.Name = "PanelHeader"
        Me.PanelHeader.Size = New System.Drawing.Size(219, 20)
        Me.PanelHeader.TabIndex = 8
        '
        'LabelText
        '
        Me.LabelText.AccessibleRole = System.Windows.Forms.AccessibleRole.Text
        Me.LabelText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelText.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.LabelText.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelText.Location = New System.Drawing.Point(22, 3)
        Me.LabelText.Name = "LabelText"
        Me.LabelText.ReadOnly = True
        Me.LabelText.Size = New System.Drawing.Size(197, 20)
        Me.LabelText.TabIndex = 4
        Me.LabelText.TabStop = False
        Me.LabelText.WordWrap = False
        '
        'LabelImage
        '
        Me.LabelImage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelImage.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.LabelImage.Location = New System.Drawing.Point(0, 0)
        Me.LabelImage.Name = "LabelImage"
        Me.LabelImage.Size = New System.Drawing.Size(20, 20)
        Me.LabelImage.TabIndex = 2
        Me.LabelImage.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter2
        '
        Me.Splitter2.Location = New System.Drawing.Point(208, 0)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(5, 155)
        Me.Splitter2.TabIndex = 6
        Me.Splitter2.TabStop = False
        '
        'Splitter3
        '
        Me.Splitter3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter3.Location = New System.Drawing.Point(0, 152)
        Me.Splitter3.Name = "Splitter3"
        Me.Splitter3.Size = New System.Drawing.Size(432, 5)
        Me.Splitter3.TabIndex = 9
        Me.Splitter3.TabStop = False
        '
        'imgSplitbar
        '
        Me.imgSplitbar.BackgroundImage = CType(resources.GetObject("imgSplitbar.BackgroundImage"), System.Drawing.Image)
        Me.imgSplitbar.Location = New System.Drawing.Point(0, 0)
        Me.imgSplitbar.Name = "imgSplitbar"
        Me.imgSplitbar.Size = New System.Drawing.Size(5, 312)
        Me.imgSplitbar.TabIndex = 10
        Me.imgSplitbar.TabStop = False
        Me.imgSplitbar.Visible = False
        '
        'oEventDispatcher
        '
        Me.oEventDispatcher.ReplaceSender = Nothing
        '
        'QDuView
        '
        Me.Controls.Add(Me.imgSplitbar)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.Splitter3)
        Me.Controls.Add(Me.panTop)
        Me.Name = "QDuView"
        Me.Size = New System.Drawing.Size(432, 312)
        CType(Me.oAggregated, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.oRows, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panTop.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.oPanelPreview.ResumeLayout(False)
        CType(Me.oPreview, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelHeader.ResumeLayout(False)
        CType(Me.imgSplitbar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Public WithEvents oAggregated As QDuHeaderTree
    Public WithEvents oColumns As QDuHeaderTree
    Friend WithEvents oRows As QDuHeaderTree
    Friend WithEvents oEventDispatcher As QDdEventDispatcher
    Friend WithEvents oPreview As Syncfusion.Windows.Forms.Grid.GridControl
    Friend WithEvents oPanelPreview As System.Windows.Forms.Panel
    Friend WithEvents PanelHeader As QDiPanel
    Friend WithEvents LabelText As System.Windows.Forms.TextBox
    Friend WithEvents LabelImage As System.Windows.Forms.Label
End Class
