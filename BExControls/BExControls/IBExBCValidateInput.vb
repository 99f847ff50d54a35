' Declares a single Boolean check that a control's input is valid.
Namespace BExControls
Public Interface IBExBCValidateInput
    Function ValidateInput() As Boolean


End Interface
End Namespace
