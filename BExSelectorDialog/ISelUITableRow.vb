' Contract for a table row: its value kind, its main key/text value, its attribute values and an
' opaque tag.
Imports dramevel.bi.et.selector.api
Friend Interface ISelUITableRow

    ReadOnly Property ValueType() As SelUIKeyTextValueType
    ReadOnly Property Value() As ISelUIKeyTextValue
    ReadOnly Property AttributeValues() As SelUIKeyTextValueList
    ReadOnly Property Tag() As Object

End Interface
