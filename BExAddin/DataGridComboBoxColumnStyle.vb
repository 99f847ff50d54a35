''' <summary>
''' Grid column whose cell is edited in a drop-down list (DataGridComboBoxColumn) of the rows of a table;
''' the text chosen is written into the cell. Members are given by column name or index.
''' </summary>
Friend NotInheritable Class DataGridComboBoxColumnStyle
    Inherits DataGridTextBoxColumn

    ''' <summary>
    ''' One hidden combo box serves every cell of this column; it joins the grid's controls on the
    ''' first edit and is then moved over each edited cell.
    ''' </summary>
    Private ReadOnly pCombo As New DataGridComboBoxColumn

    Public Sub New(ByVal iDataSource As DataTable, ByVal iDisplayMember As Object, ByVal iValueMember As Object, ByVal iDropDownList As Boolean)
        MyBase.New()
        pCombo.Visible = False
        If iDropDownList Then pCombo.DropDownStyle = ComboBoxStyle.DropDownList
        pCombo.DataSource = iDataSource
        pCombo.DisplayMember = MemberName(iDataSource, iDisplayMember)
        pCombo.ValueMember = MemberName(iDataSource, iValueMember)
    End Sub

    ''' <summary>
    ''' A string is taken as the column name, and anything else is converted to an integer column
    ''' index, so 1 gives the name of the table's second column.
    ''' </summary>
    Private Shared Function MemberName(ByVal iTable As DataTable, ByVal iMember As Object) As String
        If TypeOf iMember Is String Then Return CStr(iMember)
        Return iTable.Columns(CInt(iMember)).ColumnName
    End Function

    Protected Overrides Sub Edit(ByVal iSource As CurrencyManager, ByVal iRowNum As Integer, ByVal iBounds As Rectangle, ByVal iReadOnly As Boolean, ByVal iInstantText As String, ByVal iCellIsVisible As Boolean)
        MyBase.Edit(iSource, iRowNum, iBounds, iReadOnly, iInstantText, iCellIsVisible)
        ' MyBase.Edit runs first, so read-only cells keep the plain text box.
        If iReadOnly OrElse Me.ReadOnly Then Exit Sub
        If pCombo.Parent Is Nothing Then Me.DataGridTableStyle.DataGrid.Controls.Add(pCombo)
        pCombo.Bounds = iBounds
        ' FindStringExact gives -1 when no item matches the cell text, which clears the selection.
        pCombo.SelectedIndex = pCombo.FindStringExact(Convert.ToString(GetColumnValueAtRow(iSource, iRowNum)))
        Me.TextBox.Visible = False
        pCombo.Visible = iCellIsVisible
        pCombo.BringToFront()
        pCombo.Focus()
    End Sub

    Protected Overrides Function Commit(ByVal iSource As CurrencyManager, ByVal iRowNum As Integer) As Boolean
        ' Only a visible combo is copied, so after ConcedeFocus hides it, the base commit stores
        ' the text box text.
        If pCombo.Visible Then
            pCombo.Visible = False
            ' The text box gets the same text so MyBase.Commit does not write back the old value.
            Me.TextBox.Text = pCombo.Text
            SetColumnValueAtRow(iSource, iRowNum, pCombo.Text)
        End If
        Return MyBase.Commit(iSource, iRowNum)
    End Function

    Protected Overrides Sub ConcedeFocus()
        pCombo.Visible = False
        MyBase.ConcedeFocus()
    End Sub
End Class
