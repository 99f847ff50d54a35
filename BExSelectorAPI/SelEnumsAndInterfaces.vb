' Declares the shared vocabulary of the selector API. It holds enumerations for callers, read
' modes, operators, signs, parameter selection and presentation. It also holds a few plain value
' structures and interfaces for selection conditions, selection values, texts, variables, variable
' editing, a selector and a remote-call layer. Nothing here holds state or runs logic;
' implementations agree through these types alone. The SELT enumerations carry many alias members
' sharing one integer, while the QDe enumerations fix their values explicitly. Where a SELT and a
' QDe enumeration look alike, their integers do not always line up, so a cast between them must be
' checked member by member.
Option Strict On

Imports System.Collections
Imports dramevel.bi.et.Communication

#Region "ENUMERATIONS"
''' <summary>
''' The first members of these enumerations declare no values, so each takes its position from
''' 0; inserting or reordering one changes the integer of every member after it. The members
''' after them are the names other callers use, most of them for the same values.
''' </summary>
Public Enum SELTCaller
    ''' <summary>
    ''' None is 0, the value of any unset SELTCaller field, and the named callers run 1 to 6;
    ''' AddSelection and SELCallerHierarchyChooser both equal QueryDefinition, 3, and cannot be told
    ''' apart from it once stored.
    ''' </summary>
    None
    AnalyzerFilter
    VariableFilter
    QueryDefinition
    Restriction
    StructureMemberSelection
    ValueHelpTool
    AddSelection = QueryDefinition
    SELCallerHierarchyChooser = QueryDefinition
    eAnalyzer = AnalyzerFilter
    eAnalyzerSingleValue = AnalyzerFilter
    SELC_CALLED_FROM_ANALYZER = AnalyzerFilter
    BExVariables = VariableFilter
    VARIABLE_SCREEN = VariableFilter
    eMember = StructureMemberSelection
    EXG = ValueHelpTool
    DropDownListDialog = ValueHelpTool
    SingleList = ValueHelpTool
    Hierarchy_Name = ValueHelpTool
    Hierarchy_Version = ValueHelpTool
End Enum
Public Enum SELTExecutionMode
    Independent
    DesignTime
    RunTime
    ''' <summary>
    ''' Browser is pinned to 3, which is also the value it would take by position after RunTime at
    ''' 2.
    ''' </summary>
    Browser = 3
End Enum
Public Enum SELTReadMode
    ''' <summary>
    ''' Default through Attributes take 0 to 5, and Dynamic_Hierarchy is fixed at 6, the next free
    ''' value, so it is the only member above Attributes and has no alias.
    ''' </summary>
    [Default]
    MasterData
    Dimension
    Query
    Trex
    Attributes
    None = [Default]
    undefined = [Default]
    Display = [Default]
    Standard = [Default]
    Master = MasterData
    eReadModeAllIncludingText = MasterData
    eReadModeText = MasterData
    ''' <summary>
    ''' ON_DEMAND, READ_NAV_INFO and SELC_READMODE_DIALOG all equal Query, 3, so a stored value
    ''' converted back to a name may print as any one of them.
    ''' </summary>
    ON_DEMAND = Query
    READ_NAV_INFO = Query
    SELC_READMODE_DIALOG = Query
    Dynamic_Hierarchy = 6
End Enum
Public Enum SELTPresentation
    ''' <summary>
    ''' Values run Default 0, Key 1, KeyText 2, TextKey 3, Text 4; QDeValuePresentation numbers
    ''' these names differently, so casting SELTPresentation.Key (1) yields
    ''' QDeValuePresentation.Text (1).
    ''' </summary>
    [Default]
    Key
    KeyText
    TextKey
    Text
    None = [Default]
    undefined = [Default]
    SelDefault = [Default]
    Keys = Key
    SELPresentKey = Key
    KeysAndTexts = KeyText
    KeyAndText = KeyText
    Both = KeyText
    SELPresentIdAndText = KeyText
    TextsAndKeys = TextKey
    TextAndKey = TextKey
    SELPresentTextAndId = TextKey
    Texts = Text
    SELPresentText = Text
End Enum
Public Enum SELTTextType
    None
    ShortText
    MediumText
    LongText
    [Short] = ShortText
    Medium = MediumText
    [Long] = LongText
    ''' <summary>
    ''' Both is fixed at 4, one past LongText at 3, and has no alias.
    ''' </summary>
    Both = 4
