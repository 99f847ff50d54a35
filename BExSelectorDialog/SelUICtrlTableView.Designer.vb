Partial Friend Class SelUICtrlTableView
    Inherits System.Windows.Forms.UserControl

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso Not components Is Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents chCharacteristic As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAttribute1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents chAttribute2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents mTableView As System.Windows.Forms.ListView

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.mTableView = New System.Windows.Forms.ListView
        Me.chCharacteristic = New System.Windows.Forms.ColumnHeader
        Me.chAttribute1 = New System.Windows.Forms.ColumnHeader
        Me.chAttribute2 = New System.Windows.Forms.ColumnHeader
        Me.SuspendLayout()
        '
        'mTableView
        '
        Me.mTableView.AllowDrop = True
        Me.mTableView.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.chCharacteristic, Me.chAttribute1, Me.chAttribute2})
        Me.mTableView.Dock = System.Windows.Forms.DockStyle.Fill
        Me.mTableView.FullRowSelect = True
        Me.mTableView.HideSelection = False
        Me.mTableView.Location = New System.Drawing.Point(0, 0)
        Me.mTableView.Name = "mTableView"
        Me.mTableView.Size = New System.Drawing.Size(150, 150)
        Me.mTableView.TabIndex = 2
        Me.mTableView.View = System.Windows.Forms.View.Details
        '
        'chCharacteristic
        '
        Me.chCharacteristic.Text = "Characteristic"
        Me.chCharacteristic.Width = 106
        '
        'chAttribute1
        '
        Me.chAttribute1.Text = "Attribute 1"
        Me.chAttribute1.Width = 86
        '
        'chAttribute2
        '
        Me.chAttribute2.Text = "Attribute 2"
        Me.chAttribute2.Width = 84
        '
        'SelUICtrlTableView
        '
        Me.Controls.Add(Me.mTableView)
        Me.Name = "SelUICtrlTableView"
        Me.ResumeLayout(False)

    End Sub

End Class
