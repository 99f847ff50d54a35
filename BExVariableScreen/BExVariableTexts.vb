' Supplies the translated captions, prompts and messages of the variable screen and its error
' dialog as shared read-only properties. Each property asks the text pool for one key of a report
' and passes an English fallback. Nothing is cached in this class, so every read calls the text
' pool again. Two properties take a variant name that is handed on as a substitution.
' BExServerError reads seven of these properties in its Init to label its form, button and list
' columns.
Imports dramevel.bi.et.Communication

''' <summary>
''' Texts of the variable screen, from the server's text pool (report RSR_VARIABLESCREEN_TEXT); the
''' English default stands where the server has none.
''' </summary>
Friend NotInheritable Class BExVariableTexts

    ''' <summary>
    ''' Every property from 001 to 033 reads this report. Its keys are three-digit strings that must
    ''' be unique within the report, because two properties sharing one key would show the same
    ''' server text.
    ''' </summary>
    Private Const cReport As String = "RSR_VARIABLESCREEN_TEXT"

    ''' <summary>
    ''' Keys 001 to 033 follow the alphabetical order of the property names. Renumbering an existing
    ''' key would fetch a different server text, so the next free key for a new text is 034.
    ''' </summary>
    Friend Shared ReadOnly Property AvailableVariables() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "001", "Available Variables")
        End Get
    End Property

    Friend Shared ReadOnly Property AvailableVariants() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "002", "Available Variants")
        End Get
    End Property

    Friend Shared ReadOnly Property Cancel() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "003", "Cancel")
        End Get
    End Property

    Friend Shared ReadOnly Property Check() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "004", "Check")
        End Get
    End Property

    ''' <summary>
    ''' BExServerError shows this as the heading label above its error list.
    ''' </summary>
    Friend Shared ReadOnly Property CheckErrors() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "005", "Check Errors")
        End Get
    End Property

    Friend Shared ReadOnly Property DeleteVariant() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "006", "Delete Variant")
        End Get
    End Property

    ''' <summary>
    ''' Heads the last column of the error list in BExServerError, which holds the message's short
    ''' text.
    ''' </summary>
    Friend Shared ReadOnly Property Description() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "007", "Description")
        End Get
    End Property

    Friend Shared ReadOnly Property DisplayTechnicalNamesAndDescriptions() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "008", "Display Technical Names and Descriptions")
        End Get
    End Property

    ''' <summary>
    ''' The name argument is passed to the text pool as the substitution for &amp;1. For a variant
    ''' named MONTHLY the English fallback reads "Do you want to delete variant MONTHLY?".
    ''' </summary>
    Friend Shared ReadOnly Property DoYouWantToDeleteV1Variant(ByVal iName As String) As String
        Get
            Return BExTextPool.BWTextReport(cReport, "009", "Do you want to delete variant &1?", iName)
        End Get
    End Property

    Friend Shared ReadOnly Property DoYouWanttoOverwriteThisVariantWithTheCurrentSettings() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "010", "Do you want to overwrite this variant with the current settings?")
        End Get
    End Property

    Friend Shared ReadOnly Property Help() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "011", "Help")
        End Get
    End Property

    ''' <summary>
    ''' Heads the message class column of the error list in BExServerError.
    ''' </summary>
    Friend Shared ReadOnly Property MessageClass() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "012", "Message Class")
        End Get
    End Property

    ''' <summary>
    ''' Heads the number column of the error list in BExServerError.
    ''' </summary>
    Friend Shared ReadOnly Property MessageNumber() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "013", "Message Number")
        End Get
    End Property

    Friend Shared ReadOnly Property ModifySelections() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "014", "Modify Selections")
        End Get
    End Property

    Friend Shared ReadOnly Property MovePersonalizedVariableToAvailableVariableCollection() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "015", "Move personalized variable to the available variables")
        End Get
    End Property

    Friend Shared ReadOnly Property MoveSelectedVariableToPersonalizedVariableCollection() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "016", "Move selected variable to the personalized variables")
        End Get
    End Property

    Friend Shared ReadOnly Property Name() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "017", "Name")
        End Get
    End Property

    ''' <summary>
    ''' Caption of the button that closes BExServerError.
    ''' </summary>
    Friend Shared ReadOnly Property Ok() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "018", "OK")
        End Get
    End Property

    Friend Shared ReadOnly Property OverwriteExistingVariant() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "019", "Overwrite Existing Variant")
        End Get
    End Property

    Friend Shared ReadOnly Property PersonalizeVariables() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "020", "Personalize Variables")
        End Get
    End Property

    Friend Shared ReadOnly Property PersonalizedVariables() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "021", "Personalized Variables")
        End Get
    End Property

    Friend Shared ReadOnly Property PersonalizedVariablesDoNotAppearOnAnyVariableScreensAnymore() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "022", "Personalized variables do not appear on any variable screen anymore")
        End Get
    End Property

    Friend Shared ReadOnly Property Properties() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "023", "Properties")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveAsNewVariant() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "024", "Save as New Variant")
        End Get
    End Property

    Friend Shared ReadOnly Property SaveVariant() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "025", "Save Variant")
        End Get
    End Property

    Friend Shared ReadOnly Property SelectValuesForVariables() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "026", "Select Values for Variables")
        End Get
    End Property

    Friend Shared ReadOnly Property Selections() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "027", "Selections")
        End Get
    End Property

    Friend Shared ReadOnly Property ShowPersonalizedVariablesInVariableScreen() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "028", "Show personalized variables in the variable screen")
        End Get
    End Property

    Friend Shared ReadOnly Property TheListOfVariantsForTheUser() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "029", "The list of variants for the user")
        End Get
    End Property

    ''' <summary>
    ''' Heads the first column of the error list in BExServerError. Its cells are left empty and
    ''' show only the message's icon.
    ''' </summary>
    Friend Shared ReadOnly Property Type() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "030", "Type")
        End Get
    End Property

    ''' <summary>
    ''' Title bar text of the BExServerError form.
    ''' </summary>
    Friend Shared ReadOnly Property VariableValueErrors() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "031", "Variable Value Errors")
        End Get
    End Property

    ''' <summary>
    ''' As in the delete prompt, iName replaces &amp;1. For example, MONTHLY gives "Variant MONTHLY
    ''' already exists" from the fallback.
    ''' </summary>
    Friend Shared ReadOnly Property VariantAlreadyExists(ByVal iName As String) As String
        Get
            Return BExTextPool.BWTextReport(cReport, "032", "Variant &1 already exists", iName)
        End Get
    End Property

    Friend Shared ReadOnly Property YouCanPersonalizeSingleVariablesWithASpecificSelection() As String
        Get
            Return BExTextPool.BWTextReport(cReport, "033", "You can personalize single variables with a specific selection")
        End Get
    End Property

    ' The display mode control's texts are the analyzer's own (310 to 313).
    Friend Shared ReadOnly Property Key() As String
        Get
            ' This property and the next three pass a BExTextPool enum member instead of cReport.
            ' Their keys 310 to 313 therefore belong to a different text pool and cannot clash
            ' with keys 001 to 033.
            Return BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "310", "Key")
        End Get
    End Property

    Friend Shared ReadOnly Property KeyAndText() As String
        Get
            Return BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "311", "Key and Text")
        End Get
    End Property

    Friend Shared ReadOnly Property Text() As String
        Get
            ' Inside this class Key, Text and Type are plain property names, so callers qualify
            ' them with the class name, as BExServerError does with BExVariableTexts.Type.
            Return BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "312", "Text")
        End Get
    End Property

    Friend Shared ReadOnly Property TextAndKey() As String
        Get
            ' The fallbacks of 311 and 313 differ only in word order. If the two keys were
            ' swapped, the captions would still look valid but would be exchanged.
            Return BExTextPool.BWTextReport(BExTextPool.EnumTextpools.RSR_BEXANALYZER_TEXT, "313", "Text and Key")
        End Get
    End Property

End Class
