''' <summary>
''' Holds the string values that name applications, commands, parameter keys and option codes
''' exchanged as text, gathered in one class so every caller spells them identically. Each member is
''' a Const, so its value is copied into every assembly that references it at compile time; a
''' changed value only reaches other projects after they are rebuilt. The members fall broadly into
''' commands (mostly the cCMD and cCmd names), parameter keys (mostly the cParameter names) and the
''' allowed values for particular keys, such as axes, sort types, presentations, signs and
''' operators. Several different names share one value, so code that compares or switches on a
''' received string cannot tell those members apart. The nested ConType class adds a separate small
''' set of digit codes.
''' </summary>
Public Class BExConstants

    ' Constants for apilet
#Region "AppServices"
    ' APP
    Public Const cAppServices As String = "SERVICES"
    ''' <summary>
    ''' cAppRRI holds the same text "RRI" as cMenuRRI in the context menu region, so the string
    ''' alone does not show which of the two was meant.
    ''' </summary>
    Public Const cAppRRI As String = "RRI"
#End Region
#Region "common"
    ''' <summary>
    ''' The text "ALL" is taken by this constant; any real value spelled exactly "ALL" would be
    ''' indistinguishable from it when compared as a string.
    ''' </summary>
    Public Const cParameterAll As String = "ALL"
    Public Const cSymbolType_Expanded As String = "E"
    ''' <summary>
    ''' Expanded and collapsed are single letters; the collapsed "C" is the same text as cRivalry
    ''' below, so a comparison on the letter needs to know which field it came from.
    ''' </summary>
    Public Const cSymbolType_Collapsed As String = "C"
    ''' <summary>
    ''' The file name includes the .xla extension, so any lookup by this name must use the full text
    ''' with the extension.
    ''' </summary>
    Public Const cAnalyzerName As String = "BExAnalyzer.xla"
    Public Const cGetMessageInfo As String = "GET_MESSAGE_INFO"
    Public Const cParameterSystemId As String = "SYSTEM_ID"
    Public Const cParameterConnectionName As String = "CONNECTION_NAME"
    Public Const cParameterDataProviderId As String = "DATA_PROVIDER_ID"
#End Region
#Region "cmds with information"
    ''' <summary>
    ''' The name says Delete but the value is REMOVE_MEMBER; search for the value rather than the
    ''' name when tracing where this command is handled.
    ''' </summary>
    Public Const cCMDDeleteMember As String = "REMOVE_MEMBER"
    Public Const cCmdCheckFormula As String = "CHECK_FORMULA"
    ''' <summary>
    ''' SET_NOMULTTXT is the command, while cParameterNoMultTxt in the setFormulaPresentation region
    ''' is the key NOMULTTXT without the SET_ prefix.
    ''' </summary>
    Public Const cCmdSetNoMultTxt As String = "SET_NOMULTTXT"
#End Region
#Region "alert"
    Public Const cParameterAlertViewId As String = "ALERT_VIEW_ID"
#End Region
#Region "Variable-Rivalry-ListRep"
    ''' <summary>
    ''' One-letter type codes; because comparisons are on the whole string, "L" here never matches
    ''' longer menu codes such as "L02" that merely start with it.
    ''' </summary>
    Public Const cVariable As String = "V"
    Public Const cRivalry As String = "C"
    Public Const cListGeometry As String = "L"
    Public Const cParameterTechName As String = "TECH_NAME"
    Public Const cParameterDescription As String = "DESCRIPTION"
    Public Const cParameterOverWrite As String = "OVERWRITE"
#End Region
#Region "dataProviderConfiguration"
    Public Const cParameterDataProviderName As String = "DATA_PROVIDER"
    ''' <summary>
    ''' DATA_PROVIDER, TARGET_DATA_PROVIDER and READ_DATA_PROVIDER are distinct strings, so all
    ''' three can be carried in one parameter set without overwriting each other.
    ''' </summary>
    Public Const cParameterTargetDataProvider As String = "TARGET_DATA_PROVIDER"
    Public Const cParameterDataProviderForRead As String = "READ_DATA_PROVIDER"
    ''' <summary>
    ''' The Result Suppression region further down supplies the ALWAYS, NEVER and CONDITIONAL texts.
    ''' </summary>
    Public Const cParameterSuppressResult As String = "RESULT_SUPPRESSION"
    Public Const cParameterSelectorType As String = "RESULT_SELECTORTYPE"
#End Region
#Region "itemConfiguration"
    Public Const cParameterItemName As String = "ITEM_NAME"
    Public Const cParameterInfoCube As String = "INFOCUBE"
    Public Const cParameterText As String = "TEXT"
    ''' <summary>
    ''' The lowercase cparameter prefix does not matter: VB identifiers are case-insensitive, so
    ''' cParameterDecimalSeparator refers to this same member.
    ''' </summary>
    Public Const cparameterDecimalSeparator As String = "DECIMAL_SEPARATOR"
    Public Const cParameterHandle As String = "HANDLE"
    Public Const cParameterApplyToResults As String = "APPLY_TO_RESULTS"
    Public Const cParameterCumulate As String = "CUMULATION"
    ''' <summary>
    ''' This name carries the text VALUE_CALCULATION, while cParameterValueCalculation at the end of
    ''' the region carries RESULT_CALCULATION; choose by the string the receiver expects, not by the
    ''' name.
    ''' </summary>
    Public Const cParameterResultCalculation As String = "VALUE_CALCULATION"
    ''' <summary>
    ''' Six message keys: an ID, a number and the four numbered slots MSGV1 to MSGV4; no key exists
    ''' for a fifth slot.
    ''' </summary>
    Public Const cParameterMSGID As String = "MSGID"
    Public Const cParameterMSGNO As String = "MSGNO"
    Public Const cParameterMSGV1 As String = "MSGV1"
    Public Const cParameterMSGV2 As String = "MSGV2"
    Public Const cParameterMSGV3 As String = "MSGV3"
    Public Const cParameterMSGV4 As String = "MSGV4"
    Public Const cParameterOperatorPlus As String = "+"
    Public Const cParameterOperatorTimes As String = "*"
    Public Const cParameterOperatorMinus As String = "-"
    ''' <summary>
    ''' EXP, LOG, LOG10, SQRT and NODIM reappear as the cOperatorText constants in the Variables
    ''' region with identical values.
    ''' </summary>
    Public Const cParameterOperatorEXP As String = "EXP"
    Public Const cParameterOperatorLOG As String = "LOG"
    ''' <summary>
    ''' LOG is a prefix of LOG10, so any code that matches operator text from the start must try
    ''' LOG10 before LOG or it will read LOG and leave a stray 10.
    ''' </summary>
    Public Const cParameterOperatorLOG10 As String = "LOG10"
    Public Const cParameterOperatorSQRT As String = "SQRT"
    Public Const cParameterOperatorNODIM As String = "NODIM"
    ''' <summary>
    ''' Power is the two-character "**", which begins with the times symbol "*"; a reader that scans
    ''' symbols must check for "**" first, otherwise "2**3" splits into a multiplication followed by
    ''' a lone "*3".
    ''' </summary>
    Public Const cParameterOperatorPOWER As String = "**"
    Public Const cParameterOperatorBy As String = "/"
    Public Const cParameterOperatorEqual As String = "="
    Public Const cParameterValueCalculation As String = "RESULT_CALCULATION"
