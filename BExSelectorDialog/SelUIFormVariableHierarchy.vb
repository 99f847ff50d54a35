' Lets the user pick a hierarchy for the context's selection object, either by name or through a
' variable, plus a version and a key date when the object depends on them. ChangeContext turns the
' context into dependency flags and a list of SelUIHierarchy wrappers. On Load, Init lays out the
' panels from those flags, configures one picker control per option, and restores existing
' Selections into the radio buttons and pickers. Radio CheckedChanged events enable only the
' checked option's picker, and picking a hierarchy name narrows the version picker. OK packs the
' current choices into a single entry of Selections, so SelectorContext must be set before the
' form loads.
Imports dramevel.bi.et.selector.api

Friend Partial Class SelUIFormVariableHierarchy

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region "Members"
    ''' <summary>
    ''' Context supplied by the caller; its SelectionObject drives the layout, the hierarchy list
    ''' and the settings copied into every picker context.
    ''' </summary>
    Private pContext As dramevel.bi.et.selector.api.ISelContext
    ''' <summary>
    ''' In-and-out collection: read on Load to preset the controls, replaced by an empty collection
    ''' there if still Nothing, and cleared and refilled with one entry by FillSelections on OK.
    ''' </summary>
    Private pSelections As dramevel.bi.et.selector.api.ISelFullSelectedValues
    ''' <summary>
    ''' One wrapper per hierarchy of the selection object, rebuilt by ChangeContext; several entries
    ''' may share a Name while differing in version.
    ''' </summary>
    Private pHierarchies As SelUIHierarchies
    Private pHierTimeDependent As Boolean
    Private pHierVersionDependent As Boolean
    Private pHierStructureTimeDependent As Boolean
    ''' <summary>
    ''' True when the object is time dependent or structure-time dependent; together with
    ''' pHierVersionDependent it selects one of four layouts in InitDialogView.
    ''' </summary>
    Private pHierDateDependent As Boolean

    ' Form Layout Data

    Private pFormBufferHeight As Integer = 36
    Private pHierNamePanelHeight As Integer = 80
    Private pHierVersPanelHeight As Integer = 80
    Private pHierDatePanelHeight As Integer = 128
    Private pHierResultPanelHeight As Integer = 24
    ''' <summary>
    ''' Vertical space placed after each stacked panel in InitDialogView; the form height also adds
    ''' pFormBufferHeight once.
    ''' </summary>
    Private pHierPanelGapHeight As Integer = 8

#End Region

#Region "Properties"