End Enum
Public Enum SELTLowHighFlag
    ''' <summary>
    ''' Nil through Constant run 0 to 5, the same integers as QDeLowHighFlag, so a cast maps each to
    ''' its same-named member; every alias below falls on Nil, Value, Variable or InfoObject, for
    ''' example Low and High are both 1.
    ''' </summary>
    [Nil]
    Value
    UID
    Variable
    InfoObject
    Constant
    Undefined = [Nil]
    Unassigned = [Nil]
    Empty = [Nil]
    LH_EQ = [Nil]
    Low = Value
    High = Value
    ValueFlag = Value
    INT_VALUE = Value
    SelOption = Value
    Hierarchy = Value
    BothType = Value
    eValueFlagNode = Value
    SELC_ONLY_THIS = Value
    LH_VAR = Value
    LowVariable = Variable
    VariableFlag = Variable
    VariableValue = Variable
    BT = Variable
    SELC_ONLY_THIS_WITH_HIER = Variable
    HierarchyFlag = InfoObject
End Enum
Public Enum SELTOperatorType
    ''' <summary>
    ''' Equal 0 through NotBetween 8 follow the field order of SelAllowedOperators; UnDef is -1, so
    ''' an unset field (0) reads as Equal, not UnDef. QDeOpt numbers differently, so
    ''' SELTOperatorType.Between (1) cast to QDeOpt gives QDeOpt.Equal.
    ''' </summary>
    Equal
    Between
    ContainsPattern
    GreaterEqual
    LessEqual
    GreaterThan
    LessThan
    NotEqual
    NotBetween
    UnDef = -1
    Unknown = UnDef
    None = Equal
    SELTO_OPERATOR_NONE = Equal
    SELOPTYPE_UNAVAILABLE = Equal
    EQ = Equal
    EqualTo = Equal
    Betw = Between
    SELOPTYPE_InclBetween = Between
    CP = ContainsPattern
    Contains_pattern = ContainsPattern
    Pattern = ContainsPattern
    SELOPTYPE_InclGreaterThanOrEqual = GreaterEqual
    SELOPTYPE_InclLessThanOrEqual = LessEqual
    GT = GreaterThan
    Greater = GreaterThan
    SELOPTYPE_GreaterThan = GreaterThan
    LT = LessThan
    Less = LessThan
    SELOPTYPE_LessThan = LessThan
    NotEqualTo = NotEqual
    ''' <summary>
    ''' NP, UpperCeiling and LowerCeiling are fixed at 9 to 11, continuing after NotBetween at 8.
    ''' </summary>
    NP = 9
    UpperCeiling = 10
    LowerCeiling = 11
End Enum
Public Enum SELTSignType
    ''' <summary>
    ''' Only two distinct values exist, Including 0 and Excluding 1, so Unknown and
    ''' SELSIGN_UNDEFINED fall on Including, which is also what an unset field holds; QDeSign
    ''' instead keeps 0 for Nil and uses 1 and 2.
    ''' </summary>
    Including
    Excluding
    I = Including
    Include = Including
    Unknown = Including
    SELTS_SIGN_NONE = Including
    SELSIGN_UNDEFINED = Including
    E = Excluding
    Exclude = Excluding
End Enum
''' <summary>
''' Nil to SelectOption and MultipleSingle match QDeParameterSelection and the codes of
''' SELConvert ("M" is 6).
''' </summary>
Public Enum SELTParameterSelection
    [Nil]
    SingleValue
    Interval
    SelectOption
    ''' <summary>
    ''' MultipleSingle is fixed at 6 and All at 5, so no member holds 4; SELTST_MULTIPLE aliases All
    ''' (5), not MultipleSingle (6). In QDeParameterSelection 5 is Table and 7 is
    ''' SingleInputFieldOnly, so All and All_Types change names across a cast.
    ''' </summary>
    MultipleSingle = 6
    All = 5  ' only for variable analysis...
    UnDef = [Nil]
    Arithmetic = SingleValue
    [Single] = SingleValue
    P = SingleValue
    SelTParameterSingleValue = SingleValue
    SELTST_SINGLE = SingleValue
    Intervals = Interval
    I = Interval
    SelTParameterInterval = Interval
    MultipleIntervals = SelectOption
    S = SelectOption
    SelTParameterSelOptions = SelectOption
    M = MultipleSingle
    SelTParameterMultiple = MultipleSingle
    SELTST_MULTIPLE = All
    All_Types = 7
    SELPAR_SELECTION_ALL = All_Types
    FlaClnOrVar = All_Types
End Enum
Public Enum SELTVariableType
    ''' <summary>
    ''' CharAndNode through Formula run 0 to 5 and the New and Variable members continue from 6 to
    ''' 15; QDeVariableType orders these names differently (Text 3, Formula 4, Hierarchy 5), so
    ''' SELTVariableType.Hierarchy, 3, equals QDeVariableType.Text by integer.
    ''' </summary>
    CharAndNode '  only for OLE-Compatibility !!!
    Characteristic
    HierarchyNode
    Hierarchy
    Text
    Formula
    UnDef = CharAndNode
    SELTV_VARIABLE = CharAndNode
    InputValue = Characteristic
    SELTV_FLAT_VARIABLE_LIST = Characteristic
    VariablesForHierarchyVariables = Characteristic
    InputHierarchies = HierarchyNode
    SELTV_HIER_NODE_VARIABLE_LIST = HierarchyNode
    SELTV_HIERARCHY_VARIABLE = Hierarchy
    VariablesForHierNodeVariables = Hierarchy
    SELTV_TEXT_VARIABLE_LIST = Text
    SELTV_FORMULA_VARIABLE_LIST = Formula
    NewInfoObject = 6
    NewText = 7
    NewFormula = 8
    NewGlobalInfoObject = 9
    NewHierarchy = 10
    VariableText = 11
    VariableText_ExitSAPOS = 12
    VariableText_InfoObjKey = 13
    VariableSelection = 14
    VariableSelection_ExitSAPOS = 15
