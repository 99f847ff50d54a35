Namespace BExControls
Public Class BExfrmRFCMessages

    Private pMsgArray As System.Array
    Private pMsgInfo As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Sub InitDlg()
    End Sub

    Public WriteOnly Property MsgInfo() As String
        Set(ByVal Value As String)
            pMsgInfo = Value
            Me.txtInfo.Text = pMsgInfo
        End Set
    End Property

    Public WriteOnly Property MsgArray() As Array
        Set(ByVal Value As Array)
            Dim MsgText As String
            pMsgArray = Value
            ' Each element must be a String or convert to one. Items are appended, so setting the
            ' array twice keeps the earlier messages.
            For Each MsgText In pMsgArray
                lstRFCMsg.Items.Add(MsgText)
            Next
        End Set
    End Property

End Class
End Namespace
