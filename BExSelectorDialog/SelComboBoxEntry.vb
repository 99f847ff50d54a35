''' <summary>
''' List entry carrying a key, a display text and an arbitrary value. ToString returns the text, so
''' list controls display the text.
''' </summary>
Friend Structure SelComboBoxEntry
    Friend Key As String
    Friend Property Text() As String
        Get
            Return Me.pText
        End Get
        Set(ByVal Value As String)
            Me.pText = Value
        End Set
    End Property
    Private pText As String

    Friend Value As Object
    Public Overrides Function ToString() As String
        Return Me.Text
    End Function
End Structure
