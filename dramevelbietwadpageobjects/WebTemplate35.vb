' Holds the in-memory state of one web template: its technical name, long text, status flags,
' current editor view and raw XML document text. New instances come from CreateNewTemplate, which
' goes through MakeNewTemplate and fills in a default text and tech name when none is given, then
' marks the template new and unmodified. SetDocumentText stores the document text, and both
' WriteToFile methods write it out unchanged through ValidDocumentText. LoadXMLForcingNamespaces
' parses template XML that uses undeclared prefixes by injecting namespace declarations into the
' first element and retrying. Chart data is kept by name in a hashtable, or written as a CHARTINFO
' child element of a template node.
Option Explicit On
Option Strict On

Imports System.IO
Imports System.Resources
Imports System.Xml
Imports System.Xml.XPath
Imports dramevel.bi.et.wad.wadconst.WADGlobals

Imports dramevel.bi.et.wad.wadconst.BITemplateXPathDefs
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.BExTrace
Imports dramevel.bi.et.common.BExXMLServices
Imports System.Text.RegularExpressions
Imports dramevel.bi.et.common.BExFileServices
Imports System.Runtime.InteropServices.Marshal
Imports dramevel.bi.et.common.EscapingServices
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.wad.wadconst.WADR3Text
Imports dramevel.bi.et.wad.wadconst.GenParams
Imports dramevel.bi.et.wad.WADServices
Imports t = dramevel.bi.et.wad.wadconst.IWebTemplate

Public Class WebTemplate35

    ''' <summary>
    ''' Starts at -5, which equals WADViewState.cNewTemplate, so a fresh instance reports the
    ''' new-template view until a caller sets another one.
    ''' </summary>
    Private mCurrentView As Integer = -5
    Public Property CurrentView() As Integer
        Get
            Return mCurrentView
        End Get
        Set(value As Integer)
            mCurrentView = value
        End Set
    End Property
    ''' <summary>
    ''' True only when the view equals cTabLayout (0); the initial -5, cRestoredTemplate (-4) and
    ''' cTabXhtml (1) all give False.
    ''' </summary>
    Public ReadOnly Property isPropertyGridCapableView As Boolean
        Get
            Return mCurrentView = WADViewState.cTabLayout
        End Get
    End Property

    'state supports s3 type functions, that are handled in an ambiguous way,
    'e.g. state.xml_valid has to be reset after each change but always return true after change,
    'nevertheless this must be made sure to be only after changes
    Private mTemplateState As t.ITemplateInternalState
    ''' <summary>
    ''' Shared state object created by the constructor; SetTemplateStateValidXML writes through it,
    ''' so it must not be replaced by Nothing.
    ''' </summary>
    Public Property TemplateState() As t.ITemplateInternalState
        Get
            Return mTemplateState
        End Get
        Set(value As t.ITemplateInternalState)
            mTemplateState = value
        End Set
    End Property

    Private mTemplateType As t.EnumTemplateType
    Public Property TemplateType() As t.EnumTemplateType
        Get
            Return mTemplateType
        End Get
        Set(value As t.EnumTemplateType)
            mTemplateType = value
        End Set
    End Property

    Private mSrcFile As Boolean   'flag for being stored in File

    Public Property SrcFile() As Boolean
        Get
            Return mSrcFile
        End Get
        Set(value As Boolean)
            mSrcFile = value
        End Set
    End Property

    Private mTEXTMODE As Boolean  'flag for text-template

    Public Property TEXTMODE() As Boolean
        Get
            Return mTEXTMODE
        End Get
        Set(value As Boolean)
            mTEXTMODE = value
        End Set
    End Property

    Private mIs35Wiz As Boolean

    Public Property Is35Wiz() As Boolean
        Get
            Return mIs35Wiz
        End Get
        Set(value As Boolean)
            mIs35Wiz = value
        End Set
    End Property


    ''' <summary>
    ''' Marks the XML as valid and clears XMLAbout on the state object in one step. The result is
    ''' always True, so callers learn nothing from it.
    ''' </summary>
    Public Function SetTemplateStateValidXML() As Boolean
        mTemplateState.XMLValid = True
        mTemplateState.XMLAbout = False
        Return True
    End Function

    Private mBEKnown As Boolean

    Public Property BEKnown() As Boolean
        Get
            Return mBEKnown
        End Get
        Set(value As Boolean)
            mBEKnown = value
        End Set
    End Property

    Private mFragment As Boolean

    Public Property Fragment() As Boolean
        Get
            Return mFragment
        End Get
        Set(value As Boolean)
            mFragment = value
        End Set
    End Property

    '; the decision between a filesystem Template and one in the Relation
    'Repository in Weppy is based on the containment or not of a DirSep char in TechName

    Private oTechName As String
    Public Property TechName As String
        '; the decision between a filesystem Template and one in the Relation
        'Repository in Weppy is based on the containment or not of a DirSep char in TechName

        Get
            Return oTechName
        End Get
        Set(value As String)
            Dim ltechname = oTechName
            oTechName = value
        End Set
    End Property

    Public Const cNEWTEMPLATETECHNAMEPREFIX As String = "NewTemplate"

    ''' <summary>
    ''' Checks the current TechName against the new-template prefix.
    ''' </summary>
    Public Function TechnameIsNew() As Boolean
        Return TechnameIsNew(oTechName)
    End Function

    Public Function TechnameIsNew(ByVal iStr As String) As Boolean
        ' In VB, a Nothing string compares equal to String.Empty, so both empty and Nothing count
        ' as new before StartsWith is reached. For example, "NewTemplate_1" gives True and "SR01"
        ' gives False.
        If iStr = String.Empty Then Return True
        Return iStr.StartsWith(cNEWTEMPLATETECHNAMEPREFIX)
    End Function

    ''' <summary>
    ''' True when TechName contains cDirSep anywhere. TechName must be set before reading this,
    ''' because IndexOf is called on it directly.
    ''' </summary>
    Public ReadOnly Property IsFSTechName() As Boolean
        Get
            '; the decision between a filesystem Template and one in the Relation
            'Repository in Weppy is based on the containment or not of a DirSep char in TechName

            Return Not oTechName.IndexOf(cDirSep) = -1
        End Get
    End Property

#Region " Langtext + improved formatting "
    Protected oTxtLG As String

    Public Property TxtLG() As String
        Get
            Return oTxtLG
        End Get
        Set(ByVal Value As String)
            oTxtLG = Value
        End Set
    End Property

    ''' <summary>
    ''' Builds a display label in the form 'Text [TechName]'. For example, TxtLG "Sales Report" and
    ''' TechName "SR01" give "Sales Report [SR01]". An empty TxtLG gives just the TechName, and an
    ''' empty TechName gives the text alone.
    ''' </summary>
    Public Function TechText() As String
        'improved formatting 'Text [IdTxt]'
        If Not TxtLG = String.Empty Then
            TechText = TxtLG
            If Not Me.TechName = String.Empty Then
                TechText &= " [" & Me.TechName & "]"
            End If
        Else
            TechText = Me.TechName
        End If
    End Function
