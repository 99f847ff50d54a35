Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If
Imports dramevel.bi.et.selector.api


' ReSharper disable once CheckNamespace
''' <summary>
''' Collection of variables
''' </summary>
''' <remarks></remarks>
Friend Class QDcVariable
    Inherits QDcElementMeta
    Implements ISelVariables

    ''' <summary>
    ''' Typed wrappers that subclasses may override. Calls through a base reference reach the
    ''' untyped base members.
    ''' </summary>
    Public Overridable Shadows Function Add(ByVal iValue As QDbVariable, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function
    Public Overridable Shadows Sub AddRange(ByVal iEntries As QDcVariable, Optional ByVal iWithDuplicates As Boolean = False)
        MyBase.AddRange(iEntries, iWithDuplicates)
    End Sub
    Public Overridable Shadows Sub Remove(ByVal iValue As QDbVariable)
        MyBase.Remove(iValue)
    End Sub
    Public Overridable Shadows Function Contains(ByVal iValue As QDbVariable) As Boolean
        Return MyBase.Contains(iValue)
    End Function
    Public Overridable Shadows Sub Insert(ByVal iIndex As [Int32], ByVal iValue As QDbVariable, Optional ByVal iWithDuplicates As Boolean = False)
        MyBase.Insert(iIndex, iValue, iWithDuplicates)
    End Sub
    Default Public Overridable Shadows Property Item(ByVal iIndex As [Int32]) As QDbVariable
        Get
            Return DirectCast(MyBase.Item(iIndex), QDbVariable)
        End Get
        Set(ByVal Value As QDbVariable)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Overridable Shadows Property Item(ByVal iKey As [String]) As QDbVariable
        Get
            Return DirectCast(MyBase.Item(iKey), QDbVariable)
        End Get
        Set(ByVal Value As QDbVariable)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    Public Shadows Property IndexOf(ByVal iValue As QDbVariable) As [Int32]
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Int32)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property

    Public Sub New(ByVal iDebugId As [String])
        MyBase.New(iDebugId)

    End Sub

    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iDebugId As [String])
        MyBase.New(iCollectionParent, iDebugId)
    End Sub
    Public Sub New(ByVal iCollectionParent As IQDDisplayable, ByVal iInfoObjectType As QDeInfoObjectType, _
                   ByVal iDebugId As [String])
        MyBase.New(iCollectionParent, iDebugId)
        ' Set after the base constructor, so the base constructor still sees the field's prior
        ' value.
        mInfoObjectType = iInfoObjectType
    End Sub

    Public Function Clone() As QDcVariable
        ' Only the list is new; the variables themselves are shared with the original. The info
        ' object type is not passed, so the clone keeps the field's default.
        Dim lResCollection As New QDcVariable(Me.pCollectionParent, "QDcVariable::Clone")
        For Each lVariable As QDbVariable In Me
            lResCollection.Add(lVariable, False)
        Next
        Return lResCollection
    End Function

    ''' <summary>
    ''' Deliver possible commands referring to this display node to the calling command context menu
    ''' </summary>
    ''' <param name="iCommandContext"></param>
    ''' <param name="cPopupMenu"></param>
    ''' <remarks></remarks>
    Public Overrides Sub ContextMenu(ByVal iCommandContext As QDbCommandContext, ByRef cPopupMenu As QDePopupMenu)
        ' Or keeps any flags the caller already set. Adding the flag before the base call lets the
        ' base see it.
        cPopupMenu = cPopupMenu Or QDePopupMenu.Variable

        MyBase.ContextMenu(iCommandContext, cPopupMenu)
    End Sub

    ''' <summary>
    ''' Determine if a certain command is applicable on this class
    '''</summary>
    ''' <param name="iCommand"></param>
    ''' <param name="cResult"></param>
    ''' <remarks></remarks>
    Public Overrides Sub CommandAllowed(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext, ByRef cResult As QDeCommandAllowed)
        ' NewVariable is always allowed at this level. The base call afterwards can still change
        ' cResult.
        Select Case iCommand.Name
            Case "NewVariable"
                QDgGlobal.ToCommandAllowed(True, cResult)
            ' ReSharper disable once RedundantCaseLabel
            Case Else
                ' skip
        End Select
        ' The base runs for every command, including NewVariable.
        MyBase.CommandAllowed(iCommand, iCommandContext, cResult)

    End Sub

#Region "Selector interface"

    ''' <summary>
    ''' Add a variable to the collection
    ''' </summary>
    ''' <param name="iVariable"></param>
    ''' <returns>True if added successfully</returns>
    ''' <remarks></remarks>
    Private Function Add1(ByVal iVariable As ISelVariable) As Boolean Implements ISelVariables.Add
        ' Add returns the index, and any non-negative index counts as success.
        Return Add(DirectCast(iVariable, QDbVariable), False) >= 0
    End Function

    ''' <summary>
    ''' Check if a variable with the given key is in the collection
    ''' </summary>
    ''' <param name="iKey"></param>
    ''' <returns>true when the variable is already ib the collection</returns>
    ''' <remarks></remarks>
    Private Function Contains1(ByVal iKey As [String]) As Boolean Implements ISelVariables.Contains
        ' The cast selects the base Contains(String), since this class shadows Contains with a
        ' typed overload.
        Return DirectCast(Me, QDcCollectionBase).Contains(iKey)
    End Function
    ''' <summary>
    ''' Get the variable at a given index from the collection
    ''' </summary>
    ''' <param name="iIndex">index</param>
    ''' <returns>variable</returns>
    ''' <remarks></remarks>
    Private ReadOnly Property Item1(ByVal iIndex As Int32) As ISelVariable Implements ISelVariables.Item
        Get
            Return Item(iIndex)
        End Get
    End Property
    ''' <summary>
    ''' Get a variable with a given key from the collection
    ''' </summary>
    ''' <param name="iKey">key</param>
    ''' <returns>variable</returns>
    ''' <remarks></remarks>
    Private ReadOnly Property Item1(ByVal iKey As [String]) As ISelVariable Implements ISelVariables.Item
        Get
            Return Item(iKey)
        End Get
    End Property

    ''' <summary>
    ''' Clear the collection
    ''' </summary>
    ''' <remarks>Method only implemented to satisfy interface</remarks>
    Private Overloads Sub Clear() Implements ISelVariables.Clear
    End Sub

    ''' <summary>
    ''' Get the number of items in the collection
    ''' </summary>
    ''' <value>number of items</value>
    ''' <remarks></remarks>
    Private Shadows ReadOnly Property Count() As Int32 Implements ISelVariables.Count
        Get
            Return MyBase.Count
        End Get
    End Property

    ''' <summary>
    ''' Method only implemented to satisfy interface
    ''' </summary>
    ''' <returns>Newly created collection</returns>
    ''' <remarks></remarks>
    Private Function CreateVariables() As ISelVariables Implements ISelVariables.CreateVariables
        ' The new collection has no parent and no info object type.
        Return New QDcVariable("ISelVariables :: Created from Selector")
    End Function

#End Region 'Selector interface


End Class
