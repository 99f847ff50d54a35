' Boolean flag for cumulated local aggregation that also takes part in prioritized property
' handling, with index 8 and its owning element.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Local-Aggregation-Cumulated
''' </summary>
''' <remarks></remarks>
Class QDpLocalAggregationCumulated
    Inherits QDpBoolean
    Implements IQDPropertyPrio

#Region " constants "
    Private Const cPropertyName As String = "LocalAggregationCumulated"
#End Region

#Region " new/delete "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " IQDPropertyPrio "
    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            ' One above the 7 of LocalAggregationOnItems, whose value setter can switch off a
            ' cumulated flag for ranked-list codes.
            Return 8
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim lResult As QDbElement = Nothing
            ' Owners that are not a QDbElement give Nothing.
            If TypeOf pOwner Is QDbElement Then
                lResult = CType(pOwner, QDbElement)
            End If
            Return lResult
        End Get
    End Property
#End Region

End Class
