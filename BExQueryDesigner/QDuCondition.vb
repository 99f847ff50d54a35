' Hosts the editor for the condition lines of one query condition. It shows a list view of the
' lines already entered and a row of property items for defining the edited line: one or two
' structures, an operator, and a from and a to value. InitCommands must run before Init, because
' Init binds the cloned commands to a new command context built from the condition's view. Init
' then fills texts and columns, loads the edit row through ToDialog and fills the list through
' ToConditionLines. Selecting a list row runs the select command through the command manager,
' while New, Add and Remove only toggle which controls are editable, all limited by DisplayMode.
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports Syncfusion.Windows.Forms
Imports Syncfusion.Windows.Forms.Tools
Imports Syncfusion.Windows.Forms.Tools.XPMenus

''' <summary>
''' Implements IQDControl, but the context-menu and image-list hooks do nothing, and
''' TechnicalNamePresentation always reports Nil and ignores assignments.
''' </summary>
Friend Class QDuCondition
    Inherits System.Windows.Forms.UserControl
    Implements IQDControl

#Region "Declarations"
    'private vars
    Private mCommandManager As dramevel.bi.et.QueryDesigner.QDbCommandManager
    ''' <summary>
    ''' Created anew on every Init over mViews; every cloned command is pointed at it, and the
    ''' select command is pointed at it again on each selection.
    ''' </summary>
    Private mCommandContext As QDbCommandContext

    ''' <summary>
    ''' Per-control clones of the application-wide commands, filled by InitCommands; each stays
    ''' Nothing until that runs, and InitCommandContexts dereferences all four.
    ''' </summary>
    Private mCommandNewConditionLine As QDbCommandNewConditionLine
    Private mCommandAddConditionLine As QDbCommandAddConditionLine
    Private mCommandRemoveConditionLine As QDbCommandRemoveConditionLine
    Private mCommandSelectConditionLine As QDbCommandSelectConditionLine

    ''' <summary>
    ''' Holds the single ConditionEdit display view of mCondition that the command context works on;
    ''' it is cleared and refilled on every Init.
    ''' </summary>
    Private mViews As QDcView = New QDcView(QDgGlobal.DisplayClassAndMethod)

    ''' <summary>
    ''' Set to False while ToConditionLines rebuilds the list, so the selection it restores does not
    ''' run the select command again.
    ''' </summary>
    Private mLineChangeEnabled As Boolean = True

    ''' <summary>
    ''' Column header texts read by InitColumns; InitTexts fills them, so it must run before
    ''' InitColumns.
    ''' </summary>
    Private mTextColStructure As String = ""
    Private mTextColOperator As String = ""
    Private mTextColValues As String = ""

    ''' <summary>
    ''' Label for the first value item when one value is needed; mTextValueFrom replaces it for the
    ''' two-value operator codes BT and NB.
    ''' </summary>
    Private mTextValue As String = ""
    Private mTextValueFrom As String = ""
    Private mTextValueTo As String = ""

    ''' <summary>
    ''' The model being edited; DisplayMode, ToDialog, ToConditionLines and the handlers all
    ''' dereference it, so Init must set it first.
    ''' </summary>
    Private mCondition As QDbCondition = Nothing
    ''' <summary>
    ''' The second structure is optional; when it is Nothing, its item is hidden and has zero width,
    ''' and no list column is made for it.
    ''' </summary>
    Private mStructure1 As QDbStructure = Nothing
    Private mStructure2 As QDbStructure = Nothing
    ''' <summary>
    ''' Line last picked in the list, compared by reference so ToConditionLines can select it again
    ''' after a rebuild; New and Add reset it.
    ''' </summary>
    Private mSelectedLine As QDbConditionLine = Nothing

#End Region