End Enum
Public Enum SELTProcessResult
    ''' <summary>
    ''' Success 0, Abort 1, ProcessDefault 2; NotSupported and NotExecuted share 2, so a test for
    ''' ProcessDefault also matches them.
    ''' </summary>
    Success
    Abort
    ProcessDefault
    OK = Success
    PROCESS_OK = Success
    CompletedSuccessfully = Success
    Failed = Abort
    PROCESS_NODATA = Abort
    NotExecuted = ProcessDefault
    UsingDefault = ProcessDefault
    PROCESS_DEFAULT = ProcessDefault
    NotSupported = ProcessDefault
End Enum
Public Enum SELTSupport
    ''' <summary>
    ''' DefaultSupport is 0 and is what an unset field holds; Required and Normal alias Yes (1) and
    ''' [Nothing] aliases No (2), so none of them is a separate state.
    ''' </summary>
    DefaultSupport
    Yes
    No
    SELTS_DEFAULT = DefaultSupport
    Full = Yes
    Supported = Yes
    SupportsDirectly = Yes
    SELSUPPORT_SUPP = Yes
    SELTS_TRUE = Yes
    Normal = Yes
    Required = Yes
    NotSupported = No
    NOT_SUPPORTED = No
    DoesNotSupport = No
    [Nothing] = No
    SELSUPPORT_NOTSUPP = No
    SELTS_FALSE = No
End Enum
Public Enum SELTMultiplicity
    ''' <summary>
    ''' None 0, Single 1, Multiple 2; every alias below falls on one of these three.
    ''' </summary>
    None
    [Single]
    Multiple
    NoAllowed = None
    No_Option = None
    One = [Single]
    SINGLE_VALUE = [Single]
    SingleValue = [Single]
    Exactly_one = [Single]
    Multi = Multiple
    MULTI_0_N = Multiple
    MultipleValues = Multiple
    MULTIPLE_VALUES = Multiple
    Several = Multiple
    eMultiValueOrder = Multiple
End Enum
Public Enum SELTPresFormat
    None
    Internal
    External
    NC_Internal
    NC_External
    Mix_External
    ShortText
    MediumText
    LongText
    SID
    ''' <summary>
    ''' ByInternalKey and PlainText are both Internal (1), ShortId is External (2) and LongId is
    ''' NC_External (4).
    ''' </summary>
    ByInternalKey = Internal
    PlainText = Internal
    ShortId = External
    LongId = NC_External
End Enum
Public Enum SELTPersValFlag
    [Nil]
    Value
    Variable
    HierNode
    PersValueSet
    ConcatenatedValue
    Texts = Value
    Hierarchy = HierNode
    ''' <summary>
    ''' Compound, IsFavsParentSet and SELPVAL_FLAG_VALUESET_GROUP all read as PersValueSet, 4.
    ''' </summary>
    Compound = PersValueSet
    IsFavsParentSet = PersValueSet
    SELPVAL_FLAG_VALUESET_GROUP = PersValueSet
    ConcatenatedTexts = ConcatenatedValue
End Enum
Public Enum SELTDisplayType
    [Default]
    Calendar
    Normal = [Default]
    [Date] = Calendar
End Enum
Public Enum SELTSelectorType
    Simple
    Advanced
    DropDown
    HierarchySimple
    VariableHierarchy
    STANDARD_SELECT = Simple
    SingleSelection = Simple
    Generic = Simple
    eValuehelp = Simple
    FULL = Advanced
    MultiSelection = Advanced
    RANGE_VALUES = Advanced
    eRange = Advanced
    HIERARCHY = HierarchySimple
    SingleHierarchy = HierarchySimple
    ''' <summary>
    ''' Simple to VariableHierarchy take 0 to 4 by position; Variable, SELECTED_VALUES and
    ''' StructureElement are fixed at 5, 6 and 7, continuing the sequence without overlap.
    ''' </summary>
    Variable = 5
    SELECTED_VALUES = 6
    StructureElement = 7
End Enum
Public Enum SELTStartMode
    [Default]
    Favourites
    History
    Olap
    Restrictions
    AllValues
    [Single] = [Default]
    Changed = [Default]
    GUI = [Default]
    FavLastUsed = Favourites
    HistoryList = History
    ''' <summary>
    ''' Default through AllValues take 0 to 5 and SelDefault is fixed at 6; Single, Changed and GUI
    ''' are aliases of Default, 0.
    ''' </summary>
    SelDefault = 6
End Enum
#End Region

