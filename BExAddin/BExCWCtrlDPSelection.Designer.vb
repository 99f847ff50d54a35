<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BExCWCtrlDPSelection
    Inherits BExCWBaseParamSelection

    'UserControl-Dispose überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents utlDataProviderDisplay As BExDataProviderDisplay
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.utlDataProviderDisplay = New BExDataProviderDisplay
        Me.SuspendLayout()
        '
        'utlDataProviderDisplay
        '
        Me.utlDataProviderDisplay.DataProviderName = ""
        Me.utlDataProviderDisplay.Location = New System.Drawing.Point(8, 8)
        Me.utlDataProviderDisplay.Name = "utlDataProviderDisplay"
        Me.utlDataProviderDisplay.Size = New System.Drawing.Size(200, 40)
        Me.utlDataProviderDisplay.TabIndex = 0
        '
        'BExCWCtrlDPSelection
        '
        Me.Controls.Add(Me.utlDataProviderDisplay)
        Me.Name = "BExCWCtrlDPSelection"
        Me.Size = New System.Drawing.Size(224, 64)
        Me.ResumeLayout(False)

    End Sub

End Class
