''' <summary>
''' Description of one attribute: its AttributeType kind, a caption and an opaque tag. All three are
''' set in the constructor and exposed read-only. ToString returns the caption, so list controls
''' holding these objects display the caption.
''' </summary>
Friend Class SelUIAttribute

    Private pAttributeType As AttributeType
    Private pTag As Object
    Private pCaption As String

    Public ReadOnly Property AttributeType() As AttributeType
        Get
            Return Me.pAttributeType
        End Get
    End Property

    Public ReadOnly Property Tag() As Object
        Get
            Return Me.pTag
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Return Me.pCaption
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return Me.pCaption
    End Function

    Public Sub New(ByVal iAttributeType As AttributeType, ByVal iCaption As String, ByVal iTag As Object)
        Me.pAttributeType = iAttributeType
        Me.pCaption = iCaption
        Me.pTag = iTag
    End Sub
End Class
