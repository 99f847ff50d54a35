' A ComboBox subclass whose two overrides only pass through to the base class, plus a public
' edit-or-navigate flag that starts True.
Imports System.Windows.Forms

Friend NotInheritable Class DataGridComboBoxColumn
    Inherits ComboBox

    Public isInEditOrNavigateMode As Boolean = True

    Protected Overrides Sub RefreshItem(ByVal iIndex As Integer)
        MyBase.RefreshItem(iIndex)
    End Sub

    Protected Overrides Sub SetItemsCore(ByVal iItems As System.Collections.IList)
        MyBase.SetItemsCore(iItems)
    End Sub
End Class
