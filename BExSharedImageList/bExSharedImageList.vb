' Loads the embedded image and cursor resources named in FillImageList and FillCursorList, keyed
' by the BExImage and BExCursor enums, and hands them out as shared ImageLists, newly decoded
' Image objects, resource streams, file names and Cursor objects. The shared constructor drives
' the whole path. FillImageList calls AddImageToImageList once per registered member, which
' decodes the resource into two SortedLists keyed by the integer enum value and records its name
' in psFileNames. The constructor then copies the sorted values into a 16x16 and a 32x32
' ImageList, and FillCursorList loads the cursors into psCursorList. Because the ImageLists are
' filled in ascending key order, an image's position in either list equals its enum value only
' while every value from 0 upward has exactly one registration. After construction the public
' properties only read this state, except that Image and ImageStream open a new resource stream on
' each call.
Imports System.Reflection
''' <summary>
''' Static holder for the shared image lists, single images and drag cursors. All state is built
''' once in the shared constructor and then only read.
''' </summary>
Public NotInheritable Class BExSharedImageList
    ''' <summary>
    ''' Members take implicit consecutive values from 0, and the image lists use these values as
    ''' indices. Inserting a member in the middle renumbers every member after it. Any image index
    ''' held as a plain number then points at a different image, while lookups by enum name still
    ''' work.
    ''' </summary>
    Enum BExImage
        'Icons for the Whole NW Components
        NW_ANALYZER = 0
        NW_QUERY_DESIGNER = 1
        NW_WEBAPPLICATION_DESIGNER = 2
        NW_GENERIC_DIALOGS = 3
        ''' <summary>
        ''' The explicit values 0 to 4 equal the defaults, so the sequence stays contiguous;
        ''' NW_ENUM_2 becomes 5 and so on.
        ''' </summary>
        NW_ENUM_1 = 4
        NW_ENUM_2
        NW_ENUM_3
        NW_ENUM_4
        NW_ENUM_5

        'Commands and their associated icons
        CMD_COLLAPSE
        ''' <summary>
        ''' CMD_COLLAPSE, directly above, is 9, so CMD_DELETE is 10. The 22 command members run from
        ''' 9 up to CMD_TOGGLE_KEYTEXT_DISPLAY at 30, and SmallImageList.Images(10) is the image
        ''' loaded for CMD_DELETE.
        ''' </summary>
        CMD_DELETE
        CMD_EDIT_PERS_SETTINGS
        CMD_EXPAND
        CMD_F4_DATE
        CMD_F4_GENERAL
        CMD_HELP
        CMD_MODIFY
        CMD_MOVE_ITEM_BOTTOM
        CMD_MOVE_ITEM_DOWN
        CMD_MOVE_ITEM_LEFT
        CMD_MOVE_ITEM_RIGHT
        CMD_MOVE_ITEM_TOP
        CMD_MOVE_ITEM_UP
        CMD_REFRESH
        CMD_RENAME
        CMD_SAVE
        CMD_SAVE_AS
        CMD_SEARCH
        CMD_SEARCH_EXT
        CMD_SHOW_PROPERTIES
        CMD_TOGGLE_KEYTEXT_DISPLAY

        ''' <summary>
        ''' CMD_ENUM_1 is 31, one past CMD_TOGGLE_KEYTEXT_DISPLAY, and the ten placeholders fill 31
        ''' to 40. A command inserted above them would push every placeholder and every later group
        ''' up by one, so any index stored as a number would then name a different image.
        ''' </summary>
        CMD_ENUM_1
        CMD_ENUM_2
        CMD_ENUM_3
        CMD_ENUM_4
        CMD_ENUM_5
        CMD_ENUM_6
        CMD_ENUM_7
        CMD_ENUM_8
        CMD_ENUM_9
        CMD_ENUM_10

        'Object Types
        OT_DUMMY
        ''' <summary>
        ''' OT_DUMMY above is 41, so OT_EXCEL_WORKSHEET is 42 and the object types run to
        ''' OT_WEBTEMPLATE at 59. OT_DUMMY.bmp, the file loaded for OT_DUMMY, is also what
        ''' FillImageList loads for every placeholder member.
        ''' </summary>
        OT_EXCEL_WORKSHEET
        OT_FOLDER
        OT_FOLDER_DUMMY
        OT_FOLDER_INFOAREA
        OT_FOLDER_INFOCUBE
        OT_FOLDER_QUERY
        OT_INFOAREA
        OT_INFOCUBE
        OT_INFOSET
        OT_MULTIPROV
        OT_PLANNING_FUNCTION
        OT_PLANNING_SEQUENCE
        OT_QUERY
        OT_QUERYVIEW
        OT_REPORT
        OT_VARIABLE
        OT_WEBITEM
        OT_WEBTEMPLATE

        ''' <summary>
        ''' OT_ENUM_1 to OT_ENUM_10 take 60 to 69, directly after OT_WEBTEMPLATE at 59.
        ''' </summary>
        OT_ENUM_1
        OT_ENUM_2
        OT_ENUM_3
        OT_ENUM_4
        OT_ENUM_5
        OT_ENUM_6
        OT_ENUM_7
        OT_ENUM_8
        OT_ENUM_9
        OT_ENUM_10

        'Process Images
        SM_ABORT
        ''' <summary>
        ''' SM_ABORT above is 70, so SM_ERROR is 71 and SM_WARNING 74. SM_ENUM_1 to SM_ENUM_10 then
        ''' take 75 to 84.
        ''' </summary>
        SM_ERROR
        SM_INFORMATION
        SM_LOADING
        SM_WARNING

        SM_ENUM_1
        SM_ENUM_2
        SM_ENUM_3
        SM_ENUM_4
        SM_ENUM_5
        SM_ENUM_6
        SM_ENUM_7
        SM_ENUM_8
        SM_ENUM_9
        SM_ENUM_10


        'Selection Types
        ST_INTERVAL_FIX_EQ_EX
        ''' <summary>
        ''' ST_INTERVAL_FIX_EQ_EX above is 85. The twenty selection types run to ST_VALUE_VAR_LT_IN
        ''' at 104, and their ten placeholders take 105 to 114.
        ''' </summary>
        ST_INTERVAL_FIX_EQ_IN
        ST_INTERVAL_VAR_EQ_EX
        ST_INTERVAL_VAR_EQ_IN
        ST_NODE_FIX_EQ_EX
        ST_NODE_FIX_EQ_IN
        ST_NODE_VAR_EQ_EX
        ST_NODE_VAR_EQ_IN
        ST_VALUE_FIX_EQ_EX
        ST_VALUE_FIX_EQ_IN
        ST_VALUE_FIX_GE_IN
        ST_VALUE_FIX_GT_IN
        ST_VALUE_FIX_LE_IN
        ST_VALUE_FIX_LT_IN
        ST_VALUE_VAR_EQ_EX
        ST_VALUE_VAR_EQ_IN
        ST_VALUE_VAR_GE_IN
        ST_VALUE_VAR_GT_IN
        ST_VALUE_VAR_LE_IN
        ST_VALUE_VAR_LT_IN

        ST_ENUM_1
        ST_ENUM_2
        ST_ENUM_3
        ST_ENUM_4
        ST_ENUM_5
        ST_ENUM_6
        ST_ENUM_7
        ST_ENUM_8
        ST_ENUM_9
        ST_ENUM_10

        ' Uniform Toolbar Standard
        TLB_STD_CHECK
        ''' <summary>
        ''' TLB_STD_CHECK above is 115, so TLB_STD_COPY is 116 and TLB_STD_UNDO, the twelfth member,
        ''' is 126.
        ''' </summary>
        TLB_STD_COPY
        TLB_STD_CUT
        TLB_STD_DELETE
        TLB_STD_EXECWEB
        TLB_STD_NEW
        TLB_STD_OPEN
        TLB_STD_PASTE
        TLB_STD_REDO
        TLB_STD_SAVE
        TLB_STD_SAVE_AS
        TLB_STD_UNDO

        TLB_STD_ENUM_1
        TLB_STD_ENUM_2
        TLB_STD_ENUM_3
        TLB_STD_ENUM_4
        TLB_STD_ENUM_5
        TLB_STD_ENUM_6
        TLB_STD_ENUM_7
        TLB_STD_ENUM_8
        TLB_STD_ENUM_9
        TLB_STD_ENUM_10

        'Uniform Toolbar Formatting
        TLB_FMT_BOLD
        ''' <summary>
        ''' The formatting members are declared here in one order and registered in FillImageList in
        ''' another. Only the declaration order decides their values and therefore their positions
        ''' in both ImageLists; the call order in FillImageList changes nothing.
        ''' </summary>
        TLB_FMT_ITALIC
        TLB_FMT_UNDERLINE
        TLB_FMT_ALIGN_LEFT
        TLB_FMT_ALIGN_CENTER
        TLB_FMT_ALIGN_RIGHT
        TLB_FMT_FILL_COLOR
        TLB_FMT_FONT_COLOR
        TLB_FMT_ALIGN_BOTTOM
        TLB_FMT_ALIGN_TOP
        TLB_FMT_ALIGN_VCENTER
        TLB_FMT_BORDER_BOTTOM
        TLB_FMT_BORDER_INSIDE
        TLB_FMT_BORDER_LEFT
        TLB_FMT_BORDER_NONE
        TLB_FMT_BORDER_OUTSIDE
        TLB_FMT_BORDER_RIGHT
        TLB_FMT_BORDER_TOP
        TLB_FMT_MERGE
        TLB_FMT_TRANSFER_FORMAT

        TLB_FMT_ENUM_1
        TLB_FMT_ENUM_2
        TLB_FMT_ENUM_3
        TLB_FMT_ENUM_4
        TLB_FMT_ENUM_5
        TLB_FMT_ENUM_6
        TLB_FMT_ENUM_7
        TLB_FMT_ENUM_8
        TLB_FMT_ENUM_9
        TLB_FMT_ENUM_10

        'Uniform Toolbar Object Services Dialog
        TLB_OSD_ADD_TO_FAVOS
        TLB_OSD_CREATE_FOLDER
        TLB_OSD_FOLDER_UP
        TLB_OSD_TOGGLE_VIEWS
        TLB_OSD_VIEW_DETAILS
        TLB_OSD_VIEW_LIST
        TLB_OSD_VIEW_PROPERTIES

        TLB_OSD_ENUM_1
        TLB_OSD_ENUM_2
        TLB_OSD_ENUM_3
        TLB_OSD_ENUM_4
        TLB_OSD_ENUM_5
        TLB_OSD_ENUM_6
        TLB_OSD_ENUM_7
        TLB_OSD_ENUM_8
        TLB_OSD_ENUM_9
        TLB_OSD_ENUM_10

        'Uniform Toolbar Query Designer View
        TLB_QDV_CELLS
        TLB_QDV_CONDITIONS
        TLB_QDV_DOCUMENTS
        TLB_QDV_EXCEPTIONS
        TLB_QDV_FILTER
        TLB_QDV_INFOCUBE
        TLB_QDV_MESSAGES
        TLB_QDV_PIVOT_VIEW
        TLB_QDV_PROPERTIES
        TLB_QDV_QUERY_PROPS
        TLB_QDV_REFERENCE_LIST
        TLB_QDV_SEARCH_RESULT
        TLB_QDV_TABULAR_VIEW
        TLB_QDV_TASKS

        TLB_QDV_ENUM_1
        TLB_QDV_ENUM_2
        TLB_QDV_ENUM_3
        TLB_QDV_ENUM_4
        TLB_QDV_ENUM_5
        TLB_QDV_ENUM_6
        TLB_QDV_ENUM_7
        TLB_QDV_ENUM_8
        TLB_QDV_ENUM_9
        TLB_QDV_ENUM_10

        'Uniform Toolbar Report Designer
        TLB_RD_ALIGN_COLUMNS
        ''' <summary>
        ''' The report designer toolbar members load files named RD_ and CMD_ in FillImageList, so
        ''' an enum name and its resource name need not match. FileName returns the resource name,
        ''' not the member name.
        ''' </summary>
        TLB_RD_FORMAT_BRUSH
        TLB_RD_INSERT_SECTION
        TLB_RD_PRINT_PREVIEW

        TLB_RD_ENUM_1
        TLB_RD_ENUM_2
        TLB_RD_ENUM_3
        TLB_RD_ENUM_4
        TLB_RD_ENUM_5
        TLB_RD_ENUM_6
        TLB_RD_ENUM_7
        TLB_RD_ENUM_8
        TLB_RD_ENUM_9
        TLB_RD_ENUM_10

        'Uniform Toolbar WAD
        TLB_WAD_ANYTAG
        ''' <summary>
        ''' Every member from TLB_WAD_ANYTAG through TLB_WAD_SPAN is registered with
        ''' WAD_CORR_FMT.bmp. These seven therefore show the same picture at seven different
        ''' indices, and each index has its own decoded Image.
        ''' </summary>
        TLB_WAD_DIV
        TLB_WAD_HTMLTABLE
        TLB_WAD_HYPLINK
        TLB_WAD_IMAGE
        TLB_WAD_LANGDEPTEXT
        TLB_WAD_SPAN
        ''' <summary>
        ''' These ten members sit between TLB_WAD_SPAN and TLB_WAD_CORR_FMT, so they take the values
        ''' in that position. Moving them renumbers TLB_WAD_CORR_FMT and everything after it.
        ''' </summary>
        TLB_WAD_ENUM_11
        TLB_WAD_ENUM_12
        TLB_WAD_ENUM_13
        TLB_WAD_ENUM_14
        TLB_WAD_ENUM_15
        TLB_WAD_ENUM_16
        TLB_WAD_ENUM_17
        TLB_WAD_ENUM_18
        TLB_WAD_ENUM_19
        TLB_WAD_ENUM_20
        ''' <summary>
        ''' TLB_WAD_CORR_FMT takes TLB_WAD_SPAN + 11, because the ten TLB_WAD_ENUM_11 to
        ''' TLB_WAD_ENUM_20 members sit between them. FillImageList also gives it WAD_CORR_FMT.bmp,
        ''' the file the seven tag members load.
        ''' </summary>
        TLB_WAD_CORR_FMT
        TLB_WAD_TXT_BACKGRD
        TLB_WAD_VALIDATE_SERV
        TLB_WAD_VERIFY
        ''' <summary>
        ''' TLB_WAD_ENUM_1 follows TLB_WAD_VERIFY directly, so the numeric suffixes do not follow
        ''' value order. TLB_WAD_ENUM_1 is larger than TLB_WAD_ENUM_20, and TLB_WAD_ENUM_10 is the
        ''' largest value of the group.
        ''' </summary>
        TLB_WAD_ENUM_1
        TLB_WAD_ENUM_2
        TLB_WAD_ENUM_3
        TLB_WAD_ENUM_4
        TLB_WAD_ENUM_5
        TLB_WAD_ENUM_6
        TLB_WAD_ENUM_7
        TLB_WAD_ENUM_8
        TLB_WAD_ENUM_9
        TLB_WAD_ENUM_10

        'Uniform Object Services Views
        OS_OBJVIEW_FAVOS
        OS_OBJVIEW_FOLDER
        OS_OBJVIEW_HISTORY
        OS_OBJVIEW_INFOAREA
        OS_OBJVIEW_ROLES
        OS_OBJVIEW_SEARCH
        ''' <summary>
        ''' OS_ENUM_1 continues straight from OS_OBJVIEW_SEARCH. Blank lines and group comments
        ''' inside the enum never affect values; only the order of members and any explicit
        ''' assignments do.
        ''' </summary>
        OS_ENUM_1
        OS_ENUM_2
        OS_ENUM_3
        OS_ENUM_4
        OS_ENUM_5
        OS_ENUM_6
        OS_ENUM_7
        OS_ENUM_8
        OS_ENUM_9
        OS_ENUM_10

        'Selection Dialog
        SEL_EXCLUDE
        SEL_INCLUDE
        SEL_VAROFFSET
        SEL_ENUM_1
        SEL_ENUM_2
        SEL_ENUM_3
        SEL_ENUM_4
        SEL_ENUM_5
        SEL_ENUM_6
        SEL_ENUM_7
        SEL_ENUM_8
        SEL_ENUM_9
        SEL_ENUM_10

        'Query Designer Images
        QD_ALERT
        QD_BIW_REF_STRUCTURE
        QD_CHARACTERISTICS_ACT
        QD_CHARACTERISTICS_FML
        QD_CHARACTERISTICS_HIER
        QD_CHARACTERISTICS_INA
        ''' <summary>
        ''' QD_CHECK loads TLB_STD_CHECK.bmp in FillImageList, the same file TLB_STD_CHECK and
        ''' TLB_WAD_VERIFY load. FileName returns that shared name for all three, while each has its
        ''' own image in the lists.
        ''' </summary>
        QD_CHECK
        QD_CLOSED_FOLDER
        QD_DATA_AREA_COLLAPSE
        QD_DATA_AREA_EXPAND
        QD_DESELECT_ALL
        QD_DIALOGHELPACTIV
        QD_DIMENSION
        QD_DISPLAY
        QD_ELEMENT
        QD_EQUAL
        QD_INSERT_FAVORITES
        QD_IO_ATTRIBUTE
        QD_IO_PREDEFINED_VALUE
        QD_KEYFIGURE_ACT
        QD_KEYFIGURE_FML
        QD_KEYFIGURE_INA
        QD_NEXT_OBJECT
        QD_NEXT_PAGE
        QD_OPEN_FOLDER
        QD_OTHER_OBJECT
        QD_POSITION_HR
        QD_RANKING
        QD_SAP
        QD_STRUCTURE
        QD_SYSTEM_CANCEL
        QD_SYSTEM_OKAY
        QD_SYSTEM_USER_MENU
        QD_TOGGLE_DISPLAY_CHANGE
        QD_TOOLS
        QD_VARIABLE

        QD_ENUM_1
        QD_ENUM_2
        QD_ENUM_3
        QD_ENUM_4
        QD_ENUM_5
        QD_ENUM_6
        QD_ENUM_7
        QD_ENUM_8
        QD_ENUM_9
        QD_ENUM_10


        'XLA Icons
        XLA_Abort
        XLA_About
        XLA_AnalysisGrid
        XLA_BottomActive
        XLA_BottomInactive
        XLA_Button
        XLA_ButtonIcon
        XLA_CheckBox
        XLA_CheckBoxIcon
        ''' <summary>
        ''' XLA_Collapsed is the target of the Collapse alias at the end of the enum. Renaming or
        ''' removing it breaks that alias at compile time, and moving it changes the alias's value
        ''' along with its own.
        ''' </summary>
        XLA_Collapsed
        XLA_Condition
        XLA_ConditionIcon
        XLA_Connected
        XLA_Delete
        XLA_DesignMode
        XLA_Disconnected
        XLA_Document
        XLA_Down
        XLA_DownActive
        XLA_DownInactive
        XLA_DrillCol
        XLA_DrillRow
        XLA_DropDownBox
        XLA_DropDownBoxIcon
        XLA_Error
        XLA_ExceptionIcon
        XLA_Exceptions
        XLA_Expanded
        XLA_Filter
        XLA_FilterIcon
        XLA_Grid
        XLA_IconWizard
        XLA_IconWorkingPlan
        XLA_Info
        XLA_InfoProvider
        XLA_Left
        XLA_LeftActive
        XLA_LeftBorderActive
        XLA_LeftBorderInactive
        XLA_MessageList
        XLA_MessageListIcon
        XLA_NavBlock
        XLA_NavBlockIcon
        XLA_OpenIcon
        XLA_PageBottom
        XLA_PageBottomDisabled
        ''' <summary>
        ''' The sixteen XLA_Page members, including this one, are the targets of the sixteen Scroll
        ''' aliases below. Each alias shares its target's value and so gets the same image index and
        ''' file name, with no registration of its own.
        ''' </summary>
        XLA_PageDown
        XLA_PageDownDisabled
        XLA_PageLeft
        XLA_PageLeftDisabled
        XLA_PageLeftMost
        XLA_PageLeftMostDisabled
        XLA_PageRight
        XLA_PageRightDisabled
        XLA_PageRightMost
        XLA_PageRightMostDisabled
        XLA_PageTop
        XLA_PageTopDisabled
        XLA_PageUp
        XLA_PageUpDisabled
        XLA_PDF
        XLA_QueryIcon
        XLA_RadioButton
        XLA_RadioButtonIcon
        XLA_Refresh
        XLA_RemoveDrillDown
        XLA_Right
        XLA_RightActive
        XLA_RightBorderActive
        XLA_RightBorderInactive
        XLA_Save
        XLA_SaveAs
        XLA_Settings
        XLA_SortAscending
        XLA_SortDescending
        XLA_TextElements
        XLA_TextElementsIcon
        XLA_ToggleActive
        XLA_TopActive
        XLA_TopInactive
        XLA_ToolsIcon
        XLA_Up
        XLA_UpActive
        XLA_UpInactive
        XLA_VariableValues
        XLA_View
        XLA_Warning
        XLA_WorkbookIcon
        'XLA Commands
        XLA_NewWorkbook
        XLA_NEW
        XLA_RENAME
        XLA_Toggle_Tech

        ''' <summary>
        ''' Seven placeholders follow the four XLA command members, and each of them gets
        ''' OT_DUMMY.bmp in FillImageList. Their values come straight after XLA_Toggle_Tech.
        ''' </summary>
        XLA_ENUM_4
        XLA_ENUM_5
        XLA_ENUM_6
        XLA_ENUM_7
        XLA_ENUM_8
        XLA_ENUM_9
        XLA_ENUM_10

        'Report Designer Images
        RD_BLOCK
        RD_CELL
        RD_CUSTOMTEXT
        RD_GROUP_DETAIL
        RD_GROUP_FOOT
        RD_GROUP_HEAD
        RD_GROUP_LEVEL
        RD_PAGEFOOTER
        RD_PAGEHEADER
        RD_QUERYFIELD
        RD_ROW
        RD_ROWPATTERN

        RD_ENUM_1
        RD_ENUM_2
        RD_ENUM_3
        RD_ENUM_4
        RD_ENUM_5
        RD_ENUM_6
        RD_ENUM_7
        RD_ENUM_8
        RD_ENUM_9
        RD_ENUM_10

        'WAD
        WAD_ADD_LINE
        WAD_RENAME
        WAD_DATAPROV
        WAD_DELETE_LINE
        WAD_HELP
        WAD_LAYOUT
        WAD_NEW_DATAPROV
        WAD_OVERVIEW
        WAD_SAVE
        WAD_SAVE_AS
        WAD_WEBTEMPLATE
        WAD_XMLVIEW

        WAD_ENUM_1
        WAD_ENUM_2
        WAD_ENUM_3
        WAD_ENUM_4
        WAD_ENUM_5
        WAD_ENUM_6
        WAD_ENUM_7
        WAD_ENUM_8
        WAD_ENUM_9
        WAD_ENUM_10
        ' Names the add-in uses (version skew); blank placeholders.
        AddEstimatedPlaning
        ''' <summary>
        ''' Every member from AddEstimatedPlaning to exception_16_16 is registered with
        ''' OT_DUMMY.bmp. Each has a valid index in both lists, but they all show the same picture.
        ''' </summary>
        AnalysisItemButton
        AnalysisItemCheckboxGroup
        AnalysisItemDropdowbox
        AnalysisItemFilter
        AnalysisItemGrid
        AnalysisItemListofConditions
        AnalysisItemListofExceptions
        AnalysisItemNavigationPane
        AnalysisItemRadioButtonGroup
        AnalysisItemTextElement
        BEX_ABOUT
        BEX_ABOUT_BIG
        BEX_ADD_COLUMN
        BEX_ADD_FREE_CHARACTERISTIC
        BEX_ADD_OBJECT
        BEX_ADD_OBJECT_BUTTON
        BEX_ADD_ONE_CELL
        BEX_ADD_ROW
        BEX_ADD_TO_FAVORITES
        BEX_ADD_TO_FAVORITES_BIG
        BEX_ADD_TO_FAVORITES_BUTTON
        BEX_ALERT
        BEX_ANALYSIS_AXIS
        BEX_ASSIGN_MACRO
        BEX_BOOKMARK
        BEX_BOOKMARK_BIG
        BEX_CALCULATED_KEY_FIGURE
        BEX_CAMERA
        BEX_CHARTS
        BEX_DECREASE_DECIMAL_PLACES
        BEX_DECREASING
        BEX_DELETE_COLUMN
        BEX_DELETE_FREE_CHARACTERISTIC
        BEX_DELETE_ONE_CELL
        BEX_DELETE_ROW
        BEX_DESTINATION
        BEX_DESTINATION_DELETE
        BEX_DESTINATION_EDIT
        BEX_DESTINATION_SAVE
        BEX_DESTINATION_SWITCH_ON
        BEX_DIR_OPEN
        BEX_EDIT_CONDITION
        BEX_EDIT_EXCEPTION
        BEX_EDIT_FAVORITES
        BEX_EDIT_FAVORITES_BIG
        BEX_ENVIRONMENT
        BEX_ENVIRONMENT_DATA_PROVIDER
        BEX_ENVIRONMENT_DATETIME
        BEX_ENVIRONMENT_LANGUAGE
        BEX_ENVIRONMENT_USER
        BEX_EQUAL
        BEX_EXCEPTION_DESIGNER
        BEX_FAVORITES
        BEX_FILTER
        BEX_FILTER_BIG
        BEX_FILTER_LOCALFORMULA
        BEX_FORMULA_VARIABLE
        BEX_GENERAL_INFORMATION
        BEX_HOTSPOT
        BEX_INCREASE_DECIMAL_PLACES
        BEX_INCREASING
        BEX_INTERFACES
        BEX_KEY_FIGURE
        BEX_LEGEND
        BEX_MACRO_MANAGER
        BEX_MAPS
        BEX_MODIFIED
        BEX_MOVE_DOWN
        BEX_MOVE_UP
        BEX_NAVIGATION_PANEL
        BEX_NO_ALERT
        BEX_NOTE
        BEX_NOTE_ADD
        BEX_NOTE_EDIT
        BEX_OPEN_WORKBOOK
        BEX_OPEN_WORKBOOK_BIG
        BEX_OPTIONS
        BEX_OPTIONS_BIG
        BEX_OPTIONS_OPTION
        BEX_PUBLISH
        BEX_REFRESH
        BEX_SETMUSTSELECTIONS_BUTTON
        BEX_SETTINGS
        BEX_SETTINGS_BIG
        BEX_SHOWCONDITIONS
        BEX_SHOWDESIGNMODE
        BEX_SHOWEXCEPTION
        BEX_SHOWLAYOUT_HIERARCHY
        BEX_SHOWLAYOUT_HIERARCHY_NESTED
        BEX_SHOWLAYOUT_NESTED
        BEX_SHOWLAYOUT_TREE
        BEX_SORT_ASCENDING
        BEX_SORT_DESCENDING
        BEX_TEXTELEMENT_DESIGNER
        BEX_USER_SETTINGS
        BEX_VARIABLE_DESIGNER
        Communication
        ConfigurationWindow
        Data
        Docu
        Document
        dsicon
        dsicondesc
        FileOpen
        FileSave
        FileSaveAs
        ImportRefresh
        MessageBar
        Open
        OpenQuery
        OpenQueryNewQuery
        SelectionMode
        TreeItem
        TreeItemText
        View
        WWWRemote
        ''' <summary>
        ''' B_ImgTx_P01_RadioButtons through exception_16_16 come after WWWRemote here but are
        ''' registered before AddEstimatedPlaning in FillImageList. The SortedList puts them back in
        ''' value order, so their list positions still match this declaration order.
        ''' </summary>
        B_ImgTx_P01_RadioButtons
        ButtonTemplate
        CBDrillDownDefault
        DesignFilter
        DesignShapeConditionFg
        DesignShapeFilters
        DesignShapeGrid
        Exceptions_32_16
        Hierarchy_Name_Template
        IMAGE_335
        MessageBad
        MessageBusy
        MessageGood
        MessageInfo
        NavigationBlockDrill
        NavigationBlockDrillColumns
        NavigationBlockDrillRows
        UndoFilter
        exception_16_16
        ''' <summary>
        ''' From here on every member has an explicit value copied from an existing member. These
        ''' aliases add no new values, so Enum.GetValues lists the aliased values more than once
        ''' while the ImageLists keep one entry per value. For example, FileName(ScrollDown) returns
        ''' page_down.GIF, because boxed enum keys with the same value compare equal in psFileNames.
        ''' </summary>
        ScrollDown = XLA_PageDown
        ScrollDownDisabled = XLA_PageDownDisabled
        ScrollLeft = XLA_PageLeft
        ScrollLeftDisabled = XLA_PageLeftDisabled
        ScrollRight = XLA_PageRight
        ScrollRightDisabled = XLA_PageRightDisabled
        ScrollToBottom = XLA_PageBottom
        ScrollToBottomDisabled = XLA_PageBottomDisabled
        ScrollToLeftMost = XLA_PageLeftMost
        ScrollToLeftMostDisabled = XLA_PageLeftMostDisabled
        ScrollToRightMost = XLA_PageRightMost
        ScrollToRightMostDisabled = XLA_PageRightMostDisabled
        ScrollToTop = XLA_PageTop
        ScrollToTopDisabled = XLA_PageTopDisabled
        ScrollUp = XLA_PageUp
        ScrollUpDisabled = XLA_PageUpDisabled
        ''' <summary>
        ''' Collapse and Expand alias XLA_Collapsed and XLA_Expanded, so CInt(BExImage.Collapse)
        ''' indexes the same list entry as CInt(BExImage.XLA_Collapsed).
        ''' </summary>
        Collapse = XLA_Collapsed
        Expand = XLA_Expanded
        FilterIcon = XLA_FilterIcon
        DropDownBoxIcon = XLA_DropDownBoxIcon
        ''' <summary>
        ''' MessagesList is the last member. A member added after it without an explicit value would
        ''' take XLA_MessageList + 1, which is already XLA_MessageListIcon's value. That member
        ''' would then share that member's image, and registering it in FillImageList would throw on
        ''' the duplicate key.
        ''' </summary>
        MessagesList = XLA_MessageList
    End Enum

    ''' <summary>
    ''' Values run 0 to 8 and serve only as hashtable keys, so reordering members changes no lookup
    ''' inside this class.
    ''' </summary>
    Public Enum BExCursor
        ''' <summary>
        ''' XLA_Drop is 0, and the nine cursor members run up to XLA_NoDrop at 8. FillCursorList
        ''' registers each of these nine once, under CInt of its value.
        ''' </summary>
        XLA_Drop
        XLA_DropDrillCol
        XLA_DropDrillRow
        XLA_DropExchange
        XLA_DropFilter
        XLA_DropFilterExclude
        XLA_DropPlace
        XLA_DropRemoveDrillDown
        XLA_NoDrop
        ' The names the add-in uses (version skew).
        BExNoDropCursor = XLA_NoDrop
        DropDrillRow = XLA_DropDrillRow
        DropDrillColumn = XLA_DropDrillCol
        DropFilterExclude = XLA_DropFilterExclude
        DropFilter = XLA_DropFilter
        DropRemoveDrill = XLA_DropRemoveDrillDown
        DropExchange = XLA_DropExchange
        ''' <summary>
        ''' DropPlaceSorting is the last member. A member added after it without a value would take
        ''' XLA_DropPlace + 1, which is 7, the value of XLA_DropRemoveDrillDown, and so would share
        ''' that cursor.
        ''' </summary>
        DropPlaceSorting = XLA_DropPlace

    End Enum

    ''' <summary>
    ''' The 16x16 list, filled from psOrderedSmallImageList after all images are loaded.
    ''' </summary>
    Private Shared psSmallImageList As ImageList
    ''' <summary>
    ''' This is the 32x32 counterpart of psSmallImageList, filled from psOrderedLargeImageList in
    ''' the shared constructor. LargeImageList hands out this same object to every caller.
    ''' </summary>
    Private Shared psLargeImageList As ImageList

    ''' <summary>
    ''' Keyed by CInt of the BExImage value, so enumeration follows enum order regardless of the
    ''' order in which images are added.
    ''' </summary>
    Private Shared psOrderedLargeImageList As SortedList
    ''' <summary>
    ''' Check tests this list alone, and its values, in key order, become the contents of
    ''' psSmallImageList. For single-file members its entries are the same Image objects as in
    ''' psOrderedLargeImageList.
    ''' </summary>
    Private Shared psOrderedSmallImageList As SortedList

    ''' <summary>
    ''' Keyed by CInt of the BExCursor value.
    ''' </summary>
    Private Shared psCursorList As Hashtable

    ''' <summary>
    ''' Private so that no instance can be created; every member is shared.
    ''' </summary>
    Private Sub New()
    End Sub

#Region "Image Handling"
    ''' <summary>
    ''' Registers exactly one image per BExImage member. A missing or misspelt resource name throws,
    ''' which aborts the shared constructor.
    ''' </summary>
    Private Shared Sub FillImageList()

        ' The nine NW members, values 0 to 8, all load OT_DUMMY.bmp. Any new non-alias enum member
        ' needs one matching call somewhere in this method, in any position, or the
        ' index-equals-value layout of both lists breaks. Aliases must get no call, since their
        ' values are already registered.
        AddImageToImageList(BExImage.NW_ANALYZER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_QUERY_DESIGNER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_WEBAPPLICATION_DESIGNER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_GENERIC_DIALOGS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NW_ENUM_5, "OT_DUMMY.bmp")

        'Commands
        AddImageToImageList(BExImage.CMD_COLLAPSE, "CMD_COLLAPSE.bmp")
        AddImageToImageList(BExImage.CMD_DELETE, "CMD_DELETE.bmp")
        AddImageToImageList(BExImage.CMD_EDIT_PERS_SETTINGS, "CMD_EDIT_PERS_SETTINGS.bmp")
        AddImageToImageList(BExImage.CMD_EXPAND, "CMD_EXPAND.bmp")
        AddImageToImageList(BExImage.CMD_F4_DATE, "CMD_F4_DATE.bmp")
        AddImageToImageList(BExImage.CMD_F4_GENERAL, "CMD_F4_GENERAL.bmp")
        AddImageToImageList(BExImage.CMD_HELP, "CMD_HELP.bmp")
        ' CMD_MODIFY loads a GIF while its neighbours load BMPs. Image.FromStream reads the format
        ' from the data itself, so GIF and BMP resources can be mixed freely here.
        AddImageToImageList(BExImage.CMD_MODIFY, "CMD_MODIFY.gif")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_BOTTOM, "CMD_MOVE_ITEM_BOTTOM.bmp")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_DOWN, "CMD_MOVE_ITEM_DOWN.bmp")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_LEFT, "CMD_MOVE_ITEM_LEFT.bmp")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_RIGHT, "CMD_MOVE_ITEM_RIGHT.bmp")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_TOP, "CMD_MOVE_ITEM_TOP.bmp")
        AddImageToImageList(BExImage.CMD_MOVE_ITEM_UP, "CMD_MOVE_ITEM_UP.bmp")
        AddImageToImageList(BExImage.CMD_REFRESH, "CMD_REFRESH.bmp")
        AddImageToImageList(BExImage.CMD_RENAME, "CMD_RENAME.gif")
        ' Several members reuse one file. Only the enum key must be unique; each call decodes its
        ' own Image instance. FileName then returns the shared file name for each of those
        ' members.
        AddImageToImageList(BExImage.CMD_SAVE, "TLB_STD_SAVE.bmp")
        AddImageToImageList(BExImage.CMD_SAVE_AS, "TLB_STD_SAVE_AS.bmp")
        AddImageToImageList(BExImage.CMD_SEARCH, "CMD_SEARCH.bmp")
        AddImageToImageList(BExImage.CMD_SEARCH_EXT, "CMD_SEARCH_EXT.bmp")
        AddImageToImageList(BExImage.CMD_SHOW_PROPERTIES, "CMD_SHOW_PROPERTIES.bmp")
        AddImageToImageList(BExImage.CMD_TOGGLE_KEYTEXT_DISPLAY, "CMD_TOGGLE_KEYTEXT_DISPLAY.bmp")

        ' Placeholder members get OT_DUMMY.bmp, so every enum value has an image and the list
        ' indices stay contiguous.
        AddImageToImageList(BExImage.CMD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CMD_ENUM_10, "OT_DUMMY.bmp")

        'Object Types
        AddImageToImageList(BExImage.OT_DUMMY, "OT_DUMMY.bmp")

        ' The upper-case extension is kept on purpose. Resource lookup is case sensitive, so the
        ' name must match the embedded resource exactly.
        AddImageToImageList(BExImage.OT_EXCEL_WORKSHEET, "OT_EXCEL_WORKSHEET.BMP")
        AddImageToImageList(BExImage.OT_FOLDER, "OT_FOLDER.bmp")
        AddImageToImageList(BExImage.OT_FOLDER_DUMMY, "OT_FOLDER_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_FOLDER_INFOAREA, "OT_FOLDER_INFOAREA.bmp")
        AddImageToImageList(BExImage.OT_FOLDER_INFOCUBE, "OT_FOLDER_INFOCUBE.bmp")
        AddImageToImageList(BExImage.OT_FOLDER_QUERY, "OT_FOLDER_QUERY.bmp")
        AddImageToImageList(BExImage.OT_INFOAREA, "OT_INFOAREA.bmp")
        AddImageToImageList(BExImage.OT_INFOCUBE, "OT_INFOCUBE.bmp")
        AddImageToImageList(BExImage.OT_INFOSET, "OT_INFOSET.bmp")
        AddImageToImageList(BExImage.OT_MULTIPROV, "OT_MULTIPROV.bmp")
        AddImageToImageList(BExImage.OT_PLANNING_FUNCTION, "OT_PLANNING_FUNCTION.bmp")
        AddImageToImageList(BExImage.OT_PLANNING_SEQUENCE, "OT_PLANNING_SEQUENCE.bmp")
        AddImageToImageList(BExImage.OT_QUERY, "OT_QUERY.bmp")
        AddImageToImageList(BExImage.OT_QUERYVIEW, "OT_QUERYVIEW.bmp")
        AddImageToImageList(BExImage.OT_REPORT, "OT_REPORT.bmp")
        AddImageToImageList(BExImage.OT_VARIABLE, "OT_VARIABLE.bmp")
        AddImageToImageList(BExImage.OT_WEBITEM, "OT_WEBITEM.bmp")
        AddImageToImageList(BExImage.OT_WEBTEMPLATE, "OT_WEBTEMPLATE.bmp")

        AddImageToImageList(BExImage.OT_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OT_ENUM_10, "OT_DUMMY.bmp")


        'Process Images
        AddImageToImageList(BExImage.SM_ABORT, "SM_ABORT.bmp")
        AddImageToImageList(BExImage.SM_ERROR, "SM_ERROR.bmp")
        AddImageToImageList(BExImage.SM_INFORMATION, "SM_INFORMATION.bmp")
        AddImageToImageList(BExImage.SM_LOADING, "SM_LOADING.bmp")
        AddImageToImageList(BExImage.SM_WARNING, "SM_WARNING.bmp")

        AddImageToImageList(BExImage.SM_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SM_ENUM_10, "OT_DUMMY.bmp")

        'Selection Types
        AddImageToImageList(BExImage.ST_INTERVAL_FIX_EQ_EX, "ST_INTERVAL_FIX_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_INTERVAL_FIX_EQ_IN, "ST_INTERVAL_FIX_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_INTERVAL_VAR_EQ_EX, "ST_INTERVAL_VAR_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_INTERVAL_VAR_EQ_IN, "ST_INTERVAL_VAR_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_NODE_FIX_EQ_EX, "ST_NODE_FIX_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_NODE_FIX_EQ_IN, "ST_NODE_FIX_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_NODE_VAR_EQ_EX, "ST_NODE_VAR_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_NODE_VAR_EQ_IN, "ST_NODE_VAR_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_EQ_EX, "ST_VALUE_FIX_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_EQ_IN, "ST_VALUE_FIX_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_GE_IN, "ST_VALUE_FIX_GE_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_GT_IN, "ST_VALUE_FIX_GT_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_LE_IN, "ST_VALUE_FIX_LE_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_FIX_LT_IN, "ST_VALUE_FIX_LT_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_EQ_EX, "ST_VALUE_VAR_EQ_EX.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_EQ_IN, "ST_VALUE_VAR_EQ_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_GE_IN, "ST_VALUE_VAR_GE_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_GT_IN, "ST_VALUE_VAR_GT_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_LE_IN, "ST_VALUE_VAR_LE_IN.bmp")
        AddImageToImageList(BExImage.ST_VALUE_VAR_LT_IN, "ST_VALUE_VAR_LT_IN.bmp")

        AddImageToImageList(BExImage.ST_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ST_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar Standard
        AddImageToImageList(BExImage.TLB_STD_CHECK, "TLB_STD_CHECK.bmp")
        AddImageToImageList(BExImage.TLB_STD_COPY, "TLB_STD_COPY.bmp")
        AddImageToImageList(BExImage.TLB_STD_CUT, "TLB_STD_CUT.bmp")
        AddImageToImageList(BExImage.TLB_STD_DELETE, "TLB_STD_DELETE.bmp")
        AddImageToImageList(BExImage.TLB_STD_EXECWEB, "TLB_STD_EXECWEB.bmp")
        AddImageToImageList(BExImage.TLB_STD_NEW, "TLB_STD_NEW.bmp")
        AddImageToImageList(BExImage.TLB_STD_OPEN, "TLB_STD_OPEN.bmp")
        AddImageToImageList(BExImage.TLB_STD_PASTE, "TLB_STD_PASTE.bmp")
        AddImageToImageList(BExImage.TLB_STD_REDO, "TLB_STD_REDO.bmp")
        AddImageToImageList(BExImage.TLB_STD_SAVE, "TLB_STD_SAVE.bmp")
        AddImageToImageList(BExImage.TLB_STD_SAVE_AS, "TLB_STD_SAVE_AS.bmp")
        AddImageToImageList(BExImage.TLB_STD_UNDO, "TLB_STD_UNDO.bmp")

        AddImageToImageList(BExImage.TLB_STD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_STD_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar Formatting
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_BOTTOM, "TLB_FMT_ALIGN_BOTTOM.bmp")
        ' The formatting members are registered here roughly alphabetically, unlike their
        ' declaration order. The result is the same, because the SortedList keys by value and the
        ' constructor copies in key order.
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_CENTER, "TLB_FMT_ALIGN_CENTER.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_LEFT, "TLB_FMT_ALIGN_LEFT.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_RIGHT, "TLB_FMT_ALIGN_RIGHT.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_TOP, "TLB_FMT_ALIGN_TOP.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ALIGN_VCENTER, "TLB_FMT_ALIGN_VCENTER.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BOLD, "TLB_FMT_BOLD.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_BOTTOM, "TLB_FMT_BORDER_BOTTOM.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_INSIDE, "TLB_FMT_BORDER_INSIDE.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_LEFT, "TLB_FMT_BORDER_LEFT.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_NONE, "TLB_FMT_BORDER_NONE.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_OUTSIDE, "TLB_FMT_BORDER_OUTSIDE.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_RIGHT, "TLB_FMT_BORDER_RIGHT.bmp")
        AddImageToImageList(BExImage.TLB_FMT_BORDER_TOP, "TLB_FMT_BORDER_TOP.bmp")
        AddImageToImageList(BExImage.TLB_FMT_FONT_COLOR, "TLB_FMT_FONT_COLOR.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ITALIC, "TLB_FMT_ITALIC.bmp")
        AddImageToImageList(BExImage.TLB_FMT_MERGE, "TLB_FMT_MERGE.bmp")
        AddImageToImageList(BExImage.TLB_FMT_TRANSFER_FORMAT, "TLB_FMT_TRANSFER_FORMAT.bmp")
        AddImageToImageList(BExImage.TLB_FMT_UNDERLINE, "TLB_FMT_UNDERLINE.bmp")
        AddImageToImageList(BExImage.TLB_FMT_FILL_COLOR, "TLB_FMT_FILL_COLOR.bmp")

        AddImageToImageList(BExImage.TLB_FMT_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_FMT_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar Object Services Dialog
        AddImageToImageList(BExImage.TLB_OSD_ADD_TO_FAVOS, "TLB_OSD_ADD_TO_FAVOS.bmp")
        AddImageToImageList(BExImage.TLB_OSD_CREATE_FOLDER, "TLB_OSD_CREATE_FOLDER.bmp")
        AddImageToImageList(BExImage.TLB_OSD_FOLDER_UP, "TLB_OSD_FOLDER_UP.bmp")
        AddImageToImageList(BExImage.TLB_OSD_TOGGLE_VIEWS, "TLB_OSD_TOGGLE_VIEWS.bmp")
        AddImageToImageList(BExImage.TLB_OSD_VIEW_DETAILS, "TLB_OSD_VIEW_DETAILS.bmp")
        AddImageToImageList(BExImage.TLB_OSD_VIEW_LIST, "TLB_OSD_VIEW_LIST.bmp")
        AddImageToImageList(BExImage.TLB_OSD_VIEW_PROPERTIES, "TLB_OSD_VIEW_PROPERTIES.bmp")

        AddImageToImageList(BExImage.TLB_OSD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_OSD_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar Query Designer View
        AddImageToImageList(BExImage.TLB_QDV_CELLS, "TLB_QDV_CELLS.bmp")
        AddImageToImageList(BExImage.TLB_QDV_CONDITIONS, "TLB_QDV_CONDITIONS.bmp")
        AddImageToImageList(BExImage.TLB_QDV_DOCUMENTS, "TLB_QDV_DOCUMENTS.bmp")
        AddImageToImageList(BExImage.TLB_QDV_EXCEPTIONS, "TLB_QDV_EXCEPTIONS.bmp")
        AddImageToImageList(BExImage.TLB_QDV_FILTER, "TLB_QDV_FILTER.bmp")
        AddImageToImageList(BExImage.TLB_QDV_INFOCUBE, "TLB_QDV_INFOCUBE.bmp")
        AddImageToImageList(BExImage.TLB_QDV_MESSAGES, "TLB_QDV_MESSAGES.bmp")
        AddImageToImageList(BExImage.TLB_QDV_PIVOT_VIEW, "TLB_QDV_PIVOT_VIEW.bmp")
        AddImageToImageList(BExImage.TLB_QDV_PROPERTIES, "TLB_QDV_PROPERTIES.bmp")
        AddImageToImageList(BExImage.TLB_QDV_QUERY_PROPS, "TLB_QDV_QUERY_PROPS.bmp")
        AddImageToImageList(BExImage.TLB_QDV_REFERENCE_LIST, "TLB_QDV_REFERENCE_LIST.bmp")
        AddImageToImageList(BExImage.TLB_QDV_SEARCH_RESULT, "TLB_QDV_SEARCH_RESULT.bmp")
        AddImageToImageList(BExImage.TLB_QDV_TABULAR_VIEW, "TLB_QDV_TABULAR_VIEW.bmp")
        AddImageToImageList(BExImage.TLB_QDV_TASKS, "TLB_QDV_TASKS.bmp")

        AddImageToImageList(BExImage.TLB_QDV_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_QDV_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar Report Designer
        AddImageToImageList(BExImage.TLB_RD_ALIGN_COLUMNS, "RD_ALIGN_COLUMNS.gif")
        AddImageToImageList(BExImage.TLB_RD_FORMAT_BRUSH, "RD_FORMAT_BRUSH.bmp")
        AddImageToImageList(BExImage.TLB_RD_INSERT_SECTION, "RD_INSERT_SECTION.gif")
        ' CMD_PRINT_PREVIEW.bmp is loaded for TLB_RD_PRINT_PREVIEW here and again for XLA_PDF
        ' further down. The two members get separately decoded images of the same file.
        AddImageToImageList(BExImage.TLB_RD_PRINT_PREVIEW, "CMD_PRINT_PREVIEW.bmp")

        AddImageToImageList(BExImage.TLB_RD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_RD_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Toolbar WAD
        AddImageToImageList(BExImage.TLB_WAD_ANYTAG, "WAD_CORR_FMT.bmp")
        ' The TLB_WAD tag members all load WAD_CORR_FMT.bmp, the same file that TLB_WAD_CORR_FMT
        ' registers below.
        AddImageToImageList(BExImage.TLB_WAD_DIV, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_HTMLTABLE, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_HYPLINK, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_IMAGE, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_LANGDEPTEXT, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_SPAN, "WAD_CORR_FMT.bmp")

        ' These ten placeholders are registered between the tag members and TLB_WAD_CORR_FMT,
        ' matching their declared position. Moving the calls would change nothing; moving the enum
        ' members would.
        AddImageToImageList(BExImage.TLB_WAD_ENUM_11, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_12, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_13, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_14, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_15, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_16, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_17, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_18, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_19, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_20, "OT_DUMMY.bmp")

        AddImageToImageList(BExImage.TLB_WAD_CORR_FMT, "WAD_CORR_FMT.bmp")
        AddImageToImageList(BExImage.TLB_WAD_TXT_BACKGRD, "WAD_TXT_BACKGRD.bmp")
        AddImageToImageList(BExImage.TLB_WAD_VALIDATE_SERV, "WAD_VALIDATE_SERV.bmp")
        ' TLB_WAD_VERIFY reuses TLB_STD_CHECK.bmp, so its FileName is the toolbar file's name.
        AddImageToImageList(BExImage.TLB_WAD_VERIFY, "TLB_STD_CHECK.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TLB_WAD_ENUM_10, "OT_DUMMY.bmp")

        'Uniform Object Services Views
        AddImageToImageList(BExImage.OS_OBJVIEW_FAVOS, "OS_OBJVIEW_FAVOS.bmp")
        AddImageToImageList(BExImage.OS_OBJVIEW_FOLDER, "OS_OBJVIEW_FOLDER.bmp")
        AddImageToImageList(BExImage.OS_OBJVIEW_HISTORY, "OS_OBJVIEW_HISTORY.bmp")
        AddImageToImageList(BExImage.OS_OBJVIEW_INFOAREA, "OS_OBJVIEW_INFOAREA.bmp")
        AddImageToImageList(BExImage.OS_OBJVIEW_ROLES, "OS_OBJVIEW_ROLES.bmp")
        AddImageToImageList(BExImage.OS_OBJVIEW_SEARCH, "OS_OBJVIEW_SEARCH.bmp")
        AddImageToImageList(BExImage.OS_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OS_ENUM_10, "OT_DUMMY.bmp")

        'Selection Dialog
        AddImageToImageList(BExImage.SEL_EXCLUDE, "SEL_EXCLUDE.bmp")
        AddImageToImageList(BExImage.SEL_INCLUDE, "SEL_INCLUDE.bmp")
        AddImageToImageList(BExImage.SEL_VAROFFSET, "SEL_VAROFFSET.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SEL_ENUM_10, "OT_DUMMY.bmp")

        'Query Designer Images
        AddImageToImageList(BExImage.QD_ALERT, "QD_ALERT.bmp")
        AddImageToImageList(BExImage.QD_BIW_REF_STRUCTURE, "QD_BIW_REF_STRUCTURE.bmp")
        AddImageToImageList(BExImage.QD_CHARACTERISTICS_ACT, "QD_CHARACTERISTICS_ACT.bmp")
        AddImageToImageList(BExImage.QD_CHARACTERISTICS_FML, "QD_CHARACTERISTICS_FML.bmp")
        AddImageToImageList(BExImage.QD_CHARACTERISTICS_HIER, "QD_CHARACTERISTICS_HIER.bmp")
        AddImageToImageList(BExImage.QD_CHARACTERISTICS_INA, "QD_CHARACTERISTICS_INA.bmp")
        AddImageToImageList(BExImage.QD_CHECK, "TLB_STD_CHECK.bmp")
        AddImageToImageList(BExImage.QD_CLOSED_FOLDER, "QD_CLOSED_FOLDER.bmp")
        AddImageToImageList(BExImage.QD_DATA_AREA_COLLAPSE, "QD_DATA_AREA_COLLAPSE.bmp")
        AddImageToImageList(BExImage.QD_DATA_AREA_EXPAND, "QD_DATA_AREA_EXPAND.bmp")
        AddImageToImageList(BExImage.QD_DESELECT_ALL, "QD_DESELECT_ALL.bmp")
        AddImageToImageList(BExImage.QD_DIALOGHELPACTIV, "QD_DIALOGHELPACTIV.bmp")
        AddImageToImageList(BExImage.QD_DIMENSION, "QD_DIMENSION.bmp")
        AddImageToImageList(BExImage.QD_DISPLAY, "QD_DISPLAY.bmp")
        AddImageToImageList(BExImage.QD_ELEMENT, "QD_ELEMENT.bmp")
        AddImageToImageList(BExImage.QD_EQUAL, "QD_EQUAL.bmp")
        AddImageToImageList(BExImage.QD_INSERT_FAVORITES, "QD_INSERT_FAVORITES.bmp")
        AddImageToImageList(BExImage.QD_IO_ATTRIBUTE, "QD_IO_ATTRIBUTE.bmp")
        AddImageToImageList(BExImage.QD_IO_PREDEFINED_VALUE, "QD_IO_PREDEFINED_VALUE.bmp")
        AddImageToImageList(BExImage.QD_KEYFIGURE_ACT, "QD_KEYFIGURE_ACT.bmp")
        AddImageToImageList(BExImage.QD_KEYFIGURE_FML, "QD_KEYFIGURE_FML.bmp")
        AddImageToImageList(BExImage.QD_KEYFIGURE_INA, "QD_KEYFIGURE_INA.bmp")
        AddImageToImageList(BExImage.QD_NEXT_OBJECT, "QD_NEXT_OBJECT.bmp")
        AddImageToImageList(BExImage.QD_NEXT_PAGE, "QD_NEXT_PAGE.bmp")
        AddImageToImageList(BExImage.QD_OPEN_FOLDER, "QD_OPEN_FOLDER.bmp")
        AddImageToImageList(BExImage.QD_OTHER_OBJECT, "QD_OTHER_OBJECT.bmp")
        AddImageToImageList(BExImage.QD_POSITION_HR, "QD_POSITION_HR.bmp")
        AddImageToImageList(BExImage.QD_RANKING, "QD_RANKING.bmp")
        AddImageToImageList(BExImage.QD_SAP, "QD_SAP.bmp")
        AddImageToImageList(BExImage.QD_STRUCTURE, "QD_STRUCTURE.bmp")
        AddImageToImageList(BExImage.QD_SYSTEM_CANCEL, "QD_SYSTEM_CANCEL.bmp")
        AddImageToImageList(BExImage.QD_SYSTEM_OKAY, "QD_SYSTEM_OKAY.bmp")
        AddImageToImageList(BExImage.QD_SYSTEM_USER_MENU, "QD_SYSTEM_USER_MENU.bmp")
        AddImageToImageList(BExImage.QD_TOGGLE_DISPLAY_CHANGE, "QD_TOGGLE_DISPLAY_CHANGE.bmp")
        AddImageToImageList(BExImage.QD_TOOLS, "QD_TOOLS.bmp")
        AddImageToImageList(BExImage.QD_VARIABLE, "QD_VARIABLE.bmp")

        AddImageToImageList(BExImage.QD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.QD_ENUM_10, "OT_DUMMY.bmp")


        'XLA Images
        AddImageToImageList(BExImage.XLA_Abort, "SM_ABORT.bmp")
        ' XLA_Abort above and XLA_About here load SM_ABORT.bmp and CMD_HELP.bmp. FileName
        ' therefore returns those names for the XLA members, not names beginning with XLA.
        AddImageToImageList(BExImage.XLA_About, "CMD_HELP.bmp")
        AddImageToImageList(BExImage.XLA_AnalysisGrid, "i_analysis.bmp")

        AddImageToImageList(BExImage.XLA_BottomActive, "BottomActive.gif")
        AddImageToImageList(BExImage.XLA_BottomInactive, "BottomInactive.gif")
        AddImageToImageList(BExImage.XLA_Button, "button_group_prev.gif")
        AddImageToImageList(BExImage.XLA_ButtonIcon, "i_button.bmp")
        AddImageToImageList(BExImage.XLA_CheckBox, "Checkboxgroup_prev.gif")
        AddImageToImageList(BExImage.XLA_CheckBoxIcon, "i_checkbox.bmp")
        AddImageToImageList(BExImage.XLA_Collapsed, "Collapsed.gif")
        AddImageToImageList(BExImage.XLA_Condition, "ConditionList_prev.gif")
        ' XLA_Connected is registered before XLA_ConditionIcon, although the enum declares
        ' XLA_ConditionIcon first. The same swap occurs for XLA_Disconnected and XLA_DesignMode;
        ' the sorted keys restore declaration order.
        AddImageToImageList(BExImage.XLA_Connected, "connected.bmp")
        AddImageToImageList(BExImage.XLA_ConditionIcon, "i_conditions.bmp")
        AddImageToImageList(BExImage.XLA_Delete, "CMD_DELETE.bmp")
        AddImageToImageList(BExImage.XLA_Disconnected, "disconnected.bmp")
        AddImageToImageList(BExImage.XLA_DesignMode, "design_mode.bmp")
        AddImageToImageList(BExImage.XLA_Document, "Document.gif")
        AddImageToImageList(BExImage.XLA_Down, "arrow_down.gif")
        AddImageToImageList(BExImage.XLA_DownActive, "DownActive.gif")
        AddImageToImageList(BExImage.XLA_DownInactive, "DownInactive.gif")
        AddImageToImageList(BExImage.XLA_DrillCol, "DrillCol.gif")
        AddImageToImageList(BExImage.XLA_DrillRow, "DrillRow.gif")
        AddImageToImageList(BExImage.XLA_DropDownBox, "dropdown_prev.gif")
        AddImageToImageList(BExImage.XLA_DropDownBoxIcon, "i_ddown.bmp")

        AddImageToImageList(BExImage.XLA_Error, "SM_ERROR.bmp")
        AddImageToImageList(BExImage.XLA_ExceptionIcon, "i_exceptions.bmp")
        AddImageToImageList(BExImage.XLA_Exceptions, "ExceptionList_prev.gif")
        AddImageToImageList(BExImage.XLA_Expanded, "Expanded.gif")

        AddImageToImageList(BExImage.XLA_Filter, "filter_prev.gif")
        AddImageToImageList(BExImage.XLA_FilterIcon, "i_filter.bmp")
        AddImageToImageList(BExImage.XLA_Grid, "analysis_prev.gif")
        AddImageToImageList(BExImage.XLA_IconWizard, "ICON_WIZARD.gif")
        AddImageToImageList(BExImage.XLA_IconWorkingPlan, "ICON_WORKING_PLAN.gif")

        AddImageToImageList(BExImage.XLA_Info, "SM_INFORMATION.bmp")
        AddImageToImageList(BExImage.XLA_InfoProvider, "OT_INFOCUBE.bmp")

        AddImageToImageList(BExImage.XLA_Left, "arrow_left.gif")
        AddImageToImageList(BExImage.XLA_LeftActive, "LeftActive.gif")
        AddImageToImageList(BExImage.XLA_LeftBorderActive, "LeftBorderActive.gif")
        AddImageToImageList(BExImage.XLA_LeftBorderInactive, "LeftBorderInactive.gif")

        AddImageToImageList(BExImage.XLA_MessageList, "messagelist_prev.gif")
        AddImageToImageList(BExImage.XLA_MessageListIcon, "i_messages.bmp")

        AddImageToImageList(BExImage.XLA_NavBlock, "NavBlock_prev.gif")
        AddImageToImageList(BExImage.XLA_NavBlockIcon, "i_navpanel.bmp")

        AddImageToImageList(BExImage.XLA_OpenIcon, "open.bmp")

        AddImageToImageList(BExImage.XLA_PageBottom, "page_bottom.GIF")
        AddImageToImageList(BExImage.XLA_PageBottomDisabled, "page_bottom_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageDown, "page_down.GIF")
        AddImageToImageList(BExImage.XLA_PageDownDisabled, "page_down_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageLeft, "page_left.GIF")
        AddImageToImageList(BExImage.XLA_PageLeftDisabled, "page_left_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageLeftMost, "page_leftmost.GIF")
        AddImageToImageList(BExImage.XLA_PageLeftMostDisabled, "page_leftmost_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageRight, "page_right.GIF")
        AddImageToImageList(BExImage.XLA_PageRightDisabled, "page_right_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageRightMost, "page_rightmost.GIF")
        AddImageToImageList(BExImage.XLA_PageRightMostDisabled, "page_rightmost_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageTop, "page_top.GIF")
        AddImageToImageList(BExImage.XLA_PageTopDisabled, "page_top_disabled.GIF")
        AddImageToImageList(BExImage.XLA_PageUp, "page_up.GIF")
        AddImageToImageList(BExImage.XLA_PageUpDisabled, "page_up_disabled.GIF")

        ' XLA_PDF loads the same print preview file as TLB_RD_PRINT_PREVIEW, so both members show
        ' the same picture at different indices.
        AddImageToImageList(BExImage.XLA_PDF, "CMD_PRINT_PREVIEW.bmp")

        AddImageToImageList(BExImage.XLA_QueryIcon, "QueryIcon.bmp")

        AddImageToImageList(BExImage.XLA_RadioButton, "radiobutton_prev.gif")
        AddImageToImageList(BExImage.XLA_RadioButtonIcon, "i_radiogrp.bmp")
        AddImageToImageList(BExImage.XLA_Refresh, "CMD_REFRESH.bmp")
        AddImageToImageList(BExImage.XLA_RemoveDrillDown, "RemoveDrillDownd.gif")
        AddImageToImageList(BExImage.XLA_Right, "arrow_right.gif")
        AddImageToImageList(BExImage.XLA_RightActive, "RightActive.gif")
        AddImageToImageList(BExImage.XLA_RightBorderActive, "RightBorderActive.gif")
        AddImageToImageList(BExImage.XLA_RightBorderInactive, "RightBorderInactiv.gif")

        AddImageToImageList(BExImage.XLA_Save, "save_16.bmp")
        AddImageToImageList(BExImage.XLA_SaveAs, "save_as_16.bmp")

        AddImageToImageList(BExImage.XLA_Settings, "settings.bmp")
        AddImageToImageList(BExImage.XLA_SortAscending, "SortAscending.gif")
        AddImageToImageList(BExImage.XLA_SortDescending, "SortDescending.gif")
        AddImageToImageList(BExImage.XLA_TextElements, "infofield_prev.gif")
        AddImageToImageList(BExImage.XLA_TextElementsIcon, "i_text.bmp")
        AddImageToImageList(BExImage.XLA_ToggleActive, "ToggleActive.gif")
        AddImageToImageList(BExImage.XLA_TopActive, "TopActive.gif")
        AddImageToImageList(BExImage.XLA_TopInactive, "TopInactive.gif")
        AddImageToImageList(BExImage.XLA_ToolsIcon, "tools.bmp")
        AddImageToImageList(BExImage.XLA_Up, "arrow_up.gif")
        AddImageToImageList(BExImage.XLA_UpActive, "UpActive.gif")
        AddImageToImageList(BExImage.XLA_UpInactive, "UpInactive.gif")

        AddImageToImageList(BExImage.XLA_View, "View.gif")

        AddImageToImageList(BExImage.XLA_Warning, "SM_WARNING.bmp")
        AddImageToImageList(BExImage.XLA_VariableValues, "show_var_screen.bmp")
        AddImageToImageList(BExImage.XLA_WorkbookIcon, "WorkbookIcon.bmp")

        AddImageToImageList(BExImage.XLA_NewWorkbook, "New.gif")
        AddImageToImageList(BExImage.XLA_NEW, "TLB_STD_NEW.bmp")
        AddImageToImageList(BExImage.XLA_RENAME, "CMD_RENAME.gif")
        AddImageToImageList(BExImage.XLA_Toggle_Tech, "CMD_TOGGLE_KEYTEXT_DISPLAY.bmp")

        AddImageToImageList(BExImage.XLA_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.XLA_ENUM_10, "OT_DUMMY.bmp")

        'Report Designer Images
        AddImageToImageList(BExImage.RD_BLOCK, "RD_BLOCK.gif")
        AddImageToImageList(BExImage.RD_CELL, "RD_CELL.gif")
        AddImageToImageList(BExImage.RD_CUSTOMTEXT, "RD_CUSTOMTEXT.gif")
        AddImageToImageList(BExImage.RD_GROUP_DETAIL, "RD_GROUP_DETAIL.bmp")
        AddImageToImageList(BExImage.RD_GROUP_FOOT, "RD_GROUP_FOOT.bmp")
        AddImageToImageList(BExImage.RD_GROUP_HEAD, "RD_GROUP_HEAD.bmp")
        AddImageToImageList(BExImage.RD_GROUP_LEVEL, "RD_GROUP_LEVEL.bmp")
        AddImageToImageList(BExImage.RD_PAGEFOOTER, "RD_PAGEFOOTER.gif")
        AddImageToImageList(BExImage.RD_PAGEHEADER, "RD_PAGEHEADER.gif")
        AddImageToImageList(BExImage.RD_QUERYFIELD, "RD_QUERYFIELD.gif")
        AddImageToImageList(BExImage.RD_ROW, "RD_ROW.gif")
        AddImageToImageList(BExImage.RD_ROWPATTERN, "RD_ROWPATTERN.gif")

        AddImageToImageList(BExImage.RD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.RD_ENUM_10, "OT_DUMMY.bmp")

        'WAD Images
        AddImageToImageList(BExImage.WAD_ADD_LINE, "WAD_ADD_LINE.gif")
        AddImageToImageList(BExImage.WAD_DATAPROV, "WAD_DATAPROV.gif")
        AddImageToImageList(BExImage.WAD_DELETE_LINE, "WAD_DELETE_LINE.gif")
        AddImageToImageList(BExImage.WAD_HELP, "CMD_HELP.bmp")
        AddImageToImageList(BExImage.WAD_LAYOUT, "WAD_LAYOUT.BMP")
        AddImageToImageList(BExImage.WAD_NEW_DATAPROV, "WAD_NEW_DATAPROV.gif")
        AddImageToImageList(BExImage.WAD_OVERVIEW, "WAD_OVERVIEW.gif")
        AddImageToImageList(BExImage.WAD_RENAME, "CMD_RENAME.gif")
        AddImageToImageList(BExImage.WAD_SAVE, "TLB_STD_SAVE.bmp")
        AddImageToImageList(BExImage.WAD_SAVE_AS, "TLB_STD_SAVE_AS.bmp")
        AddImageToImageList(BExImage.WAD_WEBTEMPLATE, "WAD_WEBTEMPLATE.gif")
        AddImageToImageList(BExImage.WAD_XMLVIEW, "WAD_XMLVIEW.gif")


        AddImageToImageList(BExImage.WAD_ENUM_1, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_2, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_3, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_4, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_5, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_6, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_7, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_8, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_9, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.WAD_ENUM_10, "OT_DUMMY.bmp")
        ' Registration of the trailing blank-placeholder members begins here. All load
        ' OT_DUMMY.bmp, and their order relative to the AddEstimatedPlaning calls below does not
        ' matter.
        AddImageToImageList(BExImage.B_ImgTx_P01_RadioButtons, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ButtonTemplate, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.CBDrillDownDefault, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.DesignFilter, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.DesignShapeConditionFg, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.DesignShapeFilters, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.DesignShapeGrid, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Exceptions_32_16, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Hierarchy_Name_Template, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.IMAGE_335, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.MessageBad, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.MessageBusy, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.MessageGood, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.MessageInfo, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NavigationBlockDrill, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NavigationBlockDrillColumns, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.NavigationBlockDrillRows, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.UndoFilter, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.exception_16_16, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AddEstimatedPlaning, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemButton, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemCheckboxGroup, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemDropdowbox, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemFilter, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemGrid, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemListofConditions, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemListofExceptions, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemNavigationPane, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemRadioButtonGroup, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.AnalysisItemTextElement, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ABOUT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ABOUT_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_COLUMN, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_FREE_CHARACTERISTIC, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_OBJECT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_OBJECT_BUTTON, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_ONE_CELL, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_ROW, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_TO_FAVORITES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_TO_FAVORITES_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ADD_TO_FAVORITES_BUTTON, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ALERT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ANALYSIS_AXIS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ASSIGN_MACRO, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_BOOKMARK, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_BOOKMARK_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_CALCULATED_KEY_FIGURE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_CAMERA, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_CHARTS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DECREASE_DECIMAL_PLACES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DECREASING, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DELETE_COLUMN, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DELETE_FREE_CHARACTERISTIC, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DELETE_ONE_CELL, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DELETE_ROW, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DESTINATION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DESTINATION_DELETE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DESTINATION_EDIT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DESTINATION_SAVE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DESTINATION_SWITCH_ON, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_DIR_OPEN, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EDIT_CONDITION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EDIT_EXCEPTION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EDIT_FAVORITES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EDIT_FAVORITES_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ENVIRONMENT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ENVIRONMENT_DATA_PROVIDER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ENVIRONMENT_DATETIME, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ENVIRONMENT_LANGUAGE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_ENVIRONMENT_USER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EQUAL, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_EXCEPTION_DESIGNER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_FAVORITES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_FILTER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_FILTER_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_FILTER_LOCALFORMULA, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_FORMULA_VARIABLE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_GENERAL_INFORMATION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_HOTSPOT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_INCREASE_DECIMAL_PLACES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_INCREASING, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_INTERFACES, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_KEY_FIGURE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_LEGEND, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_MACRO_MANAGER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_MAPS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_MODIFIED, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_MOVE_DOWN, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_MOVE_UP, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_NAVIGATION_PANEL, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_NO_ALERT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_NOTE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_NOTE_ADD, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_NOTE_EDIT, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_OPEN_WORKBOOK, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_OPEN_WORKBOOK_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_OPTIONS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_OPTIONS_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_OPTIONS_OPTION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_PUBLISH, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_REFRESH, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SETMUSTSELECTIONS_BUTTON, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SETTINGS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SETTINGS_BIG, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWCONDITIONS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWDESIGNMODE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWEXCEPTION, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWLAYOUT_HIERARCHY, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWLAYOUT_HIERARCHY_NESTED, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWLAYOUT_NESTED, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SHOWLAYOUT_TREE, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SORT_ASCENDING, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_SORT_DESCENDING, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_TEXTELEMENT_DESIGNER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_USER_SETTINGS, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.BEX_VARIABLE_DESIGNER, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Communication, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ConfigurationWindow, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Data, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Docu, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Document, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.dsicon, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.dsicondesc, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.FileOpen, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.FileSave, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.FileSaveAs, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.ImportRefresh, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.MessageBar, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.Open, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OpenQuery, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.OpenQueryNewQuery, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.SelectionMode, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TreeItem, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.TreeItemText, "OT_DUMMY.bmp")
        AddImageToImageList(BExImage.View, "OT_DUMMY.bmp")
        ' This is the last image registration. Nothing after it depends on call order; only the
        ' set of keys added matters to the copy step in the shared constructor.
        AddImageToImageList(BExImage.WWWRemote, "OT_DUMMY.bmp")


    End Sub

    ''' <summary>
    ''' Registration order does not matter, because cursors are looked up by key rather than by
    ''' position. A member left out here makes the Cursor property return Nothing for it.
    ''' </summary>
    Private Shared Sub FillCursorList()
        ' The cursors load .CUR resources, and Cursor(Stream) expects cursor-format data. A
        ' resource in another format registered here would make the Cursor constructor throw,
        ' which aborts the shared constructor.
        AddCursorToCursorList(BExCursor.XLA_Drop, "Drop.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropDrillRow, "DropDrillRow.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropDrillCol, "DropDrillCol.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropFilter, "DropFilter.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropRemoveDrillDown, "DropRemoveDrill.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropExchange, "DropExchange.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropFilterExclude, "DropFilterExclude.CUR")
        AddCursorToCursorList(BExCursor.XLA_DropPlace, "DropPlace.CUR")
        ' Resource names need not follow the enum names: XLA_NoDrop loads NoDropII.CUR, and
        ' XLA_DropRemoveDrillDown above loads DropRemoveDrill.CUR. Each string must match its
        ' embedded resource exactly.
        AddCursorToCursorList(BExCursor.XLA_NoDrop, "NoDropII.CUR")

    End Sub

    ''' <summary>
    ''' Runs once, on first use of any shared member. Field initializers such as psFileNames run
    ''' before this body. The SortedLists must exist before FillImageList, because
    ''' AddImageToImageList writes into them. Any exception thrown here, such as a missing resource,
    ''' surfaces as a TypeInitializationException, and the class then stays unusable for the rest of
    ''' the AppDomain.
    ''' </summary>
    Shared Sub New()
        ' A SortedList created without a comparer orders keys by their default comparison. For the
        ' Integer keys used here that is numeric order, so key 10 follows 9 and not 1, which the
        ' copy step below relies on.
        psOrderedSmallImageList = New SortedList
        psOrderedLargeImageList = New SortedList
        ' If any registration throws, none of the following lines run. Neither ImageList is
        ' created and no cursor is loaded.
        FillImageList()
        ' The ImageLists are created only after all images are decoded. AddImageToImageList
        ' touches only the sorted lists and psFileNames, so it never needs these lists.
        psSmallImageList = New ImageList
        ' Pixels of exactly this colour are drawn transparent. The bitmaps rely on it for their
        ' background.
        psSmallImageList.TransparentColor = Color.Fuchsia
        ' Size and transparency are set before any image is added, so every image is scaled to
        ' 16x16 as it is added.
        psSmallImageList.ImageSize = New Size(16, 16)
        ' The large list gets its own ImageSize and TransparentColor, set before its images are
        ' added in the loop below.
        psLargeImageList = New ImageList
        ' The same decoded images go into this list and are scaled to 32x32, except members
        ' registered with a separate large file.
        psLargeImageList.ImageSize = New Size(32, 32)
        psLargeImageList.TransparentColor = Color.Fuchsia
        ' The cursor table must exist before FillCursorList runs, because AddCursorToCursorList
        ' adds to it.
        psCursorList = New Hashtable
        FillCursorList()
        Dim IImage As Image
        ' SortedList yields its values in ascending key order. Every BExImage value from 0 upward
        ' is added exactly once, so each image lands at the list index equal to its enum value.
        ' Example: NW_ENUM_5 is 8, so CMD_COLLAPSE is 9 and sits at SmallImageList.Images(9). If
        ' one value were skipped in FillImageList, every later image would shift down by one
        ' index.
        For Each IImage In psOrderedSmallImageList.Values
            ' Images.Add appends at the end, so each image's position is its place in the
            ' ascending key order. With keys 0 to n and no gaps, position and key match.
            psSmallImageList.Images.Add(IImage)
        Next
        ' The large list is filled from its own sorted list. A member registered with two files
        ' gets its large bitmap here and its small one above, and both lists end with the same
        ' count because each registration adds to both sorted lists.
        For Each IImage In psOrderedLargeImageList.Values
            psLargeImageList.Images.Add(IImage)
        Next
    End Sub


    ''' <summary>
    ''' Loads one embedded cursor and registers it under its BExCursor value. Hashtable.Add throws
    ''' on a duplicate key, so each cursor may be registered only once.
    ''' </summary>
    Private Shared Sub AddCursorToCursorList(ByVal iCursor As BExCursor, ByVal iName As String)
        Dim CurrentCursor As Cursor
        Dim CurrentStream As System.IO.Stream
        ' Resources are read from the assembly that contains this class, not from the caller's
        ' assembly, so every cursor file must be embedded alongside this code.
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' GetManifestResourceStream returns Nothing for an unknown name rather than throwing.
        ' Fetching the stream before the checks therefore only affects which of the two messages
        ' is raised.
        CurrentStream = Assembly.GetManifestResourceStream(iName)

        ' Same two-step check as for images. A missing name fails here; a listed resource that
        ' yields no stream fails below.
        If Assembly.GetManifestResourceInfo(iName) Is Nothing Then
            ' This is raised inside the shared constructor. The resource name in the message
            ' identifies which FillCursorList entry failed.
            Throw New Exception("Invalid Image (probably spelling mistake): " & iName)
        End If

        If CurrentStream Is Nothing Then
            Throw New Exception("Invalid Cursor  (probably corroput image file):  " & iName)
        End If

        ' The Cursor is built straight from the resource stream and reads it completely, so the
        ' stream is closed afterwards.
        Try
            ' If the data is not a valid cursor, the Cursor constructor throws. The Finally block
            ' still closes the stream, and the exception propagates to the shared constructor.
            CurrentCursor = New Cursor(CurrentStream)
        Finally
            CurrentStream.Close()
        End Try

        ' The key is stored as a boxed Integer, and the Cursor property looks it up with CInt as
        ' well. A boxed BExCursor key does not compare equal to a boxed Integer, so both sides
        ' must use the same key type or the lookup finds nothing.
        psCursorList.Add(CInt(iCursor), CurrentCursor)

    End Sub

    ''' <summary>
    ''' Throws on the first BExImage value with no entry in the small ordered list. The
    ''' index-equals-enum-value rule holds only when every value has an entry.
    ''' </summary>
    Private Shared Sub Check()
        ' Enum.GetValues also returns the alias members such as ScrollDown and Collapse. Each
        ' alias carries a value that its target registered, so aliases alone never trigger the
        ' exception.
        Dim ImageType As Type = GetType(BExImage)
        Dim lImageValue As Integer

        ' Enum.GetValues returns the values boxed as BExImage; each is converted to Integer to
        ' match the CInt keys of the sorted lists.
        For Each lImageValue In System.Enum.GetValues(ImageType)
            If Not psOrderedSmallImageList.Contains(lImageValue) Then
                ' The value is cast back to BExImage only to put a member name into the message.
                ' For a value shared with an alias, Enum.ToString may print either name.
                Throw New Exception(CType(lImageValue, BExImage).ToString() & " is not contained in the image list!")
            End If
        Next

        For Each lImageValue In System.Enum.GetValues(ImageType)
            If Not psOrderedSmallImageList.Contains(lImageValue) Then
                Throw New Exception(CType(lImageValue, BExImage).ToString & " is not contained in the image list!")
            End If
        Next

    End Sub

    ''' <summary>
    ''' The inline initializer runs before the Shared Sub New body, even though this field is
    ''' declared further down. The table therefore exists when FillImageList starts adding file
    ''' names.
    ''' </summary>
    Private Shared psFileNames As New Hashtable


    ''' <summary>
    ''' Loads one embedded image and records it for both sizes and for FileName. Duplicate
    ''' registration throws from SortedList.Add before the file name is stored.
    ''' </summary>
    Private Shared Sub AddImageToImageList(ByVal iImage As BExImage, ByVal iName As String)
        Dim CurrentImage As Image
        Dim CurrentStream As System.IO.Stream
        ' GetExecutingAssembly yields the assembly holding this code, so every image named in
        ' FillImageList must be embedded in that assembly.
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        CurrentStream = Assembly.GetManifestResourceStream(iName)

        ' The lookup uses the exact name given, and manifest resource names are case sensitive.
        ' The info check runs first, so a name with no matching resource reports as a spelling
        ' problem. The stream check below only fires when the resource is listed but no stream
        ' came back.
        If Assembly.GetManifestResourceInfo(iName) Is Nothing Then
            ' The exception leaves the shared constructor, so one bad name stops every image and
            ' every cursor from loading, not just this one.
            Throw New Exception("Invalid Image (probably spelling mistake): " & iName)
        End If

        If CurrentStream Is Nothing Then
            Throw New Exception("Invalid Image  (probably corroput image file):  " & iName)
        End If

        ' The stream is deliberately left open. An image built by Image.FromStream needs its
        ' source stream for as long as the image is in use.
        CurrentImage = System.Drawing.Image.FromStream(CurrentStream)

        ' Both sorted lists get the same Image instance. The large list therefore holds the small
        ' bitmap, which the 32x32 ImageList scales on Add. SortedList.Add throws ArgumentException
        ' if a BExImage value is added twice, so each value may appear only once in FillImageList.
        psOrderedSmallImageList.Add(CInt(iImage), CurrentImage)
        ' Adding the same key to both sorted lists keeps their counts equal. SmallImageList and
        ' LargeImageList therefore hold the same number of images, and a given index means the
        ' same member in each.
        psOrderedLargeImageList.Add(CInt(iImage), CurrentImage)
        ' This table is keyed by the boxed BExImage, not by CInt as the sorted lists are. FileName
        ' looks up with the enum value, so the two must keep the same key type.
        psFileNames.Add(iImage, iName)
    End Sub

    ''' <summary>
    ''' Variant with separate small and large files. Only the large file name is recorded, so
    ''' FileName, ImageStream and Image return the large version for this member.
    ''' </summary>
    Private Shared Sub AddImageToImageList(ByVal iImage As BExImage, ByVal iSmallName As String, ByVal iLargeName As String)
        Dim CurrentImage As Image
        Dim CurrentStream As System.IO.Stream
        Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

        ' Same resource checks as the single-file version, applied first to the small file and
        ' then, further down, to the large file.
        CurrentStream = Assembly.GetManifestResourceStream(iSmallName)

        If Assembly.GetManifestResourceInfo(iSmallName) Is Nothing Then
            Throw New Exception("Invalid Image (probably spelling mistake): " & iSmallName)
        End If

        If CurrentStream Is Nothing Then
            Throw New Exception("Invalid Image  (probably corroput image file):  " & iSmallName)
        End If

        CurrentImage = System.Drawing.Image.FromStream(CurrentStream)

        ' Only the small sorted list receives this first image. If the large file then fails, the
        ' small entry remains, but the exception still aborts the shared constructor, so the
        ' partial state is never read.
        psOrderedSmallImageList.Add(CInt(iImage), CurrentImage)

        ' This fetches the same executing assembly again, so the large file must also be a
        ' resource of this assembly.
        Assembly = System.Reflection.Assembly.GetExecutingAssembly

        CurrentStream = Assembly.GetManifestResourceStream(iLargeName)

        If Assembly.GetManifestResourceInfo(iLargeName) Is Nothing Then
            Throw New Exception("Invalid Image (probably spelling mistake): " & iLargeName)
        End If

        If CurrentStream Is Nothing Then
            Throw New Exception("Invalid Image  (probably corroput image file):  " & iLargeName)
        End If

        ' The large file is decoded separately. Unlike the single-file version, the two sorted
        ' lists hold different Image objects for this member.
        CurrentImage = System.Drawing.Image.FromStream(CurrentStream)

        ' The large image goes only to the large sorted list, under the same integer key as the
        ' small one, so both ImageLists keep this member at the same index.
        psOrderedLargeImageList.Add(CInt(iImage), CurrentImage)
        ' The large name overwrites nothing: psFileNames.Add throws if the member already has an
        ' entry.
        psFileNames.Add(iImage, iLargeName)
    End Sub

    ''' <summary>
    ''' Opens the resource recorded for the member. For members registered with two files, that is
    ''' the large file.
    ''' </summary>
    Public Shared ReadOnly Property ImageStream(ByVal iImage As BExImage) As System.IO.Stream
        Get
            ' An alias such as ScrollDown works here, because FileName finds the entry registered
            ' for the member it aliases. For a two-file member the stream is the large file's.
            Dim Assembly As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly

            ' Every call opens a new stream on the embedded resource; the caller owns it and
            ' should close it. FileName yields Nothing for a value that FillImageList never added,
            ' and GetManifestResourceStream rejects a Nothing name with an ArgumentNullException.
            Return Assembly.GetManifestResourceStream(FileName(iImage))
        End Get
    End Property

    ''' <summary>
    ''' Positions in this list equal CInt of the BExImage value. For example, a control can use
    ''' CInt(BExImage.CMD_DELETE), which is 10, as its image index.
    ''' </summary>
    Public Shared ReadOnly Property SmallImageList() As ImageList
        Get
            ' The one shared ImageList is returned, not a copy. Adding, removing or resizing
            ' images through it changes what every other user sees, and shifts indices away from
            ' the enum values.
            Return psSmallImageList
        End Get
    End Property

    ''' <summary>
    ''' Positions here match SmallImageList one for one, so the same CInt enum value selects the
    ''' 32x32 version of the same member.
    ''' </summary>
    Public Shared ReadOnly Property LargeImageList() As ImageList
        Get
            ' Shared instance, same rule as SmallImageList: changes through it reach every user
            ' and can break the index-equals-enum-value mapping.
            Return psLargeImageList

        End Get
    End Property

    ''' <summary>
    ''' This decodes from the resource named by FileName, so it reflects the registered file rather
    ''' than whatever the ImageLists hold. For two-file members that is the large file.
    ''' </summary>
    Public Shared ReadOnly Property Image(ByVal iImage As BExImage) As Image
        Get
            Dim CurrentStream As System.IO.Stream
            ' Any exception from ImageStream, such as the one raised for an unregistered value,
            ' passes through unchanged, because no check is made here before FromStream.
            CurrentStream = ImageStream(iImage)
            ' A new Image is decoded on every call. It is a separate object from the one held in
            ' the image lists, so the caller may dispose it without affecting them. The stream
            ' opened by ImageStream stays open for the image's lifetime.
            Return System.Drawing.Image.FromStream(CurrentStream)

        End Get
    End Property

    ''' <summary>
    ''' Returns the resource name recorded at registration, which is the large name where two were
    ''' given.
    ''' </summary>
    Public Shared ReadOnly Property FileName(ByVal iImage As BExImage) As String
        Get
            ' Hashtable returns Nothing for a missing key, so a value that was never registered
            ' yields Nothing here rather than an exception.
            Return CStr(psFileNames(iImage))
        End Get
    End Property

#End Region

#Region "Cursor Handling"

    ''' <summary>
    ''' Cursor lookup by enum value. The value is converted with CInt to match the Integer keys used
    ''' when the cursors were registered.
    ''' </summary>
    Public Shared ReadOnly Property Cursor(ByVal iIndex As BExCursor) As Cursor
        Get
            ' A missing key gives Nothing, not an exception. The same Cursor instance is handed to
            ' every caller, so disposing it affects all users.
            Return CType(psCursorList(CInt(iIndex)), Cursor)
        End Get
    End Property

#End Region

End Class
