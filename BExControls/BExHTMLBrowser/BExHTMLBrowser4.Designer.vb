Namespace BExHTMLBrowser

    Partial Class BExHTMLBrowser4
        Inherits System.Windows.Forms.UserControl

        'UserControl overrides dispose to clean up the component list.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (AxWebBrowser1 Is Nothing) Then AxWebBrowser1.Dispose()

                AxWebBrowser1 = Nothing
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            Try
                MyBase.Dispose(disposing)
            Catch
            End Try
        End Sub

        'Required by the Windows Form Designer
        Private components As System.ComponentModel.IContainer


        Public WithEvents AxWebBrowser1 As AxSHDocVw.AxWebBrowser
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExHTMLBrowser4))
            Me.AxWebBrowser1 = New AxSHDocVw.AxWebBrowser()
            CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'AxWebBrowser1
            '
            Me.AxWebBrowser1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.AxWebBrowser1.Enabled = True
            Me.AxWebBrowser1.Location = New System.Drawing.Point(0, 0)
            Me.AxWebBrowser1.OcxState = CType(resources.GetObject("AxWebBrowser1.OcxState"), System.Windows.Forms.AxHost.State)
            Me.AxWebBrowser1.Size = New System.Drawing.Size(432, 304)
            Me.AxWebBrowser1.TabIndex = 1
            '
            'BExHTMLBrowser4
            '
            Me.Controls.Add(Me.AxWebBrowser1)
            Me.Name = "BExHTMLBrowser4"
            Me.Size = New System.Drawing.Size(432, 304)
            CType(Me.AxWebBrowser1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

    End Class

End Namespace
