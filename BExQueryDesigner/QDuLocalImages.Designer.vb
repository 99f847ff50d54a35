Partial Friend Class QDuLocalImages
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

    Friend WithEvents LocalImageList As System.Windows.Forms.ImageList
    Friend WithEvents LocalImageListLarge As System.Windows.Forms.ImageList

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(QDuLocalImages))
        Me.LocalImageList = New System.Windows.Forms.ImageList(Me.components)
        Me.LocalImageListLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        '
        'LocalImageList
        '
        Me.LocalImageList.ImageStream = CType(resources.GetObject("LocalImageList.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageList.TransparentColor = System.Drawing.Color.Fuchsia
        Me.LocalImageList.Images.SetKeyName(0, "")
        Me.LocalImageList.Images.SetKeyName(1, "")
        Me.LocalImageList.Images.SetKeyName(2, "")
        Me.LocalImageList.Images.SetKeyName(3, "")
        Me.LocalImageList.Images.SetKeyName(4, "")
        Me.LocalImageList.Images.SetKeyName(5, "")
        Me.LocalImageList.Images.SetKeyName(6, "")
        Me.LocalImageList.Images.SetKeyName(7, "")
        Me.LocalImageList.Images.SetKeyName(8, "")
        Me.LocalImageList.Images.SetKeyName(9, "")
        Me.LocalImageList.Images.SetKeyName(10, "")
        Me.LocalImageList.Images.SetKeyName(11, "")
        Me.LocalImageList.Images.SetKeyName(12, "")
        Me.LocalImageList.Images.SetKeyName(13, "")
        Me.LocalImageList.Images.SetKeyName(14, "")
        Me.LocalImageList.Images.SetKeyName(15, "")
        Me.LocalImageList.Images.SetKeyName(16, "")
        Me.LocalImageList.Images.SetKeyName(17, "")
        Me.LocalImageList.Images.SetKeyName(18, "")
        Me.LocalImageList.Images.SetKeyName(19, "")
        Me.LocalImageList.Images.SetKeyName(20, "")
        Me.LocalImageList.Images.SetKeyName(21, "")
        Me.LocalImageList.Images.SetKeyName(22, "")
        Me.LocalImageList.Images.SetKeyName(23, "")
        Me.LocalImageList.Images.SetKeyName(24, "")
        Me.LocalImageList.Images.SetKeyName(25, "")
        Me.LocalImageList.Images.SetKeyName(26, "")
        Me.LocalImageList.Images.SetKeyName(27, "")
        Me.LocalImageList.Images.SetKeyName(28, "")
        Me.LocalImageList.Images.SetKeyName(29, "")
        Me.LocalImageList.Images.SetKeyName(30, "")
        Me.LocalImageList.Images.SetKeyName(31, "")
        Me.LocalImageList.Images.SetKeyName(32, "")
        Me.LocalImageList.Images.SetKeyName(33, "")
        Me.LocalImageList.Images.SetKeyName(34, "")
        Me.LocalImageList.Images.SetKeyName(35, "")
        Me.LocalImageList.Images.SetKeyName(36, "")
        Me.LocalImageList.Images.SetKeyName(37, "")
        Me.LocalImageList.Images.SetKeyName(38, "")
        Me.LocalImageList.Images.SetKeyName(39, "")
        Me.LocalImageList.Images.SetKeyName(40, "")
        Me.LocalImageList.Images.SetKeyName(41, "switch.bmp")
        Me.LocalImageList.Images.SetKeyName(42, "inverse.bmp")
        '
        'LocalImageListLarge
        '
        Me.LocalImageListLarge.ImageStream = CType(resources.GetObject("LocalImageListLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.LocalImageListLarge.TransparentColor = System.Drawing.Color.Fuchsia
        Me.LocalImageListLarge.Images.SetKeyName(0, "")
        Me.LocalImageListLarge.Images.SetKeyName(1, "")
        Me.LocalImageListLarge.Images.SetKeyName(2, "")
        Me.LocalImageListLarge.Images.SetKeyName(3, "")
        Me.LocalImageListLarge.Images.SetKeyName(4, "")
        Me.LocalImageListLarge.Images.SetKeyName(5, "")
        Me.LocalImageListLarge.Images.SetKeyName(6, "")
        Me.LocalImageListLarge.Images.SetKeyName(7, "")
        Me.LocalImageListLarge.Images.SetKeyName(8, "")
        Me.LocalImageListLarge.Images.SetKeyName(9, "")
        Me.LocalImageListLarge.Images.SetKeyName(10, "")
        Me.LocalImageListLarge.Images.SetKeyName(11, "")
        Me.LocalImageListLarge.Images.SetKeyName(12, "")
        Me.LocalImageListLarge.Images.SetKeyName(13, "")
        Me.LocalImageListLarge.Images.SetKeyName(14, "")
        Me.LocalImageListLarge.Images.SetKeyName(15, "")
        Me.LocalImageListLarge.Images.SetKeyName(16, "")
        Me.LocalImageListLarge.Images.SetKeyName(17, "")
        Me.LocalImageListLarge.Images.SetKeyName(18, "")
        Me.LocalImageListLarge.Images.SetKeyName(19, "")
        Me.LocalImageListLarge.Images.SetKeyName(20, "")
        Me.LocalImageListLarge.Images.SetKeyName(21, "")
        Me.LocalImageListLarge.Images.SetKeyName(22, "")
        '
        'QDuLocalImages
        '
        Me.Name = "QDuLocalImages"
        Me.Size = New System.Drawing.Size(144, 136)
        Me.ResumeLayout(False)

    End Sub

End Class
