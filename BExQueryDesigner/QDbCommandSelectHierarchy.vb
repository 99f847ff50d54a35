' Lets the user choose the presentation hierarchy of a drilldown taken from the first view of the
' command context. When connected, a pooled selector is seeded with the current hierarchy by
' SetValues, shown, and read back by GetValues. Offline, a local dialog edits the same hierarchy
' object directly. After a confirmed choice, AfterSelection reloads the hierarchy metadata, marks
' the drilldown changed and redraws it. pDrilldown, pCharacteristic and pHierarchy carry state
' between these steps, so SelectHierarchy must fill them before SetValues or GetValues run.
Imports dramevel.bi.et.common.appl
Imports dramevel.bi.et.common.appl.Log
Imports dramevel.bi.et.common.appl.TextPool

Imports dramevel.bi.et.selector.BExSelectorDialog
Imports dramevel.bi.et.selector.api

Friend Class QDbCommandSelectHierarchy
    Inherits QDbCommandBase
    ''' <summary>
    ''' Drilldown being edited; ExecuteCommand sets it, and GetValues and AfterSelection write the
    ''' result back to it.
    ''' </summary>
    Protected pDrilldown As QDbDrilldown

    '''<summary>characteristic, the drilldown refers to</summary>
    Protected pCharacteristic As QDbCharacteristic

    '''<summary>hierarchy of drilldown</summary>
    Protected pHierarchy As QDsHierarchy

