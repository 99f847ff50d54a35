Option Strict On
Option Explicit On
Partial Friend Class QDaElementEventArgs
    Inherits QDaEventArgs

    Public Sub New(ByVal iElement As QDbElement)
        MyBase.New()
        ' Sets the Element field, which the constructor expects from another part of this partial
        ' class.
        Element = iElement
    End Sub
End Class 'QDaElementEventArgs