#End Region
#Region "VariableScreen"
    ''' <summary>
    ''' The DialogState region defines the CANCELED and OKAY texts.
    ''' </summary>
    Public Const cParameterDialogState As String = "DIALOG_STATE"
#End Region
#Region "adjustPrintArea"
    Public Const cParameterAdjustPrintArea As String = "ADJUST_PRINT_AREA"
    Public Const cParameterCmd As String = "CMD"
#End Region
#Region "setFormulaPresentation"
    Public Const cCmdSetFormula As String = "SET_FORMULA"
    Public Const cParameterNoMultTxt As String = "NOMULTTXT"
#End Region
#Region "masterDataConfig"
    ''' <summary>
    ''' The value is spelled RECIEVER, matching the cReciever names in the ExcAdapter region; the
    ''' text is exactly as written here, so a key spelled differently would not match it.
    ''' </summary>
    Public Const cParameterReciever As String = "RECIEVER"
    Public Const cParameterMember As String = "MEMBER"
    Public Const cParameterHidden As String = "HIDDEN"
#End Region
#Region "Query"
    Public Const cParameterDebug As String = "DEBUG"
    Public Const cParameterQuery As String = "QUERY"
    ''' <summary>
    ''' GENUNIID is also declared as cParameterGenUniId in the Command region; both names yield the
    ''' same string.
    ''' </summary>
    Public Const cParameterQueryGenUniID As String = "GENUNIID"
    Public Const cParameterShowScalingFactors As String = "SHOW_SCALING_FACTORS"
#End Region
#Region "signPresentation"
    Public Const cCmdSetSignPresentation As String = "SET_SIGN_"
#End Region
#Region "Document"
    ''' <summary>
    ''' The name mentions Application but the value is WORKBOOK_NAME; cParameterApplication further
    ''' down is the one holding APPLICATION.
    ''' </summary>
    Public Const cParameterApplicationName As String = "WORKBOOK_NAME"
#End Region
#Region "Dimension"
    Public Const cParameterDimension As String = "DIMENSION"
    ''' <summary>
    ''' The Variable Screen related stuff region holds three read mode texts, which are full phrases
    ''' rather than short codes.
    ''' </summary>
    Public Const cParameterReadMode As String = "READ_MODE"
#End Region
#Region "VariableScreen"
    Public Const cParameterVariableScreen As String = "VARIABLE_SCREEN"
#End Region
    ''' <summary>
    ''' The ExcAdapter region supplies the axis values X, Y and a single space for S.
    ''' </summary>
    Public Const cParameterAxis As String = "AXIS"
    ''' <summary>
    ''' The prefixed forms FILTER_IOBJNM, FILTER_NODE_IOBJNM, PARENT_IOBJNM and NODE_IOBJNM in the
    ''' Command region are separate keys, not derived from this one at run time.
    ''' </summary>
    Public Const cParameterIObjnm As String = "IOBJNM"
#Region "Style"
    Public Const cParameterTheme As String = "THEME"
    Public Const cParameterStyleUpdateMode As String = "STYLE_UPDATE_MODE"
#End Region
    Public Const cParameterActive As String = "ACTIVE"
    Public Const cParameterApplication As String = "APPLICATION"
#Region "Label"
    Public Const cParameterDisplayLabel As String = "DISPLAY_LABEL"
#End Region
    Public Const cParameterSelector As String = "SELECTOR"
    Public Const cParameterOpen As String = "OPEN"
    Public Const cParameterOpenDialog As String = "OPEN_DIALOG"
    Public Const cConditionId As String = "CONDITION_ID"
    Public Const cExceptionId As String = "EXCEPTION_ID"
#Region "Command"
    ''' <summary>
    ''' SERVICES is also the value of cAppServices, so either name gives the same text.
    ''' </summary>
    Public Const cParameterServices As String = "SERVICES"
    Public Const cParameterGenUniId As String = "GENUNIID"
    Public Const cParameterAttribute As String = "ATTRIBUTE"
    Public Const cParameterCommandName As String = "COMMAND_NAME"
    Public Const cParameterCommandIndex As String = "COMMAND_INDEX"
    Public Const cParameterCommandValue As String = "COMMAND_VALUE"
    Public Const cParameterShapeName As String = "SHAPE_NAME"
    Public Const cParameterShapeCommand As String = "SHAPE_COMMAND"
    Public Const cParameterShapeType As String = "SHAPE_TYPE"
    ''' <summary>
    ''' Declared Friend, so only code in this assembly can use the name; cParameterSortObject in the
    ''' Sorting region is Public and holds the same ATTRINM text for callers elsewhere.
    ''' </summary>
    Friend Const cParameterAttributeName As String = "ATTRINM"
    Public Const cParameterHierarchyName As String = "HIERARCHY_NAME"
    Public Const cParameterHierarchyVersion As String = "HIERARCHY_VERSION"
    Public Const cParameterHierarchyDate As String = "HIERARCHY_DATE"
    ''' <summary>
    ''' Six filter value keys: a single value, a low value and a high value, each in a plain form
    ''' and an _EXT form.
    ''' </summary>
    Public Const cParameterFilterValueExt As String = "FILTER_VALUE_EXT"
    Public Const cParameterFilterValue As String = "FILTER_VALUE"
    ''' <summary>
    ''' FILTER_VALUE_LOW_EXT is declared again as cFilterValLowExt in the Variables region.
    ''' </summary>
    Public Const cParameterFilterValueLowExt As String = "FILTER_VALUE_LOW_EXT"
    Public Const cParameterFilterValueHighExt As String = "FILTER_VALUE_HIGH_EXT"
    Public Const cParameterFilterValueLow As String = "FILTER_VALUE_LOW"
    Public Const cParameterFilterValueHigh As String = "FILTER_VALUE_HIGH"
    Public Const cParameterFilterSign As String = "FILTER_SIGN"
    Public Const cParameterFilterOperator As String = "FILTER_OPERATOR"

    Public Const cParameterFilterIObjnm As String = "FILTER_IOBJNM"
    Public Const cParameterFilterNodeIObjnm As String = "FILTER_NODE_IOBJNM"
    Public Const cParameterParentIobjnm As String = "PARENT_IOBJNM"
    Public Const cParameterNodeIobjnm As String = "NODE_IOBJNM"

