' Reads and writes the properties of a web item tag through shared members that take the item's
' XmlElement as their first argument. The item's name, type and library item come from its name,
' type and webitem attributes. Its data provider is stored as the value attribute of a bi:param
' child named DATA_PROVIDER_REF, and it is resolved to a bi:data_provider element in the same
' document. DPNameNode creates that param when it is absent, so reading the data provider can add
' a child to the item node. The bi prefix is resolved through BINamespaceManager.xmlnsmgr.
Imports System
Imports System.Xml

Imports dramevel.pcuiproxy
Imports dramevel.bi.et.common
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.wad
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.xmlserv
Imports dramevel.bi.et.wad.lowlevelservices
Imports dramevel.bi.et.wad.services.servicedefinitions
Imports System.Collections.Generic

Public Class WebItemTag

#Region "MEMBER_VARIABLES"
  ''' <summary>
  ''' Instance template set through the instance Template property; the shared Template lookup
  ''' ignores it and goes through the owner document instead.
  ''' </summary>
  Protected oTemplate As IWebTemplate

  ' List of Data Provider which are potentially targeted
  ' myparams, filter, renderer
  ' The collection can cntain null entries to allow to check for them
  Protected oTargetDataProvs As Collection

#End Region

#Region "PROPERTY_METHODS"

  '*****************************************************
  ' Properties of web item
  '*****************************************************

  '*
  '   * If the passed elements represent the same ItemTag then the function returns true
  '   * This is done by only comparing the names of the itemTags - so the attributes of the item don't play a role
  '   * @pararm iA as XMLElement
  '   *
  '   */
  Public Shared Function ItemTagEquals(ByVal iA As XmlElement, ByVal iB As XmlElement) As Boolean
    ' Both elements must be non-null and belong to the very same XmlDocument instance before their
    ' name attributes are compared. For example, two items named TABLE_1 in one template match,
    ' but the same pair taken from two loaded copies does not. Elements lacking a name attribute
    ' both read as empty and so count as equal.
    If Not iA Is Nothing AndAlso Not iB Is Nothing Then
      If iA.OwnerDocument Is iB.OwnerDocument Then
        If WebItemTag.Name(iA) = WebItemTag.Name(iB) Then
          Return True
        End If
      End If
    End If
    Return False
  End Function

#Region "CONSTRUCTION_EXIT"
  ''' <summary>
  ''' Private, so no instance can be built from outside this class; callers use the shared members
  ''' and pass the item element.
  ''' </summary>
  Private Sub New()
  End Sub
