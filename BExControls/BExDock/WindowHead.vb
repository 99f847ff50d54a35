' An empty user control, used as the docking window header type.
Namespace BExDock
Public Class WindowHead
    Inherits System.Windows.Forms.UserControl

End Class
End Namespace
