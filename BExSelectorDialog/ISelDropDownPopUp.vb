' Contract for a popup that holds a settable selection context and exposes its selected values as
' read-only.
Imports dramevel.bi.et.selector.api
Friend Interface ISelDropDownPopUp
    Property Context() As SelContext
    ReadOnly Property Selections() As ISelFullSelectedValues
End Interface
