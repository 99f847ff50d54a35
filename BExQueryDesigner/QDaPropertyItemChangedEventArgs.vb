' Event data carrying the property item that changed.
Option Strict On
Option Explicit On
Friend Class QDaPropertyItemChangedEventArgs
    Inherits QDaEventArgs

    Public PropertyItem As QDuPropItemBase

    Public Sub New(ByVal iPropertyItem As QDuPropItemBase)
        MyBase.New()
        PropertyItem = iPropertyItem
    End Sub
End Class