#Region "STRUCTURES"
''' <summary>
''' One flag per text length plus MixedText; as a structure, a new instance has every flag False.
''' </summary>
Public Structure SelAllowedTextTypes
    Public LongText As Boolean
    Public MediumText As Boolean
    Public ShortText As Boolean
    Public MixedText As Boolean
End Structure
''' <summary>
''' One Boolean per SELTOperatorType member from Equal to NotBetween, in the same order; a new
''' instance allows no operator until fields are set True.
''' </summary>
Public Structure SelAllowedOperators
    Public Equal As Boolean
    Public Between As Boolean
    Public ContainsPattern As Boolean
    Public GreaterEqual As Boolean
    Public LessEqual As Boolean
    Public GreaterThan As Boolean
    Public LessThan As Boolean
    Public NotEqual As Boolean
    Public NotBetween As Boolean
End Structure
''' <summary>
''' A default instance holds 0 in all three fields, which reads as SELTPersValFlag.Nil,
''' SELTParameterSelection.Nil and SELTSignType.Including.
''' </summary>
Public Structure SelPersFilterCondition
    Public ValueFlag As SELTPersValFlag
    Public ParameterSelection As SELTParameterSelection
    Public Sign As SELTSignType
End Structure
#End Region

#Region "INTERFACES"
''' <summary>
''' Key has no setter in this contract, while every other member can be written.
''' </summary>
Public Interface ISelSelectionCondition
    ReadOnly Property Key() As String
    Property ObjName() As String
    Property [Operator]() As SELTOperatorType
    Property Sign() As SELTSignType
    Property LowValue() As String
    Property HighValue() As String
    Property PresentationFormat() As SELTPresFormat
End Interface

''' <summary>
''' Inherits IEnumerable, so For Each works over conditions; items are reachable by integer index or
''' by string key, and Contains tests only by key.
''' </summary>
Public Interface ISelSelectionConditions
    Inherits IEnumerable
    Sub Add(ByVal iSelectionValue As ISelSelectionCondition)
    Sub Remove(ByVal iSelectionValue As ISelSelectionCondition)
    ReadOnly Property Count() As Integer
    Function Contains(ByVal iKey As String) As Boolean
    Default Property Item(ByVal iIndex As Integer) As ISelSelectionCondition
    Default Property Item(ByVal iKey As String) As ISelSelectionCondition
End Interface

''' <summary>
''' Adds a technical name, internal and external value forms and attribute lookups to the ISelTexts
''' members; Children returns another ISelSelectionValues, so values can nest into a tree of any
''' depth.
''' </summary>
Public Interface ISelSelectionValue
    Inherits ISelTexts
    Property TechName() As String
    ReadOnly Property InternalValue() As String
    ReadOnly Property InternalValueNC() As String
    ReadOnly Property ExternalValueNC() As String
    Property NodeIObjName() As String
    Function AttributeKey(ByVal iAttributeName As String) As String
    Function AttributeText(ByVal iAttributeName As String) As String
    Property Children() As ISelSelectionValues
End Interface

''' <summary>
''' Unlike ISelSelectionConditions this does not inherit IEnumerable, so callers walk it with Count
''' and the integer Item; both Item overloads are read-only, and CreateSelectionValues returns a
''' collection without the caller naming a concrete class.
''' </summary>
Public Interface ISelSelectionValues
    Sub Add(ByVal iSelectionValue As ISelSelectionValue)
    Sub Remove(ByVal iSelectionValue As ISelSelectionValue)
    ReadOnly Property Count() As Integer
    Function Contains(ByVal iKey As String) As Boolean
    Default ReadOnly Property Item(ByVal iIndex As Integer) As ISelSelectionValue
    Default ReadOnly Property Item(ByVal iKey As String) As ISelSelectionValue
    Function CreateSelectionValues() As ISelSelectionValues
End Interface

Public Interface ISelSelector

    ''' <summary>
    ''' Both events pass only the sender, so a handler must read any state, such as Selections or
    ''' SelectorContext, from that object.
    ''' </summary>
    Event SelectionChanged(ByVal iSender As Object)
    Event ContextNeeded(ByVal iSender As Object)

    Property SelectorContext() As ISelContext
    Property Selections() As ISelFullSelectedValues
    Property IsEditable() As Boolean
    Function ShowSelector() As Boolean

End Interface

' ISelTexts (e.g. Low or High or AdditionalValue)
Public Interface ISelTexts

    Property LongText() As String
    Property MediumText() As String
    Property ShortText() As String
    ReadOnly Property DisplayText() As String
End Interface


' ISelVariable (Holds one variable)
Public Interface ISelVariable
    ''' <summary>
    ''' Every member is read-only; creating, editing and deleting variables belongs to
    ''' ISelVariableEditor.
    ''' </summary>
    ReadOnly Property Uid() As String
    ReadOnly Property TechName() As String
    ReadOnly Property LongText() As String

    ReadOnly Property VariableType() As SELTVariableType

    ReadOnly Property IsContextFree() As Boolean
    ReadOnly Property ParameterSelection() As SELTParameterSelection

    ReadOnly Property DisplayText() As String
    ReadOnly Property IsDate() As Boolean
    ReadOnly Property IsVersion() As Boolean
End Interface

