' Supplies a DataGrid column whose cells are painted as plain text and edited through one combo
' box laid over the grid, bound to a DataTable by display and value members. The grid calls Edit
' to place, fill and show the combo over a cell, then Commit or Abort to write the combo text into
' the row or drop it; both hide the combo and clear the edit flag. Picking a planning function or
' planning sequence placeholder opens a picker, commits the picked object's key, and fetches that
' object's variables from the backend. Any variable names not yet listed are appended as rows to
' the combo's own DataTable. Paint records the CurrencyManager that this commit later relies on.
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Drawing
Imports System.Windows.Forms

Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.BExOpenSaveServices
Imports System.Xml

Friend NotInheritable Class BExDataGridComboButtonStyle
    Inherits DataGridColumnStyle


#Region "Members"
    ''' <summary>
    ''' Single editor shared by every row; SetDataGridInColumn parents it to the grid, and it is
    ''' only moved and shown over the cell being edited.
    ''' </summary>
    Private WithEvents pCombo As BExDataGridComboButton
    ''' <summary>
    ''' Horizontal inset of the editor and of the painted text inside a cell, applied on both sides.
    ''' </summary>
    Private pXMargin As Int32 = 2
    ''' <summary>
    ''' Vertical inset; added to the height measures and used to push painted text down.
    ''' </summary>
    Private pYMargin As Int32 = 1
    Private pDisplayMember As String
    Private pValueMember As String

    ''' <summary>
    ''' Text that RollBack puts back on Abort.
    ''' </summary>
    Private pOldVal As String = String.Empty
    ''' <summary>
    ''' Set by Edit once the editor is placed; Commit writes nothing while it is False.
    ''' </summary>
    Private pInEdit As Boolean = False
    ''' <summary>
    ''' Last CurrencyManager seen by Paint; the placeholder picker commits through it, so a Paint
    ''' must have run first.
    ''' </summary>
    Private pCurrencyManager As CurrencyManager
    Private pDataGrid As DataGrid
    ''' <summary>
    ''' Object returned by the planning picker; Commit writes its ObjKey instead of the placeholder
    ''' text.
    ''' </summary>
    Private pSelectedObject As OSObjectInformation
#End Region

