Option Strict On
Option Explicit On

Namespace BExControls
    ''' <summary>
    ''' this class shall be used to access the registry
    ''' </summary>
    Public Class BExBCRegSetGet

        ''' <summary>
        ''' the control finds out what registry settings it has to set or what registry settings it gets
        ''' </summary>
        ''' <param name="iRegKeyAppKey">Registry key app where the value is stored</param>
        ''' <param name="iRegKeyValueKey">registry value key</param>
        ''' <param name="iRegMode">mode to define whether we should read/write or both</param>
        ''' <param name="iDefault">default value, which should be retrieved if no corresponding value is found</param>
        ''' <returns>current value of the registry key</returns>
        Public Shared Function RegGetValue( _
            ByVal iRegKeyAppKey As String, _
            ByVal iRegKeyValueKey As String, _
            Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet, _
            Optional ByVal iDefault As String = Nothing) As String

            ' An empty or missing application key never reaches the registry.
            If iRegKeyAppKey Is Nothing OrElse iRegKeyAppKey.Length = 0 Then Return iDefault
            ' Under ModeExplicit the stored value is not read and the caller gets
            ' iDefault. Other modes, including ModeGet and the default ModeSetGet, query the registry.
            ' iRegKeyValueKey is passed on unchecked.
            If iRegMode = BExControlsConst.EnumRegMode.ModeExplicit Then Return iDefault

            Return BExRegistryServices.RegistryGet( _
                iRegKeyAppKey, _
                iRegKeyValueKey, _
                iDefault)
        End Function

    End Class

End Namespace
