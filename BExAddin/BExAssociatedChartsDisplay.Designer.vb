Partial Class BExAssociatedChartsDisplay
    Inherits System.Windows.Forms.UserControl

#Region " Windows Form Designer generated code "

    'UserControl overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private WithEvents colCharts As System.Windows.Forms.ColumnHeader
    Private WithEvents listAssCharts As System.Windows.Forms.ListView
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.listAssCharts = New System.Windows.Forms.ListView
        Me.colCharts = New System.Windows.Forms.ColumnHeader

        Me.SuspendLayout()
        '
        'listAssCharts
        '
        Me.listAssCharts.CheckBoxes = True
        Me.listAssCharts.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colCharts})
        Me.listAssCharts.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listAssCharts.Location = New System.Drawing.Point(0, 0)
        Me.listAssCharts.Name = "listAssCharts"
        Me.listAssCharts.Size = New System.Drawing.Size(264, 150)
        Me.listAssCharts.TabIndex = 0
        Me.listAssCharts.View = System.Windows.Forms.View.Details
        '
        'colCharts
        '
        Me.colCharts.Text = "Associated Charts"
        Me.colCharts.Width = 259
        '
        'BExAssociatedChartsDisplay
        '
        Me.Controls.Add(Me.listAssCharts)
        Me.Name = "BExAssociatedChartsDisplay"
        Me.Size = New System.Drawing.Size(264, 150)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