' ISelVariableEditor (Edits a variable)
Public Interface ISelVariableEditor
    ''' <summary>
    ''' Each operation returns only a Boolean; the resulting variable's identity, texts and flags
    ''' come back through the eight ByRef parameters of GetEditorResult.
    ''' </summary>
    Function NewVariable(ByVal iType As SELTVariableType, Optional ByVal iInfoObjName As String = "") As Boolean
    Function EditVariableByName(ByVal iVarName As String) As Boolean
    Function EditVariableByUID(ByVal iVarUID As String) As Boolean
    Function DeleteVariableByName(ByVal iVarName As String) As Boolean
    Function DeleteVariableByUID(ByVal iVarUID As String) As Boolean

    Sub SetRestrictions(ByVal iSingleValuesOnly As Boolean, ByVal iIntervalsOnly As Boolean)
    Sub GetEditorResult(ByRef eVarUID As String, ByRef eVarName As String, ByRef eVarType As SELTVariableType, _
                                         ByRef eVarText As String, ByRef eIsContextFree As Boolean, _
                                         ByRef eParameterSelection As SELTParameterSelection, _
                                         ByRef eIsDate As Boolean, ByRef eIsVersion As Boolean)
End Interface

Public Interface ISelVariables
    Inherits IEnumerable
    ''' <summary>
    ''' Add reports its outcome as a Boolean; there is no Remove, only Clear.
    ''' </summary>
    Function Add(ByVal iVariable As ISelVariable) As Boolean
    Function Contains(ByVal iKey As String) As Boolean
    Default ReadOnly Property Item(ByVal iIndex As Integer) As ISelVariable
    Default ReadOnly Property Item(ByVal iKey As String) As ISelVariable
    ReadOnly Property Count() As Integer
    Function CreateVariables() As ISelVariables

    Sub Clear()
End Interface

' this interface most probably goes to some lower layer including communication...
Public Interface ISelRFCInterface
    ''' <summary>
    ''' Results come back through ByRef parameters: eOutPut and eRaw here, and the five variable
    ''' tables plus eSubRc in the second method; omitted optional arguments pass the literal
    ''' defaults shown.
    ''' </summary>
    Sub SAPNetInterfaceGet(ByVal iInput As String, _
                           ByRef eOutPut As String, _
                           ByRef eRaw As Byte(), _
                           Optional ByVal iInfoObjName As String = "Dummy", _
                           Optional ByVal iMethodname As String = "SAPNetInterfaceGet")

    Sub SAPVariablesGet(ByRef itParams As RZX0.RSZX_IPAR_VAR_GETTable, _
                        ByRef etParams As RZX0.RSZX_EPAR_VAR_GETTable, _
                        ByRef etValueVars As RZX0.RSZX_VARIABLESTable, _
                        ByRef etHNodeVars As RZX0.RSZX_VARIABLESTable, _
                        ByRef etHierVars As RZX0.RSZX_VARIABLESTable, _
                        ByRef etVersVars As RZX0.RSZX_VARIABLESTable, _
                        ByRef etDateVars As RZX0.RSZX_VARIABLESTable, _
                        ByRef eSubRc As Integer, _
                        ByVal iInitTables As Boolean)
End Interface

Public Interface ISelSelectedValue
    ''' <summary>
    ''' Operator and sign are plain strings here, not the SELTOperatorType and SELTSignType used by
    ''' ISelSelectionCondition.
    ''' </summary>
    Property InfoObjectName() As String
    Property ValueLowInt() As String
    Property ValueHighInt() As String
    Property ValueLowExt() As String
    Property ValueHighExt() As String
    Property ValueOperator() As String
    Property ValueSign() As String

    Property ValueLowText() As String
    Property ValueHighText() As String

End Interface
#End Region

#Region "SELTOOL-ENUMS"


' Sel-Enums
Public Enum QDeMultiselect
    ''' <summary>
    ''' Every QDe value below is fixed explicitly, so reordering members does not change stored
    ''' integers.
    ''' </summary>
    NoSelectNeeded = 0
    Singleselect = 1
    Simulate = 2
    Multiselect = 3
End Enum

''' <summary>
''' Nil takes 0, so Include and Exclude sit one above SELTSignType's Including (0) and Excluding
''' (1).
''' </summary>
Public Enum QDeSign
    [Nil] = 0
    Include = 1
    Exclude = 2
End Enum

Public Enum QDeOpt
    ''' <summary>
    ''' Nil 0, then Equal 1 to BottomSum 20; positive and negated forms sit in adjacent pairs, such
    ''' as Equal 1 with NotEqual 2 and Pattern 9 with NotPattern 10.
    ''' </summary>
    Nil = 0
    Equal = 1
    NotEqual = 2
    Between = 3
    NotBetween = 4
    Less = 5
    LessEqual = 6
    Greater = 7
    GreaterEqual = 8
    Pattern = 9
    NotPattern = 10
    All = 11
    Aggregated = 12
    NotAggregated = 13
    Hierarchy = 14
    TopN = 15
    BottomN = 16
    TopPercent = 17
    BottomPercent = 18
    TopSum = 19
    BottomSum = 20
End Enum

