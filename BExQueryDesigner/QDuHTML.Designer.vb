Imports dramevel.bi.et.common.BExHTMLBrowser

Partial Friend Class QDuHTML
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

    Friend WithEvents oHTML As BExHTMLBrowser2

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.oHTML = New BExHTMLBrowser2
        Me.SuspendLayout()
        '
        'oHTML
        '
        Me.oHTML.Dock = System.Windows.Forms.DockStyle.Fill
        Me.oHTML.Location = New System.Drawing.Point(0, 0)
        Me.oHTML.Name = "oHTML"
        Me.oHTML.SAPConnection = Nothing
        Me.oHTML.Size = New System.Drawing.Size(392, 328)
        Me.oHTML.TabIndex = 0
        '
        'QDuHTML
        '
        Me.Controls.Add(Me.oHTML)
        Me.Name = "QDuHTML"
        Me.Size = New System.Drawing.Size(392, 328)
        Me.ResumeLayout(False)

    End Sub

End Class
