' User control around the combo box ocxCombo that keeps a history of entered texts per EditID and
' UserID in the VB application settings store, and completes typed text from that history.
' InitHistory loads the list, and SaveToHistory moves the current text to the top, trims the list
' and rewrites the stored copy. EditID and UserID must be set before either call, because together
' they form the settings section name. KeyPress sets a flag that the next TextChanged consumes to
' autocomplete. Key events are re-raised with ByRef codes, so a handler can cancel a key by
' setting its code to zero.
Imports Microsoft.VisualBasic.Compatibility.VB6

Namespace BExControls
Public Class BExHEditDoNotUSE
    ''' <summary>
    ''' While this is True, TextChanged does nothing, so text set during InitializeComponent neither
    ''' autocompletes nor raises Change.
    ''' </summary>
    Dim mIsInitializing As Boolean = True

    Public Event ComboboxClicked As ComboboxClickedEventHandler
    Public Event Change As ChangeEventHandler
    Public Event SelectedIndexChanged As SelectedIndexChangedEventHandler
    Public Event KeyPress As KeyPressEventHandler
    Public Event KeyDown As KeyDownEventHandler

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        mIsInitializing = False

        ' KeyDown is attached here by hand, while the other combo events are attached through
        ' Handles clauses.
        AddHandler ocxCombo.KeyDown, AddressOf ocxCombo_KeyDown
    End Sub

    Private Shared m_vb6FormDefInstance As BExHEditDoNotUSE
    Private Shared m_InitializingDefInstance As Boolean

#Region "Defalt Instance"
    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> Public Shared Property DefInstance() As BExHEditDoNotUSE
        Get
            ' A new instance is created on first use and again after the previous one is disposed.
            ' m_InitializingDefInstance is True only while that constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New BExHEditDoNotUSE()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal value As BExHEditDoNotUSE)
            m_vb6FormDefInstance = value
        End Set
    End Property

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> Public Property Enabled() As Boolean
        Get
            ' The getter reads the inner combo, not the base control.
            Enabled = ocxCombo.Enabled
        End Get
        Set(ByVal Value As Boolean)
            MyBase.Enabled = Value
            With ocxCombo
                .Enabled = Value
                ' When disabled, DropDownList stops typing and the background becomes the Control
                ' color. When enabled, the style returns to editable DropDown with the Window
                ' background.
                If Not Value Then
                    .DropDownStyle = ComboBoxStyle.DropDownList
                Else
                    .DropDownStyle = ComboBoxStyle.DropDown
                End If
                .BackColor = System.Drawing.ColorTranslator.FromOle(IIf(Value, System.Drawing.ColorTranslator.ToOle(System.Drawing.SystemColors.Window),
                      System.Drawing.ColorTranslator.ToOle(System.Drawing.SystemColors.Control)))
            End With
        End Set
    End Property

    Public Property Text() As String
        Get
            Text = ocxCombo.Text
        End Get
        Set(ByVal Value As String)
            ocxCombo.Text = Value
        End Set
    End Property
