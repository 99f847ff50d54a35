' Dropdown that turns the selection view's selected row into a one-element selection set. Setting
' DisplayValues stores the values and calls RefreshValues. Each time Selections is read, it takes
' the first selected row's tag as the chosen value.
Imports dramevel.bi.et.selector.api

Public Class SelSingleDropDown
    Inherits SelDropDownBase

    Private pDisplayValues As ISelFullSelectedValues
    Private pSelections As ISelFullSelectedValues

    Public Sub New()
        MyBase.New()

        InitializeComponent()
    End Sub

    Private Sub pSelectionView_SelectedItemsChanged() Handles pSelectionView.SelectedRowsChanged
    End Sub

    Friend Overrides ReadOnly Property Selections() As api.ISelFullSelectedValues
        Get
            ' Only the first selected row counts, and its Tag is read as an ISelFullSelectedValue.
            Dim lValue As ISelFullSelectedValue = Me.pSelectionView.SelectedRows(0).Tag
            Me.FillSelections(lValue)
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
    End Sub

    Private Sub FillSelections(ByVal iValue As ISelFullSelectedValue)
        ' A Nothing value empties any earlier set in place instead of building a new one, so that
        ' set object is reused.
        If iValue Is Nothing Then
            If Not Me.pSelections Is Nothing Then
                Me.pSelections.Clear()
            End If
        Else
            Me.pSelections = New SelSelectedValues("dummy")
            Me.pSelections.Add(iValue)
        End If
    End Sub

End Class
