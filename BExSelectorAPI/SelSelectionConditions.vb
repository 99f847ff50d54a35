' Typed collection of SelSelectionCondition entries built on SelCollectionBase. The public
' overloads narrow parameter and result types and pass straight to the base. The members ending in
' 1 implement ISelSelectionConditions by casting interface values to SelSelectionCondition and
' calling the typed members. Because the constructor sets mNoErrorOnDuplicateKey, adding or
' inserting a condition whose key is already present is skipped silently instead of throwing.
Option Explicit On

Imports System

Public Class SelSelectionConditions
  Inherits SelCollectionBase
  Implements ISelSelectionConditions

  Public Sub New(Optional ByVal iDebugId As String = "dummy")
    MyBase.New(iDebugId)
    ' Set after the base constructor, so it covers every later add; a duplicate key through Add,
    ' Insert or the Item setters no longer raises ArgumentException.
    mNoErrorOnDuplicateKey = True
  End Sub

  '=Generated
  ' method for adding to the end.
  Public Overloads Function Add(ByVal iValue As SelSelectionCondition) As Integer
    Return MyBase.Add(iValue)
  End Function

  Public Overloads Sub Remove(ByVal iValue As SelSelectionCondition)
    MyBase.Remove(iValue)
  End Sub

  Public Overloads Function Contains(ByVal iValue As SelSelectionCondition) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelSelectionCondition)
    MyBase.Insert(iIndex, iValue)
  End Sub

  Public Overloads Property Item(ByVal iIndex As Integer) As SelSelectionCondition
    Get
      Return CType(MyBase.Item(iIndex), SelSelectionCondition)
    End Get
    Set(ByVal Value As SelSelectionCondition)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Public Overloads Property Item(ByVal iKey As String) As SelSelectionCondition
    Get
      Return CType(MyBase.Item(iKey), SelSelectionCondition)
    End Get
    Set(ByVal Value As SelSelectionCondition)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  Public Property IndexOf(ByVal iValue As SelSelectionCondition) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
    Set(ByVal Value As Integer)
      MyBase.IndexOf(iValue) = Value
    End Set
  End Property
  '=Generated

  Private Property Item1(ByVal iIndex As Integer) As ISelSelectionCondition Implements ISelSelectionConditions.Item
    Get
      Return Item(iIndex)
    End Get
    Set(ByVal Value As ISelSelectionCondition)
      ' The cast throws InvalidCastException for an ISelSelectionCondition that is not a
      ' SelSelectionCondition, and the same holds for Add1 and Remove1.
      Item(iIndex) = CType(Value, SelSelectionCondition)
    End Set
  End Property

  Private Property Item1(ByVal iKey As String) As ISelSelectionCondition Implements ISelSelectionConditions.Item
    Get
      Return Item(iKey)
    End Get
    Set(ByVal Value As ISelSelectionCondition)
      Item(iKey) = CType(Value, SelSelectionCondition)
    End Set
  End Property
  '=Generated
  Public Sub Add1(ByVal iSelectionValue As ISelSelectionCondition) Implements ISelSelectionConditions.Add
    ' Routes to the typed Add, so a duplicate key is dropped silently and the position it computes
    ' is not passed back through the interface.
    Add(CType(iSelectionValue, SelSelectionCondition))
  End Sub

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelSelectionConditions.Contains
    Return Contains(iKey)
  End Function

  Public ReadOnly Property Count() As Integer Implements ISelSelectionConditions.Count
    Get
      Return MyBase.Count
    End Get
  End Property

  Public Sub Remove1(ByVal iSelectionValue As ISelSelectionCondition) Implements ISelSelectionConditions.Remove
    Remove(CType(iSelectionValue, SelSelectionCondition))
  End Sub
End Class
