' Declares how to list a MIME folder's files and subfolders and fetch MIME content over a settable
' SAP connection, reporting problems through a maximum message type and a message table.
Imports dramevel.bi.et.Communication.RS_MIME_BROWSER

Public Interface IRS_MIME_BROWSER_RFC

    Property SAPConnection() As BExSAPConnection

    ''' <summary>
    ''' Lesen der Objekte im Folder
    ''' </summary>
    Sub RS_BEX_MIME_GET_FOLDERS_FILES(ByVal iCheckAuthority As [Boolean], ByVal iFolderName As String, ByRef eTFiles As RSER_X_MIME_URLTable, ByRef eTFolders As RSER_X_MIME_URLTable, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE)

    ''' <summary>
    ''' The MIME list is passed by reference, so an implementation may replace the caller's table.
    ''' </summary>
    Sub RS_BEX_GET_MIMES(ByRef cTMimes As RSER_X_MIME_URLTable, ByRef eTMimeData As RSER_X_MIME_DATATable, ByRef eMaxMsgType As String, ByRef eTMessages As BICS_PROV_T_MESSAGE)

    Sub InitPrepare()
End Interface
