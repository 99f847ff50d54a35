' Describes an entry the open dialog returns through SelectedItem: its identifiers, its type in
' three forms, display text, technical name and whether it is a folder.
Option Strict Off
Option Explicit On

Imports dramevel.bi.et.common.BExObjects

Public Interface IOpenedObject

    Property SAPGuid() As String
    Property ObjectType() As String
    Property ObjectTypeEnum() As BExObjectType
    Property ObjectTypeString() As String
    Property text() As String
    Property Techname() As String
    Property IsFolder() As Boolean

    ' used to select entries
    Property UID() As String

    ' used for persistent values
    Property AttribKey() As String
    Property AttribText() As String
End Interface
