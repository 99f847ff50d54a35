''' <summary>
''' Auflistung aller Befehle in string-form
''' </summary>
''' <remarks>
''' Klasse ohne Objekt
''' </remarks>
Friend Class QDeCommand
    ''' <summary>
    ''' Every member is a Public Const String, so Visual Basic copies the literal into each place
    ''' that uses it at compile time, and a command is recognised by plain string comparison, which
    ''' is case-sensitive under the default Option Compare Binary.
    ''' </summary>
    Public Const CommandBase As String = "CommandBase"
    Public Const About As String = "About"
    ''' <summary>
    ''' ConditionLine, ExceptionValue and ExceptionRestriction each appear with the Add, New, Remove
    ''' and Select prefixes, so a new command of this kind usually means adding four matching
    ''' strings.
    ''' </summary>
    Public Const AddConditionLine As String = "AddConditionLine"
    Public Const AddExceptionValue As String = "AddExceptionValue"
    Public Const AddExceptionRestriction As String = "AddExceptionRestriction"
    Public Const AssignCharacteristic As String = "AssignCharacteristic"
    Public Const Check As String = "Check"
    Public Const ChangeEditDisplay As String = "ChangeEditDisplay"
    ''' <summary>
    ''' Collapse and Expand each have an All variant, so the single and the whole-tree forms are
    ''' separate command strings and must be handled separately.
    ''' </summary>
    Public Const Collapse As String = "Collapse"
    Public Const CollapseAll As String = "CollapseAll"
    Public Const ConstantSelection As String = "ConstantSelection"
    Public Const Copy As String = "Copy"
    Public Const CreateInverseFormulas As String = "CreateInverseFormulas"
    Public Const Cut As String = "Cut"
    Public Const Delete As String = "Delete"
    ''' <summary>
    ''' DeleteQuery is one of several bare/Query pairs (Delete, Document, Open, Properties, Save,
    ''' SaveAs, WhereUsed), where the Query form is a distinct string, so code reacting to the bare
    ''' name does not also catch the Query form.
    ''' </summary>
    Public Const DeleteQuery As String = "DeleteQuery"
    Public Const DeleteToken As String = "DeleteToken"
    Public Const Dereference As String = "Dereference"
    Public Const DeselectAllChildren As String = "DeselectAllChildren"
    Public Const DeselectAllSiblings As String = "DeselectAllSiblings"
    Public Const Document As String = "Document"
    Public Const DocumentQuery As String = "DocumentQuery"
    Public Const Drop As String = "Drop"
    Public Const Edit As String = "Edit"
    Public Const EditElement As String = "EditElement"
    Public Const EditText As String = "EditText"
    Public Const EditVariable As String = "EditVariable"
    ''' <summary>
    ''' Exit needs brackets because it is a Visual Basic keyword; the brackets only affect the
    ''' identifier, and the stored value is the plain word.
    ''' </summary>
    Public Const [Exit] As String = "Exit"
    Public Const Expand As String = "Expand"
    Public Const ExpandAll As String = "ExpandAll"

    Public Const Help As String = "Help"

    Public Const InsertToken As String = "InsertToken"
    Public Const InverseFormulaUp As String = "InverseFormulaUp"
    Public Const InverseFormulaDown As String = "InverseFormulaDown"

    Public Const LevelDecrease As String = "LevelIncrease"
    Public Const LevelIncrease As String = "LevelDecrease"

    ''' <summary>
    ''' MessageBase, like CommandBase, SelectorBase and ViewBase, is a Base-suffixed entry that sits
    ''' beside the commands sharing its prefix.
    ''' </summary>
    Public Const MessageBase As String = "MessageBase"
    Public Const MessageCorrect As String = "MessageCorrect"
    Public Const MessageExplain As String = "MessageExplain"
    Public Const MessageHelp As String = "MessageHelp"
    Public Const MessageNavigate As String = "MessageNavigate"

    ''' <summary>
    ''' New is bracketed for the same keyword reason as Exit; because every New* string begins with
    ''' the same three letters, a prefix test such as StartsWith("New") would match all of them,
    ''' including plain New itself.
    ''' </summary>
    Public Const [New] As String = "New"
    Public Const NewCalculated As String = "NewCalculated"
    Public Const NewCondition As String = "NewCondition"
    Public Const NewConditionLine As String = "NewConditionLine"
    Public Const NewException As String = "NewException"
    Public Const NewExceptionValue As String = "NewExceptionValue"
    Public Const NewExceptionRestriction As String = "NewExceptionRestriction"
    Public Const NewFormatter As String = "NewFormatter"
    Public Const NewFormula As String = "NewFormula"
    Public Const NewQuery As String = "NewQuery"
    Public Const NewReference As String = "NewReference"
    Public Const NewRestricted As String = "NewRestricted"
    Public Const NewSelection As String = "NewSelection"
    Public Const NewStructure As String = "NewStructure"
    Public Const NewVariable As String = "NewVariable"

    Public Const Open As String = "Open"
    Public Const OpenQuery As String = "OpenQuery"
    Public Const Options As String = "Options"

    Public Const Paste As String = "Paste"
    Public Const PasteAsChild As String = "PasteAsChild"
    Public Const PredefinedDefault As String = "PredefinedDefault"
    Public Const PredefinedOldQueryDesigner As String = "PredefinedOldQueryDesigner"
    Public Const Preview As String = "Preview"
    Public Const Print As String = "Print"
    Public Const Properties As String = "Properties"
    Public Const PropertiesQuery As String = "PropertiesQuery"
    Public Const PropertyChange As String = "PropertyChange"
    ''' <summary>
    ''' Publish is followed by three PublishIn variants, which differ only in the word after
    ''' PublishIn.
    ''' </summary>
    Public Const Publish As String = "Publish"
    Public Const PublishInBroadcaster As String = "PublishInBroadcaster"
    Public Const PublishInPortal As String = "PublishInPortal"
    Public Const PublishInRole As String = "PublishInRole"

    Public Const Quit As String = "Quit"

    Public Const Refresh As String = "Refresh"
    Public Const RemoveConditionLine As String = "RemoveConditionLine"
    Public Const RemoveExceptionValue As String = "RemoveExceptionValue"
    Public Const RemoveExceptionRestriction As String = "RemoveExceptionRestriction"
    Public Const RemoveModelObject As String = "RemoveModelObject"
    Public Const RemoveVariableDefaultValues As String = "RemoveVariableDefaultValues"

    ''' <summary>
    ''' Save forms come in three triples and a single: Save, SaveElement and SaveQuery; SaveAs,
    ''' SaveAsElement and SaveAsQuery; plus SaveAll on its own.
    ''' </summary>
    Public Const Save As String = "Save"
    Public Const SaveAll As String = "SaveAll"
    Public Const SaveElement As String = "SaveElement"
    Public Const SaveQuery As String = "SaveQuery"
    Public Const SaveAs As String = "SaveAs"
    Public Const SaveAsElement As String = "SaveAsElement"
    Public Const SaveAsQuery As String = "SaveAsQuery"
    Public Const Search As String = "Search"
    Public Const SearchNext As String = "SearchNext"
    Public Const SelectAll As String = "SelectAll"
    Public Const SelectConditionLine As String = "SelectConditionLine"
    Public Const SelectExceptionValue As String = "SelectExceptionValue"
    Public Const SelectExceptionRestriction As String = "SelectExceptionRestriction"
    Public Const SelectHierarchy As String = "SelectHierarchy"
    Public Const SelectHierarchyForVar As String = "SelectHierarchyForVar"
    Public Const SelectorBase As String = "SelectorBase"
    Public Const SelectQuery As String = "SelectQuery"
    Public Const SelectValue As String = "SelectValue"
    Public Const SelectValues As String = "SelectValues"
    Public Const SelectVariable As String = "SelectVariable"

    ' toggle technical name
    Public Const TechnicalNameToggle As String = "TechnicalNameToggle"
    ' ändert technical name in aktueller Darstellung
    Public Const TechnicalNameKey As String = "TechnicalNameKey"
    ' fügt Texte als zusätzliche Spalte hinzu
    Public Const TechnicalNameKeyText As String = "TechnicalNameKeyText"
    ' ersetzt key durch texte
    Public Const TechnicalNameText As String = "TechnicalNameText"
    ' fügt Schlüssel als zusätzliche Spalte hinzu
    Public Const TechnicalNameTextKey As String = "TechnicalNameTextKey"
    ' fügt UID als zusätzliche Spalte hinzu
    Public Const TechnicalNameUID As String = "TechnicalNameUID"

    ' Die Befehle fuer die Variablen Order in dynamischen Selektierungsbedingungen
    Public Const VariableOrderUp As String = "VariableOrderUp"
    ''' <summary>
    ''' Together with VariableOrderUp, this forms an Up/Down pair like InverseFormulaUp and
    ''' InverseFormulaDown, where the direction is carried only by the suffix of the string.
    ''' </summary>
    Public Const VariableOrderDown As String = "VariableOrderDown"


    ''' <summary>
    ''' ViewWhereUsed here and WhereUsed below are different strings, because one has the View
    ''' prefix and the other does not, so each needs its own handling.
    ''' </summary>
    Public Const ViewBase As String = "ViewBase"
    Public Const ViewAssistant As String = "ViewAssistant"
    Public Const ViewCells As String = "ViewCells"
    Public Const ViewConditions As String = "ViewConditions"
    Public Const ViewDocumentation As String = "ViewDocumentation"
    Public Const ViewExceptions As String = "ViewExceptions"
    Public Const ViewFilter As String = "ViewFilter"
    Public Const ViewFlat As String = "ViewFlat"
    Public Const ViewInfoProvider As String = "ViewInfoProvider"
    Public Const ViewMessages As String = "ViewMessages"
    Public Const ViewProperties As String = "ViewProperties"
    Public Const ViewQueryView As String = "ViewQueryView"
    Public Const ViewSearchResults As String = "ViewSearchResults"
    Public Const ViewServerMessages As String = "ViewServerMessages"
    Public Const ViewTaskBar As String = "ViewTaskBar"
    Public Const ViewWhereUsed As String = "ViewWhereUsed"

    ''' <summary>
    ''' WhereUsedQuery follows the same bare/Query pairing as the Delete and Save entries.
    ''' </summary>
    Public Const WhereUsed As String = "WhereUsed"
    Public Const WhereUsedQuery As String = "WhereUsedQuery"

    ''' <summary>
    ''' The value "Template command" contains a space and does not spell the identifier, so
    ''' comparing against the text TemplateDummy would not match it.
    ''' </summary>
    Public Const TemplateDummy As String = "Template command"

End Class
