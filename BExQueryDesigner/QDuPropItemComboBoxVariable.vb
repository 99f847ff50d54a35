' Drop-down property editor whose list is filled from a characteristic's values or, when the
' variable button is checked, from its variables, and which keeps a value even when that value is
' not in the list. While pIsLoading is set, pValue reads and writes pValueDeferred instead of the
' combo box, and ReadOnly reports True. LoadValues fetches the values, sets pIsLoaded and runs
' UpdateDropDown on the control's thread. UpdateDropDown clears pIsLoading, rebuilds the list,
' reapplies the deferred value and calls EndInit. Assigning DataProvider refills the list only
' when the provider's values differ by count or by reference from the current items. Opening the
' list removes the empty placeholder entry, and closing it with nothing selected puts the entry
' back.
Imports System.ComponentModel
Imports Syncfusion.Drawing

''' <summary>
'''   <b>QDuPropItemComboBoxVariable</b> realizes a ComboBox dropdown
'''   list
''' </summary>
''' <remarks>
'''   One can set Default dropdown values by setting 
''' <see cref="dramevel.bi.et.QueryDesigner.QDuPropItemComboBox.Items">Items</see>
'''   like any <see cref="System.Windows.Forms.ComboBox">System.Windows.Forms.ComboBox</see>.
'''   <p></p>
'''   Must have default value
''' </remarks>
Friend Class QDuPropItemComboBoxVariable
    Inherits QDuPropItemComboBox

    ''' <summary>
    ''' True while values are still being fetched; pValue then buffers into pValueDeferred and
    ''' ReadOnly returns True.
    ''' </summary>
    Protected pIsLoading As Boolean
    ''' <summary>
    ''' Set by LoadValues once the values are fetched; UpdateDropDown uses it to finish the deferred
    ''' load exactly once and then clears it.
    ''' </summary>
    Protected pIsLoaded As Boolean
    Protected pLoadThread As System.Threading.Thread
    ''' <summary>
    ''' Value assigned during loading, applied through pValue by UpdateDropDown once loading
    ''' completes.
    ''' </summary>
    Protected pValueDeferred As Object

    Public Sub New()
        MyBase.New()

        'Dieser Aufruf ist erforderlich. Der Designer benötigt diesen Aufruf.
        InitializeComponent()

        'Fügen Sie alle Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.WithVariables = False ' Hier nicht automatisch CheckState auf "Indeterminate" setzen.
    End Sub

#Region " Value Support "

#Region "Correct Values after fast init"
    ''' <summary>
    ''' Reads return the buffered value while loading and the combo box selection otherwise.
    ''' </summary>
    Protected Overrides Property pValue() As Object
        Get
            If Me.pIsLoading Then
                Return Me.pValueDeferred
            Else
                Return Me.oDropDown.SelectedItem
            End If
        End Get
        Set(ByVal value As Object)
            Dim myValue As QDbNamedObject

            ' During loading the value is only remembered; none of the list handling below runs
            ' until UpdateDropDown reapplies it.
            If Me.pIsLoading Then
                Me.pValueDeferred = value
            Else
                ' A variable value switches the control into variable mode and checks the variable
                ' button, so the list shows variables.
                If TypeOf value Is QDbVariable Then
                    Me.WithVariables = True
                    Me.oButtonVariable.Checked = True
                End If

                ' The multiple-values marker is shown by selecting the first entry rather than by
                ' searching the list for it.
                If QDgConstants.Values.IsMultiple(value) Then
                    Me.WithMultipleValue = True
                    DirectCast(Me.oDropDown, ComboBox).SelectedIndex = 0
                Else
                    ' If the value is not one of the combo box items, SelectedItem stays Nothing
                    ' and the branches below add the value to the list.
                    Me.oDropDown.SelectedItem = value

                    If Me.WithDefault Then
                        If Me.oDropDown.SelectedItem Is Nothing Then
                            ' Nothing, an empty string or the empty placeholder all map to the
                            ' single empty entry, which is inserted at the top only once. The
                            ' default checkbox is disabled for that entry. Example: value "" with
                            ' no match inserts GetEmptyValue at index 0 and selects it.
                            If value Is Nothing OrElse value.ToString() = "" OrElse value Is Me.GetEmptyValue Then
                                If Not Me.oDropDown.Items.Contains(Me.GetEmptyValue) Then
                                    Me.oDropDown.Items.Insert(0, Me.GetEmptyValue)
                                End If
                                Me.oDropDown.SelectedItem = Me.GetEmptyValue
                                Me.DefaultEnabled = False
                            Else
                                ' A non-empty value missing from the list becomes a new first
                                ' item; a plain object is wrapped in a QDbValue that uses its text
                                ' for both constructor arguments, e.g. 42 becomes QDbValue("42",
                                ' "42").
                                Dim myNewDefault As QDbValue = Nothing
                                If TypeOf value Is QDbValue Then
                                    myNewDefault = DirectCast(value, QDbValue)
                                Else
                                    myNewDefault = New QDbValue(value.ToString, value.ToString)
                                End If
                                Me.oDropDown.Items.Insert(0, myNewDefault)
                                Me.oDropDown.SelectedItem = myNewDefault
                            End If
                        Else
                            ' A value found in the list re-enables the default checkbox; the
                            ' DefaultEnabled override below still forces it off for an empty
                            ' selection while the default is checked.
                            Me.DefaultEnabled = True
                        End If
                    ElseIf Me.oDropDown.SelectedItem Is Nothing AndAlso Not value Is Nothing Then
                        ' Without default support, only non-Nothing values missing from the list
                        ' are added; Nothing simply leaves no selection.
                        Dim myNewDefault As QDbValue = Nothing
                        If TypeOf value Is QDbValue Then
                            myNewDefault = DirectCast(value, QDbValue)
                        Else
                            myNewDefault = New QDbValue(value.ToString, value.ToString)
                        End If
                        Me.oDropDown.Items.Insert(0, myNewDefault)
                        Me.oDropDown.SelectedItem = myNewDefault
                    End If
                End If
            End If
        End Set
    End Property

