' Public adapter from IRS_MIME_BROWSER_RFC to the BExGeneratedRS_MIME_BROWSER proxy, used for
' fetching MIME items and listing folder contents. The proxy is connected through the
' SAPConnection setter.
Imports dramevel.bi.et.Communication.RS_MIME_BROWSER
Public Class RS_MIME_BROWSER_RFCrfc
    Implements IRS_MIME_BROWSER_RFC
    Private pFUGR As BExGeneratedRS_MIME_BROWSER
    Private pConnection As BExSAPConnection

    Public Overloads Sub InitPrepare() Implements IRS_MIME_BROWSER_RFC.InitPrepare
        Prepare()
    End Sub

    Public Overloads Shared Sub Prepare()
        Dim messages As BICS_PROV_T_MESSAGE
        messages = New BICS_PROV_T_MESSAGE
        messages.Clear()
    End Sub

    Public Property SAPConnection() As BExSAPConnection Implements IRS_MIME_BROWSER_RFC.SAPConnection
        Get
            Return pConnection
        End Get
        Set(ByVal Value As BExSAPConnection)
            pConnection = Value
            If Value Is Nothing Then
                pFUGR.Connection = Nothing
            Else
                pFUGR.Connection = pConnection.Connection
            End If
        End Set
    End Property

    Public Sub New()
        pFUGR = New BExGeneratedRS_MIME_BROWSER
    End Sub

    Public Sub RS_BEX_GET_MIMES(ByRef cTMimes As RSER_X_MIME_URLTable, ByRef eTMimeData As RSER_X_MIME_DATATable, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE) Implements IRS_MIME_BROWSER_RFC.RS_BEX_GET_MIMES
        ' cTMimes is passed ByRef in the second position, so the proxy receives the caller's table
        ' and can also replace it. The MIME data, the message table and the maximum message type
        ' come back the same way.
        pFUGR.RS_BEX_GET_MIMES(eMaxMsgType, cTMimes, eTMessages, eTMimeData)
    End Sub

    Public Sub RS_BEX_MIME_GET_FOLDERS_FILES(ByVal iCheckAuthority As Boolean, ByVal iFolderName As String, ByRef eTFiles As RSER_X_MIME_URLTable, ByRef eTFolders As RSER_X_MIME_URLTable, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE) Implements IRS_MIME_BROWSER_RFC.RS_BEX_MIME_GET_FOLDERS_FILES
        ' The proxy takes the authority flag as a string, so iCheckAuthority is converted to "X"
        ' for True and "" for False. The two result tables are passed in files-then-folders order.
        pFUGR.RS_BEX_MIME_GET_FOLDERS_FILES(IIf(iCheckAuthority, "X", ""), iFolderName, eMaxMsgType, eTFiles, eTFolders, eTMessages)
    End Sub

End Class
