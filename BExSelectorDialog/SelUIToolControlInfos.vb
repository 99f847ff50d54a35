''' <summary>
''' Summary of SelUIToolControlInfos.
''' </summary>
Friend Class SelUIToolControlInfos
    Inherits CollectionBase

    Public Sub Add(ByVal pInfo As SelUIToolControlInfo)
        Me.List.Add(pInfo)
    End Sub

    ''' <summary>
    ''' One-based by position: Item(1) returns the first info added.
    ''' </summary>
    Public Default Property Item(ByVal pIndex As Integer) As SelUIToolControlInfo
        Get
            Return CType(Me.List.Item(pIndex - 1), SelUIToolControlInfo)
        End Get
        Set(ByVal Value As SelUIToolControlInfo)
            Me.List.Item(pIndex - 1) = Value
        End Set
    End Property

    ''' <summary>
    ''' Overload keyed by tool: scans in insertion order and returns the first info whose Tool is
    ''' the same instance, or Nothing. An equal but separate SelUITool is not found.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal pKey As SelUITool) As SelUIToolControlInfo
        Get
            Dim lInfo As SelUIToolControlInfo
            For Each lInfo In Me.List
                If lInfo.Tool Is pKey Then
                    Return lInfo
                End If
            Next
            Return Nothing
        End Get
    End Property

End Class
