' Boolean sign-inversion property that takes part in priority handling, with SignInversion as its
' priority index and its owner as the element.
Option Explicit On
Option Strict On

''' <summary>Property for the inversion of the sign</summary>
Friend Class QDpSignInversion
    Inherits QDpBooleanNewDefault
    Implements IQDPropertyPrio

    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public ReadOnly Property PrioIndex() As Integer Implements IQDPropertyPrio.PrioIndex
        Get
            Return QDePrioProperties.SignInversion
        End Get
    End Property

    Public ReadOnly Property Element() As QDbElement Implements IQDPropertyPrio.Element
        Get
            ' Nothing is returned when the owner is not a QDbElement.
            Return TryCast(pOwner, QDbElement)
        End Get
    End Property
End Class