#End Region

#End Region

    ''' <summary>
    ''' The multiple marker puts the variable button into its indeterminate state when variables are
    ''' allowed. A checked button is then given the selected variable, or Nothing for a plain value,
    ''' before the base class handles the change.
    ''' </summary>
    Protected Overrides Sub DataControlChanged(ByVal iIsInternalChange As Boolean)
        If QDgConstants.Values.IsMultiple(Me.oDropDown.SelectedItem) AndAlso Me.WithVariables Then
            Me.oButtonVariable.CheckState = CheckState.Indeterminate
        End If
        If Me.oButtonVariable.Checked Then
            If TypeOf Me.oDropDown.SelectedItem Is QDbVariable Then
                Me.oButtonVariable.Variable = CType(Me.oDropDown.SelectedItem, QDbVariable)
            Else
                Me.oButtonVariable.Variable = Nothing
            End If
        End If
        MyBase.DataControlChanged(iIsInternalChange)
    End Sub

    '#Region "Variables"
    Public Overrides Overloads Property [ReadOnly]() As Boolean
        Get
            ' Reports read-only while loading, so no edits reach the control before the deferred
            ' value is applied.
            Return MyBase.ReadOnly OrElse Me.pIsLoading
        End Get
        Set(ByVal Value As Boolean)
            MyBase.ReadOnly = Value
        End Set
    End Property

    Protected Overrides Function DoNothing() As Object
        Return Nothing
    End Function

#Region "Value Property as QDbNamedObject "

    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden), _
Description("Sets or gets the value of the control")> _
    Public Property Value() As Global.dramevel.bi.et.QueryDesigner.IQDNamedObject
        Get
            ' Returns whatever pValue yields, which is the deferred value while loading, typed as
            ' IQDNamedObject.
            Return CType(pValue, IQDNamedObject)
        End Get
        Set(ByVal Value As IQDNamedObject)
            Me.pValue = Value
        End Set
    End Property

#End Region

    <Description("This edit field supports variable entry"), _
        DefaultValue(False)> _
    Public Property WithVariables() As Boolean
        Get
            Return Me.pWithVariables
        End Get
        Set(ByVal Value As Boolean)
            ' Stores the flag and calls VariableResize so the layout follows the new setting.
            Me.pWithVariables = Value
            Me.VariableResize()
        End Set
    End Property

    Public Overrides Property WithMultipleValue() As Boolean
        Get
            Return MyBase.WithMultipleValue
        End Get
        Set(ByVal Value As Boolean)
            ' Multiple values together with variables show the variable button as indeterminate;
            ' every other case resets it to unchecked before the base class stores the flag.
            If Value AndAlso Me.WithVariables Then
                Me.oButtonVariable.CheckState = CheckState.Indeterminate
            Else
                Me.oButtonVariable.CheckState = CheckState.Unchecked
            End If
            MyBase.WithMultipleValue = Value
        End Set
    End Property
    '#End Region

#Region "Data and Value Translation"

    '    'Control ValueTranslation
    Protected pDataProvider As QDbCharacteristic
    ''' <summary>
    ''' The setter fetches the values and compares them by reference, item by item, with the current
    ''' items, so reassigning an unchanged provider keeps the current selection. Only a changed list
    ''' is cleared and refilled. The drop-down is rebuilt when not loading and either the list
    ''' changed or the provider was cleared.
    ''' </summary>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DataProvider() As QDbCharacteristic
        Get
            Return Me.pDataProvider
        End Get
        Set(ByVal Value As QDbCharacteristic)
            Dim myOldValue As Object = Me.pValue
            Dim myNewValue As Boolean


            'Hole Werte vom Server ist asyncron wenn sie hier gesetzt bzw. geschickt werden!!!
            Me.pDataProvider = Value
            Dim myValueIndex As Integer
            If Not Me.pDataProvider Is Nothing Then
            Dim myReturn As Boolean = Me.pDataProvider.GetValues(False)
            ' Falls Die Values sich nicht geändert haben, zerwühlt der neue Aufruf die bereits eingestellten Werte.
            With Me.pDataProvider.Values
                ' Example: 3 provider values against 3 items that are the same objects leave
                ' myNewValue False; a count of 4, or a different object at any index, sets it
                ' True.
                If Not .Count = Me.Items.Count Then
                    myNewValue = True
                Else
                    myNewValue = False
                    For myValueIndex = 0 To .Count - 1
                        If Not .Item(myValueIndex) Is Me.Items.Item(myValueIndex) Then
                            myNewValue = True
                            Exit For
                        End If
                    Next
                End If

                If myNewValue Then
                    Me.Items.Clear()
                    ' If GetValues reports failure, the list stays empty after being cleared.
                    If myReturn Then
                        Me.oDropDown.Items.AddRange(Me.pDataProvider.Values.ToArray)
                    End If
                End If
            End With
            End If
            ' A Nothing provider also forces a rebuild, which leaves the list empty because
            ' UpdateDropDown fills nothing without a provider.
            If Not Me.pIsLoading AndAlso (myNewValue OrElse Me.pDataProvider Is Nothing) Then
                Me.UpdateDropDown()
            End If

        End Set
    End Property

    '#End Region

    <DefaultValue(""), _
     Description("Characteristic name for new Variables or ValueHelp")> _
    Public Property VariableCharacteristicName() As String
        Get
            ' Returns the name of the variable button's characteristic, or an empty string when
            ' none is set; the setter looks the name up in the global info objects.
            Dim myCharacteristic As QDbCharacteristic
            myCharacteristic = Me.oButtonVariable.VariableCharacteristic
            If Not myCharacteristic Is Nothing Then
                Return myCharacteristic.Name.Value
            End If
            Return ""
        End Get
        Set(ByVal Value As String)
            Me.oButtonVariable.VariableCharacteristic = QDgGlobal.InfoObjects.Item(Value)
        End Set
    End Property


    ''' <summary>
    ''' Fetches the values, marks the load as finished and invokes UpdateDropDown on the control's
    ''' thread; Invoke blocks until that update has run.
    ''' </summary>
    Private Sub LoadValues()
        Me.pDataProvider.GetValues(False)
        System.Threading.Thread.Sleep(2000)
        Me.pIsLoaded = True
        Dim myUpdateMethod As New QDgGlobal.DelegateForMethodCall(AddressOf UpdateDropDown)
        Me.Invoke(myUpdateMethod) ' Macht invokeRequired Check        

    End Sub

    ''' <summary>
    ''' Rebuilds the items according to the variable button: checked lists variables, unchecked
    ''' lists values, and indeterminate lists neither. The base update then runs, and the multiple
    ''' marker is reselected if the button is indeterminate. Right after a deferred load, this first
    ''' ensures a handle and calls BeginInit, and at the end restores read-only state, applies
    ''' pValueDeferred and calls EndInit.
    ''' </summary>
    Protected Overrides Sub UpdateDropDown()
        If Me.pIsLoaded Then
            'Kann Control schon createn
            If Not Me.IsHandleCreated Then
                Me.CreateHandle()
            End If
            Me.BeginInit()
            'Should be coming from Begin Init
            Me.pIsLoading = False
        End If

        If Not Me.pIsLoading Then

            Dim myItem As QDbValue
            Me.oDropDown.Items.Clear()

            ' ComboBox hat keinen Platz für mehrere Werte          
            Me.pMultipleValueEnabled = False
            If Not Me.pDataProvider Is Nothing Then
                If Me.oButtonVariable.CheckState = CheckState.Checked Then
                    If Me.pDataProvider.GetVariables(False) Then
                        Me.oDropDown.Items.AddRange(Me.pDataProvider.Variables.ToArray)
                    End If
                Else
                    If Me.oButtonVariable.CheckState = CheckState.Unchecked Then
                        If Me.pDataProvider.GetValues(False) Then
                            ' Each value takes this control's technical-name presentation before
                            ' it is added to the list.
                            For Each myItem In Me.pDataProvider.Values
                                myItem.TechnicalNamePresentation = Me.TechnicalNamePresentation
                            Next
                            Me.oDropDown.Items.AddRange(Me.pDataProvider.Values.ToArray)
                        End If
                    End If
                End If
            End If

            MyBase.UpdateDropDown()
            If Me.oButtonVariable.CheckState = CheckState.Indeterminate Then
                Me.oDropDown.SelectedItem = QDgConstants.Values.Multiple
            End If
            If Me.pIsLoaded Then
                MyBase.UpdateReadOnly(Me.ReadOnly) ' Same but because of Databinding etc
                ' The deferred value now goes through the normal pValue setter because pIsLoading
                ' is False; clearing pIsLoaded afterwards turns later calls into plain rebuilds.
                Me.pValue = Me.pValueDeferred
                Me.pIsLoaded = False
                Me.EndInit()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes the empty placeholder while the list is open, so it is not offered as a choice.
    ''' </summary>
    Protected Overridable Sub OnDropDownHandler(ByVal iSender As Object, ByVal iE As EventArgs) Handles oDropDown.DropDown
        Dim myEmptyValue As QDbNamedObject
        myEmptyValue = Me.GetEmptyValue
        If Me.oDropDown.Items.Contains(myEmptyValue) Then
            Me.oDropDown.Items.Remove(myEmptyValue)
        End If
    End Sub

    ''' <summary>
    ''' When the list closes with nothing selected, for instance after the placeholder was removed
    ''' on opening, the empty entry is inserted at the top and selected. The selection happens only
    ''' when the entry was missing; an existing but unselected placeholder stays unselected.
    ''' </summary>
    Protected Overridable Sub OnDropDownCloseHandler(ByVal iSender As Object) Handles oDropDown.QDDropDownClose
        If Me.oDropDown.SelectedItem Is Nothing Then
            'Forbid Indeterminate DefaultState with PropertyDialog
            Me.pIsInitializing = True

            'Point Empty entry
            Dim myEmptyValue As QDbNamedObject
            myEmptyValue = Me.GetEmptyValue

            'Add Empty Value if Neceassary
            If Not Me.oDropDown.Items.Contains(myEmptyValue) Then
                Me.oDropDown.Items.Insert(0, myEmptyValue)
                Me.oDropDown.SelectedItem = myEmptyValue
            End If

            'Forbid Indeterminate DefaultState with PropertyDialog
            Me.pIsInitializing = False
        End If
    End Sub

    Public Overrides Property DefaultEnabled() As Boolean
        Get
            Return MyBase.DefaultEnabled
        End Get
        Set(ByVal Value As Boolean)
            'Might be true if EmptyValue is set to checked
            If Value AndAlso Me.IsDefault = CheckState.Checked Then
                If Me.oDropDown.SelectedItem Is Nothing OrElse Me.oDropDown.SelectedItem Is Me.GetEmptyValue Then
                    Value = False
                End If
            End If
            MyBase.DefaultEnabled() = Value
        End Set
    End Property

#End Region

End Class
