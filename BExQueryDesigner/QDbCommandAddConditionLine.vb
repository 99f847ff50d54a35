' Adds a new line to each condition selected in the current command context. Init sets
' pContextChangedForce. ExecuteCommand walks CurrentCommandContext.Views and, for each view, casts
' its model object to QDbCondition, calls AddConditionLine on it and flags it Changed.
Imports System
Imports System.Diagnostics
Imports System.Resources
Imports System.Windows.Forms
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.querydesigner.appl

Friend Class QDbCommandAddConditionLine : Inherits QDbCommandBase

    Protected Overrides Sub Init()
        Init("AddConditionLine", QDgConstants.IconId.Nil, "464", "Transfer")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    Protected Overrides Function ExecuteCommand() As Boolean
        Dim result As Boolean = True
        Dim condition As QDbCondition = Nothing

        ' With no views the failure is logged and the function ends without a Return, so it yields
        ' the default False. Each view's ModelObject must be a QDbCondition or CType throws.
        If CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
        Else
            For Each view As QDbViewNode In CurrentCommandContext.Views
                condition = CType(view.ModelObject, QDbCondition)
                condition.AddConditionLine()
                condition.Changed = True
            Next view
            Return result
        End If
    End Function
End Class
