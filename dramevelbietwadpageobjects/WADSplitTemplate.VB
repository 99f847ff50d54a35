Imports dramevel.bi.et.wad.wadconst.WADDirectories
Imports dramevel.bi.et.wad.wadconst.rules
Imports mshtml
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common
Imports dramevel.bi.et.wad.wadconst
Imports System.Xml
Imports dramevel.bi.et.common.BExFileServices
Imports dramevel.bi.et.common.BExTrace
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.wad.WADServices

Public Class WADSplitTemplate
    Implements IWADAlternativeTemplateRepresentation

    '================== Templates 
    Private Const cNameID As String = "name"

#Region "ObjectAccess"
    '  OBJECT / HTML / XML pointers 
    Friend Class ObjectKeyAccess
        Friend mAccessTable As AccessPtrCollection

        Friend Function getAccessPtr(ByVal iKey As String) As AccessPtr
            getAccessPtr = mAccessTable(iKey)
        End Function
        Friend Sub addAccessPtr(ByVal iAccessPtr As AccessPtr)
            mAccessTable(iAccessPtr.ObjectKey) = iAccessPtr
        End Sub
        Friend Function getAccessPtrByHTMLID(ByVal iHTMLid As String) As AccessPtr

            Dim enumer As System.Collections.IEnumerator = mAccessTable.GetEnumerator
            enumer.Reset()
            Dim j As String

            While enumer.MoveNext

                j = CStr(enumer.Current)
                If mAccessTable(j).HTMLID = iHTMLid Then
                    Return mAccessTable(j)
                End If
            End While
            Return Nothing
        End Function
        Friend Sub updateObjectKey(ByVal iAccPtr As AccessPtr, ByVal iOldKey As String, ByVal iNewKey As String)

            mAccessTable.Remove(iOldKey)
            iAccPtr.ObjectKey = iNewKey
            mAccessTable.Add(iNewKey, iAccPtr)
        End Sub
        Friend Sub Remove(ByVal iObjectKey As String)
            mAccessTable.Remove(iObjectKey)
        End Sub
        Friend Function MDItemKeyfromHTMLID(ByVal iHTMLID As String) As String

            Dim enumer As System.Collections.IEnumerator = mAccessTable.GetEnumerator

            ' Try htmlLocation / exact match 
            enumer.Reset()
            Dim j As String
            While enumer.MoveNext

                j = CStr(enumer.Current)
                If mAccessTable(j).HTMLID = iHTMLID Then
                    Return j
                End If
            End While
            Return ""

        End Function

        Friend Sub RealignNodesWithExtractxx(ByVal iExtractsDoc As BExXMLDoc)
            Dim enumer As System.Collections.IEnumerator = mAccessTable.GetEnumerator

            enumer.Reset()

            While enumer.MoveNext
                Dim item As AccessPtr
                item = mAccessTable(CStr(enumer.Current))
                If item.CloneList Is Nothing Then
                    For Each actitem As AccessPtr In item.CloneList
                        MapAccessPtrToXMLNode(actitem, iExtractsDoc)
                    Next
                Else
                    MapAccessPtrToXMLNode(item, iExtractsDoc)
                End If
            End While
        End Sub

        Private Sub MapAccessPtrToXMLNode(ByVal iactptr As AccessPtr, ByVal iExtractsDoc As BExXMLDoc)
            Dim retXMLNode As XmlElement

            retXMLNode = iExtractsDoc.SelectSingleNode("//bi:idptr[@id='" & iactptr.HTMLID & "']", BINamespaceManager.xmlnsmgr)
            If retXMLNode Is Nothing Then
                Exit Sub
            End If
            retXMLNode.SetAttribute("REPOINTERED", "true")
            iactptr.pNode = retXMLNode.FirstChild
        End Sub


        Friend Shared Function AccessPtrToXMLNode(ByVal iActPtr As AccessPtr) As XmlElement
            If iActPtr.pNode.Name <> "bi:PACKIT" AndAlso iActPtr.pNode.Name <> "bi:idptr" AndAlso iActPtr.pNode.Name.StartsWith("bi:") Then
                Return iActPtr.pNode
            End If
            ' strip off packit
            Dim retNode As XmlNode
            retNode = FindFirstNonPAckitBINode(iActPtr.pNode.FirstChild)
            If retNode Is Nothing Then
                Return Nothing
            End If
            Return retNode
        End Function

        Private Shared Function FindFirstNonPAckitBINode(ByVal iNode As XmlNode, Optional ByVal iDepth As Integer = 0) As XmlElement
            If iNode Is Nothing OrElse iDepth > 5 Then
                Return Nothing
            End If
            If iNode.NodeType = XmlNodeType.Element AndAlso iNode.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp" AndAlso iNode.LocalName <> "PACKIT" Then
                Return iNode
            End If
            Dim nd As XmlElement
            nd = FindFirstNonPAckitBINode(iNode.FirstChild, iDepth + 1)
            If Not nd Is Nothing Then
                Return nd
            End If
            nd = FindFirstNonPAckitBINode(iNode.NextSibling, iDepth + 1)
            Return nd
        End Function

        Friend Sub ExtractAccessPointers(ByVal iIDGenerationDoc As BExXMLDoc)

            If mAccessTable Is Nothing Then
                mAccessTable = New AccessPtrCollection
            End If
            mAccessTable.Clear()
            Dim accPtr As AccessPtr
            Dim lnode As XmlNode
            Dim idptr As XmlElement
            For Each lnode In iIDGenerationDoc.SelectNodes("//bi:idptr", BINamespaceManager.xmlnsmgr)
                idptr = lnode
                If idptr.GetAttribute("ptrtype") = "HTML" Then

                    accPtr = New AccessPtr(AccessPtr.EnumMasterLocation.InHTML, idptr.GetAttribute("key"), idptr.GetAttribute("id"), idptr.GetAttribute("htmltag"), StringToObjectType(idptr.GetAttribute("type")))
                    accPtr.pNode = idptr
                Else
                    accPtr = New AccessPtr(AccessPtr.EnumMasterLocation.InExtracts, idptr.GetAttribute("key"), idptr.GetAttribute("id"), idptr.GetAttribute("htmltag"), StringToObjectType(idptr.GetAttribute("type")))
                    accPtr.pNode = idptr
                End If
                'Duplicates apearing .. for some reason
                Try
                    mAccessTable.Add(accPtr.ObjectKey, accPtr)
                Catch ex As System.Exception
                    mAccessTable(accPtr.ObjectKey).AddClone(accPtr)
                    Log.Debug.Fail("Invalid (nonunique) Key?" & ex.Message)
                    Log.Debug.Exception("$ Access Pointer Addition Failed " & idptr.OuterXml, ex)
                End Try
            Next

        End Sub

        Private Shared Function StringToObjectType(ByVal iStr As String) As EnumObjectType
            If iStr = String.Empty Then
                Return EnumObjectType.UNKNOWN
            End If
            Try
                If iStr.Equals("item") Then
                    Return EnumObjectType.ITEM
                ElseIf iStr.Equals("data_provider") Then
                    Return EnumObjectType.DATA_PROVIDER
                ElseIf iStr.Equals("command") Then
                    Return EnumObjectType.COMMAND
                ElseIf iStr.Equals("script") Then
                    Return EnumObjectType.SCRIPT
                Else
                    Return EnumObjectType.UNKNOWN
                End If
            Catch ex As Exception
                Log.Debug.Assert(Not (TrcApp.TraceVerbose), "Strange Objecttype" & iStr)
                Return EnumObjectType.UNKNOWN
            End Try
        End Function

        Friend Enum EnumObjectType As Byte
            ITEM = 1
            DATA_PROVIDER = 2
            UNKNOWN = 0
            COMMAND = 3
            SCRIPT = 4
        End Enum

        Friend Class AccessPtr
            '============= ACCESS ====================
            Enum EnumMasterLocation As Byte
                InExtracts = 1
                InHTML = 2
            End Enum


            Friend mCloneList As Collection

            Friend Sub New(ByVal iMasterLocation As EnumMasterLocation, ByVal iObjectKey As String, ByVal iHTMLID As String, ByVal iTagName As String, ByVal iItemType As EnumObjectType)
                mMasterLocation = iMasterLocation
                ObjectType = iItemType
                HTMLID = iHTMLID
                ObjectKey = iObjectKey
                Log.Push("Adding object key=" & iObjectKey & " id=" & iHTMLID)
                HTMLTag = iTagName
            End Sub

            Friend ReadOnly Property Ambiguous() As Boolean
                Get
                    If Not (Me.mCloneList Is Nothing) Then
                        If Me.mCloneList.Count <> 1 Then
                            Return False
                        End If
                    End If
                    Return True
                End Get
            End Property

            Friend Sub AddClone(ByVal iclone As AccessPtr)
                CloneList.Add(iclone)
            End Sub

            Friend ReadOnly Property CloneList() As Collection
                Get

                    If mCloneList Is Nothing Then
                        mCloneList = New Collection
                        mCloneList.Add(Me)
                    End If
                    Return mCloneList
                End Get
            End Property

            Private mObjectKey As String
            Friend Property ObjectKey() As String
                Get
                    Return mObjectKey
                End Get
                Set(ByVal Value As String)
                    mObjectKey = Value
                End Set
            End Property

            Private mMasterLocation As EnumMasterLocation
            Friend Property ObjectMasterLocation() As EnumMasterLocation
                Get
                    Return mMasterLocation
                End Get
                Set(ByVal Value As EnumMasterLocation)
                    mMasterLocation = Value
                End Set
            End Property

            Private mHTMLID As String
            Friend Property HTMLID() As String
                Get
                    Return mHTMLID
                End Get
                Set(ByVal Value As String)
                    mHTMLID = Value
                End Set
            End Property

            Private mObjectType As EnumObjectType
            Friend Property ObjectType() As EnumObjectType
                Get
                    Return mObjectType
                End Get
                Set(ByVal Value As EnumObjectType)
                    mObjectType = Value
                End Set
            End Property

            Private mNode As XmlElement
            Public Property pNode() As XmlElement
                Get
                    Return mNode
                End Get
                Set(ByVal Value As XmlElement)
                    mNode = Value
                End Set
            End Property

            Public ReadOnly Property pTrueNode() As XmlElement
                Get
                    If mNode Is Nothing Then
                        Return Nothing
                    End If
                    If mNode.Name = "bi:idptr" Then
                        Dim OK As String = mNode.GetAttribute("key")
                        Dim key2 As String() = OK.Split(CChar(":"))
                        Dim xpath As String
                        If key2(1) <> String.Empty Then
                            'Fix 855165 issue 1
                            ' key contains ':' ..  then need to replace that only that part after typename
                            Dim part2 As String = key2(1)
                            Dim int As Integer
                            If key2.Length > 2 Then
                                For int = 2 To key2.Length - 1
                                    part2 = part2 & ":" & key2(int)
                                Next
                            End If
                            'End Fix 855165 issue 1
                            xpath = ".//bi:" & key2(0) & "[@name='" & EscapingServices.HTMLAttributeEncode(part2) & "']"
                        Else
                            ' PACKIT CASE ..
                            xpath = ".//bi:" & key2(0)
                        End If
                        Dim foundNode As XmlElement
                        Try
                            foundNode = mNode.SelectSingleNode(xpath, BINamespaceManager.xmlnsmgr)
                        Catch ex As Exception
                            Log.Debug.Fail("OBJECT NOT FOUND !")
                            Log.Push("Unable to find object in " & mNode.OuterXml)
                            Return mNode
                        End Try
                        If foundNode Is Nothing Then
                            Log.Debug.Fail("OBJECT NOT FOUND !")
                            Log.Push("Unable to find object in " & mNode.OuterXml)
                            Return mNode
                        End If
                        Return foundNode
                    End If
                    Return mNode
                End Get
            End Property


            Private mHTMLTag As String
            Friend Property HTMLTag() As String
                Get
                    Return mHTMLTag
                End Get
                Set(ByVal Value As String)
                    mHTMLTag = Value
                End Set
            End Property
        End Class

        Friend Class AccessPtrCollection
            Inherits System.Collections.Specialized.NameObjectCollectionBase
            Private _de As New System.Collections.DictionaryEntry()