#Region "Methods from DataGridColumnStyle"
    ''' <summary>
    ''' Restores the saved text, hides the editor and clears the edit flag without writing to the
    ''' row.
    ''' </summary>
    Protected Overrides Sub Abort(ByVal iRowNum As Int32)
        RollBack()
        HideComboBox()
        EndEdit()
    End Sub

    ''' <summary>
    ''' Hides the editor first, then writes to the row only during an edit; every path returns True,
    ''' so a failed write is only traced and the edit still ends.
    ''' </summary>
    Protected Overrides Function Commit(ByVal iDataSource As CurrencyManager, ByVal iRowNum As Int32) As Boolean
        HideComboBox()

        If pInEdit = False Then
            Return True
        Else
            Try
                Dim mComboValue As String = pCombo.Text

                ' A placeholder is never stored itself: the picked object's key takes its place.
                If mComboValue = "<PLANNING_FUNCTION>" Or mComboValue = "<PLANNING_SEQUENCE>" Then
                    Try
                        ' If no object was picked, pSelectedObject is Nothing, the
                        ' NullReferenceException is swallowed and the row keeps its value.
                        Dim lValue As Object = pSelectedObject.ObjKey
                        ' Text equal to NullText is stored as DBNull, matching GetText, which
                        ' shows DBNull as NullText.
                        If NullText.Equals(lValue) Then
                            lValue = Convert.DBNull
                        End If
                        SetColumnValueAtRow(iDataSource, iRowNum, lValue)
                    Catch ex As NullReferenceException
                        'do nothing
                    End Try
                Else
                    Dim lValue As Object = mComboValue
                    If NullText.Equals(lValue) Then
                        lValue = Convert.DBNull
                    End If
                    SetColumnValueAtRow(iDataSource, iRowNum, lValue)
                End If
            Catch ex As Exception
                Trace.WriteLine("DataGridComboBox.Commit: " + ex.Message)
            End Try
            EndEdit()
            Return True
        End If
    End Function

    ''' <summary>
    ''' The DataTable passed here becomes the combo's DataSource and is the same table
    ''' UpdateVariablesForPlanningFunction appends rows to; the combo starts hidden.
    ''' </summary>
    Public Sub New(ByRef iDataSource As DataTable, ByVal iDisplayMember As String, ByVal iValueMember As String, ByVal iDataGrid As DataGrid)
        MyBase.New()
        pCombo = New BExDataGridComboButton
        pDisplayMember = iDisplayMember
        pValueMember = iValueMember
        pCombo.Visible = False
        pCombo.DataSource = iDataSource
        pCombo.DisplayMember = pDisplayMember
        pDataGrid = iDataGrid
        pCombo.ValueMember = pValueMember

    End Sub

    ''' <summary>
    ''' Hides the editor when the column loses focus, without committing.
    ''' </summary>
    Protected Overrides Sub ConcedeFocus()
        pCombo.Visible = False
    End Sub

    ''' <summary>
    ''' Extra width added to the preferred size: 1 for a solid grid line, 0 for any other line
    ''' style.
    ''' </summary>
    Private ReadOnly Property DataGridTableGridLineWidth() As Int32
        Get
            If Me.DataGridTableStyle.GridLineStyle = DataGridLineStyle.Solid Then
                Return 1
            Else
                Return 0
            End If
        End Get
    End Property

    ''' <summary>
    ''' Positions the editor over the cell, preselects the stored value and focuses it; a
    ''' NullReferenceException anywhere leaves pInEdit False, so the following Commit writes
    ''' nothing.
    ''' </summary>
    Protected Overrides Sub Edit(ByVal iSource As CurrencyManager, ByVal iRownum As Int32, ByVal iBounds As Rectangle, ByVal iReadOnly As Boolean, ByVal iInstantText As String, ByVal iCellIsVisible As Boolean)

        Dim lBounds As Rectangle = iBounds

        pCombo.Text = String.Empty
        Try
            pOldVal = pCombo.Text

            If iCellIsVisible Then
                ' Example: cell bounds (10,20,100,18) with margins 2 and 1 become (12,21,96,17).
                iBounds.Offset(pXMargin, pYMargin)
                iBounds.Width -= pXMargin * 2
                iBounds.Height -= pYMargin
                pCombo.Bounds = iBounds
                pCombo.Visible = True
            Else
                ' A cell that is not visible still gets the editor at its raw bounds, but hidden.
                pCombo.Bounds = lBounds
                pCombo.Visible = False
            End If

            ' Selection goes through SelectedValue, so the cell text must match a ValueMember
            ' entry; typed text in iInstantText then overrides it.
            pCombo.SelectedValue = GetText(GetColumnValueAtRow(iSource, iRownum))

            If iInstantText Is Nothing = False Then
                pCombo.SelectedValue = iInstantText
            End If

            pCombo.RightToLeft = Me.DataGridTableStyle.DataGrid.RightToLeft

            pCombo.Focus()
            ' With no typed text the whole entry is selected for replacement; otherwise the caret
            ' goes after the text so typing continues.
            If iInstantText Is Nothing Then
                pCombo.SelectAll()
            Else
                Dim l As Int32 = pCombo.Text.Length
                pCombo.Select(l, 0)
            End If

            If pCombo.Visible Then
                ' Repaints the area under the editor using the unshifted cell bounds.
                Me.DataGridTableStyle.DataGrid.Invalidate(lBounds)
            End If

            pInEdit = True
        Catch ex As NullReferenceException
            'do nothing
        End Try
    End Sub

    ''' <summary>
    ''' Clears the edit flag and repaints the column; Commit and Abort both end here.
    ''' </summary>
    Private Sub EndEdit()
        pInEdit = False
        Me.Invalidate()
    End Sub

    Protected Overrides Function GetMinimumHeight() As Int32
        ' Editor height plus the vertical margin, so a row is never shorter than the combo.
        Return pCombo.PreferredHeight + pYMargin
    End Function

    ''' <summary>
    ''' Counts lines by line feeds: "a", LF, "b", LF, "c" holds two, so k = 3 and the height is
    ''' three font heights plus pYMargin; an empty value gives one line.
    ''' </summary>
    Protected Overrides Function GetPreferredHeight(ByVal iG As Graphics, ByVal iValue As Object) As Int32
        Dim v As String = GetText(iValue)
        Dim l As Int32 = v.IndexOf(vbLf)
        Dim k As Int32 = 1
        While l <> -1
            l = v.IndexOf(vbLf, l + 1)
            k = k + 1
        End While
        Return k * Me.DataGridTableStyle.DataGrid.Font.Height + pYMargin
    End Function

    Protected Overrides Function GetPreferredSize(ByVal iG As Graphics, ByVal iValue As Object) As Size
        ' Measured text size rounded up, widened by both horizontal margins and the grid line
        ' width, and heightened by pYMargin.
        Dim l As Size = Size.Ceiling(iG.MeasureString(GetText(iValue), Me.DataGridTableStyle.DataGrid.Font))
        l.Width = l.Width + pXMargin * 2 + Me.DataGridTableGridLineWidth
        l.Height = l.Height + pYMargin

        Return l
    End Function

    ''' <summary>
    ''' Maps DBNull to NullText, Nothing to an empty string and anything else to ToString; painting,
    ''' Edit and the size measures all go through it.
    ''' </summary>
    Private Function GetText(ByVal iValue As Object) As String
        Dim l As String
        If iValue Is System.DBNull.Value Then
            l = Me.NullText
        ElseIf Not (iValue Is Nothing) Then
            l = iValue.ToString
        Else
            l = String.Empty
        End If

        Return l
    End Function

    ''' <summary>
    ''' Focus is handed back to the grid before hiding so it does not stay on an invisible control.
    ''' </summary>
    Private Sub HideComboBox()
        If pCombo.Focused() Then
            Me.DataGridTableStyle.DataGrid.Focus()
        End If
        pCombo.Visible = False
    End Sub

    ''' <summary>
    ''' Every Paint overload stores the CurrencyManager, which pCombo_SelectionChangeCommitted later
    ''' passes to Commit.
    ''' </summary>
    Protected Overrides Sub Paint(ByVal iG As Graphics, ByVal iBounds As Rectangle, ByVal iSource As CurrencyManager, ByVal iRowNum As Int32)
        pCurrencyManager = iSource
        Paint(iG, iBounds, iSource, iRowNum, False)
    End Sub

    Protected Overrides Sub Paint(ByVal iG As Graphics, ByVal iBounds As Rectangle, ByVal iSource As CurrencyManager, ByVal iRowNum As Int32, ByVal iAlignToRight As Boolean)
        Dim text As String = GetText(GetColumnValueAtRow(iSource, iRowNum))
        pCurrencyManager = iSource
        Me.PaintText(iG, iBounds, text, iAlignToRight)
    End Sub

    Protected Overloads Sub Paint(ByVal ig As Graphics, ByVal iBounds As Rectangle, ByVal iSource As CurrencyManager, ByVal iRowNum As Int32, ByVal iBackBrush As Brush, ByVal iForeBrush As Brush, ByVal iAlignToRight As Boolean)
        Dim l As String = GetText(GetColumnValueAtRow(iSource, iRowNum))
        pCurrencyManager = iSource
        PaintText(ig, iBounds, l, iBackBrush, iForeBrush, iAlignToRight)
    End Sub

    Private Sub PaintText(ByVal iG As Graphics, ByVal iBounds As Rectangle, ByVal iText As String, ByVal iAlignToRight As Boolean)
        ' Brushes are built from the table style colours and disposed right after drawing.
        Dim backBrush As SolidBrush = New SolidBrush(Me.DataGridTableStyle.BackColor)
        Dim foreBrush As SolidBrush = New SolidBrush(Me.DataGridTableStyle.ForeColor)
        Me.PaintText(iG, iBounds, iText, backBrush, foreBrush, iAlignToRight)
        backBrush.Dispose()
        foreBrush.Dispose()
    End Sub

    ''' <summary>
    ''' Fills the whole cell with the back brush, then draws the text in bounds moved down and
    ''' shortened by pYMargin, e.g. (0,0,100,20) becomes (0,1,100,19); Alignment maps to near, far
    ''' or center, and NoClip lets text run past the layout box.
    ''' </summary>
    Private Sub PaintText(ByVal iG As Graphics, ByVal iTextBounds As Rectangle, ByVal iText As String, ByVal iBackBrush As Brush, ByVal iForeBrush As Brush, ByVal iAlignToRight As Boolean)
        Dim l As Rectangle = iTextBounds
        Dim fmt As New StringFormat
        If iAlignToRight Then
            fmt.FormatFlags = StringFormatFlags.DirectionRightToLeft
        End If
        Select Case Me.Alignment
            Case HorizontalAlignment.Left : fmt.Alignment = StringAlignment.Near
            Case HorizontalAlignment.Right : fmt.Alignment = StringAlignment.Far
            Case HorizontalAlignment.Center : fmt.Alignment = StringAlignment.Center
        End Select
        fmt.FormatFlags = fmt.FormatFlags Or StringFormatFlags.NoClip
        iG.FillRectangle(iBackBrush, l)
        l.Offset(0, (Me.pYMargin))
        l.Height -= pYMargin
        Dim layout As New RectangleF(l.X, l.Y, l.Width, l.Height)
        iG.DrawString(iText, Me.DataGridTableStyle.DataGrid.Font, iForeBrush, layout, fmt)
        fmt.Dispose()
    End Sub

    ''' <summary>
    ''' Puts back the text saved in pOldVal; only Abort calls it.
    ''' </summary>
    Private Sub RollBack()
        pCombo.Text = pOldVal
    End Sub

    ''' <summary>
    ''' Moves the shared editor from its previous parent into the new grid's controls so it can be
    ''' laid over cells; a Nothing grid just detaches it.
    ''' </summary>
    Protected Overrides Sub SetDataGridInColumn(ByVal iValue As DataGrid)
        MyBase.SetDataGridInColumn(iValue)
        If Not (pCombo.Parent Is iValue) AndAlso (Not (pCombo.Parent) Is Nothing) Then
            pCombo.Parent.Controls.Remove(pCombo)
        End If
        If Not (iValue Is Nothing) Then
            iValue.Controls.Add(pCombo)
        End If
    End Sub

    ''' <summary>
    ''' Only traces; the editor is not updated here.
    ''' </summary>
    Protected Overrides Sub UpdateUI(ByVal iSource As CurrencyManager, ByVal iRowNum As Int32, ByVal iInstantText As String)
        Trace.WriteLine("DataGridComobBoxColumn.UpdateUI")
    End Sub

    ''' <summary>
    ''' When the user picks either placeholder, the matching picker opens, the picked key is
    ''' committed into the current row and, if the key is not empty, its variables are loaded into
    ''' the list; a Nothing anywhere in that chain ends in a swallowed NullReferenceException.
    ''' </summary>
    Private Sub pCombo_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles pCombo.SelectionChangeCommitted
        If pCombo.Text = "<PLANNING_FUNCTION>" Then
            Try
                pSelectedObject = BExHelpWindows.OpenPlanningFunction().SelectedObjectInfo
                Commit(pCurrencyManager, pDataGrid.CurrentRowIndex)
                If pSelectedObject.ObjKey <> "" Then
                    UpdateVariablesForPlanningFunction(pSelectedObject.ObjKey)
                End If
            Catch ex As NullReferenceException
                'do nothing
            End Try
        ElseIf pCombo.Text = "<PLANNING_SEQUENCE>" Then
            Try
                pSelectedObject = BExHelpWindows.OpenPlanningSequence().SelectedObjectInfo
                Commit(pCurrencyManager, pDataGrid.CurrentRowIndex)
                If pSelectedObject.ObjKey <> "" Then
                    UpdateVariablesForPlanningFunction(pSelectedObject.ObjKey)
                End If
            Catch ex As NullReferenceException
                'do nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Asks the backend for the variables of the named planning object and appends each variable
    ''' name not already in the combo's DataTable; any exception goes to BExXMessage.RaiseXMessage,
    ''' which ends the process.
    ''' </summary>
    Private Sub UpdateVariablesForPlanningFunction(ByVal iPlanningFunctionName As String)
        Dim lPF As New BExParameter
        Dim lXmlstring As String
        Dim lVariables As System.Xml.XmlNodeList
        Dim lErrorTextForUser As String

        Dim Document As New XmlDocument
        ' With no resolver, the loaded XML cannot pull in external entities or DTDs.
        Document.XmlResolver = Nothing

        Dim lDeser As New BExDeSer_Page
        lPF.Add("CMD", "GET_PF_VARIABLES")
        lPF.Add("APPLICATION", "SERVICES")
        lPF.Add("PLANNING_FUNCTION_NAME", iPlanningFunctionName)

        Dim lMessageBytes() As Byte
        Dim lMessageError As Communication.RSR_XLS_RFC.BICS_PROV_T_MESSAGE

        Try
            ' The reply XML comes back through lErrorTextForUser; an empty reply means there is
            ' nothing to add.
            Communication.CommunicationFactory.RSR_XLS_RFC.RSR_NET_INTERFACE(lPF.ToString, lErrorTextForUser, lMessageBytes, lMessageError)
            If lErrorTextForUser = "" Then
                Exit Sub
            Else
                Document.LoadXml(lErrorTextForUser)
            End If

            lVariables = Document.GetElementsByTagName("PAGE")

            If lVariables.Count > 0 Then
                ' Only the first PAGE element is deserialized into a BExDeSer_Page.
                Dim lText As String = lVariables.Item(0).OuterXml
                Dim lR As New XmlTextReader(lText, XmlNodeType.Element, Nothing)
                Dim x As New Xml.Serialization.XmlSerializer(lDeser.GetType)
                lDeser = x.Deserialize(lR)
            End If

            For Each lVariableDefinitions As api.variables.BExDeSer_VariableDefinition In lDeser.VariableContainer.Definitions
                Dim lExists As Boolean = False
                ' The duplicate check compares VNAM with the Name column of each existing row; the
                ' first match stops the search.
                For Each lRows As DataRow In CType(pCombo.DataSource, DataTable).Rows
                    If CType(lRows.Item("Name"), String) = lVariableDefinitions.VNAM Then
                        lExists = True
                        Exit For
                    End If
                Next

                'If variable doesn't exist yet -> add it
                If Not lExists Then
                    ' A new row carries VNAM in both of its first two columns, so the table's
                    ' column order must fit this array.
                    CType(pCombo.DataSource, DataTable).Rows.Add(New Object() {lVariableDefinitions.VNAM, lVariableDefinitions.VNAM})
                End If
            Next

        Catch ex As Exception
            BExXMessage.RaiseXMessage(ex)
        End Try

    End Sub
#End Region


End Class

''' <summary>
''' ComboBox used as the cell editor; apart from RaisePaint it keeps the base behaviour.
''' </summary>
Friend NotInheritable Class BExDataGridComboButton
    Inherits ComboBox

    Public isInEditOrNavigateMode As Boolean = True

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Forces a paint pass with a temporary Graphics, disposed by Using, and a rectangle built from
    ''' the control's Left, Top, Width and Height.
    ''' </summary>
    Public Sub RaisePaint()
        Dim l As Rectangle
        l.X = Me.Left
        l.Y = Me.Top
        l.Height = Me.Height
        l.Width = Me.Width
        Using lG As Graphics = Me.CreateGraphics
            Me.InvokePaint(Me, New PaintEventArgs(lG, l))
        End Using
    End Sub

    Protected Overrides Sub RefreshItem(ByVal iIndex As Int32)
        MyBase.RefreshItem(iIndex)
    End Sub

    Protected Overrides Sub SetItemsCore(ByVal iItems As System.Collections.IList)
        MyBase.SetItemsCore(iItems)
    End Sub

End Class