#Region "Constructors"

    Protected Overrides Sub Init()
        Init("SelectHierarchy", QDgConstants.IconId.ValueHelp, "421", "F4")
    End Sub

    Protected Overloads Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)

        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        pContextChangedForce = True
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
        Me.pDrilldown = Nothing
        pCharacteristic = Nothing
    End Sub

    '''<summary>Constructor</summary>
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
        Me.pDrilldown = Nothing
        pCharacteristic = Nothing
    End Sub
#End Region

    '''<summary>Select hierarchy for drilldown without being connected</summary>
    Private Function SelectHierarchyLocal(ByVal iDrilldown As QDbDrilldown) As Boolean
        Dim inDlg As QDfHierarchySelect = New QDfHierarchySelect
        Dim hierarchyDef As QDsHierarchy = iDrilldown.PresentationHierarchy
        'init QDfHierarchySelect-Dlg
        inDlg.Characteristic = iDrilldown.Characteristic
        hierarchyDef.GetKeys(inDlg.HierarchyName, inDlg.HierarchyVersion, inDlg.HierarchyDateTo)
        inDlg.HierarchyTHJT = hierarchyDef.TempHierJoinType
        ' On OK the chosen name, version and date-to are stored as constants together with the
        ' join type, and True is returned. On cancel nothing is changed and False is returned; the
        ' dialog is disposed on both paths.
        If (inDlg.ShowDialog = DialogResult.OK) Then

            hierarchyDef.SetConstantName(inDlg.HierarchyName)
            hierarchyDef.SetConstantVersion(inDlg.HierarchyVersion)
            hierarchyDef.SetConstantDateTo(inDlg.HierarchyDateTo)
            hierarchyDef.TempHierJoinType = inDlg.HierarchyTHJT

            Dim retVal As Boolean = True
            inDlg.Dispose()
            Return retVal
        End If
        inDlg.Dispose()
        Return False
    End Function


    Protected Overrides Function ExecuteCommand() As Boolean
        Dim retVal As Boolean = False
        ' Without views there is no drilldown to take, so the command stops with False.
        If Me.CurrentCommandContext.Views Is Nothing Then
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If

        ' BEX - Variantenabhaengige Abfragen #2363212: Takes drilldown from first view in commandcontext
        If (TypeOf Me.CurrentCommandContext.FirstView.ModelObject Is QDbDrilldown) Then
            pDrilldown = CType(Me.CurrentCommandContext.FirstView.ModelObject, QDbDrilldown)
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " model object must be drilldown", "")
        End If

        ' The connection state decides between the selector and the offline dialog.
        If QDgGlobal.IsConnected Then
            retVal = SelectHierarchy(pDrilldown)
        Else
            retVal = SelectHierarchyLocal(pDrilldown)
        End If
        ' Post-processing runs only after a confirmed choice, and its return value is not used.
        If retVal Then
            AfterSelection()
        End If
        ' pIsChanging mirrors whether a hierarchy was chosen.
        pIsChanging = retVal
        Return retVal
    End Function

    ''' <summary>
    ''' Bug #10037149: Execute button does not work if value is entered manually.
    ''' Retrieves a hierarchy selector from the pool and adds it to the pool.
    ''' </summary>
    Protected Overridable Function GetHierarchySelector() As SelUIHierarchySelector
        Dim hierSelector As SelUIHierarchySelector = Nothing

        hierSelector = Me.ApplicationData.PoolSelectHier.Get()
        Me.ApplicationData.PoolSelectHier.Add(hierSelector)

        Return hierSelector
    End Function


    Protected Overridable Function SelectHierarchy(ByVal iDrilldown As QDbDrilldown) As Boolean
        Dim retVal As Boolean
        'preparations
        pCharacteristic = iDrilldown.Characteristic
        ' Both fields must be set here because SetValues and GetValues read pHierarchy.
        pHierarchy = iDrilldown.PresentationHierarchy

        'this is what we select here
        Dim hierSelector As SelUIHierarchySelector = GetHierarchySelector()
        'initialize hierselector
        Dim sValues As ISelFullSelectedValues
        Dim hierContext As SelContext
        'var editor can be accessed only if the selectionobject is available - we 
        'have to activate this one
        If (QDbCommandBase.psVariableEditor Is Nothing) Then
            QDbCommandBase.psVariableEditor = New QDbSelectorVariableEditor(ApplicationData)
        End If
        ' Without a characteristic no selector is shown and the result stays False.
        If Not pCharacteristic Is Nothing Then
            ' The context is keyed by the characteristic's name and the name of the current
            ' query's InfoProvider.
            hierContext = SELContextFactory.GetDefaultContext(SELTCaller.SELCallerHierarchyChooser, pCharacteristic.Name.Value, CurrentQuery.InfoProvider.Name.Value)
            hierContext.SelectionObject.VariableEditor = QDbCommandBase.psVariableEditor
            SetContext(hierContext)
            sValues = hierContext.Selections
            ' Selections are cleared first, so after SetValues they hold at most the one entry
            ' describing the current hierarchy.
            sValues.Clear()
            SetValues(sValues)
            hierSelector.Selections = sValues
            hierSelector.SelectorContext = hierContext
            'set presentationformat for Context
            If (CurrentCommandManager IsNot Nothing AndAlso CurrentCommandManager.ApplicationData IsNot Nothing) Then
                ' The display format follows the application's technical-name setting, and any
                ' other setting falls back to key only. Without a command manager the selector's
                ' own format is kept.
                Select Case CurrentCommandManager.ApplicationData.TechnicalNamePresentation
                    Case QDeTechnicalNamePresentation.Key
                        hierSelector.SelectorContext.DisplayFormat = SELTPresentation.SELPresentKey
                    Case QDeTechnicalNamePresentation.Text
                        hierSelector.SelectorContext.DisplayFormat = SELTPresentation.SELPresentText
                    Case QDeTechnicalNamePresentation.KeyText
                        hierSelector.SelectorContext.DisplayFormat = SELTPresentation.SELPresentIdAndText
                    Case QDeTechnicalNamePresentation.TextKey
                        hierSelector.SelectorContext.DisplayFormat = SELTPresentation.SELPresentTextAndId
                    Case Else
                        hierSelector.SelectorContext.DisplayFormat = SELTPresentation.SELPresentKey
                End Select
            End If

            ' True only when the selector is confirmed and returns selections; those selections
            ' are then written back through GetValues.
            If hierSelector.ShowSelector() Then
                If Not hierSelector.Selections Is Nothing Then
                    sValues = hierSelector.Selections
                    GetValues(sValues)
                    retVal = True
                End If
            End If

        End If

        Return retVal
    End Function

    Protected Overridable Sub SetContext(ByVal iContext As ISelContext)
        ' Allows variables as well as fixed values in the selector.
        iContext.SelectionObject.AllowVariables = True
    End Sub

    '''<summary>SetValues(iValues) </summary>
    Protected Overridable Sub SetValues(ByVal iValues As ISelFullSelectedValues)
        Dim sValue As ISelFullSelectedValue
        sValue = iValues.CreateSelectedValue
        ' For a drilldown without a hierarchy nothing is added, so the selector opens empty.
        If pHierarchy.IsHierarchy Then
            sValue.HierName = QDgGlobal.GetValue(pHierarchy.Name)
            sValue.HierNameFlag = QDgGlobal.GetValueFlag(pHierarchy.Name)
            sValue.HierText = pHierarchy.Name.Text.Value
            sValue.HierVersion = QDgGlobal.GetValue(pHierarchy.Version)
            sValue.HierVersionFlag = QDgGlobal.GetValueFlag(pHierarchy.Version)
            If Not pHierarchy.Version Is Nothing Then
                sValue.HierVersionExt = pHierarchy.Version.Name
                sValue.HierVersionText = pHierarchy.Version.Name
            End If
            sValue.HierDateToFlag = QDgGlobal.GetValueFlag(pHierarchy.DateTo)
            ' With flag BT, the date value goes to HierDateTo and its name to HierDateToExt. For
            ' any other flag the value itself goes to HierDateToExt, which is exactly where
            ' GetValues reads it back in that case.
            If sValue.HierDateToFlag = SELTLowHighFlag.BT Then
                sValue.HierDateTo = QDgGlobal.GetValue(pHierarchy.DateTo)
                sValue.HierDateToExt = pHierarchy.DateTo.Name
                sValue.HierDateToText = QDgGlobal.GetText(pHierarchy.DateTo)
            Else
                sValue.HierDateToExt = QDgGlobal.GetValue(pHierarchy.DateTo)
                sValue.HierDateToText = QDgGlobal.GetText(pHierarchy.DateTo)
            End If
            sValue.TempHierValue = pHierarchy.TempHierJoinType
            ' Example: an empty join type gives flag LH_EQ, and any non-empty value gives LH_VAR.
            If sValue.TempHierValue = "" Then
                sValue.TempHierFlag = SELTLowHighFlag.LH_EQ
            Else
                sValue.TempHierFlag = SELTLowHighFlag.LH_VAR
            End If
            iValues.Add(sValue)

        End If
    End Sub

    Protected Overridable Sub GetValues(ByVal iValues As ISelFullSelectedValues)
        Dim sValue As ISelFullSelectedValue
        Dim index As Integer = 0
        ' Only the first entry is read, and an empty list leaves both the hierarchy and the
        ' drilldown unchanged.
        If (iValues.Count > 0) Then
            sValue = iValues.Item(index)
            ' The selector flags are converted to QDeLowHighFlag by a numeric cast.
            pHierarchy.Name = QDgGlobal.CreateValue(CType(sValue.HierNameFlag, QDeLowHighFlag), sValue.HierName, sValue.HierText, Nothing)
            pHierarchy.Version = QDgGlobal.CreateValue(CType(sValue.HierVersionFlag, QDeLowHighFlag), sValue.HierVersion, QDmMetaBase.MetaHierarchyVersion)
            If sValue.HierDateToFlag = SELTLowHighFlag.BT Then
                pHierarchy.DateTo = QDgGlobal.CreateValue(CType(sValue.HierDateToFlag, QDeLowHighFlag), sValue.HierDateTo, QDmMetaBase.MetaDate)
            Else
                pHierarchy.DateTo = QDgGlobal.CreateValue(CType(sValue.HierDateToFlag, QDeLowHighFlag), sValue.HierDateToExt, QDmMetaBase.MetaDate)
            End If
            pHierarchy.TempHierJoinType = sValue.TempHierValue

            If Not pDrilldown Is Nothing Then
                pDrilldown.PresentationHierarchy = pHierarchy
                ' HierarchyActive here follows whether a name is set; AfterSelection later sets it
                ' again from WithHierarchy.
                pDrilldown.HierarchyActive.Value = Not (pDrilldown.PresentationHierarchy.Name Is Nothing)
            End If
        End If
    End Sub

    Protected Overridable Function AfterSelection() As Boolean
        If Not pDrilldown Is Nothing Then
            ' Metadata is reloaded for the drilldown's characteristic before HierarchyActive is
            ' derived from WithHierarchy. The drilldown is then marked changed and redrawn as a
            ' text-only change.
            pDrilldown.PresentationHierarchy.GetHierachyMeta(pDrilldown.Characteristic, True) 'bei DebugQuery kommt qd mit dieser methode nicht zurecht (hier geht man zu schnell)
            pDrilldown.HierarchyActive.Value = pDrilldown.WithHierarchy
            pDrilldown.Changed(False) = True
            pDrilldown.OnRedisplayNecessary(QDaChangeDetailEventArgs.TextOnly)
        End If
        ' Always returns False.
        Return False
    End Function

    '''<summary>Updates this Commandes Visible State.</summary>
    '''<remarks>@see QDbCommand.UpdateVisibleState</remarks>
    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        ' Always visible and enabled, without forcing the update.
        SetVisibility(True, True, False)
    End Sub

End Class
