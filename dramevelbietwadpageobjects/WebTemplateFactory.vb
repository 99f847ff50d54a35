Option Explicit On

Imports dramevel.bi.et.wad.wadconst
Imports System.Xml
Imports System.IO
Imports dramevel.bi.et.wad.WADSnapShots
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.BExXMLServices
Imports Microsoft.VisualBasic
''' <summary> WebTemplateFactory creates and stores templates
''' and notifies events in UI regarding template lifestyle.</summary>
Public Class WebTemplateFactory : Implements IWebTemplateFactory
    'Definitional Instance
    Protected Shared oDefInstance As IWebTemplateFactory
    Protected oUDController As UDController  'UD Controller
    Private gCounter As Int32
    ''' <summary>
    ''' The store is keyed by TechName and shared by all factory instances.
    ''' </summary>
    Private Shared msTemplates As New System.Collections.Hashtable
#Region " Public Constructor and properties "
    ''' <summary>
    ''' The error thread starts on the first use of the class, before any factory instance
    ''' exists.
    ''' </summary>
    Shared Sub New()
        ErrorsThreadStart()
    End Sub

    ''' <remarks>
    ''' The first instance created, is automatically made to the definitional instance.
    ''' </remarks>
    Sub New(ByVal iController As UDController)
        oUDController = iController
        ' Only the first instance becomes the definitional one. Later instances replace it
        ' only through the DefInstance setter.
        If oDefInstance Is Nothing Then
            oDefInstance = Me
        End If
    End Sub ' New

