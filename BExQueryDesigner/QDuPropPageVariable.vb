' Edits the properties of one or more query variables, or single-variable ranges, in a tabbed
' dialog. It shows, hides or locks each control according to the variable type, processing type,
' replacement source and dimension. It also writes lookups of replacement and personalization
' variables back to the model. ToDialog drives a load: it collects every property from the
' selected views, calls ResetControls, applies the type-specific ToDialog method, and then runs
' the value-changed handlers, whose later settings override earlier ones. ToDialog and
' UpdateCommand depend on the display root and the select and remove commands that InitUI sets up.
' The F4 click handlers run selection commands through the command manager and put the chosen name
' or value into the edit text of the matching field.
Imports QDeEmptyValue = dramevel.bi.et.QueryDesigner.QDuPropItemBase.QDeEmptyValue
Imports QDeParameterSelection = dramevel.bi.et.selector.api.QDeParameterSelection
Imports SELTSelectorType = dramevel.bi.et.selector.api.SELTSelectorType
Imports QDeVariableType = dramevel.bi.et.selector.api.QDeVariableType

''' <summary>
''' Takes its page lifecycle from QDuPropPageBase and overrides InitUI, InitTexts, ToDialog,
''' CanDisplay and TabControl.
''' </summary>
Friend Class QDuPropPageVariable
    Inherits QDuPropPageBase

    ''' <summary>
    ''' Display context for the variable area. InitUI creates it, and ToDialog passes it to
    ''' ToDisplay when it builds the default-values tree root for a single variable.
    ''' </summary>
    Private mDisplayContext As QDbDisplayContext

    ''' <summary>
    ''' Root node shown in oTreeDefaultValues. InitUI starts it as an empty node. For one selected
    ''' view, ToDialog replaces it with the variable's display node. For several views, ToDialog
    ''' keeps whatever node it holds and clears that node's children.
    ''' </summary>
    Private mRoot As QDbViewNode

    Private mSelectValuesCommandContext As QDbCommandContext
    ''' <summary>
    ''' Page-owned select-values command bound to the change-default-values button. InitCommand sets
    ''' it at most once, and UpdateCommand reconfigures it on every ToDialog.
    ''' </summary>
    Private mCommandSelectValues As QDbCommandSelectValues

    Private mRemoveValuesCommandContext As QDbCommandContext
    ''' <summary>
    ''' Page-owned remove command bound to the remove-default-values button. UpdateCommand gives it
    ''' the page's current views on every load.
    ''' </summary>
    Private mCommandRemoveValues As QDbCommandRemoveVariableDefaultValues

    ''' <summary>
    ''' These are declared WithEvents so the Click handlers at the end of the class fire. InitUI
    ''' points each one at the F4 button of its text item.
    ''' </summary>
    Private WithEvents mReplaceSourceF4 As QDiButtonCommand
    Private WithEvents mPersonalizationVarF4 As QDiButtonCommand
    Private WithEvents mValueSetF4 As QDiButtonCommand

    Private Const cDoesNotExist As String = " does not exist"

#Region "Construction/Destruction/Initialization"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' OnNew runs after InitializeComponent, so an override can already use the
        ' designer-created controls.
        OnNew()
    End Sub

    ''' <summary>
    ''' Empty hook for subclasses, called once from the constructor.
    ''' </summary>
    Protected Overridable Sub OnNew()
    End Sub

    Protected Overrides Sub InitUI()
        mDisplayContext = New QDbDisplayContext(QDeAreaType.Variable)
        ' This gives mRoot a node before any variable is loaded. ToDialog's multi-selection branch
        ' clears the children of the current root rather than creating a new one.
        mRoot = QDbViewNode.Create(mDisplayContext, "")

        ' The change button keeps its own text and visibility instead of inheriting them, and it
        ' shows text only. The remove button shows only an icon.
        oButtonChangeDefaultValues.InheritVisible = False
        oButtonChangeDefaultValues.InheritText = False
        oButtonChangeDefaultValues.PresentationStyle = QDiButtonCommand.Presentation.Text
        oButtonRemoveDefaultValues.PresentationStyle = QDiButtonCommand.Presentation.Icon

        oComboVariableType.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboVariableProcessingType.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboVariableCharacteristic.EmptyValue = QDeEmptyValue.Empty
        oComboReplaceObject.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboReplaceWith.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboReplaceWith.EmptyValue = QDeEmptyValue.Empty
        oDefaultInterval.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        ' Storing the F4 buttons in WithEvents fields is what attaches their Click handlers.
        ' WithF4 is switched on here for the replace source only; the default-value field's F4 is
        ' switched on or off per load in ToDialog.
        mReplaceSourceF4 = oTextReplaceSource.oButtonF4
        oTextReplaceSource.WithF4 = True
        oTextReplaceSource.oButtonF4.PresentationStyle = QDiButtonCommand.Presentation.Icon

        oComboVariableRepresents.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboVariableRepresents.EmptyValue = QDeEmptyValue.Empty
        oComboVariableIs.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboVariableIs.EmptyValue = QDeEmptyValue.Empty

        mPersonalizationVarF4 = oTextPersonalizationVariable.oButtonF4

        oComboDimension.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oComboDimension.EmptyValue = QDeEmptyValue.Empty
        oComboCurrency.EmptyValue = QDeEmptyValue.Empty
        oComboUnit.EmptyValue = QDeEmptyValue.Empty

        ' Input checks: the technical name is checked as a technical name, and the offset start,
        ' offset length and input length fields are checked as integers. The input length is also
        ' marked numeric below.
        oTextTechnicalName.CheckTechnicalName = True
        oTextOffsetStart.CheckInteger = True
        oTextOffsetLength.CheckInteger = True
        oTextInputFieldLength.CheckInteger = True

        mValueSetF4 = oTextBoxDefaultValue.oButtonF4

        oTextInputFieldLength.IsNumber = True
        ' The commands are fetched before the base InitUI call, so both buttons already have their
        ' commands when the base initialisation finishes.
        InitCommand()

        MyBase.InitUI()
    End Sub

    ''' <summary>
    ''' Fetches each command by name from QDbApplicationData.Commands at most once. If a name is not
    ''' registered, the field stays Nothing and its button gets no command. The page keeps the
    ''' object returned by Clone, so the area type and the settings made in UpdateCommand are
    ''' applied to that object, not to the one held in the command table.
    ''' </summary>
    Private Sub InitCommand()
        If mCommandSelectValues Is Nothing Then
            mCommandSelectValues = CType(QDbApplicationData.Commands()("SelectValues"), QDbCommandSelectValues)
            If Not mCommandSelectValues Is Nothing Then
                mCommandSelectValues = CType(mCommandSelectValues.Clone(), QDbCommandSelectValues)
                mCommandSelectValues.CurrentCommandContext.AreaType = QDeAreaType.Variable
                oButtonChangeDefaultValues.Command = mCommandSelectValues
            End If
        End If

        If mCommandRemoveValues Is Nothing Then
            mCommandRemoveValues = CType(QDbApplicationData.Commands()("RemoveVariableDefaultValues"), QDbCommandRemoveVariableDefaultValues)
            If Not mCommandRemoveValues Is Nothing Then
                mCommandRemoveValues = CType(mCommandRemoveValues.Clone(), QDbCommandRemoveVariableDefaultValues)
                mCommandRemoveValues.CurrentCommandContext.AreaType = QDeAreaType.Variable
                oButtonRemoveDefaultValues.Command = mCommandRemoveValues
            End If
        End If
    End Sub

    ''' <summary>
    ''' Called at the end of ToDialog, after oComboVariableRepresents has been loaded, to match the
    ''' select command's selection mode to its value. For example, "I" gives eIntervals, while an
    ''' empty or unlisted value falls through to eComplete. InitCommand must have found both
    ''' commands before this runs.
    ''' </summary>
    Private Sub UpdateCommand()
        Dim sVariableRepresents As String = oComboVariableRepresents.Value

        Select Case sVariableRepresents
            Case "P"
                mCommandSelectValues.ParameterSelection = QDeParameterSelection.eSingleValue
                ' CustomSelectorType is assigned only in the "P" case; the other cases leave it as
                ' it was.
                mCommandSelectValues.CustomSelectorType = SELTSelectorType.eRange
            Case "M"
                mCommandSelectValues.ParameterSelection = QDeParameterSelection.eMultipleSelectionOfSingleValues
            Case "I"
                mCommandSelectValues.ParameterSelection = QDeParameterSelection.eIntervals
            Case "S"
                mCommandSelectValues.ParameterSelection = QDeParameterSelection.eSelectionOption
            Case Else
                mCommandSelectValues.ParameterSelection = QDeParameterSelection.eComplete
        End Select

        mCommandSelectValues.CurrentCommandContext.AreaType = QDeAreaType.Variable
        ' WithVariables is switched off on every call. The remove command receives the views of
        ' this page's current context.
        mCommandSelectValues.WithVariables = False
        mCommandRemoveValues.CurrentCommandContext.Views = CommandContext.Views
    End Sub

    ''' <summary>
    ''' Base texts are set first. Each caption below is taken from QDgGlobal.TextPool with a key and
    ''' an English text.
    ''' </summary>
    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()

        oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        oTextDescription.Text = QDgGlobal.TextPool("270", "Description")
        oTextDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")
        oTextTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")
        oComboBoxDefaultTextPresentation.Text = QDgGlobal.TextPool("ZXN", "Initial Settings")
        oComboVariableType.Text = QDgGlobal.TextPool("ZXM", "Variable Type")
        oComboVariableProcessingType.Text = QDgGlobal.TextPool("ZXL", "Process As")
        oComboVariableCharacteristic.Text = QDgGlobal.TextPool("ZXK", "Referenced Characteristic")
        oPageDetails.Text = QDgGlobal.TextPool("061", "Details")
        oDefaultBaseSettings.Text = QDgGlobal.TextPool("ZXJ", "Base settings")
        oComboVariableRepresents.Text = QDgGlobal.TextPool("ZXI", "Variable Represents")
        oComboVariableIs.Text = QDgGlobal.TextPool("ZXH", "Variable Is")
        oCheckInput.Text = QDgGlobal.TextPool("ZXG", "Variable value can be entered by user")
        oTextInputFieldLength.Text = QDgGlobal.TextPool("ZXF", "Length of input field")
        oDefaultPersonalization.Text = QDgGlobal.TextPool("ZXE", "Personalization")
        oTextPersonalizationVariable.Text = QDgGlobal.TextPool("ZXD", "Take personalization data from this variable")
        oPageReplacementPath.Text = QDgGlobal.TextPool("ZYY", "Replacement Path")
        oDefaultReplacementRule.Text = QDgGlobal.TextPool("ZXC", "Replacement Rule")
        oComboReplaceObject.Text = QDgGlobal.TextPool("531", "Replace from")
        ' This caption is a literal. ReplaceObjectValueChangedHandler replaces it with the query
        ' or variable caption when the replace-object value is "Q" or "V".
        oTextReplaceSource.Text = "Query/Variable:"
        oComboReplaceWith.Text = QDgGlobal.TextPool("ZXB", "Replace with")
        oComboReplaceAttribute.Text = QDgGlobal.TextPool("177", "Attribute")
        oCheckAsBoolean.Text = QDgGlobal.TextPool("ZWZ", "Evaluate result as boolean (True=1; False=0)")
        oUseStartView.Text = QDgGlobal.TextPool("534", "Use query start view")
        oDefaultInterval.Text = QDgGlobal.TextPool("ZWY", "Interval usage")
        oDefaultOffset.Text = QDgGlobal.TextPool("ZWX", "Offset setting")
        oTextOffsetStart.Text = QDgGlobal.TextPool("527", "Offset Start")
        oTextOffsetLength.Text = QDgGlobal.TextPool("528", "Offset Length")
        oPageUnit.Text = QDgGlobal.TextPool("ZWU", "Currency/Unit")
        oDefaultDimensions.Text = QDgGlobal.TextPool("ZWT", "Dimension Settings")
        oComboDimension.Text = QDgGlobal.TextPool("071", "Dimensions")
        oComboCurrency.Text = QDgGlobal.TextPool("ZWR", "Currency")
        oComboUnit.Text = QDgGlobal.TextPool("ZWQ", "Unit")
        oPageDefaultValues.Text = QDgGlobal.TextPool("ZWP", "Default Values")
        ' The default-values section reuses the tab's caption instead of a pool text of its own.
        oDefaultDefaultValues.Text = oPageDefaultValues.Text
        oButtonChangeDefaultValues.Text = QDgGlobal.TextPool("ZWO", "Change default values")
        oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")
        oLabelConstantSelection.Text = QDgGlobal.TextPool("529", "divided by")
        oCheckContextFree.Text = QDgGlobal.TextPool("530", "Variable is context independant")
        oPageSpecial.Text = QDgGlobal.TextPool("329", "Special")
        oUID.Text = QDgGlobal.TextPool("439", "UID")
    End Sub