#End Region

    ''' <summary>
    ''' Writes the stored document text via StringToFile. The result is always True, so the return
    ''' value carries no success information.
    ''' </summary>
    Public Function WriteToFile(ByVal fn As String) As Boolean
        StringToFile(fn, ValidDocumentText)
        Return True
    End Function

    ''' <summary>
    ''' Does the same as WriteToFile but hands the name to StringToFileFN.
    ''' </summary>
    Public Function WriteToFileFN(ByVal ifnFull As String) As Boolean
        StringToFileFN(ifnFull, ValidDocumentText)
        Return True
    End Function

    ''' <summary>
    ''' Friend, so code outside this assembly obtains instances through CreateNewTemplate. The new
    ''' state object starts with XMLValid and XMLAbout both False.
    ''' </summary>
    Friend Sub New()
        Initialize()
        mTemplateState = New WebTemplate.CTemplateInternalState()
    End Sub

    Private Sub Initialize()
        TxtLG = ""
        IsNew = False
        IsModified = False
        ' Is35Wiz is True only when APPPrefix is exactly "TWIZ".
        Is35Wiz = APPPrefix = "TWIZ"
    End Sub

#Region " template state elements"

    Protected oIsNew As Boolean
    Protected oIsModified As Boolean
    Protected oIsEdited As Boolean
    Protected oIsItemLib As Boolean
    Protected oIsWithFrameSet As Boolean
    Public Property IsNew() As Boolean
        Get
            Return oIsNew
        End Get
        Set(ByVal Value As Boolean)
            oIsNew = Value
        End Set
    End Property
    Public Property IsModified() As Boolean
        Get
            IsModified = oIsModified
        End Get
        Set(ByVal Value As Boolean)
            oIsModified = Value
        End Set
    End Property
    Public Property IsEdited() As Boolean
        Get
            IsEdited = oIsEdited
        End Get
        Set(ByVal Value As Boolean)
            oIsEdited = Value
        End Set
    End Property
    ''' <summary>IsItemLib indicates a fragment (component)</summary>
    Public Property IsItemLib() As Boolean
        Get
            IsItemLib = oIsItemLib
        End Get
        Set(ByVal Value As Boolean)
            oIsItemLib = Value
        End Set
    End Property
    Public Property IsWithFrameSet() As Boolean
        Get
            IsWithFrameSet = oIsWithFrameSet
        End Get
        Set(ByVal Value As Boolean)
            oIsWithFrameSet = Value
        End Set
    End Property
    Protected oForValidation As Boolean
    Public Property ForValidation() As Boolean
        Get
            Return oForValidation
        End Get
        Set(ByVal Value As Boolean)
            oForValidation = Value
        End Set
    End Property

