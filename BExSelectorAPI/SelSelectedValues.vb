''' <summary>
''' Typed collection of selected values. Unlike the sibling collections, Add, Remove, Contains and
''' Insert are declared with Overloads, not Shadows. The base collection's other overloads of those
''' names therefore stay callable next to the typed ones.
''' </summary>
Public Class SelSelectedValues
  Inherits SelCollectionBase
  Implements ISelFullSelectedValues

  Public Const C_NULL As String = ""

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
  Public Overloads Function Add(ByVal iValue As SelSelectedValue) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Sub Remove(ByVal iValue As SelSelectedValue)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelSelectedValue) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelSelectedValue)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelSelectedValue
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelSelectedValue)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelSelectedValue
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelSelectedValue)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelSelectedValue) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  Public Function Add1(ByVal iSelectedValue As ISelFullSelectedValue) As Integer Implements ISelFullSelectedValues.Add
    ' Returns the index from the typed Add. The cast throws for any ISelFullSelectedValue that is
    ' not a SelSelectedValue.
    Return Add(CType(iSelectedValue, SelSelectedValue))
  End Function

  Public Overloads Function Add(ByVal iTechName As String, ByVal iLongText As String) As Boolean Implements ISelFullSelectedValues.Add

  End Function

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelFullSelectedValues.Contains
    Return Contains(iKey)
  End Function

  Public Function CreateSelectedValue() As ISelFullSelectedValue Implements ISelFullSelectedValues.CreateSelectedValue
    ' Creates a value without adding it; call Add to put it into the collection.
    Return New SelSelectedValue
  End Function

  ''' <summary>
  ''' Declared here so ISelFullSelectedValues.Clear can be bound with Implements.
  ''' </summary>
  Public Shadows Sub Clear() Implements ISelFullSelectedValues.Clear
    MyBase.Clear()
  End Sub


  Private Property ISelFullSelectedValues_Item(ByVal iIndex As Integer) As ISelFullSelectedValue Implements ISelFullSelectedValues.Item
    Get
      Return Me.Item(iIndex)
    End Get
    Set(ByVal Value As ISelFullSelectedValue)
      Me.Item(iIndex) = CType(Value, SelSelectedValue)
    End Set
  End Property

  Private Property ISelFullSelectedValues_Item1(ByVal iKey As String) As ISelFullSelectedValue Implements ISelFullSelectedValues.Item
    Get
      Return Me.Item(iKey)
    End Get
    Set(ByVal Value As ISelFullSelectedValue)
      Me.Item(iKey) = CType(Value, SelSelectedValue)
    End Set
  End Property

End Class
