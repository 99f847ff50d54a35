' Implements the selector command that edits the value restrictions of a characteristic, taking
' its target from the first view of the command context. ExecuteCommand works out the element, the
' characteristic and the selection line from that view's model object. It checks edit access and
' the hierarchy settings, then calls the base ExecuteCommand and afterwards decides where focus
' lands. The overrides depend on what ExecuteCommand sets before that base call: SetContext
' prefills selection conditions from the query filter and its sub-filter, SetValues turns
' mSelectionLine's ranges into selector values, and GetValues rebuilds those ranges from the
' values that come back.
Option Explicit On 
Option Strict On

Imports dramevel.bi.et.selector.api

#Region "Classes"
Friend Class QDbCommandSelectValues
  Inherits QDbCommandSelectorBase
    ''' <summary>
    ''' Selection line being edited. ExecuteCommand sets it, SetValues reads it, and GetValues
    ''' clears and refills its ranges.
    ''' </summary>
    Private mSelectionLine As QDbSelectionLine

#Region "Inherited"
  Protected Overrides Sub Init()
    Init("SelectValues", QDgConstants.IconId.Edit, "094", "Restrict...")
  End Sub

  Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
    MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
    ' Both fixed values and variables are offered in the selector, and the command is marked as
    ' depending on the current context.
    WithValues = True
    WithVariables = True
    pIsContextDependent = True
  End Sub

  Sub New(ByVal iApplicationData As QDbApplicationData)
    MyBase.New(iApplicationData)
    mSelectionLine = Nothing
  End Sub

  Sub New(ByVal iCommand As QDbCommandBase)
    MyBase.New(iCommand)
    mSelectionLine = Nothing
  End Sub

  Protected Overrides Function ExecuteCommand() As Boolean
    Dim xView As IQDView
    Dim xDrilldown As QDbDrilldown
    Dim xSelection As QDbSelection

    ' Only the first view of the context is used, and every later step reads its model object.
    xView = CurrentCommandContext.FirstView
    xDrilldown = Nothing
    Dim xBool As Boolean = True

    Dim xVariableRangeName As String = ""
    Dim xRangeIndex As Integer = 0

    Dim xResult As Boolean

    If TypeOf xView.ModelObject Is QDbVariable Then
      Dim xVariable As QDbVariable = CType(xView.ModelObject, QDbVariable)
      ' A variable whose type value is "5" is passed to the SelectHierarchyForVar command, queued
      ' through the command manager. That command's result is returned and nothing below runs.
      If xVariable.VariableType.Value = "5" Then
        Dim xCommand As QDbCommandSelectHierarchyForVar = Nothing
        xCommand = CType(CurrentCommandManager.CommandGet("SelectHierarchyForVar", CurrentCommandContext), QDbCommandSelectHierarchyForVar)
        CurrentCommandManager.DoExecuteCommandQueued(xCommand)
        Return xCommand.ExecutionResult
      End If
    End If


    ' Each branch fills pElement, pCharacteristic and mSelectionLine from the model type the view
    ' shows. A drilldown gets a new selection line created for the context's area type.
    If TypeOf xView.ModelObject Is QDbDrilldown Then
      xDrilldown = CType(xView.ModelObject, QDbDrilldown)

      ' Get permission to change selection (if design model is used, this requires write access to the drilldown's filter)
      If xDrilldown.ParentFilter IsNot Nothing Then
        ' xBool holds the access result. If access is denied, the base command is skipped, but the
        ' focus handling further down still runs.
        xBool = xDrilldown.ParentFilter.RequestAccessLevel(QDeAccess.Edit)
      End If

      pElement = xDrilldown
      pCharacteristic = xDrilldown.Characteristic
      mSelectionLine = xDrilldown.CreateSelectionLine(CurrentCommandContext.AreaType, pCharacteristic)

    ElseIf TypeOf xView.ModelObject Is QDbRange Then
      Dim xRange As QDbRange = CType(xView.ModelObject, QDbRange)

      ' Get permission to change selection (if design model is used, this requires write access to the drilldown's filter)
      If TypeOf xRange.Selection Is QDbDrilldown Then
        xDrilldown = CType(xRange.Selection, QDbDrilldown)
        If xDrilldown.ParentFilter IsNot Nothing Then
          xBool = xDrilldown.ParentFilter.RequestAccessLevel(QDeAccess.Edit)
        End If
      End If

      pElement = xRange.Selection
      mSelectionLine = xRange.SelectionLine
      pCharacteristic = xRange.Characteristic
      ' The key and position of the edited range are kept so focus can find it again after
      ' GetValues has rebuilt the ranges.
      xVariableRangeName = xRange.Key
      xRangeIndex = mSelectionLine.Ranges.IndexOf(xRange)

    ElseIf TypeOf xView.ModelObject Is QDbSelectionLine Then
      mSelectionLine = CType(xView.ModelObject, QDbSelectionLine)
      pElement = mSelectionLine.Selection
      pCharacteristic = mSelectionLine.Characteristic
    End If


    ' A drilldown shown with a hierarchy that is not a variable binds the selector to that
    ' hierarchy. In the filter state area, an already active hierarchy may not be switched.
    xSelection = mSelectionLine.Selection
    If TypeOf xSelection Is QDbDrilldown Then
      xDrilldown = CType(xSelection, QDbDrilldown)
      If xDrilldown.WithHierarchy Then
        If Not xDrilldown.PresentationHierarchy.HierarchyIsVariable Then
          Hierarchy = xDrilldown.PresentationHierarchy
          If ( _
            (CurrentCommandContext.AreaType = QDeAreaType.FilterState) AndAlso _
            (xDrilldown.HierarchyActive.Value = True)) Then
            HierarchyChangeable = False
          End If
        End If
      End If
    End If

    If xBool Then
      xResult = MyBase.ExecuteCommand()


      ' Hierarchy selection -> set hierarchy active
      If (xResult AndAlso (CurrentCommandContext.AreaType = QDeAreaType.FilterState)) Then
        Dim xFilterSelection As QDbSelection
        xFilterSelection = mSelectionLine.Selection
        If TypeOf xFilterSelection Is QDbDrilldown Then
          xDrilldown = CType(xFilterSelection, QDbDrilldown)
          ' This only applies to a drilldown without a hierarchy. If the first range of its first
          ' state line uses a hierarchy, that hierarchy becomes the presentation hierarchy and is
          ' switched on.
          If (xDrilldown.WithHierarchy = False) AndAlso (xDrilldown.SelectionLinesState(0).Ranges.Count > 0) Then
            Dim xRange As QDbRange
            xRange = xDrilldown.SelectionLinesState(0).Ranges(0)
            If xRange.Hierarchy.IsHierarchy Then
              xDrilldown.PresentationHierarchy = xRange.Hierarchy
              xDrilldown.HierarchyActive.Value = True
            End If
          End If
        End If
      End If
    End If

    Dim xElementToFocus As IQDDisplayable
    xElementToFocus = Nothing

    If (Not (xView Is Nothing)) AndAlso (Not (xView.ModelObject Is Nothing)) Then
      If TypeOf xView.ModelObject Is QDbRange Then
        ' handle variable name or old ranges order
        xElementToFocus = mSelectionLine.Ranges(xVariableRangeName)

        ' If no range has the old key, a position fallback is used. Old index 0 focuses the first
        ' range. A larger index focuses the range just before it: old index 3 with at least three
        ' ranges now focuses Ranges(2). IndexOf giving -1 skips both cases.
        If xElementToFocus Is Nothing Then
          If xRangeIndex = 0 Then
            If (mSelectionLine.Ranges.Count > 0) Then
              xElementToFocus = mSelectionLine.Ranges(0)
            End If
          ElseIf (xRangeIndex > 0) Then
            If (mSelectionLine.Ranges.Count >= xRangeIndex) Then
              xElementToFocus = mSelectionLine.Ranges(xRangeIndex - 1)
            End If
          End If
        End If
      End If

      ' With no range to focus, focus goes to the viewed drilldown or else the selection line, and
      ' the viewed object is expanded on the next refresh.
      If xElementToFocus Is Nothing Then
        If TypeOf xView.ModelObject Is QDbDrilldown Then
          ' Expand collapsed drilldown
          xElementToFocus = CType(xView.ModelObject, IQDDisplayable)
        Else
          xElementToFocus = mSelectionLine
        End If
        xView.ModelObject.ExpandOnNextRefresh = True
      End If
      ' Focus is applied on the next refresh and tagged with the area type of the view's display
      ' context.
      xElementToFocus.FocusOnNextRefresh = xView.DisplayContext.AreaType
    End If

    Return xResult
  End Function


  Public Overrides Property ContextChangedForce() As Boolean
    Get
      ' The change is forced only in filter and selection-detail areas. The setter discards its
      ' value, so assigning the property has no effect.
      Return QDgGlobal.AreaChecks.AreaIsFilter(CurrentCommandContext.AreaType) OrElse QDgGlobal.AreaChecks.AreaIsSelectionDetail(CurrentCommandContext.AreaType)
    End Get
    Set(ByVal Value As Boolean)
    End Set
  End Property
