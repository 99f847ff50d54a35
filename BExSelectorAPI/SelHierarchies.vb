''' <summary>
''' Typed collection of hierarchies. The Shadows members narrow the inherited collection to
''' SelHierarchy. Shadows hides every base member of the same name, so only the typed forms are
''' visible through this class. The numbered and private members bind the ISelHierarchies interface
''' to them.
''' </summary>
Class SelHierarchies
  Inherits SelCollectionBase
  Implements ISelHierarchies

  ''' <summary>
  ''' The debug id is only handed on to the base collection. Callers that pass nothing get "dummy".
  ''' </summary>
  Public Sub New(Optional ByVal iDebugId As String = "dummy")
    MyBase.New(iDebugId)
  End Sub

  '------------------------------------------------------------------------------
  ' Hierarchy factory method
  '-----------------------------------------------------------------------------
  '
  '- Optionally used to create specific Hierarchy objects
  '- If there is no such method, always use the CreateSelectionValueX method
  '  from the Hierarchies collection
  '
  '------------------------------------------------------------------------------
  Public Function CreateHierarchy(ByVal iHierName As String, _
                                         ByVal iHierVersion As String, _
                                         ByVal iHierDateTo As String) As ISelHierarchy Implements ISelHierarchies.CreateHierarchy
    ' Builds a hierarchy without adding it to this collection; the caller still has to call Add.
    Return New SelHierarchy(iHierName, iHierVersion, iHierDateTo)

  End Function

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
  Public Shadows Function Add(ByVal iValue As SelHierarchy) As Integer
    Return MyBase.Add(iValue)
  End Function

  ' Remove 
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Shadows Sub Remove(ByVal iValue As SelHierarchy)
    MyBase.Remove(iValue)
  End Sub

  ' Contains
  '----------------------------------------
  '
  ' Takes selection values as parameters
  '
  '----------------------------------------
  Public Overloads Function Contains(ByVal iValue As SelHierarchy) As Boolean
    Return MyBase.Contains(iValue)
  End Function

  ' Insert
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelHierarchy)
    MyBase.Insert(iIndex, iValue)
  End Sub

  ' Item
  '----------------------------------------
  Default Public Overloads Property Item(ByVal iIndex As Integer) As SelHierarchy
    Get
      Return MyBase.Item(iIndex)
    End Get
    Set(ByVal Value As SelHierarchy)
      MyBase.Item(iIndex) = Value
    End Set
  End Property

  Default Public Overloads Property Item(ByVal iKey As String) As SelHierarchy
    Get
      Return MyBase.Item(iKey)
    End Get
    Set(ByVal Value As SelHierarchy)
      MyBase.Item(iKey) = Value
    End Set
  End Property

  ' IndexOf
  '----------------------------------------
  '
  ' Takes a selection value as a parameter
  '
  '----------------------------------------
  Public Shadows ReadOnly Property IndexOf(ByVal iValue As SelHierarchy) As Integer
    Get
      Return MyBase.IndexOf(iValue)
    End Get
  End Property

  Public Function Add1(ByVal iSelectedValue As ISelHierarchy) As Integer Implements ISelHierarchies.Add
    ' CType on a reference type throws InvalidCastException unless the object really is a
    ' SelHierarchy. Values added through the interface therefore have to come from CreateHierarchy
    ' or New SelHierarchy.
    Return Add(CType(iSelectedValue, SelHierarchy))
  End Function

  Public Function Contains1(ByVal iKey As String) As Boolean Implements ISelHierarchies.Contains
    Return MyBase.Contains(iKey)
  End Function

  Private Property ISelHierarchies_Item(ByVal iIndex As Integer) As ISelHierarchy Implements ISelHierarchies.Item
    Get
      Return Me.Item(iIndex)
    End Get
    Set(ByVal Value As ISelHierarchy)
      ' The interface setter applies the same cast as Add1, so only SelHierarchy instances can be
      ' stored.
      Me.Item(iIndex) = CType(Value, SelHierarchy)
    End Set
  End Property

  Private Property ISelHierarchies_Item1(ByVal iKey As String) As ISelHierarchy Implements ISelHierarchies.Item
    Get
      Return Me.Item(iKey)
    End Get
    Set(ByVal Value As ISelHierarchy)
      Me.Item(iKey) = CType(Value, SelHierarchy)
    End Set
  End Property

  ''' <summary>
  ''' Declared on this class so ISelHierarchies.Clear can be bound with Implements; the work stays
  ''' in the base collection.
  ''' </summary>
  Public Shadows Sub Clear() Implements ISelHierarchies.Clear
    MyBase.Clear()
  End Sub

  Public Shadows ReadOnly Property Count() As Integer Implements ISelHierarchies.Count
    Get
      Return MyBase.Count
    End Get
  End Property

End Class