#End Region
#Region "Rendering"
    Public Const cParameterRenAssembly As String = "RENDER_ASSEMBLY"
    Public Const cParameterDisplayCharText As String = "DISPLAY_CHAR_TEXT"
    Public Const cParameterRenClass As String = "RENDER_CLASS"
    ''' <summary>
    ''' The names read Reder while the values read RENDER_GRID and RENDER_NAV; searching for the
    ''' name finds only these two members, searching for the value finds the uses of the text.
    ''' </summary>
    Public Const cParameterRederGrid As String = "RENDER_GRID"
    Public Const cParameterRederNav As String = "RENDER_NAV"
    Public Const cParameterRange As String = "RANGE"
#End Region
    ''' <summary>
    ''' The name says WorkSheet but the value is the shorter SHEET.
    ''' </summary>
    Public Const cParameterWorkSheet As String = "SHEET"
    Public Const cParameterDataColumn As String = "DATA_COLUMN"
    Public Const cParameterDataRow As String = "DATA_ROW"
    Public Const cParameterDataSet As String = "DATA_SET"
    Public Const cParameterDesignShape As String = "DESIGN_SHAPE"
#Region "planning_function"
    Public Const cCMDSave As String = "SAVE"
    Public Const cCMDExecutePlanningFunction As String = "EXECUTE_PLANNING_FUNCTION"
    'Neu fuer Extract - muss noch auf IC-Web uebertragen werden
    Public Const cCMDSaveArea As String = "SAVE_AREA"
    'Ende Erweiterung
#End Region
#Region "drillLevel"
    ''' <summary>
    ''' The drill level key is the bare text LEVEL, with no DRILL_ prefix.
    ''' </summary>
    Public Const cParameterDrillLevel As String = "LEVEL"
    ''' <summary>
    ''' COLLAPS has no trailing E, unlike cCMDCollapse further down; the two texts differ and must
    ''' not be swapped.
    ''' </summary>
    Public Const cParameterFilterCollaps As String = "FILTER_COLLAPS"
    Public Const cParameterWHND As String = "WHND"
#End Region
#Region "currencyConversion"
    ''' <summary>
    ''' The names say Translation but the values use the CUR_CONV_ prefix, while the target key
    ''' keeps TARGET_CURRENCY.
    ''' </summary>
    Public Const cParameterTargetCurrency As String = "TARGET_CURRENCY"
    Public Const cParameterTranslationMethod As String = "CUR_CONV_METHOD"
    Public Const cParameterTranslationType As String = "CUR_CONV_TYPE"
#End Region
#Region "Workbook"
    ' fuer genuid ohne differenzierung der einzelnen applications
    Public Const cParameterWorkbook As String = "WORKBOOK"
#End Region
    Public Const cParameterFormat As String = "FORMAT"
    Public Const cParameterNavigation As String = "NAVIGATION"
    ''' <summary>
    ''' The value is the bare CURRENCY_CONVERSION without a SET_ prefix, unlike most setter commands
    ''' in this class, so a check for SET_ misses it.
    ''' </summary>
    Public Const cCmdSetCurrencyConversion As String = "CURRENCY_CONVERSION"
    Public Const cCMDGetMessages As String = "GET_MESSAGES"
    Public Const cCMDSetExceptionState As String = "SET_EXCEPTION_STATE"
    ''' <summary>
    ''' The word order is reversed between name and value: FreePage holds PAGE_FREE.
    ''' </summary>
    Public Const cCMDFreePage As String = "PAGE_FREE"
    Public Const cCMDSetInputMode As String = "SET_INPUT_MODE"
    ''' <summary>
    ''' The name is plural but the value is the singular GET_CURRENCY_TRANSLATION.
    ''' </summary>
    Public Const ccmdGetCurrencyTranslations As String = "GET_CURRENCY_TRANSLATION"
    Public Const cCMDSetMember As String = "SET_MEMBER"
    Public Const cCMDSetConditionState As String = "SET_CONDITION_STATE"
    Public Const cCMDDefaultWorkbook As String = "DEFAULT_WORKBOOK"
    Public Const cParameterFormula As String = "FORMULA"
#Region "Properties"
    ' Properties
    Public Const cParameterDisplaySortIcons As String = "SORT_ICONS"
    Public Const cParameterDisplayHierarchyIcons As String = "HIERARCHY_ICONS"
    Public Const cCMDSetValueProperties As String = "SET_VALUE_PROPERTIES"

    ' Properties
    Public Const cCMDSetListCalculation As String = "SET_LIST_CALCULATION"
    Public Const cParameterAuthor As String = "DISPLAY_AUTHOR"
#End Region
    Public Const cParameterDisplayStaticFilters As String = "DISPLAY_STATIC_FILTERS"
    Public Const cParameterDisplayFormats As String = "DISPLAY_FORMATS"
