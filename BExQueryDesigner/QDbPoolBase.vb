Option Explicit On 

Imports System.Collections

''' <summary>Base class to build pools of "form-user control" dialogs.</summary>
Friend MustInherit Class QDbPoolBase

    Private mItems As New Queue

    Protected MustOverride Function Create() As Object

    Public Sub New()
        MyBase.New()
    End Sub

    'This method is used to release all Items in the PoolQueue.
    Public Sub Clear()
        mItems.Clear()
    End Sub

    Public Overridable Function [Get]() As Object

        If mItems.Count = 0 Then
            ' Creates only when empty; otherwise it returns the oldest queued item as it was
            ' left.
            Return Create()
        Else
            Return mItems.Dequeue
        End If
    End Function

    Public Overridable Sub Add(ByVal iItem As Object)
        ' There is no duplicate check, so an item added twice is handed out twice.
        mItems.Enqueue(iItem)
    End Sub

End Class
