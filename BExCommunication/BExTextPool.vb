Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.BExDeSerHelpers
Imports System.IO
Imports System.Threading
Imports System.Xml

''' <summary>
''' All members are Shared, and the private constructor prevents instances. Texts live in one
''' Hashtable keyed "CLASS^OBJECT^KEY", for example "MESG^R9^001", and are mirrored to one XML
''' file per language.
''' </summary>
Public Class BExTextPool
    ''' <summary>
    ''' Member names are sent as the message class through ToString, so renaming one changes the
    ''' cache key.
    ''' </summary>
    Public Enum EnumMessageClasses
        R9 'Bex message class named "R9" instead of "RSR"
    End Enum

    ''' <summary>
    ''' Values equal the private DOCU and HTML members, so BWTextLong hands them to CacheAccess
    ''' as text classes. ASCII reads DOCU keys with "&amp;Vn&amp;" placeholders; HTML reads HTML
    ''' keys with "&amp;amp;Vn&amp;amp;".
    ''' </summary>
    Public Enum EnumMessageType
        ASCII = EnumTextTLOGO.DOCU
        HTML = EnumTextTLOGO.HTML
        Message = EnumTextTLOGO.HTML
        longtext = EnumTextTLOGO.DOCU
        Assistant = EnumTextTLOGO.DOCU
    End Enum

    ''' <summary>
    ''' Order and names carry meaning. The ordinal indexes the placeholder formats in
    ''' ReplaceParameters and the "&lt;= PROG" test, and ToString gives the first token of every
    ''' cache key. EnumMessageType reuses the DOCU and HTML values.
    ''' </summary>
    Private Enum EnumTextTLOGO
        MESG ' GT_WHERE_USED msg class
        TABU 'BW 3.x
        PROG
        DOCU
        HTML
    End Enum

    ''' <summary>
    ''' Names are used through ToString as the report name in PROG keys.
    ''' </summary>
    Public Enum EnumTextpools
        SAPLRRSV
        RSZTEXTS
        RSR_BEXANALYZER_TEXT
        R9Q
    End Enum


    ''' <summary>
    ''' Raised on whichever thread built the cache.
    ''' </summary>
    Public Shared Event TextCacheCreated()

#Region "Members"

    'File system cache for use cases without server connection (e.g. framework, BEx Workbench, R/3 Variables):

    'Server cache read from the server through BAPI BAPI_GETTEXTS
    Private Const cCacheName As String = "BExTexts"
    Public Const cLangUnknown As String = "??"
    ''' <summary>
    ''' Resolves to bw\COMMON\texts under the user's temp folder. The shared constructor creates
    ''' it.
    ''' </summary>
    Private Shared ReadOnly mCachePath As String = System.IO.Path.Combine(System.IO.Path.GetTempPath, "bw\COMMON\texts")

    'Server cache from the server
    Private Shared mCache As New Hashtable()
    Private Shared mCacheVersion As String
    Private Shared mCacheLoaded As Boolean

    'name of version file used inside client
    Private Shared mCacheVersionFileName As String
    Private Shared mCacheFileName As String
    Private Shared mXml As System.Xml.Serialization.XmlSerializer
    Private Shared mXmlData As MEMBERS

    'Asynchroneous file system write
    Private Shared mCacheFileWriteThread As Thread
    ''' <summary>
    ''' Used only as a lock guarding the writer thread field and the file write.
    ''' </summary>
    Private Shared ReadOnly mSyncWritingCache As New TextEntry()

    'To debugging purposes it's possible to show the text keys and generate a infos of missing texts
    Private Shared smShowTextKeys As Boolean = False
    Private Shared smShowMissingTextKeys As Boolean = False
    Private Shared smCountTextLength As Boolean = False
    Private Shared smAlwaysShowDefalutTexts As Boolean = False
    Private Shared smFillToTheMaxLength As Boolean = False
    Private Shared smWriteTextsTrace As Boolean = False
    Private Shared smLocalFileNameForTextsTrace As String = ""
    Private Shared smBrakeOnMissingTexts As Boolean = False

    'Variables for text extension
    Private Shared smLanguageRatio8 As Integer = 140
    Private Shared smLanguageRatio50 As Integer = 130
    Private Shared smLanguageRatio80 As Integer = 125

    'cache key
    Private Const cCacheKey2TokenFormat As String = "{0}^{1}"
    Private Const cCacheKey3TokenFormat As String = "{0}^{1}^{2}"
    ''' <summary>
    ''' The server uses "/" instead; keys are converted on the way in and out.
    ''' </summary>
    Private Const cCacheKeySeparatorChar As Char = "^"c
    Public Const MenuSeparator As String = "%/%"
#End Region

#Region "Init"
    Private Sub New()
    End Sub

    Shared Sub New()
        ' The region code, not the logon language, picks the initial file names.
        ' CheckAfterLogin later switches them to the logon language.
        Dim iLanguage As String = System.Globalization.RegionInfo.CurrentRegion.Name
        BExFileServices.CreatePathFull(mCachePath)
        FileNameInit(iLanguage)
        mXml = New BExTextPoolMembersSerializer()
        ' Each switch is read in its own Try, so a bad registry value leaves only that switch
        ' at its default.
        Try
            smShowTextKeys = BExRegistryServices.RegistryGetBool("Common", "SHOWTEXTKEYS", False)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smShowMissingTextKeys = BExRegistryServices.RegistryGetBool("Common", "SHOWMISSINGTEXTKEYS", False)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smCountTextLength = BExRegistryServices.RegistryGetBool("Common", "COUNTTEXTLENGTH", False)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smAlwaysShowDefalutTexts = BExRegistryServices.RegistryGetBool("Common", "ALWAYSSHOWDEFAULTTEXTS", False)
        Catch ex As Exception
        End Try
        Try
            smFillToTheMaxLength = BExRegistryServices.RegistryGetBool("Common", "FILLTOTHEMAXLENGTH", False)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smWriteTextsTrace = BExRegistryServices.RegistryGetBool("Common", "WRITETEXTSTRACE", False)
            ' The file is deleted at startup so each run starts a fresh CSV. If the registry
            ' read throws, neither the flag nor the file name is set.
            smLocalFileNameForTextsTrace = BExFileServices.GetTempPathFN() & "BExTexts.csv"
            BExFileServices.RemoveFileForcedFN(smLocalFileNameForTextsTrace)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smBrakeOnMissingTexts = BExRegistryServices.RegistryGetBool("Common", "BREAKONMISSINGTEXTS", False)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smLanguageRatio8 = BExRegistryServices.RegistryGetInt("Common", "LANGUAGERATIO8", 140)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smLanguageRatio50 = BExRegistryServices.RegistryGetInt("Common", "LANGUAGERATIO50", 130)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
        Try
            smLanguageRatio80 = BExRegistryServices.RegistryGetInt("Common", "LANGUAGERATIO80", 125)
        Catch ex As Exception
            Trace.WriteLine(ex.Message)
            Trace.Flush()
        End Try
    End Sub

    Public Shared Sub FileNameInit(ByVal iLanguage As String)
        Dim cNewVersionFileName As String
        Dim lCacheFileNameBase As String = System.IO.Path.Combine(mCachePath, BExTextPool.cCacheName & "_" & iLanguage)
        cNewVersionFileName = lCacheFileNameBase & "_Version.txt"
        ' Only a different language resets the loaded flag and the file names; a repeat call
        ' with the same language keeps the texts in memory. For "DE" the files are
        ' BExTexts_DE.xml and BExTexts_DE_Version.txt under mCachePath.
        If cNewVersionFileName <> mCacheVersionFileName Then
            mCacheLoaded = False
            mCacheVersionFileName = cNewVersionFileName
            mCacheFileName = lCacheFileNameBase & ".xml"
        End If
    End Sub

#End Region

#Region "Check and refresh caches"

    Private Shared ReadOnly Property IsConnected() As Boolean
        Get
            Return CommunicationFactory.Connected
        End Get
    End Property

    ''' <summary>
    ''' Both the XML and the version file must exist; either one alone counts as no cache.
    ''' </summary>
    Public Shared ReadOnly Property IsCacheFileAvailable() As Boolean
        Get
            If Not File.Exists(mCacheFileName) OrElse Not File.Exists(mCacheVersionFileName) Then
                Return False
            End If
            Return True
        End Get
    End Property

    ''' <summary>
    ''' Checks if the caches are up to date and refreshes them if necessary. This is done after login only!
    ''' </summary>
    ''' <param name="iVersion">Version string returned by the RFC login</param>
    ''' <param name="iLanguage">Language of the synchronous logon (as it depends on the languge being logged on, not necessarily the same as Thread.CurrentThread.CurrentCulture.TwoLetterISOLanguageName)</param>
    ''' <returns>True for success and refresh ok or no refresh necessary, false for a refresh error</returns>
    ''' <remarks>This method calls GetCache which might raise exceptions. In case the exception is not handled here the exception is rethrown to the caller for error handling. Text cache errors are severe and not recoverable and should be handled as such (e.g. application exit).</remarks>
    Public Shared Function CheckAfterLogin(ByVal iVersion As String, ByVal iLanguage As String, ByVal itText30 As dramevel.bi.et.Communication.RZX0.RSZ_X_CONTROL_TEXTTable) As Boolean
        Dim cNewVersion As Boolean, cRefresh As System.Boolean
        'Initialize name of the version and cache files
        FileNameInit(iLanguage)

        ' Kept so CacheFileWriteInternal writes it into the version file alongside the new
        ' cache.
        mCacheVersion = iVersion
        If Not File.Exists(mCacheFileName) Then
            cRefresh = True
        End If
        ' A missing version file forces a rebuild even when the XML exists.
        If Not cRefresh AndAlso File.Exists(mCacheVersionFileName) Then
            Dim lStreamReader As StreamReader = File.OpenText(mCacheVersionFileName)
            Dim cCacheVersion As String = lStreamReader.ReadLine()
            lStreamReader.Close()
            ' The stored version is compared character by character with the server version.
            ' The cache is rebuilt only when the stored one sorts lower; an equal or higher
            ' stored version keeps the existing file.
            cNewVersion = StrComp(cCacheVersion, mCacheVersion) < 0
            If cNewVersion Then cRefresh = True
        Else
            cRefresh = True
        End If
        If cRefresh Then
            Dim cThread As Boolean = False
            mCacheLoaded = False
            ' A version that sorts below "40", such as "35", builds the cache from the 3.x
            ' caption table passed in. Any other version fetches from the server.
            If StrComp(iVersion, "40") < 0 Then
                CacheCreateFrom30(itText30)
            Else
                If cThread Then
                    CacheCreateThreaded()
                Else
                    CacheCreate()
                End If
            End If
        End If
        ' Every path that returns gives True. Errors from the cache build reach the caller as
        ' exceptions.
        Return True
    End Function

    'GetServerTexts can be requested in .KEY format and update cache by request
    Private Shared Function GetServerTexts(Optional ByVal iKey As String = "") As XmlTextReader
        ' Returns Nothing without a connection or on a server below NetWeaver 7.0, and
        ' CacheAddEntries treats Nothing as no entries. An empty key asks for the whole text
        ' set.
        If Not IsConnected OrElse Not CommunicationFactory.SAPConnection.IsNW70ServerOrHigher Then
            Return Nothing
        End If

        Dim cParameter As New BExParameter
        Dim cExportText As String
        Dim cExportMessage As RSR_XLS_RFC.BICS_PROV_T_MESSAGE
        Dim lXmlDoc As New Xml.XmlDocument
        ' No DTD or external resource named in the server reply is resolved.
        lXmlDoc.XmlResolver = Nothing
        cParameter.Add("APPLICATION", "SERVICES")
        cParameter.Add("CMD", "GET_TEXTS")
        cParameter.Add("KEY", iKey)
        Try
            CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(cParameter.ToString(), cExportText, Nothing, cExportMessage, Nothing)
        Catch ex As Global.SAP.Connector.RfcException
            Trace.WriteLine("BExTextPool.GetServerTexts: " & ex.Message)
            Trace.Flush()
        End Try
        If cExportText <> "" Then
            cExportText = BExFileServices.StripBOM(cExportText)
            lXmlDoc.LoadXml(cExportText)
            ' Only the first MEMBERS element goes to the deserializer. A reply without one
            ' makes Item(0) Nothing and the call throws.
            Dim cMemberNodeColl As System.Xml.XmlNodeList = lXmlDoc.GetElementsByTagName("MEMBERS")
            Dim XmlReader As New XmlTextReader(cMemberNodeColl.Item(0).OuterXml, XmlNodeType.Element, Nothing)
            XmlReader.XmlResolver = Nothing
            Return XmlReader
        End If

    End Function

    'Create cache from server (asynchroneously)
    Private Shared Sub CacheCreateThreaded()
        Dim TextEntryThread As New Thread(AddressOf CacheCreate)
        TextEntryThread.Name = "TextEntry::CacheCreateThreaded - Creating cache"

        TextEntryThread.Start()
        Thread.Sleep(10)
    End Sub

    'Create cache from server (synchroneously)
    Private Shared Sub CacheCreate()
        Dim cRaiseEvent As Boolean
        Dim cTextXmlReader As XmlTextReader
        ' Fetch and refill run under the cache lock, so CacheFileRead and the writer's
        ' snapshot never see the table half rebuilt.
        SyncLock mCache.SyncRoot
            cTextXmlReader = GetServerTexts()
            If cTextXmlReader Is Nothing Then
                Return
            End If
            mCache.Clear()
            cRaiseEvent = CacheAddEntries(cTextXmlReader, False)
            mCacheLoaded = True
        End SyncLock
        ' Raised only when server entries were added, and only after the lock is released.
        If cRaiseEvent Then
            RaiseEvent TextCacheCreated()
        End If
        CacheFileWriteThreaded()
    End Sub

    Private Shared Sub CacheCreateFrom30(ByVal itText As dramevel.bi.et.Communication.RZX0.RSZ_X_CONTROL_TEXTTable)
        mCache.Clear()
        Dim cCachedText As TextEntry
        For Each lText30 As dramevel.bi.et.Communication.RZX0.RSZ_X_CONTROL_TEXT In itText
            'LEVERAGE: "TEXTID" / "Class" is coming along always with "_" and no object class
            cCachedText = New TextEntry()
            ' Same key shape as BWText ("TABU^_^TARGETID"), so 3.x captions are read through
            ' BWText. A duplicate TARGETID makes Hashtable.Add throw.
            cCachedText.Key = CacheKeyCreate(EnumTextTLOGO.TABU, "_", lText30.TARGETID)
            cCachedText.Text = lText30.CAPTION
            mCache.Add(cCachedText.Key, cCachedText)
        Next
        mCacheLoaded = True
        ' Raised even for an empty table.
        RaiseEvent TextCacheCreated()
        CacheFileWriteThreaded()
    End Sub

    Private Shared Sub CacheFileWriteThreaded()
        SyncLock mSyncWritingCache
            ' Only the latest snapshot gets written: a writer that is still pending is aborted
            ' before a new one starts.
            If Not mCacheFileWriteThread Is Nothing Then
                mCacheFileWriteThread.Abort()
            End If
        End SyncLock

        mCacheFileWriteThread = New Thread(AddressOf CacheFileWrite)
        mCacheFileWriteThread.Name = "TextEntry::CacheFileWriteThreaded - Updating text cache"
        mCacheFileWriteThread.Priority = ThreadPriority.Lowest
        mCacheFileWriteThread.Start()
    End Sub

    Private Shared Sub CacheFileWrite()
        Try
            Dim _TextEntries As TextEntry() = Nothing
            Dim _TextEntry As TextEntry
            Dim _Index As Integer

            ' The delay lets a burst of CacheAppend calls collapse into one file write, since
            ' each new call aborts the waiting writer.
            Thread.Sleep(3000)
            ' The snapshot is taken under the cache lock, so serialization then works on the
            ' array rather than the live table.
            SyncLock mCache.SyncRoot
                ReDim _TextEntries(mCache.Count - 1)
                For Each _TextEntry In mCache.Values
                    _TextEntries(_Index) = _TextEntry
                    _Index += 1
                Next
                mXmlData.TextEntries = _TextEntries
            End SyncLock
            SyncLock mSyncWritingCache
                Try
                    CacheFileWriteInternal()
                Catch ex As ThreadAbortException
                    CacheFileWriteInternal()
                    Thread.ResetAbort()
                End Try
                ' Cleared so a later call does not abort a thread that has finished.
                mCacheFileWriteThread = Nothing
            End SyncLock
        Catch ex As ThreadAbortException
            ' An abort before the write, during the delay or the snapshot, ends the thread
            ' without touching the files.
            Thread.ResetAbort()
        Catch ex As Exception
            'Innocent exception
            Trace.WriteLine("TextEntry::CacheFileWrite - Exception: " & ex.Message & vbCr & ex.ToString())
            Trace.Flush()
        End Try
    End Sub

    ''' <summary>
    ''' Both files are deleted first, and the version file is written only after serialization
    ''' succeeded. After a failed write IsCacheFileAvailable is False and the next login
    ''' rebuilds the cache.
    ''' </summary>
    Private Shared Sub CacheFileWriteInternal()
        If File.Exists(mCacheFileName) Then
            BExFileServices.RemoveFileForcedFN(mCacheFileName)
        End If
        If File.Exists(mCacheVersionFileName) Then
            BExFileServices.RemoveFileForcedFN(mCacheVersionFileName)
        End If

        Dim _XmlWriter As XmlTextWriter = Nothing
        Dim _Writer As StreamWriter = Nothing

        Try
            _XmlWriter = New XmlTextWriter(mCacheFileName, System.Text.Encoding.UTF8)
            mXml.Serialize(_XmlWriter, mXmlData)

            _Writer = File.CreateText(mCacheVersionFileName)
            _Writer.WriteLine(mCacheVersion)
        Catch ex As Exception
            Throw ex
        Finally
            If Not _XmlWriter Is Nothing Then
                _XmlWriter.Close()
            End If
            If Not _Writer Is Nothing Then
                _Writer.Close()
            End If
        End Try
    End Sub

    Private Shared Function CacheFileRead() As Boolean
        SyncLock mCache.SyncRoot
            If Not mCacheLoaded Then
                Dim cReturn As Boolean
                If IsCacheFileAvailable Then
                    Dim cReader As XmlTextReader = New XmlTextReader(mCacheFileName)
                    mCache.Clear()
                    cReturn = CacheAddEntries(cReader, False)
                    cReader.Close()
                Else
                    cReturn = False
                End If
                ' Set even when the files are missing or unreadable, so they are read at most
                ' once per language. Only FileNameInit with a different language clears the
                ' flag.
                mCacheLoaded = True
                Return cReturn
            End If
        End SyncLock
    End Function


    Private Shared Function CacheAddEntries(ByVal iCacheReader As XmlTextReader, ByVal iCheckExisting As Boolean) As Boolean
        Try
            If iCacheReader Is Nothing Then
                Return False
            End If
            Dim _Members As MEMBERS
            Try
                Dim _XmlObj As Object = mXml.Deserialize(iCacheReader)
                _Members = CType(_XmlObj, MEMBERS)
            Catch ex As InvalidCastException
                Return False
            End Try
            Dim currEntry As TextEntry
            For Each currEntry In _Members.TextEntries
                ' Keys from the server or from a file may use "/"; they are stored with "^" so
                ' they match CacheKeyCreate. Any "/" inside an object name is converted too.
                currEntry.Key = currEntry.Key.Replace("/"c, cCacheKeySeparatorChar)
                ' With iCheckExisting, newer entries replace older ones. Without it, a key
                ' already present or repeated in the input makes Add throw; the outer Catch
                ' then returns False and keeps the entries added so far.
                If iCheckExisting Then
                    If mCache.ContainsKey(currEntry.Key) Then
                        mCache.Remove(currEntry.Key)
                    End If
                End If
                mCache.Add(currEntry.Key, currEntry)
            Next
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    Private Shared Function CacheAppend(ByVal iXmlTextReader As XmlTextReader, ByVal iShortKey As String) As Boolean
        CacheAppend = CacheAddEntries(iXmlTextReader, True)
        ' Leaves an entry under the requested group key even when the server returned nothing,
        ' so CacheAccess does not ask again for that group.
        If Not mCache.ContainsKey(iShortKey) Then
            Dim lDummyEntry As New TextEntry(iShortKey, Nothing, False)
            mCache.Add(iShortKey, lDummyEntry)
        End If
        ' Every append schedules a background rewrite of the file cache.
        CacheFileWriteThreaded()
    End Function


    Private Shared Function CacheKeyCreate(ByVal iTextClass As EnumTextTLOGO, ByVal iTextObject As String) As String
        Return String.Format(cCacheKey2TokenFormat, iTextClass.ToString, iTextObject.ToString)
    End Function

    Private Shared Function CacheKeyCreate(ByVal iTextClass As EnumTextTLOGO, ByVal iTextObject As String, ByVal iObjectKey As String) As String
        Return String.Format(cCacheKey3TokenFormat, iTextClass.ToString, iTextObject.ToString, iObjectKey.ToString)
    End Function

    ''' <summary>
    ''' "MESG^R9^001" gives MESG, "R9" and "001". Fewer than three tokens, an unknown class
    ''' name, or an empty object or key returns False. Tokens after the third are ignored.
    ''' </summary>
    Private Shared Function CacheKeySplit(ByVal iCacheKey As String, ByRef eTextClass As EnumTextTLOGO, ByRef eTextObject As String, ByRef eObjectKey As String) As Boolean
        Dim lKeyParts As String() = iCacheKey.Split(cCacheKeySeparatorChar)
        If lKeyParts.Length < 3 Then Return False
        Try
            eTextClass = CType([Enum].Parse(GetType(EnumTextTLOGO), lKeyParts(0)), EnumTextTLOGO)
        Catch ex As Exception
            Return False
        End Try
        eTextObject = lKeyParts(1)
        eObjectKey = lKeyParts(2)
        If eTextObject = String.Empty OrElse eObjectKey = String.Empty Then
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Prefix test on "CLASS^OBJECT^". The trailing separator keeps class "R9" from matching
    ''' "R90". iObjectKey takes no part, so every key of the object matches.
    ''' </summary>
    Private Shared Function isCacheKeyMatch(ByVal iKey As String, ByVal iTextClass As EnumTextTLOGO, ByVal iTextObject As String, ByVal iObjectKey As String) As Boolean
        Dim lGenericKey As String = String.Format(cCacheKey3TokenFormat, iTextClass.ToString, iTextObject.ToString, "")
        If iKey Is Nothing OrElse Not iKey.StartsWith(lGenericKey) Then
            Return False
        End If
        Return True
    End Function


