''' <summary>
''' Makes the radio-button item's value the Key of the selected named object instead of its
''' position. The getter takes SelectedIndex from the base class and returns that entry's Key, while
''' Nothing and the Multiple sentinel pass through unchanged. The setter searches Items for a
''' matching Key. An unmatched value is inserted at index 0 as a disabled, selected QDbValue, and
''' with WithDefault an empty value selects a DefaultNotDeterminable entry instead.
''' FromPropertyMulti can replace Items with the property's allowed values before the base class
''' processes it.
''' </summary>
Friend Class QDuPropItemRadioButtonKeyed
    Inherits QDuPropItemRadioButton


#Region " Windows Form Designer generated code "

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region


    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), _
        System.ComponentModel.Description("Sets or gets the value of the control")> Public Shadows Property Value() As String
        Get
            ' Routes through the keyed pValue, so the string is a Key and not an index.
            Return pValue
        End Get
        Set(ByVal Value As String)
            pValue = Value
        End Set
    End Property

    Protected Overrides Property pValue() As Object
        Get
            Dim lSelectedIndex As Integer
            Dim lValue As Object

            lValue = Nothing
            lSelectedIndex = SelectedIndex

            ' Returns Nothing when no button is checked or the index lies outside Items.
            If lSelectedIndex <> -1 AndAlso Items.Count > 0 AndAlso Items.Count > lSelectedIndex Then
                lValue = Items(lSelectedIndex)

                If lValue Is Nothing OrElse QDgConstants.Values.IsMultiple(lValue) Then
                    Return lValue
                Else
                    Return CType(lValue, IQDNamedObject).Key
                End If

            Else
                Return lValue
            End If
        End Get
        Set(ByVal Value As Object)
            Dim lTemp As IQDNamedObject

            Dim lSelectedValue As QDbValue

            Debug.Assert(pDataProvider IsNot Nothing, QDgGlobal.DisplayClassAndMethod & "- DataProvider is missing")

            Dim lValueFound As Boolean

            lTemp = Nothing
            lSelectedValue = Nothing
            lValueFound = False

            If Not pDataProvider Is Nothing Then

                If QDgConstants.Values.IsMultiple(Value) OrElse Value Is Nothing Then
                    ' Nothing and Multiple keep the base index-based handling, where Multiple
                    ' checks the disabled first button.
                    MyBase.pValue = Value
                Else
                    SelectedIndex = -1
                    lValueFound = False

                    For lCount As Integer = 0 To Items.Count - 1
                        If TypeOf Items(lCount) Is IQDNamedObject Then
                            lTemp = Items.Item(lCount)
                            ' Keys are compared as strings against Value.ToString, and the first
                            ' match wins.
                            If lTemp.Key = Value.ToString Then
                                SelectedIndex = Items.IndexOf(lTemp)
                                lValueFound = True
                                Exit For
                            End If
                        End If
                    Next

                    If WithDefault Then
                        If Not lValueFound Then
                            ' An empty key with a default available shows the
                            ' DefaultNotDeterminable placeholder in the disabled first slot and
                            ' switches the default off.
                            If Value Is Nothing OrElse Value.ToString = "" Then
                                If Not Items.Contains(QDgConstants.Values.DefaultNotDeterminable) Then
                                    Items.Insert(0, QDgConstants.Values.DefaultNotDeterminable)
                                End If
                                Buttons()(0).Enabled = False
                                SelectedIndex = 0
                                DefaultEnabled = False
                            Else
                                If TypeOf Value Is QDbValue Then
                                    lSelectedValue = DirectCast(Value, QDbValue)
                                Else
                                    ' A plain key becomes a QDbValue whose key and text are both
                                    ' that string, so it shows as a button label even though the
                                    ' provider does not offer it.
                                    lSelectedValue = New QDbValue(Value.ToString, Value.ToString)
                                End If
                                Items.Insert(0, lSelectedValue)
                                Buttons()(0).Enabled = False
                                SelectedIndex = 0
                            End If
                        Else
                            ' A matched value removes any earlier placeholder and re-enables the
                            ' first button and the default.
                            If Items.Contains(QDgConstants.Values.DefaultNotDeterminable) Then
                                Items.Remove(QDgConstants.Values.DefaultNotDeterminable)
                            End If
                            Buttons()(0).Enabled = True
                            DefaultEnabled = True
                        End If

                    Else
                        ' Without WithDefault an unknown key is inserted the same way, and Nothing
                        ' or a found key leaves the first button enabled.
                        If Not lValueFound AndAlso Value IsNot Nothing Then
                            If TypeOf Value Is QDbValue Then
                                lSelectedValue = DirectCast(Value, QDbValue)
                            Else
                                lSelectedValue = New QDbValue(Value.ToString, Value.ToString)
                            End If
                            Items.Insert(0, lSelectedValue)
                            Buttons()(0).Enabled = False
                            SelectedIndex = 0
                        Else
                            Buttons()(0).Enabled = True
                        End If

                    End If

                End If
            End If
        End Set
    End Property

    Public Overrides Sub FromPropertyMulti(ByVal iProperty As QueryDesigner.QDpPropertyMulti)
        Dim lValue As Object
        Dim lCount As Integer
        Dim lValues As Object()

        ' The allowed values replace the list only when the property restricts them, and otherwise
        ' Items is kept as it is.
        If iProperty.ValuesAllowedRestricted Then
            Items.Clear()
            lValues = iProperty.ValuesAllowed().ToArray

            For lCount = 0 To lValues.Length - 1
                lValue = lValues(lCount)
                Items.Add(lValue)
            Next
        End If

        MyBase.FromPropertyMulti(iProperty)
        If iProperty.ValuesAllowedRestricted Then
        End If
    End Sub

    Private Sub FilterRestrictedValues(ByVal iProperty As QDpPropertyMulti)
        Dim lValue As Object
        Dim i As Integer

        lValue = Nothing
        i = 0

        ' Walks backwards so that removing an entry does not shift the indices still to be
        ' visited. The Multiple sentinel and entries that are not QDbValue are always kept.
        For i = Items.Count - 1 To 0 Step -1
            lValue = Items(i)
            If lValue IsNot QDgConstants.Values.Multiple Then
                If TypeOf lValue Is QDbValue Then
                    If Not iProperty.ValuesAllowed.Contains(lValue) Then
                        Items.Remove(lValue)
                    End If
                End If
            End If
        Next
    End Sub


    Private mDefaultUndeterminable As Boolean = False

    Public Overrides Property DefaultEnabled() As Boolean
        Get
            Return MyBase.DefaultEnabled
        End Get
        Set(ByVal Value As Boolean)
            ' Refuses to enable the default while IsDefault is checked and the current value is
            ' empty or the DefaultNotDeterminable placeholder.
            If Value AndAlso Me.IsDefault = CheckState.Checked Then
                If pValue Is Nothing OrElse pValue Is QDgConstants.Values.DefaultNotDeterminable Then
                    Value = False
                End If
            End If
            MyBase.DefaultEnabled = Value
        End Set
    End Property

End Class
