' Text box that filters input against a character list, repairs text that enters by other routes,
' and can persist its text in the registry. OnKeyPress rejects typed characters that are not in
' mValidChars, which RestrictionMode derives through BExBCRestriction.ValidChars or Charlist sets
' directly. OnTextChanged then runs FixText, applies the no-leading-digit rule, writes to the
' registry once armed and records the last accepted text. mSetByMe marks assignments the control
' makes itself so they skip all of this. RegGetValue loads the text and arms saving.
Option Strict On
Imports System.Resources

Namespace BExControls
Public Class BExBCTextBox
    Inherits System.Windows.Forms.TextBox
    Implements IBExBCRegSetGet
    Implements IBExBCRestriction
    Implements IBExBCHighlightControl

    Public mRegKeyAppKey As String = ""
    Private mRegKeyValueKey As String = ""
    Private mRegInit As Boolean = False
    ''' <summary>
    ''' Under the default ModeExplicit, neither OnTextChanged nor RegSetValue writes. ModeGet
    ''' behaves the same, and ModeSet skips only the read.
    ''' </summary>
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit

    Private mValidChars As String
    Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode
    ''' <summary>
    ''' When True, key filtering follows CharacterCasing; when False, a key passes if either its
    ''' upper or lower case form is listed.
    ''' </summary>
    Private mUseNativeCasing As Boolean = True

    Public RegExChar As String
    Public RegExString As String

    ''' <summary>
    ''' Text and caret after the last completed OnTextChanged, used to undo an edit that breaks the
    ''' no-leading-digit rule.
    ''' </summary>
    Private mLastValidText As String
    Private mLastValidSelectionStart As Integer
    ''' <summary>
    ''' While True, OnTextChanged returns at once, with no cleansing, no registry write and no
    ''' TextChanged event.
    ''' </summary>
    Private mSetByMe As Boolean = False

    Public Enum BExBCTextBoxValidationMode
        Strict
        Warn
        Convert
    End Enum

#Region "Restriction"
    Private mGUID As String