#End Region

  '*
  '   * Returns item type name of the webtag
  '   * @pararm iItemNode as XMLElement
  '   *
  '   */
  Public Shared ReadOnly Property ItemTypeName(ByVal iItemNode As XmlElement) As String
    Get
      ' Delegates to GetItemTypeName, so a Nothing node gives an empty string rather than an
      ' exception.
      Return GetItemTypeName(iItemNode)
    End Get
  End Property

  '*
  '   * Returns dataprovider node of the webtag
  '   * @pararm iItemNode as XMLElement
  '   *
  '   */
  Public Shared ReadOnly Property DPNameNode(ByVal iItemNode As XmlElement) As XmlElement
    Get
      Dim Param As XmlElement
      ' Looks only at direct bi:param children of the item whose name attribute is
      ' DATA_PROVIDER_REF.
      Param = iItemNode.SelectSingleNode("./bi:param[@name='DATA_PROVIDER_REF']", BINamespaceManager.xmlnsmgr)
      If Not Param Is Nothing Then
        Return Param
      Else
        ' When the param is absent, one is created with value %NV% and then fetched again by the
        ' same query, so the caller gets the element as it now sits under the item; this getter
        ' therefore changes the document.
        Param = WADServices.WADsBIXDoc.CreateOverwriteParam(iItemNode, "DATA_PROVIDER_REF", "%NV%", Nothing)
        Param = iItemNode.SelectSingleNode("./bi:param[@name='DATA_PROVIDER_REF']", BINamespaceManager.xmlnsmgr)
        Return Param
      End If
    End Get
  End Property

  '*
  '   * Returns name of the webtag
  '   * @pararm iItemNode as XMLElement
  '   *
  '   */
  Public Shared Property Name(ByVal iItemNode As XmlElement) As String
    Get
      ' GetAttribute returns an empty string when the attribute is missing, so unnamed items
      ' report an empty name.
      Return iItemNode.GetAttribute("name")
    End Get
    Set(ByVal Value As String)
      iItemNode.SetAttribute("name", Value)
    End Set
  End Property

  Public Shared Property LibItem(ByVal iItemNode As XmlElement) As XmlElement
    Get
      ' The webitem attribute holds the lookup key; without it, or when the factory finds no
      ' matching library item, the result is Nothing.
      If iItemNode.HasAttribute("webitem") Then
        Dim libItemObj As WebLibItem = WebLibItemFactory.FindWebLibItemByTechName(iItemNode.GetAttribute("webitem"))
        If libItemObj Is Nothing Then
          Return Nothing
        End If
        Return libItemObj.pNode
      Else
        Return Nothing
      End If
    End Get
    Set(ByVal Value As XmlElement)
      ' Setting Nothing removes the link; otherwise the library node's name attribute is stored,
      ' and that is the key the getter later hands to FindWebLibItemByTechName.
      If Value Is Nothing Then
        iItemNode.RemoveAttribute("webitem")
      Else
        iItemNode.SetAttribute("webitem", Value.GetAttribute("name"))
      End If
    End Set
  End Property

  Public Shared ReadOnly Property hasLibItem(ByVal iItemNode As XmlElement) As Boolean
    Get
      ' True only when the webitem attribute exists and the factory lookup also succeeds.
      Return Not LibItem(iItemNode) Is Nothing
    End Get
  End Property

  Public Shared Property ChartBlob(ByVal iItemNode As XmlElement) As IChartBlobInfo3x
    Get
    End Get
    Set(ByVal Value As IChartBlobInfo3x)
    End Set
  End Property

  Private Sub CopyAttrCollFromLibItem(ByVal iItemNode As XmlElement)
    Log.Debug.Assert(Not LibItem(iItemNode) Is Nothing, "No information provided", "")

    Call WADServices.WADsBIXDoc.CopyAttribs(iItemNode, iItemNode)
  End Sub

  Public Shared Sub CopyAttrCollFromLibItem(ByVal iItemNode As XmlElement, ByVal iWebLibItem As XmlElement)
    Call WADServices.WADsBIXDoc.CopyAttribs(iItemNode, iWebLibItem)
  End Sub

  Private Shared Sub CopyBlobFromLibItem(ByVal iItemNode As XmlElement)
  End Sub
  '*****************************************************
  ' Template Functions - ViewTypes
  '*****************************************************

  Public Property Template() As IWebTemplate
    Get
      Return Me.oTemplate
    End Get
    Set(ByVal Value As IWebTemplate)
      Me.oTemplate = Value
    End Set
  End Property

  Public Shared ReadOnly Property Template(ByVal iItemNode As XmlElement) As IWebTemplate
    Get
      ' Finds the template that owns the element's document, independent of any instance's
      ' oTemplate field.
      Return WebTemplateFactory.FindTemplateByOwnerDocument(iItemNode.OwnerDocument)
    End Get
  End Property

  Private Property TargetDataProvs() As Collection
    Get
      Return Me.oTargetDataProvs
    End Get
    Set(ByVal Value As Collection)
      Me.oTargetDataProvs = Value
    End Set
  End Property

  '*
  '   * Returns the data provider setting for this item
  '   * @pararm iItemNode Is XmlElement
  '   *
  '   */
  Public Shared Property DataProv(ByVal iItemNode As XmlElement) As IWebDataProvider
    Get
      Dim dpn As String
      Dim dpNode As XmlElement
      Dim webDP As XmlNode
      ' Going through DPNameNode means this read creates the DATA_PROVIDER_REF param if it was
      ' missing.
      dpNode = WebItemTag.DPNameNode(iItemNode)
      If dpNode Is Nothing Then
        Return Nothing
      Else
        dpn = dpNode.GetAttribute("value")

        ' An empty value, as the setter writes for Nothing, means no provider.
        If dpn = String.Empty Then
          Return Nothing
        End If

        ' The name is inserted into a single-quoted XPath literal, so a name containing an
        ' apostrophe would break the expression and is treated as not found.
        If dpn.IndexOf("'") > -1 Then
          Return Nothing
        End If
        ' Searches the whole owner document; for example, value DP_1 gives
        ' //bi:data_provider[@name='DP_1']. Each call wraps the match in a new WebDataProvider.
        webDP = iItemNode.OwnerDocument.SelectSingleNode("//bi:data_provider[@name='" & dpn & "']", BINamespaceManager.xmlnsmgr)
        If webDP Is Nothing Then
          Return Nothing
        Else
          Return New WebDataProvider(CType(webDP, XmlElement))
        End If
      End If
    End Get

    Set(ByVal Value As IWebDataProvider)
      ' Writes the provider's ID into the param's value attribute; Nothing writes an empty string,
      ' which the getter maps back to Nothing.
      If Value Is Nothing Then
        Call WADServices.WADsBIXDoc.CreateOverwriteParamAttribute(iItemNode, "DATA_PROVIDER_REF", "value", String.Empty)
      Else
        Call WADServices.WADsBIXDoc.CreateOverwriteParamAttribute(iItemNode, "DATA_PROVIDER_REF", "value", Value.ID)
      End If
    End Set
  End Property

#End Region

#Region "SHARED METHODS"

#Region "TEXT REPRESENTATION"
  Public Shared ReadOnly Property DebugText(ByVal iItemNode As XmlElement) As String
    Get
      ' The suffix comes from WebLibItem.RendType applied to the item node itself and is added
      ' only when a library item resolves, giving for example TABLE_1(...).
      DebugText = WebItemTag.Name(iItemNode)
      If Not WebItemTag.LibItem(iItemNode) Is Nothing Then
        DebugText = DebugText & "(" & WebLibItem.RendType(iItemNode) & ")"
      End If
    End Get
  End Property
#End Region


  '*
  '   * Returns the item type of the item
  '   * @pararm iNode as XmlElement
  '   * 
  '   */
  Public Shared Function GetItemTypeName(ByVal iNode As XmlElement) As String
    ' Returns the type attribute, or an empty string for a Nothing node or when the attribute is
    ' missing.
    If iNode Is Nothing Then
      Return String.Empty
    Else
      If iNode.GetAttribute("type") Is System.DBNull.Value Then
        Return String.Empty
      Else
        Return iNode.GetAttribute("type")
      End If
    End If
  End Function
#End Region

End Class
' End Items
