''' <summary>
''' Exposes gLocalImageList through a read-only ImageList property after InitializeComponent.
''' </summary>
Public Class CommonServices_LocalImages

    Public Sub New()
        InitializeComponent()
    End Sub

    Public ReadOnly Property ImageList As System.Windows.Forms.ImageList
        Get
            Return gLocalImageList
        End Get
    End Property

End Class
