''' <summary>
''' An editor for one named object: either a characteristic value checked on the server, or a
''' variable written as &amp;name&amp;. The pValue setter writes the display text, the variable
''' button and the cached mValue together, and any text edit clears that cache. TextValidating then
''' rebuilds the value, trying the variable parse and the server check in an order set by the
''' variable button's checked state. A failed rebuild keeps the text as an error value and lists the
''' server messages. The F4 button and the variable button's check changes open a variable or value
''' selection command whose result comes back through Value. In numeric mode, key handling refuses
''' non-number keys and limits the digit count.
''' </summary>
Friend Class QDuPropItemTextBoxNamedObject
    Inherits QDuPropItemTextBox


#Region " Fields "

    Private mCharacteristic As QDbCharacteristic
    Private mIsNumeric As Boolean
    ''' <summary>
    ''' When set, pValue returns Nothing whatever the text shows.
    ''' </summary>
    Private mIsError As Boolean = False
    ''' <summary>
    ''' Object behind the current text; any text change clears it, so a non-null value means the
    ''' text has not been edited since it was set.
    ''' </summary>
    Private mValue As Object
    Private mIsConstant As Boolean = False
    ''' <summary>
    ''' Set by KeyDown and read by the KeyPress that follows, which can cancel the character.
    ''' </summary>
    Private mNonNumberEntered As Boolean = False

#End Region


