' A combo box that keeps a history of entered texts. While idle it shows as a plain text field in
' Simple style; on focus it switches to DropDown and lists the history, and 100 ms after focus
' leaves a timer switches it back. Keystrokes are checked against a restriction character set in
' OnKeyPress and FixText. OnTextChanged then may write the text to the registry, narrows the
' history filter to the text before the caret, and raises SelectedKeyChanged when the key differs
' from the last one reported. The MyBase* properties keep control state in private fields until
' Attach copies it onto the real control; Detach copies it back when the handle is destroyed.
' Flags such as mSetByMe, mAttaching, oDataSourceSetByMe and mAlteringDDStyle mark changes the
' control makes itself, so OnTextChanged does not treat them as user edits.
Option Strict On
Option Explicit On
Imports sds = System.Drawing.StringFormat
Imports System.Resources
Imports System.Globalization
Imports dramevel.bi.et.common.BExControls.BExBCTwoColumnDD

Namespace BExControls
Public Class BExBCHistoryTextBox
    Inherits ComboBox
    Implements IBExBCRegSetGet
    Implements IBExBCRestriction
    Implements IBExBCHighlightControl
    ''' <summary>
    ''' Starts in Simple style so the control looks like a text box until it gets focus. The list
    ''' height is capped at cHistoryLength (10). With DrawMode.Normal the framework draws the items
    ''' itself, and the DrawItem and MeasureItem handlers below are only raised under an owner-draw
    ''' mode.
    ''' </summary>
    Sub New()

        MyBase.DropDownStyle = ComboBoxStyle.Simple
        MaxDropDownItems = cHistoryLength
        DrawMode = Windows.Forms.DrawMode.Normal

    End Sub

