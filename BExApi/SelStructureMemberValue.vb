''' <summary>
''' Selection value for one structure member, holding just a key and a text. The key is set through
''' the Friend Key property and read back as InternalValue and InternalValueNC. The text is set
''' through TechName and read back as TechName, DisplayText and ExternalValueNC, since all three
''' read pDisplayText. Attribute lookups and the short, medium and long texts return empty strings
''' and ignore assignments, and Children returns Nothing.
''' </summary>
Friend Class SelStructureMemberValue
    Implements dramevel.bi.et.selector.api.ISelSelectionValue

    Private pDisplayText As String
    Private pKey As String

    Public Function AttributeKey(ByVal iAttributeName As String) As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.AttributeKey
        Return ""
    End Function

    Public Function AttributeText(ByVal iAttributeName As String) As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.AttributeText
        Return ""
    End Function

    Public Property Children() As dramevel.bi.et.selector.api.ISelSelectionValues Implements dramevel.bi.et.selector.api.ISelSelectionValue.Children
        Get
            Return Nothing
        End Get
        Set(ByVal Value As dramevel.bi.et.selector.api.ISelSelectionValues)

        End Set
    End Property

    Public ReadOnly Property DisplayText() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.DisplayText
        Get
            Return pDisplayText
        End Get
    End Property

    Public ReadOnly Property InternalValue() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.InternalValue
        Get
            ' pKey is the key SelStructureMemberValues stores the value under at Add time. If Key
            ' changes afterwards, the Hashtable entry stays under the old key, so Contains and
            ' Item by the new key do not find it.
            Return pKey
        End Get
    End Property

    Public Property LongText() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.LongText
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property MediumText() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.MediumText
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property NodeIObjName() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.NodeIObjName
        Get

        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property ShortText() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.ShortText
        Get
            Return ""
        End Get
        Set(ByVal Value As String)

        End Set
    End Property

    Public Property TechName() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.TechName
        Get
            Return pDisplayText
        End Get
        Set(ByVal Value As String)
            ' Writes the same field that DisplayText and ExternalValueNC read, so all three return
            ' the same text.
            pDisplayText = Value
        End Set
    End Property

    Friend Property Key() As String
        Get
            Return pKey
        End Get
        Set(ByVal Value As String)
            pKey = Value
        End Set
    End Property

    Public ReadOnly Property InternalValueNC() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.InternalValueNC
        Get
            Return InternalValue
        End Get
    End Property

    Public ReadOnly Property ExternalValueNC() As String Implements dramevel.bi.et.selector.api.ISelSelectionValue.ExternalValueNC
        Get
            Return TechName
        End Get
    End Property
End Class
