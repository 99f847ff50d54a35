' A dialog that saves the current variable settings under a description, either as a new variant
' or in place of the one being edited. On load it copies the container's key-to-description map
' into pVariantList. The OK handler checks that copy for descriptions that clash, deletes the
' variants the user agrees to overwrite, then calls SaveVariant and hands the returned container
' and the description back to the variable screen. A lost connection during loading, the save-as
' check or saving sets DialogResult to Abort and stores the exception in Tag.
Imports dramevel.bi.et.analyzer.api.variables
Imports dramevel.bi.et.analyzer.api

Partial Public Class BExSaveAsVariant

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        pVariantList = New Hashtable
    End Sub

    ''' <summary>
    ''' OK starts disabled unless the description box already holds non-blank text, such as the one
    ''' preset by the edit constructor.
    ''' </summary>
    Private Sub BExSaveAsVariant_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadVariants()
        cmdOk.Enabled = (Trim(txtDescription.Text) <> "")
    End Sub
    ''' <summary>
    ''' Save-as constructor: pVariantKey stays Nothing, so cmdOk_Click takes the save-as branch.
    ''' </summary>
    Public Sub New(ByVal iVariableContainer As BExVariables, ByVal iVarScreen As BExVarScreen)
        MyBase.New()

        InitializeComponent()
        pVariables = iVariableContainer
        pVarScreen = iVarScreen
        pVariantList = New Hashtable
        Me.Text = BExVariableTexts.SaveVariant
    End Sub
    ''' <summary>
    ''' Edit constructor: iVariantKey marks the variant being edited, and its description is
    ''' prefilled.
    ''' </summary>
    Public Sub New(ByVal iVariableContainer As BExVariables, ByVal iVarScreen As BExVarScreen, ByVal iVariantDescription As String, ByVal iVariantKey As String)
        MyBase.New()

        InitializeComponent()
        pVariables = iVariableContainer
        pVarScreen = iVarScreen
        pVariantList = New Hashtable
        Me.txtDescription.Text = iVariantDescription
        Me.Text = BExVariableTexts.Properties
        pVariantKey = iVariantKey
    End Sub

    Private pVariables As BExVariables
    Private pVarScreen As BExVarScreen
    ''' <summary>
    ''' Holds a copy of the variants as key to description, filled once by LoadVariants. It is
    ''' separate from pVariables, so the deletions in cmdOk_Click do not change it while it is being
    ''' iterated.
    ''' </summary>
    Private pVariantList As IDictionary
    Private pVariantKey As String
    Private Sub LoadVariants()
        Dim vName As String
        Try
            ' Reloads the variants before copying them; Add would throw on a repeated key, so this
            ' relies on running once per dialog.
            pVariables.LoadVariants()
            If Not pVariables.Variants Is Nothing Then
                Dim lVariantList As Hashtable = pVariables.Variants
                For Each vName In lVariantList.Keys
                    pVariantList.Add(vName, CStr(lVariantList(vName)))
                Next
            End If
        Catch ex As BExApplication.BExConnectionLostException
            ' The caller can read Abort and the exception in Tag.
            Me.DialogResult = Windows.Forms.DialogResult.Abort
            Me.Tag = ex
        End Try
    End Sub


    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ' A blank or whitespace description stays Nothing, which VB treats as equal to "", so the
        ' later checks skip saving.
        Dim iUniqueDescription As String = Nothing
        If Trim(Me.txtDescription.Text) <> "" Then
            iUniqueDescription = Me.txtDescription.Text
        End If
        Dim vDescription As String
        Dim i As Integer

        ' Edit branch: taken only when a variant key was given and the description is non-empty.
        If Not (pVariantKey Is Nothing) AndAlso pVariantKey <> "" AndAlso iUniqueDescription <> "" Then
            ' Get the number of variants having the same description as the
            ' description that u want to save
            For Each vDescription In CType(pVariantList, Hashtable).Values
                If vDescription = iUniqueDescription Then
                    i = i + 1
                End If
            Next
            ' The edited variant is counted once even when it is being renamed.
            If CStr(pVariantList(pVariantKey)) <> iUniqueDescription Then
                i = i + 1
            End If
            ' Example: variant K named "A" is renamed to "B". If no variant has "B", the count is
            ' 0+1=1 and only K is deleted before saving. If one other variant has "B", the count
            ' is 1+1=2 and the user is asked. If K keeps "A", the loop counts K itself, giving 1.
            If i <= 1 Then
                ' if there is NO variant having same description delete the variant
                ' what u currently working on
                ' This part of coding is for Edit Variant option
                pVariables.DeleteVariant(pVariantKey)
            Else
                '  if there are more than 1 variant having the same description
                '  ask the user if u wana overwrite
                If MsgBoxResult.Yes <> MsgBox(BExVariableTexts.VariantAlreadyExists(iUniqueDescription) & BExVariableTexts.DoYouWanttoOverwriteThisVariantWithTheCurrentSettings, MsgBoxStyle.YesNo) Then
                    Exit Sub
                End If
                ' Removes both the edited variant and every variant carrying the target
                ' description.
                For Each vName As String In CType(pVariantList, Hashtable).Keys
                    If vName = pVariantKey OrElse CStr(pVariantList(vName)) = iUniqueDescription Then
                        pVariables.DeleteVariant(vName)
                    End If
                Next
            End If
        Else
            ' Code for save variant as ...
            Try
                ' Save-as branch: each matching variant prompts on its own. Declining stops
                ' without saving, but any variant already deleted in this loop stays deleted.
                For Each vName As String In CType(pVariantList, Hashtable).Keys
                    vDescription = CType(pVariantList, Hashtable)(vName)
                    If vDescription = iUniqueDescription Then
                        If MsgBoxResult.Yes <> MsgBox(BExVariableTexts.VariantAlreadyExists(iUniqueDescription) & BExVariableTexts.DoYouWanttoOverwriteThisVariantWithTheCurrentSettings, MsgBoxStyle.YesNo) Then
                            Exit Sub
                        Else
                            pVariables.DeleteVariant(vName)
                        End If
                    End If
                Next
            Catch ex As BExApplication.BExConnectionLostException
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Tag = ex
                Exit Sub
            End Try
        End If
        ' save the variants
        If iUniqueDescription <> "" Then
            Try
                ' SaveVariant returns the container that is kept and passed on to the screen.
                pVariables = pVariables.SaveVariant(iUniqueDescription)
            Catch ex As BExApplication.BExConnectionLostException
                Me.DialogResult = Windows.Forms.DialogResult.Abort
                Me.Tag = ex
            Finally
                ' Finally runs after success or a lost connection; results go back to the screen
                ' only when the dialog was not aborted, and the form closes either way.
                If Me.DialogResult <> Windows.Forms.DialogResult.Abort Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Me.pVarScreen.VariableContainer = pVariables
                    Me.pVarScreen.SelectedVariant = iUniqueDescription
                End If
                Me.Close()
            End Try
        End If
    End Sub

    Private Sub txtDescription_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescription.TextChanged
        ' Applies the same non-blank rule as the Load handler.
        If Trim(txtDescription.Text) <> "" Then
            cmdOk.Enabled = True
        Else
            cmdOk.Enabled = False
        End If
    End Sub
End Class