#Region "Properties"
    ''' <summary>
    ''' DefInstance </summary>
    ''' <remarks>
    ''' The main instance creating templates for the application.
    ''' </remarks>
    Public Shared Property DefInstance() As IWebTemplateFactory
        Get
            ' With no instance yet, the getter creates one with a new UDController.
            If oDefInstance Is Nothing Then
                Log.Push(" WARNING: CREATING DEF INSTANCE ")
                oDefInstance = New WebTemplateFactory(New UDController)
            End If
            Return oDefInstance
        End Get
        Set(ByVal Value As IWebTemplateFactory)
            oDefInstance = Value
        End Set
    End Property ' DefInstance
  Public Shared Property AllTemplates() as System.Collections.Hashtable
     Get
        Return msTemplates
     End Get
     Set(ByVal Value as System.Collections.Hashtable)
        msTemplates = Value
     End Set
  End Property
    Public Property TheUDController() As UDController Implements IWebTemplateFactory.TheUDController
        Get
            Return oUDController
        End Get
        Set(ByVal Value As UDController)
            oUDController = Value
        End Set
    End Property ' TheUDController

#End Region
#End Region
    ''' <summary>
    ''' Wrapper for MakeNewTemplate
    ''' </summary>
    ''' <param name="iTechName">Technical Name of Template/ Template fragment</param>
    ''' <param name="iText">Text of Template/Template fragment</param>
    ''' <returns>Newly created Template/Template fragment</returns>
    Public Function CreateNewTemplate(ByVal iAsFragment As Boolean, Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As IWebTemplate Implements IWebTemplateFactory.CreateNewTemplate
        Return MakeNewTemplate(iAsFragment, iTechName, iText)
    End Function
    Public Function CreateNewPatternTMPLTemplate(ByVal iTypeName As String, ByVal iPatternVersion As String, Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As IWebTemplate Implements IWebTemplateFactory.CreateNewPatternTMPLTemplate
        Dim lPatternID As String
        Dim lResult As WebTemplate
        'Create a new template 
        ' - check for the existence of a base xml file 
        If iTypeName = String.Empty Then
            Log.Push(Log.Level.WARNING, "$ Attempt to create emtpy typename: " & iTypeName, Nothing)
            Return Nothing
        End If
        ' For a type "X" this gives WADMDLANGMDITEM & "X\BI__X__IDA__1.xml".
        lPatternID = WADDirectories.WADMDLANGMDITEM & iTypeName & "\BI__" & iTypeName & "__IDA__1.xml"
        ' The template is made before the file is read so that the fallback root can use its
        ' TechName as id.
        lResult = MakeNewTemplate(False, iTechName, iText)
        If File.Exists(BExFileServices.ResolveFilename(lPatternID)) Then
            Dim lBasepatternContent As String = BExFileServices.FileToString(lPatternID)
            lResult.SetXMLFromStringDirect(lBasepatternContent)
        Else
            Log.Push(Log.Level.WARNING, "$ File not found: " & iTypeName, Nothing)
            lResult.SetXMLFromStringDirect("<bi:pattern type='" & iTypeName & "' id='" & lResult.TechName & "' xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' />")
        End If
        ' The version is set after the XML so that it applies to the loaded content.
        Call lResult.SetPattern_and_Tool_Version(iPatternVersion)
        Return lResult
    End Function
    Public Shared Sub RegisterTemplateOrLibrary(ByVal iWebTemplate As IWebTemplate)
        ' CType throws InvalidCastException if the object is not a WebTemplate.
        AddTemplateOrLibrary(CType(iWebTemplate, WebTemplate))
    End Sub

    ''' <summary>
    ''' Add Template
    ''' </summary>
    ''' <param name="iTemplate">Template to add</param>
    ''' <remarks>
    ''' Raises the TemplateOpened Event and activates the template if not current.
    ''' </remarks>
    Private Shared Sub AddTemplateOrLibrary(ByVal iTemplate As WebTemplate)
        Log.Push("TemplateStorage: Adding Template " & iTemplate.TechName)
        Dim lTemplate As IWebTemplate
        lTemplate = FindTemplateByTechName(iTemplate.TechName)
        ' On a duplicate TechName the store keeps the instance already held, and the
        ' passed instance is neither announced nor activated.
        If Not lTemplate Is Nothing Then
            If Len(lTemplate.TechName) > 0 Then
                Message.MsgBox("Internal error: Template '" & iTemplate.TechName & "' is already loaded.", MsgBoxStyle.OkOnly, Nothing)
            End If
            Exit Sub
        Else
            ' Hashtable.Add throws on an existing key. The lookup above guards against that.
            msTemplates.Add(iTemplate.TechName, iTemplate)
        End If
        RaiseEvent TemplateOpened(iTemplate)
        ActivateTemplateIfNotCurrent(iTemplate)
    End Sub
    Private Function MakeNewTemplate(ByVal iAsFragment As Boolean, Optional ByVal iTechName As String = "", Optional ByVal iText As String = "") As WebTemplate
        Dim lTechName As String
        Dim lText As String
        Dim lTemplate As New WebTemplate(oUDController)
        With lTemplate
            ' Only libraries get a root element here. Other templates start without XML.
            If iAsFragment Then
                Call lTemplate.SetXMLFromStringDirect("<bi:library xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp' ><!-- THIS IS A LIBRARY, NOT A TEMPLATE! " & vbCrLf & " INFORMATION CONTAINED WITHIN (LIB)ITEMS reflects the actual data. " & vbCrLf & "INFORMATION IN HERE MAY NOT REFLECT THE CURRENT (LIB)ITEM-STATE!!!--></bi:library>")
            End If
            If iTechName = String.Empty Then
                DefaultTextAndTechName(lText, lTechName)
                ' A passed text replaces the default text, while the generated TechName is
                ' kept.
                If Len(iText) > 0 Then lText = iText
            Else
                lTechName = iTechName
                lText = iText
            End If
            .TxtLG = lText
            .TechName = lTechName
            .IsNew = True
            .IsModified = False
        End With
        Return lTemplate
    End Function
    Private Function DefaultTextAndTechName(ByRef iText As String, ByRef iTechName As String) As Boolean
        ' The counter restarts at 1 on each call, so the lowest free number is used. With
        ' NewTemplate_1 and NewTemplate_3 open, the result is NewTemplate_2.
        gCounter = 0
        Do
            gCounter += 1
            iText = WADR3Text.R3Text("ID_WP_TMPL_DEFAULT_TEXT", "New Template") & " " & CStr(gCounter)
            iTechName = "NewTemplate_" & CStr(gCounter)
        Loop Until Not msTemplates.ContainsKey(iTechName)
    End Function

    ''' <summary>
    ''' Find template by Technical Name
    ''' </summary>
    ''' <param name="iTechName">Technical Name</param>
    ''' <returns>Template or nothing</returns>
    Public Shared Function FindTemplateByTechName(ByVal iTechName As String) As WebTemplate
        Dim lDictEntry As DictionaryEntry
        For Each lDictEntry In msTemplates
            ' This scans by the TechName property rather than the Hashtable key, so it still
            ' finds a template whose key has not been updated after a rename.
            If CType(lDictEntry.Value, WebTemplate).TechName = iTechName Then
                Return CType(lDictEntry.Value, WebTemplate)
            End If
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Return WebTemplate holding an XML Node.
    ''' </summary>
    ''' <param name="iXMLNode">The XML Node</param>
    ''' <returns>The Template holding this XML Node</returns>
    Public Shared Function FindTemplateByOwnerDocument(ByVal iXMLNode As XmlNode) As WebTemplate
        Dim lDictEntry As DictionaryEntry
        Dim lXMLDoc As XmlDocument
        ' A document node has no OwnerDocument, so the node itself is used.
        If iXMLNode.NodeType = XmlNodeType.Document Then
            lXMLDoc = CType(iXMLNode, XmlDocument)
        Else
            lXMLDoc = iXMLNode.OwnerDocument
        End If
        For Each lDictEntry In msTemplates
            With CType(lDictEntry.Value, WebTemplate)
                ' Checks run in this order and the first match wins.
                If .XML Is lXMLDoc Then Return CType(lDictEntry.Value, WebTemplate) 'well ther order is Fine!
                If .XMLAbout Is lXMLDoc Then Return CType(lDictEntry.Value, WebTemplate)
                '14.01.2005  _ this check "pops up"
                If .isXMLDoc(lXMLDoc) Then Return (CType(lDictEntry.Value, WebTemplate))
                If .CurrentBIXML Is lXMLDoc Then Return CType(lDictEntry.Value, WebTemplate)
            End With
        Next
        BExTrace.WriteLineADMIN("FindTemplateByOwnerDocumentFailed", "!!!")
        Log.Debug.Fail("Too crude a look!", "")
        Return Nothing
    End Function


    ''' <summary>
    ''' Delete Template
    ''' </summary>
    ''' <param name="iWebTemplate">Template to delete</param>
    ''' <remarks>
    ''' This method raises the BeforeTemplateDelete and AfterTemplateDelete Events.
    ''' </remarks>
  Public Shared Function DeleteTemplate(ByVal iWebTemplate As Object) As Boolean
        ' The TechName is kept for AfterTemplateDelete because the template is gone from the
        ' store by then.
        Dim lTechName As String = iWebTemplate.TechName
        Dim lIsCurrentTemplate As Boolean = False

        ' Whether the template was current is taken before removal. Only deleting the current
        ' template moves activation on.
        If iWebTemplate Is CurTemplate Then
            lIsCurrentTemplate = True
        End If
        RaiseEvent BeforeTemplateDelete(CType(iWebTemplate, WebTemplate))
        RemoveTemplateFromStore(iWebTemplate)
        If lIsCurrentTemplate Then
            ActivateNextTemplate()
        End If
        RaiseEvent AfterTemplateDelete(lTechName)
    End Function

    ''' <summary>
    ''' Close Template
    ''' </summary>
    ''' <param name="iWebTemplate">Template to close</param>
    ''' <remarks>
    ''' This method raises the Before TemplateClose and AfterTemplateClose Events.
    ''' </remarks>
    Public Shared Function CloseTemplate(ByVal iWebTemplate As Object) As Boolean
        Dim lTechName As String
        lTechName = iWebTemplate.TechName
        Dim lIsCurrentTemplate As Boolean = (iWebTemplate Is CurTemplate)
        RaiseEvent BeforeTemplateClose(CType(iWebTemplate, WebTemplate))
        RemoveTemplateFromStore(iWebTemplate)
        ' Only closing the current template moves activation on.
        If lIsCurrentTemplate Then
            ActivateNextTemplate()
        End If
        RaiseEvent AfterTemplateClose(lTechName)
    End Function

    ''' <summary>
    ''' Current Template Changed Event
    ''' </summary>
    ''' <param name="iNewTemplate">The template to become current</param>
    Shared Public event CurTemplateChanged(ByVal iNewTemplate As WebTemplate) 

    ''' <summary>
    ''' Template Opened Event
    ''' </summary>
    ''' <param name="iTemplate">Template that was opened</param>
  Shared Public event TemplateOpened(ByVal iTemplate As WebTemplate)

    ''' <summary>
    ''' Library Opened Event
    ''' </summary>
    ''' <param name="iLibrary">Library that was opened</param>
  Shared Public event LibraryOpened(ByVal iLibrary As WebTemplate)

    ''' <summary>
    ''' Template Renamed Event
    ''' </summary>
    ''' <param name="iTemplate">Template object (already renamed)</param>
    ''' <param name="iOldName">The old technical name</param>
  Shared Public event TemplateRenamed(ByVal iTemplate As WebTemplate, ByVal iOldName As String)
    Friend Shared Sub ProcessTemplateRenaming(ByVal iWebTemplate As WebTemplate, ByVal iOldTechName As String, ByVal iNewTechName As String)
        Log.Debug.Assert(msTemplates.ContainsKey(iOldTechName), "No information provided", "")
        Log.Push("TemplateStorage: Rename Template" & iOldTechName & "->" & iNewTechName)

        'only then do we mess with the collection.
        If iOldTechName <> iNewTechName Then
            ' Remove then Add under the lock keeps one entry per template. Add throws if the
            ' new name is already a key.
            SyncLock msTemplates
                msTemplates.Remove(iOldTechName)
                msTemplates.Add(iNewTechName, iWebTemplate)
            End SyncLock
        End If
        RaiseEvent_TemplateRenamed(iWebTemplate, iOldTechName)
    End Sub


    ''' <summary>
    ''' Before Template Close Event
    ''' </summary>
    ''' <param name="iTemplate">Template that is about to be closed</param>
    ''' <remarks>
    ''' The template has not yet been removed from collection store.
    ''' </remarks>

  Shared Public event BeforeTemplateClose(ByVal iTemplate As WebTemplate)

  ''' <summary>
  ''' After Template Close Event
  ''' </summary>
  ''' <param name="iTemplate">Template that was closed.</param>
  Shared Public event AfterTemplateClose(ByVal iTemplate As String)

  ''' <summary>
  ''' Before Template Delete Event
  ''' </summary>
  ''' <param name="iTemplate">Template that is about to be deleted</param>
  ''' <remarks>
  ''' The template has not yet been removed from collection store.
  ''' </remarks>
  Shared Public Event BeforeTemplateDelete(ByVal iTemplate As WebTemplate)


  ''' <summary>
  ''' After Template Delete Event
  ''' </summary>
  ''' <param name="iTemplate">The technical name of the template that was deleted.</param>
  Shared Public event AfterTemplateDelete(ByVal iTemplate As String)


    Private Shared Sub RemoveTemplateFromStore(ByVal iWebTemplate As WebTemplate)
        Log.Debug.Assert(msTemplates.ContainsKey(iWebTemplate.TechName), "No information provided", "")
        ' Hashtable.Remove does nothing when the key is absent, so a failed assert does not
        ' stop the close or delete.
        msTemplates.Remove(iWebTemplate.TechName)
    End Sub

    ''' <summary>
    ''' Update Library Event
    ''' </summary>
    ''' <param name="iLibrary">The library</param>
    Shared Public Event UpdateLibrary(ByVal iLibrary As WebTemplate)

    ''' <summary>
    ''' The current Template
    ''' </summary>
    ''' <value>The Template that is currently Active</value>
    Public Shared ReadOnly Property CurTemplate() As WebTemplate
        Get
            Return msCurTemplate
        End Get
    End Property

    'Select the template that is most likely to be the next open, when a template has been closed
    Private Shared Sub ActivateNextTemplate()
        ' "First" means first in Hashtable enumeration order, not the order of opening or last
        ' use.
        If AllTemplates.Count > 0 Then
            Dim lEnumerator As IDictionaryEnumerator = AllTemplates.GetEnumerator()
            lEnumerator.MoveNext()
            Call ActivateTemplateIfNotCurrent(DirectCast(CType(lEnumerator.Value, IWebTemplate), WebTemplate))
        Else
            ' With no templates left, the current template becomes Nothing. CurTemplateChanged
            ' is raised with Nothing unless it was already Nothing.
            Call ActivateTemplateIfNotCurrent(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Set currently active template and activate it
    ''' </summary>
    ''' <param name="iTemplate">Template to activate</param>
    ''' <remarks>
    ''' Fires the CurTemplateChanged event.
    ''' </remarks>
    Public Shared Sub ActivateTemplateForced(ByVal iTemplate As WebTemplate)
        msCurTemplate = iTemplate
        RaiseEvent CurTemplateChanged(msCurTemplate)
    End Sub

    ''' <summary>
    ''' Set currently active template and activate it
    ''' </summary>
    ''' <param name="iTemplate">Template to activate</param>
    ''' <remarks>
    ''' Does nothing if the template is already current or active.
    ''' Raises the CurTemplateChanged event.
    ''' </remarks>
    Public Shared Sub ActivateTemplateIfNotCurrent(ByVal iTemplate As WebTemplate)
        ' The test is by reference, so activating the current instance again raises no event.
        ' ActivateTemplateForced always raises it.
        If iTemplate Is msCurTemplate Then Exit Sub
        msCurTemplate = iTemplate
        RaiseEvent CurTemplateChanged(msCurTemplate)
    End Sub

    Private Shared Sub RaiseEvent_TemplateRenamed(ByVal iTemplate As WebTemplate, ByVal iOldName As String)
        RaiseEvent TemplateRenamed(iTemplate, iOldName)
    End Sub

    Private Shared Sub RaiseEvent_BeforeTemplateDelete(ByVal iTemplate As WebTemplate)
        RaiseEvent BeforeTemplateDelete(iTemplate)
    End Sub

    Private Shared Sub RaiseEvent_BeforeTemplateClose(ByVal iTemplate As WebTemplate)
        RaiseEvent BeforeTemplateClose(iTemplate)
    End Sub

    Public Shared Sub TemplateTechNameAltered(ByVal iTemplate As WebTemplate, ByVal iOldTechName As String, ByVal iTechName As String)
        ' This only checks that the store already holds the new name and no longer the old
        ' one. It changes nothing.
        Log.Trace.Assert(msTemplates.Contains(iTemplate.TechName) AndAlso Not msTemplates.Contains(iOldTechName), "No information provided")
    End Sub

    ''' <summary> Signals a change of current template item
    ''' (pointing to an other HTML element).
    ''' </summary>
    ''' <param name="iWEbTemplate">The current template</param>
    ''' <param name="iWebItemTag">The HTML element of the current template.
    ''' Maybe Nothing.</param>
    ''' <remarks> Called from UI (e.g. icon bar, tree view, edit window and so on)
    ''' when it's notfied about changes within the HTML document</remarks>
    Public Shared Event CurItemTagChanged(ByVal iWEbTemplate As WebTemplate, ByVal iWebItemTag As XmlElement)

