' Dropdown that lists values in a checked list box so the user can tick several. Setting
' DisplayValues rebuilds the list, and each entry keeps its source value. Reading Selections
' rebuilds the selection set from the entries checked at that moment, so it always reflects the
' current check state. The OK and Cancel buttons raise the base class's submit and cancel events.
Imports dramevel.bi.et.selector.api

Friend Class SelMultipleDropDown
    Inherits SelDropDownBase

    Private pDisplayValues As ISelFullSelectedValues
    Private pSelections As ISelFullSelectedValues

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub cmdOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOk.Click
        MyBase.OnSubmitValues()
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        MyBase.OnCancelValues()
    End Sub
    Friend Overrides ReadOnly Property Selections() As api.ISelFullSelectedValues
        Get
            Me.FillSelections(Me.chlListBox.CheckedItems)
            Return Me.pSelections
        End Get
    End Property

    Friend Overrides Property DisplayValues() As api.ISelFullSelectedValues
        Get
            Return Me.pDisplayValues
        End Get
        Set(ByVal Value As api.ISelFullSelectedValues)
            Me.pDisplayValues = Value
            Me.RefreshValues()
        End Set
    End Property

    Private Sub RefreshValues()
        Me.chlListBox.Items.Clear()
        ' The list is cleared first, so a Nothing DisplayValues leaves the list empty.
        If Me.pDisplayValues Is Nothing Then Return

        Dim lEntry As SelComboBoxEntry
        For Each lValue As ISelFullSelectedValue In Me.pDisplayValues
            lEntry = New SelComboBoxEntry
            With lEntry
                .Key = lValue.ValueLowExt
                ' A value with Nothing or empty text shows its quoted key instead; for example, a
                ' ValueLowExt of X01 with no text displays as 'X01'.
                If lValue.ValueLowText Is Nothing OrElse Len(lValue.ValueLowText) < 1 Then
                    .Text = "'" + lValue.ValueLowExt + "'"
                Else
                    .Text = lValue.ValueLowText
                End If
                ' The entry keeps the original value object, so FillSelections can return it
                ' unchanged.
                .Value = lValue
            End With
            Me.chlListBox.Items.Add(lEntry)
        Next
    End Sub

    Private Sub FillSelections(ByVal iValues As CheckedListBox.CheckedItemCollection)
        If iValues Is Nothing Then
            If Not Me.pSelections Is Nothing Then
                Me.pSelections.Clear()
            End If
        Else
            Dim lEntry As SelComboBoxEntry
            ' Each read with a checked-item collection replaces the whole set rather than adding
            ' to the previous one.
            Me.pSelections = New api.SelSelectedValues("dummy")
            For Each lEntry In iValues
                Me.pSelections.Add(lEntry.Value)
            Next
        End If
    End Sub
End Class
