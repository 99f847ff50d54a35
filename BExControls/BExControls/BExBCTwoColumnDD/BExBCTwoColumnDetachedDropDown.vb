' Wraps an owner-drawn inner combo box and keeps a detached copy of its data source, text,
' selection and index, so callers can configure the control before the inner box has a usable
' window. Attach pushes that copy into the inner box once every readiness flag is set, and Detach
' pulls it back when the inner handle is destroyed. In between, the MyBase* wrapper properties
' send each read and write either to the inner box (Attached) or to the cache fields (Initial).
' Data comes from a caller list, optionally wrapped by a history set; DropDownList binds it
' directly, while DropDown fills plain string items from it. Text edits are cleansed by
' restriction mode, may be written to the registry and the history filter, and SelectedKeyChanged
' fires only when Key differs from the last key reported.
Option Strict On
Option Explicit On 
Imports dramevel.bi.et.common.BExControls


Namespace BExControls.BExBCTwoColumnDD
    ''' <summary>
    ''' Implements registry persistence of the key, highlighting and input restriction; the nested
    ''' InnerCB forwards its events here and paints the items.
    ''' </summary>
    Public Class BExBCTwoColumnDetachedDropDown
        Implements IBExBCRegSetGet
        Implements IBExBCHighlightControl
        Implements IBExBCRestriction

        ''' <summary>
        ''' The inner box starts in the ComboBox default DropDown style, so the first style
        ''' assignment runs the full DropDownStyle setter while detached with no data: no key is
        ''' found, mLastValidText is used as the key, DataSource stays Nothing and nothing is
        ''' selected afterwards.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
            InitializeComponent()

            ' Owner-draw fixed routes all painting of list rows and the edit area through
            ' InnerCB's DrawItem handler, which also sets the painted flag that Attach waits for
            ' in non-DropDown styles.
            mInnerComboBox.DrawMode = DrawMode.OwnerDrawFixed
            Me.DropDownStyle = ComboBoxStyle.DropDownList
            mHistoryUseFilter = False
            Visible = True
            Enabled = True
            ' The setter returns at its first check here, because the style was already switched
            ' to DropDownList two lines above.
            Me.DropDownStyle = ComboBoxStyle.DropDownList

            'Add any initialization after the InitializeComponent() call
        End Sub
        ''' <summary>
        ''' Raised with this control as sender; repeats of the same key are filtered by
        ''' RaiseSelectedKeyChangedIfDifferent and by the committed-selection handler.
        ''' </summary>
        Public Event SelectedKeyChanged(ByVal eSender As Object, ByVal eArgs As System.EventArgs)

        ''' <summary>
        ''' Last key reported by SelectedKeyChanged. The initial string differs from an empty Key,
        ''' so the first comparison reports even when the control starts with no text.
        ''' </summary>
        Private mLastKey As String = "-/--\-"
        ''' <summary>
        ''' Asserts that a data source is set, raises the event, then records Key. Key is read after
        ''' the handlers have run, so if a handler changes the selection, that new key is the one
        ''' remembered.
        ''' </summary>
        Public Sub RaiseSelectedKeyChanged()
            Trace.Assert(isOperational)
            RaiseEvent SelectedKeyChanged(Me, New EventArgs)
            mLastKey = Key
        End Sub
        ''' <summary>
        ''' Example: with "A" last reported, a text change that leaves Key at "A" does nothing,
        ''' while a change to "B" raises the event and records "B". Nothing is raised while
        ''' attaching, while no data source is set, or while the control is changing text itself.
        ''' </summary>
        Public Sub RaiseSelectedKeyChangedIfDifferent()
            If isEventSupressed() Then Exit Sub
            If Key = mLastKey Then Exit Sub
            RaiseSelectedKeyChanged()
        End Sub
        ''' <summary>
        ''' Returns False only when all three hold: not inside Attach or Detach, oDataSource is set,
        ''' and mSetByMe is clear. Any one of them suppresses the key event.
        ''' </summary>
        Private Function isEventSupressed() As Boolean
            If Not mAttaching AndAlso isOperational() AndAlso Not mSetByMe Then Return False
            Return True
        End Function

        ''' <summary>
        ''' Cache of the inner box state used while detached. The wrapper setters always write these
        ''' fields; the getters read them back only in Initial mode, and Attach or Detach copy them
        ''' across when the mode switches.
        ''' </summary>
        Private mMyBaseMode As EnumMode
        Private mMyBaseDatasource As System.Collections.IList
        Private mMyBaseSelectionStart As Integer = 0
        Private mMyBaseSelectionLength As Integer = 0
        Private mMyBaseSelectedIndex As Integer = -1
        Private mMyBaseText As String = ""
        Private mMyBaseItems As IList
        Private mMyBaseDroppedDown As Boolean
        Private mMyBaseMaxDropDownItems As Integer = 5
        Private mMyBaseSelectedItem As Object

        ''' <summary>
        ''' String items shown in DropDown style while detached; Items creates this list on demand,
        ''' and Attach copies its entries into the inner box's Items.
        ''' </summary>
        Private mArtificialItems As ArrayList
        ''' <summary>
        ''' True during Attach and Detach. OnTextChanged, the selected-item handler and the key
        ''' event all ignore the change notifications caused by copying state across.
        ''' </summary>
        Private mAttaching As Boolean = False
        ''' <summary>
        ''' When True, each accepted text edit is passed to the history set as its Filter.
        ''' </summary>
        Private mHistoryUseFilter As Boolean = False

#Disable Warning BC42105 ' Funktionspfad steht nicht für alle Steuerpfade zur Verfügung
        ''' <summary>
        ''' The control counts as operational only once oDataSource is set; the key event and
        ''' registry reads assert on this.
        ''' </summary>
        Private Function isOperational() As Boolean
            If oDataSource Is Nothing Then Return False
            Return True
        End Function
#Enable Warning BC42105 ' Funktionspfad steht nicht für alle Steuerpfade zur Verfügung
        ''' <summary>
        ''' Immutable makes DataSourceAdd throw instead of adding an unknown key. The OperationMode
        ''' setter asserts that it is not combined with a history set.
        ''' </summary>
        Public Enum EnumOperationMode
            Immutable
            Mutable
        End Enum
#Region "Wrap mybase"
        ''' <summary>
        ''' The list is always cached. While attached, it reaches the inner box only when clearing
        ''' (Nothing) or when the style is not DropDown, because DropDown shows string items filled
        ''' by FillStringDataSource instead of a bound list.
        ''' </summary>
        Private Property MyBaseDatasource() As System.Collections.IList
            Get
                Return mMyBaseDatasource
            End Get
            Set(ByVal Value As System.Collections.IList)
                mMyBaseDatasource = Value
                If mMyBaseMode = EnumMode.Attached Then
                    If Value Is Nothing OrElse DropDownStyle <> ComboBoxStyle.DropDown Then
                        mInnerComboBox.DataSource = Value
                    End If
                End If
            End Set
        End Property
        ''' <summary>
        ''' Attached reads return the inner box's live caret position; otherwise the last value set
        ''' is returned.
        ''' </summary>
        Private Property MyBaseSelectionStart() As Integer
            Get
                If mMyBaseMode = EnumMode.Attached Then Return mInnerComboBox.SelectionStart
                Return mMyBaseSelectionStart
            End Get
            Set(ByVal Value As Integer)
                mMyBaseSelectionStart = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.SelectionStart = mMyBaseSelectionStart
            End Set
        End Property
        Private Property MyBaseSelectionLength() As Integer
            Get
                If mMyBaseMode = EnumMode.Attached Then Return mInnerComboBox.SelectionLength
                Return mMyBaseSelectionLength
            End Get
            Set(ByVal Value As Integer)
                mMyBaseSelectionLength = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.SelectionLength = mMyBaseSelectionLength
            End Set
        End Property
        ''' <summary>
        ''' Updates both cached fields together, so a later Attach or detached read sees the same
        ''' range that was selected on the inner box.
        ''' </summary>
        Private Sub MyBaseSelect(ByVal iStart As Integer, ByVal iLength As Integer)
            mMyBaseSelectionStart = iStart
            mMyBaseSelectionLength = iLength
            If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.Select(iStart, iLength)
        End Sub
        ''' <summary>
        ''' Reports False whenever detached, even if a True value was cached; only the setter uses
        ''' the field.
        ''' </summary>
        Private Property MyBaseDroppedDown() As Boolean
            Get
                Return mMyBaseMode = EnumMode.Attached AndAlso mInnerComboBox.DroppedDown
            End Get
            Set(ByVal Value As Boolean)
                mMyBaseDroppedDown = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.DroppedDown = Value
            End Set
        End Property
        ''' <summary>
        ''' Style lives on the inner box in both modes, so it can be read and changed before Attach
        ''' without a cache field.
        ''' </summary>
        Private Property MyBaseDropDownStyle() As ComboBoxStyle
            Get
                Return mInnerComboBox.DropDownStyle
            End Get
            Set(ByVal Value As ComboBoxStyle)
                mInnerComboBox.DropDownStyle = Value
            End Set
        End Property
        ''' <summary>
        ''' The debug trace is written only when the text really reaches the inner box, that is,
        ''' while attached.
        ''' </summary>
        Private Property MyBaseText() As String
            Get
                If mMyBaseMode = EnumMode.Attached Then Return mInnerComboBox.Text
                Return mMyBaseText
            End Get
            Set(ByVal Value As String)
                mMyBaseText = Value
                If mMyBaseMode = EnumMode.Attached Then
                    If smDebug Then DebugOut("MyBaseText:Set ", Value)
                    mInnerComboBox.Text = Value
                End If
            End Set
        End Property
        Private Property MyBaseMaxDropDownItems() As Integer
            Get
                If mMyBaseMode = EnumMode.Attached Then Return mInnerComboBox.MaxDropDownItems
                Return mMyBaseMaxDropDownItems
            End Get
            Set(ByVal Value As Integer)
                mMyBaseMaxDropDownItems = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.MaxDropDownItems = Value
            End Set
        End Property
        ''' <summary>
        ''' Gives derived classes read access to the selection through the same mode-dependent
        ''' wrapper.
        ''' </summary>
        Protected ReadOnly Property MySelectedItem() As Object
            Get
                Return MyBaseSelectedItem
            End Get
        End Property
        ''' <summary>
        ''' While attached in DropDown style, the getter returns the edit text as a String instead
        ''' of a list item, so Key and the handlers treat typed text as the selection. In
        ''' DropDownList style it reads the inner SelectedItem and refreshes the cache; while
        ''' detached it returns the cache.
        ''' </summary>
        Private Property MyBaseSelectedItem() As Object
            Get
                If mMyBaseMode = EnumMode.Attached Then
                    If DropDownStyle = ComboBoxStyle.DropDown Then
                        Return mInnerComboBox.Text
                    Else
                        'Bug in combobox item=text fix
                        mMyBaseSelectedItem = mInnerComboBox.SelectedItem
                        Return mMyBaseSelectedItem
                    End If
                End If
                Return mMyBaseSelectedItem
            End Get
            Set(ByVal Value As Object)
                mMyBaseSelectedItem = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.SelectedItem = Value
            End Set
        End Property
        ''' <summary>
        ''' Attached reads also refresh the cached index, so a later Detach or mode switch keeps the
        ''' most recent index.
        ''' </summary>
        Private Property MyBaseSelectedIndex() As Integer
            Get
                If mMyBaseMode = EnumMode.Attached Then
                    mMyBaseSelectedIndex = mInnerComboBox.SelectedIndex
                    Return mInnerComboBox.SelectedIndex
                End If
                Return mMyBaseSelectedIndex
            End Get
            Set(ByVal Value As Integer)
                mMyBaseSelectedIndex = Value
                If mMyBaseMode = EnumMode.Attached Then mInnerComboBox.SelectedIndex = Value
            End Set
        End Property
        ''' <summary>
        ''' Source of truth for item searches and string filling. Attached uses the inner Items;
        ''' detached DropDown uses mArtificialItems, created on demand; detached DropDownList
        ''' returns the cached data source, which may be Nothing.
        ''' </summary>
        Private ReadOnly Property Items() As IList
            Get
                If mMyBaseMode = EnumMode.Attached Then
                    Return mInnerComboBox.Items
                Else
                    If DropDownStyle = ComboBoxStyle.DropDown Then
                        If mArtificialItems Is Nothing Then _
                          mArtificialItems = New ArrayList
                        Return mArtificialItems
                    Else
                        Return mMyBaseDatasource
                    End If
                End If
            End Get
        End Property

#End Region
        ''' <summary>
        ''' Called from every readiness event (load, parent change, control and handle creation,
        ''' first paint); whichever call arrives last passes all the guards and performs the copy,
        ''' and later calls return at the Attached check. Only styles other than DropDown also wait
        ''' for the inner box's first paint.
        ''' </summary>
        Private Sub Attach()
            If Not mLoaded Then Exit Sub
            If Not mCreated Then Exit Sub
            If Not mInnerComboBox.mCreated Then Exit Sub
            If Not mInnerComboBox.mParented Then Exit Sub
            If Not mParentAssigned Then Exit Sub
            If mMyBaseMode = EnumMode.Attached Then Exit Sub
            If DropDownStyle <> ComboBoxStyle.DropDown Then
                If Not mInnerComboBox.mPainted Then
                    If smDebug Then
                        DebugOut("not painted")
                    End If
                    Exit Sub
                End If
            End If
            ' Forces creation of the inner box before the state below is copied into it.
            mInnerComboBox.CreateControl()
            ' Suppresses text and selection handlers and the key event for the change
            ' notifications that the assignments below trigger.
            mAttaching = True

            Dim lKey As String = Key
            mInnerComboBox.BeginUpdate()

            ' In DropDown style, the cached string items replace whatever the inner box holds, so
            ' typed entries collected while detached appear in the list.
            If DropDownStyle = ComboBoxStyle.DropDown Then
                If mArtificialItems IsNot Nothing Then
                    mInnerComboBox.Items.Clear()
                    Dim s As String
                    For Each s In mArtificialItems
                        mInnerComboBox.Items.Add(s)
                    Next
                End If
            End If
            If smDebug Then DebugOut("Attaching " & mMyBaseMode.ToString)
            If mMyBaseDatasource IsNot Nothing Then
                ' Clearing first makes the following assignment a real change even if the inner
                ' box already holds the same list object.
                mInnerComboBox.DataSource = Nothing
                If smDebug Then DebugOut("Attaching Set Datasource", mMyBaseDatasource)
                mInnerComboBox.DataSource = mMyBaseDatasource
            Else
                If smDebug Then DebugOut("No Datasource set ")
                mInnerComboBox.DataSource = Nothing
            End If
            mInnerComboBox.Refresh()
            ' A remembered index takes precedence over text. Example: cached index 2 selects the
            ' third entry; index -1 with cached text "ABC" puts "ABC" into the edit box instead.
            If mMyBaseSelectedIndex <> -1 Then
                If smDebug Then DebugOut("Attaching: Set Index:", mMyBaseSelectedIndex)
                mInnerComboBox.SelectedIndex = mMyBaseSelectedIndex
            Else
                If smDebug Then DebugOut("Attach: Set Text ", mMyBaseText)
                mInnerComboBox.Text = mMyBaseText
            End If
            mInnerComboBox.EndUpdate()
            ' The mode switches only after the copy completes, so wrapper calls made during Attach
            ' still go to the cache fields.
            mMyBaseMode = EnumMode.Attached
            mAttaching = False
        End Sub
        ''' <summary>
        ''' Runs when the inner handle is destroyed; it snapshots the live inner state into the
        ''' cache and switches to Initial, so later wrapper calls keep working without a window.
        ''' </summary>
        Private Sub Detach()
            mAttaching = True
            If smDebug Then DebugOut("Detach")
            ' Under Option Strict this cast throws InvalidCastException if the inner box is bound
            ' to something that is not an IList.
            mMyBaseDatasource = CType(mInnerComboBox.DataSource, System.Collections.IList)
            mMyBaseText = mInnerComboBox.Text
            mMyBaseSelectedIndex = mInnerComboBox.SelectedIndex
            'Bug in combobox item=text fix
            MyBaseSelectedItem = mInnerComboBox.SelectedItem
            mMyBaseDroppedDown = mInnerComboBox.DroppedDown
            mMyBaseMode = EnumMode.Initial
            mAttaching = False
        End Sub
        ''' <summary>
        ''' Shared switch for all DebugOut calls in this class and in InnerCB; messages reach
        ''' logTextBox only when one is assigned.
        ''' </summary>
        Private Shared smDebug As Boolean = False
        ''' <summary>
        ''' DropDown is forwarded from the inner box's DropDown event. TCKeyDown is forwarded for
        ''' every key-down except F12, which InnerCB handles itself.
        ''' </summary>
        Public Event DropDown(ByVal eSender As Object, ByVal eArgs As System.EventArgs)
        Public Event TCKeyDown(ByVal e As KeyEventArgs)
        Public Enum BExBCTextBoxValidationMode
            Strict
            Warn
            Convert
        End Enum
        ''' <summary>
        ''' The list actually shown: either the caller's list or the history set that wraps it.
        ''' </summary>
        Protected oDataSource As IList = Nothing
        ''' <summary>
        ''' The caller's list without history wrapping; the DataSource setter keeps it in step with
        ''' oDataSource.
        ''' </summary>
        Protected oExternalDataSource As IList = Nothing
        ''' <summary>
        ''' While True, OnTextChanged returns immediately; it is raised around internal unbinding
        ''' and selection-driven text writes.
        ''' </summary>
        Protected oDataSourceSetByMe As Boolean = False

        ''' <summary>
        ''' True only while the DropDownStyle setter runs, so the text changes caused by switching
        ''' styles are ignored by OnTextChanged.
        ''' </summary>
        Private mAlteringDDStyle As Boolean = False
        ''' <summary>
        ''' Changing the external list also replaces the history set's static entries, so both stay
        ''' consistent.
        ''' </summary>
        Private Property ExternalDataSource() As System.Collections.IList
            Get
                Return oExternalDataSource
            End Get
            Set(ByVal Value As System.Collections.IList)
                If mHistory IsNot Nothing Then mHistory.StaticSet = Value
                oExternalDataSource = Value
            End Set
        End Property
        ''' <summary>
        ''' The getter prefers the history set. The setter stores the caller's list; when a history
        ''' set exists, it passes the list to the history as its static set and shows the history
        ''' instead. Either way the control is then rebound while preserving the current key.
        ''' </summary>
        Public Property DataSource() As IList
            Get
                If mHistory IsNot Nothing Then Return mHistory
                Return oDataSource
            End Get
            Set(ByVal vData As IList)
                oDataSource = vData
                oExternalDataSource = vData
                If smDebug Then DebugOut("Set oDAtasource ", vData)
                ' With history active, oDataSource ends up as the history set, so all later
                ' binding, searching and adding go through it.
                If mHistory IsNot Nothing Then
                    mHistory.StaticSet = vData
                    oDataSource = mHistory
                End If
                setProperDataSource()
            End Set
        End Property
        ''' <summary>
        ''' Replaces any existing history with a new set built from the application key, the history
        ''' registry key and the list, then binds it. The application key is also taken as the
        ''' registry app key for RegGetValue and RegSetValue.
        ''' </summary>
        Public Overloads Sub SetDataSourceWithHistoryOn(ByVal iAppKey As String, ByVal iHistoryRegKey As String, _
                                                        ByVal iDatasource As System.Collections.IList, _
                                                        Optional ByVal iOn As Boolean = True)
            Dim lMNew As New BExHistoryEnabledSet
            lMNew.HistoryInit(iAppKey, iHistoryRegKey, iDatasource)
            mHistory = lMNew
            mRegKeyAppKey = iAppKey
            Dim lValue As Boolean
            lValue = oDataSourceSetByMe
            oDataSourceSetByMe = True
            ' Binding Nothing first and then the history makes the inner box rebind even if it was
            ' bound before; oDataSourceSetByMe is raised around this so OnTextChanged ignores it,
            ' then restored to its previous value.
            MyBaseDatasource = Nothing
            MyBaseDatasource = mHistory
            oDataSource = mHistory
            oDataSourceSetByMe = lValue
            ' Activation and merging of stored history come after binding, so if the merge raises
            ' ListChanged, mHistory_ListChanged runs against the set that is already bound.
            If Not iOn Then
                mHistory.HistoryActive = False
            Else
                mHistory.HistoryActive = True
                mHistory.HistoryLoadMerge()
            End If
        End Sub

        ''' <summary>
        ''' Rebinds after the list has changed while keeping the user's selection. When attached it
        ''' remembers the key (and the value text unless in KeyOnly mode), unbinds, rebinds by
        ''' style, then selects the remembered key again via SetKeyValue or SetKey.
        ''' </summary>
        Private Sub setProperDataSource()
            Dim lKey As String = ""
            Dim lValueText As String = ""
            Dim lNewKey As Boolean = False
            If mMyBaseMode = EnumMode.Attached Then
                lKey = Key
                ' Keys shaped like "x(y)" or "x<y>" are remembered as the placeholders "%NV%" and
                ' "%NM%". Example: Key "ABC(1)" ends with ")" and contains "(", so lKey becomes
                ' "%NV%". When both patterns could apply, the angle-bracket check runs second and
                ' wins.
                If Key.EndsWith(")") And Key.IndexOf("(") > -1 Then lKey = "%NV%"
                If Key.EndsWith(">") And Key.IndexOf("<") > -1 Then lKey = "%NM%"
                If DDKeyValueMode <> BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly Then
                    lValueText = ValueText
                End If
                lNewKey = mSetByMe
                mSetByMe = True
                MyBaseDatasource = Nothing
            End If
            ReSetProperDataSource()

            Select Case DropDownStyle
                Case ComboBoxStyle.DropDownList
                    MyBaseDatasource = oDataSource
                Case Else
                    FillStringDataSource()
            End Select
            ' Re-selecting goes through SetKeyValue or SetKey, so in DropDownList style a key
            ' missing from the new list is added through DataSourceAdd, which throws
            ' ArgumentException in Immutable mode.
            If mMyBaseMode = EnumMode.Attached Then
                If DDKeyValueMode <> BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly Then
                    SetKeyValue(lKey, lValueText)
                Else
                    SetKey(lKey)
                End If
                mSetByMe = lNewKey
            End If
        End Sub
        ''' <summary>
        ''' Binds oDataSource directly in DropDownList style, or refills the string items in the
        ''' other styles.
        ''' </summary>
        Private Sub ReSetProperDataSource()
            Dim lNewKey As Boolean = False
            ' The previous flag value is restored at the end rather than cleared, so a caller that
            ' already set mSetByMe keeps its suppression after this nested call.
            lNewKey = mSetByMe
            mSetByMe = True
            If mMyBaseMode = EnumMode.Attached Then
                MyBaseDatasource = Nothing
            End If
            Select Case DropDownStyle
                Case ComboBoxStyle.DropDownList
                    MyBaseDatasource = oDataSource
                Case Else
                    FillStringDataSource()
            End Select
            mSetByMe = lNewKey
        End Sub
        ''' <summary>
        ''' Rebuilds the string items from oDataSource while keeping the caret. Example: entries
        ''' KeyText("A","Alpha") and the integer 5 produce the items "A" and "5". With no data
        ''' source, Items is left empty and the caret is not restored.
        ''' </summary>
        Private Sub FillStringDataSource()
            Dim liCount As Integer
            Dim lValue As Boolean = False
            lValue = oDataSourceSetByMe
            ' Raising the flag makes OnTextChanged ignore the text change caused by unbinding; it
            ' is restored immediately afterwards.
            oDataSourceSetByMe = True
            MyBaseDatasource = Nothing
            oDataSourceSetByMe = lValue
            Dim liSelStart As Integer = MyBaseSelectionStart
            If smDebug Then DebugOut("FillString ClearItems: " & TextSafe & " selstart " & liSelStart.ToString)
            Items.Clear()
            ' Returns before the caret is restored, so with no list the caret stays wherever
            ' clearing left it.
            If oDataSource Is Nothing Then Exit Sub
            liCount = 0
            Dim lItem As Object
            For Each lItem In oDataSource
                If smDebug Then DebugOut("Fill DS " & liCount.ToString, lItem)
                liCount += 1
                ' Key/text entries contribute only their key, which is why DropDown style searches
                ' and shows keys, not descriptions.
                If TypeOf lItem Is IBExCBItemKeyText Then
                    Items.Add(CType(lItem, IBExCBItemKeyText).getKey)
                Else
                    Items.Add(lItem.ToString)
                End If
            Next
            If smDebug Then DebugOut("FillSTring " & TextSafe)
            ' Restores the caret recorded before Items.Clear, because clearing and refilling can
            ' move it.
            MyBaseSelectionStart = liSelStart
        End Sub
        ''' <summary>
        ''' Used in debug output; when there are no items it falls back to the last accepted text.
        ''' </summary>
        Private ReadOnly Property TextSafe() As String
            Get
                If Items.Count = 0 Then Return mLastValidText
                Return MyBaseText
            End Get
        End Property
        ''' <summary>
        ''' Declared WithEvents so its ListChanged event reaches mHistory_ListChanged; each new
        ''' history set is re-wired automatically when assigned.
        ''' </summary>
        Private WithEvents mHistory As BExHistoryEnabledSet
        ''' <summary>
        ''' Reads False without a history set. Setting True without one fails the assertion, and
        ''' setting False without one does nothing.
        ''' </summary>
        Public Property HistoryActive() As Boolean
            Get
                If mHistory Is Nothing Then Return False
                Return mHistory.HistoryActive
            End Get
            Set(ByVal Value As Boolean)
                If Not mHistory Is Nothing Then
                    mHistory.HistoryActive = Value
                Else
                    Trace.Assert(Not (mHistory Is Nothing And Value), "Attempt to activate history without mHistory set!")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Switching styles keeps the current choice. Example: in DropDown with text "XY" and no
        ''' entry for "XY", a KeyValue("XY","") entry is added (asserting Mutable), the style
        ''' changes, the list is rebound, and IListGetKeyEntry finds the new entry and selects it.
        ''' With an empty list, the last accepted text is carried over instead.
        ''' </summary>
        Public Property DropDownStyle() As ComboBoxStyle
            Get
                Return MyBaseDropDownStyle
            End Get
            Set(ByVal Value As ComboBoxStyle)
                If Value = MyBaseDropDownStyle Then Exit Property
                mAlteringDDStyle = True
                Dim lKey As String
                Dim lOldSel As Boolean
                lOldSel = False
                ' Leaving DropDownList: the selected item's key is the value to restore after the
                ' switch.
                If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not MyBaseSelectedItem Is Nothing Then
                    lKey = BExHistoryEnabledSet.getKey(MyBaseSelectedItem)
                    lOldSel = True
                End If

                ' Leaving DropDown: string items and the history filter are dropped because
                ' DropDownList binds the full list.
                If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then
                    If Not oDataSource Is Nothing AndAlso oDataSource.Count > 0 Then
                        lKey = Key
                        Dim lText As String
                        Dim lIndex As Integer = BExHistoryEnabledSet.IListGetKeyIndex(oDataSource, lKey)
                        If lIndex <> -1 Then
                            lText = BExHistoryEnabledSet.getText(oDataSource(lIndex))
                        Else
                            Trace.Assert(OperationMode = EnumOperationMode.Mutable)
                            DataSourceAdd(New BExKeyValue(lKey, "", True))
                        End If
                    Else
                        lKey = mLastValidText
                    End If
                    mArtificialItems = Nothing
                    lOldSel = True
                    If Not mHistory Is Nothing Then mHistory.Filter = ""
                End If
                ' The new style is set before rebinding so ReSetProperDataSource chooses binding
                ' or string filling for the new style.
                MyBaseDropDownStyle = Value
                ReSetProperDataSource()
                ' DropDown restores the key as edit text; DropDownList looks up the matching entry
                ' and selects it only if one exists.
                If lOldSel Then
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDown Then MyBaseText = lKey
                    If MyBaseDropDownStyle = ComboBoxStyle.DropDownList AndAlso Not Me.oDataSource Is Nothing Then
                        Dim lObj As Object = BExHistoryEnabledSet.IListGetKeyEntry(Me.oDataSource, lKey)
                        If lObj Is Nothing = False Then
                            MyBaseSelectedItem = lObj
                        End If
                    End If
                End If
                mAlteringDDStyle = False
            End Set
        End Property

        ''' <summary>
        ''' Chooses the columns InnerCB paints and whether setProperDataSource restores the value
        ''' text as well as the key.
        ''' </summary>
        Dim mDDKeyValueMode As BExBCTwoColumnDropDown.EnumDDKeyValueMode
        Public Property DDKeyValueMode() As BExBCTwoColumnDropDown.EnumDDKeyValueMode
            Get
                Return mDDKeyValueMode
            End Get
            Set(ByVal Value As BExBCTwoColumnDropDown.EnumDDKeyValueMode)
                mDDKeyValueMode = Value
            End Set
        End Property

        ''' <summary>
        ''' Mutable by default, so unknown keys are added to the list unless the caller opts out.
        ''' </summary>
        Private mOperationMode As EnumOperationMode = EnumOperationMode.Mutable
        Public Property OperationMode() As EnumOperationMode
            Get
                Return mOperationMode
            End Get
            Set(ByVal Value As EnumOperationMode)
                ' History sets add entries themselves, so an Immutable control with history is
                ' rejected by assertion; the value is stored anyway.
                Trace.Assert(Not (Not mHistory Is Nothing And Value = EnumOperationMode.Immutable), _
                             "Attempt to combine history and immutability")
                mOperationMode = Value
            End Set
        End Property

        '===================================================================
        'Interface IBExBCRegSetGet Implementation
        '===================================================================
        Public mRegKeyAppKey As String = "" ' registry directory and subkey e.g Directory or directory & (2007), allways lacking indicator char
        Private mRegKeyValueKey As String = ""
        ''' <summary>
        ''' Set by the first registry read or write; OnTextChanged writes the text to the registry
        ''' only after that.
        ''' </summary>
        Private mRegInit As Boolean = False
        ''' <summary>
        ''' ModeExplicit is the default: reads still happen (only ModeSet skips them), but
        ''' RegSetValue and OnTextChanged write nothing.
        ''' </summary>
        Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit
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


        ''' <summary>
        ''' Stores the app key, value key and mode, then performs the read; the mode defaults to
        ''' ModeSetGet here.
        ''' </summary>
        Public Sub RegGetValue(ByVal imRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements IBExBCRegSetGet.RegGetValue
            mRegKeyAppKey = imRegKeyAppKey
            mRegKeyValueKey = iRegKeyValue
            RegMode = iRegMode
            RegGetValue()
        End Sub
        ''' <summary>
        ''' Reads nothing in ModeSet or without an app key. The stored value is applied with SetKey,
        ''' so in DropDownList style an unknown stored key is added to the list; in Immutable mode
        ''' DataSourceAdd throws ArgumentException, which is caught here, and the stored key is
        ''' ignored.
        ''' </summary>
        Public Sub RegGetValue() Implements IBExBCRegSetGet.RegGetValue
            mRegInit = True
            If RegMode <> BExControlsConst.EnumRegMode.ModeSet AndAlso Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                Trace.Assert(isOperational, "Attempt to read registry value ")
                Try
                    Me.SetKey(BExRegistryServices.RegistryGet(mRegKeyAppKey, mRegKeyValueKey, Key))
                Catch ex As ArgumentException
                End Try
            End If

        End Sub
        ''' <summary>
        ''' Writes the current Key only when the mode is neither ModeGet nor ModeExplicit and an app
        ''' key is set.
        ''' </summary>
        Public Sub RegSetValue() Implements IBExBCRegSetGet.RegSetValue
            mRegInit = True
            If RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso _
                RegMode <> BExControlsConst.EnumRegMode.ModeExplicit AndAlso _
                        Not mRegKeyAppKey Is Nothing AndAlso _
                         mRegKeyAppKey.Length > 0 Then _
               BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Key)
        End Sub
        ''' <summary>
        ''' The getter returns the current text. Any assignment triggers a registry read; the
        ''' assigned value itself is not stored.
        ''' </summary>
        Public Property InitReg() As String
            Get
                Return MyBaseText
            End Get
            Set(ByVal Value As String)
                RegGetValue()
            End Set
        End Property
        '===================================================================
        'Interface BExBCRestrictionMode Implementation
        '===================================================================
        Private mValidChars As String
        ''' <summary>
        ''' Each mode sets the private casing used by the key-press filter and the valid-character
        ''' list used by CleanseStr. Modes without a case here (Uppercase, Charlist) change neither,
        ''' so Charlist relies on the Charlist property; casing is never reset to Normal here.
        ''' </summary>
        Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode
        Public Property RestrictionMode() As IBExBCRestriction.BExBCRestrictionMode Implements IBExBCRestriction.RestrictionMode
            Get
                Return oRestrictionMode
            End Get
            Set(ByVal Value As IBExBCRestriction.BExBCRestrictionMode)
                oRestrictionMode = Value
                Select Case Value
                    Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                        CharacterCasing = CharacterCasing.Upper
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                    Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                        CharacterCasing = CharacterCasing.Upper
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                    Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                        CharacterCasing = CharacterCasing.Upper
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                    Case IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                        CharacterCasing = CharacterCasing.Upper
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/*?"
                    Case IBExBCRestriction.BExBCRestrictionMode.Digits
                        mValidChars = "0123456789"
                    Case IBExBCRestriction.BExBCRestrictionMode.Number
                        mValidChars = "-.0123456789"
                    Case IBExBCRestriction.BExBCRestrictionMode.HexNumber
                        mValidChars = "ABCDEF0123456789"
                    Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                        CharacterCasing = CharacterCasing.Upper
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                    ' An empty list disables the key-press filter, which only checks non-empty
                    ' lists.
                    Case IBExBCRestriction.BExBCRestrictionMode.None
                        mValidChars = ""
                    Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                        CharacterCasing = CharacterCasing.Lower
                    Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                        CharacterCasing = CharacterCasing.Lower
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                    ' This mode pairs Lower casing with a list holding both letter cases, so the
                    ' key-press filter accepts a letter in either case.
                    Case IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                        CharacterCasing = CharacterCasing.Lower
                        mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"
                End Select
            End Set
        End Property

        ''' <summary>
        ''' Gives direct access to the valid-character list, which the Charlist restriction and the
        ''' key-press filter use.
        ''' </summary>
        Public Property Charlist() As String
            'ret charlist
            Get
                Return mValidChars
            End Get
            Set(ByVal Value As String)
                mValidChars = Value
            End Set
        End Property

        ''' <summary>
        ''' Removes characters not allowed by the current mode. Example: Uppercase_09AZ turns "ab-1"
        ''' into "AB-1" and then keeps "AB1"; Digits keeps "12" from "12a". Lowercase and Uppercase
        ''' only change case, and None and unlisted modes return the input unchanged.
        ''' </summary>
        Private Function CleanseStr(ByVal iStr As String) As String
            Dim li As Integer
            Dim lsb As System.Text.StringBuilder

            Select Case RestrictionMode
                ' Both the input and the valid list are lowercased before comparing. For
                ' lowercaseAZ this matches the uppercase letter list against lowercase input, so
                ' "Abc1" becomes "abc".
                Case IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ, IBExBCRestriction.BExBCRestrictionMode.Digits
                    iStr = iStr.ToLower
                    lsb = New System.Text.StringBuilder(iStr.Length)
                    For li = 0 To iStr.Length - 1
                        If mValidChars.ToLower.IndexOf(iStr.Chars(li)) <> -1 Then _
                            lsb.Append(iStr.Chars(li))
                    Next
                    Return lsb.ToString
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ, _
                     IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ, _
                        IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09, IBExBCRestriction.BExBCRestrictionMode.HexNumber, _
                         IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH, _
                          IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    iStr = iStr.ToUpper
                    lsb = New System.Text.StringBuilder(iStr.Length)
                    For li = 0 To iStr.Length - 1
                        If mValidChars.IndexOf(iStr.Chars(li)) <> -1 Then _
                            lsb.Append(iStr.Chars(li))
                    Next
                    Return lsb.ToString

                Case IBExBCRestriction.BExBCRestrictionMode.Lowercase
                    Return iStr.ToLower
                Case IBExBCRestriction.BExBCRestrictionMode.Uppercase
                    Return iStr.ToUpper
                ' Characters are compared exactly as stored in the list, with no case conversion.
                Case IBExBCRestriction.BExBCRestrictionMode.Charlist
                    lsb = New System.Text.StringBuilder(iStr.Length)
                    For li = 0 To iStr.Length - 1
                        If mValidChars.IndexOf(iStr.Chars(li)) <> -1 Then _
                            lsb.Append(iStr.Chars(li))
                    Next
                    Return lsb.ToString
                Case IBExBCRestriction.BExBCRestrictionMode.None 'if NoRestrictions = none do nothing
                    Return iStr
                Case Else 'do nothing
                    Return iStr
            End Select
        End Function
        Public RegExChar, RegExString As String
        ' isValidChars
        ' Cleanse Text / remove illegal Charakters according to checkCharacter
        ' prevent Cursor from Jumping
        ' prevent Jumping At StrangeText

        Private mLastValidText As String
        ''' <summary>
        ''' Last text (and caret) accepted by OnTextChanged; the leading-digit check restores them,
        ''' and TextSafe and GetSelectedObject fall back to the text.
        ''' </summary>
        Private mLastValidSelectionStart As Integer

        ''' <summary>
        ''' Set while the control changes text or selection itself; OnTextChanged and the
        ''' selected-item handler return early, and the key event is suppressed.
        ''' </summary>
        Private mSetByMe As Boolean
        ''' <summary>
        ''' Private field, distinct from any inner-box property; set by RestrictionMode and read by
        ''' the key-press filter.
        ''' </summary>
        Private CharacterCasing As CharacterCasing
        ''' <summary>
        ''' Cleanses the edit text without moving the caret across kept characters. It splits at the
        ''' caret, cleanses each side separately, and puts the caret after the cleaned left part.
        ''' Example: "AB-C" with the caret at 3 under Uppercase_09AZ gives left "AB", right "C",
        ''' text "ABC", caret 2, still after "B".
        ''' </summary>
        Private Sub FixText()
            Dim liSelEnd, liSelStart As Integer
            Dim lsText As String = MyBaseText, liLen As Integer
            liLen = lsText.Length
            'make sure there is no overhang (for testing reasons try it ...)


            'deal with negative numbers!, syntax ! -- ist immer noch nicht kantensicher ..., was, wenn mehr als 1 item hinzugefugt wurde -> cursor an immer noch unangenehm, aber selten (nie) 

            ' has to be redone without if handling
            liSelStart = Math.Min(MyBaseSelectionStart, liLen)
            ' get position and length from textbox
            liSelEnd = MyBaseSelectionLength

            ' liSelEnd holds a length, not an end position, and is clamped to the characters after
            ' the start. Example: length 4, start 3, selection 5 gives 1.
            liSelEnd = Math.Min(liLen - liSelStart, liSelEnd)

            'if lstext is empty then ignore else cleanse
            If lsText = String.Empty Then
                ' Empty text has nothing to cleanse, and the selection is left untouched.
                Exit Sub ' nothing to cleanse
            End If
            Try
                'in case of expanding expand from end
                If liSelStart < -1 OrElse liSelStart > lsText.Length() Then
                    liSelStart = 0
                    MyBaseSelect(0, 0) 'should be done 
                End If
                If liSelEnd < -1 OrElse liSelStart + liSelEnd > lsText.Length() Then
                    MyBaseSelect(0, 0)
                    liSelEnd = 0
                End If

                Dim lsLeft As String
                Dim liCleanLength As Integer = liSelStart
                If lsText = String.Empty Then
                    Exit Sub
                End If

                ' split at cursor
                If liSelStart >= 0 Then
                    ' A caret at 0 gives an empty left part, so all the text is cleansed as the
                    ' right part.
                    If liSelStart > 0 Then
                        lsLeft = lsText.Substring(0, liSelStart)
                    Else : lsLeft = ""
                    End If
                Else
                    lsLeft = lsText
                End If
                ' The caret's new position is the length of the cleaned left part, because removed
                ' characters before it shift it left.
                lsLeft = CleanseStr(lsLeft)
                liCleanLength = lsLeft.Length

                'make sure we remember how long was selection we cut off already
                Dim lssRight As String = ""
                Dim lssCleanRight As String = ""
                ' A caret at the end leaves both right strings empty, so only the left part is
                ' cleansed.
                If liSelStart >= 0 AndAlso liSelStart < lsText.Length() Then
                    If liSelStart >= 0 Then
                        lssRight = lsText.Substring(liSelStart)
                    Else : lssRight = lsText
                    End If
                    lssCleanRight = CleanseStr(lssRight)
                End If
                ' With a selection, its length becomes the number of characters removed from the
                ' right part. Example: Digits with right part "1-2" cleans to "12", removing one
                ' character, so the length becomes 1.
                If liSelEnd > 0 AndAlso lssCleanRight.Length() <> lssRight.Length() Then
                    liSelEnd = lssRight.Length() - lssCleanRight.Length()
                End If
                Dim lsWorkString As String = lsLeft + lssCleanRight
                ' The text is written only when cleansing changed it, with mSetByMe raised so the
                ' OnTextChanged call this write triggers returns early instead of cleansing again.
                If lsWorkString <> lsText Then ' always is OK . does not need to be?
                    mSetByMe = True
                    MyBaseText = lsWorkString
                    mSetByMe = False
                    If liSelStart > -1 Then MyBaseSelectionStart = liCleanLength
                    ' The selection length is applied only if it still fits inside the new text
                    ' after the caret.
                    If liSelEnd > -1 AndAlso liSelEnd + liCleanLength < lsWorkString.Length Then MyBaseSelectionLength = liSelEnd
                End If
            Catch lex As Exception
                'do nothing JE NACH FIX
            End Try
        End Sub

        ''' <summary>
        ''' Every inner text change arrives here through InnerCB. After the guards it cleanses,
        ''' checks the leading character, persists to the registry, updates the history filter,
        ''' records the accepted text, then lets the inner box raise TextChanged and may raise the
        ''' key event. The outer class's own base OnTextChanged is not called.
        ''' </summary>
        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' Early returns also skip MyBaseOnTextChanged below, so the inner box's TextChanged
            ' subscribers hear nothing for internal changes.
            If mAlteringDDStyle Then Exit Sub
            If smDebug Then DebugOut("Text Changed", MyBaseText)
            'Confused here rechecked 
            If oDataSourceSetByMe Then Exit Sub
            If mAttaching Then Exit Sub
            If smDebug Then DebugOut("CHange by Proc" & MyBaseText)
            'all textchanges which are actually a change in selection are OK
            If mSetByMe Then Exit Sub
            ' creates problems when set Text to trim untrimmed text ..?
            ' remove fix text, to test whether problems with pending text
            If Not RestrictionMode = IBExBCRestriction.BExBCRestrictionMode.None Then FixText()
            'check for leading digit of lowercaseuerscore field
            Select Case RestrictionMode
                ' Leading digits and underscores are refused by reverting. Example: last accepted
                ' "AB", typing "1" at the front gives "1AB", so "AB" and its caret are restored;
                ' that write re-enters this method with valid text.
                Case IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    'do not allow leading digit for nonliterals
                    If MyBaseText.Length > 0 AndAlso (Char.IsDigit(MyBaseText(0)) Or MyBaseText(0) = "_"c) Then
                        ' The caret is copied to a local first, because writing the text re-enters
                        ' this method and overwrites mLastValidSelectionStart.
                        Dim lRestoreSelectionStart As Integer = Me.mLastValidSelectionStart
                        MyBaseText = Me.mLastValidText
                        MyBaseSelectionStart = lRestoreSelectionStart
                    End If
            End Select

            'Security, no filter Reg
            If mRegInit AndAlso Not mRegKeyAppKey Is Nothing AndAlso _
               mRegKeyAppKey.Length > 0 AndAlso _
                                    Not RegMode = BExControlsConst.EnumRegMode.ModeGet AndAlso Not RegMode = BExControlsConst.EnumRegMode.ModeExplicit Then _
             BExRegistryServices.RegistrySet(RegKeyAppKey, mRegKeyValueKey, MyBaseText)
            ' The filter is updated only when the text actually differs from the last accepted
            ' text, so repeated notifications for the same text do not re-filter the history.
            If Not mHistory Is Nothing AndAlso mHistoryUseFilter AndAlso mLastValidText <> MyBaseText Then _
                   mHistory.Filter = MyBaseText
            ' Recorded only after all checks, so the leading-digit revert and TextSafe always use
            ' the last text that passed.
            mLastValidText = MyBaseText
            mLastValidSelectionStart = Me.MyBaseSelectionStart
            ' Raises the inner box's TextChanged through its base, which the InnerCB override does
            ' not do on its own.
            mInnerComboBox.MyBaseOnTextChanged(e)


            If smDebug Then DebugOut("endof textchange-" & MyBaseText & "-", (Not (MyBaseSelectedItem Is Nothing)).ToString)
            mInnerComboBox.Refresh()

            ' Processes pending window messages, including the repaint requested just above,
            ' before the key event is raised; handlers triggered by those messages run here.
            Application.DoEvents()
            RaiseSelectedKeyChangedIfDifferent()
            If smDebug Then DebugOut("endof textchange:" & MyBaseText & "-", (Not (MyBaseSelectedItem Is Nothing)).ToString)
        End Sub
        ''' <summary>
        ''' A control character always passes. Otherwise, with a non-empty list: under Normal casing
        ''' the character must appear exactly; under Upper or Lower casing either its upper or lower
        ''' form may appear. Example: list "ABC…", casing Upper, "a" is accepted because "A" is
        ''' present, and "-" is rejected. A Nothing or empty list accepts everything.
        ''' </summary>
        Protected Sub InnerCB_OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
            ' On KeyPress only> allow "exactly" VALID char, OnTextChange make sure there is NO INVALID CHARAKTER in TEXT
            If Char.IsControl(e.KeyChar) Then
                e.Handled = False
            Else
                If Not (mValidChars Is Nothing) AndAlso mValidChars.Length > 0 Then
                    If CharacterCasing = CharacterCasing.Normal AndAlso mValidChars.IndexOf(e.KeyChar) = -1 Then
                        e.Handled = True
                        Exit Sub
                    ElseIf Not CharacterCasing = CharacterCasing.Normal AndAlso mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) = -1 AndAlso mValidChars.IndexOf(Char.ToLower(e.KeyChar)) = -1 Then
                        e.Handled = True
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            End If
        End Sub

        ''' <summary>
        ''' Forwards key-downs that InnerCB did not handle itself (everything except F12).
        ''' </summary>
        Protected Sub InnerCB_OnKeyDown(ByVal e As KeyEventArgs)
            RaiseEvent TCKeyDown(e)
        End Sub

        ''' <summary>
        ''' Created on the first highlight and reused afterwards, so each instance keeps the same
        ''' highlight id.
        ''' </summary>
        Private mGUID As String

        ''' <summary>
        ''' Set around the control's own changes to the selection, so the selected-item handler does
        ''' not react to them.
        ''' </summary>
        Private mSelectionChangedByMe As Boolean
        ''' <summary>
        ''' DropDown style refills the string items and lets the list grow to show up to 100 entries
        ''' once there are more than 5. It opens the list when the history has entries. Refilling and
        ''' opening can replace the edit text, so the selected item's text is put back. DropDownList
        ''' style just rebinds to the history.
        ''' </summary>
        Private Sub mHistory_ListChanged(ByVal iSender As Object, ByVal iArgs As System.EventArgs) Handles mHistory.ListChanged
            ' Only DropDown style refills strings; DropDownList only needs rebinding, done in the
            ' Else branch.
            If DropDownStyle = ComboBoxStyle.DropDown Then
                FillStringDataSource()
                ' Example: 40 entries make the list show 40 rows, 250 entries show 100; 5 or fewer
                ' leave the setting unchanged.
                If Not oDataSource Is Nothing AndAlso oDataSource.Count > 5 Then _
                    MyBaseMaxDropDownItems = Math.Min(oDataSource.Count, 100)
                ' The selected item's text is captured before the list opens, so it can be written
                ' back if opening replaces the edit text.
                If Not MyBaseDroppedDown Then
                    Dim lCount As Integer = 3
                    Dim lsItemText As String = String.Empty
                    If Not MyBaseSelectedItem Is Nothing Then
                        lsItemText = MyBaseSelectedItem.ToString
                    End If
                    If mHistory.Count > 0 Then MyBaseDroppedDown = True
                    Me.Refresh()
                    ' Lets the opening and repaint finish before the comparison below, so any text
                    ' replacement has already happened.
                    Application.DoEvents()
                    If MyBaseSelectedItem Is Nothing OrElse MyBaseText <> lsItemText Then
                        If lsItemText <> String.Empty Then _
                            MyBaseText = lsItemText
                    End If

                End If
                ' Runs whether or not the list was already open, keeping it open while the history
                ' has entries.
                If mHistory.Count > 0 Then
                    MyBaseDroppedDown = True
                End If
                Me.Refresh()
                ' In attached DropDown style the selected item is the edit text itself, so this
                ' write only happens when the two differ.
                If Not MyBaseSelectedItem Is Nothing Then
                    If MyBaseText <> MyBaseSelectedItem.ToString Then _
                        MyBaseText = MyBaseSelectedItem.ToString
                End If

            Else
                'No Fill but Refresh ?
                'Maybe regrettable for ddlist???
                MyBaseDatasource = mHistory
            End If
        End Sub


        ''' <summary>
        ''' In DropDown style the list opens on entry when there are at least two entries to choose
        ''' from.
        ''' </summary>
        Protected Sub ParentOnEnter(ByVal e As EventArgs)
            If DropDownStyle = ComboBoxStyle.DropDown AndAlso oDataSource.Count > 1 Then MyBaseDroppedDown = True
        End Sub


        ''' <summary>
        ''' Supplies the value saved to history on leave. DropDownList returns the selected item.
        ''' DropDown returns the last accepted text when the list is empty; otherwise, when there is
        ''' a selection, it resolves the edit text to its list entry. Other styles return Nothing.
        ''' </summary>
        Private Function GetSelectedObject() As Object
            Select Case DropDownStyle
                Case ComboBoxStyle.DropDownList
                    Return MyBaseSelectedItem
                Case ComboBoxStyle.DropDown
                    ' An empty list has nothing to resolve against, so the typed text itself is
                    ' saved.
                    If oDataSource.Count = 0 Then Return mLastValidText
                    ' Example: text "AB" with an entry keyed "AB" returns that entry; without one,
                    ' the string "AB" is returned.
                    If Not MyBaseSelectedItem Is Nothing Then
                        Return ResolveKey(MyBaseText)
                    End If
                    Return MyBaseSelectedItem
            End Select
        End Function

        ''' <summary>
        ''' Returns the list entry whose key equals the string, or the string itself when no entry
        ''' matches.
        ''' </summary>
        Private Function ResolveKey(ByVal iString As String) As Object
            Dim lObject As Object
            lObject = BExHistoryEnabledSet.IListGetKeyEntry(Me.oDataSource, iString)
            If lObject Is Nothing Then Return iString
            Return lObject
        End Function
        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            MyBase.OnLeave(e)
            'detaching doesnt save state anymore
            MyBaseDroppedDown = False
            ' History gets the resolved object when there is one, and the plain key otherwise.
            If Not mHistory Is Nothing Then
                If smDebug Then DebugOut("Leave")
                Dim lObj As Object = GetSelectedObject()
                If Not lObj Is Nothing Then
                    mHistory.HistorySaveHistoryValue(lObj)
                Else
                    mHistory.HistorySaveHistoryValue(Key)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Ignores changes made by the control itself or during Attach or Detach. In DropDown style
        ''' a chosen item is turned into edit text: the selection is cleared and its text written
        ''' back, both under flags so the nested selection and text handlers return early.
        ''' </summary>
        Protected Sub InnerCB_OnSelectedItemChanged(ByVal e As EventArgs)
            If mSelectionChangedByMe Then Exit Sub
            If mSetByMe Then Exit Sub
            If mAttaching Then Exit Sub
            'JEnachdem mmodus... whereas ok org?
            If smDebug Then DebugOut("SelItemChanged: Item = ", mInnerComboBox.SelectedItem)
            If DropDownStyle = ComboBoxStyle.DropDown Then
                If Not MyBaseSelectedItem Is Nothing Then
                    Dim lsText As String = MyBaseSelectedItem.ToString
                    mSelectionChangedByMe = True
                    MyBaseSelectedItem = Nothing
                    mSelectionChangedByMe = False

                    ' Both flags are raised so the text write that follows is ignored by
                    ' OnTextChanged and by this handler.
                    oDataSourceSetByMe = True
                    mSelectionChangedByMe = True
                    'Was run into recursion TEST
                    MyBaseText = lsText
                    mSelectionChangedByMe = False
                    oDataSourceSetByMe = False
                End If
            End If
            ' Reached whether or not DropDown handling ran, so a real selection change in any
            ' style can report a new key.
            RaiseSelectedKeyChangedIfDifferent()
        End Sub

        'Importante 
        'Absolut wichtig! Anders als vb6 feuert die Datasource die Selectionchanged welches mir einmalig zustatten gekommen ist.

        Private Sub InnerCB_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
            If smDebug Then DebugOut("Selchangecommited: ", MyBaseSelectedItem)
            If smDebug Then DebugOut("SelchangecommittedIndex: ", MyBaseSelectedIndex)

            ' Maps the committed index to the real entry, preferring the history set over the
            ' plain list, and selects that object. An index outside both lists leaves the
            ' selection as the inner box set it.
            If MyBaseSelectedIndex >= 0 AndAlso Not mHistory Is Nothing AndAlso MyBaseSelectedIndex < mHistory.Count Then
                Dim lObj As Object
                lObj = mHistory(MyBaseSelectedIndex)
                If smDebug Then DebugOut("TheOne: ", lObj)
                MyBaseSelectedItem = lObj
            ElseIf MyBaseSelectedIndex >= 0 AndAlso Not oDataSource Is Nothing AndAlso MyBaseSelectedIndex < oDataSource.Count Then
                Dim lObj As Object
                lObj = oDataSource(MyBaseSelectedIndex)
                If smDebug Then DebugOut("TheOne: ", lObj)
                MyBaseSelectedItem = lObj
            End If


            ' RaiseSelectedKeyChanged already records the key, so the event fires once per
            ' distinct committed key.
            If Key <> mLastKey Then
                RaiseSelectedKeyChanged()

                mLastKey = Key
            End If
        End Sub
        ''' <summary>
        ''' Called by InnerCB's DropDown handler so subscribers see this control as the sender.
        ''' </summary>
        Private Sub RaiseEventDropDown(ByVal e As EventArgs)
            RaiseEvent DropDown(Me, e)
        End Sub

        ''' <summary>
        ''' Key/text items give their key and strings give themselves. Since attached DropDown style
        ''' reports the edit text as the selected item, Key there equals the typed text.
        ''' </summary>
        Public ReadOnly Property Key() As String
            Get
                If Not (MyBaseSelectedItem Is Nothing) Then
                    If TypeOf MyBaseSelectedItem Is IBExCBItemKeyText Then
                        Return CType(MyBaseSelectedItem, IBExCBItemKeyText).getKey
                    ElseIf TypeOf MyBaseSelectedItem Is String Then
                        Return CType(MyBaseSelectedItem, String)
                    End If
                End If
                ' With nothing selected, the key falls back to the current edit text.
                Return Text
            End Get
        End Property
        ''' <summary>
        ''' Only key/text items have a value; strings and an empty selection give "".
        ''' </summary>
        Public ReadOnly Property ValueText() As String
            Get
                If Not (MyBaseSelectedItem Is Nothing) Then
                    If TypeOf MyBaseSelectedItem Is IBExCBItemKeyText Then
                        Dim lResult As String = CType(MyBaseSelectedItem, IBExCBItemKeyText).getText
                        ' The placeholders also produced by setProperDataSource's key mapping read
                        ' back as an empty value.
                        If lResult = "%NV%" Then Return ""
                        If lResult = "%NM%" Then Return ""
                        Return lResult
                    ElseIf TypeOf MyBaseSelectedItem Is String Then
                        Return ""
                    End If
                End If
                Return ""
            End Get
        End Property
        ''' <summary>
        ''' Private text access; it always goes through the mode-dependent wrapper.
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
        ''' Passes True as the validity flag and the current operation mode as the adding flag.
        ''' </summary>
        Public Sub SetKeyValue(ByVal iKey As String, ByVal iValue As String)
            SetKeyValueInternal(iKey, iValue, True, mOperationMode = EnumOperationMode.Mutable)
        End Sub
        ''' <summary>
        ''' Both styles select the first item whose key matches: key/text items by getKey, strings
        ''' by equality. Example: items "A","B" and key "B" select index 1. On a miss, the two
        ''' styles differ.
        ''' </summary>
        Private Sub SetKeyValueInternal(ByVal iKey As String, ByVal iValue As String, ByVal iValueValid As Boolean, ByVal iAdding As Boolean)

            If DropDownStyle = ComboBoxStyle.DropDownList Then
                Dim liIndex As Integer = 0, lItem As Object
                For Each lItem In Items
                    If TypeOf lItem Is IBExCBItemKeyText Then
                        If CType(lItem, IBExCBItemKeyText).getKey = iKey Then
                            MyBaseSelectedIndex = liIndex
                            Exit Sub
                        End If
                    ElseIf TypeOf lItem Is String AndAlso CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = liIndex
                        Exit Sub
                    End If
                    liIndex += 1
                Next

                ' DropDownList cannot show free text, so a missing key becomes a new entry holding
                ' both key and value; DataSourceAdd throws ArgumentException in Immutable mode.
                DataSourceAdd(New BExKeyValue(iKey, iValue, True))
            Else
                Dim liIndex As Integer = 0, lItem As Object
                For Each lItem In Items
                    If TypeOf lItem Is IBExCBItemKeyText Then
                        If CType(lItem, IBExCBItemKeyText).getKey = iKey Then
                            MyBaseSelectedIndex = liIndex
                            Exit Sub
                        End If
                    ElseIf TypeOf lItem Is String AndAlso CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = liIndex
                        Exit Sub
                    End If
                    liIndex += 1
                Next

                ' DropDown accepts free text, so a missing key becomes the edit text and the list
                ' is left unchanged.
                Text = iKey
            End If

        End Sub

