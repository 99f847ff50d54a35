Imports dramevel.bi.et.Communication.BExTextPool

''' <summary>
''' This class contains the texts for the selector UI.
''' </summary>
Public NotInheritable Class SELTexts

    ''' <summary>
    ''' SELTexts cannot be instantiated because the constructor is Private, and it cannot be derived
    ''' from because the class is NotInheritable, so every text is read through a Shared property
    ''' such as SELTexts.Ok.
    ''' </summary>
    Private Sub New()
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' Value Selector Texts (dialog title)

    ''' <summary>
    ''' (Show) 
    ''' </summary>
    Public Shared ReadOnly Property Show() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(101, "Show", "Show")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "101", "Show")
        End Get
    End Property

    ''' <summary>
    ''' (Find) 
    ''' </summary>
    Public Shared ReadOnly Property Find() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(102, "Find", "Find")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "102", "Find")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy) 
    ''' </summary>
    Public Shared ReadOnly Property Hierarchy() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(103, "Hierarchy", "Hierarchy")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "103", "Hierarchy")
        End Get
    End Property

    ''' <summary>
    ''' (Date) 
    ''' </summary>
    Public Shared ReadOnly Property [Date]() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(104, "Date", "Date")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "104", "Date")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Hierarchy Selector Texts

    ''' <summary>
    ''' (Use Variable Hierarchy for Selection) 
    ''' </summary>
    Public Shared ReadOnly Property UseVariableHierarchy() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(105, "Use Variable Hierarchy for Selection", "Use Variable Hierarchy for Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "105", "Use Variable Hierarchy for Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Variable Hierarchy) 
    ''' </summary>
    Public Shared ReadOnly Property VariableHierarchy() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(106, "Variable Hierarchy", "Variable Hierarchy")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "106", "Variable Hierarchy")
        End Get
    End Property

    ''' <summary>
    ''' (Time Dependent Hierarchy Structure) 
    ''' </summary>
    Public Shared ReadOnly Property TimeDepHierStructure() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(107, "Time Dependent Hierarchy Structure", "Time Dependent Hierarchy Structure")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "107", "Time Dependent Hierarchy Structure")
        End Get
    End Property

    ''' <summary>
    ''' (Key Date of Query) 
    ''' </summary>
    Public Shared ReadOnly Property KeyDate() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(108, "Key Date of Query", "Key Date of Query")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "108", "Key Date of Query")
        End Get
    End Property

    ''' <summary>
    ''' (Other Key Date) 
    ''' </summary>
    Public Shared ReadOnly Property OtherDate() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(109, "Other Key Date", "Other Key Date")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "109", "Other Key Date")
        End Get
    End Property

    ''' <summary>
    ''' (Selection Type) 
    ''' </summary>
    Public Shared ReadOnly Property SelectionType() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(110, "Selection Type", "Selection Type")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "110", "Selection Type")
        End Get
    End Property

    ''' <summary>
    ''' (Name) 
    ''' </summary>
    Public Shared ReadOnly Property Name() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(111, "Name", "Name")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "111", "Name")
        End Get
    End Property

    ''' <summary>
    ''' (Version) 
    ''' </summary>
    Public Shared ReadOnly Property Version() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(112, "Version", "Version")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "112", "Version")
        End Get
    End Property

    ''' <summary>
    ''' (Fix) 
    ''' </summary>
    Public Shared ReadOnly Property Fix() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(113, "Fix", "Fix")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "113", "Fix")
        End Get
    End Property

    ''' <summary>
    ''' (Variable) 
    ''' </summary>
    Public Shared ReadOnly Property Variable() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(114, "Variable", "Variable")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "114", "Variable")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy is version dependent) 
    ''' </summary>
    Public Shared ReadOnly Property HierVersionDependent() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(115, "Hierarchy is version dependent", "Hierarchy is version dependent")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "115", "Hierarchy is version dependent")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy is time dependent) 
    ''' </summary>
    Public Shared ReadOnly Property HierTimeDependent() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(116, "Hierarchy is time dependent", "Hierarchy is time dependent")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "116", "Hierarchy is time dependent")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Settings Dialog Texts

    ''' <summary>
    ''' (Options) 
    ''' </summary>
    Public Shared ReadOnly Property Options() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(117, "Options", "Options")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "117", "Options")
        End Get
    End Property

    ''' <summary>
    ''' (Number of values displayed) 
    ''' </summary>
    Public Shared ReadOnly Property MaximumNumber() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(118, "Number of values displayed", "Number of values displayed")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "118", "Number of values displayed")
        End Get
    End Property

    ''' <summary>
    ''' (Retrieve Values) 
    ''' </summary>
    Public Shared ReadOnly Property RetrieveValues() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(119, "Retrieve Values", "Retrieve Values")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "119", "Retrieve Values")
        End Get
    End Property

    ''' <summary>
    ''' (Show this First) 
    ''' </summary>
    Public Shared ReadOnly Property ShowFirst() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(120, "Show this First", "Show this First")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "120", "Show this First")
        End Get
    End Property

    ''' <summary>
    ''' (Only Values with Authorization) 
    ''' </summary>
    Public Shared ReadOnly Property AuthorizedValuesOnly() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(121, "Only Values with Authorization", "Only Values with Authorization")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "121", "Only Values with Authorization")
        End Get
    End Property

    ''' <summary>
    ''' (Add To Selection) 
    ''' </summary>
    Public Shared ReadOnly Property AddToSelection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(122, "Add To Selection", "Add To Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "122", "Add To Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Favorite Selections) 
    ''' </summary>
    Public Shared ReadOnly Property FavoriteSelections() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(123, "Favorite Selections", "Favorite Selections")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "123", "Favorite Selections")
        End Get
    End Property

    ''' <summary>
    ''' (Recent Selections) 
    ''' </summary>
    Public Shared ReadOnly Property RecentSelections() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(124, "Recent Selections", "Recent Selections")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "124", "Recent Selections")
        End Get
    End Property

    ''' <summary>
    ''' (Change Order) 
    ''' </summary>
    Public Shared ReadOnly Property ChangeOrder() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(125, "Change Order", "Change Order")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "125", "Change Order")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy Node) 
    ''' </summary>
    Public Shared ReadOnly Property HierarchyNode() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(126, "Hierarchy Node", "Hierarchy Node")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "126", "Hierarchy Node")
        End Get
    End Property

    ''' <summary>
    ''' (Parent Node ) 
    ''' </summary>
    Public Shared ReadOnly Property ParentNode() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(127, "Parent Node", "Parent Node")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "127", "Parent Node")
        End Get
    End Property

    ''' <summary>
    ''' (Choose the Hierarchy) 
    ''' </summary>
    Public Shared ReadOnly Property ChooseHierarchy() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(128, "Choose the Hierarchy", "Choose the Hierarchy")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "128", "Choose the Hierarchy")
        End Get
    End Property

    ''' <summary>
    ''' (Choose the Hierarchy Version) 
    ''' </summary>
    Public Shared ReadOnly Property ChooseHierarchyVersion() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(129, "Choose the Hierarchy Version", "Choose the Hierarchy Version")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "129", "Choose the Hierarchy Version")
        End Get
    End Property

    ''' <summary>
    ''' (Choose the Hierarchy Date) 
    ''' </summary>
    Public Shared ReadOnly Property ChooseHierarchyDate() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(130, "Choose the Hierarchy Date", "Choose the Hierarchy Date")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "130", "Choose the Hierarchy Date")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy Name ) 
    ''' </summary>
    Public Shared ReadOnly Property HierarchyName() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(131, "Hierarchy Name", "Hierarchy Name")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "131", "Hierarchy Name")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy Variables) 
    ''' </summary>
    Public Shared ReadOnly Property HierarchyVariables() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(132, "Hierarchy Variables", "Hierarchy Variables")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "132", "Hierarchy Variables")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy Version) 
    ''' </summary>
    Public Shared ReadOnly Property HierVersion() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(133, "Hierarchy Version", "Hierarchy Version")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "133", "Hierarchy Version")
        End Get
    End Property

    ''' <summary>
    ''' (Version Variables) 
    ''' </summary>
    Public Shared ReadOnly Property HierVersionVariables() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(134, "Version Variables", "Version Variables")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "134", "Version Variables")
        End Get
    End Property

    ''' <summary>
    ''' (Default Date from the Query) 
    ''' </summary>
    Public Shared ReadOnly Property HierDefaultDate() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(135, "Default Date from the Query", "Default Date from the Query")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "135", "Default Date from the Query")
        End Get
    End Property

    ''' <summary>
    ''' (Hierarchy Date) 
    ''' </summary>
    Public Shared ReadOnly Property HierDate() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(136, "Hierarchy Date", "Hierarchy Date")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "136", "Hierarchy Date")
        End Get
    End Property

    ''' <summary>
    ''' (Date Variables) 
    ''' </summary>
    Public Shared ReadOnly Property HierDateVariables() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(137, "Date Variables", "Date Variables")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "137", "Date Variables")
        End Get
    End Property

    ''' <summary>
    ''' (Temp Hier Join) 
    ''' </summary>
    Public Shared ReadOnly Property HierTemporaryJoin() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(138, "Temp Hier Join", "Temp Hier Join")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "138", "Temp Hier Join")
        End Get
    End Property

    ''' <summary>
    ''' (Display Values As) 
    ''' </summary>
    Public Shared ReadOnly Property DisplayValuesAs() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(139, "Display Values As", "Display Values As")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "139", "Display Values As")
        End Get
    End Property

    ''' <summary>
    ''' (Custom) 
    ''' </summary>
    Public Shared ReadOnly Property Custom() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(140, "Custom", "Custom")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "140", "Custom")
        End Get
    End Property

    ''' <summary>
    ''' (Display As) 
    ''' </summary>
    Public Shared ReadOnly Property DisplayAs() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(141, "Display As", "Display As")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "141", "Display As")
        End Get
    End Property

    ''' <summary>
    ''' (Use these Settings Next Time) 
    ''' </summary>
    Public Shared ReadOnly Property UseSettings() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(142, "Use these Settings Next Time", "Use these Settings Next Time")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "142", "Use these Settings Next Time")
        End Get
    End Property

    ''' <summary>
    ''' (Display Attributes) 
    ''' </summary>
    Public Shared ReadOnly Property DisplayAttributes() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(143, "Display Attributes", "Display Attributes")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "143", "Display Attributes")
        End Get
    End Property

    ''' <summary>
    ''' (Text) 
    ''' </summary>
    Public Shared ReadOnly Property Text() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(144, "Text", "Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "144", "Text")
        End Get
    End Property

    ''' <summary>
    ''' (No Attributes) 
    ''' </summary>
    Public Shared ReadOnly Property NoAttributes() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(145, "No Attributes", "No Attributes")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "145", "No Attributes")
        End Get
    End Property

    ''' <summary>
    ''' (Save as New Favorite Selection) 
    ''' </summary>
    Public Shared ReadOnly Property SaveAsNewFavorite() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(146, "Save as New Favorite Selection", "Save as New Favorite Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "146", "Save as New Favorite Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Overwrite Existing Favorite Selection) 
    ''' </summary>
    Public Shared ReadOnly Property OverwriteFavorite() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(147, "Overwrite Existing Favorite Selection", "Overwrite Existing Favorite Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "147", "Overwrite Existing Favorite Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Variable Name) 
    ''' </summary>
    Public Shared ReadOnly Property VariableName() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(148, "Variable Name", "Variable Name")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "148", "Variable Name")
        End Get
    End Property

    ''' <summary>
    ''' (Variable Description) 
    ''' </summary>
    Public Shared ReadOnly Property VariableDescription() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(149, "Variable Description", "Variable Description")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "149", "Variable Description")
        End Get
    End Property

    ''' <summary>
    ''' (Variable Offset Value) 
    ''' </summary>
    Public Shared ReadOnly Property VariableOffset() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(150, "Variable Offset Value", "Variable Offset Value")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "150", "Variable Offset Value")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Tab Page Titles

    ''' <summary>
    ''' (Selection) 
    ''' </summary>
    Public Shared ReadOnly Property Selection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(201, "Selection","Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "201", "Selection")
        End Get
    End Property

    ''' <summary>
    ''' (General) 
    ''' </summary>
    Public Shared ReadOnly Property General() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(202, "General", "General")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "202", "General")
        End Get
    End Property

    ''' <summary>
    ''' (Attributes) 
    ''' </summary>
    Public Shared ReadOnly Property Attributes() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(203, "Attributes", "Attributes")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "203", "Attributes")
        End Get
    End Property

    ''' <summary>
    ''' (General Display) 
    ''' </summary>
    Public Shared ReadOnly Property GeneralDisplaySettings() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(204, "General Display", "General Display")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "204", "General Display")
        End Get
    End Property

    ''' <summary>
    ''' (Value Help Dialog) 
    ''' </summary>
    Public Shared ReadOnly Property ValueHelpSettings() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(205, "Value Help Dialog", "Value Help Dialog")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "205", "Value Help Dialog")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Window Titles

    ''' <summary>
    ''' (Select Values For) 
    ''' </summary>
    Public Shared ReadOnly Property SelectorWindowTitle() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(251, "Select Values For ", "Select Values For ")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "251", "Select Values For ")
        End Get
    End Property

    ''' <summary>
    ''' (Select Hierarchy For) 
    ''' </summary>
    Public Shared ReadOnly Property HierarchyWindowTitle() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(252, "Select Hierarchy For ", "Select Hierarchy For ")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "252", "Select Hierarchy For ")
        End Get
    End Property

    ''' <summary>
    ''' (User Settings) 
    ''' </summary>
    Public Shared ReadOnly Property SettingsWindowTitle() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(253, "User Settings", "User Settings")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "253", "User Settings")
        End Get
    End Property

    ''' <summary>
    ''' (Save Selection) 
    ''' </summary>
    Public Shared ReadOnly Property SaveFavoritesWindowTitle() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(254, "Save Selection", "Save Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "254", "Save Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Displayed Key Figures) 
    ''' </summary>
    Public Shared ReadOnly Property KeyFiguresWindowTitle() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(255, "Displayed Key Figures", "Displayed Key Figures")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "255", "Displayed Key Figures")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Value Table Texts

    ''' <summary>
    ''' (Key)
    ''' </summary>
    Public Shared ReadOnly Property Key() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(301, "Key","Key")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "301", "Key")
        End Get
    End Property

    ''' <summary>
    ''' (DisplayText) 
    ''' </summary>
    Public Shared ReadOnly Property DisplayText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(302, "DisplayText", "DisplayText")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "302", "DisplayText")
        End Get
    End Property

    ''' <summary>
    ''' (Operator) 
    ''' </summary>
    Public Shared ReadOnly Property [Operator]() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(303, "Operator", "Operator")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "303", "Operator")
        End Get
    End Property

    ''' <summary>
    ''' (Sign) 
    ''' </summary>
    Public Shared ReadOnly Property Sign() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(304, "Sign", "Sign")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "304", "Sign")
        End Get
    End Property

    ''' <summary>
    ''' (Value)
    ''' </summary>
    Public Shared ReadOnly Property Value() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(305, "Value", "Value")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "305", "Value")
        End Get
    End Property

    ''' <summary>
    ''' (Low Value)
    ''' </summary>
    Public Shared ReadOnly Property LowValue() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(306, "LowValue", "LowValue")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "306", "LowValue")
        End Get
    End Property

    ''' <summary>
    ''' (HighValue)
    ''' </summary>
    Public Shared ReadOnly Property HighValue() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(307, "HighValue", "HighValue")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "307", "HighValue")
        End Get
    End Property

    ''' <summary>
    ''' NodeIObjName
    ''' </summary>
    Public Shared ReadOnly Property NodeIObjName() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(308, "Node InfoObject Name", "Node InfoObject Name")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "308", "Node InfoObject Name")
        End Get
    End Property

    ''' <summary>
    ''' Attributes
    ''' </summary>
    Public Shared ReadOnly Property DisplayedAttributes() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(309, "Displayed Attributes", "Displayed Attributes")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "309", "Displayed Attributes")
        End Get
    End Property


    ''' <summary>
    ''' Attributes
    ''' </summary>
    Public Shared ReadOnly Property AllAttributes() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(310, "All Attributes", "All Attributes")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "310", "All Attributes")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Button Texts

    ''' <summary>
    ''' (OK) 
    ''' </summary>
    Public Shared ReadOnly Property Ok() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(401, "OK", "OK")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "401", "OK")
        End Get
    End Property

    ''' <summary>
    ''' (Cancel) 
    ''' </summary>
    Public Shared ReadOnly Property Cancel() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(402, "Cancel", "Cancel")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "402", "Cancel")
        End Get
    End Property

    ''' <summary>
    ''' (Select) 
    ''' </summary>
    Public Shared ReadOnly Property [Select]() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(403, "Select", "Select")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "403", "Select")
        End Get
    End Property

    ''' <summary>
    ''' (Help) 
    ''' </summary>
    Public Shared ReadOnly Property Help() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(404, "Help", "Help")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "404", "Help")
        End Get
    End Property

    ''' <summary>
    ''' (Simple) 
    ''' </summary>
    Public Shared ReadOnly Property Simple() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(405, "Simple", "Simple")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "405", "Simple")
        End Get
    End Property

    ''' <summary>
    ''' (Advanced) 
    ''' </summary>
    Public Shared ReadOnly Property Advanced() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(406, "Advanced", "Advanced")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "406", "Advanced")
        End Get
    End Property

    ''' <summary>
    ''' (Start Search) 
    ''' </summary>
    Public Shared ReadOnly Property StartSearch() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(407, "Start Search", "Start Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "407", "Start Search")
        End Get
    End Property

    ''' <summary>
    ''' (Cancel) 
    ''' </summary>
    Public Shared ReadOnly Property CancelSearch() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(408, "Cancel", "Cancel")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "408", "Cancel")
        End Get
    End Property

    ''' <summary>
    ''' (Up) 
    ''' </summary>
    Public Shared ReadOnly Property Up() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(409, "Up", "Up")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "409", "Up")
        End Get
    End Property

    ''' <summary>
    ''' (Down) 
    ''' </summary>
    Public Shared ReadOnly Property Down() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(410, "Down", "Down")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "410", "Down")
        End Get
    End Property

    ''' <summary>
    ''' (Save Settings) 
    ''' </summary>
    Public Shared ReadOnly Property SaveSettings() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(411, "Save Settings", "Save Settings")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "411", "Save Settings")
        End Get
    End Property

    ''' <summary>
    ''' (Less) 
    ''' </summary>
    Public Shared ReadOnly Property Less() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(412, "Less", "Less")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "412", "Less")
        End Get
    End Property

    ''' <summary>
    ''' (More) 
    ''' </summary>
    Public Shared ReadOnly Property More() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(413, "More", "More")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "413", "More")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' ToolStrip Automatic Values Texts

    ''' <summary>
    ''' (Move To Selection) 
    ''' </summary>
    Public Shared ReadOnly Property MoveToSelection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(501, "Move To Selection", "Move To Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "501", "Move To Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Remove From Selection) 
    ''' </summary>
    Public Shared ReadOnly Property RemoveFromSelection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(502, "Remove From Selection", "Remove From Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "502", "Remove From Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Add To Favourites) 
    ''' </summary>
    Public Shared ReadOnly Property AddToFavourites() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(503, "Add To Favourites", "Add To Favourites")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "503", "Add To Favourites")
        End Get
    End Property

    ''' <summary>
    ''' (Remove From Favourites) 
    ''' </summary>
    Public Shared ReadOnly Property RemoveFromFavourites() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(504, "Remove From Favourites", "Remove From Favourites")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "504", "Remove From Favourites")
        End Get
    End Property

    ''' <summary>
    ''' (OK)
    ''' </summary>
    Public Shared ReadOnly Property OkToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(505, "OK","OK")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "505", "OK")
        End Get
    End Property

    ''' <summary>
    ''' (Cancel)
    ''' </summary>
    Public Shared ReadOnly Property CancelToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(506, "Cancel","Cancel")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "506", "Cancel")
        End Get
    End Property

    ''' <summary>
    ''' (Cancel Search) 
    ''' </summary>
    Public Shared ReadOnly Property CancelSearchToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(507, "Cancel Search", "Cancel Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "507", "Cancel Search")
        End Get
    End Property

    ''' <summary>
    ''' (Select) 
    ''' </summary>
    Public Shared ReadOnly Property SelectToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(508, "Select", "Select")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "508", "Select")
        End Get
    End Property

    ''' <summary>
    ''' (Help)
    ''' </summary>
    Public Shared ReadOnly Property HelpToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(509, "Help","Help")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "509", "Help")
        End Get
    End Property

    ''' <summary>
    ''' (Simple)
    ''' </summary>
    Public Shared ReadOnly Property SimpleToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(510, "Simple","Simple")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "510", "Simple")
        End Get
    End Property

    ''' <summary>
    ''' (Advanced)
    ''' </summary>
    Public Shared ReadOnly Property AdvancedToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(511, "Advanced","Advanced")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "511", "Advanced")
        End Get
    End Property

    ''' <summary>
    ''' (Start Search)
    ''' </summary>
    Public Shared ReadOnly Property StartSearchToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(512, "Start Search","Start Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "512", "Start Search")
        End Get
    End Property

    ''' <summary>
    ''' (Move up) 
    ''' </summary>
    Public Shared ReadOnly Property UpToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(513, "Move up", "Move up")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "513", "Move up")
        End Get
    End Property

    ''' <summary>
    ''' (Move down) 
    ''' </summary>
    Public Shared ReadOnly Property DownToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(514, "Move down", "Move down")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "514", "Move down")
        End Get
    End Property

    ''' <summary>
    ''' (SaveSettings) 
    ''' </summary>
    Public Shared ReadOnly Property SaveSettingsToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(515, "Save Settings", "Save Settings")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "515", "Save Settings")
        End Get
    End Property

    ''' <summary>
    ''' (Find) 
    ''' </summary>
    Public Shared ReadOnly Property FindToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(516, "Find", "Find")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "516", "Find")
        End Get
    End Property

    ''' <summary>
    ''' (Settings) 
    ''' </summary>
    Public Shared ReadOnly Property SettingsToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(517, "Settings", "Settings")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "517", "Settings")
        End Get
    End Property

    ''' <summary>
    ''' (Delete Favourite Selection)
    ''' </summary>
    Public Shared ReadOnly Property DeleteFavorites() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(518, "Delete Favourite Selection","Delete Favourite Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "518", "Delete Favourite Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Display Key/Text)
    ''' </summary>
    Public Shared ReadOnly Property DisplayKeyText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(519, "Display Key/Text","Display Key/Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "519", "Display Key/Text")
        End Get
    End Property

    ''' <summary>
    ''' (Move to top)
    ''' </summary>
    Public Shared ReadOnly Property TopToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(520, "Move to top","Move to top")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "520", "Move to top")
        End Get
    End Property

    ''' <summary>
    ''' (Move to bottom)
    ''' </summary>
    Public Shared ReadOnly Property BottomToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(521, "Move to bottom","Move to bottom")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "521", "Move to bottom")
        End Get
    End Property

    ''' <summary>
    ''' (Include in Selection)
    ''' </summary>
    Public Shared ReadOnly Property IncludeInSelection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(522, "Include in Selection","Include in Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "522", "Include in Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Exclude from Selection)
    ''' </summary>
    Public Shared ReadOnly Property ExcludeFromSelection() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(523, "Exclude from Selection","Exclude from Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "523", "Exclude from Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Save Selection) 
    ''' </summary>
    Public Shared ReadOnly Property SaveSelectionToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(524, "Save Selection", "Save Selection")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "524", "Save Selection")
        End Get
    End Property

    ''' <summary>
    ''' (Select from list)
    ''' </summary>
    Public Shared ReadOnly Property InvokeSelectorToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(525, "Select from list", "Select from list")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "525", "Select from list")
        End Get
    End Property

    ''' <summary>
    ''' (The following values are not correct)
    ''' </summary>
    Public Shared ReadOnly Property ErrorMessageToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(526, "The following values are not correct", "The following values are not correct")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "526", "The following values are not correct")
        End Get
    End Property

#Region "Variable Related Texts"
    ''' <summary>
    ''' (Create New Variable)
    ''' </summary>
    Public Shared ReadOnly Property CreateVariableToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(527, "Create new variable", "Create new variable")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "527", "Create new variable")
        End Get
    End Property

    ''' <summary>
    ''' (Edit Variable)
    ''' </summary>
    Public Shared ReadOnly Property EditVariableToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(528, "Edit variable", "Edit variable")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "528", "Edit variable")
        End Get
    End Property

    ''' <summary>
    ''' (Delete Variable)
    ''' </summary>
    Public Shared ReadOnly Property DeleteVariableToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(529, "Delete variable", "Delete variable")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "529", "Delete variable")
        End Get
    End Property

    ''' <summary>
    ''' (Set Variable Offset)
    ''' </summary>
    Public Shared ReadOnly Property SetVariableOffsetToolTip() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(530, "Set offset for variable", "Set offset for variable")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "530", "Set offset for variable")
        End Get
    End Property

#End Region

    '-------------------------------------------------------------------------------------------------
    ' ComboBox Automatic Values Texts

    ''' <summary>
    ''' (History) 
    ''' </summary>
    Public Shared ReadOnly Property History() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(601, "History", "History")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "601", "History")
        End Get
    End Property

    ''' <summary>
    ''' (Favourites) 
    ''' </summary>
    Public Shared ReadOnly Property Favourites() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(602, "Favourites", "Favourites")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "602", "Favourites")
        End Get
    End Property

    ''' <summary>
    ''' (Restrictions) 
    ''' </summary>
    Public Shared ReadOnly Property Restrictions() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(603, "Restrictions", "Restrictions")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "603", "Restrictions")
        End Get
    End Property

    ''' <summary>
    ''' (Default) 
    ''' </summary>
    Public Shared ReadOnly Property [Default]() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(604, "Default", "Default")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "604", "Default")
        End Get
    End Property

    ''' <summary>
    ''' (All) 
    ''' </summary>
    Public Shared ReadOnly Property All() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(605, "All", "All")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "605", "All")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' ComboBox Automatic Values Texts

    ''' <summary>
    ''' (Search) 
    ''' </summary>
    Public Shared ReadOnly Property Search() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(606, "Search", "Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "606", "Search")
        End Get
    End Property

    ''' <summary>
    ''' (Advanced Search) 
    ''' </summary>
    Public Shared ReadOnly Property AdvancedSearch() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(607, "Advanced Search", "Advanced Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "607", "Advanced Search")
        End Get
    End Property

    ''' <summary>
    ''' (Value Ranges) 
    ''' </summary>
    Public Shared ReadOnly Property Range() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(608, "Value Ranges", "Value Ranges")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "608", "Value Ranges")
        End Get
    End Property

    ''' <summary>
    ''' (Variables) 
    ''' </summary>
    Public Shared ReadOnly Property Variables() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(609, "Variables", "Variables")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "609", "Variables")
        End Get
    End Property

    ''' <summary>
    ''' (Single Values) 
    ''' </summary>
    Public Shared ReadOnly Property SingleValues() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(610, "Single Values", "Single Values")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "610", "Single Values")
        End Get
    End Property

    ''' <summary>
    ''' (Less Than) 
    ''' </summary>
    Public Shared ReadOnly Property LessThan() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(611, "Less Than", "Less Than")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "611", "Less Than")
        End Get
    End Property

    ''' <summary>
    ''' (Less Equal) 
    ''' </summary>
    Public Shared ReadOnly Property LessEqual() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(612, "Less Equal", "Less Equal")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "612", "Less Equal")
        End Get
    End Property

    ''' <summary>
    ''' (Greater Than) 
    ''' </summary>
    Public Shared ReadOnly Property GreaterThan() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(613, "Greater Than", "Greater Than")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "613", "Greater Than")
        End Get
    End Property

    ''' <summary>
    ''' (Greater Equal) 
    ''' </summary>
    Public Shared ReadOnly Property GreaterEqual() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(614, "Greater Equal", "Greater Equal")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "614", "Greater Equal")
        End Get
    End Property

    ''' <summary>
    ''' (Between) 
    ''' </summary>
    Public Shared ReadOnly Property Between() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(615, "Between", "Between")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "615", "Between")
        End Get
    End Property

    ''' <summary>
    ''' (Contains Pattern) 
    ''' </summary>
    Public Shared ReadOnly Property ContainsPattern() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(616, "Contains Pattern", "Contains Pattern")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "616", "Contains Pattern")
        End Get
    End Property

    ''' <summary>
    ''' (flat list)
    ''' </summary>
    Public Shared ReadOnly Property FlatList() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(617, "flat list","flat list")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "617", "flat list")
        End Get
    End Property

    ''' <summary>
    ''' (Hide Search) 
    ''' </summary>
    Public Shared ReadOnly Property HideSearch() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(618, "Hide Search", "Hide Search")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "618", "Hide Search")
        End Get
    End Property

    ''' <summary>
    ''' (Fixed Values) 
    ''' </summary>
    Public Shared ReadOnly Property FixedValues() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(619, "Fixed Values", "Fixed Values")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "619", "Fixed Values")
        End Get
    End Property

    ''' <summary>
    ''' (Calendar) 
    ''' </summary>
    Public Shared ReadOnly Property Calendar() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(620, "Calendar", "Calendar")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "620", "Calendar")
        End Get
    End Property

    '-------------------------------------------------------------------------------------------------
    ' Display settings combobox

    ''' <summary>
    ''' (None) 
    ''' </summary>
    Public Shared ReadOnly Property NoText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(621, "None", "None")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "621", "None")
        End Get
    End Property

    ''' <summary>
    ''' (Short Text) 
    ''' </summary>
    Public Shared ReadOnly Property ShortText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(622, "Short Text", "Short Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "622", "Short Text")
        End Get
    End Property

    ''' <summary>
    ''' (Medium Text) 
    ''' </summary>
    Public Shared ReadOnly Property MediumText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(623, "Medium Text", "Medium Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "623", "Medium Text")
        End Get
    End Property

    ''' <summary>
    ''' (Long Text) 
    ''' </summary>
    Public Shared ReadOnly Property LongText() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(624, "Long Text", "Long Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "624", "Long Text")
        End Get
    End Property

    ''' <summary>
    ''' (Key) 
    ''' </summary>
    Public Shared ReadOnly Property KeyType() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(625, "Key", "Key")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "625", "Key")
        End Get
    End Property

    ''' <summary>
    ''' (Key and Text) 
    ''' </summary>
    Public Shared ReadOnly Property KeyTextType() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(626, "Key and Text", "Key and Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "626", "Key and Text")
        End Get
    End Property

    ''' <summary>
    ''' (Text and Key) 
    ''' </summary>
    Public Shared ReadOnly Property TextKeyType() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(627, "Text and Key", "Text and Key")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "627", "Text and Key")
        End Get
    End Property

    ''' <summary>
    ''' (Text) 
    ''' </summary>
    Public Shared ReadOnly Property TextType() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(628, "Text", "Text")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "628", "Text")
        End Get
    End Property

    ''' <summary>
    ''' (Loading Values ...) 
    ''' </summary>
    Public Shared ReadOnly Property LoadingValues() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(701, "Loading Values ...", "Loading Values ...")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "701", "Loading Values ...")
        End Get
    End Property

    ''' <summary>
    ''' (No Values Found) 
    ''' </summary>
    Public Shared ReadOnly Property NoValues() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(702, "No Values Found", "No Values Found")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "702", "No Values Found")
        End Get
    End Property

    ''' <summary>
    ''' (Favorite set name exists. Please change the name or Overwrite existing Favorite set) 
    ''' </summary>
    Public Shared ReadOnly Property FavoriteExists() As String
        Get
            REM RSR_NET_SELECTOR_TEXT(731, "Favorite set name exists. Please change the name or Overwrite existing Favorite set", "Favorite set name exists. Please change the name or Overwrite existing Favorite set")
            Return BWTextReport("RSR_NET_SELECTOR_TEXT", "731", "Favorite set name exists. Please change the name or Overwrite existing Favorite set")
        End Get
    End Property
End Class
