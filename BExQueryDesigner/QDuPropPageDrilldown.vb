' Property page for one or more drilldown characteristics (QDbDrilldown) selected in the query
' designer. InitUI fills the fixed combo lists and InitTexts sets every caption, each through
' QDgGlobal.TextPool with a key and an English text. ToDialog walks every view in CommandContext,
' gathers each drilldown property into a QDpPropertyMulti, then loads those into the controls
' between BeginInit and EndInit. Along the way it folds per-view flags into combined flags that
' decide hierarchy, parent-filter and read-only state. The two Changed handlers and
' EnableHierarchyControls keep dependent controls locked or editable to match the loaded values,
' and QDgCapabilities flags lock or hide controls the server does not support.
Option Explicit On

Imports System.Windows.Forms

Partial Friend Class QDuPropPageDrilldown
    Inherits QDuPropPageBase
    Private mIsInitial As Boolean = True

    ''' <summary>
    ''' Only builds the designer-generated controls; combo entries and captions are filled by InitUI
    ''' and InitTexts, not here.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

#Region "Initialization"
    ''' <summary>
    ''' Each list is cleared before it is filled, so running this again gives the same entries
    ''' instead of duplicates. The page's own setup runs before MyBase.InitUI is called at the end.
    ''' </summary>
    Protected Overrides Sub InitUI()
        oHierarchyBookedValues.Items.Clear()
        oHierarchyBookedValues.Items.Add(QDgGlobal.TextPool("363", "Do not display booked values"))
        oHierarchyBookedValues.Items.Add(QDgGlobal.TextPool("364", "Display booked values as additional child node"))

        oHierarchyChildPosition.Items.Clear()
        oHierarchyChildPosition.Items.Add(QDgGlobal.TextPool("365", "Display children below parent"))
        oHierarchyChildPosition.Items.Add(QDgGlobal.TextPool("366", "Display children above parent"))

        oHierarchySPOC.Items.Clear()
        oHierarchySPOC.Items.Add(QDgGlobal.TextPool("367", "Display the single children of a node"))
        oHierarchySPOC.Items.Add(QDgGlobal.TextPool("368", "Suppress the single children of a node"))

        oResultStandardisation.Items.Clear()
        oResultStandardisation.Items.Add(QDgGlobal.TextPool("369", "No normalization"))
        oResultStandardisation.Items.Add(QDgGlobal.TextPool("370", "Query result"))
        oResultStandardisation.Items.Add(QDgGlobal.TextPool("371", "Overall result"))
        oResultStandardisation.Items.Add(QDgGlobal.TextPool("372", "Result"))

        ' The hierarchy field gets an F4 button that runs the "SelectHierarchy" application
        ' command and is shown as an icon only.
        oHierarchy.oButtonF4.Command = QDbApplicationData.Commands("SelectHierarchy")
        oHierarchy.WithF4 = True
        oHierarchy.oButtonF4.PresentationStyle = QDiButtonCommand.Presentation.Icon

        ' Every listed item is switched to the Text form of technical-name presentation. oIsEmpty,
        ' oF4QueryDesign and oF4QueryExec get the same setting just below, and
        ' oHierarchyDisaggregation gets it after the selection-mode setup.
        oValuePresentation.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oValuePresentationText.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oSortDirection.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oSortDisplay.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oResultStandardisation.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oDisplayResult.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oVisualizationLevel.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oHierarchyStartLevel.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oHierarchySPOC.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oHierarchySortDisplay.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oHierarchySortDirection.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        oHierarchyChildPosition.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oHierarchyBookedValues.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        oIsEmpty.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oF4QueryDesign.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oF4QueryExec.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        ' Three entries for the result set access mode.
        oIsEmpty.Items.Clear()
        oIsEmpty.Items.Add(QDgGlobal.TextPool("548", "Booked values"))
        oIsEmpty.Items.Add(QDgGlobal.TextPool("549", "Characteristic relationships"))
        oIsEmpty.Items.Add(QDgGlobal.TextPool("550", "Master data"))

        ' The design-time member access list is filled with the same three entries as oF4QueryExec
        ' but is then hidden. Only the execution-time list stays visible.
        oF4QueryDesign.Items.Clear()
        oF4QueryDesign.Items.Add(QDgGlobal.TextPool("553", "Only posted values for navigation"))
        oF4QueryDesign.Items.Add(QDgGlobal.TextPool("554", "Only values in InfoProvider"))
        oF4QueryDesign.Items.Add(QDgGlobal.TextPool("555", "Values in master data table"))
        oF4QueryDesign.Visible = False

        oF4QueryExec.Items.Clear()
        oF4QueryExec.Items.Add(QDgGlobal.TextPool("553", "Only posted values for navigation"))
        oF4QueryExec.Items.Add(QDgGlobal.TextPool("554", "Only values in InfoProvider"))
        oF4QueryExec.Items.Add(QDgGlobal.TextPool("555", "Values in master data table"))

        ' The refresh-variables choices are the literal strings "1" and "2" rather than TextPool
        ' texts.
        oIniViewPrio.Items.Clear()
        oIniViewPrio.Items.Add("1")
        oIniViewPrio.Items.Add("2")

        ' The default selection mode control is hidden on this page.
        oDefaultSelectionMode.Visible = False
        oHierarchyDisaggregation.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        MyBase.InitUI()
    End Sub

    ''' <summary>
    ''' Unlike InitUI, the base texts are set first, and the page captions are applied afterwards.
    ''' Text is the item's caption, and TextDefault is the wording for its "use the characteristic,
    ''' keyfigure or hierarchy setting" choice.
    ''' </summary>
    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()
        oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        oTechicalName.Text = QDgGlobal.TextPool("269", "Technical name")
        oDescription.Text = QDgGlobal.TextPool("270", "Description")
        oDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")

        oPageDisplay.Text = QDgGlobal.TextPool("275", "Display")
        oDefaultTextPresentation.Text = QDgGlobal.TextPool("337", "Text presentation")
        oDefaultTextPresentation.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")

        oValuePresentation.Text = QDgGlobal.TextPool("339", "Display as...")
        oValuePresentation.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oValuePresentationText.Text = QDgGlobal.TextPool("340", "Text kind")
        oValuePresentationText.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

        oDefaultSort.Text = QDgGlobal.TextPool("341", "Sort settings")
        oDefaultSort.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oSortCharacteristic.Text = QDgGlobal.TextPool("342", "Sort object")
        oSortCharacteristic.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oSortDisplay.Text = QDgGlobal.TextPool("343", "Sort by")
        oSortDisplay.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oSortDirection.Text = QDgGlobal.TextPool("344", "Sort direction")
        oSortDirection.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

        oGroupResultPresentation.Text = QDgGlobal.TextPool("345", "Result presentation")

        oDisplayResult.Text = QDgGlobal.TextPool("346", "Display of result lines")

        ' Whether this group is visible at all is decided later in ToDialog from a capability flag
        ' and the parent filters.
        oGroupVisualizationLevel.Text = QDgGlobal.TextPool("ZUA", "Visualization level")
        oVisualizationLevelInfo.Text = QDgGlobal.TextPool("ZTV", "Specify here in which overview list the characteristic should appear")
        oVisualizationLevel.Text = QDgGlobal.TextPool("ZTQ", "Display characteristic:")
        oDisplayResult.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oVisualizationLevel.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")

        oResultStandardisation.Text = QDgGlobal.TextPool("347", "Standardisation of result lines")
        oResultStandardisation.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oPageHierarchy.Text = QDgGlobal.TextPool("348", "Hierarchy")
        oActive.Text = QDgGlobal.TextPool("349", "You activate all hierarchy settings below with this checkbox")
        oHierarchy.Text = QDgGlobal.TextPool("350", "Selected hierarchy")

        oHierarchySort.Text = QDgGlobal.TextPool("341", "Sort settings")
        oHierarchySort.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oHierarchySortDisplay.Text = QDgGlobal.TextPool("343", "Sort by")
        oHierarchySortDisplay.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oHierarchySortDirection.Text = QDgGlobal.TextPool("344", "Sort direction")
        oHierarchySortDirection.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

        oGroupHierarchySettings.Text = QDgGlobal.TextPool("351", "Hierarchy settings")
        oHierarchyStartLevel.Text = QDgGlobal.TextPool("352", "Start level")
        oHierarchyStartLevel.TextDefault = QDgGlobal.TextPool("353", "Use hierarchy setting")
        oHierarchyChildPosition.Text = QDgGlobal.TextPool("354", "Position of child nodes")
        oHierarchyChildPosition.TextDefault = QDgGlobal.TextPool("353", "Use hierarchy setting")
        oHierarchySPOC.Text = QDgGlobal.TextPool("355", "Parents with only one child")
        oHierarchySPOC.TextDefault = QDgGlobal.TextPool("353", "Use hierarchy setting")
        oHierarchyBookedValues.Text = QDgGlobal.TextPool("356", "Booked value display")
        oHierarchyBookedValues.TextDefault = QDgGlobal.TextPool("353", "Use hierarchy setting")

        oPageSpecial.Text = QDgGlobal.TextPool("329", "Special")
        oSelectionMode.Text = QDgGlobal.TextPool("359", "Restrictable only by a single value")

        oConversionTypeUnit.Text = QDgGlobal.TextPool("320", "Conversion type")
        oConversionTypeUnit.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        oTargetUnit.Text = QDgGlobal.TextPool("324", "Target amount")
        oTargetUnit.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

        oIsEmpty.Text = QDgGlobal.TextPool("551", "Result set access mode")
        oIsEmpty.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oF4QueryDesign.Text = QDgGlobal.TextPool("556", "Design Time - Member access read mode")
        oF4QueryDesign.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oF4QueryExec.Text = QDgGlobal.TextPool("552", "Member access read mode")
        oF4QueryExec.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")
        oGroupSelectionMode.Text = QDgGlobal.TextPool("557", "Selection mode")

        oPagePlanning.Text = QDgGlobal.TextPool("325", "Planning")
        ' Explains the planning page; the control it describes is locked in ToDialog when the
        ' server lacks the budgeting capability.
        oLabelPlanning.Text = QDgGlobal.TextPool("586", "This setting is only enabled if a presentation hierarchy is set to the characteristic")
        oHierarchyDisaggregation.Text = QDgGlobal.TextPool("577", "Planning On Hierarchy Nodes")
        oHierarchyDisaggregation.TextDefault = QDgGlobal.TextPool("353", "Use hierarchy setting")

        oIniViewPrio.Text = QDgGlobal.TextPool("ZUH", "Refresh Variables")
        oIniViewPrio.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")

        oUID.Text = QDgGlobal.TextPool("439", "UID")

        ' The content tab is added to or removed from oTabControl in ToDialog depending on
        ' QDgCapabilities.IsSwitchVisible.
        oPageContent.Text = QDgGlobal.TextPool("ZTJ", "Content")
        oSwitch.Text = QDgGlobal.TextPool("ZTK", "Switch")
        oLabelSwitch.Text = QDgGlobal.TextPool("ZTI", "Entering a switch here makes the switch element dependent on this switch. It will only be available in the executed report if the switch is activated in the switch framework. Enter the name of the switch here.")

    End Sub

    ''' <summary>
    ''' Collects one value per selected view into each QDpPropertyMulti, then binds them to the
    ''' controls. Several Boolean flags start True and are combined across views. Once a view yields
    ''' False, bHierarchyExist, bWithHierarchy and bIsChangedHierarchySuppressPostableNodes stay
    ''' False, because each is only reassigned while still True. For example, if the second of three
    ''' views has no hierarchies, the third is never asked and the page treats the whole selection
    ''' as lacking hierarchies.
    ''' </summary>
    Protected Overrides Sub ToDialog()
        Dim lDescription As New QDpPropertyMulti
        Dim lDisplayResult As QDpPropertyMulti
        Dim lValuePresentationText As QDpPropertyMulti
        Dim lValuePresentation As QDpPropertyMulti
        Dim lSortCharateristic As QDpPropertyMulti
        Dim lSortDirection As QDpPropertyMulti
        Dim lSortType As QDpPropertyMulti
        Dim lIsReadOnly As Boolean
        Dim lVisualizationLevel As QDpPropertyMulti
        Dim lHierarchyActive As QDpPropertyMulti
        Dim lHierarchy As QDpPropertyMulti
        Dim lHierarchyChildPosition As QDpPropertyMulti
        Dim lHierarchyExpandLevel As QDpPropertyMulti
        Dim lHierarchySuppressParentsWithOneChild As QDpPropertyMulti
        Dim lHierarchySuppressPostableNodes As QDpPropertyMulti
        Dim lHierarchySortDirection As QDpPropertyMulti
        Dim lHierarchySortType As QDpPropertyMulti
        Dim bIsChangedHierarchySuppressPostableNodes As Boolean = True
        Dim lHierarchyDisaggregation As QDpPropertyMulti
        Dim lIsEmpty As QDpPropertyMulti
        Dim lF4QueryDesign As QDpPropertyMulti
        Dim lF4QueryExec As QDpPropertyMulti
        Dim lRestrictOnlyOneValue As QDpPropertyMulti
        Dim lIniViewPrio As QDpPropertyMulti
        Dim lUID As QDpPropertyMulti
        Dim lSwitch As QDpPropertyMulti

        lDisplayResult = New QDpPropertyMulti
        lValuePresentation = New QDpPropertyMulti
        lValuePresentationText = New QDpPropertyMulti
        lSortDirection = New QDpPropertyMulti
        lSortCharateristic = New QDpPropertyMulti
        lSortType = New QDpPropertyMulti
        Dim lView As IQDView
        Dim lDrilldown As QDbDrilldown

        lVisualizationLevel = New QDpPropertyMulti
        lHierarchyActive = New QDpPropertyMulti
        lHierarchy = New QDpPropertyMulti
        lHierarchyChildPosition = New QDpPropertyMulti
        lHierarchyExpandLevel = New QDpPropertyMulti
        lHierarchySuppressParentsWithOneChild = New QDpPropertyMulti
        lHierarchySuppressPostableNodes = New QDpPropertyMulti
        lHierarchySortDirection = New QDpPropertyMulti
        lHierarchySortType = New QDpPropertyMulti
        lHierarchyDisaggregation = New QDpPropertyMulti
        lIsEmpty = New QDpPropertyMulti
        lF4QueryDesign = New QDpPropertyMulti
        lF4QueryExec = New QDpPropertyMulti
        lRestrictOnlyOneValue = New QDpPropertyMulti
        lIniViewPrio = New QDpPropertyMulti
        lUID = New QDpPropertyMulti
        lSwitch = New QDpPropertyMulti

        ' The value presentation lists are emptied before their DataProvider is assigned below.
        oValuePresentation.Items.Clear()
        oValuePresentationText.Items.Clear()

        Dim bWithHierarchy As Boolean = True
        Dim bHierarchyExist As Boolean = True
        Dim bHasParentFilter As Boolean = True

        ' With no command context or no views, nothing is loaded and no BeginInit/EndInit pair
        ' runs. Me.ReadOnly is still set from lIsReadOnly, which is then False, and the base
        ' ToDialog still runs.
        If Not CommandContext Is Nothing Then
            If CommandContext.ViewsCount > 0 Then
                For Each lView In CommandContext.Views
                    lDrilldown = CType(lView.ModelObject, QDbDrilldown)
                    ' One drilldown without change permission is enough to make the whole page
                    ' read-only.
                    lIsReadOnly = lIsReadOnly OrElse Not lDrilldown.IsChangeGranted

                    lDescription.Add(lDrilldown.Text)
                    lValuePresentation.Add(lDrilldown.ValuePresentation)
                    lValuePresentationText.Add(lDrilldown.ValuePresentationText)
                    lSortDirection.Add(lDrilldown.SortDirection)
                    lSortCharateristic.Add(lDrilldown.SortObject)
                    lSortType.Add(lDrilldown.SortType)

                    lDisplayResult.Add(lDrilldown.DisplayResult)

                    lVisualizationLevel.Add(lDrilldown.VisualizationLevel)
                    ' Only drilldowns that have a parent filter take part. Views without one leave
                    ' bHasParentFilter unchanged, so a selection with no parent filters at all
                    ' keeps it True.
                    If Not lDrilldown.ParentFilter Is Nothing Then _
                        bHasParentFilter = bHasParentFilter AndAlso lDrilldown.ParentFilter.Reusable

                    lIsEmpty.Add(lDrilldown.IsEmpty)

                    lHierarchyActive.Add(lDrilldown.HierarchyActive)
                    lHierarchy.Add(lDrilldown.HierarchyText)
                    lHierarchyChildPosition.Add(lDrilldown.HierarchyChildPosition)
                    lHierarchyExpandLevel.Add(lDrilldown.HierarchyExpandLevel)
                    lHierarchySuppressParentsWithOneChild.Add(lDrilldown.HierarchySuppressParentsWithOneChild)
                    lHierarchySuppressPostableNodes.Add(lDrilldown.HierarchySuppressPostableNodes)
                    lHierarchySortDirection.Add(lDrilldown.HierarchySortDirection)
                    lHierarchySortType.Add(lDrilldown.HierarchySortType)
                    ' HierarchiesExist comes from the drilldown's characteristic, not from the
                    ' drilldown itself. It becomes False if any characteristic in the selection
                    ' has no hierarchy.
                    If bHierarchyExist Then bHierarchyExist = lDrilldown.Characteristic.HierarchiesExist
                    If bWithHierarchy Then bWithHierarchy = lDrilldown.WithHierarchy
                    If bIsChangedHierarchySuppressPostableNodes Then bIsChangedHierarchySuppressPostableNodes = lDrilldown.HierarchySuppressPostableNodesChangeable

                    lHierarchyDisaggregation.Add(lDrilldown.HierarchyDisaggregation)
                    lF4QueryDesign.Add(lDrilldown.F4QueryDesign)
                    lF4QueryExec.Add(lDrilldown.F4QueryExec)
                    lRestrictOnlyOneValue.Add(lDrilldown.RestrictOnlyOneValue)
                    lIniViewPrio.Add(lDrilldown.IniViewPrio)
                    lUID.Add(lDrilldown._UID)
                    lSwitch.Add(lDrilldown.Switch)
                Next

                ' All control loading below sits between BeginInit and the matching EndInit.
                BeginInit()

                ' A technical name is shown, and locked, only when exactly one drilldown is
                ' selected. With several, the field is hidden through WithTechnicalName.
                If CommandContext.ViewsCount = 1 Then
                    lView = CommandContext.FirstView
                    lDrilldown = CType(lView.ModelObject, QDbDrilldown)
                    Me.oTechicalName.Value = lDrilldown.Name.Value
                    oTechicalName.ReadOnly = True
                    WithTechnicalName = True
                Else
                    WithTechnicalName = False
                End If
                oDescription.FromPropertyMulti(lDescription)

                ' Each combo gets its DataProvider before FromPropertyMulti loads its value, and
                ' the same order is kept for every bound item further down.
                oValuePresentation.DataProvider = QDmMetaBase.MetaValuePresentation
                oValuePresentationText.DataProvider = QDmMetaBase.MetaValuePresentationText
                oDisplayResult.DataProvider = QDmMetaBase.MetaDisplayResult
                oVisualizationLevel.DataProvider = QDmMetaBase.MetaVisualizationLevel

                oSortCharacteristic.DataProvider = QDmMetaBase.MetaSortObject
                oSortDirection.DataProvider = QDmMetaBase.MetaSortDirection
                oSortDisplay.DataProvider = QDmMetaBase.MetaSortType

                oValuePresentation.FromPropertyMulti(lValuePresentation)
                ' The handler is invoked directly after loading, so the text-kind control's
                ' read-only state and empty value match the loaded presentation before its own
                ' value is set.
                ValuePresentationValueChangedHandler(oValuePresentation, QDaEventArgs.Empty)

                oValuePresentationText.FromPropertyMulti(lValuePresentationText)
                oDisplayResult.FromPropertyMulti(lDisplayResult)
                oVisualizationLevel.FromPropertyMulti(lVisualizationLevel)
                ' The visualization level group is shown only if the server reports
                ' IsFilterWithSortInfo and every parent filter in the selection is reusable.
                oGroupVisualizationLevel.Visible = QDgCapabilities.IsFilterWithSortInfo AndAlso bHasParentFilter

                ' An empty sort object is shown as the "as in query" choice. The handler call
                ' below then locks or unlocks sort direction and sort display to match the loaded
                ' value.
                oSortCharacteristic.EmptyValue = QDuPropItemBase.QDeEmptyValue.AsInQuery
                oSortCharacteristic.FromPropertyMulti(lSortCharateristic)
                SortCharacteristicValueChangedHandler(oSortCharacteristic, QDaEventArgs.Empty)
                oSortDirection.FromPropertyMulti(lSortDirection)
                oSortDisplay.FromPropertyMulti(lSortType)

                ' Hierarchy items use different empty-value modes: the start level uses
                ' NoDefaultDeterminable, while sort direction and sort display use AsInHierarchy.
                oHierarchyStartLevel.EmptyValue = QDuPropItemBase.QDeEmptyValue.NoDefaultDeterminable
                oHierarchyStartLevel.DataProvider = QDmMetaBase.MetaHierarchyExpandLevel
                oHierarchyChildPosition.DataProvider = QDmMetaBase.MetaHierarchyChildPosition
                oHierarchySPOC.DataProvider = QDmMetaBase.MetaHierarchySuppressParentsWithOneChild
                oHierarchyBookedValues.DataProvider = QDmMetaBase.MetaHierarchySuppressPostableNodes
                oHierarchySortDirection.DataProvider = QDmMetaBase.MetaSortDirection
                oHierarchySortDisplay.DataProvider = QDmMetaBase.MetaHierarchySortType


                oActive.FromPropertyMulti(lHierarchyActive)
                oHierarchy.FromPropertyMulti(lHierarchy)
                oHierarchyStartLevel.FromPropertyMulti(lHierarchyExpandLevel)
                oHierarchyChildPosition.FromPropertyMulti(lHierarchyChildPosition)
                oHierarchySPOC.FromPropertyMulti(lHierarchySuppressParentsWithOneChild)
                oHierarchyBookedValues.FromPropertyMulti(lHierarchySuppressPostableNodes)
                oHierarchySortDirection.EmptyValue = QDuPropItemBase.QDeEmptyValue.AsInHierarchy
                oHierarchySortDirection.FromPropertyMulti(lHierarchySortDirection)
                oHierarchySortDisplay.EmptyValue = QDuPropItemBase.QDeEmptyValue.AsInHierarchy
                oHierarchySortDisplay.FromPropertyMulti(lHierarchySortType)
                ' The hierarchy edit box itself is never read-only in edit-box terms. Editability
                ' is steered through oHierarchy.ReadOnly in the branches below.
                oHierarchy.EditBoxReadOnly = QDeEditBoxReadOnly.Never
                ' When some selected characteristic has no hierarchy, the message depends on how
                ' many views are selected. The whole hierarchy page is then disabled and the
                ' active checkbox cleared.
                If Not bHierarchyExist Then
                    If CommandContext.Views.Count > 1 Then
                        oHierarchy.Value = QDgGlobal.TextPool("418", "For at least one characteristic no hierarchy exists")
                    Else
                        oHierarchy.Value = QDgGlobal.TextPool("416", "No hierarchies exist for this characteristic")
                    End If
                    oPageHierarchy.Enabled = False
                    oActive.Checked = False
                Else
                    oPageHierarchy.Enabled = True
                    oHierarchy.ReadOnly = False

                    ' Hierarchies exist but none is assigned. With one view, the field stays
                    ' editable and prompts the user to pick one with the button. With several
                    ' views it is locked. In both cases the active flag is forced off and
                    ' read-only, and all hierarchy settings are locked.
                    If Not bWithHierarchy Then
                        If CommandContext.Views.Count <= 1 Then
                            oHierarchy.ReadOnly = False
                            oHierarchy.Value = QDgGlobal.TextPool("417", "Please press button to select hierarchy")
                        Else
                            oHierarchy.ReadOnly = True
                        End If
                        oActive.Checked = False
                        oActive.ReadOnly = True
                        EnableHierarchyControls(False)

                    Else
                        ' Hierarchy selection can only be changed with a single view.
                        ' EnableHierarchyControls(True) unlocks the settings, and the next line
                        ' then locks sort direction again when the hierarchy sort type value is
                        ' "H".
                        oHierarchy.ReadOnly = CommandContext.Views.Count > 1
                        oActive.ReadOnly = False
                        EnableHierarchyControls(True)
                        oHierarchySortDirection.ReadOnly = (oHierarchySortDisplay.Value = "H")
                    End If
                End If ' End of preselection if hierarchy exist
                ' Allow only changes of the suppressing of the bookings rows,
                ' if it is changeable at all
                If Not oHierarchyBookedValues.ReadOnly Then _
                          oHierarchyBookedValues.ReadOnly = Not bIsChangedHierarchySuppressPostableNodes

                ' The disaggregation value is loaded on the planning page regardless of the
                ' hierarchy branch taken above. Only the budgeting capability check below can lock
                ' it.
                oHierarchyDisaggregation.DataProvider = QDmMetaBase.MetaHierarchyDisaggregation
                oHierarchyDisaggregation.FromPropertyMulti(lHierarchyDisaggregation)

                oIsEmpty.DataProvider = QDmMetaBase.MetaIsEmpty
                oIsEmpty.FromPropertyMulti(lIsEmpty)

                oF4QueryDesign.DataProvider = QDmMetaBase.MetaMemberAccessMode
                oF4QueryDesign.FromPropertyMulti(lF4QueryDesign)
                oF4QueryExec.DataProvider = QDmMetaBase.MetaMemberAccessMode
                oF4QueryExec.FromPropertyMulti(lF4QueryExec)
                oSelectionMode.FromPropertyMulti(lRestrictOnlyOneValue)
                oIniViewPrio.DataProvider = QDmMetaBase.MetaIniViewPrio
                oIniViewPrio.FromPropertyMulti(lIniViewPrio)
                oUID.FromPropertyMulti(lUID)
                oSwitch.FromPropertyMulti(lSwitch)

                ' The Contains checks make adding and removing the content tab idempotent when
                ' ToDialog runs again. The page is never added twice, and removal is skipped if it
                ' is already gone.
                If QDgCapabilities.IsSwitchVisible Then
                    If Not oTabControl.TabPages.Contains(oPageContent) Then
                        oTabControl.TabPages.Add(oPageContent)
                    End If
                Else
                    If oTabControl.TabPages.Contains(oPageContent) Then
                        oTabControl.TabPages.Remove(oPageContent)
                    End If
                End If

                ' Each unsupported server feature makes its control read-only and marks it with
                ' SetIncompatibleServer. The loaded value stays in the control.
                If Not QDgCapabilities.IsEmptyFlag Then
                    oIsEmpty.ReadOnly = True
                    oIsEmpty.SetIncompatibleServer()
                End If
                If Not QDgCapabilities.IsF4QueryExec Then
                    oF4QueryExec.ReadOnly = True
                    oF4QueryExec.SetIncompatibleServer()
                End If
                If Not QDgCapabilities.IsBudgeting Then
                    oHierarchyDisaggregation.ReadOnly = True
                    oHierarchyDisaggregation.SetIncompatibleServer()
                End If
                ' The refresh-variables control is also hidden when its capability is missing,
                ' unlike the other three capability checks.
                If Not QDgCapabilities.IsIniviewPio Then
                    oIniViewPrio.Visible = False
                    oIniViewPrio.ReadOnly = True
                    oIniViewPrio.SetIncompatibleServer()
                End If

                ' Closes the BeginInit started before the technical-name handling.
                EndInit()



            End If
        End If

        ' Applied on every path, including when no views were loaded, so a page with no views ends
        ' up not read-only.
        Me.ReadOnly = lIsReadOnly

        ' The base ToDialog runs last, after all page-specific values and states are in place.
        MyBase.ToDialog()
    End Sub