#Region ".Net Boilerplate Code"
            ' Default constructor, which simply calls the base constructor.
            Public Sub New()
                MyBase.New()
            End Sub

            Public Sub New(ByVal d As System.Collections.IDictionary, ByVal bReadOnly As Boolean)
                MyBase.New()
                Dim e As System.Collections.IDictionaryEnumerator = d.GetEnumerator
                While e.MoveNext
                    Dim de As System.Collections.DictionaryEntry = e.Current
                    MyBase.BaseAdd(de.Key, de.Value)
                End While
                Me.IsReadOnly = bReadOnly
            End Sub

            Default Public ReadOnly Property Item(ByVal index As Integer) As System.Collections.DictionaryEntry
                Get
                    _de.Key = MyBase.BaseGetKey(index)
                    _de.Value = MyBase.BaseGet(index)
                    Return _de
                End Get
            End Property

            ' The Item property overload.
            Default Friend Property Item(ByVal key As String) As AccessPtr
                Get
                    Return CType(MyBase.BaseGet(key), AccessPtr)
                End Get
                Set(ByVal Value As AccessPtr)
                    MyBase.BaseSet(key, Value)
                End Set
            End Property

            Public ReadOnly Property AllKeys() As String()
                Get
                    Return MyBase.BaseGetAllKeys
                End Get
            End Property

            Public ReadOnly Property AllValues() As Array
                Get
                    Return MyBase.BaseGetAllValues
                End Get
            End Property

            Public ReadOnly Property AllStringValues() As String()
                Get
                    Return CType(MyBase.BaseGetAllValues(System.Type.GetType("System.String")), String())
                End Get
            End Property

            Public ReadOnly Property HasKeys() As Boolean
                Get
                    Return MyBase.BaseHasKeys
                End Get
            End Property


            ' Methods
            Friend Sub Add(ByVal key As String, ByVal value As AccessPtr)
                MyBase.BaseAdd(key, value)
            End Sub

            Friend Sub Remove(ByVal key As String)
                MyBase.BaseRemove(key)
            End Sub

            Public Sub Remove(ByVal index As Integer)
                MyBase.BaseRemoveAt(index)
            End Sub

            Public Sub Clear()
                MyBase.BaseClear()
            End Sub
#End Region
        End Class
    End Class
#End Region

    '====== OBJECT KEYs ===================================
    Private mObjectKeys As New ObjectKeyAccess

    '====== HTML DOC  ===================================
    Private mHTMLDocument As IHTMLDocument2     ' Pointer to current htmlpage .. 
    Private mSkip As Boolean = False

    '====== Events  ===================================

    Friend Event ItemsRemoved As IWADAlternativeTemplateRepresentation.ItemsRemovedEventHandler
    Friend Event ItemRemoved As IWADAlternativeTemplateRepresentation.ItemRemovedEventHandler
    Friend Event DataprovidersRemoved As IWADAlternativeTemplateRepresentation.DataprovidersRemovedEventHandler
    Friend Event DataproviderRemoved As IWADAlternativeTemplateRepresentation.DataproviderRemovedEventHandler

    Private iAlwaysInsertOnTop As Boolean = True

    ' Implement something to make our interface happy ..
    '<summary>preparation for "new" implementation of ItemReader/ItemWritter for broken template...
    '</summary>
    Public ReadOnly Property BIXML() As BExXMLDoc Implements IWADAlternativeTemplateRepresentation.BIXML
        Get
            Return Me.Extracts
        End Get
    End Property

    Public Function GetItem(ByVal iKey As String) As System.Xml.XmlElement Implements IWADAlternativeTemplateRepresentation.GetItem
        Dim idptr As XmlElement
        Dim xs As XmlNode

        If iKey = "TEMPLATE_PARAMETERS" Or iKey = "TEMPLATE_PARAMETERS" Then
            Return CType(Me.Extracts.SelectSingleNode("//bi:item[@type='TEMPLATE_PARAMETERS']", BINamespaceManager.xmlnsmgr), XmlElement)
        End If

        ' Query at Access pointer
        Dim ac As ObjectKeyAccess.AccessPtr = mObjectKeys.getAccessPtr("item:" + iKey)


        If Not (ac Is Nothing) Then

            If Not (ac.pNode Is Nothing) Then
                Return ObjectKeyAccess.AccessPtrToXMLNode(ac)
            ElseIf ac.ObjectMasterLocation = ObjectKeyAccess.AccessPtr.EnumMasterLocation.InExtracts Then
                Log.Debug.Fail("unassigned object?")
                Log.Push("should not happen")
            Else
                Return Nothing
            End If
        End If

        ' do the query
        idptr = Me.Extracts.SelectSingleNode("//bi:item[@type='" + iKey + "']", BINamespaceManager.xmlnsmgr)
        Return idptr

    End Function

    '<summary>Add mapped items of type Webitem, which are part of is this template/extract
    ' <param name="iNode">tell</param> -returns
    '<returns>nodelis</returns>
    '</summary>>
    Public Function getDataProviders() As XmlNodeList
        Log.Debug.Assert(Not (Me.Extracts Is Nothing), "No information provided")
        If Me.Extracts Is Nothing Then
            Return Nothing
        Else
            Return Extracts.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
        End If
    End Function


