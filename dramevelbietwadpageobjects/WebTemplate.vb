' Keeps one web template's XML and the state needed to edit, compare, save and undo it. Text or
' documents pass through TryLoadTemplateString or TryLoadTemplateDocument. These turn the compact
' form into the generic one, arrange it, and store it either as the last valid accepted document
' or as the temporary about document. The XMLValid and XMLAbout flags then decide which of the two
' CurrentBestXML and ValidDocumentText return. Item and data provider operations go to the
' attached alternative representation when there is one, act on the XML directly otherwise, and
' raise events for listeners. isStoredXmlHasChanged compares against the clone in LastStoredXml,
' and TemplSer snapshots feed the undo chain through StoreStep and RaiseEventRestoreStep.
Imports System.Xml
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.wad.WADSnapShots
Imports dramevel.bi.et.wad.WADServices
Imports mshtml


''' <summary>
''' WebTemplate consists of Source, Acceptd XML, Internal State, and more... 
''' </summary>
''' <remarks></remarks>
Partial Public Class WebTemplate
    Implements wadconst.IWebTemplate
    Implements WADSnapShots.IUDPrimaryObject
    Implements IWebTemplateControllerCalls

    'This is currently used only by the WAD to lock all operations.
    'for invariants, only Monitor.TryEnter is allowed.
    Public TransActionOperationLock As New Object

    'Begin Sub for Initializationand Creation Interface
    Friend Sub New(ByVal iController As UDController)
        ' Initialize runs first because it creates the TemplateTexts table and resets the text and
        ' flags. mTemplateState has to exist before any Set*State function, ValidDocumentText or
        ' CurrentBestXML is used, since those read its flags without a null check.
        ' RegisterUDPrimaryObject then stores the controller again and registers this object with
        ' UDController, so StoreStep and RaisePrimaryActivated have a controller to call.
        Initialize()
        Controller = iController
        mTemplateState = New CTemplateInternalState()
        RegisterUDPrimaryObject(iController)

    End Sub

    'View information describes what part of the UI is visible and whether some kind of wizard mode is active.
    Public Class WADViewState
        ''' <summary>
        ''' View codes held in CurrentView. The negative values mark special situations such as a
        ''' new, restored or migrated template or a pattern wizard. The 300xx values mark the
        ''' layout, XHTML and overview tabs. A new instance starts at cNewTemplate (-5).
        ''' </summary>
        Public Const cTabLayoutInitialIndex = -1
        Public Const cMigratedTemplate = -9
        Public Const cTabTextMode = -3
        Public Const cPatternWizard = -2
        Public Const cRestoredTemplate = -4
        Public Const cNewTemplate = -5
        Public Const cBlockedPatternWizard As Integer = -6
        Public Const cTabLayout = 30010
        Public Const cTabXhtml = 30020
        Public Const cTabOverview = 30030
    End Class
    Dim mCurrentView As Integer = WebTemplate.WADViewState.cNewTemplate
    Public Property CurrentView() As Integer
        Get
            Return mCurrentView
        End Get
        Set(ByVal Value As Integer)
            mCurrentView = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns true if the templateview is able to support Property Grid
    ''' </summary>
    ''' <remarks></remarks>
    Public ReadOnly Property isPropertyGridCapableView As Boolean
        Get
            ' Only three views allow the property grid: cTabLayout, cBlockedPatternWizard and
            ' cTabOverview. For example cTabXhtml (30020) differs from all three and yields False,
            ' while cTabOverview (30030) yields True. The starting value cNewTemplate (-5) also
            ' yields False.
            If CurrentView <> WebTemplate.WADViewState.cTabLayout _
                AndAlso CurrentView <> WebTemplate.WADViewState.cBlockedPatternWizard _
                AndAlso CurrentView <> WebTemplate.WADViewState.cTabOverview Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    ''' <summary>
    ''' State object whose XMLValid and XMLAbout flags are written through SetTemplateStateValidXML,
    ''' SetTemplateStateXMLAbout and SetTemplateStateXMLInvalid. They are read by ValidDocumentText,
    ''' CurrentBestXML and IsValidAcceptedXMLState. TemplSer.restore replaces the object with a
    ''' clone.
    ''' </summary>
    Dim mTemplateState As wadconst.IWebTemplate.ITemplateInternalState
    Property TemplateState() As wadconst.IWebTemplate.ITemplateInternalState
        Get
            Return mTemplateState
        End Get
        Set(ByVal Value As wadconst.IWebTemplate.ITemplateInternalState)
            mTemplateState = Value
        End Set
    End Property

    ''' <summary>
    ''' Bit flags. Fragment reads and writes only the template_is_fragment bit, while CWTypeName
    ''' compares the whole value with = against single members.
    ''' </summary>
    Dim mTemplateType As wadconst.IWebTemplate.EnumTemplateType
    Property TemplateType() As wadconst.IWebTemplate.EnumTemplateType
        Get
            Return mTemplateType
        End Get
        Set(ByVal Value As wadconst.IWebTemplate.EnumTemplateType)
            mTemplateType = Value
        End Set
    End Property

    Dim mSrcFile As Boolean
    Property SrcFile() As Boolean Implements wadconst.IWebTemplate.SrcFile
        Get
            Return mSrcFile
        End Get
        Set(ByVal Value As Boolean)
            mSrcFile = Value
        End Set
    End Property

    Dim mTEXTMODE As Boolean
    Public Property TextMode() As Boolean
        Get
            Return mTEXTMODE
        End Get
        Set(ByVal value As Boolean)
            mTEXTMODE = value
        End Set
    End Property

    ReadOnly Property isTexteditonly() As Boolean Implements IWebTemplate.isTexteditonly
        Get
            ' Returns True both when a frameset exists anywhere in the document and when no XML is
            ' loaded at all. Only a loaded document without h:frameset returns False.
            ' isLayoutViewCapable relies on this, so a template without XML is not offered the
            ' layout view.
            If XML IsNot Nothing AndAlso XML.SelectSingleNode("//h:frameset", BINamespaceManager.xmlnsmgr) Is Nothing Then
                Return False
            End If
            Return True
        End Get
    End Property

    ReadOnly Property isLayoutViewCapable() As Boolean Implements IWebTemplate.isLayoutViewCapable
        Get
            ' Layout view needs an ordinary template. Text-only documents, documents whose root is
            ' a pattern, and initial patterns are all excluded.
            If isTexteditonly OrElse isPattern() OrElse isInitialPattern() Then
                Return False
            Else
                Return True
            End If
        End Get
    End Property

    Function isPattern() As Boolean Implements IWebTemplate.isPattern
        Dim liString As String
        If XML IsNot Nothing Then
            ' The check compares the qualified root name, so it depends on the document using the
            ' prefix "bi". A pattern root in the same namespace under another prefix would not
            ' match.
            liString = XML.DocumentElement.Name
            If liString = "bi:pattern" Then
                Return True
            End If
        End If
        Return False
    End Function

    Function isInitialPattern() As Boolean Implements IWebTemplate.isInitialPattern
        ' Either test is enough: a CWTypeName starting with "IP_", or a bi:initialpattern element
        ' anywhere. The XML check comes first, so CWTypeName, which reads XML without a null
        ' check, is only evaluated when a document exists.
        If XML IsNot Nothing AndAlso CWTypeName IsNot Nothing AndAlso CWTypeName.StartsWith("IP_") Then
            Return True
        Else
            If XML IsNot Nothing AndAlso XML.SelectSingleNode("//bi:initialpattern", BINamespaceManager.xmlnsmgr) IsNot Nothing Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Cache of included templates keyed by technical name. It is filled by
    ''' addIncludeTemplateSource and read by CleanseTnTBeforeSave to compare an include item's
    ''' content with the template it includes.
    ''' </summary>
    Dim mIncludeTemplateSources As New Hashtable

    Sub addIncludeTemplateSource(ByVal iIncludeTemplateTechname As String, ByRef iXmlDoc As BExXMLDoc)
        ' The first document registered for a technical name stays; a later one is not stored,
        ' only asserted to have the same OuterXml. Hashtable.Item returns Nothing for an unknown
        ' key, which is what routes a new name into Add.
        Dim lForComparison As BExXMLDoc = CType(IncludeTemplateSources.Item(iIncludeTemplateTechname), BExXMLDoc)
        If lForComparison Is Nothing Then
            IncludeTemplateSources.Add(iIncludeTemplateTechname, iXmlDoc)
        Else
            Log.Trace.Assert((CType(lForComparison, XmlNode).OuterXml.Equals(CType(iXmlDoc, XmlNode).OuterXml)), _
             "Impossible that two loaded template sources differ for the same techname. Somebody changed it?")
        End If
    End Sub

    ReadOnly Property IncludeTemplateSources() As Hashtable
        Get
            Return mIncludeTemplateSources
        End Get
    End Property

    Sub ResetIncludeTemplateSourcesChache()
        ' Replaces the table instead of clearing it, so a caller still holding the old
        ' IncludeTemplateSources reference keeps the old entries.
        mIncludeTemplateSources = New Hashtable
    End Sub

    Dim mBEKnown As Boolean
    ''' <summary>
    ''' Wether call for BECHECK was successfull.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Property BEknown() As Boolean
        Get
            Return mBEKnown
        End Get
        Set(ByVal value As Boolean)
            mBEKnown = value
        End Set
    End Property

    Property Fragment() As Boolean
        Get
            ' template_is_fragment is one bit of mTemplateType. The getter masks it, and the
            ' setter ORs it in or ANDs it out while leaving the other bits alone. For example, if
            ' the type holds the fragment bit plus another flag, setting Fragment to False removes
            ' only the fragment bit.
            If (mTemplateType And wadconst.IWebTemplate.EnumTemplateType.template_is_fragment) = wadconst.IWebTemplate.EnumTemplateType.template_is_fragment Then
                Return True
            Else
                Return False
            End If
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                mTemplateType = mTemplateType Or wadconst.IWebTemplate.EnumTemplateType.template_is_fragment
            Else
                mTemplateType = mTemplateType And Not wadconst.IWebTemplate.EnumTemplateType.template_is_fragment
            End If
        End Set
    End Property

    Function SetTemplateStateValidXML() As Boolean
        ' Drops the about document and marks the last accepted document as valid, so
        ' ValidDocumentText and CurrentBestXML then serve mXMLLastValidAccepted. The return value
        ' is True in every case.
        mXMLAbout = Nothing
        mTemplateState.XMLValid = True
        mTemplateState.XMLAbout = False
        Return True
    End Function

    'mark XMLAbout and set template state
    Function SetTemplateStateXMLAbout() As Boolean
        ' Callers must assign mXMLAbout before calling, as SetXMLAboutToDoc does. Otherwise
        ' ValidDocumentText would dereference Nothing in the invalid-and-about state.
        Log.Debug.Assert(Not mXMLAbout Is Nothing, "No information provided", "")
        mTemplateState.XMLValid = False
        mTemplateState.XMLAbout = True
        Return True
    End Function
    'mark XMLAbout and set template state
    Function SetTemplateStateXMLInvalid() As Boolean
        ' Invalid without an about document: ValidDocumentText then falls back to the raw
        ' oDocumentText stored by SetDocumentText.
        mTemplateState.XMLValid = False
        mTemplateState.XMLAbout = False
        Return True
    End Function

    Function ToBeSaved() As Boolean
        ' A new template that already has content must be saved even without a stored baseline.
        ' VB's And evaluates both sides, so IsInitial is computed even when IsNew is False.
        ' IsInitial reads IsModified, which itself runs isStoredXmlHasChanged.
        If IsNew And Not IsInitial Then
            Return True
        End If

        ' Otherwise the answer comes from comparing the current XML with LastStoredXml.
        If isStoredXmlHasChanged() Then
            Return True
        End If
        Return False

    End Function

    'Borrowed from mTemplateState
    'only valid template is new template, no xml loaded at all
    Private Function IsValidAcceptedXMLState() As Boolean
        ' Plain read of the XMLValid flag; ObtainValidAcceptedXMLState uses it when no callback is
        ' registered.
        Return mTemplateState.XMLValid
    End Function
    ''' <summary>
    ''' Title of old 3 field of same name
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Private ReadOnly Property Standalone() As Boolean
        Get
            ' Inverse of Fragment, read from the same bit of mTemplateType.
            Return Not Fragment
        End Get
    End Property

    'Raised in case of larger changes in the template, adding items, removing items etc. 
    'The change is reflected in the complete template not just in the attributes of items.
    Public Event TemplateChanged(ByVal Sender As WebTemplate, ByVal iArgs As TemplateChangedEventArgs)

    'Raised in case there was a change in the template which requires some
    'kind of update of the model view.
    Public Event UpdateView(ByVal Sender As WebTemplate, ByVal iNewState As Integer)

    'Raised in case there was a change in the template which requires a
    'recalculation on the screen.
    Public Event UpdateSecondaryView(ByVal Sender As WebTemplate)

    ''' <summary>
    ''' The flag tells listeners whether a representation is attached after the assignment.
    ''' </summary>
    Public Event TemplateRepresentationChanged(ByVal Sender As WebTemplate, ByVal iAlternative As Boolean)
    Public Event ItemResized(ByVal eSender As Object, ByVal iArgs As ItemResizedEventArgs)
    ''' <summary>
    ''' Carries the requested size exactly as passed to ResizeItemAfterImageResized, including
    ''' negative values and even when no parameter was written.
    ''' </summary>
    Public Class ItemResizedEventArgs
        Public Name As String
        Public NewWidth As Integer
        Public NewHeight As Integer
        Public Sub New(ByVal iName As String, ByVal iNewWidth As Integer, ByVal iNewHeight As Integer)
            Me.Name = iName
            Me.NewWidth = iNewWidth
            Me.NewHeight = iNewHeight
        End Sub
    End Class

    ''' <summary>
    ''' Lets TemplateChanged listeners tell an ordinary change (Normal) from one caused by restoring
    ''' a snapshot (Restore).
    ''' </summary>
    Public Class TemplateChangedEventArgs
        Private mType As EnumTemplateChangedEventType

        Public Sub New(ByVal iType As EnumTemplateChangedEventType)
            mType = iType
        End Sub

        Public ReadOnly Property ChangeType() As EnumTemplateChangedEventType
            Get
                Return mType
            End Get
        End Property

        Public Enum EnumTemplateChangedEventType As Integer
            Normal = 0
            Restore = 1
        End Enum
    End Class

    Sub ResizeItemAfterImageResized(ByVal iName As String, ByVal iNewWidth As Integer, ByVal iNewHeight As Integer)
        ' A negative width or height means leave that dimension alone. Only parameters the item's
        ' metadata declares (hasWidth, hasHeight) are written. The representation is refreshed
        ' through OverwriteItem only when setParameterIfDistinct reports an actual change. For
        ' example, iNewWidth = 120 and iNewHeight = -1 on an item with a width writes WIDTH="120"
        ' if it differed and leaves HEIGHT untouched.
        Dim lMITem As XmlElement = FindItemTagNodeByName(iName)
        If lMITem IsNot Nothing Then
            If iNewWidth >= 0 OrElse iNewHeight >= 0 Then
                Dim lMDITem As WADsMDItemMetaDataParameter.MDItem = WADsMDItemMetaDataParameter.GetMDItem(lMITem)
                If lMDITem IsNot Nothing Then
                    Dim lNeedsTouch As Boolean = False
                    If iNewWidth >= 0 AndAlso lMDITem.hasWidth Then
                        lNeedsTouch = lNeedsTouch Or WADsBIXDoc.Simple.setParameterIfDistinct(lMITem, "WIDTH", iNewWidth.ToString)
                    End If
                    If iNewHeight >= 0 AndAlso lMDITem.hasHeight Then
                        ' Or rather than OrElse: the HEIGHT setter has to run even when WIDTH
                        ' already set lNeedsTouch, and OrElse would skip it.
                        lNeedsTouch = lNeedsTouch Or WADsBIXDoc.Simple.setParameterIfDistinct(lMITem, "HEIGHT", iNewHeight.ToString)
                    End If
                    If lNeedsTouch Then
                        OverwriteItem(lMITem, iName)
                    End If
                End If
            End If
        End If
        ' Raised in every case, even when no item of that name exists or nothing changed, so
        ' listeners see each resize request.
        RaiseEvent ItemResized(Me, New ItemResizedEventArgs(iName, iNewWidth, iNewHeight))
    End Sub



    Public Sub RaiseEventTemplateChanged()
        Dim lArgs As New TemplateChangedEventArgs(TemplateChangedEventArgs.EnumTemplateChangedEventType.Normal)
        RaiseEvent TemplateChanged(Me, lArgs)
    End Sub
    Public Sub RaiseEventTemplateChangedRestore()
        Dim lArgs As New TemplateChangedEventArgs(TemplateChangedEventArgs.EnumTemplateChangedEventType.Restore)
        RaiseEvent TemplateChanged(Me, lArgs)
    End Sub

    Public Sub RaiseEventUpdateView(ByVal iNewState As Integer)
        RaiseEvent UpdateView(Me, iNewState)
    End Sub
    Public Sub RaiseEventUpdateSecondaryView()
        RaiseEvent UpdateSecondaryView(Me)
    End Sub



    'New Concept!
    'Instead of notifying the Serializer, and the SplitTemplate to Work on their own,
    'that the Xml Representation has changed, the WebTemplate raises it's own event
    'TemplateChanged with a Parameter, to notify Listeners (Factory and Design) in case that
    'something might have changed (Edit Template, thus Save)

    'Per Item, As Wad  Template changed when e.g.. a attribute of an Item has been updated. 
    'There is no need to Serialize the complete template in this case. The Design Coordinator
    'can access the Template and Design the Item by its own.
    Event HighLightItem(ByVal Sender As WebTemplate, ByVal iEventArgs As HighLightItemEventArgs)

    ''' <summary>
    ''' RaiserObject stays Nothing when the event comes from RaiseEventHighLightItem, since both
    ''' overloads pass Nothing.
    ''' </summary>
    Public Class HighLightItemEventArgs
        Public Template As WebTemplate
        Public RaiserObject As Object
        Public ItemName As String

        Public Sub New(ByVal iRaiser As Object, ByVal iTemplate As WebTemplate, ByVal iItemName As String)
            RaiserObject = iRaiser
            ItemName = iItemName
            Template = iTemplate
        End Sub

    End Class
    Sub RaiseEventHighLightItem(ByVal iItemName As String)
        ' The empty-name check is a debug assertion only; the event is raised either way.
        Log.Debug.Assert(iItemName <> String.Empty, "No information provided", "")
        RaiseEvent HighLightItem(Me, New HighLightItemEventArgs(Nothing, Me, iItemName))
    End Sub
    Sub RaiseEventHighLightItem(ByVal iItem As XmlElement)
        Log.Debug.Assert(Not iItem Is Nothing, "No information provided", "")
        ' Reduces the element to its "name" attribute. GetAttribute yields an empty string when
        ' the attribute is missing, which the overload above then asserts on.
        RaiseEventHighLightItem(iItem.GetAttribute(cNAMEID))
    End Sub

    Event GotoLine(ByVal Sender As WebTemplate, ByVal Args As GotoLineEventArgs)

    ''' <summary>
    ''' Arguments for GotoLine. The public constructor parses a key string into a WADTextObjectKey
    ''' and copies its Row and Col. The private one takes row and column directly, leaves Key as
    ''' Nothing, and can only be called from inside this class.
    ''' </summary>
    Class GotoLineEventArgs
        Public Row As Integer
        Public Col As Integer
        Public CPos As Integer
        Public Template As WebTemplate
        Public RaiserObject As Object
        Public str As String
        Public Key As WADTextObjectKey

        Private Sub New(ByVal iRaiser As Object, ByVal iTemplate As WebTemplate, ByVal iRow As Integer, ByVal iCol As Integer, ByVal iString As String)
            RaiserObject = iRaiser
            Row = iRow
            Col = iCol
            Template = iTemplate
            str = iString
        End Sub

        Public Sub New(ByVal iRaiser As Object, ByVal iTemplate As WebTemplate, ByVal iKeyStr As String, ByVal iString As String)
            RaiserObject = iRaiser
            Key = New WADTextObjectKey(iKeyStr)
            Row = Key.Row
            Col = Key.Col
            Template = iTemplate
            str = iString
        End Sub

    End Class

    Public Sub RaiseEventGotoLine(ByVal Args As GotoLineEventArgs)
        RaiseEvent GotoLine(Me, Args)
    End Sub


