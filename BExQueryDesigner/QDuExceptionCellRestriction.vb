' Edits the cell restrictions of an exception in a WinForms user control. It shows a list of the
' existing restrictions and one entry row of characteristic, operator and value fields. Assigning
' Exception, or loading with one already assigned, runs Init once the list has a window handle.
' Init rebuilds the texts, the shared command context, the button states, the columns, the entry
' row and the list, in that order. InitCommands must run before Init, because Init hands the
' context to the commands it creates. Selecting a list row runs the select command for that
' restriction, and mSelectedLine lets a rebuilt list reselect the same row.
#Region "Imports"

Imports System.ComponentModel
Imports System.IO
Imports System.Drawing.Text
Imports System.Runtime.Serialization.Formatters.Soap
Imports System.Xml.Schema
Imports System.Xml.XPath

#End Region

#Region "QDuExceptionCellRestriction"

Partial Friend Class QDuExceptionCellRestriction
    Implements IQDControl

#Region "General Declarations"
#Region "Common Declarations"
#Region "Member Variables"
    ''' <summary>
    ''' Set for this control in InitCommandContexts; only the selection handler uses it, to run the
    ''' select command.
    ''' </summary>
    Private mCommandManager As QDbCommandManager
    ''' <summary>
    ''' One context instance, rebuilt on each Init and passed to all four commands.
    ''' </summary>
    Private mCommandContext As QDbCommandContext
    ''' <summary>
    ''' Filled by InitCommands with clones of the commands registered in
    ''' QDbApplicationData.Commands; if Init runs before InitCommands, InitCommandContexts
    ''' dereferences Nothing.
    ''' </summary>
    Private mCommandNewExceptionRestriction As QDbCommandNewExceptionRestriction
    Private mCommandAddExceptionRestriction As QDbCommandAddExceptionRestriction
    Private mCommandRemoveExceptionRestriction As QDbCommandRemoveExceptionRestriction
    Private mCommandSelectExceptionRestriction As QDbCommandSelectExceptionRestriction
    ''' <summary>
    ''' Holds the one display view of the exception for the restriction edit area; it is cleared and
    ''' refilled on each Init.
    ''' </summary>
    Private mViews As New QDcView(QDgGlobal.DisplayClassAndMethod)

    ''' <summary>
    ''' Column titles filled by InitTexts; InitColumns reads them for the headers, so they stay
    ''' empty until InitTexts has run.
    ''' </summary>
    Private mTextColCharacteristic As String = ""
    Private mTextColOperator As String = ""
    Private mTextColValue As String = ""

#End Region 'Member Variables'
#End Region 'Common Declarations'
#End Region 'General Declarations'

#Region "Designer Generated"
#Region "Methods"
    Public Sub New()
        MyBase.New()

        InitializeComponent()

    End Sub
#End Region 'Methods'
#End Region 'Designer Generated'

#Region "Framework Generated"
#Region "Declarations"
    ''' <summary>
    ''' Restriction last picked in the list, compared by reference in ToRestrictions to reselect its
    ''' row; New and Add clear it, Remove keeps it.
    ''' </summary>
    Private mSelectedLine As QDbExceptionCellRestriction = Nothing
#End Region 'Declarations'

