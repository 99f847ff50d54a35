' Edits the alert-level value lines of an exception. A list view shows each existing line, and a
' row of property items edits the line being defined: level, operator, and a from value with an
' optional to value. Setting Exception, or loading while one is already set, runs Init. Init
' clears the control, loads texts, builds a command context from the exception's display,
' configures fields and columns, fills the editors from EditedExceptionValue and rebuilds the list
' from EditedExceptionValues. InitCommands must run before Init, because Init passes its context
' into the command fields that InitCommands fills. Selecting a row runs the select command, and
' DisplayMode keeps the editors locked when access is below Modify.
Partial Friend Class QDuExceptionValue
    Inherits System.Windows.Forms.UserControl
    Implements IQDControl
    ''' <summary>
    ''' The line the user last picked in the list. ToExceptionValues uses it to reselect that row
    ''' after a rebuild, comparing by reference. New, Add and Clear reset it to Nothing.
    ''' </summary>
    Private mSelectedLine As QDbExceptionValue
    Private mException As QDbException


#Region " Property definitions "
    'grafisches Attribut
    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
        End Set
    End Property
#End Region

#Region " Declarations for Language dependend texts"
    ''' <summary>
    ''' Column and field captions. InitTexts fills them from the text pool, using the English second
    ''' argument as the fallback.
    ''' </summary>
    Private mTextAlertLevel As String = ""
    Private mTextOperator As String = ""
    Private mTextColValues As String = ""
    Private mTextValue As String = ""
    Private mTextValueFrom As String = ""
    Private mTextValueTo As String = ""
#End Region

#Region " Declarations for commands "
    Private mCommandManager As QDbCommandManager
    Private mCommandContext As QDbCommandContext
    Private mCommandNewExceptionValue As QDbCommandNewExceptionValue
    Private mCommandAddExceptionValue As QDbCommandAddExceptionValue
    Private mCommandRemoveExceptionValue As QDbCommandRemoveExceptionValue
    Private mCommandSelectExceptionValue As QDbCommandSelectExceptionValue
#End Region

#Region " Declarations for views "
    ''' <summary>
    ''' Holds the exception's ExceptionEditAlert display. InitCommandContexts refills it and wraps
    ''' it in mCommandContext.
    ''' </summary>
    Private mViews As QDcView
#End Region

