Partial Class CommonServices_LocalImages
    Inherits System.Windows.Forms.UserControl

    'UserControl1 überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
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

    'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CommonServices_LocalImages))
        Me.gLocalImageList = New System.Windows.Forms.ImageList(Me.components)
        '
        'gLocalImageList
        '
        Me.gLocalImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.gLocalImageList.ImageStream = CType(resources.GetObject("gLocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.gLocalImageList.TransparentColor = System.Drawing.Color.Fuchsia
        '
        'CommonServices_LocalImages
        '
        Me.Name = "CommonServices_LocalImages"

    End Sub

    Friend WithEvents gLocalImageList As System.Windows.Forms.ImageList

End Class
