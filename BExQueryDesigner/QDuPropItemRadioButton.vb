''' <summary>
''' Presents a choice among up to eight fixed radio buttons, where each button stands for the entry
''' at the same index in Items and the checked position is the item's value. Items are filled from
''' the QDbCharacteristic given as DataProvider. Any change to the list fires CollectionChanged,
''' which relabels the buttons and hides unused ones. With WithMultipleValue on, UpdateItems puts
''' the Multiple sentinel at index 0, so pValue shifts every index by one. A user check reaches
''' DataControlChanged through CheckedChangedHandler.
''' </summary>
Friend Class QDuPropItemRadioButton
    Inherits QDuPropItemBase

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        OnNew()

    End Sub

#End Region

    ''' <summary>
    ''' Observable list backing Items. WithEvents lets CollectionChangedHandler refresh the button
    ''' labels after every Add, Insert, Remove or Clear.
    ''' </summary>
    Private WithEvents mItems As New Syncfusion.Collections.ArrayListExt
    Private mButtons As System.Windows.Forms.RadioButton()
    ''' <summary>
    ''' Records whether the Multiple sentinel is in Items, so UpdateItems only inserts or removes it
    ''' when WithMultipleValue changes.
    ''' </summary>
    Protected pMultipleValueEnabled As Boolean

    Protected pDataProvider As QDbCharacteristic


    Private Sub OnNew()
        ' Passing Count as the index moves oDefault to the last position in the child collection.
        Me.Controls.SetChildIndex(oDefault, Me.Controls.Count)
    End Sub

    Protected Overrides Function ClientControl() As System.Windows.Forms.Control
        Return oClientPanel
    End Function

    ''' <summary>
    ''' Re-entrancy guard, because checking one button unchecks another and raises CheckedChanged
    ''' again while the first call is still running.
    ''' </summary>
    Private mInCheckedChanged As Boolean

    Private Sub CheckedChangedHandler(ByVal sender As Object, ByVal e As System.EventArgs) Handles oRadioButton2.CheckedChanged, oRadioButton3.CheckedChanged, oRadioButton4.CheckedChanged, oRadioButton5.CheckedChanged, oRadioButton6.CheckedChanged, oRadioButton7.CheckedChanged, oRadioButton8.CheckedChanged, oRaidoButton1.CheckedChanged
        If Not mInCheckedChanged Then
            mInCheckedChanged = True
            Dim lButton As System.Windows.Forms.RadioButton

            lButton = sender

            ' Only the newly checked button reports a change, and the unchecked event from the
            ' previous selection is ignored, so DataControlChanged runs once per selection.
            If lButton.Checked Then
                DataControlChanged(False)
            End If

            mInCheckedChanged = False

        End If
    End Sub

    Protected Overrides Property pValue() As Object
        Get
            Dim lSelectedIndex As Integer

            lSelectedIndex = SelectedIndex

            ' Index 0 is the Multiple slot, and -1 (nothing checked) is reported as Multiple too.
            ' Otherwise, with the sentinel present, a checked third button (index 2) yields value
            ' 1.
            If WithMultipleValue AndAlso lSelectedIndex <= 0 Then
                Return QDgConstants.Values.Multiple
            Else
                If WithMultipleValue AndAlso lSelectedIndex >= 0 Then
                    Return lSelectedIndex - 1
                Else
                    Return lSelectedIndex
                End If
            End If
        End Get
        Set(ByVal Value As Object)
            Dim lVal As Integer

            If QDgConstants.Values.IsMultiple(Value) Then
                WithMultipleValue = True

                lVal = -1
            Else
                ' VB converts True to -1, so the negation maps True to index 1 and False to index
                ' 0.
                If TypeOf Value Is Boolean Then
                    lVal = -CInt(Val(Value))
                Else
                    lVal = Val(Value)
                End If
            End If


            ' Shifts past the sentinel, so Multiple (-1) checks the first button. That button is
            ' disabled so the user cannot pick Multiple.
            If WithMultipleValue Then
                SelectedIndex = lVal + 1
                Buttons()(0).Enabled = False
            Else
                SelectedIndex = lVal
            End If
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable Property DataProvider() As QueryDesigner.QDbCharacteristic

        Get
            Return pDataProvider
        End Get
        Set(ByVal Value As QueryDesigner.QDbCharacteristic)
            Dim lDataProviderChanged As Boolean
            Dim lEL As System.Collections.IList
            Dim lCount As Integer
            Dim lHasValues As Boolean

            If Not Value Is pDataProvider Then
                pDataProvider = Value
            End If

            lHasValues = pDataProvider.GetValues(False)
            lEL = pDataProvider.Values
            ' When Items also holds the Multiple sentinel, the counts differ and the list is
            ' rebuilt from the provider. Otherwise entries are compared by reference.
            If lEL.Count <> Items.Count Then
                lDataProviderChanged = True
            Else
                lDataProviderChanged = False
                For lCount = 0 To lEL.Count - 1
                    lDataProviderChanged = lEL(lCount) IsNot Items(lCount)
                    If lDataProviderChanged Then
                        Exit For
                    End If
                Next
            End If

            If lDataProviderChanged Then
                Items.Clear()
                If lHasValues Then
                    mItems.AddRange(pDataProvider.Values)
                End If
                ' Reset so that the UpdateItems call below re-inserts the Multiple sentinel into
                ' the rebuilt list when WithMultipleValue is on.
                pMultipleValueEnabled = False
            End If

            UpdateItems()
        End Set

    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Overridable ReadOnly Property Items() As System.Collections.IList
        Get
            Return mItems
        End Get
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
        System.ComponentModel.Description("Sets or gets the value of the control"), _
        System.ComponentModel.DefaultValue(-1)> Public Shadows Property Value() As Integer
        Get
            Return MyBase.Value
        End Get
        Set(ByVal Value As Integer)
            MyBase.Value = Value
        End Set
    End Property


    Public Overrides Property WithMultipleValue() As Boolean
        Get
            Return MyBase.WithMultipleValue
        End Get
        Set(ByVal Value As Boolean)
            MyBase.WithMultipleValue = Value
            UpdateItems()
        End Set
    End Property

    Protected Overridable Sub UpdateItems()
        ' Acts only when WithMultipleValue differs from pMultipleValueEnabled, and the Contains
        ' checks keep the sentinel from being inserted twice.
        If WithMultipleValue <> pMultipleValueEnabled Then
            pMultipleValueEnabled = WithMultipleValue
            If pMultipleValueEnabled Then
                If Not Items.Contains(QDgConstants.Values.Multiple) Then
                    Items.Insert(0, QDgConstants.Values.Multiple)
                End If
            Else
                If Items.Contains(QDgConstants.Values.Multiple) Then
                    Items.Remove(QDgConstants.Values.Multiple)
                End If
            End If
        End If
    End Sub

    Protected Property SelectedIndex() As Integer
        Get
            Dim i As Integer
            Dim lSelectedIndex As Integer

            Dim lButtons As System.Windows.Forms.RadioButton()

            lSelectedIndex = -1

            lButtons = Buttons()

            ' With more items than the eight buttons, no scan is done and -1 is returned.
            If lButtons.Length >= Items.Count Then
                For i = 0 To Items.Count - 1
                    If lButtons(i).Checked Then
                        lSelectedIndex = i
                        Exit For
                    End If
                Next
            End If

            ' Inside Get, assigning the property name sets the return value and does not call the
            ' setter.
            SelectedIndex = lSelectedIndex

        End Get
        Set(ByVal Value As Integer)

            ' Out-of-range values, including -1, leave the buttons untouched. In-range values
            ' leave exactly one button checked.
            If Value >= 0 AndAlso Items.Count > Value Then
                For i As Integer = 0 To Math.Min(Items.Count, Buttons().Length) - 1
                    Buttons()(i).Checked = (i = Value)
                Next
            End If

        End Set
    End Property


    ''' <summary>
    ''' Built once, and the array order fixes which Items index each designer button stands for.
    ''' </summary>
    Protected Function Buttons() As System.Windows.Forms.RadioButton()
        If mButtons Is Nothing Then
            mButtons = New System.Windows.Forms.RadioButton(7) {oRaidoButton1, oRadioButton2, oRadioButton3, oRadioButton4, oRadioButton5, oRadioButton6, oRadioButton7, oRadioButton8}
        End If

        Return mButtons
    End Function


    Private Sub CollectionChangedHandler(ByVal sender As Object, ByVal e As System.ComponentModel.CollectionChangeEventArgs) Handles mItems.CollectionChanged
        Dim lButton As System.Windows.Forms.RadioButton
        Dim i As Integer

        For i = 0 To Buttons.Length - 1
            If i < mItems.Count Then
                lButton = Buttons(i)
                ' QDbValue entries are labelled according to TechnicalNamePresentation, while
                ' other entries such as the Multiple sentinel use their plain ToString.
                If TypeOf mItems(i) Is QDbValue Then
                    lButton.Text = CType(Items(i), QDbValue).ToString(TechnicalNamePresentation)
                Else
                    lButton.Text = mItems(i).ToString
                End If
                lButton.Visible = True
            Else
                Buttons(i).Visible = False
            End If
        Next
    End Sub

    Protected Overrides Sub OnLayout(ByVal levent As System.Windows.Forms.LayoutEventArgs)

        ' Ends the client panel at the bottom of the last used button: for 3 items that is
        ' Buttons(2).Bottom, and more than eight items stop at the eighth button.
        If Not Visible AndAlso mItems.Count > 0 Then
            ClientControl.Height = Buttons(Math.Min(mItems.Count, Buttons.Length) - 1).Bottom
        End If

        MyBase.OnLayout(levent)

    End Sub


End Class
