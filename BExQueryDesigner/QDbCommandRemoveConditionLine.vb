' Removes a condition line from each condition selected in the command context and marks each of
' them changed. Init also sets pContextChangedForce.
Imports dramevel.bi.et.common.appl

Friend Class QDbCommandRemoveConditionLine
    Inherits QDbCommandBase


    Protected Overrides Sub Init()
        Init("RemoveConditionLine", QDgConstants.IconId.Nil, "011", "Delete")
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
        Dim lCondition As QDbCondition
        Dim lRetval As Boolean = True
        lCondition = Nothing
        Dim lView As QDbViewNode

        ' With no views, a debug failure is logged and the function falls through to its default
        ' return value of False.
        If Me.CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod & " no views in commandcontext")
        Else
            For Each lView In Me.CurrentCommandContext.Views
                ' Every view must hold a QDbCondition, since CType throws on any other model
                ' object. When the views are present, the result is always True.
                lCondition = CType(lView.ModelObject, QDbCondition)
                lCondition.RemoveConditionLine()
                lCondition.Changed = True
            Next
            Return lRetval
        End If
    End Function
End Class
