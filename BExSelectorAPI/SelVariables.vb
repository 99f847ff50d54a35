' Typed collection of SelVariable entries over SelCollectionBase, whose typed members forward to
' the base. The members ending in 1, together with Clear, Count and CreateVariables, implement
' ISelVariables. Unlike the conditions collection, it leaves mNoErrorOnDuplicateKey False, so
' adding or inserting a variable whose key is already present throws ArgumentException.
Option Explicit On 


Friend Class SelVariables
  Inherits SelCollectionBase
  Implements ISelVariables

  Public Sub New(Optional ByVal iDebugId As String = "Dummy")
    MyBase.New(iDebugId)
  End Sub

  '=Generated
  ' method for adding to the end.
  Public Overloads Function Add(ByVal iValue As SelVariable) As Integer
    Return MyBase.Add(iValue)
  End Function

  Public Overloads Sub Remove(ByVal iValue As SelVariable)
    MyBase.Remove(iValue)
  End Sub

  Public Overloads Function Contains(ByVal iValue As SelVariable) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelVariable)
    MyBase.Insert(iIndex, iValue)
  End Sub

  Public Overloads Property Item(ByVal iIndex As Integer) As SelVariable
    Get
      Return CType(MyBase.Item(iIndex), SelVariable)
    End Get
    Set(ByVal Value As SelVariable)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Public Overloads Property Item(ByVal iKey As String) As SelVariable
    Get
      Return CType(MyBase.Item(iKey), SelVariable)
    End Get
    Set(ByVal Value As SelVariable)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  Public Property IndexOf(ByVal iValue As SelVariable) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
    Set(ByVal Value As Integer)
      MyBase.IndexOf(iValue) = Value
    End Set
  End Property
  '=Generated
  Public Function Add1(ByVal iVariable As ISelVariable) As Boolean Implements ISelVariables.Add
    ' The cast throws InvalidCastException for an ISelVariable that is not a SelVariable.
    Add(CType(iVariable, SelVariable))
  End Function

  Private ReadOnly Property Item1(ByVal iIndex As Integer) As ISelVariable Implements ISelVariables.Item
    Get
      Return Item(iIndex)
    End Get
  End Property

  Private ReadOnly Property Item1(ByVal iKey As String) As ISelVariable Implements ISelVariables.Item
    Get
      Return Item(iKey)
    End Get
  End Property

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelVariables.Contains
    Return Contains(iKey)
  End Function

  ''' <summary>
  ''' Shadows the base Clear so that ISelVariables can reach it; the base still detaches every
  ''' entry's handlers.
  ''' </summary>
  Public Shadows Sub Clear() Implements ISelVariables.Clear
    MyBase.Clear()
  End Sub

  Public ReadOnly Property Count() As Integer Implements ISelVariables.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  Public Function CreateVariables() As ISelVariables Implements ISelVariables.CreateVariables
    ' Returns a new, empty collection with the default debug id that shares no entries with this
    ' one.
    Return New SelVariables
  End Function
End Class
