''' <summary>
''' A text property editor whose box can hold variable references written as &amp;name&amp; between
''' other text. Caret moves by arrow keys, mouse clicks and text changes all run CheckVariable,
''' which parses the reference at the caret, selects it and hands it to the variable button. When
''' the button's variable changes, the box is rebuilt from the text and selection saved at the last
''' focus loss, and the new reference is inserted there. Enter runs the validating and validated
''' handlers, and validation drops empty lines. Multiline switches between a single-line box and a
''' taller scrolled one.
''' </summary>
Friend Class QDuPropItemTextBoxEdit
    Inherits QDuPropItemTextBox


#Region " Fields "

    Private mMultiline As Boolean
    ''' <summary>
    ''' Last key seen by KeyDown; KeyPress reads it to detect Enter.
    ''' </summary>
    Private mKeyCode As Keys = Keys.None
    ''' <summary>
    ''' mText, mSelectionStart and mSelectionLength are a snapshot taken when the box loses focus
    ''' (for example when the variable button is clicked); the VariableChanged and RemoveVariable
    ''' handlers rebuild the box from it.
    ''' </summary>
    Private mSelectionStart As Integer
    Private mSelectionLength As Integer
    Private mText As String

#End Region


#Region " Methods "

    Protected Overrides Sub Init()
        MyBase.Init()

        Me.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.One
        Me.oButtonVariable.VariableCharacteristic = QDmMetaBase.MetaText
    End Sub


    Protected Overrides Sub _OnEnter(ByVal e As System.EventArgs)
        ' Static locals here are kept per instance; the flag stops a nested enter raised while the
        ' base handler runs from repeating the work.
        Static bInside As Boolean

        If bInside Then
            Return
        End If

        bInside = True

        MyBase._OnEnter(e)

        If Me.WithVariables Then
            ' Keeps a selected variable reference highlighted while focus sits on the variable
            ' button.
            Me.oEdit.HideSelection = False
        End If

        bInside = False
    End Sub


    Protected Overrides Sub _OnLeave(ByVal e As System.EventArgs)
        Static bInside As Boolean

        MyBase._OnLeave(e)

        If bInside Then
            Return
        End If

        bInside = True

        bInside = False
    End Sub


    Private Sub oEditLostFocusHandler(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles oEdit.LostFocus
        mText = Me.oEdit.Text

        mSelectionLength = Me.oEdit.SelectionLength
        mSelectionStart = Me.oEdit.SelectionStart
    End Sub


    ''' <summary>
    ''' When a reference is selected, Right collapses the selection to its end (start 4, length 6
    ''' leaves the caret at 10) and Left collapses it to its start; marking the key handled stops
    ''' the box from moving the caret once more.
    ''' </summary>
    Private Sub oEditKeyDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oEdit.KeyDown
        mKeyCode = e.KeyCode

        If Me.WithVariables Then
            If Not Me.oButtonVariable.Variable Is Nothing Then
                Select Case e.KeyCode
                    Case Keys.Right
                        Me.oEdit.SelectionStart += Me.oEdit.SelectionLength
                        Me.oEdit.SelectionLength = 0

                        e.Handled = True
                    Case Keys.Left
                        Me.oEdit.SelectionLength = 0

                        e.Handled = True
                End Select
            End If
        End If
    End Sub


    Private Sub oEditKeyUpHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oEdit.KeyUp
        If Me.WithVariables Then
            Dim iDirection As Integer = 0

            Select Case e.KeyCode
                Case Keys.Right
                    iDirection = 1
                Case Keys.Left
                    iDirection = -1
                ' Up and Down count as a direction only in single-line mode, because in multi-line
                ' mode they move between lines.
                Case Keys.Down
                    If Me.Multiline = False Then
                        iDirection = 1
                    End If
                Case Keys.Up
                    If Me.Multiline = False Then
                        iDirection = -1
                    End If
            End Select

            If iDirection <> 0 Then
                Me.CheckVariable(iDirection)
            End If
        End If
    End Sub


    Private Sub oEditMouseDownHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles oEdit.MouseDown
        If Me.WithVariables Then
            Me.CheckVariable(1)
        End If
    End Sub


    ''' <summary>
    ''' The static flag blocks re-entry from events this call can set off, such as the keystrokes
    ''' sent below or handlers run by the variable button.
    ''' </summary>
    Private Sub CheckVariable(ByVal iDirection As Integer)
        Static bInside As Boolean

        If bInside = True Then
            Exit Sub
        End If
        bInside = True

        Dim cVariable As QDbVariable = Nothing
        Dim iStart As Integer

        Dim iLength As Integer
        Dim iCheck As Integer

        ' With a reference selected, the probe is at caret plus direction. With none selected,
        ' directions 0 and 1 probe the character before the caret and select forward. Direction -1
        ' probes at the caret and keeps the backward selection.
        If Not Me.oButtonVariable.Variable Is Nothing Then
            iCheck = iDirection

        ElseIf iDirection >= 0 Then
            iCheck = -1
            iDirection = 1
        End If

        If QDbVariable.Parse(Me.oEdit.Text, Me.oEdit.SelectionStart + iCheck, cVariable, iStart, iLength) Then
            If Not cVariable Is Nothing Then
                If iDirection = 1 Then
                    Me.oEdit.Select(iStart, iLength)
                Else
                    ' Backward selection: putting the caret at the reference end and sending
                    ' Shift+Left length times (start 3, length 5 selects 3 to 8) leaves the caret
                    ' at the start, so a further Left keeps moving back.
                    Me.oEdit.SelectionStart = iStart + iLength
                    System.Windows.Forms.SendKeys.SendWait("+{LEFT " & iLength.ToString & "}")
                End If
            End If
        End If

        ' Runs whatever the parse returned, so the button is cleared when no reference is at the
        ' caret.
        Me.oButtonVariable.Variable = cVariable
        bInside = False
    End Sub


    Private Sub oEditKeyPressHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oEdit.KeyPress
        Dim cancel As New System.ComponentModel.CancelEventArgs

        e.Handled = False

        ' KeyPress only carries the character, so Enter is detected through the key code stored by
        ' KeyDown.
        If mKeyCode = Keys.Enter Then
            Me.TextValidatingHandler(Nothing, cancel)

            If cancel.Cancel = False Then
                Me.TextValidatedHandler(Nothing, System.EventArgs.Empty)
            End If
        End If
    End Sub


    Protected Overrides Function TextValidated() As Boolean
        Dim list As New ArrayList
        Dim bReturn As Boolean
        Dim line As String

        For Each line In CType(Me.oEdit, System.Windows.Forms.TextBox).Lines
            If line <> "" Then
                list.Add(line)
            End If
        Next

        ' Lines "a", "" and "b" become "a" and "b" and the result is True. The result is also True
        ' when the base reports a change.
        bReturn = Me.oEdit.Lines.Length <> list.Count

        Me.oEdit.Lines = CType(list.ToArray(GetType(String)), String())

        bReturn = (MyBase.TextValidated() OrElse bReturn)

        Return bReturn
    End Function


    Protected Overridable Sub TextChangedHandler(ByVal Sender As Object, ByVal e As System.EventArgs) Handles oEdit.TextChanged
        If Me.WithVariables Then
            Me.CheckVariable(0)
        End If

        Me.DataControlChanged(True)
    End Sub


    Protected Overrides Property pValue() As Object
        Get
            If Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)") Then
                Return QDgConstants.Values.Multiple
            Else
                Return Me.oEdit.Text
            End If
        End Get

        Set(ByVal Value As Object)
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)")
                ' Clearing the snapshot stops the placeholder text from being restored when a
                ' variable is inserted later.
                mText = ""
            Else
                Me.oEdit.Text = CType(Value, String)
                mText = Me.oEdit.Text
            End If
        End Set
    End Property