#End Region

    'Get text from cache
    Private Shared Function CacheHit(ByVal iKey As String, ByRef eText As String, ByRef eDocuExists As Boolean) As Boolean
        If mCache.ContainsKey(iKey) Then
            Dim lTextEntry As TextEntry = mCache.Item(iKey)
            ' In Visual Basic Nothing equals "", so the textless entries added by CacheAppend
            ' never count as hits. eDocuExists is only ever set to True, so the caller must
            ' pass it in as False.
            If lTextEntry.Text <> "" Then
                If lTextEntry.DocuExist = "X" Then
                    eDocuExists = True
                End If
                eText = lTextEntry.Text
                Return True
            End If
        End If
        Return False
    End Function

#Region "multiple message support - get all messages for a specific class"


    Private Shared Function getCacheMatches(ByVal iTextClass As EnumTextTLOGO, ByVal iTextObject As String, ByVal iObjectKey As String) As ArrayList
        Dim cMatches As ArrayList = New ArrayList

        Dim cKey As String
        For Each cKey In mCache.Keys
            If isCacheKeyMatch(cKey, iTextClass, iTextObject, iObjectKey) Then
                cMatches.Add(cKey)
            End If
        Next

        Return cMatches
    End Function
#End Region

#Region "Access ordinary texts"
    'Get text with transparent cache/server access
    Private Shared Function CacheAccess(ByVal iTextClass As EnumTextTLOGO _
                                      , ByVal iTextObject As String _
                                      , ByVal iObjectKey As String _
                                      , ByVal iDefault As String, ByRef eDocuExists As Boolean _
                                      , ByVal iRawText As Boolean _
                                      , ByVal ParamArray iParameter As String() _
                                       ) As String

        Dim cCacheHit As Boolean
        Dim cKey As String = CacheKeyCreate(iTextClass, iTextObject, iObjectKey)
        ' The first lookup after a language change loads the file cache.
        If Not mCacheLoaded Then
            CacheFileRead()
        End If
        Dim cRetrievedText As String
        cCacheHit = CacheHit(cKey, cRetrievedText, eDocuExists)

        Dim cServerKey As String
        Dim cTextXmlReader As XmlTextReader
        If Not cCacheHit AndAlso IsConnected Then
            If IsDocumentClass(iTextClass) Then
                cServerKey = cKey
            Else
                cServerKey = CacheKeyCreate(iTextClass, iTextObject)
            End If
            ' The server is asked once per group. For MESG, TABU and PROG the whole text
            ' object is fetched under its two-token key; DOCU and HTML fetch only the full
            ' key. CacheAppend then leaves an entry under that key, so a later miss in the
            ' same group goes straight to the default without another server call.
            If Not mCache.ContainsKey(cServerKey) Then
                ' The server expects "/" between key tokens; CacheAddEntries turns it back
                ' into "^".
                cTextXmlReader = GetServerTexts(cServerKey.Replace(cCacheKeySeparatorChar, "/"c))
                CacheAppend(cTextXmlReader, cServerKey)
                cCacheHit = CacheHit(cKey, cRetrievedText, eDocuExists)
            End If
        End If
        ' The default is used on a miss, or on every lookup when ALWAYSSHOWDEFAULTTEXTS is
        ' set. In the latter case the trace still records the server text.
        If Not cCacheHit Or smAlwaysShowDefalutTexts Then
            Dim cShowText As String = iDefault
            ' Length estimate for translators. A single character becomes 3, and 2 to 3
            ' characters double. 4 to 8 characters grow by 1.8, 9 to 50 by LANGUAGERATIO8
            ' percent, 51 to 80 by LANGUAGERATIO50, and longer texts by LANGUAGERATIO80. With
            ' the default ratios a 20-character text gives 28 and a 100-character text gives
            ' 125; an empty default stays 0.
            If smCountTextLength Then
                'Language ration handling
                Dim cNewTextLength As Integer = cShowText.Length
                If cShowText.Length = 1 Then
                    cNewTextLength = 3
                ElseIf cShowText.Length < 4 Then
                    cNewTextLength = cShowText.Length * 2
                ElseIf cShowText.Length < 9 Then
                    cNewTextLength = CInt(cShowText.Length * 1.8)
                ElseIf cShowText.Length < 51 Then
                    cNewTextLength = CInt(cShowText.Length * BExTextPool.smLanguageRatio8 / 100)
                ElseIf cShowText.Length < 81 Then
                    cNewTextLength = CInt(cShowText.Length * BExTextPool.smLanguageRatio50 / 100)
                Else
                    cNewTextLength = CInt(cShowText.Length * BExTextPool.smLanguageRatio80 / 100)
                End If
                ' Marks the text as "|L-28|..." with the estimate. A leading "!" flags
                ' estimates above 132 characters.
                cShowText = "|L-" & cNewTextLength & "|" & cShowText
                If cNewTextLength > 132 Then
                    cShowText = "!" & cShowText
                End If
                If BExTextPool.smFillToTheMaxLength Then
                    Dim lLength As Integer = cShowText.Length
                    ' Appends (estimate minus marked length plus 3) "#" characters, counted
                    ' against the text including the "|L-n|" prefix. For "Hello" the estimate
                    ' is 9 and "|L-9|Hello" has 10 characters, so two "#" are added. None are
                    ' added when the marked text already exceeds the estimate by more than 2.
                    For i As Integer = -2 To cNewTextLength - lLength
                        cShowText = cShowText & "#"
                    Next
                End If
            End If
            If BExTextPool.smShowMissingTextKeys Then
                cShowText = "|" & cShowText & "|K-" & iObjectKey & "|"
            End If
            If BExTextPool.smWriteTextsTrace Then
                If cCacheHit Then
                    ' Writes one semicolon-separated line per shown default: class number,
                    ' object, key, default, default length, shown length, and the server text
                    ' or "N/A".
                    BExFileServices.AppendStringToFileFN(BExTextPool.smLocalFileNameForTextsTrace, CStr(iTextClass) & ";" & iTextObject & ";" & iObjectKey & ";" & iDefault & ";" & iDefault.Length() & ";" & cShowText.Length() & ";" & cRetrievedText & ";" & vbCrLf)
                Else
                    BExFileServices.AppendStringToFileFN(BExTextPool.smLocalFileNameForTextsTrace, CStr(iTextClass) & ";" & iTextObject & ";" & iObjectKey & ";" & iDefault & ";" & iDefault.Length() & ";" & cShowText.Length() & ";" & "N/A" & ";" & vbCrLf)
                End If
            End If
            cRetrievedText = cShowText
            If Not cCacheHit And BExTextPool.smBrakeOnMissingTexts Then
                ' Shows a modal box for every missing text, blocking the caller until it is
                ' closed.
                MsgBox("Missing Text: " & cShowText, MsgBoxStyle.Information, "Text Missing")
            End If
        End If

        ' Raw lookups keep their placeholders. A Nothing default on a miss returns Nothing and
        ' skips replacement.
        If Not iRawText AndAlso Not cRetrievedText Is Nothing Then
            ReplaceParameters(iTextClass, cRetrievedText, iParameter)
        End If

        ' The "[key|object|CLASS]" prefix is added after replacement and also to default
        ' texts.
        If BExTextPool.smShowTextKeys Then
            Return "[" & iObjectKey & "|" & iTextObject & "|" & iTextClass.ToString & "]" & cRetrievedText
        Else
            Return cRetrievedText
        End If
    End Function

    Private Shared Sub ReplaceParameters(ByVal iTextClass As EnumTextTLOGO _
                                       , ByRef cText As String _
                                       , ByVal ParamArray iParameter As String() _
                                        )
        Dim lParam As String
        '*********************************************************************************
        'ver 3.5 introduced a &V01& pattern for text parameters of text class 0 and 1
        'which being replaced into cross applications whereas
        'old pattern of &01& is only in charge of the RSR applications replacements
        'both patterns  will be replaced in ver 3.5 and higher
        'but only &01& in downlevel releases
        'this ensures all texts in all applications are are working in both ver 3.5/BO or higher, but
        'replacements are in downlevel releases will be missing
        'Hybrid release - BO 4.0/ NW04, and higher - numeric replacements have been changed from "&01&" to "&01" (no second ampersand).
        '**********************************************************************************

        '...and the &&01& pattern was ver 3.0 style
        If iParameter IsNot Nothing AndAlso iParameter.Length > 0 Then
            Dim cParamText As String
            ' Indexed by the ordinal of EnumTextTLOGO. MESG, TABU and PROG use "&n", DOCU uses
            ' "&Vn&" and HTML uses the escaped "&amp;Vn&amp;". The {0:0} format adds no
            ' padding, so parameter 1 is "&1" and parameter 10 is "&10". The array is Static,
            ' so it is built once and shared by all calls.
            Static lFormatArray As String() = New String() {"&{0:0}", "&{0:0}", "&{0:0}", "&V{0:0}&", "&amp;V{0:0}&amp;"}

            Dim i As Integer = 0

            cParamText = lFormatArray(iTextClass)
            'dont bother about the (in)correct text class for speeding reasons
            lParam = String.Format(cParamText, i + 1)
            ' Applies only to MESG, TABU and PROG. When "&1" is absent, unnumbered
            ' placeholders written as a space followed by "&" are numbered in order, at most
            ' eleven of them. For example, "Row & of &" becomes "Row &1 of &2". An "&" at the
            ' start of the text or right after another character is left alone.
            If iTextClass <= EnumTextTLOGO.PROG AndAlso cText.IndexOf(lParam) < 0 Then
                Dim cIndex As Integer = -2
                Do
                    lParam = String.Format(cParamText, i + 1)
                    i = i + 1
                    cIndex = cText.IndexOf(" &", cIndex + 2)
                    If cIndex < 0 Then
                        Exit Do
                    Else
                        ' Keeps the space, inserts the numbered placeholder and drops the
                        ' original "&". The next search then resumes just past that space.
                        cText = cText.Substring(0, cIndex + 1) & lParam & cText.Substring(cIndex + 2)
                    End If
                Loop Until i > 10
            End If

            Dim cParam As String
            For i = 0 To iParameter.Length - 1
                cParam = iParameter(i)
                ' A Nothing parameter is skipped and its placeholder stays in the text. Array
                ' element i fills placeholder i+1.
                If cParam Is Nothing Then
                    Continue For
                End If
                lParam = String.Format(cParamText, i + 1)
                cText = cText.Replace(lParam, cParam)
            Next
        End If
    End Sub

    Private Shared Function IsDocumentClass(ByVal iTextClass As EnumTextTLOGO) As Boolean
        Return iTextClass = EnumTextTLOGO.DOCU OrElse iTextClass = EnumTextTLOGO.HTML
    End Function