Public Enum QDeParameterSelection
    [Nil] = 0
    SingleValue = 1
    Interval = 2
    SelectOption = 3
    Query = 4
    Table = 5
    MultipleSingle = 6
    ''' <summary>
    ''' eComplete aliases Nil (0), HierarchyList aliases SingleValue (1) and RelatedHierarchyList
    ''' aliases MultipleSingle (6).
    ''' </summary>
    eComplete = [Nil]
    eSingleValue = SingleValue
    HierarchyList = SingleValue
    eIntervals = Interval
    IntervalList = Interval
    eSelectionOption = SelectOption
    SelectionOption = SelectOption
    eMultipleSelectionOfSingleValues = MultipleSingle
    RelatedHierarchyList = MultipleSingle
    SingleInputFieldOnly = 7
    IOPEN = 8
End Enum

Public Enum QDeTechnicalNamePresentation
    ''' <summary>
    ''' Key is 3 here but 2 in QDeValuePresentation, and Text is 0 here but 1 there, so the same
    ''' name has different integers in the two.
    ''' </summary>
    Text = 0
    TextKey = 1
    KeyText = 2
    Key = 3
End Enum

Public Enum QDeValuePresentation
    ''' <summary>
    ''' Inherit is -1, leaving KeyText as the 0 value of an unset field; members from 4 up add a
    ''' text length to the basic four presentations.
    ''' </summary>
    Inherit = -1
    KeyText = 0
    Text = 1
    Key = 2
    TextKey = 3
    TextLong = 4
    TextMiddle = 5
    None = 6
    TextShort = 7
    KeyTextShort = 8
    KeyTextMiddle = 9
    KeyTextLong = 10
    TextKeyShort = 11
    TextKeyMiddle = 12
    TextKeyLong = 13
End Enum

Public Enum QDeDisplayResult
    [Nil] = 0
    Always = 1
    IfMoreThanOneEntry = 2
    Never = 3
End Enum


Public Enum QDeReplaceSource
    [Nil] = 0
    LowField = 1
    HighField = 2
End Enum

Public Enum QDeReplaceBy
    [Nil] = 0
    Key = 1
    Text = 2
End Enum

Public Enum QDeAggregationType
    ''' <summary>
    ''' Nil is -1 and None is 0, so an unset field reads None rather than Nil.
    ''' </summary>
    [Nil] = -1
    None = 0
    Summation = 1
    Maximum = 2
    Minimum = 3
    ExceptionMoreThanOneRow = 4
    ExceptionMoreThanOneValue = 5
    ExceptionMoreThanOneValueNotZero = 6
    AverageAllValues = 7
    AverageValuesNotZero = 8
    AverageWeightedByCalendarDays = 9
    AverageWeightedByBookingPeriod = 10
    EnumAllValues = 11
    EnumAllValuesNotZero = 12
    FirstValue = 13
    LastValue = 14
    StandardDeviation = 15
    Variance = 16
End Enum

Public Enum QDeLocalAggregationType
    ''' <summary>
    ''' Nil to NormalizeQuery hold 0 to 3 exactly as in QDeNormalizationType, so those four cast
    ''' across unchanged; Rank 4 and RankOlympic 5 exist only here.
    ''' </summary>
    [Nil] = 0
    Normalize = 1
    NormalizeView = 2
    NormalizeQuery = 3
    Rank = 4
    RankOlympic = 5
End Enum

Public Enum QDeNormalizationType
    [Nil] = 0
    Normalize = 1
    NormalizeView = 2
    NormalizeQuery = 3
End Enum

Public Enum QDeLowHighFlag
    [Nil] = 0
    Value = 1
    UID = 2
    Variable = 3
    InfoObject = 4
    Constant = 5
End Enum

Public Enum QDeOperandFlag
    [Nil] = 0
    BaseKeyfigure = 1
    Formula = 2
    HelpLine = 3
    Constant = 4
    Variable = 5
    InfoObject = 6
End Enum

Public Enum QDeVariableType
    [Nil] = 0
    Characteristic = 1
    HierarchyNode = 2
    Text = 3
    Formula = 4
    Hierarchy = 5
    eCharacteristicValue = Characteristic
    Value = Characteristic
    FixedValue = Characteristic
    ''' <summary>
    ''' VariableText to VariableSelection_ExitSAPOS run 6 to 10 here, while SELTVariableType gives
    ''' the same names 11 to 15.
    ''' </summary>
    VariableText = 6
    VariableText_ExitSAPOS = 7
    VariableText_InfoObjKey = 8
    VariableSelection = 9
    VariableSelection_ExitSAPOS = 10
End Enum

Public Enum QDeProcessingType
    [Nil] = 0
    ReplacementPath = 1
    CustomerExit = 3
    SapExit = 4
    ManualEntry = 5
End Enum


Public Enum QDeElementType
    [Nil] = 0
    Query = 1
    [Structure] = 2
    Selection = 3
    CalculatedKeyfigure = 4
    RestrictedKeyfigure = 5
    Variable = 6
    SelectionObject = 7
    Formula = 8
    Attribute = 9
    FlatMode = 10
    Condition = 11
    Exception = 12
    Drilldown = 13
    Cell = 14
    StructureMember = 15
    Sheet = 16
    Dimension = 17
End Enum

Public Enum QDeAssistantLabelStyle
    Nil = 0
    Header = 1
    Paragraph = 2
    Link = 3
    Custom = 4
End Enum

Public Enum QDeSelectionMode
    ''' <summary>
    ''' In this and the next three enumerations Nil is -1, so a field never assigned holds the 0
    ''' member (Free, As30, Optional or Free) instead of Nil.
    ''' </summary>
    [Nil] = -1
    Free = 0
    Cell = 1
    CellUnique = 2
    QueryUnique = 3
    NotAllowed = 4
End Enum

Public Enum QDeSelectionObjectType
    [Nil] = -1
    As30 = 0
    Space = 1
    State = 2
    Both = 3
End Enum

Public Enum QDeEntryType
    [Nil] = -1
    [Optional] = 0
    Duty = 1
    MegaDuty = 2
End Enum

Public Enum QDeNavigationMode
    [Nil] = -1
    Free = 0
    Obligatory = 1
    NotAllowed = 2
    OnlyRestricted = 3
End Enum

Public Enum QDeSelectionType
    [Nil] = 0
    Range = 1
    Node = 2
    Hierarchy = 3
    SelectOption = 4
    CalculatedKeyfigure = 5
    BasicKeyfigure = 6
    RestrictedKeyfigure = 7
    PreQuery = 8
    PrecalculatedTable = 9
End Enum


Public Enum QDeHidden
    ''' <summary>
    ''' No Nil member; an unset field reads Show, 0.
    ''' </summary>
    Show = 0
    Hidden = 1
    VeryHidden = 2