#End Region 'template state elements


#Region " XML Parts - WebTemplate Document"

    Protected oDocumentText As String

    Public Sub SetDocumentText(ByVal iStr As String)
        oDocumentText = iStr
    End Sub

    ''' <summary>
    ''' Returns the stored text as is, with no check here. It is Nothing until SetDocumentText has
    ''' been called.
    ''' </summary>
    Public ReadOnly Property ValidDocumentText() As String
        Get

            '; in Intermediate format, the information may be read from the IP object and still be back-available in synch
            'with the text in IP
            '; the document text should be ensured valid in the generation process

            ValidDocumentText = oDocumentText

        End Get
    End Property

    ''' <summary>
    ''' Casts both untyped arguments to the blob table types before delegating, so an argument of
    ''' another type raises InvalidCastException. This instance is passed along with Nothing as the
    ''' second argument.
    ''' </summary>
    Private Sub CreateBlobFromTables(ByVal itBlobInfo As Object, ByVal itBlobData As Object)

        ChartBlobInfo3x.WADBackendServicesChart35.CreateBlobFromTables(Me, Nothing, _
            CType(itBlobInfo, dramevel.bi.et.Communication.RZX2.RSZW_BLOBINFOTable), _
            CType(itBlobData, dramevel.bi.et.Communication.RZX2.RSZW_BLOBDATATable))

    End Sub

    ''' <summary>
    ''' Chart blobs keyed by name; each name holds at most one ChartBlobInfo3x.
    ''' </summary>
    Private mChartBlobs As New Hashtable

    Private Sub SetChartBlob(ByVal iName As String, ByVal lChartBlob As ChartBlobInfo3x)
        ' Hashtable.Add throws on an existing key, so the old entry is removed first; the net
        ' effect is a replace.
        If mChartBlobs.ContainsKey(iName) Then
            mChartBlobs.Remove(iName)
        End If
        mChartBlobs.Add(iName, lChartBlob)
    End Sub

    Private Shared Sub SetChartBlob(ByVal aNode As XmlElement, ByVal lChartBlob As ChartBlobInfo3x)

        ' When no CHARTINFO child exists, SelectSingleNode yields Nothing and RemoveChild throws.
        ' The empty Catch lets a first-time insert go ahead.
        Try
            aNode.RemoveChild(aNode.SelectSingleNode("bi:iip[@name='CHARTINFO']", BINamespaceManager.xmlnsmgr)) 'reset the chart info
        Catch ex As Exception
        End Try
        Dim lnode As XmlElement = CType(aNode.OwnerDocument.CreateElement("bi", "iip", _
                                                                          "http://xml.sap.com/2005/01/bi/wad/bisp"), XmlElement)
        ' With Nothing as the reference node, InsertAfter places the new element first among the
        ' node's children.
        aNode.InsertAfter(lnode, Nothing)
        lnode.SetAttribute("name", "CHARTINFO")
        ' datalen always records ByteLen, while data holds the UTF-7 encoding of Data only for a
        ' positive length. A zero-length blob stores an empty string.
        lnode.SetAttribute("datalen", lChartBlob.ByteLen.ToString)
        If lChartBlob.ByteLen > 0 Then
            lnode.SetAttribute("data", EncStringUTF7(lChartBlob.Data))
        Else
            lnode.SetAttribute("data", "")
        End If

    End Sub

