' Declares three delegate types that map an old value, or an array of old values, to a result; two
' of them also take a Form.
Imports System.Windows.Forms

Namespace F4Service
Public Interface IF_F4StandardInterfaces
    Delegate Function F4ReturnValueService(ByVal iOldValue As String) As String
    Delegate Function F4DialogReturnValueService(ByVal iOldValue As String, ByVal iForm As Form) As String
    Delegate Function F4DialogReturnValuesService(ByVal iOldValues() As Object, ByVal iForm As Form) As Object()
End Interface
End Namespace
