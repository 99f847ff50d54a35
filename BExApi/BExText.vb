' Wraps one BExDeSer_Text record and gives read-only access to its text ID, text and FS fields,
' while Serialize hands that same record back.
Imports dramevel.bi.et.Communication

''' <summary>
''' Read-only view over one text record. Serialize returns that record.
''' </summary>
Public Class BExText

    Private pText As BExDeSer_Text
    Private pContent As String

    ''' <summary>
    ''' The record is stored as given, and every property reads from it.
    ''' </summary>
    Friend Sub New(ByVal iText As BExDeSer_Text)
        pText = iText
    End Sub
    Friend Function Serialize() As BExDeSer_Text
        Return pText
    End Function
    Public ReadOnly Property TextID() As String
        Get
            Return pText.TXTID
        End Get
    End Property

    Public ReadOnly Property Text() As String
        Get
            Return pText.TXT
        End Get
    End Property
    Public ReadOnly Property FS() As String
        Get
            Return pText.FS
        End Get
    End Property

End Class
