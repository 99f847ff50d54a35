''' <summary>
''' Summary of SelUITableColumn.
''' </summary>
Friend Class SelUITableColumn
    Implements ISelUITableColumn

    ' Members
    Private mKey As String
    Private mText As String


    ' Construction
    Public Sub New(ByVal pKey As String, _
        ByVal pText As String)
        MyBase.New()
        ' Unlike SelUIKeyTextValue, the text is stored as given, so a column with no text keeps
        ' Nothing or empty.
        mKey = pKey
        mText = pText
    End Sub

    ' Private don't want this
    Private Sub New()
    End Sub

    ' Properties, public.
    Public ReadOnly Property Key() As String Implements ISelUITableColumn.Key
        Get
            ' Key and Text are read-only, and the private parameterless constructor forces callers
            ' through the two-argument one.
            Return mKey
        End Get
    End Property

    Public ReadOnly Property Text() As String Implements ISelUITableColumn.Text
        Get
            Return mText
        End Get
    End Property
End Class
