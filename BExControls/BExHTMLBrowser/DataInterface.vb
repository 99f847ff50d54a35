' Fetches HTML pages and the mime files they reference from a remote system through RFC calls, and
' writes them to local files. The request methods turn the URL query into a query table, fill a
' native parameter space with export, import and table parameters, and call ExecuteRfc. The
' returned HTML rows are joined into fixed-width text, mime paths are rewritten to point below
' Prefix, and the new names are collected. SAPGetMimes then requests those files, and
' MimeTableToFiles slices each one out of the text or binary result table by its size. Tables are
' created lazily and cached per function and table name, and a connection must be set before any
' call because ExecuteRfc reads its handle.
Option Explicit On 
Imports System.Text.RegularExpressions
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.common.BExBrowser
Imports Microsoft.VisualBasic.Compatibility
Imports dramevel.bi.et.common.VBColl


Namespace BExHTMLBrowser
Public Class DataInterface
    Public Const ClassId As String = "2D8F24FD-001A-43df-BAC6-7A49D7C82456"
    Public Const InterfaceId As String = "8B06F60D-3AB9-4555-B0B2-AD26DA5EE41A"
    Public Const EventsId As String = "8B06F60D-3AB9-4555-B0B2-AD26DA5EE41B"

    Enum CRfcError As Integer
        RfcErrorCall = 20000
        RfcErrorDuringReconnect = 20001
        RfcErrorAfterReconnect = 20002
    End Enum

    ''' <summary>
    ''' These values match the numeric type arguments passed to the RFC library below: E_SUBRC is
    ''' registered with 8 (long, 4 bytes) and string exports with 0 (char).
    ''' </summary>
    Private Enum CRfcType As Integer
        RfcTypeChar = 0
        RfcTypeDate = 1
        RfcTypeBCD = 2
        RfcTypeTime = 3
        RfcTypeHex = 4
        RfcTypeNum = 6
        RfcTypeFloat = 7
        RfcTypeLong = 8
        RfcTypeShort = 9
        RfcTypeByte = 10
    End Enum

    Private Const gcRfcError As Short = -1

    ''' <summary>
    ''' Cache of table objects keyed "function:table", for example "RSFO_GET_MIMES:HTML". It is
    ''' created together with the factory, so it exists only after TableFactory has been read once.
    ''' </summary>
    Private gTables As Collection
    Private gTableFactory As Object
    Private gConnection As Object
    Private gOffline As Boolean
    Private gFilePath As String
    Private gServerVersion As String
    Public WriteFiles As Boolean

    Private pMode As Integer

    Const RBcMsgError = "E"
    Const RBcMsgWarning = "W"
    Const RBcMsgAbort = "A"
    Const RBcMsgInfo = "I"
    Const RBcMsgSuccess = "S"

    ''' <summary>
    ''' Width of every text row exchanged with the server. It is used to pad rows when joining them,
    ''' to chunk post data, and to convert byte sizes into row counts when slicing mime files.
    ''' </summary>
    Public Const cLineLength As Integer = 255

    Public class Mimeobject
        Public Filename As String
        Public mimetype As String
        Public length As String
        Public binary As Boolean
    End Class
    ''' <summary>
    ''' Keyed by file name. SAPGetMimes adds every file it requests, and ReplaceEx skips names found
    ''' here, so a file referenced by several pages is requested only once per instance.
    ''' </summary>
    Public LoadedMimeObjects As New VBCollection

    ''' <summary>
    ''' Prepended both to the mime paths rewritten inside saved pages and to the names of the mime
    ''' files written to disk, so the links in a saved page resolve to the files written beside it.
    ''' </summary>
    Public Prefix As String = "C:/TEMP/"

    Private ReadOnly Property TableFactory() As Object
        Get
            ' The factory and the cache are created on first use and kept for the lifetime of the
            ' instance.
            If gTableFactory Is Nothing Then
                gTableFactory = CreateObject("SAP.TableFactory.1")
                gTables = New Collection
            End If
            Return gTableFactory
        End Get
    End Property

    Public Property Offline() As Boolean
        Get
            Return gOffline
        End Get
        Set(ByVal vNewValue As Boolean)
            gOffline = vNewValue
        End Set
    End Property

    Public Property ServerVersion() As String
        Get
            Return gServerVersion
        End Get
        Set(ByVal vNewValue As String)
            gServerVersion = vNewValue
        End Set
    End Property

    Public Property FilePath() As String
        Get
            Return gFilePath
        End Get
        Set(ByVal vNewValue As String)
            gFilePath = vNewValue
            ' The path is normalised to end with a backslash, so "C:\out" becomes "C:\out\" and an
            ' empty string becomes "\".
            If Right(gFilePath, 1) <> "\" Then
                gFilePath = gFilePath & "\"
            End If
        End Set
    End Property

    Public WriteOnly Property Connection() As Object
        Set(ByVal vNewValue As Object)
            gConnection = vNewValue
            gOffline = False
        End Set
    End Property

    Public Property SAPConnection() As Object
        Get
            Return gConnection
        End Get
        Set(ByVal vNewValue As Object)
            gConnection = vNewValue
            ' Unlike Connection, this setter makes Offline the result of the null test: a non-null
            ' connection sets it to True, and Nothing sets it to False.
            gOffline = Not (gConnection Is Nothing)
        End Set
    End Property

    Public ReadOnly Property SAPUserName() As String
        Get
            ' Without a connection the property returns the default empty value instead of reading
            ' User.
            If Not gConnection Is Nothing Then
                SAPUserName = gConnection.User
            End If
        End Get
    End Property

    Public ReadOnly Property SAPTableFactory() As Object
        Get
            Return gTableFactory
        End Get
    End Property

    ''' <summary>
    ''' Plain Declare statements marshal String arguments as ANSI. The parameter space handle
    ''' returned here is an integer that every later Rfc call takes.
    ''' </summary>
    Private Declare Function RfcAllocParamSpace Lib "librfc32" _
    (ByVal numexp As Integer, ByVal numimp As Integer, ByVal numtab As Integer) As Integer
    Private Declare Function RfcFreeParamSpace Lib "librfc32" (ByVal hspace As Integer) As Short
    Private Declare Function RfcAddTable Lib "librfc32" _
    (ByVal hspace As Integer, ByVal tabpos As Integer, _
    ByVal tabname As String, ByVal tabnamelen As Integer, _
    ByVal tabtype As Integer, ByVal tablen As Integer, _
    ByVal tabhandle As Integer) As Short
    ''' <summary>
    ''' Aliased onto the same native entry as RfcAddExportParam but takes the string by value;
    ''' AddExportParam uses this form for char exports.
    ''' </summary>
    Private Declare Function RfcAddExportString Lib "librfc32" Alias "RfcAddExportParam" _
    (ByVal hspace As Integer, ByVal parpos As Integer, _
    ByVal parname As String, ByVal parnamelen As Integer, _
    ByVal partype As Integer, ByVal parlen As Integer, _
    ByVal par As String) As Short
    Private Declare Function RfcAddExportParam Lib "librfc32" _
    (ByVal hspace As Integer, ByVal parpos As Integer, _
    ByVal parname As String, ByVal parnamelen As Integer, _
    ByVal partype As Integer, ByVal parlen As Integer, _
    <MarshalAs(UnmanagedType.AnsiBStr)> ByRef par As String) As Short
    Private Declare Function RfcAddImportParam Lib "librfc32" _
    (ByVal hspace As Integer, ByVal parpos As Integer, _
    ByVal parname As String, ByVal parnamelen As Integer, _
    ByVal partype As Integer, ByVal parlen As Integer, _
    <MarshalAs(UnmanagedType.AnsiBStr)> ByRef par As String) As Short
    Private Declare Function RfcDefineImportParam Lib "librfc32" _
    (ByVal hspace As Integer, ByVal parpos As Integer, _
    ByVal parname As String, ByVal parnamelen As Integer, _
    ByVal partype As Integer, ByVal parlen As Integer) As Short
    Private Declare Function RfcGetImportParam Lib "librfc32" _
    (ByVal hspace As Integer, ByVal parpos As Integer, _
    ByVal par As String) As Short
    Private Declare Function RfcCallExt Lib "librfc32" _
    (ByVal hRfc As Integer, ByVal hspace As Integer, ByVal funcname As String) As Short
    Private Declare Function RfcReceiveExt Lib "librfc32" _
    (ByVal hRfc As Integer, ByVal hspace As Integer, ByVal exception As String) As Short

    ''' <summary>
    ''' Sends the call and then waits for the reply on the connection's handle. It returns True only
    ''' when both steps return 0; a failed send skips the receive and leaves the result False. By
    ''' default the parameter space is freed whatever the outcome, so callers must not reuse the
    ''' handle afterwards.
    ''' </summary>
    Private Function ExecuteRfc(ByVal iParamSpace As Integer, ByVal iFuncName As String, ByRef eSubRc As Integer, _
    Optional ByVal iFreeParamSpace As Boolean = True) As Boolean

        Dim lFuncName As New Compatibility.VB6.FixedLengthString(80)
        Dim lLine As New Compatibility.VB6.FixedLengthString(cLineLength)
        Dim lRc As Short
        Dim lcHandle As Integer

        lFuncName.Value = iFuncName & Chr(0)   'hack: to ensure length is enough

        lcHandle = gConnection.ConnectionHandle
        lRc = RfcCallExt(lcHandle, iParamSpace, lFuncName.Value)
        If lRc = 0 Then
            ' The receive call gets a buffer of cLineLength blanks for its exception text.
            lLine.Value = Space(cLineLength)
            lRc = RfcReceiveExt(lcHandle, iParamSpace, lLine.Value)
            If lRc = 0 Then
                ExecuteRfc = True
            Else
                ExecuteRfc = False
            End If
        End If
        If iFreeParamSpace Then
            RfcFreeParamSpace(iParamSpace)
        End If
    End Function

    ''' <summary>
    ''' Prepares a table for a call. A table passed in is only cleared. Otherwise the cache is
    ''' searched under "function:table"; a hit is cleared and reused, and a miss is created from the
    ''' repository definition of iStructName and cached. On any creation failure the new table is
    ''' released and iTable is returned as Nothing, so nothing is cached and the next call tries
    ''' again.
    ''' </summary>
    Private Sub InitTable( _
        ByRef iTable As Object, ByVal iStructName As String, ByVal iTableName As String, ByVal iFuncName As String)

        Dim lKey As String = iFuncName & ":" & iTableName

        If iTable Is Nothing Then
            ' A Collection lookup with a missing key raises an error; suppressing it leaves iTable
            ' as Nothing, which selects the creation branch.
            On Error Resume Next
            iTable = gTables(lKey)
            On Error GoTo 0
            If iTable Is Nothing Then
                iTable = TableFactory.NewTable()
                ' Clearing Err first makes the later Err.Number test reflect only
                ' CreateFromR3Repository. Either a False return or a raised error leads to the
                ' handler.
                Err.Clear()
                On Error Resume Next
                If Not iTable.CreateFromR3Repository(gConnection, iStructName, iTableName) Then
                    GoTo err_handler
                End If
                On Error GoTo 0
                If Err.Number > 0 Then
                    GoTo err_handler
                End If
                gTables.Add(iTable, lKey)
            Else
                iTable.Freetable()
            End If
        Else
            iTable.Freetable()
        End If
        Exit Sub
err_handler:
        If Not iTable Is Nothing Then
            iTable.Freetable()
            iTable = Nothing
        End If
    End Sub

    Private Sub AddParamTable(ByVal iParamSpace As Integer, ByVal iIndex As Short, ByVal iTableName As String, ByVal iTable As Object)

        Dim lParameter As Object

        ' The table's rfcparameter supplies the type, row length and native handle, which are
        ' registered at position iIndex among the table parameters.
        lParameter = iTable.rfcparameter
        RfcAddTable(iParamSpace, iIndex, iTableName, Len(iTableName), _
            lParameter.Type, lParameter.rowlength, lParameter.TableHandle)
        lParameter = Nothing

    End Sub

    ''' <summary>
    ''' Fills etParams with the rows returned by the function. With iInitTables False, etParams must
    ''' already hold a table, because it is passed on to AddParamTable unchanged.
    ''' </summary>
    Public Sub SAPHTMLTable(ByRef etParams As Object, ByRef eSubRc As Integer, ByVal iInitTables As Boolean)

        Const cFuncName = "RSFO_MAKE_HTML"

        Static mTableToFileCounter As Integer
        Dim lParamSpace As Integer

        If iInitTables Then
            InitTable(etParams, "W3HTML", "E_T_TEXT", cFuncName)
        End If
        ' The three counts are exports, imports and tables; positions given later are zero-based
        ' within each group.
        lParamSpace = RfcAllocParamSpace(0, 1, 1)

        RfcAddImportParam(lParamSpace, 0, "E_SUBRC", 7, 8, 4, eSubRc)

        AddParamTable(lParamSpace, 0, "E_T_TEXT", etParams)

        ExecuteRfc(lParamSpace, cFuncName, eSubRc, True)
        mTableToFileCounter = mTableToFileCounter + 1

    End Sub

    ''' <summary>
    ''' Builds the list of requested files, records each one in LoadedMimeObjects, calls the
    ''' function with HTML, MIME and C_T_FILES tables, and writes the returned files. The table
    ''' variables are locals that start as Nothing, so iInitTables must be True to fetch them from
    ''' the cache.
    ''' </summary>
    Public Sub SAPGetMimes(ByVal it_mimes As VBCollection, ByVal iInitTables As Boolean)

        Const cFuncName = "RSFO_GET_MIMES"

        Static mSAPGetMimesCounter As Integer
        Dim etFiles As Object
        Dim etHtml As Object
        Dim etMime As Object
        Dim cMimeRows As Object
        Dim mime As Mimeobject
        ' This local shadows the class constant and serves only as the E_SUBRC receiver here, so
        ' other methods still see 255.
        Dim cLineLength As Integer
        Dim lParamSpace As Integer

        If iInitTables Then
            InitTable(etFiles, "LVC_S_FILS", "E_T_FILES", cFuncName)
            InitTable(etHtml, "W3HTML", "HTML", cFuncName)
            InitTable(etMime, "W3HTML", "MIME", cFuncName)
        End If

        etFiles.Freetable()
        For Each mime In it_mimes
            cMimeRows = etFiles.rows.add
            cMimeRows("FILENAME") = mime.Filename
            ' In VB a string compares equal to Nothing when it is null or empty, so both cases
            ' default to "text/html".
            cMimeRows("MIMETYPE") = IIf(mime.mimetype = Nothing, "text/html", mime.mimetype)
            LoadedMimeObjects.Add(mime, mime.Filename)
        Next

        ' One import and three tables; C_T_FILES goes in as the list of requested names and comes
        ' back carrying the SIZE and BINARY columns that MimeTableToFiles reads.
        lParamSpace = RfcAllocParamSpace(0, 1, 3)
        RfcAddImportParam(lParamSpace, 0, "E_SUBRC", 7, 8, 4, cLineLength)
        AddParamTable(lParamSpace, 0, "HTML", etHtml)
        AddParamTable(lParamSpace, 1, "MIME", etMime)
        AddParamTable(lParamSpace, 2, "C_T_FILES", etFiles)

        ExecuteRfc(lParamSpace, cFuncName, cLineLength, True)
        mSAPGetMimesCounter = mSAPGetMimesCounter + 1

        MimeTableToFiles(etFiles, etHtml, etMime)

    End Sub

    ''' <summary>
    ''' Sends the query part of ReqURL as QUERY_STRING rows and iPreURL as I_PREURL, writes the
    ''' returned page to iFileName with mime paths rewritten, and then fetches the newly referenced
    ''' mime files.
    ''' </summary>
    Public Sub SAPHTMLResponse2File(ByVal iFileName As String, ByVal ReqURL As String, _
            ByVal postData As String, ByRef subrc As Integer, ByVal iInitTables As Boolean, _
            Optional ByVal iPreURL As String = "")

        Const cFuncName = "RSFO_HTML_REQUEST2"

        Static mHttpResponse2FileCounter As Integer
        Dim ReqURLParam() As String
        Dim etFiles As Object
        Dim etHtml As Object
        Dim etMime As Object
        Dim i_t_postdata As Object
        Dim lParamSpace As Integer
        Dim lSubRc As Integer
        Dim Nvp As String
        Dim Nvps() As String
        Dim etQuery As Object
        Dim ReqURLA() As String
        Dim cTextRows As Object
        Dim c_t_files As VBCollection

        If iInitTables Then
            InitTable(i_t_postdata, "W3HTML", "I_T_POSTDATA", cFuncName)
            InitTable(etFiles, "LVC_S_FILS", "E_T_FILES", cFuncName)
            InitTable(etQuery, "W3QUERY", "QUERY_STRING", cFuncName)
            InitTable(etHtml, "W3HTML", "HTML", cFuncName)
            InitTable(etMime, "W3HTML", "MIME", cFuncName)
        End If
        etQuery.FreeTable()
        ' Pairs are split on "&" and values are URL-decoded. For "page?a=1&b", ReqURL becomes
        ' "page", with rows (a, 1) and (b, no VALUE). With a second "?", only the text between the
        ' first two is parsed.
        ReqURLA = ReqURL.Split("?")
        If ReqURLA.Length > 1 Then
            ReqURL = ReqURLA(0)
            ReqURLParam = ReqURLA(1).Split("&")
            For Each Nvp In ReqURLParam
                Nvps = Nvp.Split("=")
                cTextRows = etQuery.rows.add
                cTextRows("NAME") = Nvps(0)
                If Nvps.Length > 1 Then
                    Dim Value As String = EscapingServices.URLDecode(Nvps(1))
                    cTextRows("VALUE") = Value
                End If
            Next
        End If
        lParamSpace = RfcAllocParamSpace(1, 1, 5)
        ' Exported as a char parameter of length 1022; AddExportParam pads the value with blanks.
        AddExportParam(lParamSpace, 0, "I_PREURL", 0, 1022, iPreURL)
        RfcAddImportParam(lParamSpace, 0, "E_SUBRC", 7, 8, 4, lSubRc)
        AddParamTable(lParamSpace, 0, "HTML", etHtml)
        AddParamTable(lParamSpace, 1, "MIME", etMime)
        AddParamTable(lParamSpace, 2, "E_T_FILES", etFiles)
        AddParamTable(lParamSpace, 3, "QUERY_STRING", etQuery)
        AddParamTable(lParamSpace, 4, "I_T_POSTDATA", i_t_postdata)

        ExecuteRfc(lParamSpace, cFuncName, lSubRc, True)
        mHttpResponse2FileCounter = mHttpResponse2FileCounter + 1

        ' Returns only names not already loaded, so SAPGetMimes requests nothing twice.
        c_t_files = TableToFileExtracting(iFileName, etHtml)

        SAPGetMimes(c_t_files, True)

    End Sub

    ''' <summary>
    ''' For char parameters (type 0), the value is padded with iParamLen blanks, so the string
    ''' handed over is at least iParamLen characters long; "abc" with 1022 becomes 1025 characters.
    ''' Other types go through the by-reference declaration.
    ''' </summary>
    Private Sub AddExportParam(ByVal iParamSpace As Integer, ByVal iParamPos As Integer, ByVal iParamName As String, _
        ByVal iParamType As Integer, ByVal iParamLen As Integer, ByVal iParam As Object)

        Dim lParamx As String

        If iParamType = 0 Then
            lParamx = iParam + Space(iParamLen)
            RfcAddExportString(iParamSpace, iParamPos, iParamName, Len(iParamName), iParamType, iParamLen, lParamx)
        Else
            lParamx = iParam
            RfcAddExportParam(iParamSpace, iParamPos, iParamName, Len(iParamName), iParamType, iParamLen, lParamx)
            iParam = lParamx
        End If

    End Sub

    ''' <summary>
    ''' Differs from SAPHTMLResponse2File: query pairs are split on ";" without decoding, post data
    ''' is sent as 255-character rows, the URL path is exported as I_URL, subrc is set to 1 when no
    ''' HTML comes back, and the query table after the call is returned in eresult.
    ''' </summary>
    Public Sub SAPHTMLResponse3File(ByVal iFileName As String, ByVal ReqURL As String, _
            ByVal postData As String, ByRef subrc As Integer, ByVal iInitTables As Boolean, ByRef eresult As String)

        Const cFuncName = "RSFO_HTML_REQUEST3"
        Const cLineLength = 255

        Static mHttp3responsecounter As Integer
        Dim ReqURLParam() As String
        Dim etFiles As Object
        Dim etHtml As Object
        Dim etMime As Object
        Dim i_t_postdata As Object
        Dim lParamSpace As Integer
        Dim lSubRc As Integer
        Dim etQuery As Object
        Dim ReqURLA() As String
        Dim Nvp As String
        Dim Nvps() As String
        Dim cTextRows As Object
        Dim mContents As String
        Dim c_t_files As VBCollection

        If iInitTables Then
            InitTable(i_t_postdata, "W3HTML", "I_T_POSTDATA", cFuncName)
            InitTable(etFiles, "LVC_S_FILS", "E_T_FILES", cFuncName)
            InitTable(etQuery, "W3QUERY", "QUERY_STRING", cFuncName)
            InitTable(etHtml, "W3HTML", "HTML", cFuncName)
            InitTable(etMime, "W3HTML", "MIME", cFuncName)
        End If
        etQuery.FreeTable()
        ReqURLA = ReqURL.Split("?")
        If ReqURLA.Length > 1 Then
            ReqURL = ReqURLA(0)
            ReqURLParam = ReqURLA(1).Split(";")
            For Each Nvp In ReqURLParam
                Nvps = Nvp.Split("=")
                cTextRows = etQuery.rows.add
                cTextRows("NAME") = Nvps(0)
                If Nvps.Length > 1 Then
                    cTextRows("VALUE") = Nvps(1)
                End If
            Next
        End If
        i_t_postdata.FreeTable()

        ' The post data is cut into cLineLength chunks. 600 characters give rows of 255, 255 and
        ' 90; exactly 510 gives two rows of 255; empty data gives no rows.
        mContents = postData
        While Len(mContents) > cLineLength
            cTextRows = i_t_postdata.rows.add
            cTextRows("LINE") = Left(mContents, cLineLength)
            mContents = Right(mContents, Len(mContents) - cLineLength)
        End While

        If Len(mContents) > 0 Then
            cTextRows = i_t_postdata.rows.add
            cTextRows("LINE") = mContents
        End If

        lParamSpace = RfcAllocParamSpace(1, 1, 5)
        AddExportParam(lParamSpace, 0, "I_URL", 0, 1022, ReqURL)
        RfcAddImportParam(lParamSpace, 0, "E_SUBRC", 7, 8, 4, lSubRc)
        AddParamTable(lParamSpace, 0, "HTML", etHtml)
        AddParamTable(lParamSpace, 1, "MIME", etMime)
        AddParamTable(lParamSpace, 2, "E_T_FILES", etFiles)
        AddParamTable(lParamSpace, 3, "QUERY_STRING", etQuery)
        AddParamTable(lParamSpace, 4, "I_T_POSTDATA", i_t_postdata)

        ExecuteRfc(lParamSpace, cFuncName, lSubRc, True)
        mHttp3responsecounter = mHttp3responsecounter + 1

        ' TableToFileExtracting opens the same file for Output, so the final content is its
        ' padded, rewritten version.
        TableToFile(iFileName, etHtml)
        c_t_files = TableToFileExtracting(iFileName, etHtml)

        SAPGetMimes(c_t_files, True)

        ' subrc is only ever set to 1 here; otherwise the caller's value is left unchanged.
        If etHtml.rows.count = 0 Then
            subrc = 1
        End If

        ' Built from the query rows as they stand after the call: rows (a, 1) and (b, empty) give
        ' ";a=1;b=".
        eresult = ""
        For Each cTextRows In etQuery.rows
            eresult = eresult + ";" & cTextRows("NAME") & "=" & cTextRows("VALUE")
        Next
        pMode = 3
    End Sub

    ''' <summary>
    ''' Writes every cell of the table with Print, which adds no separators or line breaks; an empty
    ''' table produces a single empty line. File number 1 is hard-coded, so it relies on every other
    ''' writer here closing file 1 before returning.
    ''' </summary>
    Public Sub TableToFile(ByVal iFilename As String, ByVal itTable As Object)

        If itTable Is Nothing Then
            Exit Sub
        End If

        Dim lCol As Object
        Dim lRow As Integer
        Dim lColIdx As Integer

        FileSystem.FileOpen(1, iFilename, OpenMode.Output)

        For Each lCol In itTable.Columns

        Next

        For Each lCol In itTable.Columns

        Next

        For Each lCol In itTable.Columns

        Next

        For lRow = 1 To itTable.Rows.Count
            For lColIdx = 1 To itTable.Columns.Count
                Print(1, itTable(lRow, lColIdx))
            Next
        Next
        If itTable.Rows.Count = 0 Then
            PrintLine(1, "")
        End If
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Joins column 1 of every row into one string, right-padding each row to cLineLength. Each row
    ''' then contributes exactly 255 characters, so text split across rows rejoins with its spacing
    ''' intact; longer rows are left as they are. It rewrites and collects mime paths, writes the
    ''' result to iFilename and returns the collected names, or Nothing when itTable is Nothing.
    ''' </summary>
    Public Function TableToFileExtracting(ByVal iFilename As String, ByVal itTable As Object) As VBCollection

        Dim LoadedFiles As New VBCollection
        Dim lRow As Integer

        If Not (itTable Is Nothing) Then

            Dim mContents As String = ""

            For lRow = 1 To itTable.Rows.count
                Dim theLine As String = itTable(lRow, 1)
                While (theLine.Length < cLineLength)
                    theLine = theLine + " "
                End While
                mContents = mContents & theLine
            Next

            ' Adjust URL
            Dim MimeRegEx As New Regex("webrfc/bw30")
            ' The match is literal and case-sensitive. The rewritten "Mime/Bex" paths are then
            ' picked up by the "Mime/" pattern below.
            mContents = MimeRegEx.Replace(mContents, "Mime/Bex")

            ' Extract Mimes
            ReplaceEx(mContents, "(?<FILE>mime/[^\\""]*)", LoadedFiles)
            ' A name runs until a backslash or a double quote, so src="Mime/Bex/a.gif" yields
            ' "Mime/Bex/a.gif". Each case variant gets its own pass; a path already prefixed by an
            ' earlier pass is not matched again by a differently cased pattern.
            ReplaceEx(mContents, "(?<FILE>Mime/[^\\""]*)", LoadedFiles)
            ReplaceEx(mContents, "(?<FILE>MIME/[^\\""]*)", LoadedFiles)

            ' Write File
            FileSystem.FileOpen(1, iFilename, OpenMode.Output)
            ' Print writes the text without a trailing line break.
            Print(1, mContents)

            If itTable.Rows.Count = 0 Then
                PrintLine(1, "")
            End If

            FileClose(1)

            Return LoadedFiles
        End If

    End Function

    ''' <summary>
    ''' Adds each matched name not yet in LoadedMimeObjects or Mimeobjects, so repeats within one
    ''' page are collected once. It then prefixes every match, repeats included, with Prefix. The
    ''' only group is the named FILE group, which .NET numbers 1, so "$1" inserts the matched path.
    ''' </summary>
    Sub ReplaceEx(ByRef theFile As String, ByVal pattern As String, ByVal Mimeobjects As VBCollection)
        Dim theRegex As New Regex(pattern)
        Dim FoundFiles As MatchCollection
        Dim Match As Match
        Dim CurrentFile As Mimeobject
        FoundFiles = theRegex.Matches(theFile)
        If FoundFiles.Count > 0 Then
            For Each Match In FoundFiles
                CurrentFile = New Mimeobject()
                CurrentFile.Filename = Match.Groups("FILE").Value
                ' If already here proccessed -> ignore
                If Not LoadedMimeObjects.KeyExists(CurrentFile.Filename) And Not Mimeobjects.KeyExists(CurrentFile.Filename) Then
                    Mimeobjects.Add(CurrentFile, CurrentFile.Filename)
                End If
            Next
        End If
        theRegex = New Regex(pattern)
        theFile = theRegex.Replace(theFile, Prefix + "$1")
    End Sub

    ''' <summary>
    ''' Walks the file rows in order. Each file's content lies in consecutive rows of either the
    ''' text table or the binary table, so separate row cursors are kept for the two tables. Files
    ''' whose names resolve outside Prefix are not written, but their rows are still skipped so that
    ''' the following files stay aligned.
    ''' </summary>
    Public Sub MimeTableToFiles(ByVal c_t_files As Object, ByVal etHTML As Object, ByVal etMIME As Object)

        Dim row As Object
        Dim lCurrentBinRow As Integer = 0
        Dim lCurrentTextRow As Integer = 0
        Dim CurrentMimeChunk As Mimeobject

        For Each row In c_t_files.rows
            CurrentMimeChunk = New Mimeobject()
            CurrentMimeChunk.Filename = row("FILENAME")
            CurrentMimeChunk.mimetype = row("MIMETYPE")
            CurrentMimeChunk.length = row("SIZE")
            ' A BINARY value of "X" marks the content as stored in the MIME table; any other value
            ' selects the HTML table.
            CurrentMimeChunk.binary = (row("BINARY") = "X")
            If Not IsBelowPrefix(CurrentMimeChunk.Filename) Then
                If CurrentMimeChunk.binary Then
                    SkipMimeRows(etMIME, CurrentMimeChunk.length, lCurrentBinRow)
                Else
                    SkipMimeRows(etHTML, CurrentMimeChunk.length, lCurrentTextRow)
                End If
            ElseIf CurrentMimeChunk.binary Then
                TableOffsetToFileBin(Prefix + CurrentMimeChunk.Filename, etMIME, CurrentMimeChunk.length, lCurrentBinRow)
            Else
                TableOffsetToFile(Prefix + CurrentMimeChunk.Filename, etHTML, CurrentMimeChunk.length, lCurrentTextRow)
            End If
        Next

    End Sub

    Private Function IsBelowPrefix(ByVal iFilename As String) As Boolean

        ' Appending "x" makes GetDirectoryName return the prefix directory itself. With
        ' "C:/TEMP/", the base is "C:\TEMP\", so "Mime/a.gif" resolves below it (True) and
        ' "../a.gif" resolves to "C:\a.gif" (False). The comparison ignores case.
        Dim lBase As String = IO.Path.GetDirectoryName(IO.Path.GetFullPath(Prefix + "x"))
        If Not lBase.EndsWith(IO.Path.DirectorySeparatorChar) Then
            lBase = lBase & IO.Path.DirectorySeparatorChar
        End If
        Dim lFull As String = IO.Path.GetFullPath(Prefix + iFilename)
        Return lFull.StartsWith(lBase, StringComparison.OrdinalIgnoreCase)

    End Function

    ''' <summary>
    ''' Advances the cursor past the ceil(length / 255) rows a file occupies. Cursors start at 0
    ''' while rows are 1-based, which is why Max is used. With the cursor at 0 and a length of 600,
    ''' (600 + 254) \ 255 = 3 rows, so the last row is 3 and the cursor moves to 4. A length of zero
    ''' or below, or a last row beyond the table, leaves the cursor where it is.
    ''' </summary>
    Private Sub SkipMimeRows(ByVal itTable As Object, ByVal iContentLength As Integer, ByRef cStartRow As Integer)

        If itTable Is Nothing Or iContentLength <= 0 Then
            Exit Sub
        End If
        Dim lLastRow As Integer = Math.Max(cStartRow, 1) + (iContentLength + cLineLength - 1) \ cLineLength - 1
        If lLastRow <= itTable.Rows.Count Then
            cStartRow = lLastRow + 1
        End If

    End Sub

    ''' <summary>
    ''' Removes the last "/" segment and creates that directory along with its parents:
    ''' "C:/TEMP/Mime/Bex/a.gif" yields "C:/TEMP/Mime/Bex". Only forward slashes are recognised as
    ''' separators.
    ''' </summary>
    Sub Assuredir(ByVal fn As String)

        Dim myRegEx As New Regex("/[^/]*$")
        Dim dirpath As String = myRegEx.Replace(fn, "")

        IO.Directory.CreateDirectory(dirpath)

    End Sub

    ''' <summary>
    ''' Writes iContentLength characters starting at row cStartRow, treating every row as 255
    ''' characters. With a length of 600 and a start of 1, rows 1 and 2 are written whole, row 3 is
    ''' cut to 90 characters, and the cursor becomes 4. With exactly 510, row 2 goes through the cut
    ''' branch at its full 255 characters. The cursor moves only when that final piece is written,
    ''' so a table that runs out early leaves it unchanged; a length of 0 writes an empty file.
    ''' </summary>
    Public Sub TableOffsetToFileBin(ByVal iFilename As String, ByVal itTable As Object, _
        ByVal iContentLength As Integer, ByRef cStartRow As Integer)

        If itTable Is Nothing Then
            Exit Sub
        End If

        Dim lCurrentLength As Integer

        Assuredir(iFilename)
        FileSystem.FileOpen(1, iFilename, OpenMode.Output)

        Dim lRow As Integer
        Dim lStartRow As Integer = cStartRow
        Dim Aline As String

        For lRow = 1 To itTable.Rows.Count
            Aline = itTable(lRow, 1)
            If lRow >= lStartRow Then
                If lCurrentLength < iContentLength - cLineLength Then
                    Print(1, itTable(lRow, 1))
                    ' Rows are written back to back with no line breaks.
                    lCurrentLength = lCurrentLength + cLineLength
                ElseIf lCurrentLength < iContentLength Then
                    Print(1, Left(CStr(itTable(lRow, 1)), iContentLength - lCurrentLength))
                    lCurrentLength = lCurrentLength + cLineLength
                    cStartRow = lRow + 1
                End If
            End If
        Next

        If itTable.Rows.Count = 0 Then
            PrintLine(1, "")
        End If
        FileClose(1)

    End Sub

    ''' <summary>
    ''' Uses the same slicing as TableOffsetToFileBin, applied to the text table; MimeTableToFiles
    ''' passes the text cursor here, so the text and binary cursors advance independently.
    ''' </summary>
    Public Sub TableOffsetToFile(ByVal iFilename As String, ByVal itTable As Object, _
        ByVal iContentLength As Integer, ByRef cStartRow As Integer)

        If itTable Is Nothing Then
            Exit Sub
        End If

        Dim lCurrentLength As Integer

        Assuredir(iFilename)
        FileSystem.FileOpen(1, iFilename, OpenMode.Output)

        Dim lRow As Integer
        Dim lStartRow As Integer = cStartRow
        Dim Aline As String

        For lRow = 1 To itTable.Rows.Count
            Aline = itTable(lRow, 1)
            If lRow >= lStartRow Then
                If lCurrentLength < iContentLength - cLineLength Then
                    Print(1, itTable(lRow, 1))
                    lCurrentLength = lCurrentLength + cLineLength
                ElseIf lCurrentLength < iContentLength Then
                    Print(1, Left(CStr(itTable(lRow, 1)), iContentLength - lCurrentLength))
                    lCurrentLength = lCurrentLength + cLineLength
                    cStartRow = lRow + 1
                End If
            End If
        Next

        If itTable.Rows.Count = 0 Then
            PrintLine(1, "")
        End If
        FileClose(1)

    End Sub


End Class
End Namespace
