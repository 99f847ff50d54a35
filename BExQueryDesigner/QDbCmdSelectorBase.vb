' Drives the selector dialog for one characteristic and provides a hierarchy-picking variant.
' QDbCommandSelectorBase.ExecuteCommand builds a selector context, using hierarchy date keys when
' the Hierarchy is active. It lets SetContext configure that context, clears its selections, lets
' SetValues pre-fill them and then shows the dialog. Only when no server error is reported and the
' user confirms does it record undo state on pElement and pass the chosen entries to GetValues.
' QDbCommandSelectHierarchyForVar derives from a separate hierarchy command and overrides hooks
' with the same names to translate between drilldown selection-line ranges and selector hierarchy
' entries.
Imports dramevel.bi.et.selector
Imports SAP.Connector
Imports dramevel.bi.et.selector.api
Imports dramevel.bi.et.selector.BExSelectorDialog

#Region "QDbCommandSelectorBase"

Friend Class QDbCommandSelectorBase
    Inherits QDbCommandBase

#Region "Members"

    ''' <summary>
    ''' Created fresh at the start of each ExecuteCommand and set back to Nothing before it returns,
    ''' so it refers to a dialog only while a selection is running.
    ''' </summary>
    Protected pSelector As SelUIDialog
    Protected pCharacteristic As QDbCharacteristic
    ''' <summary>
    ''' Receives the element's state through pElement.ToUndo just before the selected values are
    ''' applied; Undo replays it from its RootElement and passes pRedoBuffer along to be filled.
    ''' </summary>
    Protected pUndoBuffer As QDbUndoRedoBuffer
    Protected pRedoBuffer As QDbUndoRedoBuffer
    ''' <summary>
    ''' pWithValues and pWithVariables are copied into AllowValues and AllowVariables by SetContext
    ''' each time a context is built, so changes take effect on the next execution.
    ''' </summary>
    Protected pWithValues As Boolean
    Protected pWithVariables As Boolean
    ''' <summary>
    ''' Chooses the multiplicity preset in SetContext; Init resets it to SelectionOption, which
    ''' falls into the Case Else branch there.
    ''' </summary>
    Protected pParameterSelection As api.QDeParameterSelection
    ''' <summary>
    ''' Must be set before ExecuteCommand runs, because its IsHierarchy is read there and in
    ''' SetContext without a Nothing check.
    ''' </summary>
    Protected pHierarchy As QDsHierarchy
    ''' <summary>
    ''' True after either constructor; when False, ExecuteCommand forces the hierarchy active and
    ''' pins the variable type to Hierarchy.
    ''' </summary>
    Protected pHierarchyChangeable As Boolean
    Protected pF4QueryDesign As String
    ''' <summary>
    ''' Assigning CustomSelectorType also sets pIsCustomSelectorType to True; the getter returns
    ''' pCustomSelectorType whether or not the flag is set.
    ''' </summary>
    Protected pCustomSelectorType As api.SELTSelectorType
    Protected pIsCustomSelectorType As Boolean

#End Region

