Imports System.xml
Imports System.collections.generic

Imports dramevel.bi.et.beximplutils
''' <summary>A web template's layout may be internally represented using an alternative layout representation.
''' This alternative layout representation serves following purposes:
''' * multithreaded access onto the layout object tree in BIX XML, working thread safe and not interfeering with methods
'''   carried out on the alternative representation by the GUI thread.
''' * possibility of having a differential represenation onto the BIX XML hierarchical tree. Such a differental representation
'''   may contain more (for coding simplicity) or less (for reducing the amount of implementation code) information of the 
'''   BIX tree.
''' 
''' This interface offers read access onto the alternative represenation of the BIX XML tree.</summary>
Public Interface IWADAlternativeTemplateRepresentation

    ''' <summary> Event carrying information that the wadctrltemplates class offers.</summary>
    Event SplitTemplateChangedSplit()

    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Overrides the Web template item representation. This only affects the alternative representation.
    ''' The resulting XML in MSHTML and the caption attributes to not change. (bug #22376)
    ''' </summary>
    ''' <param name="iXMLNode">The BIX XML tree node, alternative copy in BIXML</param>
    ''' <param name="iID">the item id of the item to be overwriten in the alternative
    ''' representation.</param>
    ''' --------------------------------------------------------------------------------------------
    Sub OverwriteItem(ByVal iXMLNode As System.Xml.XmlElement, ByVal iID As String)

    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    ''' Resizes a Web Item (link) from HTML-Script, DATALAYOUT. Either stretches
    ''' the Web Item (link from both to DATALAYOUT) or inserts/removes a "resizer item".
    ''' This resizer item will be:
    ''' - placed into last grid-position (row, column), if stretch is "grow"
    ''' - removed from last grid-position (row, column), if stretch is "shrink"
    ''' Further details see: ResizeItem from WebTemplate.
    ''' </summary>
    ''' <param name="iID">ID of Web item (inserts/removes "resizer item" from/to this Web 
    ''' item) (see comment attached to _mGridSubst).</param>
    ''' <param name="iNewWidth">Old and new web template width will be taken into account.</param>
    ''' <param name="iNewHeight">Old and new web template height will be taken into account.</param>
    ''' --------------------------------------------------------------------------------------------
    Sub ResizeItem(ByVal iID As String, ByVal iNewWidth As Integer, ByVal iNewHeight As Integer)
    ''' --------------------------------------------------------------------------------------------
    ''' <summary>
    ''' If Web template XML node (SELID or SELPRID) was resized (too small/big) all its parents
    ''' will be resized, too.
    ''' </summary>
    ''' <param name="iElement">Web template XML child node given as a parameter and starting
    ''' point of recursion.</param>
    ''' --------------------------------------------------------------------------------------------
    Sub ResizeParentRecursive(ByVal iElement As mshtml.IHTMLElement)

    ' Obsolete, remove it together with old web 1.0
    ReadOnly Property BIXML() As dramevel.bi.et.common.BExXMLServices.BExXMLDoc

    ' injects the MITEM i18n 
    Function injectMDItem(ByVal iItemNode As XmlElement) As XmlElement

    ' renames the MITEM in place, no i18n handling 
    Sub renameItem(ByVal iItemNode As XmlElement, ByVal iOldName As String, ByVal iNewName As String)

    ' removed the MITEM i18n 
    Function removeMItem(ByVal iMItemNode As XmlElement) As Boolean

    'GetItemListDoc
    Function GetItemListDoc(ByVal iHierarchical As Boolean) As XmlDocument

    ''' <summary>
    ''' Looks up a single item by key, returning its node as an XmlElement.
    ''' </summary>
    Function GetItem(ByVal iKey As String) As XmlElement

    ''' <summary>
    ''' The summary above allows access from several threads. A node taken here is meant to be
    ''' handed back through UnLockItem or UnLockItemUpdating so other callers are not held up.
    ''' </summary>
    Function GetItemLocking(ByVal iKey As String) As XmlElement
    Sub UnLockItem(ByVal iXMLNode As XmlElement)
    Sub UnLockItemUpdating(ByVal iXMLNode As XmlElement)

    Function IsXMLDoc(ByVal iXMLDocTest As XmlDocument) As Boolean

    ''' <summary>
    ''' These delegates are nested in the interface, so users name them through
    ''' IWADAlternativeTemplateRepresentation. WebTemplate.vb imports the interface for that
    ''' reason.
    ''' </summary>
    Delegate Sub DataproviderRemovedEventHandler(ByVal iTechname As String)
    ''' <summary>
    ''' The single-removal handler carries the technical name of the data provider that went
    ''' away. The bulk handler carries nothing, so its listeners must re-read the remaining data
    ''' providers instead of relying on a name.
    ''' </summary>
    Delegate Sub DataprovidersRemovedEventHandler()
    ''' <summary>
    ''' The callback receives a flag asking for the valid, accepted XML and answers with a
    ''' Boolean.
    ''' </summary>
    Delegate Function DelegObtainRepresentationCallback(ByVal iObtainValidAcceptedXML As Boolean) As Boolean
    ''' <summary>
    ''' This pair follows the same pattern as the data provider pair: per-item removal passes
    ''' the technical name, and bulk removal passes none.
    ''' </summary>
    Delegate Sub ItemRemovedEventHandler(ByVal iTechname As String)
    Delegate Sub ItemsRemovedEventHandler()

End Interface