End Enum


Public Enum QDeDrillstate
    [Nil] = 0
    Leaf = 1
    Compressed = 2
    Expanded = 3
End Enum

Public Enum QDeScalingFactor
    [Nil] = -1
    ''' <summary>
    ''' A member's value n stands for a factor of ten to the power n: ScaleBy1000 is 3 and ScaleBy1
    ''' is 0.
    ''' </summary>
    ScaleBy1 = 0
    ScaleBy10 = 1
    ScaleBy100 = 2
    ScaleBy1000 = 3
    ScaleBy10000 = 4
    ScaleBy100000 = 5
    ScaleBy1000000 = 6
    ScaleBy10000000 = 7
    ScaleBy100000000 = 8
    ScaleBy1000000000 = 9
End Enum


Public Enum QDeNumberPrecision
    [Nil] = -1
    ''' <summary>
    ''' Each value equals its number of decimals, 0 to 9, with -1 as Nil.
    ''' </summary>
    Decimals0 = 0
    Decimals1 = 1
    Decimals2 = 2
    Decimals3 = 3
    Decimals4 = 4
    Decimals5 = 5
    Decimals6 = 6
    Decimals7 = 7
    Decimals8 = 8
    Decimals9 = 9
End Enum


Public Enum QDeThreeState
    ''' <summary>
    ''' Both three-state enumerations give False 0 and True 1; the third state is Inherited at 2
    ''' here but Nil at -1 in QDeThreeStateAllowed.
    ''' </summary>
    [False] = 0
    [True] = 1
    Inherited = 2
End Enum

Public Enum QDeThreeStateAllowed
    [Nil] = -1
    [False] = 0
    [True] = 1
End Enum


Public Enum QDeKeyFigureType
    [Nil] = 0
    ''' <summary>
    ''' QDeKeyFigureType and QDeDimensionSign share names but not integers: Amount is 1 here and 2
    ''' there, and Number is 3 here and 1 there.
    ''' </summary>
    Amount = 1
    Quantity = 2
    Number = 3
    [Integer] = 4
    Float = 5
    [Date] = 6
    Time = 7
End Enum


Public Enum QDeSuppressZeros
    [Nil] = -1
    Show = 0
    Suppress = 1
    SuppressAsIn20 = 2
End Enum

Public Enum QDeDimensionSign
    [Nil] = 0
    Number = 1
    Amount = 2
    Quantity = 3
    Price = 4
    Ratio = 5
    [Date] = 6
    Time = 7
End Enum

Public Enum QDeSignPresentation
    [Nil] = 0
    PrefixNotation = 1
    PostfixNotation = 2
    WithBraces = 3
End Enum

Public Enum QDeAxis
    [Nil] = -1
    None = 0
    Rows = 1
    Columns = 2
End Enum

Public Enum QDeCellType
    [Nil] = 0
    Redefine = 1
    Mark = 2
    External = 3
    Deleted = 4
End Enum

Public Enum QDeCompoundState
    [Nil] = -1
    CompoundedNot = 0
    CompoundedConstant = 1
    CompoundedNormal = 2
End Enum

Public Enum QDeContextMenu
    ''' <summary>
    ''' Values are powers of two, so they combine with Or, for example Variable Or Range is 20, and
    ''' And tests one bit; without a Flags attribute, ToString of a combination prints the number.
    ''' </summary>
    [Nil] = 0
    Common = 1
    [Structure] = 2
    Variable = 4
    SelectionObject = 8
    Range = 16
    StructureMember = 32
End Enum

Public Enum QDeDepth
    ''' <summary>
    ''' Starts at 1 with no 0 member, so an unassigned field holds a value that has no name here.
    ''' </summary>
    [Single] = 1
    Flat = 2
    FlatWithRoot = 3
    Deep = 4