#Region "Formular"
    'Formular
    Public Const cParameterStructure As String = "FORMULA_STRUCTURE"
    ''' <summary>
    ''' Each formula step has an operator and two operands, and each operand has its own type key
    ''' that takes one of the four cOperandType texts declared just after.
    ''' </summary>
    Public Const cParameterFormularId As String = "FORMULA_ID"
    Public Const cParameterFormularDescription As String = "FORMULA_DESCRIPTION"
    Public Const cParameterFormularStep As String = "FORMULA_STEP"
    Public Const cParameterFormularOperator As String = "FORMULA_OPERATOR"
    ''' <summary>
    ''' The values spell OPERANT rather than OPERAND; that spelling is part of the key text.
    ''' </summary>
    Public Const cParameterFormularOperant1 As String = "FORMULA_OPERANT_1"
    Public Const cParameterFormularOperant2 As String = "FORMULA_OPERANT_2"
    Public Const cParameterOperandType1 As String = "FORMULA_OPERANT_TYPE_1"
    Public Const cParameterOperandType2 As String = "FORMULA_OPERANT_TYPE_2"
    Public Const cOperandTypeElement As String = "ELEMENT"
    Public Const cOperandTypeConstant As String = "CONSTANT"
    ''' <summary>
    ''' The name uses Operant while its siblings use Operand, and the value FORMULA is the same text
    ''' as cParameterFormula.
    ''' </summary>
    Public Const cOperantTypeFormula As String = "FORMULA"
    ''' <summary>
    ''' NULL is an ordinary four-letter string here, not a null reference; it marks an operand type
    ''' by its text.
    ''' </summary>
    Public Const cOperandTypeNull As String = "NULL"
#End Region
#Region "OverView"
    'OverView
    Public Const cParameterDisplayVariableTexts As String = "DISPLAY_VARIABLE_TEXTS"
    ''' <summary>
    ''' Each overview display switch starts with DISPLAY_, so the query name and description keys
    ''' here are different strings from cParameterQuery.
    ''' </summary>
    Public Const cParameterLastChangedBy As String = "DISPLAY_LAST_CHANGED_BY"
    Public Const cParameterLastChangedTime As String = "DISPLAY_LAST_CHANGED_TIME"
    Public Const cParameterLastRefreshedTime As String = "DISPLAY_LAST_REFRESHED_TIME"
    Public Const cParameterQueryName As String = "DISPLAY_QUERY_NAME"
    Public Const cParameterQueryDescription As String = "DISPLAY_QUERY_DESCRIPTION"
    Public Const cParameterInfoCubeDescription As String = "DISPLAY_INFO_CUBE_DESCRIPTION"
    Public Const cParameterCurrentUser As String = "DISPLAY_CURRENT_USER"
    Public Const cParameterInfoProvider As String = "DISPLAY_INFOPROVIDER_NAME"
    Public Const cParameterKeyDate As String = "DISPLAY_KEYDATE"
#End Region
#Region "Presentation"
    ''' <summary>
    ''' ROLLUPTIME is also the value of cTextElementRolluptime; cTextElementRollup_time, with an
    ''' underscore, is a different string.
    ''' </summary>
    Public Const cParameterRollupTime As String = "ROLLUPTIME"
#End Region
    Public Const cParameterDisplayCaption As String = "DISPLAY_CAPTION"
    Public Const cParameterPageDef As String = "PAGE_DEFINITION"
    Public Const cParameterPresentation As String = "PRESENTATION"
    ''' <summary>
    ''' Four UHRY keys cover the active and level settings separately for columns and for rows.
    ''' </summary>
    Public Const cParameterUniversalPresentationHierarchyActiveColumns As String = "UHRY_ACTIVE_COLUMNS"
    Public Const cParameterUniversalPresentationHierarchyLevelColumns As String = "UHRY_LEVEL_COLUMNS"
    Public Const cParameterUniversalPresentationHierarchyActiveRows As String = "UHRY_ACTIVE_ROWS"
    Public Const cParameterUniversalPresentationHierarchyLevelRows As String = "UHRY_LEVEL_ROWS"
    ''' <summary>
    ''' The text type words SHORT, MIDDLE, LONG and DEFAULT are declared in the ExcAdapter region.
    ''' </summary>
    Public Const cParameterTextType As String = "TEXTTYPE"

    Public Const cParameterProtection As String = "PROTECTION"
    Public Const cParameterAutoFit As String = "AUTOFIT"
    Public Const cParameterViewName As String = "VIEWNM"
#Region "Filters"
    Public Const cParameterDisplayFilterTexts As String = "DISPLAY_FILTER_TEXTS"

    Public Const cParameterAllowFiltering As String = "ALLOW_FILTERING"
#End Region
    Public Const cParameterAllowNavigation As String = "ALLOW_NAVIGATION"
    Public Const cParameterDisplayIcons As String = "DISPLAY_ICONS"
#Region "Structure"
    Public Const cParameterNumberOfDimsPerRow As String = "NUMBER_OF_DIMS_PER_ROW"
    '' Achsen
    Public Const cParameterDimensionOnColumns As String = "DISPLAY_DIMS_ON_COLUMNS"
    Public Const cParameterDimensionOnRows As String = "DISPLAY_DIMS_ON_ROWS"
    Public Const cParameterDimensionOnSlicer As String = "DISPLAY_DIMS_ON_SLICER"
#End Region
    '' Displayed Dimensions
    Public Const cParameterDisplayedDimensions As String = "DISPLAY_DIMENSIONS"
    Public Const cParameterFilteredDimensions As String = "FILTER_DIMENSIONS"
    Public Const cParameterDisplayStyle As String = "DISPLAY_STYLE"
    ''' <summary>
    ''' These message switches have no underscore between words (DISPLAYWARNINGS), unlike most keys
    ''' here, so they cannot be built by joining words with an underscore.
    ''' </summary>
    Public Const cParameterDisplayWarnings As String = "DISPLAYWARNINGS"
    Public Const cParameterDisplaySuccess As String = "DISPLAYSUCCESS"
    Public Const cParameterDisplayErrors As String = "DISPLAYERRORS"
    Public Const cParameterDisplayInformation As String = "DISPLAYINFORMATION"
#Region "Sorting"
    Public Const cParameterInput As String = "INPUT"
    ''' <summary>
    ''' The ExcAdapter region holds the sort type letters and the A and D directions.
    ''' </summary>
    Public Const cParameterSortType As String = "SORT_TYPE"
    ''' <summary>
    ''' ATTRINM is the same text as the Friend cParameterAttributeName.
    ''' </summary>
    Public Const cParameterSortObject As String = "ATTRINM"
    Public Const cParameterSortDir As String = "SORT_DIRECTION"
    Public Const cParameterPosition As String = "POSITION"
    Public Const cParameterDrillState As String = "DRILL_STATE"
    ''' <summary>
    ''' The value repeats DRILL_STATE, so cParameterToggleState and cParameterDrillState are
    ''' interchangeable wherever the text is compared.
    ''' </summary>
    Public Const cParameterToggleState As String = "DRILL_STATE"
    Public Const cParameterStructureMember As String = "STRUCTURE_MEMBER"
    Public Const cParameterScalingFactor As String = "SCALING_FACTOR"
    Public Const cParameterDecimalPlaces As String = "DECIMAL_PLACES"
    Public Const cParameterEmphasis As String = "EMPHASIS"
    Public Const cParameterValue As String = "VALUE"
    ' cChart not used anymore
    Public Const cParameterChart As String = "CHART"
    ' cChartSheetName not used anymore
    Public Const cParameterChartSheetName As String = "CHART_SHEET"
#End Region
#Region "BookMarks"
    Public Const cParameterCommandRangeAddress As String = "COMMAND_RANGE_ADDRESS"  ' Required for Context-Menu Commands
#End Region
    ''' <summary>
    ''' The custom context menu keys below differ from these only by an extra leading C, so a
    ''' contains check on CONTEXT_MENU_ matches both kinds; compare whole strings to keep them
    ''' apart.
    ''' </summary>
    Public Const cParameterContextMenuItem As String = "CONTEXT_MENU_ITEM"
    Public Const cParameterContextMenuVisibility As String = "CONTEXT_MENU_VISIBILITY"
    '' CCM Params for Custom context menu
    Public Const cParameterCustomContextMenuItem As String = "CCONTEXT_MENU_ITEM"
    Public Const cParameterCustomContextMenuKey As String = "CCONTEXT_MENU_KEY"
    Public Const cParameterCustomContextMenuVisibility As String = "CCONTEXT_MENU_VISIBILITY"
    ''' <summary>
    ''' The position values TOP and BOTTOM are the three-digit cPosMenu codes in the Vis and
    ''' position menu entry region.
    ''' </summary>
    Public Const cParameterCustomContextMenuPosition As String = "CCONTEXT_MENU_POSITION"
    Public Const cParameterZeroPresentation As String = "ZERO_PRESENTATION"
    Public Const cParameterCustomContextMenuCellType As String = "CCONTEXT_MENU_CELLTYPE"
    Public Const cParameterCustomContextMenuFunction As String = "CCONTEXT_MENU_FUNCTION"
    Public Const cParameterButtonText As String = "BUTTONTEXT"
    ''' <summary>
    ''' The ClipMode region supplies CLIP, SCROLL and FULLSIZE; the scroll key here is
    ''' CLIPMODESCROLL with no underscore.
    ''' </summary>
    Public Const cParameterClipModeX As String = "CLIPMODEX"
    Public Const cParameterClipScrollbar As String = "CLIPMODESCROLL"
    Public Const cParameterClipModeY As String = "CLIPMODEY"
    Public Const cParameterRefreshData As String = "REFRESH_DATA"
    ''' <summary>
    ''' The name mentions rendering but the value is only HIDE_WORKBOOK.
    ''' </summary>
    Public Const cParameterHideWorkbookDuringRender As String = "HIDE_WORKBOOK"
    ''' <summary>
    ''' PROCESS_VARIABLE differs from cProcessVariables (PROCESS_VARIABLES) only by the final S;
    ''' both exist and are different keys.
    ''' </summary>
    Public Const cParameterProcessVariableOnRefresh As String = "PROCESS_VARIABLE"
    Public Const cParameterAllowDragAndDrop As String = "ALLOW_DRAG_AND_DROP"
    Public Const cParameterWorkbookMode As String = "WORKBOOK_MODE"
    Public Const cParameterTransferMode As String = "TRANSFER_MODE"
    Public Const cParameterAttachMacro As String = "ATTACH_MACRO"
    ' Workbook protection
    Public Const cParameterProtectWB As String = "PROTECT_WORKBOOK"
    ' Workbook protection
    Public Const cParameterWorkbookPassword As String = "WORKBOOK_PASSWORD"
    ''' <summary>
    ''' The name reads ExitOnRefresh but the value is REFRESH_EXIT_MACRO.
    ''' </summary>
    Public Const cParameterExitOnRefreshMacroName As String = "REFRESH_EXIT_MACRO"
    Public Const cParameterStructureName As String = "STRUCTURE_NAME"
    Public Const cParameterPROFF As String = "PROFF"
    Public Const cParameterRQV As String = "RQV"