#End Region


#Region " Public Interface "

    <System.ComponentModel.Description("Sets or gets the value of the control"), _
     System.ComponentModel.DefaultValue(""), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), _
     System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
     Public Shadows Property Value() As String
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As String)
            MyBase.Value = Value
        End Set
    End Property

    <System.ComponentModel.Description("Sets or gets if the conrol allows multiline editing"), _
     System.ComponentModel.DefaultValue(False)> _
     Public Property Multiline() As Boolean
        Set(ByVal Value As Boolean)
            ' Only a real change relayouts: 55 pixels with both scroll bars, or 21 pixels with
            ' none. The client panel always takes the box height.
            If Value <> mMultiline Then
                mMultiline = Value
                Me.oEdit.Multiline = Value

                If Value = True Then
                    Me.oEdit.Height = 55
                    Me.oEdit.AcceptsReturn = True
                    Me.oEdit.ScrollBars = ScrollBars.Both

                Else
                    Me.oEdit.Height = 21
                    Me.oEdit.AcceptsReturn = True
                    Me.oEdit.ScrollBars = ScrollBars.None
                End If

                Me.oClientPanel.Height = Me.oEdit.Height
            End If
        End Set

        Get
            Return mMultiline
        End Get
    End Property

#End Region


#Region " Event Handlers "

    Private Sub oButtonVariable_VariableChanged(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oButtonVariable.VariableChanged
        Dim cVariable As QDbVariable = Me.oButtonVariable.Variable
        Dim cTextOld As String = ""

        ' The old reference is removed from the snapshot before the snapshot is restored. The new
        ' one goes over the saved selection as "&name& " with a trailing space. CheckVariable then
        ' reselects it.
        If Me.oButtonVariable.mOldVariableName <> "" Then
            cTextOld = "&" & Me.oButtonVariable.mOldVariableName & "&"

            mText = mText.Replace(cTextOld, "")
        End If

        Me.oEdit.Text = mText

        Me.oEdit.SelectionStart = mSelectionStart
        Me.oEdit.SelectionLength = mSelectionLength

        If Not cVariable Is Nothing Then
            Me.oEdit.SelectedText = "&" & cVariable.Name.Value & "& "
        End If

        Me.CheckVariable(0)

        Me._OnLeave(Nothing)
    End Sub


    Private Sub oButtonVariable_RemoveVariable(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oButtonVariable.RemoveVariable
        Dim cVariable As QDbVariable = Me.oButtonVariable.Variable
        Dim cTextOld As String = ""

        ' Rebuilds the box from the focus-loss snapshot with every occurrence of the current
        ' reference removed.
        If Not cVariable Is Nothing Then
            cTextOld = "&" & cVariable.Name.Value & "&"

            Me.oEdit.Text = mText.Replace(cTextOld, "")
        End If
    End Sub

#End Region

End Class
