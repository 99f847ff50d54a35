' Implements the selector command for picking one variable of the type in mVariableType, with
' variable maintenance allowed or not as set. VariableType and AllowVariableMaintenance shape the
' selector in SetContext. SelectedVariable is both the preselection that SetValues writes and the
' result that GetValues reads back.
Imports dramevel.bi.et.selector.api

Partial Friend Class QDbCommandSelectVariable
  Inherits QDbCommandSelectorBase
  Private mSelectedVariable As QDbVariable

  Private mVariableType As dramevel.bi.et.selector.api.QDeVariableType
  Private mAllowVariableMaintenance As Boolean = True

#Region "Inherited"
  Protected Overrides Sub Init()
    Init("SelectVariable", QDgConstants.IconId.Edit, "ZVI", "Select variable...")
  End Sub

  Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
    MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    ' The command is not undoable.
    pIsUndoable = False
  End Sub

  Sub New(ByVal iApplicationData As QDbApplicationData)
    MyBase.New(iApplicationData)
  End Sub

  Sub New(ByVal iCommand As QDbCommandBase)
    MyBase.New(iCommand)
  End Sub

  Public Property SelectedVariable() As QDbVariable
    Get
      Return Me.mSelectedVariable
    End Get
    Set(ByVal Value As QDbVariable)
      Me.mSelectedVariable = Value
    End Set
  End Property

  Public Property VariableType() As dramevel.bi.et.selector.api.QDeVariableType
    Get
      Return mVariableType
    End Get
    Set(ByVal Value As dramevel.bi.et.selector.api.QDeVariableType)
      mVariableType = Value
    End Set
  End Property

  Public Property AllowVariableMaintenance() As Boolean
    Get
      Return Me.mAllowVariableMaintenance
    End Get
    Set(ByVal Value As Boolean)
      Me.mAllowVariableMaintenance = Value
    End Set
  End Property

  Protected Overrides Function ExecuteCommand() As Boolean
    Return MyBase.ExecuteCommand()
  End Function
#End Region

  Protected Overrides Sub SetContext(ByVal iContext As ISelContext)
    ' Values are switched off and variables on ahead of the base SetContext call. A metadata
    ' provider serves as value source and hierarchies allow a single value.
    WithValues = False
    WithVariables = True

    MyBase.SetContext(iContext)
    iContext.ValueSource = New QDbSelectorMetaDataProvider
    iContext.SelectionObject.VariableType = QDgEnum.ToSELTVariableType(mVariableType)
    iContext.SelectionObject.AllowHistory = False
    iContext.SelectionObject.HierMultiplicity = SELTMultiplicity.SingleValue
    iContext.SelectionObject.AllowSettings = False
    iContext.SelectionObject.AllowVariableMaintenance = mAllowVariableMaintenance
    iContext.SelectorType = SELTSelectorType.Variable
  End Sub

  Protected Overrides Sub SetValues(ByVal iValues As ISelFullSelectedValues)
    MyBase.SetValues(iValues)


    ' Nothing is preselected without a variable. Otherwise one Include/Equal value carries the
    ' variable's Uid as the internal low value, flagged as a variable.
    If (Not (Me.SelectedVariable Is Nothing)) Then
      Dim xValue As ISelFullSelectedValue = iValues.CreateSelectedValue()

      xValue.InfoObjectName = pCharacteristic.Name.Value

      xValue.ValueSign = QDgEnum.ToAbap(QDeSign.Include)
      xValue.ValueOperator = QDgEnum.ToAbap(QDeOpt.Equal)

      xValue.ValueLowInt = SelectedVariable.Uid
      xValue.ValueLowText = CType(SelectedVariable, QDbSelection).Text.Value

      xValue.LowFlag = SELTLowHighFlag.VariableValue
      iValues.Add(xValue)

    End If
  End Sub

  Protected Overrides Sub GetValues(ByVal iValues As ISelFullSelectedValues)
    MyBase.GetValues(iValues)

    ' The result is reset first, so a Nothing or variable-free result leaves SelectedVariable as
    ' Nothing. If several values carry the variable flag, the last one wins.
    Me.SelectedVariable = Nothing
    If (Not (iValues Is Nothing)) Then

      For Each lValue As ISelFullSelectedValue In iValues
        If (lValue.LowFlag = SELTLowHighFlag.VariableValue) Then
          Me.SelectedVariable = QDbVariable.GetVariableFromUid(lValue.ValueLowInt, "0")
        End If

      Next
    End If
  End Sub

  Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
    ' SetVisibility is always called with both flags True, whatever the context, and the context
    ' overload ignores its argument.
    SetVisibility(True, True, iForce)
  End Sub
  Public Overrides Sub UpdateVisibleState(ByVal iCommandContext As QDbCommandContext)
    UpdateVisibleState(False)
  End Sub
End Class