#Region "Suppression"
    Public Const cParameterSuppression As String = "SUPPRESSION"
    Public Const cParameterRefreshWBOnOpen As String = "REFRESH_WB_ON_OPEN"
    'Neu fuer Suppression Extract
    Public Const cParameterZeroSuppression As String = "ZERO_SUPPRESSION"
    Public Const cParameterZeroText As String = "ZERO_TEXT"
    'Ende Erweiterung
#End Region
    ' BOR=DP
    '' Documents
    Public Const cParameterShowDocumentsOnData As String = "SHOW_TRAN_DOCUMENTS"
    ''' <summary>
    ''' The values shorten the names: Data becomes TRAN and MasterData becomes MAST.
    ''' </summary>
    Public Const cParameterShowDocumentsOnMasterData As String = "SHOW_MAST_DOCUMENTS"
    '' RRI
    Public Const cParameterRRIVariableName As String = "RRI_VARIABLE_NAME"
    Public Const cParameterRRIVariableValue As String = "RRI_VARIABLE_VALUE"
    '' BAPI-META-DOCS=META-TOPICs
    Public Const cParameterShowDragAndRelateLinks As String = "SHOW_BOR_OBJECTS"
    Public Const cParameterShowMetaDocuments As String = "SHOW_META_DOCUMENTS"
    ' /BOR=DP
#Region "Cmds without information"
    Public Const cCMDDrillToLevel As String = "DRILL_TO_LEVEL"
    Public Const cCMDInit As String = "INIT"
    Public Const cCMDSetNavState As String = "SET_NAV_STATE"
    Public Const cCMDSetItem As String = "SET_ITEM"
    Public Const cCMDRemoveItem As String = "REMOVE_ITEM"
    Public Const cCMDSetConnection As String = "SET_CONNECTION"
    Public Const cCMDRemoveConnection As String = "REMOVE_CONNECTION"
    Public Const cCMDSetDataProvider As String = "SET_DATA_PROVIDER"
    Public Const cCMDRemoveDataProvider As String = "REMOVE_DATA_PROVIDER"
    Public Const cCMDSort As String = "SORT"
    '' CMDs only for XML-API
    Public Const cCMDGetTemplate As String = "GET_TEMPLATE"
    Public Const cCMDExpand As String = "EXPAND"
    Public Const cCMDCollapse As String = "COLLAPSE"
    Public Const cCMDOpenQuery As String = "OPEN_QUERY"
    Public Const cCMDOpenWorkbook As String = "OPEN_WORKBOOK"
    Public Const cCMDSaveNewWorkbook As String = "SAVE_NEW_WORKBOOK"
    Public Const cParameterWorkbookTitle As String = "WORKBOOK_TITLE"
    Public Const cParameterRole As String = "WORKBOOK_ROLE"
    ''' <summary>
    ''' Despite the cCMD prefix, the values WORKBOOK_ID and WORKBOOK_CONTENT have no verb, unlike
    ''' the other commands in this region.
    ''' </summary>
    Public Const cCMDWorkbookID As String = "WORKBOOK_ID"
    Public Const cCMDWorkbookContent As String = "WORKBOOK_CONTENT"
    ''' <summary>
    ''' The value drops the word Query from the name: SET_REFERENCE_VIEW.
    ''' </summary>
    Public Const cCMDSetReferenceQueryView As String = "SET_REFERENCE_VIEW"
    Public Const cCMDSetProvideResultOffline As String = "SET_PROVIDE_RESULT_OFFLINE"
    ' CMD to save an opened workbook in the location it was opened from
    Public Const cCMDSaveExistingWorkbook As String = "SAVE_EXISTING_WORKBOOK"
    Public Const cCMDInvokeSelector As String = "INVOKE_SELECTOR"
    Public Const cCMDRemoveFilter As String = "REMOVE_FILTER"
    Public Const cCMDSetWorkbookProperties As String = "SET_WORKBOOK_PROPERTIES"
    ''' <summary>
    ''' NOTHING is a command string, unrelated to the VB Nothing keyword; comparing a variable with
    ''' it tests the text, not for a null reference.
    ''' </summary>
    Public Const cCMDNothing As String = "NOTHING"
    Public Const cCMDSetAttribute As String = "SET_ATTRIBUTE"
    Public Const cCMDSetHierarchyState As String = "SET_HIERARCHY_STATE"
    Public Const cCMDSetHierarchy As String = "SET_HIERARCHY"
    Public Const cCMDSetSuppression As String = "SET_SUPPRESSION"
    Public Const cCMDSetSelectorType As String = "SET_SELECTOR_TYPE"
    Public Const cCMDSetFilter As String = "SET_FILTER"
    Public Const cCMDSetPresentation As String = "SET_PRESENTATION"
    Public Const cCMDSetProperties As String = "SET_PROPERTIES"
    Public Const cParameterSignPresentation As String = "SIGN_PRESENTATION"
    Public Const cCMDSwitchAxes As String = "SWITCH_AXES"
    Public Const cCMDExchange As String = "EXCHANGE"
    Public Const cCMDBack As String = "BACK"
    Public Const cCMDProcessVariableScreen As String = "PROCESS_VARIABLE_SCREEN"
    Public Const cCMDReset As String = "RESET"
    ''' <summary>
    ''' RESET is a prefix of RESET_DATA_PROVIDER, so a starts-with test on RESET matches both
    ''' commands; compare whole strings.
    ''' </summary>
    Public Const cCMDResetDataProvider As String = "RESET_DATA_PROVIDER"
    Public Const cCMDForward As String = "FORWARD"

    Public Const cCMDSetDrillState As String = "SET_DRILL_STATE"

    Public Const cCMDValueCheck As String = "VALUE_CHECK"
    Public Const cCMDGetMembers As String = "GET_MEMBERS"

