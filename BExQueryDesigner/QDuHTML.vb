' Stores the last HTML text and URL assigned to the control and forwards each one to the embedded
' oHTML component: the HTML through SetHTMLsafe, the URL through Navigate.
Option Explicit On

Imports System.ComponentModel

Partial Friend Class QDuHTML

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Private mDocumentHTML As String
    Private mDocumentUrl As String

    ''' <summary>
    ''' Both properties are hidden from the Properties window and from designer serialization, so
    ''' their setters run only when code assigns them, and the getters return the stored string
    ''' rather than anything read back from oHTML.
    ''' </summary>
    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property DocumentHTML() As String
        Get

            Return mDocumentHTML

        End Get
        Set(ByVal Value As String)

            mDocumentHTML = Value
            oHTML.SetHTMLsafe(Value)

        End Set
    End Property

    <System.ComponentModel.Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Property DocumentUrl() As String
        Get

            Return mDocumentUrl

        End Get
        Set(ByVal Value As String)

            mDocumentUrl = Value
            oHTML.Navigate(Value)

        End Set
    End Property

End Class
