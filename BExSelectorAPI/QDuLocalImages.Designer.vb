Partial Friend Class QDuLocalImages
    Inherits System.Windows.Forms.UserControl


#Region " Windows Form Designer generated code "

    Friend WithEvents LocalImageList As System.Windows.Forms.ImageList

    'UserControl overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(QDuLocalImages))
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageSize = New System.Drawing.Size(16, 16)
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.Fuchsia
        '
        'QDuLocalImages
        '
        Me.Name = "QDuLocalImages"
        Me.Size = New System.Drawing.Size(144, 136)

    End Sub

#End Region

End Class
