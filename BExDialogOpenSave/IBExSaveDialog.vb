' Declares a save dialog for BEx objects, driven through Run. Apart from GlobalData, SavedObject
' and OKCode, every property is write-only, so options can be set but not read back through this
' interface.
Option Strict Off
Option Explicit On

Imports dramevel.bi.et.common.BExObjects

Public Interface IBExSaveDialog

    Property GlobalData() As BExGlobal
    WriteOnly Property Parent() As System.Windows.Forms.IWin32Window

    WriteOnly Property NewObject() As Boolean

    WriteOnly Property ShowFavorites() As Boolean
    WriteOnly Property DisableInput() As Boolean
    ''' <summary>
    ''' The object type is accepted in three forms: ObjectType, ObjectTypeEnum and ObjectTypeString.
    ''' </summary>
    WriteOnly Property ObjectType() As String
    WriteOnly Property ObjectTypeEnum() As BExObjectType
    WriteOnly Property ObjectTypeString() As String
    WriteOnly Property Title() As String
    Property SavedObject() As SavedObject
    ReadOnly Property OKCode() As Short
    WriteOnly Property CheckObject() As Boolean
    WriteOnly Property Description() As String
    WriteOnly Property Techname() As String
    WriteOnly Property ShowTechnames() As Boolean
    WriteOnly Property EnableObjectSelection() As Boolean

    Sub Run()

End Interface
