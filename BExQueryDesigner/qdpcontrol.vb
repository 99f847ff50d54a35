' Property-editor items that show one property value in a checkbox or a drop-down, and map the
' shared "Multiple" sentinel to and from each control. Each class plugs into its base through
' ClientControl, pValue and WithMultipleValue, and reports user edits through DataControlChanged.
' The checkbox stands for Multiple with its Indeterminate state. The combo box inserts a Multiple
' entry at index 0, which shifts every other index by one. The keyed combo box translates between
' element keys and QDbValue objects from pDataProvider, and defers values set while pIsLoading is
' on.
Imports System.ComponentModel
Imports dramevel.bi.et.common


Imports System.ComponentModel.Design

#Region " Generic PropertyControls "
#Region " QDuPropItemCheckBox "


Friend Class QDuPropItemCheckBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        OnNew()
    End Sub

    Private Sub OnNew()
        ' An index equal to the count moves oDefault to the last position in the Controls
        ' collection, which is the back of the z-order.
        Me.Controls.SetChildIndex(Me.oDefault, Me.Controls.Count)
    End Sub

    ' implementation
    Protected Overrides Function ClientControl() As Control
        Return Me.oCheckbox
    End Function

    ''' <summary>
    ''' Any change to the checked state, whether from the user or from code, is reported to the base
    ''' as a data change.
    ''' </summary>
    Private Sub CheckedChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles oCheckbox.CheckedChanged
        Me.DataControlChanged(False)
    End Sub

    ''' <summary>
    ''' Puts the label text into the checkbox caption and returns True, signalling that the client
    ''' control renders the label itself.
    ''' </summary>
    Protected Overrides Function ClientRendersLabel(ByVal iText As String) As Boolean
        Me.oCheckbox.Text = iText
        Return True
    End Function

    ''' <summary>
    ''' The getter returns the boxed CheckState, not a Boolean, and returns the Multiple sentinel in
    ''' place of Indeterminate.
    ''' </summary>
    Protected Overloads Overrides Property pValue() As Object
        Get
            If oCheckbox.CheckState = CheckState.Indeterminate Then
                Return QDgConstants.Values.Multiple
            End If
            Return Me.oCheckbox.CheckState
        End Get
        Set(ByVal Value As Object)
            ' Multiple becomes Indeterminate, and a Boolean or Nothing becomes Checked or
            ' Unchecked. A CheckState is applied as is, and any other type, such as the string
            ' "True", leaves the state unchanged.
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.oCheckbox.CheckState = CheckState.Indeterminate
            Else
                If TypeOf Value Is System.Boolean Then
                    If CType(Value, System.Boolean) Then
                        Me.oCheckbox.CheckState = CheckState.Checked
                    Else
                        Me.oCheckbox.CheckState = CheckState.Unchecked
                    End If
                End If
                If TypeOf Value Is CheckState Then
                    Me.oCheckbox.CheckState = CType(Value, CheckState)
                ElseIf Value Is Nothing Then
                    Me.oCheckbox.CheckState = CheckState.Unchecked
                End If
            End If
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base Value so callers see a CheckState. Multiple is read as Indeterminate, and
    ''' writing Indeterminate stores Multiple and switches WithMultipleValue on.
    ''' </summary>
    <DefaultValue(CheckState.Unchecked), Description("Sets or gets the value of the control"), DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)> _
    Public Shadows Property Value() As CheckState
        Get
            If QDgConstants.Values.IsMultiple(MyBase.Value) Then
                Return CheckState.Indeterminate
            Else
                Return CType(MyBase.Value, CheckState)

            End If
        End Get
        Set(ByVal Value As CheckState)
            If Value = CheckState.Indeterminate Then
                MyBase.Value = QDgConstants.Values.Multiple
                Me.WithMultipleValue = True
            Else
                MyBase.Value = DirectCast(Value, CheckState)
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only Checked reads as True, so Indeterminate reads as False, and the setter never yields
    ''' Indeterminate.
    ''' </summary>
    Public Property Checked() As Boolean
        Get
            Return (Me.Value = CheckState.Checked)
        End Get
        Set(ByVal Value As Boolean)
            If Value Then
                Me.Value = CheckState.Checked
            Else
                Me.Value = CheckState.Unchecked
            End If
        End Set
    End Property


    Public Overloads Overrides Property WithMultipleValue() As Boolean
        Get
            Return MyBase.WithMultipleValue
        End Get
        Set(ByVal Value As Boolean)
            MyBase.WithMultipleValue = Value
            ' Keeps ThreeState in step, so the user can cycle to Indeterminate only while a
            ' multiple value is allowed.
            UpdateItems()
        End Set
    End Property

    Protected Overridable Sub UpdateItems()
        Me.oCheckbox.ThreeState = MyBase.WithMultipleValue
    End Sub
