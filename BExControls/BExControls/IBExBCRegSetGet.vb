' Declares controls that load and store a value by app key, value key and mode, either passed in
' or set as properties.
Namespace BExControls
Public Interface IBExBCRegSetGet
    Property RegKeyAppKey As String
    Property RegKeyValueKey As String
    Property RegMode As BExControlsConst.EnumRegMode
    Sub RegGetValue(ByVal iRegKeyAppKey As String, ByVal iRegKeyValueKey As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet)
    Sub RegGetValue()
    Sub RegSetValue()


End Interface
End Namespace