#Region "Methods"

    Public Overrides Property Cursor() As System.Windows.Forms.Cursor Implements IQDControl.Cursor
        Get
            Return MyBase.Cursor
        End Get
        Set(ByVal Value As System.Windows.Forms.Cursor)
            MyBase.Cursor = Value
        End Set
    End Property

    Public Sub InitContextMenu(ByVal iPopupMenuManager As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenusManager, _
                                   ByVal iPopupMenu As Syncfusion.Windows.Forms.Tools.XPMenus.PopupMenu) Implements IQDControl.InitContextMenu

    End Sub

    Public Sub InitImageLists() Implements IQDControl.InitImageLists

    End Sub

    ''' <summary>
    ''' Must run before InitColumns, since the headers copy these fields; the same titles also label
    ''' the three entry fields.
    ''' </summary>
    Public Sub InitTexts() Implements IQDControl.InitTexts
        Me.mTextColCharacteristic = QDgGlobal.TextPool("172", "Characteristic")
        Me.mTextColOperator = QDgGlobal.TextPool("502", "Operator")
        Me.mTextColValue = QDgGlobal.TextPool("546", "Value")

        oOperator.Text = Me.mTextColOperator
        oCharacteristic.Text = Me.mTextColCharacteristic
        oValue.Text = Me.mTextColValue

    End Sub

    ''' <summary>
    ''' Always reports Nil; assigned values are discarded.
    ''' </summary>
    Public Property TechnicalNamePresentation() As QDeTechnicalNamePresentation Implements IQDControl.TechnicalNamePresentation
        Get
            Return QDeTechnicalNamePresentation.Nil
        End Get
        Set(ByVal Value As QDeTechnicalNamePresentation)
        End Set
    End Property

    <Browsable(False), _
     DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property CommandContext() As QDbCommandContext
        Get
            Return mCommandContext
        End Get

    End Property

#End Region 'Methods'
#End Region 'Framework Generated'

#Region "Reuse Generated"
#Region "Declarations"
    Private mException As QDbException
#End Region 'Declarations'

#Region "Methods"
    ''' <summary>
    ''' Setting runs Init, which does nothing until the list has a handle; OnLoad repeats Init for
    ''' that case.
    ''' </summary>
    Public Property Exception() As QDbException
        Get
            Return mException
        End Get
        Set(ByVal Value As QDbException)
            mException = Value
            Init()
        End Set
    End Property

    ''' <summary>
    ''' The value field is not reset here; ToDialog sets its value to Nothing.
    ''' </summary>
    Public Sub Clear()
        oRestrictions.Items.Clear()
        oCharacteristic.Items.Clear()
        oOperator.Items.Clear()
        mSelectedLine = Nothing
    End Sub

    ''' <summary>
    ''' Overrides OnLoad
    ''' </summary>
    ''' <param name="e">EventArgs</param>
    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Catches up on an Exception that was assigned before the handle existed.
        If (mException IsNot Nothing) Then
            Init()
        End If
    End Sub

    ''' <summary>
    ''' True means view only, because the access achieved is below change level; mException must not
    ''' be Nothing when this is read.
    ''' </summary>
    Private ReadOnly Property DisplayMode() As Boolean
        Get
            DisplayMode = mException.AccessAchieved < QDeAccessLevel.modeChange
        End Get
    End Property

    Private Sub Init()
        ' Before the list's handle exists, the whole refresh is skipped.
        If oRestrictions.IsHandleCreated Then

            Clear()
            InitTexts()
            InitCommandContexts()
            InitUI()
            InitColumns()
            ToDialog()
            ' Overrides the state InitUI set; for example, an empty characteristic list leaves New
            ' disabled even with change access.
            oNew.Enabled = oCharacteristic.Items.Count() > 0

            ToRestrictions()

            ' Display mode wins over every enabling step above.
            If DisplayMode Then
                oNew.Enabled = False
                oAdd.Enabled = False
                oRemove.Enabled = False
            End If

            ' Runs last so that the columns InitColumns just created get their widths.
            ResizeColumns()
            ResizeControls()
        End If
    End Sub

    ''' <summary>
    ''' Each command is fetched by name, cast, cloned, and set to the restriction edit area; the
    ''' select command gets no button and is run only by the selection handler.
    ''' </summary>
    Public Sub InitCommands() Implements IQDControl.InitCommands

        mCommandNewExceptionRestriction = CType(QDbApplicationData.Commands("NewExceptionRestriction"), QDbCommandNewExceptionRestriction)
        mCommandNewExceptionRestriction = CType(mCommandNewExceptionRestriction.Clone, QDbCommandNewExceptionRestriction)
        mCommandNewExceptionRestriction.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditRestriction
        oNew.Command = mCommandNewExceptionRestriction

        mCommandAddExceptionRestriction = CType(QDbApplicationData.Commands("AddExceptionRestriction"), QDbCommandAddExceptionRestriction)
        mCommandAddExceptionRestriction = CType(mCommandAddExceptionRestriction.Clone, QDbCommandAddExceptionRestriction)
        mCommandAddExceptionRestriction.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditRestriction
        oAdd.Command = mCommandAddExceptionRestriction

        mCommandRemoveExceptionRestriction = CType(QDbApplicationData.Commands("RemoveExceptionRestriction"), QDbCommandRemoveExceptionRestriction)
        mCommandRemoveExceptionRestriction = CType(mCommandRemoveExceptionRestriction.Clone, QDbCommandRemoveExceptionRestriction)
        mCommandRemoveExceptionRestriction.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditRestriction
        oRemove.Command = mCommandRemoveExceptionRestriction

        mCommandSelectExceptionRestriction = CType(QDbApplicationData.Commands("SelectExceptionRestriction"), QDbCommandSelectExceptionRestriction)
        mCommandSelectExceptionRestriction = CType(mCommandSelectExceptionRestriction.Clone, QDbCommandSelectExceptionRestriction)
        mCommandSelectExceptionRestriction.CurrentCommandContext.AreaType = QDeAreaType.ExceptionEditRestriction

    End Sub

    Private Sub InitCommandContexts()
        ' Clearing first keeps a repeated Init from adding the view a second time.
        mViews.Clear()
        mViews.Add(mException.ToDisplay(QDeAreaType.ExceptionEditRestriction), False)

        mCommandManager = QDgGlobal.CommandManager(Me)
        mCommandContext = New QDbCommandContext(QDeAreaType.ExceptionEditRestriction, mViews)
        mCommandNewExceptionRestriction.SetCommandContext(mCommandContext)
        mCommandRemoveExceptionRestriction.SetCommandContext(mCommandContext)
        mCommandAddExceptionRestriction.SetCommandContext(mCommandContext)
        mCommandSelectExceptionRestriction.SetCommandContext(mCommandContext)
    End Sub

    ''' <summary>
    ''' Always returns True. Locks the entry row and disables the list; InitColumns enables the list
    ''' again.
    ''' </summary>
    Private Function InitUI() As Boolean
        Dim bOK As Boolean = True

        EnableRestrictionLineDefinition(False)
        oValue.ReadOnly = True

        oRemove.Enabled = False
        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRestrictions.Enabled = False

        oCharacteristic.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        oOperator.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty

        Return bOK
    End Function

    ''' <summary>
    ''' oRestrictons are initalized
    ''' </summary>
    Private Sub InitColumns()

        Dim oHeaderCharacteristic As New ColumnHeader
        Dim oHeaderOperator As New ColumnHeader
        Dim oHeaderValue As New ColumnHeader

        oRestrictions.Columns.Clear()
        oRestrictions.Enabled = True
        oRestrictions.View = View.Details

        oHeaderCharacteristic.Text = mTextColCharacteristic
        oHeaderCharacteristic.TextAlign = HorizontalAlignment.Left
        oHeaderOperator.Text = mTextColOperator
        oHeaderOperator.TextAlign = HorizontalAlignment.Left
        oHeaderValue.Text = mTextColValue
        oHeaderValue.TextAlign = HorizontalAlignment.Left

        oRestrictions.Columns.Add(oHeaderCharacteristic)
        oRestrictions.Columns.Add(oHeaderOperator)
        oRestrictions.Columns.Add(oHeaderValue)

    End Sub

    ''' <summary>
    ''' Rebuilds the list from the exception's edited restrictions; it does nothing before the
    ''' handle exists.
    ''' </summary>
    Public Sub ToRestrictions()
        Dim oRestriction As QDbExceptionCellRestriction = Nothing
        Dim oListViewItem As ListViewItem = Nothing

        If oRestrictions.IsHandleCreated Then
            oRestrictions.Items.Clear()

            For Each oRestriction In mException.EditedExceptionCellRestrictions

                oListViewItem = NewListViewItem(oRestriction)
                oRestrictions.Items.Add(oListViewItem)


                ' Selecting the row raises the list's SelectedIndexChanged, so the selection
                ' handler runs again for the remembered restriction.
                If (mSelectedLine Is oRestriction) Then
                    oListViewItem.Selected = True
                End If
            Next

            oRestrictions.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' A variable named X becomes "&amp;X&amp;", any other object gives its plain name, and Nothing
    ''' gives "".
    ''' </summary>
    Private Function ValueName(ByVal iValue As IQDNamedObject) As String
        Dim sText As String = ""

        If (iValue IsNot Nothing) Then
            If (TypeOf iValue Is QDbVariable) Then
                sText = String.Format("&{0}&", iValue.Name)
            Else
                sText = iValue.Name
            End If
        End If

        Return sText
    End Function

    Private Function NewListViewItem(ByVal iCellRestriction As QDbExceptionCellRestriction) As ListViewItem
        Dim oListViewItem As ListViewItem = New ListViewItem
        ' The first column shows the plain resolved text of a characteristic created from the
        ' restriction's characteristic value.
        Dim oCharacteristic As QDbCharacteristic = QDbCharacteristic.Create(iCellRestriction.Characteristic.Value)

        oListViewItem.Text = oCharacteristic.Text.ValueResolvedPlain
        oListViewItem.SubItems.Add(iCellRestriction.OperatorCellRestriction.Text)

        ' When there is no low value, the row ends after the operator and has no Value sub-item.
        If (iCellRestriction.LowCellRestriction.Value IsNot Nothing) Then
            oListViewItem.SubItems.Add(ValueName(iCellRestriction.LowCellRestriction.Value))
        End If

        ' The selection handler reads the restriction back from this Tag.
        oListViewItem.Tag = iCellRestriction

        Return oListViewItem
    End Function

    ''' <summary>
    ''' The local multis shadow the controls of the same names, which is why the controls are
    ''' reached through Me.
    ''' </summary>
    Public Sub ToDialog()
        Dim oCharacteristic As New QDpPropertyMulti
        Dim oOperator As QDpPropertyMulti = New QDpPropertyMulti
        Dim oValue As QDpPropertyMulti = New QDpPropertyMulti

        Me.oCharacteristic.Items.Clear()
        Me.oOperator.Items.Clear()
        Me.oValue.Value = Nothing

        ' Wraps each part of the exception's edited restriction, so the entry row shows the
        ' restriction currently being edited.
        oCharacteristic.Add(mException.EditedCellRestriction.Characteristic)
        oOperator.Add(mException.EditedCellRestriction.OperatorCellRestriction)
        oValue.Add(mException.EditedCellRestriction.LowCellRestriction)

        ' Data providers are set before FromPropertyMulti, which fills the lists from them.
        Me.oCharacteristic.DataProvider = QDmMetaBase.MetaCharacteristic
        Me.oOperator.DataProvider = QDmMetaBase.MetaCellRestrictionOperator

        Me.oCharacteristic.FromPropertyMulti(oCharacteristic)
        Me.oOperator.FromPropertyMulti(oOperator)
        Me.oValue.FromPropertyMulti(oValue)

        ' AddEnabled also sets PreventChangedEvent on the value field.
        oAdd.Enabled = AddEnabled()

        ' resize everthing
        OnResize(Nothing)
    End Sub

    ''' <summary>
    ''' Opens the entry row for a new line; only Add stays available, and any remembered selection
    ''' is dropped.
    ''' </summary>
    Private Sub oNewClickHandler(ByVal iSender As Object, _
                                 ByVal iE As System.EventArgs) Handles oNew.Click
        EnableRestrictionLineDefinition(True)
        oNew.Enabled = False
        oAdd.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing
    End Sub

    ''' <summary>
    ''' Locks the entry row again and offers New; this handler changes only the UI state.
    ''' </summary>
    Private Sub oAddClickHandler(ByVal iSender As Object, _
                                 ByVal iE As System.EventArgs) Handles oAdd.Click
        EnableRestrictionLineDefinition(False)

        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False
        mSelectedLine = Nothing
    End Sub

    ''' <summary>
    ''' Same state change as Add, except the remembered selected line is kept.
    ''' </summary>
    Private Sub oRemoveClickHandler(ByVal iSender As Object, _
                                    ByVal iE As System.EventArgs) Handles oRemove.Click
        EnableRestrictionLineDefinition(False)

        oAdd.Enabled = False
        oNew.Enabled = Not DisplayMode
        oRemove.Enabled = False
    End Sub

    ''' <summary>
    ''' EQ with a characteristic binds the value to that characteristic with variables and F4. EQ
    ''' without a characteristic keeps the value read-only. HL binds it to the formula meta without
    ''' F4. Any other operator leaves it read-only.
    ''' </summary>
    Private Sub InitValueTextBox()
        Dim bReadOnly As Boolean = True

        Select Case oOperator.Value
            Case "EQ"
                If oCharacteristic.Value = "" Then
                Else
                    oValue.Characteristic = CType(QDgGlobal.InfoObjects(oCharacteristic.Value), QDbCharacteristic)
                    oValue.WithVariables = True
                    oValue.WithF4 = True
                    bReadOnly = False
                End If
            Case "HL"
                oValue.Characteristic = QDmMetaBase.MetaFormula
                oValue.WithVariables = True
                oValue.WithF4 = False
                bReadOnly = False
        End Select


        ' Display mode forces read-only whatever the operator.
        oValue.ReadOnly = bReadOnly OrElse DisplayMode

    End Sub

    Private Sub OperatorChangedHandler(ByVal iSender As Object, _
                                       ByVal e As QDaEventArgs) Handles oOperator.Changed

        ' Reset first, so only HL leaves the value marked as constant.
        oValue.IsConstant = False

        ' AL, NA, AG and an empty operator lock the value field. HL and every other operator, EQ
        ' included, go through InitValueTextBox, which can undo the ReadOnly set here.
        Select Case oOperator.Value
            Case "AL"
                oValue.ReadOnly = True
            Case "NA"
                oValue.ReadOnly = True
            Case "AG"
                oValue.ReadOnly = True
            Case "HL"
                oValue.ReadOnly = False
                oValue.IsConstant = True
                InitValueTextBox()
            Case ""
                oValue.ReadOnly = True
            Case Else
                InitValueTextBox()
        End Select

    End Sub

    ''' <summary>
    ''' Only the first selected item is used. The context is attached again before the select
    ''' command runs with the key of that restriction.
    ''' </summary>
    Private Sub oCellRestrictionsSelectedIndexChangedHandler(ByVal iSender As Object, _
                                                             ByVal iE As System.EventArgs) Handles oRestrictions.SelectedIndexChanged
        Dim oListViewItem As ListViewItem = Nothing
        Dim oCellRestriction As QDbExceptionCellRestriction = Nothing

        oCellRestriction = Nothing
        oListViewItem = Nothing
        If (oRestrictions.SelectedItems.Count > 0) Then
            oListViewItem = oRestrictions.SelectedItems(0)
            oCellRestriction = CType(oListViewItem.Tag, QDbExceptionCellRestriction)

            mSelectedLine = oCellRestriction
            mCommandSelectExceptionRestriction.Key = oCellRestriction.Key
            mCommandSelectExceptionRestriction.SetCommandContext(mCommandContext)
            mCommandManager.DoExecuteCommand(mCommandSelectExceptionRestriction)

            EnableRestrictionLineDefinition(True)
            oNew.Enabled = Not DisplayMode
            oRemove.Enabled = Not DisplayMode
            oAdd.Enabled = Not DisplayMode
            oCharacteristic.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The characteristic and operator are editable only when enabling outside display mode; the
    ''' value field also needs operator EQ or HL.
    ''' </summary>
    Private Sub EnableRestrictionLineDefinition(ByVal iEnable As Boolean)
        Dim oForm As QDfEditBase

        oCharacteristic.ReadOnly = Not iEnable OrElse DisplayMode
        oOperator.ReadOnly = Not iEnable OrElse DisplayMode

        oValue.ReadOnly = Not iEnable _
                           OrElse DisplayMode _
                           OrElse Not (oOperator.Value = "EQ" _
                                       OrElse oOperator.Value = "HL")

        ' While the row is open, Add becomes the form's accept button; locking the row removes the
        ' accept button. When FindForm returns Nothing, this step is skipped.
        oForm = CType(FindForm(), QDfEditBase)
        If (oForm IsNot Nothing) Then
            If (iEnable) Then
                oForm.AcceptButtonChange(oAdd)
            Else
                oForm.AcceptButtonChange(Nothing)
            End If
        End If
    End Sub

    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)

        ResizeColumns()
        ResizeControls()
    End Sub

    Private Sub ResizeColumns()
        Dim oHeader As ColumnHeader = Nothing
        Dim iWidth As Integer = 0
        Dim iControlWidth As Integer = 0

        ' Four pixels are held back; for a width of 304, each of the three columns gets 300 / 3 =
        ' 100.
        iControlWidth = oRestrictions.Width - 4
        If (oRestrictions.Columns.Count > 0) Then
            ' Converting the Double quotient rounds it; for 305 - 4 = 301, that gives 100.33,
            ' which becomes 100.
            iWidth = CType(iControlWidth / oRestrictions.Columns.Count, Integer)

            For Each oHeader In oRestrictions.Columns
                oHeader.Width = iWidth
            Next
        End If
    End Sub

    Private Sub ResizeControls()
        Dim oPanelRestrictionWidth As Integer
        Dim iControlWidth As Integer

        oPanelRestrictionWidth = oPanelRestriction.Width
        ' Three equal parts of the panel; a 301 wide panel gives 100 each. The fields are chained
        ' left to right through Right.
        iControlWidth = CType(oPanelRestrictionWidth / 3, Integer)

        oCharacteristic.Left = 0
        oCharacteristic.Width = iControlWidth
        oOperator.Left = oCharacteristic.Right
        oOperator.Width = iControlWidth
        oValue.Left = oOperator.Right
        oValue.Width = iControlWidth
    End Sub

    ''' <summary>
    ''' Starts from Not DisplayMode. It is disabled when the characteristic or operator is empty, or
    ''' when the operator is EQ or HL and the value text is empty. For example, operator AL with an
    ''' empty value stays enabled.
    ''' </summary>
    Private Function AddEnabled() As Boolean
        Dim bEnable As Boolean = Not DisplayMode
        Dim oTrue As Boolean = True

        If (oTrue = (oCharacteristic.Value = "")) Then
            bEnable = False
        ElseIf (oTrue = (oOperator.Value = "")) Then
            bEnable = False
        ElseIf (oTrue = (oOperator.Value = "EQ" AndAlso oValue.EditText = "")) Then
            bEnable = False
        ElseIf (oTrue = (oOperator.Value = "HL" AndAlso oValue.EditText = "")) Then
            bEnable = False
        End If

        ' While Add is not possible, the value field's Changed event is suppressed.
        oValue.PreventChangedEvent = Not bEnable

        Return bEnable
    End Function

    ''' <summary>
    ''' A new characteristic changes what the value field is bound to under EQ.
    ''' </summary>
    Private Sub oCharacteristicChangedHandler(ByVal iSource As Object, _
                                              ByVal e As QDaEventArgs) Handles oCharacteristic.Changed
        InitValueTextBox()
    End Sub

    ''' <summary>
    ''' Every edit of the value text checks again whether Add is possible.
    ''' </summary>
    Private Sub ValueTextChangedHandler() Handles oValue.EditTextChanged
        oAdd.Enabled = AddEnabled()
    End Sub
#End Region 'Methods'
#End Region 'Reuse Generated'
End Class

#End Region 'QDuExceptionCellRestriction'
