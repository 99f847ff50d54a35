' Event data carrying an object's key, its general and custom properties, messages and an error
' flag.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common

Friend Class OSCtrlEventArgsParamsLoaded
    Inherits EventArgs

    Public ObjKey As String
    Public GeneralProperties As OSParameterList
    Public CustomProperties As OSParameterList
    Public Messages As BExMsg.BExMessages
    Public HasError As Boolean
End Class