#Region "Overrides of QDbCommandBase"

    ''' <summary>
    ''' Forwards a fixed command name and the Edit icon, with no text key and no default text.
    ''' </summary>
    Protected Overrides Sub Init()
        Init("SelectorBase", QDgConstants.IconId.Edit, "", "")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, _
                                 ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Marks the command as synchronous and state-changing, and resets parameter selection to
        ' SelectionOption each time Init runs.
        pIsAsync = False
        pIsChanging = True
        pParameterSelection = api.QDeParameterSelection.SelectionOption
    End Sub

#End Region

#Region "Constructors"

    '******************************************************************
    '* Constructor
    '******************************************************************
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        ' Both constructors start with the hierarchy changeable, so a fixed hierarchy has to be
        ' requested through HierarchyChangeable after construction.
        pHierarchyChangeable = True
    End Sub

    '******************************************************************
    '* Constructor
    '******************************************************************
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        pHierarchyChangeable = True
    End Sub

#End Region

#Region "Properties"

    '******************************************************************
    '* Flag to determine if values should be displayed and
    '* selectable.
    '******************************************************************
    Public Property WithValues() As Boolean
        Get
            Return pWithValues
        End Get
        Set(ByVal Value As Boolean)
            pWithValues = Value
        End Set
    End Property

    '******************************************************************
    '* Flag to determine if variables should be displayed.
    '******************************************************************
    Public Property WithVariables() As Boolean
        Get
            Return pWithVariables
        End Get
        Set(ByVal Value As Boolean)
            pWithVariables = Value
        End Set
    End Property

    '******************************************************************
    '* Parameter selection mode for parameter selection.
    '******************************************************************
    Public Property ParameterSelection() As api.QDeParameterSelection
        Get
            Return pParameterSelection
        End Get
        Set(ByVal Value As api.QDeParameterSelection)
            pParameterSelection = Value
        End Set
    End Property

    '******************************************************************
    '* The selected hierarchy.
    '******************************************************************
    Public Property Hierarchy() As QDsHierarchy
        Get
            Return pHierarchy
        End Get
        Set(ByVal Value As QDsHierarchy)
            pHierarchy = Value
        End Set
    End Property

    '******************************************************************
    '* Flag if hierarchy can be changed.
    '******************************************************************
    Public Property HierarchyChangeable() As Boolean
        Get
            Return pHierarchyChangeable
        End Get
        Set(ByVal Value As Boolean)
            pHierarchyChangeable = Value
        End Set
    End Property

    '******************************************************************
    '* Characteristic for which the selector should be shown.
    '******************************************************************
    Public Property Characteristic() As QDbCharacteristic
        Get
            Return pCharacteristic
        End Get
        Set(ByVal Value As QDbCharacteristic)
            pCharacteristic = Value
        End Set
    End Property

    '******************************************************************
    '* If pIsCustomSelectorType, this returns the type of selector to
    '* be constructed, instead of the default (based on the parameter,
    '* hierarchy, etc.)
    '******************************************************************
    Public Property CustomSelectorType() As api.SELTSelectorType
        Get
            Return pCustomSelectorType
        End Get
        Set(ByVal Value As api.SELTSelectorType)
            Me.pCustomSelectorType = Value
            Me.pIsCustomSelectorType = True
        End Set
    End Property

#End Region

#Region "Methods"

    '******************************************************************
    '* Begin the selection.
    '******************************************************************
    Protected Overrides Function ExecuteCommand() As Boolean
        ' Stays False unless a characteristic is set, no server error is reported and the user
        ' confirms the dialog; without a characteristic no dialog is shown, but asynchronous
        ' postprocessing still runs.
        Dim mDone As Boolean
        If Not pCharacteristic Is Nothing Then
            Dim mContext As api.SelContext
            Dim mSelectedValues As api.ISelFullSelectedValues
            Dim mSelectorError As Exception = Nothing
            Dim mSelected As Boolean
            Dim mServerError As Integer

            Try
                pSelector = New SelUIDialog

                ' The variable editor is created on first use and reused by later executions;
                ' SetContext attaches it to every context.
                If psVariableEditor Is Nothing Then
                    psVariableEditor = New QDbSelectorVariableEditor(ApplicationData)
                End If

                ' A hierarchy-bound selection needs a context built from the hierarchy's date
                ' keys, its changeability and its temporal join type; otherwise a plain context
                ' for the characteristic and the current query's InfoProvider is enough.
                If Me.Hierarchy.IsHierarchy Then
                    Dim mDateFrom As String = ""
                    Dim mDateTo As String = ""
                    Dim mToday As String = ""

                    ' The three strings start empty and are handed to the context factory after
                    ' being passed to GetKeys.
                    Hierarchy.GetKeys(mDateFrom, mDateTo, mToday)
                    mContext = api.SELContextFactory.GetDefaultContextByExtDate( _
                                   api.SELTCaller.AddSelection, _
                                   pCharacteristic.Name.Value, _
                                   CurrentQuery.InfoProvider.Name.Value, _
                                   mDateFrom, _
                                   mDateTo, _
                                   mToday, _
                                   "", _
                                   Me.HierarchyChangeable, _
                                   Me.Hierarchy.TempHierJoinType)

                    ' With a fixed hierarchy, hierarchy mode is switched on and the variable type
                    ' pinned to Hierarchy, so the selector starts in that state.
                    If Not Me.HierarchyChangeable Then
                        mContext.SelectionObject.IsHierarchyActive = True
                        mContext.SelectionObject.VariableType = api.SELTVariableType.Hierarchy
                    End If
                Else
                    mContext = api.SELContextFactory.GetDefaultContext(api.SELTCaller.AddSelection, _
                                                                       pCharacteristic.Name.Value, _
                                                                       CurrentQuery.InfoProvider.Name.Value)
                End If

                ' Order matters: SetContext configures the context first, the selections are then
                ' cleared so no earlier entries survive, and only afterward does SetValues add the
                ' entries the dialog will show.
                SetContext(mContext)
                mSelectedValues = mContext.Selections
                mSelectedValues.Clear()
                SetValues(mSelectedValues)
                pSelector.Selections = mSelectedValues
                pSelector.SelectorContext = mContext

                ' A design-time read mode other than None replaces the regular read mode; with
                ' None, the read mode from the factory stays.
                If pSelector.SelectorContext.SelectionObject.QueryDesignTimeReadMode <> _
                   api.SELTReadMode.None Then
                    pSelector.SelectorContext.SelectionObject.ReadMode = pSelector.SelectorContext.SelectionObject.QueryDesignTimeReadMode
                End If
                ' The Boolean result gates whether the selection is applied; it stays False if one
                ' of the exceptions below was caught.
                mSelected = pSelector.ShowSelector()
            Catch mEx As api.SelSelectorException
                mSelectorError = mEx
                mServerError = Communication.CommunicationFactory.CRfcError.RfcErrorCall
            Catch mEx As RfcException
                mSelectorError = mEx
                mServerError = Communication.CommunicationFactory.CRfcError.RfcErrorCall
            End Try
            ' GetServerError gets the code and the exception, which are 0 and Nothing when nothing
            ' was caught; values are applied only when it returns True and the dialog was
            ' confirmed.
            If QDbMessageManager.GetServerError(mServerError, mSelectorError, 1, "") Then
                If mSelected Then
                    ' The undo snapshot is taken before GetValues writes anything, so an undo
                    ' restores the state from before this selection.
                    If Not pElement Is Nothing Then
                        pElement.ToUndo(pUndoBuffer, Nothing)
                    End If
                    ' The final entries are read back from the dialog after it has closed and
                    ' handed to the GetValues hook.
                    mSelectedValues = pSelector.Selections
                    GetValues(mSelectedValues)
                    mDone = True
                End If
            End If
        End If
        ' Postprocessing runs only for asynchronous execution; Init sets pIsAsync to False for
        ' this command.
        If IsAsync Then
            CommandPostprocessing()
        End If

        ' The dialog reference is released whether or not a selection was made.
        pSelector = Nothing
        Return mDone
    End Function

    '******************************************************************
    '* @see QDbCommandBase#Undo
    '******************************************************************
    Public Overrides Function Undo() As Boolean
        ' Requires pUndoBuffer to hold a root element; the redo buffer is passed along so a later
        ' Redo has something to replay.
        Dim mDone As Boolean = pUndoBuffer.RootElement.Undo(pUndoBuffer, pRedoBuffer)

        If Me.IsAsync Then
            Me.CommandPostprocessing()
        End If

        Return mDone
    End Function

    '******************************************************************
    '* @see QDbCommandBase#Redo
    '******************************************************************
    Public Overrides Function Redo() As Boolean
        ' Replays from the redo buffer's root element; as in Undo, postprocessing follows only
        ' when asynchronous.
        Dim mDone As Boolean = pRedoBuffer.RootElement.Redo(pRedoBuffer)

        If Me.IsAsync Then
            Me.CommandPostprocessing()
        End If

        Return mDone
    End Function

    '******************************************************************
    '* Convert QDeTechnicalNamePresentation to BEX KEY and TEXT
    '******************************************************************
    Private Function ToSELTPresentation( _
    ByVal iTechnicalNamePresentation As QDeTechnicalNamePresentation _
    ) As api.SELTPresentation
        ' Maps each of the four presentation settings one-to-one, and any other value yields None.
        ' For example, KeyText becomes KeyAndText.
        Select Case iTechnicalNamePresentation
            Case QDeTechnicalNamePresentation.Text
                Return api.SELTPresentation.Text
            Case QDeTechnicalNamePresentation.KeyText
                Return api.SELTPresentation.KeyAndText
            Case QDeTechnicalNamePresentation.TextKey
                Return api.SELTPresentation.TextAndKey
            Case QDeTechnicalNamePresentation.Key
                Return api.SELTPresentation.Key
        End Select

        Return api.SELTPresentation.None
    End Function

    '******************************************************************
    '* Set the selector context.
    '******************************************************************
    Protected Overridable Sub SetContext(ByVal iContext As api.ISelContext)

        ' In offline mode the selector takes its values from a local QDbSelectorMetaDataProvider
        ' instead of its default source.
        If QDgGlobal.IsOfflineMode Then
            iContext.ValueSource = New QDbSelectorMetaDataProvider
        End If

        iContext.SelectionObject.VariableEditor = psVariableEditor


        ' The global technical-name presentation sets both the display format and the selection
        ' object's presentation type, so the two always match.
        iContext.DisplayFormat = ToSELTPresentation(QDgGlobal.TechnicalNamePresentation)
        iContext.SelectionObject.PresentationType = iContext.DisplayFormat
        iContext.SelectionObject.AllowValues = WithValues
        iContext.SelectionObject.AllowVariables = WithVariables

        ' Each parameter mode sets the value, range and hierarchy multiplicity together with the
        ' selector type. SingleInputFieldOnly allows none of the three, HierarchyList allows one
        ' value and one hierarchy, RelatedHierarchyList allows many values but one hierarchy, and
        ' IntervalList allows one range.
        Select Case ParameterSelection
            Case api.QDeParameterSelection.SingleInputFieldOnly
                iContext.SelectionObject.ValueMultiplicity = api.SELTMultiplicity.None
                iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.None
                iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.None
                iContext.SelectorType = api.SELTSelectorType.SingleSelection

            Case api.QDeParameterSelection.HierarchyList
                iContext.SelectionObject.ValueMultiplicity = api.SELTMultiplicity.Single
                iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.None
                iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.Single
                iContext.SelectorType = api.SELTSelectorType.SingleSelection

            Case api.QDeParameterSelection.RelatedHierarchyList
                iContext.SelectionObject.ValueMultiplicity = api.SELTMultiplicity.Multiple
                iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.None
                iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.Single
                iContext.SelectorType = api.SELTSelectorType.MultiSelection

            Case api.QDeParameterSelection.IntervalList
                iContext.SelectionObject.ValueMultiplicity = api.SELTMultiplicity.None
                iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.Single
                iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.None
                iContext.SelectorType = api.SELTSelectorType.SingleSelection

            ' The default, including SelectionOption, allows multiple values and hierarchies,
            ' while ranges are multiple only without an active hierarchy. For example, with
            ' Hierarchy.IsHierarchy True the result is Multiple, None, Multiple with
            ' MultiSelection.
            Case Else
                iContext.SelectionObject.ValueMultiplicity = api.SELTMultiplicity.Multiple
                If Me.Hierarchy.IsHierarchy Then
                    iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.None
                Else
                    iContext.SelectionObject.RangeMultiplicity = api.SELTMultiplicity.Multiple
                End If
                iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.Multiple
                iContext.SelectorType = api.SELTSelectorType.MultiSelection
        End Select
    End Sub

    '******************************************************************
    '* Set the values which should be initially displayed in
    '* the selector.
    '******************************************************************
    Protected Overridable Sub SetValues( _
    ByVal iValues As api.ISelFullSelectedValues)
    End Sub

    '******************************************************************
    '* Get the selected values.
    '******************************************************************
    Protected Overridable Sub GetValues( _
    ByVal iValues As api.ISelFullSelectedValues)
    End Sub

#End Region

End Class

#End Region

#Region "QDbCommandSelectHierarchyForVar"

'*******************************************************************************
'* A command wich is used to select a hierarchy. 
'*******************************************************************************
Friend Class QDbCommandSelectHierarchyForVar
    Inherits QDbCommandSelectHierarchy


#Region "Overrides of QDbCommandBase"

    ''' <summary>
    ''' Uses the ValueHelp icon, text key 421 and F4 as the default text.
    ''' </summary>
    Protected Overrides Sub Init()
        Init("SelectHierarchyForVar", QDgConstants.IconId.ValueHelp, _
           "421", "F4")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, _
                                 ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Set after the base Init, so this value wins over whatever the base assigns.
        pContextChangedForce = True
    End Sub