#End Region
#Region "ExcAdapter"
    ' <param name="param">
    ' one of X, Y, S
    '</param>
    Public Const cAxisX As String = "X"
    Public Const cAxisY As String = "Y"
    ''' <summary>
    ''' The S axis is a single space, the same text as cSingFigBlank; trimming a value before
    ''' comparing would remove the space and the match would fail.
    ''' </summary>
    Public Const cAxisS As String = " "
    Public Const cSortTypeKey As String = "K"
    Public Const cSortTypeText As String = "T"
    Public Const cParameterNumberOfDisplayedValues As String = "MAX_DISPLAY_VALUE"
    Public Const cParameterExcelName As String = "EXCEL_NAME"
    ''' <summary>
    ''' Sort type letters are K, T, W, S and H; the value sort uses W, not V, and S is also the text
    ''' of cSortTypeSelection's namesakes cParSelSelOpt and cSingFigShortText.
    ''' </summary>
    Public Const cSortTypeValue As String = "W"
    Public Const cSortTypeSelection As String = "S"
    Public Const cSortTypeHierarchy As String = "H"
    Public Const cSortDirAscending As String = "A"
    Public Const cSortDirDescending As String = "D"
    ''' <summary>
    ''' TEXT is the same string as cParameterText.
    ''' </summary>
    Public Const cPresentationText As String = "TEXT"
    Public Const cPresentationKey As String = "KEY"
    Public Const cPresentationTextKey As String = "TEXT_KEY"
    Public Const cPresentationKeyText As String = "KEY_TEXT"
    Public Const cPresentationNone As String = "NONE"
    ''' <summary>
    ''' Presentations join TEXT and KEY in either order and add _SH, _MD or _LG for short, medium or
    ''' long; for example cPresentationKeyTextMedium is KEY_TEXT plus _MD, giving KEY_TEXT_MD.
    ''' </summary>
    Public Const cPresentationKeyTextShort As String = "KEY_TEXT_SH"
    Public Const cPresentationShortText As String = "TEXT_SH"
    Public Const cPresentationTextKeyShort As String = "TEXT_KEY_SH"
    Public Const cPresentationKeyTextMedium As String = "KEY_TEXT_MD"
    Public Const cPresentationMediumText As String = "TEXT_MD"
    Public Const cPresentationTextKeyMedium As String = "TEXT_KEY_MD"
    Public Const cPresentationKeyTextLong As String = "KEY_TEXT_LG"
    Public Const cPresentationLongText As String = "TEXT_LG"
    Public Const cPresentationTextKeyLong As String = "TEXT_KEY_LG"
    Public Const cTextTypeShort As String = "SHORT"
    ''' <summary>
    ''' The text type uses the whole word MIDDLE, while the presentation texts above use the MD
    ''' suffix.
    ''' </summary>
    Public Const cTextTypeMiddle As String = "MIDDLE"
    Public Const cTextTypeLong As String = "LONG"
    Public Const cTextTypeDefault As String = "DEFAULT"
    Public Const cRecieverDataProviders As String = "DATA_PROVIDERS"
    ''' <summary>
    ''' DATA_PROVIDER is the same text as cParameterDataProviderName; the receivers come in plural
    ''' and singular pairs.
    ''' </summary>
    Public Const cRecieverDataProvider As String = "DATA_PROVIDER"
    Public Const cRecieverConnections As String = "CONNECTIONS"
    Public Const cRecieverConnection As String = "CONNECTION"
    Public Const cRecieverItems As String = "ITEMS"
    ''' <summary>
    ''' These receiver names use the Receiver spelling, while their values all start with
    ''' HELPWINDOW_.
    ''' </summary>
    Public Const cReceiverOpenQuery As String = "HELPWINDOW_OPENQUERY"
    Public Const cReceiverContextMenu As String = "HELPWINDOW_CONTEXTMENU"
    Public Const cReceiverSelector As String = "HELPWINDOW_SELECTOR"
    Public Const cReceiverVariableScreen As String = "HELPWINDOW_VARIABLESCREEN"
    ''' <summary>
    ''' X is also the value of cRequired and cAxisX, so a bare X does not show which of these it
    ''' came from.
    ''' </summary>
    Public Const cBoolTrue As String = "X"
    ''' <summary>
    ''' Compare flags against this constant by name rather than writing the literal, so true and
    ''' false stay defined in one place.
    ''' </summary>
    Public Const cBoolFalse As String = ""
#End Region
#Region "Context and cust menu"
    '//Menu Items
    Public Const cMenuCustom As String = "CUSTOM"
    ''' <summary>
    ''' Menu codes are kept as strings; turning "033" into a number would give 33 and drop the
    ''' leading zero, so it would no longer match.
    ''' </summary>
    Public Const cMenuBack As String = "033"
    Public Const cMenuBackToStart As String = "034"
    Public Const cMenuBookmark As String = "309"
    Public Const cMenuBookmarkWithData As String = "315"
    Public Const cMenuCalculateResult As String = "L02"
    Public Const cMenuCalculateValue As String = "L03"
    ''' <summary>
    ''' "503" is shared with cMenuValueProperties, so the code alone does not tell the two menu
    ''' entries apart.
    ''' </summary>
    Public Const cMenuCharacteristicProperties As String = "503"
    Public Const cMenuCumulateValue As String = "L04"
    Public Const cMenuCurrencyConversion As String = "035"
    Public Const cMenuDocumentCreate As String = "DOCCREATE"
    Public Const cMenuDisplayDocument As String = "DOCDISPLAY"
    Public Const cMenuDrillDown As String = "052"
    Public Const cMenuDrillUpGIS As String = "DrillupGIS"
    ''' <summary>
    ''' "308" is shared with cVisMenuEnhanced in the visibility region.
    ''' </summary>
    Public Const cMenuEnhanced As String = "308"
    Public Const cMenuExchangeObjects As String = "053"
    Public Const cMenuExport As String = "500"
    Public Const cMenuFilter As String = "141"
    ''' <summary>
    ''' Some menu values are mixed-case words (FilterChart, Refresh, DrillupGIS) rather than codes;
    ''' a case-sensitive comparison must use exactly these capitals.
    ''' </summary>
    Public Const cMenuFilterChart As String = "FilterChart"
    Public Const cMenuFilterDrillDown As String = "140"
    ''' <summary>
    ''' "310" is shared with cMenuFilterValueOnAxis further down.
    ''' </summary>
    Public Const cMenuFilterOnAxis As String = "310"
    Public Const cMenuFilterOnAxisChart As String = "FilterAxisChart"
    Public Const cMenuRefresh As String = "Refresh"
    Public Const cMenuForward As String = "278"
    Public Const cMenuHierarchyDrill As String = "216"
    Public Const cMenuHierarchyNodeExpand As String = "293"
    Public Const cMenuHierarchyNodeCollapse As String = "294"
    Public Const cMenuHierarchyStateActivate As String = "L24"
    Public Const cMenuHierarchyNodeDrill As String = "HIERNODEDRILL"
    Public Const cMenuHierarchyState As String = "HIERSTATE"
    Public Const cMenuHierarchyStateDeactivate As String = "L25"
    Public Const cMenuQueryProperties As String = "504"
    Public Const cMenuRemoveDrillDown As String = "191"
    Public Const cMenuRemoveFilter As String = "273"
    Public Const cMenuRRI As String = "RRI"
    Public Const cMenuSimple As String = "307"
    Public Const cMenuFilterValueOnAxis As String = "310"
    Public Const cMenuSelectFilter As String = "L30"
    Public Const cMenuSort As String = "185"
    Public Const cMenuSwitchAxis As String = "312"
    Public Const cMenuValueProperties As String = "503"
    Public Const cMenuDrillDownRow As String = "L28"
    Public Const cMenuDrillDownCol As String = "L29"
    Public Const cMenuSortUp As String = "059"
    Public Const cMenuSortUpKey As String = "186"
    Public Const cMenuSortUpText As String = "188"
    Public Const cMenuSortDown As String = "060"
    Public Const cMenuSortDownKey As String = "187"
    Public Const cMenuSortDownText As String = "189"
    Public Const cMenuF4 As String = "F4"
    Public Const cMenuValueCheck As String = "ValueCheck"
    Public Const cMenuValueSubmit As String = "ValueSubmit"
    ''- X: Display flat list instead of hierarchy (hierarchies are only intended as filters)
    Public Const cParameterFlatList As String = "FLAT_LIST"
    'Spielwiese
    Public Const cNavKeyfDef As String = "C13"
#End Region
#Region "DialogState"
    '<param name="param">
    'one of "CANCELED", "OKAY"
    '</param>
    Public Const cDialogStateCanceled As String = "CANCELED"
    Public Const cDialogStateOkay As String = "OKAY"

#End Region
#Region "Result Suppression"
    ' resultSuppression
    Public Const cResultSuppressionAlways As String = "ALWAYS"
    Public Const cResultSuppressionNever As String = "NEVER"
    Public Const cResultSuppressionConditional As String = "CONDITIONAL"
#End Region
#Region "style"
    ' style
    Public Const cClassicStyle As String = "CLASSIC"
    Public Const cCustomStyle As String = "CUSTOM"
    Public Const cParameterNavblockStyle As String = "NAV_BLOCK_STYLE"
#End Region
#Region "Vis and position menu entry"
    'value menu
    Public Const cVisMenuInvisible As String = "097"
    ''' <summary>
    ''' Visibility and position values are three-digit strings like the menu codes, so they follow
    ''' the same rule of staying text with leading digits intact.
    ''' </summary>
    Public Const cVisMenuAlways As String = "096"
    Public Const cVisMenuEnhanced As String = "308"
    Public Const cPosMenuTop As String = "275"
    Public Const cPosMenuBottom As String = "276"
#End Region
#Region "ClipMode"
    Public Const cClipModeClip As String = "CLIP"
    Public Const cClipModeScroll As String = "SCROLL"
    Public Const cClipModeFullsize As String = "FULLSIZE"
#End Region
#Region "Drill down"
    Public Const cMenuDrillAcross As String = "DRILLACROSS"

#End Region
#Region "Variable Screen related stuff"

    ''' <summary>
    ''' Read modes are full phrases with a letter in parentheses; any change to spacing, case or
    ''' wording produces a different string that no longer matches.
    ''' </summary>
    Public Const cReadModePostedValues As String = "Posted values (Q)"
    Public Const cReadModeDimensionTable As String = "Dimension table (D)"
    Public Const cReadModeMasterdata As String = "Masterdata table (M)"
#End Region
#Region "Variant"
    'Generally:
    Public Const cParameterAppName As String = "APPNAME"
    Public Const cParameterAppType As String = "APPTYPE"
    ' CmdVariants:
    Public Const cCmdGetVariantCatalog As String = "GET_VARIANT_CATALOG"
    Public Const cCmdSaveVariant As String = "SAVE_VARIANT"
    Public Const cCmdDeleteVariant As String = "DELETE_VARIANT"
    Public Const cCmdChangeVariant As String = "CHANGE_VARIANT"
    Public Const cCmdVariants As String = "VARIANTS"
    Public Const cCmdSetVariantValues As String = "SET_VARIANT_VALUES"
    Public Const cParameterObjNm As String = "OBJNM"
    Public Const cParameterSubCmd As String = "SUBCMD"
#End Region
#Region "Variables"

    'Generally:
    Public Const cProcessVariables As String = "PROCESS_VARIABLES"
    Public Const cGetF4Parameters As String = "VAR_GET_F4_PARAMETERS"
    Public Const cVariableSubmit As String = "VAR_SUBMIT"
    Public Const cVariableCheck As String = "VAR_CHECK"
    Public Const cVarId As String = "VAR_ID"
    Public Const cVarSign As String = "VAR_SIGN"
    Public Const cVarValueNodeIobjName As String = "VAR_NODE_IOBJNM"
    Public Const cVarValueLowExt As String = "VAR_VALUE_LOW_EXT"
    Public Const cVarValueHighExt As String = "VAR_VALUE_HIGH_EXT"
    Public Const cVarOperator As String = "VAR_OPERATOR"
    Public Const cVarValueExt As String = "VAR_VALUE_EXT"
    Public Const cParameterReqNo As String = "REQUEST_NO"
    ''' <summary>
    ''' VARID, without the underscore, is a separate key from VAR_ID in cVarId.
    ''' </summary>
    Public Const cVarIDNoUS As String = "VARID"
    Public Const cVarPers As String = "VAR_PERS_VAR"
    Public Const cVarDelPers As String = "VAR_DEL_VAR"
    Public Const cVarPersName As String = "PERS_VAR_NAME"

    Public Const cFilterValLowExt As String = "FILTER_VALUE_LOW_EXT"
    Public Const cVarLines As String = "VAR_LINES"
    ''' <summary>
    ''' X is the same text as cBoolTrue.
    ''' </summary>
    Public Const cRequired As String = "X"

    Public Const cVarName As String = "VAR_NAME"
    Public Const cVarValue As String = "VAR_VALUE"


    ''' <summary>
    ''' Variable types are the digit strings 1 to 5; ConType uses 1 to 4 for a different set, so a
    ''' digit alone does not show which set it belongs to.
    ''' </summary>
    Public Const cCharacteristicValueVariable As String = "1"
    Public Const cHierarchyNodeVariable As String = "2"
    Public Const cTextVariable As String = "3"
    Public Const cFormulaVariable As String = "4"
    Public Const cHierarchyVariable As String = "5"
    '<param>
    'one of "P", "S", "M", "I", "T", "Q"
    '</param>
    Public Const cParSelSinglevalue As String = "P"
    ''' <summary>
    ''' S is also the text of cSortTypeSelection and cSingFigShortText, so these letters are only
    ''' meaningful with the key they travel under.
    ''' </summary>
    Public Const cParSelSelOpt As String = "S"
    Public Const cParSelMultipleSingle As String = "M"
    Public Const cParSelInterval As String = "I"
    Public Const cParSelTable As String = "T"
    Public Const cParSelQuery As String = "Q"

    '<param>
    'one of "0", "1", "2"
    '</param>
    Public Const cEntTypMandatory As String = "1"
    ''' <summary>
    ''' The declaration order is not the numeric order: mandatory is 1, optional 0 and the third
    ''' entry type 2.
    ''' </summary>
    Public Const cEntTypOptional As String = "0"
    Public Const cEntTypMandatoryIniNotAllowed As String = "2"
    '<param>
    'one of " ", "E", "I", "S", "L", "M", "A"
    '</param>
    Public Const cSingFigBlank As String = " "
    Public Const cSingFigExtKey As String = "E"
    Public Const cSingFigIntKey As String = "I"
    Public Const cSingFigShortText As String = "S"
    Public Const cSingFigLongText As String = "L"
    Public Const cSingFigMediumText As String = "M"
    Public Const cSingFigAttribute As String = "A"

    '<param>
    'one of "E", "I"
    '</param>
    Public Const cSignExcluding As String = "E"
    Public Const cSignIncluding As String = "I"

    '<param>
    'one of "EQ", "NE", "GT", "LT", "LE", "GE", "BT", "NB"
    '</param>
    'Beachte: Neben den Symbolischen Zahlen gibt es in BEx
    'Auch noch nicht nummerischen Operatoren (die werden fuer die
    'Immreverbindung der Personalisierung benoetigt)
    Public Const cOperatorEqual As String = "EQ"
    Public Const cOperatorNotEqual As String = "NE"
    Public Const cOperatorGreater As String = "GT"
    Public Const cOperatorLesser As String = "LT"
    Public Const cOperatorLesserOrEqual As String = "LE"
    Public Const cOperatorGreaterOrEqual As String = "GE"
    Public Const cOperatorBetween As String = "BT"
    Public Const cOperatorNotBetween As String = "NB"
    Public Const cOperatorTextEXP As String = "EXP"
    Public Const cOperatorTextLOG As String = "LOG"
    Public Const cOperatorTextLOG10 As String = "LOG10"
    Public Const cOperatorTextNODIM As String = "NODIM"
    Public Const cOperatorTextSQRT As String = "SQRT"
    ''' <summary>
    ''' The comment above lists eight two-letter codes; CP and the five text operators are further
    ''' values outside that list.
    ''' </summary>
    Public Const cOperatorContainsPattern As String = "CP"
#End Region
    ''' <summary>
    ''' ConType groups four digit codes, 1 to 4, apart from the outer constants, and is reached as
    ''' BExConstants.ConType plus a member name.
    ''' </summary>
    Public Class ConType
        Public Const cCondition As String = "1"
        Public Const cException As String = "2"
        Public Const cFilter As String = "3"
        Public Const cLocaCalculation As String = "4"

        ''' <summary>
        ''' The private constructor stops any instance of ConType being created; only its Const
        ''' members are meant to be used.
        ''' </summary>
        Private Sub New()
        End Sub

    End Class
#Region "ExceptionalAggregation"
    '<param name="param">
    'ResultPosition values are:
    'TB = Total Below
    'TA = Total Above
    'TL = Total Left
    'TR = Total Right
    ' </param>
#End Region
    Public Const cCMDSetResultPosition As String = "SET_RESULT_POSITION"
    ''' <summary>
    ''' The two-letter codes TB, TA, TL and TR listed above are the values for this key; this class
    ''' declares no constants for them, so they appear only in that comment.
    ''' </summary>
    Public Const cParameterResultPosition As String = "RESULT_POSITION"

#Region "TextElement"
    Public Const cTextElementAuthor As String = "AUTHOR"      '   /* Query author */
    Public Const cTextElementInfocube As String = "INFOCUBE"    '   /* Info cube   */
    Public Const cTextElementModtime As String = "MODTIME"     '   /* POrt modify time */
    Public Const cTextElementModuser As String = "MODUSER"     '   /* POrt modify user */
    Public Const cTextElementReptname As String = "REPTNAME"    '   /* Query Technical Name */
    Public Const cTextElementReptxtlg As String = "REPTXTLG"    '   /* Query Description */
    Public Const cTextElementRolluptime As String = "ROLLUPTIME"  '   /* Master data time */
    ''' <summary>
    ''' ROLLUPTIME, ROLLUP_TIME and ROLLUP_DATE are three different strings, even though the first
    ''' two carry the same trailing comment.
    ''' </summary>
    Public Const cTextElementRollup_time As String = "ROLLUP_TIME"  '   /* Master data time */
    Public Const cTextElementRollup_date As String = "ROLLUP_DATE"  '   /* Master data date */
    Public Const cTextElementSrdate As String = "SRDATE"       '   /* Stat Reporting Date */
    Public Const cTextElementSyuser As String = "SYUSER"       '   /* System User */
    Public Const cTextElementSyuzeit As String = "SYUZEIT"
#End Region
End Class
