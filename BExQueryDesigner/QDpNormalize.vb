' String property whose AbapValue input is limited to the codes "0" to "3"; reads return the
' stored value directly.
Option Explicit On
Option Strict On

Class QDpNormalize
    Inherits QDpString

#Region " constants "
    Private Const mcPropertyName As String = "Normalize"
    Private Const mcNil As String = "0"
    Private Const mcNormalize As String = "1"     ' retained for backwards compatibility
    Private Const mcNormalizeView As String = "2"
    Private Const mcNormalizeQuery As String = "3"
#End Region

#Region " new/delete "
    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, mcPropertyName)
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub
#End Region

#Region " serialisation "

    Public Overrides Property AbapValue() As String
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As String)
            Dim lValue As String
            ' Whitelist: "1", "2" and "3" are kept, while "0" and anything else, e.g. "" or "5",
            ' is stored as "0". After this setter, the stored value is one of the four codes.
            Select Case Value
                Case mcNil
                    lValue = mcNil
                Case mcNormalize
                    lValue = mcNormalize
                Case mcNormalizeView
                    lValue = mcNormalizeView
                Case mcNormalizeQuery
                    lValue = mcNormalizeQuery
                Case Else
                    lValue = mcNil
            End Select
            MyBase.Value = lValue
        End Set
    End Property
#End Region

End Class