#Region "Interface Properties"
    ''' <summary>
    ''' Assigning the same reference does nothing, while a different one rebuilds the flags and
    ''' hierarchy list. The controls are built from this state only in Init at Load, so a context
    ''' set after Load is not reflected on screen.
    ''' </summary>
    Public Property SelectorContext() As dramevel.bi.et.selector.api.ISelContext

        Get
            Return pContext
        End Get
        Set(ByVal Value As dramevel.bi.et.selector.api.ISelContext)
            If pContext Is Value Then Exit Property
            ChangeContext(Value)
        End Set

    End Property
    ''' <summary>
    ''' The setter keeps the caller's reference, and FillSelections clears and refills that same
    ''' collection, so the caller's object receives the result.
    ''' </summary>
    Public Property Selections() As dramevel.bi.et.selector.api.ISelFullSelectedValues
        Get
            Return pSelections
        End Get
        Set(ByVal Value As dramevel.bi.et.selector.api.ISelFullSelectedValues)
            pSelections = Value
        End Set
    End Property
#End Region

#End Region

#Region "Methods"
    ''' <summary>
    ''' The order matters: layout first, then the picker contexts, and InitDefaultSelections last,
    ''' because it writes into the combo and pickers that the earlier steps have filled and
    ''' configured.
    ''' </summary>
    Private Sub Init()
        InitTexts()
        InitDialogView()
        InitHierNameList()
        InitHierNameVarList()
        InitHierVersList()
        InitHierVersVarList()
        InitHierDateVarList()
        InitTempHierList()
        InitDefaultSelections()
    End Sub

    Private Sub InitTexts()
        Me.lblHierSelection.Text = SELTexts.ChooseHierarchy
        Me.lblHierDateSelection.Text = SELTexts.ChooseHierarchyDate
        Me.lblHierVersionSelection.Text = SELTexts.ChooseHierarchyVersion

        Me.rdbHierarchyName.Text = SELTexts.HierarchyName
        Me.rdbHierVariable.Text = SELTexts.HierarchyVariables
        Me.rdbHierVersion.Text = SELTexts.HierVersion
        Me.rdbHierVersionVar.Text = SELTexts.HierVersionVariables
        Me.rdbDefaultKeyDate.Text = SELTexts.HierDefaultDate
        Me.rdbHierDate.Text = SELTexts.HierDate
        Me.rdbHierDateVariable.Text = SELTexts.HierDateVariables
        Me.rdbTemporaryHier.Text = SELTexts.HierTemporaryJoin

    End Sub

    ''' <summary>
    ''' Presets the radio buttons and pickers from pSelections. This is the reverse of
    ''' FillSelections: each stored flag chooses a radio button, and each variable value is
    ''' rewrapped as a one-value collection for its picker.
    ''' </summary>
    Private Sub InitDefaultSelections()

        Dim qDummy As ISelFullSelectedValues = New SelSelectedValues(SelSelectedValues.C_NULL)

        ' Name, version and default key date are checked first, and the enabled states are set
        ' directly. An entry that lacks one of the flags therefore keeps these defaults.
        Me.rdbHierarchyName.Checked = True
        OnHierVariableChecked()
        Me.rdbHierVersion.Checked = True
        OnHierVersVarChecked()
        Me.rdbDefaultKeyDate.Checked = True
        OnHierDateChecked()
        OnHierDateVarChecked()
        OnHierTemporaryJoinChecked()

        ' With no incoming selections, an empty collection is created so that FillSelections can
        ' add to it later, and every picker is cleared.
        If Me.pSelections Is Nothing Then
            pSelections = New dramevel.bi.et.selector.api.SelSelectedValues(SelSelectedValues.C_NULL)
            Me.cmbHierName.Text = String.Empty
            Me.vhpHierVariables.Selections = Nothing
            Me.vhpHierDateVariable.Selections = Nothing
            Me.vhpHierVersionVariable.Selections = Nothing
            Me.vhpHierVersion.Selections = Nothing
            Me.vhpTempHier.Selections = Nothing

        Else
            ' Each entry re-applies its choices to the same controls, so with several entries the
            ' last one wins.
            For Each qFullSelVal As ISelFullSelectedValue In Me.pSelections

                Select Case qFullSelVal.HierNameFlag
                    Case SELTLowHighFlag.Low
                        Me.rdbHierarchyName.Checked = True
                        OnHierVariableChecked()
                        SelectHierName(qFullSelVal.HierName)
                    ' The stored name becomes both the internal and external key of a single
                    ' value, with HierText as its text. Its InfoObjectName is the selection
                    ' object's TechName, matching the context given to the variable picker in
                    ' InitHierNameVarList.
                    Case SELTLowHighFlag.LowVariable
                        Me.rdbHierVariable.Checked = True
                        Dim qSingleSel As ISelFullSelectedValue
                        qDummy = New SelSelectedValues(SelSelectedValues.C_NULL)
                        qSingleSel = New SelSelectedValue
                        qSingleSel.InfoObjectName = pContext.SelectionObject.TechName
                        qSingleSel.LowFlag = SELTLowHighFlag.Low
                        qSingleSel.ValueLowInt = qFullSelVal.HierName
                        qSingleSel.ValueLowExt = qFullSelVal.HierName
                        qSingleSel.ValueLowText = qFullSelVal.HierText
                        qDummy.Add(qSingleSel)
                        Me.vhpHierVariables.Selections = qDummy
                    Case Else
                        'cannot be
                End Select

                Select Case qFullSelVal.HierVersionFlag
                    Case SELTLowHighFlag.Low
                        Me.rdbHierVersion.Checked = True
                        OnHierVersVarChecked()
                    ' The version variable is rebuilt the same way on the C_VARDIM_HIER_VERS
                    ' object. HierVersion fills the internal key, external key and text alike.
                    Case SELTLowHighFlag.LowVariable
                        Me.rdbHierVersionVar.Checked = True
                        Dim qSingleSel As ISelFullSelectedValue
                        qDummy = New SelSelectedValues(SelSelectedValues.C_NULL)
                        qSingleSel = New SelSelectedValue
                        qSingleSel.InfoObjectName = SELConst.C_VARDIM_HIER_VERS
                        qSingleSel.LowFlag = SELTLowHighFlag.Low
                        qSingleSel.ValueLowInt = qFullSelVal.HierVersion
                        qSingleSel.ValueLowExt = qFullSelVal.HierVersion
                        qSingleSel.ValueLowText = qFullSelVal.HierVersion
                        qDummy.Add(qSingleSel)
                        Me.vhpHierVersionVariable.Selections = qDummy
                    Case Else
                        'cannot be
                End Select

                Select Case qFullSelVal.HierDateToFlag
                    Case SELTLowHighFlag.Low
                        ' FillSelections stores the default key date as an empty HierDateTo. Any
                        ' other value is a fixed date, converted back with SELConvert.ToDate.
                        If qFullSelVal.HierDateTo = "" Then
                            Me.rdbDefaultKeyDate.Checked = True
                            OnHierDateChecked()
                        Else
                            Me.rdbHierDate.Checked = True
                            Me.vhpHierDate.Value = SELConvert.ToDate(qFullSelVal.HierDateTo)
                            OnHierDefaultKeyDateChecked()
                        End If
                        OnHierDateVarChecked()
                        OnHierTemporaryJoinChecked()
                    ' No text is stored for a date variable, so its picker entry gets the
                    ' C_NOTIMPLEMENTED constant as text.
                    Case SELTLowHighFlag.LowVariable
                        Me.rdbHierDateVariable.Checked = True
                        OnHierDateChecked()
                        Dim qSingleSel As ISelFullSelectedValue
                        qDummy = New SelSelectedValues(SelSelectedValues.C_NULL)
                        qSingleSel = New SelSelectedValue
                        qSingleSel.InfoObjectName = SELConst.C_VARDIM_DATE
                        qSingleSel.LowFlag = SELTLowHighFlag.Low
                        qSingleSel.ValueLowInt = qFullSelVal.HierDateTo
                        qSingleSel.ValueLowExt = qFullSelVal.HierDateTo
                        qSingleSel.ValueLowText = SELConst.C_NOTIMPLEMENTED
                        qDummy.Add(qSingleSel)
                        Me.vhpHierDateVariable.Selections = qDummy
                    Case Else
                        'cannot be
                End Select

                ' The temporary hierarchy is restored independently of HierDateToFlag, because
                ' FillSelections does not set that flag when this option is chosen.
                If qFullSelVal.TempHierFlag = SELTLowHighFlag.Low Then
                    Me.rdbTemporaryHier.Checked = True
                    OnHierDateChecked()
                    OnHierDefaultKeyDateChecked()
                    OnHierDateVarChecked()
                    Dim qSingleSel As ISelFullSelectedValue
                    qDummy = New SelSelectedValues(SelSelectedValues.C_NULL)
                    qSingleSel = New SelSelectedValue
                    qSingleSel.InfoObjectName = pContext.SelectionObject.TechName
                    qSingleSel.LowFlag = SELTLowHighFlag.Low
                    qSingleSel.ValueLowInt = qFullSelVal.TempHierValue
                    qSingleSel.ValueLowExt = qFullSelVal.TempHierValue
                    qSingleSel.ValueLowText = qFullSelVal.TempHierValue
                    qDummy.Add(qSingleSel)
                    Me.vhpTempHier.Selections = qDummy
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Clears or creates the list, so pHierarchies is never Nothing after the first call, even for
    ''' a null context. A null context returns early and leaves the three dependency flags at their
    ''' previous values.
    ''' </summary>
    Private Sub ChangeContext(ByVal iContext As dramevel.bi.et.selector.api.ISelContext)

        Me.pContext = iContext
        If Not pHierarchies Is Nothing Then
            pHierarchies.Clear()
        Else
            pHierarchies = New SelUIHierarchies
        End If
        If Me.pContext Is Nothing Then Exit Sub

        Me.pHierTimeDependent = pContext.SelectionObject.IsTimeDependent
        Me.pHierVersionDependent = pContext.SelectionObject.IsVersionDependent
        Me.pHierStructureTimeDependent = pContext.SelectionObject.IsStructureTimeDependent

        ' Example: time dependent False and structure-time dependent True give True here, so the
        ' date panel is shown.
        pHierDateDependent = (Me.pHierTimeDependent Or Me.pHierStructureTimeDependent)
        ' One SelUIHierarchy per API hierarchy, each also given the selection object.
        For Each qApiHierarchy As ISelHierarchy In Me.pContext.SelectionObject.Hierarchies
            Dim qNewHierarchy As New SelUIHierarchy(qApiHierarchy, pContext.SelectionObject)
            Me.pHierarchies.Add(qNewHierarchy)
        Next

    End Sub

    ''' <summary>
    ''' Each entry is keyed by the hierarchy Name and shows FullHierarchy.TechName. Only the first
    ''' hierarchy per Name gets an entry; for example, two hierarchies named H with versions 001 and
    ''' 002 give one entry, and OnHierNameChanged later gathers both versions.
    ''' </summary>
    Private Sub InitHierNameList()

        Me.cmbHierName.Items.Clear()
        For Each qHierarchy As SelUIHierarchy In Me.pHierarchies

            Dim qCBEntry As New SelComboBoxEntry
            With qCBEntry
                .Key = qHierarchy.Name
                .Text = qHierarchy.FullHierarchy.TechName
                .Value = qHierarchy
            End With
            If Not IsHierNamePresent(qCBEntry.Key) Then
                Me.cmbHierName.Items.Add(qCBEntry)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Linear scan over the combo items, so filling the list is quadratic in the number of
    ''' hierarchies.
    ''' </summary>
    Private Function IsHierNamePresent(ByVal iHierName As String) As Boolean

        For Each qCBEntry As SelComboBoxEntry In Me.cmbHierName.Items
            If qCBEntry.Key = iHierName Then Return True
        Next
        Return False

    End Function

    ''' <summary>
    ''' Selects the entry whose Key matches and leaves the selection unchanged when none matches.
    ''' Setting SelectedItem raises SelectedIndexChanged, which re-filters the version picker.
    ''' </summary>
    Private Function SelectHierName(ByVal iHierName As String) As Boolean

        For Each qCBEntry As SelComboBoxEntry In Me.cmbHierName.Items
            If qCBEntry.Key = iHierName Then
                Me.cmbHierName.SelectedItem = qCBEntry
            End If
        Next
        Return False

    End Function

    ''' <summary>
    ''' Builds a variables-only picker on the selection object. It shares the variable editor, value
    ''' source and execution mode of the caller's context, so the variables come from the same
    ''' source, and history, favourites and settings are switched off.
    ''' </summary>
    Private Sub InitHierNameVarList()
        Me.vhpHierVariables.SelectorContext = dramevel.bi.et.selector.api.SELContextFactory.GetDefaultContext( _
            dramevel.bi.et.selector.api.SELTCaller.Hierarchy_Name, _
            Me.pContext.SelectionObject.TechName)
        Me.vhpHierVariables.SelectorContext.SelectionObject.MetaDataLoaded = True
        Me.vhpHierVariables.SelectorContext.SelectionObject.AllowHistory = False
        Me.vhpHierVariables.SelectorContext.SelectionObject.AllowFavourites = False
        Me.vhpHierVariables.SelectorContext.SelectionObject.AllowSettings = False
        Me.vhpHierVariables.SelectorContext.SelectionObject.AllowValues = False
        Me.vhpHierVariables.SelectorContext.SelectionObject.AllowVariables = True
        Me.vhpHierVariables.SelectorContext.SelectionObject.VariableEditor = Me.pContext.SelectionObject.VariableEditor
        Me.vhpHierVariables.SelectorContext.ValueSource = Me.pContext.ValueSource
        Me.vhpHierVariables.SelectorContext.ExecutionMode = pContext.ExecutionMode
        Me.vhpHierVariables.SelectorContext.SelectionObject.VariableType = SELTVariableType.VariablesForHierNodeVariables
    End Sub

    ''' <summary>
    ''' Passing Nothing, as Init does, leaves the versions unrestricted. OnHierNameChanged calls
    ''' this again with conditions, and the previous selection is cleared first so that no stale
    ''' version survives the context swap.
    ''' </summary>
    Private Sub InitHierVersList(Optional ByVal iSelConditions As dramevel.bi.et.selector.api.ISelSelectionConditions = Nothing)
        If Not Me.vhpHierVersion Is Nothing Then
            Me.vhpHierVersion.Selections = Nothing
        End If
        Me.vhpHierVersion.SelectorContext = dramevel.bi.et.selector.api.SELContextFactory.GetDefaultContext( _
                dramevel.bi.et.selector.api.SELTCaller.Hierarchy_Version, _
                "0HIER_VERS")
        Me.vhpHierVersion.SelectorContext.SelectionObject.AllowHistory = False
        Me.vhpHierVersion.SelectorContext.SelectionObject.AllowFavourites = False
        Me.vhpHierVersion.SelectorContext.SelectionObject.AllowSettings = False
        Me.vhpHierVersion.SelectorContext.ValueSource = pContext.ValueSource
        Me.vhpHierVersion.SelectorContext.ExecutionMode = pContext.ExecutionMode
        Me.vhpHierVersion.SelectorContext.SelectionObject.SelectionConditions = iSelConditions
    End Sub

    ''' <summary>
    ''' Same pattern as the name-variable picker, but on the C_VARDIM_HIER_VERS object with
    ''' VariablesForHierarchyVariables.
    ''' </summary>
    Private Sub InitHierVersVarList()
        Me.vhpHierVersionVariable.SelectorContext = dramevel.bi.et.selector.api.SELContextFactory.GetDefaultContext( _
                dramevel.bi.et.selector.api.SELTCaller.Hierarchy_Version, _
                dramevel.bi.et.selector.api.SELConst.C_VARDIM_HIER_VERS)
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.MetaDataLoaded = True
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.AllowHistory = False
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.AllowFavourites = False
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.AllowSettings = False
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.AllowValues = False
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.AllowVariables = True
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.VariableType = SELTVariableType.VariablesForHierarchyVariables
        Me.vhpHierVersionVariable.SelectorContext.SelectionObject.VariableEditor = Me.pContext.SelectionObject.VariableEditor
        Me.vhpHierVersionVariable.SelectorContext.ValueSource = Me.pContext.ValueSource
        Me.vhpHierVersionVariable.SelectorContext.ExecutionMode = pContext.ExecutionMode
    End Sub

    ''' <summary>
    ''' Unlike the other pickers, this one offers values with value help and no variables. It reads
    ''' them from a new SelTempHierMetaData instead of the parent's value source, and the context is
    ''' fully configured before it is handed to the picker.
    ''' </summary>
    Private Sub InitTempHierList()
        Dim qSelContext As ISelContext = dramevel.bi.et.selector.api.SELContextFactory.GetDefaultContext( _
            dramevel.bi.et.selector.api.SELTCaller.Hierarchy_Name, _
            Me.pContext.SelectionObject.TechName)
        qSelContext.SelectionObject.MetaDataLoaded = True
        qSelContext.SelectionObject.AllowHistory = False
        qSelContext.SelectionObject.AllowFavourites = False
        qSelContext.SelectionObject.AllowSettings = False
        qSelContext.SelectionObject.AllowValues = True
        qSelContext.SelectionObject.AllowVariables = False
        qSelContext.SelectionObject.AllowValueHelp = True
        qSelContext.ValueSource = New SelTempHierMetaData
        Me.vhpTempHier.SelectorContext = qSelContext
        Me.vhpTempHier.SelectorContext.ExecutionMode = pContext.ExecutionMode
    End Sub

    ''' <summary>
    ''' Built like the version-variable picker, but on the C_VARDIM_DATE object.
    ''' </summary>
    Private Sub InitHierDateVarList()
        Me.vhpHierDateVariable.SelectorContext = dramevel.bi.et.selector.api.SELContextFactory.GetDefaultContext( _
                dramevel.bi.et.selector.api.SELTCaller.Hierarchy_Version, _
                dramevel.bi.et.selector.api.SELConst.C_VARDIM_DATE)
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.MetaDataLoaded = True
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.AllowHistory = False
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.AllowFavourites = False
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.AllowSettings = False
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.AllowValues = False
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.AllowVariables = True
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.VariableType = SELTVariableType.VariablesForHierarchyVariables
        Me.vhpHierDateVariable.SelectorContext.SelectionObject.VariableEditor = Me.pContext.SelectionObject.VariableEditor
        Me.vhpHierDateVariable.SelectorContext.ValueSource = Me.pContext.ValueSource
        Me.vhpHierDateVariable.SelectorContext.ExecutionMode = pContext.ExecutionMode
    End Sub

    Private Sub InitHierDateList()
    End Sub

    ''' <summary>
    ''' Shows the panels the flags call for, stacks them from the top with a gap after each, and
    ''' sizes the form to fit. The temporary-hierarchy option is visible only in the branches that
    ''' show the date panel, and only if the object allows temporary joins.
    ''' </summary>
    Private Sub InitDialogView()

        ' Example with a name panel of 80, a date panel of 128 and a result panel of 24: Height =
        ' 80+8+128+8+24+36 = 284, the date panel Top is 88 and the result Top is 88+128+8 = 224.
        If pHierDateDependent And Not pHierVersionDependent Then
            Me.pnlHierVersionSelector.Visible = False
            Me.pnlHierDateSelector.Visible = True
            Me.Height = pnlHierNameSelector.Height + pHierPanelGapHeight + _
                        pnlHierDateSelector.Height + pHierPanelGapHeight + _
                        pnlDialogResult.Height + pFormBufferHeight
            Me.pnlHierNameSelector.Top = 0
            Me.pnlHierDateSelector.Top = pnlHierNameSelector.Height + pHierPanelGapHeight
            Me.pnlDialogResult.Top = pnlHierDateSelector.Top + pnlHierDateSelector.Height + pHierPanelGapHeight
            Me.rdbTemporaryHier.Visible = Me.pContext.SelectionObject.IsTempHierJoinAllowed
            Me.vhpTempHier.Visible = Me.pContext.SelectionObject.IsTempHierJoinAllowed
        ElseIf pHierVersionDependent AndAlso pHierDateDependent Then
            Me.pnlHierVersionSelector.Visible = True
            Me.pnlHierDateSelector.Visible = True
            Me.Height = pnlHierNameSelector.Height + pHierPanelGapHeight + _
                        pnlHierVersionSelector.Height + pHierPanelGapHeight + _
                        pnlHierDateSelector.Height + pHierPanelGapHeight + _
                        pnlDialogResult.Height + pFormBufferHeight
            Me.pnlHierNameSelector.Top = 0
            Me.pnlHierDateSelector.Top = pnlHierNameSelector.Height + pHierPanelGapHeight + _
                        pnlHierVersionSelector.Height + pHierPanelGapHeight
            Me.pnlDialogResult.Top = pnlHierDateSelector.Top + pnlHierDateSelector.Height + pHierPanelGapHeight
            Me.rdbTemporaryHier.Visible = Me.pContext.SelectionObject.IsTempHierJoinAllowed
            Me.vhpTempHier.Visible = Me.pContext.SelectionObject.IsTempHierJoinAllowed
        ElseIf Me.pHierVersionDependent And Not Me.pHierDateDependent Then
            Me.pnlHierVersionSelector.Visible = True
            Me.pnlHierDateSelector.Visible = False
            Me.Height = pnlHierNameSelector.Height + pHierPanelGapHeight + _
                        pnlHierVersionSelector.Height + pHierPanelGapHeight + _
                        pnlDialogResult.Height + pFormBufferHeight
            Me.pnlHierNameSelector.Top = 0
            Me.pnlHierVersionSelector.Top = pnlHierNameSelector.Height + pHierPanelGapHeight
            Me.pnlDialogResult.Top = pnlHierVersionSelector.Top + pnlHierVersionSelector.Height + pHierPanelGapHeight
            Me.rdbTemporaryHier.Visible = False
            Me.vhpTempHier.Visible = False
        ElseIf Not Me.pHierDateDependent AndAlso Not Me.pHierVersionDependent Then
            Me.pnlHierVersionSelector.Visible = False
            Me.pnlHierDateSelector.Visible = False
            Me.Height = pnlHierNameSelector.Height + pHierPanelGapHeight + _
                        pnlDialogResult.Height + pFormBufferHeight
            Me.pnlHierNameSelector.Top = 0
            Me.pnlDialogResult.Top = pnlHierNameSelector.Top + pnlHierNameSelector.Height + pHierPanelGapHeight
            Me.rdbTemporaryHier.Visible = False
            Me.vhpTempHier.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Builds one entry from the visible panels only, so hidden version or date panels contribute
    ''' nothing. It relies on pSelections being non-null, which InitDefaultSelections ensures on
    ''' Load.
    ''' </summary>
    Private Sub FillSelections()
        Dim qSelVal As ISelFullSelectedValue = New SelSelectedValue()

        If Not pSelections Is Nothing Then
            pSelections.Clear()
        End If

        ' Choosing by name needs a selected combo item; its Key (the hierarchy Name) is stored
        ' with flag Low.
        If Me.rdbHierarchyName.Checked Then
            Dim qCBEntry As SelComboBoxEntry = Me.cmbHierName.SelectedItem
            qSelVal.LowFlag = SELTLowHighFlag.Undefined
            qSelVal.HierNameFlag = SELTLowHighFlag.Low
            qSelVal.HierName = qCBEntry.Key
        Else
            ' The variable's internal key and text become HierName and HierText with flag
            ' LowVariable, which is what InitDefaultSelections unpacks.
            Dim qLowSel As ISelFullSelectedValue = GetSingleSelectedValue(Me.vhpHierVariables.Selections)
            If Not qLowSel Is Nothing Then
                qSelVal.LowFlag = SELTLowHighFlag.Undefined
                qSelVal.HierNameFlag = SELTLowHighFlag.LowVariable
                qSelVal.HierName = qLowSel.ValueLowInt
                qSelVal.HierText = qLowSel.ValueLowText
            Else
                'Not Possible
            End If
        End If
        If Me.pnlHierVersionSelector.Visible Then
            If Me.rdbHierVersion.Checked Then
                Dim qLowSel As ISelFullSelectedValue = _
                    GetSingleSelectedValue(Me.vhpHierVersion.Selections)
                If Not qLowSel Is Nothing Then
                    qSelVal.HierVersionFlag = SELTLowHighFlag.Low
                    qSelVal.HierVersion = qLowSel.ValueLowExt
                    qSelVal.HierVersion = qLowSel.ValueLowInt
                Else
                    'Not Possible
                End If
            Else
                ' A version variable stores the variable's internal key in HierVersion with flag
                ' LowVariable.
                Dim qLowSel As ISelFullSelectedValue = _
                GetSingleSelectedValue(Me.vhpHierVersionVariable.Selections)
                If Not qLowSel Is Nothing Then
                    qSelVal.HierVersionFlag = SELTLowHighFlag.LowVariable
                    qSelVal.HierVersion = qLowSel.ValueLowInt
                Else
                    'Not Possible
                End If
            End If
        End If

        If Me.pnlHierDateSelector.Visible Then
            ' The default key date is encoded as an empty HierDateTo with flag Low. A fixed date
            ' is converted with SELConvert.ToAbap and read back with SELConvert.ToDate.
            If Me.rdbDefaultKeyDate.Checked Then
                qSelVal.HierDateToFlag = SELTLowHighFlag.Low
                qSelVal.HierDateTo = ""
            ElseIf Me.rdbHierDate.Checked Then
                qSelVal.HierDateToFlag = SELTLowHighFlag.Low
                qSelVal.HierDateTo = SELConvert.ToAbap(vhpHierDate.Value)
            Else
                ' The remaining choice is either the temporary hierarchy or a date variable. The
                ' temporary hierarchy is stored in TempHierValue with TempHierFlag Low and leaves
                ' HierDateToFlag untouched.
                If Me.rdbTemporaryHier.Checked Then
                    Dim qLowSel As ISelFullSelectedValue = _
                    GetSingleSelectedValue(Me.vhpTempHier.Selections)
                    If Not qLowSel Is Nothing Then
                        qSelVal.TempHierFlag = SELTLowHighFlag.Low
                        qSelVal.TempHierValue = qLowSel.ValueLowInt
                    Else
                        'Not Possible
                    End If
                Else
                    Dim qLowSel As ISelFullSelectedValue = _
                    GetSingleSelectedValue(Me.vhpHierDateVariable.Selections)
                    If Not qLowSel Is Nothing Then
                        qSelVal.HierDateToFlag = SELTLowHighFlag.LowVariable
                        qSelVal.HierDateTo = qLowSel.ValueLowInt
                    Else
                        'not possible
                    End If
                End If
            End If
        End If

        ' Because the collection was cleared above, each OK click leaves exactly one entry in it.
        pSelections.Add(qSelVal)

    End Sub

    ''' <summary>
    ''' Returns the first entry, or Nothing when the collection is missing or empty; any further
    ''' entries are ignored.
    ''' </summary>
    Private Function GetSingleSelectedValue(ByVal iSelections As ISelFullSelectedValues) As ISelFullSelectedValue
        If iSelections Is Nothing Then Return Nothing
        If iSelections.Count < 1 Then Return Nothing
        Return iSelections(0)
    End Function
#End Region

#Region "Form Events"

    ''' <summary>
    ''' OK copies the control state into Selections through FillSelections.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        OnOkClick()

    End Sub

    ''' <summary>
    ''' Closes without calling FillSelections, so Selections keeps what the caller passed in, or the
    ''' empty collection created on Load.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Init runs here, so SelectorContext, and Selections if it should be preset, must be assigned
    ''' before the form is shown.
    ''' </summary>
    Private Sub SelUIFormVariableHierarchy_Load(ByVal iSender As Object, ByVal iEvents As System.EventArgs) Handles MyBase.Load

        Init()

    End Sub

    ''' <summary>
    ''' CheckedChanged fires for both the radio being checked and the one being unchecked, so the
    ''' old option's control is disabled as the new one is enabled.
    ''' </summary>
    Private Sub rdbHierarchyName_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierarchyName.CheckedChanged

        OnHierNameChecked()

    End Sub

    Private Sub rdbHierVariable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierVariable.CheckedChanged

        OnHierVariableChecked()

    End Sub

    Private Sub rdbHierVersion_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierVersion.CheckedChanged

        OnHierVersionChecked()

    End Sub

    Private Sub rdbHierVersionVar_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierVersionVar.CheckedChanged

        OnHierVersVarChecked()

    End Sub

    Private Sub rdbDefaultKeyDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbDefaultKeyDate.CheckedChanged

        OnHierDefaultKeyDateChecked()

    End Sub

    Private Sub rdbHierDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierDate.CheckedChanged

        OnHierDateChecked()

    End Sub

    Private Sub rdbTemporaryHier_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbTemporaryHier.CheckedChanged

        OnHierTemporaryJoinChecked()

    End Sub

    Private Sub rdbHierDateVariable_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHierDateVariable.CheckedChanged

        OnHierDateVarChecked()

    End Sub

    ''' <summary>
    ''' Each handler below enables exactly one control, from the state of its own radio button.
    ''' </summary>
    Private Sub OnHierNameChecked()

        Me.cmbHierName.Enabled = Me.rdbHierarchyName.Checked

    End Sub

    Private Sub OnHierVariableChecked()

        Me.vhpHierVariables.Enabled = Me.rdbHierVariable.Checked

    End Sub

    Private Sub OnHierVersionChecked()

        Me.vhpHierVersion.Enabled = Me.rdbHierVersion.Checked

    End Sub

    Private Sub OnHierVersVarChecked()

        Me.vhpHierVersionVariable.Enabled = Me.rdbHierVersionVar.Checked

    End Sub

    Private Sub OnHierDateChecked()

        Me.vhpHierDate.Enabled = Me.rdbHierDate.Checked

    End Sub

    Private Sub OnHierDateVarChecked()

        Me.vhpHierDateVariable.Enabled = Me.rdbHierDateVariable.Checked

    End Sub

    Private Sub OnHierDefaultKeyDateChecked()


    End Sub

    Private Sub OnHierTemporaryJoinChecked()

        Me.vhpTempHier.Enabled = Me.rdbTemporaryHier.Checked

    End Sub

    ''' <summary>
    ''' This also fires when SelectHierName sets SelectedItem during Init.
    ''' </summary>
    Private Sub cmbHierName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbHierName.SelectedIndexChanged


        OnHierNameChanged()

    End Sub

    ''' <summary>
    ''' Only version-dependent objects narrow the version picker. For every hierarchy sharing the
    ''' selected Name, an EQ-including condition on 0HIER_VERS with its Version as internal key is
    ''' added, and the version picker is rebuilt with these conditions.
    ''' </summary>
    Private Sub OnHierNameChanged()

        If Not Me.pHierVersionDependent Then Exit Sub

        Dim qCurEntry As SelComboBoxEntry = Me.cmbHierName.SelectedItem
        Dim qSelConds As dramevel.bi.et.selector.api.ISelSelectionConditions = _
            New dramevel.bi.et.selector.api.SelSelectionConditions("dummy")

        For Each qHier As SelUIHierarchy In Me.pHierarchies
            ' Example: hierarchies named H with versions 001 and 002 produce two conditions, so
            ' the version picker offers just those two.
            If qHier.Name = qCurEntry.Key Then
                Dim qSelCond As dramevel.bi.et.selector.api.ISelSelectionCondition = _
                    New dramevel.bi.et.selector.api.SelSelectionCondition
                qSelCond.LowValue = qHier.Version
                qSelCond.ObjName = "0HIER_VERS"
                qSelCond.Operator = SELTOperatorType.EQ
                qSelCond.Sign = SELTSignType.Including
                qSelCond.PresentationFormat = SELTPresFormat.ByInternalKey
                ' Conditions with a duplicate Key are skipped, so repeated versions are added
                ' once.
                If Not qSelConds.Contains(qSelCond.Key) Then
                    qSelConds.Add(qSelCond)
                End If
            End If
        Next
        InitHierVersList(qSelConds)
    End Sub

    ''' <summary>
    ''' Only fills Selections from the controls; the OK button calls this.
    ''' </summary>
    Private Sub OnOkClick()

        FillSelections()

    End Sub
#End Region

End Class