#End Region

#Region "multiple message support - get all messages for a specific class"

    ''' <summary>
    ''' get all message indexes for this message class
    ''' </summary>
    ''' <param name="iMsgClass"></param>
    ''' <returns>list of integers representing message indexes /null if class is completely unknown</returns>
    ''' <remarks></remarks>
    Public Shared Function getMessageIndexList(ByVal iMsgClass As String) As ArrayList
        Dim cDocuExists As Boolean
        ' When connected, a miss here also fetches the whole message class from the server, so
        ' the cache holds the full class before it is scanned below.
        Dim dummyMsgText As String = BWMessage(iMsgClass, "000", "--", cDocuExists, Nothing)

        ' Only the untouched default counts as unknown. With SHOWTEXTKEYS, COUNTTEXTLENGTH or
        ' SHOWMISSINGTEXTKEYS set, the default comes back decorated and never equals "--".
        If dummyMsgText = "--" Then
            'message class is unknown to the server after login - not in the cache and not even
            'were we have the first message with index=1 can be a valid message => class is inval
            'id or unknown - we cannot determine if some message maybe could have been maintained to the class
            'after login or this is really an unknown class
            Return Nothing
        End If

        'get the list of all messages for this class
        Dim cCachedKeys As ArrayList = getCacheMatches(EnumTextTLOGO.MESG, iMsgClass, "*")

        'Create and fill the return list of integers
        Dim cIndexList As ArrayList = New ArrayList(cCachedKeys.Count)
        Dim retType As EnumTextTLOGO
        Dim retTextObjet, retObjectKey As String
        For Each cKey As String In cCachedKeys
            ' The textless group entry "MESG^class" has two tokens and is skipped. Non-numeric
            ' message numbers are dropped; "001" becomes 1.
            If CacheKeySplit(cKey, retType, retTextObjet, retObjectKey) Then
                Try
                    Dim index As Integer = Integer.Parse(retObjectKey)
                    cIndexList.Add(index)
                Catch ex As Exception
                End Try
            End If
        Next

        cIndexList.Sort()
        Return cIndexList
    End Function

