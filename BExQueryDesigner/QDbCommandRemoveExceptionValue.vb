' Removes the exception value from each exception selected in the command context and marks each
' of them changed. Init also sets pContextChangedForce.
Imports dramevel.bi.et.common.appl

Friend Class QDbCommandRemoveExceptionValue
    Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("RemoveExceptionValue", QDgConstants.IconId.Nil, "011", "Delete")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lException As QDbException
        Dim lRetval As Boolean = True
        lException = Nothing
        Dim lView As QDbViewNode

        ' With no views, a debug failure is logged and the function falls through to its default
        ' return value of False.
        If Me.CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & " no views in commandcontext")
        Else
            For Each lView In Me.CurrentCommandContext.Views
                ' Every view must hold a QDbException, since CType throws on any other model
                ' object. When the views are present, the result is always True.
                lException = CType(lView.ModelObject, QDbException)
                lException.RemoveExceptionValue()
                lException.Changed = True
            Next
            Return lRetval
        End If
    End Function
End Class