#End Region

    Private gEditID As String
    Private gUserID As String
    Private gHistoryLength As Short = gcDefaultHistoryLength
    Private gManualInput As Boolean

    Const gcDefaultHistoryLength As Short = 15
    Const gcRegistryAppName As String = "SAP BW BEx"

    Property EditID() As String
        Get
            EditID = gEditID
        End Get
        Set(ByVal Value As String)
            gEditID = Value
        End Set
    End Property

    Property UserID() As String
        Get
            UserID = gUserID
        End Get
        Set(ByVal Value As String)
            gUserID = Value
        End Set
    End Property

    Property HistoryLength() As Short
        Get
            HistoryLength = gHistoryLength
        End Get
        Set(ByVal Value As Short)
            ' Zero or negative values are ignored, and the previous length is kept.
            If Value > 0 Then
                gHistoryLength = Value
            End If
        End Set
    End Property

    Public Property Font() As Font 'CRASHES THE WHOLE DESIGNER!!!!!!
        Get
            Font = ocxCombo.Font
        End Get
        Set(ByVal Value As Font)
            MyBase.Font = Value
            ocxCombo.Font = Value
        End Set
    End Property

    Sub InitHistory()
        ' List the history
        Dim word1 As String
        Dim word2 As String
        Dim position As Integer
        Dim section As Object

        ocxCombo.Items.Clear()

        ' The list is cleared first, so without an EditID it stays empty.
        If Len(gEditID) = 0 Then Exit Sub

        ' GetAllSettings returns Nothing when the section does not exist. Otherwise it returns a
        ' two-column array of key and value, and column 1 holds the saved text.
        section = GetAllSettings(gcRegistryAppName, SectionID())

        If IsNothing(section) Then
            Exit Sub
        End If

        For position = 0 To UBound(section)
            ' Entries beyond the history length are skipped. For example, with 20 stored entries
            ' and a length of 15, only positions 0 to 14 are added.
            If position < gHistoryLength Then
                word2 = section(position, 0) ' save it in the 2nd dimension
                word1 = section(position, 1) ' save it in the 1nd dimension
                ocxCombo.Items.Add(word1)
            End If
        Next position

    End Sub

    Private Function SectionID() As String
        ' For example, EditID "A" and UserID "U" give "EDIT_HISTORY:A:U".
        SectionID = "EDIT_HISTORY:" & gEditID & ":" & gUserID
    End Function

    Public Sub MarkText()
        With ocxCombo
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    Sub Clear()
        With ocxCombo
            .Items.Clear()
            .Text = ""
        End With
    End Sub

    Sub SaveToHistory()
        Dim i As Short 'Index
        Dim ii As Short 'Inner Index
        Dim ItemCount As Short 'Nb items
        Dim SECTION_ID As String 'section ID

        SECTION_ID = SectionID()
        'put item at 1st position
        With ocxCombo
            'insert current text at the begin of the list
            .Items.Insert(0, .Text)
            ' The text was just inserted at index 0, so the scan starts at index 1 and removes the
            ' first older copy. For example, items [b, a, c] with text "a" become [a, b, a, c] and
            ' then [a, b, c].
            For i = 2 To .Items.Count
                'if already on history list, remove it from there
                If GetItemString(ocxCombo, i - 1) = .Text Then
                    .Items.RemoveAt(i - 1)
                    Exit For
                End If
            Next
            ' At most one item is dropped from the end, which covers the single insertion made
            ' above.
            If .Items.Count > gHistoryLength Then
                .Items.RemoveAt(.Items.Count - 1)
            End If

            'save the list to the registry
            On Error Resume Next
            'delete the history list in the registry
            DeleteSetting(gcRegistryAppName, SECTION_ID)
            ItemCount = .Items.Count
            For i = 1 To ItemCount
                SaveSetting(gcRegistryAppName, SECTION_ID, CType(i, String), GetItemString(ocxCombo, i - 1))
            Next i
            On Error GoTo 0
        End With
    End Sub

    Private Sub ocxCombo_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ocxCombo.TextChanged
        If mIsInitializing Then Exit Sub
        Dim iIndex As Short
        Dim cInputText As String


        ' The flag is reset before Text is changed below, so the TextChanged raised by that change
        ' only fires Change and does not autocomplete again.
        If gManualInput = True Then 'reset the flag which was set in keypress()
            gManualInput = False
            'look for the first 1st match in the list
            'if found, replace the input with this text and mark any additional characters

            With ocxCombo
                If Len(.Text) > 0 Then
                    iIndex = FirstMatchIndex()
                    If iIndex > 0 Then
                        cInputText = .Text
                        ' For example, typing "ab" with the items [xyz, abc] gives index 2. The
                        ' text becomes "abc" with selection start 2 and length 1, so the next
                        ' keystroke replaces the completed "c".
                        .Text = GetItemString(ocxCombo, iIndex - 1)
                        .SelectionStart = Len(cInputText)
                        .SelectionLength = Len(.Text) - .SelectionStart
                    End If
                End If
            End With
        End If
        'fire event anyway
        RaiseEvent Change()

    End Sub

    Private Sub ocxCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ocxCombo.SelectedIndexChanged
        ' Both events fire for each index change: first the parameterless one, then the one with
        ' sender and args.
        RaiseEvent ComboboxClicked()
        ' fire SelectedIndexChanged event only if an item is selected from the combobox's list
        RaiseEvent SelectedIndexChanged(Me, eventArgs)
    End Sub

    Private Sub ocxCombo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ocxCombo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Backspace and Delete (ASCII 127) leave the flag False, so deleting characters does not
        ' trigger completion again.
        gManualInput = (KeyAscii <> System.Windows.Forms.Keys.Back) And (KeyAscii <> 127)
        RaiseEvent KeyPress(KeyAscii)
        ' A handler that sets the ByRef KeyAscii to 0 suppresses the keystroke.
        If KeyAscii = 0 Then eventArgs.Handled = True

    End Sub

    Private Sub ocxCombo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        ' The modifier bits of KeyData are shifted down into VB6-style flags (Shift 1, Ctrl 2, Alt
        ' 4). For example, Ctrl+Shift gives &H30000 \ &H10000 = 3.
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        RaiseEvent KeyDown(KeyCode, Shift)
        If KeyCode = 0 Then eventArgs.Handled = True
    End Sub

    ''' <summary>
    ''' Returns the 1-based index of the first item that starts with the current text, or 0, the
    ''' default Short result, when no item does.
    ''' </summary>
    Private Function FirstMatchIndex() As Short
        'Returns the first index found which matches the given text
        Dim i As Short
        Dim testSubject As String
        Dim testObject As String
        Dim testLen As Short

        With ocxCombo
            For i = 1 To .Items.Count
                testSubject = .Text ' given text
                testObject = GetItemString(ocxCombo, i - 1) ' in the list at index i
                testLen = Len(testSubject)
                ' Items shorter than the typed text cannot match, so they are skipped before the
                ' prefix comparison.
                If (testLen <= Len(testObject)) Then
                    If Microsoft.VisualBasic.Left(testObject, testLen) = testSubject Then
                        FirstMatchIndex = i
                        Exit Function
                    End If
                End If
            Next

        End With
    End Function

    Sub setFocus()
        'Not thread save
        ocxCombo.Focus()
    End Sub

    Public Delegate Sub ComboboxClickedEventHandler()
    Public Delegate Sub SelectedIndexChangedEventHandler(ByVal sender As System.Object, ByVal e As System.EventArgs)
    Public Delegate Sub ChangeEventHandler()
    ''' <summary>
    ''' The ByRef parameters let handlers change or cancel the key that KeyPress and KeyDown pass
    ''' on.
    ''' </summary>
    Public Delegate Sub KeyPressEventHandler(ByRef KeyAscii As Short)
    Public Delegate Sub KeyDownEventHandler(ByRef KeyCode As Short, ByRef Shift As Short)

    <System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Usage", "CA2214:DoNotCallOverridableMethodsInConstructors")> Public Property BorderStyle() As System.Windows.Forms.BorderStyle
        Get
        End Get
        Set(ByVal Value As System.Windows.Forms.BorderStyle)
        End Set
    End Property

End Class
End Namespace
