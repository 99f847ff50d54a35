' Combo-box editor for one parameter. It lists either the parameter's predefined values or, once a
' parent data provider is chosen, that provider's dimensions. The constructor fills in the
' predefined values. HandleSelectionChanged refills the list when the parent editor broadcasts a
' new data provider name. Picking an entry in the combo sets SelectedValue to that entry's key.
Imports System.Windows.Forms
Public Class BExCWCtrlSingleSelection
    Inherits BExCWBaseParamSelection

    Private pSelectedKey As String
    Private pSelectedValue As String

    Private Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub


    Friend Sub New(ByVal iItemParam As BExCWItemParam)

        Me.New()

        pItemParam = iItemParam
        ' The label shows the description, while the key remains the parameter name.
        lblParamName.Text = iItemParam.Description
        pSelectedKey = iItemParam.Name

        InitControls(iItemParam)

    End Sub

    Private Sub InitControls(ByVal iItemParam As BExCWItemParam)

        ' Both handled categories start from the given values; any other category leaves the list
        ' empty.
        Select Case iItemParam.ParamCategory
            Case CWTParamCategory.SingleValue
                FillGivenValues(iItemParam)
            Case CWTParamCategory.DimensionAndKeyFigureList
                FillGivenValues(iItemParam)

        End Select

    End Sub
    ''' <summary>
    ''' Each entry carries the value's Name, which is read back through Key on selection, plus the
    ''' value object itself; the stored selection is not reset here.
    ''' </summary>
    Private Sub FillGivenValues(ByVal iItemParam As BExCWItemParam)

        cmbSingleSelection.Items.Clear()
        Dim lNewEntry As CWComboEntry
        If Not iItemParam.Values Is Nothing Then
            Dim lValue As BExCWParamValue
            For Each lValue In iItemParam.Values
                lNewEntry = New CWComboEntry(lValue.Name, lValue.Name, lValue)
                cmbSingleSelection.Items.Add(lNewEntry)
            Next
        End If
    End Sub

    Private Sub FillDimKeyFigureList(ByVal iItemParam As BExCWItemParam, ByVal iDPName As String)

        ' The list and the stored value are cleared before the empty-name return, so a blank
        ' data provider leaves no stale dimensions.
        cmbSingleSelection.Items.Clear()
        pSelectedValue = Nothing
        Dim lNewEntry As CWComboEntry
        If iDPName Is Nothing OrElse iDPName = "" Then Return
        Dim lDimension As api.BExDimension
        ' Dimensions come from the request of the data provider that is looked up by name in the
        ' shared context's application; a Nothing list leaves the combo empty.
        If Not BExCWContext.Item.Application.DataProviders(iDPName).Request.Dimensions Is Nothing Then
            For Each lDimension In BExCWContext.Item.Application.DataProviders(iDPName).Request.Dimensions
                lNewEntry = New CWComboEntry(lDimension.InfoObject, lDimension.InfoObject, lDimension)
                cmbSingleSelection.Items.Add(lNewEntry)
            Next
        End If
    End Sub

    Friend Overrides Property SelectedKey() As String
        Get
            Return pSelectedKey
        End Get
        Set(ByVal Value As String)
            pSelectedKey = Value
        End Set
    End Property

    Friend Overrides Property SelectedValue() As String
        Get
            Return pSelectedValue
        End Get
        Set(ByVal Value As String)
            pSelectedValue = Value
        End Set
    End Property

    Friend Overrides Property ItemParam() As BExCWItemParam
        Get
            Return pItemParam
        End Get
        Set(ByVal Value As BExCWItemParam)
            pItemParam = Value
        End Set
    End Property

    Friend Overrides Sub HandleSelectionChanged(ByVal iSender As BExCWBaseParamSelection)

        ' Reacts only to the editor whose parameter name equals this one's ParentName. For
        ' example, with ParentName DP1, a report from editor DP1 of provider Q1 refills the list
        ' with Q1's dimensions.
        If ItemParam.ParentName = iSender.ItemParam.Name Then
            FillDimKeyFigureList(ItemParam, iSender.SelectedValue)
        End If

    End Sub

    Private Sub cmbSingleSelection_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSingleSelection.SelectedIndexChanged
        Dim lSelectedEntry As CWComboEntry = cmbSingleSelection.SelectedItem
        ' With no selection (index -1) the stored value is kept. A dimension refill resets it.
        If Not lSelectedEntry Is Nothing Then
            pSelectedValue = lSelectedEntry.Key
        End If
    End Sub
End Class
