' Maps an XML document whose root element is PAGE onto nested public structures for XmlSerializer,
' which fills the public fields; no methods are declared. An XmlArray plus XmlArrayItem pair reads
' a wrapper element holding repeated items into an array. XmlElement on an array field reads the
' repeated items with no wrapper. Fields without attributes bind to child elements of the same
' name, so renaming a field stops it matching its element. Elements missing from the input leave
' fields at their defaults, so strings and arrays can be Nothing.
Option Strict On

Imports System.Xml.Serialization

#Region "STRUCTURES"

#Region "METADATA"
''' <summary>
''' XmlElement on the array, rather than XmlArray, means each RSMD_RS_SX_METADATA item sits directly
''' under the parent element with no wrapper around it; SelSelectorDeSer_ReadModeTable uses the same
''' unwrapped layout for read-mode items.
''' </summary>
Public Structure SelSelectorDeSer_BasicMetaDataTable
    <XmlElement("RSMD_RS_SX_METADATA")> Public MetaData As BExSelectorDeSer_MetaData()
End Structure

''' <summary>
''' Holds the tables under S_META_DATA: T_META_DATA and T_READ_MODES are wrapper elements whose
''' items become the two arrays, while T_OTHER_METADATA is read as one single element.
''' </summary>
Public Structure SelSelectorDeSer_MetaDataTables
    <XmlArray("T_META_DATA")> <XmlArrayItem("RSMD_RS_SX_METADATA")> Public MetaData As BExSelectorDeSer_MetaData()
    <XmlArray("T_READ_MODES")> <XmlArrayItem("RSMD_RS_S_READ_MODE")> Public ReadMode As BExSelectorDeSer_ReadMode()
    <XmlElement("T_OTHER_METADATA")> Public OtherMetaData As BExSelectorDeSer_OtherMetaData
End Structure

Public Structure SelSelectorDeSer_ReadModeTable
    <XmlElement("RSMD_RS_S_READ_MODE")> Public ReadMode As BExSelectorDeSer_ReadMode()
End Structure
#End Region

''' <summary>
''' XmlRoot makes the serializer expect PAGE as the document element; each section below is read
''' from its own child element, and a section absent from the input keeps its default structure
''' value.
''' </summary>
<XmlRoot("PAGE")> _
Public Structure SelSelectorDeSer_Page
    ' settings
    <XmlArray("T_SHLPRETURN")> <XmlArrayItem("RSR_SX_SHLPRETURN")> Public Values As SelSelectorDeSer_Values()
    <XmlArray("T_DYNDATA_STRUCTURE")> <XmlArrayItem("RSMD_RS_SH_IOBJNM_POS")> Public ValuesStructArray As SelSelectorDeSer_ValuesStruct()
    <XmlElement("S_USER_SETTINGS")> Public UserSettings As SelSelectorDeSer_UserSettings
    <XmlElement("S_PERS_VALUES")> Public PersonalizedValues As SelSelectorDeSer_PersValues
    <XmlElement("S_META_DATA")> Public MetaDataTables As SelSelectorDeSer_MetaDataTables
    <XmlElement("S_HIER_META_DATA")> Public HierarchyMetaData As SelSelectorDeSer_HierMetaData
    <XmlElement("S_HIER_NODES")> Public HierarchyNodes As SelSelectorDeSer_HierNodeData
    <XmlElement("S_HIER_SEARCH_RESULTS")> Public HierarchySearchResultNodes As SelSelectorDeSer_HierSearchResults
End Structure

Public Structure SelSelectorDeSer_Values
    Public CHAVL As String
    <XmlArray("T_VALUE")> <XmlArrayItem("RSR_SX_VALUE")> Public TValues As SelSelectorDeSer_TValue()
End Structure

Public Structure SelSelectorDeSer_TValue
    Public OBJNM As String
    Public CHAVLEXT As String
End Structure

Public Structure SelSelectorDeSer_UserSettings
    Public IOBJNM As String
    Public HIENM As String
    Public F4MODE As String
    ''' <summary>
    ''' MAX_ROWS, START_LEVEL and START_MODE stay strings, so the serializer never parses them and
    ''' any text, even an empty element, deserializes without error.
    ''' </summary>
    Public MAX_ROWS As String
    Public START_LEVEL As String
    Public START_MODE As String
    <XmlArray("T_ATRLIST")> <XmlArrayItem("RSVHS_S_ATRLIST")> Public AttrSettings As SelSelectorDeSer_AttrSettings()