#End Region

#Region "Constructors"

    '**************************************************************************************
    '* Constructor
    '**************************************************************************************
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '**************************************************************************************
    '* Constructor
    '**************************************************************************************
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region "Methods"


    Protected Overrides Function GetHierarchySelector() As SelUIHierarchySelector

        ' Takes a selector from ApplicationData.PoolSelectHierForVar and adds that same instance
        ' back to the pool before returning it.
        GetHierarchySelector = ApplicationData.PoolSelectHierForVar.Get
        ApplicationData.PoolSelectHierForVar.Add(GetHierarchySelector)
    End Function

    '******************************************************************
    '* Set the selector context.
    '******************************************************************
    Protected Overrides Sub SetContext(ByVal iContext As api.ISelContext)
        ' MyBase.SetContext is not called, so only these two flags change here: neither
        ' characteristic variables nor hierarchy variables are offered.
        iContext.SelectionObject.AllowVariables = False
        iContext.SelectionObject.AllowHierarchyVariables = False
    End Sub

    '******************************************************************
    '* Set the values which should be initially displayed in
    '* the selector.
    '******************************************************************
    Protected Overrides Sub SetValues(ByVal iValues As api.ISelFullSelectedValues)
        Dim mLine As QDbSelectionLine = Nothing
        Dim mRange As QDbRange
        Dim mSelectorLine As api.ISelFullSelectedValue

        ' Without a drilldown, nothing is pre-filled.
        If Me.pDrilldown IsNot Nothing Then
            ' The selection line for the current area type and characteristic supplies the ranges;
            ' each range with an active hierarchy becomes one selector entry, and other ranges are
            ' skipped.
            mLine = Me.pDrilldown.CreateSelectionLine(CurrentCommandContext.AreaType, Me.pCharacteristic)

            For Each mRange In mLine.Ranges
                mSelectorLine = iValues.CreateSelectedValue
                If mRange.Hierarchy.IsHierarchy Then
                    mSelectorLine.HierName = QDgGlobal.GetValue(mRange.Hierarchy.Name)
                    mSelectorLine.HierNameFlag = QDgGlobal.GetValueFlag(mRange.Hierarchy.Name)
                    mSelectorLine.HierText = mRange.Hierarchy.Name.Text.Value
                    mSelectorLine.HierVersion = QDgGlobal.GetValue(mRange.Hierarchy.Version)
                    mSelectorLine.HierVersionFlag = QDgGlobal.GetValueFlag(mRange.Hierarchy.Version)

                    ' The version's Name is copied into the external and text fields only when a
                    ' version object exists; the flag and value above are read regardless.
                    If mRange.Hierarchy.Version IsNot Nothing Then
                        mSelectorLine.HierVersionExt = mRange.Hierarchy.Version.Name
                        mSelectorLine.HierVersionText = mRange.Hierarchy.Version.Name
                    End If

                    mSelectorLine.HierDateToFlag = QDgGlobal.GetValueFlag(mRange.Hierarchy.DateTo)

                    ' For a variable date, the value goes to HierDateTo and the variable's Name to
                    ' the external field; for a fixed date, the value itself is the external form.
                    ' GetValues reads these same fields back by the same flag.
                    If mSelectorLine.HierDateToFlag = api.SELTLowHighFlag.Variable Then
                        mSelectorLine.HierDateTo = QDgGlobal.GetValue(mRange.Hierarchy.DateTo)
                        mSelectorLine.HierDateToExt = mRange.Hierarchy.DateTo.Name
                        mSelectorLine.HierDateToText = QDgGlobal.GetText(mRange.Hierarchy.DateTo)
                    Else
                        mSelectorLine.HierDateToExt = QDgGlobal.GetValue(mRange.Hierarchy.DateTo)
                        mSelectorLine.HierDateToText = QDgGlobal.GetText(mRange.Hierarchy.DateTo)
                    End If

                    mSelectorLine.TempHierValue = mRange.Hierarchy.TempHierJoinType

                    ' A missing temporal join type gives an Empty flag, and any other value is
                    ' sent as a selection option.
                    If mSelectorLine.TempHierValue = "" Then
                        mSelectorLine.TempHierFlag = api.SELTLowHighFlag.Empty
                    Else
                        mSelectorLine.TempHierFlag = api.SELTLowHighFlag.SelOption
                    End If
                    iValues.Add(mSelectorLine)
                End If
            Next
        End If
    End Sub

    '******************************************************************
    '* Get the selected values.
    '******************************************************************
    Protected Overrides Sub GetValues(ByVal iValues As api.ISelFullSelectedValues)
        Dim mHierarchy As New QDsHierarchy
        Dim mLine As QDbSelectionLine = Nothing
        Dim mRange As QDbRange
        Dim mSelectorLine As api.ISelFullSelectedValue


        ' Without a drilldown, no selection line is touched.
        If Me.pDrilldown IsNot Nothing Then
            mLine = Me.pDrilldown.CreateSelectionLine(CurrentCommandContext.AreaType, Me.pCharacteristic)
            ' The ranges are cleared before the loop, so the line ends up holding only the
            ' hierarchies picked in the dialog.
            mLine.Ranges.Clear()

            If Not iValues Is Nothing Then


                For Each mSelectorLine In iValues

                    ' Entries whose name is a variable are skipped. Every other entry is stored
                    ' with its flag forced to Hierarchy, as an Include/Equal range whose low value
                    ' and hierarchy name both carry the entry's name and text.
                    If mSelectorLine.HierNameFlag <> api.SELTLowHighFlag.Variable Then
                        mRange = New QDbRange
                        mRange.Sign = QDeSign.Include
                        mRange.Operator = QDeOpt.Equal
                        mSelectorLine.HierNameFlag = api.SELTLowHighFlag.Hierarchy
                        mRange.Low = QDgGlobal.CreateValue(CType(mSelectorLine.HierNameFlag, QDeLowHighFlag), mSelectorLine.HierName, mSelectorLine.HierText, Nothing)
                        mHierarchy.Name = QDgGlobal.CreateValue(CType(mSelectorLine.HierNameFlag, QDeLowHighFlag), mSelectorLine.HierName, mSelectorLine.HierText, Nothing)
                        mHierarchy.Version = QDgGlobal.CreateValue(CType(mSelectorLine.HierVersionFlag, QDeLowHighFlag), mSelectorLine.HierVersion, QDmMetaBase.MetaHierarchyVersion)

                        ' Mirrors SetValues: a variable date is read from HierDateTo, and a fixed
                        ' date from HierDateToExt.
                        If mSelectorLine.HierDateToFlag = api.SELTLowHighFlag.Variable Then
                            mHierarchy.DateTo = QDgGlobal.CreateValue(CType(mSelectorLine.HierDateToFlag, QDeLowHighFlag), mSelectorLine.HierDateTo, QDmMetaBase.MetaDate)
                        Else
                            mHierarchy.DateTo = QDgGlobal.CreateValue(CType(mSelectorLine.HierDateToFlag, QDeLowHighFlag), mSelectorLine.HierDateToExt, QDmMetaBase.MetaDate)
                        End If
                        mHierarchy.TempHierJoinType = mSelectorLine.TempHierValue
                        mRange.Hierarchy = mHierarchy
                        mLine.Ranges.Add(mRange, True)
                    End If
                Next
            End If
            ' An empty or missing result leaves the line without ranges and triggers a UsingOnly
            ' redisplay; in every case the line's selection is then marked as changed.
            If (iValues Is Nothing OrElse iValues.Count = 0) Then
                mLine.Ranges.Selection.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
            End If
            mLine.Selection.Changed(False) = True
        End If
    End Sub

    '******************************************************************
    '* @see QDbCommandSelectHierarchy#AfterSelection
    '******************************************************************
    Protected Overrides Function AfterSelection() As Boolean
    End Function

#End Region
End Class

#End Region
