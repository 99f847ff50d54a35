Option Explicit On
Option Strict On

''' <summary>
''' The text of an object. At its default it takes the text of the object that GetDefaultObject
''' returns: the parent, else the owner itself (through its TextDefault).
''' </summary>
Friend Class QDpText
    Inherits QDpString

    Public Sub New(ByVal iOwner As IQDCollectionEntry, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

    Public Sub New(ByVal iPropertyName As String)
        MyBase.New(Nothing, iPropertyName)
    End Sub

    Public Function GetDefaultObject() As IQDNamedObject
        Dim lParent As Object = GetParent()
        If TypeOf lParent Is IQDNamedObject Then Return CType(lParent, IQDNamedObject)
        Return TryCast(pOwner, IQDNamedObject)
    End Function

    Public Function ValueResolvedPlain() As String
        Return ValueResolved()
    End Function

End Class

''' <summary>
''' The text of an element that can stand in a structure.
''' </summary>
Friend Class QDpTextStructureMember
    Inherits QDpText

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String)
        MyBase.New(iOwner, iPropertyName)
    End Sub

End Class

''' <summary>
''' A text that cannot be set: the text of the reference element put into a format ({0}).
''' </summary>
Friend Class QDpTextReadOnly
    Inherits QDpTextStructureMember

    Private ReadOnly mFormat As String
    Private ReadOnly mReference As QDbElement

    Public Sub New(ByVal iOwner As IQDNamedObject, ByVal iPropertyName As String, ByVal iFormat As String, ByVal iReference As QDbElement)
        MyBase.New(iOwner, iPropertyName)
        mFormat = iFormat
        mReference = iReference
    End Sub

    Protected Overrides Property pValue() As Object
        Get
            Return String.Format(mFormat, mReference.Text.ValueResolved())
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

    Public Overrides Property IsDefault() As Boolean
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

End Class
