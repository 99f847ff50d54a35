' Event data naming an element and which of its priority properties changed.
Option Strict On
Option Explicit On
Partial Friend Class QDaPrioChangedEventArgs
    Inherits QDaEventArgs

    Public Element As QDbElement
    Public PrioProperty As QDePrioProperties

    Public Sub New(ByVal iElement As QDbElement, ByVal iPrioProperty As QDePrioProperties)
        MyBase.New()
        Element = iElement
        PrioProperty = iPrioProperty
    End Sub
End Class
