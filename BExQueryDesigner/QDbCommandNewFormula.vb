''' --- Begin History ----------------------------------------------------------------------------
''' 11.03.2005 [1099330 2004] New CellFormula
''' 05.12.2005 Bug 0000217557 Formula in structure creates in wrong structure
''' --- End History ------------------------------------------------------------------------------
Friend Class QDbCommandNewFormula
    Inherits QDbCommandNewBase

    Protected Overrides Sub Init()
        Init("NewFormula", QDgConstants.IconId.Nil, "103", "New formula")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pIsContextDependent = True
        MyBase.pContextChangedForce = True
        pIsThreaded = False
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

    ''' <summary>
    ''' Command102 : Execute NewFormula<br/>
    ''' Creates a formula for cell, structure or selection.
    ''' </summary>
    ''' <returns>true if execute is successful</returns>
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim lView As IQDView = CurrentCommandContext.FirstView
        Dim lModel As QDbElement = Nothing
        Dim lParent As QDbElement = Nothing
        Dim lFormula As QDbFormula = Nothing
        Dim lIndex As Integer = -1

        Dim lParentStructMemberFormula As QDbFormula = Nothing
        Dim lFormulaToken As QDbFormulaToken = Nothing
        ' The InsertToken command is fetched up front because, when the selection is a formula
        ' token, the new formula is also inserted as a token into the formula being edited.
        Dim lCmdInsert As QDbCommandInsertToken = CType(CurrentCommandManager.CommandGet("InsertToken"), QDbCommandInsertToken)

        ' A selected token stands for the structure-member formula open in the current window's
        ' detail editor, so that formula becomes the model the new formula is placed next to.
        If TypeOf lView.ModelObject Is QDbFormulaToken Then
            lParentStructMemberFormula = CType(CType(CurrentCommandManager.Window, QDfEditElement).DetailEditor, QDuFormula).Formula
            lModel = lParentStructMemberFormula
        Else
            lModel = lView.ModelObject
        End If
        ' The parent and position depend on the model kind. A structure receives a new member
        ' formula at position 0. A structure member gets one directly after itself in its parent
        ' structure (member at 2 gives 3). Cells get a cell formula with no position, and external
        ' cells are tested first, so only QDbAreaCell takes row and column coordinates from its
        ' cell view.
        If TypeOf (lModel) Is QDbStructure Then
            lParent = lModel
            lFormula = New QDbStructureMemberFormula()
            lIndex = 0
        ElseIf TypeOf (lModel) Is IQDStructureMember Then

            lParent = CType(lModel, IQDStructureMember).ParentStructure
            lFormula = New QDbStructureMemberFormula()
            lIndex = lParent.UsingIndexOf(lModel) + 1
        ElseIf TypeOf (lModel) Is QDbAreaCellExternal Then
            lParent = lModel
            lFormula = New QDbCellFormula()
        ElseIf TypeOf (lModel) Is QDbAreaCell Then
            Dim lNewCellFormula As New QDbCellFormula()
            Dim lView1 As QDbViewCellRoot = CType(lView, QDbViewCellRoot)
            lNewCellFormula.Coordinate1 = lView1.RowSource
            lNewCellFormula.Coordinate2 = lView1.ColumnSource
            lParent = lModel
            lFormula = lNewCellFormula
        End If

        ' Any other model kind leaves lParent empty, and the function returns its default False.
        If lParent Is Nothing Then Exit Function

        ' Nothing is added unless edit access to the parent is granted; if it is refused, the
        ' function also returns False.
        If lParent.RequestAccessLevel(QDeAccess.Edit) Then
            lParent.Expanded(QDeAreaType.Nil) = True
            lParent.UsingAdd(lFormula)
            ' The position is applied after the add. lIndex stays -1 for cells, which keep the
            ' placement the add gave them.
            If lIndex >= 0 Then
                lParent.UsingIndexOf(CType(lFormula, QDbElement)) = lIndex
            End If
            lFormula.EditOnNextRefresh = CurrentCommandContext.AreaType
            pNewContextModel = lFormula
            ' Structures rebuild their member order after the position change.
            If TypeOf (lParent) Is QDbStructure Then
                Dim lStructure As QDbStructure = CType(lParent, QDbStructure)
                lStructure.UpdateUsingOrder()
            End If
            ' In the token case, the new formula is inserted into the edited formula at the
            ' selected token, the returned token becomes that formula's current token, and empty
            ' tokens are processed afterwards.
            If TypeOf lView.ModelObject Is QDbFormulaToken Then
                lFormulaToken = CType(lView.ModelObject, QDbFormulaToken)
                lParentStructMemberFormula.CurrentToken = lCmdInsert.InsertToken(lFormulaToken, lFormula.EditPosition, lFormula)
                lParentStructMemberFormula.ProcessEmptyTokens()
            End If
            Return True
        End If
    End Function
End Class