#End Region

  Protected Overrides Sub SetContext(ByVal iContext As dramevel.bi.et.selector.api.ISelContext)
    MyBase.SetContext(iContext)

    ' History and contains-pattern search are on by default. In the filter state area,
    ' contains-patterns are switched off and exclusion is allowed only while Hierarchy.IsHierarchy
    ' is false.
    iContext.SelectionObject.AllowHistory = True
    iContext.AllowContainsPattern = True

    If (CurrentCommandContext.AreaType = QDeAreaType.FilterState) Then
      CType(iContext.SelectionObject, ISelAttribute).AllowExcludeOption = Not Hierarchy.IsHierarchy

      iContext.AllowContainsPattern = False
    End If


    If TypeOf pElement Is QDbVariable Then
      Dim xVariable As QDbVariable = CType(pElement, QDbVariable)
      ' A variable element whose type value is "2" limits the selector to hierarchies and removes
      ' the exclude option.
      If xVariable.VariableType.Value = "2" Then
        iContext.SelectionObject.AllowOnlyHierarchies = True
        CType(iContext.SelectionObject, ISelAttribute).AllowExcludeOption = False
      End If
    End If

    Dim xRange As New QDcRange("")
    Dim xCompound As QDbCharacteristic = Nothing
    Dim xDrilldown As QDbDrilldown = Nothing
    Dim xSelectionLine As QDbSelectionLine = Nothing
    Dim xNewData As QDbRange = Nothing
    Dim xSC As New SelSelectionConditions("dummy")
    Dim xSCTemp As New SelSelectionConditions("dummy")
    Dim xSelCon As SelSelectionCondition = Nothing
    Dim xSearchFilter As QDbFilter = Nothing
    Dim xItemAdded As Boolean = False

    ' Conditions are prefilled only when there is a query, a query filter and a characteristic.
    ' Otherwise the selection object's conditions stay as they are.
    If (Not CurrentQuery Is Nothing) AndAlso (Not (CurrentQuery.Filter Is Nothing)) AndAlso (Not (pCharacteristic Is Nothing)) Then
      ' First take the selection of the head characteristic from the query filter (ususally the space)....
      If (CurrentCommandContext.AreaType = QDeAreaType.FilterState) Then
        ' in case of state look first in the space for existing selection, as the state is calculated within state
        xSearchFilter = CurrentQuery.Filter
        xDrilldown = xSearchFilter.FindDrilldownInArea(pCharacteristic, QDeAreaType.FilterSpace)
        If Not (xDrilldown Is Nothing) Then
          ' GetSelectionConditions sets xItemAdded to True when a range cannot be turned into a
          ' condition, and then that result is dropped. If the main filter does not cancel, its
          ' conditions go straight into xSC and the sub-filter is still searched, so both can
          ' contribute.
          xSCTemp = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
          If xItemAdded = False Then
            xSC.AddRange(xSCTemp)
            xSCTemp.Clear()
          End If
        End If

        If (xItemAdded = False) AndAlso (Not (CurrentQuery.Filter.SubFilter Is Nothing)) Then
          xSearchFilter = CurrentQuery.Filter.SubFilter
          xDrilldown = xSearchFilter.FindDrilldownInArea(pCharacteristic, QDeAreaType.FilterSpace)
          If Not (xDrilldown Is Nothing) Then
            xSCTemp = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
            If xItemAdded = False Then
              xSC.AddRange(xSCTemp)
              xSCTemp.Clear()
            End If
          End If
        End If
      End If

      ' ... then take the compounds selection from either the space (for space commands) or the state....
      For Each xCompound In pCharacteristic.Compounds
        ' For each compound, conditions collect in xSCTemp and reach xSC only at the end, and only
        ' if no lookup cancelled. A cancel in the sub-filter therefore also drops the main
        ' filter's conditions for that compound.
        xItemAdded = False
        xSCTemp.Clear()

        ' In the space area, compounds are read from space selections; in the state area, from
        ' state selections. In any other area, compounds add nothing.
        If (CurrentCommandContext.AreaType = QDeAreaType.FilterSpace) Then
          xSearchFilter = CurrentQuery.Filter
          xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterSpace)
          If Not (xDrilldown Is Nothing) Then
            Dim xSCNew As SelSelectionConditions
            xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
            If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
          End If

          If (xItemAdded = False) AndAlso (Not (CurrentQuery.Filter.SubFilter Is Nothing)) Then
            xSearchFilter = CurrentQuery.Filter.SubFilter
            xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterSpace)
            If Not (xDrilldown Is Nothing) Then
              Dim xSCNew As SelSelectionConditions
              xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
              If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
            End If
          End If

        ElseIf (CurrentCommandContext.AreaType = QDeAreaType.FilterState) Then
          xSearchFilter = CurrentQuery.Filter
          xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterState)
          If Not (xDrilldown Is Nothing) Then
            Dim xSCNew As SelSelectionConditions
            xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterState, xItemAdded)
            If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
          End If

          If (xItemAdded = False) AndAlso (Not (CurrentQuery.Filter.SubFilter Is Nothing)) Then
            xSearchFilter = CurrentQuery.Filter.SubFilter
            xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterState)
            If Not (xDrilldown Is Nothing) Then
              Dim xSCNew As SelSelectionConditions
              xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterState, xItemAdded)
              If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
            End If
          End If

          ' The space selections are used as a fallback only when the state lookups gave no
          ' conditions and none of them cancelled.
          If (xItemAdded = False) AndAlso (xSCTemp.Count = 0) Then
            ' ... at last take the null set for this compound and add it to the list
            xSearchFilter = CurrentQuery.Filter
            xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterSpace)
            If Not (xDrilldown Is Nothing) Then
              Dim xSCNew As SelSelectionConditions
              xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
              If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
            End If
            If (xItemAdded = False) AndAlso (Not (CurrentQuery.Filter.SubFilter Is Nothing)) Then
              xSearchFilter = CurrentQuery.Filter.SubFilter
              xDrilldown = xSearchFilter.FindDrilldownInArea(xCompound, QDeAreaType.FilterSpace)
              If Not (xDrilldown Is Nothing) Then
                Dim xSCNew As SelSelectionConditions
                xSCNew = GetSelectionConditions(xDrilldown, QDeAreaType.FilterSpace, xItemAdded)
                If xItemAdded = False Then xSCTemp.AddRange(xSCNew)
              End If
            End If
          End If
        End If

        If xItemAdded = False Then xSC.AddRange(xSCTemp)
      Next
    End If

    ' The selector's conditions are replaced only when something was collected. An empty result
    ' keeps the existing set.
    If xSC.Count > 0 Then
      ' Create a new selection object and add the complete selection conditions
      iContext.SelectionObject.SelectionConditions = New SelSelectionConditions("dummy")
      For Each xSelCon In xSC
        iContext.SelectionObject.SelectionConditions.Add(xSelCon)
      Next
    End If
  End Sub


  ''' <summary>
  ''' Reads only the first selection line of the given area and walks its ranges in order. It stops
  ''' at the first range with a variable low value or node type and sets iCancel to True; iCancel is
  ''' never set back to False here. Conditions gathered before the stop are still returned, so
  ''' callers have to test iCancel.
  ''' </summary>
  Private Function GetSelectionConditions(ByVal iDrilldown As QDbDrilldown, ByVal iArea As QDeAreaType, ByRef iCancel As Boolean) As SelSelectionConditions
    Dim xRange As QDbRange = Nothing
    Dim xSelCon As SelSelectionCondition = Nothing
    Dim xSC As New SelSelectionConditions("dummy")
    Dim xSelectionLine As QDbSelectionLine = Nothing

    xSelCon = Nothing : xRange = Nothing
    If (Not (iDrilldown Is Nothing)) Then
      If (iArea = QDeAreaType.FilterSpace) Then
        If iDrilldown.SelectionLinesSpace.Count > 0 Then
          xSelectionLine = iDrilldown.SelectionLinesSpace(0)
        End If
      ElseIf (iArea = QDeAreaType.FilterState) Then
        If iDrilldown.SelectionLinesState.Count > 0 Then
          xSelectionLine = iDrilldown.SelectionLinesState(0)
        End If
      End If

      If ((Not (xSelectionLine Is Nothing))) Then
        For Each xRange In xSelectionLine.Ranges
          If (xRange.LowIsVariable) OrElse (xRange.SelectionType = QDeSelectionType.Node) Then
            iCancel = True
            Exit For
          End If
          xSelCon = GetSelectionCondition(xRange)
          If Not (xSelCon Is Nothing) Then xSC.Add(xSelCon)
        Next
      End If
    End If
    Return xSC
  End Function


  ''' <summary>
  ''' Returns Nothing for a missing range, a node range, or a range with a variable low or high. A
  ''' range whose only variable is its high bound is therefore skipped without cancelling.
  ''' </summary>
  Private Function GetSelectionCondition(ByVal iRange As QDbRange) As SelSelectionCondition
    Dim xSelCon As SelSelectionCondition = Nothing

    If (Not (iRange Is Nothing)) AndAlso (iRange.SelectionType <> QDeSelectionType.Node) AndAlso ((iRange.LowIsVariable = False) AndAlso (iRange.HighIsVariable = False)) Then
      xSelCon = New SelSelectionCondition()
      xSelCon.ObjName = iRange.Characteristic.Name.Value
      ' Bounds are passed by key. HighValue stays unset when the range has no high value.
      xSelCon.LowValue = iRange.Low.Key
      If (Not (iRange.High Is Nothing)) Then xSelCon.HighValue = iRange.High.Key
      xSelCon.Operator = QDgEnum.ToSelTOperatorType(iRange.Operator)
      xSelCon.Sign = QDgEnum.ToSelTSignType(iRange.Sign)
      xSelCon.PresentationFormat = SELTPresFormat.PlainText
    End If

    Return xSelCon
  End Function


  ''' <summary>
  ''' Adds one selector value per range of mSelectionLine, in range order, each named after
  ''' pCharacteristic.
  ''' </summary>
  Protected Overrides Sub SetValues(ByVal iValues As dramevel.bi.et.selector.api.ISelFullSelectedValues)
    MyBase.SetValues(iValues)

    Dim xHierarchy As QDsHierarchy
    For Each xRange As QDbRange In mSelectionLine.Ranges
      Dim xValue As ISelFullSelectedValue
      xValue = iValues.CreateSelectedValue

      xValue.InfoObjectName = pCharacteristic.Name.Value

      xValue.ValueSign = QDgEnum.ToAbap(xRange.Sign)
      xValue.ValueOperator = QDgEnum.ToAbap(xRange.Operator)

      ' A variable bound passes its internal value and uses the variable's name as the external
      ' value, and its text is masked when display access is lacking. A fixed bound writes the
      ' same value into both external fields.
      If xRange.LowIsVariable = True Then
        xValue.ValueLowInt = QDgGlobal.GetValue(xRange.Low)
        xValue.ValueLowExt = xRange.Low.Name
        If (CType(xRange.Low, QDbVariable).AccessAllowed >= QDeAccess.Display) Then
          xValue.ValueLowText = xRange.Low.Text.ValueResolvedPlain
        Else
          xValue.ValueLowText = QDgGlobal.TextPool("ZWD", "(Display not allowed)")
        End If
      Else
        xValue.ValueLowExt = QDgGlobal.GetValue(xRange.Low)
        xValue.ValueLowExtNC = QDgGlobal.GetValue(xRange.Low)
        xValue.ValueLowText = xRange.Low.Text.ValueResolvedPlain
      End If
      xValue.LowFlag = CType(QDgGlobal.GetValueFlag(xRange.Low), SELTLowHighFlag)

      xValue.ShiftLow = QDgEnum.ToAbap(xRange.ShiftLow)

      If Not (xRange.High Is Nothing) Then
        If xRange.HighIsVariable = True Then
          xValue.ValueHighInt = QDgGlobal.GetValue(xRange.High)
          xValue.ValueHighExt = xRange.High.Name
          If (CType(xRange.High, QDbVariable).AccessAllowed >= QDeAccess.Display) Then
            xValue.ValueHighText = xRange.High.Text.ValueResolvedPlain
          Else
            xValue.ValueHighText = QDgGlobal.TextPool("ZWD", "(Display not allowed)")
          End If
        Else
          xValue.ValueHighExt = QDgGlobal.GetValue(xRange.High)
          xValue.ValueHighExtNC = QDgGlobal.GetValue(xRange.High)
          xValue.ValueHighText = xRange.High.Text.ValueResolvedPlain
        End If
      End If
      xValue.HighFlag = CType(QDgGlobal.GetValueFlag(xRange.High), SELTLowHighFlag)

      xValue.ShiftHigh = QDgEnum.ToAbap(xRange.ShiftHigh)

      ' Hierarchy name and version follow one pattern: the value is always passed, and a variable
      ' also passes its own name as the external value. For the date, a fixed value goes into
      ' HierDateToExt rather than HierDateTo.
      xHierarchy = xRange.Hierarchy
      If (xHierarchy.NameIsVariable) Then
        xValue.HierName = QDgGlobal.GetValue(xHierarchy.Name)
        xValue.HierNameExt = xHierarchy.Name.Name
      Else
        xValue.HierName = QDgGlobal.GetValue(xHierarchy.Name)
      End If

      xValue.HierText = QDgGlobal.GetText(xHierarchy.Name)
      xValue.HierNameFlag = CType(QDgGlobal.GetValueFlag(xRange.Hierarchy.Name), SELTLowHighFlag)

      If (xHierarchy.VersionIsVariable) Then
        xValue.HierVersion = QDgGlobal.GetValue(xRange.Hierarchy.Version)
        xValue.HierVersionExt = xHierarchy.Version.Name
      Else
        xValue.HierVersion = QDgGlobal.GetValue(xRange.Hierarchy.Version)
      End If

      xValue.HierVersionText = QDgGlobal.GetText(xHierarchy.Version)
      xValue.HierVersionFlag = CType(QDgGlobal.GetValueFlag(xHierarchy.Version), SELTLowHighFlag)

      If (xHierarchy.DateToIsVariable) Then
        xValue.HierDateTo = QDgGlobal.GetValue(xHierarchy.DateTo)
        xValue.HierDateToExt = xHierarchy.DateTo.Name
      Else
        xValue.HierDateToExt = QDgGlobal.GetValue(xHierarchy.DateTo)
      End If

      xValue.HierDateToFlag = CType(QDgGlobal.GetValueFlag(xHierarchy.DateTo), SELTLowHighFlag)
      If (xHierarchy.TempHierJoinType = "") Then
        xValue.HierDateToText = xValue.HierDateToExt
      Else
        xValue.HierDateToText = xValue.TempHierValue
      End If
      ' The temporal join type is passed through unchanged, and its flag is always set to Low.
      xValue.TempHierValue = xHierarchy.TempHierJoinType

      xValue.TempHierFlag = SELTLowHighFlag.Low
      iValues.Add(xValue)
    Next
  End Sub

  ''' <summary>
  ''' Rebuilds mSelectionLine's ranges from the selector's values. The ranges are cleared before
  ''' anything else, so a Nothing or empty result leaves the line with no ranges. Values whose
  ''' LowFlag is not above zero are skipped.
  ''' </summary>
  Protected Overrides Sub GetValues(ByVal iValues As ISelFullSelectedValues)
    MyBase.GetValues(iValues)

    Dim xHierarchy As New QDsHierarchy()
    mSelectionLine.Ranges.Clear()

    If ((Not iValues Is Nothing)) Then
      For Each lValue As ISelFullSelectedValue In iValues
        If lValue.LowFlag > 0 Then
          Dim xRange As New QDbRange()
          xRange.Sign = QDgEnum.ToSign(lValue.ValueSign)
          xRange.Operator = QDgEnum.ToOpt(lValue.ValueOperator)
          xRange.ShiftLow = QDgEnum.ToInteger(lValue.ShiftLow)
          xRange.ShiftHigh = QDgEnum.ToInteger(lValue.ShiftHigh)

          ' Variable bounds are recreated from the internal value, and fixed bounds from the ExtNC
          ' field that SetValues fills.
          If lValue.LowFlag = SELTLowHighFlag.VariableValue Then
            xRange.Low = QDgGlobal.CreateValue(CType(lValue.LowFlag, QDeLowHighFlag), lValue.ValueLowInt, lValue.ValueLowText, pCharacteristic)
          Else
            xRange.Low = QDgGlobal.CreateValue(CType(lValue.LowFlag, QDeLowHighFlag), lValue.ValueLowExtNC, lValue.ValueLowText, pCharacteristic)
          End If

          If lValue.HighFlag = SELTLowHighFlag.VariableValue Then
            xRange.High = QDgGlobal.CreateValue(CType(lValue.HighFlag, QDeLowHighFlag), lValue.ValueHighInt, lValue.ValueHighText, pCharacteristic)
          Else
            xRange.High = QDgGlobal.CreateValue(CType(lValue.HighFlag, QDeLowHighFlag), lValue.ValueHighExtNC, lValue.ValueHighText, pCharacteristic)
          End If

          xHierarchy.Name = QDgGlobal.CreateValue(CType(lValue.HierNameFlag, QDeLowHighFlag), lValue.HierName, lValue.HierText, Nothing)
          ' The hierarchy version's text is taken from the version value itself.
          xHierarchy.Version = QDgGlobal.CreateValue(CType(lValue.HierVersionFlag, QDeLowHighFlag), lValue.HierVersion, lValue.HierVersion, QDmMetaBase.MetaHierarchyVersion)

          ' if hierarchy is time dependent add date  information
          If ((mSelectionLine.Characteristic.HierarchiesTimeDependent) _
            OrElse (mSelectionLine.Characteristic.HierarchiesStructureTimeDependent)) Then
            ' The date is read only when the characteristic's hierarchies or hierarchy structures
            ' are time dependent.
            If (lValue.HierDateToFlag = SELTLowHighFlag.VariableValue) Then
              xHierarchy.DateTo = QDgGlobal.CreateValue(CType(lValue.HierDateToFlag, QDeLowHighFlag), lValue.HierDateTo, QDmMetaBase.MetaDate)
            Else
              xHierarchy.DateTo = QDgGlobal.CreateValue(CType(lValue.HierDateToFlag, QDeLowHighFlag), lValue.HierDateToExt, QDmMetaBase.MetaDate)
            End If
          End If
          xHierarchy.TempHierJoinType = lValue.TempHierValue
          xRange.Hierarchy = xHierarchy
          mSelectionLine.Ranges.Add(xRange, True)
        End If
      Next
    End If

    ' Clipboard views of the same area type that pointed to old ranges of this line are rebound to
    ' the rebuilt range with the same key. If that key no longer exists, the view is removed.
    If Not (CurrentClipboard Is Nothing) Then
      If CurrentClipboard.AreaType = CurrentCommandContext.AreaType Then
        Dim xOneView As IQDView = Nothing
        Dim xOneRange As QDbRange = Nothing
        Dim xRangeIdx As Integer = -1

        Dim i As Integer = 0
        Do While i < CurrentClipboard.Views.Count
          If TypeOf CurrentClipboard.Views.Item(i).ModelObject Is QDbRange Then
            xOneRange = CType(CurrentClipboard.Views.Item(i).ModelObject, QDbRange)
            If xOneRange.SelectionLine Is mSelectionLine Then
              If CType(mSelectionLine.Ranges, QDcCollectionBase).Contains(xOneRange.Key) Then
                CurrentClipboard.Views.Item(i).ModelObject = mSelectionLine.Ranges(xOneRange.Key)
                CurrentClipboard.Views.Item(i).IsInClipboard = True
              Else
                CurrentClipboard.Views.RemoveAt(i)
                ' Steps back after RemoveAt so that the i += 1 below rechecks the item that moved
                ' into slot i. For example, removing at 2 makes the next pass look at the new item
                ' 2.
                i -= 1
              End If
            End If
          End If
          i += 1
        Loop
      End If
    End If

    ' An empty result triggers a redisplay with the UsingOnly detail. In every case, the selection
    ' is marked as changed.
    If (iValues Is Nothing) OrElse (iValues.Count = 0) Then mSelectionLine.Ranges.Selection.OnRedisplayNecessary(QDaChangeDetailEventArgs.UsingOnly)
    mSelectionLine.Selection.Changed(False) = True
  End Sub

End Class
#End Region
