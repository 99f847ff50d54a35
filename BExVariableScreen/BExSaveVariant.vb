' Lets the user save the current variable values as a named variant, either under a new name or
' over an existing one picked from a combo box. On load, the stored variants are read into the
' combo as key and description pairs. The radio buttons decide which input is enabled and what the
' OK button checks. On OK, a variant being overwritten is first deleted by its key, then the
' values are saved under the description. The resulting container and variant name are handed back
' to the variable screen. A lost connection sets the dialog result to Abort and leaves the
' exception in Tag for the caller.
Imports dramevel.bi.et.analyzer.api.BExApplication
Imports dramevel.bi.et.analyzer.api.variables

Public Class BExSaveVariant
    ''' <summary>
    ''' Holds a variant's technical key while the combo box shows its description through ToString.
    ''' </summary>
    Private Class ComboBoxEntry
        Private pKey As String
        Private pText As String

        Public ReadOnly Property Key() As String
            Get
                Key = pKey
            End Get
        End Property

        Public Sub New(ByVal iKey As String, ByVal iText As String)

            pKey = iKey
            pText = iText

        End Sub

        Public Overrides Function ToString() As String

            ToString = pText

        End Function
    End Class

    Private pVariables As BExVariables
    Private pVarScreen As BExVarScreen

    Public Sub New()

        InitializeComponent()

    End Sub

    Private Sub BExSaveVariant_Load(ByVal iSender As Object, ByVal iEventArgs As EventArgs) Handles Me.Load

        LoadVariants()

        ' With no stored variants there is nothing to overwrite, so only the new-name option stays
        ' usable.
        If cbxVariants.Items.Count = 0 Then

            rdbOverwrite.Enabled = False

        End If

    End Sub


    Private Sub cbxVariants_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxVariants.SelectedIndexChanged

        CheckOKButtonEnabling()

    End Sub


    ''' <summary>
    ''' Overwrite needs a selected variant, while a new variant needs some name text.
    ''' </summary>
    Private Sub CheckOKButtonEnabling()

        If rdbOverwrite.Checked Then
            cmdOk.Enabled = cbxVariants.Text.Length > 0
        Else
            cmdOk.Enabled = txtVariantName.Text.Length > 0
        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdCancel.Click

        Close()

    End Sub

    Private Sub cmdOk_Click(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles cmdOk.Click

        Dim vTechId As String
        Dim vDescription As String

        ' A name of only spaces leaves vDescription unset, so the save block below is skipped and
        ' the dialog stays open.
        If rdbNew.Checked AndAlso Trim(txtVariantName.Text) <> "" Then
            vDescription = txtVariantName.Text
        End If

        If rdbOverwrite.Checked Then
            vDescription = CType(cbxVariants.SelectedItem, ComboBoxEntry).ToString
            vTechId = CType(cbxVariants.SelectedItem, ComboBoxEntry).Key
            pVariables.DeleteVariant(vTechId)
        End If

        If vDescription <> "" Then
            Try
                ' SaveVariant returns a container, which is kept and passed on to the variable
                ' screen in place of the one given to the constructor.
                pVariables = pVariables.SaveVariant(vDescription)
                DialogResult = System.Windows.Forms.DialogResult.OK

                pVarScreen.VariableContainer = pVariables
                pVarScreen.SelectedVariant = vDescription
                Return
            Catch vCLE As BExConnectionLostException
                DialogResult = System.Windows.Forms.DialogResult.Abort
                Me.Tag = vCLE
                Return
            Finally
                ' Runs after the save whether it succeeds or the connection is lost, so the form
                ' closes in both cases.
                Me.Close()
            End Try
        End If

    End Sub


    Public Sub New(ByVal iVariableContainer As BExVariables, ByVal iVarScreen As BExVarScreen)

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        pVariables = iVariableContainer
        pVarScreen = iVarScreen

        Init()

    End Sub

    Private Sub Init()

        cbxVariants.Items.Clear()

        ' OnRadioButtonCheckChanged is also called directly, so the enabled states are set even
        ' when no CheckedChanged event is raised.
        rdbNew.Checked = True

        OnRadioButtonCheckChanged()

        Me.Text = BExVariableTexts.SaveVariant
        lblName.Text = BExVariableTexts.Name
        rdbNew.Text = BExVariableTexts.SaveAsNewVariant
        rdbOverwrite.Text = BExVariableTexts.OverwriteExistingVariant

    End Sub

    Private Sub OnRadioButtonCheckChanged()

        txtVariantName.Enabled = rdbNew.Checked

        cbxVariants.Enabled = rdbOverwrite.Checked

        CheckOKButtonEnabling()

    End Sub

    Private Sub rdbNew_CheckedChanged(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbNew.CheckedChanged

        OnRadioButtonCheckChanged()

    End Sub

    Private Sub rdbOverwrite_CheckedChanged(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles rdbOverwrite.CheckedChanged

        OnRadioButtonCheckChanged()

    End Sub

    Private Sub LoadVariants()

        Dim vCbxEntry As ComboBoxEntry
        Dim vKey As String
        Dim vVariants As Hashtable

        Try

            pVariables.LoadVariants()

            If Not pVariables.Variants Is Nothing Then

                ' Each key is the variant's technical id and each value is its description text.
                vVariants = CType(pVariables.Variants, Hashtable)

                cbxVariants.Items.Clear()

                For Each vKey In vVariants.Keys

                    vCbxEntry = New ComboBoxEntry(vKey, CStr(vVariants.Item(vKey)))

                    cbxVariants.Items.Add(vCbxEntry)
                Next vKey

            End If

        Catch vCLE As BExConnectionLostException
            DialogResult = System.Windows.Forms.DialogResult.Abort
            Me.Tag = vCLE
        End Try

    End Sub

    Private Sub txtVariantName_TextChanged(ByVal iSender As System.Object, ByVal iEventArgs As System.EventArgs) Handles txtVariantName.TextChanged

        ' The text is trimmed, so a name of only spaces keeps OK disabled.
        cmdOk.Enabled = Trim(txtVariantName.Text) <> ""

    End Sub

End Class
