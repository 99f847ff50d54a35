Namespace BExHTMLBrowser

Partial Class BExBrowserInplace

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

    Friend WithEvents AxVBBrowse1 As AxSHDocVw.AxWebBrowser

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExBrowserInplace))
        Me.AxVBBrowse1 = New AxSHDocVw.AxWebBrowser
        CType(Me.AxVBBrowse1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'AxVBBrowse1
        '
        Me.AxVBBrowse1.Enabled = True
        Me.AxVBBrowse1.OcxState = CType(resources.GetObject("AxVBBrowse1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxVBBrowse1.Size = New System.Drawing.Size(536, 304)
        Me.AxVBBrowse1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.AxVBBrowse1.TabIndex = 0
        '
        'BExBrowserInplace
        '
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.AxVBBrowse1})
        Me.Name = "BExBrowserInplace"
        Me.Size = New System.Drawing.Size(536, 304)
        CType(Me.AxVBBrowse1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class

End Namespace