#Region "Registry"

    Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property

    Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property

    Sub RegGetValue(ByVal imRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        mRegKeyAppKey = imRegKeyAppKey
        mRegKeyValueKey = iRegKeyValue
        RegMode = iRegMode
        RegGetValue()
    End Sub

    Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        mRegInit = True

        If RegMode <> BExControlsConst.EnumRegMode.ModeSet Then
            'Hole Wert aus der Registry 
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                ' Assigning Text runs OnTextChanged, so in a writing mode the loaded value is
                ' cleansed and written straight back.
                Me.Text = BExRegistryServices.RegistryGet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
            End If
        End If
    End Sub

    Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        mRegInit = True
        If RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeExplicit Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
            End If
        End If
    End Sub

    Public Property InitReg() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            RegGetValue()
        End Set
    End Property

    Public Property RestrictionMode() As IBExBCRestriction.BExBCRestrictionMode Implements IBExBCRestriction.RestrictionMode
        Get
            Return oRestrictionMode
        End Get
        Set(ByVal Value As IBExBCRestriction.BExBCRestrictionMode)
            oRestrictionMode = Value
            ' The current list is passed in, but the returned list replaces it, so a Charlist set
            ' earlier may be overwritten.
            mValidChars = BExBCRestriction.ValidChars(Me, Value, mUseNativeCasing, mValidChars)
        End Set
    End Property

    Public Property UseNativeCasing() As Boolean
        Get
            Return mUseNativeCasing
        End Get
        Set(ByVal Value As Boolean)
            ' mValidChars is not recomputed here. Only OnKeyPress sees the new value until
            ' RestrictionMode is set again.
            mUseNativeCasing = Value
        End Set
    End Property

    Public Property Charlist() As String
        Get
            Return mValidChars
        End Get
        Set(ByVal Value As String)
            mValidChars = Value
        End Set
    End Property


#End Region

#Region "Validation"

    Private Function CleanseStr(ByVal iStr As String) As String
        Return BExBCRestriction.CleanseStr(iStr, RestrictionMode, mValidChars)
    End Function

    Public Sub SetTextForced(ByVal iText As String)
        ' Saving and restoring the flag lets this run inside another suppressed assignment without
        ' clearing the flag too early.
        Dim lSetByMeCopy As Boolean = mSetByMe
        mSetByMe = True
        ' The base property still calls the OnTextChanged override, which returns at once because
        ' of the flag.
        MyBase.Text = iText
        mSetByMe = lSetByMeCopy
    End Sub


    ''' <summary>
    ''' Splits the text at the caret, cleanses each side separately and joins them, so the caret
    ''' lands after the part of the left side that survives. Example: if cleansing drops '1' from
    ''' 'ab1c' with the caret at 3, the left side 'ab1' becomes 'ab' and the right side 'c' stays.
    ''' The text becomes 'abc' and the caret moves to 2.
    ''' </summary>
    Private Sub FixText()
        Dim lText As String = Me.Text
        Dim lTextLength As Integer = lText.Length
        Dim lSelectionStartBeforeTextChanged As Integer = Me.SelectionStart
        Dim lSelectionLengthBeforeTextChanged As Integer = Me.SelectionLength

        Try
            ' A caret outside -1 to length is reset to 0. A caret of -1 is kept and makes the
            ' whole text the left part.
            If lSelectionStartBeforeTextChanged < -1 OrElse lSelectionStartBeforeTextChanged > lText.Length Then
                lSelectionStartBeforeTextChanged = 0
                Me.Select(0, 0)
            End If

            ' A selection that runs past the end of the text is cut to zero length.
            If lSelectionLengthBeforeTextChanged < -1 OrElse lSelectionStartBeforeTextChanged + lSelectionLengthBeforeTextChanged > lText.Length Then
                Me.Select(0, 0)
                lSelectionLengthBeforeTextChanged = 0
            End If


            lSelectionStartBeforeTextChanged = Math.Min(lSelectionStartBeforeTextChanged, lTextLength)
            lSelectionLengthBeforeTextChanged = Math.Min(lTextLength - lSelectionStartBeforeTextChanged, lSelectionLengthBeforeTextChanged)

            Dim lTextLeft As String
            Dim lNewStartPosition As Integer = lSelectionStartBeforeTextChanged
            If lText = String.Empty Then
                Return
            End If

            If lSelectionStartBeforeTextChanged >= 0 Then
                If lSelectionStartBeforeTextChanged > 0 Then
                    lTextLeft = lText.Substring(0, lSelectionStartBeforeTextChanged)
                Else
                    lTextLeft = ""
                End If
            Else
                lTextLeft = lText
            End If

            Dim lNewTextLeft As String = CleanseStr(lTextLeft)

            lNewStartPosition = lNewTextLeft.Length


            Dim lNewTextRight As String
            Dim lTextRightBeforeTextChanged As String = ""
            lNewTextRight = ""

            ' The right part exists only when the caret is inside the text; with -1, or with the
            ' caret at the end, it stays empty.
            If lSelectionStartBeforeTextChanged >= 0 AndAlso lSelectionStartBeforeTextChanged < lText.Length Then
                If lSelectionStartBeforeTextChanged >= 0 Then
                    lTextRightBeforeTextChanged = lText.Substring(lSelectionStartBeforeTextChanged)
                Else
                    lTextRightBeforeTextChanged = lText
                End If

                lNewTextRight = CleanseStr(lTextRightBeforeTextChanged)
            End If


            If lSelectionLengthBeforeTextChanged > 0 AndAlso lNewTextRight.Length <> lTextRightBeforeTextChanged.Length Then
                ' The selection length becomes the number of characters removed from the right
                ' part. For example, a right part 'x1y2' cleansed to 'xy' gives 2.
                lSelectionLengthBeforeTextChanged = Math.Max(0, lTextRightBeforeTextChanged.Length - lNewTextRight.Length)
            End If

            Dim lNewText As String = lNewTextLeft & lNewTextRight

            If lNewText <> lText Then
                ' The flag keeps this assignment from re-entering OnTextChanged and running the
                ' fix again.
                mSetByMe = True
                Me.Text = lNewText
                mSetByMe = False

                If lSelectionStartBeforeTextChanged > -1 Then
                    Me.SelectionStart = lNewStartPosition
                End If
                If lSelectionLengthBeforeTextChanged > -1 Then
                    Me.SelectionLength = lSelectionLengthBeforeTextChanged
                End If
            End If

        Catch ex As Exception
        End Try
    End Sub


#End Region


    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' Internal assignments stop here, before the base call, so TextChanged handlers are not
        ' notified of them.
        If mSetByMe Then
            Return
        End If
        FixText()

        Select Case RestrictionMode

            Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09

                ' A leading digit or underscore undoes the edit. The assignment runs OnTextChanged
                ' again, which records the restored text, and the caret is then put back.
                If Me.Text.Length > 0 AndAlso (Char.IsDigit(Me.Text(0)) Or Me.Text(0) = "_"c) Then
                    Dim lRestoreSelectionStart As Integer = mLastValidSelectionStart
                    Me.Text = mLastValidText
                    Me.SelectionStart = lRestoreSelectionStart
                End If

        End Select

        ' Saving needs a prior RegGetValue or RegSetValue, an application key, and a mode other
        ' than Get or Explicit. Once these hold, every accepted change is written.
        If mRegInit AndAlso Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeExplicit Then
            BExRegistryServices.RegistrySet(RegKeyAppKey, mRegKeyValueKey, Me.Text)
        End If

        ' Recorded after the fix, so a later revert returns to cleansed text.
        mLastValidText = Me.Text
        mLastValidSelectionStart = Me.SelectionStart
        MyBase.OnTextChanged(e)
    End Sub


    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then
            e.Handled = False
        Else
            If Not mUseNativeCasing Then
                If Not mValidChars Is Nothing AndAlso mValidChars.Length > 0 Then
                    Dim lNotContains As Boolean = mValidChars.IndexOf(e.KeyChar) = -1
                    ' Despite its name, this is True when either case form is listed. The integer
                    ' is 1 only when neither is, so a key is rejected when neither it nor its case
                    ' variants appear in the list.
                    Dim lContainsUpper As Boolean = (mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) <> -1 Or mValidChars.IndexOf(Char.ToLower(e.KeyChar)) <> -1)
                    Dim lContainsUpper_01 As Integer = If(lContainsUpper = True, 0, 1)

                    If lNotContains And lContainsUpper_01 <> 0 Then
                        e.Handled = True
                    End If
                End If
            Else
                If Not mValidChars Is Nothing AndAlso mValidChars.Length > 0 Then
                    ' With Normal casing the typed character must match exactly. With Upper or
                    ' Lower casing either case form is accepted, because the box converts it.
                    ' Example: with the list 'ABC', the key 'a' is rejected under Normal and
                    ' accepted under Upper.
                    If MyBase.CharacterCasing = System.Windows.Forms.CharacterCasing.Normal AndAlso mValidChars.IndexOf(e.KeyChar) = -1 Then
                        e.Handled = True
                        ' The base handler still runs with Handled set, so KeyPress subscribers
                        ' see the rejected key.
                        MyBase.OnKeyPress(e)
                        Return
                    End If

                    If MyBase.CharacterCasing <> System.Windows.Forms.CharacterCasing.Normal AndAlso mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) = -1 AndAlso mValidChars.IndexOf(Char.ToLower(e.KeyChar)) = -1 Then
                        e.Handled = True
                        MyBase.OnKeyPress(e)
                        Return
                    End If
                End If
            End If
        End If
        MyBase.OnKeyPress(e)
    End Sub


    Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        ' The id is created once per instance and reused for every highlight call.
        If System.String.IsNullOrEmpty(mGUID) Then
            mGUID = BExGUID.GetGuid25()
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

#End Region

End Class
End Namespace