End Class

#End Region

#Region " QDuPropItemComboBox "

Friend Class QDuPropItemComboBox

#Region " Members "
    ''' <summary>
    ''' Name of the item member the drop-down shows as its text.
    ''' </summary>
    Private Const mDisplayMember As String = "TextComboBox"

    Protected pWithVariables As Boolean = False
    ''' <summary>
    ''' Records whether the Multiple entry currently sits at index 0. UpdateDropDown compares it
    ''' with WithMultipleValue so the entry is inserted or removed only once.
    ''' </summary>
    Protected pMultipleValueEnabled As Boolean

#End Region

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        OnNew()
    End Sub

    Private Sub OnNew()
        VariableResize()
        Me.Controls.SetChildIndex(Me.oDefault, Me.Controls.Count)
        Me.oDropDown.DisplayMember = mDisplayMember
    End Sub

#Region " Implementation "
    Protected Overrides Function ClientControl() As Control
        ' The panel holds both the drop-down and the variable button, so VariableResize lays them
        ' out inside it.
        Return Me.oClientPanel
    End Function
    Private Sub SelectedIndexChangedHandler(ByVal sender As Object, ByVal e As EventArgs) Handles oDropDown.SelectedIndexChanged
        Me.DataControlChanged(False)
        Dim lrDev As Graphics = Graphics.FromHwnd(Me.oDropDown.Handle)
        ' Measures the selected text wrapped to the drop-down width. When it needs more than 1.4
        ' font heights, for example above 21 pixels for a 15-pixel font, it wraps, so the full
        ' text goes into a tooltip. Otherwise the tooltip is cleared.
        If lrDev.MeasureString(oDropDown.Text, oDropDown.Font, oDropDown.Width).Height > oDropDown.Font.Height * 1.4 Then
            pToolTip.Active = False
            pToolTip.SetToolTip(Me.oDropDown, Me.oDropDown.Text)
            pToolTip.Active = True
        Else
            pToolTip.SetToolTip(Me.oDropDown, "")
        End If
        lrDev.Dispose()
    End Sub

    Protected Overloads Overrides Property pValue() As Object
        Get
            ' With the Multiple entry at index 0, index 0 reads as Multiple and every other index
            ' is shifted down, so selected index 3 reads as 2.
            If (Me.WithMultipleValue) Then
                'then the first (0) entry is 'Multiple'
                If (Me.oDropDown.SelectedIndex = 0) Then
                    'a value Multiple was required
                    Return QDgConstants.Values.Multiple
                Else
                    Return Me.oDropDown.SelectedIndex - 1
                End If
            Else
                'no Multiple value
                Return Me.oDropDown.SelectedIndex
            End If
        End Get
        Set(ByVal Value As Object)
            Dim liIdx As Integer
            ' Setting Multiple turns WithMultipleValue on, which inserts the entry, and uses -1 so
            ' the offset below selects index 0. Booleans and numbers go through Val, with a
            ' Boolean's result negated. Anything else selects item 0 of the plain list.
            If QDgConstants.Values.IsMultiple(Value) Then
                Me.WithMultipleValue = True
                liIdx = -1
            ElseIf TypeOf Value Is Boolean Then
                liIdx = -1 * Val(Value)
            ElseIf IsNumeric(Value) Then
                liIdx = Val(Value)
            Else
                liIdx = 0
            End If
            ' Adds one when the Multiple entry is present, so value 2 selects index 3.
            If Me.WithMultipleValue Then
                Me.oDropDown.SelectedIndex = liIdx + 1
            Else
                Me.oDropDown.SelectedIndex = liIdx
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes the drop-down's live item list, including the Multiple entry at index 0 when it is
    ''' present.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Overridable ReadOnly Property Items() As IList
        Get
            Return Me.oDropDown.Items
        End Get
    End Property
