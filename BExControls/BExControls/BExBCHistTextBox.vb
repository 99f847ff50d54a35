Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace BExControls
Public Class BExBCHistTextBox
    Inherits ComboBox
    Implements IBExBCRegSetGet, IBExBCHighlightControl

    ''''''''''''''''''''''''''''''''''' '
    '{BExControl}
    '
    '<description>
    'TextBox control with additional features.
    '
    'Button features:
    '	# unicode charlist with wild card support
    '</description>
    ''''''''''''''''''''''''''''''''''' '

    Public Enum BExBCTextBoxValidationMode
        Strict 'invalid characters result in error
        Warn 'invalid characters will be removed and event fired
        Convert 'invalid characters will be removed, no event (default)
    End Enum

    Public Enum HistoryMode
        History = 1
        RegistryList = 2
    End Enum
    Public Event Changed()
    Public Event KeyDown_DEPREC(ByRef KeyCode As Integer, ByRef Shift As Integer)
    Public Event KeyPress_DEPREC(ByRef KeyAscii As Integer)

    Private mIsInitializing As Boolean = True
    ''' <summary>
    ''' Adding Properties to support Registry 
    ''' </summary>
    Public mRegKeyAppKey As String = ""
    Private mRegKeyValueKey As String = "" 'name of the variable
    ' RegMode is a Bitset that specifies reading and/or writing of the values -> different is the direction (contol>Reg)
    Private mRegInit As Boolean = False
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet

    Private mValidChars As String

    Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode
    Public RegExChar As String
    Public RegExString As String
    Private mLastValidText As String
    Private mLastValidSelectionStart As Integer

    Public Sub New()
        mIsInitializing = False
    End Sub

    ' kept in order to avoid MustOverride
    Protected Sub InitHistory()

    End Sub

    'Substitute-----------------------------------------------------------------------
    Public Sub HistoryInit()
        Items.Clear()
        ' Clearing first makes the dropdown hold only the stored history, in registry order.
        HistoryMergeFromRegistry()

    End Sub

    Private Function SectionID() As String
        ' a suitable id to group the entries in their section
        ' History is kept per value key and per user. Value key "Query" and user "U1" give the
        ' section "EDIT_HISTORY:Query:U1".
        Return "EDIT_HISTORY:" & RegKeyValueKey & ":" & oUserID
    End Function

    'Substitute-----------------------------------------------------------------------
    Public Sub MarkText()
        SelectionStart = 0
        SelectionLength = Len(Text)
    End Sub

    'Exceptional-----------------------------------------------------------------------
    Public Sub Clear()
        Items.Clear()
        ' Setting Text raises OnTextChanged, so once the registry has been read, the empty text is
        ' also written to it. Stored history is untouched.
        Text = ""
    End Sub

    'Substitute-----------------------------------------------------------------------
    Protected Sub SaveToHistory()
        ''''''''''''''''''''''''''''''''''' '
        ' this used to be triggered from OnChange event.
        ' DAMN the control needs to be user friendly
        ' and be able to cope with non conformant settings

        HistorySaveToHistory()
    End Sub

    'Substitute-----------------------------------------------------------------------
    Public Sub HistorySaveToHistory()
        ' add the current text to the list of items
        ' remove any duplicates
        ' clear the entire section from the registry.
        ' save the new list to the registry.

        Dim iCounter As Integer
        Dim iSectionID As String

        iSectionID = SectionID()

        'first the new inserted text needs to be removed as part of the history
        Items.Insert(0, Text)
        SelectedIndex = 0

        ' Only the first older copy of the text is removed. The search starts at index 1 because
        ' index 0 is the entry just inserted.
        For iCounter = 2 To Items.Count
            If GetItemString(Me, iCounter - 1) = Text Then
                Items.RemoveAt(iCounter - 1)
                Exit For
            End If
        Next

        ' At most one item is trimmed per save. With HistoryLength 15 and 15 distinct items, a new
        ' text makes 16, and the last, oldest item goes.
        If Items.Count > oHistoryLength Then
            Items.RemoveAt(Items.Count - 1)
        End If

        'start with deleting everything in the dropdownlist
        ' delete this section covered by error handler
        ' because the entry may not exist
        On Error Resume Next
        DeleteSetting(RegKeyAppKey, iSectionID)

        'save the new list of items
        For iCounter = 1 To Items.Count
            ' Values are named "1" to "n" in list order, so "1" holds the most recent text.
            SaveSetting(RegKeyAppKey, iSectionID, iCounter, GetItemString(Me, iCounter - 1))
        Next
        ' again the error handler is to protect against deleting non-existing keys
        On Error GoTo 0
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the first item that starts with the current text, or 0 if
    ''' none. An empty text matches the first item.
    ''' </summary>
    Private Function FirstMatchIndex() As Integer
        ''''''''''''''''''''''''''''''''''' '
        'Shift the input position in the combo to the first matching 
        'item in the dropdown list
        Dim iLastItemIndex As Integer
        Dim iItem As String
        Dim iText As String
        Dim iTextLen As Integer

        For iLastItemIndex = 1 To Items.Count
            iText = Text
            iItem = GetItemString(Me, iLastItemIndex - 1)

            iTextLen = Len(iText)

            If iTextLen <= Len(iItem) Then
                If Strings.Left(iItem, iTextLen) = iText Then
                    FirstMatchIndex = iLastItemIndex
                    Exit For
                End If
            End If
        Next
    End Function

    'Substitute-----------------------------------------------------------------------
    Public Sub setFocus()

        MyBase.Focus()

    End Sub

    'Substitute-----------------------------------------------------------------------
    Shadows Property BorderStyle() As BorderStyle
        Get
        End Get
        Set(ByVal Value As BorderStyle)
        End Set
    End Property

#Region "Properties"

    Enum EnumHistorySortOrder
        Ascending = 1
        Descending = 2
        RecentTop = 3
        AlphaNumericDesacending = Descending
        SortedByAging = RecentTop
        InMemoryLast = RecentTop
    End Enum

    Enum EnumHistoryRegistryMergeOrder
        Blended = 1
        Top = 2
        Bottom = 3
        InMemoryLast = Top
        MergeJustOrderedByAging = Blended
        RegistryLCRM = Blended
    End Enum

    Enum EnumHistoryAutoFilter
        Off = 0
        FilterOnDropDown = 1 'filter the dopdown table according to the current edit field entry
        DropdownDuringEdit = 2
        None = Off
        Begin = FilterOnDropDown
        [Char] = DropdownDuringEdit
    End Enum

    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property
    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get
        Set(ByVal Value As String)

            mRegKeyValueKey = Value
        End Set
    End Property

    Public Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property

    'Geeter only-----------------------------------------------------------------------
    Public Sub RegGetValue(ByVal iRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
        Me.RegKeyAppKey = iRegKeyAppKey
        Me.RegKeyValueKey = iRegKeyValue
        Me.RegMode = iRegMode
        RegGetValue()
    End Sub
    Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        ' The flag is set before the read, so assigning Text below already passes the RegSetValue
        ' guard, and the value just read is written straight back unless RegMode is ModeGet.
        mRegInit = True
        If Not RegMode = BExControlsConst.EnumRegMode.ModeSet Then
            If Not RegKeyAppKey Is Nothing Then
                If RegKeyAppKey.Length > 0 Then
                    Text = BExRegistryServices.RegistryGet(RegKeyAppKey, RegKeyValueKey, Text)
                End If
            End If
        End If
    End Sub
    Public Property InitReg() As String
        Get
            Return Text
        End Get
        Set(ByVal Value As String)
            ' Assigning any value only triggers a registry read and discards the value. Reading
            ' returns the current Text.
            RegGetValue()
        End Set
    End Property
    Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        ' Nothing is written until RegGetValue has run once, so text set while the form is being
        ' built cannot overwrite the stored value.
        If mRegInit Then
            If Not RegKeyAppKey Is Nothing Then
                If RegKeyAppKey.Length > 0 Then
                    If Not RegMode = BExControlsConst.EnumRegMode.ModeGet Then
                        BExRegistryServices.RegistrySet(RegKeyAppKey, RegKeyValueKey, Me.Text)
                    End If
                End If
            End If
        End If
    End Sub


    Public Property RestrictionMode() As IBExBCRestriction.BExBCRestrictionMode
        Get
            Return oRestrictionMode
        End Get
        Set(ByVal Value As IBExBCRestriction.BExBCRestrictionMode)
            oRestrictionMode = Value
            Select Case Value
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    ' This mode and Uppercase_09AZ share one list. The ban on a leading digit or
                    ' underscore is applied in OnTextChanged.
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case IBExBCRestriction.BExBCRestrictionMode.Digits
                    mValidChars = "0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.Number
                    mValidChars = "-.0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.HexNumber
                    mValidChars = "ABCDEF0123456789"
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case IBExBCRestriction.BExBCRestrictionMode.None
                    mValidChars = ""
                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                ' Lowercase has no assignment of its own and keeps the previous Charlist.
                ' lowercaseAZ uses the uppercase letters, which still admits lowercase keys
                ' because OnKeyPress checks both cases.
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/?*"
                ' Modes not listed, such as Uppercase, keep the current Charlist.
                Case Else
            End Select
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

    Dim mReEntry As Boolean = False

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        If mReEntry Then
            Exit Sub
        End If

        Dim checkedText As String = Text
        Select Case RestrictionMode
            Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                If Text.Length > 0 Then
                    ' A leading digit or underscore reverts to the last accepted text and caret.
                    ' The uppercase step below then runs on the reverted text.
                    If Char.IsDigit(Text.Chars(0)) Or Text.Chars(0) = "_"c Then
                        ' Assigning Text raises OnTextChanged again. The flag makes that nested
                        ' call return at once, so the registry write and Changed happen only once,
                        ' for the final text.
                        mReEntry = True
                        Text = mLastValidText 'need to define a last valid.
                        mReEntry = False
                        SelectionStart = mLastValidSelectionStart
                    End If
                    Dim aTextUpper As String = Text.ToUpper
                    If Not (Text = aTextUpper) Then
                        ' The caret is saved first because assigning Text moves it. After typing
                        ' "abc" with the caret at 3, the text becomes "ABC" and the caret is put
                        ' back at 3.
                        mLastValidSelectionStart = SelectionStart
                        mReEntry = True
                        Text = Text.ToUpper
                        mReEntry = False
                        SelectionStart = mLastValidSelectionStart
                    End If
                End If
            Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ, IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ, _
                        IBExBCRestriction.BExBCRestrictionMode.Uppercase, IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH, _
                        IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                If Text.Length > 0 Then
                    Dim aTextUpper As String = Text.ToUpper
                    If Not (Text = aTextUpper) Then
                        mLastValidSelectionStart = SelectionStart
                        mReEntry = True
                        Text = aTextUpper
                        mReEntry = False
                        SelectionStart = mLastValidSelectionStart
                    End If
                End If
            Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ, IBExBCRestriction.BExBCRestrictionMode.Lowercase
                If Text.Length > 0 Then
                    Dim aTextLower As String = Text.ToLower
                    If Not (Text = aTextLower) Then
                        mLastValidSelectionStart = SelectionStart
                        mReEntry = True
                        Text = aTextLower
                        mReEntry = False
                        SelectionStart = mLastValidSelectionStart
                    End If
                End If
        End Select

        ' Every accepted edit is written to the registry before the base event and Changed fire,
        ' so handlers already see the stored value.
        RegSetValue()
        mLastValidText = Text
        mLastValidSelectionStart = SelectionStart
        MyBase.OnTextChanged(e)
        RaiseEvent Changed()
    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim String_prohibited As Boolean
        Dim Control_code As Boolean
        ' Control characters such as backspace and Ctrl+V always pass, so pasted text is not
        ' checked against the character list.
        If Char.IsControl(e.KeyChar) Then
            e.Handled = False
        Else
            If Not (mValidChars Is Nothing) Then
                ' An empty list, as set for None, switches character filtering off.
                If mValidChars.Length > 0 Then
                    String_prohibited = Not (mValidChars.IndexOf(e.KeyChar) <> (-1))
                    ' A key is blocked only if neither the character nor its upper or lower case
                    ' form is in the list. With HexNumber, "a" gets through and stays lowercase,
                    ' because HexNumber has no case rule in OnTextChanged.
                    Control_code = Not (mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) <> (-1) OrElse mValidChars.IndexOf(Char.ToLower(e.KeyChar)) <> (-1))
                    If (String_prohibited And Control_code) Then
                        e.Handled = True
                    End If
                End If
            End If
        End If
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        oManualInput = ((KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 127))

        ' Handlers receive KeyAscii by reference, and setting it to 0 cancels the key. Any other
        ' change does not alter e.KeyChar.
        RaiseEvent KeyPress_DEPREC(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
        MyBase.OnKeyPress(e)
    End Sub

#Region "History"
    Protected oEditID As String
    Private Property EditID() As String
        Get
            EditID = oEditID
        End Get
        Set(ByVal Value As String)
            oEditID = Value
        End Set
    End Property

    Protected oUserID As String
    Private Property UserID() As String
        Get
            UserID = oUserID
        End Get
        Set(ByVal Value As String)
            oUserID = Value
        End Set
    End Property

    Protected oManualInput As Boolean
    Protected oHistoryAutoFilter As EnumHistoryAutoFilter = EnumHistoryAutoFilter.Off
    ' mitigates problem of large or variable ComboBoxes
    Protected Const DefaultHistoryLength As Integer = 15
    Protected oHistoryLength As Integer = DefaultHistoryLength
    Private oHistoryAging As TimeSpan

    Public Property HistoryLength() As Integer
        Get
            HistoryLength = oHistoryLength
        End Get
        Set(ByVal Value As Integer)
            ' Zero or negative values are ignored, and the previous length, 15 by default, is
            ' kept.
            If Value > 0 Then
                'If value is less than the zero do not allow it
                oHistoryLength = Value
            End If

            'If value is not valid continue without any thing
        End Set
    End Property

    Public Property HistoryAutoFilter() As EnumHistoryAutoFilter
        Get
            Return oHistoryAutoFilter
        End Get
        Set(ByVal Value As EnumHistoryAutoFilter)
            oHistoryAutoFilter = Value
        End Set
    End Property

    Public Property HistoryAging() As TimeSpan
        Get
            Return oHistoryAging
        End Get
        Set(ByVal Value As TimeSpan)
            oHistoryAging = Value
        End Set
    End Property

#Region "new code"
    Protected mMergedFromRegistry As Boolean = False
    Protected oHistorySortOrder As EnumHistorySortOrder = EnumHistorySortOrder.RecentTop
    Protected oHistoryRegistryMergeOrder As EnumHistoryRegistryMergeOrder = EnumHistoryRegistryMergeOrder.Top

    Public Sub HistoryMergeFromRegistry()
        ' Merge the Items from the Registry into the current List
        Dim iCounter As Integer
        Dim iSectionID As String
        ' the new entries won't be put at the end for sorted controls.

        'Exit if control is meaningless
        ' being meaningful means having a bound registry key.
        If Len(RegKeyAppKey) = 0 Then Exit Sub
        iSectionID = SectionID()

        Dim SettingList(,) As String
        SettingList = HistorySettings.InSaveOrder(GetAllSettings(RegKeyAppKey, iSectionID))

        'no history (no entries)
        If IsNothing(SettingList) Then Exit Sub

        'can be improved to check for existance of items in the combo box
        'since only new items need to be added.
        Dim lastKey As String
        Dim lastValue As String
        For iCounter = 0 To UBound(SettingList)
            ' The limit counts registry rows, not added items, so rows skipped as duplicates still
            ' use up places. New rows are appended after any existing items.
            If iCounter < oHistoryLength Then
                lastKey = SettingList(iCounter, 0)
                lastValue = SettingList(iCounter, 1)
                If Not Me.Items.Contains(lastValue) Then
                    Me.Items.Add(lastValue)
                End If
            End If
        Next iCounter
    End Sub

    Public Sub HistorySaveCurrentValueInHistory()
        ' add the current text to the list of items
        ' remove any duplicates
        ' clear the entire section from the registry.
        ' save the new list to the registry.

        Dim iCounter As Integer
        Dim iSectionID As String

        iSectionID = SectionID()

        'first the new inserted text needs to be removed as part of the history
        Me.Items.Insert(0, Me.Text)
        Me.SelectedIndex = 0

        For iCounter = 2 To Items.Count
            If GetItemString(Me, iCounter - 1) = Me.Text Then
                Me.Items.RemoveAt(iCounter - 1)
                Exit For
            End If
        Next

        If Items.Count > oHistoryLength Then
            Items.RemoveAt(Items.Count - 1)
        End If

        'save the new list of items
        If Not RegKeyAppKey Is Nothing Then
            ' The items above have already changed, so with an empty value key the new order stays
            ' in the dropdown only and is not saved.
            If RegKeyValueKey = "" Then
                Exit Sub
            End If

            Try
                ' The whole section is removed first so that higher-numbered values from a longer
                ' earlier list do not survive. With 15 stored values and 10 items, values 11 to 15
                ' would otherwise remain.
                ClearHistory()

                For iCounter = 1 To Items.Count
                    SaveSetting(RegKeyAppKey, iSectionID, CStr(iCounter), GetItemString(Me, iCounter - 1))
                Next
            Catch ex As Exception
                BExTrace.WriteException("$ Clear/Save", ex)
            End Try
        End If
    End Sub


    Public Property HistorySortOrder() As EnumHistorySortOrder
        Get
            Return EnumHistorySortOrder.RecentTop
        End Get
        Set(ByVal Value As EnumHistorySortOrder)
            oHistorySortOrder = Value
        End Set
    End Property

    Public Property HistoryRegistryMergeOrder() As EnumHistoryRegistryMergeOrder
        Get
            Return oHistoryRegistryMergeOrder
        End Get
        Set(ByVal Value As EnumHistoryRegistryMergeOrder)
            oHistoryRegistryMergeOrder = Value
        End Set
    End Property


    Public Sub ClearHistory(Optional ByVal iRemovingEntries As Boolean = False)
        If RegKeyAppKey Is Nothing Then
            Exit Sub
        End If
        If RegKeyAppKey = "" Then
            Exit Sub
        End If

        ' we may want to consider removing the entries from the 
        ' combobox if they are already displayed in the dropdown but are removed
        ' from the registry. Otherwise, we would consider saving the Items 
        ' again to the registry, just to restore the previous state.
        ' Maybe there should be a "DisplayHistory" and a "DisplayHistoryHistory" option
        If iRemovingEntries Then
            ClearRegistryEntriesFromDropdown()
        End If

        Try
            DeleteSetting(RegKeyAppKey, SectionID)
        Catch e As ArgumentException
            BExTrace.WriteException("$ NoError: Delete Key not found " & RegKeyAppKey & " " & SectionID, e)
            'nothing to remove
        End Try
    End Sub

    Protected Sub ClearRegistryEntriesFromDropdown()
    End Sub
    Protected Overrides Sub RefreshItem(ByVal index As Integer)
    End Sub

    Protected Overrides Sub SetItemsCore(ByVal items As System.Collections.IList)

    End Sub

#End Region
#End Region

#Region "IBHighlight"
    Private mGUID As String

    Shadows Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        ' The id is created once per instance and reused, so every highlight of this control uses
        ' the same id.
        If String.IsNullOrEmpty(mGUID) Then
            mGUID = BExGUID.GetGuid25
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub
#End Region
End Class
End Namespace
