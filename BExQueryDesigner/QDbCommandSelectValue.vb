' Picks a single value of a characteristic with the selector dialog from QDbCommandSelectorBase
' and keeps it in SelectedValue. SetContext forces values on and variables off, then narrows the
' configured context to single selection without hierarchies. SetValues seeds the dialog with the
' current SelectedValue as an Include/Equal entry. GetValues, reached only after a confirmed
' selection, reads the result back.
Imports dramevel.bi.et.selector
Imports dramevel.bi.et.selector.api

Friend Class QDbCommandSelectValue
    Inherits QDbCommandSelectorBase

    ''' <summary>
    ''' Serves both as the pre-filled entry and as the result; Nothing means no value is selected.
    ''' </summary>
    Private mSelectedValue As QDbValue

#Region "Overrides of QDbCommandBase"

    Protected Overrides Sub Init()
        Init("SelectValue", QDgConstants.IconId.ValueHelp, _
      "ZUP", "Select value...")
    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, _
                                 ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        ' Marked not undoable after the base Init has run, so this setting is the one that stays.
        pIsUndoable = False
    End Sub

#End Region

#Region "Constructors"

    '**********************************************************
    '* Constructor
    '**********************************************************
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    '**********************************************************
    '* Constructor
    '**********************************************************
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub

#End Region

#Region "Properties"

    '******************************************************************
    '* The value which is selected by the selector.
    '******************************************************************
    Public Property SelectedValue() As QDbValue
        Get
            Return mSelectedValue
        End Get
        Set(ByVal Value As QDbValue)
            mSelectedValue = Value
        End Set
    End Property

#End Region

#Region "Methods"

    '**********************************************************
    '* Execute repository command.
    '**********************************************************
    Protected Overrides Function ExecuteCommand() As Boolean

        ' Relies entirely on the base flow; the overridden hooks below supply this command's
        ' behavior.
        Return MyBase.ExecuteCommand
    End Function

    '**********************************************************
    '* Set the selector context.
    '**********************************************************
    Protected Overrides Sub SetContext(ByVal iContext As api.ISelContext)

        ' The flags are set before MyBase.SetContext because the base copies them into AllowValues
        ' and AllowVariables.
        Me.WithValues = True
        Me.WithVariables = False
        MyBase.SetContext(iContext)

        ' Applied after the base call, because the base sets the selector type and hierarchy
        ' multiplicity from ParameterSelection; this makes single selection without hierarchies
        ' hold in every mode.
        iContext.SelectorType = api.SELTSelectorType.SingleSelection
        iContext.SelectionObject.HierMultiplicity = api.SELTMultiplicity.None
    End Sub

    '**********************************************************
    '* Set the values which should be initially displayed in
    '* the selector.
    '**********************************************************
    Protected Overrides Sub SetValues( _
    ByVal iValues As api.ISelFullSelectedValues)

        MyBase.SetValues(iValues)

        ' With no current value the dialog starts empty. Otherwise one entry for pCharacteristic
        ' is added, with the value's Name in both external low-value fields and its text as the
        ' low text.
        If Not SelectedValue Is Nothing Then
            Dim mValue As api.ISelFullSelectedValue = iValues.CreateSelectedValue
            mValue.InfoObjectName = pCharacteristic.Name.Value
            mValue.ValueSign = QDgEnum.ToAbap(QDeSign.Include)
            mValue.ValueOperator = QDgEnum.ToAbap(QDeOpt.Equal)
            mValue.ValueLowExt = SelectedValue.Name
            mValue.ValueLowExtNC = mValue.ValueLowExt
            mValue.ValueLowText = SelectedValue.Text.Value
            mValue.LowFlag = api.SELTLowHighFlag.SelOption
            iValues.Add(mValue)
        End If
    End Sub

    '**********************************************************
    '* Get the selected value.
    '**********************************************************
    Protected Overrides Sub GetValues( _
    ByVal iValues As api.ISelFullSelectedValues)

        MyBase.GetValues(iValues)
        ' Reset first, so a result without selection-option entries leaves Nothing; if several
        ' entries are selection options, the last one in iValues wins.
        SelectedValue = Nothing
        If Not iValues Is Nothing Then
            For Each mValue As api.ISelFullSelectedValue In iValues
                Select Case mValue.LowFlag
                    Case api.SELTLowHighFlag.SelOption
                        SelectedValue = QDgGlobal.CreateValue(mValue.LowFlag, mValue.ValueLowExtNC, _
                                                              mValue.ValueLowText, pCharacteristic)
                End Select
            Next
        End If
    End Sub

    '**********************************************************
    '* @see QDbCommandBase#UpdateVisibleState
    '**********************************************************
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)

        ' Passes True for both visibility flags, whatever the current state.
        SetVisibility(True, True, iForce)
    End Sub

    '**********************************************************
    '* @see QDbCommandBase#UpdateVisibleState
    '**********************************************************
    Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)

        ' Ignores the command context and performs the non-forced update.
        UpdateVisibleState(False)
    End Sub

#End Region

End Class
