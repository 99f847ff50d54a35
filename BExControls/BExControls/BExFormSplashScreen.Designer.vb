Namespace BExControls
    Partial Friend Class BExFormSplashScreen
        Inherits Form

#Region " Windows Form-Designer generierter Code "

        'Die Form überschreibt den Löschvorgang der Basisklasse, um Komponenten zu bereinigen.
        Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then
                If Not (components Is Nothing) Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(disposing)
        End Sub

        'Wird vom Windows Form-Designer benötigt.
        Private components As System.ComponentModel.IContainer

        'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
        'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
        'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
        Friend WithEvents ButtonOK As System.Windows.Forms.Button
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(BExFormSplashScreen))
            Me.ButtonOK = New System.Windows.Forms.Button
            Me.SuspendLayout()
            '
            'ButtonOK
            '
            Me.ButtonOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
            Me.ButtonOK.Location = New System.Drawing.Point(408, 304)
            Me.ButtonOK.Name = "ButtonOK"
            Me.ButtonOK.TabIndex = 0
            Me.ButtonOK.Text = "OK"
            '
            'BExFormSplashScreen
            '
            Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
            Me.BackColor = System.Drawing.SystemColors.Control
            Me.ClientSize = New System.Drawing.Size(500, 341)
            Me.ControlBox = False
            Me.Controls.Add(Me.ButtonOK)
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.Name = "BExFormSplashScreen"
            Me.ShowInTaskbar = False
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.TopMost = True
            Me.ResumeLayout(False)

        End Sub

#End Region

    End Class
End Namespace
