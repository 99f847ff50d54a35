''' <summary>
''' Abstract user control for dropdown pickers. Subclasses call OnSubmitValues or OnCancelValues to
''' raise the matching event. They must expose the values to display and the values the user
''' selected.
''' </summary>
Public MustInherit Class SelDropDownBase
    Inherits System.Windows.Forms.UserControl

    Friend Event SubmitValues()
    Friend Event CancelValues()

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Protected Overridable Sub OnSubmitValues()
        RaiseEvent SubmitValues()
    End Sub
    Protected Overridable Sub OnCancelValues()
        RaiseEvent CancelValues()
    End Sub
    Friend MustOverride ReadOnly Property Selections() As api.ISelFullSelectedValues
    Friend MustOverride Property DisplayValues() As api.ISelFullSelectedValues

End Class
