Imports generic = System.Collections.Generic

Imports dramevel.bi.et.wad.wadsnapshots
Imports dramevel.bi.et.wad.wadconst
Imports dramevel.bi.et.common.bexxmlservices
Public Interface IWebTemplateControllerCalls

#Region "Dataproviders"

    ''' <summary>
    ''' Both names are passed because existing references still hold the old technical name.
    ''' iAlignReferences decides whether those references are rewritten to the new one.
    ''' </summary>
    Sub RenameDataprovider(ByVal iDPNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean)
        'Enhanced for BugID 13617 
        'renamed DP transports the new techname

    Sub AnnounceNewDataprovider(ByVal iDPNode As System.Xml.XmlElement)

#End Region

#Region "Web Items"

    ''' <summary>
    ''' When iAlignReferences is False, the BindingRefID, ActionRefID and Parent attributes keep
    ''' the old name and can point at an item that no longer has it.
    ''' </summary>
    Sub RenameItem(ByVal iDPNode As System.Xml.XmlElement, ByVal iNewTechName As String, ByVal iOldTechName As String, ByVal iAlignReferences As Boolean)
        ' Introduced due to BugID 14480
        ' originally from DPrename (see above), now for items. besides renaming the item ID,
        ' web template layout keeps references to the items int eh next three attributes: BindingRefID, ActionRefID, Parent
        ' as long as the customer has called for realigning the layout, this function has to change the technames within those attributes, too.

        'Announces new web item to ALL registered components. 
        '(Eg. all WADs in application will be notified and they will react properly.) 
    Sub AnnounceNewItem(ByVal iDPNode As System.Xml.XmlElement)

#End Region

End Interface