#End Region

#Region "Dialog/Command Handling"
    ''' <summary>
    ''' Loads the selected views into the controls. Values from every view go into QDpPropertyMulti
    ''' collectors, one entry per variable, so each control can be filled for single or multiple
    ''' editing. Between BeginInit and EndInit, the controls are reset, laid out for the variable
    ''' type, filled, and adjusted by the value-changed handlers. The read-only state is computed
    ''' across all views, applied after EndInit, and followed by the base ToDialog.
    ''' </summary>
    Protected Overrides Sub ToDialog()
        Dim mPropDescription As New QDpPropertyMulti
        Dim mPropNames As New QDpPropertyMulti

        Dim mPropVarType As New QDpPropertyMulti
        Dim mPropProcessingType As New QDpPropertyMulti
        Dim mPropCharacteristic As New QDpPropertyMulti
        Dim mPropParameterType As New QDpPropertyMulti
        Dim mPropEntryType As New QDpPropertyMulti
        Dim mPropInput As New QDpPropertyMulti
        Dim mPropContextFree As New QDpPropertyMulti
        Dim mPropLength As New QDpPropertyMulti
        Dim mPropPersonalizeFrom As New QDpPropertyMulti
        Dim mPropReplaceInterval As New QDpPropertyMulti
        Dim mPropReplaceObject As New QDpPropertyMulti
        Dim mPropReplaceSource As New QDpPropertyMulti
        Dim mPropReplaceWith As New QDpPropertyMulti
        Dim mPropReplaceAttribute As New QDpPropertyMulti
        Dim mPropAsBoolean As New QDpPropertyMulti
        Dim mPropusestartview As New QDpPropertyMulti
        Dim mPropOffsetStart As New QDpPropertyMulti
        Dim mPropOffsetLength As New QDpPropertyMulti
        Dim mPropDimension As New QDpPropertyMulti
        Dim mPropCurrency As New QDpPropertyMulti
        Dim mPropUnit As New QDpPropertyMulti
        Dim mPropSpecialInput As New QDpPropertyMulti
        Dim mPropUID As New QDpPropertyMulti


        ' Becomes True as soon as any view is a range or any variable lacks change permission.
        ' Once True it never goes back to False, because the grant check is skipped after that.
        Dim lReadOnly As Boolean = False
        Dim lVariable As QDbVariable = Nothing

        '  Retrieve all properties of selected variables
        If Not CommandContext Is Nothing Then
            ' A view whose model object is neither a variable nor a range sets lVariable to
            ' Nothing and adds nothing, so the collectors can hold fewer entries than there are
            ' views.
            For Each lView As IQDView In CommandContext.Views
                If TypeOf lView.ModelObject Is QDbVariable Then
                    lVariable = CType(lView.ModelObject, QDbVariable)
                ElseIf TypeOf lView.ModelObject Is QDbRange Then
                    ' A range is shown through its Low bound as a variable, and it always makes
                    ' the whole page read-only.
                    lVariable = CType(CType(lView.ModelObject, QDbRange).Low, QDbVariable)
                    lReadOnly = True
                Else
                    lVariable = Nothing
                End If
                ' Example: with three variables where the second lacks IsChangeGranted, the first
                ' pass leaves False, the second sets True, and the third cannot reset it.
                If Not lVariable Is Nothing Then
                    'if one variable can't be changed, the readonly flag is already true
                    If Not lReadOnly AndAlso lVariable.IsChangeGranted Then
                        lReadOnly = False
                    Else
                        lReadOnly = True
                    End If

                    ' The description is read through the variable viewed as a QDbSelection. The
                    ' technical name is not collected here; it is added only in the single-view
                    ' case below.
                    mPropDescription.Add(CType(lVariable, QDbSelection).Text)
                    mPropVarType.Add(lVariable.VariableType)
                    mPropProcessingType.Add(lVariable.ProcessingType)
                    mPropCharacteristic.Add(lVariable.CharacteristicReference)
                    mPropParameterType.Add(lVariable.ParameterSelection)
                    mPropEntryType.Add(lVariable.EntryType)
                    mPropInput.Add(lVariable.VarInput)
                    mPropContextFree.Add(lVariable.IsContextFree)
                    mPropLength.Add(lVariable.TextLength)

                    mPropPersonalizeFrom.Add(lVariable.PersonalizeFrom)
                    mPropReplaceInterval.Add(lVariable.ReplaceInterval)
                    mPropReplaceObject.Add(lVariable.ReplaceObject)
                    mPropReplaceSource.Add(lVariable.ReplaceSourceText)
                    mPropReplaceWith.Add(lVariable.ReplaceWith)
                    mPropReplaceAttribute.Add(lVariable.ReplaceSourceAttribute)
                    mPropAsBoolean.Add(lVariable.EvaluateAsBoolean)
                    mPropusestartview.Add(lVariable.UseStartView)

                    mPropOffsetStart.Add(lVariable.OffsetStart)
                    mPropOffsetLength.Add(lVariable.OffsetLength)

                    mPropDimension.Add(lVariable.DimensionSign)
                    mPropCurrency.Add(lVariable.CurrencyKey)
                    mPropUnit.Add(lVariable.UnitKey)

                    mPropSpecialInput.Add(lVariable.StandardValueText)
                    mPropUID.Add(lVariable._UID)
                End If
            Next

            ' ResetControls must come first, because the type methods and handlers below mostly
            ' only hide or lock controls. Without it, controls hidden for a previously shown
            ' variable would stay hidden.
            BeginInit()
            ResetControls()

            ' The variable type is always locked, which overrides the editable state that
            ' ResetControls has just set.
            CType(oComboVariableType, QDuPropItemComboBoxVariable).ReadOnly = True

            ' The type-specific layout is applied only for a single view; with several views, the
            ' controls keep the reset state until the handlers below run. Any model object here
            ' that is not a variable is treated as a range.
            If CommandContext.ViewsCount = 1 Then
                Dim lView As IQDView = CommandContext.FirstView
                If TypeOf lView.ModelObject Is QDbVariable Then
                    lVariable = CType(lView.ModelObject, QDbVariable)
                Else
                    lVariable = CType(CType(lView.ModelObject, QDbRange).Low, QDbVariable)
                End If
                ToDialogVariable(lVariable)
            End If

            ' This second single-view pass binds the select command to a view: a variable view is
            ' used directly, and for a range the variable's own display in area Nil is used. It
            ' also sets the tree root, the technical-name lock and the last-changed group.
            If CommandContext.ViewsCount = 1 Then
                Dim lView As IQDView = CommandContext.FirstView
                If TypeOf lView.ModelObject Is QDbVariable Then
                    lVariable = CType(lView.ModelObject, QDbVariable)
                    mCommandSelectValues.CurrentCommandContext.View = lView
                Else
                    lVariable = CType(CType(lView.ModelObject, QDbRange).Low, QDbVariable)
                    If Not lVariable Is Nothing Then
                        mCommandSelectValues.CurrentCommandContext.View = lVariable.ToDisplay(QDeAreaType.Nil)
                    End If
                End If
                If Not lVariable Is Nothing Then
                    mPropNames.Add(lVariable.Name)

                    ' The tree root becomes the variable's display in mDisplayContext. The
                    ' technical name stays editable only while the variable is new.
                    mRoot = CType(lVariable.ToDisplay(mDisplayContext), QDbViewNode)
                    oTextTechnicalName.ReadOnly = Not lVariable.IsNew

                    CType(oLastChanged, System.Windows.Forms.Label).Text = lVariable.Description(QDeDescriptionType.LastChanged)
                    ' The last-changed group is shown only for reusable variables.
                    oGroupLastChanged.Visible = lVariable.Reusable
                End If
            Else
                ' With several views, the technical name is locked and the existing root's
                ' children are cleared, so the tree shows no values.
                oTextTechnicalName.ReadOnly = True
                CType(mRoot.Nodes, Syncfusion.Collections.ArrayListExt).Clear()
            End If

            oTextDescription.FromPropertyMulti(mPropDescription)
            ' mPropNames gets an entry only in the single-view case, so with several views the
            ' technical name is filled from an empty collector.
            oTextTechnicalName.FromPropertyMulti(mPropNames)

            ' Each combo gets its DataProvider before its value is loaded from the collector.
            oComboVariableType.DataProvider = QDmMetaBase.MetaVariableType
            oComboVariableType.FromPropertyMulti(mPropVarType)

            oComboVariableProcessingType.DataProvider = QDmMetaBase.MetaProcessingType
            oComboVariableProcessingType.FromPropertyMulti(mPropProcessingType)
            ' lVariable here is the single view's variable. With several views, it is whatever the
            ' last loop pass left, which is Nothing if the last view held neither a variable nor a
            ' range. The handler reads oComboVariableProcessingType, so it must follow the load of
            ' that combo.
            If Not lVariable Is Nothing Then
                ProcessingByValueChangedHandler(lVariable.VariableType.Value)
            End If

            oComboVariableCharacteristic.DataProvider = QDmMetaBase.MetaCharacteristic
            oComboVariableCharacteristic.FromPropertyMulti(mPropCharacteristic)

            oComboReplaceObject.DataProvider = QDmMetaBase.MetaReplaceObject
            oComboReplaceObject.FromPropertyMulti(mPropReplaceObject)
            ' ReplaceObject runs before ReplaceWith. For any replace object other than "Q",
            ' ReplaceWith then decides the attribute combo's visibility, so an attribute combo
            ' hidden by the first handler is shown again when the replace-with value is "4" or
            ' "6".
            ReplaceObjectValueChangedHandler()
            oTextReplaceSource.FromPropertyMulti(mPropReplaceSource)
            oComboReplaceWith.DataProvider = QDmMetaBase.MetaReplaceWith
            oComboReplaceWith.FromPropertyMulti(mPropReplaceWith)
            ReplaceWithValueChangedHandler()
            oComboReplaceAttribute.DataProvider = QDmMetaBase.MetaReplaceAttribute
            oComboReplaceAttribute.FromPropertyMulti(mPropReplaceAttribute)


            oComboVariableRepresents.DataProvider = QDmMetaBase.MetaParameterSelection
            oComboVariableRepresents.FromPropertyMulti(mPropParameterType)

            ' This runs after both the type combo and the represents combo are loaded, because it
            ' reads both.
            VariableRepresentsValueChangedHandler()

            oComboVariableIs.DataProvider = QDmMetaBase.MetaEntryType
            oComboVariableIs.FromPropertyMulti(mPropEntryType)
            oCheckInput.FromPropertyMulti(mPropInput)
            oCheckContextFree.FromPropertyMulti(mPropContextFree)
            oTextInputFieldLength.FromPropertyMulti(mPropLength)

            oTextPersonalizationVariable.FromPropertyMulti(mPropPersonalizeFrom)

            oDefaultInterval.DataProvider = QDmMetaBase.MetaReplaceInterval
            oDefaultInterval.FromPropertyMulti(mPropReplaceInterval)

            oTextOffsetStart.FromPropertyMulti(mPropOffsetStart)
            oTextOffsetLength.FromPropertyMulti(mPropOffsetLength)

            oCheckAsBoolean.FromPropertyMulti(mPropAsBoolean)
            oUseStartView.FromPropertyMulti(mPropusestartview)


            oComboDimension.DataProvider = QDmMetaBase.MetaDimensionSign
            oComboDimension.FromPropertyMulti(mPropDimension)
            ' This runs after ToDialogVariable, so its choices override the type-specific ones.
            ' For example, a text variable whose dimension is "W" has its currency combo hidden by
            ' ToDialogVariableText and shown again here.
            DimensionValueChangedHandler()
            oComboCurrency.DataProvider = QDmMetaBase.MetaCurrency
            oComboCurrency.FromPropertyMulti(mPropCurrency)

            oComboUnit.DataProvider = QDmMetaBase.MetaUnit
            oComboUnit.FromPropertyMulti(mPropUnit)

            ' The tree gets mRoot only after the single-view or multi-view branch above has
            ' replaced or cleared it.
            oTreeDefaultValues.Root = mRoot

            ' The default-value F4 button is offered only when the collected parameter type is
            ' "T"; Nothing or any other value turns it off. Its click is handled by
            ' mValueSetF4_Click.
            If mPropParameterType.Value Is Nothing Then
                oTextBoxDefaultValue.WithF4 = False
            ElseIf Not mPropParameterType.Value.ToString = "T" Then
                oTextBoxDefaultValue.WithF4 = False
            Else
                oTextBoxDefaultValue.WithF4 = True
            End If
            oTextBoxDefaultValue.FromPropertyMulti(mPropSpecialInput)

            oUID.FromPropertyMulti(mPropUID)

            'Multiediting: the fields for personalization variable and replace source are greyed out
            If CommandContext.Views.Count > 1 Then
                ' Both lookup handlers write only to the first view's variable, so these two
                ' fields are locked whenever more than one view is selected.
                oTextReplaceSource.ReadOnly = True
                oTextPersonalizationVariable.ReadOnly = True
            End If

            ' UpdateCommand reads oComboVariableRepresents, so it runs after that combo is loaded.
            UpdateCommand()
            EndInit()
        End If
        ' This is applied outside the CommandContext check, so with no context the page is set
        ' editable.
        Me.ReadOnly = lReadOnly

        MyBase.ToDialog()
    End Sub

    ''' <summary>
    ''' Accepts an object only if the base page accepts it. A range qualifies only when its Low is a
    ''' variable, its High is Nothing, and AccessAllowed on that variable is at least 2. Any other
    ''' object qualifies only if it is a QDbVariable. Example: a range whose High is set is rejected
    ''' without the access check.
    ''' </summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        Dim lCanDisplay As Boolean

        If MyBase.CanDisplay(iModelObject) Then
            If TypeOf iModelObject Is QDbRange Then
                Dim lModelObject As QDbRange = CType(iModelObject, QDbRange)
                lCanDisplay = lModelObject.LowIsVariable AndAlso lModelObject.High Is Nothing
                If lCanDisplay Then
                    'a variable can only be changed if its read/write access is allowed
                    lCanDisplay = CType(lModelObject.Low, QDbVariable).AccessAllowed() >= 2
                End If
            Else
                lCanDisplay = TypeOf iModelObject Is QDbVariable
            End If
        End If

        Return lCanDisplay
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

#Region "Show/Hide Handling"

    ''' <summary>
    ''' Dispatches on variable-type values "1" to "5"; any other value, or a Nothing variable,
    ''' leaves the reset layout. Every type method locks the processing type, characteristic and
    ''' replace object for variables that are not new.
    ''' </summary>
    Private Sub ToDialogVariable(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            Select Case iVariable.VariableType.Value
                Case "1" 'characteristic value
                    ToDialogVariableCharacteristic(iVariable)
                Case "4" 'formula
                    ToDialogVariableFormula(iVariable)
                Case "3" 'text
                    ToDialogVariableText(iVariable)
                Case "5" 'hierarchy
                    ToDialogVariableHierarchy(iVariable)
                Case "2" 'hierarchy node
                    ToDialogVariableHierarchyNode(iVariable)
            End Select
        End If
    End Sub

    ''' <summary>
    ''' The characteristic layout hides the input length, boolean evaluation, currency and the
    ''' divided-by label, and locks dimensions. It is the only type method that explicitly shows the
    ''' interval section. Represents stays editable only for new variables.
    ''' </summary>
    Private Sub ToDialogVariableCharacteristic(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oTextInputFieldLength.Visible = False 'Only available for processing type text
            CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oCheckAsBoolean.Visible = False
            oDefaultInterval.Visible = True
            oDefaultDimensions.ReadOnly = True
            oComboCurrency.Visible = False
            oLabelConstantSelection.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Formula variables edit their default as a single text value: the text box is shown and the
    ''' tree and its button panel are hidden. Represents is always locked.
    ''' </summary>
    Private Sub ToDialogVariableFormula(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = True   'It's always "Single Value" for Formula 
            oTextInputFieldLength.Visible = False   'Only available for processing type text
            CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oUseStartView.Visible = False
            oDefaultDefaultValues.Visible = True
            oGroupDefaultValues.Visible = True
            oTextBoxDefaultValue.Visible = True
            oTreeDefaultValues.Visible = False
            oPanelDefaultButtons.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Unlike the other types, text leaves the input-field length visible. Like formula, it uses
    ''' the default-value text box instead of the tree, and it also hides unit and currency.
    ''' </summary>
    Private Sub ToDialogVariableText(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = True    'It's always "Single Value" for Text 
            oCheckAsBoolean.Visible = False
            CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oUseStartView.Visible = False
            oDefaultDefaultValues.Visible = True
            oGroupDefaultValues.Visible = True
            oTextBoxDefaultValue.Visible = True
            oTreeDefaultValues.Visible = False
            oPanelDefaultButtons.Visible = False
            oDefaultDimensions.ReadOnly = True
            oComboUnit.Visible = False
            oComboCurrency.Visible = False
            oLabelConstantSelection.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Hierarchy hides the default-value text box and the key-figure controls. Unlike hierarchy
    ''' node, it leaves the replacement rule, interval and offset as ResetControls set them.
    ''' </summary>
    Private Sub ToDialogVariableHierarchy(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = True
            oTextInputFieldLength.Visible = False   'Only available for processing type text
            CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oUseStartView.Visible = False
            oTextBoxDefaultValue.Visible = False    'Hierarchy variables have no default values
            oDefaultDimensions.ReadOnly = True
            oComboUnit.Visible = False
            oComboCurrency.Visible = False
            oLabelConstantSelection.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Hierarchy node hides or locks most of the page, including the replacement, interval, offset,
    ''' default-value and key-figure controls. Represents stays editable only for new variables.
    ''' </summary>
    Private Sub ToDialogVariableHierarchyNode(ByVal iVariable As QDbVariable)
        If Not iVariable Is Nothing Then
            CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            oTextInputFieldLength.Visible = False   'Only available for processing type text
            CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = Not iVariable.IsNew
            'Hierarchy node variables have no replacements
            oDefaultReplacementRule.ReadOnly = True
            oTextReplaceSource.Visible = False
            oComboReplaceAttribute.Visible = False
            oCheckAsBoolean.Visible = False
            oDefaultInterval.Visible = False    'Hierarchy variables have no interval property value
            oDefaultOffset.Visible = False  'Hierarchy variables have no offset property value
            oUseStartView.Visible = False
            oTextBoxDefaultValue.Visible = False    'Hierarchy variables have no default values
            oDefaultDimensions.ReadOnly = True  'Hierarchy variables have no key figure properties
            oComboUnit.Visible = False
            oComboCurrency.Visible = False
            oLabelConstantSelection.Visible = False
            oTextInputFieldLength.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Chooses the sub-handler by the variable type passed in, and each sub-handler then branches
    ''' on the processing-type combo. Processing type "1" also clears oCheckInput for any variable
    ''' type. This happens after the sub-handler, which for types "1", "4" and "3" has already
    ''' locked that check box.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandler(ByVal iVariableType As String)

        Select Case iVariableType
            Case "1"
                ProcessingByValueChangedHandlerCharacteristic()
            Case "4"
                ProcessingByValueChangedHandlerFormula()
            Case "3"
                ProcessingByValueChangedHandlerText()
            Case "5"
                ProcessingByValueChangedHandlerHierarchy()
            Case "2"
                ProcessingByValueChangedHandlerHierarchyNode()
        End Select

        If oComboVariableProcessingType.Value = "1" Then
            oCheckInput.Value = CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Processing types "3" and "4" share the mReadText block, which locks the replacement rule and
    ''' default values and hides interval and offset, but makes the context-free check box editable
    ''' again. "5" and "6" lock the context-free check box instead, and "6" also locks Variable Is
    ''' and the default values. Unlisted values change nothing.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandlerCharacteristic()
        Dim mReadText As Boolean = False
        Select Case oComboVariableProcessingType.Value
            Case "5"
                'ui.variable.disable.repath_int_offs_defau
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                'ui.variable.disable.contextfree
                oCheckContextFree.ReadOnly = True
                oUseStartView.Visible = False
            Case "1"
                oDefaultBaseSettings.ReadOnly = True
                oDefaultPersonalization.ReadOnly = True
                oCheckInput.ReadOnly = True
                oCheckContextFree.ReadOnly = True
                oDefaultDefaultValues.ReadOnly = True
                oCheckAsBoolean.ReadOnly = True
            Case "3"
                mReadText = True
            Case "4"
                mReadText = True
            Case "6"
                'ui.variable.disable.repath_int_offs_defau
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                'ui.variable.disable.contextfree
                oCheckContextFree.ReadOnly = True
                CType(oComboVariableIs, QDuPropItemComboBoxVariable).ReadOnly = True
                oDefaultDefaultValues.ReadOnly = True
                oUseStartView.Visible = False
        End Select

        If mReadText Then
            'ui.variable.disable.repath_int_offs_defau
            oDefaultReplacementRule.ReadOnly = True
            oDefaultInterval.Visible = False
            oDefaultOffset.Visible = False
            oCheckContextFree.ReadOnly = False
            oDefaultDefaultValues.ReadOnly = True
            oUseStartView.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Same branching as the characteristic handler, but interval and offset are locked rather than
    ''' hidden. "5", "3" and "4" also lock and hide the characteristic combo. There is no "6" case.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandlerFormula()
        Dim mReadText As Boolean = False
        Select Case oComboVariableProcessingType.Value
            Case "5"
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.ReadOnly = True
                oDefaultOffset.ReadOnly = True
                oCheckContextFree.ReadOnly = True
                CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = True
                oComboVariableCharacteristic.Visible = False
            Case "1"
                oDefaultBaseSettings.ReadOnly = True
                oDefaultPersonalization.ReadOnly = True
                oCheckInput.ReadOnly = True
                oCheckContextFree.ReadOnly = True
                oDefaultDefaultValues.ReadOnly = True
            Case "3"
                mReadText = True
            Case "4"
                mReadText = True
        End Select

        If mReadText Then
            'ui.variable.disable.repath_int_offs_defau
            oDefaultReplacementRule.ReadOnly = True
            oDefaultInterval.ReadOnly = True
            oDefaultOffset.ReadOnly = True
            oCheckContextFree.ReadOnly = False
            oDefaultDefaultValues.ReadOnly = True
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = True
            oComboVariableCharacteristic.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Here processing type "1" also locks dimensions and the input-field length. "5", "3" and "4"
    ''' lock and hide the characteristic combo.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandlerText()
        Dim mReadText As Boolean = False
        Select Case oComboVariableProcessingType.Value
            Case "5"
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                'ui.variable.disable.contextfree
                oCheckContextFree.ReadOnly = True
                CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = True
                oComboVariableCharacteristic.Visible = False
            Case "1"
                oDefaultBaseSettings.ReadOnly = True
                oDefaultPersonalization.ReadOnly = True
                oCheckInput.ReadOnly = True
                oCheckContextFree.ReadOnly = True
                oDefaultDefaultValues.ReadOnly = True
                oDefaultDimensions.ReadOnly = True
                oTextInputFieldLength.ReadOnly = True
            Case "3"
                mReadText = True
            Case "4"
                mReadText = True
        End Select

        If mReadText Then
            'ui.variable.disable.repath_int_offs_defau
            oDefaultReplacementRule.ReadOnly = True
            oDefaultInterval.Visible = False
            oDefaultOffset.Visible = False
            oCheckContextFree.ReadOnly = False
            oDefaultDefaultValues.ReadOnly = True
            CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = True
            oComboVariableCharacteristic.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Only "5", "3" and "4" are handled. Only the shared "3"/"4" block locks the default values;
    ''' "5" leaves them as they were.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandlerHierarchy()
        Dim mReadText As Boolean = False
        Select Case oComboVariableProcessingType.Value
            Case "5"
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                oCheckContextFree.ReadOnly = True
            Case "3"
                mReadText = True
            Case "4"
                mReadText = True
        End Select

        If mReadText Then
            'ui.variable.disable.repath_int_offs_defau
            oDefaultReplacementRule.ReadOnly = True
            oDefaultInterval.Visible = False
            oDefaultOffset.Visible = False
            oCheckContextFree.ReadOnly = False
            oDefaultDefaultValues.ReadOnly = True
        End If
    End Sub

    ''' <summary>
    ''' Works like the hierarchy handler, plus a "6" case that also locks Variable Is and the
    ''' default values.
    ''' </summary>
    Private Sub ProcessingByValueChangedHandlerHierarchyNode()
        Dim mReadText As Boolean = False
        Select Case oComboVariableProcessingType.Value
            Case "5"
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                oCheckContextFree.ReadOnly = True
            Case "3"
                mReadText = True
            Case "4"
                mReadText = True
            Case "6"
                oDefaultReplacementRule.ReadOnly = True
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                oCheckContextFree.ReadOnly = True
                CType(oComboVariableIs, QDuPropItemComboBoxVariable).ReadOnly = True
                oDefaultDefaultValues.ReadOnly = True
        End Select

        If mReadText Then
            'ui.variable.disable.repath_int_offs_defau
            oDefaultReplacementRule.ReadOnly = True
            oDefaultInterval.Visible = False
            oDefaultOffset.Visible = False
            oCheckContextFree.ReadOnly = False
            oDefaultDefaultValues.ReadOnly = True
        End If

    End Sub

    ''' <summary>
    ''' Adjusts the replacement-path controls to oComboReplaceObject's value. "Q" and "V" relabel
    ''' the source field. "Q" also hides the replace-with, attribute, interval and offset controls
    ''' and locks base settings and personalization. "V" locks the user-input check box. "I" hides
    ''' only the source and start-view controls. Any other value, blank included, hides source,
    ''' replace-with, attribute and start view.
    ''' </summary>
    Private Sub ReplaceObjectValueChangedHandler()
        Select Case oComboReplaceObject.Value
            Case "I"
                oTextReplaceSource.Visible = False
                oUseStartView.Visible = False
            Case "Q" 'replace from a query
                CType(oTextReplaceSource, QDuPropItemBase).Text = QDgGlobal.TextPool("049", "Query")
                oComboReplaceWith.Visible = False
                oComboReplaceAttribute.Visible = False
                oDefaultInterval.Visible = False
                oDefaultOffset.Visible = False
                oDefaultBaseSettings.ReadOnly = True
                oDefaultPersonalization.ReadOnly = True
            Case "V" 'replace from a variable
                CType(oTextReplaceSource, QDuPropItemBase).Text = QDgGlobal.TextPool("161", "Variable")
                oCheckInput.ReadOnly = True
                oUseStartView.Visible = False
            Case Else
                oTextReplaceSource.Visible = False ' no replacement
                oComboReplaceWith.Visible = False
                oComboReplaceAttribute.Visible = False
                oUseStartView.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' For any replace object other than "Q", shows the attribute combo only when replace-with is
    ''' "4" or "6". With "Q", the attribute combo stays hidden as ReplaceObjectValueChangedHandler
    ''' left it.
    ''' </summary>
    Private Sub ReplaceWithValueChangedHandler()
        If (oComboReplaceObject.Value <> "Q") Then
            Select Case oComboReplaceWith.Value
                Case "4"
                    oComboReplaceAttribute.Visible = True
                Case "6"
                    oComboReplaceAttribute.Visible = True
                Case Else
                    oComboReplaceAttribute.Visible = False
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Sets the visibility of currency, unit and the divided-by label by dimension: "W" shows
    ''' currency only, "M" unit only, "P" all three, and "D", "F" and "T" none. Other values, blank
    ''' included, leave these controls as earlier steps set them.
    ''' </summary>
    Private Sub DimensionValueChangedHandler()

        Select Case oComboDimension.Value
            Case "W"
                oComboCurrency.Visible = True
                oComboUnit.Visible = False
                oLabelConstantSelection.Visible = False
            Case "D"
                oComboCurrency.Visible = False
                oComboUnit.Visible = False
                oLabelConstantSelection.Visible = False
            Case "F"
                oComboCurrency.Visible = False
                oComboUnit.Visible = False
                oLabelConstantSelection.Visible = False
            Case "P"
                oComboCurrency.Visible = True
                oComboUnit.Visible = True
                oLabelConstantSelection.Visible = True
            Case "M"
                oComboCurrency.Visible = False
                oComboUnit.Visible = True
                oLabelConstantSelection.Visible = False
            Case "T"
                oComboCurrency.Visible = False
                oComboUnit.Visible = False
                oLabelConstantSelection.Visible = False
        End Select
    End Sub

    ''' <summary>
    ''' Chooses between the default-value tree and the text box. For type "1", represents "T" keeps
    ''' the text box and hides the tree and buttons, while any other value hides the text box. Types
    ''' "4" and "3" hide the tree and buttons. "5", "2" and unlisted types change nothing here.
    ''' </summary>
    Private Sub VariableRepresentsValueChangedHandler()

        Select Case oComboVariableType.Value
            Case "1"
                Select Case oComboVariableRepresents.Value
                    Case "T"
                        oTreeDefaultValues.Visible = False
                        oPanelDefaultButtons.Visible = False
                    Case Else
                        oTextBoxDefaultValue.Visible = False
                End Select
            Case "4"
                oTreeDefaultValues.Visible = False
                oPanelDefaultButtons.Visible = False
            Case "3"
                oTreeDefaultValues.Visible = False
                oPanelDefaultButtons.Visible = False
            Case "5"

            Case "2"

        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Runs on every Changed event of the replace-source field and updates only the first view's
    ''' variable. With replace object "Q", a non-empty name is checked on the server and stored as
    ''' the query reference if it is a query. With "V", the name is looked up as a variable and its
    ''' UID is stored. An empty name clears the fields for the active replace object; other replace
    ''' objects do nothing.
    ''' </summary>
    Private Sub ReplaceSourceValidatingHandler(ByVal iSender As Object, ByVal iE As QDaEventArgs) Handles oTextReplaceSource.Changed
        Dim lTechStatus As String
        Dim lComponentNotFound As Boolean
        Dim lSelectedQuery As QDbQuery
        Dim lVariableChanged As Boolean
        Dim lSelectedVariable As QDbVariable
        Dim lCompID As String
        Dim lGenUniID As String
        Dim lType As String
        Dim lInfocube As String
        Dim lLongText As String
        Dim myError As Integer
        Dim lCurrentVariable As QDbVariable
        Dim lExistingComp As String
        Dim lTechInfoKey As String
        ' Upper-casing means that "abc" and "ABC" look up the same name.
        Dim lReplacementName As String = oTextReplaceSource.Value.ToUpper

        lCompID = ""
        lGenUniID = ""
        lComponentNotFound = False
        lInfocube = ""
        lType = ""
        lLongText = ""
        lTechStatus = ""
        lTechInfoKey = ""
        lExistingComp = ""
        lVariableChanged = False
        lSelectedQuery = Nothing
        lSelectedVariable = Nothing
        lCurrentVariable = Nothing

        If Not CommandContext Is Nothing Then

            ' Any model object that is not a variable is treated as a range, and its Low is used.
            If TypeOf CommandContext.FirstView.ModelObject Is QDbVariable Then
                lCurrentVariable = CType(CommandContext.FirstView.ModelObject, QDbVariable)
            Else
                lCurrentVariable = CType(CType(CommandContext.FirstView.ModelObject, QDbRange).Low, QDbVariable)
            End If

            If Not lCurrentVariable Is Nothing Then
                If oComboReplaceObject.Value = "Q" Then
                    If lReplacementName <> "" Then
                        ' An RfcException from the call is caught and turned into the call-error
                        ' code, so GetServerError handles a failed call and a server-reported
                        ' error the same way.
                        Dim lRfcException As SAP.Connector.RfcException = Nothing
                        Try
                            ' lGenUniID starts empty and is passed in two argument positions; the
                            ' value it holds after the call is the one stored as QueryGenUniId.
                            dramevel.bi.et.Communication.CommunicationFactory.RZX0.rszxComponentExist(
                                    lReplacementName, _
                                    lGenUniID, _
                                    True, _
                                    True, _
                                    True, _
                                    lCompID, _
                                    lGenUniID, _
                                    lComponentNotFound, _
                                    lType, _
                                    lInfocube, _
                                    lLongText, _
                                    myError)
                        Catch ex As SAP.Connector.RfcException
                            lRfcException = ex
                            myError = dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall
                        End Try
                        ' Processing continues only when GetServerError returns True; otherwise
                        ' nothing is stored, cleared or reported here.
                        If QDbMessageManager.GetServerError(myError, lRfcException, 1, "") Then
                            ' The reference is stored only when the server reports the name as a
                            ' query type and lComponentNotFound comes back False. Every other outcome raises
                            ' the R9E error and leaves the query fields unchanged.
                            If Not lComponentNotFound Then
                                If lType = QDgEnum.ToAbap(QDeElementType.Query) Then
                                    lVariableChanged = True
                                    lCurrentVariable.QueryCompId = lReplacementName
                                    lCurrentVariable.QueryInfoCube = lInfocube
                                    lCurrentVariable.QueryGenUniId = lGenUniID
                                Else
                                    QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 10, "R9E", lReplacementName)
                                End If
                            Else
                                QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 10, "R9E", lReplacementName)
                            End If
                        End If
                    Else
                        ' An empty name clears all three query fields without a server call.
                        lCurrentVariable.QueryCompId = ""
                        lCurrentVariable.QueryInfoCube = ""
                        lCurrentVariable.QueryGenUniId = ""
                    End If
                ElseIf oComboReplaceObject.Value = "V" Then
                    If lReplacementName <> "" Then
                        lSelectedVariable = QDbVariable.GetVariableFromName(lReplacementName, "0")
                        If Not lSelectedVariable Is Nothing Then
                            ' A found variable sets ReferenceAction to "01" and ReferenceUID to
                            ' its Uid. A missing one clears both and raises the R9E message with
                            ' 17, where the query branch passes 10.
                            lCurrentVariable.ReferenceAction = "01"
                            lCurrentVariable.ReferenceUID = lSelectedVariable.Uid
                            lVariableChanged = True
                        Else
                            lCurrentVariable.ReferenceAction = ""
                            lCurrentVariable.ReferenceUID = ""
                            QDbMessageManager.Message(QDeAreaType.Nil, QDeMessageType.Error, 17, "R9E", lReplacementName)
                        End If
                    Else
                        lCurrentVariable.ReferenceAction = ""
                        lCurrentVariable.ReferenceUID = ""
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Runs when the personalization field is validated and writes only to the first view's
    ''' variable. An empty name changes nothing. A known variable name sets PersonalizeFrom and
    ''' marks the personalization variable as existing. An unknown name only clears that flag and
    ''' leaves PersonalizeFrom as it was. The Validating event is not cancelled here.
    ''' </summary>
    Private Sub PersonalizationVariableValidatingHandler(ByVal iSender As Object, ByVal iE As System.ComponentModel.CancelEventArgs) Handles oTextPersonalizationVariable.Validating
        Dim lSelectedVariable As QDbVariable
        Dim lCurrentVariable As QDbVariable
        Dim lPersonalizationName As String = oTextPersonalizationVariable.Value.ToUpper
        lSelectedVariable = Nothing
        lCurrentVariable = Nothing

        If Not CommandContext Is Nothing Then
            If TypeOf CommandContext.FirstView.ModelObject Is QDbVariable Then
                lCurrentVariable = CType(CommandContext.FirstView.ModelObject, QDbVariable)
            Else
                lCurrentVariable = CType(CType(CommandContext.FirstView.ModelObject, QDbRange).Low, QDbVariable)
            End If
            If lPersonalizationName <> "" Then
                lSelectedVariable = QDbVariable.GetVariableFromName(lPersonalizationName, "0")
                If Not lSelectedVariable Is Nothing Then
                    lCurrentVariable.PersonalizeFrom.Value = lPersonalizationName
                    lCurrentVariable.ExistPersonalizationVariable = True
                Else
                    lCurrentVariable.ExistPersonalizationVariable = False
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Makes every control that ToDialog's later steps may change visible and editable, and
    ''' re-enables the tree and the divided-by label, so each load starts from the same state
    ''' regardless of the previous variable.
    ''' </summary>
    Private Sub ResetControls()
        oComboVariableType.Visible = True
        CType(oComboVariableType, QDuPropItemComboBoxVariable).ReadOnly = False
        oComboVariableProcessingType.Visible = True
        CType(oComboVariableProcessingType, QDuPropItemComboBoxVariable).ReadOnly = False
        oComboVariableCharacteristic.Visible = True
        CType(oComboVariableCharacteristic, QDuPropItemComboBoxVariable).ReadOnly = False

        oDefaultBaseSettings.Visible = True
        oDefaultBaseSettings.ReadOnly = False
        oComboVariableRepresents.Visible = True
        CType(oComboVariableRepresents, QDuPropItemComboBoxVariable).ReadOnly = False
        oComboVariableIs.Visible = True
        CType(oComboVariableIs, QDuPropItemComboBoxVariable).ReadOnly = False
        oCheckInput.Visible = True
        oCheckInput.ReadOnly = False
        oCheckContextFree.Visible = True
        oCheckContextFree.ReadOnly = False
        oTextInputFieldLength.Visible = True
        oTextInputFieldLength.ReadOnly = False

        oDefaultPersonalization.Visible = True
        oDefaultPersonalization.ReadOnly = False
        oTextPersonalizationVariable.Visible = True
        oTextPersonalizationVariable.ReadOnly = False

        oDefaultReplacementRule.Visible = True
        oDefaultReplacementRule.ReadOnly = False
        oComboReplaceObject.Visible = True
        CType(oComboReplaceObject, QDuPropItemComboBoxVariable).ReadOnly = False
        oTextReplaceSource.Visible = True
        oTextReplaceSource.ReadOnly = False
        oComboReplaceWith.Visible = True
        CType(oComboReplaceWith, QDuPropItemComboBoxVariable).ReadOnly = False
        oComboReplaceAttribute.Visible = True
        CType(oComboReplaceAttribute, QDuPropItemComboBoxVariable).ReadOnly = False
        oCheckAsBoolean.Visible = True
        oUseStartView.ReadOnly = False
        oUseStartView.Visible = True
        oCheckAsBoolean.ReadOnly = False
        oDefaultInterval.Visible = True
        oDefaultInterval.ReadOnly = False
        oDefaultOffset.Visible = True
        oDefaultOffset.ReadOnly = False

        oDefaultDefaultValues.Visible = True
        oDefaultDefaultValues.ReadOnly = False
        oTreeDefaultValues.Visible = True
        oTreeDefaultValues.Enabled = True
        oPanelDefaultButtons.Visible = True
        oTextBoxDefaultValue.Visible = True
        oTextBoxDefaultValue.ReadOnly = False

        oDefaultDimensions.Visible = True
        oDefaultDimensions.ReadOnly = False
        oComboDimension.Visible = True
        CType(oComboDimension, QDuPropItemComboBoxVariable).ReadOnly = False
        oComboCurrency.Visible = True
        oComboCurrency.ReadOnly = False
        oComboUnit.Visible = True
        oComboUnit.ReadOnly = False
        oLabelConstantSelection.Visible = True
        oLabelConstantSelection.Enabled = True
    End Sub

#End Region


    ''' <summary>
    ''' F4 on the replace source opens a picker that matches the replace object. "V" opens a
    ''' single-value, characteristic-value variable picker with maintenance turned off. "Q" opens a
    ''' query picker seeded with the current text. Other values do nothing. The result goes into
    ''' EditText, not directly onto the variable.
    ''' </summary>
    Private Sub mReplaceSourceF4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mReplaceSourceF4.Click
        Dim lCommandMgr As QDbCommandManager = QDgGlobal.CommandManager(Me)
        If oComboReplaceObject.Value = "V" Then
            Dim lCharacteristic As QDmVariable
            Dim lCommand As QDbCommandSelectVariable
            lCommand = CType(lCommandMgr.CommandGet("SelectVariable"), QDbCommandSelectVariable)
            lCharacteristic = QDmMetaBase.MetaVariable
            lCommand.ParameterSelection = QDeParameterSelection.eSingleValue
            lCommand.Characteristic = lCharacteristic
            lCommand.VariableType = QDeVariableType.eCharacteristicValue
            ' do not change the variable
            lCommand.AllowVariableMaintenance = False
            lCommandMgr.DoExecuteCommand(lCommand)
            If Not lCommand.SelectedVariable Is Nothing Then
                oTextReplaceSource.EditText = lCommand.SelectedVariable.Name.Value
            End If
        ElseIf oComboReplaceObject.Value = "Q" Then
            Dim lCommand As QDbCommandSelectQuery
            lCommand = CType(lCommandMgr.CommandGet("SelectQuery"), QDbCommandSelectQuery)
            lCommand.QueryName = oTextReplaceSource.Value
            lCommandMgr.DoExecuteCommand(lCommand)
            ' The query name is written back even when the command left it unchanged.
            oTextReplaceSource.EditText = lCommand.QueryName
        End If
    End Sub

    ''' <summary>
    ''' Uses the same variable picker as the "V" branch of the replace-source F4, whatever the
    ''' replace object is, and puts the chosen name into the personalization field's edit text.
    ''' </summary>
    Private Sub mPersonlizationVarF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mPersonalizationVarF4.Click
        Dim lCharacteristic As QDmVariable
        Dim lCommandMgr As QDbCommandManager = QDgGlobal.CommandManager(Me)

        Dim lCommand As QDbCommandSelectVariable
        lCommand = CType(lCommandMgr.CommandGet("SelectVariable"), QDbCommandSelectVariable)
        lCharacteristic = QDmMetaBase.MetaVariable
        lCommand.ParameterSelection = QDeParameterSelection.eSingleValue
        lCommand.Characteristic = lCharacteristic
        lCommand.VariableType = QDeVariableType.eCharacteristicValue
        ' do not change the variable
        lCommand.AllowVariableMaintenance = False
        lCommandMgr.DoExecuteCommand(lCommand)
        If Not lCommand.SelectedVariable Is Nothing Then
            oTextPersonalizationVariable.EditText = lCommand.SelectedVariable.Name.Value
        End If

    End Sub

    ''' <summary>
    ''' The F4 button is shown only when ToDialog found parameter type "T". Builds a filter-space
    ''' drilldown on the value-set characteristic and sets a view holding its display as the
    ''' command's context, which the value selector uses as its characteristic context.
    ''' </summary>
    Private Sub mValueSetF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mValueSetF4.Click
        Dim lCharacteristic As QDmValueSet
        Dim lCommandMgr As QDbCommandManager = QDgGlobal.CommandManager(Me)
        Dim lCommand As QDbCommandSelectValue
        lCommand = CType(lCommandMgr.CommandGet("SelectValue"), QDbCommandSelectValue)
        lCharacteristic = QDmMetaBase.MetaValueSet

        lCommand.ParameterSelection = QDeParameterSelection.eSingleValue
        lCommand.Characteristic = lCharacteristic

        Dim lDrilldown As New QDbDrilldown(CType(lCharacteristic, QDbCharacteristic), QDeAreaType.FilterSpace)
        Dim lItem As IQDView
        '---
        ' Set command context for SelectCharacteristicValue
        ' - set filter space on characteristic (as context for SelectCharacteristicvalue)
        '---
        Dim lView As New QDcView("")
        lItem = lDrilldown.ToDisplay(QDeAreaType.FilterSpace)
        lView.Add(lItem, False)
        lCommand.SetCommandContext(New QDbCommandContext(QDeAreaType.FilterSpace, lView))
        lCommandMgr.DoExecuteCommand(lCommand)

        ' The text box is changed only when the command reports success and returns a value; the
        ' value's external form is what is written.
        If lCommand.ExecutionResult Then
            If Not lCommand.SelectedValue Is Nothing Then
                oTextBoxDefaultValue.EditText = lCommand.SelectedValue.ExternalValueNC
            End If
        End If


    End Sub

End Class
