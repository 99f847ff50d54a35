' Declares plain structures that XmlSerializer maps to and from XML documents describing
' characteristics, hierarchies, value sets, read modes and a list of metadata items. A public
' field without attributes becomes a child element with the field's own name. XmlArray names an
' array's wrapper element and XmlArrayItem the element of each entry, while XmlElement on an array
' reads repeated entries with no wrapper. Nested structures form the document tree, for example
' MetaDataTables to MetaData to SupportedFormat to a string array. Being structures, they are
' copied on assignment, but array fields in a copy still refer to the same arrays.
Imports BExCommon
#Region "Structures"
Public Structure SelSelectorDeSer_ValuesStruct
    Public IOBJNM As String
    Public ROLE As String
    Public PRSNT As String
    ''' <summary>
    ''' Integer field: the element text must parse as xs:int, or deserialization fails.
    ''' </summary>
    Public POSITION As Integer
End Structure

Public Structure SelSelectorDeSer_UserSettings
    Public IOBJNM As String
    Public HIENM As String
    Public F4MODE As String
    Public MAX_ROWS As String
    Public START_LEVEL As String
    Public START_MODE As String
    ''' <summary>
    ''' Entries are read from the T_ATRLIST wrapper, one RSVHS_S_ATRLIST element each.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_ATRLIST"), System.Xml.Serialization.XmlArrayItem("RSVHS_S_ATRLIST")> Public AttrSettings As SelSelectorDeSer_AttrSettings()
End Structure

Public Structure SelSelectorDeSer_PersValueText
    Public TXTSH As String
    Public TXTMD As String
    Public TXTLG As String
End Structure

''' <summary>
''' Uses the same entry element and type as SelSelectorDeSer_HierSearchResults; only the wrapper
''' name, T_HIER_NODES, differs.
''' </summary>
Public Structure SelSelectorDeSer_HierNodeData
    <System.Xml.Serialization.XmlArray("T_HIER_NODES"), System.Xml.Serialization.XmlArrayItem("RSMD_RS_S_HIERNODE")> Public HierNodeDetail As BExSelectorDeSer_HierNodeDetail()
End Structure

Public Structure SelSelectorDeSer_AttrSettings
    Public ATRINM As String
    Public PRSNT As String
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

Public Structure SelSelectorDeSer_HierSearchResults
    ''' <summary>
    ''' Search results use the T_HIER_SEARCH_RESULTS wrapper around the same RSMD_RS_S_HIERNODE
    ''' entries.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_HIER_SEARCH_RESULTS"), System.Xml.Serialization.XmlArrayItem("RSMD_RS_S_HIERNODE")> Public HierNodeDetail As BExSelectorDeSer_HierNodeDetail()
End Structure

Public Structure SelSelectorDeSer_HierMetaData
    <System.Xml.Serialization.XmlArrayItem("RSMD_RS_S_HIER_DETAIL"), System.Xml.Serialization.XmlArray("T_HIERARCHIES")> Public HierDetail As BExSelectorDeSer_HierDetail()
End Structure
Public Structure SelSelectorDeSer_ReadModeTable
    ''' <summary>
    ''' XmlElement with no wrapper: every RSMD_RS_S_READ_MODE element directly under the parent
    ''' becomes one array entry.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("RSMD_RS_S_READ_MODE")> Public ReadMode As BExSelectorDeSer_ReadMode()
End Structure

Public Structure SelSelectorDeSer_MetaDataTables
    <System.Xml.Serialization.XmlArray("T_META_DATA"), System.Xml.Serialization.XmlArrayItem("RSMD_RS_SX_METADATA")> Public MetaData As BExSelectorDeSer_MetaData()
    ''' <summary>
    ''' Here the same read mode entries sit inside a T_READ_MODES wrapper, unlike in
    ''' SelSelectorDeSer_ReadModeTable.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_READ_MODES"), System.Xml.Serialization.XmlArrayItem("RSMD_RS_S_READ_MODE")> Public ReadMode As BExSelectorDeSer_ReadMode()
    ''' <summary>
    ''' A single nested element, not an array.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("T_OTHER_METADATA")> Public OtherMetaData As BExSelectorDeSer_OtherMetaData
End Structure

Public Structure SelSelectorDeSer_BasicMetaDataTable
    ''' <summary>
    ''' Reads repeated RSMD_RS_SX_METADATA elements directly, whereas MetaDataTables expects them
    ''' inside T_META_DATA.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("RSMD_RS_SX_METADATA")> Public MetaData As BExSelectorDeSer_MetaData()
End Structure

Public Structure SelSelectorDeSer_PersValues
    Public IOBJNM As String
    Public VALUESETNM As String
    Public HIENM As String
    <System.Xml.Serialization.XmlArray("T_PERS_VALUES"), System.Xml.Serialization.XmlArrayItem("RSD_SX_PERS_VALUE")> Public PersValues As SelSelectorDeSer_PersValueSet()
    ''' <summary>
    ''' Shares the item element name with PersValues; only the wrapper, T_NON_TXT_VALUES, separates
    ''' the two lists.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_NON_TXT_VALUES"), System.Xml.Serialization.XmlArrayItem("RSD_SX_PERS_VALUE")> Public NonTextPersValues As SelSelectorDeSer_PersValueSet()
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
    Public VALUESET_ID As String
    Public VALUESET_TEXT As String
    Public TOOL_TYPE As String
    Public LOW_EXT As String
    Public LOW_EXT_NC As String
    Public HIGH_EXT As String
    Public HIGH_EXT_NC As String
    ''' <summary>
    ''' Nested element whose TXTSH, TXTMD and TXTLG children fill the text structure.
    ''' </summary>
    Public LOW_TEXT As SelSelectorDeSer_PersValueText
    Public HIGH_TEXT As SelSelectorDeSer_PersValueText
End Structure

Public Structure BExSelectorDeSer_HierDetail
    Public HIESID As String
    Public SVER As String
    Public HIEID As String
    Public HIENM As String
    Public HIETYPE As String
    Public VERSION As String
    Public DATETO As String
    Public DATEFROM As String
    Public LOGSYS As String
    Public HIENDTFL As String
    Public TXTLG As String
    ''' <summary>
    ''' Integer field: an empty or non-numeric value fails deserialization.
    ''' </summary>
    Public STARTLEVEL As Integer
