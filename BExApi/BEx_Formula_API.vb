' Declares the value types that carry query descriptions, user settings and server page data, most
' of them laid out for System.Xml.Serialization so that an XmlSerializer built for a root type can
' turn an XML document into nested structures and back. Fields without attributes map to child
' elements of the same name, which is why most field names match the element names exactly;
' XmlArray names an array's wrapper element and XmlArrayItem names the element of each entry. A
' page runs from BExDeSer_Page through its data providers into a request (dimensions, members,
' conditions, state, variables) and a result (grid, ranges, symbols, texts). The variables
' namespace repeats several outer shapes, and a type named inside that namespace resolves to the
' local copy before the outer one. Every type except the enum is a structure, so assigning one
' copies its fields while its arrays stay shared between the copies.
Imports System.Xml.Serialization


''' <summary>
''' Members take the values 0 upward in declaration order (InfoProvider 0, Query 1, View 2, Workbook
''' 3, Adaptor 4 up to ViewContainer 8), so inserting or reordering a member changes the number
''' behind every later name wherever the value is kept or compared as an integer.
''' </summary>
Public Enum QueryType
    ''' <summary>
    ''' InfoProvider
    ''' </summary>
    InfoProvider
    ''' <summary>
    ''' Query
    ''' </summary>
    Query
    ''' <summary>
    ''' View
    ''' </summary>
    View
    ''' <summary>
    ''' Workbook
    ''' </summary>
    Workbook
        Adaptor
        BExReport
        InfoCube
        QueryView
        ViewContainer
End Enum
''' <summary>
''' A new value has every string field Nothing and QueryType set to InfoProvider, the enum's zero
''' member, so InfoProvider alone does not prove that the type was ever assigned.
''' </summary>
Public Structure QueryDescription
    ''' <summary>
    ''' The type of the described object
    ''' </summary>
    Public QueryType As QueryType

    ''' <summary>
    ''' the CompId of the query or the view
    ''' </summary>
    Public CompId As String

    ''' <summary>
    ''' Name of the connected InfoCube
    ''' </summary>
    Public InfoCube As String

    ''' <summary>
    ''' Text (only valid for views)
    ''' </summary>
    Public Text As String

    ''' <summary>
    ''' Name of the View (only valid for Views)
    ''' </summary>
    Public ViewName As String

    ''' <summary>
    ''' Workbook Id 
    ''' </summary>
    Public WorkbookId As String

    ''' <summary>
    ''' Generated Unique Id 
    ''' </summary>
    Public GenUniId As String

    Public SystemID As String

End Structure
''' <summary>
''' Left, Top, Rows and Visibility have no summary; a new value sits at 0,0 with zero rows,
''' Visibility False and Position 0.
''' </summary>
Public Structure ToolbarDescription
    Public Left As Integer
    Public Top As Integer
    Public Rows As Integer
    Public Visibility As Boolean
    ''' <summary>
    ''' The name of the toolbar
    ''' </summary>
    Public ToolbarName As String
    ''' <summary>
    ''' the position of the toolbar in the UI toolbarmanager
    ''' </summary>
    Public Position As Integer
End Structure

''' <summary>
''' Contains the most important speichereigenschaften and the history
''' </summary>
Public Structure UserSettings
    ''' <summary>
    ''' If true the tracing is activated, if false, it is not
    ''' </summary>
    Public TraceActive As Boolean
    ''' <summary>
    ''' Starts at 0 in a new UserSettings value; the structure only stores the number and enforces
    ''' no limit on the QueryDescription array itself.
    ''' </summary>
    Public MaximumHistoryEntries As Integer
    ''' <summary>
    ''' the description of the toolbar
    ''' </summary>
    Public ToolBarDescription As ToolbarDescription()
    ''' <summary>
    ''' the list of the query descriptions stored on the last pc
    ''' </summary>
    Public QueryDescription As QueryDescription()
    ''' <summary>
    ''' True if the user wants to logon with an gui attached
    ''' </summary>
    Public LogOnWithGuiAttached As Boolean
    ''' <summary>
    ''' True if the user wants automatically messages if existing
    ''' </summary>
    Public DisplayMessagesAutomatically As Boolean
    ''' <summary>
    ''' Indicates if the user wants to start the legacy version
    ''' </summary>
    Public LaunchLegacyVersion As Boolean
    ''' <summary>
    ''' Collect statistic information
    ''' </summary>
    Public CollectStatisticInformation As Boolean

    ''' <summary>
    ''' Like the other Boolean flags this starts False; the ToolBarDescription and QueryDescription
    ''' arrays start as Nothing rather than empty, so a reader must check for Nothing before looping
    ''' over them.
    ''' </summary>
    Public DisplaySystemNameInLocalHistory As Boolean
End Structure
''' <summary>
''' The brackets are needed because Variant is a reserved word in Visual Basic. With IsNullable
''' False a Paramnm of Nothing is left out of the output, while TxtLg and Personal are written with
''' xsi:nil="true" when Nothing and read back as Nothing.
''' </summary>
Public Structure [Variant]
    <XmlElement(ElementName:="PARAMNM", IsNullable:=False)> _
    Public Paramnm As String
    <XmlElement(ElementName:="TXTLG", IsNullable:=True)> _
    Public TxtLg As String
    <XmlElement(ElementName:="PERSONAL", IsNullable:=True)> _
    Public Personal As String
End Structure

''' <summary>
''' Reads a VARIANTS root whose T_CATALOG wrapper holds one RSR_S_PARA_CATALOG element per variant;
''' when T_CATALOG is absent, Variants stays Nothing.
''' </summary>
<XmlRoot("VARIANTS")> _
Public Structure VariantCatalog
    <XmlArray("T_CATALOG"), XmlArrayItem("RSR_S_PARA_CATALOG")> _
    Public Variants() As [Variant]
End Structure


''' <summary>
''' Shares the PAGE root name with BExDeSer_Page, BExDeSer_RriContext and BExDeSer_Workbook, so the
''' XML alone does not pick the shape: the type handed to the serializer decides which fields are
''' filled.
''' </summary>
<XmlRoot("PAGE")> _
Public Structure BExDeSer_CurTransl
    <XmlArray("CURRENCY"), XmlArrayItem("RSW0_S_CURRENCIES")> _
    Public Currencies() As BExDeSer_Currency
    <XmlArray("TRANSLATION"), XmlArrayItem("RSW0_S_CURRENCIECONVERSIONS")> _
    Public Translation() As BExDeSer_Translation
End Structure

''' <summary>
''' Every field is a String mapped to an element of the same name, so POSIT and the FLAT_ positions
''' arrive as text and must be converted before any numeric use.
''' </summary>
Public Structure BExDeSer_Atr
    Public IOBJNM As String
    Public ATTRINM As String
    Public ATTRITXT As String
    Public POSIT As String
    Public HIDDEN As String
    Public IOBJPRSNT As String
    Public FLAT_POSIT As String
    Public FLAT_S_POSIT As String
    Public FLAT_S_TYP As String
    Public FLAT_S_DIR As String
    Public ELTUID As String
End Structure

''' <summary>
''' The ELTUID1 and ELTUID2 pair also appears in BExDeSer_Grid; both stay strings here, including
''' NUM_SCALE and NUM_PREC.
''' </summary>
Public Structure BExDeSer_Cel
    Public ELTUID1 As String
    Public ELTUID2 As String
    Public NUM_SCALE As String
    Public NUM_PREC As String
    Public EMPHASIS As String
    Public PLEVEL As String
    Public CUMUL As String
    Public LAGGR As String
    Public NSUBR As String
    Public FLAT_POSIT As String
    Public FLAT_S_POSIT As String
    Public FLAT_S_TYP As String
    Public FLAT_S_DIR As String
End Structure

''' <summary>
''' STATIC is bracketed because Static is a Visual Basic keyword; the element name it maps to is
''' still STATIC.
''' </summary>
Public Structure BExDeSer_Con
    Public ELTUID As String
    Public DESCRIPTION As String
    Public ACTIVE As String
    Public CONTYPE As String
    Public EXCABSREL As String
    Public IOBJNM As String
    Public [STATIC] As String
End Structure

Public Structure BExDeSer_Currency
    Public WAERS As String
    Public TXTLG As String
End Structure

''' <summary>
''' NAME maps to an element of the same name, while the six attributed strings map to short element
''' names such as PROFF and RQV and are left out of the output when Nothing. Request and Result are
''' structures, so both elements are always written, even when empty.
''' </summary>
Public Structure BExDeSer_DataProvider
    Public NAME As String
    <XmlElement("REQUEST")> _
    Public Request As BExDeSer_Request
    <XmlElement("RESULT")> _
    Public Result As BExDeSer_Result
    <XmlElement(ElementName:="PROFF", IsNullable:=False)> _
    Public ProvideResultOffline As String
    <XmlElement(ElementName:="RQV", IsNullable:=False)> _
    Public ReferenceQueryView As String
    <XmlElement(ElementName:="QUERY", IsNullable:=False)> _
    Public QueryCompID As String
    <XmlElement(ElementName:="INFOCUBE", IsNullable:=False)> _
    Public InfoCube As String
    <XmlElement(ElementName:="GENUNIID", IsNullable:=False)> _
    Public GenUniID As String
    <XmlElement(ElementName:="INFOCUBETEXT", IsNullable:=False)> _
    Public InfoCubeText As String
End Structure

''' <summary>
''' Most fields are text, but MAXTLEVEL, MINTLEVEL and HIESID are Integer: they read as 0 when their
''' element is absent and the serializer raises an error when the element holds non-numeric text.
''' </summary>
Public Structure BExDeSer_Dim
    Public IOBJNM As String
    Public IOBJTXT As String
    Public SUMABLE As String
    Public IS_STRUCTURE As String
    Public AXIS As String
    Public POSIT As String
    Public CHAVL_EXT As String
    Public CHAVL_TXT As String
    Public CHAVL As String
    Public NODE_IOBJNM As String
    Public CUMUL As String
    Public PLEVEL As String
    Public NOSUMS As String
    Public IOBJPRSNT As String
    Public STRT_LVL As String
    Public HRY_ACTIVE As String
    Public HIENM As String
    Public VERSION As String
    Public DATETO As String
    Public S_TYP As String
    Public S_OBJ As String
    Public S_DIR As String
    Public S_ELTUID1 As String
    Public S_ELTUID2 As String
    Public HS_TYP As String
    Public HS_OBJ As String
    Public HS_DIR As String
    Public HS_ELTUID1 As String
    Public HS_ELTUID2 As String
    Public HPLEVEL As String
    Public NODEID As String
    Public COND_NR As String
    Public CONTAINS_KYF As String
    Public GISTP As String
    Public GISATTRINM As String
    Public ACTIVE_SELECTION As String
    Public ACTIVE_CONDITION As String
    Public HRY_NODE_POSIT As String
    Public HIENMFLAG As String
    Public VERSIONFLAG As String
    Public DATETOFLAG As String
    Public FLAT_POSIT As String
    Public FLAT_S_POSIT As String
    Public FLAT_S_TYP As String
    Public FLAT_S_DIR As String
    Public ALEAFNODSP As String
    Public ALEAFNODCH As String
    Public SPOC As String
    Public ELTUID As String
    Public FLAG1 As String
    Public FLAG2 As String
    ''' <summary>
    ''' FLAG3 and THJT are omitted from the output when Nothing instead of being written as nil
    ''' elements.
    ''' </summary>
    <XmlElement(IsNullable:=False)> _
    Public FLAG3 As String
    <XmlElement(IsNullable:=False)> _
    Public THJT As String
    Public FLAG4 As String
    Public FLAG5 As String
    ''' <summary>
    ''' Each of the three arrays has its own wrapper and item names, and each stays Nothing when its
    ''' wrapper element is absent.
    ''' </summary>
    <XmlArray("TLEVELS"), XmlArrayItem("RSHIELVT")> _
    Public TLevels() As BExDeSer_TLevel
    Public MAXTLEVEL As Integer
    Public MINTLEVEL As Integer
    <XmlArray("HRYS"), XmlArrayItem("RSR_XLS_S_HRY")> _
    Public HRYS() As BExDeSer_Hrys
    <XmlArray("HRY_TYPES"), XmlArrayItem("RRX_HRY_TYPES")> _
    Public HRY_TYPES() As BExDeSer_NodeType
    Public HIESID As Integer
    Public SVER As String
End Structure

Public Structure BExDeSer_Drill
    Public POSIT As String
    Public IOBJNM As String
    Public CHAVL As String
    Public NIOBJNM As String
    Public HIENM As String
    Public VERSION As String
    Public DRILLSTATE As String
    Public DRILL_IOBJNM As String
End Structure

''' <summary>
''' The LOW and HIGH fields come in parallel sets, one per bound, with EXT, FLAG, SHIFT and TXTLG
''' variants; all are strings, so empty elements read as empty text rather than failing.
''' </summary>
Public Structure BExDeSer_Fac
    Public ELTUID As String
    Public IOBJNM As String
    Public ATTRINM As String
    Public TERM As String
    Public FACTOR As String
    Public FACTORTYPE As String
    Public SELOPTLINE As String
    Public SIGN As String
    Public OPT As String
    Public LOW As String
    Public HIGH As String
    Public LOWEXT As String
    Public HIGHEXT As String
    Public LOWFLAG As String
    Public SHIFTLOW As String
    Public HIGHFLAG As String
    Public SHIFTHIGH As String
    Public LOWTXTLG As String
    Public HIGHTXTLG As String
    Public WAERS As String
    Public MEEHT As String
    Public HIENM As String
    Public HIENMFLAG As String
    Public HIETXTLG As String
    Public VERSION As String
    Public VERSIONFLAG As String
    Public DATETO As String
    Public DATETOFLAG As String
    Public DATETOEXT As String
    Public CHAPRSNT As String
    Public ALERTLEVEL As String
End Structure

''' <summary>
''' X, Y, ROW and COLUMN are the only Integer fields and need numeric element text; NUM_PREC,
''' NUM_SCALE and TLEVEL stay strings. Each grid entry is one RRX_XLS_GRID element under GRID in
''' BExDeSer_Result.
''' </summary>
Public Structure BExDeSer_Grid
    Public X As Integer
    Public Y As Integer
    Public DATA As String
    Public CONTENT As String
    Public TLEVEL As String
    Public DRILLSTATE As String
    Public MWKZ As String
    Public NUM_PREC As String
    Public NUM_SCALE As String
    Public CURR As String
    Public UNIT As String
    Public ICON_SHIFT As String
    Public DATACELLTYPE As String
    Public CHAVL_EXT As String
    Public IOBJNM As String
    Public IOBJNM_COLUMN As String
    Public IOBJNM_ROW As String
    Public ELTUID1 As String
    Public ELTUID2 As String
    Public ROW As Integer
    Public COLUMN As Integer
    Public NODE_IOBJNM As String
    Public INPUT As String
    Public VALTYPE As String
End Structure

''' <summary>
''' DATETO is omitted when Nothing; the other three fields are written as empty elements or nil as
''' the serializer's defaults decide.
''' </summary>
Public Structure BExDeSer_Hrys
    Public HIENM As String
    <XmlElement(IsNullable:=False)> _
    Public DATETO As String
    Public VERSION As String
    Public TEXT As String
End Structure

''' <summary>
''' Properties come from ITEM_PROPERTY elements inside a PROPERTIES wrapper; Index is Integer and
''' reads as 0 when absent.
''' </summary>
Public Structure BExDeSer_Item
    Public Name As String
    <XmlArray("PROPERTIES"), XmlArrayItem("ITEM_PROPERTY")> _
    Public Properties() As BExDeSer_ItemProp
End Structure

Public Structure BExDeSer_ItemProp
    Public Name As String
    Public Index As Integer
    Public Value As String
End Structure

Public Structure BExDeSer_Mem
    Public IOBJNM As String
    Public CHAVL As String
    Public CHAVLTXT As String
    Public POSIT As String
    Public HIDDEN As String
    Public MEM_TYPE As String
    Public PARENT As String
    Public DRILLSTATE As String
    Public HASDEFAULTDOCU As String
    Public MAPNAME As String
End Structure

''' <summary>
''' The same structure serves BExDeSer_Page.Messages, BExDeSer_Messages and the variable container's
''' Messages, all three using RSR_XLS_SX_MESSAGE as the item name; the container finds this outer
''' type because the variables namespace declares no message type of its own.
''' </summary>
Public Structure BExDeSer_Message
    Public ZEILE As String
    Public MSGTY As String
    Public TXTNR As String
    Public ARBGB As String
    Public TEXT As String
    Public AUTHOR As String
    Public HASLONGTEXT As String
    Public MSGV1 As String
    Public MSGV2 As String
    Public MSGV3 As String
    Public MSGV4 As String
End Structure

''' <summary>
''' Reads a MEMBERS root with a T_MSG wrapper; a missing wrapper leaves Message as Nothing.
''' </summary>
<XmlRoot("MEMBERS")> _
Public Structure BExDeSer_Messages
    <XmlArray("T_MSG"), XmlArrayItem("RSR_XLS_SX_MESSAGE")> _
    Public Message() As BExDeSer_Message
End Structure

''' <summary>
''' CHANMID is the only Integer field and needs numeric element text.
''' </summary>
Public Structure BExDeSer_NodeType
    Public IOBJNM As String
    Public CHANMID As Integer
    Public IOBJTXT As String
    Public OBSOLETE As String
    Public TYP As String
    Public TLEVEL As String
    Public NTYPEID As String
    Public NCHANM As String
    Public CHAPRSNT As String
    Public OFFLAG As String
    Public REFTYPE As String
End Structure

''' <summary>
''' PAGENO is Integer and DESCRIPTION is omitted when Nothing. VariableContainer names the variables
''' namespace explicitly because the container type exists only there; being a structure, its
''' S_VARIABLECONTAINER element is always written.
''' </summary>
<XmlRoot("PAGE")> _
Public Structure BExDeSer_Page
    Public PAGENO As Integer
    <XmlElement(IsNullable:=False)> _
    Public DESCRIPTION As String
    <XmlArray("T_DATAPROVIDER"), XmlArrayItem("RSR_SX_DATAPROVIDER")> _
    Public DataProviders() As BExDeSer_DataProvider
    <XmlArray("T_ITEMS"), XmlArrayItem("RSR_SX_ITEM")> _
    Public Items() As BExDeSer_Item
    <XmlElement("S_VARIABLECONTAINER")> _
    Public VariableContainer As variables.BExDeSer_VariableContainer
    <XmlArray("T_MESSAGES"), XmlArrayItem("RSR_XLS_SX_MESSAGE")> _
    Public Messages() As BExDeSer_Message
    ''' <summary>
    ''' The item name RRX_PROPERTIES is the same as in BExDeSer_Request.Properties, but the wrapper
    ''' differs (T_PROPERTIES here, PRPTIES there), so the two lists cannot be confused on read.
    ''' </summary>
    <XmlArray("T_PROPERTIES"), XmlArrayItem("RRX_PROPERTIES")> _
    Public Properties() As BExDeSer_Properties
End Structure

Public Structure BExDeSer_Properties
    Public ID As String
    Public VALUE As String
End Structure

''' <summary>
''' X1, Y1, X2 and Y2 are Integer coordinates, while CONTENT and VBFORMAT are carried as text.
''' </summary>
Public Structure BExDeSer_Ranges
    Public X1 As Integer
    Public Y1 As Integer
    Public X2 As Integer
    Public Y2 As Integer
    Public CONTENT As String
    Public VBFORMAT As String
End Structure

''' <summary>
''' The XML names of this list come from the attributes on BExDeSer_Request.Reciever, not from this
''' type's name, so renaming the type leaves the XML unchanged; the inner fields, including
''' RECEIVER, map by their own names.
''' </summary>
Public Structure BExDeSer_Reciever
    Public NODEKEY As String
    Public PARENT As String
    Public IS_FOLDER As String
    Public RECEIVER As String
    Public TYPE As String
    Public TECHNM As String
    Public TEXT As String
End Structure

''' <summary>
''' Each array maps to a wrapper named by XmlArray with items named by XmlArrayItem, and each stays
''' Nothing when its wrapper is absent. Variables holds whole variable containers, one per RRX_VAR
''' element under VAR.
''' </summary>
Public Structure BExDeSer_Request
    <XmlArray("DIM"), XmlArrayItem("RRX_XLS_DIM")> _
    Public Dimensions() As BExDeSer_Dim
    <XmlArray("MEM"), XmlArrayItem("RSR_XLS_S_MEM")> _
    Public Members() As BExDeSer_Mem
    <XmlArray("CON"), XmlArrayItem("RRX_CON")> _
    Public Conditions() As BExDeSer_Con
    <XmlArray("FAC"), XmlArrayItem("RRX_FAC")> _
    Public Factors() As BExDeSer_Fac
    <XmlArray("ATR"), XmlArrayItem("RRX_ATR")> _
    Public Attributes() As BExDeSer_Atr
    <XmlArray("CEL"), XmlArrayItem("RRX_CEL")> _
    Public Cells() As BExDeSer_Cel
    <XmlArray("DRILL"), XmlArrayItem("RRX_DRILL")> _
    Public Drill() As BExDeSer_Drill
    <XmlArray("PRPTIES"), XmlArrayItem("RRX_PROPERTIES")> _
    Public Properties() As BExDeSer_Properties
    <XmlArray("VAR"), XmlArrayItem("RRX_VAR")> _
    Public Variables() As variables.BExDeSer_VariableContainer
    Public HANDLE As String
    <XmlElement(IsNullable:=False)> _
    Public STATE As BExDeSer_State
    ''' <summary>
    ''' With IsNullable False on the array, a Reciever of Nothing leaves out the RECIEVER wrapper
    ''' entirely instead of writing a nil element.
    ''' </summary>
    <XmlArray(IsNullable:=False, ElementName:="RECIEVER"), XmlArrayItem("RSR_XLS_S_RECIEVER")> _
    Public Reciever() As BExDeSer_Reciever
End Structure

''' <summary>
''' MAX_X and MAX_Y are Integer, while EDITABLE is kept as text.
''' </summary>
Public Structure BExDeSer_Result
    Public MAX_X As Integer
    Public MAX_Y As Integer
    Public EDITABLE As String
    <XmlArray("RANGES"), XmlArrayItem("RRX_RANGES")> _
    Public Ranges() As BExDeSer_Ranges
    <XmlArray("GRID"), XmlArrayItem("RRX_XLS_GRID")> _
    Public Grid() As BExDeSer_Grid
    ''' <summary>
    ''' XmlElement on an array drops the wrapper: each BExDeSer_Text is its own TEXT element
    ''' directly inside RESULT, unlike the other arrays of this structure.
    ''' </summary>
    <XmlElement("TEXT")> _
    Public Text() As BExDeSer_Text
    <XmlArray("SYMBOLS"), XmlArrayItem("RSR_XLS_SYMBOLS")> _
    Public Symbols() As BExDeSer_Symbols
    <XmlArray("TXT_ELEMENTS"), XmlArrayItem("RRX_TXT_SYMBOLS")> _
    Public TextElements() As BExDeSer_TextElements
End Structure

''' <summary>
''' Friend, so visible only inside this assembly. Mirrors BExDeSer_Result field for field but holds
''' table types from the communication namespace instead of arrays and keeps Editable as Integer; it
''' carries no XML attributes.
''' </summary>
Friend Structure BExDeSer_ResultABAP
    Public MaxX As Integer
    Public MaxY As Integer
    Public Editable As Integer
    Public Ranges As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_RANGESTable
    Public Grid As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_XLS_GRIDTable
    Public Text As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_TEXTTable
    Public Symbols As dramevel.bi.et.Communication.RSR_XLS_RFC.RSR_XLS_SYMBOLSTable
    Public TextElements As dramevel.bi.et.Communication.RSR_XLS_RFC.RRX_TXT_SYMBOLSTable
End Structure

''' <summary>
''' Another PAGE root; every field is a string mapped to an element of the same name, URL included.
''' </summary>
<XmlRoot("PAGE")> _
Public Structure BExDeSer_RriContext
    Public GENUNIID As String
    Public COMPID As String
    Public INFOCUBE As String
    Public TEMPLATE_ID As String
    Public PARAM_NAME As String
    Public PARAM_VALUE As String
    Public URL As String
    Public RETURN_TYPE As String
End Structure

''' <summary>
''' TEMP_QUERY and the four N_ counts are Integer and need numeric text; DATA_CHANGE, NEW_ROWS and
''' INVALID are omitted from the output when Nothing.
''' </summary>
Public Structure BExDeSer_State
    Public TEMP_QUERY As Integer
    Public INPUTMODE As String
    Public FLAT_LIST As String
    Public CURKZ As String
    Public SRDATE As String
    Public PERIV As String
    Public SUPPRESS_MESSAGE_LIST As String
    Public SUMPOSIT_ROWS As String
    Public SUMPOSIT_COLUMNS As String
    Public UHRY_ACTIVE_ROWS As String
    Public UHRY_ACTIVE_COLUMNS As String
    Public N_CHARS_ON_ROWS As Integer
    Public N_CHARS_ON_COLS As Integer
    Public N_STRUC_ON_ROWS As Integer
    Public N_STRUC_ON_COLS As Integer
    Public SHOW_DOCUMENTS_META As String
    Public SHOW_DOCUMENTS_MAST As String
    Public SHOW_DOCUMENTS_DATA As String
    Public STRUC1_IOBJNM As String
    Public STRUC2_IOBJNM As String
    Public STRUC1_SID_INDEX As String
    Public STRUC1_ELTSID_FIX As String
    Public STRUC2_SID_INDEX As String
    Public STRUC2_ELTSID_FIX As String
    <XmlElement(IsNullable:=False)> _
    Public DATA_CHANGE As String
    <XmlElement(IsNullable:=False)> _
    Public NEW_ROWS As String
    <XmlElement(IsNullable:=False)> _
    Public INVALID As String
End Structure

Public Structure BExDeSer_Symbols
    Public X As Integer
    Public Y As Integer
    Public TYPE As String
    Public AXIS As String
    Public NODE_POSIT As String
    Public TLEVEL As String
    Public TXTID As String
    Public TXTINDEX As String
    Public ICON_SHIFT As String
    ''' <summary>
    ''' POSITION and URL set ElementName equal to the field name, so renaming these two fields keeps
    ''' their XML names, whereas renaming any other field here changes its element name.
    ''' </summary>
    <XmlElement(ElementName:="POSITION", IsNullable:=False)> _
    Public POSITION As Integer
    <XmlElement(ElementName:="URL", IsNullable:=False)> _
    Public URL As String
End Structure

''' <summary>
''' TLEVEL is Integer here, while BExDeSer_Grid.TLEVEL and BExDeSer_Symbols.TLEVEL are strings, so
''' values moved between them need converting.
''' </summary>
Public Structure BExDeSer_TLevel
    Public HIEID As String
    Public OBJVERS As String
    Public LANGU As String
    Public TLEVEL As Integer
    Public TXTSH As String
End Structure

''' <summary>
''' TXTID also appears in BExDeSer_Symbols; FS and TXT are plain text.
''' </summary>
Public Structure BExDeSer_Text
    Public TXTID As String
    Public FS As String
    Public TXT As String
End Structure

Public Structure BExDeSer_TextElements
    Public SYM_TYPE As String
    Public SYM_TIMEDEP As String
    Public SYM_NAME As String
    Public SYM_FS As String
    Public SYM_BEGIN_GROUP As String
    Public SYM_CAPTION As String
    Public SYM_VALUE_TYPE As String
    Public SYM_VALUE As String
    Public SYM_OUTPUTLEN As String
End Structure

Public Structure BExDeSer_Translation
    Public CTTNM As String
    Public TCUR As String
    Public TXTLG As String
End Structure

''' <summary>
''' Has the same fields as variables.BExDeSer_Value but is a separate type; only the outer
''' BExDeSer_VariableValues uses it.
''' </summary>
Public Structure BExDeSer_Value
    Public SIGN As String
    Public OPT As String
    Public LOW As String
    Public LOW_EXT As String
    Public HIGH As String
    Public HIGH_EXT As String
    Public LOWTXT As String
    Public LOWTXT_LEN As String
    Public LOWTXT_TP As String
    Public HIGHTXT As String
    Public HIGHTXT_LEN As String
    Public HIGHTXT_TP As String
End Structure

Public Structure BExDeSer_VarId
    Public VNAM As String
    Public HANDLE As String
End Structure

''' <summary>
''' The outer VAR_ID field resolves to the outer BExDeSer_VarId. The variable container uses the
''' variables namespace copies, so values built from these outer types cannot be assigned to
''' container fields without copying field by field.
''' </summary>
Public Structure BExDeSer_VariableDefinition
    <XmlElement("VAR_ID")> _
    Public VAR_ID As BExDeSer_VarId
    Public HANDLE As String
    Public VARTYP As String
    Public VPARSEL As String
    Public ENTRYTP As String
    Public VNAM As String
    Public VTXT As String
    Public HELP_AVAIL As String
    Public IOBJNM As String
    Public IOBJTXT As String
    Public QTITLE As String
    Public OUTPUTLEN As String
    Public DATATP As String
    Public PERSONALIZED As String
    Public DYNCHANGE As String
    Public PRSNT1 As String
End Structure

Public Structure BExDeSer_VariableValues
    <XmlElement("VAR_ID")> _
    Public VAR_ID As BExDeSer_VarId
    <XmlArray("VALUES"), XmlArrayItem("RSRRANGEEXT")> _
    Public Values() As BExDeSer_Value
End Structure

''' <summary>
''' A PAGE root carrying only WORKBOOK_GUID; any other child elements of the page are ignored when
''' read into this type.
''' </summary>
<XmlRoot("PAGE")> _
Public Structure BExDeSer_Workbook
    Public WORKBOOK_GUID As String
End Structure

Namespace variables
    ''' <summary>
    ''' HIESID, MAXLEVEL and RETURNL_C are Integer; node rows come from RSDD_TS_NODEDR elements
    ''' inside NODEDR.
    ''' </summary>
    Public Structure BExDeSer_NodeDescription
        Public HIESID As Integer
        Public SVER As String
        Public RESOLVE As String
        Public HIEUNIQUE As String
        Public BUFL As String
        Public MAXLEVEL As Integer
        Public RETURNL_C As Integer
        Public EXCL As String
        <XmlArray("NODEDR"), XmlArrayItem("RSDD_TS_NODEDR")> _
        Public NodeDrs() As BExDeSer_NodeDr
    End Structure

    ''' <summary>
    ''' All fields but FLAG are Integer; SVER is Integer here but a String in
    ''' BExDeSer_NodeDescription and BExDeSer_Dim.
    ''' </summary>
    Public Structure BExDeSer_NodeDr
        Public SNID As Integer
        Public NODELEVEL As Integer
        Public SID As Integer
        Public RETURNLEVEL As Integer
        Public HIESID As Integer
        Public SVER As Integer
        Public FLAG As String
    End Structure

    ''' <summary>
    ''' KEYFL1 sits beside a RANGE wrapper holding RRRANGESID items; SIDLOW and SIDHIGH in those
    ''' items are Integer.
    ''' </summary>
    Public Structure BExDeSer_Range
        Public KEYFL1 As String
        <XmlArray("RANGE"), XmlArrayItem("RRRANGESID")> _
        Public Range() As BExDeSer_RangeSID
    End Structure

    Public Structure BExDeSer_RangeSID
        Public SIGN As String
        Public OPT As String
        Public LOW As String
        Public HIGH As String
        Public SIDLOW As Integer
        Public SIDHIGH As Integer
        Public LOWFLAG As String
        Public HIGHFLAG As String
        Public KEYFL As String
    End Structure

    ''' <summary>
    ''' NODEDR and RANGE are single nested structures marked with XmlElement, so both are always
    ''' written even when empty, while EQSID and TABLDR are arrays that stay Nothing when absent.
    ''' </summary>
    Public Structure BExDeSer_SelDr
        Public FEMS As String
        Public CHANM As String
        Public CHANMID As Integer
        Public SID As Integer
        Public SELTYP As String
        Public CUM_USED As String
        Public NCUM_USED As String
        Public FEMSN As String
        Public FDIBFL As String
        Public CONSTSEL As String
        Public STRUC As String
        Public LOCK As String
        <XmlArray("EQSID"), XmlArrayItem("RRSI_TS_EQSID")> _
        Public EqSids() As BExDeSer_Sids
        <XmlElement("NODEDR")> _
        Public RSDD_SX_NODEDR As BExDeSer_NodeDescription
        <XmlElement("RANGE")> _
        Public RSDD_SX_RANGE As BExDeSer_Range
        <XmlArray("TABLDR"), XmlArrayItem("RSDD_T_TABLDR")> _
        Public TableDr() As BExDeSer_TablDr
    End Structure

    ''' <summary>
    ''' Wraps one Integer so that each RRSI_TS_EQSID item carries an RSSID child element.
    ''' </summary>
    Public Structure BExDeSer_Sids
        Public RSSID As Integer
    End Structure

    Public Structure BExDeSer_TablDr
        Public TABLNM As String
        Public TABFIELD As String
        Public KEYFL As String
    End Structure

    ''' <summary>
    ''' Inside this namespace the name BExDeSer_Value resolves to this copy, so
    ''' variables.BExDeSer_VariableValues uses it rather than the outer one.
    ''' </summary>
    Public Structure BExDeSer_Value
        Public SIGN As String
        Public OPT As String
        Public LOW As String
        Public LOW_EXT As String
        Public HIGH As String
        Public HIGH_EXT As String
        Public LOWTXT As String
        Public LOWTXT_LEN As String
        Public LOWTXT_TP As String
        Public HIGHTXT As String
        Public HIGHTXT_LEN As String
        Public HIGHTXT_TP As String
    End Structure

    Public Structure BExDeSer_VarId
        Public VNAM As String
        Public HANDLE As String
    End Structure

    ''' <summary>
    ''' Read on its own it uses the CONTAINER root; nested, it appears as S_VARIABLECONTAINER in a
    ''' page and as RRX_VAR items in a request. Definitions and Values resolve to this namespace's
    ''' copies, while Messages uses the outer BExDeSer_Message.
    ''' </summary>
    <XmlRoot("CONTAINER")> _
    Public Structure BExDeSer_VariableContainer
        Public NECESSARY As String
        Public POSSIBLE As String
        <XmlArray("T_DEFINITION"), XmlArrayItem("RSR_S_VARIABLE_DEFINITION")> _
        Public Definitions() As BExDeSer_VariableDefinition
        <XmlArray("T_VALUE"), XmlArrayItem("RSR_S_VARIABLE_VALUES")> _
        Public Values() As BExDeSer_VariableValues
        <XmlArray("T_MESSAGE"), XmlArrayItem("RSR_XLS_SX_MESSAGE")> _
        Public Messages() As BExDeSer_Message
    End Structure

    Public Structure BExDeSer_VariableDefinition
        <XmlElement("VAR_ID")> _
        Public VAR_ID As BExDeSer_VarId
        Public HANDLE As String
        Public VARTYP As String
        Public VPARSEL As String
        Public ENTRYTP As String
        Public VNAM As String
        Public VTXT As String
        Public HELP_AVAIL As String
        Public IOBJNM As String
        Public IOBJTXT As String
        Public QTITLE As String
        Public OUTPUTLEN As String
        Public DATATP As String
        Public PERSONALIZED As String
        Public DYNCHANGE As String
        Public PRSNT1 As String
    End Structure

    ''' <summary>
    ''' Uses the F4_PARAMETERS root. Hierarchies reuses the outer BExDeSer_Dim with the same
    ''' RRX_XLS_DIM item name as BExDeSer_Request.Dimensions, while SelDr uses this namespace's
    ''' BExDeSer_SelDr.
    ''' </summary>
    <XmlRoot("F4_PARAMETERS")> _
    Public Structure BExDeSer_VariableF4Parameters
        <XmlElement("VAR_ID")> _
        Public VAR_ID As BExDeSer_VarId
        Public IOBJNM As String
        Public F4_TYPE As String
        Public F4_MODE As String
        Public PRSNT1 As String
        Public INFOPROV As String
        Public KEY_DATE As String
        <XmlArray("VAR_TX_HIERARCHY"), XmlArrayItem("RRX_XLS_DIM")> _
        Public Hierarchies() As BExDeSer_Dim
        <XmlArray("VAR_TX_SELDR"), XmlArrayItem("RSDD_SX_SELDR")> _
        Public SelDr() As BExDeSer_SelDr
    End Structure

    ''' <summary>
    ''' VAR_ID and Values resolve to this namespace's BExDeSer_VarId and BExDeSer_Value, matching
    ''' the outer structure in shape but not in type.
    ''' </summary>
    Public Structure BExDeSer_VariableValues
        <XmlElement("VAR_ID")> _
        Public VAR_ID As BExDeSer_VarId
        <XmlArray("VALUES"), XmlArrayItem("RSRRANGEEXT")> _
        Public Values() As BExDeSer_Value
    End Structure
End Namespace