#End Region

    ''' <summary>
    ''' No separate field is kept; the value is read from and written to the visibility of the
    ''' technical name control.
    ''' </summary>
    Public Property WithTechnicalName() As Boolean
        Get
            Return oTechicalName.Visible
        End Get
        Set(ByVal Value As Boolean)
            oTechicalName.Visible = Value
        End Set
    End Property

    ''' <summary>
    ''' Accepts only drilldowns the base page also accepts, excluding variables and keyfigure
    ''' drilldowns. AndAlso short-circuits, so the CType to QDbDrilldown is reached only after the
    ''' TypeOf check has passed.
    ''' </summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        CanDisplay = MyBase.CanDisplay(iModelObject) AndAlso TypeOf iModelObject Is QDbDrilldown AndAlso Not (TypeOf iModelObject Is QDbVariable) AndAlso Not CType(iModelObject, QDbDrilldown).IsKeyfigure
    End Function

    ''' <summary>
    ''' Hands the page's own tab control to the base class; ToDialog also adds and removes the
    ''' content tab on it.
    ''' </summary>
    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

    ''' <summary>
    ''' Value "4" (selection) and "1" (key) lock the text kind and show it as empty. Any other
    ''' value, including an empty one, unlocks it and uses NoDefaultDeterminable as its empty
    ''' display. For example, switching from "1" to "2" makes the text kind editable again.
    ''' </summary>
    Private Sub ValuePresentationValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oValuePresentation.Changed
        If oValuePresentation.Value = "4" Then 'Selection
            oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            oValuePresentationText.ReadOnly = True
        ElseIf oValuePresentation.Value = "1" Then 'Key
            oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            oValuePresentationText.ReadOnly = True
        Else
            oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.NoDefaultDeterminable
            oValuePresentationText.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Three forms all mean "no own sort": an empty string, the name of QDgGlobal's AsInQuery
    ''' constant, and the literal "AS_IN_QUERY". Any of them locks sort direction and sort display
    ''' and shows them as "as in query". Any other sort object unlocks both and shows an empty value
    ''' instead.
    ''' </summary>
    Private Sub SortCharacteristicValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oSortCharacteristic.Changed
        If oSortCharacteristic.Value = "" _
            OrElse oSortCharacteristic.Value = QDgConstants.Values.AsInQuery.Name _
            OrElse oSortCharacteristic.Value = "AS_IN_QUERY" Then
            oSortDirection.EmptyValue = QDuPropItemBase.QDeEmptyValue.AsInQuery
            oSortDirection.ReadOnly = True
            oSortDisplay.EmptyValue = QDuPropItemBase.QDeEmptyValue.AsInQuery
            oSortDisplay.ReadOnly = True
        Else
            oSortDirection.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            oSortDirection.ReadOnly = False
            oSortDisplay.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            oSortDisplay.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Despite the parameter name, True makes the hierarchy settings editable and False locks them,
    ''' since each ReadOnly is set to the negation. ToDialog may still lock sort direction or booked
    ''' values again after calling this.
    ''' </summary>
    Private Sub EnableHierarchyControls(ByVal iReadOnly As Boolean)
        oHierarchySort.ReadOnly = Not iReadOnly
        oHierarchySortDisplay.ReadOnly = Not iReadOnly
        oHierarchySortDirection.ReadOnly = Not iReadOnly
        oHierarchyStartLevel.ReadOnly = Not iReadOnly
        oHierarchyChildPosition.ReadOnly = Not iReadOnly
        oHierarchySPOC.ReadOnly = Not iReadOnly
        oHierarchyBookedValues.ReadOnly = Not iReadOnly
    End Sub
End Class
