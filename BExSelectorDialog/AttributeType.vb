''' <summary>
''' Eight members, pairing a key and a text variant for each of four kinds: value, node, compound
''' and attribute.
''' </summary>
Friend Enum AttributeType
    ValueKey
    ValueText
    NodeKey
    NodeText
    CompoundKey
    CompoundText
    AttrKey
    AttrText
End Enum
