Namespace BExGrid
Partial Public Class Grid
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

    Friend WithEvents dtgC1FlexGrid1 As System.Windows.Forms.DataGrid
    Friend WithEvents C1FlexGrid1 As System.Data.DataTable

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.C1FlexGrid1 = New System.Data.DataTable
        Me.dtgC1FlexGrid1 = New System.Windows.Forms.DataGrid
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'C1FlexGrid1
        '
        Me.C1FlexGrid1.Columns.AddRange(New System.Data.DataColumn() {New System.Data.DataColumn("UserData"), New System.Data.DataColumn("Index"), New System.Data.DataColumn("A"), New System.Data.DataColumn("B"), New System.Data.DataColumn("C"), New System.Data.DataColumn("D"), New System.Data.DataColumn("F")})
        Me.dtgC1FlexGrid1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dtgC1FlexGrid1.Name = "C1FlexGrid1"
        Me.C1FlexGrid1.Rows.Add(New String(4) {})
        Me.dtgC1FlexGrid1.Size = New System.Drawing.Size(432, 208)
        Me.dtgC1FlexGrid1.TabIndex = 0
        '
        'SAPC1Grid
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.dtgC1FlexGrid1})
        Me.Name = "SAPC1Grid"
        Me.Size = New System.Drawing.Size(432, 208)
        CType(Me.C1FlexGrid1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