#Disable Warning BC42105 ' Funktionspfad steht nicht für alle Steuerpfade zur Verfügung
        ''' <summary>
        ''' Uses the same search as SetKeyValueInternal. On a miss, DropDownList adds an entry whose
        ''' value is the key itself, and DropDown writes the key as text.
        ''' </summary>
        Public Sub SetKey(ByVal iKey As String)
            If DropDownStyle = ComboBoxStyle.DropDownList Then
                Dim liIndex As Integer
                liIndex = 0
                Dim lItem As Object
                For Each lItem In Items
                    If TypeOf lItem Is IBExCBItemKeyText Then
                        If CType(lItem, IBExCBItemKeyText).getKey = iKey Then
                            MyBaseSelectedIndex = liIndex
                            Exit Sub
                        End If
                    ElseIf TypeOf lItem Is String AndAlso CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = liIndex
                        Exit Sub
                    End If
                    liIndex += 1
                Next

                ' Throws ArgumentException in Immutable mode; RegGetValue catches exactly that
                ' exception.
                DataSourceAdd(New BExKeyValue(iKey, iKey, True))
            Else
                Dim liIndex As Integer
                liIndex = 0
                Dim lItem As Object
                For Each lItem In Items
                    If TypeOf lItem Is IBExCBItemKeyText Then
                        If CType(lItem, IBExCBItemKeyText).getKey = iKey Then
                            MyBaseSelectedIndex = liIndex
                            Exit Sub
                        End If
                    ElseIf TypeOf lItem Is String AndAlso CType(lItem, String) = iKey Then
                        MyBaseSelectedIndex = liIndex
                        Exit Sub
                    End If
                    liIndex += 1
                Next

                ' When the search finds no match, this text write runs through OnTextChanged, so
                ' the usual cleansing and registry handling apply.
                Text = iKey
            End If

        End Sub