End Enum

Public Enum QDeDescriptionType
    [Default] = 0
    ObjectName = 1
    TaskBarDescription = 2
    TaskBarDetails = 3
    TaskBarNameAndText = 4
    Text = 5
    UndoRedoList = 6
    StatusBar = 7
    MenuBar = 8
    Tooltip = 9
End Enum

Public Enum QDeErrorType
    Success = 0
    Information = 1
    Warning = 2
    [Error] = 3
    Abort = 4
    ''' <summary>
    ''' LastEntry, 5, is one past Abort and equals the count of members before it.
    ''' </summary>
    LastEntry = 5
End Enum

Public Enum QDeInternalAbapType
    [Nil] = 0
    Character = 1
    AbapDate = 2
    Float = 3
    Numeric = 4
    Packed = 5
    TimeStamp = 6
    AbapTime = 7
    VariantChar = 8
    Binary = 9
End Enum

Public Enum QDeLayoutType
    [Nil] = 0
    Row = 1
    Column = 2
    Cell = 3
    Aggregated = 4
    Filter = 5
    Report = 6
    Variable = 7
    Flat = 8
    Attribute = 9
    QueryVariable = 10
    Exception = 11
    Condition = 12
    DynamicFilter = 13
    InfoProvider = 14
    WhereUsedInfo = 15
End Enum

Public Enum QDePrioProperties
    NumberScale = 0
    NumberPrecision = 1
    TargetCur = 2
    CurConvType = 3
    SignInversion = 4
    Emphasis = 5
    FmlCollsn = 6
    Plevel = 7
    Cumulated = 8
    LocalAggregation = 9
    ''' <summary>
    ''' LastEntry, 10, equals the number of members before it, NumberScale 0 to LocalAggregation 9.
    ''' </summary>
    LastEntry = 10
End Enum

Public Enum QDePropertyViewMode
    [Nil] = 0
    Display = 1
    Edit = 2
    Changeable = 3
    Create = 4
End Enum

' Enums for core

Public Enum QDeFormulaCollision
    [Nil] = 0
    UseOwnFormula = 1
    UseConcurrentFomula = 2
    UseOlapDefault = 3
End Enum


'  Enums for QueryEvent
Public Enum QDeKeyState
    ''' <summary>
    ''' Bit values as in QDeContextMenu: the left button with Shift held is 1 Or 4, which is 5.
    ''' </summary>
    MouseButtonLeft = 1
    MouseButtonRight = 2
    KeyShift = 4
    KeyCtrl = 8
    MouseButtonMiddle = 16
    KeyAlt = 32
End Enum

Public Enum QDeSortDirection
    [Nil] = 0
    Ascending = 1
    Descending = 2
End Enum

Public Enum QDeSortBy
    [Nil] = 0
    Key = 1
    Text = 2
End Enum

Public Enum QDeRelativePositions
    [Nil] = 0
    ''' <summary>
    ''' OnItem 1, Above 2 and Below 4 are single bits and each combined member is their sum:
    ''' OnAndAbove 3, OnAndBelow 5, AboveAndBelow 6, All 7.
    ''' </summary>
    OnItem = 1
    Above = 2
    OnAndAbove = 3
    Below = 4
    OnAndBelow = 5
    AboveAndBelow = 6
    All = 7
End Enum

Public Enum QDeResultPosition
    [Nil] = 0
    BottomRight = 1
    TopLeft = 2
    BottomLeft = 3
    TopRight = 4
End Enum


Public Enum QDeFormulaComplexity
    [Nil] = 0
    Assignment = 1
    BasicOperands = 2
    Complex = 3
End Enum


'these enums are for exchanging with power view
Public Enum QDeTableName
    WhereUsed = 0
End Enum


Public Enum QDeInitializationState
    ''' <summary>
    ''' Uninitialized is 0, so a new field reads Uninitialized until it is set.
    ''' </summary>
    Uninitialized = 0
    Success = 1
    Failed = 2
End Enum

Public Enum QDeInfoObjectType
    [Nil] = 0
    Characteristic = 1
    KeyFigure = 2
    Time = 3
    DataPackage = 4
    Version = 5
    Unit = 6
    Attribute = 7 ' different than in generator - Attributes can have own subtype
    Meta = 8
    Structures = 9
    StructuresRecent = 10
    StructuresKeyfigure = 11
    StructuresNonKeyfigure = 12
    CalculatedKeyFigures = 13
    RestrictedKeyFigures = 14
    Variable = 15
    Value = 16
    SheetsRecent = 17
    SheetsOneDimension = 18
    SheetsTwoDimension = 19
    SelectionObjectsRecent = 20
    SelectionObjectsAll = 21
End Enum


#End Region
