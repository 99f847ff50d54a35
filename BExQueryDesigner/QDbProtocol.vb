#Region "Usings"

Imports System.IO
Imports System.Runtime.InteropServices
Imports dramevel.bi.et.Communication
Imports Microsoft.Win32
Imports Syncfusion.Windows.Forms.Tools

#End Region 'Usings
''' <summary>
''' Protocol output as a tree. Every WriteLine becomes a child node, and Indent/Unindent move
''' the node that receives new lines.
''' </summary>
Friend Class QDbProtocolNode
    Inherits TreeNodeAdv
    Implements IQDProtocolOutput
    Private mIndentLevel As Integer
    ''' <summary>
    ''' Node that receives the next WriteLine. It starts at the root and never moves above it.
    ''' </summary>
    Private mCurrentNode As QDbProtocolNode
    Private mIsDetail As Boolean
    Private mModelObject As IQDDebugSupport

    Public Sub New()
        mCurrentNode = Me
    End Sub
    Public Sub New(ByVal iText As String)
        MyBase.New(iText)
        mCurrentNode = Me
    End Sub

    Public Sub Indent() Implements IQDProtocolOutput.Indent
        Dim lTheNewNode As QDbProtocolNode
        lTheNewNode = New QDbProtocolNode()
        ' New lines nest under the most recent line at the current level. At least one
        ' WriteLine must have happened at this level, otherwise there is no last child to move
        ' to.
        mCurrentNode = CType(mCurrentNode.Nodes(mCurrentNode.Nodes.Count - 1), QDbProtocolNode)
        mIndentLevel = mIndentLevel + 1
    End Sub

    Public Sub Unindent() Implements IQDProtocolOutput.Unindent
        ' At level 0 the current node is the root, so Unindent does nothing rather than moving
        ' to the root's parent.
        If mIndentLevel > 0 Then
            mIndentLevel = mIndentLevel - 1
            mCurrentNode = CType(mCurrentNode.Parent, QDbProtocolNode)
        End If
    End Sub

    Public ReadOnly Property IndentLevel() As Integer Implements IQDProtocolOutput.IndentLevel
        Get
            Return (mIndentLevel)
        End Get
    End Property

    Public Sub WriteLine(ByVal iMessage As String) Implements IQDProtocolOutput.WriteLine
        Dim lTheNewNode As QDbProtocolNode
        lTheNewNode = New QDbProtocolNode(iMessage)
        mCurrentNode.Nodes.Add(lTheNewNode)
    End Sub 'WriteLine

    Public Sub WriteLine(ByVal iFormat As String, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        WriteLine(String.Format(iFormat, iArguments))
    End Sub
    ''' <summary>
    ''' The entry type is not shown in the tree. Arguments are joined with no separator, e.g.
    ''' ("Step", 3) gives "Step3".
    ''' </summary>
    Public Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        WriteLine(String.Concat(iArguments))
    End Sub
    ''' <summary>
    ''' The entry type is dropped and the format overload is used.
    ''' </summary>
    Public Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal iFormat As String, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        WriteLine(iFormat, iArguments)
    End Sub

    ''' <summary>
    ''' The tree is always hierarchical, so the setter ignores the value.
    ''' </summary>
    Private Property IsHierarchy() As Boolean Implements IQDProtocolOutput.IsHierarchy
        Get
            Return (True)
        End Get
        Set(ByVal Value As Boolean)
            'ignore this method
        End Set
    End Property

#Region "implements IQDProtocolOutput"
    Public Property IsDetail() As Boolean Implements IQDProtocolOutput.IsDetail
        Get
            Return (mIsDetail)
        End Get
        Set(ByVal Value As Boolean)
            mIsDetail = Value
        End Set
    End Property

    Public Property ModelObject() As IQDDebugSupport
        Get
            Return (mModelObject)
        End Get
        Set(ByVal Value As IQDDebugSupport)
            mModelObject = Value
        End Set
    End Property
#End Region

End Class 'QDbProtocolNode

''' <summary>
''' Writes the protocol twice: as plain text into the inherited StringWriter, and as XML into
''' mBaseWriter through mXmlWriter. ContainsFailed is set by any Failed entry.
''' </summary>
Public Class QDbProtocolWriter
    Inherits StringWriter
    Implements IQDProtocolOutput
    Private mErrorState As Stack = New Stack()
    Private mContainsFailed As Boolean = False
    ''' <summary>
    ''' Two non-breaking spaces (character 160).
    ''' </summary>
    Public Shared QDcDebugSeparator As String = CStr(Chr(160)) & CStr(Chr(160))

    Public Sub New()
        mBaseWriter = New StringWriter
        mXmlWriter = New System.Xml.XmlTextWriter(mBaseWriter)
        mXmlWriter.Formatting = System.Xml.Formatting.Indented
    End Sub
    Private mPreString As String
    Private mIsHierarchy As Boolean
    Private mIsDetail As Boolean
    Private mIndentLevel As Integer
    Private mBaseWriter As StringWriter
    Private mXmlWriter As System.Xml.XmlTextWriter
    ''' <summary>
    ''' Left-aligns the entry label in 14 characters, e.g. "Failed:" is followed by 7 spaces
    ''' before the text.
    ''' </summary>
    Private Const lcFormat As String = "{0,-14}"

    Public Function ToXml() As String
        ' The XML writer produces several top-level elements, so ToXml wraps them in a
        ' Protocol root with a declaration.
        Return ("<?xml version=""1.0"" encoding=""utf-8""?><Protocol>" & mBaseWriter.ToString() & "</Protocol>")
    End Function

    Public ReadOnly Property ContainsFailed() As Boolean
        Get
            Return (mContainsFailed)
        End Get
    End Property

    Property IsHierarchy() As Boolean Implements IQDProtocolOutput.IsHierarchy
        Get
            Return (mIsHierarchy)
        End Get
        Set(ByVal Value As Boolean)
            mIsHierarchy = Value
        End Set
    End Property

    Property IsDetail() As Boolean Implements IQDProtocolOutput.IsDetail
        Get
            Return (mIsDetail)
        End Get
        Set(ByVal Value As Boolean)
            mIsDetail = Value
        End Set
    End Property

    Public Sub Indent() Implements IQDProtocolOutput.Indent
        mIndentLevel = mIndentLevel + 1
    End Sub

    Public Sub Unindent() Implements IQDProtocolOutput.Unindent
        If mIndentLevel > 0 Then
            mIndentLevel = mIndentLevel - 1
        End If
    End Sub

    Public ReadOnly Property IndentLevel() As Integer Implements IQDProtocolOutput.IndentLevel
        Get
            Return (mIndentLevel)
        End Get
    End Property

    ''' <summary>
    ''' With IsHierarchy on, level 2 gives "  |  |- "; with it off the prefix is empty.
    ''' </summary>
    Private Function GetPreString() As String
        Dim lIndentLevel As Integer
        Dim lPreString As String
        lPreString = ""
        If mIsHierarchy Then
            For lIndentLevel = 1 To mIndentLevel
                lPreString = lPreString & "  |"
            Next
            lPreString = lPreString & "- "
        End If
        Return (lPreString)
    End Function

    Public Function PushErrorState() As Boolean
        ' Pushing also switches XML formatting back to Indented.
        mXmlWriter.Formatting = System.Xml.Formatting.Indented
        ' Saves the outer flag and starts the section with False, so ContainsFailed then
        ' reports failures of this section only. Returns the outer value.
        mErrorState.Push(mContainsFailed)
        Dim lOld As Boolean = mContainsFailed
        mContainsFailed = False
        Return (lOld)
    End Function

    Public Function PopErrorState() As Boolean
        Dim lOld As Boolean = mContainsFailed
        ' Returns the section's own flag and restores the outer one, ORed with it, so a
        ' failure inside a section still marks the enclosing one. Every Pop needs a prior
        ' Push; Stack.Pop on an empty stack throws InvalidOperationException.
        mContainsFailed = CBool(mErrorState.Pop()) Or mContainsFailed
        Return (lOld)
    End Function

    Private Function ArgsToString(ByVal ParamArray iArguments() As Object) As String
        Dim lStringWriter As StringWriter
        lStringWriter = New StringWriter
        lStringWriter.Write(String.Concat(iArguments))
        Return (lStringWriter.ToString)
    End Function

    Private Function ArgsToString(ByVal iFormat As String, ByVal ParamArray iArguments() As Object) As String
        Dim lStringWriter As StringWriter
        lStringWriter = New StringWriter
        ' Composite formatting: a placeholder without a matching argument throws
        ' FormatException.
        lStringWriter.Write(iFormat, iArguments)
        Return (lStringWriter.ToString)
    End Function

    ' TestClass: Testplan of a model, Hier web cube, cell fill 
    ' TestMethod: Test case of a query, Cell Query
    ' TestArea:  Test Objects: master region, detail regions(Information tests)/ also for each step of action, it is a test area,
    'Theroritically the Test object group will be grouped under the area of action step
    Private Sub WriteEntryType(ByVal iEntryType As QDeProtocolEntryType, Optional ByVal iValue As String = Nothing)
        ' Static locals in an instance method live per writer instance and record which XML
        ' elements are open across calls. Nesting is TestClass > TestArea > TestMethod > entry
        ' elements.
        Static mIsTestClassNode As Boolean
        Static mIsTestAreaNode As Boolean 'Master and Detail Region
        Static mIsTestMethod As Boolean
        ' Text side: structural entries get a 60-character banner line before their label.
        Select Case iEntryType
            Case QDeProtocolEntryType.TestClass
                MyBase.WriteLine()
                MyBase.WriteLine()
                MyBase.WriteLine("*".PadRight(60, "*"c))
            Case QDeProtocolEntryType.TestArea
                MyBase.WriteLine()
                MyBase.WriteLine("=".PadRight(60, "="c))
            Case QDeProtocolEntryType.TestMethod
                MyBase.WriteLine("-".PadRight(60, "-"c))
            Case QDeProtocolEntryType.TestSummary
                MyBase.WriteLine("-".PadRight(60, "-"c))
                MyBase.WriteLine()
        End Select
        ' Writes the label without a line end. The caller's WriteLine finishes the line, so
        ' this must run before the text is written.
        MyBase.Write(lcFormat, iEntryType.ToString() & ":")
        If iEntryType = QDeProtocolEntryType.Failed Then
            mContainsFailed = True
        End If
        ' XML side: each structural entry closes the open elements below its own level,
        ' innermost first, so every WriteEndElement matches the element it ends.
        Select Case iEntryType
            Case QDeProtocolEntryType.TestClass
                If mIsTestMethod Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestMethod = False
                End If
                If mIsTestAreaNode Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestAreaNode = False
                End If
                If mIsTestClassNode Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestClassNode = False
                End If
                mXmlWriter.WriteStartElement("TestClass")
                If Not iValue Is Nothing Then
                    ' The value becomes the text content of the element, ahead of any child
                    ' elements written later.
                    mXmlWriter.WriteString(iValue)
                End If
                mIsTestClassNode = True
            Case QDeProtocolEntryType.TestSummary
                'create a new element without nesting under job node
                If mIsTestMethod Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestMethod = False
                End If
                If mIsTestAreaNode Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestAreaNode = False
                End If
                ' The summary is written inside the open elements, and the following
                ' WriteEndElement then ends the enclosing TestClass.
                If Not iValue Is Nothing Then
                    mXmlWriter.WriteElementString(iEntryType.ToString(), iValue)
                End If

                mXmlWriter.WriteEndElement()
                mIsTestClassNode = False
            Case QDeProtocolEntryType.TestArea
                'the next test object proto element is the child node of the job node, this child node could have 
                'this iValue, but if this iValue is null, this child node could have other proto element with iValue later
                If mIsTestMethod Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestMethod = False
                End If
                If mIsTestAreaNode Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestAreaNode = False
                End If
                mXmlWriter.WriteStartElement("TestArea")
                If Not iValue Is Nothing Then
                    mXmlWriter.WriteString(iValue)
                End If
                mIsTestAreaNode = True
            Case QDeProtocolEntryType.TestMethod
                ' A TestMethod closes only the previous TestMethod and stays inside the
                ' current TestArea or TestClass.
                If mIsTestMethod Then
                    'if the xml writer is in the test area/job step node, end the job child node
                    mXmlWriter.WriteEndElement()
                    mIsTestMethod = False
                End If
                mXmlWriter.WriteStartElement("TestMethod")
                If Not iValue Is Nothing Then
                    mXmlWriter.WriteString(iValue)
                End If
                mIsTestMethod = True
            Case Else
                'the child node, the test object, could be with no iValue, but child node mustbe with child node proto element name
                If Not iValue Is Nothing Then
                    mXmlWriter.WriteElementString(iEntryType.ToString(), iValue)
                End If
        End Select
    End Sub

    Public Overloads Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        ' The entry type goes first so the label leads the text line. This overload adds no
        ' hierarchy prefix.
        WriteEntryType(iEntryType, ArgsToString(iArguments))
        MyBase.WriteLine(String.Concat(iArguments))
    End Sub

    Public Overloads Sub WriteLine(ByVal iEntryType As QDeProtocolEntryType, ByVal iFormat As String, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        WriteEntryType(iEntryType, ArgsToString(iFormat, iArguments))
        MyBase.WriteLine(iFormat, iArguments)
    End Sub

    ''' <summary>
    ''' Only this overload adds the indentation prefix from GetPreString.
    ''' </summary>
    Public Overloads Sub WriteLine(ByVal iMessageString As String) Implements IQDProtocolOutput.WriteLine
        Dim lString As String
        lString = GetPreString() & iMessageString
        MyBase.WriteLine(lString)
    End Sub 'WriteLine

    Public Overloads Sub WriteLine(ByVal iFormat As String, ByVal ParamArray iArguments() As Object) Implements IQDProtocolOutput.WriteLine
        MyBase.WriteLine(iFormat, iArguments)
    End Sub

    Public Sub WriteException(ByVal e As Exception)
        ' Exceptions are written as Failed entries, so they set ContainsFailed and appear as a
        ' Failed element with text such as "System.IO.IOException: " followed by the message.
        WriteLine(QDeProtocolEntryType.Failed, "{0}", e.GetType.ToString & ": " & e.Message)
    End Sub
