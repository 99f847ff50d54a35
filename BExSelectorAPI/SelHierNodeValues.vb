''' <summary>
''' Typed collection of hierarchy nodes. Shadows hides every base member of the same name, so the
''' typed Add, Remove, Contains, Insert and IndexOf are the only visible forms. The numbered and
''' private members bind ISelHierNodeValues to them.
''' </summary>
Class SelHierNodeValues
  Inherits SelCollectionBase
  Implements ISelHierNodeValues

  ''' <summary>
  ''' The debug id is only handed on to the base collection.
  ''' </summary>
  Public Sub New(Optional ByVal iDebugId As String = "dummy")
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
  Public Shadows Function Add(ByVal iValue As SelHierNodeValue) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Shadows Sub Remove(ByVal iValue As SelHierNodeValue)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelHierNodeValue) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelHierNodeValue)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelHierNodeValue
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelHierNodeValue)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelHierNodeValue
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelHierNodeValue)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelHierNodeValue) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  Public Sub Add1(ByVal iSelNodeValue As ISelHierNodeValue) Implements ISelHierNodeValues.Add
    ' Unlike SelHierarchies.Add1, this discards the index returned by Add. The cast throws for any
    ' ISelHierNodeValue that is not a SelHierNodeValue.
    Add(CType(iSelNodeValue, SelHierNodeValue))
  End Sub

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelHierNodeValues.Contains
    Return MyBase.Contains(iKey)
  End Function

  ''' <summary>
  ''' Read-only through the interface. Replacing an item needs the typed Item declared on this
  ''' class.
  ''' </summary>
  Private ReadOnly Property ISelHierNodeValues_Item(ByVal iIndex As Integer) As ISelHierNodeValue Implements ISelHierNodeValues.Item
    Get
      Return Me.Item(iIndex)
    End Get
  End Property

  Private ReadOnly Property ISelHierNodeValues_Item1(ByVal iKey As String) As ISelHierNodeValue Implements ISelHierNodeValues.Item
    Get
      Return Me.Item(iKey)
    End Get
  End Property

  ''' <summary>
  ''' Declared here so ISelHierNodeValues.Count can be bound with Implements; the value comes from
  ''' the base collection.
  ''' </summary>
  Public Shadows ReadOnly Property Count() As Integer Implements ISelHierNodeValues.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  Public Sub Remove1(ByVal iSelectionValue As ISelHierNodeValue) Implements ISelHierNodeValues.Remove
    Me.Remove(iSelectionValue)
  End Sub
End Class
