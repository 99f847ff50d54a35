''' <summary>
''' Summary of SelUIKeyTextValue.
''' </summary>
Friend Class SelUIKeyTextValue
    Implements ISelUIKeyTextValue

    ' Members.
    Private mKey As String
    Private mText As String

    ''' <summary>
    ''' When the text is Nothing or empty, the key wrapped in single quotes is used instead, so key
    ''' 0001 with no text becomes '0001' and Text is never empty.
    ''' </summary>
    Public Sub New(ByVal pKey As String, _
        ByVal pText As String)
        MyBase.New()
        mKey = pKey
        If pText Is Nothing OrElse pText = String.Empty Then
            mText = "'" & pKey & "'"
        Else
            mText = pText
        End If

    End Sub

    ' Don't want this.
    Private Sub New()
    End Sub

    ' Properties, public.
    Public ReadOnly Property Key() As String Implements ISelUIKeyTextValue.Key
        Get
            Return mKey
        End Get
    End Property

    Public ReadOnly Property Text() As String Implements ISelUIKeyTextValue.Text
        Get
            Return mText
        End Get
    End Property

    ' Functions
    Public Overrides Function ToString() As String
        ' Returns the text, not the key, so a control that lists these objects shows the caption.
        Return mText
    End Function
End Class
