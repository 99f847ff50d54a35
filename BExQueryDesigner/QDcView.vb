' Typed collection of views on the shared collection base. Add, Remove, Contains, Insert, Item and
' IndexOf cast and forward, so key, duplicate and index rules are those of the base. Clone builds
' a fresh collection holding the same view objects rather than copies of them.
Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If


''' <summary>
''' Collection of views
''' </summary>
''' <remarks></remarks>
Friend Class QDcView
    Inherits QDcCollectionBase
    Implements ICloneable

    Public Sub New(iDebugId As String)
        MyBase.New(iDebugId)

    End Sub

    ''' <summary>
    ''' Overridable unlike the other wrappers, so subclasses can change how views are added.
    ''' </summary>
    Public Shadows Overridable Function Add(ByVal iValue As IQDView, Optional ByVal iWithDuplicates As Boolean = False) As Integer
        Return MyBase.Add(iValue, iWithDuplicates)
    End Function
    Public Shadows Sub Remove(ByVal iValue As IQDView)
        MyBase.Remove(iValue)
    End Sub
    Public Shadows Function Contains(ByVal iValue As IQDView) As Boolean
        Return MyBase.Contains(iValue)
    End Function
    Public Shadows Sub Insert(ByVal iIndex As [Int32], ByVal iValue As IQDView)
        MyBase.Insert(iIndex, iValue)
    End Sub
    Default Public Shadows Property Item(ByVal iIndex As [Int32]) As IQDView
        Get
            ' DirectCast throws if the base holds a non-view entry at this position.
            Return DirectCast(MyBase.Item(iIndex), IQDView)
        End Get
        Set(ByVal Value As IQDView)
            MyBase.Item(iIndex) = Value
        End Set
    End Property
    Default Public Shadows Property Item(ByVal iKey As [String]) As IQDView
        Get
            Return DirectCast(MyBase.Item(iKey), IQDView)
        End Get
        Set(ByVal Value As IQDView)
            MyBase.Item(iKey) = Value
        End Set
    End Property
    Public Shadows Property IndexOf(ByVal iValue As IQDView) As [Int32]
        Get
            Return MyBase.IndexOf(iValue)
        End Get
        Set(ByVal Value As Int32)
            MyBase.IndexOf(iValue) = Value
        End Set
    End Property


#Region "ICloneable Interface"

    ''' <summary>
    ''' Create independant clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' Built with the one-argument constructor, so only the entries are carried over, not other
        ' settings of the source collection.
        Dim lRes As New QDcView("QDcViewNode::Clone")
        For Each lView As IQDView In Me
            ' Adds the same view references, so changes to a view show through both collections;
            ' only membership is independent.
            lRes.Add(lView, False)
        Next
        Return lRes
    End Function

#End Region 'ICloneable Interface

End Class
