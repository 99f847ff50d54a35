Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.Communication.RSWAD
Namespace BExTextsServices
Public Class BExTexts
    ''' <summary>
    ''' By the code, 0 means the service returned at least one text object for the report. -1 means
    ''' it returned none, or there is no connection.
    ''' </summary>
    Public Shared Function DetermineReportStatus(ByVal iReportName As String) As Integer
        '***************************************************
        ' method: 
        '
        ' determine the status of the current report
        '
        ' parameters: 
        '
        ' returns:
        ' 0 ... report status is ok (Inactive Modified or Active Modified and Hold data handling flag is active (e.g., changes on report available or pending)
        ' -1... report status is problematic (Active Saved reports - without possibility to write back)
        '
        ' created: 20.08.2007
        '***************************************************
        Dim lRetType As Integer
        Dim lRetMessages As RSWAD.BICS_PROV_T_MESSAGE
        Dim lMaxMessageType As String
        Dim lTextsObjs As New RSZW_X_TEXTTable
        Dim lTexts As New RSZW_X_TEXTRESOURCETable

        ' When disconnected, no service call is made.
        If Not Communication.CommunicationFactory.Connected Then
            BExTrace.WriteLine("Load Resources fails due to disconnected")
            Return -1
        Else
            Dim lText As RSZW_X_TEXTRESOURCE
            lText = lTexts.CreateNewRow
            lText.LANG2 = CommunicationFactory.SAPConnection.BWLanguage
            lText.REPORTNAME = iReportName
            ' An empty TXTKEY with type REP asks for the report's texts by report name only.
            lText.TXTKEY = ""
            lText.TXTTYPE = cTextTypes.REPORT
            lTexts.Add(lText)
            'Call RSBEX_TEXTS_GET
            Dim lAuthNoChange As String = ""
            Dim lAuthNoDelete As String = ""
            Dim lTextValue As String
            lMaxMessageType = ""
            lRetMessages = New BICS_PROV_T_MESSAGE
            CommunicationFactory.RSWAD.RSBEX_TEXTS_GET(lAuthNoChange, lAuthNoDelete, lMaxMessageType, lTextValue, lRetType, lTextsObjs, lTexts, lRetMessages)
            ' Fatal messages and the return type are handled here, before the result table is
            ' checked.
            BExCATerminalIllness.processFatalMessages(lRetMessages, lRetType, lMaxMessageType, "RSBEX_TEXTS_GET")
        End If
        ' Only the row count of the object table decides the result; row contents are not read.
        If lTextsObjs Is Nothing OrElse lTextsObjs.Count = 0 Then
            Return -1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' These codes are sent as TXTTYPE in the text request.
    ''' </summary>
    Public Class cTextTypes
        Public Const REPORT As String = "REP"   ' Report Name must be initialized with  a report Name
        Public Const MESSAGE As String = "MSG"	' Message-Text (MSG); msg class and msg no are required 
        Public Const MESSAGELONGTEXT As String = "MLT"	 '  Message Longtext (MLT); msg class and msg no are required 
        Public Const MESSAGELONGHTML As String = "MLH"	 '  Message Longtext (MLH); msg class and msg no are required 
        Public Const MESSAGELONGRTF As String = "MLR"	 '  Message Longtext (MLR); msg class and msg no are required 
        Public Const CONTROLTEXTS As String = "CTT" ' Control Texts; element and function id are required 
    End Class

    ''' <summary>
    ''' Each read calls the text pool again; nothing is cached in this class.
    ''' </summary>
    Friend Shared ReadOnly Property Ok() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "217", "OK")
        End Get
    End Property

    Friend Shared ReadOnly Property Type() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "727", "Type")
        End Get
    End Property

    Friend Shared ReadOnly Property MessageClass() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "730", "Message Class")
        End Get
    End Property

    Friend Shared ReadOnly Property MessageNumber() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "731", "Message Number")
        End Get
    End Property

    Friend Shared ReadOnly Property Description() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "359", "Description")
        End Get
    End Property

    Friend Shared ReadOnly Property MessageDialogDefaultTitle() As String
        Get
            Return dramevel.bi.et.Communication.BExTextPool.BWTextReport("RSOBJS_DIALOGTEXTS", "901", "Error Messages")
        End Get
    End Property

    Public Class cAttributes
        Public Const cREPORTNAME As String = "program"
        Public Const cREPKEY As String = "key"
        Public Const cBEXTEXTKEY As String = "bextextkey"
        Public Const cKEY As String = "localkey"
        Public Const cMsgClass As String = "msgclass"
        Public Const cMsgNo As String = "msgno"
    End Class
End Class
End Namespace
