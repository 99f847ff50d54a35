' Plain CheckBox subclass with no added behaviour.
Imports System.Windows.Forms

Namespace BExControls
Public Class BExBCTHemedCheckBox
    Inherits System.Windows.Forms.CheckBox


End Class
End Namespace
