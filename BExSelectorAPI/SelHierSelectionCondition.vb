' Adds five hierarchy search settings to a selection condition: a tree flag, a maximum search
' level, a parent node id, and flags for searching in keys and in text. Each property only stores
' and returns its value, with no checks. Until they are set, the Integer is 0, the flags are False
' and the node id is Nothing.
Imports System

Partial Public Class SelHierSelectionCondition : Inherits SelSelectionCondition : Implements ISelHierSelectionCondition

    ''' <summary>
    ''' Sets nothing, so every hierarchy setting starts at its type default until a setter is
    ''' called.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Property GetTree() As Boolean Implements ISelHierSelectionCondition.GetTree
        Get
            Return pGetTree
        End Get
        Set(ByVal Value As Boolean)
            pGetTree = Value
        End Set
    End Property

    Public Property MaxSearchLevel() As Integer Implements ISelHierSelectionCondition.MaxSearchLevel
        Get
            Return pMaxSearchLevel
        End Get
        Set(ByVal Value As Integer)
            pMaxSearchLevel = Value
        End Set
    End Property

    Public Property ParentNodeId() As String Implements ISelHierSelectionCondition.ParentNodeId
        Get
            Return Me.pParentNodeId
        End Get
        Set(ByVal Value As String)
            Me.pParentNodeId = Value
        End Set
    End Property

    Public Property SearchInKey() As Boolean Implements ISelHierSelectionCondition.SearchInKey
        Get
            Return pSearchInKey
        End Get
        Set(ByVal Value As Boolean)
            pSearchInKey = Value
        End Set
    End Property

    Public Property SearchInText() As Boolean Implements ISelHierSelectionCondition.SearchInText
        Get
            Return Me.pSearchInText
        End Get
        Set(ByVal Value As Boolean)
            Me.pSearchInText = Value
        End Set
    End Property

End Class
