' Wraps an optional hashtable of elements being copied. It answers two questions from that table:
' whether any copy is in progress, and whether a given element takes part in it. After Clear drops
' the table, both properties return False.
Imports System

#Region "QDbToTableInfo"
Friend Class QDbToTableInfo

    Public CopyHash As Hashtable

    Sub New(ByVal iCopyHash As Hashtable)
        CopyHash = iCopyHash
    End Sub

    Public ReadOnly Property IsCopyMode() As Boolean
        Get
            If CopyHash Is Nothing OrElse CopyHash.Count <= 0 Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public ReadOnly Property IsCopying(ByVal iElement As QDbElement) As Boolean
        Get
            ' A missing table and an element absent from the table both answer False.
            If CopyHash Is Nothing OrElse CopyHash.Contains(iElement) = False Then
                Return False
            End If
            Return True
        End Get
    End Property

    Public Sub Clear()
        CopyHash = Nothing
    End Sub
End Class
#End Region
