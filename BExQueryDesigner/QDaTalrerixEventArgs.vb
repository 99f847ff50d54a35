' Event data carrying a ForceChange flag; the only constructor always overwrites the field's False
' initializer.
Option Strict On
Option Explicit On
Friend Class QDaTalrerixEventArgs
    Inherits QDaEventArgs

    Public ForceChange As [Boolean] = False

    Public Sub New(ByVal iForceChange As [Boolean])
        MyBase.New()
        ForceChange = iForceChange
    End Sub 'New
End Class 'QDaTalrerixEventArgs
