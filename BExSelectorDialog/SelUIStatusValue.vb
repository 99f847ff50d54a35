''' <summary>
''' Summary of SelUIStatusValue.
''' </summary>
Public Class SelUIStatusValue

    ' Members
    Private pKey As String
    Private pText As String
    Private pType As SelUIStatusType

    ' Constructor
    Friend Sub New(ByVal iKey As String, _
                   ByVal iText As String, _
                   ByVal iStatusType As SelUIStatusType)
        ' Friend constructor and properties on a public class: other assemblies can hold and pass
        ' a status value, but only this assembly can create it or read its fields.
        MyBase.New()
        pKey = iKey
        pText = iText
        pType = iStatusType
    End Sub

    ' Properties
    Friend Property Key() As String
        Get
            ' SelUITableRow uses Key and Text as a row's key and display text. There, an empty
            ' text is replaced by the quoted key.
            Return pKey
        End Get
        Set(ByVal Value As String)
            pKey = Value
        End Set
    End Property

    Friend Property Text() As String
        Get
            Return pText
        End Get
        Set(ByVal Value As String)
            pText = Value
        End Set
    End Property

    Friend Property StatusType() As SelUIStatusType
        Get
            Return pType
        End Get
        Set(ByVal Value As SelUIStatusType)
            pType = Value
        End Set
    End Property
End Class