#Enable Warning BC42105 ' Funktionspfad steht nicht für alle Steuerpfade zur Verfügung

        'Clears undoes all, gets pure key and clear everything else. if not mutable or else only keys are allwed
        Private Function DataSourceAdd(ByVal iBEXKeyValue As IBExCBItemKeyText) As Integer
            ' The exception message carries the rejected key.
            If OperationMode = EnumOperationMode.Immutable Then Throw New ArgumentException("Attempt to add Value " & iBEXKeyValue.getKey)
            Dim liIndex As Integer
            ' Without a list, the entry goes straight into Items: the inner box's items when
            ' attached, or the cached list when detached.
            If oDataSource Is Nothing Then
                liIndex = Items.Add(iBEXKeyValue)
            Else
                ' A history set adds the entry itself, and its position is found afterwards by key
                ' in the bound list.
                If Not mHistory Is Nothing Then
                    mHistory.AddToHistory(iBEXKeyValue)
                    liIndex = Me.GetIndexForKey(iBEXKeyValue.getKey)
                Else
                    ' IList.Add returns the new entry's position, which becomes the selection
                    ' below.
                    liIndex = oDataSource.Add(iBEXKeyValue)
                End If
                ' Rebinds so the new entry is visible before it is selected by index.
                ReSetProperDataSource()
            End If
            ' Not found (-1) leaves the selection unchanged.
            If liIndex <> -1 Then MyBaseSelectedIndex = liIndex
        End Function
        ''' <summary>
        ''' Searches the bound list by key and returns the position of the first match or -1. When
        ''' nothing is bound (DropDown style shows strings instead), it falls back to oDataSource.
        ''' Having neither fails the trace and returns -1.
        ''' </summary>
        Private Function GetIndexForKey(ByVal iKey As String) As Integer
            Dim li As Integer
            ' The counter starts at 0 by default and advances for every entry, including entries
            ' of unexpected types, so positions match the bound list.
            If Not MyBaseDatasource Is Nothing Then
                For Each lItem As Object In MyBaseDatasource
                    If TypeOf lItem Is IBExCBItemKeyText Then
                        If (DirectCast(lItem, IBExCBItemKeyText)).getKey = iKey Then Return li
                    ElseIf TypeOf lItem Is String Then
                        If CType(lItem, String) = iKey Then Return li
                    Else
                        Trace.Fail("Strange type in datasource")
                    End If
                    li += 1
                Next
                Return -1
            ElseIf Me.DropDownStyle = ComboBoxStyle.DropDown AndAlso Not Me.oDataSource Is Nothing Then
                Return BExHistoryEnabledSet.IListGetKeyIndex(oDataSource, iKey)
            End If
            Trace.Fail("Datasource not yet set") : Return -1
        End Function

        '------------------- Debugging added

        Private mLogTextBOx As System.Windows.Forms.TextBox
        ''' <summary>
        ''' Optional sink for the debug trace; without one, logText drops messages.
        ''' </summary>
        Public Property logTextBox() As System.Windows.Forms.TextBox
            Get
                Return mLogTextBOx
            End Get
            Set(ByVal Value As System.Windows.Forms.TextBox)
                mLogTextBOx = Value
            End Set
        End Property

        ''' <summary>
        ''' Appends the object's ToString, or "(nothing)" for Nothing, after a colon.
        ''' </summary>
        Private Sub DebugOut(ByVal iSTr As String, ByVal iobj As Object)
            If iobj Is Nothing Then
                logText(iSTr & ":(nothing)")
            Else
                logText(iSTr & ":" & iobj.ToString)
            End If

        End Sub

        Private Sub DebugOut(ByVal iSTr As String)
            logText(iSTr)
        End Sub
        ''' <summary>
        ''' Each message becomes one line of the log box.
        ''' </summary>
        Private Sub logText(ByVal iText As String)
            If Not mLogTextBOx Is Nothing Then
                mLogTextBOx.Text &= iText & vbCrLf
            End If
        End Sub

        ''' <summary>
        ''' Readiness flags that Attach requires, together with the inner box's created, parented
        ''' and painted flags.
        ''' </summary>
        Private mLoaded As Boolean = False
        Private mParentAssigned As Boolean = False
        Friend mCreated As Boolean = False

        ''' <summary>
        ''' Each readiness event sets its flag and then tries Attach; Attach itself returns until
        ''' all flags are set.
        ''' </summary>
        Private Sub BExBCTwoColumnDetachedDropDown_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
            mLoaded = True
            Attach()
        End Sub

        ''' <summary>
        ''' Removing the parent clears the flag, but an already attached control stays attached,
        ''' because Attach only guards the transition.
        ''' </summary>
        Private Sub BExBCTwoColumnDetachedDropDown_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
            If Not Parent Is Nothing Then
                mParentAssigned = True
            Else
                mParentAssigned = False
            End If
            If smDebug Then DebugOut("Assigning Parent " & mParentAssigned.ToString)
            Attach()
        End Sub

        ''' <summary>
        ''' The base runs first so creation is complete before the flag is set and Attach is tried.
        ''' </summary>
        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            If smDebug Then DebugOut("CreateCOntrol")
            mCreated = True
            Attach()
        End Sub

        '===================================================================
        'Hintergrund: Interface HighlightControl
        '===================================================================
        Public Sub HighLight(ByVal iHighLightStyle As IBExBCHighlightControl.BExBCHighLightStyle) Implements IBExBCHighlightControl.HighLight
            ' The lazily created GUID identifies this instance to BExBCHighLight across repeated
            ' calls.
            If String.IsNullOrEmpty(mGUID) Then mGUID = BExGUID.GetGuid25()
            BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
        End Sub


        ''' <summary>
        ''' These protected helpers act on the inner box directly, regardless of attach mode.
        ''' </summary>
        Protected Sub BeginUpdate()
            mInnerComboBox.BeginUpdate()
        End Sub
        Protected Sub EndUpdate()
            mInnerComboBox.EndUpdate()
        End Sub
        Protected Sub [Select](ByVal iPos As Integer, ByVal iLen As Integer)
            mInnerComboBox.Select(iPos, iLen)
        End Sub