End Structure

Public Structure SelSelectorDeSer_AttrSettings
    Public ATRINM As String
    Public PRSNT As String
End Structure

Public Structure SelSelectorDeSer_PersValueText
    Public TXTSH As String
    Public TXTMD As String
    Public TXTLG As String
End Structure

Public Structure SelSelectorDeSer_PersValues
    Public IOBJNM As String
    Public VALUESETNM As String
    Public HIENM As String
    ''' <summary>
    ''' Both arrays hold RSD_SX_PERS_VALUE items of one type; only the wrapper element,
    ''' T_PERS_VALUES or T_NON_TXT_VALUES, decides which field an item lands in.
    ''' </summary>
    <XmlArray("T_PERS_VALUES")> <XmlArrayItem("RSD_SX_PERS_VALUE")> Public PersValues As SelSelectorDeSer_PersValueSet()
    <XmlArray("T_NON_TXT_VALUES")> <XmlArrayItem("RSD_SX_PERS_VALUE")> Public NonTextPersValues As SelSelectorDeSer_PersValueSet()
End Structure

Public Structure SelSelectorDeSer_PersValueSet
    Public VALUESET_TYPE As String
    Public LOW_INT As String
    Public LOW_INT_NC As String
    Public HIGH_INT As String
    Public HIGH_INT_NC As String
    Public LOW_FLAG As String
    Public HIGH_FLAG As String
    Public SIGN As String
    Public OPT As String
    Public HIENM As String
    Public HIEVERSION As String
    Public HIEDATETO As String
    Public NODE_IOBJNM As String
    Public PERS_ID As String
    ' unused info
    Public VALUESET_ID As String
    Public VALUESET_TEXT As String
    Public TOOL_TYPE As String
    Public LOW_EXT As String
    Public LOW_EXT_NC As String
    Public HIGH_EXT As String
    Public HIGH_EXT_NC As String
    Public LOW_TEXT As SelSelectorDeSer_PersValueText
    Public HIGH_TEXT As SelSelectorDeSer_PersValueText
End Structure

Public Structure SelSelectorDeSer_HierPersValueSet
    Public LOW_INT As String
    Public LOW_EXT As String
    Public HIGH_INT As String
    Public HIGH_EXT As String
    Public SIGN As String
    Public OPT As String
    Public NODE_IOBJNM As String
    Public PERS_ID As String
    Public NOT_UNIQUE As String
    Public TXTLG As String
End Structure

Public Structure SelSelectorDeSer_HierMetaData
    <XmlArray("T_HIERARCHIES")> <XmlArrayItem("RSMD_RS_S_HIER_DETAIL")> Public HierDetail As BExSelectorDeSer_HierDetail()
End Structure

Public Structure SelSelectorDeSer_HierNodeData
    <XmlArray("T_HIER_NODES")> <XmlArrayItem("RSMD_RS_S_HIERNODE")> Public HierNodeDetail As BExSelectorDeSer_HierNodeDetail()
End Structure

''' <summary>
''' Reads the same RSMD_RS_S_HIERNODE item type as SelSelectorDeSer_HierNodeData; the two structures
''' differ only in the name of the wrapper element.
''' </summary>
Public Structure SelSelectorDeSer_HierSearchResults
    <XmlArray("T_HIER_SEARCH_RESULTS")> <XmlArrayItem("RSMD_RS_S_HIERNODE")> Public HierNodeDetail As BExSelectorDeSer_HierNodeDetail()
End Structure

Public Structure SelSelectorDeSer_ValuesStruct
    Public IOBJNM As String
    Public ROLE As String
    Public PRSNT As String
    ''' <summary>
    ''' POSITION is the only numeric field in these structures: the serializer parses its text as an
    ''' integer, so empty or non-numeric content makes deserialization throw instead of yielding a
    ''' value.
    ''' </summary>
    Public POSITION As Integer
End Structure

#End Region
