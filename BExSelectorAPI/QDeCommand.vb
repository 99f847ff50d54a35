''' <summary>
''' Defines string constants for the names of commands such as file, edit, expand and collapse,
''' selection, technical-name, error and view actions. Every constant except TemplateDummy holds a
''' string equal to its own identifier, so code that compares command names as text matches the
''' identifiers exactly. Exit and New are bracketed because they are Visual Basic keywords, while
''' their values stay plain "Exit" and "New". Because these are Const fields, their values are
''' compiled into any caller, so a changed value reaches callers only when they are rebuilt. The
''' class is Friend, so only code in the same assembly can use these names.
''' </summary>
Friend Class QDeCommand
    Public Const CommandBase As String = "CommandBase"

    Public Const About As String = "About"
    Public Const Check As String = "Check"
    Public Const Collapse As String = "Collapse"
    Public Const CollapseAll As String = "CollapseAll"
    Public Const Copy As String = "Copy"
    Public Const Cut As String = "Cut"
    Public Const Delete As String = "Delete"
    Public Const DeleteQuery As String = "DeleteQuery"
    Public Const DeselectAllChildren As String = "DeselectAllChildren"
    Public Const DeselectAllSiblings As String = "DeselectAllSiblings"
    Public Const Drop As String = "Drop"
    Public Const Edit As String = "Edit"
    Public Const EditRange As String = "EditRange"
    Public Const EditStrMem As String = "EditStrMem"
    Public Const EditText As String = "EditText"
    Public Const EditVariable As String = "EditVariable"
    Public Const ErrorBase As String = "ErrorBase"
    Public Const ErrorCorrect As String = "ErrorCorrect"
    Public Const ErrorExplain As String = "ErrorExplain"
    Public Const ErrorHelp As String = "ErrorHelp"
    Public Const ErrorNavigate As String = "ErrorNavigate"
    Public Const [Exit] As String = "Exit"
    Public Const Expand As String = "Expand"
    Public Const ExpandAll As String = "ExpandAll"
    Public Const Help As String = "Help"
    Public Const [New] As String = "New"
    Public Const NewFormatter As String = "NewFormatter"
    Public Const NewFormula As String = "NewFormula"
    Public Const NewQuery As String = "NewQuery"
    Public Const NewSelection As String = "NewSelection"
    Public Const NewStructure As String = "NewStructure"
    Public Const NewVariable As String = "NewVariable"
    Public Const Open As String = "Open"
    Public Const OpenQuery As String = "OpenQuery"
    Public Const Options As String = "Options"
    Public Const Paste As String = "Paste"
    Public Const Preview As String = "Preview"
    Public Const Print As String = "Print"
    Public Const Properties As String = "Properties"
    Public Const PropertiesQuery As String = "PropertiesQuery"
    Public Const Quit As String = "Quit"
    Public Const Save As String = "Save"
    Public Const SaveQuery As String = "SaveQuery"
    Public Const SaveSelectionObject As String = "SaveSelectionObject"
    Public Const SaveStructure As String = "SaveStructure"
    Public Const SaveAs As String = "SaveAs"
    Public Const SaveAsQuery As String = "SaveAsQuery"
    Public Const SaveAsSelectionObject As String = "SaveAsSelectionObject"
    Public Const SaveAsStructure As String = "SaveAsStructure"
    Public Const Search As String = "Search"
    Public Const SearchNext As String = "SearchNext"
    Public Const SelectAllChildren As String = "SelectAllChildren"
    Public Const SelectAllSiblings As String = "SelectAllSiblings"
    Public Const TechnicalNameToggle As String = "TechnicalNameToggle"
    Public Const TechnicalNameKey As String = "TechnicalNameKey"
    Public Const TechnicalNameKeyText As String = "TechnicalNameKeyText"
    Public Const TechnicalNameText As String = "TechnicalNameText"
    Public Const TechnicalNameTextKey As String = "TechnicalNameTextKey"
    Public Const ViewBase As String = "ViewBase"
    Public Const ViewAssistant As String = "ViewAssistant"
    Public Const ViewCells As String = "ViewCells"
    Public Const ViewConditions As String = "ViewConditions"
    Public Const ViewDocumentation As String = "ViewDocumentation"
    Public Const ViewExceptions As String = "ViewExceptions"
    Public Const ViewFilter As String = "ViewFilter"
    Public Const ViewFlat As String = "ViewFlat"
    Public Const ViewInfoProvider As String = "ViewInfoProvider"
    Public Const ViewQueryView As String = "ViewQueryView"
    Public Const ViewRestoreDefaults As String = "ViewRestoreDefaults"
    Public Const ViewSearchResults As String = "ViewSearchResults"
    Public Const ViewServerMessages As String = "ViewServerMessages"
    Public Const ViewTaskBar As String = "ViewTaskBar"
    Public Const ViewTaskList As String = "ViewTaskList"
    Public Const ViewWhereUsed As String = "ViewWhereUsed"

    Public Const TemplateDummy As String = "Template command"
End Class
