' Event data carrying one element, which is set once in the constructor and is read-only
' afterwards.
Option Strict On
Option Explicit On
Partial Friend Class QDaElementEventArgs
    Inherits QDaEventArgs

    Public ReadOnly Element As QDbElement

    Public Sub New(ByVal iElement As QDbElement)
        MyBase.New()
        Element = iElement
    End Sub
End Class 'QDaElementEventArgs
