' Asks where the current selection is saved, as a new favourite set with a typed name or over an
' existing set. Run calls Fill to reset the controls and list the sets, then shows the form
' modally. It returns what OnOkClick built only when the dialog ends with OK. A rejected name
' keeps the form open.
Imports dramevel.bi.et.selector.api

''' <summary>
''' Asks for the favourite set that the current selection is saved as: a new set with a name, or
''' an existing set to overwrite.
''' </summary>
Friend Class SelUIFormSaveSelection
    Inherits System.Windows.Forms.Form

    Friend WithEvents rdbNew As System.Windows.Forms.RadioButton
    Friend WithEvents rdbOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents edtName As System.Windows.Forms.TextBox
    Friend WithEvents cmbFavorites As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    ''' <summary>
    ''' Cleared by Fill and set only by OnOkClick, so a cancelled run returns Nothing rather than a
    ''' stale result from an earlier run.
    ''' </summary>
    Private mResult As SelUISaveSelectionResult

    Friend Sub New()
        MyBase.New()
        InitializeComponent()
        InitTexts()
    End Sub

    Private Sub InitializeComponent()
        Me.rdbNew = New System.Windows.Forms.RadioButton
        Me.rdbOverwrite = New System.Windows.Forms.RadioButton
        Me.edtName = New System.Windows.Forms.TextBox
        Me.cmbFavorites = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.rdbNew.SetBounds(12, 12, 330, 20)
        Me.rdbNew.Checked = True
        Me.edtName.SetBounds(30, 36, 312, 20)
        Me.rdbOverwrite.SetBounds(12, 66, 330, 20)
        Me.cmbFavorites.SetBounds(30, 90, 312, 21)
        Me.cmbFavorites.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFavorites.Enabled = False
        Me.btnOK.SetBounds(186, 126, 75, 23)
        Me.btnCancel.SetBounds(267, 126, 75, 23)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(354, 161)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.rdbNew, Me.edtName, Me.rdbOverwrite, Me.cmbFavorites, Me.btnOK, Me.btnCancel})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Private Sub InitTexts()
        Me.Text = SELTexts.SaveFavoritesWindowTitle
        Me.rdbNew.Text = SELTexts.SaveAsNewFavorite
        Me.rdbOverwrite.Text = SELTexts.OverwriteFavorite
        Me.btnOK.Text = SELTexts.Ok
        Me.btnCancel.Text = SELTexts.Cancel
    End Sub

    ''' <summary>
    ''' Shows the dialog with the existing favourite sets. Returns Nothing on cancel.
    ''' </summary>
    Friend Function Run(ByVal pFavorites As SelUIKeyTextValueList) As SelUISaveSelectionResult
        Fill(pFavorites)
        If Me.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Return mResult
        End If
        Return Nothing
    End Function

    Friend Sub Fill(ByVal pFavorites As SelUIKeyTextValueList)
        mResult = Nothing
        edtName.Text = ""
        cmbFavorites.Items.Clear()
        If Not pFavorites Is Nothing Then
            For Each vValue As SelUIKeyTextValue In pFavorites
                cmbFavorites.Items.Add(vValue)
            Next
        End If
        ' Overwrite is offered only when at least one set exists. Selecting index 0 keeps
        ' SelectedItem from being Nothing when Overwrite is later checked.
        If cmbFavorites.Items.Count > 0 Then cmbFavorites.SelectedIndex = 0
        rdbOverwrite.Enabled = cmbFavorites.Items.Count > 0
        rdbNew.Checked = True
    End Sub

    ''' <summary>
    ''' A new set needs a name that no existing set has; an empty name gives a result without a
    ''' value, so nothing is saved.
    ''' </summary>
    Friend Function OnOkClick() As Boolean
        If rdbOverwrite.Checked Then
            mResult = New SelUISaveSelectionResult(CType(cmbFavorites.SelectedItem, SelUIKeyTextValue))
            Return True
        End If
        Dim vName As String = Trim(edtName.Text)
        If vName = "" Then
            mResult = New SelUISaveSelectionResult(Nothing)
            Return True
        End If
        ' The comparison ignores case, so typing "sales" is rejected when a set named "Sales"
        ' exists.
        For Each vValue As SelUIKeyTextValue In cmbFavorites.Items
            If String.Compare(vValue.Text, vName, True) = 0 Then
                MessageBox.Show(Me, SELTexts.FavoriteExists, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
        Next
        ' A new set carries an empty key and only the name.
        mResult = New SelUISaveSelectionResult(New SelUIKeyTextValue("", vName))
        Return True
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If OnOkClick() Then
            ' Setting DialogResult closes the modal form. When OnOkClick returns False, the form
            ' stays open so the name can be corrected.
            Me.DialogResult = System.Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub rdbOverwrite_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdbOverwrite.CheckedChanged
        ' Both radios share the form as parent, so this event fires whenever either changes and
        ' toggles both inputs.
        cmbFavorites.Enabled = rdbOverwrite.Checked
        edtName.Enabled = Not rdbOverwrite.Checked
    End Sub

End Class
