' Collects the query designer's fixed codes and lookup tables: string constants for message types,
' activity codes and technical object names, sentinel objects with by-reference tests, an enum of
' component version numbers and a table of icon numbers. Every nested class has a private
' constructor, so callers use only shared members and constants. IconId's shared constructor fills
' the icon fields once. Each one gets either a stock image number as written, or the new index of
' an image composed from a stock or local base and a local overlay and appended to
' QDgGlobal.ImageList. LocalIconIndex gives the positions in the local image list that those
' compositions read, so the two must stay in step. Most Values sentinels take their display text
' from QDgGlobal.TextPool when that type is initialized.
Imports dramevel.bi.et.common

''' <summary>
''' Holds constants and nested constant groups only; the private constructor prevents instances.
''' </summary>
Friend NotInheritable Class QDgConstants
    Private Sub New()
    End Sub

    ''' <summary>
    ''' Magenta as RGB without alpha, passed when stock images are registered in
    ''' ImageIndex(String).
    ''' </summary>
    Public Const TransparentColorSAP As Integer = &HFF00FF

    ''' <summary>
    ''' IconId's shared constructor builds the image list's transparent color from its own literal,
    ''' not from either constant here, so editing these values does not change that color. Within
    ''' this class, only ImageIndex(String) reads TransparentColorSAP.
    ''' </summary>
    Public Const TransparentColorNET As Integer = &HFF00FF

    ''' <summary>
    ''' The capitalisation differs from the "(Multiple values)" text passed to the text pool in
    ''' QDhMultiple.ToString, so a case-sensitive String comparison between the two returns False.
    ''' </summary>
    Public Const MultipleValues As String = "(multiple values)"

    Public Const CategoryDesigner As String = "QDExtension"

    Public Const MaxUndoRedoLevel As Integer = 20

    ''' <summary>
    ''' Same value as ErrorMessageType.Error.
    ''' </summary>
    Public Const EmptyText As String = "E"

    ''' <summary>
    ''' Fixed at False.
    ''' </summary>
    Public Shared ReadOnly Property InstanceDebug() As Boolean
        Get
            Return False
        End Get
    End Property

    ''' <summary>
    ''' Each pattern is a composite format string with a single {0} placeholder, so String.Format
    ''' needs at least one argument and throws FormatException when given none. The UID prefix
    ''' starts with "!" and the key prefix with "#", so a string built from one scheme never starts
    ''' with the other scheme's prefix.
    ''' </summary>
    Public NotInheritable Class VirtualKeys
        Private Sub New()
        End Sub

        Public Const UIDPrefix As String = "!VIRTUAL-"

        ''' <summary>
        ''' Built at compile time; String.Format(UIDPattern, 5) gives "!VIRTUAL-5".
        ''' </summary>
        Public Const UIDPattern As String = UIDPrefix + "{0}"

        ''' <summary>
        ''' StartsWith(KeyPrefix) is True for every string built from KeyPattern, such as "#!_7",
        ''' and also for any other text that happens to begin with these three characters.
        ''' </summary>
        Public Const KeyPrefix As String = "#!_"

        ''' <summary>
        ''' String.Format(KeyPattern, 5) gives "#!_5".
        ''' </summary>
        Public Const KeyPattern As String = KeyPrefix + "{0}"

        ''' <summary>
        ''' Passed through the patterns above, this number gives "#!_100" with KeyPattern and
        ''' "!VIRTUAL-100" with UIDPattern.
        ''' </summary>
        Public Const KeyStart As Integer = 100
    End Class

    ''' <summary>
    ''' These names are compared as text. String.Equals is ordinal and case-sensitive, so a name
    ''' matches only when written exactly as here. Some names are prefixes of others, for example
    ''' "1STRUC" of "1STRUC_ALL" and "1FORMULA" of "1FORMULA_COLLISION". A StartsWith test would
    ''' therefore match both members of such a pair, so use a full comparison.
    ''' </summary>
    Public NotInheritable Class MetaInfoObjectName
        Private Sub New()
        End Sub

        Public Const Nil As String = ""

        Public Const InfoObject As String = "0IOBJNM"

        Public Const KeyFigure As String = "1KYFNM"

        Public Const Condition As String = "1CONDITION"

        Public Const Exception As String = "1EXCEPTION"

        Public Const Characteristic As String = "1CHARACTERISTIC"

        ''' <summary>
        ''' The brackets only escape the keyword Structure in this declaration; after a dot, callers
        ''' can write MetaInfoObjectName.Structure without them.
        ''' </summary>
        Public Const [Structure] As String = "1STRUC"

        Public Const StructureAll As String = "1STRUC_ALL"

        Public Const Value As String = "1VALUE"

        Public Const Row As String = "1ROW"

        Public Const Column As String = "1COLUMN"

        ''' <summary>
        ''' As with Structure, the brackets escape the Date keyword; the constant's name is simply
        ''' Date.
        ''' </summary>
        Public Const [Date] As String = "0DATE"

        Public Const CalendarDay As String = "0CALDAY"

        Public Const HierarchyVersion As String = "0HIER_VERS"

        Public Const HierarchyNode As String = "0HIER_NODE"

        Public Const Currency As String = "0CURRENCY"

        ''' <summary>
        ''' Neither translation-type name contains the text of Currency or Unit, so each type has to
        ''' be paired with its object by constant name, not by string pattern.
        ''' </summary>
        Public Const TranslationTypeCurrency As String = "1CTTNM"

        Public Const Unit As String = "0UNIT"

        Public Const TranslationTypeUnit As String = "1UOMNM"

        Public Const Text As String = "1TEXT"

        Public Const Formula As String = "1FORMULA"

        Public Const FormulaCollision As String = "1FORMULA_COLLISION"

        Public Const ActualData As String = "0ACTUALDATA"

        Public Const AddNLS As String = "0NEARLINE"

        Public Const OperatorGroup As String = "1OPERATOR_GROUP"

        Public Const ScalingFactor As String = "1SCALING_FACTOR"

        Public Const DecimalPlaces As String = "1DECIMAL_PLACES"

        Public Const ValuePresentation As String = "1VALUE_PRESENTATION"

        Public Const ValuePresentationText As String = "1VALUE_PRESENTATION_TEXT"

        Public Const DataChange As String = "1DATA_CHANGE"

        Public Const ResultRows As String = "1RESULT_ROWS"

        Public Const ResultCols As String = "1RESULT_COLS"

        Public Const ZeroSuppression As String = "1ZERO_SUPPRESSION"

        Public Const ZeroSuppressionUsage As String = "1ZERO_SUPPRESSION_USAGE"

        Public Const SignPresentation As String = "1SIGN_PRESENTATION"

        Public Const ZeroPresentation As String = "1ZERO_PRESENTATION"

        Public Const DisplayResult As String = "1DISPLAY_RESULT"

        Public Const Variable As String = "1VARIABLE"

        Public Const VariableType As String = "1VARIABLE_TYPE"

        Public Const ProcessingType As String = "1PROCESSING_TYPE"

        Public Const ParameterSelection As String = "1PARAMETER_SELECTION"

        Public Const EntryType As String = "1ENTRY_TYPE"

        Public Const ReplaceObject As String = "1REPLACE_OBJECT"

        Public Const ReplaceWith As String = "1REPLACE_WITH"

        Public Const ReplaceAttribute As String = "1REPLACE_ATTRIBUTE"

        Public Const ReplaceInterval As String = "1REPLACE_INTERVAL"

        Public Const DimensionSign As String = "1DIMENSION_SIGN"

        Public Const AggregationException As String = "1AGGREGATION_EXCEPTION"

        Public Const InputMode As String = "1INPUT_MODE"

        Public Const InputModeFormula As String = "1INPUT_MODE_FORMULA"

        ''' <summary>
        ''' LocalAggregationOnResult and LocalAggregationOnItems both begin with
        ''' "1LOCAL_AGGREGATION_ON_", so only a full comparison tells them apart.
        ''' </summary>
        Public Const LocalAggregationAxis As String = "1LOCAL_AGGREGATION_AXIS"

        Public Const LocalAggregationOnResult As String = "1LOCAL_AGGREGATION_ON_RESULT"

        Public Const LocalAggregationOnItems As String = "1LOCAL_AGGREGATION_ON_ITEMS"

        Public Const SortType As String = "1SORT_TYPE"

        Public Const SortDirection As String = "1SORT_DIRECTION"

        Public Const SortObject As String = "1SORT_OBJECT"

        Public Const HierarchySortType As String = "1HIERARCHY_SORT_TYPE"

        Public Const HierarchyChildPosition As String = "1HIERARCHY_CHILD_POSITION"

        Public Const HierarchySuppressParentsWithOneChild As String = "1HIERARCHY_SUPPRESS_PARENTS_WITH_ONE_CHILD"

        Public Const HierarchySuppressPostableNodes As String = "1HIERARCHY_SUPPRESS_POSTABLE_NODES"

        Public Const HierarchyExpandLevel As String = "1HIERARCHY_EXPAND_LEVEL"

        Public Const UniversalPresentationHierarchyExpandLevel As String = "1UNIVERSAL_PRESENTATION_HIERARCHY_EXPAND_LEVEL"

        Public Const CharacteristicAssignment As String = "1CHARACTERISTIC_ASSIGNMENT"

        Public Const ConditionType As String = "1CONDITION_TYPE"

        ''' <summary>
        ''' Escaped like Structure and Date. OperatorGroup above has its own name,
        ''' "1OPERATOR_GROUP", which begins with this constant's text.
        ''' </summary>
        Public Const [Operator] As String = "1OPERATOR"

        Public Const ExceptionPresentationOnTuple As String = "1EXCEPTION_PRESENTATION_ON_TUPLE"

        Public Const ExceptionPresentationOnCells As String = "1EXCEPTION_PRESENTATION_ON_CELLS"

        Public Const AlertLevel As String = "1ALERT_LEVEL"

        Public Const ExceptionType As String = "1EXCEPTION_TYPE"

        Public Const ExceptionCellRestrictionOperator As String = "1EXCEPTION_CELL_RESTRICTION_OPERATOR"

        Public Const HierRest As String = "1HIER_REST"

        Public Const CuDim As String = "1CUDIM"

        Public Const IsEmpty As String = "1IS_EMPTY"

        Public Const MemberAccessMode As String = "1MEMBER_ACCESS_MODE"

        Public Const DrillState As String = "1DRILL_STATE"

        Public Const Hidden As String = "1HIDDEN"

        Public Const Disaggregation As String = "1DISAGGREGATION"

        Public Const HierarchyDisaggregation As String = "1HIERARCHY_DISAGGREGATION"

        Public Const DisaggregationFunction As String = "1DISAGGREGATION_FUNCTION"

        Public Const IniViewPrio As String = "1INIVIEW_PRIO"

        Public Const ValueSet As String = "0BUCKET"

        Public Const VisualizationLevel As String = "1VISUALIZATION_LEVEL"
    End Class

    Public NotInheritable Class Uid
        Private Sub New()
        End Sub

        Public Const Initial As String = "0000000000000000000000000"
    End Class

    ''' <summary>
    ''' The codes are single capital letters compared as text, so a lower-case "e" does not equal
    ''' Error under a case-sensitive comparison. Each constant holds a different letter, so a Select
    ''' Case over them has no overlapping branches.
    ''' </summary>
    Public NotInheritable Class ErrorMessageType
        Private Sub New()
        End Sub

        Public Const Success As String = "S"

        Public Const Information As String = "I"

        Public Const Warning As String = "W"

        Public Const [Error] As String = "E"

        Public Const Abort As String = "A"
    End Class

    Public NotInheritable Class AuhorityActivity
        Private Sub New()
        End Sub

        ''' <summary>
        ''' Activity codes are two-digit strings, so compare them as text; "1" does not equal
        ''' "01".
        ''' </summary>
        Public Const CreateNew As String = "01"

        Public Const Edit As String = "02"

        Public Const Display As String = "03"

        ''' <summary>
        ''' All four codes have two digits, so their text order matches their numeric order: "03"
        ''' sorts before "06" as strings, and 3 is below 6 as numbers. A code without the leading
        ''' zero, such as "6", would sort after "10" as text.
        ''' </summary>
        Public Const Delete As String = "06"
    End Class

    ''' <summary>
    ''' The shared field initializers below run once, in the order written, when the type is
    ''' initialized, and most of them call TextPool at that moment. If any initializer throws, the
    ''' type initializer fails, and every later use of Values throws TypeInitializationException.
    ''' </summary>
    Friend NotInheritable Class Values
        ''' <summary>
        ''' Typed as QDhMultiple rather than QDbValue, so it can be told apart from real values
        ''' by type as well as by reference.
        ''' </summary>
        Public Shared ReadOnly Multiple As Values.QDhMultiple = QDgConstants.Values.QDhMultiple.Multiple

        ''' <summary>
        ''' The pooled text is fetched once, when Values is first used. QDhMultiple.ToString
        ''' instead fetches it on every call.
        ''' </summary>
        Public Shared ReadOnly DefaultNotDeterminable As QDbValue = New QDbValue("DefaultNotDeterminable", QDgGlobal.TextPool("412", "Default not determinable", New String() {}))

        ''' <summary>
        ''' The text is a single space, while QDhEmpty.ToString returns an empty string.
        ''' </summary>
        Public Shared ReadOnly Emtpy As QDbValue = New QDbValue("Empty", " ")

        ''' <summary>
        ''' AsInQuery and AsInHierarchy have different keys and text numbers. Even if TextPool
        ''' returned equal texts for both, IsAsInQuery and IsAsInHierarchy would still tell them
        ''' apart, because the tests compare objects.
        ''' </summary>
        Public Shared ReadOnly AsInQuery As QDbValue = New QDbValue("As in Query", QDgGlobal.TextPool("420", "As in Query", New String() {}))

        Public Shared ReadOnly AsInHierarchy As QDbValue = New QDbValue("As in Hierarchy", QDgGlobal.TextPool("422", "As in Hierarchy", New String() {}))

        Public Shared ReadOnly ExpandAll As QDbValue = New QDbValue("Expand all", QDgGlobal.TextPool("016", "Expand all", New String() {}))

        Public Shared ReadOnly FromInfoObject As QDbValue = New QDbValue("From InfoObject", QDgGlobal.TextPool("524", "From InfoObject", New String() {}))

        Public Shared ReadOnly FromVariable As QDbValue = New QDbValue("From variable", QDgGlobal.TextPool("525", "From variable", New String() {}))

        Private Sub New()
        End Sub

        ''' <summary>
        ''' Compares by reference, so only the shared instance matches. A QDbValue built with
        ''' the same key and text returns False.
        ''' </summary>
        Public Shared Function IsMultiple(ByVal iObject As Object) As Boolean
            ' Passing Nothing returns False, because Multiple refers to the instance created when
            ' the types are initialized. The parameter is Object, so a value of any type can be
            ' tested without a cast.
            Return iObject Is QDgConstants.Values.Multiple
        End Function

        Public Shared Function IsDefaultNotDeterminable(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.DefaultNotDeterminable
        End Function

        Public Shared Function IsEmpty(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.Emtpy
        End Function

        Public Shared Function IsAsInQuery(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.AsInQuery
        End Function

        Public Shared Function IsAsInHierarchy(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.AsInHierarchy
        End Function

        Public Shared Function IsExpandAll(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.ExpandAll
        End Function

        Public Shared Function IsFromInfoObject(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.FromInfoObject
        End Function

        Public Shared Function IsFromVariable(ByVal iObject As Object) As Boolean
            Return iObject Is QDgConstants.Values.FromVariable
        End Function
        Public NotInheritable Class QDhMultiple
            Public Const Key As String = "!_#MULTIPLE"

            ''' <summary>
            ''' The only instance, because the constructor is private. IsMultiple depends on
            ''' this.
            ''' </summary>
            Public Shared ReadOnly Multiple As New QDhMultiple

            Private Sub New()
            End Sub

            ''' <summary>
            ''' Fetched on every call, so the shown text follows the text pool at display time.
            ''' </summary>
            Public Overloads Overrides Function ToString() As String
                ' Anything that calls ToString on Values.Multiple, which is this same instance,
                ' gets the pooled text instead of the type name.
                Return QDgGlobal.TextPool("186", "(Multiple values)", New String() {})
            End Function
        End Class

        ''' <summary>
        ''' Unlike QDhMultiple, this class exposes no instance of itself. Its shared field is a
        ''' QDbValue, so QDhDefaultNotDeterminable.DefaultNotDeterminable has QDbValue as its type.
        ''' </summary>
        Public NotInheritable Class QDhDefaultNotDeterminable
            Private Sub New()
            End Sub

            ''' <summary>
            ''' This is a separate instance from Values.DefaultNotDeterminable, so
            ''' Values.IsDefaultNotDeterminable returns False for it.
            ''' </summary>
            Public Shared ReadOnly DefaultNotDeterminable As QDbValue = New QDbValue("DefaultNotDeterminable", QDgGlobal.TextPool("412", "Default not determinable", New String() {}))

            Public Overrides Function ToString() As String
                Return QDgGlobal.TextPool("412", "Default not determinable", New String() {})
            End Function
        End Class

        Public NotInheritable Class QDhEmpty
            Private Sub New()
            End Sub

            ''' <summary>
            ''' This is a separate instance from Values.Emtpy, so Values.IsEmpty returns False
            ''' for it.
            ''' </summary>
            Public Shared ReadOnly Empty As QDbValue = New QDbValue("Empty", " ")

            Public Overrides Function ToString() As String
                Return ""
            End Function
        End Class
    End Class

    ''' <summary>
    ''' The fields are ReadOnly, so the shared constructor is the only place they can be set.
    ''' </summary>
    Public NotInheritable Class IconId
        Private Sub New()
        End Sub

        ''' <summary>
        ''' -1 is not a valid image list index, so any field holding Nil must be tested before
        ''' it is used as one.
        ''' </summary>
        Public Const Nil As Integer = -1

        ''' <summary>
        ''' Most fields below end up holding one of three things: a stock number assigned as
        ''' written, Nil, or an index returned by ImageIndex after a composed image was appended.
        ''' The declaration does not show which, so check the shared constructor before treating a
        ''' value as a position in QDgGlobal.ImageList.
        ''' </summary>
        Public Shared ReadOnly InfoProvider As Integer

        Public Shared ReadOnly Filter As Integer

        ''' <summary>
        ''' Aggregated, Rows, Columns and their Add variants are all composed images, never stock
        ''' numbers. Each of the six gets its own appended entry.
        ''' </summary>
        Public Shared ReadOnly Aggregated As Integer

        Public Shared ReadOnly AggregatedAdd As Integer

        Public Shared ReadOnly Rows As Integer

        Public Shared ReadOnly RowsAdd As Integer

        Public Shared ReadOnly Columns As Integer

        Public Shared ReadOnly ColumnsAdd As Integer

        Public Shared ReadOnly QueryView As Integer

        ''' <summary>
        ''' Keyfigures, Dimensions, Structures, StructuresKeyfigure, StructuresCharacteristic,
        ''' Variables, Values, Attributes, Sheets and SelectionObjects are the ten fields the shared
        ''' constructor sets to Nil.
        ''' </summary>
        Public Shared ReadOnly Keyfigures As Integer

        Public Shared ReadOnly KeyfigureActive As Integer

        Public Shared ReadOnly CharacteristicActive As Integer

        Public Shared ReadOnly KeyfigureInactive As Integer

        Public Shared ReadOnly CharacteristicInactive As Integer

        Public Shared ReadOnly Dimensions As Integer

        Public Shared ReadOnly Dimension As Integer

        Public Shared ReadOnly Conditions As Integer

        Public Shared ReadOnly Condition As Integer

        Public Shared ReadOnly ConditionSwitched As Integer

        Public Shared ReadOnly Exceptions As Integer

        Public Shared ReadOnly Exception As Integer

        Public Shared ReadOnly ExceptionSwitched As Integer

        Public Shared ReadOnly FilterSpace As Integer

        Public Shared ReadOnly FilterState As Integer

        Public Shared ReadOnly Messages As Integer

        Public Shared ReadOnly Documents As Integer

        Public Shared ReadOnly Ok As Integer

        Public Shared ReadOnly Abort As Integer

        ''' <summary>
        ''' The brackets escape the keyword; callers write IconId.New after the dot. The field
        ''' receives the same stock number as NewQuery.
        ''' </summary>
        Public Shared ReadOnly [New] As Integer

        Public Shared ReadOnly NewQuery As Integer

        Public Shared ReadOnly Open As Integer

        Public Shared ReadOnly Save As Integer

        Public Shared ReadOnly SaveAs As Integer

        Public Shared ReadOnly SaveAll As Integer

        Public Shared ReadOnly Delete As Integer

        Public Shared ReadOnly DeleteQuery As Integer

        Public Shared ReadOnly Remove As Integer

        Public Shared ReadOnly Cell As Integer

        Public Shared ReadOnly CellSwitched As Integer

        Public Shared ReadOnly Cells As Integer

        Public Shared ReadOnly Properties As Integer

        Public Shared ReadOnly PropertiesQuery As Integer

        Public Shared ReadOnly Check As Integer

        Public Shared ReadOnly WhereUsed As Integer

        Public Shared ReadOnly Edit As Integer

        Public Shared ReadOnly EditChange As Integer

        Public Shared ReadOnly FlatMode As Integer

        ''' <summary>
        ''' The shared constructor gives this the same stock number as WorkingPlan, unless the
        ''' ImageBW block replaces it.
        ''' </summary>
        Public Shared ReadOnly TechicalNames As Integer

        Public Shared ReadOnly ContextMenu As Integer

        Public Shared ReadOnly Help As Integer

        Public Shared ReadOnly ErrorHelp As Integer

        Public Shared ReadOnly Cut As Integer

        Public Shared ReadOnly Copy As Integer

        Public Shared ReadOnly Paste As Integer

        Public Shared ReadOnly Undo As Integer

        Public Shared ReadOnly Redo As Integer

        Public Shared ReadOnly Search As Integer

        Public Shared ReadOnly SearchNext As Integer

        Public Shared ReadOnly SearchResults As Integer

        Public Shared ReadOnly Structures As Integer

        Public Shared ReadOnly StructuresKeyfigure As Integer

        Public Shared ReadOnly StructuresCharacteristic As Integer

        Public Shared ReadOnly StructureLocal As Integer

        Public Shared ReadOnly StructureShared As Integer

        Public Shared ReadOnly Drilldown As Integer

        Public Shared ReadOnly DrilldownExtended As Integer

        Public Shared ReadOnly DrilldownSwitched As Integer

        Public Shared ReadOnly DrilldownHierarchy As Integer

        Public Shared ReadOnly DrilldownHierarchySwitched As Integer

        Public Shared ReadOnly DrilldownShared As Integer

        Public Shared ReadOnly DrilldownHierarchyShared As Integer

        Public Shared ReadOnly StructureMemberSelection As Integer

        Public Shared ReadOnly StructureMemberSelectionSwitched As Integer

        Public Shared ReadOnly StructureMemberFormula As Integer

        Public Shared ReadOnly StructureMemberFormulaSwitched As Integer

        Public Shared ReadOnly StructureMemberKeyfigSelection As Integer

        Public Shared ReadOnly StructureMemberKeyfigSelectionSwitched As Integer

        Public Shared ReadOnly StructureMemberKeyfigSelectionExtended As Integer

        Public Shared ReadOnly StructureMemberKeyfigFormula As Integer

        Public Shared ReadOnly StructureMemberKeyfigFormulaSwitched As Integer

        Public Shared ReadOnly StructureMemberKeyfigFormulaInverse As Integer

        Public Shared ReadOnly CalculatedKeyfigure As Integer

        Public Shared ReadOnly RestrictedKeyfigure As Integer

        Public Shared ReadOnly VariableShared As Integer

        Public Shared ReadOnly VariableChecked As Integer

        Public Shared ReadOnly Variable As Integer

        Public Shared ReadOnly Variables As Integer

        Public Shared ReadOnly VariableHierarchy As Integer

        Public Shared ReadOnly VariableNotHierarchy As Integer

        Public Shared ReadOnly VariableEqual As Integer

        Public Shared ReadOnly VariableNotEqual As Integer

        Public Shared ReadOnly VariableGreaterEqual As Integer

        Public Shared ReadOnly VariableGreater As Integer

        Public Shared ReadOnly VariableLessEqual As Integer

        Public Shared ReadOnly VariableLess As Integer

        Public Shared ReadOnly VariableInterval As Integer

        Public Shared ReadOnly VariableNotInterval As Integer

        Public Shared ReadOnly Value As Integer

        Public Shared ReadOnly Values As Integer

        Public Shared ReadOnly ValueHierarchy As Integer

        Public Shared ReadOnly ValueNotHierarchy As Integer

        Public Shared ReadOnly ValueEqual As Integer

        Public Shared ReadOnly ValueNotEqual As Integer

        Public Shared ReadOnly ValueGreaterEqual As Integer

        Public Shared ReadOnly ValueGreater As Integer

        Public Shared ReadOnly ValueLessEqual As Integer

        Public Shared ReadOnly ValueLess As Integer

        Public Shared ReadOnly ValueInterval As Integer

        Public Shared ReadOnly ValueNotInterval As Integer

        Public Shared ReadOnly Pattern As Integer

        Public Shared ReadOnly Attribute As Integer

        Public Shared ReadOnly AttributeExtension As Integer

        Public Shared ReadOnly AttributeSwitched As Integer

        Public Shared ReadOnly Attributes As Integer

        Public Shared ReadOnly Preview As Integer

        Public Shared ReadOnly Wait As Integer

        Public Shared ReadOnly Expand As Integer

        Public Shared ReadOnly Collapse As Integer

        Public Shared ReadOnly OpenFolder As Integer

        Public Shared ReadOnly ClosedFolder As Integer

        Public Shared ReadOnly MessageSuccess As Integer

        Public Shared ReadOnly MessageInformation As Integer

        Public Shared ReadOnly MessageWarning As Integer

        Public Shared ReadOnly MessageError As Integer

        Public Shared ReadOnly MessageAbort As Integer

        Public Shared ReadOnly InsertFavorites As Integer

        Public Shared ReadOnly SystemUserMenu As Integer

        Public Shared ReadOnly Change As Integer

        Public Shared ReadOnly Display As Integer

        Public Shared ReadOnly WorkingPlan As Integer

        Public Shared ReadOnly Assistant As Integer

        Public Shared ReadOnly About As Integer

        Public Shared ReadOnly ServerError As Integer

        Public Shared ReadOnly TaskBar As Integer

        Public Shared ReadOnly Sheet As Integer

        Public Shared ReadOnly Sheets As Integer

        Public Shared ReadOnly SelectionObjects As Integer

        Public Shared ReadOnly SelectionObjectShared As Integer

        Public Shared ReadOnly SelectionObjectLocal As Integer

        Public Shared ReadOnly ErrorNavigate As Integer

        Public Shared ReadOnly Up As Integer

        Public Shared ReadOnly Down As Integer

        Public Shared ReadOnly ValueHelp As Integer

        Public Shared ReadOnly PreviewLocal As Integer

        Public Shared ReadOnly Query As Integer

        Public Shared ReadOnly SortUndefined As Integer

        Public Shared ReadOnly SortAscending As Integer

        Public Shared ReadOnly SortDescending As Integer

        Public Shared ReadOnly Refresh As Integer

        Public Shared ReadOnly EnterpriseReport As Integer

        Public Shared ReadOnly WebTemplate As Integer

        Public Shared ReadOnly Workbook As Integer

        Public Shared ReadOnly WebView As Integer

        ''' <summary>
        ''' Builds the whole icon table the first time any IconId member is read. Every composed
        ''' or local icon appends a new image to QDgGlobal.ImageList, so its index depends on
        ''' how many images the list already held and on the order of the calls below. Read
        ''' these fields rather than hardcoding the numbers.
        ''' </summary>
        Shared Sub New()
            ' Must run before any ImageIndex call, since every local and overlay overload
            ' reads mLocalImages.LocalImageList.
            mLocalImages = New QDuLocalImages

            ' Set before any image is appended, so composed icons use the same transparency
            ' key. This is the magenta of TransparentColorSAP with full alpha added.
            QDgGlobal.ImageList.TransparentColor = Color.FromArgb(&HFFFF00FF)

            ' Stock numbers are stored as written, and nothing is appended for them. The composed
            ' entries below are appended in call order. With N images in QDgGlobal.ImageList when
            ' the first composed icon is added, ConditionSwitched becomes N, ExceptionSwitched
            ' N+1, Aggregated N+2, and so on down the constructor. Reordering these calls
            ' renumbers every composed icon after the moved one.
            QDgConstants.IconId.InfoProvider = 189

            QDgConstants.IconId.Filter = 188

            QDgConstants.IconId.QueryView = 191

            QDgConstants.IconId.Keyfigures = QDgConstants.IconId.Nil

            QDgConstants.IconId.KeyfigureActive = 301

            ' CharacteristicActive, Drilldown, DrilldownShared and StructureMemberSelection all
            ' receive 284, so these four fields are equal and no comparison between them can tell
            ' them apart.
            QDgConstants.IconId.CharacteristicActive = 284

            QDgConstants.IconId.KeyfigureInactive = 303

            QDgConstants.IconId.CharacteristicInactive = 287

            QDgConstants.IconId.Dimensions = QDgConstants.IconId.Nil

            QDgConstants.IconId.Dimension = 294

            QDgConstants.IconId.Value = 297

            QDgConstants.IconId.Conditions = 185

            ' Conditions and Condition hold the same stock number, as do Exceptions and Exception
            ' below, unless the ImageBW block replaces the plural forms.
            QDgConstants.IconId.Condition = 185

            ' Same stock image as Condition with the Switch overlay. This yields a new
            ' composed index, not 185 itself.
            QDgConstants.IconId.ConditionSwitched = QDgConstants.IconId.ImageIndex(CType(185, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.Exceptions = 187

            QDgConstants.IconId.Exception = 187

            ' Composed the same way as ConditionSwitched and appended right after it, so its index
            ' is exactly one higher, N+1.
            QDgConstants.IconId.ExceptionSwitched = QDgConstants.IconId.ImageIndex(CType(187, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.FilterSpace = 299

            QDgConstants.IconId.FilterState = 300

            QDgConstants.IconId.Messages = 190

            QDgConstants.IconId.Documents = 186

            ' Enum arguments widen to Integer, so this call binds to the one-argument Integer
            ' overload and appends local image 0 unchanged, receiving N+2. The next line draws the
            ' Add overlay, local image 8, over a copy of that image and receives N+3.
            QDgConstants.IconId.Aggregated = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Aggregated)

            QDgConstants.IconId.AggregatedAdd = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Aggregated, QDgConstants.LocalIconIndex.Add)

            ' Rows and Columns follow the same plain-then-Add pattern as Aggregated and take N+4
            ' to N+7 in order: Rows, RowsAdd, Columns, ColumnsAdd.
            QDgConstants.IconId.Rows = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Rows)

            QDgConstants.IconId.RowsAdd = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Rows, QDgConstants.LocalIconIndex.Add)

            QDgConstants.IconId.Columns = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Columns)

            QDgConstants.IconId.ColumnsAdd = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Columns, QDgConstants.LocalIconIndex.Add)

            ' MessageSuccess further down receives the same stock number, 313.
            QDgConstants.IconId.Ok = 313

            QDgConstants.IconId.Abort = 312

            QDgConstants.IconId.[New] = 120

            ' Several commands share one stock number: New and NewQuery, the three delete
            ' actions, and Cell and Cells. Changing one of these assignments leaves the others
            ' alone.
            QDgConstants.IconId.NewQuery = 120

            QDgConstants.IconId.Open = 121

            QDgConstants.IconId.Save = 124

            QDgConstants.IconId.SaveAs = 125

            QDgConstants.IconId.Delete = 10

            QDgConstants.IconId.DeleteQuery = 10

            QDgConstants.IconId.Remove = 10

            ' CellSwitched on the next line is the ninth composed image, N+8. Cell and Cells keep
            ' 184, unless ImageBW replaces Cells.
            QDgConstants.IconId.Cell = 184

            QDgConstants.IconId.CellSwitched = QDgConstants.IconId.ImageIndex(CType(184, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.Cells = 184

            QDgConstants.IconId.Properties = 192

            QDgConstants.IconId.Check = 288

            QDgConstants.IconId.WhereUsed = 194

            ' Change further down is set to the same 16.
            QDgConstants.IconId.Edit = 16

            QDgConstants.IconId.EditChange = 315

            QDgConstants.IconId.FlatMode = 196

            QDgConstants.IconId.TechicalNames = 30

            QDgConstants.IconId.ContextMenu = 292

            QDgConstants.IconId.Help = 15

            QDgConstants.IconId.ErrorHelp = 293

            QDgConstants.IconId.Cut = 117

            QDgConstants.IconId.Copy = 116

            QDgConstants.IconId.Paste = 122

            QDgConstants.IconId.Undo = 126

            QDgConstants.IconId.Redo = 123

            QDgConstants.IconId.Search = 27

            QDgConstants.IconId.SearchNext = 28

            QDgConstants.IconId.Structures = QDgConstants.IconId.Nil

            QDgConstants.IconId.StructuresKeyfigure = QDgConstants.IconId.Nil

            QDgConstants.IconId.StructuresCharacteristic = QDgConstants.IconId.Nil

            QDgConstants.IconId.StructureLocal = 283

            ' Shared variants are always composed images. Local variants are the plain stock
            ' numbers.
            QDgConstants.IconId.StructureShared = QDgConstants.IconId.ImageIndex(CType(283, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.Drilldown = 284

            ' Each overlay call appends a separate image, even on the same base. So
            ' DrilldownExtended and DrilldownSwitched differ even though both use 284.
            ' StructureMemberSelectionSwitched, composed from 284 and Switch exactly like
            ' DrilldownSwitched, still gets yet another index.
            QDgConstants.IconId.DrilldownExtended = QDgConstants.IconId.ImageIndex(CType(284, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Add)

            QDgConstants.IconId.DrilldownSwitched = QDgConstants.IconId.ImageIndex(CType(284, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.DrilldownHierarchy = 286

            QDgConstants.IconId.DrilldownHierarchySwitched = QDgConstants.IconId.ImageIndex(CType(286, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            ' DrilldownShared and DrilldownHierarchyShared are plain stock numbers, equal to
            ' Drilldown and DrilldownHierarchy, so they draw without the Shared overlay.
            QDgConstants.IconId.DrilldownShared = 284

            QDgConstants.IconId.DrilldownHierarchyShared = 286

            QDgConstants.IconId.StructureMemberSelection = 284

            QDgConstants.IconId.StructureMemberSelectionSwitched = QDgConstants.IconId.ImageIndex(CType(284, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.StructureMemberFormula = 285

            QDgConstants.IconId.StructureMemberFormulaSwitched = QDgConstants.IconId.ImageIndex(CType(285, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            ' Same stock number as KeyfigureActive. Its Extended variant is composed before its
            ' Switched variant, so Extended takes the lower index (N+15 against N+16), even though
            ' the fields are declared the other way round.
            QDgConstants.IconId.StructureMemberKeyfigSelection = 301

            QDgConstants.IconId.StructureMemberKeyfigSelectionExtended = QDgConstants.IconId.ImageIndex(CType(301, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Add)

            QDgConstants.IconId.StructureMemberKeyfigSelectionSwitched = QDgConstants.IconId.ImageIndex(CType(301, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            ' The Inverse overlay, local image 42, is used only on the next line, while Switch,
            ' local image 41, is drawn over many bases.
            QDgConstants.IconId.StructureMemberKeyfigFormula = 302

            QDgConstants.IconId.StructureMemberKeyfigFormulaInverse = QDgConstants.IconId.ImageIndex(CType(302, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Inverse)

            QDgConstants.IconId.StructureMemberKeyfigFormulaSwitched = QDgConstants.IconId.ImageIndex(CType(302, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Switch)

            ' Restricted and calculated keyfigures reuse the keyfigure selection and formula
            ' images, with the Shared overlay added.
            QDgConstants.IconId.RestrictedKeyfigure = QDgConstants.IconId.ImageIndex(CType(301, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.CalculatedKeyfigure = QDgConstants.IconId.ImageIndex(CType(302, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            ' VariableShared and VariableChecked both compose stock image 317: first with the
            ' Shared overlay (local image 4), then with the Checked overlay (local image 5). They
            ' take N+21 and N+22.
            QDgConstants.IconId.Variable = 317

            QDgConstants.IconId.VariableShared = QDgConstants.IconId.ImageIndex(CType(317, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableChecked = QDgConstants.IconId.ImageIndex(CType(317, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Checked)

            QDgConstants.IconId.Variables = QDgConstants.IconId.Nil

            ' Variable operator icons are stock operator images with the Shared overlay. The
            ' Value operator icons below use plain stock numbers.
            QDgConstants.IconId.VariableHierarchy = QDgConstants.IconId.ImageIndex(CType(92, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableNotHierarchy = QDgConstants.IconId.ImageIndex(CType(91, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableEqual = QDgConstants.IconId.ImageIndex(CType(100, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableNotEqual = QDgConstants.IconId.ImageIndex(CType(99, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableGreaterEqual = QDgConstants.IconId.ImageIndex(CType(101, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableGreater = QDgConstants.IconId.ImageIndex(CType(102, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableLessEqual = QDgConstants.IconId.ImageIndex(CType(103, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableLess = QDgConstants.IconId.ImageIndex(CType(104, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.VariableInterval = QDgConstants.IconId.ImageIndex(CType(88, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            ' This is the last of the ten variable operator images, which occupy N+23 to N+32 in
            ' the order written.
            QDgConstants.IconId.VariableNotInterval = QDgConstants.IconId.ImageIndex(CType(87, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.Value = 297

            QDgConstants.IconId.Values = QDgConstants.IconId.Nil

            ' The Value operator icons are stock numbers stored as written, so this group appends
            ' nothing and shifts no composed index.
            QDgConstants.IconId.ValueHierarchy = 90

            QDgConstants.IconId.ValueNotHierarchy = 89

            QDgConstants.IconId.ValueEqual = 94

            QDgConstants.IconId.ValueNotEqual = 93

            QDgConstants.IconId.ValueGreaterEqual = 95

            QDgConstants.IconId.ValueGreater = 96

            QDgConstants.IconId.ValueLessEqual = 97

            QDgConstants.IconId.ValueLess = 98

            QDgConstants.IconId.ValueInterval = 86

            QDgConstants.IconId.ValueNotInterval = 85

            QDgConstants.IconId.Pattern = 105

            ' Attribute and its variants are built only from local images: first the plain
            ' image, then two overlays on copies of it.
            QDgConstants.IconId.Attribute = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Attribute)

            ' Attribute, AttributeExtension and AttributeSwitched take N+33, N+34 and N+35, each a
            ' separate appended image.
            QDgConstants.IconId.AttributeExtension = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Attribute, QDgConstants.LocalIconIndex.Add)

            QDgConstants.IconId.AttributeSwitched = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.Attribute, QDgConstants.LocalIconIndex.Switch)

            QDgConstants.IconId.Attributes = QDgConstants.IconId.Nil

            QDgConstants.IconId.Preview = 119

            QDgConstants.IconId.Wait = 73

            QDgConstants.IconId.Expand = 12

            QDgConstants.IconId.Collapse = 9

            QDgConstants.IconId.OpenFolder = 306

            QDgConstants.IconId.ClosedFolder = 289

            ' Same stock number as Ok above.
            QDgConstants.IconId.MessageSuccess = 313

            QDgConstants.IconId.MessageInformation = 72

            QDgConstants.IconId.MessageWarning = 74

            QDgConstants.IconId.MessageError = 71

            QDgConstants.IconId.MessageAbort = 70

            QDgConstants.IconId.InsertFavorites = 298

            QDgConstants.IconId.SystemUserMenu = 314

            QDgConstants.IconId.Change = 16

            QDgConstants.IconId.Display = 295

            ' Same stock number as TechicalNames, 30.
            QDgConstants.IconId.WorkingPlan = 30

            QDgConstants.IconId.Assistant = 308

            QDgConstants.IconId.About = 310

            QDgConstants.IconId.ServerError = 41

            QDgConstants.IconId.TaskBar = 197

            ' Query further down receives the same 54.
            QDgConstants.IconId.Sheet = 54

            QDgConstants.IconId.Sheets = QDgConstants.IconId.Nil

            QDgConstants.IconId.SelectionObjects = QDgConstants.IconId.Nil

            ' The last composed image before the ImageBW block, so with N as above it is N+36.
            ' SelectionObjectLocal on the next line keeps the plain 309.
            QDgConstants.IconId.SelectionObjectShared = QDgConstants.IconId.ImageIndex(CType(309, BExSharedImageList.BExImage), QDgConstants.LocalIconIndex.Shared)

            QDgConstants.IconId.SelectionObjectLocal = 309

            QDgConstants.IconId.ErrorNavigate = 307

            QDgConstants.IconId.Up = 22

            QDgConstants.IconId.Down = 18

            QDgConstants.IconId.PropertiesQuery = 193

            QDgConstants.IconId.ValueHelp = 14

            QDgConstants.IconId.PreviewLocal = 151

            QDgConstants.IconId.Query = 54

            QDgConstants.IconId.SortUndefined = 31

            QDgConstants.IconId.SortAscending = 32

            QDgConstants.IconId.SortDescending = 33

            QDgConstants.IconId.Refresh = 23

            QDgConstants.IconId.EnterpriseReport = 56

            QDgConstants.IconId.WebTemplate = 459

            QDgConstants.IconId.Workbook = 42

            QDgConstants.IconId.WebView = 55
            ' When this is True, the block below replaces stock indexes assigned above with
            ' local images, so it must stay after those assignments.
            Dim ImageBW As Boolean = False
            ' With ImageBW False, as set above, this block is skipped, and SaveAll after it is the
            ' 38th composed image, N+37. If it were True, its thirty calls would append first,
            ' each taking the next index, and SaveAll would become N+67. The block also makes some
            ' fields that were equal above diverge, as noted on its lines.
            If ImageBW Then
                ' NewQuery is replaced here but [New] is not, so the two stop being equal when
                ' this block runs.
                QDgConstants.IconId.NewQuery = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWNeu)

                QDgConstants.IconId.Open = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWOpen)

                QDgConstants.IconId.Save = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSave)

                QDgConstants.IconId.SaveAs = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSaveAs)

                ' Delete gets BWLoeschen, and DeleteQuery on the next line gets BWDelete: two
                ' different local positions, 10 and 9. Remove keeps stock number 10 from above.
                QDgConstants.IconId.Delete = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWLoeschen)

                QDgConstants.IconId.DeleteQuery = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWDelete)

                QDgConstants.IconId.Cut = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWCut)

                QDgConstants.IconId.Copy = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWCopy)

                QDgConstants.IconId.Undo = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWUndo)

                QDgConstants.IconId.Redo = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWRedo)

                QDgConstants.IconId.Paste = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWPaste)

                QDgConstants.IconId.Search = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSearch)

                QDgConstants.IconId.SearchNext = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSearchNext)

                QDgConstants.IconId.Help = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWHelp)

                QDgConstants.IconId.Check = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWCheck)

                QDgConstants.IconId.Preview = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWPreview)

                ' Only Cells is replaced; Cell and CellSwitched keep stock number 184 and its
                ' composed variant.
                QDgConstants.IconId.Cells = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWCells)

                QDgConstants.IconId.Conditions = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWConditions)

                QDgConstants.IconId.Documents = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWDocuments)

                QDgConstants.IconId.Exceptions = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWExceptions)

                QDgConstants.IconId.Filter = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWFilter)

                QDgConstants.IconId.Messages = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWMessages)

                QDgConstants.IconId.QueryView = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWQueryView)

                QDgConstants.IconId.Properties = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWProperties)

                QDgConstants.IconId.WhereUsed = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWWhereUsed)

                QDgConstants.IconId.SearchResults = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSearchResults)

                QDgConstants.IconId.FlatMode = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWTabularView)

                QDgConstants.IconId.TaskBar = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWTasks)

                QDgConstants.IconId.TechicalNames = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWTechnicalNames)

                QDgConstants.IconId.PropertiesQuery = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWPropertiesQuery)
            End If
            ' Outside the If, so SaveAll always uses the local image whatever ImageBW is.
            QDgConstants.IconId.SaveAll = QDgConstants.IconId.ImageIndex(QDgConstants.LocalIconIndex.BWSaveAll)
        End Sub

        ''' <summary>
        ''' Registers the stock image under its key with the SAP transparent color, then returns
        ''' the index found for that key.
        ''' </summary>
        Private Shared Function ImageIndex(ByVal iKey As String) As Integer
            ' This overload appends nothing to QDgGlobal.ImageList. The image SAPImage returns is
            ' not kept, and the result comes only from the key lookup on the next line.
            BExImageServices.SAPImage(iKey, QDgConstants.TransparentColorSAP)
            Return BExImageServices.SAPImageListIndexByKey(iKey)
        End Function

        ''' <summary>
        ''' Adds the local image unchanged and returns its new index. Each call adds another
        ''' entry, even for an image that was added before.
        ''' </summary>
        Private Shared Function ImageIndex(ByVal iIndex As Integer) As Integer
            ' The local image is read by position from mLocalImages, which the shared constructor
            ' creates first, so iIndex must be a position that exists in that list.
            QDgGlobal.ImageList.Images.Add(QDgConstants.IconId.mLocalImages.LocalImageList.Images(iIndex))
            ' Count - 1 is the entry just added: if the list held 40 images before the Add, it now
            ' holds 41, and 40 is returned.
            Return QDgGlobal.ImageList.Images.Count - 1
        End Function

        ''' <summary>
        ''' Composes a stock image named by key with a local overlay and appends the result, like
        ''' the BExImage overload below. It passes -1 to SAPImage, where ImageIndex(String) passes
        ''' TransparentColorSAP.
        ''' </summary>
        Private Shared Function ImageIndex(ByVal iKey As String, ByVal iIndex As Integer) As Integer
            ' The base is a stock image looked up by key; the local image at iIndex is drawn
            ' over it.
            Dim images As Image = BExImageServices.SAPImage(iKey, -1)
            If images Is Nothing Then
                ' A missing stock image gives a blank 14 by 14 canvas, so the icon shows only
                ' the overlay instead of failing.
                images = New Bitmap(14, 14)
            End If
            ' Draws on a new Bitmap copy, so the image returned by the lookup is left
            ' unchanged.
            Return QDgConstants.IconId.OverlayImage(QDgConstants.IconId.mLocalImages.LocalImageList.Images(iIndex), New Bitmap(images))
        End Function

        ''' <summary>
        ''' Composes a stock image with a local overlay. The CType to BExImage at each call site
        ''' is what selects this overload. Without it, a plain number binds to the (Integer,
        ''' Integer) overload and is read as a local image index.
        ''' </summary>
        Private Shared Function ImageIndex(ByVal iKey As BExSharedImageList.BExImage, ByVal iIndex As Integer) As Integer
            ' Unlike the String-key overload above, the base is looked up by BExImage value
            ' through BExSharedImageList, not through BExImageServices.
            Dim images As Image = BExSharedImageList.Image(iKey)
            If images Is Nothing Then
                ' As above, a missing shared image is replaced by a blank 14 by 14 canvas.
                images = New Bitmap(14, 14)
            End If
            ' The overlay comes from the local list at iIndex, so the LocalIconIndex positions
            ' apply here too; Switch, for example, reads local image 41.
            Return QDgConstants.IconId.OverlayImage(QDgConstants.IconId.mLocalImages.LocalImageList.Images(iIndex), New Bitmap(images))
        End Function

        Private Shared Function ImageIndex(ByVal iKey1 As String, ByVal iKey2 As String) As Integer
            ' Here the second key is the overlay and the first is the base. There is no blank
            ' fallback as in the overloads above, so both keys must resolve to images.
            Return QDgConstants.IconId.OverlayImage(BExImageServices.SAPImage(iKey2, -1), New Bitmap(BExImageServices.SAPImage(iKey1, -1)))
        End Function

        ''' <summary>
        ''' Both arguments are positions in the local image list, given as LocalIconIndex
        ''' values. For example, Rows with Add draws local image 8 over a copy of local image 1
        ''' and appends the result.
        ''' </summary>
        Private Shared Function ImageIndex(ByVal iBaseIndex As Integer, ByVal iOverlayIndex As Integer) As Integer
            ' Both list lookups are evaluated before OverlayImage runs, so an out-of-range base or
            ' overlay index fails before anything is appended to QDgGlobal.ImageList.
            Return QDgConstants.IconId.OverlayImage(QDgConstants.IconId.mLocalImages.LocalImageList.Images(iOverlayIndex), New Bitmap(QDgConstants.IconId.mLocalImages.LocalImageList.Images(iBaseIndex)))
        End Function

        ''' <summary>
        ''' Draws the source over the target at the top-left corner at its own pixel size,
        ''' without scaling. The target is then appended to the shared list and its index
        ''' returned; if the list held 320 images, the result is 320. An overlay larger than the
        ''' base is cut off at the base's edges.
        ''' </summary>
        Private Shared Function OverlayImage(ByVal iSourceImage As Image, ByVal iTargetBitmap As Bitmap) As Integer
            ' The target must be a bitmap Graphics.FromImage can draw on. Each caller passes a
            ' fresh New Bitmap, so the base images themselves are never drawn on.
            Dim graphic As Graphics = Graphics.FromImage(iTargetBitmap)
            graphic.DrawImageUnscaled(iSourceImage, 0, 0)
            ' Disposing the Graphics before the Add means drawing is complete when the bitmap goes
            ' into the list; the bitmap itself is left undisposed.
            graphic.Dispose()
            QDgGlobal.ImageList.Images.Add(iTargetBitmap)
            Return QDgGlobal.ImageList.Images.Count - 1
        End Function

        ''' <summary>
        ''' Assigned in the shared constructor before any image is composed.
        ''' </summary>
        Private Shared mLocalImages As QDuLocalImages
    End Class

    Private NotInheritable Class IconKey
        Private Sub New()
        End Sub
    End Class

    ''' <summary>
    ''' Several members share 102 and two share 103. Equal members cannot be told apart by
    ''' value, and Enum.ToString returns only one of their names.
    ''' </summary>
    Public Enum ComponentVersion
        ''' <summary>
        ''' The values rise with the list, with a gap between the pair 11 and 15 and the values from
        ''' 100 up. Numerically, 102 is at least QueryWithInputMode (101) but below
        ''' QueryWithIniViewPrio (103) and FilterWithSortInfo (110).
        ''' </summary>
        Bw30Minimal = 11

        Bw30Maximal = 15

        ApolloMinimal = 100

        QueryWithInputMode = 101

        ''' <summary>
        ''' Because seven names have the value 102, CType(102, ComponentVersion) equals each of
        ''' them. A Select Case that lists two of these names on separate Case lines enters only the
        ''' first.
        ''' </summary>
        QueryWithCorrectCellSerialization = 102

        QueryWithEmptyFlag = 102

        QueryWithMemberAccessReadMode = 102

        QueryWithDrillStateExec = 102

        QueryWithDisaggregation = 102

        QueryWithBudgeting = 102

        VarFromVarAttr = 102

        QueryWithIniViewPrio = 103

        StrMemWithEmptyText = 103

        ''' <summary>
        ''' FilterWithSortInfo, PlanningOnFormulas and SwitchEnabled are the only values above 103,
        ''' and each has its own number.
        ''' </summary>
        FilterWithSortInfo = 110

        PlanningOnFormulas = 112

        SwitchEnabled = 120
    End Enum

    ''' <summary>
    ''' Each value is a position in QDuLocalImages.LocalImageList and is passed straight to
    ''' Images(index), so this order must match that list. Inserting an image there shifts every
    ''' later entry.
    ''' </summary>
    Private Enum LocalIconIndex
        ''' <summary>
        ''' Aggregated, Rows, Columns and Attribute, positions 0 to 3, are bases. The shared
        ''' constructor both adds them plain and combines them with the Add overlay, and with Switch
        ''' in Attribute's case.
        ''' </summary>
        Aggregated = 0

        Rows = 1

        Columns = 2

        Attribute = 3

        ''' <summary>
        ''' The brackets escape the keyword. This position is the overlay drawn for the shared icon
        ''' variants, such as StructureShared and VariableShared.
        ''' </summary>
        [Shared] = 4

        Checked = 5

        FilterState = 6

        FilterSpace = 7

        ''' <summary>
        ''' Add, position 8, is used only as an overlay: over Aggregated, Rows, Columns and
        ''' Attribute, and over stock images 284 and 301.
        ''' </summary>
        Add = 8

        ''' <summary>
        ''' The BW entries are what the ImageBW block and SaveAll read. BWLoeschen and BWDelete are
        ''' separate positions, so Delete and DeleteQuery get different images when that block runs.
        ''' </summary>
        BWDelete = 9

        BWLoeschen = 10

        BWNeu = 11

        BWOpen = 12

        BWUndo = 13

        BWRedo = 14

        BWCut = 15

        BWCopy = 16

        BWPaste = 17

        BWSave = 18

        BWSaveAs = 19

        BWSearch = 20

        BWSearchNext = 21

        BWHelp = 22

        BWCheck = 23

        BWPreview = 24

        BWCells = 25

        BWConditions = 26

        BWDocuments = 27

        BWExceptions = 28

        BWFilter = 29

        BWMessages = 30

        BWQueryView = 31

        BWProperties = 32

        BWStructures = 33

        BWWhereUsed = 34

        BWSearchResults = 35

        BWTabularView = 36

        BWTasks = 37

        BWTechnicalNames = 38

        BWPropertiesQuery = 39

        BWSaveAll = 40

        ''' <summary>
        ''' Switch and Inverse are the last two positions, 41 and 42. The local list therefore needs
        ''' at least 43 images for every position the shared constructor passes to resolve.
        ''' </summary>
        Switch = 41

        Inverse = 42
    End Enum
End Class