#Region " Methods "

    Protected Overrides Sub Init()
        MyBase.Init()

        Me.WithF4 = True
        Me.WithVariables = True

        ' The variable button starts in its two-state mode, unchecked, so typed text is first
        ' treated as a value.
        Me.oButtonVariable.ButtonStates = QDeButtonStatesAllowed.Two
        Me.oButtonVariable.Checked = False

        Me.oButtonF4.PresentationStyle = QDiButtonCommand.Presentation.Icon
        Me.oButtonF4.Text = ""
    End Sub


    <System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Visible), _
     System.ComponentModel.Description("Sets or gets the value of the control"), _
     System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), _
     System.ComponentModel.DefaultValue("")> _
     Public Shadows Property Value() As IQDNamedObject
        Get
            Return CType(pValue, IQDNamedObject)
        End Get

        Set(ByVal Value As IQDNamedObject)
            pValue = Value
        End Set
    End Property


    Protected Overrides Property pValue() As Object
        Get
            ' Read order: the multiple-selection placeholder wins, then blank text or an error
            ' yields Nothing, and only then the cached object is returned.
            If Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)") Then
                Return QDgConstants.Values.Multiple
            End If

            If Me.oEdit.Text.Trim = "" OrElse Me.mIsError = True Then
                Return Nothing
            End If

            Return Me.mValue
        End Get
        Set(ByVal Value As Object)
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.oEdit.Text = QDgGlobal.TextPool("248", "(Different texts selected)")
                Me.oButtonVariable.Variable = Nothing

            ElseIf Value Is Nothing OrElse Value Is QDbVariable.Empty Then
                Me.oEdit.Text = ""
                Me.oButtonVariable.Variable = Nothing

            ElseIf TypeOf Value Is QDbVariable Then
                Me.oEdit.Text = String.Format("&{0}&", CType(Value, QDbVariable).Name)

                Me.oButtonVariable.Variable = CType(Value, QDbVariable)

            ElseIf TypeOf Value Is IQDNamedObject Then
                Me.oEdit.Text = CType(Value, IQDNamedObject).Name
                Me.oButtonVariable.Variable = Nothing

            End If

            ' Stored after the text is set, because setting the text raises TextChanged, which
            ' clears mValue.
            Me.mValue = Value
            Me.mIsError = False

            ' Raising pIsInitializing while syncing the check state stops the Click and
            ' CheckStateChanged handlers from clearing Value or opening a selection dialog. The
            ' previous flag is restored, so nested calls keep it raised.
            Dim b As Boolean = Me.pIsInitializing
            Me.pIsInitializing = True
            Me.oButtonVariable.Checked = Me.IsVariable
            Me.pIsInitializing = b
        End Set
    End Property


    Private Function ValidateValue(ByRef cValue As String, ByRef eErrorList As QDcMessage) As Boolean
        ' Builds a one-member request with the existence check flag. Empty input succeeds with no
        ' call. mCharacteristic must be set unless the control is constant.
        Dim cParam As New dramevel.bi.et.Communication.RZX0.RSZX_MEMBERTable
        Dim cMember As New dramevel.bi.et.Communication.RZX0.RSZX_MEMBER
        Dim iError As Integer

        If cValue = "" Then
            Return True
        End If

        If mIsConstant Then
            cMember.IOBJNM = "1VALUE"
        Else
            cMember.IOBJNM = Me.mCharacteristic.Name.Value
        End If

        If IsNumeric Then
            ' In numeric mode each apostrophe becomes "000", so "5'" is sent as "5000".
            cValue = cValue.Replace("'", "000")
        End If

        cMember.MEMBER_EXT = cValue
        cMember.CHECK_EXISTANCE = "X"
        cParam.Add(cMember)

        Dim cException As Global.SAP.Connector.RfcException = Nothing

        Try
            Dim cServer As dramevel.bi.et.Communication.IRZX0 = dramevel.bi.et.Communication.CommunicationFactory.RZX0
            Dim cTextTable As dramevel.bi.et.Communication.RZX0.RSZX_EPAR_MMTEXT_GETTable = Nothing
            Dim cDependencyTable As dramevel.bi.et.Communication.RZX0.RSRDEPTable = Nothing

            cServer.rszxMultiMemberTextGet(Nothing, cTextTable, cParam, cDependencyTable, iError)
        Catch ex As Global.SAP.Connector.RfcException
            cException = ex
            ' A remote-call exception becomes the call error code, so GetServerError2 decides
            ' success and fills eErrorList in both the failure and the normal path.
            iError = dramevel.bi.et.Communication.CommunicationFactory.CRfcError.RfcErrorCall
        End Try

        If QDbMessageManager.GetServerError2(iError, cException, eErrorList, 1, "") Then
            ' On success, cValue is replaced by the member text read back from the request table,
            ' so the caller builds the object from the server's form of the input.
            cMember = cParam(0)

            cValue = cMember.MEMBER_EXT

            Return True
        End If

        Return False
    End Function


    ''' <summary>
    ''' Checks if the text entered to the textbox is a Variable, Characteristic or Text definition.
    ''' </summary>
    Protected Overrides Function TextValidating() As Boolean
        Dim cText As String = Me.oEdit.Text
        Dim cValue As IQDNamedObject = Nothing

        Dim cVariable As QDbVariable = Nothing
        Dim iStart As Integer
        Dim iLength As Integer

        ' The base check runs first, and nothing else happens if it fails. The method still
        ' returns True, so focus is never held; the outcome is kept only in mIsError and the
        ' messages.
        TextValidating = MyBase.TextValidating()

        Dim cErrorList As QDcMessage = Nothing

        If TextValidating = True Then
            If cText = "" Then
                If mProperty IsNot Nothing Then mProperty.Messages.Clear()
                Me.Value = Nothing

                TextValidating = True

            Else
                ' An unedited cached value is accepted without another server round trip.
                If Not mValue Is Nothing Then
                    TextValidating = True
                    Exit Function
                End If

                ' A checked variable button tries the variable parse first and the server check
                ' second; an unchecked one reverses the order, so either kind of input is still
                ' recognised.
                If Me.oButtonVariable.Checked() = True Then
                    If QDbVariable.Parse(cText, 0, cVariable, iStart, iLength) = True Then
                        cValue = cVariable
                    End If
                Else
                    If Me.ValidateValue(cText, cErrorList) = True Then
                        If Me.IsConstant = True Then
                            cValue = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, cText, mCharacteristic)
                        Else
                            cValue = QDgGlobal.CreateValue(QDeLowHighFlag.Value, cText, mCharacteristic)
                        End If
                    End If
                End If


                If cValue Is Nothing Then
                    If Me.oButtonVariable.Checked() = True Then
                        If Me.ValidateValue(cText, cErrorList) = True Then
                            If Me.IsConstant = True Then
                                cValue = QDgGlobal.CreateValue(QDeLowHighFlag.Constant, cText, mCharacteristic)
                            Else
                                cValue = QDgGlobal.CreateValue(QDeLowHighFlag.Value, cText, mCharacteristic)
                            End If
                        End If
                    Else
                        If QDbVariable.Parse(cText, 0, cVariable, iStart, iLength) = True Then
                            cValue = cVariable
                        End If
                    End If
                End If


                TextValidating = (cValue Is Nothing = False)
                mIsError = False

                Me.mProperty.Messages.Clear()

                If cValue Is Nothing Then
                    mIsError = True
                    Dim cError As QDbMessage = Nothing
                    If cErrorList Is Nothing = False Then
                        For Each cError In cErrorList
                            mProperty.Messages.Add(cError, True)
                        Next
                    End If

                    ' On failure the raw text is kept as a value object, so the text survives
                    ' while mIsError makes pValue return Nothing.
                    cValue = QDgGlobal.CreateValue(QDeLowHighFlag.Value, cText, mCharacteristic)
                End If

                Me.Value = cValue
                ' Set again after the assignment because the Value setter resets mIsError to
                ' False.
                mIsError = Not TextValidating
            End If
        End If

        Return True
    End Function


    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.DefaultValue(False)> Public Property IsNumeric() As Boolean
        Set(ByVal Value As Boolean)
            If mIsNumeric <> Value Then
                mIsNumeric = Value

                ' Sets the Characteristic to the formula one, and its setter sets IsNumeric back
                ' to True; the equality check above stops that from looping.
                If Value Then
                    Me.Characteristic = QDmMetaBase.MetaFormula
                End If
            End If

            Me.UpdateF4ButtonVisibility()
        End Set

        Get
            Return mIsNumeric
        End Get
    End Property


    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Always), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property Characteristic() As QDbCharacteristic
        Set(ByVal Value As QDbCharacteristic)
            mCharacteristic = Value
            Me.oButtonVariable.VariableCharacteristic = mCharacteristic

            ' The formula characteristic always switches the control to numeric mode.
            If mCharacteristic Is QDmMetaBase.MetaFormula Then
                Me.IsNumeric = True
            End If
        End Set

        Get
            Return mCharacteristic
        End Get
    End Property


    Public Property IsConstant() As Boolean
        Set(ByVal Value As Boolean)
            mIsConstant = Value
        End Set

        Get
            Return mIsConstant
        End Get
    End Property


    Public ReadOnly Property IsVariable() As Boolean
        Get
            Dim cValue As Object = Me.Value

            ' Me.Value is Nothing for blank or error text, and then the button's check state
            ' decides.
            If cValue Is Nothing Then
                Return (Me.oButtonVariable.Checked = True)
            Else
                Return TypeOf cValue Is QDbVariable
            End If
        End Get
    End Property

#End Region


#Region " Event Handlers "

    Private Sub oEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles oEdit.KeyDown
        mNonNumberEntered = False
        ' Flags every key except top-row and keypad digits, Backspace, decimal, comma, period, and
        ' the minus and plus keys.
        If (e.KeyCode < System.Windows.Forms.Keys.D0 OrElse _
                e.KeyCode > System.Windows.Forms.Keys.D9) Then

            If (e.KeyCode < System.Windows.Forms.Keys.NumPad0 OrElse _
                e.KeyCode > System.Windows.Forms.Keys.NumPad9) Then
                If (e.KeyCode <> System.Windows.Forms.Keys.Back AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.Decimal AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.Oemcomma AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.OemPeriod AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.OemMinus AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.Subtract AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.Oemplus AndAlso _
                    e.KeyCode <> System.Windows.Forms.Keys.Add) Then
                    mNonNumberEntered = True
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Enter commits before the numeric checks. The length check counts the text before this
    ''' key without separators and signs, e.g. "-1,234.5" counts 5; once 31 are reached, further
    ''' key presses are refused unless they are Backspace or replace a selection.
    ''' </summary>
    Private Sub oEditKeyPressHandler(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles oEdit.KeyPress
        Dim cancel As New System.ComponentModel.CancelEventArgs

        e.Handled = False

        If e.KeyChar = Chr(System.Windows.Forms.Keys.Return) Then
            Me.TextValidatingHandler(Nothing, cancel)

            If cancel.Cancel = False Then
                Me.TextValidatedHandler(Nothing, System.EventArgs.Empty)
            End If
        End If

        If IsNumeric Then
            If mNonNumberEntered Then
                e.Handled = True
                Exit Sub
            End If

            Dim cStrg As String = Me.oEdit.Text()
            cStrg = cStrg.Replace(",", "")
            cStrg = cStrg.Replace(".", "")
            cStrg = cStrg.Replace("+", "")
            cStrg = cStrg.Replace("-", "")
            If cStrg.Length >= 31 AndAlso e.KeyChar <> ControlChars.Back AndAlso Me.oEdit.SelectionLength = 0 Then
                e.Handled = True
            End If
        End If
    End Sub


    Private Sub TextChangedHandler(ByVal Sender As Object, ByVal e As System.EventArgs) Handles oEdit.TextChanged
        ' Any edit, including one made by the pValue setter, invalidates the cached object.
        Me.mValue = Nothing
    End Sub


    Private Sub UpdateF4ButtonVisibility()
        ' In numeric mode, F4 is shown only when the variable button is checked; otherwise it is
        ' always shown.
        If Me.IsNumeric Then
            If Me.oButtonVariable.Checked Then
                Me.WithF4 = True
            Else
                Me.WithF4 = False
            End If
        Else
            Me.WithF4 = True
        End If
    End Sub


    Private Sub VariableButtonClickHanlder(ByVal sender As Object, ByVal e As System.EventArgs) Handles oButtonVariable.Click
        ' A user toggle of the variable button clears the value, since the old one belongs to the
        ' other mode.
        If Not pIsInitializing Then
            Me.Value = Nothing
        End If

        Me.UpdateF4ButtonVisibility()
    End Sub


    Private Sub ValueHelpClickHanlder(ByVal sender As Object, ByVal e As System.EventArgs) Handles oButtonF4.Click
        Dim cCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)

        ' The variable mode picks the variable selection, with formula type for numeric input.
        ' Otherwise the value selection runs. Each preselects the current object of the matching
        ' type.
        If Me.IsVariable Then
            Dim cCommand As QDbCommandSelectVariable = CType(cCommandManager.CommandGet("SelectVariable"), QDbCommandSelectVariable)

            cCommand.IsContextDependent = False
            cCommand.ParameterSelection = dramevel.bi.et.selector.api.QDeParameterSelection.SingleValue
            cCommand.Characteristic = Me.Characteristic

            If Me.IsNumeric Then
                cCommand.VariableType = dramevel.bi.et.selector.api.QDeVariableType.Formula
            Else
                cCommand.VariableType = dramevel.bi.et.selector.api.QDeVariableType.Value
            End If

            If TypeOf Me.Value Is QDbVariable Then
                cCommand.SelectedVariable = CType(Me.Value, QDbVariable)
            End If

            cCommandManager.DoExecuteCommand(cCommand)

            ' Whatever the selection leaves, including Nothing, replaces the value. Focus then
            ' returns to the box.
            If cCommand.SelectedVariable Is Nothing Then
                Me.Value = Nothing
            Else
                Me.Value = cCommand.SelectedVariable
            End If
        Else
            Dim cCommand As QDbCommandSelectValue

            cCommand = CType(cCommandManager.CommandGet("SelectValue"), QDbCommandSelectValue)
            cCommand.IsContextDependent = False
            cCommand.ParameterSelection = dramevel.bi.et.selector.api.QDeParameterSelection.SingleValue
            cCommand.Characteristic = Me.Characteristic

            If TypeOf Me.Value Is QDbValue Then
                cCommand.SelectedValue = CType(Me.Value, QDbValue)
            End If

            cCommandManager.DoExecuteCommand(cCommand)

            If cCommand.SelectedValue Is Nothing Then
                Me.Value = Nothing
            Else
                Me.Value = cCommand.SelectedValue
            End If
        End If

        Me.oEdit.Select()
    End Sub


    Private Sub CheckStateChangedHandler(ByVal sender As Object, ByVal e As QDaEventArgs) Handles oButtonVariable.CheckStateChanged
        ' Check changes made by the user open the matching selection at once; changes synced by
        ' the pValue setter do not.
        If Not pIsInitializing Then
            Call ValueHelpClickHanlder(sender, e)
        End If
    End Sub


    Private Sub VariableChangedHandler(ByVal sender As Object, ByVal e As QDaEventArgs) Handles oButtonVariable.VariableChanged
        ' Mirrors the button's variable into Value, and clears Value when the button has none.
        If Me.oButtonVariable.Variable Is Nothing Then
            Me.Value = Nothing
        Else
            Me.Value = Me.oButtonVariable.Variable
        End If

        Me.oEdit.Select()
    End Sub

#End Region

End Class