#End Region

    ''' <summary>
    ''' Assigns each value only when it differs. Because iText defaults to "", omitting it clears a
    ''' non-empty TxtLG.
    ''' </summary>
    Public Sub UpdateTemplateTextAndName(ByVal iTechName As String, Optional ByVal iText As String = "")
        Dim loldTechName As String

        With Me
            If Not iText = .TxtLG Then
                'set the text in the Template...
                .TxtLG = iText
            End If

            If iTechName <> .TechName Then
                loldTechName = .TechName
                'set the TechName of the Template..............
                .TechName = iTechName
            End If
        End With
    End Sub

    ''' <summary>
    ''' A Nothing table falls back to the shared msNamespaceHash. The same string serves as both the
    ''' text to patch and the sample for namespace extraction.
    ''' </summary>
    Public Shared Sub LoadXMLForcingNamespaces(ByVal r As BExXMLDoc, ByRef aParsedString As String, ByVal iNamespaces As Hashtable)
        If iNamespaces Is Nothing Then iNamespaces = msNamespaceHash
        LoadXMLForcingNamespaces(r, aParsedString, aParsedString, iNamespaces, 0)
    End Sub

    ''' <summary>
    ''' Uses this instance's NamespaceHash, so prefixes collected for one template do not leak into
    ''' others.
    ''' </summary>
    Friend Sub LoadXMLForcingNS(ByVal r As BExXMLDoc, ByRef aParsedString As String)
        LoadXMLForcingNamespaces(r, aParsedString, aParsedString, NamespaceHash, 0)
    End Sub

    ''' <summary>
    ''' On an undeclared-prefix error, adds an xmlns declaration for that prefix to the first
    ''' element and reloads recursively. Each pass fixes one prefix, and after ten levels the
    ''' exception is rethrown. Only the first pass supplies the sample text to
    ''' SupersedeExtractedNamespaces; deeper passes send "".
    ''' </summary>
    Private Shared Sub LoadXMLForcingNamespaces(ByVal r As BExXMLDoc, ByRef aParsedString As String, ByVal iSample As String, ByVal iNamespaces As Hashtable, Optional ByVal idepth As Integer = 0)
        Dim lm As Match
        Dim NsPrefix As String, NsUrl As String
        Dim lnewText As String
        Try
            r.LoadXml(aParsedString)
        Catch ex As Xml.XmlException
            ' The prefix is taken from the XmlException message text; any other parse error is
            ' rethrown unchanged.
            lm = Regex.Match(ex.Message, "'([^']+)' is an undeclared namespace")
            If lm.Success AndAlso idepth < 10 Then

                WADsBIXDoc.SupersedeExtractedNamespaces(iNamespaces, iSample)

                NsPrefix = lm.Groups(1).Value

                ' Uses the URI known for the prefix, otherwise the default bi namespace URI used
                ' elsewhere in this class.
                If iNamespaces.ContainsKey(NsPrefix) Then
                    NsUrl = CType(iNamespaces(NsPrefix), String)
                Else
                    NsUrl = "http://xml.sap.com/2005/01/bi/wad/bisp"
                End If
                Log.Push("Replacing unknown Namespace " & NsPrefix & " with " & NsUrl)
                ' The first pattern patches a first tag that is not a processing instruction; the
                ' second handles text starting with an <?...?> declaration. For example, "<bi:x
                ' a='1'>" becomes "<bi:x a='1' xmlns:bi="..." >".
                lnewText = Regex.Replace(aParsedString, "^\s*(<[^?][^>]+)>", "$1 xmlns:" & NsPrefix & "=""" & NsUrl & """ >")
                lnewText = Regex.Replace(lnewText, "^\s*(<\?[^>]+\?>\s*<[^?][^>]+)>", "$1 xmlns:" & NsPrefix & "=""" & NsUrl & """ >") 'for the XML-option
                ' If neither pattern changed the text, retrying would loop on the same error, so
                ' the original exception is raised.
                If lnewText = aParsedString Then
                    Log.Push("Replacement failed! " & aParsedString)
                    Throw ex
                End If
                ' aParsedString is ByRef, so the caller receives the patched text.
                aParsedString = lnewText
                LoadXMLForcingNamespaces(r, aParsedString, "", iNamespaces, idepth + 1)

            Else
                Throw ex

            End If

        End Try
    End Sub

    ''' <summary>
    ''' Backing field for CWFileName; it starts as "" rather than Nothing.
    ''' </summary>
    Private mCWFN As String = ""

#Region "CW Link"

    Public Property CWFileName() As String
        Get
            Return mCWFN
        End Get
        Set(ByVal Value As String)
            mCWFN = Value
        End Set
    End Property

#End Region

    ''' <summary>IsItemLib indicates a fragment (component)</summary>
    Private Shared Function MakeNewTemplate(ByVal iAsFragment As Boolean, Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As WebTemplate35
        ' Without a tech name, defaults are used and a non-empty iText overrides only the text.
        ' Len of Nothing is 0, so Nothing keeps the default.
        Dim lTechName As String = Nothing, lText As String = Nothing

        Dim nwt As New WebTemplate35
        With nwt
            .IsItemLib = iAsFragment

            If iTechName = String.Empty Then
                DefaultTextAndTechName(lText, lTechName)
                If Len(iText) > 0 Then
                    lText = iText
                End If
            Else
                lTechName = iTechName
                lText = iText
            End If

            .TxtLG = lText
            .TechName = lTechName

            ' Every created template starts as new and unmodified.
            .IsNew = True
            .IsModified = False

        End With
        Return nwt

    End Function

    ''' <summary>
    ''' Always yields tech name "NewTemplate_1", so TechnameIsNew holds for it. The text is the
    ''' localized default followed by a space. The return value is never assigned, so it is False.
    ''' </summary>
    Private Shared Function DefaultTextAndTechName(ByRef iText As String, ByRef iTechName As String) As Boolean
        iText = R3Text("ID_WP_TMPL_DEFAULT_TEXT", "New Template") & " "
        iTechName = cNEWTEMPLATETECHNAMEPREFIX & "_1"

    End Function

    ''' <summary>
    ''' Public entry point; it forwards the arguments unchanged to MakeNewTemplate.
    ''' </summary>
    Public Shared Function CreateNewTemplate(ByVal iAsFragment As Boolean, Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As WebTemplate35
        Return MakeNewTemplate(iAsFragment, iTechName, iText)

    End Function

    ''' <summary>
    ''' Values stored in CurrentView; only cTabLayout enables isPropertyGridCapableView.
    ''' </summary>
    Public Class WADViewState

        Public Const cRestoredTemplate As Integer = -4
        Public Const cNewTemplate As Integer = -5
        Public Const cTabLayout As Integer = 0
        Public Const cTabXhtml As Integer = 1

    End Class

    ''' <summary>
    ''' Holds the two XML status flags; Clone copies both into a separate object, so later changes
    ''' to one do not affect the other.
    ''' </summary>
    Public Class CTemplateInternalState
        Implements t.ITemplateInternalState

        Private mXMLAbout As Boolean
        Private mXMLValid As Boolean

        Property XMLAbout As Boolean Implements t.ITemplateInternalState.XMLAbout
            Get
                Return mXMLAbout
            End Get
            Set(ByVal Value As Boolean)
                mXMLAbout = Value
            End Set
        End Property

        Property XMLValid As Boolean Implements t.ITemplateInternalState.XMLValid
            Get
                Return mXMLValid
            End Get
            Set(ByVal Value As Boolean)
                mXMLValid = Value
            End Set
        End Property

        Public Function Clone() As t.ITemplateInternalState Implements t.ITemplateInternalState.Clone
            Dim nis As New CTemplateInternalState

            nis.mXMLValid = Me.mXMLValid
            nis.mXMLAbout = Me.mXMLAbout

            Return nis
        End Function

    End Class

    ''' <summary>
    ''' Shared by all instances and used only when a caller passes Nothing as the namespace table.
    ''' </summary>
    Private Shared msNamespaceHash As New Hashtable
    ''' <summary>
    ''' Per-instance table, filled and used while LoadXMLForcingNS repairs this template's XML.
    ''' </summary>
    Public NamespaceHash As New Hashtable 'used for Forcing the namespaces of a template that's not so well-formed

End Class
