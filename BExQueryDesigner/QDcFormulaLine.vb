' Holds the formula lines of one formula as a collection typed to QDbFormulaLine. Add and Insert
' point each line's FormulaLines back to this collection, and Remove sets it to Nothing, so a line
' can reach its owning list. The shadowed members only narrow the base collection's types. Queries
' (selection reference, key figure) and traversals (Clear, ElementsGet) pass through the lines in
' list order.
Imports dramevel.bi.et.common.appl
Partial Friend Class QDcFormulaLine
  Inherits QDcCollectionBase
  Public Formula As QDbFormula

  Private Sub Init()
    ' Marks the collection as one that holds query elements.
    Me.IsContainingQueryElements = True
  End Sub
  Public Sub New(ByVal iFormula As QDbFormula, ByVal iDebugId As String)
    MyBase.New(iDebugId)

    Init()

    Me.Formula = iFormula
  End Sub

  Public Overridable Shadows Function Add(ByVal iValue As QDbFormulaLine) As Integer
    iValue.FormulaLines = Me
    Return MyBase.Add(iValue)
  End Function

  Public Overridable Shadows Sub Remove(ByVal iValue As QDbFormulaLine)
    iValue.FormulaLines = Nothing
    MyBase.Remove(iValue)
  End Sub

  Public Overridable Shadows Function Contains(ByVal iValue As QDbFormulaLine) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  Public Overridable Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As QDbFormulaLine)
    iValue.FormulaLines = Me
    MyBase.Insert(iIndex, iValue)
  End Sub

  Default Public Overridable Shadows Property Item(ByVal iIndex As Integer) As QDbFormulaLine
    Get
      Return DirectCast(MyBase.Item(iIndex), QDbFormulaLine)
    End Get
    Set(ByVal Value As QDbFormulaLine)
      ' Unlike Add and Insert, this setter leaves the new line's FormulaLines back-reference
      ' unchanged.
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overridable Shadows Property Item(ByVal iKey As String) As QDbFormulaLine
    Get
      Return DirectCast(MyBase.Item(iKey), QDbFormulaLine)
    End Get
    Set(ByVal Value As QDbFormulaLine)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  Public Overridable Shadows Property IndexOf(ByVal iValue As QDbFormulaLine) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
    Set(ByVal Value As Integer)
      MyBase.IndexOf(iValue) = Value
    End Set
  End Property

  ''' <summary>
  ''' Stops at the first line that reports a selection reference. On an empty collection the
  ''' function result keeps its default, False.
  ''' </summary>
  Public Overridable Function ContainsSelectionReference() As Boolean
    For Each formulaLine As QDbFormulaLine In Me
      ContainsSelectionReference = formulaLine.ContainsSelectionReference()
      If ContainsSelectionReference Then Exit Function
    Next
  End Function

  ''' <summary>
  ''' Uses the same early-exit scan as ContainsSelectionReference. With no lines, or no key-figure
  ''' line, the result stays False.
  ''' </summary>
  Public ReadOnly Property IsKeyfigure() As Boolean
    Get
      For Each formulaLine As QDbFormulaLine In Me
        IsKeyfigure = formulaLine.IsKeyfigure
        If IsKeyfigure Then Exit Property
      Next
    End Get
  End Property

  ''' <summary>
  ''' Each line clears its own contents while it is still reachable, before the base list drops it.
  ''' </summary>
  Public Overrides Sub Clear()
    For Each formulaLine As QDbFormulaLine In Me
      formulaLine.Clear()
    Next

    MyBase.Clear()
  End Sub

  ''' <summary>
  ''' Each line adds its elements into the shared cElements collection, and iType is handed on
  ''' unchanged.
  ''' </summary>
  Public Sub ElementsGet(ByVal cElements As QDcElement, Optional ByVal iType As Type = Nothing)
    For Each formulaLine As QDbFormulaLine In Me
      formulaLine.ElementsGet(cElements, iType)
    Next
  End Sub
End Class