#End Region

    Public Shared Function BWText(ByVal iTextKey As String, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Dim cDocuExists As Boolean
        ' Class TABU with object "_" is the same key family the 3.x captions are stored under.
        Return CacheAccess(EnumTextTLOGO.TABU, "_", iTextKey, iDefault, cDocuExists, False, iParameter)
    End Function


    Public Shared Function BWTextReport(ByVal iReportName As String _
                                       , ByVal iKey As String _
                                       , ByVal iDefault As String _
                                       , ByVal ParamArray iParameter As String() _
                                        ) As String
        Return BWTextReport(iReportName, iKey, False, iDefault, iParameter)
    End Function

    Public Shared Function BWTextReport(ByVal iReport As EnumTextpools _
                                      , ByVal iKey As String _
                                      , ByVal iDefault As String _
                                      , ByVal ParamArray iParameter As String() _
                                       ) As String
        Return BWTextReport(iReport.ToString(), iKey, iDefault, iParameter)
    End Function

    ''For Menu entry texts, thus the dumm appendice can be used to strt to correct text in the menu modul
    ''for avoiding translation of the ENGLISH default text
    ''In the same manner an appendice may be used to modify the language sensitive text length to avoid
    ''shortcut close to the short text of the option
    Public Shared Function BWTextReport(ByVal iReportName As String _
                                       , ByVal iKey As String _
                                       , ByVal iIsMenuEntry As Boolean _
                                       , ByVal iDefault As String _
                                       , ByVal ParamArray iParameter As String() _
                                        ) As String
        Dim cText As String
        Dim cDocuExists As Boolean
        cText = CacheAccess(EnumTextTLOGO.PROG, iReportName, iKey, iDefault, cDocuExists, False, iParameter)
        If iIsMenuEntry Then
            ReplaceParameters(EnumTextTLOGO.PROG, iDefault, iParameter)
            ' Appends " %/%", the default with the same parameters filled in, and a fixed
            ' "123456789". iDefault is a local copy, so the caller's string is unchanged.
            cText = cText & " " & BExTextPool.MenuSeparator & iDefault & "123456789"
        End If
        Return cText
    End Function

    Public Shared Function BWTextReport(ByVal iReport As EnumTextpools _
                                      , ByVal iKey As String _
                                      , ByVal iIsMenuEntry As Boolean _
                                      , ByVal iDefault As String _
                                      , ByVal ParamArray iParameter As String() _
                                       ) As String
        Return BWTextReport(iReport.ToString(), iKey, iIsMenuEntry, iDefault, iParameter)
    End Function

    ''' <summary>
    ''' Get a specified R3 message, replace the parameters in classic R3 manner,
    ''' the message text consists of HTML tags, used only in the BOE/HOM context (and not for BExWorkbench),
    ''' for backward compatibility these tags remain, but in the new WebUI we must remove them manually
    ''' </summary>
    ''' <param name="iMsgClass">R3 message language independent class name</param>
    ''' <param name="iMsgNo">Message number (of textclass 1)</param>
    ''' <param name="iDefault">the default text to be used if there is no message textclass 1 maintained in R3 for this messagenumber</param>
    ''' <param name="iParameter">Parameters to be replaced in the message text</param>
    ''' <returns>the adopted message text</returns>
    ''' <remarks>when using this function, the language of the message is automatically the language used for the R3 connection logon</remarks>
    Public Shared Function BWMessage(ByVal iMsgClass As String _
     , ByVal iMsgNo As String _
     , ByVal iDefault As String _
     , ByRef eDocuExists As Boolean _
     , ByVal ParamArray iParameter As String() _
      ) As String
        Return CacheAccess(EnumTextTLOGO.MESG, iMsgClass, iMsgNo, iDefault, eDocuExists, False, iParameter)
    End Function

    ''' <summary>
    ''' same as above
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function BWMessage(ByVal iMsgClass As String _
     , ByVal iMsgNo As Integer _
     , ByVal iDefault As String _
     , ByRef eDocuExists As Boolean _
     , ByVal ParamArray iParameter As String() _
      ) As String
        ' Pads to three digits, so 5 gives "005"; longer numbers are unchanged.
        Return BWMessage(iMsgClass, iMsgNo.ToString().PadLeft(3, "0"c), iDefault, eDocuExists, iParameter)
    End Function

    ''' <summary>
    ''' same as above
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function BWMessage(ByVal iMsgClass As EnumMessageClasses _
 , ByVal iMsgNo As String _
 , ByVal iDefault As String _
 , ByRef eDocuExists As Boolean _
 , ByVal ParamArray iParameter As String() _
  ) As String
        Return BWMessage(iMsgClass.ToString(), iMsgNo, iDefault, eDocuExists, iParameter)
    End Function

    ''' <summary>
    ''' same as above
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Function BWMessage(ByVal iMsgClass As EnumMessageClasses _
 , ByVal iMsgNo As Integer _
 , ByVal iDefault As String _
 , ByRef eDocuExists As Boolean _
 , ByVal ParamArray iParameter As String() _
  ) As String
        Return BWMessage(iMsgClass.ToString(), iMsgNo, iDefault, eDocuExists, iParameter)
    End Function


    ''' <summary>
    ''' has the same behavior as BWMessage but parameters will never be replaced 
    ''' </summary>
    ''' <param name="iMsgClass">R3 message language independent class name</param>
    ''' <param name="iMsgNo">Message number</param>
    ''' <param name="iDefault">the default text to be used if there is no message maintained in R3 for this messagenumber</param>
    ''' <returns>the raw R3 message text</returns>
    ''' <remarks>when using this function, the language of the message is automatically the language used for the R3 connection logon</remarks>
    Public Shared Function BWMessageRaw(ByVal iMsgClass As String, ByVal iMsgNo As String, ByVal iDefault As String, ByRef eDocuExists As Boolean) As String
        Return CacheAccess(EnumTextTLOGO.MESG, iMsgClass, iMsgNo, iDefault, eDocuExists, True, Nothing)
    End Function

    ' single message template is enhanced so we can use the long text of a hosted message by
    ' using the <b>already used message framework templates</b> AND compatibility for using messages as long texts
    ' also in the past!!!
    ' performance and return are the same as classic template messages using BWMessage. the classic message uses also the database index for
    ' access!!!
    Public Shared Function BWMessageLongText(ByVal iMsgClass As String, ByVal iMsgNo As String, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Dim cDocuExists As Boolean
        ' With the HTML class, placeholders are "&amp;Vn&amp;" and a miss fetches only this
        ' one key.
        Return CacheAccess(EnumTextTLOGO.HTML, iMsgClass, iMsgNo, iDefault, cDocuExists, False, iParameter)
    End Function

    Public Shared Function BWMessageLongText(ByVal iMsgClass As String, ByVal iMsgNo As Integer, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Return BWMessageLongText(iMsgClass, iMsgNo.ToString().PadLeft(3, "0"c), iDefault, iParameter)
    End Function

    ''' <summary>
    ''' Returns a LongText Message
    ''' </summary>
    ''' <param name="iMsgClass"></param>
    ''' <returns></returns>
    ''' <remarks>The Message replaces the parameters like a short text message
    ''' Overloaded for use with a HOM class enum and the message number as integer </remarks>
    Public Shared Function BWMessageLongText(ByVal iMsgClass As EnumMessageClasses _
 , ByVal iMsgNo As String _
 , ByVal iDefault As String _
 , ByVal ParamArray iParameter As String() _
  ) As String
        Return BWMessageLongText(iMsgClass.ToString(), iMsgNo, iDefault, iParameter)
    End Function

    Public Shared Function BWMessageLongText(ByVal iMsgClass As EnumMessageClasses _
 , ByVal iMsgNo As Integer _
 , ByVal iDefault As String _
 , ByVal ParamArray iParameter As String() _
  ) As String
        Return BWMessageLongText(iMsgClass.ToString(), iMsgNo, iDefault, iParameter)
    End Function


    Public Shared Function BWTextLong(ByVal iMsgType As EnumMessageType, ByVal iMsgClass As String, ByVal iMsgNo As String, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Dim cDocuExists As Boolean
        Return CacheAccess(iMsgType, iMsgClass, iMsgNo, iDefault, cDocuExists, False, iParameter)
    End Function

    Public Shared Function BWTextLong(ByVal iMsgType As EnumMessageType, ByVal iMsgClass As String, ByVal iMsgNo As Integer, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Return BWTextLong(iMsgType, iMsgClass, iMsgNo.ToString().PadLeft(3, "0"c), iDefault, iParameter)
    End Function

    Public Shared Function BWTextLong(ByVal iMsgType As EnumMessageType, ByVal iMsgClass As EnumMessageClasses, ByVal iMsgNo As String, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Return BWTextLong(iMsgType, iMsgClass.ToString(), iMsgNo, iDefault, iParameter)
    End Function

    Public Shared Function BWTextLong(ByVal iMsgType As EnumMessageType, ByVal iMsgClass As EnumMessageClasses, ByVal iMsgNo As Integer, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Return BWTextLong(iMsgType, iMsgClass.ToString(), iMsgNo, iDefault, iParameter)
    End Function

    'this parameter replacement replaces the two hashes as beeing used in BWMessage
    'two hashes (ampersands) signify that this text may have a long text too
    Public Shared Function ReplaceParametersAsInMessages(ByVal iText As String, ByVal ParamArray iParameter As String()) As String
        ' iText is a local copy. The MESG rules apply, including numbering of " &"
        ' placeholders when "&1" is absent.
        ReplaceParameters(EnumTextTLOGO.MESG, iText, iParameter)
        Return iText
    End Function

    Private Function GetVer() As String
        Dim VersionInfo As FileVersionInfo = FileVersionInfo.GetVersionInfo("C:\Temp\BExTexts_EN.xml")
        System.Diagnostics.Debugger.Break()
    End Function

#Region "R3 replacement functions"
    Public Shared Function R3Text(ByVal iKey As String, ByVal iDefault As String) As String
        Return BWText(iKey, iDefault)
    End Function

    Public Shared Function R3Text(ByVal iKey As String, ByVal iDefault As String, ByVal ParamArray iParameter As String()) As String
        Return BWText(iKey, iDefault, iParameter)
    End Function

#End Region

End Class
