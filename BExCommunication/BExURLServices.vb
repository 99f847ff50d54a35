' Turns requests for BEx objects, the broadcaster, portal export, 3.x services and documentation
' topics into URLs, mostly by asking the backend, and opens such URLs through BExGlobal.Execute.
' Each public Launch or Export method calls its matching Construct method. It returns False when
' the URL is null or empty, and otherwise passes the URL to LaunchWebBrowser. Each Construct
' method forwards to a private InBackend method, which sends an action code from GET_URL_ACTION,
' the object type string, the technical name and the extra query string to RSWAD_URL_GET, then
' returns the URL read back from it. Return code, message type, messages and any RFC exception
' reach the caller through the ByRef e_ parameters instead of being thrown. Documentation URLs are
' fetched once per topic and kept in a shared table.
Imports BExGlobal = dramevel.bi.et.common.BExGlobal

'! summary: Diese Klasse bündelt alle Backend-Verbindungen, die sich um URLs kümmern.
Public Class BExURLServices


    ''' <summary>
    ''' Action codes passed as the first argument of RSWAD_URL_GET; each private backend method
    ''' picks exactly one of them, so this string is what tells the backend which kind of URL to
    ''' build.
    ''' </summary>
    Public Class GET_URL_ACTION
        Public Const cACTION_CONSTRUCT_START_URL As String = "CONSTRUCT_START_URL"
        Public Const cACTION_CONSTRUCT_START_URL_3x As String = "CONSTRUCT_START_URL_3x"
        Public Const cACTION_CONSTRUCT_BROADCAST_START_URL As String = "CONSTRUCT_BROADCAST_START_URL"
        Public Const cACTION_CONSTRUCT_EXPORT_INTO_PORTAL_URL As String = "CONSTRUCT_PORTAL_EXPORT_URL"
    End Class

    ''' <summary>
    ''' Konstruiert eine URL, mit UrlService
    ''' </summary>
    ''' <param name="iService"></param>
    ''' <param name="iSuffix"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConstructURL3x(Optional ByVal iService As UrlService = UrlService.HttpxBExDefault, Optional ByVal iSuffix As String = "", _
                                 Optional ByRef e_subrc As Integer = -99, _
                                 Optional ByRef e_max_message_type As String = "", _
                                 Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
                                 Optional ByRef e_exception As Exception = Nothing) As String
        ' Assigning to the function name returns the backend result directly: a URL on success,
        ' Nothing on an RFC failure, with e_exception then holding the caught exception. Unlike
        ' the other public entry points, e_subrc defaults to -99 here rather than 0.
        ConstructURL3x = ConstructURL3xInBackend(iService, iSuffix, e_subrc, e_max_message_type, e_t_messages, e_exception)
    End Function


    ''' <summary>
    ''' Start the default browser and open iTechname in startUrl. 
    ''' </summary>
    ''' <param name="iObjType">Enumeration, which describes the BEx Object type.</param>
    ''' <param name="iTechname">String, which describes the technical name.</param>
    ''' <param name="iAdditionalQueryString"></param>
    ''' <param name="e_subrc">subrc from backend if something went wrong</param>
    ''' <param name="e_max_message_type">highest returned message type. See BAPI_MESSAGE_GETDETAIL</param>
    ''' <param name="e_t_messages">error messages from backend.</param>
    ''' <returns>False if something went wrong.</returns>
    ''' <remarks></remarks>
    Public Shared Function LaunchObjectInBrowser(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
            Optional ByVal iAdditionalQueryString As String = "", _
            Optional ByRef e_subrc As Integer = 0, _
            Optional ByRef e_max_message_type As String = "", _
            Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing) As Boolean

        ' ConstructStartURL strips one leading "&" from the query string before asking the
        ' backend; on an RFC failure it returns Nothing, which the next line turns into False.
        Dim lUrl As String = BExURLServices.ConstructStartURL(iObjType, iTechname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages)
        ' In VB a string compared with Nothing is also equal when it is "", so both checks catch
        ' the same cases; no browser is started without a URL, and the reason is left in the ByRef
        ' outputs.
        If lUrl = Nothing OrElse lUrl = "" Then Return False
        ' The result is whatever LaunchWebBrowser returns, which is True once Execute has returned
        ' without throwing.
        Return BExURLServices.LaunchWebBrowser(lUrl)

    End Function


    ''' <summary>
    ''' Startet einen Broadcaster
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTEchname"></param>
    ''' <param name="iAdditionalQueryString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LaunchBroadcasterForObjectInBrowser(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTEchname As String, _
             Optional ByVal iAdditionalQueryString As String = "", _
             Optional ByRef e_subrc As Integer = 0, _
             Optional ByRef e_max_message_type As String = "", _
             Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
             Optional ByRef e_exception As Exception = Nothing) As Boolean

        ' Unlike the start URL path, the query string is not checked for a leading "&" here, so it
        ' reaches the backend exactly as the caller gave it.
        Dim lUrl As String = BExURLServices.ConstructBroadCastStartURL(iObjType, iTEchname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages, e_exception)
        ' A null or empty URL means the backend gave none or the RFC call failed, in which case
        ' e_exception is set; the caller only sees False and must read the ByRef outputs for
        ' details.
        If lUrl = Nothing OrElse lUrl = "" Then Return False

        Return BExURLServices.LaunchWebBrowser(lUrl)
    End Function


    ''' <summary>
    ''' Exportiert ein Obejkt in das Portal
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTEchname"></param>
    ''' <param name="iAdditionalQueryString"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ExportObjectIntoPortalContentDirectory(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTEchname As String, _
               Optional ByVal iAdditionalQueryString As String = "", _
               Optional ByRef e_subrc As Integer = 0, _
               Optional ByRef e_max_message_type As String = "", _
               Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
               Optional ByRef e_exception As Exception = Nothing) As Boolean

        ' Same flow as LaunchBroadcasterForObjectInBrowser, but the URL comes from the portal
        ' export action and one leading "&" is removed from the query string first; this method
        ' does nothing beyond opening the returned URL.
        Dim lUrl As String = BExURLServices.ConstructExportObjectintoPortalContentDirectoryURL(iObjType, iTEchname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages, e_exception)
        If lUrl = Nothing OrElse lUrl = "" Then Return False

        Return BExURLServices.LaunchWebBrowser(lUrl)
    End Function


    ''' <summary>
    ''' Connstruiert eine URL, die zum Starten von Adhoc bzw. WAD oder RDesigner benötigt wird
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTechname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConstructStartURL(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
        Optional ByVal iAdditionalQueryString As String = "", _
        Optional ByRef e_subrc As Integer = 0, _
        Optional ByRef e_max_message_type As String = "", _
        Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
        Optional ByRef e_exception As Exception = Nothing) As String

        ' Nothing compares equal to String.Empty in VB, so a null query string skips this block
        ' and is handed to the backend as Nothing.
        If iAdditionalQueryString <> String.Empty Then
            If iAdditionalQueryString.StartsWith("&") Then
                System.Diagnostics.Trace.WriteLine("BExURLServices.ConstructStartURL: Invalid Query String: " + iAdditionalQueryString)
                ' Only one character is removed and the parameter is ByVal, so the caller's string
                ' is unchanged; for example "&a=1&b=2" becomes "a=1&b=2", while "&&x" becomes
                ' "&x".
                iAdditionalQueryString = iAdditionalQueryString.Substring(1) ' avoid errors...
            End If
        End If

        ' Any RFC failure comes back here as Nothing, with the exception in e_exception rather
        ' than thrown.
        Return ConstructStartURLInBackend(iObjType, iTechname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages, e_exception)

    End Function

    ''' <summary>
    ''' Konstruiert eine URL für den Broadcaster-Aufruf
    ''' </summary>
    ''' <apram name="iObjType"></apram>
    ''' <apram name="iTechname"></apram>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConstructBroadCastStartURL(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
    Optional ByVal iAdditionalQueryString As String = "", _
    Optional ByRef e_subrc As Integer = 0, _
    Optional ByRef e_max_message_type As String = "", _
    Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
    Optional ByRef e_exception As Exception = Nothing) As String

        ' No query string cleanup happens on this path; the broadcaster backend method receives
        ' the text unchanged.
        Return ConstructBroadCastStartURLInBackend(iObjType, iTechname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages, e_exception)

    End Function

    ''' <summary>
    ''' Connstruiert eine URL, die zum Exportieren ins Portal benötigt wird
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTechname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function ConstructExportObjectintoPortalContentDirectoryURL(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
        Optional ByVal iAdditionalQueryString As String = "", _
        Optional ByRef e_subrc As Integer = 0, _
        Optional ByRef e_max_message_type As String = "", _
        Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
        Optional ByRef e_exception As Exception = Nothing) As String

        ' Identical cleanup to ConstructStartURL, including the same trace text, so log entries
        ' from both methods look alike.
        If iAdditionalQueryString <> String.Empty Then
            If iAdditionalQueryString.StartsWith("&") Then
                System.Diagnostics.Trace.WriteLine("BExURLServices.ConstructStartURL: Invalid Query String: " + iAdditionalQueryString)
                iAdditionalQueryString = iAdditionalQueryString.Substring(1) ' avoid errors...
            End If
        End If

        Return ConstructExportObjectintoPortalContentDirectoryURLInBackend(iObjType, iTechname, iAdditionalQueryString, e_subrc, e_max_message_type, e_t_messages, e_exception)
    End Function

    ''' <summary>
    ''' Start the specified filename in the browser. Should work for ALL browser.
    ''' </summary>
    ''' <param name="iUrl">Local path to something or a WWW-URL which should be opened.</param>
    ''' <returns>false if launching the url was not possible</returns>
    ''' <remarks></remarks>
    Public Shared Function LaunchWebBrowser(ByVal iUrl As String, Optional ByVal iBrowserSessionHandle As Integer = 1) As Boolean
        ' The URL is handed to BExGlobal.Execute with the "open" verb, no extra arguments and a
        ' normal window state; its outcome is not inspected, so the method reports True whenever
        ' Execute returns without an exception.
        BExGlobal.Execute(iUrl, "", "", 0, "open", BExGlobal.tShowWindow.swNormal)
        Return True
    End Function

    ''' <summary>
    ''' Documentation topics for GetDocuUrl, which sends the member name in upper case as the TOPIC
    ''' parameter; renaming a member therefore changes what the backend is asked for, e.g. XLAError
    ''' is sent as "XLAERROR".
    ''' </summary>
    Enum BExTopic
        QDGeneral
        XLAGeneral
        XLASystemInfo
        XLAGlobalSettings
        XLAChaProperties
        XLAQueryProperties
        XLADesignButton
        XLAError
        XLAKyfProperties
        XLADesignNavPane
        XLADesignGrid
        XLADesignDropDown
        XLADesignCondition
        XLADesignException
        XLADesignFilter
        XLADesignText
        XLADesignRADIO
        XLADesignMessage
        XLADesignCheckbox
        XLADesignDataProv
        XLADesignWorkbook
        XLACondition
        RDesignerGeneral
        WADGeneral
        SELGeneral
        SELMainDialog
        SELSettingsDialog
        SELSearchView
        SystemProperties
        AnalysisGridProperties
        Properties
        _ExceptionsPopup
        ClientPropertiesDialogKF
        bilInstallation
        ERR
        docu_analysis_edit
        CustomizeBEx
        ProvProperties
        CharacteristicProperties
        Attributes
        AnalysisInWorkbookProperties
        EditFilterProperties
        CreateNavigationPane
        AddInGui
        BExA
        RradioProperties
        DialogBoxDisplayOfDropDownBox
        Add_Help_BExButtonPropertyDialog
        cDefaultDialogs
        DisplayAttr
        VariableScreen
        Documentation
        SELECTOR
        SELECTOR_FORM
        SELECTOR_SETTINGS
        SELECTOR_SEARCHVIEW
    End Enum

    ''' <summary>
    ''' The browser a caller asks LaunchWebBrowser for.
    ''' </summary>
    Enum BExBrowserType
        bwtSAP
    End Enum

    ''' <summary>
    ''' Cache of documentation URLs keyed by BExTopic, filled only by GetDocuUrl; it is shared by
    ''' all callers and entries are never removed, so a URL fetched once is reused for the rest of
    ''' the process.
    ''' </summary>
    Private Shared psDocuUrl As New Collections.Hashtable
    ''' <summary>
    ''' Liefert die URL zur Angegebenen Doku. Wenn nötig zuerst das Backend befragen
    ''' </summary>
    ''' <param name="iTopic">BExTopic</param>
    ''' <param name="e_max_message_type"></param>
    ''' <param name="e_t_messages"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetDocuUrl(ByVal iTopic As BExTopic, _
    Optional ByRef e_max_message_type As String = "", _
        Optional ByRef e_t_messages As RSR_XLS_RFC.BICS_PROV_T_MESSAGE = Nothing) As String

        ' The name/value pairs added to lParameter are sent as one string, its ToString result, in
        ' the RSR_NET_INTERFACE call.
        Dim lParameter As New dramevel.bi.et.common.BExParameter
        Dim lUrl As String

        ' Only a cache miss contacts the backend; a hit returns the stored URL at once and leaves
        ' e_t_messages untouched.
        If Not psDocuUrl.Contains(iTopic) Then
            ' Backend abfragen
            Dim lC As String = iTopic.ToString.ToUpper

            ' The request consists of three pairs: application SERVICES, command DOCU_URL and the
            ' upper-cased topic name.
            lParameter.Add("APPLICATION", "SERVICES")
            lParameter.Add("CMD", "DOCU_URL")
            lParameter.Add("TOPIC", lC)

            Try
                ' lUrl is passed in the second position and read afterwards as the answer; the
                ' positions given Nothing are not read back.
                CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lParameter.ToString, lUrl, Nothing, e_t_messages, Nothing)
            Catch ex As SAP.Connector.RfcAbapException
                ' Both RFC exception kinds are wrapped in CommunicationError and thrown, unlike
                ' the RSWAD methods below, which report failures through e_exception and return
                ' Nothing.
                Throw New CommunicationError(ex)
            Catch ex As SAP.Connector.RfcSystemException
                Throw New CommunicationError(ex)
            End Try

            ' A null answer also compares equal to "" in VB, so both null and empty replies get
            ' the fixed default documentation address.
            If lUrl = "" Then
                lUrl = "http://www.docs.example"
            End If
            ' Every occurrence of the exact text is removed, but only the name=value pair itself,
            ' so a neighbouring separator stays: "a?x=1&IWB_INDUSTRY=SAP_BW" becomes "a?x=1&".
            lUrl = lUrl.Replace("IWB_INDUSTRY=SAP_BW", "")
            ' The cleaned URL is cached, so the fallback and Replace run once per topic;
            ' Hashtable.Add would throw on an existing key, which the Contains check above rules
            ' out within one call.
            psDocuUrl.Add(iTopic, lUrl)
        End If

        ' Hashtable holds Object values, so the stored URL is converted back to String on the way
        ' out.
        Return CType(psDocuUrl.Item(iTopic), String)


    End Function

#Region "Backend Communication"

    ''' <summary>
    ''' Wraps an RFC exception caught in GetDocuUrl with the fixed message "AbapException", keeping
    ''' the original as InnerException; the Friend constructor limits creation to this assembly.
    ''' </summary>
    Public Class CommunicationError
        Inherits Exception
        Friend Sub New(ByVal iException As Exception)
            MyBase.New("AbapException", iException)
        End Sub
    End Class


    ''' <summary>
    ''' Konstruiert eine URL, mit UrlService
    ''' </summary>
    ''' <param name="iService"></param>
    ''' <param name="iSuffix"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConstructURL3xInBackend(iService As UrlService, iSuffix As String, _
                         Optional ByRef e_subrc As Integer = 0, _
                         Optional ByRef e_max_message_type As String = "", _
                         Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
                         Optional ByRef e_exception As Exception = Nothing) As String

        ' The 3.x action sends empty object type and object name; only iSuffix travels to the
        ' backend, as the add-on URL parameter.
        Dim lAction As String = GET_URL_ACTION.cACTION_CONSTRUCT_START_URL_3x
        Dim lObjtype As String = ""
        Dim lObjname As String = ""
        Dim lAdd_url_parameter As String = iSuffix
        Dim lToolcall As String = "CONSTRUCT_START_URL_3X"
        Dim lUrlService As String = ""
        Dim lURL As String = ""
        ' A message table is created when the caller passed none, so the RFC call always gets one
        ' to fill; since the parameter is ByRef, the caller receives the new table too.
        If e_t_messages Is Nothing Then _
            e_t_messages = New RSWAD.BICS_PROV_T_MESSAGE()
        Try
            ' The URL is read back from lURL once the call returns; e_subrc, e_max_message_type
            ' and e_t_messages are passed straight through to the caller's variables.
            CommunicationFactory.RSWAD.RSWAD_URL_GET(lAction, lObjtype, lObjname, lAdd_url_parameter, lToolcall, lUrlService, lURL, e_subrc, e_max_message_type, e_t_messages)
            Return lURL
        Catch ex As SAP.Connector.RfcException
            Trace.WriteLine("BExURLServices.ConstructBroadCastStartURLInBackend: " & ex.Message)
            lURL = Nothing
            ' Failure is reported by storing the exception in e_exception and returning Nothing,
            ' which the public callers treat as no URL.
            e_exception = ex
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Konstruiert eine URL, die zum Starten von Adhoc bzw. WAD oder RDesigner benötigt wird
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTechname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConstructBroadCastStartURLInBackend(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
     Optional ByVal iAdditionalQueryString As String = "", _
     Optional ByRef e_subrc As Integer = 0, _
     Optional ByRef e_max_message_type As String = "", _
     Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
     Optional ByRef e_exception As Exception = Nothing) As String

        ' Broadcaster action with the toolcall "BROADCASTER_START"; ObjType2ObjTypeString turns
        ' the object type enumeration into the string form the backend call expects.
        Dim lAction As String = GET_URL_ACTION.cACTION_CONSTRUCT_BROADCAST_START_URL
        Dim lObjtype As String = dramevel.bi.et.common.BExObjects.BExObjectConversions.ObjType2ObjTypeString(iObjType)
        Dim lObjname As String = iTechname
        Dim lAdd_url_parameter As String = ""
        Dim lToolcall As String = "BROADCASTER_START"
        Dim lUrlService As String = ""
        Dim lURL As String = ""
        If e_t_messages Is Nothing Then _
            e_t_messages = New RSWAD.BICS_PROV_T_MESSAGE()
        Try
            ' The query string is passed unchanged, with no "&" cleanup on this path.
            lAdd_url_parameter = iAdditionalQueryString
            CommunicationFactory.RSWAD.RSWAD_URL_GET(lAction, lObjtype, lObjname, lAdd_url_parameter, lToolcall, lUrlService, lURL, e_subrc, e_max_message_type, e_t_messages)
            Return lURL
        Catch ex As SAP.Connector.RfcException
            Trace.WriteLine("BExURLServices.ConstructBroadCastStartURLInBackend: " & ex.Message)
            lURL = Nothing
            e_exception = ex
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Konstruiert eine URL, die zum Starten von Adhoc bzw. WAD oder RDesigner benötigt wird
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTechname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConstructExportObjectintoPortalContentDirectoryURLInBackend(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
     Optional ByVal iAdditionalQueryString As String = "", _
     Optional ByRef e_subrc As Integer = 0, _
     Optional ByRef e_max_message_type As String = "", _
     Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
     Optional ByRef e_exception As Exception = Nothing) As String

        ' Portal export uses its own action code but sends the same toolcall text as the
        ' broadcaster start.
        Dim lAction As String = GET_URL_ACTION.cACTION_CONSTRUCT_EXPORT_INTO_PORTAL_URL
        Dim lObjtype As String = dramevel.bi.et.common.BExObjects.BExObjectConversions.ObjType2ObjTypeString(iObjType)
        Dim lObjname As String = iTechname
        Dim lAdd_url_parameter As String = ""
        Dim lToolcall As String = "BROADCASTER_START"
        Dim lUrlService As String = ""
        Dim lURL As String = ""
        If e_t_messages Is Nothing Then _
            e_t_messages = New RSWAD.BICS_PROV_T_MESSAGE()
        Try
            ' Here the query string has already lost a leading "&" in
            ' ConstructExportObjectintoPortalContentDirectoryURL.
            lAdd_url_parameter = iAdditionalQueryString
            CommunicationFactory.RSWAD.RSWAD_URL_GET(lAction, lObjtype, lObjname, lAdd_url_parameter, lToolcall, lUrlService, lURL, e_subrc, e_max_message_type, e_t_messages)
            Return lURL
        Catch ex As SAP.Connector.RfcException
            Trace.WriteLine("BExURLServices.ConstructBroadCastStartURLInBackend: " & ex.Message)
            lURL = Nothing
            e_exception = ex
            Return Nothing
        End Try
    End Function


    ''' <summary>
    ''' Konstruiert eine URL, die zum Starten von Adhoc bzw. WAD oder RDesigner benötigt wird
    ''' </summary>
    ''' <param name="iObjType"></param>
    ''' <param name="iTechname"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ConstructStartURLInBackend(ByVal iObjType As dramevel.bi.et.common.BExObjects.BExObjectType, ByVal iTechname As String, _
     ByVal iAdditionalQueryString As String, _
     Optional ByRef e_subrc As Integer = 0, _
     Optional ByRef e_max_message_type As String = "", _
     Optional ByRef e_t_messages As RSWAD.BICS_PROV_T_MESSAGE = Nothing, _
     Optional ByRef e_exception As Exception = Nothing) As String

        ' The start URL action sends an empty toolcall and URL service, so only the object type,
        ' technical name and query string describe the requested target.
        Dim lAction As String = GET_URL_ACTION.cACTION_CONSTRUCT_START_URL
        Dim lObjtype As String = dramevel.bi.et.common.BExObjects.BExObjectConversions.ObjType2ObjTypeString(iObjType)

        Dim lObjname As String = iTechname
        Dim lAdd_url_parameter As String = iAdditionalQueryString
        Dim lToolcall As String = ""
        Dim lUrlService As String = ""
        Dim lURL As String = ""
        If e_t_messages Is Nothing Then _
            e_t_messages = New RSWAD.BICS_PROV_T_MESSAGE()
        ' dem Zugriff auf einen uninitialisierten RSWAD-FormatBuffer entgegentreten.
        Try
            ' Unlike the other backend methods, the success return sits after the Try block, so
            ' lURL is returned at the end of the method.
            CommunicationFactory.RSWAD.RSWAD_URL_GET(lAction, lObjtype, lObjname, lAdd_url_parameter, lToolcall, lUrlService, lURL, e_subrc, e_max_message_type, e_t_messages)

        Catch ex As SAP.Connector.RfcException
            Trace.WriteLine("BExURLServices.ConstructStartUrlInBackend: " & ex.Message)
            lURL = Nothing
            e_exception = ex
            ' An RFC failure leaves the method here with Nothing and the exception in e_exception;
            ' other exception types are not caught.
            Return Nothing
        End Try

        Return lURL
    End Function
#End Region

    ''' <summary>
    ''' Built locally without a backend call: the Web Dynpro prefix of the current connection
    ''' followed by a fixed logon path whose redirectURL value is already percent-encoded, so it can
    ''' be appended as is without further escaping.
    ''' </summary>
    Public Shared ReadOnly Property PlanningWorkbenchUrl() As String
        Get
            Dim lUrl As String = CommunicationFactory.SAPConnection.WebDynproUrlPrefix & _
                "/logon/logonServlet?redirectURL=%2Fwebdynpro%2Fdispatcher%2Fsap.com%2Fbi%7Eplan%7Eworkbench1%2FModeler"
            Return lUrl
        End Get
    End Property
End Class
