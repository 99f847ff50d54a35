' Two cell areas of a sheet divide the cell elements between them. One takes only cells whose cell
' type is External, and the other takes every other cell. Both load their members from
' cross-reference rows in FromTable. In a cell display context, both build a cell-root view in
' ToDisplayDetail, and otherwise they defer to the base area display. The normal area lays its
' grid out from the sheet's two structures, while the external area lists only its own members;
' both draw nothing unless the sheet has exactly two structures.
Imports System.Xml.XPath
Imports Syncfusion.Windows.Forms.Grid

Friend Class QDbAreaCellExternal
    Inherits QDbAreaCell

    ''' <summary>
    ''' Both constructors run this after the base constructor, so an area created with or without a
    ''' uid gets the same type and caption.
    ''' </summary>
    Private Sub Init()
        BeginInit()
        AreaType = QDeAreaType.CellExternal
        Text.Value = QDgGlobal.TextPool("245", "Help cells")
        EndInit()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet)
        MyBase.New(iParentSheet)
        Init()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iUid As String)
        MyBase.New(iParentSheet, iUid)
        Init()
    End Sub

    Friend Overrides Sub FromTable(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        ' The element is found by the row's element uid; rows for non-cell elements or for
        ' non-external cells are ignored, so only external cells reach the base loader and get
        ' tagged with this area type.
        Dim vElement As QDbElement = iElements(isEltXRef.TELTUID)

        If TypeOf vElement Is IQDCell AndAlso CType(vElement, IQDCell).CellType = QDeCellType.External Then
            MyBase.FromTable(isEltXRef, iElements)
            vElement.AreaType = QDeAreaType.CellExternal
        End If
    End Sub

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim view As QDbViewCellRoot
        If QDgGlobal.AreaChecks.AreaIsCell(iDisplayContext) Then
            ' The view is cast to a cell root without a type test here, and its previous cells are
            ' cleared so the base cell is always the first entry.
            If pParentSheet.StructureCount = 2 Then
                view = CType(cView, QDbViewCellRoot)
                If Not view.Cells Is Nothing Then
                    view.Cells.Clear()
                End If
                cView.Add(CreateBaseCell(), -1)
                ToDisplayDetail = [Using].ToDisplay(cView, iDisplayContext)
                If ToDisplayDetail = QDeToDisplayResult.Display Then
                    ' Help cells take a single row; the column count is one more than the member
                    ' count, so two help cells give ColumnModel 3.
                    view.RowModel = 0
                    view.ColumnModel = [Using].Count + 1
                End If
            End If
        Else
            ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As Query.QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            ' New references are refused first; the base check then runs on the same ByRef result.
            Case "NewReference"
                ToCommandAllowed(False, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class

Friend Class QDbAreaCellNormal
    Inherits QDbAreaCell

    Private Sub Init()
        BeginInit()
        AreaType = QDeAreaType.CellNormal
        Text.Value = QDgGlobal.TextPool("004", "Cells")
        EndInit()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet)
        MyBase.New(iParentSheet)
        Init()
    End Sub

    Public Sub New(ByVal iParentSheet As QDbSheet, ByVal iUid As String)
        MyBase.New(iParentSheet, iUid)
        Init()
    End Sub

    Friend Overrides Sub FromTable(ByVal isEltXRef As Communication.RZX0.RSZ_X_ELTXREF, ByVal iElements As QDcElement)
        ' This is the complement of the external area's test, so any cell whose type is not
        ' External lands here and the two areas never share a cell.
        Dim vElement As QDbElement = iElements(isEltXRef.TELTUID)

        If TypeOf vElement Is IQDCell AndAlso CType(vElement, IQDCell).CellType <> QDeCellType.External Then
            MyBase.FromTable(isEltXRef, iElements)
            vElement.AreaType = QDeAreaType.CellNormal
        End If
    End Sub

    Public Overrides Function ToDisplayDetail(ByVal cView As IQDView, ByVal iDisplayContext As QDbDisplayContext) As QDeToDisplayResult
        Dim view As QDbViewCellRoot
        Dim vStructure1 As QDbStructure
        Dim vStructure2 As QDbStructure

        ' Starting at Dispose means that a view which is not a cell root, or a sheet without
        ' exactly two structures, returns Dispose.
        ToDisplayDetail = QDeToDisplayResult.Dispose
        If QDgGlobal.AreaChecks.AreaIsCell(iDisplayContext) Then
            If TypeOf cView Is QDbViewCellRoot Then
                view = CType(cView, QDbViewCellRoot)
                If Not view.Cells Is Nothing Then
                    view.Cells.Clear()
                End If
                cView.Add(CreateBaseCell(), -1)

                If pParentSheet.StructureCount = 2 Then
                    vStructure1 = pParentSheet.StructureColumn
                    vStructure2 = pParentSheet.OtherStructure(vStructure1)

                    ' The column structure is stored in the shared context before anything draws.
                    ' The parts then chain: column structure, other structure, then this area's
                    ' members, each drawn only if the previous step returned Display.
                    iDisplayContext.ColumnStructure = vStructure1

                    ToDisplayDetail = CType(vStructure1, QDbElement).ToDisplayDetail(cView, iDisplayContext)
                    If ToDisplayDetail = QDeToDisplayResult.Display Then
                        ToDisplayDetail = CType(vStructure2, QDbElement).ToDisplayDetail(cView, iDisplayContext)
                    End If
                    If ToDisplayDetail = QDeToDisplayResult.Display Then
                        ToDisplayDetail = [Using].ToDisplay(cView, iDisplayContext)
                    End If
                    If ToDisplayDetail = QDeToDisplayResult.Display Then
                        ' The area and both structures are registered with the view, so it is
                        ' bound to model events from all three objects.
                        view.RegisterModelObjectEvents(Me, True)
                        view.RegisterModelObjectEvents(vStructure1, True)
                        view.RegisterModelObjectEvents(vStructure2, True)
                        ' Rows come from the other structure and columns from the column
                        ' structure; four row members and three column members give RowModel 4 and
                        ' ColumnModel 3.
                        view.RowModel = vStructure2.Using.Count
                        view.ColumnModel = vStructure1.Using.Count
                    End If
                End If
            End If
        Else
            ToDisplayDetail = MyBase.ToDisplayDetail(cView, iDisplayContext)
        End If
    End Function

    Public Overrides Sub CommandAllowed(ByVal iCommand As Query.QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        Select Case iCommand.Name
            Case "NewReference"
                ' Unlike help cells, normal cells accept new references before the base check
                ' runs.
                ToCommandAllowed(True, cResult)
        End Select

        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)
    End Sub

End Class
