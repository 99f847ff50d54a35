Partial Class BExTargetDataProviderDisplay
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

#Region "Control deklaration"
    Private WithEvents listDataProviders As System.Windows.Forms.ListView
    Private WithEvents colTargetDataProviders As System.Windows.Forms.ColumnHeader
#End Region

#Region " Component Designer generated code "

    'Required by the Windows Form Designer
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.listDataProviders = New System.Windows.Forms.ListView()
        Me.colTargetDataProviders = New System.Windows.Forms.ColumnHeader()
        Me.SuspendLayout()
        '
        'listDataProviders
        '
        Me.listDataProviders.CheckBoxes = True
        Me.listDataProviders.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colTargetDataProviders})
        Me.listDataProviders.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listDataProviders.Location = New System.Drawing.Point(0, 0)
        Me.listDataProviders.Name = "listDataProviders"
        Me.listDataProviders.Size = New System.Drawing.Size(304, 150)
        Me.listDataProviders.TabIndex = 0
        Me.listDataProviders.View = System.Windows.Forms.View.Details
        '
        'colTargetDataProviders
        '
        Me.colTargetDataProviders.Text = "DataProvider Name"
        Me.colTargetDataProviders.Width = 297
        '
        'BExTargetDataProviderDisplay
        '
        Me.Controls.Add(Me.listDataProviders)
        Me.Name = "BExTargetDataProviderDisplay"
        Me.Size = New System.Drawing.Size(304, 150)
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
