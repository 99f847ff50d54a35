' Abstract base user control for one parameter editor: subclasses hold a selected key and value,
' expose their parameter, and react to other editors' selection changes through
' HandleSelectionChanged.
Imports System.Windows.Forms
Public MustInherit Class BExCWBaseParamSelection
    Inherits System.Windows.Forms.UserControl

    Protected pItemParam As BExCWItemParam

    Friend MustOverride Property SelectedKey() As String

    Friend MustOverride Property SelectedValue() As String

    Friend MustOverride Property ItemParam() As BExCWItemParam

    Friend MustOverride Sub HandleSelectionChanged(ByVal iSender As BExCWBaseParamSelection)

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub
End Class