#Region "Public Properties and Methods"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.

    End Sub

    Public Sub InitContextMenu(ByVal iPopupMenuManager As PopupMenusManager, ByVal iPopupMenu As PopupMenu) Implements IQDControl.InitContextMenu
    End Sub

    Public Sub InitImageLists() Implements IQDControl.InitImageLists
    End Sub

    ''' <summary>
    ''' Reads the localized texts from the text pool, with the second argument as the fallback text,
    ''' and refreshes the structure captions only for structures that are known.
    ''' </summary>
    Public Sub InitTexts() Implements IQDControl.InitTexts
        '***************************
        ' newly get text (language thing)
        '***************************
        mTextColStructure = QDgGlobal.TextPool("157", "Structure")
        mTextColOperator = QDgGlobal.TextPool("502", "Operator")
        mTextColValues = QDgGlobal.TextPool("547", "Values")

        If mStructure1 IsNot Nothing Then
            oStructure1.Text = mStructure1.Text.ValueResolvedPlain() 'Structure
        End If
        If mStructure2 IsNot Nothing Then
            oStructure2.Text = mStructure2.Text.ValueResolvedPlain() 'Structure
        End If

        oOperator.Text = QDgGlobal.TextPool("502", "Operator")

        mTextValue = QDgGlobal.TextPool("547", "Values")
        mTextValueFrom = QDgGlobal.TextPool("ZYG", "From Value")
        ' The from item starts with the plain single-value label; OperatorChangedHandler switches
        ' between this label and mTextValueFrom.
        oValueFrom.TextLabel = mTextValue
        oValueTo.TextLabel = QDgGlobal.TextPool("ZYF", "To Value")
    End Sub

    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property

    '===================================================================================================================
    '   implement control specific members from base class "UserControl"
    '-------------------------------------------------------------------------------------------------------------------
    Public Overrides Property Cursor() As Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As Cursor)
            MyBase.Cursor = Value
        End Set
    End Property

    <Browsable(False)> _
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CommandContext() As QDbCommandContext
        Get
            Return mCommandContext
        End Get
    End Property

    Private ReadOnly Property DisplayMode() As Boolean
        Get
            ' True when the achieved access ranks below QDeAccessMode.C; every editing control
            ' then stays read-only and New, Add and Remove stay disabled.
            Return (mCondition.AccessAchieved < QDeAccessMode.C)
        End Get
    End Property

