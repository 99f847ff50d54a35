' Enumerated sign-presentation property whose values come from the sign-presentation metadata, are
' restricted to that list, and may be checked only on a query.
Option Explicit On
Option Strict On

''' <summary>Property for the presentation of the sign (-123.45, 123.45-, (123.45))</summary>
Friend Class QDpSignPresentation
    Inherits QDpEnumeratorBase

    Private Const cPropertyName As String = "SignPresentation"

    Public Const Nil As String = ""
    Public Const Pre As String = "1"
    Public Const Post As String = "2"
    Public Const Brackets As String = "3"

    Protected Overrides Sub Init()
        pValuesAllowedRestricted = True
        pCharacteristic = QDmMetaBase.MetaSignPresentation
        pDisplayText = QDgGlobal.TextPool("291", "Sign presentation")
    End Sub

    Public Sub New(ByVal iOwner As IQDNamedObject)
        MyBase.New(iOwner, cPropertyName)
    End Sub

    Public Overrides Function IsCheckAllowed() As Boolean
        ' Only a QDbQuery owner allows the check, so the setting is refused on every other owner.
        Return TypeOf pOwner Is QDbQuery
    End Function
End Class
