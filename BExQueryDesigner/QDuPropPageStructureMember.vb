' Builds the property page for one or more selected query elements, such as structure members,
' cells and restricted or calculated key figures, and writes their settings back into its
' controls. ToDialog walks every view in the command context once, collecting each property into a
' QDpPropertyMulti and folding type checks into Boolean flags. It then fills the controls inside a
' BeginInit/EndInit bracket and sets visibility and read-only states from those flags. The private
' handlers that lock dependent controls must run after the controls are filled. A detail editor
' can be hosted on the General page, and DoLayout sizes it to fill the space below its group.
Partial Friend Class QDuPropPageStructureMember
    Implements IQDEventDispatcher

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The hosted detail editor, stored as a Control. It is Nothing when none is set, and that
    ''' decides whether the detail editor group is shown.
    ''' </summary>
    Private mDetailEditor As Control
    ''' <summary>
    ''' True until the first ToDialog completes, so the extra aggregation-exception refresh with a
    ''' real sender runs only once.
    ''' </summary>
    Private mIsInitial As Boolean = True
    ''' <summary>
    ''' The display tree for the formula group. Its nodes are cleared before it is replaced on each
    ''' ToDialog that shows a non-inverse formula.
    ''' </summary>
    Private mRoot As QDbViewNode ' used for formula element display in the formula group
    Private Shared mHiddenTabControl As New System.Windows.Forms.TabControl

    ''' <summary>
    ''' Designer constructor. OnNew must follow InitializeComponent because it assigns commands to
    ''' buttons that InitializeComponent creates.
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        OnNew()

    End Sub

#End Region

    ''' <summary>
    ''' Overridable hook run at the end of construction. It binds the edit and formula-group up/down
    ''' buttons to commands looked up by name in the shared command table.
    ''' </summary>
    Protected Overridable Sub OnNew()

        Me.oButtonEdit.Command = QDbApplicationData.Commands("EditElement")
        Me.oButtonFormulaGroupUp.Command = QDbApplicationData.Commands("InverseFormulaUp")
        Me.oButtonFormulaGroupDown.Command = QDbApplicationData.Commands("InverseFormulaDown")

    End Sub

    ''' <summary>
    ''' Sets up list items and presentation modes before the base InitUI runs. Each list is cleared
    ''' first, so calling this again does not duplicate entries.
    ''' </summary>
    Protected Overrides Sub InitUI()

        ' The detail editor group starts visible only if an editor was assigned before InitUI. The
        ' DetailEditor setter keeps this in step afterwards.
        Me.oDetailEditorGroup.Visible = (Me.mDetailEditor IsNot Nothing)

        ' Display setting of elements

        Me.oHighlight.Items.Clear()
        ' Highlight items are added with explicit keys 0 and 1, while the hidden and
        ' sign-inversion lists below are filled by position only.
        Me.oHighlight.AddItem(0, QDgGlobal.TextPool("207", "Normal display"))
        Me.oHighlight.AddItem(1, QDgGlobal.TextPool("208", "Highlighted display"))

        ' Display hidden structure element
        Me.oHidden.Items.Clear()
        ' Three hidden options are added in a fixed order, so the item index is what distinguishes
        ' them.
        Me.oHidden.Items.Add(QDgGlobal.TextPool("295", "Show"))
        Me.oHidden.Items.Add(QDgGlobal.TextPool("296", "Hide (can be shown later)"))
        Me.oHidden.Items.Add(QDgGlobal.TextPool("297", "Always hide"))

        ' Converse attributes for non-display elements
        Me.oSignInversion.Items.Clear()
        Me.oSignInversion.Items.Add(QDgGlobal.TextPool("298", "Keep sign"))
        Me.oSignInversion.Items.Add(QDgGlobal.TextPool("299", "Invert sign"))

        ' Every combo-like item on the page is switched to text presentation of technical names.
        Me.oAggregationException.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oHidden.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oHighlight.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oSignInversion.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oDrillState.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oDecimalPlaces.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oScalingFactor.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oCalculateDirection.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oCalculateResult.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oCalculateValues.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oFormulaCollision.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oInputMode.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        ' Turns on name checking for the technical name field, whose emptiness rule is set per
        ' selection in ToDialog.
        Me.oTechnicalName.CheckTechnicalName = True

        ' Planning On Sums
        Me.oDisaggregation.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oDisaggregationFunction.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        MyBase.InitUI()

    End Sub

    ''' <summary>
    ''' Applies localized captions after the base texts. Each TextPool call takes a pool key and an
    ''' English fallback.
    ''' </summary>
    Protected Overrides Sub InitTexts()

        MyBase.InitTexts()

        ' All:
        Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General")

        Me.oDescription.Text = QDgGlobal.TextPool("270", "Description")
        Me.oDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")
        Me.oTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")

        Me.oDetailEditorGroup.Text = QDgGlobal.TextPool("301", "Detail editor")

        Me.oPagePresentation.Text = QDgGlobal.TextPool("302", "Presentation")

        Me.oGroupDisplay.Text = QDgGlobal.TextPool("303", "Display properties")
        Me.oHidden.Text = QDgGlobal.TextPool("304", "Hidden")
        Me.oHidden.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oHighlight.Text = QDgGlobal.TextPool("305", "Highlight")
        Me.oHighlight.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

        Me.oGroupNumbers.Text = QDgGlobal.TextPool("306", "Number properties")
        Me.oDecimalPlaces.Text = QDgGlobal.TextPool("307", "Precision")
        Me.oDecimalPlaces.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oScalingFactor.Text = QDgGlobal.TextPool("308", "Scale")
        Me.oScalingFactor.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oSignInversion.Text = QDgGlobal.TextPool("309", "Sign inversion")
        Me.oSignInversion.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

        Me.oPageCalculation.Text = QDgGlobal.TextPool("310", "Calculations")

        Me.oCalculationLabel1.Text = QDgGlobal.TextPool("311", "All settings on this page use only the displayed data for calculations.")
        Me.oDefaultCalculations.Text = QDgGlobal.TextPool("312", "Local calculations")
        Me.oCalculateResult.Text = QDgGlobal.TextPool("313", "Calculate result as...")
        Me.oCalculateValues.Text = QDgGlobal.TextPool("314", "Calculate values as...")
        Me.oCalculateDirection.Text = QDgGlobal.TextPool("315", "Calculation direction")
        Me.oCalculateDirection.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        Me.oCalculateResultsAlso.Text = QDgGlobal.TextPool("316", "Use also for results")
        Me.oCalculateCumulated.Text = QDgGlobal.TextPool("317", "Cumulated")

        Me.oPageConversion.Text = QDgGlobal.TextPool("318", "Conversions")

        Me.oDefaultCurrency.Text = QDgGlobal.TextPool("319", "Currency conversion")
        Me.oConversionTypeCurrency.Text = QDgGlobal.TextPool("320", "Conversion type")
        Me.oConversionTypeCurrency.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oConversionDateCurrency.Text = QDgGlobal.TextPool("321", "Conversion date")
        Me.oConversionDateCurrency.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oTargetCurrency.Text = QDgGlobal.TextPool("322", "Target currency")
        Me.oTargetCurrency.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

        Me.oDefaultUnit.Text = QDgGlobal.TextPool("323", "Unit conversion")
        Me.oConversionTypeUnit.Text = QDgGlobal.TextPool("320", "Conversion type")
        Me.oConversionTypeUnit.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oTargetUnit.Text = QDgGlobal.TextPool("324", "Target amount")
        Me.oTargetUnit.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

        Me.oPagePlanning.Text = QDgGlobal.TextPool("325", "Planning")
        ' The long planning explanation is split across two source lines with string concatenation
        ' but passed as one fallback.
        Me.oLabelPlanning.Text = QDgGlobal.TextPool("327", "With this setting you allow or forbid the user to change data. You can allow to change the data manually or only by using a planning function. " + _
        "If the user finally will be able to change any data is determined by database lock and navigation state during query runtime.")
        Me.oInputMode.Text = QDgGlobal.TextPool("328", "Data change")
        Me.oInputMode.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")

        Me.oPageSpecial.Text = QDgGlobal.TextPool("329", "Special")
        Me.oGroupConstantSelection.Text = QDgGlobal.TextPool("330", "Constant selection")
        Me.oLabelConstantSelection.Text = QDgGlobal.TextPool("331", "Setting this flag the structure member will become independent of any dynamic filter values. This means, this value will be constant during navigation.")
        Me.oConstantSelection.Text = QDgGlobal.TextPool("330", "Constant selection")
        Me.oGroupFormulaCollision.Text = QDgGlobal.TextPool("332", "Formula collision")
        Me.oLabelFormulaCollision.Text = QDgGlobal.TextPool("333", "In some cells this formula element might collide with a formula element of a concurrent structure. In such cases the concurrent formula element might be evaluated. " + _
        "The setting in the dropdown allows you to resolve the collision.")
        Me.oFormulaCollision.Text = QDgGlobal.TextPool("334", "Solve formula collision")

        Me.oPageAggregation.Text = QDgGlobal.TextPool("405", "Aggregation")

        Me.oGroupAggregation.Text = QDgGlobal.TextPool("405", "Aggregation")
        Me.oAggregationException.Text = QDgGlobal.TextPool("407", "Exception Aggregation")
        Me.oAggregationReference.Text = QDgGlobal.TextPool("408", "Reference Characteristic")
        Me.oAggregationCallLate.Text = QDgGlobal.TextPool("409", "Calculate after aggregation")

        ' The three default checkboxes for calculations, currency and unit share one default
        ' caption.
        Me.oDefaultCalculations.TextDefault = QDgGlobal.TextPool("406", "Use precalculated setting")
        Me.oDefaultCurrency.TextDefault = QDgGlobal.TextPool("406", "Use precalculated setting")
        Me.oDefaultUnit.TextDefault = QDgGlobal.TextPool("406", "Use precalculated setting")

        Me.oUID.Text = QDgGlobal.TextPool("439", "UID")
        Me.oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")

        Me.oDrillState.Text = QDgGlobal.TextPool("564", "Drill State")

        Me.oGroupPlanningOnSums.Text = QDgGlobal.TextPool("582", "Planning On Sums")
        Me.oDisaggregation.Text = QDgGlobal.TextPool("570", "Disaggregation")
        Me.oDisaggregation.TextDefault = QDgGlobal.TextPool("ZWN", "Use default setting")
        Me.oDefaultDisaggregationReference.Text = QDgGlobal.TextPool("584", "Disaggregation Reference")
        ' The disaggregation function and reference items get empty captions, so only their
        ' controls show.
        Me.oDisaggregationFunction.Text = ""
        Me.oDisaggregationReference.Text = ""

        Me.oPageContent.Text = QDgGlobal.TextPool("ZTJ", "Content")
        Me.oSwitch.Text = QDgGlobal.TextPool("ZTK", "Switch")
        Me.oLabelSwitch.Text = QDgGlobal.TextPool("ZTI", "Entering a switch here makes the switch element dependent on this switch. It will only be available in the executed report if the switch is activated in the switch framework. Enter the name of the switch here.")
    End Sub

    ''' <summary>
    ''' Loads the selected model objects into the controls. Every view is gathered in one loop
    ''' first, then every control is filled from the collected values. The final read-only state and
    ''' the base call run even when there is no command context.
    ''' </summary>
    Protected Overrides Sub ToDialog()

        ' Initialize data

        Dim vDescriptionMulti As New QDpPropertyMulti
        ' One QDpPropertyMulti per property collects a value from each selected view. Later code
        ' compares a multi's Value with QDgConstants.Values.Multiple, which is how mixed
        ' selections are detected.
        Dim vTechnicalNamesMulti As New QDpPropertyMulti
        Dim vConstantSelectionMulti As QDpPropertyMulti
        Dim vConversionTypeCurrencyMulti, vTargetCurrencyMulti, vConversionTypeUnitMulti, vTargetUnitMulti As QDpPropertyMulti
        Dim vHighlightMulti, vHiddenMulti As QDpPropertyMulti
        Dim vScalingFactorMulti, vDecimalPlacesMulti, vSignInversionMulti As QDpPropertyMulti
        Dim vInputModeMulti, vFormulaCollisionMulti As QDpPropertyMulti
        Dim vAggregationExceptionMulti, vAggregationReferenceMulti, vAggregationCallLateMulti As QDpPropertyMulti
        ' The vCB_ and vIs...Multi flags start True and are only ever cleared, so each ends True
        ' only if every view passed its test. The FromInfoProvider, FromVariable and Reusable
        ' flags start False and end True if any view set them.
        Dim vCB_Calculation, vCB_InputMode, vCB_CallLate, vCB_ConstantSelection, vCB_Conversions As Boolean
        Dim vCB_CurrencyConversion, vCB_UnitConversion, vCB_DrillState As Boolean
        Dim vIsStructureElementMulti, vIsBaseCellMulti As Boolean
        Dim vIsChangeCurrencyDisabled, vIsChangeUnitDisabled, vIsBaseCellDefs As Boolean
        Dim vTargetCurrencyFromInfoProvider, vTargetCurrencyFromVariable As Boolean
        Dim vTargetUnitFromInfoProvider, vTargetUnitFromVariable As Boolean
        Dim vIsReusable As Boolean

        Dim vDisaggregationMulti As QDpPropertyMulti
        Dim vDisaggregationReferenceMulti As QDpPropertyMulti
        Dim vDisaggregationFunctionMulti As QDpPropertyMulti

        Dim vGroupFormulaGroup As Boolean = False

        Dim vUIDMulti As QDpPropertyMulti
        Dim vSwitchMulti As QDpPropertyMulti

        Dim vLocalAggregationOnResultMulti As QDpPropertyMulti
        Dim vLocalAggregationOnItemsMulti As QDpPropertyMulti
        Dim vLocalAggregationAxisMulti As QDpPropertyMulti
        Dim vLocalAggregationCumulatedMulti As QDpPropertyMulti
        Dim vLocalAggregationWithSubResultsMulti As QDpPropertyMulti

        Dim vDrillStateMulti As QDpPropertyMulti

        Dim vReadOnly As Boolean

        vDrillStateMulti = New QDpPropertyMulti

        vUIDMulti = New QDpPropertyMulti
        vSwitchMulti = New QDpPropertyMulti

        vInputModeMulti = New QDpPropertyMulti
        vAggregationExceptionMulti = New QDpPropertyMulti
        vAggregationReferenceMulti = New QDpPropertyMulti
        vAggregationCallLateMulti = New QDpPropertyMulti

        vHighlightMulti = New QDpPropertyMulti
        vHiddenMulti = New QDpPropertyMulti

        vScalingFactorMulti = New QDpPropertyMulti
        vDecimalPlacesMulti = New QDpPropertyMulti
        vSignInversionMulti = New QDpPropertyMulti

        vConversionTypeCurrencyMulti = New QDpPropertyMulti
        vTargetCurrencyMulti = New QDpPropertyMulti
        vConversionTypeUnitMulti = New QDpPropertyMulti
        vTargetUnitMulti = New QDpPropertyMulti

        vConstantSelectionMulti = New QDpPropertyMulti
        vFormulaCollisionMulti = New QDpPropertyMulti

        vDisaggregationMulti = New QDpPropertyMulti
        vDisaggregationFunctionMulti = New QDpPropertyMulti
        vDisaggregationReferenceMulti = New QDpPropertyMulti

        vLocalAggregationOnResultMulti = New QDpPropertyMulti
        vLocalAggregationOnItemsMulti = New QDpPropertyMulti
        vLocalAggregationCumulatedMulti = New QDpPropertyMulti
        vLocalAggregationWithSubResultsMulti = New QDpPropertyMulti
        vLocalAggregationAxisMulti = New QDpPropertyMulti

        vCB_Calculation = True
        vCB_ConstantSelection = True
        vIsStructureElementMulti = True
        vIsBaseCellMulti = True
        vCB_CallLate = True
        vCB_Conversions = True
        vCB_CurrencyConversion = True
        vCB_UnitConversion = True
        vCB_InputMode = True
        vIsChangeCurrencyDisabled = False
        vTargetCurrencyFromInfoProvider = False
        vTargetCurrencyFromVariable = False
        vIsChangeUnitDisabled = False
        vTargetUnitFromInfoProvider = False
        vTargetUnitFromVariable = False
        vCB_DrillState = True
        vIsBaseCellDefs = True
        vGroupFormulaGroup = False
        vIsReusable = False

        ' The target currency and target unit fields are reset to plain empty representation on
        ' each load, before the loop may switch them.
        Me.oTargetCurrency.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        Me.oTargetUnit.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty

        If Not (Me.CommandContext Is Nothing) Then

            Dim vElement As QDbElement = Nothing
            Dim vModel As QDbElement

            ' vElement is taken from the first view only. It later decides disaggregation, cell
            ' locking and inverse formula handling for the whole selection.
            If Not CommandContext.FirstView Is Nothing AndAlso Not CommandContext.FirstView.ModelObject Is Nothing AndAlso TypeOf CommandContext.FirstView.ModelObject Is QDbElement Then
                vElement = CommandContext.FirstView.ModelObject
            End If

            Dim vView As IQDView

            ' Transfer model data to dialog

            For Each vView In Me.CommandContext.Views

                vModel = vView.ModelObject

                ' vReadOnly starts False, so one view without change permission makes the whole
                ' page read-only at the end.
                vReadOnly = vReadOnly OrElse Not vModel.IsChangeGranted

                vDescriptionMulti.Add(vModel.Text)

                ' Constant selection

                If TypeOf vModel Is QDbStructureMemberSelection Then
                    ' Only selections feed constant selection and only formulas feed formula
                    ' collision. With the ElseIf chain, a view matching an earlier branch never
                    ' reaches a later one.
                    vConstantSelectionMulti.Add(DirectCast(vModel, QDbStructureMemberSelection).ConstantSelection)
                ElseIf TypeOf vModel Is QDbCellSelection Then
                    vConstantSelectionMulti.Add(DirectCast(vModel, QDbCellSelection).ConstantSelection)
                ElseIf TypeOf vModel Is QDbFormula Then
                    vFormulaCollisionMulti.Add(vModel.FormulaCollision)
                End If

                vUIDMulti.Add(vModel._UID)

                ' UnitConversion 

                vConversionTypeCurrencyMulti.Add(vModel.ConversionTypeCurrency)
                vTargetCurrencyMulti.Add(vModel.TargetCurrency)
                vConversionTypeUnitMulti.Add(vModel.ConversionTypeUnit)
                vTargetUnitMulti.Add(vModel.TargetUnit)

                ' HeadingFlags / Display settings

                vHighlightMulti.Add(vModel.Highlight)
                vHiddenMulti.Add(vModel.Hidden)

                ' HeadingValues / Scaling etc.

                vScalingFactorMulti.Add(vModel.ScalingFactor)
                vDecimalPlacesMulti.Add(vModel.DecimalPlaces)
                vSignInversionMulti.Add(vModel.SignInversion)

                ' AggregationControl

                vAggregationExceptionMulti.Add(vModel.AggregationException)
                vAggregationReferenceMulti.Add(vModel.AggregationReference)
                vAggregationCallLateMulti.Add(vModel.AggregationCallLate)

                ' Input mode 
                vInputModeMulti.Add(vModel.InputMode)

                ' Disaggregation

                vDisaggregationMulti.Add(vModel.Disaggregation)
                vDisaggregationFunctionMulti.Add(vModel.DisaggregationFunction)
                vDisaggregationReferenceMulti.Add(vModel.DisaggregationReference)
                vLocalAggregationOnResultMulti.Add(vModel.LocalAggregationOnResult)
                vLocalAggregationOnItemsMulti.Add(vModel.LocalAggregationOnItems)
                vLocalAggregationAxisMulti.Add(vModel.LocalAggregationAxis)
                vLocalAggregationCumulatedMulti.Add(vModel.LocalAggregationCumulated)
                vLocalAggregationWithSubResultsMulti.Add(vModel.LocalAggregationWithSubResults)

                ' Drill state

                vDrillStateMulti.Add(vModel.DrillState)

                ' Switch

                vSwitchMulti.Add(vModel.Switch)

                ' Reusable is OR-ed, so a single reusable element is enough to suppress the
                ' Content tab later.
                vIsReusable = vIsReusable OrElse vModel.Reusable

                ' Stays True only while every view implements IQDStructureMember. Once cleared it
                ' is never re-tested.
                If vIsStructureElementMulti Then
                    vIsStructureElementMulti = TypeOf vModel Is IQDStructureMember
                End If

                If vIsBaseCellMulti Then
                    vIsBaseCellMulti = TypeOf vModel Is IQDCell
                End If

                ' Any inverse formula in the selection sets vGroupFormulaGroup, which later makes
                ' the description, technical name and input mode read-only.
                If TypeOf vModel Is QDbFormula Then
                    vGroupFormulaGroup = vGroupFormulaGroup OrElse DirectCast(vModel, QDbFormula).IsInverse
                End If

                ' Calculation stays True only while every view is a QDbFormula. The input-mode and
                ' call-late checks sit inside this block, so they run on the pass where the flag
                ' flips but not after it.
                If vCB_Calculation Then
                    vCB_Calculation = TypeOf vModel Is QDbFormula
                    If vCB_Calculation Then
                        ' Input mode stays allowed only if every formula seen so far is a key
                        ' figure formula.
                        vCB_InputMode = vCB_InputMode AndAlso DirectCast(vModel, QDbFormula).IsKeyfigure
                    End If
                    If vCB_CallLate Then
                        If TypeOf vModel Is QDbCalculatedKeyfigure Then
                            With DirectCast(vModel, QDbCalculatedKeyfigure)
                                ' A calculated key figure keeps call-late available when
                                ' CallLateAllowed is set, or when it is not but its
                                ' AggregationCallLate AbapValue equals "0". Any other model type
                                ' clears the flag.
                                vCB_CallLate = vCB_CallLate AndAlso (.CallLateAllowed OrElse (Not .CallLateAllowed AndAlso .AggregationCallLate.AbapValue = "0"))
                            End With
                        Else
                            vCB_CallLate = False
                        End If
                    End If
                End If

                If vCB_ConstantSelection Then
                    ' Constant selection stays True only while every view is a QDbSelection.
                    ' vCB_Conversions is overwritten on each pass, so it reflects only the last
                    ' selection that reached this check.
                    vCB_ConstantSelection = TypeOf vModel Is QDbSelection
                    If vCB_ConstantSelection Then
                        Dim vSelection As QDbSelection = DirectCast(vModel, QDbSelection)
                        vCB_Conversions = Not vSelection.Keyfigure Is Nothing
                        If vCB_Conversions Then
                            ' For plain key figures, currency conversion requires KeyFigureType
                            ' Unit and unit conversion requires Quantity, each AND-ed across
                            ' views. For a calculated key figure, both flags are set to True
                            ' directly rather than combined.
                            If TypeOf vSelection.Keyfigure Is IQDKeyfigure Then
                                Dim vKeyfigure As IQDKeyfigure = DirectCast(vSelection.Keyfigure, IQDKeyfigure)
                                If vCB_CurrencyConversion Then
                                    vCB_CurrencyConversion = vKeyfigure.KeyFigureType = QDeKeyFigureType.Unit
                                End If
                                If vCB_UnitConversion Then
                                    vCB_UnitConversion = vKeyfigure.KeyFigureType = QDeKeyFigureType.Quantity
                                End If
                            ElseIf TypeOf vSelection.Keyfigure Is QDbCalculatedKeyfigure Then
                                vCB_CurrencyConversion = True
                                vCB_UnitConversion = True
                            Else
                                vCB_CurrencyConversion = False
                                vCB_UnitConversion = False
                            End If
                        End If
                    End If
                End If

                ' Target currency editing is disabled as soon as any view's conversion type
                ' provides its own target currency.
                If Not vIsChangeCurrencyDisabled Then
                    vIsChangeCurrencyDisabled = vModel.ConversionTypeCurrency.ProvidesTargetCurrency
                End If

                ' Check target currency from info provider
                If Not vTargetCurrencyFromInfoProvider AndAlso vModel.ConversionTypeCurrency.TargetCurrencyFromInfoObject Then
                    vTargetCurrencyFromInfoProvider = True
                End If

                ' Check target currency is variable
                If Not vTargetCurrencyFromVariable AndAlso vModel.ConversionTypeCurrency.TargetCurrencyFromVariable Then
                    vTargetCurrencyFromVariable = True
                End If

                If Not vIsChangeUnitDisabled Then
                    vIsChangeUnitDisabled = vModel.ConversionTypeUnit.ProvidesTargetUnit
                End If

                ' Check target unit from InfoProvider
                If Not vTargetUnitFromInfoProvider AndAlso vModel.ConversionTypeUnit.TargetUnitFromInfoObject Then
                    vTargetUnitFromInfoProvider = True
                End If

                ' Check target unit is variable
                If Not vTargetUnitFromVariable AndAlso vModel.ConversionTypeUnit.TargetUnitFromVariable Then
                    vTargetUnitFromVariable = True
                End If

                ' Drill state stays available only if every view is a structure member formula or
                ' selection.
                If vCB_DrillState Then
                    vCB_DrillState = TypeOf vModel Is QDbStructureMemberFormula OrElse TypeOf vModel Is QDbStructureMemberSelection
                End If

                ' Requires every view to have at least one dependency. This feeds the drill state
                ' read-only setting below, though a non-cell first element unlocks it again later.
                If vIsBaseCellDefs Then
                    vIsBaseCellDefs = vView.Deps.Count > 0
                End If

            Next vView


            ' Set target currency empty value representation
            If vTargetCurrencyFromInfoProvider Then
                Me.oTargetCurrency.EmptyValue = QDuPropItemBase.QDeEmptyValue.FromInfoObject
            ElseIf vTargetCurrencyFromVariable Then
                Me.oTargetCurrency.EmptyValue = QDuPropItemBase.QDeEmptyValue.FromVariable
            End If

            ' Set target unit empty value representation
            If vTargetUnitFromInfoProvider Then
                Me.oTargetUnit.EmptyValue = QDuPropItemBase.QDeEmptyValue.FromInfoObject
            ElseIf vTargetUnitFromVariable Then
                Me.oTargetUnit.EmptyValue = QDuPropItemBase.QDeEmptyValue.FromVariable
            End If

            ' All controls are filled between BeginInit and EndInit, so new fill code belongs
            ' inside this bracket.
            Me.BeginInit()

            ' Technical name only if only one element is selected

            If Me.CommandContext.ViewsCount = 1 Then
                vView = Me.CommandContext.FirstView
                vModel = vView.ModelObject
                If Not TypeOf vModel Is IQDCell Then
                    If TypeOf vModel Is IQDStructureMember Then
                        vTechnicalNamesMulti.Add(vModel.MapName)
                    Else
                        vTechnicalNamesMulti.Add(vModel.Name)
                    End If
                    Me.oTechnicalName.FromPropertyMulti(vTechnicalNamesMulti)
                    Me.WithTechnicalName = True
                Else
                    Me.WithTechnicalName = False
                End If
            Else
                Me.WithTechnicalName = False
            End If

            Me.oDescription.FromPropertyMulti(vDescriptionMulti)

            ' An inverse formula in the selection makes the description read-only.
            Me.oDescription.ReadOnly = vGroupFormulaGroup

            ' technical name

            If Me.CommandContext.Views.Count = 1 Then
                vView = Me.CommandContext.FirstView
                vModel = vView.ModelObject
                If vIsStructureElementMulti Then
                    Me.oTechnicalName.ReadOnly = vGroupFormulaGroup
                    Me.oTechnicalName.mEmptyTechnicalNameAllowed = True
                Else
                    Me.oTechnicalName.ReadOnly = Not vModel.IsNew
                    Me.oTechnicalName.mEmptyTechnicalNameAllowed = False
                End If

                Me.oLastChanged.Text = vModel.Description(QDeDescriptionType.LastChanged)

                ' Last-changed info is shown only for reusable elements, and not when the page
                ' sits inside a QDfEditElement form.
                Me.oGroupLastChanged.Visible = vModel.Reusable AndAlso Not TypeOf Me.ParentForm Is QDfEditElement
            Else
                Me.oTechnicalName.Text = ""
                Me.oTechnicalName.ReadOnly = True
            End If

            ' Constant selection

            If vCB_ConstantSelection Then
                Me.oConstantSelection.FromPropertyMulti(vConstantSelectionMulti)
            End If

            ' - calculation

            If vCB_Calculation Then
                ' Formula collision is filled only when every view is a formula, matching the
                ' group's visibility below.
                Me.oFormulaCollision.DataProvider = QDmMetaBase.MetaFormulaCollision
                Me.oFormulaCollision.FromPropertyMulti(vFormulaCollisionMulti)
            End If

            ' UID

            Me.oUID.FromPropertyMulti(vUIDMulti)

            ' Translation 

            Me.oConversionTypeCurrency.DataProvider = QDmMetaBase.MetaTranslationTypeCurrency
            Me.oTargetCurrency.DataProvider = QDmMetaBase.MetaCurrency
            Me.oConversionTypeCurrency.FromPropertyMulti(vConversionTypeCurrencyMulti)
            Me.oTargetCurrency.FromPropertyMulti(vTargetCurrencyMulti)

            Me.oConversionTypeUnit.DataProvider = QDmMetaBase.MetaTranslationTypeUnit
            Me.oTargetUnit.DataProvider = QDmMetaBase.MetaUnit
            Me.oConversionTypeUnit.FromPropertyMulti(vConversionTypeUnitMulti)
            Me.oTargetUnit.FromPropertyMulti(vTargetUnitMulti)

            ' Presentation

            Me.oHidden.DataProvider = QDmMetaBase.MetaHidden
            Me.oScalingFactor.DataProvider = QDmMetaBase.MetaScalingFactor
            Me.oDecimalPlaces.DataProvider = QDmMetaBase.MetaDecimalPlaces
            Me.oDrillState.DataProvider = QDmMetaBase.MetaDrillState


            ' Number Presentation and DrillState
            Me.oScalingFactor.FromPropertyMulti(vScalingFactorMulti)
            Me.oDecimalPlaces.FromPropertyMulti(vDecimalPlacesMulti)
            Me.oSignInversion.FromPropertyMulti(vSignInversionMulti)

            Me.oHighlight.FromPropertyMulti(vHighlightMulti)
            Me.oHidden.FromPropertyMulti(vHiddenMulti)

            ' Drill state is filled only when the server capability exists and every view
            ' qualifies. Otherwise the control keeps whatever it held before.
            If QDgCapabilities.IsDrillState Then
                If vCB_DrillState Then
                    Me.oDrillState.FromPropertyMulti(vDrillStateMulti)
                End If
            End If


            ' Aggregation
            Me.oAggregationException.DataProvider = QDmMetaBase.MetaAggregationException
            Me.oAggregationReference.DataProvider = QDmMetaBase.MetaCharacteristic

            Me.oAggregationException.FromPropertyMulti(vAggregationExceptionMulti)
            Me.oAggregationReference.FromPropertyMulti(vAggregationReferenceMulti)
            Me.oAggregationCallLate.FromPropertyMulti(vAggregationCallLateMulti)

            ' Locks the aggregation reference according to the exception value just loaded. The
            ' handler ignores its sender, so Nothing is passed here.
            Me.AggregationExceptionValueChangedHandler(Nothing, QDaEventArgs.Empty)

            ' Input mode
            If vCB_Calculation Then
                ' Formulas use the formula-specific input mode list. All other selections use the
                ' general one.
                Me.oInputMode.DataProvider = QDmMetaBase.MetaInputModeFormula
            Else
                Me.oInputMode.DataProvider = QDmMetaBase.MetaInputMode
            End If
            Me.oInputMode.FromPropertyMulti(vInputModeMulti)


            ' Disaggregation
            Me.oDisaggregation.DataProvider = QDmMetaBase.MetaDisaggregation
            Me.oDisaggregation.FromPropertyMulti(vDisaggregationMulti)
            Me.oDisaggregationFunction.DataProvider = QDmMetaBase.MetaDisaggregationFunction
            Me.oDisaggregationFunction.FromPropertyMulti(vDisaggregationFunctionMulti)
            ' The shared MetaStructure object is pointed at the first element's parent structure
            ' before serving as the reference data provider. The reference is filled only for
            ' structure members.
            If Not vElement Is Nothing AndAlso TypeOf vElement Is IQDStructureMember Then
                QDmMetaBase.MetaStructure.Structure = DirectCast(vElement, IQDStructureMember).ParentStructure
                Me.oDisaggregationReference.DataProvider = QDmMetaBase.MetaStructure
                Me.oDisaggregationReference.FromPropertyMulti(vDisaggregationReferenceMulti)
            End If

            ' Calculations - Local Aggregation
            Me.oCalculateResult.DataProvider = QDmMetaBase.MetaLocalAggregationOnResult
            Me.oCalculateValues.DataProvider = QDmMetaBase.MetaLocalAggregationOnItems
            Me.oCalculateDirection.DataProvider = QDmMetaBase.MetaLocalAggregationAxis

            Me.oCalculateResult.FromPropertyMulti(vLocalAggregationOnResultMulti)
            Me.oCalculateValues.FromPropertyMulti(vLocalAggregationOnItemsMulti)
            Me.oCalculateDirection.FromPropertyMulti(vLocalAggregationAxisMulti)
            Me.oCalculateResultsAlso.FromPropertyMulti(vLocalAggregationWithSubResultsMulti)
            Me.oCalculateCumulated.FromPropertyMulti(vLocalAggregationCumulatedMulti)

            ' Visibility of groups and buttons customized to view item type

            ' Formula Collision

            Me.oGroupFormulaCollision.Visible = (vCB_Calculation AndAlso vIsStructureElementMulti)
            ' Constant selection is shown when every view is a selection and the selection
            ' consists entirely of structure members or entirely of cells.
            Me.oGroupConstantSelection.Visible = (vCB_ConstantSelection AndAlso vIsStructureElementMulti) OrElse (vCB_ConstantSelection AndAlso vIsBaseCellMulti)

            Me.oAggregationCallLate.Visible = vCB_CallLate

            ' The aggregation group is editable only when every view is a formula.
            Me.oGroupAggregation.ReadOnly = Not vCB_Calculation

            Me.oDefaultUnit.Visible = QDgCapabilities.IsUnitConversion

            ' Currency/ unit translation only allowed for base cell definitions if neither
            ' aggregation is used, nor a calculated key figure is used

            If vCB_ConstantSelection Then
                Me.oDefaultCurrency.ReadOnly = Not vCB_CurrencyConversion
                Me.oDefaultUnit.ReadOnly = Not vCB_UnitConversion
            ElseIf vCB_Calculation AndAlso Not vIsStructureElementMulti AndAlso Not vIsBaseCellMulti Then
                Me.oDefaultCurrency.ReadOnly = False
                Me.oDefaultUnit.ReadOnly = False
            Else
                Me.oDefaultCurrency.ReadOnly = True
                Me.oDefaultUnit.ReadOnly = True
            End If

            Me.oTargetCurrency.ReadOnly = vIsChangeCurrencyDisabled
            Me.oTargetUnit.ReadOnly = vIsChangeUnitDisabled

            ' Drill state is editable only if every view had dependencies. Later steps may
            ' override this for non-cells, cells and missing capabilities.
            CType(Me.oDrillState, QDuPropItemComboBoxVariable).ReadOnly = Not vIsBaseCellDefs

            ' On the first load the exception handler runs again, this time with the control
            ' itself as sender.
            If Me.mIsInitial Then
                AggregationExceptionValueChangedHandler(Me.oAggregationException, QDaEventArgs.Empty)
            End If

            mIsInitial = False

            Me.oDescription.Multiline = True

            ' Info Provider InputAllowed must be reflected in the dialog
            Dim vCommandManager As QDbCommandManager = Nothing
            Dim vApplicationData As QDbApplicationData = Nothing
            Dim vInfoProvider As QDbInfoProvider = Nothing
            Dim vInputAllowed As Boolean = True
            Dim vQuery As QDbQuery = Nothing
            Dim vWithSwitch As Boolean = False

            ' Each link in the manager, application data, info provider and query chain is checked
            ' for Nothing. If any link is missing, input stays allowed and the switch stays off.
            vCommandManager = QDgGlobal.CommandManager(Me)
            If Not vCommandManager Is Nothing Then

                vApplicationData = vCommandManager.ApplicationData
                If Not vApplicationData Is Nothing Then
                    vInfoProvider = vApplicationData.InfoProvider
                    If Not vInfoProvider Is Nothing Then
                        vInputAllowed = vInfoProvider.InputAllowed
                    End If
                    vQuery = vApplicationData.Query
                    If Not vQuery Is Nothing Then
                        vWithSwitch = vQuery.WithSwitch(True)
                    End If
                End If

            End If

            ' Disable 'Inverse Formula' for NON-InverseFormula elements
            Dim vIsInverseFormulaLocked As Boolean = vCB_Calculation AndAlso Not QDgCapabilities.IsInverseFormula
            Me.oLabelPlanning.Enabled = vInputAllowed AndAlso Not vIsInverseFormulaLocked AndAlso vCB_InputMode

            ' Check Query and Element Planning
            Me.oInputMode.ReadOnly = Not vInputAllowed OrElse
                                      vGroupFormulaGroup OrElse
                                      vIsInverseFormulaLocked OrElse
                                      Not vCB_InputMode

            ' Non-cell elements first have their disaggregation and drill state items unlocked.
            ' The handlers and checks below can then lock them again, so this step must come
            ' before them.
            If Not vElement Is Nothing Then
                If Not TypeOf vElement Is IQDCell Then
                    Me.oDisaggregation.ReadOnly = False
                    Me.oDisaggregationFunction.ReadOnly = False
                    CType(Me.oDisaggregationReference, QDuPropItemComboBoxVariable).ReadOnly = False
                    CType(Me.oDrillState, QDuPropItemComboBoxVariable).ReadOnly = False
                End If
            End If

            ' Changed order of calls of CalculateValues and CalculateCumulated checked change handlers, because
            ' the CumulatedCheckedChanged handler uses the flag bIsChange in PropItemBase which is set in the
            ' ValueChanged handler of CalculateValues.
            CalculateValuesValueChangedHandler()
            CalculateCumulatedCheckedChangedHandler()
            ' The input mode handler only enables or disables the Planning On Sums group. The two
            ' disaggregation handlers lock their dependent controls based on the collected values.
            InputModeChangedHandler(vInputModeMulti)
            DisaggregationChangedHandler(vDisaggregationMulti)
            DisaggregationValueChangedHandler(vDisaggregationFunctionMulti)

            ' Cells always end with disaggregation and drill state locked, regardless of the
            ' handler results above.
            If Not vElement Is Nothing AndAlso TypeOf vElement Is IQDCell Then
                Me.oDisaggregation.ReadOnly = True
                Me.oDisaggregationFunction.ReadOnly = True
                CType(Me.oDisaggregationReference, QDuPropItemComboBoxVariable).ReadOnly = True
                CType(Me.oDrillState, QDuPropItemComboBoxVariable).ReadOnly = True
            End If

            ' Missing server capabilities are applied last, so they win over every earlier unlock.
            If Not QDgCapabilities.IsDrillState Then
                CType(Me.oDrillState, QDuPropItemComboBoxVariable).ReadOnly = True
                Me.oDrillState.SetIncompatibleServer()
            End If

            If Not QDgCapabilities.IsDisaggregation Then
                Me.oDisaggregation.ReadOnly = True
                Me.oDisaggregationFunction.ReadOnly = True
                CType(Me.oDisaggregationReference, QDuPropItemComboBoxVariable).ReadOnly = True
                Me.oDisaggregation.SetIncompatibleServer()
                Me.oDisaggregationFunction.SetIncompatibleServer()
                Me.oDisaggregationReference.SetIncompatibleServer()
            End If

            ' Fill Inverse Formula
            Dim vInverseFormulaTextOnly As Boolean = True
            Dim vIsInverseFormulaAllowed As Boolean = False
            If QDgCapabilities.IsInverseFormula AndAlso (Not vElement Is Nothing) AndAlso TypeOf vElement Is QDbFormula Then
                Dim vFormula As QDbFormula = DirectCast(vElement, QDbFormula)

                vInverseFormulaTextOnly = False ' Planning On Sums ComboBoxes have to be shown/hide (by setting Visible property)
                If Not vFormula.IsInverse Then
                    vIsInverseFormulaAllowed = True
                    ' The display context is keyed with this page's instance, so the formula group
                    ' tree is built for this page.
                    Dim vDisplayContext As New QDbDisplayContext(QDeAreaType.FormulaGroup) With {.ViewKeyExtension = Me._Instance}
                    If Me.mRoot IsNot Nothing Then
                        CType(Me.mRoot.Nodes, Syncfusion.Collections.ArrayListExt).Clear()
                    End If
                    mRoot = vFormula.ToDisplay(vDisplayContext)
                    oTreeFormulaGroup.Root = Me.mRoot
                End If

            End If

            ' Fill switch 
            oSwitch.FromPropertyMulti(vSwitchMulti)
            ' The Content tab is shown when switches are visible or the query uses them, unless
            ' the selection is reusable or contains an inverse formula. The Contains checks keep
            ' repeated loads from adding or removing the page twice.
            If (QDgCapabilities.IsSwitchVisible OrElse vWithSwitch) AndAlso Not vIsReusable AndAlso Not vGroupFormulaGroup Then

                ' Add tabpage content if the tab control does not contain it yet
                If Not oTabControl.TabPages.Contains(oPageContent) Then
                    oTabControl.TabPages.Add(oPageContent)
                End If

            Else
                If oTabControl.TabPages.Contains(oPageContent) Then
                    oTabControl.TabPages.Remove(oPageContent)
                End If
            End If

            ' Set visibility if PlanningOnSums settings/ ComboBoxes
            oGroupPlanningOnSums.Visible = vInverseFormulaTextOnly

            ' Set visibility if Disaggregation Reference
            oDefaultGroupFormulaGroup.Visible = vIsInverseFormulaAllowed

            ' The edit button panel appears only when the page is hosted in the QDfMain form.
            oPanelEditButton.Visible = TypeOf Me.ParentForm Is QDfMain

            Me.EndInit()

        End If

        ' Applied outside the context check, so with no command context the page ends editable.
        Me.ReadOnly = vReadOnly

        MyBase.ToDialog()

    End Sub

    ''' <summary>
    ''' Shows or hides the technical name item. Its getter reports the item's current visibility.
    ''' </summary>
    Public Property WithTechnicalName() As Boolean
        Get
            Return Me.oTechnicalName.Visible
        End Get
        Set(ByVal iValue As Boolean)
            Me.oTechnicalName.Visible = iValue
        End Set
    End Property

    ''' <summary>
    ''' Accepts only objects the base accepts and that are structure members, cells, or restricted
    ''' or calculated key figures. If the base refuses, the function falls through and returns the
    ''' default False.
    ''' </summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) Then
            Return TypeOf iModelObject Is IQDStructureMember OrElse _
                   TypeOf iModelObject Is IQDCell OrElse _
                   TypeOf iModelObject Is QDbRestrictedKeyfigure OrElse _
                   TypeOf iModelObject Is QDbCalculatedKeyfigure
        End If
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return Me.oTabControl
        End Get
    End Property

    ''' <summary>
    ''' The setter casts the value to Control, so an implementer that is not a Control raises an
    ''' invalid cast.
    ''' </summary>
    Public Property DetailEditor() As IQDControl
        Get
            Return Me.mDetailEditor
        End Get
        Set(ByVal iValue As IQDControl)

            Dim vOldDetailEditor As Control
            Dim vNewDetailEditor As Control

            vOldDetailEditor = Me.mDetailEditor
            vNewDetailEditor = CType(iValue, Control)

            ' Nothing removes any current editor and hides the group. Assigning the editor that is
            ' already set changes nothing apart from storing it again.
            If iValue Is Nothing Then
                If Not Me.mDetailEditor Is Nothing Then
                    Me.oDetailEditorGroup.Controls.Remove(vOldDetailEditor)
                End If
                Me.oDetailEditorGroup.Visible = False
            ElseIf Not (iValue Is Me.mDetailEditor) Then
                Me.oDetailEditorGroup.Controls.Remove(vOldDetailEditor)
                Me.oDetailEditorGroup.Visible = True
                Me.oDetailEditorGroup.Controls.Add(vNewDetailEditor)
                vNewDetailEditor.Visible = True
                ' The 1,1 position is provisional; DoLayout moves the editor to 3,15 whenever the
                ' group is visible.
                vNewDetailEditor.Left = 1
                vNewDetailEditor.Top = 1
            End If

            Me.mDetailEditor = vNewDetailEditor

        End Set
    End Property

    ''' <summary>
    ''' An empty exception value locks the reference and sets the shared
    ''' QDpAggregationReference.ShowEmpty flag. Because that flag is shared, it affects every use of
    ''' that type, not just this page.
    ''' </summary>
    Private Sub AggregationExceptionValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs)

        If Me.oAggregationException.Value = "" Then
            Me.oAggregationReference.ReadOnly = True
            QDpAggregationReference.ShowEmpty = True
        Else
            Me.oAggregationReference.ReadOnly = False
            QDpAggregationReference.ShowEmpty = False
        End If

    End Sub

    ''' <summary>
    ''' For an empty value, cumulated is editable while results-also and direction are locked. For
    ''' "S" or "O", cumulated is locked and the other two are editable. Any other value, including a
    ''' mixed selection, unlocks all three.
    ''' </summary>
    Private Sub CalculateValuesValueChangedHandler()
        If Me.oCalculateValues.Value = "" Then
            Me.oCalculateCumulated.ReadOnly = False
            Me.oCalculateResultsAlso.ReadOnly = True
            Me.oCalculateDirection.ReadOnly = True
        ElseIf Me.oCalculateValues.Value = "S" OrElse Me.oCalculateValues.Value = "O" Then
            Me.oCalculateCumulated.ReadOnly = True
            Me.oCalculateResultsAlso.ReadOnly = False
            Me.oCalculateDirection.ReadOnly = False
        Else
            Me.oCalculateCumulated.ReadOnly = False
            Me.oCalculateResultsAlso.ReadOnly = False
            Me.oCalculateDirection.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Only unlocks and never locks, so it must run after CalculateValuesValueChangedHandler.
    ''' Example: values empty and cumulated checked (not mixed), so direction and results-also
    ''' become editable again after the values handler locked them.
    ''' </summary>
    Private Sub CalculateCumulatedCheckedChangedHandler()
        If Me.oCalculateValues.Value = "" AndAlso Not QDgConstants.Values.IsMultiple(CType(Me.oCalculateCumulated, QDuPropItemBase).Value) AndAlso Me.oCalculateCumulated.Value = System.Windows.Forms.CheckState.Checked Then
            Me.oCalculateDirection.ReadOnly = False
            Me.oCalculateResultsAlso.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' The Planning On Sums group is enabled only when every selected element has input mode "U".
    ''' Nothing or a mixed value disables it.
    ''' </summary>
    Private Sub InputModeChangedHandler(ByVal iInputMode As QDpPropertyMulti)
        If iInputMode.Value Is Nothing OrElse iInputMode.Value Is QDgConstants.Values.Multiple Then
            Me.oGroupPlanningOnSums.Enabled = False
        ElseIf iInputMode.Value.ToString = "U" Then
            Me.oGroupPlanningOnSums.Enabled = True
        Else
            Me.oGroupPlanningOnSums.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The disaggregation reference default stays locked for Nothing, mixed or "0", and is editable
    ''' for any other single value.
    ''' </summary>
    Private Sub DisaggregationChangedHandler(ByVal iDisaggregation As QDpPropertyMulti)
        If iDisaggregation.Value Is Nothing OrElse iDisaggregation.Value Is QDgConstants.Values.Multiple Then
            Me.oDefaultDisaggregationReference.ReadOnly = True
        ElseIf iDisaggregation.Value.ToString = "0" Then
            Me.oDefaultDisaggregationReference.ReadOnly = True
        Else
            Me.oDefaultDisaggregationReference.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' The reference is editable only when every element has function "FOLLOWING". Any other,
    ''' missing or mixed value locks it.
    ''' </summary>
    Private Sub DisaggregationValueChangedHandler(ByVal iDisaggregationFunction As QDpPropertyMulti)
        If iDisaggregationFunction.Value Is Nothing OrElse iDisaggregationFunction.Value Is QDgConstants.Values.Multiple Then
            Me.oDisaggregationReference.ReadOnly = True
        ElseIf iDisaggregationFunction.Value.ToString = "FOLLOWING" Then
            Me.oDisaggregationReference.ReadOnly = False
        Else
            Me.oDisaggregationReference.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Exposes the page's designer-created dispatcher through IQDEventDispatcher.
    ''' </summary>
    Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return Me.oEventDispatcher
        End Get
    End Property

    ''' <summary>
    ''' Sizes the detail editor before the base layout runs.
    ''' </summary>
    Protected Overrides Sub OnLayout(ByVal e As System.Windows.Forms.LayoutEventArgs)
        DoLayout()
        MyBase.OnLayout(e)
    End Sub

    ''' <summary>
    ''' Stretches the detail editor group to the bottom of the General page, leaving a 5-pixel
    ''' margin. For example, with a page height of 400 and a group top of 120, the group becomes 275
    ''' high and the editor 258, placed at 3,15 and 5 pixels narrower than the group.
    ''' </summary>
    Private Sub DoLayout()

        If oDetailEditorGroup.Visible Then

            Dim detailEditorGroupHeight = oPageGeneral.ClientRectangle.Height - oDetailEditorGroup.Top - 5

            oDetailEditorGroup.Height = detailEditorGroupHeight

            oDetailEditorGroup.LayoutDirection = QDeLayoutDirection.None
            If Not Me.mDetailEditor Is Nothing Then
                Me.mDetailEditor.Height = detailEditorGroupHeight - 17
                Me.mDetailEditor.Width = oDetailEditorGroup.ClientRectangle.Width - 5
                Me.mDetailEditor.Top = 15
                Me.mDetailEditor.Left = 3
            End If

        End If
    End Sub

    ''' <summary>
    ''' Re-runs the sizing when the General page itself lays out, because the page can resize
    ''' without a layout of this control.
    ''' </summary>
    Private Sub oPageGeneral_Layout(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LayoutEventArgs) Handles oPageGeneral.Layout
        DoLayout()
    End Sub
End Class