#Region " Declarations for miscellenous "
    ''' <summary>
    ''' While False, oAlertLevelsSelectedIndexChangedHandler ignores selection changes.
    ''' ToExceptionValues turns it off so that clearing and reselecting rows doesn't fire the select
    ''' command.
    ''' </summary>
    Private mLineChangeEnabled As Boolean
#End Region

#Region " List sort comparers "
#End Region


#Region " Constructor "
    Public Sub New()
        MyBase.New()
        mViews = New QDcView(QDgGlobal.DisplayClassAndMethod)
        mLineChangeEnabled = True
        mSelectedLine = Nothing

        InitializeComponent()
    End Sub
#End Region

#Region " Public methods "
#Region "IQDControl Members"
    Public Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu

    End Sub

    Public Sub InitImageLists() Implements IQDControl.InitImageLists
        'no imaglists for text - control
    End Sub

    Public Sub InitTexts() Implements IQDControl.InitTexts
        'intialization of the textgroup display

        mTextAlertLevel = QDgGlobal.TextPool("504", "Alert level")

        mTextOperator = QDgGlobal.TextPool("502", "Operator")
        mTextColValues = QDgGlobal.TextPool("547", "Values")
        mTextValue = QDgGlobal.TextPool("546", "Value")

        mTextValueFrom = QDgGlobal.TextPool("ZYG", "From Value")
        mTextValueTo = QDgGlobal.TextPool("ZYF", "To Value")

        'alert level
        oLevel.TextLabel = mTextAlertLevel

        'operator
        oOperator.TextLabel = mTextOperator

        'value
        oValueFrom.TextLabel = mTextValue
        ' oValueFrom gets the plain "Value" caption here. OperatorChangedHandler switches it to
        ' "From Value" only for the two-value operators.
        oValueTo.TextLabel = mTextValueTo
    End Sub

    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)

        End Set
    End Property

#End Region

    <System.ComponentModel.Browsable(False), _
    System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CommandContext() As QDbCommandContext
        ' Get reference to command context
        Get
            Return mCommandContext
        End Get
    End Property

    Public Property Exception() As QDbException
        ' Get reference to parent exception
        Get
            Return mException
        End Get
        Set(ByVal Value As QDbException)
            ' Set reference to parent exception
            mException = Value
            Init()
        End Set
    End Property

    Public Sub Clear()
        oAlertLevels.Items.Clear()
        mSelectedLine = Nothing
        oOperator.Items.Clear()
    End Sub
#End Region

#Region " Protected methods "
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        If Not (mException Is Nothing) Then
            Init()
        End If
    End Sub
#End Region

#Region " Private methods "
    Private ReadOnly Property DisplayMode() As Boolean
        Get
            ' Requires mException to be set. Any access level below Modify puts the control in
            ' read-only mode.
            Return mException.AccessAchieved < QDeAccess.Modify
        End Get
    End Property
    Private Sub Init()
        ' Without a created list handle, nothing is built yet; OnLoad calls Init again once the
        ' control loads with an exception set.
        If Not oAlertLevels.IsHandleCreated Then Exit Sub
        Clear()
        InitTexts()
        ' Needs the command fields from InitCommands, because it calls SetCommandContext on each
        ' of them.
        InitCommandContexts()
        InitUI()
        ' Must follow InitUI, which disables oAlertLevels; InitColumns enables it again.
        InitColumns()
        ToDialog()

        'fresh data
        ToExceptionValues()

        ' Reapplied after ToDialog, because ToDialog sets oAdd from AddEnabled.
        If DisplayMode Then
            oNew.Enabled = False
            oAdd.Enabled = False
            oRemove.Enabled = False
        End If

        ResizeColumns()
        ResizeControls()
    End Sub


    Public Sub InitCommands() Implements IQDControl.InitCommands

#Region "New exception value"
        ' Each command is looked up by name in the application's command list and cloned, so this
        ' control holds its own instance. The clone's context area is then set to
        ' ExceptionEditAlert.
        mCommandNewExceptionValue = CType(QDbApplicationData.Commands.Item("NewExceptionValue"), QDbCommandNewExceptionValue)
        mCommandNewExceptionValue = CType(mCommandNewExceptionValue.Clone, QDbCommandNewExceptionValue)
        mCommandNewExceptionValue.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditAlert
        oNew.Command = mCommandNewExceptionValue
#End Region

#Region "Add exception value"
        mCommandAddExceptionValue = CType(QDbApplicationData.Commands.Item("AddExceptionValue"), QDbCommandAddExceptionValue)
        mCommandAddExceptionValue = CType(mCommandAddExceptionValue.Clone, QDbCommandAddExceptionValue)
        mCommandAddExceptionValue.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditAlert
        oAdd.Command = mCommandAddExceptionValue
#End Region

#Region "Remove exception value"
        mCommandRemoveExceptionValue = CType(QDbApplicationData.Commands.Item("RemoveExceptionValue"), QDbCommandRemoveExceptionValue)
        mCommandRemoveExceptionValue = CType(mCommandRemoveExceptionValue.Clone, QDbCommandRemoveExceptionValue)
        mCommandRemoveExceptionValue.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditAlert
        oRemove.Command = mCommandRemoveExceptionValue
#End Region

#Region "Select exception value"
        ' The select command gets no button. It is only executed from the list's selection
        ' handler.
        mCommandSelectExceptionValue = CType(QDbApplicationData.Commands.Item("SelectExceptionValue"), QDbCommandSelectExceptionValue)
        mCommandSelectExceptionValue = CType(mCommandSelectExceptionValue.Clone, QDbCommandSelectExceptionValue)
        mCommandSelectExceptionValue.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditAlert
#End Region

    End Sub

    Private Sub InitCommandContexts()

        mViews.Clear()
        ' The command context sees only this exception's ExceptionEditAlert display, added as the
        ' single view.
        mViews.Add(mException.ToDisplay(QDeAreaType.ExceptionEditAlert), False)

        ' set command context for each command
        mCommandManager = QDgGlobal.CommandManager(Me)
        mCommandContext = New QDbCommandContext(QDeAreaType.ExceptionEditAlert, mViews)

        ' buttons
        mCommandNewExceptionValue.SetCommandContext(mCommandContext)

        ' check box
        mCommandRemoveExceptionValue.SetCommandContext(mCommandContext)
        mCommandAddExceptionValue.SetCommandContext(mCommandContext)

        ' data block
        mCommandSelectExceptionValue.SetCommandContext(mCommandContext)

    End Sub

    Private Function InitUI() As Boolean
        Dim tmpReturn As Boolean = True
        ' Editors start read-only until New or a row selection unlocks them.
        EnableAlertLevelDefinition(False)
        'operator
        oValueFrom.Characteristic = QDmMetaBase.MetaFormula
        oValueFrom.IsConstant = False
        oValueFrom.WithVariables = True
        oValueFrom.Visible = True
        oValueFrom.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.One

        oValueTo.Characteristic = QDmMetaBase.MetaFormula
        oValueTo.IsConstant = False
        oValueTo.WithVariables = True
        ' The to-value field stays hidden until OperatorChangedHandler shows it for a two-value
        ' operator.
        oValueTo.Visible = False
        oValueTo.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.One

        'buttons
        oRemove.Enabled = False
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode

        oAlertLevels.Enabled = False

        oOperator.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty

        Return tmpReturn
    End Function

    Private Sub InitColumns()

        ' exception value
        Dim tmpColLevel As New System.Windows.Forms.ColumnHeader
        Dim tmpColOperator As New System.Windows.Forms.ColumnHeader
        Dim tmpColValues As New System.Windows.Forms.ColumnHeader

        ' list box / view
        oAlertLevels.Columns.Clear()
        oAlertLevels.Enabled = True
        oAlertLevels.View = System.Windows.Forms.View.Details
        ' Level value
        tmpColLevel.Text = mTextAlertLevel
        tmpColLevel.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        ' Operator
        tmpColOperator.Text = mTextOperator
        tmpColOperator.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        ' Values
        tmpColValues.Text = mTextColValues
        tmpColValues.TextAlign = System.Windows.Forms.HorizontalAlignment.Left

        oAlertLevels.Columns.Add(tmpColLevel)
        oAlertLevels.Columns.Add(tmpColOperator)
        oAlertLevels.Columns.Add(tmpColValues)

    End Sub

    Public Sub ToExceptionValues()
        Dim tmpExceptionLine As QDbExceptionValue
        Dim tmpLineItem As System.Windows.Forms.ListViewItem
        Dim tmpLinesEnumerator As System.Collections.IEnumerator

        mLineChangeEnabled = False

        tmpExceptionLine = Nothing
        tmpLineItem = Nothing
        oAlertLevels.Items.Clear()

        ' Every edited value becomes one row, in enumeration order. The row matching mSelectedLine
        ' gets selected again.
        tmpLinesEnumerator = mException.EditedExceptionValues.GetEnumerator
        Do While tmpLinesEnumerator.MoveNext
            tmpExceptionLine = CType(tmpLinesEnumerator.Current, QDbExceptionValue)
            tmpLineItem = NewListViewItem(tmpExceptionLine)
            oAlertLevels.Items.Add(tmpLineItem)
            If mSelectedLine Is tmpExceptionLine Then
                tmpLineItem.Selected = True
            End If
        Loop

        oAlertLevels.Refresh()
        mLineChangeEnabled = True
    End Sub

    Private Function ValueName(ByVal iValue As IQDNamedObject) As String
        Dim tmpVariable As QDbVariable

        ValueName = ""

        ' Nothing gives "". Variables are wrapped in ampersands, so a variable named X shows as
        ' "&X&"; other objects show their plain Name.
        If iValue Is Nothing Then Exit Function
        If TypeOf iValue Is QDbVariable Then
            tmpVariable = CType(iValue, QDbVariable)
            ValueName = String.Format("&{0}&", iValue.Name)
        Else
            ValueName = iValue.Name
        End If
    End Function

    Private Function NewListViewItem(ByVal iExceptionLine As QDbExceptionValue) As System.Windows.Forms.ListViewItem
        Dim tmpOperator As QDmOperator
        Dim tmpListViewItem As System.Windows.Forms.ListViewItem
        Dim tmpSecondHigh As String
        Dim tmpSecondLow As String

        tmpOperator = QDmMetaBase.MetaOperator

        tmpListViewItem = New System.Windows.Forms.ListViewItem(iExceptionLine.AlertLevel.Text)
        tmpSecondHigh = ""
        tmpSecondLow = ""

        ' The operator column shows the MetaOperator entry keyed by the line's operator value.
        tmpListViewItem.SubItems.Add(tmpOperator.Values.Item(iExceptionLine.OperatorValue.Value).ToString)

        tmpSecondHigh = ValueName(iExceptionLine.HighValue.Value)
        tmpSecondLow = ValueName(iExceptionLine.LowValue.Value)

        ' The values column shows only the low value when the high value is empty. Otherwise it
        ' shows both, for example low 10 and high 20 become "[10;20]".
        If tmpSecondHigh = "" Then
            tmpListViewItem.SubItems.Add(tmpSecondLow)
        Else
            tmpListViewItem.SubItems.Add(String.Format("[{0};{1}]", tmpSecondLow, tmpSecondHigh))
        End If

        ' The selection handler reads the exception value back from Tag.
        tmpListViewItem.Tag = iExceptionLine

        Return tmpListViewItem

    End Function

    Public Sub ToDialog()

        Dim tmpLevel As New QDpPropertyMulti
        Dim tmpOperator As New QDpPropertyMulti
        Dim tmpValueFrom As New QDpPropertyMulti
        Dim tmpValueTo As New QDpPropertyMulti
        Dim tmpControls As System.Collections.IList
        Dim tmpControl As System.Windows.Forms.Control
        ' Avoid: Controls need to compute size of each other on layout

        tmpControls = QDgGlobal.GetControlListDeep(Me)
        For Each tmpControl In tmpControls
            tmpControl.SuspendLayout()
        Next

        oLevel.Items.Clear()
        oOperator.Items.Clear()
        oValueFrom.Value = Nothing
        oValueTo.Value = Nothing


        ' setting constants visible etc...
        tmpLevel.Add(mException.EditedExceptionValue.AlertLevel)
        tmpOperator.Add(mException.EditedExceptionValue.OperatorValue)

        tmpValueFrom.Add(mException.EditedExceptionValue.LowValue)
        tmpValueTo.Add(mException.EditedExceptionValue.HighValue)


        oLevel.DataProvider = QDmMetaBase.MetaAlertLevel
        oOperator.DataProvider = QDmMetaBase.MetaOperator

        oLevel.FromPropertyMulti(tmpLevel)
        oOperator.FromPropertyMulti(tmpOperator)
        oValueFrom.FromPropertyMulti(tmpValueFrom)
        oValueTo.FromPropertyMulti(tmpValueTo)


        ' setting of ui-elements
        oAdd.Enabled = AddEnabled()

        For Each tmpControl In tmpControls
            If TypeOf tmpControl Is QDuPropItemBase Then
                ' Only QDuPropItemBase controls apply their visibility. This runs before layout
                ' resumes, so hidden items are settled before sizes are computed.
                CType(tmpControl, QDuPropItemBase).VisibleApply()
            End If
        Next

        For Each tmpControl In tmpControls
            tmpControl.ResumeLayout()
            tmpControl.PerformLayout()
        Next

        ' Recomputes column and editor widths once the new content is laid out.
        OnResize(Nothing)
    End Sub

    Private Sub oNewClickHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) Handles oNew.Click
        ' Unlocks the editors for a fresh line and drops any selection, so the next entry is not
        ' tied to an existing row.
        EnableAlertLevelDefinition(True)
        oNew.Enabled = False
        oAdd.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing
        oLevel.Focus()
    End Sub

    Private Sub oAddClickHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) Handles oAdd.Click
        ' Only resets the editing state: editors are locked, New is offered again when editable,
        ' and the selection is dropped. The exception's data is not touched here.
        EnableAlertLevelDefinition(False)
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing
    End Sub

    Private Sub oRemoveClickHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) Handles oRemove.Click
        ' Locks the editors and disables Add and Remove. Unlike New and Add, mSelectedLine is
        ' kept.
        EnableAlertLevelDefinition(False)
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False
    End Sub

    Private Sub OperatorChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oOperator.Changed
        ' Segments depend on operator
        Select Case oOperator.Value
            ' "BT" and "NB" are the two operators that take a second value. They show oValueTo and
            ' relabel oValueFrom; every other operator hides oValueTo.
            Case "BT"
                oValueFrom.TextLabel = mTextValueFrom

                oValueTo.Visible = True
            Case "NB"
                oValueFrom.TextLabel = mTextValueFrom

                oValueTo.Visible = True
            Case Else
                oValueFrom.TextLabel = mTextValue
                oValueTo.Visible = False
        End Select
    End Sub

    Private Sub oAlertLevelsSelectedIndexChangedHandler(ByVal iSender As Object, ByVal iE As System.EventArgs) Handles oAlertLevels.SelectedIndexChanged
        Dim tmpExceptionValue As QDbExceptionValue
        Dim tmpListViewItem As System.Windows.Forms.ListViewItem

        ' Skipped while ToExceptionValues is rebuilding the list.
        If mLineChangeEnabled Then
            tmpExceptionValue = Nothing
            tmpListViewItem = Nothing

            ' Only the first selected item is used. A change that leaves nothing selected does
            ' nothing.
            If oAlertLevels.SelectedItems.Count > 0 Then
                tmpListViewItem = oAlertLevels.SelectedItems.Item(0)
                tmpExceptionValue = CType(tmpListViewItem.Tag, QDbExceptionValue)

                mSelectedLine = tmpExceptionValue

                ' The select command is keyed by the line's Key and gets its context set again
                ' before the command manager executes it.
                mCommandSelectExceptionValue.Key = tmpExceptionValue.Key
                ' set command context for each command
                mCommandSelectExceptionValue.SetCommandContext(mCommandContext)
                mCommandManager.DoExecuteCommand(mCommandSelectExceptionValue)

                ' In display mode a selection is still executed, but the editors and buttons stay
                ' locked.
                If Not DisplayMode Then
                    EnableAlertLevelDefinition(True)
                    'buttons
                    oNew.Enabled = True
                    oRemove.Enabled = True
                    oAdd.Enabled = True
                End If

                oLevel.Focus()

            End If
        End If
    End Sub

    Private Sub EnableAlertLevelDefinition(ByVal iEnable As Boolean)
        ' Editors become writable only when enabling is requested and the control is not in
        ' display mode.
        oLevel.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oOperator.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oValueFrom.ReadOnly = Not (iEnable AndAlso Not DisplayMode)
        oValueTo.ReadOnly = Not (iEnable AndAlso Not DisplayMode)

        ' modify AccpetButton
        Dim tmpForm As QDfEditBase
        ' FindForm returns Nothing until the control sits on a form, so the accept-button switch
        ' only happens once it is hosted. While the editors are open the host's accept button
        ' becomes oAdd; otherwise it is cleared.
        tmpForm = CType(Me.FindForm(), QDfEditBase)
        If (Not tmpForm Is Nothing) Then
            If iEnable Then
                tmpForm.AcceptButtonChange(oAdd)
            Else
                tmpForm.AcceptButtonChange(Nothing)
            End If
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ResizeColumns()
        ResizeControls()
    End Sub

    Private Sub ResizeColumns()
        Dim tmpColumn As System.Windows.Forms.ColumnHeader = Nothing
        Dim tmpColWidth As Integer = 0
        Dim tmpAvailWidth As Integer
        Dim tmpColEnumerator As System.Collections.IEnumerator

        ' Subtracts 4 pixels of margin and splits the rest evenly. For example, a width of 304
        ' gives three columns of 100 each; 305 gives 301 / 3 = 100.33, which converts to 100.
        tmpAvailWidth = oAlertLevels.Width - 4
        If oAlertLevels.Columns.Count > 0 Then
            tmpColWidth = CType(tmpAvailWidth / oAlertLevels.Columns.Count, Integer)
            tmpColEnumerator = oAlertLevels.Columns.GetEnumerator
            Do While tmpColEnumerator.MoveNext
                tmpColumn = CType(tmpColEnumerator.Current, System.Windows.Forms.ColumnHeader)
                tmpColumn.Width = tmpColWidth
            Loop
        End If
    End Sub

    Private Sub ResizeControls()
        Dim tmpWidth As Integer = oPanelAlertLevel.Width
        Dim tmpPartWidth As Integer = 0

        ' The panel is split into thirds, minus 2 pixels each. A panel width of 300 gives 98,
        ' placing oLevel at 0, oOperator at 98 and oValueFrom at 196.
        tmpPartWidth = CType(tmpWidth / 3, Integer)
        tmpPartWidth = tmpPartWidth - 2
        oLevel.Left = 0
        oLevel.Width = tmpPartWidth

        oOperator.Left = oLevel.Right
        oOperator.Width = tmpPartWidth

        oValueFrom.Left = oOperator.Right
        oValueFrom.Width = tmpPartWidth

        ' oValueTo takes exactly oValueFrom's left and width, so the two share the same column.
        oValueTo.Left = oValueFrom.Left
        oValueTo.Width = oValueFrom.Width
    End Sub

    Private Function AddEnabled() As Boolean
        ' Starts from editability. It stays True only if level, operator and from value are
        ' filled, and, for "BT" or "NB", the to value as well.
        AddEnabled = Not DisplayMode

        If oLevel.Value = "" Then
            AddEnabled = False
        ElseIf oOperator.Value = "" Then
            AddEnabled = False
        ElseIf oValueFrom.EditText = "" Then
            AddEnabled = False
        ElseIf oOperator.Value = "BT" AndAlso oValueTo.EditText = "" Then
            AddEnabled = False
        ElseIf oOperator.Value = "NB" AndAlso oValueTo.EditText = "" Then
            AddEnabled = False
        End If
    End Function

    ''' <summary>
    ''' Only edits to the two value fields recompute Add's state. Changes to level or operator are
    ''' picked up when AddEnabled next runs.
    ''' </summary>
    Private Sub ValueTextChangedHandler() Handles oValueFrom.EditTextChanged, oValueTo.EditTextChanged
        oAdd.Enabled = AddEnabled()
    End Sub

#End Region

End Class
