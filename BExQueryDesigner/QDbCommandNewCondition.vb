''' <summary>
''' Creates a new condition for the current query, starting from the first selected element. That
''' element's parent area for the current area type must exist; the query then creates the
''' condition. The new condition is marked for editing in that area on the next refresh and becomes
''' the new context model. The result is True only when both the parent area and the created
''' condition exist. Init makes the command not undoable, context dependent and not threaded, and
''' forces a context change.
''' </summary>
Friend Class QDbCommandNewCondition
    Inherits QDbCommandNewBase

    Protected Overrides Sub Init()
        Init("NewCondition", QDgConstants.IconId.Nil, "467", "New condition")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsUndoable = False
        pIsContextDependent = True
        pIsThreaded = False
        MyBase.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute: NewCondition - Create new condition
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lView As IQDView = CurrentCommandContext.FirstView
        Dim lModel As QDbElement = CType(lView.ModelObject, QDbElement)
        Dim lOk As Boolean = False
        Dim lAreaType As QDeAreaType = CurrentCommandContext.AreaType
        Dim lParentArea As QDbArea
        Dim lIndex As Integer
        Dim lNewCondition As QDbCondition

        lParentArea = lModel.ParentArea(lAreaType)

        If lParentArea IsNot Nothing Then
            lIndex = lParentArea.UsingIndexOf(lModel) + 1
            lNewCondition = CurrentQuery.ConditionCreate()

            If lNewCondition IsNot Nothing Then
                lNewCondition.EditOnNextRefresh = lAreaType
                pNewContextModel = lNewCondition

                lOk = True
            End If
        End If

        Return lOk
    End Function

End Class
