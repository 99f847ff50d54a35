''' <summary>
''' Two status kinds, Loading and NoValues, with no other members.
''' </summary>
Friend Enum SelUIStatusType
    Loading
    NoValues
End Enum
