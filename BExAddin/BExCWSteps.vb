' Step-typed front end to BExCWCollectionBase. Each typed overload casts its BExCWStep argument to
' IBExCWCollectionEntry and delegates to the base. Adding, inserting, replacing and removing
' therefore follow the base rules: one entry per key, index bounds checks, and handlers that track
' key changes and disposal. Add1, Contains1, Item1, Item2, Count1 and Remove1 just forward to the
' matching typed or base member.
#Region "Imports"

#End Region

Public Class BExCWSteps
	Inherits BExCWCollectionBase

	''' <summary>
	''' Without an argument the collection gets the debug id "dummy".
	''' </summary>
	Public Sub New(Optional ByVal iDebugId As String = "dummy")
		MyBase.New(iDebugId)
	End Sub

	''' <summary>
	''' Goes to the base Add(IBExCWCollectionEntry), which throws when the key already exists unless
	''' duplicates are allowed.
	''' </summary>
	Public Overloads Function Add(ByVal iValue As BExCWStep) As Integer
		Add = MyBase.Add(CType(iValue, IBExCWCollectionEntry))
	End Function

	Public Overloads Sub Remove(ByVal iValue As BExCWStep)
		MyBase.Remove(CType(iValue, IBExCWCollectionEntry))
	End Sub

	Public Overloads Function Contains(ByVal iValue As BExCWStep) As Boolean
		Contains = MyBase.Contains(CType(iValue, IBExCWCollectionEntry))
	End Function

	Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As BExCWStep)
		MyBase.Insert(iIndex, CType(iValue, IBExCWCollectionEntry))
	End Sub

	Default Public Overloads Property Item(ByVal iIndex As Integer) As BExCWStep
		Get
			Item = CType(MyBase.Item(iIndex), BExCWStep)
		End Get
		Set(ByVal Value As BExCWStep)
			' The base setter checks the index, rejects a key already used by another entry, and
			' rewires handlers from the old step to the new one.
			MyBase.Item(iIndex) = CType(Value, IBExCWCollectionEntry)
		End Set
	End Property

	''' <summary>
	''' Lookup goes through the base key table. An unknown key reads as Nothing.
	''' </summary>
	Default Public Overloads Property Item(ByVal iKey As String) As BExCWStep
		Get
			Item = CType(MyBase.Item(iKey), BExCWStep)
		End Get
		Set(ByVal Value As BExCWStep)
			MyBase.Item(iKey) = CType(Value, IBExCWCollectionEntry)
		End Set
	End Property

	''' <summary>
	''' Gives -1 when this exact step object is not in the list.
	''' </summary>
	Public ReadOnly Property IndexOf(ByVal iValue As BExCWStep) As Integer
		Get
			IndexOf = MyBase.IndexOf(CType(iValue, IBExCWCollectionEntry))
		End Get
	End Property

	Public Sub Add1(ByVal iSelNodeValue As BExCWStep)
		Add(iSelNodeValue)
	End Sub

	Public Function Contains1(ByVal iKey As String) As Boolean
		Contains1 = MyBase.Contains(iKey)
	End Function

	Public ReadOnly Property Item1(ByVal iIndex As Integer) As BExCWStep
		Get
			Item1 = Me.Item(iIndex)
		End Get
	End Property

	''' <summary>
	''' Resolves to the typed Default Item(String), so an unknown key gives Nothing.
	''' </summary>
	Public ReadOnly Property Item2(ByVal iKey As String) As BExCWStep
		Get
			Item2 = Me.Item(iKey)
		End Get
	End Property

	Public ReadOnly Property Count1() As Integer
		Get
			Count1 = MyBase.Count
		End Get
	End Property

	Public Sub Remove1(ByVal iSelectionValue As BExCWStep)
		Remove(iSelectionValue)
	End Sub

End Class
