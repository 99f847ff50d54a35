' Boolean highlight flag that also takes part in prioritized property handling through
' IQDPropertyPrio, reporting index 5 and its owning element.
Option Explicit On
Option Strict On

''' <summary>
''' Property: Highlight
''' </summary>
''' <remarks></remarks>
Class QDpHighlight
    Inherits QDpBoolean
    Implements IQDPropertyPrio

#Region " local constants "
    Private Const cPropertyName As String = "Highlight"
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
            ' Fixed index. The other prioritized properties here use 7, 8, 9 and 10.
            Return 5
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            Dim lResult As QDbElement = Nothing
            ' Owners that are not a QDbElement yield Nothing.
            If TypeOf pOwner Is QDbElement Then
                lResult = CType(pOwner, QDbElement)
            End If
            Return lResult
        End Get
    End Property
#End Region

End Class