#Region "COMMON properties"

    Const cNAMEID As String = "name"

    'Techname as Unique name, 
    Private oTechName As String
    Public Property TechName() As String
        Get
            Return oTechName
        End Get
        Set(ByVal Value As String)
            ' The factory hears about a rename only when the value really changes and the old one
            ' was not empty. VB string comparison treats Nothing like "", so the first assignment
            ' from Nothing or "" does not notify. Changing "T1" to "T2" calls
            ' ProcessTemplateRenaming with "T1" and "T2".
            Dim lOldValue As String = oTechName
            oTechName = Value
            If lOldValue <> oTechName AndAlso lOldValue <> String.Empty Then
                WebTemplateFactory.ProcessTemplateRenaming(Me, lOldValue, oTechName)
            End If
        End Set
    End Property

    Public Const cNEWTEMPLATETECHNAMEPREFIX As String = "NewTemplate"
    Public Function TechnameIsNew() As Boolean
        Return TechnameIsNew(oTechName)
    End Function

    ''' <summary>
    ''' Nothing and "" count as new, because VB's = treats Nothing as an empty string. Any other
    ''' name must start with "NewTemplate": for example "NewTemplate3" is new, "MY_TEMPLATE" is not.
    ''' </summary>
    Public Function TechnameIsNew(ByVal iStr As String) As Boolean
        If iStr = String.Empty Then
            Return True
        End If
        Return iStr.StartsWith(cNEWTEMPLATETECHNAMEPREFIX)
    End Function

    ReadOnly Property IsFSTechName() As Boolean
        Get
            ' A technical name containing the file-system directory separator marks a template
            ' addressed by path. oTechName must not be Nothing here, since IndexOf is called on
            ' it.
            Return (Not (oTechName.IndexOf(BExFileServices.cDirSep) = -1))
        End Get
    End Property

    'Legacy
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
    ''' Builds the display text: the text plus the name in brackets when both exist, otherwise
    ''' whichever applies. For example TxtLG = "Sales" and TechName = "T1" gives "Sales [T1]"; an
    ''' empty TxtLG gives "T1".
    ''' </summary>
    Public Function TechText() As String
        Dim lTechText As String
        If TxtLG <> String.Empty Then
            lTechText = TxtLG
            If TechName <> String.Empty Then
                lTechText = lTechText & " [" & TechName & "]"
            End If
        Else
            lTechText = TechName
        End If
        Return lTechText
    End Function

    Private mOwner As String = ""
    Property Owner() As String
        Get
            Return mOwner
        End Get
        Set(ByVal Value As String)
            mOwner = Value
        End Set
    End Property

    Private mLastChangedBy As String = ""
    Property LastChangedBy() As String
        Get
            Return mLastChangedBy
        End Get
        Set(ByVal Value As String)
            mLastChangedBy = Value
        End Set
    End Property

    Private mLastChangedOn As String = ""
    Property LastChangedOn() As String
        Get
            Return mLastChangedOn
        End Get
        Set(ByVal Value As String)
            mLastChangedOn = Value
        End Set
    End Property


#End Region

    ''' <summary>
    ''' used to save Template to file on FileServer
    ''' </summary>
    ''' <param name="fn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WriteToFile(ByVal fn As String) As Boolean
        ' Writes the text chosen by ValidDocumentText. The True result carries no information,
        ' since failures surface as exceptions from StringToFile.
        BExFileServices.StringToFile(fn, ValidDocumentText)
        Return True
    End Function

    ''' <summary>
    ''' used to save template on presentation server
    ''' </summary>
    ''' <param name="ifnFull"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function WriteToFileFN(ByVal ifnFull As String) As Boolean
        ' Same as WriteToFile but through StringToFileFN, which takes the full file name.
        BExFileServices.StringToFileFN(ifnFull, ValidDocumentText)
        Return True
    End Function


#Region "Event handling Restore stream of steps of Template"
    'One WebTemplate can appear in mutliple chains and in each a different object number.

    Protected oChainID As Integer
    Public Property ChainID() As Integer
        Get
            Return oChainID
        End Get
        Set(ByVal Value As Integer)
            oChainID = Value
        End Set
    End Property

    ''' <summary>
    ''' Shared, so one handler receives restore steps of every WebTemplate instance and has to use
    ''' Sender to tell them apart.
    ''' </summary>
    Shared Event RestoreStep(ByVal Sender As Object, ByVal Args As WADSnapShots.UDDeSerializeStepEventArgs)

    Public Sub RaiseEventRestoreStep(ByVal iArgs As WADSnapShots.UDDeSerializeStepEventArgs)
        ' Own state is restored from the snapshot before any listener runs. RestoreStep handlers
        ' and the TemplateChanged(Restore) listeners therefore already see the restored XML, names
        ' and texts.
        DeSerializeTemplate(iArgs)
        RaiseEvent RestoreStep(Me, iArgs)
        RaiseEvent TemplateChanged(Me, New TemplateChangedEventArgs(TemplateChangedEventArgs.EnumTemplateChangedEventType.Restore))
    End Sub

#End Region

