' Supplies the add-in's captions, option labels and messages as read-only shared string
' properties, each backed by one or two text-pool lookups. A read goes straight through its Get
' into BExTextPool.BWTextReport. The call carries the pool name, a text number written as a string
' and an English wording. Properties that take arguments also pass the same arguments again as
' trailing inserts, in parameter order. The class holds no fields, so its properties can be read
' in any order from anywhere in the assembly. Text numbers fall into loose blocks (1xx, 2xx to
' 4xx, 5xx to 8xx and a lone 900) that do not follow declaration order, and several properties
' share a wording or a name word while requesting different numbers.
Imports dramevel.bi.et.Communication

''' -----------------------------------------------------------------------------
''' <summary>
''' Contains the Texts used in BExAddIn
''' </summary>
''' -----------------------------------------------------------------------------
Friend NotInheritable Class BExAddInTexts

    ''' <summary>
    ''' The class is NotInheritable and its only constructor is Private, so it cannot be created or
    ''' derived from; every member is Shared and is read through the class name. Nothing is cached
    ''' here, so each property read calls BWTextReport again and repeats the lookup. The returned
    ''' strings are localized and depend on the logon language, so program logic must not compare
    ''' against them.
    ''' </summary>
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Text 101 opens the first block of item captions, which runs without a gap up to 116.
    ''' ItemName here and TextName at 103 are parallel name labels, as are ItemProperties at 105 and
    ''' TextProperties at 104.
    ''' </summary>
    Friend Shared ReadOnly Property ItemName() As String
        Get
            ' Every property follows this pattern: the pool name, the text number as a String, the
            ' English default, and then any inserted values. Assigning to the property name inside
            ' Get sets the value that is returned. The pool number is the only link to the server
            ' text, so changing "101" changes the caption even though the default stays the same.
            ItemName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "101", "Item Name")
        End Get
    End Property

    ''' <summary>
    ''' The property name puts Item first, but its default reads "Grid Item Properties". Anyone
    ''' searching for the caption by its wording will find it at 102, not under a name that matches
    ''' the words in that order.
    ''' </summary>
    Friend Shared ReadOnly Property ItemGridProperties() As String
        Get
            ItemGridProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "102", "Grid Item Properties")
        End Get
    End Property

    ''' <summary>
    ''' TextName at 103 and TextProperties at 104 mirror ItemName at 101 and ItemProperties at 105.
    ''' Each has its own number, so renumbering one member of a pair does not move the other.
    ''' </summary>
    Friend Shared ReadOnly Property TextName() As String
        Get
            TextName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "103", "Text Name")
        End Get
    End Property

    Friend Shared ReadOnly Property TextProperties() As String
        Get
            TextProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "104", "Text Properties")
        End Get
    End Property

    ''' <summary>
    ''' Text 105 is the generic item heading. The headings for particular item kinds are separate
    ''' entries: grid 102, function 111, dropdown box 112, exception list 301, message list 302 and
    ''' navigation pane 303. Choosing the generic one where a specific one is meant changes only the
    ''' caption.
    ''' </summary>
    Friend Shared ReadOnly Property ItemProperties() As String
        Get
            ItemProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "105", "Item Properties")
        End Get
    End Property

    ''' <summary>
    ''' No argument reaches this lookup, so every read of AutoFit requests the same entry, 106, with
    ''' the same default. The caption cannot reflect whether the option is on or off.
    ''' </summary>
    Friend Shared ReadOnly Property AutoFit() As String
        Get
            AutoFit = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "106", "AutoFit")
        End Get
    End Property

    ''' <summary>
    ''' The spaced slash is part of the default. AssignQueryView (677), DeleteAssignmentOfQueryView
    ''' (676) and PleaseSelectAQueryOrAView (710) repeat the same "Query / Query View" wording, each
    ''' under its own number, so changing this entry leaves their wording as it is.
    ''' </summary>
    Friend Shared ReadOnly Property QueryView() As String
        Get
            QueryView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "107", "Query / Query View")
        End Get
    End Property

    ''' <summary>
    ''' Range returns a caption string, not a cell range. In an expression inside this class, an
    ''' unqualified Range binds to this property. The range messages PleaseEnterACorrectRange (709)
    ''' and PleaseEnterACorrectRangeWithThreeColumns (824) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property Range() As String
        Get
            Range = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "108", "Range")
        End Get
    End Property

    ''' <summary>
    ''' Text 109 takes no insert, so the caption cannot name the data it refers to. Any such name
    ''' has to be shown by the caller next to it.
    ''' </summary>
    Friend Shared ReadOnly Property ReferData() As String
        Get
            ReferData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "109", "Refer Data")
        End Get
    End Property

    ''' <summary>
    ''' This is one of several data provider captions, each with its own verb and number:
    ''' DataProvider 206, CreateDataProvider 116, ChangeDataProvider 240 and DeleteDataProvider 678.
    ''' Picking the wrong one shows a caption with the wrong action.
    ''' </summary>
    Friend Shared ReadOnly Property TargetDataProvider() As String
        Get
            TargetDataProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "110", "Target Data Provider")
        End Get
    End Property

    ''' <summary>
    ''' As with ItemGridProperties, the name and the default order their words differently. The
    ''' default here is "Function Item Properties", under number 111.
    ''' </summary>
    Friend Shared ReadOnly Property ItemFunctionProperties() As String
        Get
            ItemFunctionProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "111", "Function Item Properties")
        End Get
    End Property

    ''' <summary>
    ''' The name writes DropDown with a capital D, while InsertDropDownBox (323), DropdownBoxName
    ''' (753) and DropdownBoxProperties (754) vary the case. Identifiers ignore case, so any of
    ''' these spellings resolves, but each name reaches only its own number.
    ''' </summary>
    Friend Shared ReadOnly Property ItemDropDownBoxProperties() As String
        Get
            ItemDropDownBoxProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "112", "Dropdown Box Item Properties")
        End Get
    End Property

    ''' <summary>
    ''' ButtonText (113), Button (324), ButtonName (751), ButtonProperties (752) and InsertButton
    ''' (274) all use the word Button but none shares a number. Editing one entry in the pool leaves
    ''' the other four unchanged.
    ''' </summary>
    Friend Shared ReadOnly Property ButtonText() As String
        Get
            ButtonText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "113", "Button Text")
        End Get
    End Property

    Friend Shared ReadOnly Property PresentationText() As String
        Get
            ' "Presentation" is also the default of Presentation under number 539. The two entries
            ' are separate and can be translated independently.
            PresentationText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "114", "Presentation")
        End Get
    End Property

    ''' <summary>
    ''' Text 115 is the last plain caption of the first block before CreateDataProvider at 116.
    ''' </summary>
    Friend Shared ReadOnly Property TextType() As String
        Get
            TextType = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "115", "Text Type")
        End Get
    End Property

    ''' <summary>
    ''' Number 116 is the highest number of the first block in this pool. Advanced follows at 201,
    ''' and no lookup in this pool asks for anything between them.
    ''' </summary>
    Friend Shared ReadOnly Property CreateDataProvider() As String
        Get
            CreateDataProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "116", "Create Data Provider")
        End Get
    End Property

    ''' <summary>
    ''' Advanced opens the 2xx block. No property in this class asks this pool for 202, and the next
    ''' property, Cancel, uses 203.
    ''' </summary>
    Friend Shared ReadOnly Property Advanced() As String
        Get
            Advanced = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "201", "Advanced")
        End Get
    End Property

    Friend Shared ReadOnly Property [Cancel]() As String
        Get
            ' The brackets only escape the name, so callers write BExAddInTexts.Cancel.
            [Cancel] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "203", "Cancel")
        End Get
    End Property

    ''' <summary>
    ''' This label belongs to a cell protection option; the property only returns text and changes
    ''' no protection setting. ProtectWorkbook at 364 is a separate caption for protecting the whole
    ''' workbook.
    ''' </summary>
    Friend Shared ReadOnly Property EnableCellProtection() As String
        Get
            EnableCellProtection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "204", "Enable Cell Protection")
        End Get
    End Property

    ''' <summary>
    ''' ContextMenuforSelectedCell (689) is a longer, separate entry. This one at 205 carries no
    ''' mention of a cell, so the two can be translated independently.
    ''' </summary>
    Friend Shared ReadOnly Property ContextMenu() As String
        Get
            ContextMenu = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "205", "Context Menu")
        End Get
    End Property

    ''' <summary>
    ''' The plain noun sits at 206. Messages that name a particular provider, such as
    ''' DataProviderDoesNotExist and DataProviderAlreadyExist, take the name as an argument rather
    ''' than appending it to this caption.
    ''' </summary>
    Friend Shared ReadOnly Property DataProvider() As String
        Get
            DataProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "206", "Data Provider")
        End Get
    End Property

    ''' <summary>
    ''' Diagrams at 207 is independent of Chart at 275, whose default is an insert command, and of
    ''' AssociatedCharts at 358. Each of these words is looked up on its own.
    ''' </summary>
    Friend Shared ReadOnly Property Diagrams() As String
        Get
            Diagrams = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "207", "Diagrams")
        End Get
    End Property

    ''' <summary>
    ''' The server information caption here (208) and the prompt DoYouWantToSeeSystemInformation
    ''' (335) and heading SystemInformation (336) are three separate entries with similar wording.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayServerInformation() As String
        Get
            DisplayServerInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "208", "Display Server Information")
        End Get
    End Property

    ''' <summary>
    ''' Trace-related texts are spread across DisplayTrace (209), Trace (230),
    ''' PleaseReferToTheTraceForFurtherInformation (708), TraceFileName (746) and RecordTrace (749).
    ''' Rewording the feature name means editing each of those entries separately.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayTrace() As String
        Get
            DisplayTrace = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "209", "Display Trace")
        End Get
    End Property

    Friend Shared ReadOnly Property All() As String
        Get
            ' "All" is also the default of CellType_All under number 294. The two are separate
            ' pool entries, so their translations can differ by context; merging them onto one
            ' number would force a single wording for both.
            All = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "210", "All")
        End Get
    End Property

    ''' <summary>
    ''' Callers reach text 211 only through the identifier Edittable. The spelling of the default
    ''' has no bearing on how the property is called.
    ''' </summary>
    Friend Shared ReadOnly Property Edittable() As String
        Get
            Edittable = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "211", "Editable")
        End Get
    End Property

    ''' <summary>
    ''' Text 212 takes no insert. Any formatting named by the option is applied outside this class;
    ''' the property returns only the label.
    ''' </summary>
    Friend Shared ReadOnly Property ApplyFormatting() As String
        Get
            ApplyFormatting = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "212", "Apply Formatting")
        End Get
    End Property

    ''' <summary>
    ''' FunctionText (213) and FunctionName (231) differ: FunctionName's default is the bare word
    ''' "Function", while this one adds "Text". They are easy to confuse by name alone.
    ''' </summary>
    Friend Shared ReadOnly Property FunctionText() As String
        Get
            FunctionText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "213", "Function Text")
        End Get
    End Property

    ''' <summary>
    ''' This singular caption at 214 is separate from DisplayTextElements at 738, which uses the
    ''' plural and has no "General".
    ''' </summary>
    Friend Shared ReadOnly Property DisplayGeneralTextElement() As String
        Get
            DisplayGeneralTextElement = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "214", "Display General Text Element")
        End Get
    End Property

    ''' <summary>
    ''' InfoCube at 215 is distinct from InfoProvider (378) and DisplayInfoProviderName (372). The
    ''' three are unrelated pool entries even though they name similar objects.
    ''' </summary>
    Friend Shared ReadOnly Property InfoCube() As String
        Get
            InfoCube = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "215", "InfoCube")
        End Get
    End Property

    ''' <summary>
    ''' The identifier is Ok while the default is "OK". Visual Basic identifiers ignore case, so OK,
    ''' Ok and ok all resolve to this property. No property here asks this pool for 216.
    ''' </summary>
    Friend Shared ReadOnly Property Ok() As String
        Get
            Ok = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "217", "OK")
        End Get
    End Property

    ''' <summary>
    ''' Open at 218 has no ellipsis, while OpenException, OpenQuery, OpenView and OpenWorkbook at
    ''' 219 to 222 all end in "...". Each number carries its own punctuation in its default.
    ''' </summary>
    Friend Shared ReadOnly Property Open() As String
        Get
            Open = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "218", "Open")
        End Get
    End Property

    Friend Shared ReadOnly Property OpenException() As String
        Get
            OpenException = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "219", "Open Exception...")
        End Get
    End Property

    Friend Shared ReadOnly Property OpenQuery() As String
        Get
            OpenQuery = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "220", "Open Query...")
        End Get
    End Property

    Friend Shared ReadOnly Property OpenView() As String
        Get
            OpenView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "221", "Open View...")
        End Get
    End Property

    Friend Shared ReadOnly Property OpenWorkbook() As String
        Get
            OpenWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "222", "Open Workbook...")
        End Get
    End Property

    Friend Shared ReadOnly Property PauseAutomaticRefresh() As String
        Get
            PauseAutomaticRefresh = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "223", "Pause Automatic Refresh")
        End Get
    End Property

    ''' <summary>
    ''' This prompt at 224 is separate from the command Refresh (260) and from the options
    ''' ProcessVariablesOnRefresh (363) and RefreshWorkbookOnOpen (365).
    ''' </summary>
    Friend Shared ReadOnly Property PleaseRefreshWorkbook() As String
        Get
            PleaseRefreshWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "224", "Please Refresh the Workbook")
        End Get
    End Property

    ''' <summary>
    ''' Save (225), SaveWorkbookAs (226), SaveWorkbook (330), SaveView (804) and
    ''' SaveUpgraded3xWorkbook (819) are separate entries. Of these, only the "As", view and
    ''' upgraded forms end with an ellipsis in their defaults.
    ''' </summary>
    Friend Shared ReadOnly Property Save() As String
        Get
            Save = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "225", "Save")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveWorkbookAs() As String
        Get
            SaveWorkbookAs = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "226", "Save Workbook As...")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 227, so ServerConnection takes 228. Connection (653),
    ''' Connect (683) and Disconnect (684) are separate single-word entries.
    ''' </summary>
    Friend Shared ReadOnly Property ServerConnection() As String
        Get
            ServerConnection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "228", "Server Connection")
        End Get
    End Property

    ''' <summary>
    ''' GlobalSettings at 229 has nothing in common with GLobalDefaultWorkbook at 807 except a word.
    ''' WorkbookSettings at 361 is the workbook-level counterpart.
    ''' </summary>
    Friend Shared ReadOnly Property GlobalSettings() As String
        Get
            GlobalSettings = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "229", "Global Settings")
        End Get
    End Property

    ''' <summary>
    ''' In an expression inside this class, an unqualified Trace binds to this property. Any other
    ''' member or shared method named Trace has to be written with its qualifier here.
    ''' </summary>
    Friend Shared ReadOnly Property Trace() As String
        Get
            Trace = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "230", "Trace")
        End Get
    End Property

    ''' <summary>
    ''' The identifier says FunctionName, but the default is the bare word "Function". Function is a
    ''' Visual Basic keyword, but inside a string literal it needs no escaping.
    ''' </summary>
    Friend Shared ReadOnly Property FunctionName() As String
        Get
            FunctionName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "231", "Function")
        End Get
    End Property

    ''' <summary>
    ''' Add, Delete, Up and Down take the consecutive numbers 232 to 235. Renumbering any one of
    ''' them breaks that sequence but not the lookup of the others.
    ''' </summary>
    Friend Shared ReadOnly Property Add() As String
        Get
            Add = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "232", "Add")
        End Get
    End Property

    ''' <summary>
    ''' Writing Delete with no argument selects this property. Delete("") selects the overload at
    ''' 834 and yields the default "Delete " with a trailing space.
    ''' </summary>
    Friend Shared ReadOnly Property Delete() As String
        Get
            Delete = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "233", "Delete")
        End Get
    End Property

    Friend Shared ReadOnly Property Up() As String
        Get
            Up = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "234", "Up")
        End Get
    End Property

    Friend Shared ReadOnly Property Down() As String
        Get
            Down = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "235", "Down")
        End Get
    End Property

    ''' <summary>
    ''' Text 236 is a flag label; nothing in this class reads or sets the flag it describes.
    ''' </summary>
    Friend Shared ReadOnly Property DrillDownAxisChangeable() As String
        Get
            DrillDownAxisChangeable = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "236", "Drill Down Axis Changeable")
        End Get
    End Property

    ''' <summary>
    ''' FilteringAllowed (237) and AllowFiltering (397) carry the same idea in different word order
    ''' under separate numbers. A caller has to pick the property whose wording fits its dialog;
    ''' they are not interchangeable in the pool.
    ''' </summary>
    Friend Shared ReadOnly Property FilteringAllowed() As String
        Get
            FilteringAllowed = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "237", "Filtering Allowed")
        End Get
    End Property

    ''' <summary>
    ''' Dimensions at 238 is the bare plural. DisplayDimensions (407), AvailableDimensions (393),
    ''' SelectedDimensions (414) and PoolOfDisplayedDimensions (392) add a qualifier and each have
    ''' their own number.
    ''' </summary>
    Friend Shared ReadOnly Property Dimensions() As String
        Get
            Dimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "238", "Dimensions")
        End Get
    End Property

    ''' <summary>
    ''' The spaced slash is part of the default, as in QueryView. This is one label, not two lookups
    ''' joined with a slash.
    ''' </summary>
    Friend Shared ReadOnly Property CharacteristicStructure() As String
        Get
            CharacteristicStructure = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "239", "Characteristic / Structure")
        End Get
    End Property

    ''' <summary>
    ''' This is the verb form for data providers. Creating and deleting use 116 and 678, so the
    ''' three actions do not share a number range.
    ''' </summary>
    Friend Shared ReadOnly Property ChangeDataProvider() As String
        Get
            ChangeDataProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "240", "Change Data Provider")
        End Get
    End Property

    Friend Shared ReadOnly Property DataProviderDoesNotExist(ByVal iDPName As String) As String
        Get
            ' The name is joined into the English default and is also passed on as the insert for
            ' the pool text. For example, iDPName = "DP_1" gives "The Dataprovider DP_1 Does Not
            ' Exist.". A Nothing or empty name joins as an empty string, which leaves two spaces
            ' in the default.
            DataProviderDoesNotExist = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "241", "The Dataprovider " & iDPName & " Does Not Exist.", iDPName)
        End Get
    End Property

    ''' <summary>
    ''' Text 242 takes no insert, so the message cannot say which data was not found. Compare
    ''' DataProviderDoesNotExist, which names the provider.
    ''' </summary>
    Friend Shared ReadOnly Property NoApplicableData() As String
        Get
            NoApplicableData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "242", "No Applicable Data Found")
        End Get
    End Property

    Friend Shared ReadOnly Property DataProviderAlreadyExist(ByVal iDPName As String) As String
        Get
            ' For example, iDPName = "DP_1" gives the default "The Data Provider DP_1 Already
            ' Exists." The name is also passed on as the insert for the pool text.
            DataProviderAlreadyExist = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "243", "The Data Provider " & iDPName & " Already Exists.", iDPName)
        End Get
    End Property

    ''' <summary>
    ''' This message at 244 and the prompt AssignName at 322 are separate texts. The first reports a
    ''' state and the second asks for input.
    ''' </summary>
    Friend Shared ReadOnly Property NoDataProviderAssigned() As String
        Get
            NoDataProviderAssigned = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "244", "No Data Provider Assigned")
        End Get
    End Property

    ''' <summary>
    ''' KeyfigureDefinition at 245 and Keyfigure at 793 are separate entries. Translating one does
    ''' not change the other.
    ''' </summary>
    Friend Shared ReadOnly Property KeyfigureDefinition() As String
        Get
            KeyfigureDefinition = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "245", "Keyfigure Definition")
        End Get
    End Property

    ''' <summary>
    ''' Three related forms exist: CumulateValues (246), Cumulate (588) and Cumulated (788). Each
    ''' has its own number, so the verb, the option and the adjective can be worded differently.
    ''' </summary>
    Friend Shared ReadOnly Property CumulateValues() As String
        Get
            CumulateValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "246", "Cumulate Values")
        End Get
    End Property

    ''' <summary>
    ''' CalculateResult (247), CalculateValue (319) and CalculateResultAs (586) are independent
    ''' entries. The last ends with "as", so it reads as the start of a phrase.
    ''' </summary>
    Friend Shared ReadOnly Property CalculateResult() As String
        Get
            CalculateResult = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "247", "Calculate Result")
        End Get
    End Property

    ''' <summary>
    ''' The processing notice at 248 and Ready at 249 are two independent reads. Nothing here ties
    ''' one to the other, so any switch between them happens in the caller.
    ''' </summary>
    Friend Shared ReadOnly Property AnalyzerIsProcessing() As String
        Get
            AnalyzerIsProcessing = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "248", "BEx Analyzer is processing")
        End Get
    End Property

    Friend Shared ReadOnly Property Ready() As String
        Get
            Ready = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "249", "Ready")
        End Get
    End Property

    ''' <summary>
    ''' Short, middle and long text use 251 to 253. No property here asks this pool for 250.
    ''' </summary>
    Friend Shared ReadOnly Property ShortText() As String
        Get
            ShortText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "251", "Short Text")
        End Get
    End Property

    Friend Shared ReadOnly Property MiddleText() As String
        Get
            MiddleText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "252", "Middle Text")
        End Get
    End Property

    Friend Shared ReadOnly Property LongText() As String
        Get
            LongText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "253", "Long Text")
        End Get
    End Property

    ''' <summary>
    ''' Hierarchy at 254 is the bare noun. The commands ActivateHierarchy (514), DeactivateHierarchy
    ''' (520), HierarchyDrill (524) and the insert command HierDD (277) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property Hierarchy() As String
        Get
            Hierarchy = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "254", "Hierarchy")
        End Get
    End Property

    ''' <summary>
    ''' The default starts with a lowercase letter, and the class passes it unchanged. Ascending at
    ''' 256 starts uppercase, so any matching capitalisation would have to be done by the caller.
    ''' </summary>
    Friend Shared ReadOnly Property Descending() As String
        Get
            Descending = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "255", "descending")
        End Get
    End Property

    Friend Shared ReadOnly Property Ascending() As String
        Get
            Ascending = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "256", "Ascending")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 258, so InsertQuery follows at 259.
    ''' </summary>
    Friend Shared ReadOnly Property Conditional() As String
        Get
            Conditional = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "257", "Conditional")
        End Get
    End Property

    ''' <summary>
    ''' The identifier says InsertQuery, but the default spells out the target: "Insert Query Into
    ''' Workbook".
    ''' </summary>
    Friend Shared ReadOnly Property InsertQuery() As String
        Get
            InsertQuery = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "259", "Insert Query Into Workbook")
        End Get
    End Property

    ''' <summary>
    ''' Refresh takes 260, and no property here asks this pool for 261.
    ''' </summary>
    Friend Shared ReadOnly Property Refresh() As String
        Get
            Refresh = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "260", "Refresh")
        End Get
    End Property

    ''' <summary>
    ''' This command caption at 262 is separate from the prompt
    ''' ThereAreVariablesPleaseChangeVariableValues at 822. Both contain the same three words.
    ''' </summary>
    Friend Shared ReadOnly Property ChangeVariableValues() As String
        Get
            ChangeVariableValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "262", "Change Variable Values")
        End Get
    End Property

    Friend Shared ReadOnly Property Map() As String
        Get
            ' The name reads as a noun, but the text is the command phrase "Insert a Map to
            ' Workbook", not the word for a map.
            Map = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "263", "Insert a Map to Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property Label() As String
        Get
            ' The name reads as a noun, but the text is the insert command, not the word for a
            ' label.
            Label = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "264", "Insert a Label to Workbook")
        End Get
    End Property

    ''' <summary>
    ''' The identifier contains "An", but the default is "Insert Analysis Grid". Unlike the map,
    ''' label and document list commands, this default has no "to Workbook" ending.
    ''' </summary>
    Friend Shared ReadOnly Property InsertAnAnalysisGrid() As String
        Get
            InsertAnAnalysisGrid = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "265", "Insert Analysis Grid")
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentList() As String
        Get
            ' The text is the insert command for a document list, not a bare title.
            DocumentList = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "266", "Insert Document List to Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property MapLayer() As String
        Get
            ' The text is the insert command for a map layer, not a bare title.
            MapLayer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "267", "Insert MapLayer to Workbook")
        End Get
    End Property

    ''' <summary>
    ''' The list-of insert commands use 268, 269 and 271. InsertListOfConditions writes "Of" with a
    ''' capital O while InsertListofExceptions does not; identifiers ignore case, so either spelling
    ''' reaches its property.
    ''' </summary>
    Friend Shared ReadOnly Property InsertListOfConditions() As String
        Get
            InsertListOfConditions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "268", "Insert List of Conditions")
        End Get
    End Property

    Friend Shared ReadOnly Property InsertListofExceptions() As String
        Get
            InsertListofExceptions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "269", "Insert List of Exceptions")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 270, so filters take 271 after exceptions at 269.
    ''' </summary>
    Friend Shared ReadOnly Property InsertListOfFilters() As String
        Get
            InsertListOfFilters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "271", "Insert List of Filters")
        End Get
    End Property

    ''' <summary>
    ''' This insert command at 272 is separate from NavigationPaneName (772),
    ''' NavigationPaneProperties (771) and ItemNavPanelProperties (303).
    ''' </summary>
    Friend Shared ReadOnly Property InsertNavigationPane() As String
        Get
            InsertNavigationPane = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "272", "Insert Navigation Pane")
        End Get
    End Property

    Friend Shared ReadOnly Property PlanningFunction() As String
        Get
            ' The text is the insert command for a planning function, not a bare title.
            PlanningFunction = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "273", "Insert Planning Function into Workbook")
        End Get
    End Property

    ''' <summary>
    ''' InsertButton at 274 and Button at 324 are separate entries. The command form can be
    ''' translated differently from the noun.
    ''' </summary>
    Friend Shared ReadOnly Property InsertButton() As String
        Get
            InsertButton = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "274", "Insert Button")
        End Get
    End Property

    Friend Shared ReadOnly Property Chart() As String
        Get
            ' The name reads as a noun, but the text is the insert command for a chart.
            Chart = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "275", "Insert Chart into Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property Doc() As String
        Get
            ' The text is the insert command for a document.
            Doc = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "276", "Insert Document into Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property HierDD() As String
        Get
            ' The text is the insert command for a hierarchy.
            HierDD = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "277", "Insert Heirarchy into Workbook")
        End Get
    End Property

    ''' <summary>
    ''' DesignMode (278), DesignToolbox (688) and ExitDesignMode (690) are separate entries.
    ''' Changing the wording of the mode means editing all three.
    ''' </summary>
    Friend Shared ReadOnly Property DesignMode() As String
        Get
            DesignMode = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "278", "Design Mode")
        End Get
    End Property

    ''' <summary>
    ''' Radio button groups, checkbox groups and messages use 279 to 281. Their later name and
    ''' properties captions sit at 755 to 758 and 765 to 766.
    ''' </summary>
    Friend Shared ReadOnly Property InsertRadioButtonGroup() As String
        Get
            InsertRadioButtonGroup = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "279", "Insert Radio Button Group")
        End Get
    End Property

    Friend Shared ReadOnly Property InsertCheckboxGroup() As String
        Get
            InsertCheckboxGroup = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "280", "Insert Checkbox Group")
        End Get
    End Property

    Friend Shared ReadOnly Property InsertMessages() As String
        Get
            InsertMessages = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "281", "Insert Messages")
        End Get
    End Property

    Friend Shared ReadOnly Property Alert() As String
        Get
            ' The text is the insert command for an alert.
            Alert = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "282", "Insert Alert into Workbook")
        End Get
    End Property


    ''' <summary>
    ''' Command Range, Value Submit and Value Check use 283 to 285 in sequence. Each is a fixed
    ''' label with no insert.
    ''' </summary>
    Friend Shared ReadOnly Property CommandRange() As String
        Get
            CommandRange = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "283", "Command Range")
        End Get
    End Property

    Friend Shared ReadOnly Property ValueSubmit() As String
        Get
            ValueSubmit = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "284", "Value Submit")
        End Get
    End Property

    Friend Shared ReadOnly Property ValueCheck() As String
        Get
            ValueCheck = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "285", "Value Check")
        End Get
    End Property

    ''' <summary>
    ''' The three clip modes use 286 to 288 and the two clip axes use 289 and 290. Clipping at 767
    ''' is a separate heading entry.
    ''' </summary>
    Friend Shared ReadOnly Property ClipModeClip() As String
        Get
            ClipModeClip = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "286", "Clip")
        End Get
    End Property

    Friend Shared ReadOnly Property ClipModeFullsize() As String
        Get
            ClipModeFullsize = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "287", "Full Size")
        End Get
    End Property

    Friend Shared ReadOnly Property ClipModeScroll() As String
        Get
            ClipModeScroll = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "288", "Scroll")
        End Get
    End Property

    ''' <summary>
    ''' The default is "Horizontal", not a coordinate value. X maps to this word and Y, at 290, to
    ''' "Vertical".
    ''' </summary>
    Friend Shared ReadOnly Property ClipXCoord() As String
        Get
            ClipXCoord = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "289", "Horizontal")
        End Get
    End Property

    Friend Shared ReadOnly Property ClipYCoord() As String
        Get
            ClipYCoord = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "290", "Vertical")
        End Get
    End Property

    ''' <summary>
    ''' In an expression inside this class, an unqualified Name binds to this property. Name, Index
    ''' and Value use 291 to 293 in sequence.
    ''' </summary>
    Friend Shared ReadOnly Property Name() As String
        Get
            Name = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "291", "Name")
        End Get
    End Property

    Friend Shared ReadOnly Property Index() As String
        Get
            Index = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "292", "Index")
        End Get
    End Property

    Friend Shared ReadOnly Property Value() As String
        Get
            Value = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "293", "Value")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_All() As String
        Get
            ' This is the same English default as All, which uses text 210, but it is a separate
            ' entry that can be translated for the cell type list on its own.
            CellType_All = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "294", "All")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Attribute() As String
        Get
            CellType_Attribute = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "295", "Attribute")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Caption() As String
        Get
            CellType_Caption = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "296", "Caption")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Characteristic() As String
        Get
            CellType_Characteristic = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "297", "Characteristic")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Data() As String
        Get
            CellType_Data = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "298", "Data")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Error() As String
        Get
            CellType_Error = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "299", "Error")
        End Get
    End Property

    Friend Shared ReadOnly Property CellType_Form() As String
        Get
            CellType_Form = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "300", "Form")
        End Get
    End Property

    ''' <summary>
    ''' These three headings at 301 to 303 continue the item property captions that paused at 112 in
    ''' the first block.
    ''' </summary>
    Friend Shared ReadOnly Property ItemExceptionListProperties() As String
        Get
            ItemExceptionListProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "301", "Exception List Item Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property ItemMessageListProperties() As String
        Get
            ItemMessageListProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "302", "Message List Item Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property ItemNavPanelProperties() As String
        Get
            ItemNavPanelProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "303", "Navigation Pane Item Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property PropertiesForCharacteristic(ByVal iText As String) As String
        Get
            ' For example, iText = "Region" gives the default "Properties For Characteristic
            ' Region". The same value is passed on as the insert.
            PropertiesForCharacteristic = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "304", "Properties For Characteristic " & iText, iText)
        End Get
    End Property

    ''' <summary>
    ''' Always and Never at 305 and 306 are option labels only. The words have no effect on any
    ''' behaviour in this class.
    ''' </summary>
    Friend Shared ReadOnly Property Always() As String
        Get
            Always = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "305", "Always")
        End Get
    End Property

    Friend Shared ReadOnly Property Never() As String
        Get
            Never = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "306", "Never")
        End Get
    End Property

    ''' <summary>
    ''' Enhanced (307), EnhancedMenu (518) and SortEnhanced (596) are separate entries. Their
    ''' defaults differ in what follows the word.
    ''' </summary>
    Friend Shared ReadOnly Property Enhanced() As String
        Get
            Enhanced = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "307", "Enhanced")
        End Get
    End Property

    ''' <summary>
    ''' Top and Bottom at 308 and 309 are single words. The move commands at 842 to 847 spell out
    ''' their full phrases and do not build on these.
    ''' </summary>
    Friend Shared ReadOnly Property Top() As String
        Get
            Top = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "308", "Top")
        End Get
    End Property

    Friend Shared ReadOnly Property Bottom() As String
        Get
            Bottom = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "309", "Bottom")
        End Get
    End Property

    ''' <summary>
    ''' Key, Key and Text, Text, and Text and Key use 310 to 313. The combined forms are whole
    ''' entries of their own, so their word order is fixed in each default rather than assembled
    ''' from Key and Text.
    ''' </summary>
    Friend Shared ReadOnly Property Key() As String
        Get
            Key = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "310", "Key")
        End Get
    End Property

    Friend Shared ReadOnly Property KeyAndText() As String
        Get
            KeyAndText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "311", "Key and Text")
        End Get
    End Property

    ''' <summary>
    ''' In an expression inside this class, an unqualified Text binds to this property, so any
    ''' member of the same name elsewhere must be qualified here.
    ''' </summary>
    Friend Shared ReadOnly Property Text() As String
        Get
            Text = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "312", "Text")
        End Get
    End Property

    Friend Shared ReadOnly Property TextAndKey() As String
        Get
            TextAndKey = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "313", "Text and Key")
        End Get
    End Property

    Friend Shared ReadOnly Property None() As String
        Get
            None = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "314", "None")
        End Get
    End Property

    ''' <summary>
    ''' The brackets are required because Default is a Visual Basic keyword. Text 315 defaults to
    ''' "Default Text"; the plain word "Default" is the separate text 561 in SignDisplayDefault.
    ''' </summary>
    Friend Shared ReadOnly Property [Default]() As String
        Get
            [Default] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "315", "Default Text")
        End Get
    End Property

    Friend Shared ReadOnly Property Selection() As String
        Get
            Selection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "316", "Selection")
        End Get
    End Property

    ''' <summary>
    ''' General Properties at 317 and General at 750 are separate. The first adds a noun, the second
    ''' is a bare heading.
    ''' </summary>
    Friend Shared ReadOnly Property GeneralProperties() As String
        Get
            GeneralProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "317", "General Properties")
        End Get
    End Property

    ''' <summary>
    ''' The name reads as a noun, but the default is the command "Select Default Workbook". The
    ''' noun-style captions are CurrentDefaultWorkbook (743) and GLobalDefaultWorkbook (807).
    ''' </summary>
    Friend Shared ReadOnly Property DefaultWorkbook() As String
        Get
            DefaultWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "318", "Select Default Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property CalculateValue() As String
        Get
            CalculateValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "319", "Calculate Value")
        End Get
    End Property

    Public Shared ReadOnly Property PleaseUseANewName() As String
        Get
            ' Public on a member of a Friend class still stops at the assembly boundary. This
            ' property is no more reachable than its Friend neighbours.
            PleaseUseANewName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "320", "Name Already Exists. Please Give a New Name to the Data Provider")
        End Get
    End Property

    ''' <summary>
    ''' This prompt at 321 names only a query. PleaseSelectAQueryOrAView at 710 names both a query
    ''' and a query view, and they are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property ChooseQuery() As String
        Get
            ChooseQuery = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "321", "Please Choose a Query")
        End Get
    End Property

    ''' <summary>
    ''' AssignName (322) asks for a first name, while PleaseUseANewName (320) asks for a different
    ''' one after a clash. The two prompts are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property AssignName() As String
        Get
            AssignName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "322", "Please Give a Name to the Data Provider")
        End Get
    End Property

    Friend Shared ReadOnly Property InsertDropDownBox() As String
        Get
            InsertDropDownBox = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "323", "Insert Dropdown Box")
        End Get
    End Property

    Friend Shared ReadOnly Property Button() As String
        Get
            Button = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "324", "Button")
        End Get
    End Property

    ''' <summary>
    ''' This failure message at 325 is separate from NoAccessToVBProjectOfTheWorkbook (694) and
    ''' NoMacroAccess (695). They are three independent texts on the same subject.
    ''' </summary>
    Friend Shared ReadOnly Property AccesstoVisualbasicprojectfailed() As String
        Get
            AccesstoVisualbasicprojectfailed = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "325", "Access to Visual Basic Project Failed")
        End Get
    End Property

    ''' <summary>
    ''' This message at 326 and ConnectionClosed at 713 are separate entries. They are worded from
    ''' different angles, and neither takes an insert.
    ''' </summary>
    Friend Shared ReadOnly Property BackendCutTheConnection() As String
        Get
            BackendCutTheConnection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "326", "The Backend Cut the Connection")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 327 to 329, so SaveWorkbook takes 330.
    ''' </summary>
    Friend Shared ReadOnly Property SaveWorkbook() As String
        Get
            SaveWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "330", "Save Workbook")
        End Get
    End Property


    ''' <summary>
    ''' Text 331 introduces a list whose labels follow at 332 to 334 (Client, User, Language). Each
    ''' label is its own lookup, so a list built from them reads the pool once per line.
    ''' </summary>
    Friend Shared ReadOnly Property YourConnectionParametersAreAsFollows() As String
        Get
            YourConnectionParametersAreAsFollows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "331", "Your Connection Parameters are as Follows")
        End Get
    End Property
    Friend Shared ReadOnly Property Client() As String
        Get
            Client = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "332", "Client")
        End Get
    End Property

    Friend Shared ReadOnly Property User() As String
        Get
            User = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "333", "User")
        End Get
    End Property

    Friend Shared ReadOnly Property Language() As String
        Get
            Language = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "334", "Language")
        End Get
    End Property

    ''' <summary>
    ''' The default has a space before the question mark. The text is passed exactly as written,
    ''' spacing included.
    ''' </summary>
    Friend Shared ReadOnly Property DoYouWantToSeeSystemInformation() As String
        Get
            DoYouWantToSeeSystemInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "335", "Do You Want to See System Information ?")
        End Get
    End Property
    Friend Shared ReadOnly Property SystemInformation() As String
        Get
            SystemInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "336", "System Information")
        End Get
    End Property
    Friend Shared ReadOnly Property NotImplemented() As String
        Get
            NotImplemented = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "337", "Not Implemented")
        End Get
    End Property
    ''' <summary>
    ''' Labels 338 to 353, from ApplicationServer to TimeZone, form one unbroken run declared in
    ''' number order. Inserting a new label in the middle would need a number outside this run.
    ''' </summary>
    Friend Shared ReadOnly Property ApplicationServer() As String
        Get
            ApplicationServer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "338", "Application Server")
        End Get
    End Property

    Friend Shared ReadOnly Property CharacterType() As String
        Get
            CharacterType = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "339", "Character Type")
        End Get
    End Property
    Friend Shared ReadOnly Property Database() As String
        Get
            Database = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "340", "Database")
        End Get
    End Property
    ''' <summary>
    ''' This is a label only. No date value is read or formatted in this class.
    ''' </summary>
    Friend Shared ReadOnly Property Datestamp() As String
        Get
            Datestamp = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "341", "Datestamp")
        End Get
    End Property
    ''' <summary>
    ''' Host at 342 and DBHost at 355 are separate labels, so the two host fields can be captioned
    ''' differently.
    ''' </summary>
    Friend Shared ReadOnly Property Host() As String
        Get
            Host = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "342", "Host")
        End Get
    End Property
    Friend Shared ReadOnly Property DatabaseSystem() As String
        Get
            DatabaseSystem = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "343", "Database System")
        End Get
    End Property
    Friend Shared ReadOnly Property FloatingType() As String
        Get
            FloatingType = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "344", "Floating Type")
        End Get
    End Property
    Friend Shared ReadOnly Property IntegerType() As String
        Get
            IntegerType = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "345", "Integer Type")
        End Get
    End Property
    ''' <summary>
    ''' The label names an address field; no address value passes through this class.
    ''' </summary>
    Friend Shared ReadOnly Property IPAddress() As String
        Get
            IPAddress = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "346", "IP Address")
        End Get
    End Property
    Friend Shared ReadOnly Property OperatingSystem() As String
        Get
            OperatingSystem = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "347", "Operating System")
        End Get
    End Property
    Friend Shared ReadOnly Property Machine() As String
        Get
            Machine = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "348", "Machine")
        End Get
    End Property
    Friend Shared ReadOnly Property Protocol() As String
        Get
            Protocol = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "349", "Protocol")
        End Get
    End Property
    ''' <summary>
    ''' The label names a release field; no release value is read or inserted here.
    ''' </summary>
    Friend Shared ReadOnly Property SAPRelease() As String
        Get
            SAPRelease = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "350", "SAP Release")
        End Get
    End Property
    Friend Shared ReadOnly Property SystemID() As String
        Get
            SystemID = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "351", "System ID")
        End Get
    End Property
    Friend Shared ReadOnly Property SystemName() As String
        Get
            SystemName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "352", "System Name")
        End Get
    End Property
    Friend Shared ReadOnly Property TimeZone() As String
        Get
            TimeZone = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "353", "Time Zone")
        End Get
    End Property

    ''' <summary>
    ''' UserName (354), User (333), CurrentUser (380) and DisplayCurrentUserName (376) are four
    ''' separate entries. Each is worded for a different place.
    ''' </summary>
    Friend Shared ReadOnly Property UserName() As String
        Get
            UserName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "354", "User Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DBHost() As String
        Get
            DBHost = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "355", "DB Host")
        End Get
    End Property

    ''' <summary>
    ''' The default is the same single token as the property name, with no spaces.
    ''' </summary>
    Friend Shared ReadOnly Property BExThreads() As String
        Get
            BExThreads = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "356", "BExThreads")
        End Get
    End Property

    ''' <summary>
    ''' Display and do-not-display options come in pairs with separate numbers: warnings 357 and
    ''' 421, errors 416 and 419, information 417 and 420, success messages 723 and 726.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayWarnings() As String
        Get
            DisplayWarnings = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "357", "Display Warnings")
        End Get
    End Property

    Friend Shared ReadOnly Property AssociatedCharts() As String
        Get
            AssociatedCharts = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "358", "Associated Charts")
        End Get
    End Property

    ''' <summary>
    ''' Description (359), QueryDescription (387), DisplayQueryDescription (386) and
    ''' PleaseEnterADescription (832) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property Description() As String
        Get
            Description = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "359", "Description")
        End Get
    End Property

    Friend Shared ReadOnly Property Role() As String
        Get
            Role = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "360", "Role")
        End Get
    End Property

    ''' <summary>
    ''' Text 361 is followed, in number order, by the workbook option labels at 362 to 365.
    ''' </summary>
    Friend Shared ReadOnly Property WorkbookSettings() As String
        Get
            WorkbookSettings = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "361", "Workbook Settings")
        End Get
    End Property

    Friend Shared ReadOnly Property HideWorkbookDuringRender() As String
        Get
            HideWorkbookDuringRender = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "362", "Hide Workbook During Render")
        End Get
    End Property


    Friend Shared ReadOnly Property ProcessVariablesOnRefresh() As String
        Get
            ProcessVariablesOnRefresh = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "363", "Process Variables on Refresh")
        End Get
    End Property

    Friend Shared ReadOnly Property ProtectWorkbook() As String
        Get
            ProtectWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "364", "Protect Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property RefreshWorkbookOnOpen() As String
        Get
            RefreshWorkbookOnOpen = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "365", "Refresh Workbook on Open")
        End Get
    End Property

    ''' <summary>
    ''' LoadedFromServer (366) and WorkbookNotLoadedFromServer (368) are separate texts. The
    ''' negative form is not built from the positive one.
    ''' </summary>
    Friend Shared ReadOnly Property LoadedFromServer() As String
        Get
            LoadedFromServer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "366", "Loaded from Server")
        End Get
    End Property

    Friend Shared ReadOnly Property WorkbookName() As String
        Get
            WorkbookName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "367", "Workbook Name")
        End Get
    End Property

    Friend Shared ReadOnly Property WorkbookNotLoadedFromServer() As String
        Get
            WorkbookNotLoadedFromServer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "368", "Workbook Not Loaded from Server")
        End Get
    End Property

    ''' <summary>
    ''' QueryName at 369 and QueryTechName at 796 are separate labels.
    ''' </summary>
    Friend Shared ReadOnly Property QueryName() As String
        Get
            QueryName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "369", "Query Name")
        End Get
    End Property

    ''' <summary>
    ''' Display options 370 to 377 each have a plain label counterpart later on: Author 385,
    ''' LastChangedBy 382, InfoProvider 378, QueryTechName 796, KeyDate 381, LastChangedTime 383,
    ''' CurrentUser 380 and LastRefreshed 384. The two sets are independent entries.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayQueryAuthor() As String
        Get
            DisplayQueryAuthor = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "370", "Display Query Author")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayLastChangedBy() As String
        Get
            DisplayLastChangedBy = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "371", "Display Last Changed by")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayInfoProviderName() As String
        Get
            DisplayInfoProviderName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "372", "Display Infoprovider Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayQueryTechnicalName() As String
        Get
            DisplayQueryTechnicalName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "373", "Display Query Technical Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayKeyDate() As String
        Get
            DisplayKeyDate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "374", "Display Key Date")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayLastChangedAtTime() As String
        Get
            DisplayLastChangedAtTime = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "375", "Display Last Changed at Time")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayCurrentUserName() As String
        Get
            DisplayCurrentUserName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "376", "Display Current User Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayLastRefreshedTime() As String
        Get
            DisplayLastRefreshedTime = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "377", "Display Last Refreshed Time")
        End Get
    End Property

    Friend Shared ReadOnly Property InfoProvider() As String
        Get
            InfoProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "378", "InfoProvider")
        End Get
    End Property

    ''' <summary>
    ''' Display Caption at 379 is a separate entry from CellType_Caption at 296, although both name
    ''' a caption.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayCaption() As String
        Get
            DisplayCaption = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "379", "Display Caption")
        End Get
    End Property

    Friend Shared ReadOnly Property CurrentUser() As String
        Get
            CurrentUser = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "380", "Current User")
        End Get
    End Property

    Friend Shared ReadOnly Property KeyDate() As String
        Get
            KeyDate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "381", "Key Date")
        End Get
    End Property

    Friend Shared ReadOnly Property LastChangedBy() As String
        Get
            LastChangedBy = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "382", "Last Changed by")
        End Get
    End Property

    Friend Shared ReadOnly Property LastChangedTime() As String
        Get
            LastChangedTime = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "383", "Last Changed Time")
        End Get
    End Property

    Friend Shared ReadOnly Property LastRefreshed() As String
        Get
            LastRefreshed = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "384", "Last Refreshed")
        End Get
    End Property

    Friend Shared ReadOnly Property Author() As String
        Get
            Author = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "385", "Author")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayQueryDescription() As String
        Get
            DisplayQueryDescription = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "386", "Display Query Description")
        End Get
    End Property

    Friend Shared ReadOnly Property QueryDescription() As String
        Get
            QueryDescription = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "387", "Query Description")
        End Get
    End Property

    ''' <summary>
    ''' Identifiers ignore case, so DisplayRollupTime also reaches this property, whose default
    ''' splits the words as "Rollup Time".
    ''' </summary>
    Friend Shared ReadOnly Property DisplayRolluptime() As String
        Get
            DisplayRolluptime = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "388", "Display Rollup Time")
        End Get
    End Property

    Friend Shared ReadOnly Property StatusOfData() As String
        Get
            StatusOfData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "389", "Status of Data")
        End Get
    End Property

    ''' <summary>
    ''' RemoveDrillAcross (390) comes right before DrillAcross (391). Adding a named dimension to
    ''' drill across uses AddD1ToDrillAccross at 781 instead.
    ''' </summary>
    Friend Shared ReadOnly Property RemoveDrillAcross() As String
        Get
            RemoveDrillAcross = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "390", "Remove Drill Across")
        End Get
    End Property

    ''' <summary>
    ''' Writing DrillAcross with no argument selects this form at 391. DrillAcross(x) goes to the
    ''' overload at 831, which places x inside the phrase.
    ''' </summary>
    Friend Shared ReadOnly Property DrillAcross() As String
        Get
            DrillAcross = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "391", "Drill Across")
        End Get
    End Property

    ''' <summary>
    ''' Texts 392 to 407 cover the dimension display settings. Each is a separate lookup with no
    ''' insert.
    ''' </summary>
    Friend Shared ReadOnly Property PoolOfDisplayedDimensions() As String
        Get
            PoolOfDisplayedDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "392", "Pool of Displayed Dimensions")
        End Get
    End Property

    Friend Shared ReadOnly Property AvailableDimensions() As String
        Get
            AvailableDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "393", "Available Dimensions")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayDimensionsHorizontally() As String
        Get
            DisplayDimensionsHorizontally = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "394", "Display Dimensions Horizontally")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayFilterTexts() As String
        Get
            DisplayFilterTexts = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "395", "Display Filter Texts")
        End Get
    End Property

    Friend Shared ReadOnly Property NumberOfDimensionsPerRow() As String
        Get
            NumberOfDimensionsPerRow = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "396", "Number of Dimensions Per Row")
        End Get
    End Property

    Friend Shared ReadOnly Property AllowFiltering() As String
        Get
            AllowFiltering = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "397", "Allow Filtering")
        End Get
    End Property

    Friend Shared ReadOnly Property AllowNavigation() As String
        Get
            AllowNavigation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "398", "Allow Navigation")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplaySettings() As String
        Get
            DisplaySettings = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "399", "Display Settings")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 400, so DisplayOnlyValues takes 401 right after
    ''' DisplaySettings at 399.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayOnlyValues() As String
        Get
            DisplayOnlyValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "401", "Display Only Values")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayStaticFilterValues() As String
        Get
            DisplayStaticFilterValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "402", "Display Static Filter Values")
        End Get
    End Property

    ''' <summary>
    ''' DisplayVariableValues (403) and DisplayVariableValueTexts (431) differ by one word and have
    ''' separate numbers.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayVariableValues() As String
        Get
            DisplayVariableValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "403", "Display Variable Values")
        End Get
    End Property

    Friend Shared ReadOnly Property ShowDimensionsOnRows() As String
        Get
            ShowDimensionsOnRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "404", "Show Dimensions on Rows")
        End Get
    End Property

    ''' <summary>
    ''' Rows, free characteristics and columns use 404, 405 and 406. The "on" in this name is
    ''' lowercase, but identifiers ignore case, so either spelling reaches this property.
    ''' </summary>
    Friend Shared ReadOnly Property ShowDimensionsonFreeCharacteristics() As String
        Get
            ShowDimensionsonFreeCharacteristics = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "405", "Show Dimensions on Free Characteristics")
        End Get
    End Property

    Friend Shared ReadOnly Property ShowDimensionsOnColumns() As String
        Get
            ShowDimensionsOnColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "406", "Show Dimensions on Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayDimensions() As String
        Get
            DisplayDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "407", "Display Dimensions")
        End Get
    End Property


    ''' <summary>
    ''' Unlike Label, whose default is an insert command, this default is "Display Label". The two
    ''' share a word but nothing else.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayLabel() As String
        Get
            DisplayLabel = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "408", "Display Label")
        End Get
    End Property

    ''' <summary>
    ''' Macro texts spread over AttachMacroToWorkbook (409), DeleteMacros (410), AttachMacros (692)
    ''' and the two result messages at 691 and 693.
    ''' </summary>
    Friend Shared ReadOnly Property AttachMacroToWorkbook() As String
        Get
            AttachMacroToWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "409", "Attach Macro to Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteMacros() As String
        Get
            DeleteMacros = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "410", "Delete Macros")
        End Get
    End Property

    ''' <summary>
    ''' Filter List Properties at 411 and Filter List Name at 412 come properties first, then name.
    ''' </summary>
    Friend Shared ReadOnly Property FilterListProperties() As String
        Get
            FilterListProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "411", "Filter List Properties")
        End Get
    End Property


    Friend Shared ReadOnly Property FilterListName() As String
        Get
            FilterListName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "412", "Filter List Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayCharacteristicText() As String
        Get
            DisplayCharacteristicText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "413", "Display Characteristic Text")
        End Get
    End Property

    Friend Shared ReadOnly Property SelectedDimensions() As String
        Get
            SelectedDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "414", "Selected Dimensions")
        End Get
    End Property

    ''' <summary>
    ''' Presentation Style at 415 is separate from ClassicStyle (428), CustomStyle (429) and
    ''' DisplayStyle (430).
    ''' </summary>
    Friend Shared ReadOnly Property PresentationStyle() As String
        Get
            PresentationStyle = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "415", "Presentation Style")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayErrors() As String
        Get
            DisplayErrors = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "416", "Display Errors")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayInformation() As String
        Get
            DisplayInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "417", "Display Information")
        End Get
    End Property

    ''' <summary>
    ''' NoMessages (418) and CurrentlyThereAreNoMessages (734) are two wordings of the same state
    ''' under separate numbers.
    ''' </summary>
    Friend Shared ReadOnly Property NoMessages() As String
        Get
            NoMessages = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "418", "No Messages")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotDisplayErrors() As String
        Get
            DoNotDisplayErrors = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "419", "Do Not Display Errors")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotDisplayInformation() As String
        Get
            DoNotDisplayInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "420", "Do Not Display Information")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotDisplayWarnings() As String
        Get
            DoNotDisplayWarnings = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "421", "Do Not Display Warnings")
        End Get
    End Property

    ''' <summary>
    ''' Deselect All is 422 and Select All is 423. They are declared in that order.
    ''' </summary>
    Friend Shared ReadOnly Property DeselectAll() As String
        Get
            DeselectAll = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "422", "Deselect All")
        End Get
    End Property

    Friend Shared ReadOnly Property SelectAll() As String
        Get
            SelectAll = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "423", "Select All")
        End Get
    End Property

    ''' <summary>
    ''' ConfirmPassword, Password, ThePasswordIsWrong (724) and PasswordsDoNotMatch (725) return
    ''' labels only. None of these lookups takes an insert, so no password value passes through this
    ''' class.
    ''' </summary>
    Friend Shared ReadOnly Property ConfirmPassword() As String
        Get
            ConfirmPassword = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "424", "Confirm Password")
        End Get
    End Property

    Friend Shared ReadOnly Property Password() As String
        Get
            Password = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "425", "Password")
        End Get
    End Property

    Friend Shared ReadOnly Property ReadMode() As String
        Get
            ReadMode = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "426", "Read Mode")
        End Get
    End Property

    Friend Shared ReadOnly Property InsertText() As String
        Get
            InsertText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "427", "Insert Text")
        End Get
    End Property

    ''' <summary>
    ''' Classic and custom style use 428 and 429; DisplayStyle at 430 is the heading entry that
    ''' follows them.
    ''' </summary>
    Friend Shared ReadOnly Property ClassicStyle() As String
        Get
            ClassicStyle = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "428", "Classic Style")
        End Get
    End Property

    Friend Shared ReadOnly Property CustomStyle() As String
        Get
            CustomStyle = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "429", "Custom Style")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayStyle() As String
        Get
            DisplayStyle = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "430", "Display Style")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayVariableValueTexts() As String
        Get
            DisplayVariableValueTexts = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "431", "Display Variable Value Texts")
        End Get
    End Property

    ''' <summary>
    ''' DisplayAllStaticFilters (432) and DisplayStaticFilterValues (402) are separate entries with
    ''' different wording.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayAllStaticFilters() As String
        Get
            DisplayAllStaticFilters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "432", "Display All Static Filters")
        End Get
    End Property

    ''' <summary>
    ''' Number 433 is the last entry of the 4xx block. KeepFilterValue continues at 501, and no
    ''' lookup in this pool asks for 434 to 500.
    ''' </summary>
    Friend Shared ReadOnly Property DimensionsWillBeFetchedOnceTheVariablesAreFilled() As String
        Get
            DimensionsWillBeFetchedOnceTheVariablesAreFilled = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "433", "Dimensions will be fetched once the variables are filled.")
        End Get
    End Property

    ''' <summary>
    ''' Keep Filter Value at 501 and its axis variant at 502 are separate entries. The second is not
    ''' built by appending to the first.
    ''' </summary>
    Friend Shared ReadOnly Property KeepFilterValue() As String
        Get
            KeepFilterValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "501", "Keep Filter Value")
        End Get
    End Property

    Friend Shared ReadOnly Property KeepFilterValueOnAxis() As String
        Get
            KeepFilterValueOnAxis = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "502", "Keep Filter Value on Axis")
        End Get
    End Property

    ''' <summary>
    ''' The default ends with an ellipsis, like the other select and open commands. Select Value at
    ''' 513 has none.
    ''' </summary>
    Friend Shared ReadOnly Property SelectFilterValue() As String
        Get
            SelectFilterValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "503", "Select Filter Value...")
        End Get
    End Property

    ''' <summary>
    ''' RemoveFilter (504) and ExcludeFromFilter (776) are distinct commands with their own numbers.
    ''' </summary>
    Friend Shared ReadOnly Property RemoveFilter() As String
        Get
            RemoveFilter = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "504", "Remove Filter")
        End Get
    End Property

    ''' <summary>
    ''' Properties at 505 is the bare word. Headings that name a particular object use
    ''' PropertiesForCharacteristic (304) or PropertiesFor (582).
    ''' </summary>
    Friend Shared ReadOnly Property Properties() As String
        Get
            Properties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "505", "Properties")
        End Get
    End Property

    ''' <summary>
    ''' The default ends with an ellipsis; ConvertToCurrency at 791 is a separate entry without one.
    ''' </summary>
    Friend Shared ReadOnly Property CurrencyConversion() As String
        Get
            CurrencyConversion = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "506", "Currency Conversion...")
        End Get
    End Property

    ''' <summary>
    ''' Query Properties at 507 takes no insert. The per-query heading LocalQueryPropertiesOf at 579
    ''' takes the query name as an argument.
    ''' </summary>
    Friend Shared ReadOnly Property QueryProperties() As String
        Get
            QueryProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "507", "Query Properties...")
        End Get
    End Property

    Friend Shared ReadOnly Property DrillDown(ByVal iString As String) As String
        Get
            ' For example, iString = "Region" gives the default "Drill Region Down". An empty
            ' value leaves two spaces, "Drill  Down". The same value is also passed on as the
            ' insert.
            DrillDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "508", "Drill " & iString & " Down", iString)
        End Get
    End Property

    ''' <summary>
    ''' Columns use 509 and rows use 510. The identifier DrillDownRow is singular while its default
    ''' reads "Drill Down Rows".
    ''' </summary>
    Friend Shared ReadOnly Property DrillDownColumns() As String
        Get
            DrillDownColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "509", "Drill Down Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property DrillDownRow() As String
        Get
            DrillDownRow = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "510", "Drill Down Rows")
        End Get
    End Property

    ''' <summary>
    ''' Remove Drilldown at 511 takes no insert. RemoveFromDrillDown at 773 names the dimension
    ''' through its argument.
    ''' </summary>
    Friend Shared ReadOnly Property RemoveDrillDown() As String
        Get
            RemoveDrillDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "511", "Remove Drilldown")
        End Get
    End Property

    Friend Shared ReadOnly Property SwapAxes() As String
        Get
            SwapAxes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "512", "Swap Axes")
        End Get
    End Property

    ''' <summary>
    ''' SelectValue (513) and SelectFilterValue (503) differ by one word, and only the second ends
    ''' with an ellipsis.
    ''' </summary>
    Friend Shared ReadOnly Property SelectValue() As String
        Get
            SelectValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "513", "Select Value")
        End Get
    End Property

    Friend Shared ReadOnly Property ActivateHierarchy() As String
        Get
            ActivateHierarchy = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "514", "Activate Hierarchy")
        End Get
    End Property

    ''' <summary>
    ''' Back, Back to Start and Forward use 515 to 517 in one run.
    ''' </summary>
    Friend Shared ReadOnly Property Back() As String
        Get
            Back = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "515", "Back")
        End Get
    End Property

    Friend Shared ReadOnly Property BackToStart() As String
        Get
            BackToStart = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "516", "Back to Start")
        End Get
    End Property

    Friend Shared ReadOnly Property Forward() As String
        Get
            Forward = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "517", "Forward")
        End Get
    End Property

    ''' <summary>
    ''' Enhanced Menu and Simple Menu are 518 and 519. SortEnhanced and SortSimple at 596 and 597
    ''' are separate entries with the same adjectives.
    ''' </summary>
    Friend Shared ReadOnly Property EnhancedMenu() As String
        Get
            EnhancedMenu = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "518", "Enhanced Menu")
        End Get
    End Property

    Friend Shared ReadOnly Property SimpleMenu() As String
        Get
            SimpleMenu = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "519", "Simple Menu")
        End Get
    End Property

    ''' <summary>
    ''' ActivateHierarchy is 514 and this counterpart is 520. They are not adjacent, so anyone
    ''' looking for the pair by number must check both places.
    ''' </summary>
    Friend Shared ReadOnly Property DeactivateHierarchy() As String
        Get
            DeactivateHierarchy = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "520", "Deactivate Hiearchy")
        End Get
    End Property

    ''' <summary>
    ''' Expand and collapse of a hierarchy node use 521 and 522. ExpandToLevel at 854 is a separate
    ''' entry.
    ''' </summary>
    Friend Shared ReadOnly Property ExpandHierarchyNode() As String
        Get
            ExpandHierarchyNode = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "521", "Expand Hierarchy Node")
        End Get
    End Property

    Friend Shared ReadOnly Property CollapseHierarchyNode() As String
        Get
            CollapseHierarchyNode = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "522", "Collapse Hierarchy Node")
        End Get
    End Property

    Friend Shared ReadOnly Property FilterAndDrillDown() As String
        Get
            FilterAndDrillDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "523", "Filter and Drill Down")
        End Get
    End Property

    ''' <summary>
    ''' The name puts Hierarchy first, while the default "Drill Hierarchy" puts the verb first.
    ''' </summary>
    Friend Shared ReadOnly Property HierarchyDrill() As String
        Get
            HierarchyDrill = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "524", "Drill Hierarchy")
        End Get
    End Property

    Friend Shared ReadOnly Property Sort(ByVal iText As String) As String
        Get
            ' For example, Sort("Region") gives "Sort Region". An empty argument leaves the
            ' default as "Sort " with a trailing space.
            Sort = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "525", "Sort " & iText, iText)
        End Get
    End Property

    ''' <summary>
    ''' The short sort commands at 526 to 531 have longer parallel forms at 855 to 858. For example,
    ''' AscendingByKey gives "Ascending by Key", while SortAscendingByKey gives "Sort Ascending by
    ''' Key".
    ''' </summary>
    Friend Shared ReadOnly Property SortAscending() As String
        Get
            SortAscending = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "526", "Sort Ascending")
        End Get
    End Property

    Friend Shared ReadOnly Property AscendingByKey() As String
        Get
            AscendingByKey = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "527", "Ascending by Key")
        End Get
    End Property

    Friend Shared ReadOnly Property AscendingByText() As String
        Get
            AscendingByText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "528", "Ascending by Text")
        End Get
    End Property

    Friend Shared ReadOnly Property SortDescending() As String
        Get
            SortDescending = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "529", "Sort Descending")
        End Get
    End Property

    Friend Shared ReadOnly Property DescendingByKey() As String
        Get
            DescendingByKey = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "530", "Descending by Key")
        End Get
    End Property

    Friend Shared ReadOnly Property DescendingByText() As String
        Get
            DescendingByText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "531", "Descending by Text")
        End Get
    End Property

    Friend Shared ReadOnly Property ExchangeWith(ByVal iText As String) As String
        Get
            ' For example, iText = "Region" gives "Exchange Region with". The default ends at
            ' "with", so the text the caller shows next has to complete the phrase.
            ExchangeWith = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "532", "Exchange " & iText & " with", iText)
        End Get
    End Property

    ''' <summary>
    ''' The cell type captions run from 294 to 300, and CellType_Structure joins them at 533. The
    ''' CellType_ prefix groups them by name only, since their numbers are not contiguous.
    ''' </summary>
    Friend Shared ReadOnly Property CellType_Structure() As String
        Get
            CellType_Structure = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "533", "Structure")
        End Get
    End Property

    ''' <summary>
    ''' No property here asks this pool for 534 to 536, so this message takes 537.
    ''' </summary>
    Friend Shared ReadOnly Property TheSystemIsNotABWSystem() As String
        Get
            TheSystemIsNotABWSystem = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "537", "The System is Not a BW System.")
        End Get
    End Property

    Friend Shared ReadOnly Property TheBWSystemHasVersionXButTheAnalzyerRequiresVersionY(ByVal iCurrentVersion As String, ByVal iRequiredVersion As String) As String
        Get
            ' Two inserts are passed in a fixed order, current version first and required version
            ' second. Swapping the arguments swaps their places in the message.
            TheBWSystemHasVersionXButTheAnalzyerRequiresVersionY = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "538", "The BW System has Version  " & iCurrentVersion & " but Required is Version " & iRequiredVersion, iCurrentVersion, iRequiredVersion)
        End Get
    End Property

    Friend Shared ReadOnly Property Presentation() As String
        Get
            ' This shares its default with PresentationText, which uses text 114, but it has its
            ' own pool number.
            Presentation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "539", "Presentation")
        End Get
    End Property

    ''' <summary>
    ''' Sort According to (540) ends at "to" and takes no insert, so any following word is supplied
    ''' outside this property. Sort Direction follows at 541.
    ''' </summary>
    Friend Shared ReadOnly Property SortAccordingTo() As String
        Get
            SortAccordingTo = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "540", "Sort According to")
        End Get
    End Property

    Friend Shared ReadOnly Property SortDirection() As String
        Get
            SortDirection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "541", "Sort Direction")
        End Get
    End Property

    ''' <summary>
    ''' SuppressResultRows (542) and SuppressResult (624) are separate entries. Only the first names
    ''' rows.
    ''' </summary>
    Friend Shared ReadOnly Property SuppressResultRows() As String
        Get
            SuppressResultRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "542", "Suppress Result Rows")
        End Get
    End Property

    ''' <summary>
    ''' Attributes at 543 is the bare plural; AvailableAttributes (739) and SelectedAttributes (741)
    ''' add a qualifier.
    ''' </summary>
    Friend Shared ReadOnly Property Attributes() As String
        Get
            Attributes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "543", "Attributes")
        End Get
    End Property

    ''' <summary>
    ''' The default ends at "in". TabularView and MultidimensionalView at 545 and 546 hold the two
    ''' choices that can complete it, as separate lookups.
    ''' </summary>
    Friend Shared ReadOnly Property PresentTheDataIn() As String
        Get
            PresentTheDataIn = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "544", "Present the Data in")
        End Get
    End Property

    Friend Shared ReadOnly Property TabularView() As String
        Get
            TabularView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "545", "Tabular View")
        End Get
    End Property

    Friend Shared ReadOnly Property MultidimensionalView() As String
        Get
            MultidimensionalView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "546", "Multidimensional View")
        End Get
    End Property

    ''' <summary>
    ''' The defaults for columns (547) and rows (548) end at "Till" with no insert, so the level
    ''' itself is not part of this text.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayTheColumnsHierarchicallyAndExpandTill() As String
        Get
            DisplayTheColumnsHierarchicallyAndExpandTill = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "547", "Display the Columns Hierarchically and Expand Till")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayTheRowsHierarchicallyAndExpandTill() As String
        Get
            DisplayTheRowsHierarchicallyAndExpandTill = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "548", "Display the Rows Hierarchically and Expand Till")
        End Get
    End Property

    Friend Shared ReadOnly Property DataFormatting() As String
        Get
            ' Number 552 is declared ahead of 549 and 550. The pool number picks the text, not the
            ' position in this file, so properties can be reordered safely but must not be
            ' renumbered.
            DataFormatting = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "552", "Data Formatting")
        End Get
    End Property

    ''' <summary>
    ''' Text 549 labels the sign options whose number samples sit at 558 to 561.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayOfSigns() As String
        Get
            DisplayOfSigns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "549", "Display of +/- Signs")
        End Get
    End Property

    ''' <summary>
    ''' Display of Zeros at 550 and ShowZerosAs at 790 are separate entries. No property here asks
    ''' this pool for 551.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayOfZeros() As String
        Get
            DisplayOfZeros = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "550", "Display of Zeros")
        End Get
    End Property

    Friend Shared ReadOnly Property PresentationOptions() As String
        Get
            PresentationOptions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "553", "Presentation Options")
        End Get
    End Property

    ''' <summary>
    ''' Rows use 554 and columns use 555. The nearby single-word entries Left, Right, Top and Bottom
    ''' have their own numbers (556, 557, 308, 309).
    ''' </summary>
    Friend Shared ReadOnly Property ResultPositionForTheRows() As String
        Get
            ResultPositionForTheRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "554", "Result Position for the Rows")
        End Get
    End Property

    Friend Shared ReadOnly Property ResultPositionForTheColumns() As String
        Get
            ResultPositionForTheColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "555", "Result Position for the Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property Left() As String
        Get
            ' Inside this class, an unqualified Left resolves to this property rather than to the
            ' Strings function. Any string slicing in this class therefore has to write
            ' Strings.Left.
            Left = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "556", "Left")
        End Get
    End Property

    Friend Shared ReadOnly Property Right() As String
        Get
            ' Inside this class, an unqualified Right resolves to this property rather than to the
            ' Strings function. Any string slicing in this class therefore has to write
            ' Strings.Right.
            Right = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "557", "Right")
        End Get
    End Property

    Friend Shared ReadOnly Property SignDisplayAfter() As String
        Get
            ' Number 559 is declared before 558. The default shows the value minus five with its
            ' sign after the digit, so the option label is itself a sample of the style.
            SignDisplayAfter = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "559", "5-")
        End Get
    End Property

    Friend Shared ReadOnly Property SignDisplayBefore() As String
        Get
            ' This is a sample of minus five with a leading sign, under number 558.
            SignDisplayBefore = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "558", "-5")
        End Get
    End Property

    Friend Shared ReadOnly Property SignDisplayBrackets() As String
        Get
            ' This is a sample of minus five written in brackets instead of with a sign.
            SignDisplayBrackets = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "560", "(5)")
        End Get
    End Property

    Friend Shared ReadOnly Property SignDisplayDefault() As String
        Get
            ' The default for this choice is a plain word, not a number sample like the other
            ' three sign styles.
            SignDisplayDefault = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "561", "Default")
        End Get
    End Property

    ''' <summary>
    ''' Active is 562 and InActive is 632, far apart. ActiveAllValuesZero at 563 is a third,
    ''' separate state.
    ''' </summary>
    Friend Shared ReadOnly Property Active() As String
        Get
            Active = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "562", "Active")
        End Get
    End Property

    Friend Shared ReadOnly Property ActiveAllValuesZero() As String
        Get
            ' The brackets and "= 0" are part of the default label, not a formula that is
            ' evaluated here.
            ActiveAllValuesZero = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "563", "Active (All Values = 0)")
        End Get
    End Property

    Friend Shared ReadOnly Property ApplyTo() As String
        Get
            ApplyTo = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "564", "Apply to")
        End Get
    End Property

    Friend Shared ReadOnly Property ApplyZeroSuppressionToMembersOf(ByVal iStructureName As String) As String
        Get
            ' For example, iStructureName = "Key Figures" gives the default "Apply as Well to
            ' Members of Structure Key Figures". The name is also passed on as the insert.
            ApplyZeroSuppressionToMembersOf = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "565", "Apply as Well to Members of Structure " & iStructureName, iStructureName)
        End Get
    End Property

    ''' <summary>
    ''' Columns, Rows and Columns, and Rows are declared in number order, 566 to 568. The combined
    ''' label is its own entry, not Rows joined with Columns.
    ''' </summary>
    Friend Shared ReadOnly Property Columns() As String
        Get
            Columns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "566", "Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property RowsAndColumns() As String
        Get
            RowsAndColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "567", "Rows and Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property Rows() As String
        Get
            Rows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "568", "Rows")
        End Get
    End Property

    Friend Shared ReadOnly Property ZeroSuppression() As String
        Get
            ZeroSuppression = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "569", "Zero Suppression")
        End Get
    End Property

    ''' <summary>
    ''' Document link options for data, master data and metadata use 570 to 572 in one run.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayDocumentLinksOnData() As String
        Get
            DisplayDocumentLinksOnData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "570", "Display Document Links on Data")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayDocumentLinksOnMasterData() As String
        Get
            DisplayDocumentLinksOnMasterData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "571", "Display Document Links on Master Data")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayDocumentLinksOnMetaData() As String
        Get
            DisplayDocumentLinksOnMetaData = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "572", "Display Document Links on Metadata")
        End Get
    End Property

    ''' <summary>
    ''' Display Scaling Factors at 573 is separate from the field label ScalingFactor at 591.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayScalingFactors() As String
        Get
            DisplayScalingFactors = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "573", "Display Scaling Factors")
        End Get
    End Property

    ''' <summary>
    ''' The ampersand in the default is a literal character inside the string. The Visual Basic
    ''' concatenation operator only acts outside the quotes.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayDragAndRelateLinks() As String
        Get
            DisplayDragAndRelateLinks = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "574", "Display Drag & Relate Links")
        End Get
    End Property

    ''' <summary>
    ''' Display, Display without Currency/Unit, Do not Display and Display as ... use 575 to 578.
    ''' DisplayWithoutUnit's default names both currency and unit, though its identifier says only
    ''' Unit.
    ''' </summary>
    Friend Shared ReadOnly Property Display() As String
        Get
            Display = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "575", "Display")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayWithoutUnit() As String
        Get
            DisplayWithoutUnit = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "576", "Display without Currency/Unit")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotDisplay() As String
        Get
            DoNotDisplay = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "577", "Do not Display")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayAs() As String
        Get
            DisplayAs = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "578", "Display as ...")
        End Get
    End Property

    Friend Shared ReadOnly Property LocalQueryPropertiesOf(ByVal iText As String) As String
        Get
            ' For example, iText = "Sales" gives the default "Local Query Properties of Sales".
            LocalQueryPropertiesOf = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "579", "Local Query Properties of " & iText, iText)
        End Get
    End Property

    Friend Shared ReadOnly Property AggregationForDimensionNotAllowed(ByVal iText As String) As String
        Get
            ' For example, iText = "Region" gives the default "Aggregation of Dimension Region is
            ' Not Supported."
            AggregationForDimensionNotAllowed = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "580", "Aggregation of Dimension " & iText & " is Not Supported.", iText)
        End Get
    End Property

    ''' <summary>
    ''' The message at 581 takes no insert and starts nothing. The property only returns the text.
    ''' </summary>
    Friend Shared ReadOnly Property StartBrowserToViewDocuments() As String
        Get
            StartBrowserToViewDocuments = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "581", "Start Browser to View Documents.")
        End Get
    End Property

    ''' <summary>
    ''' The default ends with "For" and takes no argument, so any object name has to be appended by
    ''' the caller. PropertiesForCharacteristic at 304 instead takes the name as an insert.
    ''' </summary>
    Friend Shared ReadOnly Property PropertiesFor() As String
        Get
            PropertiesFor = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "582", "Properties For")
        End Get
    End Property

    ''' <summary>
    ''' Number Format (583) and DataFormatting (552) are separate headings.
    ''' </summary>
    Friend Shared ReadOnly Property NumberFormat() As String
        Get
            NumberFormat = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "583", "Number Format")
        End Get
    End Property

    Friend Shared ReadOnly Property Sorting() As String
        Get
            Sorting = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "584", "Sorting")
        End Get
    End Property

    ''' <summary>
    ''' The sentence at 585 ends with a full stop and takes no insert. It reads as a standalone
    ''' notice.
    ''' </summary>
    Friend Shared ReadOnly Property CalculationsApplyToDisplayedDataOnly() As String
        Get
            CalculationsApplyToDisplayedDataOnly = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "585", "Calculations apply to displayed data only.")
        End Get
    End Property

    ''' <summary>
    ''' Calculate Result as (586) and Calculate Single Values as (587) both end in "as". The choices
    ''' that follow them are separate entries in the 598 to 628 range.
    ''' </summary>
    Friend Shared ReadOnly Property CalculateResultAs() As String
        Get
            CalculateResultAs = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "586", "Calculate Result as")
        End Get
    End Property

    Friend Shared ReadOnly Property CalculateSingleValuesAs() As String
        Get
            CalculateSingleValuesAs = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "587", "Calculate Single Values as")
        End Get
    End Property

    Friend Shared ReadOnly Property Cumulate() As String
        Get
            Cumulate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "588", "Cumulate")
        End Get
    End Property

    Friend Shared ReadOnly Property AlsoApplyToResults() As String
        Get
            ' The default keeps a trailing space, so anything that matches on the exact text must
            ' include it.
            AlsoApplyToResults = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "589", "Also Apply to Results ")
        End Get
    End Property

    Friend Shared ReadOnly Property Highlighting() As String
        Get
            ' The default keeps a trailing space, so anything that matches on the exact text must
            ' include it.
            Highlighting = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "590", "Highlighting ")
        End Get
    End Property

    ''' <summary>
    ''' Scaling Factor and Decimal Places use 591 and 592. Neither carries a value; the factor or
    ''' place count is shown outside this text.
    ''' </summary>
    Friend Shared ReadOnly Property ScalingFactor() As String
        Get
            ScalingFactor = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "591", "Scaling Factor")
        End Get
    End Property

    Friend Shared ReadOnly Property DecimalPlaces() As String
        Get
            DecimalPlaces = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "592", "Decimal Places")
        End Get
    End Property

    ''' <summary>
    ''' Leave Sorting takes 593. No property here asks this pool for 594 or 595.
    ''' </summary>
    Friend Shared ReadOnly Property LeaveSorting() As String
        Get
            LeaveSorting = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "593", "Leave Sorting")
        End Get
    End Property

    ''' <summary>
    ''' The parentheses in "Sort (Enhanced)" and "Sort (Simple)" at 596 and 597 are part of the
    ''' defaults.
    ''' </summary>
    Friend Shared ReadOnly Property SortEnhanced() As String
        Get
            SortEnhanced = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "596", "Sort (Enhanced)")
        End Get
    End Property

    Friend Shared ReadOnly Property SortSimple() As String
        Get
            SortSimple = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "597", "Sort (Simple)")
        End Get
    End Property

    ''' <summary>
    ''' Numbers 598 to 628 hold the calculation choices. The run has gaps: no property here asks
    ''' this pool for 611 or for 613 to 622.
    ''' </summary>
    Friend Shared ReadOnly Property Average() As String
        Get
            Average = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "598", "Average")
        End Get
    End Property

    ''' <summary>
    ''' Each non-zero variant (599 for average, 601 for counting) is its own entry, not built from
    ''' the plain one by adding words.
    ''' </summary>
    Friend Shared ReadOnly Property AverageNonZero() As String
        Get
            AverageNonZero = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "599", "Average (Do Not Take Zero into Account)")
        End Get
    End Property

    ''' <summary>
    ''' The name is Count, but the default is "Counting All Values". In an expression inside this
    ''' class, an unqualified Count binds to this property.
    ''' </summary>
    Friend Shared ReadOnly Property Count() As String
        Get
            Count = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "600", "Counting All Values")
        End Get
    End Property

    ''' <summary>
    ''' The "&lt;&gt;" in the default is literal text; nothing here compares or evaluates it.
    ''' </summary>
    Friend Shared ReadOnly Property CountNonZero() As String
        Get
            CountNonZero = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "601", "Counting All Values <> 0")
        End Get
    End Property

    Friend Shared ReadOnly Property Maximum() As String
        Get
            Maximum = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "602", "Maximum")
        End Get
    End Property

    Friend Shared ReadOnly Property Minimum() As String
        Get
            Minimum = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "603", "Minimum")
        End Get
    End Property

    ''' <summary>
    ''' The names do not match the defaults word for word. Overall maps to "Exclusive Filter" at
    ''' 604, Query maps to "Inclusive Filter" at 605, and NormResult at 606 reads "Normalize
    ''' Sub-Totals". Going by the name alone can pick the wrong caption.
    ''' </summary>
    Friend Shared ReadOnly Property NormOverallResult() As String
        Get
            NormOverallResult = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "604", "Normalize Result (Exclusive Filter)")
        End Get
    End Property

    Friend Shared ReadOnly Property NormQueryResult() As String
        Get
            NormQueryResult = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "605", "Normalize Result (Inclusive Filter)")
        End Get
    End Property

    Friend Shared ReadOnly Property NormResult() As String
        Get
            NormResult = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "606", "Normalize Sub-Totals")
        End Get
    End Property

    ''' <summary>
    ''' Ranked List at 607 and its Olympic variant at 608 are separate entries. The second default
    ''' begins with "Rank", not "Ranked".
    ''' </summary>
    Friend Shared ReadOnly Property RankedList() As String
        Get
            RankedList = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "607", "Ranked List")
        End Get
    End Property

    Friend Shared ReadOnly Property RankedListOlympic() As String
        Get
            RankedListOlympic = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "608", "Rank List (Olympic)")
        End Get
    End Property

    Friend Shared ReadOnly Property SuppressValues() As String
        Get
            SuppressValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "609", "Suppress Values")
        End Get
    End Property

    Friend Shared ReadOnly Property Undefined() As String
        Get
            ' The parentheses are part of the default text itself.
            Undefined = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "610", "(Nothing Defined)")
        End Get
    End Property

    ''' <summary>
    ''' Standard Deviation is 612 and Variance is 625. The gap between them is unused in this class.
    ''' </summary>
    Friend Shared ReadOnly Property StandardDeviation() As String
        Get
            StandardDeviation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "612", "Standard Deviation")
        End Get
    End Property

    ''' <summary>
    ''' Summation (623) and SummationOfRoundedValues (628) are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property Summation() As String
        Get
            Summation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "623", "Summation")
        End Get
    End Property

    Friend Shared ReadOnly Property SuppressResult() As String
        Get
            SuppressResult = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "624", "Suppress Result")
        End Get
    End Property

    Friend Shared ReadOnly Property Variance() As String
        Get
            Variance = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "625", "Variance")
        End Get
    End Property

    ''' <summary>
    ''' First Value is 626 and Last Value is 627.
    ''' </summary>
    Friend Shared ReadOnly Property FirstValue() As String
        Get
            FirstValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "626", "First Value")
        End Get
    End Property


    Friend Shared ReadOnly Property LastValue() As String
        Get
            LastValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "627", "Last Value")
        End Get
    End Property

    Friend Shared ReadOnly Property SummationOfRoundedValues() As String
        Get
            SummationOfRoundedValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "628", "Summation of Rounded Values")
        End Get
    End Property

    Friend Shared ReadOnly Property CalculateAlongTheColumns() As String
        Get
            ' Number 631 sits ahead of 629 and 630 in this file. The order of declaration has no
            ' effect on which text each property returns.
            CalculateAlongTheColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "631", "Calculate Along the Columns")
        End Get
    End Property

    ''' <summary>
    ''' Identifiers ignore case but not spelling, so callers reach text 629 only through the name
    ''' exactly as declared.
    ''' </summary>
    Friend Shared ReadOnly Property UseDefaultDircetion() As String
        Get
            UseDefaultDircetion = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "629", "Use Default Direction")
        End Get
    End Property

    Friend Shared ReadOnly Property CalculateAlongTheRows() As String
        Get
            CalculateAlongTheRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "630", "Calculate Along the Rows")
        End Get
    End Property

    ''' <summary>
    ''' InActive at 632 answers to Inactive or INACTIVE as well, since identifiers ignore case.
    ''' </summary>
    Friend Shared ReadOnly Property InActive() As String
        Get
            InActive = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "632", "Inactive")
        End Get
    End Property

    ''' <summary>
    ''' The three designer texts use 633 to 635. The first two defaults end in an ellipsis and the
    ''' third does not; each is passed as written. Tools follows at 636.
    ''' </summary>
    Friend Shared ReadOnly Property QueryDesigner() As String
        Get
            QueryDesigner = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "633", "BEx Query Designer...")
        End Get
    End Property

    Friend Shared ReadOnly Property ReportDesigner() As String
        Get
            ReportDesigner = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "634", "BEx Report Designer...")
        End Get
    End Property

    Friend Shared ReadOnly Property WebApplicationDesigner() As String
        Get
            WebApplicationDesigner = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "635", "Web Application Designer")
        End Get
    End Property

    Friend Shared ReadOnly Property Tools() As String
        Get
            Tools = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "636", "Tools")
        End Get
    End Property

    ''' <summary>
    ''' Create, change state, change, toggle state, delete and display exception use 637 to 642 in
    ''' one run. ChangeException and ChangeExceptionState differ by one word and have separate
    ''' numbers.
    ''' </summary>
    Friend Shared ReadOnly Property CreateException() As String
        Get
            CreateException = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "637", "Create Exception")
        End Get
    End Property

    Friend Shared ReadOnly Property ChangeExceptionState() As String
        Get
            ChangeExceptionState = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "638", "Change Exception State")
        End Get
    End Property

    Friend Shared ReadOnly Property ChangeException() As String
        Get
            ChangeException = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "639", "Change Exception")
        End Get
    End Property

    Friend Shared ReadOnly Property ToggleExceptionState() As String
        Get
            ToggleExceptionState = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "640", "Toggle Exception State")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteException() As String
        Get
            DeleteException = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "641", "Delete Exception")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayException() As String
        Get
            DisplayException = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "642", "Display Exception")
        End Get
    End Property

    ''' <summary>
    ''' Deactivate is 643 and Activate is 644. They are declared in that order, deactivate first.
    ''' </summary>
    Friend Shared ReadOnly Property Deactivate() As String
        Get
            Deactivate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "643", "Deactivate")
        End Get
    End Property

    Friend Shared ReadOnly Property Activate() As String
        Get
            Activate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "644", "Activate")
        End Get
    End Property

    ''' <summary>
    ''' Allow Drag and Drop at 645 is separate from the refusal message DropNotPossible at 777.
    ''' </summary>
    Friend Shared ReadOnly Property AllowDragAndDrop() As String
        Get
            AllowDragAndDrop = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "645", "Allow Drag and Drop")
        End Get
    End Property

    ''' <summary>
    ''' Free Characteristics at 646 is the bare heading. The move commands at 659, 660, 665, 666,
    ''' 846 and 847 spell the words out again in their own defaults.
    ''' </summary>
    Friend Shared ReadOnly Property FreeCharacteristics() As String
        Get
            FreeCharacteristics = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "646", "Free Characteristics")
        End Get
    End Property

    ''' <summary>
    ''' The theme texts run from 647 to 651. ThemeAlreadyExists and the two success messages take no
    ''' insert, so they cannot name a theme.
    ''' </summary>
    Friend Shared ReadOnly Property PleaseEnterANewThemeName() As String
        Get
            PleaseEnterANewThemeName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "647", "Please Enter a New Theme Name.")
        End Get
    End Property

    Friend Shared ReadOnly Property ThemeName() As String
        Get
            ThemeName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "648", "Theme name")
        End Get
    End Property

    Friend Shared ReadOnly Property ThemeAlreadyExists() As String
        Get
            ThemeAlreadyExists = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "649", "Theme Already Exists.")
        End Get
    End Property

    Friend Shared ReadOnly Property ThemeSuccessfullyUpdatedFromWorkbook() As String
        Get
            ThemeSuccessfullyUpdatedFromWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "650", "Theme Successfully Updated from Workbook.")
        End Get
    End Property

    Friend Shared ReadOnly Property ThemesSuccessfullySaved() As String
        Get
            ThemesSuccessfullySaved = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "651", "Themes Successfully Saved.")
        End Get
    End Property

    Friend Shared ReadOnly Property PleaseEnterAThemeNameWithAtMost30Characters() As String
        Get
            ' The limit of 30 appears only in the message text; nothing in this class checks the
            ' length of a theme name.
            PleaseEnterAThemeNameWithAtMost30Characters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "652", "Please Enter a Theme Name with at most 30 Characters.")
        End Get
    End Property

    Friend Shared ReadOnly Property Connection() As String
        Get
            Connection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "653", "Connection")
        End Get
    End Property

    ''' <summary>
    ''' Identifiers ignore case, so AdjustPrintArea also resolves to this property at 654.
    ''' </summary>
    Friend Shared ReadOnly Property AdjustPrintarea() As String
        Get
            AdjustPrintarea = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "654", "Adjust Print Area")
        End Get
    End Property

    ''' <summary>
    ''' This message at 655 is separate from the QueryDesigner caption at 633.
    ''' </summary>
    Friend Shared ReadOnly Property TheQueryDesignerIsNotInstalled() As String
        Get
            TheQueryDesignerIsNotInstalled = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "655", "The Query Designer is Not Installed")
        End Get
    End Property

    ''' <summary>
    ''' Please Wait at 656 and AnalyzerIsProcessing at 248 are two separate waiting texts.
    ''' </summary>
    Friend Shared ReadOnly Property PleaseWait() As String
        Get
            PleaseWait = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "656", "Please Wait.")
        End Get
    End Property

    ''' <summary>
    ''' All four names say Dimension in the singular, while the defaults at 657 and 659 say
    ''' Dimensions. Match captions by number, not by name.
    ''' </summary>
    Friend Shared ReadOnly Property MoveSelectedDimensionFromColumnsToTheRows() As String
        Get
            MoveSelectedDimensionFromColumnsToTheRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "657", "Move Selected Dimensions from the Columns to the Rows")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveSelectedDimensionFromRowsToTheColumns() As String
        Get
            MoveSelectedDimensionFromRowsToTheColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "658", "Move Selected Dimension from Rows to the Columns")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveSelectedDimensionFromRowsToTheFreeCharacteristics() As String
        Get
            MoveSelectedDimensionFromRowsToTheFreeCharacteristics = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "659", "Move Selected Dimensions from the Rows to the Free Characteristics")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveSelectedDimensionFromFreeCharateristicsToTheRows() As String
        Get
            MoveSelectedDimensionFromFreeCharateristicsToTheRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "660", "Move Selected Dimension from the Free Characteristics to the Rows")
        End Get
    End Property

    ''' <summary>
    ''' Up and down moves for columns, rows and free characteristics use 661 to 666, up before down
    ''' for each. The top and bottom moves for the same three areas sit at 842 to 847 in the same
    ''' area order.
    ''' </summary>
    Friend Shared ReadOnly Property MoveUpCol() As String
        Get
            MoveUpCol = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "661", "Move Selected Dimension of the Columns One Position Up")
        End Get
    End Property


    Friend Shared ReadOnly Property MoveDownCol() As String
        Get
            MoveDownCol = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "662", "Move Selected Dimension of the Columns One Position Down")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveUpRows() As String
        Get
            MoveUpRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "663", "Move Selected Dimension of the Rows One Position Up")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveDownRows() As String
        Get
            MoveDownRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "664", "Move Selected Dimension of the Rows One Position Down")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveUpFree() As String
        Get
            MoveUpFree = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "665", "Move Selected Dimension of the Free Characteristics One Position Up")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveDownFree() As String
        Get
            MoveDownFree = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "666", "Move Selected Dimension of the Free Characteristics One Position Down")
        End Get
    End Property

    ''' <summary>
    ''' Here Down comes before Up, at 667 and 668, the reverse of the column, row and free
    ''' characteristic moves.
    ''' </summary>
    Friend Shared ReadOnly Property MoveDisplayAttributeOnPositionDown() As String
        Get
            MoveDisplayAttributeOnPositionDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "667", "Move Display Attribute One Position Down")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveDisplayAttributeOnPositionUp() As String
        Get
            MoveDisplayAttributeOnPositionUp = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "668", "Move Display Attribute One Position Up")
        End Get
    End Property

    ''' <summary>
    ''' Adding and removing attributes use 669 and 670. The dimension counterparts run the other
    ''' way, with remove at 715 and add at 716.
    ''' </summary>
    Friend Shared ReadOnly Property AddTheSelectedAttributesToTheDisplayedAttributes() As String
        Get
            AddTheSelectedAttributesToTheDisplayedAttributes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "669", "Add the Selected Attributes to the Displayed Attributes")
        End Get
    End Property

    Friend Shared ReadOnly Property RemoveTheSelectedAttributesFromTheDisplayedAttributes() As String
        Get
            RemoveTheSelectedAttributesFromTheDisplayedAttributes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "670", "Remove the Selected Attributes from the Displayed Attributes")
        End Get
    End Property

    ''' <summary>
    ''' Do-not-display comes first here, at 671, with Display at 672. This is the reverse order of
    ''' the other display pairs.
    ''' </summary>
    Friend Shared ReadOnly Property DoNotDisplayTechnicalNames() As String
        Get
            DoNotDisplayTechnicalNames = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "671", "Do Not Display Technical Names")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayTechnicalNames() As String
        Get
            DisplayTechnicalNames = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "672", "Display Technical Names")
        End Get
    End Property

    ''' <summary>
    ''' Information at 673 is separate from DisplayInformation at 417 and DoNotDisplayInformation at
    ''' 420.
    ''' </summary>
    Friend Shared ReadOnly Property Information() As String
        Get
            Information = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "673", "Information")
        End Get
    End Property

    Friend Shared ReadOnly Property ProvideResultOffline() As String
        Get
            ProvideResultOffline = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "674", "Provide the Result Offline")
        End Get
    End Property

    ''' <summary>
    ''' The name mentions an assigned query view, but the default is only "Reference the View". The
    ''' name is no guide to the wording.
    ''' </summary>
    Friend Shared ReadOnly Property ReferenceTheAssignedQueryView() As String
        Get
            ReferenceTheAssignedQueryView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "675", "Reference the View")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteAssignmentOfQueryView() As String
        Get
            DeleteAssignmentOfQueryView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "676", "Delete Assignment of Query / Query View")
        End Get
    End Property

    Friend Shared ReadOnly Property AssignQueryView() As String
        Get
            AssignQueryView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "677", "Assign Query / Query View")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteDataProvider() As String
        Get
            DeleteDataProvider = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "678", "Delete Data Provider")
        End Get
    End Property

    Friend Shared ReadOnly Property [Goto]() As String
        Get
            ' The brackets are required because GoTo is a Visual Basic keyword.
            [Goto] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "679", "Goto")
        End Get
    End Property

    Friend Shared ReadOnly Property [New]() As String
        Get
            ' The brackets are required because New is a Visual Basic keyword.
            [New] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "680", "New")
        End Get
    End Property

    ''' <summary>
    ''' [New] at 680 is the bare word. These two at 681 and 682 carry their whole phrase and are not
    ''' built from [New].
    ''' </summary>
    Friend Shared ReadOnly Property NewSolutionWorkbook() As String
        Get
            NewSolutionWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "681", "New Solution Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property NewAdHocAnalysis() As String
        Get
            NewAdHocAnalysis = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "682", "New Adhoc Analysis")
        End Get
    End Property

    ''' <summary>
    ''' Connect is 683 and Disconnect is 684. No property here asks this pool for 685 or 686.
    ''' </summary>
    Friend Shared ReadOnly Property Connect() As String
        Get
            Connect = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "683", "Connect")
        End Get
    End Property

    Friend Shared ReadOnly Property Disconnect() As String
        Get
            Disconnect = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "684", "Disconnect")
        End Get
    End Property

    Friend Shared ReadOnly Property BusinessExplorer() As String
        Get
            BusinessExplorer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "687", "Business Explorer")
        End Get
    End Property

    ''' <summary>
    ''' The name says Toolbox while the default says Toolbar. Anyone searching by the wording finds
    ''' text 688 under this name.
    ''' </summary>
    Friend Shared ReadOnly Property DesignToolbox() As String
        Get
            DesignToolbox = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "688", "Design Toolbar")
        End Get
    End Property

    Friend Shared ReadOnly Property ContextMenuforSelectedCell() As String
        Get
            ContextMenuforSelectedCell = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "689", "Context Menu for Selected Cell")
        End Get
    End Property

    ''' <summary>
    ''' Exit Design Mode at 690 is a separate entry, not DesignMode with a prefix.
    ''' </summary>
    Friend Shared ReadOnly Property ExitDesignMode() As String
        Get
            ExitDesignMode = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "690", "Exit Design Mode")
        End Get
    End Property

    ''' <summary>
    ''' Removal and attachment of macros report through 691 and 693, with AttachMacros at 692
    ''' between them.
    ''' </summary>
    Friend Shared ReadOnly Property MacrosSuccesfullyRemovedFromWorkbook() As String
        Get
            MacrosSuccesfullyRemovedFromWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "691", "VBA Macros have been Succesfully Removed From the Workbook")
        End Get
    End Property

    Friend Shared ReadOnly Property AttachMacros() As String
        Get
            AttachMacros = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "692", "Attach Macros")
        End Get
    End Property

    Friend Shared ReadOnly Property MacrosSuccesfullyAttachedToTheWorkbook() As String
        Get
            MacrosSuccesfullyAttachedToTheWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "693", "VBA Macros have been Succesfully Attached to the Workbook")
        End Get
    End Property

    ''' <summary>
    ''' The "-&gt;" marks in the default are literal characters, not operators, and the whole path
    ''' is a single default with no insert.
    ''' </summary>
    Friend Shared ReadOnly Property NoAccessToVBProjectOfTheWorkbook() As String
        Get
            NoAccessToVBProjectOfTheWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "694", "Choose: Tools->Macro->Security->Trusted sources->Allow Access to All VB projects to Grant Access")
        End Get
    End Property

    Friend Shared ReadOnly Property NoMacroAccess() As String
        Get
            NoMacroAccess = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "695", "No Macro Access")
        End Get
    End Property

    ''' <summary>
    ''' The theme management commands use 696 to 699. Each takes no insert, so none names the theme
    ''' it acts on.
    ''' </summary>
    Friend Shared ReadOnly Property ReadStylesFromWorkbookAndWriteItToSelectedTheme() As String
        Get
            ReadStylesFromWorkbookAndWriteItToSelectedTheme = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "696", "Read the Styles from Workbook and Write Them to the Selected Theme")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteTheSelecetedTheme() As String
        Get
            DeleteTheSelecetedTheme = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "697", "Remove the Selected Theme from the Frontend Theme Collection")
        End Get
    End Property

    Friend Shared ReadOnly Property CreateANewThemeOnTheFrontend() As String
        Get
            CreateANewThemeOnTheFrontend = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "698", "Create a New Theme in the Frontend Theme Collection")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveTheThemeCollectionToTheBW() As String
        Get
            SaveTheThemeCollectionToTheBW = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "699", "Save the Frontend Theme Collection to SAP BW")
        End Get
    End Property

    Friend Shared ReadOnly Property ThemeSucessfullyRemovedFromTheFrontendCollection(ByVal iThemeName As String) As String
        Get
            ' For example, iThemeName = "Blue" gives the default "Theme Blue Sucessfully Removed
            ' From the Frontend Collection". The theme name is also passed on as the insert.
            ThemeSucessfullyRemovedFromTheFrontendCollection = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "700", "Theme " & iThemeName & " Sucessfully Removed From the Frontend Collection", iThemeName)
        End Get
    End Property

    Friend Shared ReadOnly Property About() As String
        Get
            About = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "701", "About...")
        End Get
    End Property

    ''' <summary>
    ''' The release wording is fixed in the default and takes no insert, unlike Version, which
    ''' receives its value from the caller.
    ''' </summary>
    Friend Shared ReadOnly Property FinalRelease() As String
        Get
            FinalRelease = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "703", "Final Release 7")
        End Get
    End Property

    Friend Shared ReadOnly Property Copyright() As String
        Get
            Copyright = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "702", "Copyright © 1997 - 2007")
        End Get
    End Property

    Friend Shared ReadOnly Property Version(ByVal iVersion As String) As String
        Get
            ' The version string is both appended to the default after "Version " and passed on as
            ' the insert.
            Version = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "704", "Version " & iVersion, iVersion)
        End Get
    End Property

    ''' <summary>
    ''' The default is a bare verb with no insert. Whatever it refers to is shown by the caller
    ''' beside it.
    ''' </summary>
    Friend Shared ReadOnly Property Visit() As String
        Get
            Visit = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "705", "Visit")
        End Get
    End Property

    ''' <summary>
    ''' The three sentences at 706 to 708 are separate lookups. A caller that shows them as one
    ''' message joins them itself, unlike OverwriteTheOld3xWorkbookWithThisUpgradedOne, which joins
    ''' its two parts inside the property.
    ''' </summary>
    Friend Shared ReadOnly Property ACriticalProgramErrorOccurred() As String
        Get
            ACriticalProgramErrorOccurred = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "706", "A critical program error occurred.")
        End Get
    End Property

    Friend Shared ReadOnly Property TheProgramHasToClose() As String
        Get
            TheProgramHasToClose = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "707", "The program has to close.")
        End Get
    End Property

    Friend Shared ReadOnly Property PleaseReferToTheTraceForFurtherInformation() As String
        Get
            PleaseReferToTheTraceForFurtherInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "708", "Please refer to the trace for further information")
        End Get
    End Property

    Friend Shared ReadOnly Property PleaseEnterACorrectRange() As String
        Get
            PleaseEnterACorrectRange = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "709", "Please Enter a Correct Range")
        End Get
    End Property

    Friend Shared ReadOnly Property PleaseSelectAQueryOrAView() As String
        Get
            PleaseSelectAQueryOrAView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "710", "Please Select a Query / Query View")
        End Get
    End Property

    ''' <summary>
    ''' ServerError, DetailedDescription and ConnectionClosed use 711 to 713. DetailedDescription
    ''' ends with a colon, and ConnectionClosed starts "Due to this", so its sentence depends on
    ''' text shown before it.
    ''' </summary>
    Friend Shared ReadOnly Property ServerError() As String
        Get
            ServerError = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "711", "An error occurred in the communication with the BW server.")
        End Get
    End Property

    Friend Shared ReadOnly Property DetailedDescription() As String
        Get
            DetailedDescription = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "712", "Detailed Description:")
        End Get
    End Property

    Friend Shared ReadOnly Property ConnectionClosed() As String
        Get
            ConnectionClosed = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "713", "Due to this, the Connection had to be Closed.")
        End Get
    End Property

    ''' <summary>
    ''' Down is 714 and Up is 717, with remove and add between them. The attribute counterparts sit
    ''' at 667 to 670.
    ''' </summary>
    Friend Shared ReadOnly Property MoveTheSelectedDisplayedDimensionDown() As String
        Get
            MoveTheSelectedDisplayedDimensionDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "714", "Move the Selected Displayed Dimension Down")
        End Get
    End Property

    Friend Shared ReadOnly Property RemoveSelectedDimensionsFromTheDisplayedDimensions() As String
        Get
            RemoveSelectedDimensionsFromTheDisplayedDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "715", "Remove Delected Dimensions from the Displayed Dimensions")
        End Get
    End Property

    Friend Shared ReadOnly Property AddTheSelectedDimensionsToTheDisplayedDimensions() As String
        Get
            AddTheSelectedDimensionsToTheDisplayedDimensions = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "716", "Add the Selected Dimensions to the Displayed Dimensions")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveTheSelectedDisplayedDimensionUp() As String
        Get
            MoveTheSelectedDisplayedDimensionUp = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "717", "Move the Selected Displayed Dimension Up")
        End Get
    End Property

    ''' <summary>
    ''' Texts 718 to 720 read as one message in three parts: a statement, a clause beginning "And",
    ''' and a question. Each is a separate lookup, and no joining is done here.
    ''' </summary>
    Friend Shared ReadOnly Property TheStandardTransportSystemIsActive() As String
        Get
            TheStandardTransportSystemIsActive = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "718", "The Standard Transport System is Active.")
        End Get
    End Property

    Friend Shared ReadOnly Property AndYouAreNotConnectedWithAttachedSapgui() As String
        Get
            AndYouAreNotConnectedWithAttachedSapgui = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "719", "And you are Not Connected with Attached SAP GUI.")
        End Get
    End Property

    Friend Shared ReadOnly Property DoYouWantToReconnectWithSapGuiAttached() As String
        Get
            DoYouWantToReconnectWithSapGuiAttached = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "720", "Do You Want To Reconnect With SAP GUI attached?")
        End Get
    End Property

    ''' <summary>
    ''' Display Icons at 721 is separate from DisplaySortIcons (839) and DisplayHierarchyIcons
    ''' (840).
    ''' </summary>
    Friend Shared ReadOnly Property DisplayIcons() As String
        Get
            DisplayIcons = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "721", "Display Icons")
        End Get
    End Property

    ''' <summary>
    ''' No limit value is part of this default or of the one at 744. The number itself is supplied
    ''' outside this text.
    ''' </summary>
    Friend Shared ReadOnly Property MaximumNumberOfDisplayedValues() As String
        Get
            MaximumNumberOfDisplayedValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "722", "Maximum Number of Displayed Values")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplaySuccessMessages() As String
        Get
            DisplaySuccessMessages = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "723", "Display Success Messages")
        End Get
    End Property

    Friend Shared ReadOnly Property ThePasswordIsWrong() As String
        Get
            ThePasswordIsWrong = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "724", "The Password is Wrong")
        End Get
    End Property

    Friend Shared ReadOnly Property PasswordsDoNotMatch() As String
        Get
            PasswordsDoNotMatch = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "725", "Passwords do Not Match")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotDisplaySuccessMessages() As String
        Get
            DoNotDisplaySuccessMessages = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "726", "Do not Display Success Messages")
        End Get
    End Property

    ''' <summary>
    ''' In an expression inside this class, an unqualified Type binds to this property.
    ''' </summary>
    Friend Shared ReadOnly Property Type() As String
        Get
            Type = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "727", "Type")
        End Get
    End Property

    ''' <summary>
    ''' Transfer Values (728), Save Values (729) and Submit (828) are three separate action
    ''' captions.
    ''' </summary>
    Friend Shared ReadOnly Property TransferValues() As String
        Get
            TransferValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "728", "Transfer Values")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveValues() As String
        Get
            SaveValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "729", "Save Values")
        End Get
    End Property

    ''' <summary>
    ''' Message Class and Message Number at 730 and 731 are labels only. No class or number is
    ''' formatted into them.
    ''' </summary>
    Friend Shared ReadOnly Property MessageClass() As String
        Get
            MessageClass = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "730", "Message Class")
        End Get
    End Property

    Friend Shared ReadOnly Property MessageNumber() As String
        Get
            MessageNumber = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "731", "Message Number")
        End Get
    End Property

    Friend Shared ReadOnly Property IncompatibleBWSystemVersionXRequired(ByVal iRequiredVersion As String) As String
        Get
            ' The required version is both joined into the default and passed on as the single
            ' insert.
            IncompatibleBWSystemVersionXRequired = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "732", "Incompatible BW System. Version " & iRequiredVersion & " Required.", iRequiredVersion)
        End Get
    End Property

    ''' <summary>
    ''' DeleteItem has its own number, 733, rather than calling Delete("Item"). That overload would
    ''' request 834 instead, so the two captions are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property DeleteItem() As String
        Get
            DeleteItem = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "733", "Delete Item")
        End Get
    End Property

    ''' <summary>
    ''' Texts 734 and 735 cover the no-messages and messages-present states as separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property CurrentlyThereAreNoMessages() As String
        Get
            CurrentlyThereAreNoMessages = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "734", "Currently There are no Messages")
        End Get
    End Property

    Friend Shared ReadOnly Property ThereAreMessageDoubleClickToDisplay() As String
        Get
            ThereAreMessageDoubleClickToDisplay = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "735", "There are messages. Double-click to display them.")
        End Get
    End Property

    Friend Shared ReadOnly Property StaticParameters() As String
        Get
            StaticParameters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "736", "Static Parameters")
        End Get
    End Property

    ''' <summary>
    ''' Display Filters at 737 and DisplayFilterTexts at 395 are separate options.
    ''' </summary>
    Friend Shared ReadOnly Property DisplayFilters() As String
        Get
            DisplayFilters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "737", "Display Filters")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayTextElements() As String
        Get
            DisplayTextElements = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "738", "Display Text Elements")
        End Get
    End Property

    ''' <summary>
    ''' Available Attributes is 739 and Selected Attributes is 741, with NodePresentation at 740
    ''' between them.
    ''' </summary>
    Friend Shared ReadOnly Property AvailableAttributes() As String
        Get
            AvailableAttributes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "739", "Available Attributes")
        End Get
    End Property

    Friend Shared ReadOnly Property NodePresentation() As String
        Get
            NodePresentation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "740", "Node Presentation")
        End Get
    End Property

    Friend Shared ReadOnly Property SelectedAttributes() As String
        Get
            SelectedAttributes = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "741", "Selected Attributes")
        End Get
    End Property

    Friend Shared ReadOnly Property Slicer() As String
        Get
            Slicer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "742", "Slicer")
        End Get
    End Property

    Friend Shared ReadOnly Property CurrentDefaultWorkbook() As String
        Get
            CurrentDefaultWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "743", "Current Default Workbook")
        End Get
    End Property

    ''' <summary>
    ''' This limit label at 744 is separate from DisplaySystemNameInLocalHistory at 811.
    ''' </summary>
    Friend Shared ReadOnly Property MaximumNumberofObjectsinLocalHistory() As String
        Get
            MaximumNumberofObjectsinLocalHistory = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "744", "Maximum Number of Objects in Local History")
        End Get
    End Property

    ''' <summary>
    ''' Use Default (745) and Use Current (747) are separated by TraceFileName at 746.
    ''' </summary>
    Friend Shared ReadOnly Property UseDefault() As String
        Get
            UseDefault = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "745", "Use Default")
        End Get
    End Property

    Friend Shared ReadOnly Property TraceFileName() As String
        Get
            TraceFileName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "746", "Trace File Name")
        End Get
    End Property

    Friend Shared ReadOnly Property UseCurrent() As String
        Get
            UseCurrent = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "747", "Use Current")
        End Get
    End Property

    ''' <summary>
    ''' This logon option at 748 is separate from the prompts at 719 and 720.
    ''' </summary>
    Friend Shared ReadOnly Property LogonwithAttachedSAPGUI() As String
        Get
            LogonwithAttachedSAPGUI = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "748", "Log on with Attached SAP GUI")
        End Get
    End Property

    Friend Shared ReadOnly Property RecordTrace() As String
        Get
            RecordTrace = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "749", "Record Trace")
        End Get
    End Property

    Friend Shared ReadOnly Property General() As String
        Get
            General = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "750", "General")
        End Get
    End Property

    ''' <summary>
    ''' From 751 onward, each item kind gets a name caption followed by a properties caption:
    ''' buttons 751 and 752, dropdown boxes 753 and 754, checkbox groups 755 and 756, radio button
    ''' groups 757 and 758.
    ''' </summary>
    Friend Shared ReadOnly Property ButtonName() As String
        Get
            ButtonName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "751", "Button Name")
        End Get
    End Property

    Friend Shared ReadOnly Property ButtonProperties() As String
        Get
            ButtonProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "752", "Button Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property DropdownBoxName() As String
        Get
            DropdownBoxName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "753", "Dropdown Box Name")
        End Get
    End Property

    Friend Shared ReadOnly Property DropdownBoxProperties() As String
        Get
            DropdownBoxProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "754", "Dropdown Box Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property CheckboxGroupName() As String
        Get
            CheckboxGroupName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "755", "Checkbox Group Name")
        End Get
    End Property

    Friend Shared ReadOnly Property CheckboxGroupProperties() As String
        Get
            CheckboxGroupProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "756", "Checkbox Group Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property RadioButtonGroupName() As String
        Get
            RadioButtonGroupName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "757", "Radio Button Group Name")
        End Get
    End Property

    Friend Shared ReadOnly Property RadioButtonGroupProperties() As String
        Get
            RadioButtonGroupProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "758", "Radio Button Group Properties")
        End Get
    End Property

    ''' <summary>
    ''' Condition lists use 759 and 760 and exception lists use 761 and 762, name before properties.
    ''' </summary>
    Friend Shared ReadOnly Property ConditionListName() As String
        Get
            ConditionListName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "759", "Condition List Name")
        End Get
    End Property
    Friend Shared ReadOnly Property ConditionListProperties() As String
        Get
            ConditionListProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "760", "Condition List Properties")
        End Get
    End Property
    Friend Shared ReadOnly Property ExceptionListName() As String
        Get
            ExceptionListName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "761", "Exception List Name")
        End Get
    End Property
    Friend Shared ReadOnly Property ExceptionListProperties() As String
        Get
            ExceptionListProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "762", "Exception List Properties")
        End Get
    End Property

    ''' <summary>
    ''' Constants (763) and Filters (764) sit between the exception list and message captions.
    ''' </summary>
    Friend Shared ReadOnly Property Constants() As String
        Get
            Constants = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "763", "Constants")
        End Get
    End Property
    Friend Shared ReadOnly Property Filters() As String
        Get
            Filters = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "764", "Filters")
        End Get
    End Property

    ''' <summary>
    ''' Messages use 765 and 766, and analysis grids use 768 and 769, both name before properties.
    ''' Clipping at 767 sits between them.
    ''' </summary>
    Friend Shared ReadOnly Property MessageName() As String
        Get
            MessageName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "765", "Message Name")
        End Get
    End Property

    Friend Shared ReadOnly Property MessageProperties() As String
        Get
            MessageProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "766", "Message Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property Clipping() As String
        Get
            Clipping = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "767", "Clipping")
        End Get
    End Property

    Friend Shared ReadOnly Property AnalysisGridName() As String
        Get
            AnalysisGridName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "768", "Analysis Grid Name")
        End Get
    End Property

    Friend Shared ReadOnly Property AnalysisGridProperties() As String
        Get
            AnalysisGridProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "769", "Analysis Grid Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property Formula() As String
        Get
            ' The name is singular, but the text reads "Use Formulas", which is an option caption.
            Formula = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "770", "Use Formulas")
        End Get
    End Property

    ''' <summary>
    ''' Here Properties comes first at 771 and Name second at 772, the reverse of the other name and
    ''' properties pairs from 751 onward.
    ''' </summary>
    Friend Shared ReadOnly Property NavigationPaneProperties() As String
        Get
            NavigationPaneProperties = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "771", "Navigation Pane Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property NavigationPaneName() As String
        Get
            NavigationPaneName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "772", "Navigation Pane Name")
        End Get
    End Property

    Friend Shared ReadOnly Property RemoveFromDrillDown(ByVal iCaption As String) As String
        Get
            ' For example, iCaption = "Region" gives the default "Remove Region From Drill Down."
            RemoveFromDrillDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "773", "Remove " & iCaption & " From Drill Down.", iCaption)
        End Get
    End Property

    Friend Shared ReadOnly Property AddD1ToDrillDownAfterD2(ByVal iCaption1 As String, ByVal iCaption2 As String) As String
        Get
            ' The argument order carries the meaning: ("Region", "Country") gives "Add Region to
            ' Drill Down After Country." Both captions are passed on as inserts in that same
            ' order.
            AddD1ToDrillDownAfterD2 = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "774", "Add " & iCaption1 & " to Drill Down After " & iCaption2 & ".", iCaption1, iCaption2)
        End Get
    End Property

    Friend Shared ReadOnly Property ExchangeD1WithD2(ByVal iCaption1 As String, ByVal iCaption2 As String) As String
        Get
            ' For example, ("Region", "Country") gives "Exchange Region with Country." The inserts
            ' follow the argument order.
            ExchangeD1WithD2 = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "775", "Exchange " & iCaption1 & " with " & iCaption2 & ".", iCaption1, iCaption2)
        End Get
    End Property

    ''' <summary>
    ''' Exclude From Filter at 776 is separate from RemoveFilter at 504.
    ''' </summary>
    Friend Shared ReadOnly Property ExcludeFromFilter() As String
        Get
            ExcludeFromFilter = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "776", "Exclude From Filter")
        End Get
    End Property

    ''' <summary>
    ''' The name and default word this differently: the default is "You Cannot Drop Here", at 777.
    ''' </summary>
    Friend Shared ReadOnly Property DropNotPossible() As String
        Get
            DropNotPossible = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "777", "You Cannot Drop Here")
        End Get
    End Property

    Friend Shared ReadOnly Property ReorderTheMembersOf(ByVal iCaption As String) As String
        Get
            ' For example, iCaption = "Region" gives the default "Reorder the Members of Region".
            ReorderTheMembersOf = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "778", "Reorder the Members of " & iCaption, iCaption)
        End Get
    End Property

    ''' <summary>
    ''' The name is plural while the default is singular, so the name is no guide to the exact
    ''' wording.
    ''' </summary>
    Friend Shared ReadOnly Property FilterTheSelectedValues() As String
        Get
            FilterTheSelectedValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "779", "Filter the Selected Value.")
        End Get
    End Property
    Friend Shared ReadOnly Property AddD1ToDrillDown(ByVal iCaption As String) As String
        Get
            ' For example, iCaption = "Region" gives the default "Add Region to Drill Down."
            AddD1ToDrillDown = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "780", "Add " & iCaption & " to Drill Down.", iCaption)
        End Get
    End Property

    Friend Shared ReadOnly Property AddD1ToDrillAccross(ByVal iCaption As String) As String
        Get
            ' For example, iCaption = "Region" gives the default "Add Region to Drill Across."
            AddD1ToDrillAccross = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "781", "Add " & iCaption & " to Drill Across.", iCaption)
        End Get
    End Property

    Friend Shared ReadOnly Property BExAnalyzer() As String
        Get
            ' The local only holds the lookup result before it is returned, so the behaviour
            ' matches the direct assignments elsewhere.
            Dim I As String = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "782", "BEx Analyzer")
            BExAnalyzer = I
        End Get
    End Property

    ''' <summary>
    ''' The name is Help, but the default is "Application Help...".
    ''' DocumentationNotAvailablePleaseContactYourAdmin at 841 is a separate message.
    ''' </summary>
    Friend Shared ReadOnly Property Help() As String
        Get
            Help = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "783", "Application Help...")
        End Get
    End Property

    ''' <summary>
    ''' Text 783 is followed by 785; no property here asks this pool for 784.
    ''' </summary>
    Friend Shared ReadOnly Property ApplyNewStyles() As String
        Get
            ApplyNewStyles = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "785", "Apply New Styles")
        End Get
    End Property

    ''' <summary>
    ''' Reapply Theme Before Rendering (786) and Do Not Use a Theme (787) are separate options.
    ''' HideWorkbookDuringRender at 362 is another rendering label.
    ''' </summary>
    Friend Shared ReadOnly Property ReapplyThemeBeforeRendering() As String
        Get
            ReapplyThemeBeforeRendering = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "786", "Reapply Theme Before Rendering")
        End Get
    End Property

    Friend Shared ReadOnly Property DonotUseATheme() As String
        Get
            DonotUseATheme = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "787", "Do Not Use a Theme")
        End Get
    End Property

    Friend Shared ReadOnly Property Cumulated() As String
        Get
            Cumulated = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "788", "Cumulated")
        End Get
    End Property

    Friend Shared ReadOnly Property Calculations() As String
        Get
            Calculations = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "789", "Calculations")
        End Get
    End Property

    ''' <summary>
    ''' The default ends at "as", so the zero replacement choice follows it from outside this text.
    ''' </summary>
    Friend Shared ReadOnly Property ShowZerosAs() As String
        Get
            ShowZerosAs = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "790", "Show Zeros as")
        End Get
    End Property

    Friend Shared ReadOnly Property ConvertToCurrency() As String
        Get
            ConvertToCurrency = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "791", "Convert to Currency")
        End Get
    End Property

    Friend Shared ReadOnly Property PropertiesWithDots() As String
        Get
            ' This differs from Properties, text 505, only by the trailing ellipsis, and it has
            ' its own pool number so each form can be translated on its own.
            PropertiesWithDots = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "792", "Properties...")
        End Get
    End Property

    Friend Shared ReadOnly Property Keyfigure() As String
        Get
            Keyfigure = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "793", "Keyfigure")
        End Get
    End Property

    ''' <summary>
    ''' The default is fixed text; the property starts nothing and only returns the caption.
    ''' </summary>
    Friend Shared ReadOnly Property LaunchLegacyVersion() As String
        Get
            LaunchLegacyVersion = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "794", "Launch legacy version from RRMX")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayFormats() As String
        Get
            DisplayFormats = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "795", "Display Formats")
        End Get
    End Property

    Friend Shared ReadOnly Property QueryTechName() As String
        Get
            QueryTechName = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "796", "Query Tech Name")
        End Get
    End Property

    Friend Shared ReadOnly Property ChangedAt() As String
        Get
            ChangedAt = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "797", "Changed At")
        End Get
    End Property

    ''' <summary>
    ''' The parenthesised unit is part of each default at 798 and 799. No date or hour value is
    ''' inserted here, and the same applies to the currentness labels at 800 and 801.
    ''' </summary>
    Friend Shared ReadOnly Property RelevanceOfDataDate() As String
        Get
            RelevanceOfDataDate = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "798", "Relevance Of Data (Date)")
        End Get
    End Property

    Friend Shared ReadOnly Property RelevanceOfDataHour() As String
        Get
            RelevanceOfDataHour = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "799", "Relevance Of Data (Hour)")
        End Get
    End Property

    Friend Shared ReadOnly Property CurrentnessOfDataFrom() As String
        Get
            CurrentnessOfDataFrom = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "800", "Currentness of data from")
        End Get
    End Property

    Friend Shared ReadOnly Property CurrentnessOfDataTo() As String
        Get
            CurrentnessOfDataTo = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "801", "Currentness of data to")
        End Get
    End Property

    ''' <summary>
    ''' This message at 802 and TheDefaultWorkbookCouldNotBeFound at 816 are separate entries.
    ''' </summary>
    Friend Shared ReadOnly Property TheWorkbookCouldNotBeFound() As String
        Get
            TheWorkbookCouldNotBeFound = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "802", "The workbook could not be found on the server.")
        End Get
    End Property

    Friend Shared ReadOnly Property Query() As String
        Get
            Query = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "803", "Query")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveView() As String
        Get
            SaveView = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "804", "Save view...")
        End Get
    End Property

    Friend Shared ReadOnly Property ExportToPDF() As String
        Get
            ExportToPDF = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "805", "Export to PDF")
        End Get
    End Property

    Friend Shared ReadOnly Property Broadcaster() As String
        Get
            Broadcaster = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "806", "BEx Broadcaster...")
        End Get
    End Property

    Public Shared ReadOnly Property GLobalDefaultWorkbook() As String
        Get
            ' As with every member of this Friend class, Public reaches no further than the
            ' assembly.
            GLobalDefaultWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "807", "GLobal Default Workbook")
        End Get
    End Property

    Public Shared ReadOnly Property UseSAPStandard() As String
        Get
            ' As with every member of this Friend class, Public reaches no further than the
            ' assembly.
            UseSAPStandard = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "808", "Use SAP Standard")
        End Get
    End Property

    ''' <summary>
    ''' Create New Query at 809 takes no insert. CreateNewQueryBasedOn at 826 takes the provider
    ''' name as an argument.
    ''' </summary>
    Friend Shared ReadOnly Property CreateNewQuery() As String
        Get
            CreateNewQuery = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "809", "Create New Query...")
        End Get
    End Property

    Friend Shared ReadOnly Property EditQuery(ByVal iQueryName As String) As String
        Get
            ' The single quotes belong to the default. For example, iQueryName = "Q1" gives "Edit
            ' Query 'Q1'...".
            EditQuery = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "810", "Edit Query '" & iQueryName & "'...", iQueryName)
        End Get
    End Property

    ''' <summary>
    ''' This option at 811 is separate from the history size label at 744.
    ''' </summary>
    Friend Shared ReadOnly Property DisplaySystemNameInLocalHistory() As String
        Get
            DisplaySystemNameInLocalHistory = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "811", "Display System Name in Local History")
        End Get
    End Property

    ''' <summary>
    ''' The hints at 812 to 814 are plain defaults with no insert.
    ''' </summary>
    Friend Shared ReadOnly Property ToEnterAbssoulteValue() As String
        Get
            ToEnterAbssoulteValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "812", "To enter an absolute value, type in the value and press return.")
        End Get
    End Property

    Friend Shared ReadOnly Property YouCanChangeAllSelectedValues() As String
        Get
            ' The "<STRG>+<RETURN>" in the default is literal text in angle brackets; this class
            ' interprets no key names.
            YouCanChangeAllSelectedValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "813", "To change multiple values, select them, enter the new value in one cell and then press <STRG>+<RETURN>. Special Hint: Use Excel Paste Special for more advanced calculations.")
        End Get
    End Property

    Friend Shared ReadOnly Property ToChangeExistingValue() As String
        Get
            ' The examples in the default, such as x+13%, are text for the user; nothing here
            ' parses or evaluates them.
            ToChangeExistingValue = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "814", "To change the existing value, type for example x+13%, x-11%,  x*90%, or x+47 or x*2")
        End Get
    End Property

    Friend Shared ReadOnly Property ManualPlanning() As String
        Get
            ManualPlanning = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "815", "Manual Planning")
        End Get
    End Property

    Friend Shared ReadOnly Property TheDefaultWorkbookCouldNotBeFound() As String
        Get
            TheDefaultWorkbookCouldNotBeFound = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "816", "The Default Workbook could not be found.")
        End Get
    End Property

    Friend Shared ReadOnly Property OverwriteTheOld3xWorkbookWithThisUpgradedOne() As String
        Get
            ' This message is built from two separate lookups, text 817 and then text 818, with a
            ' vbNewLine between them, so it always spans two lines. Each half has its own number
            ' and its own English default, so each half falls back on its own. The message is
            ' fully translated only when the pool holds both numbers.
            OverwriteTheOld3xWorkbookWithThisUpgradedOne = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "817", "Overwrite the old 3.x workbook with this upgraded one?") & vbNewLine & BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "818", "Once this is done, the workbook cannot be opened with the BW 3.x tools")
        End Get
    End Property

    ''' <summary>
    ''' Text 819 is the last of the upgrade texts. No property here asks this pool for 820.
    ''' </summary>
    Friend Shared ReadOnly Property SaveUpgraded3xWorkbook() As String
        Get
            SaveUpgraded3xWorkbook = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "819", "Save Upgraded 3.x Workbook...")
        End Get
    End Property

    Friend Shared ReadOnly Property PlanningWorkbench() As String
        Get
            ' Number 900 stands apart from the 8xx numbers around it. Moving it into the
            ' neighbouring range would point this property at a different pool entry.
            PlanningWorkbench = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "900", "Planning Modeler...")
        End Get
    End Property

    ''' <summary>
    ''' Text 821 is declared after the lone 900 entry. Declaration order does not affect which entry
    ''' is read.
    ''' </summary>
    Friend Shared ReadOnly Property TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell() As String
        Get
            TheCellIsAlreadyOccupiedByAnItemChooseADifferentCell = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "821", "The cell is already occupied by an item. Choose a different cell.")
        End Get
    End Property

    Friend Shared ReadOnly Property ThereAreVariablesPleaseChangeVariableValues() As String
        Get
            ThereAreVariablesPleaseChangeVariableValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "822", "There are variables. Please change variable values.")
        End Get
    End Property

    Friend Shared ReadOnly Property Behaviour() As String
        Get
            Behaviour = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "823", "Behaviour")
        End Get
    End Property

    ''' <summary>
    ''' This message at 824 is separate from PleaseEnterACorrectRange at 709. It is not built by
    ''' appending to it.
    ''' </summary>
    Friend Shared ReadOnly Property PleaseEnterACorrectRangeWithThreeColumns() As String
        Get
            PleaseEnterACorrectRangeWithThreeColumns = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "824", "Please Enter a Correct Range With ThreeColumns.")
        End Get
    End Property

    Friend Shared ReadOnly Property SuppressRepeatedKeyValues() As String
        Get
            SuppressRepeatedKeyValues = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "825", "Suppress Repeated Key Values")
        End Get
    End Property

    Friend Shared ReadOnly Property CreateNewQueryBasedOn(ByVal iInfoProviderName As String) As String
        Get
            ' For example, iInfoProviderName = "SALES" gives "Create new query based on SALES...".
            ' The ellipsis follows the name directly, and an empty name leaves "Create new query
            ' based on ...".
            CreateNewQueryBasedOn = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "826", "Create new query based on " & iInfoProviderName & "...", iInfoProviderName)
        End Get
    End Property


    Friend Shared ReadOnly Property WebAnalyzer() As String
        Get
            WebAnalyzer = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "827", "BEx Web Anaylzer...")
        End Get
    End Property

    Friend Shared ReadOnly Property Submit() As String
        Get
            Submit = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "828", "Submit")
        End Get
    End Property

    ''' <summary>
    ''' Formula-related texts are spread over Formula (770), AddLocalFormula (829),
    ''' SyntaxErrorInFormula (830) and ConvertToFormula (849).
    ''' </summary>
    Friend Shared ReadOnly Property AddLocalFormula() As String
        Get
            AddLocalFormula = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "829", "Add local formula")
        End Get
    End Property

    Friend Shared ReadOnly Property SyntaxErrorInFormula() As String
        Get
            SyntaxErrorInFormula = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "830", "Syntaxerror in formula")
        End Get
    End Property

    Friend Shared ReadOnly Property DrillAcross(ByVal iText As String) As String
        Get
            ' This overloads the parameterless DrillAcross, which uses text 391. For example,
            ' iText = "Region" gives the default "Drill Region across", and the same value is
            ' passed on as the insert.
            DrillAcross = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "831", "Drill " & iText & " across", iText)
        End Get
    End Property

    Friend Shared ReadOnly Property PleaseEnterADescription() As String
        Get
            PleaseEnterADescription = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "832", "Please Enter a Description")
        End Get
    End Property

    Friend Shared ReadOnly Property Change(ByVal iText As String) As String
        Get
            ' For example, iText = "Row" gives the default "Change Row". The same value is passed
            ' on as the insert.
            Change = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "833", "Change " & iText, iText)
        End Get
    End Property

    ''' <summary>
    ''' This overloads the parameterless Delete property; Visual Basic chooses between them by the
    ''' argument list. Delete returns text 233 "Delete", while Delete("Row") returns text 834 with a
    ''' default of "Delete Row". The brackets only escape the name, and callers write it without
    ''' them.
    ''' </summary>
    Friend Shared ReadOnly Property [Delete](ByVal iText As String) As String
        Get
            [Delete] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "834", "Delete " & iText, iText)
        End Get
    End Property

    ''' <summary>
    ''' The statistic texts use 835 to 838: collect, display, Explain and Statistic.
    ''' </summary>
    Friend Shared ReadOnly Property CollectStatisticInformation() As String
        Get
            CollectStatisticInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "835", "Collect Statistic Information")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayStatisticInformation() As String
        Get
            DisplayStatisticInformation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "836", "Display Statistic Information")
        End Get
    End Property

    Friend Shared ReadOnly Property Explain() As String
        Get
            Explain = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "837", "Explain")
        End Get
    End Property

    Friend Shared ReadOnly Property Statistic() As String
        Get
            Statistic = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "838", "Statistic")
        End Get
    End Property

    ''' <summary>
    ''' Sort icons use 839 and hierarchy icons use 840. DisplayIcons at 721 is the general
    ''' counterpart.
    ''' </summary>
    Friend Shared ReadOnly Property DisplaySortIcons() As String
        Get
            DisplaySortIcons = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "839", "Display Sort Icons")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayHierarchyIcons() As String
        Get
            DisplayHierarchyIcons = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "840", "Display Hierarchy Icons")
        End Get
    End Property

    Friend Shared ReadOnly Property DocumentationNotAvailablePleaseContactYourAdmin() As String
        Get
            DocumentationNotAvailablePleaseContactYourAdmin = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "841", "The Documentation is not available. Please contact Your Administrator.")
        End Get
    End Property

    ''' <summary>
    ''' The top and bottom moves at 842 to 847 follow the order columns, rows, free characteristics,
    ''' with top before bottom in each.
    ''' </summary>
    Friend Shared ReadOnly Property MoveTopCol() As String
        Get
            MoveTopCol = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "842", "Move Selected Dimension of the Columns to the Top")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveBottomCol() As String
        Get
            MoveBottomCol = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "843", "Move Selected Dimension of the Columns to the Bottom")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveTopRows() As String
        Get
            MoveTopRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "844", "Move Selected Dimension of the Rows to the Top")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveBottomRows() As String
        Get
            MoveBottomRows = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "845", "Move Selected Dimension of the Rows to the Bottom")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveTopFree() As String
        Get
            MoveTopFree = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "846", "Move Selected Dimension of the Free Characteristics to the Top")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveBottomFree() As String
        Get
            MoveBottomFree = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "847", "Move Selected Dimension of the Free Characteristics to the Bottom")
        End Get
    End Property

    Friend Shared ReadOnly Property [Variant]() As String
        Get
            ' The brackets are required because Variant is a reserved word in Visual Basic.
            [Variant] = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "848", "Variant")
        End Get
    End Property

    ''' <summary>
    ''' Convert to Formula at 849 is separate from Formula at 770, whose default reads "Use
    ''' Formulas".
    ''' </summary>
    Friend Shared ReadOnly Property ConvertToFormula() As String
        Get
            ConvertToFormula = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "849", "Convert to Formula")
        End Get
    End Property

    ''' <summary>
    ''' Transfer, do-not-transfer and confirm use 850 to 852. Their names must be written exactly as
    ''' declared, since identifier matching ignores only case.
    ''' </summary>
    Friend Shared ReadOnly Property TranferBeforeNavigation() As String
        Get
            TranferBeforeNavigation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "850", "Transfer Plan Value to the Server Before Navigation")
        End Get
    End Property

    Friend Shared ReadOnly Property DoNotTransferBeforeNavigation() As String
        Get
            DoNotTransferBeforeNavigation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "851", "Do not Transfer Plan Values to the Server Before Navigation")
        End Get
    End Property

    Friend Shared ReadOnly Property AskWehtherToTransferBeforeNavigation() As String
        Get
            AskWehtherToTransferBeforeNavigation = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "852", "Confirm Transferring Plan Values to the Server Before Navigation")
        End Get
    End Property

    ''' <summary>
    ''' The default at 853 says "Plan Values", which is more than the identifier AllowInput
    ''' suggests.
    ''' </summary>
    Friend Shared ReadOnly Property AllowInput() As String
        Get
            AllowInput = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "853", "Allow Input of Plan Values")
        End Get
    End Property

    Friend Shared ReadOnly Property ExpandToLevel() As String
        Get
            ExpandToLevel = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "854", "Expand to Level")
        End Get
    End Property

    ''' <summary>
    ''' These four full sort phrases at 855 to 858 are separate from the short forms at 526 to 531.
    ''' </summary>
    Friend Shared ReadOnly Property SortAscendingByText() As String
        Get
            SortAscendingByText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "855", "Sort Ascending by Text")
        End Get
    End Property

    Friend Shared ReadOnly Property SortDescendingByText() As String
        Get
            SortDescendingByText = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "856", "Sort Descending by Text")
        End Get
    End Property

    Friend Shared ReadOnly Property SortAscendingByKey() As String
        Get
            SortAscendingByKey = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "857", "Sort Ascending by Key")
        End Get
    End Property

    Friend Shared ReadOnly Property SortDescendingByKey() As String
        Get
            SortDescendingByKey = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "858", "Sort Descending by Key")
        End Get
    End Property

    ''' <summary>
    ''' Text 859 is the highest number of the 8xx block in this pool. Only PlanningWorkbench's 900
    ''' is higher.
    ''' </summary>
    Friend Shared ReadOnly Property LaunchAnalyerWheneverExcelStarts() As String
        Get
            LaunchAnalyerWheneverExcelStarts = BExTextPool.BWTextReport("RSR_BEXANALYZER_TEXT", "859", "Launch Analyer Whenever Excel Starts")
        End Get
    End Property

    Friend Shared ReadOnly Property ChangeOrder() As String
        Get
            ' This is the only lookup here that uses "RSR_NET_SELECTOR_TEXT" instead of
            ' "RSR_BEXANALYZER_TEXT". Number 125 is read within that pool. If the call were moved
            ' to the analyzer pool, it would get whatever that pool keeps under 125 rather than
            ' "Change Order".
            ChangeOrder = BExTextPool.BWTextReport("RSR_NET_SELECTOR_TEXT", "125", "Change Order")
        End Get
    End Property

End Class
