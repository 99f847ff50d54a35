''' <summary>
''' Conditions and exceptions of a stored query: created by their commands, a line added in their editor as the user adds
''' it (OK), the query saved under a new name and opened again.
''' </summary>
<Collection("Designer")>
Public Class ConditionTests

    <Fact>
    Public Sub ConditionWithALineIsSavedWithTheQueryAndOpensAgain()
        Dim lCondition As QDbCondition = CType(NewWithLine("NewCondition", Pick("oStructure1", "Revenue")), QDbCondition)
        Dim lLine As QDbConditionLine = lCondition.ConditionLines.Cast(Of QDbConditionLine)().Single()
        Assert.Equal("Revenue", QDgGlobal.Elements(lLine.StructureMember1.Value).Text.Value)

        SaveAndOpen("ZQD_COND")
        Dim lSaved As QDbCondition = Designer.App().Query.Conditions.Using.OfType(Of QDbCondition)().Single()
        Assert.True(lSaved.Active.Value)
        lLine = lSaved.ConditionLines.Cast(Of QDbConditionLine)().Single()
        Assert.Equal("GT", lLine.Operator.Value)
        Assert.Equal("100", lLine.Low.Value.Name)
    End Sub

    <Fact>
    Public Sub ExceptionWithAnAlertLevelIsSavedWithTheQueryAndOpensAgain()
        Dim lException As QDbException = CType(NewWithLine("NewException", Pick("oLevel", "Bad 1")), QDbException)
        Assert.Single(lException.ExceptionValues.Cast(Of QDbExceptionValue)())
        ' its Definition offers the members of the query's structure to define it on
        Dim lMember As QDbElement = Designer.App().Query.Sheet.FirstStructure.Using(0)
        Assert.True(lException.StructureMember1.ValuesAllowed().Contains(lMember.Uid))

        SaveAndOpen("ZQD_EXC")
        Dim lValue As QDbExceptionValue = Designer.App().Query.Exceptions.Using.OfType(Of QDbException)().Single().ExceptionValues.Cast(Of QDbExceptionValue)().Single()
        Assert.Equal("07", lValue.AlertLevel.Value)
        Assert.Equal("GT", lValue.OperatorValue.Value)
        Assert.Equal("100", lValue.LowValue.Value.Name)
    End Sub

    <Fact>
    Public Sub ExceptionWithAWarningOnItsPropertiesPageIsSavedAndCheckedAgain()
        Designer.SaveOnServer("ZQD_EXC_SAVE", "DE")
        Designer.App().SyncLoadQuery("ZQD_EXC_SAVE")
        Dim lTree As QDuHeaderTree = AreaTree(QDeAreaType.Exception)
        lTree.trvTree.SelectedNode = lTree.Root
        Designer.Execute("NewException")
        Dim lException As QDbException = Designer.App().Query.Exceptions.Using.OfType(Of QDbException)().Single()
        ' a presentation on characteristic cells chosen while that presentation is off: warning 30 on the property
        lException.PresentationOnTuple.Value = QDpExceptionPresentationOnTuple.Row
        Designer.WaitForCheck()
        Designer.Execute("Check")
        Designer.WaitForCheck()
        Designer.SelectNode(Designer.Nodes(lTree.Root).Single(Function(n) n.ModelObject Is lException))
        Designer.Execute("ViewProperties")
        Designer.WaitForCheck()
        Dim lField As Reflection.FieldInfo = GetType(QDpPropertyBase).GetField("MessageChangedEvent", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        Dim lPage As QDpPropertyMulti = CType(lField.GetValue(lException.PresentationOnTuple), [Delegate]).GetInvocationList().Select(Function(d) d.Target).OfType(Of QDpPropertyMulti)().Single()
        Dim lMessage As QDbMessage = lPage.Messages.Cast(Of QDbMessage)().Single()

        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
        Designer.Execute("SaveQuery")
        ' the check after the save must not meet a message kept under the element's virtual UID (it ended the designer)
        QDbMessageManager.CheckAbort()
        Assert.False(lException.IsNew)
        Assert.True(lPage.Messages.Contains(lMessage.Key))
        Designer.Execute("Check")
        Designer.WaitForCheck()
        Assert.Contains(lPage.Messages.Cast(Of QDbMessage)(), Function(m) m.Number = 30)
    End Sub

    <Fact>
    Public Sub ConditionOnAPastedMemberIsSavedAndCheckedAgain()
        Designer.App().SyncLoadQuery("ZSALES_Q001")
        SaveAndOpen("ZQD_COND_SAVE")
        Dim lColumns As QDbViewNode = Designer.Trees().Single(Function(t) t.DisplayContext.AreaType = QDeAreaType.Column).Root
        Designer.SelectNode(Designer.Nodes(lColumns).First(Function(n) n.Text = "Revenue"))
        Designer.Execute("Copy")
        Designer.Execute("Paste")
        Designer.WaitForCheck()
        Dim lCopy As QDbElement = Designer.App().Query.Sheet.Columns.Using.Cast(Of QDbElement)().Single().Using.Cast(Of QDbElement)().Single(Function(e) e.IsNew)
        Dim lLine As QDbConditionLine = CType(NewWithLine("NewCondition", Pick("oStructure1", lCopy.Uid), False), QDbCondition).ConditionLines.Cast(Of QDbConditionLine)().Single()

        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
        Designer.Execute("SaveQuery")
        Assert.False(lCopy.IsNew)
        ' the line still finds its member under the server's UID, so the query is checked and saved again
        Assert.Same(lCopy, lLine.StrMem1Element)
        Assert.True(Designer.App().Query.Check())
    End Sub

    Private Shared Function AreaTree(ByVal iArea As QDeAreaType) As QDuHeaderTree
        If Not Designer.Trees().Any(Function(t) t.DisplayContext.AreaType = iArea) Then Designer.Execute(If(iArea = QDeAreaType.Condition, "ViewConditions", "ViewExceptions"))
        Return Designer.Trees().First(Function(t) t.DisplayContext.AreaType = iArea)
    End Function

    ''' <summary>
    ''' Opens ZSALES_Q001 (unless iOpen is False), runs the new-command with the area's root selected, and in the new
    ''' element's editor adds a line (the given pick, operator Greater than, value 100), OK; returns the new element.
    ''' </summary>
    Private Shared Function NewWithLine(ByVal iCommand As String, ByVal iPick As Func(Of Boolean), Optional ByVal iOpen As Boolean = True) As QDbElement
        If iOpen Then Designer.App().SyncLoadQuery("ZSALES_Q001")
        Dim lArea As QDeAreaType = If(iCommand = "NewCondition", QDeAreaType.Condition, QDeAreaType.Exception)
        Dim lTree As QDuHeaderTree = AreaTree(lArea)
        lTree.trvTree.SelectedNode = lTree.Root
        Designer.Execute(iCommand)
        Dim lElement As QDbElement = If(lArea = QDeAreaType.Condition, Designer.App().Query.Conditions, Designer.App().Query.Exceptions).Using(0)

        Designer.App().CurrentCommandManager.CalculateContext(lElement)
        Dim lDriver As New Designer(Designer.Shown("QDfEditVariable"), Designer.Click("oNew"), iPick, Pick("oOperator", "GT"), Enter("oValueFrom", "100"),
                                    Designer.Click("oAdd"), Designer.Click("oOK"))
        Designer.Execute("EditElement")
        Assert.True(lDriver.Done, lDriver.ToString())
        Return lElement
    End Function

    ''' <summary>Saves the query under a new name (save-as dialog; the designer then shows the saved query unchanged), opens a new one and the saved one again.</summary>
    Private Shared Sub SaveAndOpen(ByVal iName As String)
        Dim lDriver As New Designer(Designer.Shown("OSDialogForm"), Designer.TypeText("edtTechName", iName), Designer.TypeText("edtDescription", iName),
                                    Designer.Click("btnOK"))
        Designer.App().CurrentCommandManager.CalculateContext(Designer.App().Query)
        Designer.Execute("SaveAsQuery")
        Assert.True(lDriver.Done, lDriver.ToString())
        Assert.False(Designer.App().Query.Changed, Designer.Message)
        Designer.NewQuery("ZSALES_C1")
        Designer.App().SyncLoadQuery(iName)
        Assert.Equal(iName, Designer.App().Query.Name.Value)
    End Sub

    ''' <summary>Step: picks the entry with this key or text in the drop-down of the editor's field.</summary>
    Friend Shared Function Pick(ByVal iField As String, ByVal iKey As String) As Func(Of Boolean)
        Return Function()
                   Dim lBox As ComboBox = Designer.Find(iField).Controls.Find("oDropDown", True).OfType(Of ComboBox)().Single()
                   Dim lItem As Object = lBox.Items.OfType(Of IQDNamedObject)().FirstOrDefault(Function(i) i.Key = iKey OrElse i.ToString() = iKey)
                   If lItem Is Nothing Then Return False
                   lBox.SelectedItem = lItem
                   Return True
               End Function
    End Function

    ''' <summary>Step: types the text into the editor's field and moves on to the Add button (the field takes its value as it is left).</summary>
    Private Shared Function Enter(ByVal iField As String, ByVal iText As String) As Func(Of Boolean)
        Return Function()
                   Dim lEdit As TextBox = Designer.Find(iField).Controls.Find("oEdit", True).OfType(Of TextBox)().Single()
                   lEdit.Focus()
                   lEdit.Text = iText
                   lEdit.FindForm().ActiveControl = Designer.Find("oAdd")
                   Return True
               End Function
    End Function
End Class
