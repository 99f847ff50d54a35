Imports System.ComponentModel
Imports System.Reflection
Namespace BExControls
' This class is used as a small dropdown within its parents bounds
' and is meant as a replacement for the inner combobox of the BExCombobox2Column
' If positioned at the very edges of its parents, it can even
' look like its inner combobox is sized differently.

Public Class BExBCHistoryTextBox2
    Inherits Syncfusion.Windows.Forms.Tools.ComboBoxAutoComplete
    Implements IBExBCRegSetGet
    Implements IBExBCRestriction

    Implements IBExBCHighlightControl

    Public Enum BExBCTextBoxValidationMode
        Strict
        Warn
        Convert
    End Enum

    ''' <summary>
    ''' Event raised either (JIT) when the getter's value is changed or explicitly 
    ''' via RaiseSelectedKeyChanged. If getter's value is unchanged when index
    ''' is changed, event is not raised, therefore on changing the selection back
    ''' to the first selection, the selected key changed event will be raised a second
    ''' time even though the actual property has not really changed meanwhile.
    ''' </summary>
    ''' <param name="eSender">The instance of the object raising the event</param>
    ''' <param name="eArgs">Empty args, used purely for distinguishing variants</param>
    ''' <remarks></remarks>
    Public Event SelectedKeyChanged(ByVal eSender As Object, ByVal eArgs As EventArgs)
    ''' <summary>
    ''' Used both as the drop-down row limit and as the history length, so the list shows at most as
    ''' many rows as the history keeps.
    ''' </summary>
    Const cHistoryLength As Integer = 10

    Public Sub New()
        ' Property changes between BeginInit and EndInit are applied as one batch.
        CType(AutoCompleteControl, ISupportInitialize).BeginInit()
        MyBase.MaxDropDownItems = cHistoryLength
        Me.DrawMode = DrawMode.Normal
        AutoCompleteControl.AccessibleDescription = Nothing
        AutoCompleteControl.AccessibleName = Nothing
        AutoCompleteControl.AccessibleRole = AccessibleRole.None
        AutoCompleteControl.AdjustHeightToItemCount = True
        ' Entries are added explicitly through AddHistoryItem. History is loaded through the
        ' history object, not the control's own serialisation.
        AutoCompleteControl.AutoAddItem = False
        AutoCompleteControl.AutoSerialize = False
        ' Replaced with a per-setting name in SetHistoryOn.
        AutoCompleteControl.CategoryName = "AAA"
        AutoCompleteControl.ChangeDataManagerPosition = True
        AutoCompleteControl.OverrideCombo = True
        AutoCompleteControl.ParentForm = Me
        AutoCompleteControl.PreferredHeight = 200
        AllowNewText = True
        CType(AutoCompleteControl, ISupportInitialize).EndInit()
    End Sub

    Public mRegKeyAppKey As String = ""

    Public Property RegKeyAppKey() As String Implements IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    Private mRegKeyValueKey As String = ""

    Public Property RegKeyValueKey() As String Implements IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property

    ' Indicates if this class is initialized with registry
    ' information; the control cannot be discreetly initialized
    ' with the registry, so we use this flag to set a flag, so
    ' we can avoid unnecessary calls
    Private mRegInit As Boolean = False

    '
    ' Registry functions
    '
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.None

    Public Property RegMode() As BExControlsConst.EnumRegMode Implements IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores the keys and the mode, then reads immediately.
    ''' </summary>
    Public Sub RegGetValue(ByVal imRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeRW) Implements IBExBCRegSetGet.RegGetValue
        mRegKeyAppKey = imRegKeyAppKey
        mRegKeyValueKey = iRegKeyValue
        Me.RegMode = iRegMode
        RegGetValue()
    End Sub

    ''' <summary>
    ''' Reads in every mode except ModeWriteOnly, including None, which RegSetValue treats as no
    ''' access. A missing or empty application key skips the registry.
    ''' </summary>
    Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
        mRegInit = True
        If Me.RegMode <> BExControlsConst.EnumRegMode.ModeWriteOnly Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                Me.Text = BExRegistryServices.RegistryGet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Writes in every mode except None and ModeReadOnly. A missing or empty application key skips
    ''' the registry.
    ''' </summary>
    Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
        mRegInit = True
        If Me.RegMode <> BExControlsConst.EnumRegMode.None AndAlso Me.RegMode <> BExControlsConst.EnumRegMode.ModeReadOnly Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Me.Text)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The assigned value is ignored; any assignment only triggers a registry read into Text.
    ''' </summary>
    Public Property InitReg() As String
        Get
            Return Me.Text
        End Get
        Set(ByVal Value As String)
            RegGetValue()
        End Set
    End Property


    Private mValidChars As String
    Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode

    Public Property RestrictionMode() As IBExBCRestriction.BExBCRestrictionMode Implements IBExBCRestriction.RestrictionMode
        Get
            Return oRestrictionMode
        End Get

        Set(ByVal Value As IBExBCRestriction.BExBCRestrictionMode)
            ' The mode is stored before the valid characters are recomputed from the new mode and
            ' the previous list.
            oRestrictionMode = Value
            mValidChars = BExBCRestriction.ValidChars(Me, Value, mValidChars)
        End Set
    End Property

    Private Property Charlist() As String
        Get
            Charlist = mValidChars
        End Get
        Set(ByVal Value As String)
            mValidChars = Value
        End Set
    End Property

    Private RegExChar As String
    Private RegExString As String

    Private Function CleanseStr(ByVal iStr As String) As String
        Return BExBCRestriction.CleanseStr(iStr, Me.RestrictionMode, mValidChars)
    End Function

    ''' <summary>
    ''' This changes the control content, even though changes are disabled
    ''' </summary>
    ''' <param name="iText"></param>
    ''' <remarks></remarks>
    Sub SetTextForced(ByVal iText As String)
        ' Restores the caller's previous flag rather than clearing it, so nested internal updates
        ' keep events suppressed.
        Dim lOldValue As Boolean = mSetByMe
        mSetByMe = True

        MyBase.Text = iText

        mSetByMe = lOldValue
    End Sub

    Dim mLastValidText As String
    Dim mLastValidSelectionStart As Integer
    Private mSetByMe As Boolean = False

    ''' <summary>
    ''' Removes characters the restriction mode disallows while keeping the caret where the user was
    ''' typing. The head up to the caret and the tail after it are cleansed separately, so the caret
    ''' moves left by exactly the characters dropped from the head. Example: text "ab#c" with the
    ''' caret at 3, where CleanseStr drops "#": head "ab#" becomes "ab" and tail "c" stays, giving
    ''' "abc" with the caret at 2.
    ''' </summary>
    Private Sub FixText()
        Dim lStr As String
        Dim lCleansedStr As String
        Dim lBetterSelStart As Integer
        Dim lBetterStr As String
        Dim lSelLength As Integer
        Dim lSelStart As Integer

        lStr = Me.Text()
        Dim lLen As Integer = lStr.Length

        lSelStart = Me.SelectionStart
        lSelLength = Me.SelectionLength

        ' Clamping keeps both Substring calls in range when the reported selection reaches past
        ' the end of the text.
        lSelStart = Math.Min(lSelStart, lLen)
        lSelLength = Math.Min(lLen - lSelStart, lSelLength)

        lBetterSelStart = lSelStart

        ' check for empty str:
        If lStr = String.Empty Then Exit Sub

        If lSelStart > 0 Then
            lCleansedStr = lStr.Substring(0, lSelStart)
        Else
            lCleansedStr = lStr
        End If

        lCleansedStr = CleanseStr(lCleansedStr)

        ' Does anything change in the Text at all ?
        If lSelStart > 0 Then
            If lStr.Length <> lCleansedStr.Length Then
                lBetterSelStart = lCleansedStr.Length
            Else
                lBetterSelStart = lCleansedStr.Length
            End If
        Else
            lBetterSelStart = lCleansedStr.Length
        End If


        ' now cleanse the second part
        Dim lCleansedEnd As String = ""
        Dim lEnd As String = ""
        ' With the caret at 0 the whole text was already cleansed as the head, and with the caret
        ' at the end there is no tail. Only a caret strictly inside the text splits it in two.
        If lSelStart > 0 AndAlso lSelStart < lStr.Length Then
            ' only if not first or last
            lEnd = lStr.Substring(lSelStart)
            lCleansedEnd = CleanseStr(lEnd)
        End If

        ' A nonzero selection length is replaced by the number of characters removed from the
        ' tail. When nothing is removed, it stays as it was.
        If lSelLength > 0 Then
            If lCleansedEnd.Length <> lEnd.Length Then
                lSelLength = lEnd.Length - lCleansedEnd.Length
            End If
        End If

        lBetterStr = lCleansedStr & lCleansedEnd
        ' Text and selection are only rewritten when cleansing changed something, so typing
        ' allowed characters leaves them untouched.
        If lBetterStr <> lStr Then

            ' mSetByMe makes isEventSupressed true, so this correction cannot raise
            ' SelectedKeyChanged.
            mSetByMe = True
            Me.Text = lBetterStr
            mSetByMe = False

            If lSelStart > -1 Then Me.SelectionStart = lBetterSelStart
            If lSelLength > -1 Then Me.SelectionLength = lSelLength

        End If
    End Sub

    Private mGUID As String

    ''' <summary>
    ''' Highlight a control
    ''' </summary>
    ''' <param name="iHighLightStyle">Controls whether or not the control is highlighted</param>
    ''' <remarks></remarks>
    Public Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
        ' Determine right colour and hightlight the combobox itself
        If mGUID Is Nothing OrElse mGUID.Length = 0 Then
            ' Created once and reused, so repeated calls pass the same value to Highlight.
            mGUID = BExGUID.GetGuid25()
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

    '
    ' Actual behaviour
    '

    Private mLeaving As Boolean = False
    Private mEnterCount As Integer = 0
    Private mHistoryUseFilter As Boolean = False
    Protected oDataSourceSetByMe As Boolean = False
    Private oDatasource As Collections.IList

    ''' <summary>
    ''' An Enter that directly follows a Leave is skipped and only clears mLeaving. Every fourth
    ''' Enter clears mLeaving first, so that Enter is never skipped. Otherwise the history is
    ''' rebuilt; for example, RegKeyValueKey "City" gives the history key "City_HIST".
    ''' </summary>
    Private Sub ComboBox2_Enter(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Enter
        mEnterCount = mEnterCount + 1
        If mEnterCount Mod 4 = 0 Then mLeaving = False
        If mLeaving Then
            mLeaving = False
            If smDebug Then DebugOut("Skip Enter on Leave" & mEnterCount.ToString())
            Exit Sub
        End If
        ' This is the key location from where history control
        ' no longer works if we don't get the enter event !
        SetHistoryOn(Me.RegKeyAppKey, Me.RegKeyValueKey & "_HIST")
        mLeaving = False
    End Sub

    Private WithEvents mTimer As Timer

    ''' <summary>
    ''' Does nothing before SetHistoryOn has run.
    ''' </summary>
    Public Sub CommitKeyToHistory()
        If Not mHistory Is Nothing Then mHistory.HistorySaveHistoryValue(Me.Key)
    End Sub


    ''' <summary>
    ''' This initial value differs from the empty text, so the first check raises the event even for
    ''' an empty key.
    ''' </summary>
    Private mLastKey As String = "-/--\-"

    ''' <summary>
    ''' Saves the current key to the history and marks the next Enter to be skipped.
    ''' </summary>
    Private Sub ComboBox2_Leave(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Leave
        mLeaving = True
        If smDebug Then DebugOut("Leave")
        If Not mHistory Is Nothing Then
            If smDebug Then DebugOut("Leave:Save history" & Me.Key)
            mHistory.HistorySaveHistoryValue(Me.Key)
        End If
    End Sub

    ' The history object holds a dropdown's history list 
    ' and maybe other items related to that list.
    '
    Private WithEvents mHistory As BExBCTwoColumnDD.BExHistoryEnabledSet

    ''' <summary>
    ''' Every change of the history list is copied into the autocomplete control.
    ''' </summary>
    Private Sub mHistory_ListChanged(ByVal iSender As Object, ByVal iArgs As EventArgs) Handles mHistory.ListChanged
        FillStringDataSource()
    End Sub

    ''' <summary>
    ''' Replaces the history object on every call and also overwrites mRegKeyAppKey with iAppKey.
    ''' The new object becomes mHistory only after HistoryInit, so a ListChanged raised during
    ''' initialisation is not handled. HistoryLoadMerge runs last, after oDatasource points at the
    ''' new history and it is active, so any ListChanged it raises refills the autocomplete list.
    ''' </summary>
    Sub SetHistoryOn(ByVal iAppKey As String, ByVal iHistoryRegKey As String)
        Dim lHist As New BExBCTwoColumnDD.BExHistoryEnabledSet()

        ' Set the maximum length of the History
        lHist.HistoryLength = cHistoryLength

        ' Enable the AC-Control functionality
        AutoCompleteControl.ResetHistory()
        AutoCompleteControl.CaseSensitive = False
        AutoCompleteControl.AutoSerialize = False

        ' Example: app key "Report" and history key "City_HIST" give the category
        ' "Report_City_HIST".
        AutoCompleteControl.CategoryName = iAppKey & "_" & iHistoryRegKey

        ' Init history
        lHist.HistoryInit(iAppKey, iHistoryRegKey, Nothing)
        If smDebug Then DebugOut("Set New History: ")
        mHistory = lHist

        ' Set module global application key
        mRegKeyAppKey = iAppKey

        Dim lOldDataSetByMe As Boolean = oDataSourceSetByMe

        oDataSourceSetByMe = True
        ' Activate History Services

        Me.MyBaseDatasource = Nothing

        oDatasource = mHistory
        If smDebug Then DebugOut("Merge oDataSource with mHistory! ")

        oDataSourceSetByMe = lOldDataSetByMe

        mHistory.HistoryActive = True

        mHistory.HistoryLoadMerge()

    End Sub


    Private Sub setProperDataSource()

    End Sub
    ''' <summary>
    ''' Saves and restores the previous mSetByMe, so the refill raises no key change and a caller
    ''' that already set the flag keeps it.
    ''' </summary>
    Private Sub ReSetProperDataSource()
        Dim lSetByME As Boolean = False

        lSetByMe = mSetByMe

        mSetByMe = True

        FillStringDataSource()
        mSetByMe = lSetByMe
    End Sub

    ''' <summary>
    ''' Adds every history entry to the autocomplete control without clearing it first. Entries
    ''' implementing IBExCBItemKeyText contribute their key; others contribute their ToString. Does
    ''' nothing until SetHistoryOn has set oDatasource.
    ''' </summary>
    Private Sub FillStringDataSource()
        Dim lSetByMe As Boolean = False

        lSetByMe = oDataSourceSetByMe
        oDataSourceSetByMe = True

        oDataSourceSetByMe = lSetByMe
        Dim lSelStart As Integer = Me.SelectionStart

        If smDebug Then DebugOut("FillString ClearItems: " & TextSafe & " selstart " & lSelStart.ToString())

        If oDatasource Is Nothing Then Exit Sub

        Dim lCount As Integer = 0
        Dim lItem As Object

        ' now just add anything that comes from the history
        For Each lItem In oDatasource

            If smDebug Then DebugOut("Fill DS " & lCount.ToString(), lItem)
            lCount += 1

            If TypeOf lItem Is BExBCTwoColumnDD.IBExCBItemKeyText Then
                AutoCompleteControl.AddHistoryItem(CType(lItem, BExBCTwoColumnDD.IBExCBItemKeyText).getKey())
            Else
                AutoCompleteControl.AddHistoryItem(lItem.ToString())
            End If

        Next
        If smDebug Then DebugOut("FillSTring " & TextSafe)

    End Sub

    ''' <summary>
    ''' With an empty item list, mLastValidText is returned instead of the base text.
    ''' </summary>
    Private ReadOnly Property TextSafe() As String
        Get
            ' ORIG issue: Choose country to ger error. City select, then country unselect
            ' Then the text is critically lost not only for the LARGER control, but when
            '  re-attaching it also gets lost for the combobox underneath.
            If Me.Items.Count = 0 Then
                Return mLastValidText
            Else
                Return MyBase.Text
            End If
        End Get
    End Property
    ' This Bit forwards history settings to the core object
    Public Property HistoryActive() As Boolean
        Get
            If mHistory Is Nothing Then
                Return False
            Else
                Return mHistory.HistoryActive
            End If
        End Get
        Set(ByVal Value As Boolean)
            ' Without a history object, activating fails the assertion and deactivating does
            ' nothing.
            If Not mHistory Is Nothing Then
                mHistory.HistoryActive = Value
            Else
                System.Diagnostics.Trace.Assert(Not (mHistory Is Nothing And Value), "Attempt to activate history without mHistory set!")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Initial is the default value, so mMyBaseMode starts detached. Until Attach completes, every
    ''' MyBase accessor except the drop-down style works on the saved fields only.
    ''' </summary>
    Private Enum EnumMode
        Initial
        Attached
    End Enum

    ''' <summary>
    ''' True only once SetHistoryOn has set oDatasource.
    ''' </summary>
    Private Function isOperational() As Boolean
        Return Not (oDatasource Is Nothing)
    End Function

    ' TO PRESERVE THE SELECTION AND SCROLL STATUS OF THE INNER
    ' COMBOBOX, we detach the control automatically when it is 
    ' not in the UI and save the vars that can be saved into 
    ' member variables.
    '
    ' INitially, the combobox is "automatically" attached.
    ' If the code calls "DETACH", it saves off the state and
    ' value of the ComboBox and detaches it from the display,
    ' so no updates are displayed. All changes take place on
    ' application level.
    ' At any time, the combobox can be ATTACHed, which will
    ' restore the state that is saved in the detached things
    ' However, this restore MUST NOT CHANGE CLASS STATES or
    ' fire off change events, because otherwise the attach
    ' action would implicitly change the values of the 
    ' application - whereas detach, attach, detach is 
    ' supposed to not change the control state overall

    ' SO: the MyBase variables can be accessed

    ' if the control is attached, this variable should not be in sync
    Dim mMyBaseMode As EnumMode
    ' Collection of items for ddcontrol, type TWOCOLUMN Dropdown Itemkey values
    Dim mMyBaseDatasource As Collections.IList

    ''' <summary>
    ''' Only stores the list. Unlike the other MyBase accessors, it never writes to the base
    ''' combobox, even when attached.
    ''' </summary>
    Private Property MyBaseDatasource() As Collections.IList
        Set(ByVal Value As Collections.IList)
            mMyBaseDatasource = Value
            If mMyBaseMode = EnumMode.Attached Then
                ' do nothing
            End If
        End Set
        Get
            Return mMyBaseDatasource
        End Get

    End Property

    ' The current selection start 
    Dim mMyBaseSelectionStart As Integer = 0
    Private Property MyBaseSelectionStart() As Integer
        Set(ByVal Value As Integer)
            mMyBaseSelectionStart = Value
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.SelectionStart = mMyBaseSelectionStart
            End If
        End Set
        Get
            If mMyBaseMode = EnumMode.Attached Then
                Return MyBase.SelectionStart
            Else
                Return mMyBaseSelectionStart
            End If
        End Get
    End Property

    ' length of selecton start
    Dim mMyBaseSelectionLength As Integer = 0

    Private Property MyBaseSelectionLength() As Integer
        Set(ByVal Value As Integer)
            mMyBaseSelectionLength = Value
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.SelectionLength = mMyBaseSelectionLength

            End If
        End Set
        Get
            If mMyBaseMode = EnumMode.Attached Then
                Return MyBase.SelectionLength
            Else
                Return mMyBaseSelectionLength
            End If
        End Get
    End Property

    ''' <summary>
    ''' The saved fields are always updated so the selection survives a later attach. The base is
    ''' only touched while attached.
    ''' </summary>
    Private Sub MyBaseSelect(ByVal iStart As Integer, ByVal iLength As Integer)
        mMyBaseSelectionStart = iStart
        mMyBaseSelectionLength = iLength
        If mMyBaseMode = EnumMode.Attached Then
            MyBase.Select(iStart, iLength)
        End If
    End Sub

    Dim mMyBaseSelectedIndex As Integer = -1

    Dim mMyBaseText As String = ""
    Dim mMyBaseItems As Collections.IList
    Dim mMyBaseDroppedDown As Boolean = False

    Dim mMyBaseMaxDropDownItems As Integer = 8


    Private Property MyBaseDroppedDown() As Boolean
        Get
            If mMyBaseMode = EnumMode.Attached Then
                Return MyBase.DroppedDown
            Else
                Return mMyBaseDroppedDown
            End If
        End Get
        Set(ByVal Value As Boolean)
            mMyBaseDroppedDown = Value
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.DroppedDown = Value
            End If

        End Set
    End Property

    ''' <summary>
    ''' The style is always read from and written to the base directly, in both modes.
    ''' </summary>
    Private Property MyBaseDropDownStyle() As Windows.Forms.ComboBoxStyle
        Get
            ' This property has no base value saved as it is easy to determine
            Return MyBase.DropDownStyle
        End Get

        Set(ByVal Value As Windows.Forms.ComboBoxStyle)
            MyBase.DropDownStyle = Value
        End Set
    End Property

    ' SelectedItem is of type IBExTwoComboItem - hence, it can be used to both update the display text
    ' other than the index can;t be used for that
    Dim mMyBaseSelectedItem As Object
    ''' <summary>
    ''' When attached with an index selected but an empty item list, the last valid text is returned
    ''' instead of the base text.
    ''' </summary>
    Private Property MyBaseText() As String
        Get
            If mMyBaseMode = EnumMode.Attached Then
                If Me.Items.Count = 0 AndAlso Me.SelectedIndex > -1 Then
                    Return mLastValidText
                End If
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

    Private Property MyBaseMaxDropDownItems() As Integer
        Get
            If mMyBaseMode = EnumMode.Attached Then
                Return MyBase.MaxDropDownItems
            Else
                Return mMyBaseMaxDropDownItems
            End If
        End Get

        Set(ByVal Value As Integer)
            mMyBaseMaxDropDownItems = Value
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.MaxDropDownItems = Value
            End If
        End Set
    End Property
    ''' <summary>
    ''' For the DropDown and Simple styles, the typed text stands for the selected item. Only
    ''' DropDownList returns and caches the real item.
    ''' </summary>
    Private Property MyBaseSelectedItem() As Object
        Get
            If mMyBaseMode = EnumMode.Attached Then
                ' For selecteditem, set the direct access to the base class
                ' only if visible
                ' If DropDowStyle is Simple or Drop, use text as selected item
                If DropDownStyle = Windows.Forms.ComboBoxStyle.DropDown Or DropDownStyle = Windows.Forms.ComboBoxStyle.Simple Then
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
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.SelectedItem = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Reading while attached also refreshes the saved index, so a read after switching to Initial
    ''' returns the last value seen.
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
            If mMyBaseMode = EnumMode.Attached Then
                MyBase.SelectedIndex = Value
            End If
        End Set
    End Property


    Dim mAttaching As Boolean = False
    Friend mParented As Boolean = False
    Friend mCreated As Boolean = False
    Dim mLoaded As Boolean = True
    Dim mParentAssigned As Boolean = False

    Dim mLogTextBOx As TextBox
    ''' <summary>
    ''' Restores the state saved by Detach into the base combobox. The loaded, created, parented and
    ''' parent-assigned flags must all be set, and the control must not already be attached. When
    ''' mPainted is false, the restore waits for OnPaint or OnPaintBackground to call it again.
    ''' </summary>
    Private Sub Attach()

        If Not mLoaded Then Exit Sub
        If Not mCreated Then Exit Sub
        If Not mCreated Then Exit Sub
        If Not mParented Then Exit Sub

        ' Must be able to set parent to proceed
        If Not mParentAssigned Then Exit Sub

        If mMyBaseMode = EnumMode.Attached Then
            ' Return since already attached
            Exit Sub
        End If

        If Not mPainted Then
            If smDebug Then DebugOut("not painted")

        Else

            MyBase.CreateControl()

            ' set flag for processing object changes
            mAttaching = True

            ' Restore the state variables from before detach
            Text = MyBaseText
            Dim lSelectedKeyPreDetach As String = Key

            ' And make sure to do everything in such a way that the remaining behaviour
            ' does not change --> do not try to reselect items, set text if at all possible
            ' the textchanged event can not be avoided
            MyBase.BeginUpdate()
            If smDebug Then DebugOut("Attaching " & mMyBaseMode.ToString())

            If mMyBaseDatasource Is Nothing Then
                If smDebug Then DebugOut("No Datasource set ")
            End If

            MyBase.Refresh()

            ' DoEvents can run other handlers here. Because mMyBaseMode is still Initial, the
            ' MyBase accessors they use keep returning the saved values.
            Application.DoEvents()

            ' IN combobox, the combination SelectedText and selected item comprise some
            ' complicated framework in combination with the combination of datasource and selectedvalue
            ' if the index is positive, set it, unless this will trigger a selectedindexchange
            ' with newindex = mymybaseindex, this will have no effect except to set the field,
            ' otherwise, set the text
            If mMyBaseSelectedIndex <> -1 Then
                If smDebug Then DebugOut("Attaching: Set Index:", mMyBaseSelectedIndex)
                MyBase.SelectedIndex = mMyBaseSelectedIndex
            Else
                If smDebug Then DebugOut("Attach: Set Text ", mMyBaseText)
                MyBase.Text = mMyBaseText
            End If

            MyBase.EndUpdate()
            ' The mode switches only after the restore, so the restore itself never goes through
            ' the attach-aware setters.
            mMyBaseMode = EnumMode.Attached

            mAttaching = False

        End If
    End Sub

    ''' <summary>
    ''' Saves text, index and selected item so a later Attach can restore them without raising
    ''' change events. The reads happen while still attached, so MyBaseText returns the live text,
    ''' and the mode is flipped to Initial only afterwards.
    ''' </summary>
    Private Sub Detach()
        mAttaching = True

        If smDebug Then DebugOut("Detach")

        ' Save: DataSource
        mMyBaseDatasource = CType(MyBase.DataSource, Collections.IList)

        ' Save: Text
        mMyBaseText = MyBaseText

        ' Save: Index 
        mMyBaseSelectedIndex = MyBase.SelectedIndex

        ' Save: SelectedItem
        MyBaseSelectedItem = MyBase.SelectedItem

        mMyBaseMode = EnumMode.Initial

        mAttaching = False

    End Sub

    Private Sub BExBCHistoryTextBox_HandleDestroyed(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.HandleDestroyed
        ' Exceptions are traced and swallowed so that destroying the handle always completes.
        Try
            Detach()
        Catch lexc As Exception
            BExTrace.WriteException("BExBCHIstoryTextBox2:Error in Handle Destroyed", lexc)
        End Try

    End Sub

    ''' <summary>
    ''' Both ParentChanged handlers call Attach, and it proceeds only once both mParented and
    ''' mParentAssigned are set. mParented stays true after the parent is removed; mParentAssigned
    ''' does not.
    ''' </summary>
    Private Sub InnerCB_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ParentChanged

        ' Just check if event comes from Parent (when parent is SET)
        ' The Inner control triggers parentchanged in DropDown Mode,
        ' but not in DropDownList mode, since it is then torn off permanently
        mParented = True
        Attach()
    End Sub

    ''' <summary>
    ''' The base runs first. Attach still waits for the parent flags.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()

        mCreated = True
        Attach()
    End Sub

    Private Sub BExBCTwoColumnDetachedDropDown_ParentChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.ParentChanged

        ' Just check if event comes from Parent (when parent is SET)
        ' The Inner control triggers parentchanged in DropDown Mode,
        ' but not in DropDownList mode, since it is then torn off permanently
        mParentAssigned = Not (Parent Is Nothing)
        If smDebug Then DebugOut("Assigning Parent " & mParentAssigned.ToString())
        Attach()
    End Sub

    Public Property logTextBox() As TextBox
        Set(ByVal Value As TextBox)
            mLogTextBOx = Value
        End Set
        Get
            Return mLogTextBOx
        End Get
    End Property

    Private Shared smDebug As Boolean = False
    Private Shared sStringFormat As New StringFormat(StringFormatFlags.LineLimit)

    Private Sub DebugOut(ByVal iSTr As String, ByVal iobj As Object)
    End Sub

    Private Sub DebugOut(ByVal iSTr As String)
    End Sub

    ''' <summary>
    ''' Each entry ends with CR LF.
    ''' </summary>
    Private Sub logText(ByVal iText As String)
        If Not mLogTextBOx Is Nothing Then
            mLogTextBOx.Text &= iText & Chr(13) & Chr(10)
        End If
    End Sub

    Dim mCommitedIndex As Integer = -1

    Private Sub BExBCTwoColumnDropDown_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SelectionChangeCommitted
        If smDebug Then DebugOut("SetFilter off: Committed " & mHistory.Filter)

    End Sub

    ''' <summary>
    ''' mHistory is dereferenced only inside the smDebug check, so this handler also runs safely
    ''' before any history exists.
    ''' </summary>
    Private Sub BExBCHistoryTextBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SelectedIndexChanged
        mFilterOff = True
        If smDebug Then DebugOut("Selindexchanged: Filter Off " & mHistory.Filter)
    End Sub

    Dim mDDKeyValueMode As BExBCTwoColumnDD.BExBCTwoColumnDropDown.EnumDDKeyValueMode = BExBCTwoColumnDD.BExBCTwoColumnDropDown.EnumDDKeyValueMode.Key

    Private Property KeyValueMode() As BExBCTwoColumnDD.BExBCTwoColumnDropDown.EnumDDKeyValueMode
        Get
            Return mDDKeyValueMode
        End Get
        Set(ByVal Value As BExBCTwoColumnDD.BExBCTwoColumnDropDown.EnumDDKeyValueMode)
            mDDKeyValueMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Key is the current text. Assigning it also adds the value to the autocomplete history
    ''' through SetKey.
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
    ''' This private Text hides the base Text inside this class, so every Me.Text here goes through
    ''' the attach-aware MyBaseText.
    ''' </summary>
    Private Property Text() As String
        Get
            Return MyBaseText
        End Get
        Set(ByVal Value As String)
            MyBaseText = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the key value of the control, does not raise key change event
    ''' </summary>
    ''' <param name="iKey"></param>
    ''' <param name="iValue"></param>
    ''' <remarks></remarks>
    Sub xxSetKeyValue(ByVal iKey As String, ByVal iValue As String)
        SetKeyValueInternal(iKey, iValue, True, True)
    End Sub

    ''' <summary>
    ''' Selects the first item whose key equals iKey. In DropDownList a missing key is added as a
    ''' new entry; in other styles it is only set as text.
    ''' </summary>
    Private Sub SetKeyValueInternal(ByVal iKey As String, ByVal iValue As String, ByVal iValueValid As Boolean, ByVal iAdding As Boolean)
        Dim lIndex As Integer
        Dim lItem As Object

        ' Style has no impact any longer
        MyBase.Text = iKey


        ' Set item as selected index if exists, else add it
        If DropDownStyle = ComboBoxStyle.DropDownList Then
            ' Correct keys or indices in DropDownList types
            lIndex = 0
            For Each lItem In Me.Items


                If TypeOf (lItem) Is BExBCTwoColumnDD.IBExCBItemKeyText Then

                    If CType(lItem, BExBCTwoColumnDD.IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lIndex
                        Exit Sub
                    End If

                ElseIf TypeOf (lItem) Is String Then
                    If CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = lIndex
                        Exit Sub
                    End If

                End If

                lIndex += 1


            Next lItem

            ' Not existing, add
            DataSourceAdd(New BExBCTwoColumnDD.BExKeyValue(iKey, iValue, True))
        Else
            lIndex = 0
            For Each lItem In Me.Items
                If TypeOf (lItem) Is BExBCTwoColumnDD.IBExCBItemKeyText Then
                    If CType(lItem, BExBCTwoColumnDD.IBExCBItemKeyText).getKey = iKey Then
                        MyBaseSelectedIndex = lIndex
                        Exit Sub
                    End If
                ElseIf TypeOf (lItem) Is String Then
                    If CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = lIndex
                        Exit Sub
                    End If
                End If

                lIndex += 1


            Next

            Me.Text = iKey

        End If

    End Sub

    ''' <summary>
    ''' The key goes into the autocomplete history before it becomes the text, so it is offered as a
    ''' suggestion afterwards.
    ''' </summary>
    Public Sub SetKey(ByVal iKey As String)
        ' Set an item to history if the item is not in the datasource
        AutoCompleteControl.AddHistoryItem(iKey)
        Me.Text = iKey
    End Sub
    ''' <summary>
    ''' Without a data source, the entry goes straight into Items. With a history, the entry is
    ''' added through it and its index is looked up by key afterwards; otherwise the list's own Add
    ''' index is used. A result of -1 leaves the selection unchanged.
    ''' </summary>
    Private Function DataSourceAdd(ByVal iBEXKeyValue As BExBCTwoColumnDD.IBExCBItemKeyText) As Integer
        Dim lResult As Integer
        If oDatasource Is Nothing Then

            lResult = Me.Items.Add(iBEXKeyValue)
        Else
            ' We do not need to understand if oDatasource is really there, 
            ' if history is active we use it. We always use the index of the entry
            ' in the history datasource
            If Not mHistory Is Nothing Then
                mHistory.AddToHistory(iBEXKeyValue)
                lResult = GetIndexForKey(iBEXKeyValue.getKey)
            Else
                lResult = oDatasource.Add(iBEXKeyValue)

            End If


            ReSetProperDataSource()
        End If
        If Not lResult = -1 Then
            MyBaseSelectedIndex = lResult
        End If
    End Function

    ''' <summary>
    ''' Returns the index of the first entry whose key, or string value, equals iKey, or -1 if none
    ''' does. Entries of any other type, and a missing data source, are reported through Trace.Fail.
    ''' </summary>
    Private Function GetIndexForKey(ByVal iKey As String) As Integer
        Dim lItem As Object

        Dim lIndex As Integer
        If Not oDatasource Is Nothing Then
            lIndex = 0
            For Each lItem In oDatasource

                If TypeOf lItem Is BExBCTwoColumnDD.IBExCBItemKeyText Then
                    If CType(lItem, BExBCTwoColumnDD.IBExCBItemKeyText).getKey = iKey Then
                        Return lIndex
                    End If
                Else
                    If TypeOf lItem Is String Then
                        If CType(lItem, String) = iKey Then
                            Return lIndex
                        End If

                    Else
                        ' issue not clean enough
                        System.Diagnostics.Trace.Fail("Strange type in datasource")
                    End If
                End If

                lIndex += 1
            Next


            Return -1

        Else
            System.Diagnostics.Trace.Fail("Datasource not yet set")
        End If
        Return -1
    End Function


    ''' <summary>
    ''' Changing the style removes the items, so the current key is captured first and restored
    ''' after the items are refilled.
    ''' </summary>
    Private Property DropDownStyle() As System.Windows.Forms.ComboBoxStyle
        Get
            Return MyBaseDropDownStyle
        End Get
        Set(ByVal Value As System.Windows.Forms.ComboBoxStyle)
            If Value <> MyBaseDropDownStyle Then
                mAlteringDDStyle = True
                Dim lKey As String
                Dim lSetByMe As Boolean = False

                If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not MyBaseSelectedItem Is Nothing Then
                    lKey = BExBCTwoColumnDD.BExHistoryEnabledSet.getKey(MyBaseSelectedItem)
                    lSetByMe = True
                End If

                ' From DropDown, mLastValidText is used when an item is selected or the list is
                ' empty; otherwise the typed text is used. The history filter is cleared so the
                ' refill is unfiltered.
                If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then
                    If Me.SelectedIndex >= 0 OrElse Me.Items.Count = 0 Then
                        lKey = mLastValidText

                        If smDebug Then DebugOut("Stylechange, got text lastvalid: " & lKey)
                    Else
                        lKey = MyBase.Text

                        If smDebug Then DebugOut("Stylechange, got text: " & lKey)
                    End If
                    lSetByMe = True

                    If Not mHistory Is Nothing Then
                        mHistory.Filter = ""
                        If smDebug Then DebugOut("DropDownStyle: Reset Filter ")
                    End If

                End If

                If smDebug Then DebugOut(" CHange DD 1" & MyBaseDropDownStyle.ToString() & " ->" & Value.ToString() & " : " & MyBaseText)
                MyBaseDropDownStyle = Value
                If smDebug Then DebugOut(" CHange DD 2" & MyBaseDropDownStyle.ToString() & " ->" & Value.ToString() & " : " & MyBaseText)

                ' Simple keeps the captured key as text and skips the refill. mAlteringDDStyle is
                ' reset here because this path leaves early.
                If Value = ComboBoxStyle.Simple Then
                    If smDebug Then DebugOut("SET in Dropdown: " & lKey)
                    mLastValidText = lKey
                    mMyBaseText = lKey

                    MyBase.Text = lKey
                    mAlteringDDStyle = False
                    Exit Property
                End If
                ' This is a clumsy workaround to reinstall all items
                ' after changing the combobox style which removes them

                ReSetProperDataSource()


                If lSetByMe Then
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then
                        MyBaseText = lKey
                    End If
                    ' In DropDownList the key is mapped back to its entry in the history list. If
                    ' no entry matches, the selection stays as the refill left it.
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not oDatasource Is Nothing Then
                        Dim lEntryItem As Object = BExBCTwoColumnDD.BExHistoryEnabledSet.IListGetKeyEntry(oDatasource, lKey)
                        If Not lEntryItem Is Nothing Then
                            MyBaseSelectedItem = lEntryItem
                        End If
                    End If
                End If

                If smDebug Then DebugOut(" CHange DD 3" & MyBaseDropDownStyle.ToString() & " ->" & Value.ToString() & " : " & MyBaseText)
                mAlteringDDStyle = False

            End If
        End Set
    End Property

    ''' <summary>
    ''' Fails the assertion before SetHistoryOn has run. mLastKey is recorded after the handlers
    ''' return, so a key changed by a handler becomes the new baseline.
    ''' </summary>
    Sub RaiseSelectedKeyChanged()
        System.Diagnostics.Trace.Assert(isOperational())
        RaiseEvent SelectedKeyChanged(Me, New EventArgs())
        mLastKey = Key
    End Sub

    ''' <summary>
    ''' Raises only when the key differs from the key at the last raise.
    ''' </summary>
    Sub RaiseSelectedKeyChangedIfDifferent()
        If isEventSupressed() Then Exit Sub

        If Key = mLastKey Then
            Exit Sub
        End If
        RaiseSelectedKeyChanged()
    End Sub

    ''' <summary>
    ''' Events are suppressed while attaching, while text is set internally, and until SetHistoryOn
    ''' has supplied a data source.
    ''' </summary>
    Private Function isEventSupressed() As Boolean
        If Not mAttaching AndAlso isOperational() AndAlso Not mSetByMe Then
            Return False
        Else
            Return True
        End If

    End Function

    ''' <summary>
    ''' The getter reads the combobox's DataSource, but the setter writes the autocomplete
    ''' control's, so a value set here is not what the getter returns.
    ''' </summary>
    Private Property DataSource() As Collections.IList
        Get
            Return CType(MyBase.DataSource, Collections.IList)
        End Get
        Set(ByVal Value As Collections.IList)
            ' Set base source item and turn on filtering action
            MyBase.AutoCompleteControl.DataSource = Value
        End Set
    End Property


    ''' <summary>
    ''' Reads mHistory.Count unconditionally, so SetHistoryOn must have run before a selection can
    ''' be committed. For indices inside the history, the history item is taken, and it must
    ''' implement IBExCBItemKeyText for the cast below.
    ''' </summary>
    Private Sub InnerCB_SelectionChangeCommitted(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.SelectionChangeCommitted
        If smDebug Then DebugOut("SelChangeCommit: " & MyBaseText & "- " & CStr(Not MyBaseSelectedItem Is Nothing))
        If smDebug Then DebugOut("Selchangecommited: ", MyBaseSelectedItem)

        If smDebug Then DebugOut("SelchangecommittedIndex: ", MyBaseSelectedIndex)

        If MyBaseSelectedIndex >= 0 AndAlso MyBaseSelectedIndex < mHistory.Count Then
            mFilterOff = True
            If smDebug Then DebugOut("Commit SetFIlter Off" & mHistory.Filter)
            Dim lItem As Object
            lItem = mHistory(MyBaseSelectedIndex)

            If smDebug Then DebugOut("TheOne: ", lItem)

            ' now make the setting fo the selecteditem
            MyBaseSelectedItem = lItem
            MyBase.Text = CType(lItem, BExBCTwoColumnDD.IBExCBItemKeyText).getKey()

            ' now raise event if necessary
            RaiseSelectedKeyChangedIfDifferent()
        ElseIf MyBaseSelectedIndex >= 0 Then
            mFilterOff = True
            If smDebug Then DebugOut("Commit SetFilter Off(2) " & mHistory.Filter)

        End If
    End Sub

    Friend mPainted As Boolean = True
    Private mSplitWidth As Integer = -1

    ''' <summary>
    ''' mPainted is set before Attach and Refresh, so the paint triggered by Refresh does not enter
    ''' this branch again.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)

        If Not mPainted Then
            mPainted = True

            Attach()
            Refresh()

        End If

        MyBase.OnPaint(e)

    End Sub
    Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)

        If Not mPainted Then
            mPainted = True
            Attach()
            Refresh()

        End If


        MyBase.OnPaintBackground(pevent)

    End Sub

    Dim mFilterOff As Boolean = True
    Dim mAlteringDDStyle As Boolean = False


    ''' <summary>
    ''' Stopping first makes the tick one-shot; the timer reference is dropped afterwards.
    ''' </summary>
    Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
        mTimer.Stop()
        If smDebug Then DebugOut("TIMER STOP SIMPLE START")
        Me.DropDownStyle = ComboBoxStyle.Simple
        If smDebug Then DebugOut("TIMER STOP")
        mLeaving = False
        mTimer = Nothing

    End Sub

End Class
End Namespace
