' Value-help editor that offers a single characteristic value through a dropdown selector. It
' starts out empty. When the editor of its parent parameter broadcasts a selection, the broadcast
' value is taken as a characteristic name and a new single-value selector context is built for it.
' A pick in the dropdown is stored as SelectedValue.
Imports dramevel.bi.et.analyzer.api
Imports System.Windows.Forms
Imports dramevel.bi.et.selector.api
Public Class BExCWCtrlValueHelp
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
        pSelectedKey = iItemParam.Name

        InitControls(iItemParam)

    End Sub

    Private Sub InitControls(ByVal iItemParam As BExCWItemParam)

    End Sub

    Private Sub ChangeContext(ByVal iCharName As String)

        ' Unlike the combo editor, an empty parent value returns before anything is cleared, so
        ' the previous selector and stored value stay in place.
        If iCharName Is Nothing OrElse iCharName = "" Then Return
        pSelectedValue = Nothing
        ' Variables are disabled, and range, hierarchy and value multiplicity are each set to
        ' single, so the dropdown is configured for one value.
        Dim lNewContext As ISelContext = SELContextFactory.GetDefaultContext(SELTCaller.EXG, iCharName)
        lNewContext.SelectionObject.AllowVariables = False
        lNewContext.SelectionObject.MetaDataLoaded = False
        lNewContext.SelectionObject.RangeMultiplicity = SELTMultiplicity.Single
        lNewContext.SelectionObject.HierMultiplicity = SELTMultiplicity.Single
        lNewContext.SelectionObject.ValueMultiplicity = SELTMultiplicity.Single
        lNewContext.SelectorType = SELTSelectorType.DropDown
        utlValueHelpDD.SelectorContext = lNewContext

    End Sub
    Private Sub utlValueHelpDD_SelectionChanged(ByVal iSender As Object) Handles utlValueHelpDD.SelectionChanged

        Dim lSelections As ISelFullSelectedValues
        lSelections = utlValueHelpDD.Selections
        ' Zero or several selections keep the previous value; only exactly one selection stores
        ' its ValueLowInt.
        If Not lSelections Is Nothing AndAlso lSelections.Count = 1 Then
            Dim lSelection As ISelFullSelectedValue = lSelections.Item(0)
            pSelectedValue = lSelection.ValueLowInt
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

    Friend Overrides Sub HandleSelectionChanged(ByVal iSender As dramevel.bi.et.analyzer.addin.BExCWBaseParamSelection)

        ' Matches on ParentName in the same way as the combo editor, passing the parent's selected
        ' value on as the characteristic name.
        If ItemParam.ParentName = iSender.ItemParam.Name Then
            ChangeContext(iSender.SelectedValue)
        End If

    End Sub
End Class