#End Region

#Region " Extensions "
    <Description("Sets or gets the value of the control"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), DefaultValue(-1)> Public Overloads Property Value() As Object
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As Object)
            MyBase.Value = Value
        End Set
    End Property

    Public Overloads Overrides Property WithMultipleValue() As Boolean
        Get
            Return MyBase.WithMultipleValue
        End Get
        Set(ByVal Value As Boolean)
            MyBase.WithMultipleValue = Value
            ' Inserts or removes the Multiple entry to match the new setting.
            UpdateDropDown()
        End Set
    End Property

    Public Function AddItem(ByVal iKey As Object, ByVal iText As String) As Integer
        Return Me.oDropDown.AddItem(iKey, iText)
    End Function
#End Region

    Protected Sub VariableResize()
        Me.oButtonVariable.Visible = pWithVariables
        ' The variable button shows only when pWithVariables is set. The drop-down then ends at
        ' the button's left edge; otherwise it fills the panel.
        If pWithVariables Then
            Me.oDropDown.Width = Me.oButtonVariable.Left
        Else
            Me.oDropDown.Width = Me.oClientPanel.Width
        End If
    End Sub
    Private Sub VariableClickHandler(ByVal sender As Object, ByVal e As EventArgs) Handles oButtonVariable.Click
        UpdateDropDown()
    End Sub

    Protected Overridable Sub UpdateDropDown()
        ' Acts only when the setting and the list disagree, so repeated calls, such as from the
        ' variable button's click, never add a second Multiple entry or remove a real item.
        If Me.WithMultipleValue <> Me.pMultipleValueEnabled Then
            pMultipleValueEnabled = Me.WithMultipleValue
            If pMultipleValueEnabled Then
                oDropDown.Items.Insert(0, QDgConstants.Values.Multiple)
            Else
                oDropDown.Items.RemoveAt(0)
            End If
        End If
    End Sub

    Protected Overridable Sub FilterRestrictedValues(ByVal iProperty As QDpPropertyMulti)
        ' Enumerates a copy of the items so removals from the live list don't disturb the loop.
        Dim lrEnum As IEnumerator = (New ArrayList(oDropDown.Items)).GetEnumerator
        Dim lrItem As Object
        While lrEnum.MoveNext
            lrItem = lrEnum.Current
            ' The empty value (compared by reference), the Multiple entry, non-QDbValue items and
            ' allowed values are all kept. A disallowed QDbValue survives only when its Name
            ' equals the current Value's string in upper case. For example, with Value "abc", an
            ' item named "ABC" stays and one named "XYZ" is removed.
            If lrItem IsNot GetEmptyValue() AndAlso _
                Not (lrItem Is QDgConstants.Values.Multiple) AndAlso _
                TypeOf lrItem Is QDbValue AndAlso Not iProperty.ValuesAllowed.Contains(CType(lrItem, QDbValue)) Then
                'lrItem is a value and is not in valuesallowed
                If Value Is Nothing Then
                    'remove parameter value if no value is provided for property (e.g. on query creation)
                    Me.oDropDown.Items.Remove(lrItem)
                ElseIf TypeOf lrItem Is QDbValue Then
                    'compare with specified key or name
                    If CType(lrItem, QDbValue).Name <> Value.ToString.ToUpper Then
                        Me.oDropDown.Items.Remove(lrItem)
                    End If
                Else
                    If lrItem.ToString().ToUpper <> Value.ToString().ToUpper Then
                        Me.oDropDown.Items.Remove(lrItem)
                    End If
                End If
            End If
        End While
    End Sub

    Private Sub ButtonVariableChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oButtonVariable.VariableChanged
        Me.UpdateDropDown()
        ' The Multiple entry is resynchronised first, so the index the Value setter computes uses
        ' the right offset.
        Me.Value = Me.oButtonVariable.Variable
    End Sub
End Class

#End Region

#Region " QDuPropItemComboBoxKeyed "
Friend Class QDuPropItemComboBoxKeyed
    'a property item which renders a standard control but holds a reference to the property's element which value should represented
    'value comprises of element's key (not name!)