End Class 'QDbProtocolWriter

''' <summary>
''' A helper to start internet explorer via late binding to not raise messageboxes in debugging time
''' </summary>
''' <remarks></remarks>
Friend Class QDbLateBinding

    ''' <summary>
    ''' Flags combined with Or; navNoHistory, navNoReadFromCache and navNoWriteToCache together
    ''' give 14.
    ''' </summary>
    Private Enum BrowserNavConstants
        navOpenInNewWindow = &H1
        navNoHistory = &H2
        navNoReadFromCache = &H4
        navNoWriteToCache = &H8
        navAllowAutosearch = &H10
        navBrowserBar = &H20
        navHyperlink = &H40
    End Enum

    ''' <summary>
    ''' One shared browser instance per process, held as Object so all calls on it are
    ''' late-bound.
    ''' </summary>
    Private Shared mInternetExplorer As Object
    ''' <summary>
    ''' Start Internet Explorer
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub StartExplorer()
        Try
            ' Cleared first so that any failure below leaves Nothing and CallUrl falls back to
            ' LaunchWebBrowser.
            mInternetExplorer = Nothing
            'StarInternetExplorer only if the Internet Explorer is the default browser
            If IsInternetExplorerDefaultBrowser() Then
                mInternetExplorer = CreateObject("InternetExplorer.Application.1")
            End If
            If Not mInternetExplorer Is Nothing Then
                With mInternetExplorer
                    .Visible = True
                    ' The address bar stays hidden on the blank page; CallUrl turns it on
                    ' after navigating.
                    .AddressBar = False
                    .Navigate("about:blank", BrowserNavConstants.navNoHistory Or BrowserNavConstants.navNoReadFromCache Or BrowserNavConstants.navNoWriteToCache)
                End With
            End If
        Catch ex As System.Exception
            'do nothing in case of failure
        End Try
    End Sub 'StartExplorer


    ''' <summary>
    ''' Open a url in the internet explorer
    ''' </summary>
    ''' <param name="iUrl"></param>
    ''' <remarks></remarks>
    Public Shared Sub CallUrl(ByVal iUrl As String)
        If mInternetExplorer Is Nothing Then
            StartExplorer()
        End If
        ' Reached when Internet Explorer is not the default browser or could not be created.
        If mInternetExplorer Is Nothing Then
            BExURLServices.LaunchWebBrowser(iUrl, BExURLServices.BExBrowserType.bwtSAP)
        Else
            'try to find if we cannot call mInternetExplorer anymore ( e.g the use has closed it ) - then start another one and navigate again
            Try
                ' Probe: on a closed window this call raises COMException and a new instance
                ' is started. Other exceptions are swallowed and the old reference is kept.
                With mInternetExplorer
                    .Visible = True
                End With
            Catch exc As COMException
                StartExplorer()
            Catch e As Exception
            End Try

            If Not mInternetExplorer Is Nothing Then
                Try
                    With mInternetExplorer
                        .Visible = True
                        .Navigate(iUrl, BrowserNavConstants.navNoHistory Or BrowserNavConstants.navNoReadFromCache Or BrowserNavConstants.navNoWriteToCache)
                        .AddressBar = True
                    End With
                Catch e As Exception
                    'do nothing in case if the internet explorer is not anymore availabe
                End Try
                Threading.Thread.Sleep(500) 'wait a little time to not run into Macro exceptions
            End If
        End If
    End Sub 'CallUrl

    ''' <summary>
    ''' checks if Internet Explorer is set as the default browser
    ''' </summary>
    ''' <returns>true if Internet Explorer is set as default browser, false if not</returns>
    ''' <remarks></remarks>
    Private Shared Function IsInternetExplorerDefaultBrowser() As Boolean
        ' Reads the ProgID from the default value of HKEY_CLASSES_ROOT\.html, then that
        ' ProgID's shell\open\command, and looks for "iexplore.exe" ignoring case. Returns
        ' False when the .html key cannot be opened.
        Dim key As RegistryKey = Nothing
        Dim lpath As String = ""
        Dim lexe As String = ""
        Try
            key = Registry.ClassesRoot.OpenSubKey(".html", False)
        Catch ex As Exception
            'do nothing in case of failure
        End Try
        If Not key Is Nothing Then
            lexe = CType(key.GetValue(""), String)
            If lexe <> "" Then
                key.Close()
                key = Nothing
                Try
                    ' If the command key does not exist, OpenSubKey returns Nothing and the
                    ' function returns False.
                    key = Registry.ClassesRoot.OpenSubKey(lexe & "\shell\open\command", False)
                Catch ex As Exception
                    'do nothing in case of failure
                End Try
            End If
        End If
        If Not key Is Nothing Then
            lpath = CType(key.GetValue(""), String)
            key.Close()
            Return lpath.ToLower.Contains("iexplore.exe")
        End If
    End Function

    ''' <summary>
    ''' Terminates the current instance of Internet Explorer
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub EndExplorer()
        If Not mInternetExplorer Is Nothing Then
            Try
                ' Close errors are ignored. The reference is cleared either way, so the next
                ' CallUrl starts a fresh instance.
                mInternetExplorer.Close()
            Catch ex As System.Exception
                'do nothing in case of failure
            End Try
            mInternetExplorer = Nothing
        End If
    End Sub 'EndExplorer

End Class
