''' --- Begin History ----------------------------------------------------------------------------
''' 11.03.2005 [1099330 2004] adjust cellreference to CellFormula
''' --- End History ------------------------------------------------------------------------------
Friend Class QDbCommandNewReference
    Inherits QDbCommandNewBase

    Protected Overrides Sub Init()
        Init("NewReference", QDgConstants.IconId.Nil, "241", "New reference")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        MyBase.pContextChangedForce = True
        pIsContextDependent = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Execute NewReference
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lView As IQDView = CurrentCommandContext.FirstView
        ' The model is cast to QDbElement for UsingAdd. Only a QDbAreaCell model gets a reference;
        ' any other model leaves the function returning its default False.
        Dim lModel As QDbElement = CType(lView.ModelObject, QDbElement)
        Dim lNewCellReference As QDbCellReference

        ' The selected view must be a QDbViewCellRoot, whose row and column sources become the
        ' reference's two coordinates. The reference is focused in the current area on the next
        ' refresh and becomes the new context model.
        If TypeOf lModel Is QDbAreaCell Then
            lNewCellReference = New QDbCellReference
            Dim lViewCellRoot As QDbViewCellRoot = CType(lView, QDbViewCellRoot)
            lNewCellReference.Coordinate1 = lViewCellRoot.RowSource
            lNewCellReference.Coordinate2 = lViewCellRoot.ColumnSource
            lModel.UsingAdd(lNewCellReference)
            lNewCellReference.FocusOnNextRefresh = CurrentCommandContext.AreaType
            pNewContextModel = lNewCellReference
            Return True
        End If
    End Function
End Class