#Region "Template <--> Noded XML version"

    Private Function GetHTMLIDxml(ByVal iid As String) As String
        Dim img As IHTMLElement
        Dim attrval As String
        img = CType(HTMLDocument, IHTMLDocument3).getElementById(iid)
        attrval = CStr(CType(img.getAttribute("SAPBWPACK", 0), IHTMLDOMAttribute).nodeValue)

        Return EscapingServices.DecStringUTF7(attrval)

    End Function

    Public Function GetItemLocking(ByVal iKey As String) As System.Xml.XmlElement Implements IWADAlternativeTemplateRepresentation.GetItemLocking

    End Function

    Private Sub UnLockItem(ByVal iXMLNode As XmlElement) Implements IWADAlternativeTemplateRepresentation.UnLockItem

    End Sub

    Private Sub UnLockItemUpdating(ByVal iXMLNode As XmlElement) Implements IWADAlternativeTemplateRepresentation.UnLockItemUpdating

    End Sub

    Friend Sub renameItem(ByVal iMItemNode As XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String) Implements IWADAlternativeTemplateRepresentation.renameItem
        Log.Push("$RenameItem: " & iOldTechName & " -> " & iNewTechName)
        Dim ac As ObjectKeyAccess.AccessPtr
        Dim htmx As IHTMLElement
        Dim defup As Boolean
        Dim defup2 As Boolean
        If iMItemNode.GetAttribute(cNameID) <> iNewTechName Then
            ' Mass update .. 
            'ONLY set "NewName"
            If TypeOf (iMItemNode.OwnerDocument) Is BExXMLDoc Then
                defup2 = CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = True
            End If
            iMItemNode.SetAttribute(cNameID, iNewTechName)
            If TypeOf (iMItemNode.OwnerDocument) Is BExXMLDoc Then
                CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = defup2
            End If
        End If

        ' STEP 1 .. Remove old key from 
        ac = mObjectKeys.getAccessPtr("item:" + iOldTechName)
        If ac Is Nothing Then    ' Rename called twice ..
            ac = mObjectKeys.getAccessPtr("item:" + iNewTechName)
            If Not (ac Is Nothing) Then
                Log.Debug.Fail("$Rename called multiple/nonqunique? target key already present! " + iNewTechName + "(Old=" + iOldTechName + ")")
                Exit Sub
            Else
                Log.Debug.Fail("$Unable to obtain item with old name " + iOldTechName)
                Exit Sub
            End If
        Else
            ' do the stuff
            If ac.HTMLID <> String.Empty Then
                htmx = CType(HTMLDocument, IHTMLDocument3).getElementById(ac.HTMLID)

                UpdateItemAfterInjectionReturningKey(iMItemNode, htmx)
            Else
                mObjectKeys.updateObjectKey(ac, iOldTechName, iNewTechName)
            End If
        End If
        If TypeOf (iMItemNode.OwnerDocument) Is BExXMLDoc Then
            defup = CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress
            CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = True
        End If

        ac.pNode.SetAttribute("key", iMItemNode.LocalName + ":" + iNewTechName)
        If Not (ac.pNode.FirstChild Is Nothing) Then
            If ac.pNode.FirstChild.LocalName = "img" OrElse ac.pNode.FirstChild.LocalName = "div" Then
                CType(ac.pNode.FirstChild, XmlElement).SetAttribute("key", iMItemNode.LocalName + ":" + iNewTechName)
            End If
        End If
        If TypeOf (iMItemNode.OwnerDocument) Is BExXMLDoc Then
            CType(iMItemNode.OwnerDocument, BExXMLDoc).MassUpdateInProgress = defup
        End If

    End Sub


    Private Function removeMItem(ByVal iMItemNode As XmlElement) As Boolean Implements IWADAlternativeTemplateRepresentation.removeMItem
        Log.Push("$Remove MItem: " + iMItemNode.OuterXml)
        Dim ac As ObjectKeyAccess.AccessPtr
        Dim bi As Boolean
        Dim iname2 As String = iMItemNode.GetAttribute(cNameID)
        If iname2.IndexOf("?") > -1 Then
            Message.MsgBox(WADR3Text.WADText("697", "This Web Item or Data Provider cannot be removed, because its name is incorrect.") + vbCrLf + WADR3Text.WADText("698", "Please corect the name in XHTML view."))
            Return False
        End If

        'REMOVE MITEM WITHOUT DOING TOO MUCH
        Dim ownerDoc As BExXMLDoc = Nothing
        If TypeOf (iMItemNode.OwnerDocument) Is BExXMLDoc Then
            ownerDoc = CType(iMItemNode.OwnerDocument, BExXMLDoc)
            bi = ownerDoc.MassUpdateInProgress
            ownerDoc.MassUpdateInProgress = True
        End If

        Dim pnode As XmlElement = CType(iMItemNode.ParentNode, XmlElement)

        iMItemNode.ParentNode.RemoveChild(iMItemNode)
        If Not (ownerDoc Is Nothing) Then
            ownerDoc.MassUpdateInProgress = bi
        End If

        ac = mObjectKeys.getAccessPtr(iMItemNode.LocalName + ":" + iname2)
        If ac Is Nothing Then
            ' -TEMPLATE_PARAMETERS Remove by KEY
            ac = mObjectKeys.getAccessPtr("data_provider:" + iname2)
            If Not (ac Is Nothing) Then
                Log.Debug.Fail("$ Attempt to remove unknown mitem! " + iname2)
            End If
            ' Object not present , no problem
            Return True
        End If
        If ac.HTMLID <> String.Empty Then
            Dim img As IHTMLElement
            img = CType(HTMLDocument, IHTMLDocument3).getElementById(ac.HTMLID)

            If Not (img Is Nothing) Then
                CType(img, IHTMLDOMNode).parentNode.removeChild(CType(img, IHTMLDOMNode))
            End If
        End If
        mObjectKeys.Remove(ac.ObjectKey)

        If pnode.LocalName = "idptr" Then
            Log.Debug.Assert(pnode.ChildNodes.Count = 0)
            Log.Debug.Assert(pnode.GetAttribute("id") = ac.HTMLID)
            pnode.ParentNode.RemoveChild(pnode)
        End If
        Return True


    End Function

    Public Sub OverwriteItem(ByVal iXMLNode As XmlElement, ByVal iKey As String) Implements IWADAlternativeTemplateRepresentation.OverwriteItem
        Log.Push("$OverwriteItem " + iKey)
        Dim acptr As ObjectKeyAccess.AccessPtr
        ' obtain the item
        acptr = mObjectKeys.getAccessPtr("item:" + iKey)
        Dim img As IHTMLElement
        Dim outhtml As String
        If acptr Is Nothing Then
            If iXMLNode Is Nothing Then
                Exit Sub
            Else
                Log.Debug.Fail("$Unable to obtain item " + iKey)
                Exit Sub
            End If
        End If
        ' do the stuff
        If acptr.HTMLID <> String.Empty Then

            If Not (HTMLDocument Is Nothing) Then
                img = CType(HTMLDocument, IHTMLDocument3).getElementById(acptr.HTMLID)
                If Not (img Is Nothing) Then

                    outhtml = EscapingServices.EncStringUTF7(iXMLNode.OuterXml)
                    img.setAttribute("SAPBWPACK", outhtml, 1)
                End If
            Else
                Log.Trace.Fail("HTMLDocument is Nothing")
            End If

        End If
    End Sub

    Public Sub ResizeItem(ByVal iKey As String, ByVal iNewWidth As Integer, ByVal iNewHeight As Integer) Implements IWADAlternativeTemplateRepresentation.ResizeItem
        'Iterate through key
        Log.Push("$Resize Item  " & iKey & iNewWidth.ToString & iNewHeight.ToString)
        Dim acptr As ObjectKeyAccess.AccessPtr
        acptr = mObjectKeys.getAccessPtr("item:" & iKey)
        If acptr Is Nothing Then
            Log.Debug.Fail("$Unable to obtain item " & iKey)
            Exit Sub
        End If
        Dim img As IHTMLElement
        If acptr.HTMLID <> String.Empty Then
            If Not (HTMLDocument Is Nothing) Then
                img = CType(HTMLDocument, IHTMLDocument3).getElementById(acptr.HTMLID)
                If Not (img Is Nothing) Then
                    If isWithinTnT(img) Then
                        Exit Sub
                    End If
                    If iNewWidth >= 0 Then
                        'do width
                        HTMLDOMServices.SetAttributeSafeString(img, "width", iNewWidth.ToString)
                        HTMLDOMServices.SetAttributeSafeString(img, "owidth", iNewWidth.ToString)
                        img.style.width = iNewWidth
                    End If
                    If iNewHeight >= 0 Then
                        ' do height
                        HTMLDOMServices.SetAttributeSafeString(img, "height", iNewHeight.ToString)
                        HTMLDOMServices.SetAttributeSafeString(img, "oheight", iNewHeight.ToString)
                        img.style.height = iNewHeight
                    End If
                    If iNewHeight >= 0 OrElse iNewWidth >= 0 Then
                        Dim oresult As Boolean
                        oresult = WADPreviewImageGeneration.MakeLayoutImage(img, True)
                        If oresult = True Then
                            'If we throw away the image, then have to worry about
                            'resizing the parent too
                            ResizeParentRecursive(img)

                        End If
                    End If
                Else
                    Log.Trace.Fail("lel is Nothing")
                End If
            Else
                Log.Trace.Fail("mHTMLDocument is Nothing")

            End If
        End If
    End Sub

    '<summary>when an item is resized, the containing div may also be resized
    ' <param name="iElement">if this is an ancestor of a div, then this div can
    ' be resized recursively, which means that all of its ancestors will also be resized if the
    ' div has expanded .... </param> -returns
    '<returns>none</returns>
    '</summary>>
    Public Sub ResizeParentRecursive(ByVal iElement As IHTMLElement) Implements IWADAlternativeTemplateRepresentation.ResizeParentRecursive
        'HACK TO DISABLE RECURSION
        If mSkip Then
            Exit Sub
        End If
        If iElement Is Nothing Then
            Exit Sub
        End If
        Try
            Dim childid As String
            childid = ""
            If TypeOf iElement Is IHTMLImgElement Then
                ResizeParentRecursiveOuter(CType(iElement, IHTMLDOMNode).parentNode)
                Exit Sub
            ElseIf TypeOf iElement Is IHTMLDivElement Then 'if this is a div then the div itself is the id
                Dim sres As Boolean
                sres = WADPreviewImageGeneration.MakeLayoutImage(iElement, True)
                ResizeParentRecursiveOuter(CType(iElement, IHTMLDOMNode).parentNode)
            End If
        Catch ex As Exception
            ' no error handling implemented
            Log.Debug.Exception(ex)
        End Try
    End Sub

    Public Sub ResizeParentRecursiveOuter(ByVal iElement As IHTMLElement)
        If iElement Is Nothing Then
            Exit Sub
        End If
        Try
            Dim sres As Boolean
            Dim childid As String
            childid = ""
            If TypeOf iElement Is IHTMLImgElement Then
                ResizeParentRecursive(CType(iElement, IHTMLDOMNode).parentNode)
                Exit Sub
            ElseIf TypeOf iElement Is IHTMLDivElement Then 'if this is a div then the div itself is the id
                sres = WADPreviewImageGeneration.MakeLayoutImage(iElement, True)
                If sres = True Then
                    ResizeParentRecursive(CType(iElement, IHTMLDOMNode).parentNode)

                End If
            End If
        Catch ex As Exception
            ' no error handling implemented
            Log.Debug.Exception(ex)
        End Try
    End Sub

    ' Externalize to public 
    Public Shared Function isWithinTnT(ByVal iEl As IHTMLElement) As Boolean
        Return WADPreviewImageGeneration.isWithinTnT(iEl)
    End Function

    Public Function GetItemListDoc(ByVal iHierarchical As Boolean) As XmlDocument Implements IWADAlternativeTemplateRepresentation.GetItemListDoc
        Log.Debug.Assert(Not (iHierarchical), "NIY")
        Dim defkey As Object
        Dim refobject As XmlDocument
        Dim iXREF As String
        Dim refxidptr As XmlNode
        Dim defref As XmlElement
        Dim type As String, tec As String, dtype As String
        ' Create localized copy 
        ' create an access pointer to speed up rebuild
        refobject = New BExXMLDoc
        refobject.LoadXml("<bi:BIOBJECTS schematypesfn='SchemaTypes.xml' CONTEXTBWURI='' xmlns:bi='http://xml.sap.com/2005/01/bi/wad/bisp'  />")
        For Each defkey In mObjectKeys.mAccessTable.Keys
            iXREF = CStr(defkey)
            Dim ac As ObjectKeyAccess.AccessPtr
            ac = mObjectKeys.getAccessPtr(iXREF)

            Select Case ac.ObjectType
                Case ObjectKeyAccess.EnumObjectType.ITEM
                    refxidptr = refobject.CreateElement("bi", "item", "http://xml.sap.com/2005/01/bi/wad/bisp")
                    refobject.DocumentElement.AppendChild(refxidptr)
                    defref = CType(refxidptr, XmlElement)
                    defref.SetAttribute(cNameID, ac.pTrueNode.GetAttribute(cNameID))
                    tec = ac.pTrueNode.GetAttribute("type")
                    defref.SetAttribute("type", tec)
                    defref.SetAttribute("icongif", "MDITEM/" & tec & "/" & tec & "_ICON.gif")
                Case ObjectKeyAccess.EnumObjectType.DATA_PROVIDER
                    refxidptr = refobject.CreateElement("bi", "data_provider", "http://xml.sap.com/2005/01/bi/wad/bisp")
                    refobject.DocumentElement.AppendChild(refxidptr)
                    defref = CType(refxidptr, XmlElement)
                    defref.SetAttribute(cNameID, ac.pTrueNode.GetAttribute(cNameID))
                    dtype = ac.pTrueNode.GetAttribute("type")
                    defref.SetAttribute("type", dtype)
                    defref.SetAttribute("icongif", "MDITEM/" & dtype & "/" & dtype & ".gif")
                Case ObjectKeyAccess.EnumObjectType.COMMAND
                Case ObjectKeyAccess.EnumObjectType.SCRIPT
                Case ObjectKeyAccess.EnumObjectType.UNKNOWN
                    Log.Trace.Fail("Unknown Object Type !!! ")
                Case Else
                    Log.Trace.Fail("Unknown Object Type !!! ")
            End Select
        Next
        Return refobject
    End Function

    Public Sub AlignNodes()
        Dim defkey As Object
        Dim keyname As String
        Dim iXREF As String
        Dim ac As ObjectKeyAccess.AccessPtr
        Dim imgexists As Boolean
        Dim foundkeys As ArrayList
        Dim removedkeys As ArrayList
        Dim rc As String
        Dim traceindex As Integer
        Dim acptr As ObjectKeyAccess.AccessPtr
        Dim img As IHTMLElement
        Dim fex As System.Exception

        Dim tdir As String
        tdir = GetUniqueTraceDir("AlignNodes")
        traceindex = 1
        If TrcApp.TraceVerbose Then
            Try
                StringToFile(tdir & "\" & CStr(0) & "_INITIAL.html", CType(Me.HTMLDocument, IHTMLDocument3).documentElement.outerHTML)
            Catch ex As Exception
                Log.Debug.Exception(ex)
            End Try
        End If
        For Each defkey In mObjectKeys.mAccessTable.Keys
            keyname = CStr(defkey)
            '
            ac = mObjectKeys.getAccessPtr(keyname)
            Select Case ac.ObjectType

                Case ObjectKeyAccess.EnumObjectType.ITEM
                    With ac
                        If .HTMLID <> String.Empty AndAlso .HTMLTag <> String.Empty Then
                            If Not (HTMLDocument Is Nothing) Then
                                img = CType(HTMLDocument, IHTMLDocument3).getElementById(.HTMLID)
                                If Not (img Is Nothing) Then
                                    Log.Push(Log.Level.DebugInfo, " present: " + .HTMLID + " - " + .ObjectKey + " " + .ObjectMasterLocation.ToString)
                                Else
                                    Log.Push(Log.Level.DebugInfo, " Missing? " + .HTMLID + " - " + .ObjectKey + " " + .ObjectMasterLocation.ToString)
                                    If TrcApp.TraceVerbose Then
                                        Try
                                            StringToFile(tdir & "\" & CStr(traceindex) & "_" & .HTMLID.Replace(":", "_") & ".html", CType(Me.HTMLDocument, IHTMLDocument3).documentElement.outerHTML)
                                        Catch ex As Exception
                                            Log.Debug.Exception(ex)
                                        End Try
                                    End If
                                    If foundkeys Is Nothing Then
                                        foundkeys = New ArrayList
                                    End If
                                    foundkeys.Add(ac)
                                End If
                            Else
                                Log.Trace.Fail("HTMLDocument is Nothing")
                            End If
                        End If
                    End With

                Case ObjectKeyAccess.EnumObjectType.DATA_PROVIDER
                    With ac
                        If .HTMLID <> String.Empty AndAlso .HTMLTag <> String.Empty Then
                            If Not (HTMLDocument Is Nothing) Then
                                img = CType(HTMLDocument, IHTMLDocument3).getElementById(.HTMLID)
                                If Not (img Is Nothing) Then
                                    Log.Push(Log.Level.DebugInfo, " present: " + .HTMLID + " - " + .ObjectKey + " " + .ObjectMasterLocation.ToString)
                                Else
                                    If removedkeys Is Nothing Then
                                        removedkeys = New ArrayList
                                    End If
                                    removedkeys.Add(ac)
                                End If
                            End If
                        End If
                    End With
            End Select
            traceindex += 1
        Next

        Try
            ' Realign elements .. so far xml is aligned, html is not .. 

            If Not (foundkeys Is Nothing) Then
                For Each acptr In foundkeys
                    mObjectKeys.Remove(acptr.ObjectKey)
                    If Not (acptr.pNode Is Nothing) Then
                        acptr.pNode.ParentNode.RemoveChild(acptr.pNode) ' remove node 
                        iXREF = acptr.pNode.GetAttribute(cNameID)
                    End If
                    If iXREF Is Nothing OrElse iXREF.Equals(String.Empty) Then

                        rc = acptr.pNode.GetAttribute("key")
                        If Not rc Is Nothing AndAlso Not rc.Equals(String.Empty) AndAlso rc.StartsWith("item:") AndAlso rc.Length >= 5 Then
                            iXREF = rc.Substring(5, rc.Length - 5)
                        End If
                    End If
                    RaiseEvent ItemRemoved(iXREF)
                    acptr.pNode = Nothing

                Next
                RaiseEvent ItemsRemoved()
            End If
        Catch ex As Exception
            Log.Debug.Exception(ex)
        End Try

        If Not (removedkeys Is Nothing) Then
            For Each acptr In removedkeys
                mObjectKeys.Remove(acptr.ObjectKey)
                If Not (acptr.pNode Is Nothing) Then
                    acptr.pNode.ParentNode.RemoveChild(acptr.pNode) ' remove node 
                    iXREF = acptr.pNode.GetAttribute(cNameID)
                End If
                If iXREF Is Nothing OrElse iXREF.Equals(String.Empty) Then

                    rc = acptr.pNode.GetAttribute("key")
                    If Not rc Is Nothing AndAlso Not rc.Equals(String.Empty) AndAlso rc.StartsWith("data_provider:") AndAlso rc.Length >= 14 Then
                        iXREF = rc.Substring(14, rc.Length - 14)
                    End If
                End If
                RaiseEvent DataproviderRemoved(iXREF)
                acptr.pNode = Nothing
            Next
            RaiseEvent DataprovidersRemoved()
        End If

    End Sub


    Public Shared Function RetrieveBiXmlDp(ByVal iImg As IHTMLElement) As XmlElement
        Dim Doc As XmlDocument
        Dim attr As Object
        Dim attrval As String
        Dim lel As IHTMLElement
        Dim docRet As XmlDocument

        lel = iImg
        attr = lel.getAttribute("SAPBWPACK", 0)
        If attr Is Nothing Then
            Return Nothing
        ElseIf TypeOf attr Is System.DBNull Then
            Return Nothing
        End If
        attrval = CStr(lel.getAttribute("SAPBWPACK", 0))
        attrval = EscapingServices.DecStringUTF7(attrval)
        Doc = New BExXMLDoc
        ' We should let INject take care of that .. in F 
        docRet = WADsBIXDoc.LoadXMLForcingNamespaces(attrval)
        Return docRet.DocumentElement

    End Function
    Public Function ContainsPointerForObject(ByVal iImg As IHTMLElement) As Boolean
        Log.Debug.Fail("implemneted, but did not work as designed.. objects are not deleted from layout any more..")
    End Function

    Public Function ContainsObject(ByVal iImg As IHTMLElement, ByVal iCheckParent As Boolean) As Boolean
        Log.Debug.Fail("implemneted, but did not work as designed.. objects are not deleted from layout any more..")
    End Function
    Public Function RepositionObject(ByVal iImg As IHTMLElement) As XmlElement

    End Function
    Public Function InjectandAssignItem(ByVal iImg As IHTMLElement) As XmlElement
        Dim defref As System.Xml.XmlDocument
        Dim acc As ObjectKeyAccess.AccessPtr

        Try
            Dim attrval As String

            attrval = CStr(iImg.getAttribute("SAPBWPACK", 0))
            attrval = EscapingServices.DecStringUTF7(attrval)

            defref = New BExXMLDoc
            ' We should let INject take care of that .. in F 
            defref = WADsBIXDoc.LoadXMLForcingNamespaces(attrval)
            Dim iXREF As String = Nothing
            GetFirstParentItemOrNothing(iImg, iXREF)
            Dim slist As XmlNodeList = Nothing
            If Not (iXREF Is Nothing) Then
                slist = Me.Extracts.DocumentElement.SelectNodes(iXREF, BINamespaceManager.xmlnsmgr)
            End If
            Dim targetele, xs As XmlNode
            targetele = Nothing
            If iAlwaysInsertOnTop = False AndAlso Not (slist Is Nothing) AndAlso slist.Count <> 0 Then
                If slist.Count = 1 Then
                    targetele = Me.Extracts.DocumentElement.SelectSingleNode(iXREF, BINamespaceManager.xmlnsmgr)
                ElseIf slist.Count > 1 Then
                    Log.Debug.Fail("too many matches, probably more items with same name attribute")
                    targetele = Me.Extracts.DocumentElement
                End If
            Else
                targetele = Me.Extracts.DocumentElement
            End If
            Dim xbb As BExXMLDoc
            xbb = New BExXMLDoc
            xbb.LoadXml(defref.OuterXml)

            If iAlwaysInsertOnTop = False Then
                xbb.DocumentElement.SetAttribute(cNameID, WADsBIXDoc.GenerateInitialName(Me.Extracts, WADsBIXDoc.EnumNameType.item, xbb.DocumentElement.GetAttribute("type")))

                Dim argl As BExXSLTArgumentList = New BExXSLTArgumentList
                argl.AddParam("WADMDLANG", ResolveFilename(WADDirectories.WADMDLANG))
                xbb = xbb.TransformByRule(rules.Template2LayoutView.rule, argl)
            End If

            xs = Me.Extracts.ImportNode(xbb.DocumentElement, True)
            xs = targetele.InsertAfter(xs, Nothing)
            If iAlwaysInsertOnTop = False Then
                xs = xs.SelectSingleNode("descendant::bi:item", BINamespaceManager.xmlnsmgr)
            End If

            Log.Debug.Assert(Not (xs Is Nothing))

            Dim dpguid As String
            Dim iHTMLXref As String
            dpguid = BExGUID.GetGuid25
            iHTMLXref = "SAPBWID:item:" & dpguid
            iXREF = "item:" & dpguid
            'Update Keys
            acc = New ObjectKeyAccess.AccessPtr(ObjectKeyAccess.AccessPtr.EnumMasterLocation.InExtracts, iXREF, iHTMLXref, iImg.tagName.ToLower, ObjectKeyAccess.EnumObjectType.ITEM)
            ' other properties externally defined ..
            CType(xs, XmlElement).SetAttribute(cNameID, dpguid)
            acc.pNode = CType(xs, XmlElement)
            mObjectKeys.addAccessPtr(acc)
            ' end update keys 
            'IMPORTANT MUST set ID .. so ...
            iImg.id = iHTMLXref

            Return acc.pNode
        Catch ex As Exception
            Log.Trace.Exception(ex, "insertion of web item failed")
        End Try

    End Function

    ' ITERATE FROM iNode down until first parent with @name , return !the first one!
    Private Sub GetFirstParentItemOrNothing(ByVal iNode As IHTMLElement, ByRef iXREF As String)
        Dim lparentNode As IHTMLElement
        Dim defref As XmlDocument

        Dim j As String
        Dim iref As XmlNode
        Try

            lparentNode = iNode.parentElement
            If lparentNode Is Nothing Then
                iXREF = Nothing
                Exit Sub
            End If
            If TypeOf lparentNode Is HTMLDivElementClass AndAlso lparentNode.getAttribute("SAPBWPACK", 0) IsNot System.DBNull.Value Then
                ' find data provider ... 
                j = CStr(lparentNode.getAttribute("SAPBWPACK", 0))
                j = EscapingServices.DecStringUTF7(j)
                defref = New BExXMLDoc
                ' We should let INject take care of that .. in F 
                defref = WADsBIXDoc.LoadXMLForcingNamespaces(j)
                iref = defref.DocumentElement
                iXREF = "//" & iref.Name & "[@type='" & iref.Attributes.GetNamedItem("type").Value & "' and " & " @name='" & iref.Attributes.GetNamedItem(cNameID).Value & "']"
            Else
                GetFirstParentItemOrNothing(lparentNode, iXREF)
            End If
        Catch ex As Exception
            Log.Debug.Exception(ex)
            iXREF = Nothing
        End Try
    End Sub

    Private Sub GetFirstParentItemOrNothing(ByVal iNode As XmlNode, ByRef iXREF As String)
        Dim lparentNode As XmlNode

        Dim iref As XmlNode
        Try

            lparentNode = iNode.ParentNode
            If lparentNode Is Nothing Then
                iXREF = Nothing
                Exit Sub
            End If
            If lparentNode.Name = "bi:item" Then
                iref = lparentNode
                iXREF = "//" & iref.Name & "[@type='" & iref.Attributes.GetNamedItem("type").Value & "' and " & " @name='" & iref.Attributes.GetNamedItem(cNameID).Value & "']"
            Else
                GetFirstParentItemOrNothing(lparentNode, iXREF)
            End If
        Catch ex As Exception
            Log.Debug.Exception(ex)
            iXREF = Nothing
        End Try

    End Sub

    Public Function UpdateItemAfterInjectionReturningKey(ByVal iNode As XmlElement, ByVal iImg As IHTMLElement) As String
        Dim attributeString As String, attributeStringenc As String, acckey As String
        Dim acc As ObjectKeyAccess.AccessPtr
        attributeString = iNode.OuterXml
        attributeStringenc = EscapingServices.EncStringUTF7(attributeString)
        iImg.setAttribute("SAPBWPACK", attributeStringenc, 1)

        If TypeOf iImg Is IHTMLImgElement Then
            CType(iImg, IHTMLImgElement).alt = iNode.GetAttribute(cNameID)
            CType(iImg, IHTMLImgElement2).longDesc = "Item " + iNode.GetAttribute(cNameID)
        Else
            iImg.setAttribute("alt", iNode.GetAttribute("type"), 1)
        End If
        iImg.title = iNode.GetAttribute(cNameID)

        iImg.setAttribute(cNameID, iNode.GetAttribute(cNameID), 1)
        iImg.setAttribute("text0", iNode.GetAttribute(cNameID), 1)

        acckey = iNode.LocalName + ":" + iNode.GetAttribute(cNameID)
        iImg.setAttribute("key", acckey, 1)
        acc = mObjectKeys.getAccessPtrByHTMLID(iImg.id)

        'Make sure ObjectKeys knows about the object
        mObjectKeys.updateObjectKey(acc, acc.ObjectKey, acckey)
        WADPreviewImageGeneration.MakeLayoutImage(iImg, True)
        Return acckey
    End Function

    Private Sub Update_Parameterset(ByVal sender As Object, ByVal iNewParameterset As BExXMLDoc, ByVal iDocument As IHTMLDocument)
        Dim s As String
        Dim lItem As Object
        s = CType(iNewParameterset.SelectSingleNode("bi:parameterset/bi:*[1]", BINamespaceManager.xmlnsmgr), XmlElement).GetAttribute(cNameID)
        HTMLDOMServices.SetAttributeSafeString(lItem, "SAPBWPACK", EscapingServices.EncStringUTF7(CType(iNewParameterset.SelectSingleNode("bi:parameterset/bi:*[1]", BINamespaceManager.xmlnsmgr), XmlElement).OuterXml))
    End Sub

    Private mLastParsedHTML As String

    ' Find keys that are missing .. and then iterate through document to find the missing elements 
    Public Function IsPresentItem(ByVal iMDKey As String) As Boolean
        Dim ps As ObjectKeyAccess.AccessPtr
        ps = mObjectKeys.getAccessPtr(iMDKey)
        If ps Is Nothing Then
            Return False
        Else
            Return True
        End If
    End Function

    Public Function MDItemKeyFromHTMLKey(ByVal iHTMLID As String) As String
        If mObjectKeys Is Nothing Then
            Return String.Empty
        Else
            Return mObjectKeys.MDItemKeyfromHTMLID(iHTMLID)
        End If
    End Function

    Private Sub OnTemplateChanged()
    End Sub

#Region " BACKWARDS REFERENCES ... MUST NOT BE KEPT, PROPERTIES MUST BE IMPLEMENTED PROPERLY "

    Public Event SplitTemplateChangedSplit As IWADAlternativeTemplateRepresentation.SplitTemplateChangedSplitEventHandler Implements IWADAlternativeTemplateRepresentation.SplitTemplateChangedSplit

    Protected oHTMLText As String
    Public Property HTMLText() As String
        Get
            Return oHTMLText
        End Get
        Set(ByVal Value As String)
            oHTMLText = Value
        End Set
    End Property


    Public Property HTMLDocument() As IHTMLDocument2
        Get
            Return mHTMLDocument
        End Get
        Set(ByVal Value As IHTMLDocument2)
            mHTMLDocument = Value
        End Set
    End Property

    Private mExtracts As BExXMLDoc

    Public Property Extracts() As BExXMLDoc
        Get
            Return mExtracts
        End Get
        Set(ByVal Value As BExXMLDoc)
            mExtracts = Value
        End Set
    End Property

    Public Function IsXMLDoc(ByVal iXMLDocTest As XmlDocument) As Boolean Implements IWADAlternativeTemplateRepresentation.IsXMLDoc
        If iXMLDocTest Is Me.Extracts Then
            Return True
        End If
        Return False
    End Function

    Public Function injectMDItem(ByVal iItemNode As XmlElement) As XmlElement Implements IWADAlternativeTemplateRepresentation.injectMDItem
        Dim defin As XmlElement
        Dim defexc As XmlNode ' Exception Class
        Dim defdo As XmlNode
        Dim defdoc As XmlNode
        Dim defou As XmlNode
        Dim deftestX As Integer
        deftestX = If(iItemNode.LocalName = "data_provider" OrElse (iItemNode.LocalName = "item" AndAlso iItemNode.GetAttribute("type") = "TEMPLATE_PARAMETERS"), 1, 0)
        Log.Debug.Assert(deftestX <> 0)
        ' Clone NODE ?? 
        If iItemNode.NodeType = XmlNodeType.Document Then
            iItemNode = CType(iItemNode.FirstChild, XmlElement)
        End If

        Log.Push(Log.Level.DebugInfo, "$ Inject Node " & iItemNode.OuterXml)
        Log.Debug.Assert(Not (Me.Extracts Is Nothing), "Empty Src!")
        defin = CType(Me.Extracts.SelectSingleNode(".//bi:extractnew", BINamespaceManager.xmlnsmgr), XmlElement)
        If defin Is Nothing Then
            defin = CType(Me.Extracts.DocumentElement.FirstChild, XmlElement)
        End If
        defou = defin.OwnerDocument.ImportNode(iItemNode, True)
        defin.AppendChild(defou)
        ' Now do we do BIX objects .. 
        If defou.LocalName = "item" AndAlso CType(defou, XmlElement).GetAttribute("type") = "TEMPLATE_PARAMETERS" Then
            Dim lname As String  ' Item Name 
            Dim iHTMLXref As String
            Dim iXREF As String
            Dim acc As ObjectKeyAccess.AccessPtr
            lname = CType(defou, XmlElement).GetAttribute(cNameID)
            iHTMLXref = "SAPBWID:item:" & lname
            iXREF = "item:" & lname
            acc = New ObjectKeyAccess.AccessPtr(ObjectKeyAccess.AccessPtr.EnumMasterLocation.InExtracts, iXREF, iHTMLXref, "", ObjectKeyAccess.EnumObjectType.ITEM)
            acc.pNode = CType(defou, XmlElement)
            mObjectKeys.addAccessPtr(acc)
        End If
        ' DONE !!! 
        Return CType(defou, XmlElement)
    End Function

    '<summary>this is relly cheesy...needs better interpreting of bad template in future
    ' <param name="iHTMLXML">the html template which is used for the single user</param> -returns
    '<returns>this directly creates the "header" multidimensional elements in the extracts file,
    ' which are otherwise not included .. but referenced from the template containing the ods keys</returns>
    '</summary>>
    Public Sub SplitTemplate2XML(ByVal iHTMLXML As String, ByRef eXML As BExXMLDoc)
        iHTMLXML = PubSettings.AppSettings.MimeSyncSettings.MapMimes(iHTMLXML, False)

        Dim regComm As Text.RegularExpressions.Regex = New Text.RegularExpressions.Regex("<!--#SAPBWIID([^#]+)#-->")
        Log.Push("SplitTemplate2XML: ")
        If TrcApp.TraceVerbose Then
            Log.Push("Extracts: " + Extracts.ToIndentString)
            Log.Push("HTML Initial: " + iHTMLXML)
        End If

        'create argumentlist if neccessary
        Dim parguments As BExXSLTArgumentList
        Dim ExtractionView As BExXMLDoc
        'transform to layout view for extraction purposes
        'ect is not 2end with transform rule, as the parameters need to be in the namespace of this template,
        'which might not be known here..
        'transform to extract first to strip all unnecessary stuff, otherwise image mapping may run into trouble
        '(special characters at at for java script)
        Dim ect As BExXMLDoc = New BExXMLDoc(Extracts.DocumentElement)
        Dim oMatch As Text.RegularExpressions.Match = regComm.Match(iHTMLXML)
        While oMatch.Success
            Dim IID As String = oMatch.Groups(1).Value
            Dim refnode As XmlNode = ect.SelectSingleNode("//bi:idptr[@id='" & IID & "']", BINamespaceManager.xmlnsmgr)
            If Not (refnode Is Nothing) Then

                Dim x As String

                x = refnode.InnerXml

                iHTMLXML = iHTMLXML.Remove(oMatch.Index, oMatch.Length)
                iHTMLXML = iHTMLXML.Insert(oMatch.Index, x)

                If x.Length < 30 Then
                    ' Insert dummy image .. so correct item is removed from template first 
                    iHTMLXML = iHTMLXML.Insert(oMatch.Index, "<img SAPBWTEMP='DELTREE' src='this_image_should_never_appear_to.jpg' />")
                End If

                CType(refnode, XmlElement).SetAttribute("merged", "true")
                refnode.ParentNode.RemoveChild(refnode)
            Else
                iHTMLXML = iHTMLXML.Remove(oMatch.Index, oMatch.Length)
                iHTMLXML = iHTMLXML.Insert(oMatch.Index, "<img SAPBWTEMP='DELTREE' src='this_image_should_never_appear_to.jpg' />")
            End If
            oMatch = regComm.Match(iHTMLXML, oMatch.Index)
        End While

        ExtractionView = New BExXMLDoc

        If TrcApp.TraceVerbose Then
            Log.Push("Extracts Now: " + ect.ToIndentString)
            Log.Push("HTML Now: " + iHTMLXML)
        End If

        Dim laout As BExXMLDoc

        laout = ect.TransformByRule(rules.Template2LayoutViewExtract)

        Dim mbefore As Boolean
        mbefore = ExtractionView.MassUpdateInProgress
        'Safeguard that we do not want null information
        ExtractionView.MassUpdateInProgress = True
        ExtractionView.LoadXml(iHTMLXML)
        ExtractionView.UnPackXML()
        CleanseXML(ExtractionView)
        ExtractionView.TransformInplaceByRule(rules.LayoutView2Template)

        ' data providers held as images in the layout replace their counterparts in the template
        Dim dpPtrList As XmlNodeList
        Dim dpDone As ArrayList
        Dim ptrElement As XmlElement
        Dim ptrNode As XmlNode
        Dim dpElement As XmlElement
        Dim dpNode As XmlNode
        Dim targetNode As XmlNode
        Dim dpName As String
        dpPtrList = laout.SelectNodes("//bi:idptr[@ptrtype='HTML' and @type='data_provider' and @htmltag='img']", BINamespaceManager.xmlnsmgr)
        If Not (dpPtrList Is Nothing) AndAlso dpPtrList.Count <> 0 Then
            dpDone = New ArrayList
            For Each ptrNode In dpPtrList
                If TypeOf ptrNode Is XmlElement Then
                    ptrElement = CType(ptrNode, XmlElement)
                    dpNode = ptrElement.SelectSingleNode(".//bi:data_provider", BINamespaceManager.xmlnsmgr)
                    If TypeOf dpNode Is XmlElement Then
                        dpElement = CType(dpNode, XmlElement)
                        dpName = dpElement.GetAttribute(cNameID)
                        targetNode = ExtractionView.SelectSingleNode("//bi:data_provider[@name='" & dpName & "']", BINamespaceManager.xmlnsmgr)
                        If Not (targetNode Is Nothing) Then
                            BExXMLShared.replaceNode(targetNode, dpNode)
                        End If
                        dpDone.Add(ptrNode)
                    End If
                End If
            Next
            For Each ptrNode In dpDone
                ptrNode.ParentNode.RemoveChild(ptrNode)
            Next
            dpDone.Clear()
        End If

        parguments = New BExXSLTArgumentList


        Dim defwurl As String = laout.URN
        parguments.AddParam("EXTRACTFILE", defwurl)
        ExtractionView.TransformInplaceByRule(rules.LayoutView2TemplateMerge.rule, parguments)

        CleanseXML(ExtractionView)
        ExtractionView.MassUpdateInProgress = mbefore
        If eXML Is Nothing Then
            eXML = ExtractionView
        Else
            If TrcApp.TraceVerbose Then
                Log.Push("$SplitTemplate2XML Done:Merged Template:" & ExtractionView.ToIndentString)
            End If
            WADcBIxDocMetadataAwareServices.StandardAlignments(ExtractionView)
            eXML.LoadXml(ExtractionView.ToString)
        End If
    End Sub

    Private Shared Sub CleanseXML(ByVal iXML As XmlDocument)
        ' HACK  Make difference between navigational state and template 
        ' if any parma has a sampleline, delete it ..
        Dim list As XmlNodeList
        list = iXML.SelectNodes("//bi:param[@sampleline='true' and count(@index) > 0 ]", BINamespaceManager.xmlnsmgr)
        Dim id As XmlNode
        For Each id In list
            Dim xmlparent As XmlNode = id.ParentNode
            xmlparent.RemoveChild(id)
        Next
        list = iXML.SelectNodes("//bi:param/@prevvalue", BINamespaceManager.xmlnsmgr)
        Dim iXMLAttr As XmlAttribute
        For Each iXMLAttr In list
            Dim xmlparent As XmlElement = CType(iXMLAttr.OwnerElement, XmlElement)
            xmlparent.RemoveAttribute(iXMLAttr.Name)
        Next
        list = iXML.SelectNodes("//bi:param/@description", BINamespaceManager.xmlnsmgr)
        For Each iXMLAttr In list
            Dim xmlparent As XmlElement = CType(iXMLAttr.OwnerElement, XmlElement)
            xmlparent.RemoveAttribute(iXMLAttr.Name)
        Next
        list = iXML.SelectNodes("//bi:param/@prevvaluedescription", BINamespaceManager.xmlnsmgr)
        For Each iXMLAttr In list
            Dim xmlparent As XmlElement = CType(iXMLAttr.OwnerElement, XmlElement)
            xmlparent.RemoveAttribute(iXMLAttr.Name)
        Next

        list = iXML.SelectNodes("//bi:param/@sampleline", BINamespaceManager.xmlnsmgr)
        For Each iXMLAttr In list
            Dim xmlparent As XmlElement = CType(iXMLAttr.OwnerElement, XmlElement)
            xmlparent.RemoveAttribute(iXMLAttr.Name)
        Next
        list = iXML.SelectNodes("//bi:param[@value='%NV%']", BINamespaceManager.xmlnsmgr)
        For Each id In list
            Dim xmlparent As XmlNode = id.ParentNode
            xmlparent.RemoveChild(id)
        Next
        list = iXML.SelectNodes("//bi:param[@value='%CHILD%']", BINamespaceManager.xmlnsmgr)
        Dim nodexx As XmlElement
        For Each id In list
            nodexx = CType(id, XmlElement)
        Next
        list = iXML.SelectNodes("//bi:prevvalue", BINamespaceManager.xmlnsmgr)
        For Each id In list
            Dim xmlparent As XmlNode = id.ParentNode
            xmlparent.RemoveChild(id)
        Next

    End Sub
    Private Sub CleanPacked(ByVal iXML As XmlDocument)
        Dim iXA As XmlNode
        Dim list As XmlNodeList
        list = iXML.SelectNodes("//@PACKITATTR", BINamespaceManager.xmlnsmgr)
        For Each iXA In list
            If iXA.Value = String.Empty Then
                Dim par As XmlNode
                par = iXA.ParentNode
                par.RemoveChild(iXA)
            End If
        Next
    End Sub

    ' '<summary>this is the basic entry point for extract generation
    ' <param name="iXML">parameter</param>

    Public Sub XMLToSplitTemplate(ByVal iXML As BExXMLDoc)

        Try
            Log.Push("$XMLToSplitTemplate start")

            If TrcApp.TraceVerbose Then
                Log.Push("Splitting ... " & iXML.ToIndentString)
            End If

            ReAlignDesignWidtAndHeightForItemsBasedOnRWIItems(iXML)
            Dim nodecontainer As XmlElement

            Dim hText As String
            Dim xmlDoc3 As BExXMLDoc
            Dim parguments As BExXSLTArgumentList

            parguments = New BExXSLTArgumentList
            parguments.AddParam("WADMDLANG", ResolveFilename(WADDirectories.WADMDLANG))

            'extract generation!!!
            'transfrom to layout view
            Dim lrettext As String = iXML.TransformByRule(rules.Template2LayoutView.rule, parguments).OuterXml.Replace("|[|TXT-NOT_IN_TEMPLATE-MISSING|]|", WADR3Text.WADText("X21", "missing"))
            'transform back to something renderable
            Log.Push("Post 2LayoutView")
            xmlDoc3 = New BExXMLDoc
            xmlDoc3.LoadXml(lrettext)


            Extracts = New BExXMLDoc
            Extracts.LoadXml(xmlDoc3.OuterXml)

            nodecontainer = Extracts.CreateElement("bi", "extractnew", "http://xml.sap.com/2005/01/bi/wad/bisp")
            Extracts.DocumentElement.SelectSingleNode("h:html", BINamespaceManager.xmlnsmgr).AppendChild(nodecontainer)
            mObjectKeys.ExtractAccessPointers(Extracts)
            Log.Push("Post Extract Access")
            xmlDoc3.PackXML()
            Log.Push("Post Pack")
            WADPreviewImageGeneration.SetLayoutImages(xmlDoc3)
            Log.Push("Post Images")
            hText = xmlDoc3.TransformByRuleNONXML(rules.Template2LayoutViewText).ToString
            hText = WADHTMLEntities.UCChars2HTMLEntities(hText)
            hText = PubSettings.AppSettings.MimeSyncSettings.MapMimes(hText, True)
            oHTMLText = hText
            Log.Push("Post Text")
            If TrcApp.TraceVerbose Then
                Log.Push("XMLToSplitTemplate:")
                Log.Push("Extracts: " + Extracts.ToIndentString)
                Log.Push("HTML Initial: " + oHTMLText)
            End If

            Log.Push("$ctlEditViewHTML.vb:TemplateXML2HTMLEdit():476$ TemplateXML2HTMLEdit")
        Catch ex As Exception
            Log.Trace.Exception(ex, "Split error")
        End Try

    End Sub

    Private Sub ReAlignDesignWidtAndHeightForItemsBasedOnRWIItems(ByVal lxmlid As BExXMLDoc)

        Dim defItemNodes As XmlNodeList
        defItemNodes = lxmlid.SelectNodes("//bi:item[@webitem!='']", BINamespaceManager.xmlnsmgr)
        For Each xn As XmlNode In defItemNodes
            Dim defItemNode As XmlElement = CType(xn, XmlElement)
            Dim defWebItmName As String
            defWebItmName = defItemNode.GetAttribute("webitem")
            Dim defWebLibItem As WebLibItem = WebLibItemFactory.FindWebLibItemByTechName(defWebItmName)
            If Not (defWebLibItem Is Nothing) Then
                'get webitem node from webitem library at last
                'extraction
                If defItemNode.SelectSingleNode("./bi:param[@name='HEIGHT']", BINamespaceManager.xmlnsmgr) Is Nothing Then
                    Try
                        Dim defHeight_Node As XmlNode
                        Dim defHeight_Val As String
                        Dim defHeight_Int As Integer
                        defHeight_Node = defWebLibItem.pNode.SelectSingleNode("./bi:param[@name='HEIGHT']", BINamespaceManager.xmlnsmgr)
                        If Not (defHeight_Node Is Nothing) Then
                            defHeight_Val = defHeight_Node.Attributes.GetNamedItem("value").Value
                            defHeight_Int = 0
                            Try
                                defHeight_Int = Integer.Parse(defHeight_Val)
                            Catch ex As Exception
                            End Try
                            If defHeight_Int > 0 Then
                                defItemNode.SetAttribute("designheight", defHeight_Val)
                            End If
                        End If
                    Catch ex As Exception
                    End Try

                End If
                If defItemNode.SelectSingleNode("./bi:param[@name='WIDTH']", BINamespaceManager.xmlnsmgr) Is Nothing Then
                    Try
                        Dim defWidth_Node As XmlNode
                        Dim defWidth_Val As String
                        Dim defWidth_Int As Integer
                        defWidth_Node = defWebLibItem.pNode.SelectSingleNode("./bi:param[@name='WIDTH']", BINamespaceManager.xmlnsmgr)
                        If Not (defWidth_Node Is Nothing) Then
                            defWidth_Val = defWidth_Node.Attributes.GetNamedItem("value").Value
                            defWidth_Int = 0
                            Try
                                defWidth_Int = Integer.Parse(defWidth_Val)
                            Catch ex As Exception
                            End Try
                            If defWidth_Int > 0 Then
                                defItemNode.SetAttribute("designwidth", defWidth_Val)
                            End If
                        End If

                    Catch ex As Exception
                    End Try
                End If
            End If
        Next

    End Sub

    Public Sub testSplit(ByVal ipath As String, ByVal isrcDoc As XmlDocument)
        Dim deflog As System.IO.TextWriter
        deflog = New System.IO.StreamWriter(ipath & "log.xml")
        Dim defitm As XmlElement
        Dim xlist As XmlNodeList
        Dim ixref As String

        xlist = isrcDoc.SelectNodes("//bi:item", BINamespaceManager.xmlnsmgr)
        For Each defitm In xlist
            ixref = "item:" + defitm.GetAttribute(cNameID)
            Dim exel As XmlElement
            exel = GetItem(ixref) ' Extracts
            If Not exel Is Nothing Then
                StringToFileFN(ipath & "ex_" & ixref.Replace(":", "__"), exel.OuterXml)
            Else
                deflog.WriteLine("key : " + ixref + " not found: ")
            End If

            deflog.WriteLine("key : " + ixref + "  " + defitm.OuterXml)
        Next

        xlist = isrcDoc.SelectNodes("//bi:data_provider", BINamespaceManager.xmlnsmgr)
        For Each defitm In xlist
            ixref = "data_provider:" + defitm.GetAttribute(cNameID)
            Dim exel As XmlElement
            exel = GetItem(ixref) ' Extracts
            If Not exel Is Nothing Then
                StringToFileFN(ipath & "ex_" & ixref.Replace(":", "__"), exel.OuterXml)
            Else
                deflog.WriteLine("key : " + ixref + " not found: ")
            End If

            deflog.WriteLine("key : " + ixref + "  " + defitm.OuterXml)
        Next
        deflog.Close()
    End Sub

#End Region

#End Region

End Class
