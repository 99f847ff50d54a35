' An owner-drawn ComboBox whose items expose a key and a display text, painted as two columns
' split by a line, key only, or a combined string. The list is kept in a shadowed DataSource and,
' once history is set up, wrapped in a BExHistoryEnabledSet. DropDownList binds the item objects,
' while DropDown and Simple fill Items with key strings, and the DropDownStyle setter carries the
' current value across a switch. Typing is filtered: OnKeyPress drops characters outside the
' allowed list, and OnTextChanged cleanses the text through FixText and CleanseStr, enforces the
' no-leading rule and writes to the registry. The flags oDataSourceSetByMe, mSetByMe and
' mSelectionChangedByMe stop the control from reacting to text or selection changes it makes
' itself. Entering the control can open the list, and leaving it stores the current value in the
' history.
Option Explicit On 
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Diagnostics
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Window

Namespace BExControls.BExBCTwoColumnDD

''' <summary>
''' The three interfaces are served by RegKeyAppKey, RegKeyValueKey, RegMode, RegGetValue and
''' RegSetValue; by HighLight; and by RestrictionMode.
''' </summary>
Public Class BExBCTwoColumnDropDown
    Inherits ComboBox
    Implements IBExBCRegSetGet
    Implements IBExBCHighlightControl
    Implements IBExBCRestriction

    '********************** History functionality with datasource *****************
    'outsourceall history functionality in BExHistoryenabledSet, seesaw model
    'remains same
    Public Enum BExBCTextBoxValidationMode
        Strict
        Warn
        Convert
    End Enum

    ''' <summary>
    ''' Shared by every instance and used for all item text; LineLimit makes DrawString lay out only
    ''' whole lines in the item rectangle, so partly visible lines are not drawn.
    ''' </summary>
    Private Shared sStringFormat As New StringFormat(StringFormatFlags.LineLimit)
    ''' <summary>
    ''' Gates every DebugOut call; while False those calls are skipped.
    ''' </summary>
    Private Shared smDebug As Boolean = False

    Public Sub New()
        MyBase.New()

        ' With OwnerDrawFixed, the base control leaves the painting of the list rows and the edit
        ' area to BExImageListBox_DrawItem.
        MyBase.DrawMode = DrawMode.OwnerDrawFixed
        ' A new ComboBox starts in DropDown, so this runs the shadowed setter. With no selection
        ' and no source, it only switches style and binds the base to the still-empty oDataSource.
        DropDownStyle = ComboBoxStyle.DropDownList
        mHistoryUseFilter = False
        ' The handler ignores both arguments, so Nothing is passed for each.
        mTimer_Elapsed(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Forces the control visible, enabled and into DropDownList. Because DropDownStyle is the
    ''' shadowed property, a real style change also rebinds the data.
    ''' </summary>
    Private Sub mTimer_Elapsed(ByVal sender As System.Object, ByVal e As System.Timers.ElapsedEventArgs)
        Visible = True
        Enabled = True
        DropDownStyle = ComboBoxStyle.DropDownList
    End Sub

    ''' <summary>
    ''' Sizes each measured row to the control's height and width minus 2 pixels.
    ''' </summary>
    Private Sub MyItemMeasureItem(ByVal sender As Object, ByVal e As MeasureItemEventArgs) Handles MyBase.MeasureItem
        e.ItemHeight = Height - 2
        e.ItemWidth = Width - 2
    End Sub

    ''' <summary>
    ''' Paints one row or the edit area. For index -1 (the edit area) the item is SelectedItem.
    ''' Otherwise it is Items(e.Index), or, if that is not an IBExCBItemKeyText, the element at the
    ''' same index of the shadowed DataSource. That fallback matters in DropDown and Simple styles,
    ''' where Items hold only the key strings from FillStringDataSource while the source or history
    ''' holds the real objects. Nothing is drawn when the control is hidden or disabled, or when no
    ''' item resolves.
    ''' </summary>
    Private Sub BExImageListBox_DrawItem(ByVal sender As Object, ByVal e As DrawItemEventArgs) Handles MyBase.DrawItem

        Dim lBrush As SolidBrush
        Dim lBrushText As SolidBrush
        Dim lItemIndent As Integer
        Dim lItem As IBExCBItemKeyText = Nothing

        If Visible Then
            If Enabled = False Then
                Exit Sub
            End If
            If e.Index = -1 Then
                If Items.Count = 0 Then
                    Exit Sub
                End If
                If TypeOf SelectedItem Is IBExCBItemKeyText Then
                    lItem = CType(SelectedItem, IBExCBItemKeyText)
                Else
                    Exit Sub
                End If
            Else
                If e.Index >= 0 AndAlso e.Index < Items.Count Then
                    If Not TypeOf Items(e.Index) Is IBExCBItemKeyText Then
                        If TypeOf DataSource Is System.Collections.IList AndAlso CType(DataSource, System.Collections.IList).Count > e.Index Then
                            If Not TypeOf DataSource(e.Index) Is IBExCBItemKeyText Then
                                Exit Sub
                            Else
                                lItem = CType(DataSource(e.Index), IBExCBItemKeyText)
                            End If
                        End If
                    Else
                        lItem = CType(Items(e.Index), IBExCBItemKeyText)
                    End If
                End If
            End If
            ' lItemIndent and llSizeSpace stay zero, so every x offset below reduces to
            ' e.Bounds.X, or to e.Bounds.X plus SplitWidth for the second column.
            lItemIndent = 0

            If lItem Is Nothing Then
                Exit Sub
            End If

            Dim lFont As Font = e.Font
            Dim lCharSize As SizeF = e.Graphics.MeasureString(" ", lFont)
            lBrushText = New SolidBrush(e.ForeColor)
            ' In the edit area of DropDown style only the key is drawn, and Text is set to that
            ' key so the editable text matches what is shown. The method ends there after
            ' disposing the text brush, and no background brush is created.
            If (e.State And DrawItemState.ComboBoxEdit) <> DrawItemState.None Then
                If DropDownStyle = ComboBoxStyle.DropDown Then
                    e.Graphics.DrawString(lItem.getKey, Font, Brushes.Black, e.Bounds.X, e.Bounds.Y)
                    Me.Text = lItem.getKey
                    lBrushText.Dispose()
                    Exit Sub
                Else
                    e.Graphics.FillRectangle(Brushes.Beige, New RectangleF(e.Bounds.X, e.Bounds.Y, CType(e.Bounds.Width / 2, Integer), e.Bounds.Height))
                End If
            End If
            ' A highlighted list row uses ActiveCaption. An unselected list row whose item
            ' implements IBExCBItemColor with a non-empty BackColor uses that colour. The edit
            ' area and every other row use the system-supplied e.BackColor.
            If (e.State And DrawItemState.Selected) <> DrawItemState.None AndAlso (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.None Then
                lBrush = New SolidBrush(SystemColors.ActiveCaption)
            ElseIf (e.State And DrawItemState.ComboBoxEdit) = DrawItemState.None AndAlso TypeOf lItem Is IBExCBItemColor AndAlso Not CType(lItem, IBExCBItemColor).BackColor.Equals(Color.Empty) Then
                lBrush = New SolidBrush(CType(lItem, IBExCBItemColor).BackColor)
            Else
                lBrush = New SolidBrush(e.BackColor)
            End If

            e.Graphics.FillRectangle(lBrush, New RectangleF(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height))

            'Display the text of the item
            Dim llSizeSpace As New SizeF(0, 0)
            Dim lTopStringEnd As String
            Dim lBottomStringEnd As String
            ' TwoColumn draws the display text from the left edge, a dark grey divider at
            ' SplitWidth, and the key starting 2 pixels right of the divider. Both text rectangles
            ' are a full bound wide, so the left column is not cut at the divider. An empty
            ' display text or key is replaced by SelectedText.
            Select Case mDDKeyValueMode
                Case EnumDDKeyValueMode.TwoColumn
                    If lItem.getDisplayText <> String.Empty Then
                        e.Graphics.DrawString(lItem.getDisplayText, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    Else
                        e.Graphics.DrawString(SelectedText, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    End If
                    If lItem.getDisplayKey <> String.Empty Then
                        ' The divider runs for ItemHeight pixels, not e.Bounds.Height.
                        e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + (lCharSize.Width * lItemIndent) + llSizeSpace.Width, e.Bounds.Y, e.Bounds.X + SplitWidth + (lCharSize.Width * lItemIndent) + llSizeSpace.Width, e.Bounds.Y + ItemHeight)
                        e.Graphics.DrawString(lItem.getDisplayKey, e.Font, lBrushText, New RectangleF(e.Bounds.X + SplitWidth + 2 + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    Else
                        e.Graphics.DrawLine(Pens.DarkGray, e.Bounds.X + SplitWidth + (lCharSize.Width * lItemIndent) + llSizeSpace.Width, e.Bounds.Y, e.Bounds.X + SplitWidth + (lCharSize.Width * lItemIndent) + llSizeSpace.Width, e.Bounds.Y + ItemHeight)
                        e.Graphics.DrawString(Me.SelectedText, e.Font, lBrushText, New RectangleF(e.Bounds.X + SplitWidth + (lCharSize.Width * lItemIndent) + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    End If
                ' KeyOnly shows the key, except that an item whose key is exactly "%NV%" shows its
                ' display text instead. If the result is empty, SelectedText is drawn.
                Case EnumDDKeyValueMode.KeyOnly
                    lTopStringEnd = lItem.getKey
                    If lTopStringEnd = "%NV%" Then
                        lTopStringEnd = lItem.getDisplayText
                    End If
                    If lTopStringEnd <> String.Empty Then
                        e.Graphics.DrawString(lTopStringEnd, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    Else
                        e.Graphics.DrawString(SelectedText, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    End If
                ' KeyValue draws a single string that BExTextServices.DisplayText builds from the
                ' key and the display text, and falls back to SelectedText when that string is
                ' empty.
                Case EnumDDKeyValueMode.KeyValue
                    lBottomStringEnd = BExTextServices.DisplayText(lItem.getDisplayKey, lItem.getDisplayText)
                    If lBottomStringEnd <> String.Empty Then
                        e.Graphics.DrawString(lBottomStringEnd, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    Else
                        e.Graphics.DrawString(SelectedText, e.Font, lBrushText, New RectangleF(e.Bounds.X + lCharSize.Width * lItemIndent + llSizeSpace.Width, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height), sStringFormat)
                    End If
            End Select
            ' Both brushes are created on every paint, so they are released here.
            lBrush.Dispose()
            lBrushText.Dispose()

        End If
    End Sub

    ''' <summary>
    ''' KeyValue is 0 and is therefore the mode of a new control. Key is an alias of KeyOnly, so the
    ''' two compare equal.
    ''' </summary>
    Public Enum EnumDDKeyValueMode
        KeyOnly = 1
        KeyValue = 0
        TwoColumn = 2
        Key = KeyOnly
    End Enum

    ''' <summary>
    ''' -1 marks the automatic split; any other value is a fixed pixel offset from the row's left
    ''' edge.
    ''' </summary>
    Private mSplitWidth As Integer = -1
    ''' <summary>
    ''' With mSplitWidth at -1 and a DropDownWidth of 201, the split is 201 \ 2 = 100 pixels.
    ''' Assigning -1 again returns to the automatic split.
    ''' </summary>
    Public Property SplitWidth() As Integer
        Get
            Dim lret As Integer
            If mSplitWidth = -1 Then
                lret = DropDownWidth \ 2
            Else
                lret = mSplitWidth
            End If
            Return lret
        End Get
        Set(ByVal Value As Integer)
            mSplitWidth = Value
        End Set
    End Property

    'notwendig um overide vonCombo datasource verhalten herbeizuführen
    Protected oDataSource As System.Collections.IList = Nothing
    'Eigene die daten liefert und validiert ehe es weitergibt
    Protected oExternalDataSource As System.Collections.IList = Nothing

    'wird gebraucht um das verhalten von ComboBox datasource warning zu unterdrücken
    Protected oDataSourceSetByMe As Boolean = False

    ''' <summary>
    ''' Only stores the list and, when history exists, forwards it to the history's StaticSet; it
    ''' does not rebind the control.
    ''' </summary>
    Public Property ExternalDataSource() As System.Collections.IList
        Get
            Return oExternalDataSource
        End Get
        Set(ByVal Value As System.Collections.IList)
            If Not mHistory Is Nothing Then
                mHistory.StaticSet = Value
            End If
            oExternalDataSource = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows ComboBox.DataSource, so only code typed against this class goes through this logic.
    ''' The getter returns the history wrapper when there is one, so callers see the list the base
    ''' is bound to.
    ''' </summary>
    Public Shadows Property DataSource() As System.Collections.IList
        Get
            If Not mHistory Is Nothing Then
                Return mHistory
            Else
                Return oDataSource
            End If
        End Get
        Set(ByVal Value As System.Collections.IList)
            oDataSource = Value
            If smDebug Then
                DebugOut("Set oDAtasource ", Value)
            End If

            ' With history, the new list becomes the history's StaticSet and oDataSource points at
            ' the history itself, so the base always binds to the wrapper. setProperDataSource
            ' then binds objects or fills key strings to suit the style.
            If Not mHistory Is Nothing Then
                mHistory.StaticSet = Value
                oDataSource = mHistory
            End If

            setProperDataSource()

        End Set
    End Property

    'Hier wird ein datasource datenmodell implementiert
    Private WithEvents mHistory As BExHistoryEnabledSet
    ''' <summary>
    ''' When True, OnTextChanged clears the history filter whenever the text differs from the last
    ''' recorded text.
    ''' </summary>
    Private mHistoryUseFilter As Boolean = False

    'This Implementation is a little vague. 
    ' There is:
    ' O    The DataSource as member of the parent control 
    ' O the selected item and 
    ' O the current text in the visible control as fields. 
    'They can only be in sync in the ComBoBox.SelectedItem case and when the value exists in the datasource.
    'In the other cases we have to undertake special actions.
    Public Sub SetDataSourceWithHistoryOn(ByVal iAppKey As String, ByVal iHistoryRegKey As String, ByVal iDatasource As System.Collections.IList, Optional ByVal iOn As Boolean = True)

        ' Any earlier history is replaced. Because mHistory is WithEvents, assigning it also moves
        ' the ListChanged handling to the new instance. mRegKeyAppKey takes the same app key, so
        ' registry handling and history share it.
        Dim lHistory As New BExHistoryEnabledSet()
        lHistory.HistoryInit(iAppKey, iHistoryRegKey, iDatasource)
        mHistory = lHistory
        mRegKeyAppKey = iAppKey

        ' oDataSourceSetByMe is raised while the base is rebound, so OnTextChanged ignores the
        ' text changes this causes. The previous value is restored rather than False, so an outer
        ' guard survives. The base is bound to the history directly, whatever the current style.
        Dim lmSetByMe As Boolean = Me.oDataSourceSetByMe
        Me.oDataSourceSetByMe = True
        MyBase.DataSource = Nothing
        MyBase.DataSource = mHistory
        oDataSource = mHistory
        Me.oDataSourceSetByMe = lmSetByMe
        ' History is switched on before HistoryLoadMerge runs; with iOn False nothing is loaded.
        If iOn = False Then
            mHistory.HistoryActive = False
        Else
            mHistory.HistoryActive = True
            mHistory.HistoryLoadMerge()
        End If
    End Sub

    Public Property HistoryActive() As Boolean
        Get
            Return mHistory.HistoryActive
        End Get
        Set(ByVal Value As Boolean)
            ' The setter does nothing until SetDataSourceWithHistoryOn has created the history.
            If Not mHistory Is Nothing Then
                mHistory.HistoryActive = Value
            End If
        End Set
    End Property

    Public Shadows Property DropDownStyle() As ComboBoxStyle
        Get
            Return MyBase.DropDownStyle
        End Get
        Set(ByVal Value As ComboBoxStyle)
            ' The value is captured before the switch, the base style is changed, the data is
            ' rebound for the new style, and then the value is reapplied.
            If Value = MyBase.DropDownStyle Then
                Return
            End If
            ' we want to change the dropdwonstyle. So what value do we want to select?
            ' Also we HAVE to reset the dropdownstyle to nothing first, since the object behind is a filterstring, 
            ' it would not allow a direct switch to to anythingelse
            Dim lmStringBackValue As String
            Dim lSetValue As Boolean = False
            ' Leaving DropDownList keeps the key of the selected object.
            If MyBase.DropDownStyle = ComboBoxStyle.DropDownList AndAlso Not SelectedItem Is Nothing Then
                ' getKey is Shared, so it also works while there is no history.
                lmStringBackValue = mHistory.getKey(SelectedItem)
                lSetValue = True
            End If
            ' Leaving DropDown keeps the typed text, or mLastValidText when there is no data. The
            ' history filter is cleared before rebinding.
            If MyBase.DropDownStyle = ComboBoxStyle.DropDown Then
                If Not oDataSource Is Nothing AndAlso oDataSource.Count > 0 Then
                    lmStringBackValue = Me.Text
                Else
                    lmStringBackValue = mLastValidText
                End If
                lSetValue = True
                If Not mHistory Is Nothing Then
                    mHistory.Filter = ""
                End If
            End If
            MyBase.DropDownStyle = Value
            setProperDataSource()
            ' The value is reapplied only for DropDown, as Text, or for DropDownList, by selecting
            ' the entry whose key matches. For example, switching from DropDown with Text "A1" to
            ' DropDownList selects the entry keyed "A1". A switch to Simple, or a key with no
            ' matching entry, reapplies nothing.
            If lSetValue Then
                If MyBase.DropDownStyle = ComboBoxStyle.DropDown Then
                    Me.Text = lmStringBackValue
                End If
                If MyBase.DropDownStyle = ComboBoxStyle.DropDownList Then
                    If Not Me.oDataSource Is Nothing Then
                        Dim lBack As Object = mHistory.IListGetKeyEntry(oDataSource, lmStringBackValue)
                        If Not lBack Is Nothing Then
                            Me.SelectedItem = lBack
                        End If
                    End If
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Read only while painting; the setter does not repaint, so a change shows at the next redraw.
    ''' </summary>
    Private mDDKeyValueMode As EnumDDKeyValueMode
    Public Property DDKeyValueMode() As EnumDDKeyValueMode
        Get
            Return mDDKeyValueMode
        End Get
        Set(ByVal Value As EnumDDKeyValueMode)
            mDDKeyValueMode = Value
        End Set
    End Property

    ''' <summary>
    ''' DropDownList binds the objects, so SelectedItem is a real item. DropDown and Simple get
    ''' plain key strings, so the edit text is the key.
    ''' </summary>
    Private Sub setProperDataSource()

        Select Case DropDownStyle
            Case ComboBoxStyle.DropDownList
                MyBase.DataSource = Me.oDataSource
            Case Else
                FillStringDataSource()
        End Select

    End Sub

    Private Sub FillStringDataSource()

        ' The base is unbound under the oDataSourceSetByMe guard, so OnTextChanged ignores the
        ' text reset, and the caller's flag value is restored afterwards.
        Dim lDataSourceSetBackValue As Boolean = False
        lDataSourceSetBackValue = Me.oDataSourceSetByMe
        Me.oDataSourceSetByMe = True
        MyBase.DataSource = Nothing
        Me.oDataSourceSetByMe = lDataSourceSetBackValue
        Dim lSaveSelStart As Integer = SelectionStart
        ' Items is cleared before the Nothing check, so with no source the list ends up empty and
        ' SelectionStart is not restored.
        Items.Clear()

        If oDataSource Is Nothing Then
            Exit Sub
        End If
        Dim li As Integer = 0
        For Each lobj As Object In oDataSource
            If smDebug Then
                DebugOut("Fill DS " & li.ToString, lobj)
            End If
            li += 1
            ' Key items contribute getKey and anything else contributes ToString. For example, two
            ' items keyed "A" and "B" plus a plain 7 give Items "A", "B", "7".
            If TypeOf (lobj) Is IBExCBItemKeyText Then
                Items.Add(CType(lobj, IBExCBItemKeyText).getKey)
            Else
                Items.Add(lobj.ToString)
            End If
        Next

        'Only in case of a standard combo box. Hardly standard. Odd that the selectionstart is affected by
        'datasource alterations. This here is a workaround.
        SelectionStart = lSaveSelStart
    End Sub

    Private ReadOnly Property TextSafe() As String
        Get
            'If the items are not filled, the last known text is valid and should not be overwritten.
            If Items.Count = 0 Then
                Return mLastValidText
            Else
                Return Me.Text
            End If
        End Get
    End Property

    Public Property RegKeyAppKey() As String Implements Common.BExControls.IBExBCRegSetGet.RegKeyAppKey
        Get
            Return mRegKeyAppKey
        End Get
        Set(ByVal Value As String)
            mRegKeyAppKey = Value
        End Set
    End Property

    Public Property RegKeyValueKey() As String Implements Common.BExControls.IBExBCRegSetGet.RegKeyValueKey
        Get
            Return mRegKeyValueKey
        End Get
        Set(ByVal Value As String)
            mRegKeyValueKey = Value
        End Set
    End Property
    ''' <summary>
    ''' An empty or Nothing app key turns off every registry read and write in this class.
    ''' </summary>
    Public mRegKeyAppKey As String = ""
    Dim mRegKeyValueKey As String = ""
    ''' <summary>
    ''' Stays False until RegGetValue or RegSetValue runs; until then OnTextChanged writes nothing
    ''' to the registry.
    ''' </summary>
    Dim mRegInit As Boolean = False

    ''' <summary>
    ''' With the default ModeExplicit, RegSetValue and OnTextChanged write nothing, while
    ''' RegGetValue still reads.
    ''' </summary>
    Private mRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeExplicit
    Public Property RegMode() As BExControlsConst.EnumRegMode Implements BExControls.IBExBCRegSetGet.RegMode
        Get
            Return mRegMode
        End Get
        Set(ByVal Value As BExControlsConst.EnumRegMode)
            mRegMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Stores both keys and the mode, then reads at once.
    ''' </summary>
    Public Sub RegGetValue(ByVal imRegKeyAppKey As String, ByVal iRegKeyValue As String, Optional ByVal iRegMode As BExControlsConst.EnumRegMode = BExControlsConst.EnumRegMode.ModeSetGet) Implements BExControls.IBExBCRegSetGet.RegGetValue
        mRegKeyAppKey = imRegKeyAppKey
        mRegKeyValueKey = iRegKeyValue
        RegMode = iRegMode
        RegGetValue()
    End Sub

    ''' <summary>
    ''' Reads unless the mode is ModeSet, passing the current Text as the default. Because mRegInit
    ''' is already True, the OnTextChanged raised by this assignment can write the value straight
    ''' back when the mode allows it.
    ''' </summary>
    Public Sub RegGetValue() Implements Common.BExControls.IBExBCRegSetGet.RegGetValue
        mRegInit = True
        If RegMode <> BExControlsConst.EnumRegMode.ModeSet Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                Me.Text = BExRegistryServices.RegistryGet(mRegKeyAppKey, mRegKeyValueKey, Text)
            End If
        End If
    End Sub

    Public Sub RegSetValue() Implements Common.BExControls.IBExBCRegSetGet.RegSetValue
        mRegInit = True
        ' Writes only when the mode is neither ModeGet nor ModeExplicit.
        If RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeExplicit Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                BExRegistryServices.RegistrySet(mRegKeyAppKey, mRegKeyValueKey, Text)
            End If
        End If
    End Sub

    Public Property InitReg() As String
        Get
            ' Das wäre ja sowieso immer this.Text. Bleiben wir dabei.
            Return Text
        End Get
        Set(ByVal Value As String)
            ' Any assigned value is discarded; assigning only triggers a registry read.
            RegGetValue()
        End Set
    End Property

    Protected oRestrictionMode As IBExBCRestriction.BExBCRestrictionMode
    Public Property RestrictionMode() As Common.BExControls.IBExBCRestriction.BExBCRestrictionMode Implements Common.BExControls.IBExBCRestriction.RestrictionMode
        Get
            Return oRestrictionMode
        End Get
        Set(ByVal Value As Common.BExControls.IBExBCRestriction.BExBCRestrictionMode)
            ' Sets the private CharacterCasing field, which OnKeyPress reads, and the allowed list
            ' mValidChars. Modes without a casing assignment keep the casing of the previous mode.
            ' Uppercase and Charlist leave both unchanged, and Lowercase sets only the casing, so
            ' Charlist uses whatever Charlist was last given.
            oRestrictionMode = Value

            Select Case Value
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                    Me.CharacterCasing = CharacterCasing.Upper
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ
                    Me.CharacterCasing = CharacterCasing.Upper
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH
                    Me.CharacterCasing = CharacterCasing.Upper
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                    Me.CharacterCasing = CharacterCasing.Upper
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ0123456789_/*?"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Digits
                    mValidChars = "0123456789"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Number
                    mValidChars = "-.0123456789"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.HexNumber
                    mValidChars = "ABCDEF0123456789"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ
                    Me.CharacterCasing = CharacterCasing.Upper
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.None
                    mValidChars = ""
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Lowercase
                    Me.CharacterCasing = CharacterCasing.Lower
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ
                    Me.CharacterCasing = CharacterCasing.Lower
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
                ' CleanseStr has no case for this mode, so only OnKeyPress filters it.
                Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UpperLowerCaseAZ09
                    Me.CharacterCasing = CharacterCasing.Lower
                    mValidChars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789_"
            End Select
        End Set
    End Property

    ''' <summary>
    ''' An empty string turns off keystroke filtering; CleanseStr also filters pasted or assigned
    ''' text with it.
    ''' </summary>
    Dim mValidChars As String
    Public Property Charlist() As String
        Get
            Return mValidChars
        End Get
        Set(ByVal Value As String)
            mValidChars = Value
        End Set
    End Property

    Public RegExChar As String
    Public RegExString As String

    ''' <summary>
    ''' This is the Worker Method which sorts out illegal characters.
    ''' </summary>
    ''' <param name="iStr"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CleanseStr(ByVal iStr As String) As String

        ' Filters by mode. lowercaseAZ "Ab1" becomes "ab1", and 'a' and 'b' are kept because their
        ' upper-case forms are listed, giving "ab". Digits "12a" gives "12".
        Select Case RestrictionMode

            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.lowercaseAZ, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Digits
                ' cleanse for lower mode characters
                iStr = iStr.ToLower
                Dim llBuffer As New System.Text.StringBuilder(iStr.Length)
                For li As Integer = 0 To iStr.Length - 1
                    If mValidChars.IndexOf(iStr.Chars(li)) <> -1 OrElse mValidChars.IndexOf(Char.ToUpper(iStr.Chars(li))) <> -1 Then
                        llBuffer.Append(iStr.Chars(li))
                    End If
                Next
                Return (llBuffer.ToString())
            ' Upper-cases, then keeps only listed characters. Uppercase_09AZ "ab-1" gives "AB1";
            ' HexNumber "0xff" gives "0XFF" and then "0FF", since 'X' is not listed.
            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UppercaseAZ, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZ, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.HexNumber, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASH, Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase_09AZFSLASHWC
                iStr = iStr.ToUpper
                Dim llBuffer As New System.Text.StringBuilder(iStr.Length)
                For li As Integer = 0 To iStr.Length - 1
                    If mValidChars.IndexOf(iStr.Chars(li)) <> -1 Then
                        llBuffer.Append(iStr.Chars(li))
                    End If
                Next
                Return (llBuffer.ToString())

            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Lowercase
                Return iStr.ToLower()
            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Uppercase
                Return iStr.ToUpper()
            ' Charlist keeps only exact matches, with no case change.
            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.Charlist
                Dim llBuffer As New System.Text.StringBuilder(iStr.Length)
                For li As Integer = 0 To iStr.Length - 1
                    If mValidChars.IndexOf(iStr.Chars(li)) <> -1 Then
                        llBuffer.Append(iStr.Chars(li))
                    End If
                Next
                Return llBuffer.ToString()
            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.None
                Return iStr
            ' Number and UpperLowerCaseAZ09 fall here and return unchanged.
            Case Else
                Return iStr
        End Select
    End Function

    ''' <summary>
    ''' The text recorded at the end of each handled OnTextChanged; it is the revert target for the
    ''' no-leading rule and the fallback value when no data is loaded.
    ''' </summary>
    Private mLastValidText As String
    Private mLastValidSelectionStart As Integer
    ''' <summary>
    ''' Set while FixText assigns its cleansed text, so the nested OnTextChanged returns at once.
    ''' </summary>
    Private mSetByMe As Boolean = False
    ''' <summary>
    ''' ComboBox has no CharacterCasing property, so RestrictionMode writes this field and only
    ''' OnKeyPress reads it.
    ''' </summary>
    Private CharacterCasing As CharacterCasing

    ''' <summary>
    ''' Cleanses the text on both sides of the caret separately, so the caret stays after the same
    ''' logical characters. For example, Uppercase_09AZ "ab-c" with the caret at 3 splits into "ab-"
    ''' → "AB" and "c" → "C", giving "ABC" with the caret at 2. Any exception leaves the text as it
    ''' was.
    ''' </summary>
    Private Sub FixText()
        Dim lSelectionStart As Integer
        Dim lstartLen As Integer

        Dim lOriginal As String = Me.Text
        Dim lLength As Integer = lOriginal.Length

        lSelectionStart = Me.SelectionStart
        lstartLen = Me.SelectionLength

        Try
            'safety guard the new selection parameters
            If lSelectionStart < -1 OrElse lSelectionStart > lOriginal.Length Then
                lSelectionStart = 0
                Me.Select(0, 0)
            End If

            If lstartLen < -1 OrElse (lSelectionStart + lstartLen) > lOriginal.Length Then
                Me.Select(0, 0)
                lstartLen = 0
            End If

            lSelectionStart = Math.Min(lSelectionStart, lLength)

            lstartLen = Math.Min(lLength - lSelectionStart, lstartLen)

            Dim lBegin As String
            Dim lCorrectedBegin As String
            Dim llPosActual As Integer = lSelectionStart
            If lOriginal = String.Empty Then
                Return
            End If

            If lSelectionStart >= 0 Then
                If lSelectionStart > 0 Then
                    lBegin = lOriginal.Substring(0, lSelectionStart)
                Else
                    lBegin = ""
                End If
            Else
                lBegin = lOriginal
            End If

            lCorrectedBegin = CleanseStr(lBegin)
            llPosActual = lCorrectedBegin.Length

            Dim lEnd As String = ""
            Dim lCorrectedEnd As String = ""

            ' With the caret at the end, lEnd stays empty and the whole text is cleansed as the
            ' prefix.
            If lSelectionStart >= 0 AndAlso lSelectionStart < lOriginal.Length Then
                If lSelectionStart >= 0 Then
                    lEnd = lOriginal.Substring(lSelectionStart)
                Else
                    lEnd = lOriginal
                End If
                lCorrectedEnd = CleanseStr(lEnd)
            End If

            If lstartLen > 0 AndAlso lCorrectedEnd.Length <> lEnd.Length Then
                lstartLen = lEnd.Length - lCorrectedEnd.Length
            End If

            Dim lStringReassembled As String = lCorrectedBegin + lCorrectedEnd

            ' Text is assigned only when cleansing changed something, and the caret is placed
            ' after the cleansed prefix.
            If lStringReassembled <> lOriginal Then
                mSetByMe = True
                Me.Text = lStringReassembled
                mSetByMe = False
                If lSelectionStart > -1 Then
                    Me.SelectionStart = llPosActual
                End If
                If lstartLen > -1 Then
                    Me.SelectionLength = lstartLen
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

    Protected Overrides Sub OnTextChanged(ByVal e As System.EventArgs)
        ' These early returns also skip MyBase.OnTextChanged. A FixText rewrite therefore reaches
        ' TextChanged subscribers once, through the outer call, with the final text.
        If oDataSourceSetByMe Then
            Return
        End If

        If mSetByMe Then
            Return
        End If

        ' FixText may rewrite Text, so every step below sees the cleansed text.
        FixText()

        Select Case RestrictionMode
            Case Common.BExControls.IBExBCRestriction.BExBCRestrictionMode.UppercaseAZnoleading_09
                If Me.Text.Length > 0 Then
                    If Char.IsDigit(Me.Text.Chars(0)) Or Me.Text.Chars(0) = "_"c Then
                        ' Assigning Text re-enters this method, which records the restored value
                        ' and its caret, so the caret to restore is kept first. Example: typing
                        ' "1AB" in UppercaseAZnoleading_09 brings back the previous text and caret.
                        Dim lRestoreSelectionStart As Integer = mLastValidSelectionStart
                        Text = mLastValidText
                        SelectionStart = lRestoreSelectionStart
                    End If
                End If
        End Select

        ' Once the registry has been initialised, each accepted change is written through unless
        ' the mode is ModeGet or ModeExplicit.
        If mRegInit Then
            If Not mRegKeyAppKey Is Nothing AndAlso mRegKeyAppKey.Length > 0 Then
                If RegMode <> BExControlsConst.EnumRegMode.ModeGet AndAlso RegMode <> BExControlsConst.EnumRegMode.ModeExplicit Then
                    BExRegistryServices.RegistrySet(RegKeyAppKey, mRegKeyValueKey, Me.Text)
                End If
            End If
        End If

        If Not mHistory Is Nothing AndAlso mHistoryUseFilter Then
            'filtertextchanged
            If mLastValidText <> Me.Text Then
                mHistory.Filter = ""
            End If
        End If

        mLastValidText = Me.Text
        mLastValidSelectionStart = SelectionStart

        MyBase.OnTextChanged(e)
        ' Repaints and processes pending messages at once on every accepted change.
        Refresh()
        Application.DoEvents()

    End Sub

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Control characters such as backspace always pass.
        If Char.IsControl(e.KeyChar) Then
            e.Handled = False
        ElseIf mValidChars IsNot Nothing AndAlso mValidChars.Length > 0 Then

            ' With Normal casing a key must be listed exactly, so Digits rejects 'a'. Otherwise
            ' either case form is accepted: UppercaseAZ accepts 'q' because 'Q' is listed, and the
            ' cleansing in OnTextChanged then turns it into 'Q'.
            If Me.CharacterCasing = CharacterCasing.Normal Then
                If mValidChars.IndexOf(e.KeyChar) = -1 Then
                    ' Returning skips MyBase.OnKeyPress, so KeyPress handlers never see rejected
                    ' keys.
                    e.Handled = True
                    Return
                End If
            Else
                If mValidChars.IndexOf(Char.ToUpper(e.KeyChar)) = -1 AndAlso mValidChars.IndexOf(Char.ToLower(e.KeyChar)) = -1 Then
                    e.Handled = True
                    Return
                End If
            End If
        End If
        MyBase.OnKeyPress(e)

    End Sub


    ''' <summary>
    ''' Created on the first HighLight and reused afterwards, so every highlight call for this
    ''' control passes the same id.
    ''' </summary>
    Private mGUID As String
    Public Sub HighLight(ByVal iHighLightStyle As Common.BExControls.IBExBCHighlightControl.BExBCHighLightStyle) Implements Common.BExControls.IBExBCHighlightControl.HighLight
        If String.IsNullOrEmpty(mGUID) Then
            mGUID = BExGUID.GetGuid25()
        End If
        BExBCHighLight.Highlight(Me, iHighLightStyle, mGUID)
    End Sub

    'The mSelectionChangedByMe member is used for handshaking, so that the selectionchanged event issued by setting the value of the combobox,
    'Can be intercepted
    Private mSelectionChangedByMe As Boolean = False

    ''' <summary>
    ''' Runs when the history list changes. In DropDown or Simple style it refills the key strings,
    ''' sizes the list, opens it if the history has entries, and brings Text back in line with the
    ''' selection.
    ''' </summary>
    Private Sub mHistory_ListChanged(ByVal iSender As Object, ByVal iArgs As EventArgs) Handles mHistory.ListChanged

        If DropDownStyle = ComboBoxStyle.DropDown OrElse DropDownStyle = ComboBoxStyle.Simple Then
            FillStringDataSource()

            ' More than 5 entries sets the visible row count to the entry count, capped at 100: 40
            ' entries gives 40 and 250 gives 100. Five or fewer leaves it unchanged.
            If Not oDataSource Is Nothing AndAlso oDataSource.Count > 5 Then
                MaxDropDownItems = Math.Min(oDataSource.Count, 100)
            End If

            ' When the list was closed, the current selection's text is kept first, because
            ' opening can clear it. It is put back if the selection is lost or the text differs.
            If Not DroppedDown Then
                Dim lOldline As Integer = 3
                Dim lOldString As String = String.Empty
                If Not SelectedItem Is Nothing Then
                    lOldString = SelectedItem.ToString
                End If
                If mHistory.Count > 0 Then
                    DroppedDown = True
                End If
                Refresh()
                System.Windows.Forms.Application.DoEvents()

                'Da haben wir es. Mit dem dropdprop wurde der aktuelle wert auf null gesetzt, das müssen wir wieder hinbiegen.
                If SelectedItem Is Nothing OrElse Text <> lOldString Then
                    If lOldString <> String.Empty Then
                        Text = lOldString
                    End If
                End If
            End If
            If mHistory.Count > 0 Then
                DroppedDown = True
            End If
            Refresh()
            'Not exactly a usual SelectedItemHandling but the best we can do here.
            If SelectedItem IsNot Nothing Then
                If Text <> SelectedItem.ToString Then
                    Text = SelectedItem.ToString
                End If
            End If
        Else
            Trace.Fail("Illegal State")
            MyBase.DataSource = mHistory
        End If

    End Sub

    ''' <summary>
    ''' In DropDown style the list opens on entry when the data source holds more than one entry.
    ''' </summary>
    Protected Overrides Sub OnEnter(ByVal e As System.EventArgs)
        MyBase.OnEnter(e)
        If (DropDownStyle = ComboBoxStyle.DropDown AndAlso Not Me.oDataSource Is Nothing AndAlso Me.oDataSource.Count > 1) Then
            DroppedDown = True
        End If
    End Sub

    ''' <summary>
    ''' Simple style returns Nothing. In DropDown style with no data the last valid text is
    ''' returned; otherwise the entry whose key matches Text, or Text itself when none matches.
    ''' </summary>
    Public Function GetSelectedObject() As Object

        Select Case DropDownStyle
            Case ComboBoxStyle.DropDownList
                Return Me.SelectedItem
            Case ComboBoxStyle.DropDown
                If oDataSource.Count = 0 Then
                    Return mLastValidText
                Else
                    Return ResolveKey(Me.Text)
                End If
        End Select
    End Function

    ''' <summary>
    ''' Returns the source entry whose key matches the string, or the string itself when none
    ''' matches.
    ''' </summary>
    Private Function ResolveKey(ByVal iString As String) As Object
        Dim lString As Object = mHistory.IListGetKeyEntry(oDataSource, iString)
        If lString Is Nothing Then
            Return iString
        End If
        Return lString
    End Function

    ''' <summary>
    ''' Closes the list and stores the current value, an item or free text, in the history.
    ''' </summary>
    Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
        MyBase.OnLeave(e)
        DroppedDown = False
        If Not mHistory Is Nothing Then
            mHistory.HistorySaveHistoryValue(GetSelectedObject())
        End If
    End Sub

    ''' <summary>
    ''' In DropDown style a selected item is turned into plain text. MyBase.OnSelectedItemChanged is
    ''' not called here.
    ''' </summary>
    Protected Overrides Sub OnSelectedItemChanged(ByVal e As System.EventArgs)
        If mSelectionChangedByMe Then
            Return
        End If
        If DropDownStyle = ComboBoxStyle.DropDown AndAlso Not Me.SelectedItem Is Nothing Then
            Dim lLocalString As String = Me.SelectedItem.ToString
            ' Clearing the selection raises this method again, and the flag makes that call return
            ' at once.
            mSelectionChangedByMe = True
            Me.SelectedItem = Nothing
            mSelectionChangedByMe = False
            ' With oDataSourceSetByMe set, OnTextChanged returns immediately. This assignment
            ' therefore gets no cleansing, no registry write, no update of mLastValidText and no
            ' TextChanged event.
            oDataSourceSetByMe = True
            mSelectionChangedByMe = True
            Text = lLocalString
            mSelectionChangedByMe = False
            oDataSourceSetByMe = False
            Exit Sub
        End If

        Return
    End Sub

    Protected Overrides Sub OnDropDown(ByVal e As System.EventArgs)
        MyBase.OnDropDown(e)
    End Sub

    Private Sub BExBCTwoColumnDropDown_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SelectionChangeCommitted
        If smDebug Then
            DebugOut("SElchangecommited: ", SelectedItem)
        End If
        If smDebug Then
            DebugOut("SelchangecommittedIndex: ", SelectedIndex)
        End If

        ' In DropDown style Items hold key strings, so the committed index is mapped back to the
        ' history's object. Selecting that object then runs OnSelectedItemChanged, which turns it
        ' into Text.
        If SelectedIndex >= 0 AndAlso Not mHistory Is Nothing AndAlso SelectedIndex < mHistory.Count Then
            Dim ldl As Object = mHistory.Item(SelectedIndex)
            If smDebug Then
                DebugOut("THeOne: ", ldl)
            End If

            SelectedItem = ldl
        End If

    End Sub

    Private Shared Sub DebugOut(ByVal iSTr As String, ByVal iobj As Object)

        If Not iobj Is Nothing Then
        End If
    End Sub

End Class

End Namespace
