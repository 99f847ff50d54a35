' Serves ISelRFCInterface calls from XML cache files on the local disk rather than from a live
' back end. Each info object has its own file whose root element is Cache_<name>. Under the root,
' each method name has an element, and that element's OutPut child holds the cached text.
' CreateXmlFile writes the skeleton when the file is missing. SaveOutPut loads the file, finds or
' adds the method and OutPut nodes through GetNodebyName, overwrites the text and rewrites the
' file. GetOutPut loads the same file and reads that text back.
Imports SAP.Connector
Imports System.Xml
Imports System.IO

Public Class SELLocalRFCInterface
    Implements ISelRFCInterface


    Private pRFCInterface As SelRfcInterface
    ''' <summary>
    ''' A cache file's full path is this prefix, then the info object name, then ".xml"; "MATERIAL"
    ''' gives C:\SelectorCache\Cache_MATERIAL.xml. The folder is not created here, so the writers
    ''' throw if it does not exist.
    ''' </summary>
    Private pFilePathPrefix As String = "C:\SelectorCache\Cache_"
    ''' <summary>
    ''' Prefix of the root element name looked up by SaveOutPut. It must stay equal to the literal
    ''' "Cache_" written by CreateXmlFile, or the root is not found and AppendChild is called on
    ''' Nothing.
    ''' </summary>
    Private pDocumentNodePrefix As String = "Cache_"
    Public Sub New()
        pRFCInterface = New SelRfcInterface
    End Sub
    ''' <summary>
    ''' Stores only the text iOutPut as the cached answer for one method of one info object; iInput
    ''' and iRaw are not written to the file.
    ''' </summary>
    Private Sub SaveOutPut(ByVal iInput As String, ByVal iOutPut As String, ByRef iRaw() As Byte, ByVal iInfoObjName As String, ByVal iMethodName As String)
        Try
            Dim lDoc As XmlDocument
            Dim lTextReader As XmlTextReader
            Dim lDocNode As XmlNode
            Dim lMethodNode As XmlNode
            Dim lOutputNode As XmlNode
            Dim lWriter As StreamWriter
            ' Runs before the load so the reader has a file to open; an existing file is left
            ' untouched.
            CreateXmlFile(iInfoObjName, iMethodName)
            lTextReader = New XmlTextReader(pFilePathPrefix & iInfoObjName & ".xml")
            lTextReader.DtdProcessing = DtdProcessing.Prohibit
            lDoc = New XmlDocument
            Try
                lDoc.Load(lTextReader)
            Finally
                lTextReader.Close()
            End Try
            lDocNode = lDoc.GetElementsByTagName(pDocumentNodePrefix & iInfoObjName).Item(0)
            ' GetElementsByTagName searches the whole document, so the first element with this
            ' name anywhere is reused, and a new method node is appended under the root only when
            ' none exists.
            If (lDoc.GetElementsByTagName(iMethodName).Count < 1) Then
                lMethodNode = lDoc.CreateNode(XmlNodeType.Element, iMethodName, "")
                lDocNode.AppendChild(lMethodNode)
            Else
                lMethodNode = lDoc.GetElementsByTagName(iMethodName).Item(0)
            End If
            lOutputNode = GetNodebyName(lMethodNode, "OutPut")
            If (lOutputNode Is Nothing) Then
                lOutputNode = lDoc.CreateNode(XmlNodeType.Element, "OutPut", "")
                lMethodNode.AppendChild(lOutputNode)
            End If
            ' Replaces any earlier cached text, so a second save for the same method overwrites
            ' rather than adds a second OutPut.
            lOutputNode.InnerText = iOutPut
            ' The whole file is replaced by the document written as a single line of XML.
            lWriter = New StreamWriter(pFilePathPrefix & iInfoObjName & ".xml")
            lWriter.WriteLine(lDoc.OuterXml)
            lWriter.Close()
        Catch lException As Exception
            Throw lException
        End Try
    End Sub
    ''' <summary>
    ''' Checks direct children only and returns the first exact name match, or Nothing when none
    ''' matches, because the function then ends without a Return.
    ''' </summary>
    Private Function GetNodebyName(ByVal iParent As XmlNode, ByVal iName As String) As XmlNode
        For Each llChildNode As XmlNode In iParent.ChildNodes
            If (llChildNode.Name = iName) Then
                Return llChildNode
            End If
        Next
    End Function
    ''' <summary>
    ''' When the method node or its OutPut child is missing, eOutPut keeps the value the caller
    ''' passed in. A missing file makes the load throw, and that exception is passed on to the
    ''' caller.
    ''' </summary>
    Private Sub GetOutPut(ByVal iInput As String, ByRef eOutPut As String, ByRef eRaw() As Byte, ByVal iInfoObjName As String, ByVal iMethodName As String)
        Dim lDoc As XmlDocument
        Dim lDocNode As XmlNode
        Dim lMethodNode As XmlNode = Nothing
        Dim lOutputNode As XmlNode
        Dim lTextReader As XmlTextReader
        Try
            lTextReader = New XmlTextReader(pFilePathPrefix & iInfoObjName & ".xml")
            lTextReader.DtdProcessing = DtdProcessing.Prohibit
            lDoc = New XmlDocument
            Try
                lDoc.Load(lTextReader)
            Finally
                lTextReader.Close()
            End Try
            If (lDoc.GetElementsByTagName(iMethodName).Count >= 1) Then
                lMethodNode = lDoc.GetElementsByTagName(iMethodName).Item(0)
            End If
            If lMethodNode Is Nothing Then lOutputNode = Nothing Else lOutputNode = GetNodebyName(lMethodNode, "OutPut")
            If Not (lOutputNode Is Nothing) Then
                eOutPut = lOutputNode.InnerText
            End If
            Exit Try
        Catch lException As Exception
            Throw lException
        End Try
    End Sub

    ''' <summary>
    ''' The method element is added only when the file is first created, and both the root and
    ''' method names must be valid XML element names or the writer throws.
    ''' </summary>
    Private Sub CreateXmlFile(ByVal iInfoObjName As String, ByVal iMethodname As String)
        Dim lWriter As XmlTextWriter
        If Not System.IO.File.Exists(pFilePathPrefix & iInfoObjName & ".xml") Then
            lWriter = New XmlTextWriter(pFilePathPrefix & iInfoObjName & ".xml", Nothing)
            With lWriter
                .Indentation = 4
                .WriteStartDocument()
                .WriteComment("This Is A Cache document")
                .WriteStartElement("Cache_" & iInfoObjName)
                .WriteStartElement(iMethodname)
                .WriteEndElement()
                .WriteEndElement()
                .WriteEndDocument()
            End With
            lWriter.Flush()
            lWriter.Close()
        End If
    End Sub
    ''' <summary>
    ''' The lookup ignores iInput, so every call for the same info object and method returns the
    ''' same cached text, and eRaw is never filled.
    ''' </summary>
    Public Sub SAPNetInterfaceGet(ByVal iInput As String, ByRef eOutPut As String, ByRef eRaw() As Byte _
                , Optional ByVal iInfoObjName As String = "Dummy", Optional ByVal iMethodname As String = "SAPNetInterfaceGet") Implements ISelRFCInterface.SAPNetInterfaceGet
        GetOutPut(iInput, eOutPut, eRaw, iInfoObjName, iMethodname)

    End Sub

    ''' <summary>
    ''' Leaves every output table and eSubRc as the caller passed them.
    ''' </summary>
    Public Sub SAPVariablesGet(ByRef itParams As dramevel.bi.et.Communication.RZX0.RSZX_IPAR_VAR_GETTable, ByRef etParams As dramevel.bi.et.Communication.RZX0.RSZX_EPAR_VAR_GETTable, ByRef etValueVars As dramevel.bi.et.Communication.RZX0.RSZX_VARIABLESTable, ByRef etHNodeVars As dramevel.bi.et.Communication.RZX0.RSZX_VARIABLESTable, ByRef etHierVars As dramevel.bi.et.Communication.RZX0.RSZX_VARIABLESTable, ByRef etVersVars As dramevel.bi.et.Communication.RZX0.RSZX_VARIABLESTable, ByRef etDateVars As dramevel.bi.et.Communication.RZX0.RSZX_VARIABLESTable, ByRef eSubRc As Integer, ByVal iInitTables As Boolean) Implements ISelRFCInterface.SAPVariablesGet

    End Sub
End Class