#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Binds the control to a condition and one or two structures and rebuilds the whole control.
    ''' The order of the steps matters: InitColumns needs the texts, ToDialog and ToConditionLines
    ''' need the context and the columns, and resizing must follow the column set-up. Always returns
    ''' True.
    ''' </summary>
    Public Function Init(ByVal iCondition As QDbCondition, ByVal iStructure1 As QDbStructure, ByVal iStructure2 As QDbStructure) As Boolean
        Dim lResult As Boolean = True

        ' take over reference to model object
        mCondition = iCondition

        mStructure1 = iStructure1
        mStructure2 = iStructure2

        ' The same Nothing test on mStructure2 also decides the column count in InitColumns and
        ' the item widths in ResizeControls.
        oStructure1.Visible = (Not mStructure1 Is Nothing)
        oStructure2.Visible = (Not mStructure2 Is Nothing)

        oStructure1.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oStructure2.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        oOperator.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        ' initialize user interface texts
        '----------------------------------
        InitTexts()

        ' initialize context data
        '   - create new set of views
        '   - create command context
        '   - create context specific clones of commands
        '----------------------------------
        InitCommandContexts()

        ' initialize user interface
        '   - enable/disable certain areas
        '   - change display mode of property controls in areas without own command context
        '----------------------------------
        InitUI()

        ' initialize columns
        '   - create the appropriate columns
        '----------------------------------
        InitColumns()

        ' display condition header data
        '   - related to the condition definition
        '----------------------------------
        ToDialog()

        ' fill condition line listview
        '   - with already concrete conditionlines
        '----------------------------------
        ToConditionLines()

        ' in display mode: disable modifiying lines
        If DisplayMode Then
            ' Overrides the enabled states that InitUI and ToDialog just set, so a read-only
            ' condition cannot gain, change or lose lines.
            oNew.Enabled = False
            oAdd.Enabled = False
            oRemove.Enabled = False
        End If

        ' resize columns and property items
        '----------------------------------
        ResizeColumns()
        ResizeControls()

        ' return the result
        Return lResult

    End Function

    '-------------------------------------------------------------------------------------------------------------------
    ' clear everything
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub Clear()
        ' Empties the list and the edit items and drops the selection and both structures;
        ' mCondition and the commands are left as they are.
        oConditionLines.Items.Clear()
        oStructure1.Items.Clear()
        oStructure2.Items.Clear()
        oOperator.Items.Clear()
        oValueFrom.Text = ""
        oValueTo.Text = ""

        mSelectedLine = Nothing

        mStructure1 = Nothing
        mStructure2 = Nothing
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' initialize commands
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub InitCommands() Implements IQDControl.InitCommands
        ' Set the command NewConditionLine
        '------------------------------
        mCommandNewConditionLine = QDbApplicationData.Commands("NewConditionLine")
        ' Works on the object that Clone returns rather than the registry entry, so the area type
        ' and context set below belong to this control's instance.
        mCommandNewConditionLine = mCommandNewConditionLine.Clone()

        ' Set the command AreaType
        '------------------------------
        mCommandNewConditionLine.CurrentCommandContext.AreaType = QDeAreaType.ConditionEdit

        ' initial button command setting
        '------------------------------------------------
        oNew.Command = mCommandNewConditionLine

        ' Set the command AddConditionLine
        '------------------------------
        mCommandAddConditionLine = QDbApplicationData.Commands("AddConditionLine")
        mCommandAddConditionLine = mCommandAddConditionLine.Clone()

        ' Set the command AreaType
        '------------------------------
        mCommandAddConditionLine.CurrentCommandContext.AreaType = QDeAreaType.ConditionEdit

        ' initial button command setting
        '------------------------------------------------
        oAdd.Command = mCommandAddConditionLine

        ' Set the command RemoveConditionLine
        '------------------------------
        mCommandRemoveConditionLine = QDbApplicationData.Commands("RemoveConditionLine")
        mCommandRemoveConditionLine = mCommandRemoveConditionLine.Clone()

        ' Set the command AreaType
        '------------------------------
        mCommandRemoveConditionLine.CurrentCommandContext.AreaType = QDeAreaType.ConditionEdit

        ' initial button command setting
        '------------------------------------------------
        oRemove.Command = mCommandRemoveConditionLine

        ' Set the command SelectConditionLine
        '------------------------------
        mCommandSelectConditionLine = QDbApplicationData.Commands("SelectConditionLine")
        ' This command has no button; the list selection handler executes it directly.
        mCommandSelectConditionLine = mCommandSelectConditionLine.Clone()

        ' Set the command AreaType
        '------------------------------
        mCommandSelectConditionLine.CurrentCommandContext.AreaType = QDeAreaType.ConditionEdit

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' initialize command contexts
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub InitCommandContexts()
        ' Rebuilds the view set from the condition as shown for ConditionEdit, then wraps it in a
        ' new context for all four commands.
        mViews.Clear()
        mViews.Add(mCondition.ToDisplay(QDeAreaType.ConditionEdit), False)

        ' Initialize the command manager
        '------------------------------
        mCommandManager = QDgGlobal.CommandManager(Me)
        mCommandContext = New QDbCommandContext(QDeAreaType.ConditionEdit, mViews)

        ' Set the command context
        '------------------------------
        mCommandNewConditionLine.SetCommandContext(mCommandContext)
        mCommandRemoveConditionLine.SetCommandContext(mCommandContext)
        mCommandAddConditionLine.SetCommandContext(mCommandContext)
        mCommandSelectConditionLine.SetCommandContext(mCommandContext)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' initialize user interface
    '   - enable/disable certain areas
    '   - change display mode of property controls in areas without own command context
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub InitUI()
        ' Disable the selection of a condition line
        '------------------------------
        EnableConditionLineDefinition(False)

        ' Initialize certain properties
        '------------------------------
        oValueFrom.Characteristic = QDmMetaBase.MetaFormula
        oValueFrom.IsConstant = False
        oValueFrom.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        oValueFrom.WithVariables = True
        oValueFrom.Visible = True
        ' Both value items take formulas and variables, with one variable button state allowed
        ' each; the to item starts hidden until a two-value operator is chosen.
        oValueFrom.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.One

        oValueTo.Characteristic = QDmMetaBase.MetaFormula
        oValueTo.IsConstant = False
        oValueTo.WithVariables = True
        oValueTo.Visible = False
        oValueTo.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        oValueTo.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.One

        ' Disable buttons
        '------------------------------
        oRemove.Enabled = False
        oAdd.Enabled = False
        ' New is the only button available at first, and only when a first structure exists and
        ' the condition is editable.
        oNew.Enabled = (Not mStructure1 Is Nothing) AndAlso Not DisplayMode
        ' Init calls InitColumns right after this, which enables the list again.
        oConditionLines.Enabled = False

        oStructure1.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        oStructure2.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        oOperator.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' initialize columns
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub InitColumns()

        Dim lColumn1 As New ColumnHeader()
        Dim lColumn2 As New ColumnHeader()
        Dim lColumn3 As New ColumnHeader()
        Dim lColumn4 As New ColumnHeader()

        ' Initialize the columns
        '------------------------------
        oConditionLines.Columns.Clear()

        oConditionLines.Enabled = True

        oConditionLines.View = View.Details

        lColumn1.Text = mTextColStructure
        lColumn1.TextAlign = HorizontalAlignment.Left

        ' The second structure column reuses the structure header text.
        lColumn2.Text = mTextColStructure
        lColumn2.TextAlign = HorizontalAlignment.Left

        lColumn3.Text = mTextColOperator
        lColumn3.TextAlign = HorizontalAlignment.Left

        lColumn4.Text = mTextColValues
        lColumn4.TextAlign = HorizontalAlignment.Left

        ' Column order is structure 1, optional structure 2, operator, values; NewListViewItem
        ' adds its sub-items in the same order and tests mStructure2 the same way.
        oConditionLines.Columns.Add(lColumn1)

        If mStructure2 IsNot Nothing Then
            oConditionLines.Columns.Add(lColumn2)
        End If

        oConditionLines.Columns.Add(lColumn3)
        oConditionLines.Columns.Add(lColumn4)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' sets the list view content with the available and selected objects
    '-------------------------------------------------------------------------------------------------------------------
    Public Sub ToConditionLines()

        Dim lConditionLine As QDbConditionLine = Nothing
        Dim lListViewItem As ListViewItem = Nothing

        mLineChangeEnabled = False

        ' First, clear all items in the list view
        '----------------------------------------
        oConditionLines.Items.Clear()

        ' Loop all container elements
        '------------------------------
        For Each lConditionLine In mCondition.EditedConditionLines

            lListViewItem = NewListViewItem(lConditionLine)
            oConditionLines.Items.Add(lListViewItem)
            If mSelectedLine Is lConditionLine Then
                lListViewItem.Selected = True
            End If

        Next

        oConditionLines.Refresh()

        mLineChangeEnabled = True
    End Sub

    ''' <summary>
    ''' Shows a variable wrapped in ampersands and any other named object by its name, and Nothing
    ''' as an empty string; for example, a variable named Rate becomes &amp;Rate&amp;.
    ''' </summary>
    Private Function ValueName(ByVal iValue As IQDNamedObject) As String

        Dim lValue As String = ""

        If Not iValue Is Nothing Then
            If TypeOf (iValue) Is QDbVariable Then
                lValue = String.Format("&{0}&", iValue.Name)
            Else
                lValue = iValue.Name
            End If
        End If

        Return lValue
    End Function

    ''' <summary>
    ''' Builds one list row for a condition line, with cells matching the columns made by
    ''' InitColumns, and stores the line in the row's Tag.
    ''' </summary>
    Private Function NewListViewItem(ByVal iConditionLine As QDbConditionLine) As ListViewItem
        Dim lNewItem As ListViewItem
        Dim lOperator As QDmOperator
        Dim lStructureMember1 As IQDStructureMember
        Dim lStructureMember2 As IQDStructureMember

        Dim lValueTo As String
        Dim lValueFrom As String

        lOperator = QDmMetaBase.MetaOperator

        lStructureMember1 = Nothing
        lStructureMember2 = Nothing

        lNewItem = New ListViewItem()

        lValueTo = ""
        lValueFrom = ""

        ' A member is looked up in the global element table only for a non-empty key; an empty or
        ' Nothing key leaves that cell blank.
        If Not iConditionLine.StructureMember1.Value Is Nothing AndAlso _
                iConditionLine.StructureMember1.Value <> "" Then

            lStructureMember1 = QDgGlobal.Elements(iConditionLine.StructureMember1.Value)

        End If

        If Not iConditionLine.StructureMember2.Value Is Nothing AndAlso _
                iConditionLine.StructureMember2.Value <> "" Then

            lStructureMember2 = QDgGlobal.Elements(iConditionLine.StructureMember2.Value)

        End If

        If Not lStructureMember1 Is Nothing Then
            lNewItem.Text = lStructureMember1.Text
        End If

        If Not lStructureMember2 Is Nothing Then
            lNewItem.SubItems.Add(lStructureMember2.Text)
        ElseIf mStructure2 IsNot Nothing Then
            lNewItem.SubItems.Add("")
        End If

        ' The operator cell shows the meta operator's entry for the code stored on the line.
        lNewItem.SubItems.Add(lOperator.Values(iConditionLine.Operator.Value).ToString)

        lValueTo = ValueName(iConditionLine.High.Value)
        lValueFrom = ValueName(iConditionLine.Low.Value)

        ' Only an empty high value counts as a single value: low 10 with no high shows 10, while
        ' low 10 with high 20 shows [10;20].
        If lValueTo = "" Then
            lNewItem.SubItems.Add(lValueFrom)
        Else
            lNewItem.SubItems.Add(String.Format("[{0};{1}]", lValueFrom, lValueTo))
        End If

        ' The selection handler reads the line back from this Tag.
        lNewItem.Tag = iConditionLine

        Return lNewItem
    End Function

    ''' <summary>
    ''' Loads the edited line of mCondition into the edit items through one-entry property multis,
    ''' with layout suspended on every nested control until the values and visibility are applied.
    ''' </summary>
    Public Sub ToDialog()

        Dim lStructureMember1Multi As New QDpPropertyMulti()
        Dim lStructureMember2Multi As New QDpPropertyMulti()
        Dim lOperatorMulti As New QDpPropertyMulti()
        Dim lLowMulti As New QDpPropertyMulti()
        Dim lHighMulti As New QDpPropertyMulti()
        Dim lControlList As IList
        Dim lControl As Control = Nothing

        lControlList = QDgGlobal.GetControlListDeep(Me)

        For Each lControl In lControlList
            lControl.SuspendLayout()
        Next

        ' Initialize the prev selected 
        '------------------------------
        oStructure1.Items.Clear()
        oStructure2.Items.Clear()
        oOperator.Items.Clear()
        oValueFrom.Value = Nothing
        oValueTo.Value = Nothing

        ' We add all properties
        '------------------------------
        lStructureMember1Multi.Add(mCondition.EditedConditionLine.StructureMember1)
        lStructureMember2Multi.Add(mCondition.EditedConditionLine.StructureMember2)
        lOperatorMulti.Add(mCondition.EditedConditionLine.Operator)
        lLowMulti.Add(mCondition.EditedConditionLine.Low)
        lHighMulti.Add(mCondition.EditedConditionLine.High)

        ' We set the controls (column numbers) which are represented by these properites
        '------------------------------
        ' set the structure(s)
        ' simulate an empty structure which could be taken from empty property multis
        QDmMetaBase.MetaStructure.Structure = mStructure1
        oStructure1.DataProvider = QDmMetaBase.MetaStructure
        oStructure1.FromPropertyMulti(lStructureMember1Multi)

        If Not mStructure2 Is Nothing Then
            QDmMetaBase.MetaStructure.Structure = mStructure2
            oStructure2.DataProvider = QDmMetaBase.MetaStructure
            oStructure2.FromPropertyMulti(lStructureMember2Multi)
        End If

        ' set the operator
        oOperator.DataProvider = QDmMetaBase.MetaOperator
        oOperator.FromPropertyMulti(lOperatorMulti)

        ' set the values operator
        oValueFrom.FromPropertyMulti(lLowMulti)
        oValueTo.FromPropertyMulti(lHighMulti)

        ' set the property initial enabled status
        '----------------------------------------------
        oAdd.Enabled = AddEnabled()

        ' set visible status in case of change
        '----------------------------------
        For Each lControl In lControlList
            If TypeOf lControl Is QDuPropItemBase Then
                CType(lControl, QDuPropItemBase).VisibleApply()
            End If
        Next

        For Each lControl In lControlList
            lControl.ResumeLayout()
            lControl.PerformLayout()
        Next

        ' Runs the column and item sizing again once layout has resumed.
        OnResize(Nothing)

    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    ' event handler
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub oNewClickHandler(ByVal iSender As System.Object, ByVal iE As System.EventArgs) Handles oNew.Click

        ' Opens the edit row for a new line with Add as the way to finish it; clearing
        ' mSelectedLine means the next list rebuild selects no row.
        EnableConditionLineDefinition(True)
        oNew.Enabled = False
        oAdd.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing

    End Sub

    Private Sub oAddClickHandler(ByVal iSender As System.Object, ByVal iE As System.EventArgs) Handles oAdd.Click

        ' Closes the edit row after adding, leaving New as the way to start another line.
        EnableConditionLineDefinition(False)
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing

    End Sub

    Private Sub oRemoveClickHandler(ByVal iSender As System.Object, ByVal iE As System.EventArgs) Handles oRemove.Click

        ' Closes the edit row after removing, with the same button states as after Add.
        EnableConditionLineDefinition(False)
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False

    End Sub

    ''' <summary>
    ''' Only the codes BT and NB need a second value: they show the to item and relabel the first
    ''' item as the from value, while any other code hides the to item and restores the single-value
    ''' label.
    ''' </summary>
    Private Sub OperatorChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oOperator.Changed

        Dim lOperator As String

        lOperator = oOperator.Value

        If lOperator = "BT" Then
            oValueFrom.TextLabel = mTextValueFrom
            oValueTo.Visible = True
        ElseIf lOperator = "NB" Then
            oValueFrom.TextLabel = mTextValueFrom
            oValueTo.Visible = True

        Else
            oValueFrom.TextLabel = mTextValue
            oValueTo.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Ignored while mLineChangeEnabled is False. Otherwise it takes the first selected row, runs
    ''' the select command for that line's Key through the command manager, and opens the edit row
    ''' with New, Remove and Add enabled unless in display mode.
    ''' </summary>
    Private Sub oConditionLinesSelectedIndexChangedHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) _
        Handles oConditionLines.SelectedIndexChanged

        Dim lCondition As QDbConditionLine = Nothing
        Dim lListViewItem As ListViewItem = Nothing

        If mLineChangeEnabled Then

            If oConditionLines.SelectedItems.Count > 0 Then

                lListViewItem = oConditionLines.SelectedItems(0)

                lCondition = lListViewItem.Tag

                mSelectedLine = lCondition

                ' Select condition line
                '-----------------------------------------------------
                mCommandSelectConditionLine.Key = lCondition.Key
                ' The context is set again before every execution of this reused command instance.
                mCommandSelectConditionLine.SetCommandContext(mCommandContext)
                mCommandManager.DoExecuteCommand(mCommandSelectConditionLine)

                ' Enable
                '-----------------------------------------------------
                EnableConditionLineDefinition(True)
                oNew.Enabled = Not DisplayMode
                oRemove.Enabled = Not DisplayMode
                oAdd.Enabled = Not DisplayMode

                ' Focus goes to the to item when a two-value operator has made it visible,
                ' otherwise to the from item.
                If oValueTo.Visible Then
                    oValueTo.Focus()
                Else
                    oValueFrom.Focus()
                End If

            End If

        End If

    End Sub
