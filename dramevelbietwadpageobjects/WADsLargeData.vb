' Swaps bulky parameter content in WAD XML documents for short keyed placeholders and back,
' keeping the content in one shared Hashtable for the life of the process. The extract path walks
' a document and looks at each param element in the namespace tested below whose metadata type is
' OPAQUEXML or RAW, or ESCAPED or F4 type ET. For the first two types it moves the first child's
' markup into the table; for the others it moves the value attribute. Either way the value
' attribute becomes the prefix plus a generated key. The inject path walks the same way and writes
' the stored text back, so it only resolves keys that an extract or setter call in the same
' process added earlier. The remaining helpers read and write single param values through the same
' table.
Imports System.Xml

Public Class WADsLargeData
    ''' <summary>
    ''' Marker that turns a value attribute into a placeholder: getHTMLKey prepends it and
    ''' extractKey strips it, so a key K appears in the document as biLargeData:K.
    ''' </summary>
    Private Const cLargeValueKey As String = "biLargeData:"

    ''' <summary>
    ''' Key-to-content store shared by every document in the process; entries are added by Add and
    ''' nothing in this class removes them.
    ''' </summary>
    Private Shared sLargeData As New Hashtable

    'This will collect all nodes from here to the root of the document 
    Public Overloads Shared Sub injectLargeData(ByRef iXmlElement As XmlElement)
        ' Climbs from the element toward the document element. An attached element just ends the
        ' climb. lSubtreeRoot is set only when the climb reaches a node without a parent, which
        ' means the element sits in a detached tree; that tree is then injected in addition to the
        ' document.
        Dim lDoContinue As Boolean = True
        Dim lXMLNode As XmlElement
        Dim lSubtreeRoot As XmlElement = Nothing

        'first, get the subtree root:
        lXMLNode = iXmlElement
        ' Starting at the document element skips the climb entirely.
        If lXMLNode Is iXmlElement.OwnerDocument.DocumentElement Then
            'linker Knoten ist die root!
            lDoContinue = False
            lSubtreeRoot = Nothing
        End If

        While lDoContinue
            Dim lTmp As XmlNode = lXMLNode.ParentNode
            ' No parent means the element is not attached to the document, so its topmost ancestor
            ' is processed separately because the document walk would not reach it.
            If lTmp Is Nothing Then
                'crazy stuff...
                lSubtreeRoot = lXMLNode
                Exit While
            End If

            If iXmlElement.OwnerDocument.DocumentElement Is lTmp Then
                'beim ersten Aufruf schon: Knoten ist?? root
                'try it without the context handling
                lDoContinue = False
                lSubtreeRoot = Nothing
            Else
                lDoContinue = True
                If TypeOf lTmp Is XmlElement Then
                    'weiter machen:
                    lXMLNode = CType(lTmp, XmlElement)
                Else
                    ' Any other parent type, such as a document fragment, stops the climb after
                    ' logging, and then only the document itself is injected.
                    common.appl.Log.Trace.Fail("can never get here", "")
                    'here an error...but ignore. this should never occur...
                    lDoContinue = False
                End If
            End If
        End While
        ' The detached tree goes first. The document walk below runs in every case, so a call on
        ' any element re-injects the whole document.
        If lSubtreeRoot IsNot Nothing Then
            sinjectLargeData(lSubtreeRoot)
        End If
        sinjectLargeData(iXmlElement.OwnerDocument.DocumentElement)
    End Sub

    ''' <summary>
    ''' Document overload: injects from the root element without the climb.
    ''' </summary>
    Public Overloads Shared Sub injectLargeData(ByVal iXMLDoc As dramevel.bi.et.common.BExXMLServices.BExXMLDoc)
        Dim lRoot As XmlElement = iXMLDoc.DocumentElement
        sinjectLargeData(lRoot)
    End Sub

    ''' <summary>
    ''' Recursive pre-order walk over the node, its descendants and its following siblings; on the
    ''' document element this covers the whole element tree. Each next sibling is a nested call, so
    ''' recursion depth grows with sibling count as well as nesting.
    ''' </summary>
    Public Shared Sub sinjectLargeData(ByVal iNode As System.Xml.XmlNode)
        If iNode Is Nothing Then Return
        ' Only param elements in this namespace whose name is known to WADcMetadata are changed;
        ' every other node just passes the walk on.
        If iNode.NodeType = XmlNodeType.Element AndAlso iNode.LocalName = "param" AndAlso iNode.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" Then
            'first, I need to check from the namespace whether it is a BI978 param node..."

            'I need to replace key by value here....
            Dim lName As String = CType(iNode, XmlElement).GetAttribute("name")
            Dim lParamS As wad.wadconst.WADcMetadata.ParamEntry = wad.wadconst.WADcMetadata.getParameter(lName)
            If lParamS IsNot Nothing Then
                If lParamS.ParamType = "OPAQUEXML" OrElse lParamS.ParamType = "RAW" Then
                    'i need to copy back the content of the attribute value into the children....
                    If iNode.FirstChild Is Nothing Then
                        'only if really no content, try to inject..
                        Dim lkey As String = extractKey(CType(iNode, XmlElement))
                        ' A key missing from the table leaves the placeholder value attribute as
                        ' it is.
                        If lkey IsNot Nothing AndAlso sLargeData.ContainsKey(lkey) Then
                            dramevel.bi.et.common.BExXMLServices.BExXMLShared.removeAllChildren(iNode)
                            Dim lValue As String = CStr(sLargeData(lkey))
                            ' InnerXml parses the stored OuterXml text back into child nodes;
                            ' dropping the value attribute restores the shape extract started
                            ' from.
                            iNode.InnerXml = lValue
                            'this should not be necessary, as this only shows me an error
                            CType(iNode, XmlElement).RemoveAttribute("value")
                        End If
                    End If
                ElseIf lParamS.ParamType = "ESCAPED" OrElse lParamS.F4Type = "ET" Then
                    If TypeOf iNode Is XmlElement Then
                        Dim lel As XmlElement = CType(iNode, XmlElement)
                        Dim lValue As String = lel.GetAttribute("value")
                        ' Here the stored text is plain attribute text, so only prefixed values
                        ' are looked up; value biLargeData:K becomes the string stored under K.
                        If lValue IsNot Nothing AndAlso lValue.StartsWith(cLargeValueKey) Then
                            'only if it is really such a large like thingy..
                            Dim lkey As String = extractKey(lel)
                            If lkey IsNot Nothing AndAlso sLargeData.ContainsKey(lkey) Then
                                Dim lLargeData As String = CStr(sLargeData(lkey))
                                lel.SetAttribute("value", lLargeData)
                            End If
                        End If
                    End If
                End If
            End If
        End If
        'and recurse over all children and siblings
        sinjectLargeData(iNode.FirstChild)
        sinjectLargeData(iNode.NextSibling)
    End Sub

    'now starts the extract of large parameters...

    Public Overloads Shared Sub extractLargeData(ByRef iXmlNode As XmlNode)
        ' Same climb as the element overload of injectLargeData, but any parent type is followed.
        ' A node inside a document fragment therefore reaches the fragment, which has no parent,
        ' and the fragment's content is extracted too. The argument needs an owner document, since
        ' that is dereferenced before the climb.
        Dim lDoContinue As Boolean = True
        Dim lXMLNode As XmlNode
        Dim lSubtreeRoot As XmlNode = Nothing

        'first, get the subtree root:
        lXMLNode = iXmlNode
        If lXMLNode Is iXmlNode.OwnerDocument.DocumentElement Then
            'linker Knoten ist die root!
            lDoContinue = False
            lSubtreeRoot = Nothing
        End If

        While lDoContinue
            Dim lTmp As XmlNode = lXMLNode.ParentNode
            If lTmp Is Nothing Then
                'crazy stuff...
                lSubtreeRoot = lXMLNode
                Exit While
            End If

            If iXmlNode.OwnerDocument.DocumentElement Is lTmp Then
                'beim ersten Aufruf schon: Knoten ist?? root
                'try it without the context handling
                lDoContinue = False
                lSubtreeRoot = Nothing
            Else
                lDoContinue = True
                'weiter machen:
                lXMLNode = lTmp
            End If
        End While
        If lSubtreeRoot IsNot Nothing Then
            sextractLargeData(lSubtreeRoot)
        End If
        ' The whole document is always extracted after any detached tree.
        sextractLargeData(iXmlNode.OwnerDocument.DocumentElement)
    End Sub

    Public Overloads Shared Sub extractLargeData(ByVal iXMLDoc As dramevel.bi.et.common.BExXMLServices.BExXMLDoc)
        Dim lRoot As XmlElement = iXMLDoc.DocumentElement
        sextractLargeData(lRoot)
    End Sub

    Private Shared Function getKeyXX(ByVal iData As String) As String
        Return common.BExGUID.GetGuid25
    End Function

    ''' <summary>
    ''' Returns a key for the text. When the same text is already stored, its existing key is
    ''' reused, so extracting identical content twice leaves one entry. The check and the scan each
    ''' walk all values, so cost grows with the table size; new text gets a fresh key from
    ''' BExGUID.GetGuid25.
    ''' </summary>
    Private Shared Function Add(ByVal iData As String) As String
        If sLargeData.ContainsValue(iData) Then
            'hole den key davon....
            Dim lEnum As IDictionaryEnumerator = sLargeData.GetEnumerator()
            Dim di As DictionaryEntry
            While lEnum.MoveNext()
                di = CType(lEnum.Current, DictionaryEntry)
                If CStr(di.Value) = iData Then
                    'dann gib den key zurück..
                    Return CStr(di.Key)
                End If
            End While
        End If
        Dim lkey As String = common.BExGUID.GetGuid25
        sLargeData.Add(lkey, iData)
        Return lkey
    End Function

    ''' <summary>
    ''' Pre-order walk like sinjectLargeData, but only element nodes are handed to
    ''' extractLargeDataOnNode.
    ''' </summary>
    Private Shared Sub sextractLargeData(ByVal iNode As XmlNode)
        If iNode Is Nothing Then Return
        If iNode.NodeType = XmlNodeType.Element Then
            extractLargeDataOnNode(iNode)
        End If
        sextractLargeData(iNode.FirstChild)
        sextractLargeData(iNode.NextSibling)
    End Sub

    Private Shared Sub extractLargeDataOnNode(ByVal iNode As XmlNode)
        If iNode.LocalName = "param" AndAlso iNode.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" Then
            'I need to replace value by key here....
            Dim lName As String = CType(iNode, XmlElement).GetAttribute("name")
            Dim lParamS As wad.wadconst.WADcMetadata.ParamEntry = wad.wadconst.WADcMetadata.getParameter(lName)
            If lParamS IsNot Nothing Then
                If lParamS.ParamType = "OPAQUEXML" OrElse lParamS.ParamType = "RAW" Then
                    If iNode.FirstChild IsNot Nothing Then
                        ' Only the first child is captured: its OuterXml becomes the stored text
                        ' and that child is removed. Any further children stay, and the debug
                        ' assertion below reports them.
                        Dim lvalue As String = iNode.FirstChild.OuterXml
                        Dim lKey As String = Add(lvalue)
                        'put it as value!
                        CType(iNode, XmlElement).SetAttribute("value", getHTMLKey(lKey))
                        ' RemoveAll clears the child's own attributes and children before
                        ' RemoveChild detaches it from the param.
                        iNode.FirstChild.RemoveAll()
                        iNode.RemoveChild(iNode.FirstChild)

                        dramevel.bi.et.common.appl.Log.Debug.Assert(iNode.ChildNodes.Count = 0, "No information provided", "")
                    End If
                ElseIf lParamS.ParamType = "ESCAPED" OrElse lParamS.F4Type = "ET" Then
                    'if the attribute "value" is large enough....
                    '(ET does not have a sub element usually....)
                    If iNode.Attributes.Count <> 0 AndAlso TypeOf iNode Is XmlElement Then
                        Dim lel As XmlElement = CType(iNode, XmlElement)
                        Dim lValue As String = lel.GetAttribute("value")
                        ' The value text is stored verbatim and replaced by its placeholder; a
                        ' repeated value maps to the key it already has.
                        Dim lLargeKey As String = Add(lValue)
                        CType(iNode, XmlElement).SetAttribute("value", getHTMLKey(lLargeKey))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Strips the prefix and looks up the rest; when the key is not stored, the function ends
    ''' without a Return and so yields Nothing.
    ''' </summary>
    Public Shared Function getLargeData(ByVal iKeyString As String) As String
        Dim lKey As String = extractKey(iKeyString)

        If sLargeData.ContainsKey(lKey) Then
            Return CStr(sLargeData(lKey))
        End If
    End Function

    ''' <summary>
    ''' Reads the value attribute; a missing attribute reads as an empty string, which carries no
    ''' prefix.
    ''' </summary>
    Public Shared Function extractKey(ByVal iParamNode As XmlElement) As String
        Dim lvalue As String = iParamNode.GetAttribute("value")
        Return extractKey(lvalue)
    End Function

    ''' <summary>
    ''' True only when something follows the prefix: biLargeData:K is a key, while the bare prefix
    ''' or text without it is not.
    ''' </summary>
    Public Shared Function isKey(ByVal iKey As String) As Boolean
        Return extractKey(iKey) <> String.Empty
    End Function

    ''' <summary>
    ''' Returns the part after the prefix, or String.Empty when the text does not start with it. The
    ''' argument must not be Nothing, since StartsWith is called on it.
    ''' </summary>
    Public Shared Function extractKey(ByVal iKey As String) As String
        If iKey.StartsWith(cLargeValueKey) Then
            Return iKey.Substring(cLargeValueKey.Length)
        End If
        Return String.Empty
    End Function

    ''' <summary>
    ''' Inverse of extractKey: extractKey(getHTMLKey(K)) returns K.
    ''' </summary>
    Public Shared Function getHTMLKey(ByVal iKey As String) As String
        Return cLargeValueKey & iKey
    End Function

    ''' <summary>
    ''' Finds or creates the named param under the node and stores the value through the table, so
    ''' the document holds only the placeholder.
    ''' </summary>
    Public Overloads Shared Sub setLargeParameter(ByVal iNode As XmlElement, ByVal iParamName As String, ByVal iValue As String)
        Dim lnode As XmlElement = WADServices.WADsBIXDoc.Simple.getParameterNodeCreating(iNode, iParamName)
        setLargeParameterValue(lnode, iValue)
    End Sub

    ''' <summary>
    ''' A missing param node returns the default; otherwise getLargeParameterValue decides.
    ''' </summary>
    Public Overloads Shared Function getLargeParameterValueOrDefault(ByVal iNode As XmlElement, ByVal iParamName As String, ByVal iValue As String, ByVal iDefault As String) As String
        Dim lnode As XmlElement = WADServices.WADsBIXDoc.Simple.getParameterNode(iNode, iParamName)
        If lnode Is Nothing Then Return iDefault
        Return getLargeParameterValue(lnode, iDefault)
    End Function

    ''' <summary>
    ''' Stores the text as is under a key and points the value attribute at it; only the first child
    ''' is removed, so any further children remain.
    ''' </summary>
    Public Overloads Shared Sub setLargeParameterValue(ByVal iNode As XmlElement, ByVal iValue As String)
        'I am ripping accross layers here.... BExLargeData...
        Dim key As String = Add(iValue)
        iNode.SetAttribute("value", getHTMLKey(key))
        If iNode.FirstChild IsNot Nothing Then
            iNode.FirstChild.RemoveAll()
            iNode.RemoveChild(iNode.FirstChild)
        End If
    End Sub

    ''' <summary>
    ''' Replaces the param's content with the XML built from the string and moves it into the table,
    ''' while MassUpdateInProgress is held true on a BExXMLDoc owner. The Finally block restores the
    ''' earlier flag value, also on the early Return and on exceptions, so a caller that had already
    ''' set it keeps it set.
    ''' </summary>
    Public Overloads Shared Sub setParameterXMLContent(ByVal iParam As XmlElement, ByVal iStr As String, ByVal iPrefix As String, ByVal iNSURI As String)

        'Not much to do.....
        Dim lOldMassUpdate As Boolean = False
        If TypeOf iParam.OwnerDocument Is common.BExXMLServices.BExXMLDoc Then
            lOldMassUpdate = CType(iParam.OwnerDocument, common.BExXMLServices.BExXMLDoc).MassUpdateInProgress
            CType(iParam.OwnerDocument, common.BExXMLServices.BExXMLDoc).MassUpdateInProgress = True
        End If

        Try
        Dim lTopNode As XmlElement = bi.et.wad.WADServices.WADsBIXDoc.FakeInsertNSP(iStr, iPrefix, iNSURI)

        'delete value attribute 
        iParam.RemoveAttribute("value")

        'delete all children of param: either delete existing xml node or delete the child!
        common.BExXMLServices.BExXMLShared.removeAllChildren(iParam)

        ' If nothing was produced, the param is left with neither a value nor children.
        If lTopNode Is Nothing Then
            Return
        End If

        ' ImportNode copies the node into the param's document, which InsertBefore needs. With
        ' Nothing as reference the node is appended as last child, here the only child.
        lTopNode = CType(iParam.OwnerDocument.ImportNode(lTopNode, True), XmlElement)
        iParam.InsertBefore(lTopNode, Nothing)
        ' For OPAQUEXML or RAW params this moves the new child straight into the table, so the
        ' param ends with a placeholder value instead of children.
        extractLargeDataOnNode(iParam)

        Finally
        If TypeOf iParam.OwnerDocument Is common.BExXMLServices.BExXMLDoc Then
            CType(iParam.OwnerDocument, common.BExXMLServices.BExXMLDoc).MassUpdateInProgress = lOldMassUpdate
        End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns the parameter's XML as a standalone string, whether it is stored as a placeholder,
    ''' as inline value text or as a child element. ForcePrefix is applied with an empty prefix and
    ''' the given namespace before serialising.
    ''' </summary>
    Public Overloads Shared Function getParamValueXMLContent(ByVal iParam As XmlElement, ByVal iNSURI As String) As String
        If iParam.HasAttribute("value") Then
            Dim lSValue As String
            If isKey(iParam.GetAttribute("value")) Then
                lSValue = getLargeData(iParam.GetAttribute("value"))
            Else
                lSValue = iParam.GetAttribute("value")

            End If
            Dim lDoc As New common.BExXMLServices.BExXMLDoc
            Try
                lDoc.LoadXml(lSValue)
            Catch ex As Exception
                common.appl.Log.Push("Strange PArameter value in " & iParam.OuterXml & vbNewLine & " expected xml, got " & lSValue)
                Return ""
            End Try
            common.BExXMLServices.BExXMLShared.ForcePrefix(lDoc.DocumentElement, "", iNSURI)
            Return lDoc.OuterXml
        Else
            ' Without a value attribute the first child is used; CType requires it to be an
            ' element or Nothing.
            Dim lDoc As New common.BExXMLServices.BExXMLDoc(CType(iParam.FirstChild, XmlElement))
            common.BExXMLServices.BExXMLShared.ForcePrefix(lDoc.DocumentElement, "", iNSURI)
            Return lDoc.OuterXml
        End If
    End Function

    ''' <summary>
    ''' A known placeholder gives the stored text, and child content without a value attribute gives
    ''' InnerXml. A value attribute that does not resolve to a stored entry, e.g. plain text, falls
    ''' through to the default rather than being returned.
    ''' </summary>
    Public Overloads Shared Function getLargeParameterValue(ByVal iNode As XmlElement, ByVal iDefault As String) As String
        If iNode Is Nothing Then Return iDefault
        If Not iNode.HasAttribute("value") AndAlso iNode.FirstChild Is Nothing Then Return iDefault
        If iNode.HasAttribute("value") Then
            'Es kann sich um einen Key handeln! erst pruefen ob ein Key drin steht!
            Dim lKey As String = extractKey(iNode)
            If sLargeData.ContainsKey(lKey) Then
                Return CStr(sLargeData(lKey))
            End If
        Else
            If iNode.FirstChild IsNot Nothing Then
                Return iNode.InnerXml
            End If
        End If
        'careful...
        Return iDefault
    End Function

End Class