#Region "Inner Class"
        ''' <summary>
        ''' The actual ComboBox. It forwards text, selection, key and drop-down events to the owning
        ''' control, reports readiness through its flags and Attach calls, and paints items in one
        ''' or two columns.
        ''' </summary>
        Private Class InnerCB
            Inherits System.Windows.Forms.ComboBox
            Private mParent As BExBCTwoColumnDetachedDropDown

            ''' <summary>
            ''' LineLimit lays out only whole lines inside the item rectangle, so item text is not
            ''' shown as clipped half lines.
            ''' </summary>
            Shared sStringFormat As New System.Drawing.StringFormat(System.Drawing.StringFormatFlags.LineLimit)


            Friend Sub New(ByVal iParent As BExBCTwoColumnDetachedDropDown)
                MyBase.New()
                mParent = iParent
            End Sub

            ''' <summary>
            ''' The base raises SelectedItemChanged first, then the owner reacts.
            ''' </summary>
            Protected Overrides Sub OnSelectedItemChanged(ByVal e As System.EventArgs)
                MyBase.OnSelectedItemChanged(e)
                mParent.InnerCB_OnSelectedItemChanged(e)
                'Ist noch verwirrend
            End Sub

            ''' <summary>
            ''' The owner calls this after processing, to raise this box's own TextChanged through
            ''' the ComboBox base.
            ''' </summary>
            Friend Sub MyBaseOnTextChanged(ByVal e As EventArgs)
                MyBase.OnTextChanged(e)
            End Sub

            ''' <summary>
            ''' Every text change goes to the owner instead of the base; the owner decides whether
            ''' MyBaseOnTextChanged runs.
            ''' </summary>
            Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
                mParent.OnTextChanged(e)
            End Sub

            Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
                MyBase.OnEnter(e)
            End Sub
            ''' <summary>
            ''' -1 means unset, in which case SplitWidth uses half the drop-down width.
            ''' </summary>
            Private mSplitWidth As Integer = -1
            ''' <summary>
            ''' Index of the last committed selection; it lets the edit area paint a key/text entry
            ''' when SelectedItem is only a string.
            ''' </summary>
            Dim mCommitedIndex As Integer = -1
            ''' <summary>
            ''' Works out what to draw, then paints either a plain string or a key/text entry
            ''' according to the owner's key/value mode. Index -1 uses the selected item or the
            ''' entry at the last committed index. An in-range index uses the item, the bound list
            ''' entry at that index, or the item's string.
            ''' </summary>
            Private Sub BExImageListBox_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles MyBase.DrawItem
                ' The first draw counts as the first paint, letting Attach pass its painted check
                ' for non-DropDown styles, then repaints with the attached state.
                If Not mPainted Then mPainted = True : mParent.Attach() : Me.Refresh()
                Dim lSB, lBackBrush As SolidBrush, lStringSize As SizeF, liIndex As Integer
                Dim lCB As IBExCBItemKeyText, lsText As String
                lCB = Nothing : lsText = ""
                ' Nothing is drawn while hidden or disabled.
                If (Visible) Then
                    ' maybe we are invisible before we are attached ?
                    If Not Enabled Then Exit Sub
                    ' With no items, or with a non key/text selection and no committed index,
                    ' nothing is resolved and nothing is drawn.
                    If e.Index = -1 Then
                        If Items.Count = 0 Then Exit Sub
                        If Not (TypeOf (SelectedItem) Is IBExCBItemKeyText) Then
                            If mCommitedIndex <> -1 Then lCB = CType(CType(Me.DataSource, IList)(mCommitedIndex), IBExCBItemKeyText)
                        Else
                            lCB = CType(SelectedItem, IBExCBItemKeyText)
                        End If
                    ElseIf e.Index >= 0 AndAlso e.Index < Items.Count Then
                        ' In DropDown style the items are strings, so the entry at the same
                        ' position in the bound list is used when it is a key/text item.
                        If Not (TypeOf (Items.Item(e.Index)) Is IBExCBItemKeyText) Then
                            ' A bound entry of another type stops drawing for this row.
                            If TypeOf Me.DataSource Is IList AndAlso CType(DataSource, IList).Count > e.Index Then
                                If Not TypeOf (CType(Me.DataSource, IList)(e.Index)) Is IBExCBItemKeyText Then Exit Sub
                                lCB = DirectCast(CType(Me.DataSource, IList)(e.Index), IBExCBItemKeyText)
                            ElseIf TypeOf (Items.Item(e.Index)) Is String Then
                                ' Without a usable bound entry, the string item is drawn as plain
                                ' text.
                                lsText = CType(Items.Item(e.Index), String)
                            End If
                        Else : lCB = CType(Items.Item(e.Index), IBExCBItemKeyText)
                        End If
                    End If

                    liIndex = 0

                    Dim lFont As System.Drawing.Font
                    ' Two drawing paths follow: plain string (no key/text entry), and key/text
                    ' entry.
                    If lCB Is Nothing Then
                        ' VB compares Nothing as an empty string, so this runs only for non-empty
                        ' text.
                        If lsText <> Nothing Then
                            lFont = e.Font
                            lStringSize = e.Graphics.MeasureString(" ", lFont)
                            lSB = New SolidBrush(e.ForeColor)
                            ' The edit area gets a half-width orange band. In DropDown style the
                            ' text is then drawn over it and drawing stops; other styles add a
                            ' magenta band and continue with the row drawing.
                            If (e.State And DrawItemState.ComboBoxEdit) <> 0 Then
                                e.Graphics.FillRectangle(Brushes.Orange, New RectangleF(e.Bounds.X, e.Bounds.Y, _
                                    CInt(e.Bounds.Width / 2), e.Bounds.Height))
                                If Me.DropDownStyle = ComboBoxStyle.DropDown Then
                                    e.Graphics.DrawString(lsText, Me.Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)

                                    lSB.Dispose()
                                    Exit Sub
                                Else : e.Graphics.FillRectangle(Brushes.Magenta, New RectangleF(e.Bounds.X, e.Bounds.Y, _
                                    CInt(e.Bounds.Width / 2), e.Bounds.Height))
                                End If
                            End If
                            ' Selected list rows use ActiveCaption. In this branch there is no
                            ' key/text entry, so the item color check fails and the default
                            ' background is used.
                            If (e.State And DrawItemState.Selected) <> 0 AndAlso (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                                lBackBrush = New SolidBrush(SystemColors.ActiveCaption)
                            Else
                                'ColorPick, otherWise default kram
                                'not sure if this works wih multi backcolor property, or multi selections, marking..
                                'maybe set Highlight property that take proprty entry Item.BackColor as fix (vs overridden Backcolor cb property)
                                If (e.State And DrawItemState.ComboBoxEdit) = 0 AndAlso TypeOf lCB Is IBExCBItemColor AndAlso _
                                   CType(lCB, IBExCBItemColor).BackColor <> System.Drawing.Color.Empty Then
                                    lBackBrush = New SolidBrush(CType(lCB, IBExCBItemColor).BackColor)
                                Else
                                    lBackBrush = New SolidBrush(e.BackColor)
                                End If

                            End If
                            e.Graphics.FillRectangle(lBackBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                            lBackBrush.Dispose()
                            ' The measured size is reset to zero, so every x offset below (width ×
                            ' index + width) is zero and text starts at the row's left edge.
                            lStringSize = New SizeF(0.0F, 0.0F)
                            ' TwoColumn draws the text twice, separated by a gray line at
                            ' SplitWidth. Example: drop-down width 200 with no split set gives a
                            ' line at X+100 and the second text at X+102. KeyOnly and KeyValue
                            ' draw it once; empty text falls back to SelectedText.
                            Select Case mParent.mDDKeyValueMode ' Ich will hier nochmal auf Enum Switchen; aber OnlyValue!!
                                Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.TwoColumn
                                    ' Teil 1 Key + Value
                                    If lsText <> String.Empty Then
                                        e.Graphics.DrawString(lsText, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    Else
                                        e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    End If

                                    ' Teil 2 Description
                                    If lsText <> String.Empty Then
                                        ' The separator spans the row's own height from its top
                                        ' edge.
                                        e.Graphics.DrawLine(Pens.DarkGray, _
                                                        e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                        e.Bounds.Y, _
                                                        e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                        e.Bounds.Y + ItemHeight)
                                        e.Graphics.DrawString(lsText, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + SplitWidth + 2 + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    Else
                                        e.Graphics.DrawLine(Pens.DarkGray, _
                                                           e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                           0, _
                                                           e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                           ItemHeight)
                                        e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                          e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                           e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    End If
                                ' The string is drawn as is; for a plain string the placeholder
                                ' checks give back the same text.
                                Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly
                                    Dim lsKey As String = lsText
                                    If lsKey = "%NV%" Then lsKey = lsText
                                    If lsKey = "%NM%" Then lsKey = lsText
                                    If lsKey <> String.Empty Then
                                        e.Graphics.DrawString(lsKey, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    Else
                                        e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    End If
                                ' A plain string has no separate value, so the string itself is
                                ' drawn.
                                Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyValue
                                    Dim lsValue As String = lsText
                                    If lsValue <> String.Empty Then
                                        e.Graphics.DrawString(lsValue, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    Else
                                        e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                            e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                             e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                    End If

                            End Select
                            lSB.Dispose()
                            Exit Sub
                        End If
                    Else
                        'funktioniert noch nicht 100%ig,wenn lCB Values ohne Key hat und Key Wert stärker als Value ist! Dann wird bei Value ..Key
                        'Text ohne key eingetragen ; ; ; vermutlich auch bei KeyOnly
                        lFont = e.Font
                        ' Key/text entries use the same layout as plain strings, but the columns
                        ' come from the entry's display text and display key.
                        lStringSize = e.Graphics.MeasureString(" ", lFont)
                        lSB = New SolidBrush(e.ForeColor)
                        ' In DropDown style the edit area shows the entry's key and also sets this
                        ' box's text to it. That write goes through the owner's OnTextChanged like
                        ' any other text change.
                        If (e.State And DrawItemState.ComboBoxEdit) <> 0 Then
                            If Me.DropDownStyle = ComboBoxStyle.DropDown Then
                                e.Graphics.DrawString(lCB.getKey(), Me.Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)
                                If BExBCTwoColumnDetachedDropDown.smDebug Then _
                                    mParent.DebugOut("DrawItem:SetText" & lCB.getKey)
                                ' This makes the edit text equal the key, which is what Key and
                                ' the registry store in DropDown style.
                                Me.Text = lCB.getKey
                                lSB.Dispose()
                                Exit Sub
                            Else
                                e.Graphics.FillRectangle(Brushes.Beige, New RectangleF(e.Bounds.X, e.Bounds.Y, _
                                CInt(e.Bounds.Width / 2), e.Bounds.Height))
                            End If
                        End If
                        ' Selected list rows use ActiveCaption; other list rows use the entry's
                        ' own BackColor when it implements IBExCBItemColor with a non-empty color,
                        ' and the default otherwise.
                        If (e.State And DrawItemState.Selected) <> 0 AndAlso (e.State And DrawItemState.ComboBoxEdit) = 0 Then
                            lBackBrush = New SolidBrush(SystemColors.ActiveCaption)
                        Else
                            'ColorPick, otherWise default kram
                            'not sure if this works wih multi backcolor property, or multi selections, marking..
                            'maybe set Highlight property that take proprty entry Item.BackColor as fix (vs overridden Backcolor cb property)
                            If (e.State And DrawItemState.ComboBoxEdit) = 0 AndAlso TypeOf lCB Is IBExCBItemColor AndAlso _
                               CType(lCB, IBExCBItemColor).BackColor <> System.Drawing.Color.Empty Then
                                lBackBrush = New SolidBrush(CType(lCB, IBExCBItemColor).BackColor)
                            Else
                                lBackBrush = New SolidBrush(e.BackColor)
                            End If

                        End If
                        e.Graphics.FillRectangle(lBackBrush, e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
                        lBackBrush.Dispose()
                        lStringSize = New SizeF(0.0F, 0.0F)
                        ' TwoColumn puts the display text on the left and the display key right of
                        ' the separator; an empty part is replaced by SelectedText.
                        Select Case mParent.mDDKeyValueMode ' Ich will hier nochmal auf Enum Switchen; aber OnlyValue!!
                            Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.TwoColumn
                                ' Teil 1 Key + Value
                                If lCB.getDisplayText <> String.Empty Then
                                    e.Graphics.DrawString(lCB.getDisplayText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                Else
                                    e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                End If

                                ' Teil 2 Description
                                If lCB.getDisplayKey <> String.Empty Then
                                    ' The split position is the same as for plain strings:
                                    ' SplitWidth, or half the drop-down width when unset.
                                    e.Graphics.DrawLine(Pens.DarkGray, _
                                                    e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                    e.Bounds.Y, _
                                                    e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                    e.Bounds.Y + ItemHeight)
                                    e.Graphics.DrawString(lCB.getDisplayKey, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + SplitWidth + 2 + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                Else
                                    e.Graphics.DrawLine(Pens.DarkGray, _
                                                    e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                    e.Bounds.Y, _
                                                    e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                                    e.Bounds.Y + ItemHeight)
                                    e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + SplitWidth + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                End If
                            ' Example: key "%NV%" with display text "none" draws "none"; an
                            ' ordinary key is drawn as is.
                            Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyOnly
                                Dim lsKey As String = lCB.getKey
                                If lsKey = "%NV%" Then lsKey = lCB.getDisplayText
                                If lsKey = "%NM%" Then lsKey = lCB.getDisplayText
                                If lsKey <> String.Empty Then
                                    e.Graphics.DrawString(lsKey, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                Else
                                    e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                End If
                            ' One column holding whatever BExTextServices.DisplayText builds from
                            ' the display key and the display text.
                            Case BExBCTwoColumnDropDown.EnumDDKeyValueMode.KeyValue
                                Dim lsValue As String = BExTextServices.DisplayText(lCB.getDisplayKey, lCB.getDisplayText)
                                If lsValue <> String.Empty Then
                                    e.Graphics.DrawString(lsValue, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                Else
                                    e.Graphics.DrawString(SelectedText, e.Font, lSB, New RectangleF( _
                                        e.Bounds.X + lStringSize.Width * liIndex + lStringSize.Width, _
                                         e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                                End If
                        End Select
                        lSB.Dispose()
                    End If
                End If
            End Sub

            ''' <summary>
            ''' Records the committed index before forwarding, so the next edit-area draw can
            ''' resolve the committed entry.
            ''' </summary>
            Private Sub BExBCTwoColumnDropDown_SelectionChangeCommitted(ByVal sender As Object, _
                            ByVal e As System.EventArgs) Handles MyBase.SelectionChangeCommitted
                mCommitedIndex = SelectedIndex
                mParent.InnerCB_SelectionChangeCommitted(sender, e)

            End Sub
            Public Property SplitWidth() As Integer
                Get
                    ' Integer division: a drop-down width of 201 gives 100.
                    If mSplitWidth = -1 Then Return DropDownWidth \ 2
                    Return mSplitWidth
                End Get
                Set(ByVal Value As Integer)
                    mSplitWidth = Value
                End Set
            End Property

            ''' <summary>
            ''' Each item is sized to the control minus 2 pixels in both directions.
            ''' </summary>
            Private Sub MyItemMeasureItem(ByVal sender As System.Object, ByVal e As MeasureItemEventArgs) Handles MyBase.MeasureItem
                e.ItemHeight = Height - 2
                e.ItemWidth = Width - 2
            End Sub

            Private Sub UCDD_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleCreated
            End Sub

            Protected Overrides Sub CreateHandle()
                MyBase.CreateHandle()
            End Sub

            ''' <summary>
            ''' A new handle is a readiness event; Attach decides whether everything is ready.
            ''' </summary>
            Protected Overrides Sub OnHandleCreated(ByVal e As System.EventArgs)
                MyBase.OnHandleCreated(e)
                mParent.Attach()
            End Sub

            Protected Overrides Sub DestroyHandle()
                MyBase.DestroyHandle()
            End Sub

            ''' <summary>
            ''' Saves the inner state before the window is gone, so a recreated handle can restore
            ''' it through Attach.
            ''' </summary>
            Private Sub UCDD_HandleDestroyed(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.HandleDestroyed
                Try
                    mParent.Detach()
                Catch lex As Exception
                    'ignore exception i.e. comboboxes cant be changed while disposing
                    BExTrace.WriteException("BExBCHIstoryTextBox2:Error in Handle Destroyed", lex)
                End Try
            End Sub
            ''' <summary>
            ''' Readiness flags read by the owner's Attach: first paint, and parent assignment.
            ''' </summary>
            Friend mPainted As Boolean = False, mParented As Boolean = False
            Private Sub InnerCB_ParentChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ParentChanged
                ' Tests the owner reference passed to the constructor, not the Parent property, so
                ' the flag is True whenever an owner was given.
                If Not mParent Is Nothing Then mParented = True Else mParented = False
                mParent.Attach()
            End Sub
            Friend mCreated As Boolean = False
            Protected Overrides Sub OnCreateControl()
                MyBase.OnCreateControl()
                mCreated = True
                mParent.Attach()
            End Sub

            ''' <summary>
            ''' The base raises KeyPress first; the owner's filter may then set Handled, which
            ''' suppresses the character.
            ''' </summary>
            Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
                MyBase.OnKeyPress(e)
                mParent.InnerCB_OnKeyPress(e)

            End Sub

            ''' <summary>
            ''' F12 toggles the display mode through BExTextServices, repaints, and is not forwarded
            ''' to TCKeyDown.
            ''' </summary>
            Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
                MyBase.OnKeyDown(e)
                If e.KeyCode = Keys.F12 Then
                    BExTextServices.toggleDisplayKeyValueMode()
                    e.Handled = True
                    Me.Refresh()
                    Exit Sub
                End If
                If Not mParent Is Nothing Then
                    mParent.InnerCB_OnKeyDown(e)
                End If
            End Sub

            ''' <summary>
            ''' Re-raised from the owner so subscribers see the outer control as sender.
            ''' </summary>
            Private Sub InnerCB_DropDown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.DropDown
                mParent.RaiseEventDropDown(e)
            End Sub

            ''' <summary>
            ''' The background is painted before any item is drawn, so this is usually where the
            ''' painted flag is set first.
            ''' </summary>
            Protected Overrides Sub OnPaintBackground(ByVal pevent As System.Windows.Forms.PaintEventArgs)
                'Bug windows.forms.combobox
                'Erst OnPaintBackgound, dann ondrawitem, 
                If Not mPainted Then mPainted = True : mParent.Attach()
                MyBase.OnPaintBackground(pevent)
            End Sub

            ''' <summary>
            ''' A third entry point for the first-paint flag, covering paints that bypass the
            ''' background and item drawing.
            ''' </summary>
            Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
                If Not mPainted Then mPainted = True : mParent.Attach()
                MyBase.OnPaint(e)
            End Sub
        End Class

#End Region
        ''' <summary>
        ''' Initial means the wrapper properties use the cache fields; Attached means they use the
        ''' inner box.
        ''' </summary>
        Private Enum EnumMode
            Initial
            Attached

        End Enum
        ''' <summary>
        ''' Only stored; nothing in this class applies it to the inner box.
        ''' </summary>
        Public Property AccessibleNameBeginning() As String
            Get
                Return mAccessibleNameBeginning
            End Get
            Set(ByVal Value As String)
                mAccessibleNameBeginning = Value
            End Set
        End Property
        'wrapped..redirected attachments, why needed?, well nuetolire Werte die ohne Attachment anf unginstige Klehen zu Fehlern fuehren. 
#Region " Properties "
        ''' <summary>
        ''' Colors are kept on both controls so the inner box matches the outer control.
        ''' </summary>
        Public Overrides Property BackColor() As System.Drawing.Color
            Get
                Return MyBase.BackColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                MyBase.BackColor = Value
                ' When the inner box is Nothing, only the outer value is set.
                If Not mInnerComboBox Is Nothing Then mInnerComboBox.BackColor = Value
            End Set
        End Property
        Public Overrides Property ForeColor() As System.Drawing.Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal Value As System.Drawing.Color)
                MyBase.ForeColor = Value
                If Not mInnerComboBox Is Nothing Then mInnerComboBox.ForeColor = Value
            End Set
        End Property
        Private mAccessibleNameBeginning As String = ""
        ''' <summary>
        ''' Sets the accessible name on both the outer control and the inner box; the getter reads
        ''' the outer value.
        ''' </summary>
        Public Property AccessibleNameLocal() As String
            Get
                Return MyBase.AccessibleName
            End Get
            Set(ByVal Value As String)
                MyBase.AccessibleName = Value
                If Not mInnerComboBox Is Nothing Then mInnerComboBox.AccessibleName = Value
            End Set
        End Property
#End Region
    End Class
End Namespace