#Region "Event handling Update stream of steps of Template"

    Event SerializeStep(ByVal Sender As Object, ByVal Args As WADSnapShots.UDSerializeStepEventArgs) Implements WADSnapShots.IUDPrimaryObject.SerializeStep

    ''' <summary>
    ''' Flags behind IsNew, IsModified and IsEdited. isStoredXmlHasChanged sets oIsModified to True
    ''' when it finds a difference, and in this class it is cleared only through the IsModified
    ''' setter.
    ''' </summary>
    Protected oIsNew As Boolean
    Protected oIsModified As Boolean
    Protected oIsEdited As Boolean

    Protected oForValidation As Boolean

#End Region

#Region "XML Info about current saved text and template representation"

    'this memorizes XML for 4.0 - easier to decide if model needs to be persisted
    Protected oDocumentText As String

    Private mOrig3xDocumentText As String


    'Version on the R3 Server, not valid during user interaction after a server roundtrip
    Property Orig3XDocumentText() As String
        Get
            Return mOrig3xDocumentText
        End Get
        Set(ByVal Value As String)
            mOrig3xDocumentText = Value
        End Set
    End Property

    'Last valid state of Template Text document
    '--------------------------------------------
    'pos1: valid and  about: use emptystring as a flag
    'pos2: valid and  notabout: use 3xdocument
    'pos3: invalid and about ("oDoc!...XML") use AboutText
    'pos4: invalid and notabout present ("oDoc!...") use TextDoc
    Private mXMLLastValidAccepted As BExXMLDoc
    Private mXMLAbout As BExXMLDoc

    ''' <summary>
    ''' Last data provider name accepted by setDefaultDataProvider. getDefaultDataProvider and
    ''' getDefaultDataProviderByType prefer it while it still names an existing data provider.
    ''' </summary>
    Dim mLastUserDP As String

    ''' <summary>
    ''' Takes the xml string as is!
    ''' XmlNode.OuterXml.tostring.trim()
    ''' </summary>
    ''' <param name="iStr"></param>
    ''' <remarks></remarks>
    Sub SetDocumentText(ByVal iStr As String)
        ' Stored verbatim and used by ValidDocumentText in the invalid-and-not-about state;
        ' SetXMLFromStringDirect clears it again.
        oDocumentText = iStr
    End Sub

    ReadOnly Property ValidDocumentText() As String
        Get
            ' Three cases. Valid gives the indented last accepted document. Invalid with about
            ' gives the indented about document. Invalid without about gives the raw text from
            ' SetDocumentText, which may be Nothing. The valid branch needs mXMLLastValidAccepted
            ' to exist.
            If Not mTemplateState.XMLValid Then
                If (mTemplateState.XMLAbout) Then
                    Return mXMLAbout.ToIndentString
                Else
                    Return oDocumentText
                End If
            Else
                Dim a As String = mXMLLastValidAccepted.ToIndentString
                Return a
            End If
        End Get
    End Property

    Function isXMLDoc(ByVal iDoc As XmlDocument) As Boolean
        ' False whenever no alternative representation is attached; otherwise the representation
        ' decides.
        If Not WebTemplateRepresentation Is Nothing AndAlso WebTemplateRepresentation.IsXMLDoc(iDoc) Then
            Return True
        End If
        Return False
    End Function

#End Region

#Region "XMLNode as representation of AcceptedXML"

    ''' <summary>
    ''' Last valid accepted document, Nothing until something has been loaded. Much of this class
    ''' uses it without a check, so those members need a loaded template.
    ''' </summary>
    Public ReadOnly Property XML() As BExXMLDoc Implements wadconst.IWebTemplate.XML
        Get
            Return mXMLLastValidAccepted
        End Get
    End Property

    Public ReadOnly Property XMLAbout() As BExXMLDoc
        Get
            Return mXMLAbout
        End Get
    End Property

    Sub SetXMLFromStringDirect(ByVal iParsedString As String)
        ' The existing document object is reused and reloaded, so references to XML taken earlier
        ' keep pointing at the current content. Clearing mXMLAbout and oDocumentText before
        ' setting the valid state leaves the accepted document as the only filled storage slot.
        If mXMLLastValidAccepted Is Nothing Then
            mXMLLastValidAccepted = New BExXMLDoc
        End If
        mXMLLastValidAccepted.LoadXml(iParsedString)
        mXMLAbout = Nothing
        oDocumentText = Nothing
        SetTemplateStateValidXML()
    End Sub



    Private Sub SetXMLAboutFromString(ByVal iParsedString As String)
        If mXMLAbout Is Nothing Then
            mXMLAbout = New BExXMLDoc
            SyncLock mXMLAbout
                mXMLAbout.LoadXml(iParsedString)
            End SyncLock
        Else
            SyncLock mXMLAbout
                mXMLAbout.LoadXml(iParsedString)
            End SyncLock
        End If
        SetTemplateStateXMLAbout()
    End Sub

    ''' <summary>
    ''' Stores the given document itself, not a copy, so later changes to iDoc show up in XMLAbout.
    ''' The lock is taken on the previous about document while the field is swapped.
    ''' </summary>
    Private Sub SetXMLAboutToDoc(ByVal iDoc As BExXMLDoc)
        Log.Debug.Assert(Not iDoc Is Nothing, "iDoc nothing? ", "")
        If mXMLAbout Is Nothing Then
            mXMLAbout = iDoc
        Else
            SyncLock mXMLAbout
                mXMLAbout = iDoc
            End SyncLock

        End If
        SetTemplateStateXMLAbout()
    End Sub


    'Parses iString and loads the bool into LastValidAccepted storage. If a valid Webtemplate can be parsed, template state assumes valid.
    Function TrySetXML(ByVal iString As String, Optional ByVal iRaiseEx As Boolean = False) As Boolean
        ' Loads into the accepted slot with compact-to-generic conversion. Errors are swallowed
        ' and a message box is shown, unless iRaiseEx is True.
        Return TryLoadTemplateString(iRaiseEx, True, iString, False, "", Nothing)
    End Function
    'Load a doc into LastValidAccepted and leave the loaded doc as given.
    Function TrySetXMLFromDocument(ByVal iDocument As BExXMLDoc, Optional ByVal iRaiseEx As Boolean = False) As Boolean
        ' Runs iDocument through the same conversion. XML then holds a document reparsed from the
        ' converted result's OuterXml, not iDocument itself.
        Return TryLoadTemplateDocument(iRaiseEx, True, iDocument, False, "", Nothing)
    End Function
    'Parses iString and loads the bool into Xml about Storage. XML About is used temporary (e.g. document fragments) or to learn the error
    'of an invalid Template.
    Function TrySetXMLAbout(ByVal iString As String) As Boolean
        ' Loads into the about slot. It does not rethrow, and because iXMLAbout is True it shows
        ' no message box on failure.
        Return TryLoadTemplateString(False, True, iString, True, "", Nothing)
    End Function
    ''' <summary>
    ''' Optional hook called with the parsed document before conversion. The loaders pass the
    ''' literal False as the ByRef flag, so whatever the delegate writes there is discarded.
    ''' </summary>
    Public Delegate Sub DelegXMLPreprocess(ByVal iXMLDoc As XmlDocument, ByRef iIgnoreAll As Boolean)
    Function TryLoadTemplateString(ByVal iRaisingException As Boolean, ByVal iDeCompact As Boolean, ByVal iParsedString As String, ByVal iXMLAbout As Boolean, _
                                    Optional ByVal iTraceFoldername As String = Nothing, Optional ByVal idelegXMLPreprocess As DelegXMLPreprocess = Nothing) As Boolean
        ' Steps: parse into a fresh document, run the optional hook, convert compact to generic
        ' and arrange when iDeCompact is set, then store the result in the about or accepted slot.
        ' Storing is the last step, so a failure in parsing, the hook or conversion leaves the
        ' previous documents and state flags untouched.
        Dim lDoc As New BExXMLDoc
        Dim lAcceptedDOC As BExXMLDoc
        Try
            lDoc.LoadXml(iParsedString)
            If idelegXMLPreprocess IsNot Nothing Then
                idelegXMLPreprocess.Invoke(lDoc, False)
            End If
            If (iDeCompact) Then
                lAcceptedDOC = Compact2GenericRepresentation(lDoc)
                ArrangeTemplate(lAcceptedDOC, Me)
            Else
                lAcceptedDOC = lDoc
            End If
            Log.Push("$ TryLoadTemplateFromString successful")
            If iXMLAbout Then
                SetXMLAboutToDoc(lAcceptedDOC)
            Else
                ' Goes through OuterXml so the accepted document keeps its own instance (see
                ' SetXMLFromStringDirect) instead of adopting lAcceptedDOC.
                SetXMLFromStringDirect(CType(lAcceptedDOC, XmlNode).OuterXml)
            End If
            Return True 'No throw -> load successful

        Catch ex As Exception
            ' With iRaisingException set, the exception leaves the method before any logging,
            ' trace file or message box.
            If iRaisingException Then
                Throw ex
            End If
            Log.Push("$ XMLLoad of ParsedString Failed")
            Log.Debug.Exception("Error:", ex)
            If iTraceFoldername IsNot Nothing Then

                ' The file path is a plain concatenation, so iTraceFoldername has to end with a
                ' directory separator for the file to land inside that folder.
                BExFileServices.StringToFile(iTraceFoldername + "xmlloadexception.txt", ex.Message)
            End If
            If BExTrace.TrcApp.TraceVerbose Then
                BExTrace.Write("--------------------------" & vbLf)
                BExTrace.WriteLineNumber(iParsedString, System.Diagnostics.TraceLevel.Info)
                BExTrace.Write("--------------------------" & vbLf)
                BExTrace.Write("STring is: >>" & vbLf)
                BExTrace.Write(iParsedString & vbLf & "<< Parsed STring" & vbLf)
            End If
            If Not iXMLAbout Then
                ' Only loads meant for the accepted slot tell the user; a failed about load stays
                ' silent.
                Message.MsgBox(WADR3Text.WADText("V01", "An XML error occurred during parsing the template. Please undo your last operation."), MsgBoxStyle.OkOnly, Nothing)
            End If
        End Try
        Return False
    End Function
    'Parses iString and loads the bool into LastValidAccepted or byDocAbout storage. 
    Function TryLoadTemplateDocument(ByVal iRaisingException As Boolean, ByVal iDeCompact As Boolean, _
                                     ByVal iDocument As BExXMLDoc, ByVal iXMLAbout As Boolean, _
                                     Optional ByVal iTraceFoldername As String = Nothing, Optional ByVal idelegXMLPreprocess As DelegXMLPreprocess = Nothing) As Boolean
        ' Same pipeline as TryLoadTemplateString without the parse step. The hook and the
        ' conversion work on the caller's document, and there is no verbose dump. The message box
        ' appears on failure even for about loads.
        Dim lAcceptedDOC As BExXMLDoc
        Try
            If idelegXMLPreprocess IsNot Nothing Then
                idelegXMLPreprocess.Invoke(iDocument, False)
            End If
            If (iDeCompact) Then
                lAcceptedDOC = Compact2GenericRepresentation(iDocument)
                ArrangeTemplate(lAcceptedDOC, Me)
            Else
                lAcceptedDOC = iDocument
            End If
            Log.Push("$ TryLoadTemplateFromString successful")
            If iXMLAbout Then
                SetXMLAboutToDoc(lAcceptedDOC)
            Else
                SetXMLFromStringDirect(CType(lAcceptedDOC, XmlNode).OuterXml)
            End If
            Return True 'No throw -> load successful

        Catch ex As Exception
            If iRaisingException Then
                Throw ex
            End If
            Log.Push("$ XMLLoad of ParsedString Failed")
            Log.Debug.Exception("Error:", ex)
            If iTraceFoldername IsNot Nothing Then
                BExFileServices.StringToFile(iTraceFoldername + "xmlloadexception.txt", ex.Message)
            End If
            Message.MsgBox(WADR3Text.WADText("V01", "An XML error occurred during parsing the template. Please undo your last operation."), MsgBoxStyle.OkOnly, Nothing)
        End Try
        Return False
    End Function

    ReadOnly Property CurrentBestXML() As BExXMLDoc
        Get
            ' Prefers the accepted document when the state is valid or no about document exists;
            ' otherwise the about document. After a successful TrySetXMLAbout (XMLValid False,
            ' about set), this returns the about document. With the state invalid and no about
            ' document, it returns the accepted document, which may be stale or Nothing.
            If mTemplateState.XMLValid Or mXMLAbout Is Nothing Then
                Return mXMLLastValidAccepted
            Else
                Return mXMLAbout
            End If
        End Get
    End Property
    Public ReadOnly Property CurrentBIXML() As BExXMLDoc Implements IWebTemplate.CurrentBIXML
        Get
            ' An attached representation holds its own document, and its BIXML wins over the
            ' stored ones.
            If WebTemplateRepresentation Is Nothing Then
                Return CurrentBestXML
            Else
                Return WebTemplateRepresentation.BIXML
            End If
        End Get
    End Property

    ''' <summary>
    ''' Preserver the Last User Dataprovider. If it is not known, return first DP in list.
    ''' Otherwise "" is returned => the custom representation check go fishing.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Function getDefaultDataProvider() As String Implements wadconst.IWebTemplate.getDefaultDataProvider
        ' A remembered name is returned only if a data provider with that name still exists. If it
        ' is remembered but gone, the result is "" rather than the first entry. With nothing
        ' remembered, the first data provider's name is used. For example, with list [DP_1, DP_2]:
        ' remembered "DP_2" gives "DP_2", remembered "DP_9" gives "", nothing remembered gives
        ' "DP_1".
        Dim DPList As XmlNodeList = DataProvider
        If mLastUserDP <> String.Empty AndAlso Not DPList Is Nothing Then
            For Each lNode As XmlElement In DPList
                If lNode.GetAttribute(cNAMEID) = mLastUserDP Then
                    Return mLastUserDP
                End If
            Next
        ElseIf DPList IsNot Nothing AndAlso Not DPList.Count = 0 Then
            Return CType(DPList(0), XmlElement).GetAttribute(cNAMEID)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Preserver the Last User Dataprovider. If it is not known, return first DP in list.
    ''' Given a typ, the no DP known might return "" as dataproviders
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks>
    Public Function getDefaultDataProviderByType(ByVal iType As String) As String Implements wadconst.IWebTemplate.getDefaultDataProviderByType
        ' With a remembered name only that name is considered. "DP" and "DS" return it as is, "DQ"
        ' returns it only if its element's type is QUERY_VIEW_DATA_PROVIDER, and other types give
        ' "". When the remembered name is not in the list, or the list is Nothing or empty, the
        ' result is Nothing rather than "", so callers must handle both.
        Dim DPList As XmlNodeList = DataProvider
        If mLastUserDP <> String.Empty AndAlso Not DPList Is Nothing Then
            For Each lNode As XmlElement In DPList
                If lNode.GetAttribute(cNAMEID) = mLastUserDP Then
                    Select Case iType
                        Case "DP"
                            Return mLastUserDP
                        Case "DQ"
                            ' The type is read from the bi:data_provider element of that name in
                            ' CurrentBestXML. If no such element is found, the loop goes on to the
                            ' next list entry.
                            Dim lDPTag As XmlNode = CType(CurrentBestXML.DocumentElement, XmlElement).SelectSingleNode("//bi:data_provider[@name='" & mLastUserDP & "']", wadconst.BINamespaceManager.xmlnsmgr)
                            If Not TypeOf lDPTag Is XmlElement Then
                                Continue For
                            End If
                            Dim lXMLElement As XmlElement = CType(lDPTag, XmlElement)
                            Dim lDPType As String = lXMLElement.GetAttribute("type")
                            If lDPType.Equals("QUERY_VIEW_DATA_PROVIDER") Then
                                Return mLastUserDP
                            Else
                                Return ""
                            End If
                        Case "DS"
                            Return mLastUserDP
                        Case Else
                            Return ""
                    End Select
                End If
            Next
        ElseIf DPList IsNot Nothing AndAlso DPList.Count > 0 Then
            ' Without a remembered name, the first entry whose type fits iType is returned: "DP"
            ' any, "DS" query view or selector, "DQ" query view only, and "" when none fits. For
            ' example, with [A of type SELECTOR_DATA_PROVIDER, B of type
            ' QUERY_VIEW_DATA_PROVIDER], "DP" and "DS" give A and "DQ" gives B.
            Dim lXMLDP As XmlElement
            For Each lDPTag As XmlNode In DPList
                If TypeOf lDPTag Is XmlElement Then
                    lXMLDP = CType(lDPTag, XmlElement)
                    Log.Trace.Assert(lXMLDP.LocalName.ToUpper.Equals("DATA_PROVIDER"), "The DP list does contain a element that is not a DP?!?")
                    Dim lType As String = lXMLDP.GetAttribute("type")
                    Select Case iType
                        Case "DP"
                            Return lXMLDP.GetAttribute(cNAMEID)
                        Case "DS"
                            If Not lType.Equals("QUERY_VIEW_DATA_PROVIDER") AndAlso Not lType.Equals("SELECTOR_DATA_PROVIDER") Then
                                Continue For
                            End If
                            Return lXMLDP.GetAttribute(cNAMEID)
                        Case "DQ"
                            If Not lType.Equals("QUERY_VIEW_DATA_PROVIDER") Then
                                Continue For
                            End If
                            Return lXMLDP.GetAttribute(cNAMEID)
                        Case Else
                            ' An unknown iType logs a failure for each element and lets the loop
                            ' run out, ending in "".
                            Log.Trace.Fail("Should not get here! Wrong F4Type for DataProvider is there!", "")
                    End Select
                End If
            Next
            Return ""
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Keep track of the last User Dataprovider to display the Datasources on their default DP.
    ''' </summary>
    ''' <param name="iName"></param>
    ''' <remarks></remarks>
    Public Sub setDefaultDataProvider(ByVal iName As String) Implements wadconst.IWebTemplate.setDefaultDataProvider
        ' Empty names, names containing "?" and the value "%NV%" are not remembered; the previous
        ' name stays in place.
        If iName <> String.Empty Then
            If iName.IndexOf("?"c) > -1 Then
                Return
            End If
            If iName = "%NV%" Then
                Return
            End If
            mLastUserDP = iName
        End If
    End Sub

    ''' <summary>
    ''' Local texts table, created by Initialize and replaced by TemplSer.restore and
    ''' CopyContentFromTemplate.
    ''' </summary>
    Public TemplateTexts As wadconst.WADTmplLocalTexts.LOCALTEXTDataTable

    Public Sub SetTemplateTextsFromR3Table(ByVal itTemplateTexts As RZX2.RSZW_X_TEMPLATETEXTTable) Implements wadconst.IWebTemplate.SetTemplateTextsFromR3Table
        'Converts from typed rstable datatable to untyped ado.net datatable
        TemplateTexts.BeginLoadData()
        ' BeginLoadData suspends notifications and constraint checks during the bulk reload.
        ' AcceptChanges afterwards marks the loaded rows as unchanged so they do not count as
        ' pending edits. Rows keyed "???" are skipped. The fourth column combines key and text,
        ' e.g. key "T1" with text "Hello" gives "T1:Hello".
        TemplateTexts.Clear()
        Dim lName As String
        Dim lText As String
        Dim lLanguage As String
        Dim lDataRow As wadconst.WADTmplLocalTexts.LOCALTEXTRow
        For i As Integer = 0 To itTemplateTexts.Count - 1
            If itTemplateTexts(i).TEXT_KEY <> "???" Then
                lName = itTemplateTexts(i).TEXT_KEY
                lText = itTemplateTexts(i).TEXT
                lLanguage = itTemplateTexts(i).LANGU
                lDataRow = TemplateTexts.AddLOCALTEXTRow(lName, lLanguage, lText, lName & ":" & lText)
            End If
        Next
        TemplateTexts.EndLoadData()
        TemplateTexts.AcceptChanges()
    End Sub

    ''' <summary>
    ''' Fills the caller's table, creating it when Nothing is passed and clearing it otherwise, so
    ''' earlier contents are lost. Rows keyed "???" are skipped, and TEXT_ORDNUMC and TMPLID get the
    ''' fixed values "000" and "".
    ''' </summary>
    Public Sub GetTemplateTextsFromR3Table(ByRef ctTemplateTexts As RZX2.RSZW_X_TEMPLATETEXTTable) Implements wadconst.IWebTemplate.GetTemplateTextsFromR3Table
        If ctTemplateTexts Is Nothing Then
            ctTemplateTexts = New RZX2.RSZW_X_TEMPLATETEXTTable
        End If
        ctTemplateTexts.Clear()
        Dim lRow As wadconst.WADTmplLocalTexts.LOCALTEXTRow
        Dim lR3TextRow As RZX2.RSZW_X_TEMPLATETEXT
        For Each lRow In TemplateTexts.Rows
            If lRow.KEY <> "???" Then
                lR3TextRow = CType(ctTemplateTexts.CreateNewRow, RZX2.RSZW_X_TEMPLATETEXT)

                If lRow.IsLANGNull OrElse lRow.LANG = String.Empty Then
                    ' A row without language gets the connection's language, and that value is
                    ' written back into the local row too. TemplateTexts itself therefore changes
                    ' during this export.
                    lR3TextRow.LANGU = CommunicationFactory.SAPConnection.BWLanguage
                    lRow.LANG = lR3TextRow.LANGU
                Else
                    lR3TextRow.LANGU = lRow.LANG
                End If
                lR3TextRow.TEXT_KEY = lRow.KEY
                lR3TextRow.TEXT = lRow._TEXT
                lR3TextRow.TEXT_ORDNUMC = "000"
                lR3TextRow.TMPLID = ""
                ctTemplateTexts.Add(lR3TextRow)
            End If
        Next
    End Sub

    Public TemplateHeadTxts As DataTable

    Public Sub SetTemplateHeadTxtFromR3Table(ByVal itTemplateTexts As RZX2.RSDT_X_HEADTXTTable) Implements wadconst.IWebTemplate.SetTemplateHeadTxtFromR3Table
        'Converts from typed rstable datatable to untyped ado.net datatable
        TemplateHeadTxts = itTemplateTexts.ToADODataTable
    End Sub
    Public Sub GetTemplateHeadTxtFromR3Table(ByRef ctTemplateTexts As RZX2.RSDT_X_HEADTXTTable) Implements wadconst.IWebTemplate.GetTemplateHeadTxtFromR3Table
        If ctTemplateTexts Is Nothing Then
            ctTemplateTexts = New RZX2.RSDT_X_HEADTXTTable
        End If
        ' Creates the target when Nothing is passed; FromADODataTable then fills it from
        ' TemplateHeadTxts.
        ctTemplateTexts.FromADODataTable(TemplateHeadTxts)
    End Sub
#End Region

#Region "XMLNode as representation of WebTemplateAlternateRepresentation"

    Public Function CompactRepresentation() As BExXMLDoc Implements wadconst.IWebTemplate.CompactRepresentation
        Dim m_eRule As New BExXMLServices.BExXSLTArgumentList


        ' TAGLISTFILE points the transformation at the tag list file;
        ' Compact2GenericRepresentation passes the same parameter for the reverse direction.
        m_eRule.AddFileParam("TAGLISTFILE", Resources.TagListFile.TagListFileLocation)

        ' Trims the text nodes of the live accepted document itself before transforming, so
        ' calling this changes XML.
        TrimTextNodes(XML)
        Return XML.TransformByRule(rules.Generic2Compact.Rule, m_eRule)
    End Function

    Private Sub TrimTextNodes(ByVal iXMLNode As XmlNode)
        Dim lChildNode As XmlNode
        ' Recursive over all descendants. Each text node is trimmed, then CR and LF become spaces.
        ' For example "  a" followed by CR, LF and "b " becomes "a  b", one space for each of CR
        ' and LF.
        For Each lChildNode In iXMLNode.ChildNodes
            If lChildNode.NodeType = XmlNodeType.Text Then
                lChildNode.InnerText = lChildNode.InnerText.Trim.Replace(Chr(13), " ").Replace(Chr(10), " ").Replace(Chr(13) & Chr(10), " ")
            End If
            TrimTextNodes(lChildNode)
        Next
    End Sub

    ''' <summary>
    ''' Shared so the loaders can call it on documents not yet attached to a template. It returns
    ''' whatever the Compact2Generic rule produces with the tag list parameter.
    ''' </summary>
    Public Shared Function Compact2GenericRepresentation(ByVal iGenericXDOC As BExXMLDoc) As BExXMLDoc
        Dim m_eRule As New BExXMLServices.BExXSLTArgumentList
        m_eRule.AddFileParam("TAGLISTFILE", Resources.TagListFile.TagListFileLocation)
        Return iGenericXDOC.TransformByRule(rules.Compact2Generic.Rule, m_eRule)
    End Function

    ''' <summary>
    ''' Shared wrapper around WADsPrepareParameterSet.ArrangeDocument. The loaders use it, and
    ''' isStoredXmlHasChanged applies it to both documents before comparing.
    ''' </summary>
    Private Shared Sub ArrangeTemplate(ByVal iDoc As BExXMLDoc, ByRef iWebTemplate As IWebTemplate)
        WADsPrepareParameterSet.ArrangeDocument(iDoc, iWebTemplate)
    End Sub

    ''' <summary>
    ''' Calls RsStatic.Arrange and catches any Error
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ArrangeTemplate() Implements wadconst.IWebTemplate.ArrangeTemplate
        Try
            ' Arranges whichever document CurrentBestXML returns. Exceptions are logged, not
            ' rethrown, so callers cannot tell whether it worked.
            Dim lXDOC As BExXMLDoc = CurrentBestXML
            ArrangeTemplate(lXDOC, Me)
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
        End Try
    End Sub

#End Region

#Region "WebTemplateRepresentation"
    ''' <summary>
    ''' WithEvents, so the handlers near the end of the class can forward the representation's
    ''' removal events as this template's own.
    ''' </summary>
    Dim WithEvents mAltRepr As IWADAlternativeTemplateRepresentation
    Public Property WebTemplateRepresentation() As IWADAlternativeTemplateRepresentation Implements IWebTemplate.WebTemplateRepresentation
        Get
            Return mAltRepr
        End Get
        Set(ByVal value As IWADAlternativeTemplateRepresentation)
            ' TemplateRepresentationChanged fires on every assignment, even when the same object
            ' is assigned again; its flag says whether a representation is now attached.
            If value IsNot mAltRepr Then
                mAltRepr = value
            End If
            Log.Push("$ Raise Event TemplateRepresentation Changed " & (Not value Is Nothing).ToString)
            RaiseEvent TemplateRepresentationChanged(Me, Not mAltRepr Is Nothing)
        End Set
    End Property
#End Region

#Region "Template Include Support: Get Clenase Representation of Template before save."

    'Functions to change a representation of a Template into a representation as the user expects it.
    'Necessary to avoid Template Include exploding into the current Document.
    Public Function CleanseTnTBeforeSave() As BExXMLDoc
        ' Produces the document to save without expanded include content. It works on a fresh
        ' parse of ValidDocumentText, so the live document is left alone. For each
        ' TEMPLATE_INCLUDE_ITEM it removes child data providers and items that add nothing over
        ' the cached included template, then drops the "resolved" attribute. Without any include
        ' item it returns mXMLLastValidAccepted itself, not a copy. If anything throws, an
        ' unpruned parse of ValidDocumentText is returned, or Nothing if that fails too.
        Try
            Dim lCopyOfXMLLastValidAcceptedWithoutTnT As New BExXMLDoc
            Dim lOriginalForDebug As String = ValidDocumentText()
            lCopyOfXMLLastValidAcceptedWithoutTnT.LoadXml(ValidDocumentText())
            Dim lTnTNodes As XmlNodeList = _
                lCopyOfXMLLastValidAcceptedWithoutTnT.SelectNodes("//bi:item[@type='TEMPLATE_INCLUDE_ITEM']", BINamespaceManager.xmlnsmgr)

            If lTnTNodes.Count > 0 Then
                Dim lRealTnTItemElement As XmlElement

                For Each lTnTNode As XmlNode In lTnTNodes
                    If TypeOf (lTnTNode) Is XmlElement Then

                        lRealTnTItemElement = CType(lTnTNode, XmlElement)
                        Dim lTemplatenameElement As XmlElement = _
                            lRealTnTItemElement.SelectSingleNode("bi:param[@name='TEMPLATE']", BINamespaceManager.xmlnsmgr)

                        If Not lTemplatenameElement Is Nothing Then
                            Dim iIncludeTemplateTechName As String = lTemplatenameElement.GetAttribute("value")
                            Dim lIncludedTemplateItemTechName As String = lRealTnTItemElement.GetAttribute("webitem")
                            Dim lReferenceTemplate As BExXMLDoc
                            ' Pruning needs the included template in IncludeTemplateSources;
                            ' without it the include item keeps all its children.
                            If iIncludeTemplateTechName IsNot Nothing AndAlso Not iIncludeTemplateTechName.Equals("") Then
                                lReferenceTemplate = CType(IncludeTemplateSources.Item(iIncludeTemplateTechName), BExXMLDoc)
                                If Not lReferenceTemplate Is Nothing Then
                                    checkAndRemoveEmptyItemAndDPTags(lRealTnTItemElement, lReferenceTemplate)
                                End If
                            Else
                                Log.Debug.Fail("Item does not have a name? Can not find a corresponding Template Include Item then.", "")
                            End If

                            ' Removed for every include item that has a TEMPLATE parameter,
                            ' whether or not pruning took place.
                            lRealTnTItemElement.RemoveAttribute("resolved")
                        Else
                            Log.Debug.Fail("Item TnT without parameter 'TEMPLATE'. Cannot be resolved.", "")
                        End If
                    End If
                Next
            Else
                Return mXMLLastValidAccepted
            End If
            Return lCopyOfXMLLastValidAcceptedWithoutTnT
        Catch ex As Exception
            Log.Trace.Exception(ex, Nothing)
            Try
                Dim lSecondChanceTemplateWithoutTnT As New BExXMLDoc
                Dim lOriginalForDebug As String = ValidDocumentText
                lSecondChanceTemplateWithoutTnT.LoadXml(ValidDocumentText)
                Return lSecondChanceTemplateWithoutTnT
            Catch ex2 As Exception
                Log.Trace.Exception(ex2, "Seccond try failed")
                Return Nothing
            End Try
        End Try
    End Function

    ''' <summary>
    ''' The deletion caches are a shared list of lists, common to all WebTemplate instances.
    ''' CacheCounter always equals the list's count when Insert runs, so each call appends one new
    ''' empty list and returns its index: the first call returns 0, the second 1.
    ''' </summary>
    Private Shared Function InitializeNewDeletionCache() As Integer
        Dim lNewChache As New ArrayList
        lArrayList.Insert(CacheCounter, lNewChache)
        Dim lTemp As Integer = CacheCounter
        CacheCounter += 1
        Return lTemp
    End Function

    ''' <summary>
    ''' An element is recorded once even if marked twice, so deleteMarkedElements does not try to
    ''' remove it twice.
    ''' </summary>
    Private Shared Sub markForDeletion(ByVal iCacheID As Integer, ByRef iXmlElement As XmlElement)
        Dim lCache As ArrayList = CType(lArrayList(iCacheID), ArrayList)
        If Not lCache.Contains(iXmlElement) Then
            lCache.Add(iXmlElement)
        End If
    End Sub

    ''' <summary>
    ''' Removal happens here, after the caller has finished walking its node list, so the tree does
    ''' not change under that enumeration. The list is emptied afterwards, but its slot in
    ''' lArrayList stays.
    ''' </summary>
    Private Shared Sub deleteMarkedElements(ByVal iCacheId As Integer)
        Dim lCache As ArrayList = CType(lArrayList(iCacheId), ArrayList)

        Dim lXmlElement As XmlElement
        For Each lXmlElement In lCache
            lXmlElement.ParentNode.RemoveChild(lXmlElement)
        Next
        lCache.Clear()
        lCache.TrimToSize()
    End Sub

    Private Shared CacheCounter As Integer = 0
    Private Shared lArrayList As New ArrayList

    ''' <summary>
    ''' Only direct children are considered, since the XPaths are relative. Data providers are
    ''' checked and removed first, then items. Each is removed when the check reports it adds
    ''' nothing over the included template.
    ''' </summary>
    Private Sub checkAndRemoveEmptyItemAndDPTags(ByRef iRealTnTElement As XmlElement, ByRef iReferenceTemplate As BExXMLDoc)
        Dim lDpNodes As XmlNodeList = iRealTnTElement.SelectNodes("bi:data_provider", BINamespaceManager.xmlnsmgr)
        Dim lItemNodes As XmlNodeList = iRealTnTElement.SelectNodes("bi:item", BINamespaceManager.xmlnsmgr)
        Dim lCacheID As Integer
        Dim lNode As XmlNode
        'DP:
        lCacheID = InitializeNewDeletionCache()

        For Each lNode In lDpNodes
            If TypeOf lNode Is XmlElement Then
                Dim lXmlElement As XmlElement = CType(lNode, XmlElement)
                Dim lDpTagCanweBeRemoved As Boolean = checkAndRemoveEmptyDpElementsBelow(lXmlElement, iReferenceTemplate, 1)
                If lDpTagCanweBeRemoved Then
                    markForDeletion(lCacheID, lXmlElement)
                End If
            End If
        Next

        deleteMarkedElements(lCacheID)

        'Item:
        lCacheID = InitializeNewDeletionCache()

        For Each lNode In lItemNodes
            If TypeOf lNode Is XmlElement Then
                Dim lXmlElement As XmlElement = CType(lNode, XmlElement)
                Dim lItemTagsCanBeDeleted As Boolean = checkAndRemoveEmptyItemElementsBelow(lXmlElement, iReferenceTemplate)
                If lItemTagsCanBeDeleted Then
                    markForDeletion(lCacheID, lXmlElement)
                End If
            End If
        Next

        deleteMarkedElements(lCacheID)
    End Sub

    ''' <summary>
    ''' iMode 1 looks for a data provider of the same name anywhere in the reference, iMode 2 for an
    ''' item. The element is kept (False) when no counterpart exists, the types differ or it has
    ''' bi:param children. It may be removed (True) when it has no child nodes, or when none remain
    ''' after its nested data providers and items are pruned recursively. For example, DP_1 of the
    ''' reference's type, holding only an item that matches the reference, is emptied and then
    ''' removed too.
    ''' </summary>
    Private Function checkAndRemoveEmptyDpElementsBelow(ByRef iDpElement As XmlElement, ByRef iReferenceTemplate As BExXMLDoc, Optional ByVal iMode As Integer = 1) As Boolean
        Dim lMayBeDeleted As Boolean = False
        Dim lDpNodeInRealTnT As XmlElement
        Dim lTechName As String = iDpElement.GetAttribute(cNAMEID)
        Dim lNodeToCompareAgainst As XmlNode
        If iMode = 1 Then
            lNodeToCompareAgainst = iReferenceTemplate.SelectSingleNode("//bi:data_provider[@name='" & lTechName & "']", BINamespaceManager.xmlnsmgr)
        ElseIf iMode = 2 Then
            lNodeToCompareAgainst = iReferenceTemplate.SelectSingleNode("//bi:item[@name='" & lTechName & "']", BINamespaceManager.xmlnsmgr)
        Else
            Log.Trace.Fail("Unacceptable mode", "")
        End If
        If lNodeToCompareAgainst Is Nothing Then
            Log.Debug.Fail("There has to be a node with the correct name in the inside TnT.", "")
            Return False
        End If

        If TypeOf (lNodeToCompareAgainst) Is XmlElement Then
            lDpNodeInRealTnT = CType(lNodeToCompareAgainst, XmlElement)

            Dim lTypeIn As String = iDpElement.GetAttribute("type")
            Dim lTypeInTnT As String = lDpNodeInRealTnT.GetAttribute("type")

            If Not lTypeIn.Equals(lTypeInTnT) Then
                Return False
            End If

            ' ChildNodes counts every node kind, so text or comment content keeps the element.
            If iDpElement.ChildNodes.Count = 0 Then
                Return True
            End If
            Dim lParams As XmlNodeList = CType(iDpElement, XmlElement).SelectNodes("bi:param", BINamespaceManager.xmlnsmgr)

            If lParams.Count > 0 Then
                Return False
            End If

            Dim lSubDPTags As XmlNodeList = CType(iDpElement, XmlElement).SelectNodes("bi:data_provider", BINamespaceManager.xmlnsmgr)
            Dim lNode As XmlNode
            Dim lCacheID As Integer = InitializeNewDeletionCache()
            For Each lNode In lSubDPTags
                If TypeOf lNode Is XmlElement Then
                    Dim lXmlElement As XmlElement = CType(lNode, XmlElement)
                    lMayBeDeleted = checkAndRemoveEmptyDpElementsBelow(lXmlElement, iReferenceTemplate, 1)
                    If lMayBeDeleted Then
                        markForDeletion(lCacheID, lXmlElement)
                    End If
                End If
            Next
            deleteMarkedElements(lCacheID)

            Dim lItems As XmlNodeList = CType(iDpElement, XmlElement).SelectNodes("bi:item", BINamespaceManager.xmlnsmgr)

            lCacheID = InitializeNewDeletionCache()
            For Each lNode In lItems
                If TypeOf lNode Is XmlElement Then
                    Dim lXmlElement As XmlElement = CType(lNode, XmlElement)
                    lMayBeDeleted = checkAndRemoveEmptyItemElementsBelow(lXmlElement, iReferenceTemplate)
                    If lMayBeDeleted Then
                        markForDeletion(lCacheID, lXmlElement)
                    End If
                End If
            Next
            deleteMarkedElements(lCacheID)

            If iDpElement.ChildNodes Is Nothing OrElse iDpElement.ChildNodes.Count = 0 Then
                Return True
            Else
                Return False
            End If
        End If
        'Shalt not get here.
        Return lMayBeDeleted
    End Function

    Private Function checkAndRemoveEmptyItemElementsBelow(ByRef iItemElement As XmlElement, ByRef iReferenceTemplate As BExXMLDoc) As Boolean
        ' Items use the same rules with iMode 2, so the counterpart is looked up among the
        ' reference's items.
        Return checkAndRemoveEmptyDpElementsBelow(iItemElement, iReferenceTemplate, 2)

    End Function

