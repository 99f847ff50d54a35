' Declares an open dialog for BEx objects, driven through Run. Its options are write-only, while
' GlobalData, SelectedItem, ClickedButton and OKCode can be read, and SelectedItem hands back an
' IOpenedObject.
Option Strict Off
Option Explicit On
Public Interface IBEXOpenDialog

    ''' <summary>
    ''' SetListTable takes a plain Object, so with Option Strict Off any value is accepted at
    ''' compile time.
    ''' </summary>
    WriteOnly Property SetListTable() As Object
    Property GlobalData() As BExGlobal
    WriteOnly Property ObjectType() As String
    WriteOnly Property ObjectTypeEnum() As BExObjects.BExObjectType
    WriteOnly Property ObjectTypeString() As String
    WriteOnly Property Parent() As System.Windows.Forms.IWin32Window
    WriteOnly Property EnableChange() As Boolean
    WriteOnly Property EnableDisplay() As Boolean
    WriteOnly Property EnableCreate() As Boolean
    WriteOnly Property EnableDelete() As Boolean
    WriteOnly Property ShowFavorites() As Boolean
    WriteOnly Property Title() As String

    Property SelectedItem() As IOpenedObject

    WriteOnly Property Caller() As BEXOpenDialog.OSCaller
    WriteOnly Property ShowChangeableOnly() As Boolean
    ReadOnly Property ClickedButton() As String

    ReadOnly Property OKCode() As Short
    WriteOnly Property ShowTechnames() As Boolean

    Sub Run()

    Function CreateBExGlobalResource() As Boolean
End Interface
