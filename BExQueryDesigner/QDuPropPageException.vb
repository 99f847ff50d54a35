' Property page that loads one or more exception objects from the current command context into a
' tabbed set of controls and shows whether they may be edited. ToDialog walks every view, collects
' each exception's values into one QDpPropertyMulti per field, and then loads those into the
' controls between BeginInit and EndInit, fitting the structure-dependent selectors to the query
' sheet's first and second structures. Two optional editor controls can be plugged in through
' DetailEditor and DetailEditor2; each lives in its own group, and that group is visible only
' while an editor is set. After loading, TargetActiveValueChangedHandler ties the read-only state
' of the presentation fields to the two "presentation active" checkboxes, and ReadOnly locks the
' whole page if any loaded exception is not open to change.
Partial Friend Class QDuPropPageException
    Implements IQDEventDispatcher

#Region " Declarations "
#Region "DetailEditor (Presentation on cells)"
    ''' <summary>
    ''' Control hosted in oDetailEditorGroup. It is typed as Control but exposed as IQDControl, so
    ''' any editor assigned through DetailEditor must also be a Control or the conversion in the
    ''' setter fails.
    ''' </summary>
    Private mDetailEditor As Control = Nothing
#End Region
    ''' <summary>
    ''' Same role as mDetailEditor, but hosted in oDefaultCharacteristicRestrictionsEditor and set
    ''' through DetailEditor2.
    ''' </summary>
    Private mDetailEditor2 As Control = Nothing
#End Region

    ''' <summary>
    ''' InitializeComponent has to run first, because OnNew uses oButtonEdit, which the designer
    ''' code creates.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnNew()

    End Sub

    ''' <summary>
    ''' Binds the edit button to the "EditElement" entry of the application command table. Derived
    ''' classes can override this to bind other commands.
    ''' </summary>
    Protected Overridable Sub OnNew()
        Me.oButtonEdit.Command = QDbApplicationData.Commands()("EditElement")
    End Sub

    ''' <summary>
    ''' Every caption comes from QDgGlobal.TextPool, which is given a text key and an English
    ''' default text.
    ''' </summary>
    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()
        '
        'oPageGeneral
        '
        Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        '
        'oActive
        '
        Me.oActive.Text = QDgGlobal.TextPool("492", "Exception is active")
        '
        'oDescription
        '
        Me.oDescription.Text = QDgGlobal.TextPool("270", "Description")
        '
        'oPageDefinition
        '
        Me.oPageDefinition.Text = QDgGlobal.TextPool("493", "Definition")
        '
        'oDefaultDefinedOn
        '
        Me.oDefaultDefinedOn.Text = QDgGlobal.TextPool("494", "Exception is defined on")
        '
        'oDefaultCalculationTime
        '
        Me.oDefaultCalculationTime.Text = QDgGlobal.TextPool("495", "Time of calculation")
        '
        'oCalculationTime
        '
        Me.oCalculationTime.Text = QDgGlobal.TextPool("496", "Before list calculation")
        '
        'oPagePresentation
        '
        Me.oPagePresentation.Text = QDgGlobal.TextPool("302", "Presentation")
        '
        'oDefaultPresentationCells
        '
        Me.oDefaultPresentationCells.Text = QDgGlobal.TextPool("497", "Data cells")
        '
        'oPresentationCellsActive
        '
        Me.oPresentationCellsActive.Text = QDgGlobal.TextPool("498", "Presentation on data cells is active")
        '
        'oDefaultPresentationTuples
        '
        Me.oDefaultPresentationTuples.Text = QDgGlobal.TextPool("499", "Characteristic cells")
        '
        'oPresentationTuplesActive
        '
        Me.oPresentationTuplesActive.Text = QDgGlobal.TextPool("500", "Presentation on characteristic cells is active")
        '
        'oDetailEditorGroup
        '
        Me.oDetailEditorGroup.Text = QDgGlobal.TextPool("507", "Define exception values")

        '
        'oDefaultCharacteristicRestrictionsEditor
        '
        Me.oDefaultCharacteristicRestrictionsEditor.Text = QDgGlobal.TextPool("510", "Define cell restrictions")
        '
        'oPageCharacteristicRestrictions
        '
        Me.oPageCharacteristicRestrictions.Text = QDgGlobal.TextPool("511", "Cell restrictions")
        '
        'oExceptionType
        '
        Me.oExceptionType.Text = QDgGlobal.TextPool("517", "Default operator (used for all unlisted characteristics)")
        '
        'oPresentationTuples
        '
        Me.oPresentationTuples.Text = ""
        ' These selector items get empty captions. In ToDialog, the enclosing
        ' oDefaultPresentationCellsStructure items get the structure names as their captions
        ' instead.
        Me.oPresentationCellsStructure1.Text = ""
        Me.oPresentationCellsStructure2.Text = ""
        Me.oPresentationCellsStructureMember1.Text = ""
        Me.oPresentationCellsStructureMember2.Text = ""
        '
        ' Content
        ' 
        Me.oPageContent.Text = QDgGlobal.TextPool("ZTJ", "Content")
        ' The switch texts belong to the Content page. ToDialog adds that page to the tab control
        ' or removes it, depending on QDgCapabilities.IsSwitchVisible.
        Me.oSwitch.Text = QDgGlobal.TextPool("ZTK", "Switch")
        Me.oLabelSwitch.Text = QDgGlobal.TextPool("ZTI", "Entering a switch here makes the switch element dependent on this switch. It will only be available in the executed report if the switch is activated in the switch framework. Enter the name of the switch here.")
    End Sub

    ''' <summary>
    ''' Hides both editor groups while no editor has been assigned. From then on only the
    ''' DetailEditor setters change that visibility. Every structure and operator selector is set to
    ''' show technical names as Text before the base initialisation runs.
    ''' </summary>
    Protected Overrides Sub InitUI()
        ' Presentation on cells details
        Me.oDetailEditorGroup.Visible = Not Me.mDetailEditor Is Nothing
        Me.oDefaultCharacteristicRestrictionsEditor.Visible = Not Me.mDetailEditor2 Is Nothing

        ' Defined on
        Me.oDefinedOnStructure1.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oDefinedOnStructure2.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        ' Type of exception
        Me.oExceptionType.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        ' Presentation on Cells
        Me.oPresentationCellsStructure1.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oPresentationCellsStructure2.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        Me.oPresentationCellsStructureMember1.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oPresentationCellsStructureMember2.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        ' Effect on characteristic cells
        Me.oPresentationTuples.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        MyBase.InitUI()
    End Sub

#Region " IQDContainer "

    ''' <summary>
    ''' The setter has three cases. Nothing removes the current editor and hides the group. A
    ''' different control swaps the old editor out, shows the group and adds the new editor as
    ''' visible. The same control again leaves the group alone. The field always ends up holding the
    ''' assigned value.
    ''' </summary>
    Public Property DetailEditor() As IQDControl
        Get
            Return mDetailEditor
        End Get
        Set(ByVal Value As IQDControl)
            Dim lOldEditor As Control
            Dim lNewEditor As Control

            lOldEditor = mDetailEditor
            lNewEditor = Value
            If Value Is Nothing Then
                If Not lOldEditor Is Nothing Then
                    Me.oDetailEditorGroup.Controls.Remove(lOldEditor)
                End If
                Me.oDetailEditorGroup.Visible = False
            Else
                ' The identity check keeps a repeated assignment of the same editor from being
                ' removed and added back to the group.
                If Not Value Is mDetailEditor Then
                    Me.oDetailEditorGroup.Controls.Remove(lOldEditor)

                    Me.oDetailEditorGroup.Visible = True
                    Me.oDetailEditorGroup.Controls.Add(lNewEditor)
                    lNewEditor.Visible = True
                End If

            End If
            mDetailEditor = lNewEditor
        End Set
    End Property

    ''' <summary>
    ''' Works exactly like DetailEditor, but for the cell-restrictions group and mDetailEditor2.
    ''' </summary>
    Public Property DetailEditor2() As IQDControl
        Get
            Return mDetailEditor2
        End Get
        Set(ByVal Value As IQDControl)
            Dim lOldEditor As Control
            Dim lNewEditor As Control

            lOldEditor = mDetailEditor2
            lNewEditor = Value
            If Value Is Nothing Then
                If Not mDetailEditor2 Is Nothing Then
                    Me.oDefaultCharacteristicRestrictionsEditor.Controls.Remove(lOldEditor)
                End If
                Me.oDefaultCharacteristicRestrictionsEditor.Visible = False
            Else
                If Not Value Is mDetailEditor2 Then
                    Me.oDefaultCharacteristicRestrictionsEditor.Controls.Remove(lOldEditor)

                    Me.oDefaultCharacteristicRestrictionsEditor.Visible = True
                    Me.oDefaultCharacteristicRestrictionsEditor.Controls.Add(lNewEditor)
                    lNewEditor.Visible = True
                End If

            End If
            mDetailEditor2 = lNewEditor
        End Set
    End Property