#End Region


#Region "IsModified or for save"

    Private Shared pRememberNodeB As XmlNode

    Dim lLastStoredXml As BExXMLDoc
    ''' <summary>
    ''' The setter keeps a clone, so later edits to the passed document do not move the baseline.
    ''' The getter returns that clone itself, which isStoredXmlHasChanged arranges and injects large
    ''' data into.
    ''' </summary>
    Property LastStoredXml() As BExXMLDoc
        Get
            Return lLastStoredXml
        End Get
        Set(ByVal Value As BExXMLDoc)
            'cache a copy of  given doc (memory for validation)
            lLastStoredXml = CloneXmlDoc(Value)

        End Set
    End Property

    'Clones an XmlDoc and makes sure it conatains an OwnerDoc
    'this is only relevant for the function it is called in (isStoredXmlHasChanged).
    'Still syntactic sugar.
    Private Function CloneXmlDoc(ByVal iBexXmlDoc As BExXMLDoc) As BExXMLDoc
        ' Nothing in, Nothing out. Without an owner document the copy is made by reparsing
        ' OuterXml; otherwise the BExXMLDoc constructor receives the owner's root element.
        If iBexXmlDoc Is Nothing Then
            Return Nothing
        End If

        Dim lCopyOfBexXmlDoc As BExXMLDoc
        If iBexXmlDoc.OwnerDocument Is Nothing Then
            lCopyOfBexXmlDoc = New BExXMLDoc
            lCopyOfBexXmlDoc.LoadXml(iBexXmlDoc.OuterXml)
        Else
            lCopyOfBexXmlDoc = New BExXMLDoc(iBexXmlDoc.OwnerDocument.DocumentElement)
        End If
        Return lCopyOfBexXmlDoc
    End Function

    Public Function isStoredXmlHasChanged() As Boolean Implements wadconst.IWebTemplate.isStoredXmlHasChanged
        Try
            ' Refreshes the error information first. If the factory's current template, which need
            ' not be this instance, cannot provide a valid accepted state, the answer is False.
            ' Both documents are arranged and get large data injected. A cheap count comparison
            ' runs first, then a full tree comparison with both ignore flags. Large data is
            ' extracted again on every comparison path. A missing baseline or any exception yields
            ' True.
            WebTemplateFactory.ForceErrorsUpdate(Me)

            If Not WebTemplateFactory.CurTemplate.ObtainValidAcceptedXMLState() Then
                Return False
            End If

            'compare with stored Document
            Dim lCurrentXmlDocument As BExXMLDoc = CurrentBestXML
            Try
                ArrangeTemplate(lCurrentXmlDocument, Me)
            Catch ex As Exception
                Log.Trace.Exception(ex, Nothing)
            End Try

            Dim lLastStoredXmlDocument As BExXMLDoc = LastStoredXml

            ' Without a baseline the template has no stored state to match, so it counts as
            ' changed.
            If lLastStoredXmlDocument Is Nothing Then
                Return True
            Else
                Try
                    ArrangeTemplate(lLastStoredXmlDocument, Me)
                Catch ex As Exception
                    Log.Debug.Exception(ex, Nothing)
                End Try


                ' Injection makes large data part of the comparison; the matching extract calls on
                ' each branch below restore both documents.
                WADsLargeData.injectLargeData(lCurrentXmlDocument)
                WADsLargeData.injectLargeData(lLastStoredXmlDocument)

                ' Cheap test first: differing counts of params, items, commands or data providers
                ' already decide.
                If TemplateHasBigChange(lLastStoredXmlDocument, lCurrentXmlDocument) Then
                    WADsLargeData.extractLargeData(lCurrentXmlDocument)
                    WADsLargeData.extractLargeData(lLastStoredXmlDocument)
                    Return True
                ElseIf TreeIsEqual(CType(lCurrentXmlDocument, XmlDocument).DocumentElement, CType(lLastStoredXmlDocument, XmlDocument).DocumentElement, True, True) Then
                    WADsLargeData.extractLargeData(lCurrentXmlDocument)
                    WADsLargeData.extractLargeData(lLastStoredXmlDocument)
                    Return False
                Else
                    WADsLargeData.extractLargeData(lCurrentXmlDocument)
                    WADsLargeData.extractLargeData(lLastStoredXmlDocument)
                    ' The flag is sticky. IsModified stays True after this even if the XML later
                    ' returns to the stored state, until the IsModified setter resets it.
                    oIsModified = True
                    Return True
                End If
            End If
        Catch ex As Exception
            ' Any failure during the comparison counts as a change.
            Return True
        End Try

    End Function

    ''' <summary>
    ''' Counts are taken with "//", so nesting does not matter. Equal counts prove nothing; they
    ''' only let the caller go on to TreeIsEqual. For example, adding one item makes the item counts
    ''' differ (5 against 4), and the method returns True without a tree walk.
    ''' </summary>
    Private Function TemplateHasBigChange(ByVal lLastStoredXmlDocument As BExXMLDoc, ByVal lCurrentXmlDocument As BExXMLDoc) As Boolean
        Dim lXmlNodeList As XmlNodeList

        lXmlNodeList = lCurrentXmlDocument.SelectNodes("//bi:param", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfParams As Integer = lXmlNodeList.Count
        lXmlNodeList = lLastStoredXmlDocument.SelectNodes("//bi:param", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfParamsLastStored As Integer = lXmlNodeList.Count
        If (lNumberOfParams <> lNumberOfParamsLastStored) Then
            Return True
        End If
        lXmlNodeList = lCurrentXmlDocument.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfItems As Integer = lXmlNodeList.Count
        lXmlNodeList = lLastStoredXmlDocument.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfItemsLastStored As Integer = lXmlNodeList.Count
        If (lNumberOfItems <> lNumberOfItemsLastStored) Then
            Return True
        End If

        lXmlNodeList = lCurrentXmlDocument.SelectNodes("//bi:command", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfCommands As Integer = lXmlNodeList.Count
        lXmlNodeList = lLastStoredXmlDocument.SelectNodes("//bi:command", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfCommandsLastStored As Integer = lXmlNodeList.Count
        If (lNumberOfCommands <> lNumberOfCommandsLastStored) Then
            Return True
        End If

        lXmlNodeList = lCurrentXmlDocument.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfDps As Integer = lXmlNodeList.Count
        lXmlNodeList = lLastStoredXmlDocument.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
        Dim lNumberOfDpsLastStored As Integer = lXmlNodeList.Count
        If (lNumberOfDps <> lNumberOfDpsLastStored) Then
            Return True
        End If

        Return False
    End Function

    ''' <summary>
    ''' Differing attribute counts fail at once unless iIgnoreXmlns is set. In that case the larger
    ''' collection is walked and each attribute is looked up on the other element, where
    ''' GetAttribute yields "" for a missing one. DESIGNWIDTH and DESIGNHEIGHT are skipped. With
    ''' both flags set, a differing value is tolerated only when its name starts with XMLNS or the
    ''' element's name starts with META. For example, A with xmlns:x="u" and B without it differ in
    ''' count; "u" is compared with "", and the XMLNS prefix makes it acceptable.
    ''' </summary>
    Private Shared Function AttributesAreEqual(ByRef iRootA As XmlElement, ByRef iRootB As XmlElement, Optional ByVal iIgnoreXmlns As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        Dim lSizeMisMatch As Boolean = False

        Dim lNumberOfAttributes_iRootA As Integer = iRootA.Attributes.Count
        Dim lNumberOfAttributes_iRootB As Integer = iRootB.Attributes.Count

        If lNumberOfAttributes_iRootA <> lNumberOfAttributes_iRootB Then
            lSizeMisMatch = True
            If Not iIgnoreXmlns Then
                Return False
            End If
        End If
        Dim lIterateOverA As Boolean = False
        Dim lAttributes As XmlAttributeCollection
        If lSizeMisMatch Then
            If lNumberOfAttributes_iRootA > lNumberOfAttributes_iRootB Then
                lAttributes = iRootA.Attributes
            Else
                lAttributes = iRootB.Attributes
                lIterateOverA = True
            End If
        Else
            lAttributes = iRootA.Attributes
        End If

        Dim lName As String
        Dim lValue_iRootA As String
        Dim lValue_iRootB As String

        For Each lAttribute As XmlAttribute In lAttributes
            lName = lAttribute.Name
            lValue_iRootA = lAttribute.Value
            If lIterateOverA Then
                lValue_iRootB = iRootA.GetAttribute(lName)
            Else
                lValue_iRootB = iRootB.GetAttribute(lName)
            End If
            ' Design-time size attributes never count as a difference, whatever the flags.
            If lName.ToUpper.Equals("DESIGNWIDTH") OrElse lName.ToUpper.Equals("DESIGNHEIGHT") Then
                Continue For
            End If

            If Not lValue_iRootA.Equals(lValue_iRootB) Then
                If iIgnoreXmlns OrElse iIgnoreMetaTagAndItsAttributes Then
                    If iIgnoreXmlns AndAlso Not iIgnoreMetaTagAndItsAttributes Then
                        If Not lName.ToUpper.StartsWith("XMLNS") Then
                            Return False
                        End If
                    End If
                    If iIgnoreMetaTagAndItsAttributes AndAlso Not iIgnoreXmlns Then
                        If lIterateOverA Then
                            If iRootB.Name.ToUpper.StartsWith("META") Then
                                Continue For
                            Else
                                Return False
                            End If
                        Else
                            If Not iRootA.Name.ToUpper.StartsWith("META") Then
                                Return False
                            End If
                        End If
                    End If
                    Dim MustBeAnalyzed As Boolean = False
                    If lIterateOverA Then
                        If Not iRootB.Name.ToUpper.StartsWith("META") Then
                            MustBeAnalyzed = True
                        End If
                    Else
                        If Not iRootA.Name.ToUpper.StartsWith("META") Then
                            MustBeAnalyzed = True
                        End If
                    End If

                    If MustBeAnalyzed AndAlso Not lName.ToUpper.StartsWith("XMLNS") Then
                        Return False
                    End If
                Else
                    Return False
                End If
            End If
        Next

        Return True
    End Function
    ''' <summary>
    ''' An element is skipped in child comparison when it is a META element (with
    ''' iIgnoreMetaTagAndItsAttributes set). It is also skipped when its name attribute is
    ''' TEMPLATE_PARAMETERS and it has no bi:param descendant. GetElementsByTagName matches the
    ''' qualified name "bi:param" at any depth.
    ''' </summary>
    Private Shared Function CheckElementIsToBeIgnored(ByRef iXmlElement As XmlElement, Optional ByVal iIgnoreXmlns As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        Dim lElementIsToBeIgnored As Boolean = False
        If iIgnoreMetaTagAndItsAttributes AndAlso iXmlElement.Name.ToUpper.Equals("META") Then
            lElementIsToBeIgnored = True
        End If
        If Not lElementIsToBeIgnored Then
            If iXmlElement.GetAttribute(cNAMEID).ToUpper.Equals("TEMPLATE_PARAMETERS") Then
                Dim ListOfXmlNodes As XmlNodeList = iXmlElement.GetElementsByTagName("bi:param")
                If ListOfXmlNodes.Count = 0 Then
                    lElementIsToBeIgnored = True
                End If
            End If
        End If

        Return lElementIsToBeIgnored
    End Function

    ''' <summary>
    ''' Advances the iterator and reports the next comparable node through exactly one of the three
    ''' ByRef outputs. Ignored elements are skipped by recursing to the following node. Any other
    ''' node kind, such as whitespace or CDATA, returns False just like the end of the list, and
    ''' ChildrenAreEqual treats it that way.
    ''' </summary>
    Private Shared Function DetermineRelevantNode(ByRef iIterator As IEnumerator, ByRef eXmlText As XmlText, ByRef eXmlComment As XmlComment, ByRef eXmlElement As XmlElement, Optional ByVal iIgnoreXmlns As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        eXmlText = Nothing
        eXmlComment = Nothing
        eXmlElement = Nothing
        Dim lNodeValid As Boolean = False

        lNodeValid = iIterator.MoveNext()
        If Not lNodeValid Then
            Return lNodeValid
        Else
            Dim lNode As XmlNode = CType(iIterator.Current, XmlNode)
            If TypeOf (lNode) Is XmlText Then
                eXmlText = CType(lNode, XmlText)
                Return True
            ElseIf TypeOf (lNode) Is XmlComment Then
                eXmlComment = CType(lNode, XmlComment)
                Return True
            ElseIf TypeOf (lNode) Is XmlElement Then
                eXmlElement = CType(lNode, XmlElement)
                If CheckElementIsToBeIgnored(eXmlElement, iIgnoreXmlns, iIgnoreMetaTagAndItsAttributes) Then

                    Return DetermineRelevantNode(iIterator, eXmlText, eXmlComment, eXmlElement, iIgnoreXmlns, iIgnoreMetaTagAndItsAttributes)

                Else
                    Return True
                End If
            Else
                'Not derived from XmlElement, XmlText or XmlComment
                Return False
            End If
        End If
    End Function

    ''' <summary>
    ''' Differing child counts fail at once unless iIgnoreMetaTagAndItsAttributes is set; then the
    ''' longer list becomes side A. Both lists are walked in step with DetermineRelevantNode. Text
    ''' compares trimmed, comments exactly, and elements recursively through TreeIsEqual. Different
    ''' node kinds, or one list ending first, give False. For example, A = [meta, div] and B = [div]
    ''' with the flag set: meta is skipped, div is compared with div, both lists end, and the result
    ''' is True.
    ''' </summary>
    Private Shared Function ChildrenAreEqual(ByRef iRootA As XmlElement, ByRef iRootB As XmlElement, Optional ByVal iIgnoreXmlns As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        Dim eXmlComment_A As XmlComment
        Dim eXmlComment_B As XmlComment
        Dim eXmlElement_A As XmlElement
        Dim eXmlElement_B As XmlElement
        Dim lNodeListA As XmlNodeList
        Dim lNodeListB As XmlNodeList
        Dim eXmlText_A As XmlText
        Dim eXmlText_B As XmlText

        Dim lSizeMisMatch As Boolean = False
        Dim lNumberOfChildrenA As Integer = iRootA.ChildNodes.Count
        Dim lNumberOfChildrenB As Integer = iRootB.ChildNodes.Count
        If lNumberOfChildrenA <> lNumberOfChildrenB Then
            If Not iIgnoreMetaTagAndItsAttributes Then
                Return False
            End If
            lSizeMisMatch = True
        End If

        If lSizeMisMatch Then
            If lNumberOfChildrenA > lNumberOfChildrenB Then
                lNodeListA = iRootA.ChildNodes
                lNodeListB = iRootB.ChildNodes
            Else
                lNodeListB = iRootA.ChildNodes
                lNodeListA = iRootB.ChildNodes

            End If
        Else
            lNodeListA = iRootA.ChildNodes
            lNodeListB = iRootB.ChildNodes

        End If

        Dim lIterator_A As IEnumerator = lNodeListA.GetEnumerator
        Dim lIterator_B As IEnumerator = lNodeListB.GetEnumerator
        Dim quit As Boolean = False
        Dim lNodeValid_A As Boolean
        Dim lNodeValid_B As Boolean

        While Not quit

            eXmlText_A = Nothing
            eXmlComment_A = Nothing
            eXmlElement_A = Nothing
            eXmlText_B = Nothing
            eXmlComment_B = Nothing
            eXmlElement_B = Nothing


            lNodeValid_A = DetermineRelevantNode(lIterator_A, eXmlText_A, eXmlComment_A, eXmlElement_A, iIgnoreXmlns, iIgnoreMetaTagAndItsAttributes)
            lNodeValid_B = DetermineRelevantNode(lIterator_B, eXmlText_B, eXmlComment_B, eXmlElement_B, iIgnoreXmlns, iIgnoreMetaTagAndItsAttributes)
            If Not lNodeValid_A AndAlso Not lNodeValid_B Then
                'both nodes are invalid, so both lists came to an end.
                quit = True
                Continue While

            ElseIf lNodeValid_A AndAlso Not lNodeValid_B Then
                'Ilist_A is not at the end, list_B is, this means, that IElement_B is null and isn't created yet, so we stop!
                Return False
            ElseIf Not lNodeValid_A Then
                If lNodeValid_B Then
                    'Ilist_A is finished, but list_B is still having children 
                    'so we abort here.
                    Return False
                End If
            Else
                'both nodes exist, do not make any assumption, check anyways
            End If

            If Not eXmlText_A Is Nothing AndAlso Not eXmlText_B Is Nothing Then
                If (eXmlText_A.Value.Trim.Equals(eXmlText_B.Value.Trim)) Then
                    Continue While
                Else
                    Return False
                End If
            ElseIf Not eXmlComment_A Is Nothing AndAlso Not eXmlComment_B Is Nothing Then
                If eXmlComment_A.Value.Equals(eXmlComment_B.Value) Then
                    Continue While
                Else
                    Return False
                End If

            ElseIf Not eXmlElement_A Is Nothing AndAlso Not eXmlElement_B Is Nothing Then
                Dim lTreeIsEqual As Boolean = TreeIsEqual(CType(eXmlElement_A, XmlElement), CType(eXmlElement_B, XmlElement), iIgnoreXmlns, iIgnoreMetaTagAndItsAttributes)
                If Not lTreeIsEqual Then
                    Return lTreeIsEqual
                End If
            Else
                'possible reasons.
                'A is Text and B is Comment
                'A ist Comment and B is Element
                'A is Element and B is Text
                'ans so on. in all of the above cases return false!
                '(they are not of equal type then and so they must be cosidered having different structure)
                Return False

            End If
        End While

        Return True
    End Function

    ''' <summary>
    ''' Fast path: identical OuterXml strings mean identical trees. The ignore flags play no part
    ''' here.
    ''' </summary>
    Private Shared Function ShortcutForIsEqual(ByRef iRootA As XmlElement, ByRef iRootB As XmlElement, Optional ByVal iIgnoreXmlns As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        Dim strA As String = iRootA.OuterXml
        Dim strB As String = iRootB.OuterXml
        If strA.Equals(strB) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Cheapest test first, then element names, attributes and children. The recursion re-enters
    ''' here through ChildrenAreEqual for each pair of child elements.
    ''' </summary>
    Private Shared Function TreeIsEqual(ByRef iRootA As XmlElement, ByRef iRootB As XmlElement, Optional ByVal iIgnoreXMLNS As Boolean = False, Optional ByVal iIgnoreMetaTagAndItsAttributes As Boolean = False) As Boolean
        Dim lSortcutIsEqual As Boolean = ShortcutForIsEqual(iRootA, iRootB, iIgnoreXMLNS, iIgnoreMetaTagAndItsAttributes)
        If lSortcutIsEqual Then
            Return True
        Else
            If Not iRootA.Name.Equals(iRootB.Name) Then
                Return False
            End If
            Dim lAttributesAreEqual As Boolean = AttributesAreEqual(iRootA, iRootB, iIgnoreXMLNS, iIgnoreMetaTagAndItsAttributes)

            If Not lAttributesAreEqual Then
                Return lAttributesAreEqual
            Else
                Dim hildrenAreEqual As Boolean = ChildrenAreEqual(iRootA, iRootB, iIgnoreXMLNS, iIgnoreMetaTagAndItsAttributes)
                If Not hildrenAreEqual Then
                    Return hildrenAreEqual
                Else
                    Return True
                End If
            End If
        End If
    End Function

#End Region

#Region "WADCall Interface of the Template Who Obtains true XDoc from ABAP"

    ''' <summary>
    ''' Optional callback set through ObtainRepresentationCallbackAT. Its Boolean argument asks for
    ''' the accepted (True) or the about (False) document, and its result reports success.
    ''' </summary>
    Dim mDelegORCB As wadconst.IWebTemplate.DelegObtainRepresentationCallback

    Public Property ObtainRepresentationCallbackAT() As wadconst.IWebTemplate.DelegObtainRepresentationCallback Implements wadconst.IWebTemplate.ObtainRepresentationCallbackAT
        Get
            Return mDelegORCB
        End Get
        Set(ByVal Value As wadconst.IWebTemplate.DelegObtainRepresentationCallback)
            mDelegORCB = Value
        End Set
    End Property

    ''' <summary>
    ''' With a callback registered, its result decides, and the local flag is only checked in a
    ''' verbose-trace assertion. Without one, the XMLValid flag answers.
    ''' </summary>
    Public Function ObtainValidAcceptedXMLState() As Boolean Implements wadconst.IWebTemplate.ObtainValidAcceptedXMLState
        If mDelegORCB IsNot Nothing Then
            Dim lOK As Boolean = mDelegORCB.Invoke(True)
            If Not lOK AndAlso Log.TraceLevel = Log.Level.Verbose Then
                Log.Debug.Assert(IsValidAcceptedXMLState, "Wrong return of ORCBW", "")
            End If
            Return lOK
        End If
        Return IsValidAcceptedXMLState
    End Function

    ''' <summary>
    ''' On the xml representation which can be obtained from another thread (e.g. VisioSerializer)
    ''' do not change the xml about, do change the xml representation from the other thread.
    ''' </summary>
    ''' <param name="iValidAcceptedXML">ask for validteml ( or for aboutxml)</param>
    ''' <returns>a valid aboutXml or validacceptedXml </returns>
    ''' <remarks></remarks>
    Public Function ObtainXMLRepresentationAlternateThread(ByVal iValidAcceptedXML As Boolean) As BExXMLDoc Implements wadconst.IWebTemplate.ObtainXMLRepresentationAlternateThread
        ' After a successful callback, a request for the accepted document returns XML and a
        ' request for the about document returns Nothing. Without a callback, or when it reports
        ' failure, XML is returned whatever was asked.
        If mDelegORCB IsNot Nothing Then
            Dim lOK As Boolean = mDelegORCB.Invoke(iValidAcceptedXML)
            If lOK Then
                If iValidAcceptedXML Then
                    Return XML
                End If
                'about
                Return Nothing
            End If
        End If
        Return XML
    End Function

#End Region

#Region "CRAP"

    Dim mParseErrorURLFN As String = ""

    Public Function SetCurrentItemTag(ByVal iWebItemTag As System.Xml.XmlElement) As Boolean Implements wadconst.IWebTemplate.SetCurrentItemTag
    End Function

#End Region

#Region "Central Representation Inject"


    Public Function InjectMDItem(ByVal iXMLNode As XmlElement) As XmlElement Implements wadconst.IWebTemplate.InjectMDItem
        ' Without a representation, the node is imported into XML and placed as the first child of
        ' h:body, or of the root when there is no body. ImportNode copies it, because a node from
        ' another document cannot be inserted directly, and the copy, not iXMLNode, is returned.
        ' With no XML loaded, a debug failure is logged and Nothing comes back.
        If WebTemplateRepresentation Is Nothing Then
            'Used for Load when templaterepresnetation not in place Yet.
            'Represent as is.
            If Not XML Is Nothing Then
                Dim lBodyElement As XmlNode = XML.SelectSingleNode("//h:body", BINamespaceManager.xmlnsmgr)
                If lBodyElement Is Nothing Then
                    lBodyElement = CType(XML, XmlDocument).DocumentElement
                End If
                Dim ImportedItem As XmlElement = CType(CType(XML, XmlDocument).ImportNode(iXMLNode, True), XmlElement)
                If lBodyElement.HasChildNodes Then
                    lBodyElement.InsertBefore(ImportedItem, lBodyElement.FirstChild)
                Else
                    lBodyElement.AppendChild(ImportedItem)
                End If

                Return ImportedItem
            Else
                Log.Debug.Fail("Need to insert better!", "")
            End If

        Else
            Return WebTemplateRepresentation.injectMDItem(iXMLNode)
        End If
    End Function
#End Region

#Region "Item /  Dataprovider specific Iterface"

    ''' <summary>
    ''' Returns the item and data provider elements whose names are not acceptable: empty, "??", or
    ''' used by more than one element of the same kind outside include items. Items are checked
    ''' first, then data providers, with the same rules. Elements reported as duplicates are added
    ''' only once.
    ''' </summary>
    Function CheckItemAndDataproviderNamesAllowed() As ArrayList Implements wadconst.IWebTemplate.CheckItemAndDataproviderNamesAllowed
        Dim lItemList As XmlNodeList = CType(CurrentBestXML, XmlNode).SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
        Dim lItemElement As XmlElement
        Dim lNode As XmlNode
        Dim lNamesOfItems As String
        Dim lNamesOfDps As String

        Dim lArrayList As New ArrayList

        Dim lValid As Boolean
        Dim lAllowedDpNames As XmlNodeList

        For Each lNode In lItemList
            lValid = True
            If TypeOf lNode Is XmlElement Then

                lItemElement = CType(lNode, XmlElement)
                lNamesOfItems = lItemElement.GetAttribute(cNAMEID)
                If lValid AndAlso lNamesOfItems Is Nothing Then
                    Log.Debug.Fail("Items with no name are not allowed!", "")
                End If

                If lValid AndAlso lNamesOfItems.Equals(String.Empty) Then
                    lArrayList.Add(lItemElement)
                    lValid = False
                End If

                If lValid AndAlso lNamesOfItems.Equals("??") Then
                    lArrayList.Add(lItemElement)
                    lValid = False
                End If

                If lValid Then
                    Dim listWithItemsAllowed As XmlNodeList

                    Try
                        ' XPathLiteral quotes the name so that quotes inside it still give a valid
                        ' expression. If the query throws anyway, the list stays Nothing and the
                        ' duplicate check is skipped for this name.
                        listWithItemsAllowed = CType(CurrentBestXML, XmlNode).SelectNodes("//bi:item[@name=" & XPathLiteral(lNamesOfItems) & "]", BINamespaceManager.xmlnsmgr)

                    Catch ex As Exception
                    End Try

                    If Not listWithItemsAllowed Is Nothing AndAlso listWithItemsAllowed.Count > 1 Then
                        Dim typeListDP As New Hashtable
                        Dim hit As Boolean
                        For Each lXmlNode As XmlNode In listWithItemsAllowed
                            hit = False
                            Dim lParentElement As XmlElement
                            Dim lParentNode As XmlNode = lXmlNode.ParentNode
                            ' Climbs from the occurrence towards the document's root element. If
                            ' an ancestor has type TEMPLATE_INCLUDE_ITEM (any case), the
                            ' occurrence belongs to an included template and is left out of the
                            ' duplicate check.
                            While lParentNode IsNot lItemElement.OwnerDocument.DocumentElement AndAlso Not hit
                                If TypeOf lParentNode Is XmlElement Then
                                    Dim lItemType As String = Nothing
                                    lParentElement = CType(lParentNode, XmlElement)
                                    lItemType = lParentElement.GetAttribute("type")
                                    If Not lItemType Is Nothing AndAlso Not lItemType.Equals(String.Empty) Then
                                        If lItemType.ToUpper.Equals("TEMPLATE_INCLUDE_ITEM") Then
                                            hit = True
                                        Else
                                            lParentNode = lParentElement.ParentNode
                                        End If
                                    Else
                                        lParentNode = lParentElement.ParentNode
                                    End If
                                Else
                                    lParentNode = lParentElement.ParentNode
                                End If
                            End While
                            If hit Then
                                Continue For
                            End If

                            If (TypeOf (lXmlNode) Is XmlElement) Then
                                Dim lXmlElement As XmlElement = CType(lXmlNode, XmlElement)
                                Dim lTechName As String = lXmlElement.GetAttribute(cNAMEID)
                                If Not lTechName Is Nothing AndAlso Not lTechName.Equals(String.Empty) Then
                                    ' The first occurrence of a name is remembered; the second
                                    ' adds both elements to the result. For example, two top-level
                                    ' items "CHART_1" are both reported. One top-level "CHART_1"
                                    ' plus one inside an include item are not.
                                    If typeListDP.ContainsKey(lTechName) Then
                                        If Not lArrayList.Contains(lXmlElement) Then lArrayList.Add(lXmlElement)
                                        Dim lOtherXMLElement As XmlElement = CType(typeListDP.Item(lTechName), XmlElement)
                                        If Not lArrayList.Contains(lOtherXMLElement) Then lArrayList.Add(lOtherXMLElement)
                                        lValid = False
                                    Else
                                        typeListDP.Add(lTechName, lXmlNode)
                                        lValid = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If

            End If
        Next

        ' Data providers go through the same rules as items above.
        lAllowedDpNames = CType(CurrentBestXML, XmlNode).SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
        Dim lDataProviderElement As XmlElement

        For Each lNode In lAllowedDpNames
            lValid = True
            If TypeOf lNode Is XmlElement Then

                lDataProviderElement = CType(lNode, XmlElement)
                lNamesOfDps = lDataProviderElement.GetAttribute(cNAMEID)
                If lValid AndAlso lNamesOfDps Is Nothing Then
                    Log.Debug.Fail("Items with no name are not allowed!", "")
                End If

                If lValid AndAlso lNamesOfDps.Equals(String.Empty) Then
                    lArrayList.Add(lDataProviderElement)
                    lValid = False
                End If

                If lValid AndAlso lNamesOfDps.Equals("??") Then
                    lArrayList.Add(lDataProviderElement)
                    lValid = False
                End If

                If lValid Then
                    Dim listWithItemsAllowed As XmlNodeList
                    listWithItemsAllowed = CType(CurrentBestXML, XmlNode).SelectNodes("//bi:data_provider[@name=" & XPathLiteral(lNamesOfDps) & "]", BINamespaceManager.xmlnsmgr)
                    If listWithItemsAllowed.Count > 1 Then
                        Dim typeListDP As New Hashtable
                        Dim hit As Boolean
                        For Each lXmlNode As XmlNode In listWithItemsAllowed
                            hit = False
                            Dim lParentElement As XmlElement
                            Dim lParentNode As XmlNode = lXmlNode.ParentNode
                            While lParentNode IsNot lDataProviderElement.OwnerDocument.DocumentElement AndAlso Not hit
                                If TypeOf lParentNode Is XmlElement Then
                                    Dim lItemType As String = Nothing
                                    lParentElement = CType(lParentNode, XmlElement)
                                    lItemType = lParentElement.GetAttribute("type")
                                    If Not lItemType Is Nothing AndAlso Not lItemType.Equals(String.Empty) Then
                                        If lItemType.ToUpper.Equals("TEMPLATE_INCLUDE_ITEM") Then
                                            hit = True
                                        Else
                                            lParentNode = lParentElement.ParentNode
                                        End If
                                    Else
                                        lParentNode = lParentElement.ParentNode
                                    End If
                                Else
                                    lParentNode = lParentElement.ParentNode
                                End If
                            End While
                            If hit Then
                                Continue For
                            End If

                            If (TypeOf (lXmlNode) Is XmlElement) Then
                                Dim lXmlElement As XmlElement = CType(lXmlNode, XmlElement)
                                Dim lTechName As String = lXmlElement.GetAttribute(cNAMEID)
                                If Not lTechName Is Nothing AndAlso Not lTechName.Equals(String.Empty) Then
                                    If typeListDP.ContainsKey(lTechName) Then
                                        If Not lArrayList.Contains(lXmlElement) Then lArrayList.Add(lXmlElement)
                                        Dim lOtherXMLElement As XmlElement = CType(typeListDP.Item(lTechName), XmlElement)
                                        If Not lArrayList.Contains(lOtherXMLElement) Then lArrayList.Add(lOtherXMLElement)
                                        lValid = False
                                    Else
                                        typeListDP.Add(lTechName, lXmlNode)
                                        lValid = False
                                    End If
                                End If
                            End If
                        Next
                    End If
                End If
            End If
        Next
        Return lArrayList
    End Function

    ''' <summary>
    ''' Builds an XPath string literal for any value. It uses double quotes when the value has none,
    ''' single quotes when it has no single quote, and otherwise concat() with each double quote
    ''' emitted as a single-quoted piece. For example a"b'c becomes concat("a",'"',"b'c").
    ''' </summary>
    Private Shared Function XPathLiteral(ByVal iValue As String) As String
        If iValue.IndexOf(""""c) = -1 Then
            Return """" & iValue & """"
        End If
        If iValue.IndexOf("'"c) = -1 Then
            Return "'" & iValue & "'"
        End If
        Return "concat(""" & iValue.Replace("""", """,'""',""") & """)"
    End Function

    ''' <summary>
    ''' Proposes "&lt;prefix&gt;1", "&lt;prefix&gt;2" and so on until no other element of the same
    ''' kind in the document carries the name; the element itself is skipped. For example, an item
    ''' of type CHART in a document already holding CHART_1 and CHART_2 gets CHART_3. Only the name
    ''' is returned; the element is not renamed.
    ''' </summary>
    Function CreateUniqueSensefulItemOrDpName(ByRef iXmlElement As System.Xml.XmlElement) As String Implements wadconst.IWebTemplate.CreateUniqueSensefulItemOrDpName
        Dim lCurrentName As String = iXmlElement.GetAttribute(cNAMEID)
        If CurrentBestXML Is Nothing Then
            Log.Debug.Fail("no currentBestXml available for this template?", "")
        End If
        Dim lRootElement As XmlElement
        ' The root is taken from the owner document when there is one, otherwise from the document
        ' itself.
        If CurrentBestXML.OwnerDocument Is Nothing Then
            lRootElement = CType(CurrentBestXML, XmlDocument).DocumentElement
        Else
            lRootElement = CurrentBestXML.OwnerDocument.DocumentElement
        End If
        Dim lItemList As XmlNodeList
        Select Case iXmlElement.Name.ToUpper
            Case "BI:ITEM"
                'find all items
                lItemList = lRootElement.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
            Case "BI:DATA_PROVIDER"
                'find all dps
                lItemList = lRootElement.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
            Case Else

        End Select
        Dim lNameCheckedAndAccepted As Boolean = False
        ' The first proposal resets the counter, so every call starts again at 1.
        Dim lInitialNewName As String = ProposeName(iXmlElement, True)
        Dim lNewXDoc As XmlElement
        Dim lName As String
        While Not lNameCheckedAndAccepted
            lNameCheckedAndAccepted = True

            For Each lNode As XmlNode In lItemList
                If Not TypeOf lNode Is XmlElement Then
                    Continue For
                End If
                lNewXDoc = CType(lNode, XmlElement)
                lName = lNewXDoc.GetAttribute(cNAMEID)
                If lName.Equals(lCurrentName) AndAlso iXmlElement Is lNewXDoc AndAlso lNewXDoc Is iXmlElement Then
                    Continue For
                End If


                If lName.Equals(lInitialNewName) Then
                    lNameCheckedAndAccepted = False
                    Exit For
                End If
            Next

            If Not lNameCheckedAndAccepted Then
                lInitialNewName = ProposeName(iXmlElement, False)
            End If
        End While

        Return lInitialNewName
    End Function

    ''' <summary>
    ''' Counter for ProposeName. It lives on the instance and is reset by each
    ''' CreateUniqueSensefulItemOrDpName call.
    ''' </summary>
    Dim pCounter As Integer = 0

    ''' <summary>
    ''' Items with a webitem attribute get "WEBITEM_", otherwise their type plus "_", otherwise
    ''' "ITEM_". Data providers get "DATA_PROVIDER_". The counter is incremented before use, so the
    ''' first proposal after a reset ends in 1.
    ''' </summary>
    Private Function ProposeName(ByRef iXmlElement As XmlElement, Optional ByVal iInitializeCounter As Boolean = False) As String
        If iInitializeCounter Then
            pCounter = 0
        End If
        pCounter += 1
        Dim lNewName As String

        Dim lCurrentName As String
        If iXmlElement.Name.ToUpper.StartsWith("BI:ITEM") Then
            Dim lType As String
            Dim lWebItem As String
            lWebItem = iXmlElement.GetAttribute("webitem")
            lType = iXmlElement.GetAttribute("type")
            If Not lWebItem Is Nothing AndAlso Not lWebItem.Equals(String.Empty) Then
                lCurrentName = "WEBITEM_"
            ElseIf Not lType Is Nothing AndAlso Not lType.Equals(String.Empty) Then
                lCurrentName = lType & "_"
            Else
                lCurrentName = "ITEM_"
                Log.Debug.Fail("WEBITEM and TYPE provided? What kind of item is this?!?", "")
            End If
        ElseIf iXmlElement.Name.ToUpper.StartsWith("BI:DATA_PROVIDER") Then
            lCurrentName = "DATA_PROVIDER_"
        End If
        lNewName = lCurrentName & pCounter
        Return lNewName
    End Function

    ''' <summary>
    ''' Called after iXmlElement already carries its new name. It returns False without changes when
    ''' more than one element of that kind still has the old name. Otherwise each bi:param whose
    ''' value is the old name is rewritten, except params inside the renamed element: for items when
    ''' the param's name contains ITEM, for data providers when it contains DATAPROVIDER or
    ''' DATA_PROVIDER. For example, renaming item CHART_1 to CHART_9 changes a param ITEM_REF with
    ''' value CHART_1 to CHART_9.
    ''' </summary>
    Function UpdateItemAndDataproviderReferences(ByRef iXmlElement As XmlElement, ByVal iOldName As String) As Boolean Implements IWebTemplate.UpdateItemAndDataproviderReferences
        Dim lReferencedElements As XmlNodeList
        Dim lNewName As String
        Dim lAttributeName As String
        Dim lSpecifiedListOfElements As XmlNodeList
        Dim lRootElement As XmlElement
        If CType(CurrentBestXML, XmlDocument).OwnerDocument Is Nothing Then
            lRootElement = CType(CurrentBestXML, XmlDocument).DocumentElement
        Else
            lRootElement = CType(CurrentBestXML, XmlDocument).OwnerDocument.DocumentElement
        End If

        If iXmlElement.Name.ToUpper.Equals("BI:ITEM") Then
            lSpecifiedListOfElements = lRootElement.SelectNodes("//bi:item[@name=" & XPathLiteral(iOldName) & "]", BINamespaceManager.xmlnsmgr)
        ElseIf iXmlElement.Name.ToUpper.Equals("BI:DATA_PROVIDER") Then
            lSpecifiedListOfElements = lRootElement.SelectNodes("//bi:data_provider[@name=" & XPathLiteral(iOldName) & "]", BINamespaceManager.xmlnsmgr)
        Else
            Log.Debug.Fail("can only update references of items and dataproviders, not of: " & iXmlElement.Name, "")
        End If
        If Not lSpecifiedListOfElements Is Nothing AndAlso lSpecifiedListOfElements.Count > 1 Then
            Return False
        End If
        lNewName = iXmlElement.GetAttribute(cNAMEID)

        Log.Debug.Assert(Not (lNewName Is Nothing OrElse lNewName.Equals(String.Empty)), "No information provided", "")

        lReferencedElements = lRootElement.SelectNodes("//bi:param[@value=" & XPathLiteral(iOldName) & "]", BINamespaceManager.xmlnsmgr)
        Dim lParamElement As XmlElement
        Dim lPossiblePointerToItemOrDpAttribute As XmlNode
        Dim lSomeException As Boolean
        Dim lCheckingParentNode As XmlElement
        Dim lChekedUntilTopReached As Boolean
        For Each lPossiblePointerToItemOrDpAttribute In lReferencedElements
            If TypeOf (lPossiblePointerToItemOrDpAttribute) Is XmlElement Then
                lParamElement = CType(lPossiblePointerToItemOrDpAttribute, XmlElement)
                lChekedUntilTopReached = False
                lSomeException = False
                lCheckingParentNode = lParamElement
                ' Walks up until the parent is the root element. A param whose ancestor chain
                ' passes through the renamed element belongs to that element and is left as it is.
                While Not lChekedUntilTopReached AndAlso Not lSomeException
                    If lCheckingParentNode.ParentNode Is iXmlElement Then
                        lSomeException = True
                    End If
                    If lCheckingParentNode.ParentNode Is lRootElement Then
                        lChekedUntilTopReached = True
                    Else
                        lCheckingParentNode = CType(lCheckingParentNode.ParentNode, XmlElement)
                    End If
                End While
                If lSomeException Then
                    Continue For
                End If
                lAttributeName = lParamElement.GetAttribute(cNAMEID)
                If iXmlElement.Name.ToUpper.Equals("BI:ITEM") AndAlso lAttributeName.ToUpper.IndexOf("ITEM") <> -1 Then
                    lParamElement.SetAttribute("value", lNewName)
                End If
                If lAttributeName.ToUpper.IndexOf("DATAPROVIDER") <> -1 OrElse lAttributeName.ToUpper.IndexOf("DATA_PROVIDER") <> -1 Then
                    If iXmlElement.Name.ToUpper.Equals("BI:DATA_PROVIDER") Then
                        lParamElement.SetAttribute("value", lNewName)
                    End If

                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Implementation, should not be called directly.
    ''' </summary>
    ''' <param name="eDPNode"></param>
    ''' <param name="iNewTechName"></param>
    ''' <param name="iOldTechName"></param>
    ''' <remarks></remarks>
    Sub ChangeDataProvider(ByVal eDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Implements IWebTemplate.ChangeDataProvider
        ' Only raises DataproviderRenamed; no attribute or reference is changed here.
        RaiseEvent DataproviderRenamed(eDPNode, iNewTechName, iOldTechName)
    End Sub

    Event ItemTagUpdated(ByVal iWebItemTag As XmlElement)
    Event NewItemTag(ByVal iWebTemplate As WebTemplate, ByVal iItemTag As XmlElement)
    Event ItemTagChildrenChanged(ByVal iWebTemplate As WebTemplate, ByVal iParentItemTag As XmlElement)

    Public Sub RemoveItemTag(ByVal iMItemTag As XmlElement) Implements wadconst.IWebTemplate.RemoveItemTag
        Dim lTechName As String
        Dim lOK As Boolean
        ' The data provider and item branches do the same work and differ in the event raised. The
        ' technical name is read before removal. A representation may refuse the removal, and then
        ' no event is raised. Without one, the element is detached from its parent directly.
        If True = WADServices.WADsBIXDoc.isDPNode(iMItemTag, False) Then
            lTechName = iMItemTag.GetAttribute(cNAMEID)
            If WebTemplateRepresentation IsNot Nothing Then
                lOK = WebTemplateRepresentation.removeMItem(iMItemTag)
                If Not lOK Then
                    Return
                End If
            Else
                Log.Debug.Assert((CurrentBIXML Is iMItemTag.OwnerDocument), "No information provided", "")
                If Not iMItemTag.ParentNode Is Nothing Then
                    iMItemTag.ParentNode.RemoveChild(iMItemTag)
                End If

            End If

            RaiseEvent DataproviderRemoved(Me, lTechName)
        ElseIf True = WADServices.WADsBIXDoc.isItemNode(iMItemTag, False) Then
            lTechName = iMItemTag.GetAttribute(cNAMEID)
            If WebTemplateRepresentation IsNot Nothing Then
                lOK = WebTemplateRepresentation.removeMItem(iMItemTag)
                If Not lOK Then
                    Return
                End If
            Else
                Log.Debug.Assert((CurrentBIXML Is iMItemTag.OwnerDocument), "No information provided", "")
                If Not iMItemTag.ParentNode Is Nothing Then
                    iMItemTag.ParentNode.RemoveChild(iMItemTag)
                End If

            End If

            RaiseEvent ItemRemoved(Me, lTechName)
        Else
            Log.Debug.Fail("No Item or DP MItem Tag", iMItemTag.OuterXml)
        End If
    End Sub

    Public Function GetItemTag(ByVal iItemName As String) As System.Xml.XmlElement Implements wadconst.IWebTemplate.GetItemTag
        ' Without a representation, the TEMPLATE_PARAMETERS item is looked up by its type
        ' attribute and every other item by its name.
        If iItemName = "TEMPLATE_PARAMETERS" Then
            If WebTemplateRepresentation IsNot Nothing Then
                Return WebTemplateRepresentation.GetItem(iItemName)
            End If
            Return CType(CurrentBestXML, XmlNode).SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr)
        Else

            If WebTemplateRepresentation IsNot Nothing Then
                Return WebTemplateRepresentation.GetItem(iItemName)
            End If
            Return CType(CurrentBestXML, XmlNode).SelectSingleNode("//bi:item[@name='" & iItemName & "']", BINamespaceManager.xmlnsmgr)
        End If
    End Function

    Public Function GetTemplateParametersCreating() As System.Xml.XmlElement Implements wadconst.IWebTemplate.GetTemplateParametersCreating
        ' Finds the TEMPLATE_PARAMETERS item or creates it. A minimal element is parsed into a
        ' scratch document and passed to InjectMDItem, so it ends up wherever InjectMDItem places
        ' new items, and the injected node is returned.
        Dim lDoc As XmlDocument = CurrentBIXML
        Log.Debug.Assert(Not lDoc Is Nothing, "No information provided", "")
        Dim lMDITemplateParameters As XmlElement = Nothing
        If Not lDoc Is Nothing Then
            lMDITemplateParameters = CType(lDoc.SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr), XmlElement)
        End If
        If lMDITemplateParameters Is Nothing Then
            Dim lTmpDoc As BExXMLDoc = New BExXMLDoc
            lTmpDoc.LoadXml("<bi:item name='TEMPLATE_PARAMETERS' type='TEMPLATE_PARAMETERS' xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' />")
            lMDITemplateParameters = InjectMDItem(lTmpDoc.DocumentElement)
        End If
        Return lMDITemplateParameters
    End Function

    Private Sub SetTemplateProperties(ByVal iLibItem As XmlElement)
        If iLibItem Is Nothing Then
            Return
        End If
        If Not Me.PropertyTagNode Is Nothing Then
            WADsBIXDoc.CopyBIParam(PropertyTagNode, iLibItem)
        End If
        RaiseEvent ItemTagUpdated(PropertyTagNode)

    End Sub

    Public Sub RaiseEventItemTagUpdated(ByVal IWebItemTag As System.Xml.XmlElement) Implements wadconst.IWebTemplate.RaiseEventItemTagUpdated
        RaiseEvent ItemTagUpdated(IWebItemTag)
    End Sub
#End Region


    ''' <summary>
    ''' The text is updated first. A different technical name goes through the TechName setter,
    ''' which itself calls ProcessTemplateRenaming when the old name was not empty, and then
    ''' TemplateTechNameAltered. The final ProcessTemplateRenaming call runs in every case, with the
    ''' new name as both old and new value.
    ''' </summary>
    Sub UpdateTemplateTextAndName(ByVal iTechName As String, Optional ByVal iText As String = "")
        With Me
            If iText <> .TxtLG Then
                .TxtLG = iText
            End If
            Dim loldtechname As String
            If iTechName <> .TechName Then
                loldtechname = .TechName
                .TechName = iTechName
                WebTemplateFactory.TemplateTechNameAltered(Me, loldtechname, iTechName)
            End If
        End With
        WebTemplateFactory.ProcessTemplateRenaming(Me, iTechName, iTechName)
    End Sub


#Region "Implements WebTemplate also Parse Error Handling may go to transient interface"


    ''' <summary>
    ''' For WebTemplates that are currently open, this is the complete url and filename of
    ''' a file where the commplete Parse Errors could be written for immediate opening.
    ''' </summary>
    ''' <value></value>
    ''' <remarks></remarks> 
    Public Property LastErrorURLFN() As String Implements wadconst.IWebTemplate.LastErrorURLFN
        Get
            Return mParseErrorURLFN
        End Get
        Set(ByVal Value As String)
            mParseErrorURLFN = Value
        End Set
    End Property
#End Region

#Region "Prexec informations provided by rs_access."

    ''' <summary>
    ''' Parse notes set through SetErrors and inspected by HasErrors.
    ''' </summary>
    Dim mParseErrors As BExXMLDoc
    Friend ReadOnly Property ParseErrorsXML() As BExXMLDoc
        Get
            Return mParseErrors
        End Get
    End Property

    Sub SetErrors(ByVal ixdoErrors As BExXMLDoc)
        mParseErrors = ixdoErrors
    End Sub

    ''' <summary>
    ''' Parse errors count unless the document is empty or holds only an empty BIHTMLPARSENOTES
    ''' element. Otherwise validation errors decide: any element under the check-results node means
    ''' errors, none means no errors. When no validation document is set, the answer is True, so
    ''' both being Nothing gives True.
    ''' </summary>
    Function HasErrors() As Boolean
        If Not mParseErrors Is Nothing Then
            If mParseErrors.OuterXml = String.Empty OrElse _
                mParseErrors.OuterXml.Trim.ToUpper.Equals("<BIHTMLPARSENOTES />") Then
            Else
                Return True
            End If
        End If
        If Not mValidationErrors Is Nothing Then
            If mValidationErrors.SelectNodes("//bi:TEMPLATEERRORS/BE:SAPBICHECK/*", BINamespaceManager.xmlnsmgr).Count = 0 Then
                Return False
            Else
                Return True
            End If
        End If
        Return True
    End Function

    Sub ForceErrorsUpdate() Implements wadconst.IWebTemplate.ForceErrorsUpdate
        ' Delegates to the factory, which is also called at the start of isStoredXmlHasChanged.
        WebTemplateFactory.ForceErrorsUpdate(Me)
    End Sub

    Dim mValidationErrors As BExXMLDoc
    Friend ReadOnly Property ValidationErrorsXML() As BExXMLDoc
        Get
            Return mValidationErrors

        End Get
    End Property

    Sub SetValidationErrors(ByVal ixPrexecErrors As BExXMLDoc)
        ' Stores the error document produced by the Template2Errors rule, not the document passed
        ' in; AssureCached runs on the input first. Passing Nothing clears the stored errors.
        If ixPrexecErrors Is Nothing Then
            mValidationErrors = Nothing
        Else
            ixPrexecErrors.AssureCached()
            mValidationErrors = ixPrexecErrors.TransformByRule(wadconst.rules.Template2Errors.RSWAD_PREXEC_TOBEERROR, Nothing)
        End If
    End Sub

    Friend ReadOnly Property GetValidationErrorsURN() As String
        Get
            ' Caches the validation document before returning its URN; "" when no validation
            ' errors are set.
            If Not mValidationErrors Is Nothing Then
                mValidationErrors.AssureCached()
                Return mValidationErrors.URN
            End If
            Return String.Empty
        End Get
    End Property

#End Region

    ''' <summary>
    ''' Per-instance prefix-to-namespace map used by LoadXMLForcingNS. The shared map serves callers
    ''' of the public shared overload that pass Nothing.
    ''' </summary>
    Public NamespaceHash As New Hashtable
    Private Shared msNamespaceHash As New Hashtable

    ''' <summary>
    ''' Loads a string of xml into xmldoc, and forces namespaces.
    ''' </summary>
    ''' <param name="r"></param>
    ''' <param name="aParsedString"></param>
    ''' <param name="iNamespaces"></param>
    ''' <remarks></remarks>
    Public Shared Sub LoadXMLForcingNamespaces(ByVal r As BExXMLDoc, ByRef aParsedString As String, ByVal iNamespaces As Hashtable)
        If iNamespaces Is Nothing Then
            iNamespaces = msNamespaceHash
        End If
        ' The string itself serves as the sample from which namespace declarations are extracted
        ' on the first attempt.
        LoadXMLForcingNamespaces(r, aParsedString, aParsedString, iNamespaces, 0)
    End Sub

    Friend Sub LoadXMLForcingNS(ByVal r As BExXMLDoc, ByRef aParsedString As String)
        LoadXMLForcingNamespaces(r, aParsedString, aParsedString, NamespaceHash, 0)
    End Sub

    ''' <summary>
    ''' Retries parsing after adding declarations for undeclared prefixes. The prefix is taken from
    ''' the parser's message; any other error rethrows at once, and failure after ten retries
    ''' rethrows too. The map is refreshed from iSample, which is the original string first and ""
    ''' on retries. The URI comes from the map or falls back to the fixed default, and a declaration
    ''' is appended to the first start tag. Unchanged text rethrows the original exception;
    ''' otherwise the method recurses, and the ByRef aParsedString hands the amended text back to
    ''' callers.
    ''' </summary>
    Private Shared Sub LoadXMLForcingNamespaces(ByVal r As BExXMLDoc, ByRef aParsedString As String, ByVal iSample As String, ByVal iNamespaces As Hashtable, Optional ByVal idepth As Integer = 0)
        Try
            r.LoadXml(aParsedString)

        Catch ex As Xml.XmlException
            Dim lRegex As String = System.Text.RegularExpressions.Regex.Match(ex.Message, "'([^']+)' is an undeclared namespace").Groups(1).Value()
            'Match Result will be empty, if it is not an undeclared naespace error which can be retried.
            If lRegex = String.Empty Then
                Throw ex
            End If
            If idepth >= 10 Then
                Throw ex
            End If
            WADsBIXDoc.SupersedeExtractedNamespaces(iNamespaces, iSample)
            Dim lNamespace As String
            If iNamespaces.ContainsKey(lRegex) Then
                lNamespace = CStr(iNamespaces(lRegex))
            Else
                lNamespace = "http://xml.sap.com/2005/01/bi/wad/bisp"
            End If
            Log.Push("Replacing unknown Namespace " & lRegex & " with " & lNamespace)
            Dim lP As String
            ' Example: "<bi:a><bi:b/></bi:a>" with bi undeclared becomes "<bi:a xmlns:bi="…"
            ' ><bi:b/></bi:a>". The second pattern covers text that begins with an XML
            ' declaration, so the new declaration lands on the first element rather than on the
            ' XML declaration.
            lP = System.Text.RegularExpressions.Regex.Replace(aParsedString, "^\s*(<[^?][^>]+)>", "$1" & " xmlns:" & lRegex & "=""" & lNamespace & """ >")
            lP = System.Text.RegularExpressions.Regex.Replace(lP, "^\s*(<\?[^>]+\?>\s*<[^?][^>]+)>", "$1" & " xmlns:" & lRegex & "=""" & lNamespace & """ >")

            If lP = aParsedString Then
                Log.Push("Replacement failed! " & aParsedString)
                Throw ex
            End If
            aParsedString = lP
            'and retry
            LoadXMLForcingNamespaces(r, aParsedString, "", iNamespaces, idepth + 1)

        End Try

    End Sub


#Region "Template specific Backwardlinks (To be removed asap)"
    Private Sub CreateLibItemTagForLibItem(ByVal iWebLibItem As System.Xml.XmlElement) Implements wadconst.IWebTemplate.CreateLibItemTagForLibItem
        'Is called as part of library item injection. is currently never called, as libitem storage is singleton by now.
        Return
    End Sub


#End Region


    Dim mCWFN As String = ""

    ''' <summary>
    ''' Handle Pattern-version and Tool-version differences. Only set the attribute, if the patternversion equals a nonempty string.
    ''' </summary>
    ''' <param name="iPatternVersion"></param>
    ''' <remarks></remarks>
    Sub SetPattern_and_Tool_Version(ByVal iPatternVersion As String)
        'Handle patternversion difference
        If iPatternVersion <> String.Empty Then
            ' XML must be loaded. A non-empty iPatternVersion is written to the root element; an
            ' empty one removes any existing attribute. The toolversion attribute is stamped with
            ' the entry assembly's file version on every call.
            XML.DocumentElement.SetAttribute("patternversion", iPatternVersion)
        Else
            If XML.DocumentElement.HasAttribute("patternversion") Then
                XML.DocumentElement.RemoveAttribute("patternversion")
            End If
        End If

        XML.DocumentElement.SetAttribute("toolversion", BExFileServices.GetEntryAssemblyFileVersion)
    End Sub

    Property CWFileName() As String
        Get
            Return mCWFN
        End Get
        Set(ByVal Value As String)
            mCWFN = Value
        End Set
    End Property

    ReadOnly Property CWTypeName() As String
        Get
            Dim tagnode As XmlNode
            ' For the two pattern template types only a bi:pattern element counts; for every other
            ' type, bi:pattern is tried first and bi:initialpattern second. The result is that
            ' element's type attribute, or "" when neither exists. XML must be loaded, and the
            ' TemplateType tests are exact equality, not bit tests.
            If TemplateType = wadconst.IWebTemplate.EnumTemplateType.pattern_fragment_core Then
                tagnode = XML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr)
                If tagnode Is Nothing Then
                    Return String.Empty
                Else
                    Return CType(tagnode, XmlElement).GetAttribute("type")
                End If
            ElseIf TemplateType = wadconst.IWebTemplate.EnumTemplateType.patternlayout_fragment_wizardlayout Then
                Dim tagnode2 As XmlNode
                tagnode2 = XML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr)
                If tagnode2 Is Nothing Then
                    Return String.Empty
                Else
                    Return CType(tagnode2, XmlElement).GetAttribute("type")
                End If
            Else

                tagnode = XML.SelectSingleNode("//bi:pattern", BINamespaceManager.xmlnsmgr)
                If Not tagnode Is Nothing Then
                    Return CType(tagnode, XmlElement).GetAttribute("type")
                Else
                    tagnode = XML.SelectSingleNode("//bi:initialpattern", BINamespaceManager.xmlnsmgr)
                    If tagnode Is Nothing Then
                        Return String.Empty
                    Else
                        Return CType(tagnode, XmlElement).GetAttribute("type")
                    End If

                End If

            End If
        End Get
    End Property


#Region "Data Inject Interface from Webtemplate Controller"
    'Data inject from UDdoListOfActions(snapshot)
#Region "Dataprovider specific events"


    Event DataproviderAdded(ByVal eSender As Object, ByVal eDPNode As XmlElement)
    Event DataproviderRemoved(ByVal eSender As Object, ByVal iTechName As String)
    Event ItemAdded(ByVal eSender As Object, ByVal eDPNode As XmlElement)


    Private Sub RenameDataprovider(ByVal iMItemNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean) Implements IWebTemplateControllerCalls.RenameDataprovider
        ' The name attribute is set with MassUpdateInProgress temporarily True on the owning
        ' BExXMLDoc. The previous value is restored afterwards, so an enclosing mass update stays
        ' in effect. References are aligned only when iAlignReferences is set, with reference type
        ' "DP". DataproviderRenamed is raised in every case, even when the name was already
        ' current.
        If iMItemNode.GetAttribute(cNAMEID) <> iNewTechName Then
            Dim lOriginalMassUpdateInProgress As Boolean
            If TypeOf iMItemNode.OwnerDocument Is BExXMLDoc Then
                lOriginalMassUpdateInProgress = CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = True

            End If
            iMItemNode.SetAttribute(cNAMEID, iNewTechName)
            If TypeOf iMItemNode.OwnerDocument Is BExXMLDoc Then
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = lOriginalMassUpdateInProgress
            End If

        End If

        If iAlignReferences Then
            alignReferences(iMItemNode.OwnerDocument, iOldTechName, iNewTechName, "DP")
        End If

        RaiseEvent DataproviderRenamed(iMItemNode, iNewTechName, iOldTechName)
    End Sub
    Event DataproviderRenamed(ByVal eDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String)

    Private Sub alignReferences(ByVal iDoc As XmlDocument, ByVal iOldTechName As String, ByVal iNewTechname As String, ByVal iReferenceType As String)

        ' Old names that are empty or contain "?" are not aligned. A bi:param gets the new value
        ' when it has a name attribute, its value is the old name, and its metadata F4TYPE matches
        ' iReferenceType ("DP" or "IN" from the callers). With a representation attached, the
        ' context elements of the changed params are touched so the representation picks up the
        ' new values.
        If iOldTechName = String.Empty Then
            Return
        End If
        If iOldTechName.IndexOf("?"c) > -1 Then
            Return
        End If
        Dim lReferenceList As XmlNodeList
        Dim lXmlElement As XmlElement
        Dim lMDXParam As WADServices.WADcMDParam
        Dim lReferencingElements As New ArrayList
        lReferenceList = iDoc.SelectNodes("//bi:param[@value='" & iOldTechName & "']", BINamespaceManager.xmlnsmgr)

        For Each lXmlElement In lReferenceList
            If lXmlElement.HasAttribute(cNAMEID) Then

                lMDXParam = WADServices.WADcMDParam.getMDParam(lXmlElement)
                If lMDXParam.F4TYPE.ToString = iReferenceType Then
                    lXmlElement.SetAttribute("value", iNewTechname)
                    lReferencingElements.Add(WADServices.WADsBIXDoc.GetBIContextElement(lXmlElement, False))
                End If
            End If
        Next
        If Not WebTemplateRepresentation Is Nothing Then
            For Each lItemElement As XmlElement In lReferencingElements
                If Not lItemElement Is Nothing Then
                    TouchItemTagNode(lItemElement.GetAttribute(cNAMEID))
                End If
            Next
        End If
    End Sub

    Private Sub AnnounceNewDataprovider(ByVal iDPNode As System.Xml.XmlElement) Implements IWebTemplateControllerCalls.AnnounceNewDataprovider
        RaiseEvent DataproviderAdded(Me, iDPNode)
    End Sub

#End Region

    Private Sub RenameItem(ByVal iMItemNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean) Implements IWebTemplateControllerCalls.RenameItem
        ' Unlike RenameDataprovider, the representation is told first. The attribute is then set
        ' under the same MassUpdateInProgress guard, and references are aligned with type "IN".
        If Not WebTemplateRepresentation Is Nothing Then
            WebTemplateRepresentation.renameItem(iMItemNode, iNewTechName, iOldTechName)
        End If
        If iMItemNode.GetAttribute(cNAMEID) <> iNewTechName Then
            'Dim when serialized
            Dim lOriginalMassUpdateInProgress As Boolean
            If TypeOf iMItemNode.OwnerDocument Is BExXMLDoc Then
                lOriginalMassUpdateInProgress = CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = True
            End If
            iMItemNode.SetAttribute(cNAMEID, iNewTechName)
            If TypeOf iMItemNode.OwnerDocument Is BExXMLDoc Then
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = lOriginalMassUpdateInProgress
            End If
        End If
        If iAlignReferences Then
            alignReferences(iMItemNode.OwnerDocument, iOldTechName, iNewTechName, "IN")
        End If

        RaiseEvent ItemRenamed(iMItemNode, iNewTechName, iOldTechName)
    End Sub

    Event ItemRenamed(ByVal eDPNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String)

    Friend Sub AnnounceItem(ByVal iDPNode As System.Xml.XmlElement)
        ' Both the Friend path and the controller interface path end in the ItemAdded event.
        RaiseEvent ItemAdded(Me, iDPNode)
    End Sub
    Private Sub AnnounceNewItem(ByVal iDPNode As System.Xml.XmlElement) Implements IWebTemplateControllerCalls.AnnounceNewItem
        AnnounceItem(iDPNode)
    End Sub

#End Region

    Sub CopyContentFromTemplate(ByVal iTemplate As WebTemplate)
        ' Loads this template from the string form of iTemplate's CurrentBIXML, which marks the
        ' state valid and drops any about document and raw text here. Head texts are copied when
        ' present. The local texts are rebuilt in a new typed table by importing each row, so the
        ' two templates do not share rows.
        SetXMLFromStringDirect(iTemplate.CurrentBIXML.ToString)
        If Not iTemplate.TemplateHeadTxts Is Nothing Then
            TemplateHeadTxts = iTemplate.TemplateHeadTxts.Copy()
        End If
        Dim ltemp As New wadconst.WADTmplLocalTexts
        If Not iTemplate.TemplateTexts Is Nothing Then
            Dim ldatatable As New WADTmplLocalTexts
            TemplateTexts = ldatatable.LOCALTEXT
            Dim lRow As DataRow
            For Each lRow In iTemplate.TemplateTexts.Rows
                TemplateTexts.ImportRow(lRow)
            Next
        End If
    End Sub

    Event ItemRemoved(ByVal eSender As Object, ByVal iTechName As String)

    Private Sub mAltRepr_DataprovidersRemoved() Handles mAltRepr.DataprovidersRemoved
        ' The handlers below re-raise the representation's removal events with this template as
        ' sender.
        RaiseEvent DataprovidersRemoved(Me)
    End Sub

    Private Sub mAltRepr_DataproviderRemoved(ByVal iTechname As String) Handles mAltRepr.DataproviderRemoved
        RaiseEvent DataproviderRemoved(Me, iTechname)
    End Sub

    Private Sub mAltRepr_ItemsRemoved() Handles mAltRepr.ItemsRemoved
        RaiseEvent ItemsRemoved(Me)
    End Sub

    Private Sub mAltRepr_ItemRemoved(ByVal iTechName As String) Handles mAltRepr.ItemRemoved
        RaiseEvent ItemRemoved(Me, iTechName)
    End Sub

    Event ItemsRemoved(ByVal iSender As Object)
    Event DataprovidersRemoved(ByVal iSender As Object)

    ''' <summary>
    ''' In ExternalSystemsAccessControler.WADCheckItemNamespecificsAfterSmarttempname, the call to ItemProcessor.IsUniqueName caused big trouble,
    ''' as we need to have current template in Controller, but this call is called from webtemplateFactory.AddTemplate() if template is unique,
    ''' and our current template is not set yet. To have this worked around I moved the static function of IsUniquName to WADsBIXDoc, where
    ''' it never should have belonged to be but is more suitable there.
    ''' </summary>
    ''' <param name="iNameType"></param>
    ''' <param name="iNameProposal"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function IsUniqueName(ByVal iNameType As WADServices.WADsBIXDoc.EnumNameType, ByVal iNameProposal As String, Optional ByVal iCurrentNode As XmlElement = Nothing) As Boolean Implements IWebTemplate.IsUniqueName
        ' Checks against CurrentBIXML, so an attached representation's document is the one
        ' searched.
        Return WADServices.WADsBIXDoc.IsUniqueName(CurrentBIXML, iNameType, iNameProposal, iCurrentNode)
    End Function

    ''' <summary>
    ''' Snapshot of one template for the undo chain: names, texts, owner data, a clone of the state,
    ''' the raw text, a copy of the local texts, the doc type and the XML as a string. The about
    ''' document and the IsNew, IsModified and IsEdited flags are not part of it.
    ''' </summary>
    Class TemplSer

        Public TechName As String
        Public TxtLG As String
        Public Owner As String
        Public LastChangedBy As String
        Public LastChangedOn As String
        Public IsChecked As Boolean

        Private mDocumentText As String
        Private mOrig3xDocumentText As String

        Private mXMLString As String

        Private mTemplateState As wadconst.IWebTemplate.ITemplateInternalState

        Private mTemplatetype As wadconst.IWebTemplate.EnumTemplateType

        Private mTemplateTexts As WADTmplLocalTexts.LOCALTEXTDataTable
        Private mDocType As BExXMLDoc.XMLDocType


        Public Sub New(ByVal iTe As WebTemplate)
            TxtLG = iTe.TxtLG
            TechName = iTe.TechName
            Owner = iTe.Owner
            LastChangedBy = iTe.LastChangedBy
            LastChangedOn = iTe.LastChangedOn
            mTemplateState = iTe.TemplateState.Clone
            mDocumentText = iTe.oDocumentText
            mTemplateTexts = CType(iTe.TemplateTexts.Copy, WADTmplLocalTexts.LOCALTEXTDataTable)
            If Not iTe.XML Is Nothing Then
                mDocType = iTe.XML.DocType
                mXMLString = iTe.XML.ToString
            End If
            mTemplateState = iTe.TemplateState.Clone
            mTemplatetype = iTe.TemplateType
        End Sub

        Friend Sub restore(ByVal iT As WebTemplate)
            ' Order matters. TechName goes through its setter and may notify the factory, and the
            ' doc type is set on the current XML before it is reloaded. SetXMLFromStringDirect
            ' clears oDocumentText and marks the restored state valid, so the raw text is assigned
            ' last. A snapshot holding XML therefore comes back in the valid state.
            iT.TechName = TechName
            iT.TxtLG = TxtLG
            iT.Owner = Owner
            iT.LastChangedBy = LastChangedBy
            iT.LastChangedOn = LastChangedOn
            If Not iT.XML Is Nothing Then
                iT.XML.DocType = mDocType
            End If
            iT.TemplateState = mTemplateState.Clone
            iT.TemplateType = mTemplatetype
            iT.TemplateTexts = CType(mTemplateTexts.Copy, WADTmplLocalTexts.LOCALTEXTDataTable)
            If mXMLString IsNot Nothing Then
                iT.SetXMLFromStringDirect(mXMLString)
            End If
            iT.oDocumentText = mDocumentText
        End Sub
    End Class

    'Originally just unsaved changes. Later all changes, which haven't been saved on Server yet,
    'Latest change restore purposes only
    Private Sub SerializeTemplate(ByVal cArgs As WADSnapShots.UDSerializeStepEventArgs)
        ' Adds this template's snapshot to the step, keyed by the template itself so
        ' DeSerializeTemplate finds it with GetMyContext.
        cArgs.AddContext(Me, New TemplSer(Me))
        Return
    End Sub

    Private Sub DeSerializeTemplate(ByVal cArgs As WADSnapShots.UDDeSerializeStepEventArgs)
        Dim lObj As Object = cArgs.GetMyContext(Me)
        ' A step without context for this template leaves it unchanged.
        If lObj Is Nothing Then
            Return
        End If
        CType(lObj, TemplSer).restore(Me)
    End Sub

    Public Sub StoreStep(ByVal cStep As WADSnapShots.UDSerializeStepEventArgs) Implements WADSnapShots.IUDPrimaryObject.StoreStep
        'Serialize remaining context information
        'Save to a step
        Dim lArgs As WADSnapShots.UDSerializeStepEventArgs = cStep
        ' Listeners add their own context to the same step first, then the template's own snapshot
        ' is added, and only then does the controller store the step.
        RaiseEvent SerializeStep(Me, lArgs)
        'Overwrite lArgs with pure object-specific serialization
        SerializeTemplate(lArgs)

        Controller.SaveStep(lArgs)

    End Sub

    Public Sub StoreStep(ByVal iOperationID As Integer, ByVal iOperationString As String, Optional ByVal iParameters() As Object = Nothing)
        ' Convenience overload that builds the snapshot through UDController.MakeNewSnapshot.
        StoreStep(UDController.MakeNewSnapshot(Me, iOperationID, iOperationString, iParameters))
    End Sub

#Region "Implement UDPrimaryObject"

    Public Sub RaisePrimaryActivated()
        Controller.ChainActivated(Me)
    End Sub

#End Region

#Region "Class Behaviour"
    Public Sub RegisterUDPrimaryObject(ByVal Controller As WADSnapShots.UDController)
        ' Registration with UDController is what ties this template into the undo chain.
        Me.Controller = Controller
        UDController.RegisterPrimary(Me)
    End Sub

    Protected Controller As WADSnapShots.UDController
#End Region


    Private Sub Initialize() Implements wadconst.IWebTemplate.Initialize
        ' Called from the constructor before the controller is set. It creates the local text
        ' table through New_TMPLTEXTTABLE and resets the new and modified flags.
        TxtLG = ""
        IsNew = False
        IsModified = False
        TemplateTexts = wadconst.WADStatics.New_TMPLTEXTTABLE
    End Sub
    Public Property IsNew() As Boolean Implements wadconst.IWebTemplate.IsNew
        Get
            Return oIsNew
        End Get
        Set(ByVal Value As Boolean)
            oIsNew = Value
        End Set
    End Property

    Property IsModified() As Boolean Implements wadconst.IWebTemplate.IsModified
        Get
            ' Each read runs isStoredXmlHasChanged, with arranging, large-data handling and a tree
            ' comparison, and may set oIsModified as a side effect. The result is True when the
            ' XML differs from the baseline or the flag is set.
            If Not isStoredXmlHasChanged() Then
                If Not oIsModified Then
                    Return False
                End If
            End If

            Return True
        End Get
        Set(ByVal Value As Boolean)
            oIsModified = Value
        End Set
    End Property
    Property IsEdited() As Boolean Implements wadconst.IWebTemplate.IsEdited
        Get
            Return oIsEdited
        End Get
        Set(ByVal Value As Boolean)
            oIsEdited = Value
        End Set
    End Property
    ReadOnly Property IsInitial() As Boolean
        Get
            ' A template counts as initial when it has no items, no technical name and no
            ' modification. Len(Nothing) is 0, so an unset name counts as empty.
            Return (ItemTags Is Nothing OrElse ItemTags.Count = 0) And Len(TechName) = 0 And Not IsModified
        End Get
    End Property


    Property ForValidation() As Boolean Implements wadconst.IWebTemplate.ForValidation
        Get
            Return oForValidation
        End Get
        Set(ByVal Value As Boolean)
            oForValidation = Value
        End Set
    End Property


#Region "ItemDealing"
    ReadOnly Property ItemTagsXML() As XmlNode Implements wadconst.IWebTemplate.ItemTagsXML
        Get
            Return CurrentBIXML
        End Get
    End Property

    ReadOnly Property ItemTags() As ArrayList Implements wadconst.IWebTemplate.ItemTags
        Get
            ' Rebuilt on every read from all bi:item elements of CurrentBIXML. Assigning to
            ' ItemTags inside the getter sets its return value, not a field. It throws when no
            ' document is available.
            Dim lXmlList As XmlNodeList
            Dim lIterator As XmlNode
            Dim lXDoc As XmlNode = ItemTagsXML
            lXmlList = lXDoc.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
            ItemTags = New ArrayList
            For Each lIterator In lXmlList
                ItemTags.Add(lIterator)
            Next
            Return ItemTags
        End Get
    End Property

#End Region

#Region "DataProvider functionality"

    Public ReadOnly Property DataProvider() As XmlNodeList Implements wadconst.IWebTemplate.DataProvider
        Get
            ' Without a representation, every bi:data_provider of CurrentBestXML, or Nothing when
            ' no document exists. With one, the representation must be a WADSplitTemplate, since
            ' it is cast to that type.
            If WebTemplateRepresentation Is Nothing Then
                If CurrentBestXML Is Nothing Then
                    Return Nothing
                End If
                Return CType(CurrentBestXML(), XmlNode).SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
            End If
            Return CType(WebTemplateRepresentation, WADSplitTemplate).getDataProviders

        End Get
    End Property

    ''' <summary>
    ''' Unique values of items' DISPLAY_DATA_PROVIDER parameters, read from the accepted document
    ''' only.
    ''' </summary>
    ReadOnly Property UsedDataProvs() As String() Implements wadconst.IWebTemplate.UsedDataProvs
        Get
            'optimiert
            Return WADsBIXDoc.GetUniqueAttribValueStringArray(mXMLLastValidAccepted, "//bi:item/bi:param[@name='DISPLAY_DATA_PROVIDER']", "value")
        End Get
    End Property

#End Region

#Region "To be shifted into MDItem processing"

    ReadOnly Property PropertyTagNode() As XmlElement Implements wadconst.IWebTemplate.PropertyTagNode
        Get
            If XML Is Nothing Then
                Return Nothing
            End If
            ' The template parameters item is identified by its type, not its name, and read from
            ' XML rather than from a representation.
            Return CType(CType(XML, XmlNode).SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr), XmlElement)
        End Get
    End Property

#End Region

    Public Function GetItemListDoc(Optional ByVal iHierarchical As Boolean = False) As XmlDocument Implements wadconst.IWebTemplate.GetItemListDoc
        If WebTemplateRepresentation Is Nothing Then
            Return GetItemListDocFromXML(iHierarchical)
        Else
            Return WebTemplateRepresentation.GetItemListDoc(iHierarchical)
        End If
    End Function

    Function GetItemListDocFromXML(ByVal iHierarchical As Boolean) As XmlDocument Implements wadconst.IWebTemplate.GetItemListDocFromXML
        ' Only the flat form is built, and the hierarchical flag is asserted to be False. Every bi
        ' element named item or data_provider, at any depth, gets a flat entry under BIOBJECTS
        ' with name, type and an icon path. For example, an item of type CHART gets icongif
        ' "MDITEM/CHART/CHART_ICON.gif", and a data provider of type X gets "MDITEM/X/X.gif".
        Log.Debug.Assert(Not iHierarchical, "NIY", "")
        Dim lResultXml As XmlDocument
        lResultXml = New BExXMLDoc
        lResultXml.LoadXml("<bi:BIOBJECTS schematypesfn='SchemaTypes.xml' CONTEXTBWURI='' xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp'  />")
        Dim lListOfBIElements As XmlNodeList
        Dim lBIElement As XmlElement
        Dim leBIElement As XmlElement
        Dim lBIElementName As String
        lListOfBIElements = CType(XML, XmlNode).SelectNodes("//bi:*", BINamespaceManager.xmlnsmgr)
        Dim typeDP As String
        Dim typeItem As String
        For Each lBIElement In lListOfBIElements
            lBIElementName = lBIElement.LocalName
            Select Case lBIElementName
                Case "item"
                    leBIElement = lResultXml.CreateElement("bi", "item", "http://xml.sap.com/2005/01/bi/wad/bisp")
                    lResultXml.DocumentElement.AppendChild(leBIElement)
                    leBIElement.SetAttribute(cNAMEID, lBIElement.GetAttribute(cNAMEID))
                    typeItem = lBIElement.GetAttribute("type")
                    leBIElement.SetAttribute("type", typeItem)
                    leBIElement.SetAttribute("icongif", "MDITEM/" & typeItem & "/" & typeItem & "_ICON.gif")
                Case "data_provider"
                    leBIElement = lResultXml.CreateElement("bi", "data_provider", "http://xml.sap.com/2005/01/bi/wad/bisp")
                    lResultXml.DocumentElement.AppendChild(leBIElement)
                    leBIElement.SetAttribute(cNAMEID, lBIElement.GetAttribute(cNAMEID))
                    typeDP = lBIElement.GetAttribute("type")
                    leBIElement.SetAttribute("type", typeDP)
                    leBIElement.SetAttribute("icongif", "MDITEM/" & typeDP & "/" & typeDP & ".gif")
                Case Else

            End Select


        Next
        Return lResultXml
    End Function

    Function FindDataProvByName(ByVal iName As String) As wadconst.IWebDataProvider Implements wadconst.IWebTemplate.FindDataProvByName
        Dim lDPListXML As XmlNodeList
        Dim lNode As XmlElement
        ' Returns a new WebDataProvider wrapping the first data provider with that name, or
        ' Nothing if none matches.
        lDPListXML = DataProvider
        For Each lNode In lDPListXML
            If lNode.GetAttribute(cNAMEID) = iName Then
                Return New WebDataProvider(lNode)
            End If
        Next
        Return Nothing
    End Function


#Region "Get WebItem/WebDataProvider by name"


    Public Function FindItemTagNodeByName(ByVal iName As String) As XmlElement Implements wadconst.IWebTemplate.FindItemTagNodeByName
        ' Without a representation the item is searched in XML by name; with one, the
        ' representation answers.
        If WebTemplateRepresentation Is Nothing Then
            Return CType(CType(XML, XmlNode).SelectSingleNode("//bi:item[@name = '" & iName & "']", BINamespaceManager.xmlnsmgr), XmlElement)
        Else
            Return WebTemplateRepresentation.GetItem(iName)
        End If
    End Function


    Sub TouchItemTagNode(ByVal iName As String) Implements wadconst.IWebTemplate.TouchItemTagNode
        ' Acts only when a representation is attached; the representation is given the item found
        ' by name so it can redraw it.
        Dim lXmlElement As XmlElement = FindItemTagNodeByName(iName)
        If Me.WebTemplateRepresentation Is Nothing Then
            Return

        End If
        Me.WebTemplateRepresentation.OverwriteItem(lXmlElement, iName)
    End Sub

    Sub TouchItemTagNodeSize(ByVal iName As String, ByVal iNewWidth As Integer, ByVal iNewHeight As Integer) Implements wadconst.IWebTemplate.TouchItemTagNodeSize
        Dim lXmlElement As XmlElement = FindItemTagNodeByName(iName)
        ' Acts only when a representation is attached, which resizes the item identified by name.
        If Me.WebTemplateRepresentation Is Nothing Then
            Return
        End If
        Me.WebTemplateRepresentation.ResizeItem(iName, iNewWidth, iNewHeight)
    End Sub

    Sub ResizeParentRecursive(ByVal iElement As IHTMLElement) Implements wadconst.IWebTemplate.ResizeParentRecursive
        If Me.WebTemplateRepresentation Is Nothing Then
            Return
        End If
        Me.WebTemplateRepresentation.ResizeParentRecursive(iElement)
    End Sub

    Sub OverwriteItem(ByVal iXMLNode As XmlElement, ByVal iName As String) Implements wadconst.IWebTemplate.OverwriteItem
        ' Without a representation there is nothing to refresh, so the call returns.
        If Me.WebTemplateRepresentation Is Nothing Then
            Return
        End If
        Me.WebTemplateRepresentation.OverwriteItem(iXMLNode, iName)
    End Sub

#End Region

#Region "Find WebTemplate who uses a specific LibItem by Web-TechName"

    Function UsedItems(ByVal iWithRenderers As Boolean) As ArrayList Implements wadconst.IWebTemplate.UsedItems
        If Me Is Nothing Then
            Return Nothing
        End If
        If iWithRenderers Then
            Log.Debug.Fail("NIY", "")
        End If

        ' Collects the library items of all item tags that have one. The list is created on the
        ' first hit, so the result is Nothing, not an empty list, when no item uses a library
        ' item.
        Dim lWebItemTag As XmlElement
        Dim lReturn As ArrayList
        For Each lWebItemTag In ItemTags
            If WebItemTag.hasLibItem(lWebItemTag) Then
                If lReturn Is Nothing Then
                    lReturn = New ArrayList(5)
                End If
                lReturn.Add(WebItemTag.LibItem(lWebItemTag))
            End If
        Next
        Return lReturn

    End Function

    Function UsedItemsColl(ByVal iWithRenderers As Boolean) As Hashtable Implements wadconst.IWebTemplate.UsedItemsColl
        If Me Is Nothing Then
            Return Nothing
        End If
        ' Keyed by the library item's technical name, keeping the first occurrence, so each
        ' library item appears once. Unlike UsedItems, the result is an empty table when nothing
        ' matches.
        Dim lReturn As New Hashtable
        Dim lWebLibItem As XmlElement
        For Each lWebItemTag As XmlElement In ItemTags
            lWebLibItem = WebItemTag.LibItem(lWebItemTag)
            If lWebLibItem IsNot Nothing Then
                If Not lReturn.ContainsKey(WebLibItem.TechName(lWebLibItem)) Then
                    lReturn.Add(WebLibItem.TechName(lWebLibItem), lWebLibItem)
                End If
            End If
        Next
        Return lReturn
    End Function

#End Region

End Class
