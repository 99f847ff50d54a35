Imports System
''' <summary>
''' This class represents a list of selection conditions that exist for a characteristic. 
''' The order of the list corresponds to the order in the UI and has to be treated in the same logical way, 
''' i.e. conditions are combined by the logical OR operator.
''' </summary>
Public Class SelHierSelectionConditions : Inherits SelSelectionConditions : Implements ISelHierSelectionConditions

    ''' <summary>
    ''' The id is passed on to the base collection unchanged and defaults to "dummy" when
    ''' omitted.
    ''' </summary>
    Public Sub New(Optional ByVal iDebugId As String = "dummy")
        MyBase.New(iDebugId)
    End Sub

    ''' <summary>
    ''' Appends a selection condition at the end of the collection, 
    ''' i.e. the new selection condition is linked with a logical OR to the existing.
    ''' </summary>
    Public Overloads Function Add( _
      ByVal iValue As SelHierSelectionCondition) As Integer
        ' These typed overloads accept only SelHierSelectionCondition and forward to the base
        ' collection. The base result is returned as is.
        Return MyBase.Add(iValue)
    End Function

    ''' <summary>
    ''' Removes the specified selection condition from the list. 
    ''' </summary>
    Public Overloads Sub Remove(ByVal iValue As SelHierSelectionCondition)
        MyBase.Remove(iValue)
    End Sub

    ''' <summary>
    ''' Checks if the collection contains the specified value as a selection condition.
    ''' </summary>
    Public Overloads Function Contains(ByVal iValue As SelHierSelectionCondition) As Boolean
        Return MyBase.Contains(iValue)
    End Function

    ''' <summary>
    ''' Inserts a selection condition at the specified index
    ''' </summary>
    Public Overloads Sub Insert(ByVal iIndex As Integer, ByVal iValue As SelHierSelectionCondition)
        MyBase.Insert(iIndex, iValue)
    End Sub

    Default Public Overloads Property Item(ByVal iIndex As Integer) As SelHierSelectionCondition
        Get
            ' DirectCast throws InvalidCastException if the base collection holds an entry of
            ' another type, for example one added through a base-class method.
            Return DirectCast(MyBase.Item(iIndex), SelHierSelectionCondition)
        End Get
        Set(ByVal Value As SelHierSelectionCondition)
            MyBase.Item(iIndex) = Value
        End Set
    End Property

    Default Public Overloads Property Item(ByVal iKey As String) As SelHierSelectionCondition
        Get
            Return DirectCast(MyBase.Item(iKey), SelHierSelectionCondition)
        End Get
        Set(ByVal Value As SelHierSelectionCondition)
            MyBase.Item(iKey) = Value
        End Set
    End Property

    ''' <summary>
    ''' The index of the DimensionMember within the collection.
    ''' </summary>
    ''' <remarks>(autom. generated)</remarks>
    Public Overloads Property IndexOf( _
      ByVal iValue As SelHierSelectionCondition) As Integer
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Integer)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property

    ''' <summary>
    ''' This explicit interface member forwards to the typed Item. Its setter casts, so an
    ''' ISelHierSelectionCondition that is not a SelHierSelectionCondition throws
    ''' InvalidCastException.
    ''' </summary>
    Private Property ISelHierSelectionConditions_Item(ByVal iIndex As Integer) As ISelHierSelectionCondition Implements ISelHierSelectionConditions.Item
        Get
            Return Item(iIndex)
        End Get
        Set(ByVal Value As ISelHierSelectionCondition)
            Item(iIndex) = DirectCast(Value, SelHierSelectionCondition)
        End Set
    End Property

    ''' <summary>
    ''' Same forwarding and cast rule as the index overload, but for lookup by key.
    ''' </summary>
    Private Property ISelHierSelectionConditions_Item(ByVal iKey As String) As ISelHierSelectionCondition Implements ISelHierSelectionConditions.Item
        Get
            Return Item(iKey)
        End Get
        Set(ByVal Value As ISelHierSelectionCondition)
            Item(iKey) = DirectCast(Value, SelHierSelectionCondition)
        End Set
    End Property

    ''' <summary>
    ''' The interface Add is a Sub, so the position returned by the typed Add is discarded. A
    ''' foreign implementation of the interface throws InvalidCastException here.
    ''' </summary>
    Public Overloads Sub Add1(ByVal iSelectionValue As ISelHierSelectionCondition) Implements ISelHierSelectionConditions.Add
        Add(DirectCast(iSelectionValue, SelHierSelectionCondition))
    End Sub

    ''' <summary>
    ''' No String overload of Contains is declared in this class, so lookup by key goes to the
    ''' base collection.
    ''' </summary>
    Public Overloads Function Contains1(ByVal iKey As String) As Boolean Implements ISelHierSelectionConditions.Contains
        Return Contains(iKey)
    End Function

    Public ReadOnly Property Count() As Integer _
                  Implements ISelHierSelectionConditions.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' Same cast rule as Add1. A foreign implementation of the interface throws
    ''' InvalidCastException before anything is removed.
    ''' </summary>
    Public Overloads Sub Remove1(ByVal iSelectionValue As ISelHierSelectionCondition) Implements ISelHierSelectionConditions.Remove
        Remove(DirectCast(iSelectionValue, SelHierSelectionCondition))
    End Sub


End Class
