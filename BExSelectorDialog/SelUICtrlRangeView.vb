Imports System.Windows.Forms

Friend Class SelUICtrlRangeView
    Inherits System.Windows.Forms.UserControl

    Public Event SelectedRowsChanged()
    Friend Event OperatorChanged()
    Private Const gcDefaultCharColWidth As Integer = 140
    Private Const gcDefaultAttrColWidth As Integer = 100
    Private Const gcBorderWidth As Integer = 4

    ''' <summary>
    ''' Initializes the ctrl according to the given selector context
    ''' </summary>
    ''' <param name="iContext"></param>
    ''' <remarks></remarks>
    Public Sub SetContext(ByVal iContext As dramevel.bi.et.selector.api.ISelContext)
        ' The low and high value boxes share one selector context.
        pCtrlLowValSelector.SelectorContext = iContext
        pCtrlHighValSelector.SelectorContext = iContext
    End Sub
    ''' <summary>
    ''' Sets the operators available in combo box according to available operators
    ''' </summary>
    ''' <param name="iOperators"></param>
    ''' <remarks></remarks>

    Public Sub SetOperators(ByVal iOperators As SelUIOperators)

        Dim oIter As SelUIOperator

        cmbOperators.Items.Clear()
        For Each oIter In iOperators
            ' Only operators other than Unknown, NotBetween and NotEqualTo are offered.
            If oIter.OperatorType <> dramevel.bi.et.selector.api.SELTOperatorType.Unknown AndAlso _
                oIter.OperatorType <> dramevel.bi.et.selector.api.SELTOperatorType.NotBetween AndAlso _
                oIter.OperatorType <> dramevel.bi.et.selector.api.SELTOperatorType.NotEqualTo Then

                cmbOperators.Items.Add(oIter)
            End If
        Next
        ' At least one operator must pass the filter, or setting index 0 on an empty list throws.
        ' The list was just cleared, so this selection always fires SelectedIndexChanged, updating
        ' the view and raising OperatorChanged.
        cmbOperators.SelectedIndex = 0

        ' With a single operator there is no choice to make, so the box is disabled.
        cmbOperators.Enabled = (cmbOperators.Items.Count <> 1)
    End Sub

    ''' <summary>
    ''' Change the display mode of this control
    ''' </summary>
    ''' <param name="pMode"></param>
    ''' <remarks></remarks>
    Public Sub ChangeDisplayMode(ByVal pMode As SelUIDisplayMode)

        pDisplayMode = pMode
    End Sub

    ''' <summary>
    ''' Get/set the current operator
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend Property CurrentOperator() As SelUIOperator
        Get
            Return CType(cmbOperators.SelectedItem, SelUIOperator)
        End Get

        Set(ByVal iOperator As SelUIOperator)
            cmbOperators.SelectedItem = iOperator
        End Set
    End Property

    ''' <summary>
    ''' Retrieves the selected values in the lower selection box
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property LowValueSelections() As dramevel.bi.et.selector.api.ISelFullSelectedValues
        Get
            Return pCtrlLowValSelector.Selections
        End Get
    End Property

    ''' <summary>
    ''' Retrieves the selected values in the higher selection box
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Friend ReadOnly Property HighValueSelections() As dramevel.bi.et.selector.api.ISelFullSelectedValues
        Get
            Return pCtrlHighValSelector.Selections
        End Get
    End Property

#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub


#End Region

    Private Sub Init()
        pDisplayMode = SelUIDisplayMode.Default
    End Sub
    Private Sub SetItemDisplayText(ByVal pItem As ListViewItem)
        Dim row As SelUITableRow
        row = pItem.Tag
        pItem.Text = SelUIGlobal.DisplayText(row.Value.Key, row.Value.Text, pDisplayMode)

    End Sub

    Private Sub ChangeOperatorView()
        Dim lCurrentOperatorType As dramevel.bi.et.selector.api.SELTOperatorType = CType(cmbOperators.SelectedItem, SelUIOperator).OperatorType

        ' Only range operators show the high value box. Operator types not tested here leave its
        ' visibility unchanged.
        If (lCurrentOperatorType = dramevel.bi.et.selector.api.SELTOperatorType.Between) OrElse _
           (lCurrentOperatorType = dramevel.bi.et.selector.api.SELTOperatorType.NotBetween) Then
            pCtrlHighValSelector.Visible = True
        ElseIf (lCurrentOperatorType = dramevel.bi.et.selector.api.SELTOperatorType.NotEqualTo) OrElse _
            (lCurrentOperatorType = dramevel.bi.et.selector.api.SELTOperatorType.EqualTo) Then
            pCtrlHighValSelector.Visible = False
            ' The high values are cleared so that a value left from a range is not returned by
            ' HighValueSelections under a single-value operator.
            pCtrlHighValSelector.Selections.Clear()
        End If
    End Sub

    Private pDisplayMode As SelUIDisplayMode


#Region "Event Handler"
    Private Sub cmbOperators_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbOperators.SelectedIndexChanged
        ' The view is updated before OperatorChanged is raised, so handlers see the box visibility
        ' and cleared values that match the new operator.
        ChangeOperatorView()
        RaiseEvent OperatorChanged()
    End Sub

#End Region
End Class
