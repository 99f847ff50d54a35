' Implements a dialog that edits an Excel button item's name, caption, command range, range
' display settings and a grid of named command parameters. Construction copies the item's
' serialized parameters into the text boxes and into a three-column table bound to the grid. The
' lookup lists for the grid's Name and Value columns are built from fixed identifiers plus the
' application's variables and data providers. The command wizard appends rows to that same table.
' OK is enabled only while the range display's check and an Excel-resolved three-column command
' range check both pass. Confirming writes everything into a new parameter set with CMD
' SET_PROPERTIES, hands it to the application's Process and closes the form.
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.addin.command_wizard
Imports dramevel.bi.et.Communication

Public Class BExItemButtonProperties
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' The call order matters: InitializeSettings fills controls that InitializeComponent creates,
    ''' and Init reads pItem, which InitializeSettings assigns.
    ''' </summary>
    Public Sub New(ByVal iItem As BExExcelItem)
        MyBase.New()
        InitializeComponent()
        InitializeSettings(iItem)
        Init()
    End Sub

#End Region

    ''' <summary>
    ''' Pairs a key with display text; because ToString returns the text, list displays show the
    ''' text while Key keeps the underlying value.
    ''' </summary>
    Private Class ComboBoxEntry
        Private pKey As Object
        Private pText As String

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        Public Overrides Function ToString() As String
            Return pText
        End Function

        Public ReadOnly Property Key() As Object
            Get
                Return pKey
            End Get
        End Property
    End Class

    Private pItem As BExExcelItem
    Private pNamedValueTable As DataTable
    ''' <summary>
    ''' Holds the wizard's commands between runs so that reopening the wizard starts from the last
    ''' confirmed result; it is replaced after each successful wizard run.
    ''' </summary>
    Private pWizardCommands As New BExCWCommands("dummy")

    Private Shared psVariables As New ArrayList()
    ''' <summary>
    ''' Holds the last validity reported by the range display's RangeEntered event; it starts True
    ''' so OK is not blocked before the first report.
    ''' </summary>
    Private pRangeCorrect As Boolean = True

    ''' <summary>
    ''' Returns True when the box is empty or the workbook or sheet name is empty, because nothing
    ''' can be checked then; otherwise Excel resolves the address, and any COMException from an
    ''' unresolvable address yields False. Single quotes in the book and sheet names are doubled so
    ''' the quoted reference stays well formed.
    ''' </summary>
    Private ReadOnly Property CommandRangeCorrect() As Boolean
        Get
            Try
                If tbxCommandRange.Text = "" Then
                    Return True
                ElseIf pItem.Worksheet.Name = "" OrElse pItem.Application.Workbook.Name = "" Then
                    Return True
                End If

                ' For workbook Book1, sheet Sheet1 and text " A1:C10 ", this resolves
                ' "'[Book1]Sheet1'!A1:C10", which has three columns and is valid. "A1:D1" has four
                ' columns and is not.
                Dim _Range As Object = BExConnect.ExcelApplication.Range("'" & Replace("[" & pItem.Application.Workbook.Name & "]" & pItem.Worksheet.Name, "'", "''") & "'!" & Trim(tbxCommandRange.Text))

                ' Any column count other than exactly three rejects the range, whatever its row
                ' count.
                If _Range.columns.count <> 3 Then
                    Return False
                End If
            Catch _e As System.Runtime.InteropServices.COMException
                Return False
            End Try
            Return True
        End Get
    End Property

    Private ReadOnly Property ParameterIDs() As String()
        Get
            ' The Static local keeps the array after the first call, so later calls return the
            ' same array instance.
            Static _names As String()
            If _names Is Nothing Then
                Dim _result As New ArrayList
                _result.Add("CMD")
                _result.Add("DATA_PROVIDER")
                _result.Add("DATA_PROVIDER_FILTER")
                _result.Add("PLANNING_FUNCTION_NAME")
                _result.Add("PLANNING_SEQUENCE_NAME")
                _result.Add("FILTER_IOBJNM")
                _result.Add("VAR_NAME")
                _result.Add("VAR_VALUE")

                _names = CType(_result.ToArray(GetType(String)), String())
            End If
            Return _names
        End Get
    End Property

    ''' <summary>
    ''' Builds a fresh array on each call; these fixed entries appear in the Value list ahead of
    ''' variables and data providers.
    ''' </summary>
    Private ReadOnly Property ParameterValue() As String()
        Get
            Dim _result As New ArrayList
            _result.Add("SAVE_AREA")
            _result.Add("CHECK_VALUES")
            _result.Add("EXECUTE_PLANNING_FUNCTION")
            _result.Add("EXECUTE_PLANNING_SEQUENCE")
            _result.Add("<PLANNING_FUNCTION>")
            _result.Add("<PLANNING_SEQUENCE>")
            Return CType(_result.ToArray(GetType(String)), String())
        End Get
    End Property

    ''' <summary>
    ''' Single-valued properties use index 0. pRangeDisplay.ApplySettings adds its own entries to
    ''' the same set before the grid rows are appended.
    ''' </summary>
    Protected Sub ClickOkay(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOkay.Click
        Dim _commands As New BExParameter()
        _commands.Add("ITEM_NAME", 0, tbxItemName.Text)
        _commands.Add("CMD", 0, "SET_PROPERTIES")
        _commands.Add("BUTTONTEXT", 0, tbxButtonText.Text)
        _commands.Add("COMMAND_RANGE_ADDRESS", 0, tbxCommandRange.Text)
        pRangeDisplay.ApplySettings(_commands)

        Dim _index As Integer
        Dim _dr As DataRow
        ' Row positions are counted from 1, including rows with empty names, so skipped rows leave
        ' gaps: rows "CMD", "", "VAR_NAME" are saved with indexes 1 and 3. DBNull cells turn into
        ' "" through ToString, so new grid rows without a name are skipped too.
        For Each _dr In pNamedValueTable.Rows()
            _index = _index + 1
            If _dr.Item("Name").ToString <> "" Then
                _commands.Add("COMMAND_NAME", _index, _dr.Item("Name").ToString)
                _commands.Add("COMMAND_INDEX", _index, _dr.Item("Index").ToString)
                _commands.Add("COMMAND_VALUE", _index, _dr.Item("Value").ToString)
            End If
        Next
        ' The item changes only here, through Process on the collected set; the form closes right
        ' after.
        pItem.Application.Process(_commands)

        Close()
    End Sub

    Private Sub cmdInvokeWBProperties_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' Shows the workbook properties dialog non-modally, and any exception is reported
            ' through RaiseXMessage instead of propagating.
            Dim _dialog As New BExWBProperties(pItem.Application)
            _dialog.Show()
        Catch _e As System.Exception
            BExXMessage.RaiseXMessage(_e)
        End Try
    End Sub

    ''' <summary>
    ''' Also called from tbxRange_TextChanged with the stored pRangeCorrect, so OK always reflects
    ''' both checks. Because And evaluates both operands, CommandRangeCorrect resolves the range
    ''' through Excel again on every call.
    ''' </summary>
    Private Sub EnableDisableOk(ByVal iCorrect As Boolean) Handles pRangeDisplay.RangeEntered
        pRangeCorrect = iCorrect
        cmdOkay.Enabled = iCorrect And CommandRangeCorrect
    End Sub

    Protected Sub InitializeSettings(ByVal iItem As BExExcelItem)
        Dim _col As DataColumn
        ' Works on a copy of the serialized item, so edits reach the item only when OK calls
        ' Process.
        Dim _commands As BExParameter = BExExcelItem.CopyTo(iItem.Serialize)
        Dim _name As String
        Dim _referenceValue As String
        Dim _value As String
        Dim _index As Integer
        Dim _list As IDictionary
        Dim _style As DataGridTableStyle = New DataGridTableStyle
        pItem = iItem

        ' Empty stored values leave the designer defaults in place.
        If _commands.Item("ITEM_NAME", 0) <> "" Then
            tbxItemName.Text = _commands.Item("ITEM_NAME", 0)
        End If
        If _commands.Item("BUTTONTEXT", 0) <> "" Then
            tbxButtonText.Text = _commands.Item("BUTTONTEXT", 0)
        End If
        pRangeDisplay.SetSettings(iItem, _commands)

        If _commands.Item("COMMAND_RANGE_ADDRESS", 0) <> "" Then
            tbxCommandRange.Text = _commands.Item("COMMAND_RANGE_ADDRESS", 0)
        End If

        Dim _gridtextboxcolumn As DataGridTextBoxColumn
        Dim _gridcombobuttoncolumn As BExDataGridComboButtonStyle
        Dim _listdata As DataTable = New DataTable

        ' The combo column is handed the list table before its columns exist; it keeps the same
        ' DataTable object, so the columns and rows added below are what it shows. "Text" is
        ' displayed and "Name" is stored.
        _gridcombobuttoncolumn = New BExDataGridComboButtonStyle(_listdata, "Text", "Name", pNamedValueGrid)
        _gridcombobuttoncolumn.MappingName = "Name"
        _gridcombobuttoncolumn.HeaderText = BExAddInTexts.Name
        _gridcombobuttoncolumn.Width = 200
        _listdata.Columns.Add("Text")
        _listdata.Columns.Add("Name")

        For Each _referenceValue In ParameterIDs
            _listdata.Rows.Add(_referenceValue, _referenceValue)
        Next

        _style.GridColumnStyles.Add(_gridcombobuttoncolumn)

        _gridtextboxcolumn = New DataGridTextBoxColumn()
        _gridtextboxcolumn.MappingName = ("Index")
        _gridtextboxcolumn.HeaderText = BExAddInTexts.Index
        _gridtextboxcolumn.Width = 20
        _style.GridColumnStyles.Add(_gridtextboxcolumn)

        ' A new list table is created for the Value column, while the first table stays attached
        ' to the Name column.
        _listdata = New DataTable

        _gridcombobuttoncolumn = New BExDataGridComboButtonStyle(_listdata, "Text", "Name", pNamedValueGrid)
        _gridcombobuttoncolumn.MappingName = "Value"
        _gridcombobuttoncolumn.HeaderText = BExAddInTexts.Value
        _gridcombobuttoncolumn.Width = 200
        _listdata.Columns.Add("Text")
        _listdata.Columns.Add("Name")

        For Each _referenceValue In ParameterValue
            _listdata.Rows.Add(_referenceValue, _referenceValue)
        Next

        Dim _variable As BExVariable
        For Each _variable In pItem.Application.VariableContainer
            ' For variables, the Text column receives a ComboBoxEntry whose ToString is the
            ' variable's text, and the Name column stores the variable's name.
            _listdata.Rows.Add(New ComboBoxEntry(_variable.Name, _variable.Text), _variable.Name)
        Next

        Dim _provider As BExDataProvider
        For Each _provider In pItem.Application.DataProviders
            _listdata.Rows.Add(_provider.Name, _provider.Name)
        Next

        _style.GridColumnStyles.Add(_gridcombobuttoncolumn)

        ' These column names must match the style MappingNames above and the keys that ClickOkay
        ' reads.
        pNamedValueTable = New DataTable
        pNamedValueTable.DefaultView.AllowDelete = True
        pNamedValueTable.DefaultView.AllowEdit = True
        pNamedValueTable.DefaultView.AllowNew = True


        _col = pNamedValueTable.Columns.Add("Name", GetType(String))
        _col.Caption = BExAddInTexts.Name

        _col = pNamedValueTable.Columns.Add("Index", GetType(Integer))
        _col.Caption = BExAddInTexts.Index

        _col = pNamedValueTable.Columns.Add("Value", GetType(String))
        _col.Caption = BExAddInTexts.Value

        pNamedValueGrid.DataSource = pNamedValueTable
        pNamedValueGrid.TableStyles.Add(_style)

        pNamedValueTable.Rows.Clear()
        ' The dictionary keys are the indexes under which ClickOkay saved each row, and they fetch
        ' the matching index and value entries.
        _list = _commands.ItemList("COMMAND_NAME")
        For Each _index In _list.Keys
            _name = _commands.Item("COMMAND_NAME", _index)
            _referenceValue = _commands.Item("COMMAND_INDEX", _index)
            _value = _commands.Item("COMMAND_VALUE", _index)
            ' The index text goes into the Integer column and is converted by the DataTable on
            ' insertion.
            pNamedValueTable.Rows.Add(_name, _referenceValue, _value)
        Next

        ' Adds five blank rows for new input; their empty names make ClickOkay skip them if left
        ' untouched.
        For _index = 1 To 5
            pNamedValueTable.Rows.Add("", 0, "")
        Next
    End Sub

    Private Sub btnCommandWizard_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCommandWizard.Click
        Dim _newcommands As New Hashtable
        Dim _commandWizard As New BExCommandWizard(pWizardCommands, pItem)
        Dim _ok As Boolean
        ' On confirmation, every key/value pair of every wizard command is appended as a new row
        ' with index 0, and existing rows are kept.
        _ok = _commandWizard.ShowWizard()
        If _ok Then
            Dim _command As BExCWCommand
            Dim _key As String
            pWizardCommands = _commandWizard.Commands
            For Each _command In _commandWizard.Commands
                For Each _key In _command.KeyValueNotation.Keys
                    pNamedValueTable.Rows.Add(_key, 0, _command.KeyValueNotation(_key))
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Sets the localized captions and passes the workbook and sheet names to the range display;
    ''' pItem must already be assigned.
    ''' </summary>
    Private Sub Init()
        lblButtonText.Text = BExAddInTexts.ButtonText
        lblItemName.Text = BExAddInTexts.ButtonName
        lblCommandRange.Text = BExAddInTexts.CommandRange
        cmdCancel.Text = BExAddInTexts.Cancel
        cmdOkay.Text = BExAddInTexts.Ok
        pRangeDisplay.WorksheetName = pItem.Worksheet.Name
        pRangeDisplay.WorkBookName = pItem.Application.Workbook.Name
        pNamedValueGrid.AccessibleName = BExAddInTexts.StaticParameters
        pNamedValueGrid.Text = BExAddInTexts.StaticParameters
        Me.Text = BExAddInTexts.ButtonProperties
        tbxButtonText.AccessibleName = BExAddInTexts.ButtonText

        ' The help URL is set up only while a connection exists; otherwise the help provider stays
        ' unconfigured.
        If CommunicationFactory.Connected Then
            hlpButton.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.Add_Help_BExButtonPropertyDialog, "", Nothing)
            hlpButton.SetHelpNavigator(Me, HelpNavigator.Index)
        End If
    End Sub

    Private Sub tbxButtonText_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxButtonText.MouseHover
        Me.ttpButtonProperty.SetToolTip(tbxButtonText, tbxButtonText.Text)
    End Sub

    Private Sub tbxCommandRange_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxCommandRange.MouseHover
        ' The tooltip shows the range text when it is valid, otherwise the hint asking for a
        ' three-column range.
        If CommandRangeCorrect Then
            Me.ttpButtonProperty.SetToolTip(tbxCommandRange, tbxCommandRange.Text)
        Else
            Me.ttpButtonProperty.SetToolTip(tbxCommandRange, BExAddInTexts.PleaseEnterACorrectRangeWithThreeColumns)
        End If
    End Sub

    Private Sub tbxItemName_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles tbxItemName.MouseHover
        Me.ttpButtonProperty.SetToolTip(tbxItemName, tbxItemName.Text)
    End Sub

    ''' <summary>
    ''' Repeats the three-column check so it can mark invalid text in italics and set the hint
    ''' tooltip; every path ends in EnableDisableOk so the OK state is recomputed.
    ''' </summary>
    Private Sub tbxRange_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles tbxCommandRange.TextChanged
        Dim _italicFont As New System.Drawing.Font( _
            New System.Drawing.FontFamily("Microsoft Sans Serif"), _
            8, CType((System.Drawing.FontStyle.Regular Or System.Drawing.FontStyle.Italic), _
            System.Drawing.FontStyle))
        Dim _regularFont As New System.Drawing.Font( _
            New System.Drawing.FontFamily("Microsoft Sans Serif"), _
            8, System.Drawing.FontStyle.Regular)

        ' Empty text counts as valid: CommandRangeCorrect returns True for it, so OK depends only
        ' on pRangeCorrect.
        If tbxCommandRange.Text = "" Then
            Me.ttpButtonProperty.SetToolTip(tbxCommandRange, tbxCommandRange.Text)
            tbxCommandRange.Font = _regularFont
            EnableDisableOk(pRangeCorrect)
            Exit Sub
        End If

        Dim _rangeObject As Object
        Try
            ' Without workbook or sheet names nothing can be resolved, so the font and tooltip are
            ' left unchanged.
            If pItem.Worksheet.Name = "" OrElse pItem.Application.Workbook.Name = "" Then
                EnableDisableOk(pRangeCorrect)
                Exit Sub
            End If

            _rangeObject = _
                BExConnect.ExcelApplication.Range( _
                    "[" & pItem.Application.Workbook.Name & "]" & _
                        pItem.Worksheet.Name & "!" & Trim(tbxCommandRange.Text))

            If _rangeObject.columns.count <> 3 Then
                tbxCommandRange.Font = _italicFont
                Me.ttpButtonProperty.SetToolTip(tbxCommandRange, BExAddInTexts.PleaseEnterACorrectRangeWithThreeColumns)
                EnableDisableOk(pRangeCorrect)
                Exit Sub
            End If
        Catch _e As System.Runtime.InteropServices.COMException
            tbxCommandRange.Font = _italicFont
            Me.ttpButtonProperty.SetToolTip(tbxCommandRange, BExAddInTexts.PleaseEnterACorrectRangeWithThreeColumns)
            EnableDisableOk(pRangeCorrect)
            Exit Sub
        End Try

        ' Reached only for a resolvable three-column range, which restores the regular font and
        ' the plain tooltip.
        Me.ttpButtonProperty.SetToolTip(tbxCommandRange, tbxCommandRange.Text)
        tbxCommandRange.Font = _regularFont
        EnableDisableOk(pRangeCorrect)
    End Sub
End Class
