''' <summary>
''' Typed list of hierarchies offered as selection values. SelHierMetaData binds it to a DataGrid
''' whose table style finds it by this class name, so the name must stay SelHierValues.
''' </summary>
Public Class SelHierValues
  Inherits SelCollectionBase
  Implements ISelSelectionValues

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
  Public Shadows Function Add(ByVal iValue As SelHierValue) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Shadows Sub Remove(ByVal iValue As SelHierValue)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelHierValue) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelHierValue)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelHierValue
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelHierValue)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelHierValue
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelHierValue)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelHierValue) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  ''' <summary>
  ''' The interface indexer is read-only. Items are replaced through the typed Item on this class.
  ''' </summary>
  Private ReadOnly Property ISelSelectionValues_Item(ByVal iIndex As Integer) As ISelSelectionValue Implements ISelSelectionValues.Item
    Get
      Return Me.Item(iIndex)
    End Get
  End Property

  Private ReadOnly Property ISelSelectionValues_Item1(ByVal iKey As String) As ISelSelectionValue Implements ISelSelectionValues.Item
    Get
      Return Me.Item(iKey)
    End Get
  End Property

  Public Sub Add1(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Add
    ' The cast accepts only SelHierValue instances; any other ISelSelectionValue throws
    ' InvalidCastException.
    Add(CType(iSelectionValue, SelHierValue))
  End Sub

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelSelectionValues.Contains
    Return MyBase.Contains(iKey)
  End Function

  ''' <summary>
  ''' Declared here so ISelSelectionValues.Count can be bound with Implements.
  ''' </summary>
  Public Shadows ReadOnly Property Count() As Integer Implements ISelSelectionValues.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  Public Sub Remove1(ByVal iSelectionValue As ISelSelectionValue) Implements ISelSelectionValues.Remove
    Me.Remove(iSelectionValue)
  End Sub

  Public Function CreateSelectionValues() As ISelSelectionValues Implements ISelSelectionValues.CreateSelectionValues
    ' Returns a new empty collection of the same type, not a copy of this one.
    Return New SelHierValues
  End Function
End Class
