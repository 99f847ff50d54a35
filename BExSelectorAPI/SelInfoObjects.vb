''' <summary>
''' Typed collection of info objects. Shadows hides the base members of the same names, so only the
''' typed forms show through this class. The private members bind ISelInfoObjects to them.
''' </summary>
Class SelInfoObjects
  Inherits SelCollectionBase
  Implements ISelInfoObjects

  ''' <summary>
  ''' Unlike the sibling collections, the default debug id here is "Dummy" with a capital D.
  ''' </summary>
  Public Sub New(Optional ByVal iDebugId As String = "Dummy")
    MyBase.New(iDebugId)
  End Sub

  '------------------------------------------------------------------------------
  ' Collection manipulation methods
  '-----------------------------------------------------------------------------
  '
  ' - Some methods (Add, Remove, Item and Contains) are implemented by 
  '   inheriting from SelColectionBase. The methods Exists, IndexOf, GetKeys 
  '   and Clear are also inherited through SelColectionBase
  ' - These methods are implemented so that only this class is visible in the 
  '   development environment
  '
  '------------------------------------------------------------------------------

  ' Add 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Shadows Function Add(ByVal iValue As SelInfoObject) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Shadows Sub Remove(ByVal iValue As SelInfoObject)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelInfoObject) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelInfoObject)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelInfoObject
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelInfoObject)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelInfoObject
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelInfoObject)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelInfoObject) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  Private Property ISelInfoObjects_Item(ByVal iIndex As Integer) As ISelInfoObject Implements ISelInfoObjects.Item
    Get
      Return Item(iIndex)
    End Get
    Set(ByVal Value As ISelInfoObject)
      ' Only SelInfoObject instances pass the cast; other ISelInfoObject implementations throw.
      Item(iIndex) = CType(Value, SelInfoObject)
    End Set
  End Property

  Private Function ISelInfoObjects_Contains(ByVal iKey As String) As Boolean Implements ISelInfoObjects.Contains
    Return MyBase.Contains(iKey)
  End Function

  Private Property ISelInfoObjects_Item1(ByVal iKey As String) As ISelInfoObject Implements ISelInfoObjects.Item
    Get
      ' Reads through the base indexer directly rather than the typed Item. The cast only changes
      ' the static type of the stored item.
      Return CType(MyBase.Item(iKey), ISelInfoObject)
    End Get
    Set(ByVal Value As ISelInfoObject)
      ' Applies the same cast rule as the index setter.
      MyBase.Item(iKey) = CType(Value, SelInfoObject)
    End Set
  End Property

End Class
