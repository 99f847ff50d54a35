''' <summary>
''' Typed collection of personal values, as returned for favourites and history. It also carries a
''' ValidValues flag that nothing in this class sets.
''' </summary>
Public Class SelPersonalValues
  Inherits SelCollectionBase
  Implements ISelPersonalValues

  ''' <summary>
  ''' Only the ValidValues property reads or writes this field. It starts False for every new
  ''' collection.
  ''' </summary>
  Private pValidValues As Boolean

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
  Public Shadows Function Add(ByVal iValue As SelPersonalValue) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Sub Remove(ByVal iValue As SelPersonalValue)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelPersonalValue) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelPersonalValue)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelPersonalValue
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelPersonalValue)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelPersonalValue
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelPersonalValue)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelPersonalValue) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  Public Property ValidValues() As Boolean Implements ISelPersonalValues.ValidValues
    Get
      Return Me.pValidValues
    End Get
    Set(ByVal iValue As Boolean)
      Me.pValidValues = iValue
    End Set
  End Property

  '------------------------------------------------------------------------------
  ' Indexer
  '-----------------------------------------------------------------------------
  '
  ' - the two properties Item implement the ISelPersonalValues indexer property
  ' - the first returns the collection item given the index parameter and the
  '   second returns the collection item given the key parameter
  '
  '------------------------------------------------------------------------------
  Private Property ISelPersonalValues_Item(ByVal iIndex As Integer) As ISelPersonalValue Implements ISelPersonalValues.Item
    Get
      Return Me.Item(iIndex)
    End Get
    Set(ByVal Value As ISelPersonalValue)
      Me.Item(iIndex) = CType(Value, SelPersonalValue)
    End Set
  End Property

  ''' <summary>
  ''' The getter calls Item without Me, but it resolves to the same typed key indexer as the setter.
  ''' </summary>
  Private Property ISelPersonalValues_Item1(ByVal iKey As String) As ISelPersonalValue Implements ISelPersonalValues.Item
    Get
      Return Item(iKey)
    End Get
    Set(ByVal Value As ISelPersonalValue)
      Me.Item(iKey) = CType(Value, SelPersonalValue)
    End Set
  End Property

  ' Add
  ' -------
  '
  ' - This method implements the ISelPersonalValues method Add
  '-----------------------------------------------------------------------------
  Public Sub Add1(ByVal iSelectionValue As ISelPersonalValue) Implements ISelPersonalValues.Add
    ' The cast accepts only SelPersonalValue instances; other ISelPersonalValue implementations
    ' throw InvalidCastException.
    Add(CType(iSelectionValue, SelPersonalValue))
  End Sub

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelPersonalValues.Contains
    Return MyBase.Contains(iKey)
  End Function

  Public Shadows ReadOnly Property Count() As Integer Implements ISelPersonalValues.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  Public Sub Remove1(ByVal iKey As String) Implements ISelPersonalValues.Remove
    ' ISelPersonalValues removes by key, unlike the sibling collections, whose interface Remove
    ' takes the value itself.
    MyBase.Remove(iKey)
  End Sub

  ''' <summary>
  ''' Declared here so ISelPersonalValues.Clear can be bound with Implements. The ValidValues flag
  ''' is left unchanged by Clear.
  ''' </summary>
  Public Shadows Sub Clear() Implements ISelPersonalValues.Clear
    MyBase.Clear()
  End Sub

  Public Sub Insert1(ByVal iIndex As Integer, ByVal iPersonalValue As ISelPersonalValue) Implements ISelPersonalValues.Insert
    ' Position rules for iIndex are those of the base collection's Insert. The same cast rule as
    ' Add1 applies.
    Insert(iIndex, CType(iPersonalValue, SelPersonalValue))
  End Sub

End Class