#Region "Construction / Destruction"
    Public Sub New()
        MyBase.New()
    End Sub
    ''' <summary>
    ''' The Multiple sentinel is exposed as the string "!_#MULTIPLE" and mapped back on set. Other
    ''' strings pass straight through pValue.
    ''' </summary>
    <Description("Sets or gets the value of the control"), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> Public Shadows Property Value() As String
        Get
            If QDgConstants.Values.IsMultiple(Me.pValue) Then
                Return "!_#MULTIPLE"
            Else
                Return Me.pValue
            End If
        End Get
        Set(ByVal iValue As String)
            If iValue = "!_#MULTIPLE" Then
                Me.pValue = QDgConstants.Values.Multiple
            Else
                Me.pValue = iValue
            End If
        End Set
    End Property
    Protected Overrides Property pValue() As Object
        Get
            ' While loading, the stored deferred value is returned, so the caller gets back what
            ' it set before the list was filled.
            If pIsLoading Then
                Return pValueDeferred
            End If
            'the value is returned as the key of the QDbElement, not the name) if or multiple if more than one the values are selected and the property can handle multiple
            Dim lrValue As Object = Nothing
            If Me.Items.Count > 0 Then
                ' An empty list gives Nothing. Otherwise the selected item is read through the
                ' QDuPropItemComboBoxVariable view of this control.
                lrValue = CType(Me, QDuPropItemComboBoxVariable).oDropDown.SelectedItem
            End If
            If lrValue Is Nothing OrElse QDgConstants.Values.IsMultiple(lrValue) Then
                Return lrValue
            Else
                'return the corresponding key value
                Return CType(lrValue, IQDNamedObject).Key
            End If
        End Get
        Set(ByVal iValue As Object)
            'Value should represent the key of the value object, not the name!
            Dim lrValue As QDbValue = Nothing
            ' While loading, the value is only stored in pValueDeferred and nothing is applied to
            ' the drop-down.
            If pIsLoading Then
                pValueDeferred = iValue
                'the drop down will be filled only when an element's name matching the value is found
            Else
                dramevel.bi.et.common.appl.Log.Debug.Assert(pDataProvider IsNot Nothing, QDgGlobal.DisplayClassAndMethod & "- DataProvider is missing", "")
                ' Without a data provider, the value is dropped after the assertion.
                If pDataProvider IsNot Nothing Then
                    If iValue Is Nothing OrElse QDgConstants.Values.IsMultiple(iValue) Then
                        'values is alwas from the LOV we select
                        MyBase.pValue = iValue
                    ElseIf TypeOf iValue Is QDbValue Then
                        'we need the value object from the text line 
                        lrValue = iValue
                        'now match by name
                        If pDataProvider.Values.Contains(lrValue.Name) Then
                            ' An incoming QDbValue is swapped for the provider's object of the
                            ' same name, when one exists, so the selection refers to the
                            ' provider's instance.
                            lrValue = pDataProvider.Values.Item(lrValue.Name)
                        End If
                        MyBase.pValue = lrValue
                    Else
                        'it is coming from an import of a query where those values can be hardcoded
                        If pDataProvider.Values.Contains(iValue.ToString) Then
                            lrValue = pDataProvider.Values.Item(iValue.ToString)
                        Else
                            ' An unknown imported string, such as "ABC", becomes New
                            ' QDbValue("ABC", "ABC"), so it can still be passed on even though the
                            ' provider has no such value.
                            lrValue = New QDbValue(iValue.ToString, iValue.ToString)
                        End If
                        MyBase.pValue = lrValue
                    End If
                End If
            End If
        End Set
    End Property
    Public Overrides Sub FromPropertyMulti(ByVal iProperty As QDpPropertyMulti)
        ' Variables are switched off before the base loads the property, and filtering runs after
        ' it, so filtering sees the items and value the base set.
        WithVariables = False
        MyBase.FromPropertyMulti(iProperty)
        If iProperty.ValuesAllowedRestricted Then
            Me.FilterRestrictedValues(iProperty)
        End If
    End Sub
#End Region
End Class
#End Region
#End Region