#Region "RegStuff"
    ''' <summary>
    ''' Application key for registry access, exposed both as this public field and through
    ''' RegKeyAppKey. While it is Nothing or empty, RegGetValue, RegSetValue and OnTextChanged all
    ''' skip the registry.
    ''' </summary>
    Public mRegKeyAppKey As String = ""
    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            RegKeyAppKey = mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property
    Private mRegKeyValueKey As String = ""
    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            RegKeyValueKey = mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property
    ''' <summary>
    ''' Set by the first call to RegGetValue or RegSetValue. OnTextChanged writes the text to the
    ''' registry only after this is True.
    ''' </summary>
    Dim mRegInit As Boolean = False
    ''' <summary>
    ''' The default ModeExplicit lets RegGetValue read, but it blocks every write, both here in
    ''' RegSetValue and in OnTextChanged.
    ''' </summary>
    Dim mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit
    Public Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            RegMode = mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property
    ''' <summary>
    ''' Stores both registry keys and the mode, then reads. The optional mode here defaults to
    ''' ModeSetGet, unlike the field default ModeExplicit, so calls that omit it also enable
    ''' writing.
    ''' </summary>
    Public Sub RegGetValue(ByVal imRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        mRegKeyAppKey = imRegKeyAppKey
        mRegKeyValueKey = iRegKeyValue
        RegMode = iRegMode
        RegGetValue()
    End Sub
    ''' <summary>
    ''' mRegInit is set before the ModeSet check. A control in ModeSet therefore never reads, yet
    ''' still starts writing on later text changes.
    ''' </summary>
    Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        mRegInit = True
        If RegMode = BExControlsConst.EnumRegMode.ModeSet Then Exit Sub
        ' The current text is passed to RegistryGet and its result is assigned back. Me.Text here
        ' is the private shadowed Text, so before Attach the value lands only in the mirror
        ' mMyBaseText.
        If Not (mRegKeyAppKey Is Nothing) AndAlso mRegKeyAppKey.Length > 0 Then Me.Text = BExRegistryServices.RegistryGet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
    End Sub
    ''' <summary>
    ''' Writes only for a mode other than ModeGet and ModeExplicit, and only when an application key
    ''' is set.
    ''' </summary>
    Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        mRegInit = True
        If Not (RegMode = BExControlsConst.EnumRegMode.ModeGet Or RegMode = BExControlsConst.EnumRegMode.ModeExplicit) Then
            If Not (mRegKeyAppKey Is Nothing) AndAlso mRegKeyAppKey.Length > 0 Then Call BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
        End If
    End Sub
    ''' <summary>
    ''' Setting this property ignores the value given and just triggers RegGetValue. Reading it
    ''' returns the current text.
    ''' </summary>
    Public Property InitReg() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            RegGetValue()
        End Set
    End Property
#End Region


#Region "restrictions"
    'Support restricting the things that can be entered in the textbox
    Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode
    ''' <summary>
    ''' Changing the mode also rebuilds mValidChars through BExBCRestriction.ValidChars, which
    ''' receives the previous set as its third argument.
    ''' </summary>
    Public Property RestrictionMode() As IBExBCRestriction.BExBCRestrictionMode Implements IBExBCRestriction.RestrictionMode
        Get
            Return oRestrictionMode
        End Get
        Set(ByVal Value As IBExBCRestriction.BExBCRestrictionMode)
            oRestrictionMode = Value
            ' OnKeyPress reads mValidChars directly, so this assignment is what makes a new mode
            ' take effect on typing.
            mValidChars = BExBCRestriction.ValidChars(Me, Value, mValidChars)
        End Set
    End Property
    Private RegExChar As String
    Private RegExString As String
    Private mValidChars As String
    Private Property Charlist() As String
        Get
            Charlist = mValidChars
        End Get
        Set(ByVal Value As String)
            mValidChars = Value
        End Set
    End Property
    'Leave only the allowed_chars in the string iStr
    Private Function CleanseStr(ByVal iStr As String) As String
        Return BExBCRestriction.CleanseStr(iStr, Me.RestrictionMode, Me.mValidChars)
    End Function
    ''' <summary>
    ''' Text after the last accepted change. It is restored when UppercaseAZnoleading_09 rejects a
    ''' leading character, and used as the fallback text while the item list is empty.
    ''' </summary>
    Private mLastValidText As String
    Private mLastValidSelectionStart As Integer
    ''' <summary>
    ''' Raised while this class changes the text itself, so that OnTextChanged returns early and
    ''' isEventSupressed reports True.
    ''' </summary>
    Dim mSetByMe As Boolean = False
    ''' <summary>
    ''' Sets the base text with mSetByMe raised, so no cleansing, registry write, filtering or key
    ''' event follows. The previous flag value is restored rather than cleared, so a call nested
    ''' inside another self-change keeps that outer change marked.
    ''' </summary>
    Public Sub SetTextForced(ByVal iText As String)
        Dim oldSetByMe As Boolean = mSetByMe
        mSetByMe = True
        MyBase.Text = iText
        mSetByMe = oldSetByMe
    End Sub
    ''' <summary>
    ''' Cleanses the text before and after the caret separately, so the caret can be put right after
    ''' the cleansed prefix. Example, assuming '#' is not allowed: text "AB#C" with caret 3 gives
    ''' prefix "AB#" → "AB" and suffix "C" → "C", so the new text is "ABC" with caret 2.
    ''' </summary>
    Private Sub FixText()
        Dim lTextBeforeCurrentChar, lcleansedTextBeforeCurrentChar As String
        Dim lUneditedText, lNewText As String
        Dim lSelStart, lSelLength As Integer
        Dim SelToStart As Integer
        lUneditedText = Me.Text
        Dim lLen As Integer = lUneditedText.Length

        ' SelectionStart is clamped to the text length, and the selection length to the characters
        ' left after the caret, so the Substring calls below stay in range.
        SelToStart = System.Math.Min(Me.SelectionStart, lLen)
        lSelStart = SelToStart
        lSelLength = Me.SelectionLength
        lSelLength = System.Math.Min(lLen - SelToStart, lSelLength)

        Dim lnewselStart As Integer
        lnewselStart = lSelStart

        ' Empty text has nothing to cleanse; the selection is left as it is.
        If lUneditedText = String.Empty Then
            Exit Sub
        End If
        'get the part of the text before the cursor
        If lSelStart >= 0 Then
            If lSelStart > 0 Then
                lTextBeforeCurrentChar = lUneditedText.Substring(0, lSelStart)
            Else
                lTextBeforeCurrentChar = ""
            End If
        Else
            lTextBeforeCurrentChar = lUneditedText
        End If
        lcleansedTextBeforeCurrentChar = CleanseStr(lTextBeforeCurrentChar)

        ' The new caret position is the length of the cleansed prefix, so it sits where the typed
        ' character would have gone.
        lnewselStart = lcleansedTextBeforeCurrentChar.Length
        'get the part of the text after the cursor. If not at cursor
        Dim lTextAfterCurrentChar As String = ""
        Dim lcleansedTextAfterCurrentChar As String = ""
        ' With the caret at the end of the text, the suffix stays empty and only the prefix is
        ' cleansed.
        If lSelStart >= 0 AndAlso lSelStart < lUneditedText.Length Then
            If lSelStart >= 0 Then
                lTextAfterCurrentChar = lUneditedText.Substring(lSelStart)
            Else
                lTextAfterCurrentChar = lUneditedText
            End If
            lcleansedTextAfterCurrentChar = CleanseStr(lTextAfterCurrentChar)
        End If

        ' For a non-empty selection whose suffix lost characters, the selection length becomes the
        ' number removed. Example: suffix "C#D" → "CD" sets the length to 1.
        If lSelLength > 0 Then
            If lcleansedTextAfterCurrentChar.Length <> lTextAfterCurrentChar.Length Then

                lSelLength = lTextAfterCurrentChar.Length - lcleansedTextAfterCurrentChar.Length

            End If
        End If
        lNewText = lcleansedTextBeforeCurrentChar & lcleansedTextAfterCurrentChar

        ' Reassigns only when cleansing changed something. mSetByMe stops the resulting
        ' OnTextChanged from running FixText again.
        If Not lNewText = lUneditedText Then
            mSetByMe = True
            Me.Text = lNewText
            mSetByMe = False
            If lSelStart > -1 Then Me.SelectionStart = lnewselStart
            If lSelLength > -1 Then Me.SelectionLength = lSelLength
        End If
    End Sub
    ''' <summary>
    ''' Control characters such as Backspace always pass. With a non-empty valid set, any other
    ''' character is swallowed unless its upper or lower case form is in the set. Example: with set
    ''' "ABC", 'a' passes through ToUpper and '1' is dropped.
    ''' </summary>
    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        If Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf Not mValidChars Is Nothing AndAlso mValidChars.Length > 0 Then
            If mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) = -1 AndAlso mValidChars.IndexOf(Char.ToLower(e.KeyChar)) = -1 Then
                e.Handled = True
                Exit Sub
            End If

        End If
        ' An accepted key turns history filtering on for good. A non-control character also clears
        ' mFilterOff, so the next OnTextChanged narrows the list.
        mHistoryUseFilter = True
        If Char.GetUnicodeCategory(e.KeyChar) <> UnicodeCategory.Control Then
            mFilterOff = False
            If smDebug Then DebugOut("KEypress SetFilter On" & mHistory.Filter)
        End If
        MyBase.OnKeyPress(e)
    End Sub
#End Region
#Region "highlight"
    ''' <summary>
    ''' Creates a GUID on the first call and reuses it afterwards, so BExBCHighLight always receives
    ''' the same identifier for this control.
    ''' </summary>
    Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        If String.IsNullOrEmpty(mGUID) Then mGUID = BExGUID.GetGuid25
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub
#End Region
#Region "Filter"
#End Region
#Region "Enter Leave"
    ''' <summary>
    ''' An Enter that follows a Leave while mLeaving is still set is skipped. Every fourth Enter
    ''' clears mLeaving first, so it always goes through. Example: mEnterCount reaching 4 gives 4
    ''' Mod 4 = 0, and the dropdown opens even right after a Leave.
    ''' </summary>
    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Enter

        mEnterCount = mEnterCount + 1
        If mEnterCount Mod 4 = 0 Then
            mLeaving = False
        End If
        If mLeaving Then
            mLeaving = False
            If smDebug Then DebugOut("Skip Enter on Leave" & mEnterCount.ToString)
        Else
            ' Switches to DropDown through the shadowed setter, then builds a fresh history under
            ' RegKeyValueKey with "_HIST" appended, and opens the list.
            Me.DropDownStyle = ComboBoxStyle.DropDown
            'start of dropdown with history
            Me.SetHistoryOn(Me.RegKeyAppKey, Me.RegKeyValueKey & "_HIST")
            ' The mirror passes this to the base DroppedDown only once the control is attached.
            Me.MyBaseDroppedDown = True
            mLeaving = False

        End If
    End Sub
    ''' <summary>
    ''' One-shot timer created on each Leave; its Tick switches the control back to Simple style.
    ''' </summary>
    Private WithEvents mTimer As Timer
    ''' <summary>
    ''' Saves the current key into the history; does nothing when no history has been set up.
    ''' </summary>
    Public Sub CommitKeyToHistory()
        If Not mHistory Is Nothing Then
            mHistory.HistorySaveHistoryValue(Key)
        End If
    End Sub
    ''' <summary>
    ''' Saves the key to the history before any restyling. A pending timer is disposed first, so
    ''' only the newest Leave triggers the 100 ms delayed switch to Simple.
    ''' </summary>
    Private Sub ComboBox2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        mLeaving = True
        If smDebug Then DebugOut("Leave")
        If Not mHistory Is Nothing Then
            If smDebug Then DebugOut("Leave:Save history" & Key)
            mHistory.HistorySaveHistoryValue(Key)
        End If
        If Not mTimer Is Nothing Then mTimer.Dispose()
        mTimer = New Timer
        mTimer.Interval = 100
        mTimer.Start()
        If smDebug Then DebugOut("Left")
    End Sub
#End Region
#Region "TextChanged"
    'this is the heart of the TwoColumnDropDown
    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' While DropDownStyle is being changed, only the base handler runs, with no cleansing,
        ' registry write or filtering.
        If mAlteringDDStyle Then
            MyBase.OnTextChanged(e)
            Exit Sub
        End If
        If smDebug Then DebugOut("Text Changed", MyBaseText)
        ' Changes caused by swapping the data source are only logged; the base TextChanged is not
        ' raised for them.
        If Me.oDataSourceSetByMe Then
            If smDebug Then DebugOut("CHange by DB" & MyBaseText)
        Else

            ' Changes made during Attach or flagged by mSetByMe return here, before
            ' MyBase.OnTextChanged, so subscribers to TextChanged do not see them.
            If mAttaching Then Exit Sub
            If smDebug Then DebugOut("CHange by Proc" & MyBaseText)
            If mSetByMe Then Exit Sub
            If Me.RestrictionMode <> IBExBCRestriction.BExBCRestrictionMode.None Then
                FixText()
            End If
            Select Case RestrictionMode
                ' For this mode a text starting with a digit or '_' is reverted to the last valid
                ' text and caret. Example: typing "1" into an empty box restores "" with the caret
                ' at 0.
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    If MyBaseText.Length > 0 Then
                        If Char.IsDigit(MyBaseText(0)) Or MyBaseText(0) = "_"c Then
                            Dim lRestoreSelectionStart As Integer = mLastValidSelectionStart
                            MyBaseText = mLastValidText
                            MyBaseSelectionStart = lRestoreSelectionStart
                        End If
                    End If
            End Select
            'Steuerelement>Reg
            If mRegInit Then
                If Not (mRegKeyAppKey Is Nothing) AndAlso mRegKeyAppKey.Length > 0 Then
                    If Not (RegMode = BExControlsConst.EnumRegMode.ModeGet Or RegMode = BExControlsConst.EnumRegMode.ModeExplicit) Then
                        BExRegistryServices.RegistrySet(RegKeyAppKey, mRegKeyValueKey, MyBaseText)
                    End If
                End If
            End If
            'End if REG
            If Not mHistory Is Nothing AndAlso mHistoryUseFilter Then
                If mLastValidText <> MyBaseText AndAlso Not mFilterOff Then
                    Dim lNewFilter As String
                    lNewFilter = MyBaseText
                    ' The filter is the text before the caret when the caret is inside the text. A
                    ' caret at 0 with no selection gives an empty filter, and a caret at the end
                    ' keeps the whole text. Example: "ABCD" with caret 2 filters on "AB".
                    If MyBaseSelectionStart > 0 AndAlso MyBaseSelectionStart < lNewFilter.Length Then
                        lNewFilter = lNewFilter.Substring(0, MyBaseSelectionStart)
                    ElseIf MyBaseSelectionStart = 0 And MyBaseSelectionLength <= 0 Then
                        lNewFilter = ""
                    End If

                    ' While an item is selected, the filter is left as it is.
                    If SelectedIndex = -1 Then
                        If smDebug Then DebugOut("Set Filter : " & lNewFilter)
                        mHistory.Filter = lNewFilter
                    Else
                        If smDebug Then DebugOut("Set FilterNot ( Selindex!= " & SelectedIndex.ToString & ") : " & mHistory.Filter)
                    End If

                End If
            End If
            ' Records the accepted text and caret for the leading-character check and for TextSafe
            ' and MyBaseText fallbacks.
            mLastValidText = MyBaseText
            mMyBaseText = Me.Text
            mLastValidSelectionStart = MyBaseSelectionStart
            MyBase.OnTextChanged(e)

            If smDebug Then DebugOut("endof textchange-" & MyBaseText & "-", (MyBaseSelectedItem IsNot Nothing).ToString)
            MyBase.Refresh()

            ' Processes pending window messages so the refreshed list is drawn before
            ' SelectedKeyChanged is raised.
            System.Windows.Forms.Application.DoEvents()
            RaiseSelectedKeyChangedIfDifferent()
            ' A focused control still in another style is moved to DropDown, and the list is kept
            ' open after every edit.
            If Me.Focused AndAlso Not Me.DropDownStyle = ComboBoxStyle.DropDown Then
                If smDebug Then DebugOut("Alter style in Ontextchanged")
                Me.DropDownStyle = ComboBoxStyle.DropDown
            End If
            If Not DroppedDown Then DroppedDown = True
            ' Read again from the base text because the event handlers and the style change above
            ' may have altered it.
            mLastValidText = MyBase.Text
            If smDebug Then DebugOut("endof textchange:" & MyBaseText & "-", (MyBaseSelectedItem IsNot Nothing).ToString)
        End If
    End Sub
#End Region
#Region "properties"
#Region "hack"
    'fill the ddstring (from the history)


    Private Sub mHistory_ListChanged(ByVal iSender As Object, ByVal iArgs As EventArgs) Handles mHistory.ListChanged
        If DropDownStyle = ComboBoxStyle.DropDown Then
            FillStringDataSource()

            If Not MyBaseDroppedDown Then
                If smDebug Then DebugOut("Truyl Non-Dropped")
                Dim lSelectedText As String = String.Empty
                If Not MyBaseSelectedItem Is Nothing Then
                    lSelectedText = MyBaseSelectedItem.ToString
                End If
                If smDebug Then DebugOut("Truyl Non-Dropped A:" & lSelectedText & "-" & MyBaseText)
                ' The list is opened only when the history has entries, so an empty history shows
                ' no empty dropdown.
                If mHistory.Count > 0 Then MyBaseDroppedDown = True
                Refresh()
                System.Windows.Forms.Application.DoEvents()
                If smDebug Then DebugOut("Truyl Non-Dropped B:" & MyBaseText)
                ' Restores the earlier text when the refill changed it. An empty saved text is
                ' never written back.
                If MyBaseSelectedItem Is Nothing OrElse MyBaseText <> lSelectedText Then
                    If lSelectedText <> String.Empty Then MyBaseText = lSelectedText
                End If
            End If
            If mHistory.Count > 0 Then MyBaseDroppedDown = True
            Refresh()

            ' Makes the text match the selected item again after the refresh.
            If Not MyBaseSelectedItem Is Nothing Then
                'Resore Selectionortext
                If Not MyBaseText = MyBaseSelectedItem.ToString Then MyBaseText = MyBaseSelectedItem.ToString
            End If
        Else
            ' Simple and DropDownList styles only need the items rebuilt.
            FillStringDataSource()

        End If

    End Sub
#End Region
#Region "substutesforbase"
    ''' <summary>
    ''' The active history set. Assigning it attaches mHistory_ListChanged, and it doubles as
    ''' oDatasource, the source of the list items.
    ''' </summary>
    Private WithEvents mHistory As BExHistoryEnabledSet

    ''' <summary>
    ''' Builds a new history capped at cHistoryLength, makes it the data source under
    ''' oDataSourceSetByMe so the text handler only logs, and also overwrites mRegKeyAppKey. Loading
    ''' comes last, after the WithEvents assignment, so any ListChanged raised while loading reaches
    ''' mHistory_ListChanged and fills the items.
    ''' </summary>
    Public Sub SetHistoryOn(ByVal iAppKey As String, ByVal iHistoryRegKey As String)
        Dim lnewHistory As BExHistoryEnabledSet
        lnewHistory = New BExHistoryEnabledSet
        lnewHistory.HistoryLength = cHistoryLength
        lnewHistory.HistoryInit(iAppKey, iHistoryRegKey, Nothing)
        If smDebug Then DebugOut("Set New History: ")
        mHistory = lnewHistory
        mRegKeyAppKey = iAppKey
        Dim lSetByMe As Boolean
        lSetByMe = Me.oDataSourceSetByMe
        Me.oDataSourceSetByMe = True
        MyBaseDatasource = Nothing
        oDatasource = mHistory
        If smDebug Then DebugOut("Merge oDataSource with mHistory! ")
        Me.oDataSourceSetByMe = lSetByMe
        mHistory.HistoryActive = True
        mHistory.HistoryLoadMerge()
    End Sub
    ''' <summary>
    ''' When attached, the current key is remembered and reapplied through SetKey after the rebuild,
    ''' with mSetByMe raised meanwhile. DropDownList binds the data source objects directly; other
    ''' styles get plain string items.
    ''' </summary>
    Private Sub setProperDataSource()
        Dim lkey As String = ""
        Dim lsetByMe As Boolean = False

        'work on type of combobox mode 1=dd 2=ddlist
        If mMyBaseMode = EnumMode.Attached Then
            lkey = Key
            lsetByMe = mSetByMe : mSetByMe = True
            MyBaseDatasource = Nothing
        End If
        ReSetProperDataSource()
        Select Case MyBaseDropDownStyle
            Case ComboBoxStyle.DropDownList
                MyBaseDatasource = oDatasource
            Case Else
                FillStringDataSource()
        End Select
        If mMyBaseMode = EnumMode.Attached Then
            SetKey(lkey)
            mSetByMe = lsetByMe
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the items for the current style with mSetByMe raised, so the text changes caused by
    ''' clearing and refilling are not treated as edits.
    ''' </summary>
    Private Sub ReSetProperDataSource()
        Dim lsetByMe As Boolean = False
        lsetByMe = mSetByMe : mSetByMe = True
        If mMyBaseMode = EnumMode.Attached Then MyBaseDatasource = Nothing
        Select Case MyBaseDropDownStyle
            Case ComboBoxStyle.DropDownList
                MyBaseDatasource = oDatasource
            Case Else
                FillStringDataSource()
        End Select
        mSetByMe = lsetByMe
    End Sub
    ''' <summary>
    ''' Unbinds DataSource under oDataSourceSetByMe, clears Items and adds one string per source
    ''' entry: the key of an IBExCBItemKeyText, otherwise ToString. Example: history entries with
    ''' keys "A1" and "B2" give the items "A1" and "B2".
    ''' </summary>
    Private Sub FillStringDataSource()

        Dim lSetByMe As Boolean = False
        lSetByMe = Me.oDataSourceSetByMe
        Me.oDataSourceSetByMe = True
        DataSource = Nothing
        Me.oDataSourceSetByMe = lSetByMe

        Dim lselstart As Integer = SelectionStart

        If smDebug Then DebugOut("FillString ClearItems: " & TextSafe & " selstart " & lselstart.ToString)
        Items.Clear()
        ' Without a data source the items stay empty and the caret is not restored.
        If oDatasource Is Nothing Then Exit Sub

        Dim lCounter As Integer = 0
        For Each iobj As Object In oDatasource
            If smDebug Then DebugOut("Fill DS " & lCounter.ToString, iobj)
            lCounter = lCounter + 1
            If TypeOf iobj Is IBExCBItemKeyText Then
                Items.Add(CType(iobj, IBExCBItemKeyText).getKey)
            Else
                Items.Add(iobj.ToString)
            End If
        Next
        If smDebug Then DebugOut("FillSTring " & TextSafe)
        ' Clearing and refilling Items can move the caret, so the position saved before the refill
        ' is put back.
        SelectionStart = lselstart
    End Sub
#End Region
#Region "overridables"
    ''' <summary>
    ''' Returns the last accepted text while the list is empty and the live base text otherwise.
    ''' </summary>
    Private ReadOnly Property TextSafe() As String
        Get
            If Items.Count = 0 Then Return mLastValidText
            Return MyBase.Text
        End Get
    End Property


    ''' <summary>
    ''' Reports False when no history exists. Setting True without a history hits the Trace.Assert;
    ''' setting False without one is ignored.
    ''' </summary>
    Public Property HistoryActive() As Boolean
        Get
            If mHistory Is Nothing Then Return False
            Return mHistory.HistoryActive
        End Get
        Set(ByVal Value As Boolean)
            If Not mHistory Is Nothing Then mHistory.HistoryActive = Value : Exit Property
            Trace.Assert(Not (mHistory Is Nothing And Value), "Attempt to activate history without mHistory set!")

        End Set
    End Property

    ''' <summary>
    ''' True once a data source exists. In this class oDatasource is only assigned by SetHistoryOn,
    ''' so key events stay suppressed until a history is set.
    ''' </summary>
    Private Function isOperational() As Boolean
        Return Not oDatasource Is Nothing
    End Function
    ''' <summary>
    ''' Only stores the mirror field and never touches the base DataSource. Attach copies it to the
    ''' real DataSource, and Detach fills it from there.
    ''' </summary>
    Private Property MyBaseDatasource() As System.Collections.IList
        Get
            Return mMyBaseDatasource
        End Get
        Set(ByVal Value As System.Collections.IList)
            mMyBaseDatasource = Value
        End Set
    End Property
    ''' <summary>
    ''' Mirror pattern used by the MyBase* properties below: while mMyBaseMode is Initial they read
    ''' and write a private field. Once Attached, the getter reads the base control and the setter
    ''' stores the value and forwards it.
    ''' </summary>
    Private mMyBaseSelectionStart As Integer = 0
    Private Property MyBaseSelectionStart() As Integer
        Get
            If mMyBaseMode = EnumMode.Attached Then Return MyBase.SelectionStart
            Return mMyBaseSelectionStart
        End Get
        Set(ByVal Value As Integer)
            mMyBaseSelectionStart = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.SelectionStart = mMyBaseSelectionStart
        End Set
    End Property
    Private mMyBaseSelectionLength As Integer = 0
    Private Property MyBaseSelectionLength() As Integer
        Get
            If mMyBaseMode = EnumMode.Attached Then Return MyBase.SelectionLength
            Return mMyBaseSelectionLength
        End Get
        Set(ByVal Value As Integer)
            mMyBaseSelectionLength = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.SelectionLength = mMyBaseSelectionLength
        End Set
    End Property
    Private Sub MyBaseSelect(ByVal iStart As Integer, ByVal iLength As Integer)
        mMyBaseSelectionStart = iStart
        mMyBaseSelectionLength = iLength
        If mMyBaseMode = EnumMode.Attached Then MyBase.Select(iStart, iLength)
    End Sub
    Private mMyBaseDroppedDown As Boolean = False
    ''' <summary>
    ''' Mirror of DroppedDown, so code can open the list before the control is attached without
    ''' touching the real control.
    ''' </summary>
    Private Property MyBaseDroppedDown() As Boolean
        Get
            If mMyBaseMode = EnumMode.Attached Then Return MyBase.DroppedDown
            Return mMyBaseDroppedDown
        End Get
        Set(ByVal Value As Boolean)
            mMyBaseDroppedDown = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.DroppedDown = Value
        End Set
    End Property
    ''' <summary>
    ''' Always goes straight to the base style; the shadowed DropDownStyle property wraps this with
    ''' key preservation.
    ''' </summary>
    Private Property MyBaseDropDownStyle() As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
        Set(ByVal Value As ComboBoxStyle)
            MyBase.DropDownStyle = Value

        End Set
    End Property
    Private mMyBaseText As String = ""
    ''' <summary>
    ''' When attached but the list is empty while SelectedIndex is above -1, the last accepted text
    ''' is returned instead of the base text. The setter always updates mMyBaseText, so Detach and
    ''' Attach can carry the text across.
    ''' </summary>
    Private Property MyBaseText() As String
        Get
            If mMyBaseMode = EnumMode.Attached Then
                If Items.Count = 0 AndAlso SelectedIndex > -1 Then Return mLastValidText
                Return MyBase.Text
            Else
                Return mMyBaseText
            End If
        End Get
        Set(ByVal Value As String)
            mMyBaseText = Value
            If mMyBaseMode = EnumMode.Attached Then
                If smDebug Then DebugOut("MyBaseText:Set ", Value)
                MyBase.Text = Value
            End If
        End Set
    End Property
    Private mMyBaseMaxDropDownItems As Integer = 8
    Private Property MyBaseMaxDropDownItems() As Integer
        Get
            If mMyBaseMode = EnumMode.Attached Then Return MyBase.MaxDropDownItems
            Return mMyBaseMaxDropDownItems
        End Get
        Set(ByVal Value As Integer)
            mMyBaseMaxDropDownItems = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.MaxDropDownItems = Value
        End Set
    End Property
    Private mMyBaseSelectedItem As Object
    ''' <summary>
    ''' In DropDown or Simple style this returns the base Text string rather than the selected
    ''' object. Only DropDownList returns and caches the real SelectedItem.
    ''' </summary>
    Private Property MyBaseSelectedItem() As Object
        Get
            If mMyBaseMode = EnumMode.Attached Then
                If DropDownStyle = ComboBoxStyle.DropDown Or DropDownStyle = ComboBoxStyle.Simple Then
                    Return MyBase.Text
                Else
                    mMyBaseSelectedItem = MyBase.SelectedItem
                    Return mMyBaseSelectedItem
                End If
            Else
                Return mMyBaseSelectedItem
            End If

        End Get
        Set(ByVal Value As Object)
            mMyBaseSelectedItem = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.SelectedItem = Value
        End Set
    End Property
    Private mMyBaseSelectedIndex As Integer = -1
    ''' <summary>
    ''' When attached the getter also refreshes the cached index, so Detach and Attach see the
    ''' latest value.
    ''' </summary>
    Private Property MyBaseSelectedIndex() As Integer
        Get
            If mMyBaseMode = EnumMode.Attached Then
                mMyBaseSelectedIndex = MyBase.SelectedIndex
                Return MyBase.SelectedIndex
            Else
                Return mMyBaseSelectedIndex
            End If
        End Get
        Set(ByVal Value As Integer)
            mMyBaseSelectedIndex = Value
            If mMyBaseMode = EnumMode.Attached Then MyBase.SelectedIndex = Value
        End Set
    End Property
    ''' <summary>
    ''' mAttaching suppresses text handling and key events while state is being copied. The other
    ''' flags are the conditions Attach waits for.
    ''' </summary>
    Dim mAttaching As Boolean = False
    Friend mParented As Boolean = False
    Friend mCreated As Boolean = False
    Dim mLoaded As Boolean = True
    Dim mParentAssigned As Boolean = False
    ''' <summary>
    ''' Runs from several events and proceeds only once the control is loaded, created, parented
    ''' with a non-null Parent, painted and not yet attached. The mirrored data source is copied
    ''' first, then either the saved index or the saved text, inside BeginUpdate/EndUpdate. The mode
    ''' flips to Attached only at the end.
    ''' </summary>
    Private Sub Attach()
        If Not mLoaded Then Exit Sub
        If Not mCreated Then Exit Sub
        If Not mCreated Then Exit Sub
        If Not mParented Then Exit Sub
        If Not mParentAssigned Then Exit Sub
        If mMyBaseMode = EnumMode.Attached Then Exit Sub
        If Not mPainted Then
            If smDebug Then DebugOut("not painted")
            Exit Sub
        End If
        Me.CreateControl()
        Dim lText As String
        Dim lKey As String
        mAttaching = True
        ' Still in Initial mode here, so both the read and Me.Text only touch mMyBaseText.
        lText = MyBaseText
        Me.Text = lText

        lKey = Key
        BeginUpdate()
        If smDebug Then DebugOut("Attaching " & mMyBaseMode.ToString)
        If Not mMyBaseDatasource Is Nothing Then
            DataSource = MyBaseDatasource
        Else
            If smDebug Then DebugOut("No Datasource set ")

        End If
        Refresh()
        System.Windows.Forms.Application.DoEvents()
        ' A saved selected index takes priority; the saved text is applied only when no index was
        ' saved.
        If Not mMyBaseSelectedIndex = -1 Then
            If smDebug Then DebugOut("Attaching: Set Index:", mMyBaseSelectedIndex)
            SelectedIndex = mMyBaseSelectedIndex
        Else
            If smDebug Then DebugOut("Attach: Set Text ", mMyBaseText)
            MyBase.Text = mMyBaseText
        End If
        EndUpdate()
        mMyBaseMode = EnumMode.Attached
        mAttaching = False
    End Sub
    ''' <summary>
    ''' Snapshots the base control into the mirrors while the mode is still Attached, so the MyBase*
    ''' getters still read the real control. Only then does the mode go back to Initial.
    ''' </summary>
    Private Sub Detach()
        mAttaching = True
        If smDebug Then DebugOut("Detach")
        mMyBaseDatasource = CType(DataSource, System.Collections.IList)
        mMyBaseText = MyBaseText
        mMyBaseSelectedIndex = SelectedIndex
        If Not Items.Count = 0 Then
            MyBaseSelectedItem = SelectedItem
        Else
            MyBaseSelectedItem = Nothing
        End If
        mMyBaseDroppedDown = DroppedDown

        mMyBaseMode = EnumMode.Initial
        mAttaching = False
    End Sub
    ''' <summary>
    ''' Handle destruction detaches the control. Any exception is written to BExTrace rather than
    ''' passed on.
    ''' </summary>
    Private Sub BExBCHistoryTextBox_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleDestroyed
        Try
            Detach()
        Catch ex As Exception
            BExTrace.WriteException("BExBCHIstoryTextBox2:Error in Handle Destroyed", ex)
        End Try
    End Sub
    ''' <summary>
    ''' One of two handlers on ParentChanged. This one sets mParented, the other records whether
    ''' Parent is non-null. Attach needs both flags, so only the second handler's call can complete
    ''' it.
    ''' </summary>
    Private Sub InnerCB_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ParentChanged
        mParented = True
        Attach()
    End Sub
    ''' <summary>
    ''' Marks the control as created after the base has run, then tries to attach.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        mCreated = True
        Attach()
    End Sub
    Private Sub BExBCTwoColumnDetachedDropDown_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
        mParentAssigned = Not Me.Parent Is Nothing
        If smDebug Then DebugOut("Assigning Parent " & mParentAssigned.ToString)

        Attach()
    End Sub
    Private mLogTextBOx As TextBox
    ''' <summary>
    ''' Optional text box that logText appends lines to.
    ''' </summary>
    Public Property logTextBox() As TextBox
        Get
            Return mLogTextBOx
        End Get
        Set(ByVal Value As TextBox)
            mLogTextBOx = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Both DebugOut overloads have empty bodies, so the smDebug-guarded calls produce no output.
    ''' </summary>
    Private Sub DebugOut(ByVal iSTr As String, ByVal iobj As Object)
    End Sub
    Private Sub DebugOut(ByVal iSTr As String)
    End Sub
    ''' <summary>
    ''' Appends iText and a line break to the log text box; does nothing when none is set.
    ''' </summary>
    Private Sub logText(ByVal iText As String)
        If Not mLogTextBOx Is Nothing Then mLogTextBOx.Text = mLogTextBOx.Text & iText & vbCrLf
    End Sub
#End Region

#Region "CommittedStuff"
    ''' <summary>
    ''' Index from the last committed selection. DrawItem uses it to find the DataSource entry for
    ''' the edit area when the selected item is not an IBExCBItemKeyText.
    ''' </summary>
    Private mCommitedIndex As Integer = -1

#End Region
#Region "paint"
    ''' <summary>
    ''' True by default, so painting does not hold Attach back. When set False, the next paint or
    ''' item draw sets it again and attaches.
    ''' </summary>
    Friend mPainted As Boolean = True
#End Region
    ''' <summary>
    ''' -1 means the column divider defaults to half of DropDownWidth.
    ''' </summary>
    Private mSplitWidth As Integer = -1
    Private mDDKeyValueMode As BExBCTwoColumnDropDown.EnumDDKeyValueMode = BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly
#Region "DD_STuff"
    ''' <summary>
    ''' A committed selection records its index and text, and turns filtering off so picking an
    ''' entry does not narrow the list. A second handler at InnerCB_SelectionChangeCommitted also
    ''' handles this event.
    ''' </summary>
    Private Sub BExBCTwoColumnDropDown_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectionChangeCommitted
        mCommitedIndex = SelectedIndex
        mMyBaseText = Text
        mFilterOff = True
        If smDebug Then DebugOut("SetFIlter off: Committed " & mHistory.Filter)
    End Sub
    ''' <summary>
    ''' Any index change turns filtering off until the next printable key press.
    ''' </summary>
    Private Sub BExBCHistoryTextBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectedIndexChanged
        mFilterOff = True
        If smDebug Then DebugOut("Selindexchanged: Filter Off " & mHistory.Filter)
    End Sub
    ''' <summary>
    ''' Owner-draw routine. It first resolves what to draw: for index -1 (the edit area) the
    ''' selected item or the committed DataSource entry, otherwise the item or DataSource entry at
    ''' e.Index, or a plain string. String items take the first branch and key/text items the
    ''' second. Both fill the background and draw text according to KeyValueMode.
    ''' </summary>
    Private Sub BExImageListBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

        If Not mPainted Then
            mPainted = True
            Attach()
            Me.Refresh()
        End If

        Dim lIBexCBItemKeyText As IBExCBItemKeyText = Nothing
        Dim lStr As String = ""
        If Visible Then
            If Not Enabled Then
                Exit Sub
            End If
            ' Index -1 with an empty list has nothing to draw.
            If e.Index = -1 Then
                If Me.Items.Count = 0 Then
                    Exit Sub
                End If

                If Not TypeOf (SelectedItem) Is IBExCBItemKeyText Then
                    If Not mCommitedIndex = -1 Then lIBexCBItemKeyText = CType(DataSource(mCommitedIndex), IBExCBItemKeyText)
                Else
                    lIBexCBItemKeyText = CType(SelectedItem, IBExCBItemKeyText)
                End If
            ElseIf e.Index >= 0 AndAlso e.Index < Items.Count Then
                If Not TypeOf (Items(e.Index)) Is IBExCBItemKeyText Then
                    ' A non-key item falls back to the DataSource entry at the same index if one
                    ' exists there. When that entry is not a key/text item, drawing stops.
                    If TypeOf (DataSource) Is System.Collections.IList AndAlso CType(DataSource, System.Collections.IList).Count > e.Index Then
                        If Not TypeOf (DataSource(e.Index)) Is IBExCBItemKeyText Then
                            Exit Sub
                        End If
                        lIBexCBItemKeyText = CType(DataSource(e.Index), IBExCBItemKeyText)
                    ElseIf TypeOf (Items(e.Index)) Is String Then
                        lStr = CType(Items(e.Index), String)
                    End If
                Else
                    lIBexCBItemKeyText = CType(Items(e.Index), IBExCBItemKeyText)
                End If
            End If
            ' placementcounter and mysize stay zero, so every string starts at e.Bounds.X or at X
            ' plus SplitWidth.
            Dim placementcounter As Integer = 0
            If lIBexCBItemKeyText Is Nothing Then
                If Not lStr = Nothing Then
                    Dim sd As Font = e.Font
                    Dim size2 As SizeF = e.Graphics.MeasureString(" ", sd)

                    Dim lForeBrush As New SolidBrush(e.ForeColor)
                    If (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) <> System.Windows.Forms.DrawItemState.None Then
                        If smDebug Then DebugOut("Comboedit! String: " & lStr)
                        e.Graphics.FillRectangle(Brushes.Orange, New RectangleF(e.Bounds.X, e.Bounds.Y, CInt(e.Bounds.Width / 2), e.Bounds.Height))
                        If Me.DropDownStyle = ComboBoxStyle.DropDown Then
                            If smDebug Then DebugOut("Comboedit and DD! String" & lStr)
                            e.Graphics.DrawString(lIBexCBItemKeyText.getKey, Me.Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)
                            Exit Sub
                        Else
                            e.Graphics.FillRectangle(Brushes.Magenta, New RectangleF(e.Bounds.X, e.Bounds.Y, CInt(e.Bounds.Width / 2), e.Bounds.Height))
                        End If

                    End If
                    Dim lSelectBrush As SolidBrush
                    ' Background colour rule: a selected row in the list uses ActiveCaption.
                    ' Otherwise an IBExCBItemColor item with a non-empty BackColor uses that
                    ' colour, and anything else uses e.BackColor.
                    If Not (e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.None AndAlso (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) = System.Windows.Forms.DrawItemState.None Then
                        lSelectBrush = New SolidBrush(SystemColors.ActiveCaption)
                    Else
                        If (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) = System.Windows.Forms.DrawItemState.None AndAlso TypeOf (lIBexCBItemKeyText) Is IBExCBItemColor AndAlso Not CType(lIBexCBItemKeyText, IBExCBItemColor).BackColor.Equals(Color.Empty) Then
                            lSelectBrush = New SolidBrush(CType(lIBexCBItemKeyText, IBExCBItemColor).BackColor)
                        Else
                            lSelectBrush = New SolidBrush(e.BackColor)
                        End If
                    End If
                    e.Graphics.FillRectangle(lSelectBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                    Dim lEmptySize As New SizeF(0, 0)
                    Dim mysize As SizeF = lEmptySize


                    Select Case KeyValueMode
                        Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.TwoColumn
                            If Not lIBexCBItemKeyText.getDisplayText = String.Empty Then
                                If smDebug Then DebugOut("Strx#1           !" & lStr)
                                e.Graphics.DrawString(lStr, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            Else
                                If smDebug Then DebugOut("Strx#2(selected) !" & lStr)
                                e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)

                            End If
                            If Not lIBexCBItemKeyText.getDisplayKey = String.Empty Then
                                e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y + Me.ItemHeight)
                                If smDebug Then DebugOut("Strx#3(dispkey) !" & lStr)
                                e.Graphics.DrawString(lStr, e.Font, lForeBrush, New RectangleF(e.Bounds.X + SplitWidth + 2 + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            Else
                                e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, 0, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, Me.ItemHeight)
                                If smDebug Then DebugOut("Str#4(Sel    ) !" & lStr)
                                e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            End If
                        Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly
                            Dim s As String
                            s = lStr
                            ' For plain strings the KeyOnly branch draws the string itself; the
                            ' "%NV%" check leaves it unchanged.
                            If s = "%NV%" Then
                                s = lStr
                            End If
                            If smDebug Then DebugOut("Strx#5 getkey  ) !" & lStr)
                            If Not s = String.Empty Then
                                e.Graphics.DrawString(s, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            Else
                                e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            End If
                        Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyValue
                            Dim s As String
                            s = lStr
                            If smDebug Then DebugOut("Strx#6 disptext ) !" & lStr)
                            If Not s = String.Empty Then
                                e.Graphics.DrawString(s, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            Else
                                e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                            End If

                    End Select
                    Exit Sub
                End If
            Else
                ' Key/text items draw the same background as strings but take their text from the
                ' item's getters.
                Dim sd As Font = e.Font
                Dim size2 As SizeF = e.Graphics.MeasureString(" ", sd)

                Dim lForeBrush As New SolidBrush(e.ForeColor)
                If (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) <> System.Windows.Forms.DrawItemState.None Then
                    If smDebug Then DebugOut("Comboedit!" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText)
                    If DropDownStyle = ComboBoxStyle.DropDown Then
                        If smDebug Then DebugOut("Comboedit and DD!" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText)
                        ' In DropDown style the edit area draws the key in black and also assigns
                        ' it to the text through the private Text property, then stops.
                        e.Graphics.DrawString(lIBexCBItemKeyText.getKey, Me.Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)
                        If smDebug Then DebugOut("DrawItem:SetText" & lIBexCBItemKeyText.getKey)
                        Text = lIBexCBItemKeyText.getKey
                        Exit Sub
                    Else
                        e.Graphics.FillRectangle(Brushes.Beige, New RectangleF(e.Bounds.X, e.Bounds.Y, CInt(e.Bounds.Width / 2), e.Bounds.Height))
                    End If
                End If
                Dim lSelectBrush As SolidBrush
                If Not (e.State And System.Windows.Forms.DrawItemState.Selected) = System.Windows.Forms.DrawItemState.None AndAlso (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) = System.Windows.Forms.DrawItemState.None Then
                    lSelectBrush = New SolidBrush(SystemColors.ActiveCaption)
                Else
                    If (e.State And System.Windows.Forms.DrawItemState.ComboBoxEdit) = System.Windows.Forms.DrawItemState.None AndAlso TypeOf (lIBexCBItemKeyText) Is IBExCBItemColor AndAlso Not CType(lIBexCBItemKeyText, IBExCBItemColor).BackColor.Equals(Color.Empty) Then
                        lSelectBrush = New SolidBrush(CType(lIBexCBItemKeyText, IBExCBItemColor).BackColor)
                    Else
                        lSelectBrush = New SolidBrush(e.BackColor)
                    End If
                End If
                e.Graphics.FillRectangle(lSelectBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))
                Dim lEmptySize As New SizeF(0, 0)
                Dim mysize As SizeF = lEmptySize


                ' TwoColumn draws the display text on the left and, right of a gray divider at
                ' SplitWidth, the display key; an empty part draws SelectedText instead. Example:
                ' DropDownWidth 200 with no split set puts the divider at X+100 and the key at
                ' X+102.
                Select Case KeyValueMode
                    Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.TwoColumn
                        If Not lIBexCBItemKeyText.getDisplayText = String.Empty Then
                            If smDebug Then DebugOut("Str#1           !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText)
                            e.Graphics.DrawString(lIBexCBItemKeyText.getDisplayText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        Else
                            If smDebug Then DebugOut("Str#2(selected) !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText & ":" & SelectedText)
                            e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)

                        End If
                        If Not lIBexCBItemKeyText.getDisplayKey = String.Empty Then
                            e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y + Me.ItemHeight)
                            If smDebug Then DebugOut("Str#3(dispkey) !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText & ":" & lIBexCBItemKeyText.getDisplayKey)
                            e.Graphics.DrawString(lIBexCBItemKeyText.getDisplayKey, e.Font, lForeBrush, New RectangleF(e.Bounds.X + SplitWidth + 2 + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        Else
                            e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, 0, e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, Me.ItemHeight)
                            If smDebug Then DebugOut("Str#4(Sel    ) !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText & ":" & SelectedText)
                            e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + SplitWidth + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        End If
                    Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly
                        Dim s As String
                        s = lIBexCBItemKeyText.getKey
                        ' A key equal to "%NV%" is replaced by the display text; an empty result
                        ' draws SelectedText.
                        If s = "%NV%" Then
                            s = lIBexCBItemKeyText.getDisplayText
                        End If
                        If smDebug Then DebugOut("Str#5 getkey  ) !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText & ":" & lIBexCBItemKeyText.getKey)
                        If Not s = String.Empty Then
                            e.Graphics.DrawString(s, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        Else
                            e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        End If
                    Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyValue
                        Dim s As String
                        ' KeyValue combines display key and display text through
                        ' BExTextServices.DisplayText.
                        s = BExTextServices.DisplayText(lIBexCBItemKeyText.getDisplayKey, lIBexCBItemKeyText.getDisplayText)
                        If smDebug Then DebugOut("Str#6 disptext ) !" & lIBexCBItemKeyText.getKey & "-" & lIBexCBItemKeyText.getText & ":" & lIBexCBItemKeyText.getDisplayText & ":" & s)
                        If Not s = String.Empty Then
                            e.Graphics.DrawString(s, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        Else
                            e.Graphics.DrawString(SelectedText, e.Font, lForeBrush, New RectangleF(e.Bounds.X + size2.Width * placementcounter + mysize.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                        End If
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Shared format with LineLimit, so only whole lines that fit the item rectangle are drawn.
    ''' </summary>
    Shared sStringFormat As System.Drawing.StringFormat = New sds(System.Drawing.StringFormatFlags.LineLimit)
    Private Property SplitWidth() As Integer
        Get
            ' Without an explicit width, the split is half the dropdown width, using integer
            ' division.
            If mSplitWidth = -1 Then Return Me.DropDownWidth \ 2
            Return mSplitWidth
        End Get
        Set(ByVal Value As Integer)
            mSplitWidth = Value
        End Set
    End Property
    ''' <summary>
    ''' Every list item is sized 2 pixels smaller than the control. Example: a control 21 high and
    ''' 120 wide gives items 19 by 118.
    ''' </summary>
    Private Sub MyItemMeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles Me.MeasureItem
        e.ItemHeight = Height - 2
        e.ItemWidth = Width - 2
    End Sub
    Private Property KeyValueMode() As BExBCTwoColumnDropDown.EnumDDKeyValueMode
        Get
            Return mDDKeyValueMode
        End Get
        Set(ByVal Value As BExBCTwoColumnDropDown.EnumDDKeyValueMode)
            mDDKeyValueMode = Value
        End Set
    End Property
#End Region
#Region "hideiface"
    ''' <summary>
    ''' The key is the current text. Setting it goes through SetKey, which selects a matching item
    ''' or otherwise just sets the text.
    ''' </summary>
    Public Property Key() As String
        Get
            Return MyBaseText
        End Get
        Set(ByVal Value As String)
            SetKey(Value)
        End Set
    End Property
    ''' <summary>
    ''' Inside this class, Text reads and writes through the MyBaseText mirror, so assignments made
    ''' before Attach are kept in mMyBaseText.
    ''' </summary>
    Private Shadows Property Text() As String
        Get
            Return MyBaseText
        End Get
        Set(ByVal Value As String)
            MyBaseText = Value
        End Set
    End Property
    ''' <summary>
    ''' Delegates with both flags True; SetKeyValueInternal does not consult them.
    ''' </summary>
    Public Sub xxSetKeyValue(ByVal iKey As String, ByVal iValue As String)
        SetKeyValueInternal(iKey, iValue, True, True)
    End Sub

    ''' <summary>
    ''' Looks for the key among Items, matching the key of an IBExCBItemKeyText or an equal string,
    ''' and selects the first match. In DropDownList a missing key is added as a new BExKeyValue
    ''' carrying iValue. Other styles just put the key into the text.
    ''' </summary>
    Private Sub SetKeyValueInternal(ByVal iKey As String, ByVal iValue As String, ByVal iValueValid As Boolean, ByVal iAdding As Boolean)
        If DropDownStyle = ComboBoxStyle.DropDownList Then
            Dim lCounter As Integer = 0
            For Each item As Object In Items
                If TypeOf item Is IBExCBItemKeyText Then
                    If CType(item, IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                ElseIf TypeOf item Is String Then
                    If CType(item, String) = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                End If
                lCounter += 1
            Next
            DataSourceAdd(New BExKeyValue(iKey, iValue, True))
        Else
            Dim lCounter As Integer = 0
            For Each item As Object In Items
                If TypeOf item Is IBExCBItemKeyText Then
                    If CType(item, IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                ElseIf TypeOf item Is String Then
                    If CType(item, String) = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                End If
                lCounter += 1
            Next
            Text = iKey
        End If
    End Sub
    ''' <summary>
    ''' Like SetKeyValueInternal, but a missing key in DropDownList is added with the fixed value
    ''' "xv". In other styles a string match also writes the key to the text. Example: items "A","B"
    ''' in DropDown with SetKey("B") select index 1 and set the text to "B".
    ''' </summary>
    Public Sub SetKey(ByVal iKey As String)
        If DropDownStyle = ComboBoxStyle.DropDownList Then
            Dim lCounter As Integer = 0
            For Each item As Object In Items
                If TypeOf item Is IBExCBItemKeyText Then
                    If CType(item, IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                ElseIf TypeOf item Is String Then
                    If CType(item, String) = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                End If
                lCounter += 1
            Next
            DataSourceAdd(New BExKeyValue(iKey, "xv", True))
        Else
            Dim lCounter As Integer = 0
            For Each item As Object In Items
                If TypeOf item Is IBExCBItemKeyText Then
                    If CType(item, IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Exit Sub
                    End If
                ElseIf TypeOf item Is String Then
                    If CType(item, String) = iKey Then
                        MyBaseSelectedIndex = lCounter
                        Text = iKey
                        Exit Sub
                    End If
                End If
                lCounter += 1
            Next

            Text = iKey
        End If
    End Sub
    ''' <summary>
    ''' With a history, the entry goes into the history and its position is looked up by key.
    ''' Without one it is appended to oDatasource, and without any data source it goes straight into
    ''' Items. The list is then rebuilt (unless it went into Items), and a found index is selected.
    ''' The return value is always 0.
    ''' </summary>
    Private Function DataSourceAdd(ByVal iBEXKeyValue As IBExCBItemKeyText) As Integer
        Dim lresult As Integer = 0
        Dim lIndex As Integer
        If Not oDatasource Is Nothing Then
            If Not mHistory Is Nothing Then
                mHistory.AddToHistory(iBEXKeyValue)
                lIndex = GetIndexForKey(iBEXKeyValue.getKey)
            Else
                lIndex = oDatasource.Add(iBEXKeyValue)
            End If
            ReSetProperDataSource()
        Else
            lIndex = Items.Add(iBEXKeyValue)
        End If
        If Not lIndex = -1 Then MyBaseSelectedIndex = lIndex
        Return lresult
    End Function
    ''' <summary>
    ''' Counts positions in the MyBaseDatasource mirror, not in oDatasource, and returns the first
    ''' index whose key or string equals iKey. It returns -1 when nothing matches or no mirror is
    ''' set. An entry of another type triggers Trace.Fail but is still counted.
    ''' </summary>
    Private Function GetIndexForKey(ByVal iKey As String) As Integer
        Dim lIndex As Integer
        If Not MyBaseDatasource Is Nothing Then
            For Each lobj As Object In MyBaseDatasource
                If TypeOf lobj Is IBExCBItemKeyText Then
                    If CType(lobj, IBExCBItemKeyText).getKey = iKey Then
                        Return lIndex
                    End If
                ElseIf TypeOf lobj Is String Then
                    If CType(lobj, String) = iKey Then
                        Return lIndex
                    End If
                Else
                    Trace.Fail("Strange type in datasource")
                End If
                lIndex += 1
            Next
        Else
            Trace.Fail("Datasource not yet set")
        End If
        Return -1
    End Function
    ''' <summary>
    ''' Changing style keeps the key. From DropDownList the selected item's key is taken; from
    ''' DropDown the last valid text, if an item is selected or the list is empty, otherwise the
    ''' live text, and the history filter is reset. Example: DropDown showing "AB" with items and no
    ''' selection switches to Simple showing "AB". Leaving Simple has no saved key, so the text is
    ''' not restored.
    ''' </summary>
    Private Property DropDownStyle() As ComboBoxStyle
        Get
            Return MyBaseDropDownStyle
        End Get
        Set(ByVal Value As ComboBoxStyle)
            If Not Value = MyBaseDropDownStyle Then

                mAlteringDDStyle = True
                Dim lKey As String = Nothing
                Dim lKeyAvailable As Boolean = False
                If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not MyBaseSelectedItem Is Nothing Then
                    lKey = BExHistoryEnabledSet.getKey(MyBaseSelectedItem)
                    lKeyAvailable = True
                End If
                If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then
                    If SelectedIndex >= 0 OrElse Items.Count = 0 Then
                        lKey = mLastValidText
                        If smDebug Then DebugOut("Stylechange, got text lastvalid: " & lKey)
                    Else
                        lKey = MyBase.Text
                        If smDebug Then DebugOut("Stylechange, got text: " & lKey)
                    End If
                    lKeyAvailable = True
                    If Not mHistory Is Nothing Then
                        mHistory.Filter = ""
                        If smDebug Then DebugOut("DropDownStyle: Reset Filter ")
                    End If
                End If
                If smDebug Then DebugOut(" CHange DD 1" & MyBaseDropDownStyle.ToString & " ->" & Value.ToString & " : " & MyBaseText)
                MyBaseDropDownStyle = Value
                If smDebug Then DebugOut(" CHange DD 2" & MyBaseDropDownStyle.ToString & " ->" & Value.ToString & " : " & MyBaseText)
                ' Simple style needs no item list, so the key is written to the text and mirrors
                ' and the method ends here.
                If Value = ComboBoxStyle.Simple Then
                    If smDebug Then DebugOut("SET in Dropdown: " & lKey)
                    mLastValidText = lKey
                    mMyBaseText = lKey
                    MyBase.Text = lKey
                    mAlteringDDStyle = False
                    Exit Property
                End If
                ReSetProperDataSource()
                If lKeyAvailable Then
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then MyBaseText = lKey

                    ' In DropDownList the key is mapped back to its entry in the data source and
                    ' selected when found.
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not oDatasource Is Nothing Then
                        Dim lkeyobj As Object
                        lkeyobj = BExHistoryEnabledSet.IListGetKeyEntry(oDatasource, lKey)
                        If Not lkeyobj Is Nothing Then MyBaseSelectedItem = lkeyobj
                    End If
                End If
                If smDebug Then DebugOut(" CHange DD 3" & MyBaseDropDownStyle.ToString & " ->" & Value.ToString & " : " & MyBaseText)
                mAlteringDDStyle = False
            End If
        End Set
    End Property
    Private mAlteringDDStyle As Boolean = False
#End Region
#Region "events"

    ''' <summary>
    ''' Raised when the key differs from the last reported one, including keys set from the list or
    ''' by typing.
    ''' </summary>
    Public Event SelectedKeyChanged(ByVal eSender As Object, ByVal eArgs As EventArgs)
    ''' <summary>
    ''' Initial value for the last reported key; the first comparison differs unless the key is
    ''' exactly this string.
    ''' </summary>
    Private mLastKey As String = "-/--\-"
    ''' <summary>
    ''' Asserts that a data source exists, raises the event, then records the key so repeated calls
    ''' with the same key are filtered out.
    ''' </summary>
    Public Sub RaiseSelectedKeyChanged()
        Trace.Assert(isOperational())

        RaiseEvent SelectedKeyChanged(Me, New EventArgs)
        mLastKey = Key
    End Sub
    Public Sub RaiseSelectedKeyChangedIfDifferent()
        ' Skipped while suppressed, or when the key has not changed since the last event.
        If isEventSupressed() Then Exit Sub
        If Key = mLastKey Then Exit Sub
        RaiseSelectedKeyChanged()
    End Sub
    Private Function isEventSupressed() As Boolean
        ' Events pass only when not attaching, a data source exists and the change is not one made
        ' by this class itself.
        If Not mAttaching AndAlso isOperational() AndAlso Not mSetByMe Then
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Private view of the base DataSource as an IList, used by Attach, Detach and DrawItem.
    ''' </summary>
    Private Property DataSource() As System.Collections.IList
        Get
            Return CType(MyBase.DataSource, System.Collections.IList)
        End Get
        Set(ByVal Value As System.Collections.IList)
            MyBase.DataSource = Value
        End Set
    End Property
#End Region
#Region "Selchanges"
    Private Sub InnerCB_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SelectionChangeCommitted
        If smDebug Then DebugOut("SelChangeCommit: " & MyBaseText & "- " & (MyBaseSelectedItem IsNot Nothing).ToString)
        If smDebug Then DebugOut("Selchangecommited: ", MyBaseSelectedItem)
        If smDebug Then DebugOut("SelchangecommittedIndex: ", MyBaseSelectedIndex)

        'fixing text
        If MyBaseSelectedIndex >= 0 AndAlso MyBaseSelectedIndex < mHistory.Count Then
            mFilterOff = True
            If smDebug Then DebugOut("Commit SetFIlter Off" & mHistory.Filter)
            Dim lNewSel As Object = mHistory(MyBaseSelectedIndex)
            If smDebug Then DebugOut("TheOne: ", lNewSel)

            MyBaseSelectedItem = lNewSel
            MyBase.Text = CType(lNewSel, IBExCBItemKeyText).getKey
            RaiseSelectedKeyChangedIfDifferent()
        ElseIf MyBaseSelectedIndex >= 0 Then
            mFilterOff = True
            If smDebug Then DebugOut("Commit SetFilter Off(2) " & mHistory.Filter)

        End If
    End Sub
    ''' <summary>
    ''' True at start: the list is not filtered until a printable key press clears it.
    ''' </summary>
    Private mFilterOff As Boolean = True
#End Region
#Region "OwnerDraw"
    ''' <summary>
    ''' The first paint after mPainted was cleared marks the control painted, attaches it and
    ''' repaints before normal painting continues.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        If Not mPainted Then
            mPainted = True
            Attach()
            Me.Refresh()
        End If
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Same first-paint attach as OnPaint, since either paint step may come first.
    ''' </summary>
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
        If Not mPainted Then
            mPainted = True
            Attach()
            Me.Refresh()
        End If
        MyBase.OnPaintBackground(pevent)
    End Sub
#End Region

#Region "timerstuff"
    ''' <summary>
    ''' One-shot: stops at once, switches to Simple through the shadowed setter, which keeps the key
    ''' and resets the filter, then clears mLeaving and drops the timer reference.
    ''' </summary>
    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles mTimer.Tick
        mTimer.Stop()
        If smDebug Then DebugOut("TIMER STOP SIMPLE START")
        DropDownStyle = ComboBoxStyle.Simple
        If smDebug Then DebugOut("TIMER STOP")

        mLeaving = False
        mTimer = Nothing
    End Sub
#End Region
    ''' <summary>
    ''' Maximum number of history entries and of dropdown rows.
    ''' </summary>
    Const cHistoryLength As Integer = 10
    ''' <summary>
    ''' False until the first accepted key press; once set, it stays on.
    ''' </summary>
    Dim mHistoryUseFilter As Boolean = False
    ''' <summary>
    ''' Initial means state lives in the mirror fields; Attached means the MyBase* properties go to
    ''' the real control.
    ''' </summary>
    Private Enum EnumMode
        Initial
        Attached
    End Enum
    Private mGUID As String
    ''' <summary>
    ''' mLeaving is set by Leave and consumed by the next Enter. mEnterCount counts Enter events for
    ''' the every-fourth reset.
    ''' </summary>
    Dim mLeaving As Boolean = False
    Dim mEnterCount As Integer = 0
    Enum BExBCTextBoxValidationMode
        Strict
        Warn
        Convert
    End Enum
    ''' <summary>
    ''' Raised while the data source is swapped so OnTextChanged only logs the resulting text
    ''' changes.
    ''' </summary>
    Protected oDataSourceSetByMe As Boolean = False
    ''' <summary>
    ''' The list the items are built from; in this class it is only ever the history set.
    ''' </summary>
    Dim oDatasource As System.Collections.IList
    Dim mMyBaseMode As EnumMode = EnumMode.Initial
    Dim mMyBaseDatasource As System.Collections.IList
    Dim mMyBaseItems As System.Collections.IList
    ''' <summary>
    ''' Shared across all instances and False by default, which skips every debug call.
    ''' </summary>
    Shared smDebug As Boolean = False
End Class
End Namespace