End Structure

Public Structure BExSelectorDeSer_HierNodeDetail
    Public NODEKEY As String
    Public RELATKEY As String
    Public CHAVL As String
    Public CHAVL_EXT As String
    Public TXTLG As String
    Public NIOBJNM As String
    Public NTYPEID As String
    Public IS_NODE As String
End Structure

Public Structure BExSelectorDeSer_MetaData
    Public IOBJNM As String
    Public IOBJ_TEXT As String
    Public ROLE As String
    Public IS_TIME_DEP As String
    Public IS_COMPOUND As String
    ''' <summary>
    ''' The four format elements share one structure type and differ only in their element names.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("SX_INT_FORMAT")> Public InternalFormat As BExSelectorDeSer_SupportedFormat
    <System.Xml.Serialization.XmlElement("SX_EXT_FORMAT")> Public ExternalFormat As BExSelectorDeSer_SupportedFormat
    <System.Xml.Serialization.XmlElement("SX_INT_NC_FORMAT")> Public InternalNCFormat As BExSelectorDeSer_SupportedFormat
    <System.Xml.Serialization.XmlElement("SX_EXT_NC_FORMAT")> Public ExternalNCFormat As BExSelectorDeSer_SupportedFormat
    Public TXT_LANGU_DEP As String
    Public TXT_TIME_DEP As String
    ''' <summary>
    ''' The text flags reuse the SupportedFormat structure under their own element names.
    ''' </summary>
    <System.Xml.Serialization.XmlElement("SX_TXTSH_EXISTS")> Public ShortText As BExSelectorDeSer_SupportedFormat
    <System.Xml.Serialization.XmlElement("SX_TXTMD_EXISTS")> Public MediumText As BExSelectorDeSer_SupportedFormat
    <System.Xml.Serialization.XmlElement("SX_TXTLG_EXISTS")> Public LongText As BExSelectorDeSer_SupportedFormat
    Public CONV_EXISTS As String
    Public VALUEHELP_ALLOWED As String
    Public SUPPORTS_TREX As String
    Public AUTHORIZED As String
End Structure

Public Structure BExSelectorDeSer_OtherMetaData
    Public INFOPROV As String
    Public IOBJNM As String
    Public IOBJTP As String
    Public CHABASNM As String
    Public CMPSTA As String
    Public ATTRIBFL As String
    Public HIETABFL As String
    Public HIEVERFL As String
    Public HIETJOINFL As String
    Public HIENMTFL As String
    Public HIENDTFL As String
    Public LOWERCASE As String
    Public DATATP As String
    Public CHACONST As String
End Structure

Public Structure BExSelectorDeSer_ReadMode
    Public READ_MODE As String
    Public TEXT As String
End Structure

Public Structure BExSelectorDeSer_SupportedFormat
    ''' <summary>
    ''' Each RALDB_OPTI element inside T_SUPPORTED_SELOPTS becomes one string.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_SUPPORTED_SELOPTS"), System.Xml.Serialization.XmlArrayItem("RALDB_OPTI")> Public SupportedSelOpts As String()
    Public SUPPORTS_SORTING As String
    Public SUPPORTS_RETURN As String
End Structure
#End Region

#Region "CW Structures"
Public Structure SelSelectorDeSer_TValue
    Public OBJNM As String
    Public CHAVLEXT As String
End Structure

''' <summary>
''' The only structure in this file with an explicit root name. XmlSerializer uses the type name as
''' the root for the others when they are serialized on their own.
''' </summary>
<System.Xml.Serialization.XmlRoot("bianalyzermd")> Public Structure BExCWMetaDataDeSer
    <System.Xml.Serialization.XmlArray("items"), System.Xml.Serialization.XmlArrayItem("item")> Public Items As BExCWMetaDataDeSer_Items()
End Structure
Public Structure BExCWMetaDataDeSer_Items
    Public CHAVL As String
    ''' <summary>
    ''' T_VALUE wrapper with one RSR_SX_VALUE element per OBJNM/CHAVLEXT pair.
    ''' </summary>
    <System.Xml.Serialization.XmlArray("T_VALUE"), System.Xml.Serialization.XmlArrayItem("RSR_SX_VALUE")> Public TValues As SelSelectorDeSer_TValue()
End Structure
#End Region
