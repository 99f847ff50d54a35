''' <summary>
''' Default, plus text only, key only, or both in either order.
''' </summary>
Friend Enum SelUIDisplayMode
    [Default]
    Text
    Key
    TextKey
    KeyText
End Enum
