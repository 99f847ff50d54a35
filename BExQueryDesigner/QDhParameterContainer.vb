' Stores a delegate with its arguments so it can be run later through reflection by calling
' Execute.
Imports dramevel.bi.et.common.appl

Friend Class QDhParameterContainer
    Private mDelegate As [Delegate]
    Private mParameter() As Object

    Public Sub New(ByVal iDelegate As [Delegate], ByVal ParamArray iParameter() As Object)
        mDelegate = iDelegate
        mParameter = iParameter
    End Sub

    Public Sub Execute()
        Dim lMethodInfo As System.Reflection.MethodInfo = mDelegate.Method
        Dim lParameters() As System.Reflection.ParameterInfo = lMethodInfo.GetParameters
        ' Compares the argument count with the method's parameter count.
        Log.Debug.Assert(lParameters.Length = mParameter.Length, _
                         QDgGlobal.DisplayClassAndMethod & "- Wrong number of parameters", "")
        Try
            mDelegate.DynamicInvoke(mParameter)
        Catch ex As Exception
            ' Exceptions raised by the call halt at Stop and are not passed on to the caller.
            Stop
        End Try
    End Sub
End Class
