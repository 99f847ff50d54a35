' Event data carrying a single checked or unchecked state.
Option Strict On
Option Explicit On
Friend Class QDaCheckedStateEventArgs
    Inherits QDaEventArgs

    Public [Checked] As [Boolean]

    Public Sub New(ByVal iChecked As [Boolean])
        [Checked] = iChecked
    End Sub 'New
End Class 'QDaCheckedStateEventArgs
