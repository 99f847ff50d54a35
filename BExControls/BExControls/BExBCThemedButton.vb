' Plain Button subclass with no added behaviour.
Imports System.Windows.Forms

Namespace BExControls
Public Class BExBCThemedButton
    Inherits System.Windows.Forms.Button


End Class
End Namespace
