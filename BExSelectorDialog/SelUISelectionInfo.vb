' Plain record of six public Boolean flags, all False after construction. IsEqual compares them
' field by field.
Imports System
''' <summary>
''' Summary of SelUISelectionInfo.
''' </summary>
Public Class SelUISelectionInfo

    ' Members
    Public WithValues As Boolean
    Public WithNodes As Boolean
    Public WithRanges As Boolean
    Public WithVariables As Boolean
    Public WithExcluding As Boolean
    Public WithMultipleSelection As Boolean

    Public Sub New()
        MyBase.New()
    End Sub

    ' Functions
    Public Function IsEqual(ByVal pOther As SelUISelectionInfo) As Boolean
        ' Equal only when all six flags match, so two infos that differ only in WithRanges give
        ' False. A Nothing argument throws NullReferenceException on the first field read.
        With pOther
            If Not WithValues = .WithValues Then Return False
            If Not WithNodes = .WithNodes Then Return False
            If Not WithRanges = .WithRanges Then Return False
            If Not WithVariables = .WithVariables Then Return False
            If Not WithExcluding = .WithExcluding Then Return False
            If Not WithMultipleSelection = .WithMultipleSelection Then Return False

            Return True
        End With
    End Function
End Class