#End Region

#Region "Private methods"
    ''' <summary>
    ''' The items become editable only when iEnable is True and the condition is not in display
    ''' mode.
    ''' </summary>
    Private Sub EnableConditionLineDefinition( _
                                                  ByVal iEnable As Boolean)

        oStructure1.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oStructure2.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oOperator.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oValueFrom.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oValueTo.ReadOnly = Not (iEnable AndAlso Not DisplayMode)

        ' set the default button to ADD in the right state
        Dim lForm As QDfEditBase = Me.FindForm
        If lForm IsNot Nothing Then
            If iEnable Then
                lForm.AcceptButtonChange(oAdd)
            Else
                lForm.AcceptButtonChange(Nothing)
            End If
        End If

    End Sub

#End Region

#Region "internal methods"
    '-------------------------------------------------------------------------------------------------------------------
    ' event handler
    '-------------------------------------------------------------------------------------------------------------------
    Protected Overrides Sub OnResize(ByVal e As EventArgs)
        ' Sizes the columns and items on every resize, and ToDialog calls this as well.
        MyBase.OnResize(e)

        ResizeColumns()
        ResizeControls()

    End Sub

    Private Sub ResizeColumns()

        Dim lColumn As ColumnHeader = Nothing
        Dim lWidth As Integer = 0
        Dim lWidthTotal As Integer = oConditionLines.Width - 4


        ' calculate columns width
        '------------------------------------------
        If oConditionLines.Columns.Count > 0 Then
            ' Splits the list width minus 4 evenly over the columns; the Double quotient is
            ' rounded to an Integer on assignment. For example, width 404 with three columns gives
            ' 400 / 3 = 133.33, so each column is 133 wide; with no columns nothing changes.
            lWidth = lWidthTotal / oConditionLines.Columns.Count

            ' set the new column width
            '------------------------------------------
            For Each lColumn In oConditionLines.Columns
                lColumn.Width = lWidth
            Next
        End If

    End Sub

    Private Sub ResizeControls()

        ' Lays the items out left to right in one row: without a second structure the panel width
        ' is split in three and structure 2 gets width 0, otherwise it is split in four. For
        ' example, a panel 400 wide gives CInt(133.33) - 1 = 132 per item, or 100 - 1 = 99 with
        ' four.
        Dim lWidth As Integer = oPanelCondition.Width
        Dim lPartialWidth As Integer = 0

        If mStructure2 Is Nothing Then
            lPartialWidth = CInt(lWidth / 3) - 1
            oStructure2.Width = 0
        Else
            lPartialWidth = CInt(lWidth / 4) - 1
            oStructure2.Width = lPartialWidth
            oStructure2.Height = oStructure1.Height
        End If

        oStructure1.Left = 0
        oStructure1.Width = lPartialWidth

        ' Even at width 0, structure 2 sits between structure 1 and the operator, so the operator
        ' then starts at structure 1's right edge.
        oStructure2.Left = oStructure1.Right
        oStructure2.Height = oStructure1.Height

        oOperator.Left = oStructure2.Right
        oOperator.Width = lPartialWidth
        oOperator.Height = oStructure1.Height

        oValueFrom.Left = oOperator.Right
        oValueFrom.Width = lPartialWidth
        oValueFrom.Height = oStructure1.Height

        ' The to item takes the same left and width as the from item.
        oValueTo.Left = oValueFrom.Left
        oValueTo.Width = oValueFrom.Width
        oValueTo.Height = oStructure1.Height


    End Sub

    ''' <summary>
    ''' Add needs an editable condition, a chosen member for each structure present, an operator and
    ''' a from text; BT and NB also need a to text. For example, operator BT with from 1 and an
    ''' empty to keeps Add disabled.
    ''' </summary>
    Private Function AddEnabled() As Boolean

        Dim lAddEnabled As Boolean = (Not DisplayMode)

        If lAddEnabled AndAlso ((Not mStructure1 Is Nothing AndAlso oStructure1.Value = "") OrElse _
                   ((Not mStructure2 Is Nothing) AndAlso oStructure2.Value = "")) Then
            lAddEnabled = False
        End If
        If lAddEnabled AndAlso (oOperator.Value = "" OrElse oValueFrom.EditText = "") Then
            lAddEnabled = False
        End If

        If lAddEnabled AndAlso (oOperator.Value = "BT" AndAlso oValueTo.EditText = "") Then
            lAddEnabled = False
        End If

        If lAddEnabled AndAlso (oOperator.Value = "NB" AndAlso oValueTo.EditText = "") Then
            lAddEnabled = False
        End If

        Return lAddEnabled
    End Function

    ''' <summary>
    ''' Checks Add again on each text change in either value item; changes to the structures or the
    ''' operator do not reach this handler.
    ''' </summary>
    Private Sub ValueTextChangedHandler() Handles oValueFrom.EditTextChanged, oValueTo.EditTextChanged
        oAdd.Enabled = AddEnabled()
    End Sub

#End Region ' Private methods

End Class