#Region " Errors generation"
    ''' <summary>
    ''' This is the thread running PushErrors, and it is the one isErrorPusherThreadBlocked
    ''' recognises by name.
    ''' </summary>
    Friend Shared fErrorsPushingThread As System.Threading.Thread


    ''' <summary>
    ''' An unknown template name is ignored.
    ''' </summary>
    Public Shared Sub SetParseResultForTemplateAT(ByVal iTemplateName As String, ByVal ixdoParseErrors As BExXMLDoc)
        Dim lTemplate As WebTemplate

        lTemplate = FindTemplateByTechName(iTemplateName)
        If lTemplate Is Nothing Then Exit Sub

        lTemplate.SetErrors(ixdoParseErrors)
    End Sub
   Public Shared Sub ErrorsKillThread()
ErrorUpdateWaitTimeMS = -1
fErrorsPushingThread.Abort()
End Sub
    Private Shared Sub ErrorsThreadStart()
        ' A background thread does not keep the process alive at exit. Its below-normal
        ' priority keeps it behind UI work.
        fErrorsPushingThread = New System.Threading.Thread(AddressOf PushErrors)
        fErrorsPushingThread.IsBackground = True
        fErrorsPushingThread.Name = "ErrorPusher"
        fErrorsPushingThread.Priority = System.Threading.ThreadPriority.BelowNormal
        fErrorsPushingThread.Start()
    End Sub
  ''' <summary>
  ''' PushErrors reads only the sign of this value. The wait time itself comes from PubSettings.
  ''' </summary>
  Public Shared ErrorUpdateWaitTimeMS As Int32 = 2000
    Private Shared Sub PushErrors()
        Dim liErrorUpdateWaitTimeMS As Int32
        While True
            ' A negative ErrorUpdateWaitTimeMS ends the thread. It is checked before and after
            ' the sleep, so a change made during the sleep stops the thread before another
            ' refresh.
            If ErrorUpdateWaitTimeMS < 0 Then Return
            ' The setting is in seconds. For example, 2 gives 2000 ms, while 0 or less is
            ' raised to the 100 ms floor by the Math.Max below.
            liErrorUpdateWaitTimeMS = PubSettings.AppSettings.ErrorUpdateWaitTime * 1000
            System.Threading.Thread.Sleep(Math.Max(100, liErrorUpdateWaitTimeMS))
            If ErrorUpdateWaitTimeMS < 0 Then Return
            ' When no new report was produced, the thread waits 1 s more before the next
            ' round.
            If Not DoPushErrors() Then
                System.Threading.Thread.Sleep(1000)
            End If
        End While
    End Sub


    Public Shared Event ErrorsUpdate(ByVal iURL As String, ByVal iTemplate As WebTemplate)
    Private Shared WithEvents msErrorsTimer As New System.Timers.Timer(2000)
    Private Shared msPending As Object = False
    Private Shared Sub ErrorsTimerElapsed(ByVal e As Object, ByVal iargs As System.Timers.ElapsedEventArgs) Handles msErrorsTimer.Elapsed
        ' The timer skips a tick while any refresh is running. It also stops itself during its
        ' own refresh, so ticks cannot overlap.
        If msPending = True Then Exit Sub
        msErrorsTimer.Stop()
        DoPushErrors()
        msErrorsTimer.Start()
    End Sub

    Private Shared Function DoPushErrors() As Boolean
        msPending = True
        DoPushErrors = RefreshErrors()
        msPending = False
    End Function
    Private Sub StartErrorsTimer()
        msErrorsTimer.Start()
        Exit Sub
    End Sub
    Private Sub StopErrorsTimer()
        msErrorsTimer.Stop()
        Exit Sub
    End Sub
    Private Shared msCurTemplate As WebTemplate
    ''' <summary>
    ''' Force an update of the XML content from the editorpane
    ''' </summary>
    ''' <remarks>
    ''' Such an update triggers the production of errors from the template content.
    ''' </remarks>
    Public Shared Function ForceXmlRefresh(ByVal iTemplate As WebTemplate) As Boolean
        Log.Debug.Assert(iTemplate IsNot Nothing, "No information provided", "")
        iTemplate.ObtainXMLRepresentationAlternateThread(True)
    End Function
    Public Shared Function ForceErrorsUpdate(ByVal iTemplate As WebTemplate) As Boolean
        ' The refresh always works on CurTemplate whatever template is passed. With no current
        ' template, the error view is cleared instead.
        If Not iTemplate Is CurTemplate Then
            If CurTemplate Is Nothing Then
                RaiseEvent ErrorsUpdate(Nothing, Nothing)
                Return True
            End If
            Log.Debug.Fail("Mismatch iTemplateForceErrors, CurTemplate", "")
            Log.Push("Mismatch iTemplate / Current Template) ")
        End If
        msPending = True
        ForceErrorsUpdate = RefreshErrors()
    End Function

    'how can this signature change - some state variable is necessary
    Friend Shared msLastErrorDocString As String = "INITIAL"
    Friend Shared msLastValidationURN As String = "INITIAL"
    Private Shared mLErr As String
    Private Shared Function RefreshErrors() As Boolean
        Dim lOutputURL As String
        Dim lXMLDoc As BExXMLDoc, lXMLReportErrors As BExXMLDoc
        Try
            If CurTemplate Is Nothing Then
                RaiseEvent ErrorsUpdate(Nothing, Nothing)
                Return True
            End If
            If Not CurTemplate.TemplateState.XMLValid Then
                ' While another thread holds the template's transaction lock, no new XML
                ' representation is requested.
                If isErrorPusherThreadBlocked(CurTemplate) Then Return False
                Log.Push("Obtaining AT (False) ")
                CurTemplate.ObtainXMLRepresentationAlternateThread(False)
            End If

            ' Both documents are read under the template's lock so the best XML and its parse
            ' errors come from the same state.
            SyncLock CurTemplate
                lXMLDoc = CurTemplate.CurrentBestXML
                lXMLReportErrors = CurTemplate.ParseErrorsXML
            End SyncLock

            If lXMLDoc Is Nothing Then Return False
            ' The preview pusher reads this string under the same lock object.
            SyncLock WebTemplatePreviewPusher.fsPreviewLockObject
                WebTemplatePreviewPusher.fsPreviewCurrentBestXML = lXMLDoc.ToIndentString
            End SyncLock

            'Exit if Thread has been blocked since iCurTemplate was calculated
            If isErrorPusherThreadBlocked(CurTemplate) Then Return False

            Dim lSourceDocStr As String
            If Not lXMLReportErrors Is Nothing Then
                lSourceDocStr = lXMLReportErrors.ToString
            Else
                Log.Push("$Refresh Errors: no parse Err")
                lSourceDocStr = ""
            End If
            If lXMLDoc Is Nothing Then
                lSourceDocStr = lSourceDocStr & ""
            Else
                lSourceDocStr = lSourceDocStr & lXMLDoc.ToString
            End If
            Dim lValidationErrorsURN As String = CurTemplate.GetValidationErrorsURN
            ' The parse-error XML, the best XML and the validation URN together form the cache
            ' key. When all three match the last run, no transform is done. The "INITIAL"
            ' start values make the first run go through.
            If lSourceDocStr = msLastErrorDocString AndAlso msLastValidationURN = lValidationErrorsURN Then
                Log.Push("$No New Errors")
                Return False
            End If
            ' The cache is written before the transform, so the same content is not
            ' transformed again until it or the validation URN changes, even if the transform
            ' below fails.
            msLastErrorDocString = lSourceDocStr
            msLastValidationURN = lValidationErrorsURN

            Dim lMLErrs As String = ""
            Dim lPErrs As BExXMLDoc
            If Not lXMLReportErrors Is Nothing Then
                lXMLReportErrors.AssureCached()
                lPErrs = lXMLReportErrors.TransformByRule(rules.HTMLParse2Perrors, Nothing)
                lPErrs.AssureCached()
                lMLErrs = lPErrs.URN
            Else
                Log.Push("$ No Parse Err (2)")
            End If
            If lXMLReportErrors Is Nothing AndAlso lXMLDoc Is Nothing AndAlso lValidationErrorsURN = String.Empty Then
                If Not msLastErrorDocString = "" Then
                    CurTemplate.LastErrorURLFN = ""
                    If isErrorPusherThreadBlocked(CurTemplate) Then Return False
                    RaiseEvent ErrorsUpdate(Nothing, Nothing)
                    Return True
                Else
                    msLastErrorDocString = ""
                    Return False
                End If
            End If ' no error,
            If lXMLDoc Is Nothing Then
                If lSourceDocStr <> msLastErrorDocString Then
                    CurTemplate.LastErrorURLFN = ""
                    If isErrorPusherThreadBlocked(CurTemplate) Then Return False
                    RaiseEvent ErrorsUpdate(Nothing, Nothing)
                    msLastErrorDocString = ""
                End If
                Return True
            End If 'no bidoc
            'do a BIDOC check first here... Errors ....
            If isErrorPusherThreadBlocked(CurTemplate) Then Return False
            Dim lArgs As New BExXSLTArgumentList
            Try
                lArgs = New BExXMLServices.BExXSLTArgumentList
                lArgs.AddParam("FILENAME", lMLErrs)
                If lValidationErrorsURN <> String.Empty Then
                    lArgs.AddParam("FILENAMEVERRORS", lValidationErrorsURN)
                End If
                lArgs.AddParam("MIMEPATH", WADDirectories.WADMDLANGMIME_FN)
                lArgs.AddFileParam("RSWADMD", Resources.MDFile)
                lArgs.AddFileParam("RSWADTAGLIST", Resources.TagListFile.TagListFileLocation)
                ' FILENAME is the parse-error URN, or empty when there are no parse errors.
                ' FILENAMEVERRORS is added only when a validation URN exists.
                lXMLDoc = lXMLDoc.TransformByRule(rules.Template2Errors.Rule, lArgs)
                lOutputURL = lXMLDoc.AsLocalURL(lXMLDoc.URN)
                CurTemplate.LastErrorURLFN = lOutputURL
                Log.Push("New Error update: " & lOutputURL)
                If isErrorPusherThreadBlocked(CurTemplate) Then Return False
                RaiseEvent ErrorsUpdate(lOutputURL, CurTemplate)
            Catch e3 As BExXMLServices.BExXMLServiceException
                Log.Debug.Exception("Failed to Generate Error document", e3)
            End Try
            ' Returns False even after an update was raised, so PushErrors also adds its 1 s
            ' pause after each new report.
            Return False
        Catch e3 As NullReferenceException
            Log.Debug.Exception("Error Pusher thread died (This may be transient and not be an source of concern)", e3)
            If CurTemplate IsNot Nothing Then Log.Debug.Assert(False, "Error Pusher Thread Died ( Curtempleate null ?!)" & e3.Message & e3.StackTrace, "")
            Return False
        Catch e2 As Exception
            Log.Debug.Exception("Error Pusher thread died unexpectedly", e2)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Reports True only on the thread named "ErrorPusher" while another thread holds the
    ''' template's TransActionOperationLock. On any other thread, or with Nothing, it returns
    ''' False. The name must match the one set in ErrorsThreadStart.
    ''' </summary>
    Private Shared Function isErrorPusherThreadBlocked(ByVal iTemplate As WebTemplate) As Boolean
        If System.Threading.Thread.CurrentThread.Name = "ErrorPusher" AndAlso Not iTemplate Is Nothing Then
            If Threading.Monitor.TryEnter(iTemplate.TransActionOperationLock) Then
                Threading.Monitor.Exit(iTemplate.TransActionOperationLock) 'Thread ok
            Else
                Return True 'Thread blocked
            End If
        End If
    End Function
#End Region
End Class
