''' <summary>
''' Typed collection of BExCWParamValue over BExCWCollectionBase, whose Values lists feed the combo
''' editor's predefined entries. Add, Remove, Contains, Insert and both default Item indexers, by
''' position or by string key, only narrow the base members to this type. IndexOf uses the base's
''' inner List, returning -1 when the value is not present. The optional debug id defaults to
''' "dummy" and goes to the base constructor. The numbered members mirror the typed ones: Add1
''' ignores the index from Add, Contains1 forwards a string key to the Contains overload that takes
''' it, and Item1, Item2, Count1 and Remove1 delegate unchanged.
''' </summary>
Public Class BExCWParamValues
    Inherits BExCWCollectionBase

    Public Sub New(Optional ByVal iDebugId As String = "dummy")
        MyBase.New(iDebugId)
    End Sub

    Public Overloads Function Add(ByVal iValue As BExCWParamValue) As Integer
        Return MyBase.Add(iValue)
    End Function

    Public Overloads Sub Remove(ByVal iValue As BExCWParamValue)
        MyBase.Remove(iValue)
    End Sub

    Public Overloads Function Contains(ByVal iValue As BExCWParamValue) As Boolean
        Return MyBase.Contains(iValue)
    End Function

    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As BExCWParamValue)
        MyBase.Insert(iIndex, iValue)
    End Sub
    Default Public Overloads Property Item(ByVal iIndex As Integer) As BExCWParamValue
        Get
            Return MyBase.Item(iIndex)
        End Get
        Set(ByVal Value As BExCWParamValue)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Overloads Property Item(ByVal iKey As String) As BExCWParamValue
        Get
            Return MyBase.Item(iKey)
        End Get
        Set(ByVal Value As BExCWParamValue)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    ''' <summary>
    ''' The position of the value in the list.
    ''' </summary>
    Public ReadOnly Property IndexOf(ByVal iValue As BExCWParamValue) As Integer
        Get
            Return MyBase.List.IndexOf(iValue)
        End Get
    End Property

#Region "Compatibility methods in C# Style"

    Public Sub Add1(ByVal iSelNodeValue As BExCWParamValue)
        Me.Add(iSelNodeValue)
    End Sub

    Public Function Contains1(ByVal iKey As String) As Boolean
        Return Me.Contains(iKey)
    End Function

    Public ReadOnly Property Item1(ByVal iIndex As Integer) As BExCWParamValue
        Get
            Return Me.Item(iIndex)
        End Get
    End Property

    Public ReadOnly Property Item2(ByVal iKey As String) As BExCWParamValue
        Get
            Return Me.Item(iKey)
        End Get
    End Property
    Public ReadOnly Property Count1() As Integer
        Get
            Return Count
        End Get
    End Property
    Public Sub Remove1(ByVal iSelectionValue As BExCWParamValue)
        Me.Remove(iSelectionValue)
    End Sub
#End Region


End Class