#End Region
    ''' <summary>
    ''' Loads the page from the current selection. Each QDpPropertyMulti below receives one entry
    ''' per view, in view order, and is then handed to the matching control through
    ''' FromPropertyMulti.
    ''' </summary>
    Protected Overrides Sub ToDialog()
        Dim lException As QDbException = Nothing
        Dim lExceptionFirst As QDbException = Nothing
        Dim lActive As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnCellsActive As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnTupleActive As QDpPropertyMulti = New QDpPropertyMulti

        ' lBlocked starts as False and ends up as the page's ReadOnly value.
        Dim lBlocked As Boolean
        Dim lCommandManager As QDbCommandManager
        Dim lQuery As QDbQuery
        Dim lDescription As QDpPropertyMulti = New QDpPropertyMulti
        Dim lDefinedOnStructure1 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lDefinedOnStructure2 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lCalculationTime As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnDataCellsStructure1 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnDataCellsStructure2 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnDataCellsStructureMember1 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnDataCellsStructureMember2 As QDpPropertyMulti = New QDpPropertyMulti
        Dim lPresentationOnTuples As QDpPropertyMulti = New QDpPropertyMulti
        Dim lExceptionTypeProp As QDpPropertyMulti = New QDpPropertyMulti
        Dim ls As QDpPropertyMulti = New QDpPropertyMulti
        Dim lView As IQDView
        ' Get the Workbook
        lCommandManager = Nothing
        lQuery = Nothing
        If Not Me.CommandContext Is Nothing AndAlso Me.CommandContext.ViewsCount > 0 Then
            lCommandManager = QDgGlobal.CommandManager(Me)
            lQuery = lCommandManager.ApplicationData.Query
            ' Each view's ModelObject is assigned to a QDbException. CanDisplay accepts only
            ' QDbException objects for this page.
            For Each lView In CommandContext.Views
                ' Get the Types to Display
                lException = lView.ModelObject

                ' Once one exception is not change-granted, lBlocked stays True for the rest of
                ' the loop. For example, the sequence granted, not granted, granted gives False,
                ' True, True.
                If Not lBlocked AndAlso lException.IsChangeGranted Then
                    lBlocked = False
                Else
                    lBlocked = True
                End If

                lActive.Add(lException.Active)
                lDescription.Add(CType(lException, QDbSelection).Text)
                lDefinedOnStructure1.Add(lException.StructureMember1)
                lDefinedOnStructure2.Add(lException.StructureMember2)
                lCalculationTime.Add(lException.EvaluateBeforeListCalculation)
                lPresentationOnCellsActive.Add(lException.DisplayOnDataCells)
                lPresentationOnDataCellsStructure1.Add(lException.DisplayOnDataCellsStructure1)
                lPresentationOnDataCellsStructure2.Add(lException.DisplayOnDataCellsStructure2)
                lPresentationOnDataCellsStructureMember1.Add(lException.DisplayOnDataCellsStructureMember1)
                lPresentationOnDataCellsStructureMember2.Add(lException.DisplayOnDataCellsStructureMember2)
                lPresentationOnTupleActive.Add(lException.DisplayOnTuple)
                lPresentationOnTuples.Add(lException.PresentationOnTuple)
                lExceptionTypeProp.Add(lException.ExceptionType)
                ls.Add(lException.Switch)
            Next lView

            ' All control loading happens between BeginInit and the EndInit call at the end of
            ' this block.
            BeginInit()
            If CommandContext.ViewsCount = 1 Then
                lView = CommandContext.FirstView
                lExceptionFirst = lView.ModelObject
            End If
            Me.oActive.FromPropertyMulti(lActive)
            Me.oDescription.FromPropertyMulti(lDescription)

            ' Defined on
            If Not lQuery.Sheet.FirstStructure Is Nothing Then
                ' Before the provider is handed to the selector and the values are loaded, its
                ' Structure is set to the sheet's first structure. This makes the choices match
                ' that structure. The selector's caption is the structure's resolved text.
                QDmMetaBase.MetaStructureAll.Structure = lQuery.Sheet.FirstStructure
                Me.oDefinedOnStructure1.DataProvider = QDmMetaBase.MetaStructureAll
                Me.oDefinedOnStructure1.FromPropertyMulti(lDefinedOnStructure1)
                CType(Me.oDefinedOnStructure1, QDuPropItemBase).Text = lQuery.Sheet.FirstStructure.Text.ValueResolvedPlain
                Me.oDefinedOnStructure1.Visible = True
            Else
                ' If the sheet has no first structure, the "defined on" selector for it is hidden
                ' and nothing is loaded into it.
                Me.oDefinedOnStructure1.Visible = False
            End If
            ' Same steps for the second structure, with MetaStructureAll re-pointed to
            ' SecondStructure first.
            If Not lQuery.Sheet.SecondStructure Is Nothing Then
                QDmMetaBase.MetaStructureAll.Structure = lQuery.Sheet.SecondStructure
                Me.oDefinedOnStructure2.DataProvider = QDmMetaBase.MetaStructureAll
                Me.oDefinedOnStructure2.FromPropertyMulti(lDefinedOnStructure2)
                CType(Me.oDefinedOnStructure2, QDuPropItemBase).Text = lQuery.Sheet.SecondStructure.Text.ValueResolvedPlain
                Me.oDefinedOnStructure2.Visible = True
            Else
                Me.oDefinedOnStructure2.Visible = False
            End If

            Me.oCalculationTime.FromPropertyMulti(lCalculationTime)

            ' Both presentation selectors get their provider no matter what. They receive values
            ' only when the matching structure exists.
            Me.oPresentationCellsStructure1.DataProvider = QDmMetaBase.MetaExceptionPresentationOnCells
            Me.oPresentationCellsStructure2.DataProvider = QDmMetaBase.MetaExceptionPresentationOnCells

            ' For each existing structure, this loads the presentation choice and points
            ' MetaStructure at that structure so the member selector offers its members. It also
            ' captions the enclosing group with the structure name. A missing structure hides that
            ' group instead.
            If Not lQuery.Sheet.FirstStructure Is Nothing Then
                ' Presentation on cells
                Me.oPresentationCellsStructure1.FromPropertyMulti(lPresentationOnDataCellsStructure1)
                QDmMetaBase.MetaStructure.Structure = lQuery.Sheet.FirstStructure
                Me.oPresentationCellsStructureMember1.DataProvider = QDmMetaBase.MetaStructure
                Me.oPresentationCellsStructureMember1.FromPropertyMulti(lPresentationOnDataCellsStructureMember1)
                CType(Me.oDefaultPresentationCellsStructure1, QDuPropItemBase).Text = lQuery.Sheet.FirstStructure.Text.ValueResolvedPlain
                Me.oDefaultPresentationCellsStructure1.Visible = True
            Else
                Me.oDefaultPresentationCellsStructure1.Visible = False
            End If
            If Not lQuery.Sheet.SecondStructure Is Nothing Then
                Me.oPresentationCellsStructure2.FromPropertyMulti(lPresentationOnDataCellsStructure2)
                QDmMetaBase.MetaStructure.Structure = lQuery.Sheet.SecondStructure
                Me.oPresentationCellsStructureMember2.DataProvider = QDmMetaBase.MetaStructure
                Me.oPresentationCellsStructureMember2.FromPropertyMulti(lPresentationOnDataCellsStructureMember2)
                CType(Me.oDefaultPresentationCellsStructure2, QDuPropItemBase).Text = lQuery.Sheet.SecondStructure.Text.ValueResolvedPlain
                Me.oDefaultPresentationCellsStructure2.Visible = True
            Else
                Me.oDefaultPresentationCellsStructure2.Visible = False
            End If

            ' Characteristic-cell presentation does not depend on the sheet's structures, so it is
            ' loaded without any check.
            Me.oPresentationTuples.DataProvider = QDmMetaBase.MetaExceptionPresentationOnTuple
            Me.oPresentationTuples.FromPropertyMulti(lPresentationOnTuples)

            Me.oPresentationCellsActive.FromPropertyMulti(lPresentationOnCellsActive)
            Me.oPresentationTuplesActive.FromPropertyMulti(lPresentationOnTupleActive)
            Me.oSwitch.FromPropertyMulti(ls)
            ' The Content tab is added or removed only when needed, so it appears at most once and
            ' only when switches are visible.
            If QDgCapabilities.IsSwitchVisible Then
                If Not Me.oTabControl.TabPages.Contains(Me.oPageContent) Then
                    Me.oTabControl.TabPages.Add(Me.oPageContent)
                End If
            Else
                If Me.oTabControl.TabPages.Contains(Me.oPageContent) Then
                    Me.oTabControl.TabPages.Remove(Me.oPageContent)
                End If
            End If

            Me.oExceptionType.DataProvider = QDmMetaBase.MetaExceptionType
            Me.oExceptionType.FromPropertyMulti(lExceptionTypeProp)
            ' The edit button panel is shown only when the page sits on a QDfMain form.
            Me.oPanelEditButton.Visible = TypeOf Me.ParentForm Is QDfMain
            ' edit boxes depend on radio buttons
            If Not lPresentationOnDataCellsStructure1.Value Is Nothing Then
                If lPresentationOnDataCellsStructure1.Value.ToString = "SELECTED" Then
                    CType(Me.oPresentationCellsStructureMember1, QDuPropItemComboBoxVariable).ReadOnly = False
                Else
                    CType(Me.oPresentationCellsStructureMember1, QDuPropItemComboBoxVariable).ReadOnly = True
                End If
            End If
            If Not lPresentationOnDataCellsStructure2.Value Is Nothing Then
                If lPresentationOnDataCellsStructure2.Value.ToString = "SELECTED" Then
                    CType(Me.oPresentationCellsStructureMember2, QDuPropItemComboBoxVariable).ReadOnly = False
                Else
                    CType(Me.oPresentationCellsStructureMember2, QDuPropItemComboBoxVariable).ReadOnly = True
                End If
            End If
            Me.EndInit()
            ' The handler is called directly, with no sender, so the checkbox-dependent read-only
            ' states match the values just loaded.
            TargetActiveValueChangedHandler(Nothing, QDaEventArgs.Empty)
        End If
        ' This is applied even when nothing was loaded. In that case it resets the page to
        ' editable.
        Me.ReadOnly = lBlocked

        MyBase.ToDialog()
    End Sub

    ''' <summary>
    ''' Returns True only when the base check passes and the object is a QDbException. Every other
    ''' path reaches End Function and returns the Boolean default, False.
    ''' </summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) Then
            Return TypeOf iModelObject Is QDbException
        End If
    End Function

    ''' <summary>
    ''' Gives the base class the page's own tab control, which ToDialog changes when it adds or
    ''' removes the Content tab.
    ''' </summary>
    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return Me.oTabControl
        End Get
    End Property

    ''' <summary>
    ''' Exposes the page's designer-created dispatcher through IQDEventDispatcher.
    ''' </summary>
    Public ReadOnly Property EventDispatcher() As QDdEventDispatcher Implements IQDEventDispatcher.EventDispatcher
        Get
            Return Me.oEventDispatcher
        End Get
    End Property

    ''' <summary>
    ''' When the data-cells checkbox is Checked, both structure groups become editable; any other
    ''' value, including an indeterminate state, makes them read-only. The characteristic-cells
    ''' checkbox controls oPresentationTuples in the same way.
    ''' </summary>
    Private Sub TargetActiveValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs)
        If Me.oPresentationCellsActive.Value = CheckState.Checked Then
            Me.oDefaultPresentationCellsStructure1.ReadOnly = False
            Me.oDefaultPresentationCellsStructure2.ReadOnly = False
        Else
            Me.oDefaultPresentationCellsStructure1.ReadOnly = True
            Me.oDefaultPresentationCellsStructure2.ReadOnly = True
        End If
        If Me.oPresentationTuplesActive.Value = CheckState.Checked Then
            Me.oPresentationTuples.ReadOnly = False
        Else
            Me.oPresentationTuples.ReadOnly = True
        End If
    End Sub

End Class
