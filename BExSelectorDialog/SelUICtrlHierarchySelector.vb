''' <summary>
''' Hierarchy Selector Control
''' It Displays the Selection of available Hierarchies
''' </summary>
''' <remarks></remarks>
Friend Class SelUICtrlHierarchySelector
    Inherits System.Windows.Forms.UserControl

    Public Event SelectedHierarchyChanged()

#Region "Properties"
    ''' <summary>
    ''' The Context describing the basis for this selector
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Context() As SelUIHierarchySelectorContext
        Get
            Return pContext
        End Get
        Set(ByVal value As SelUIHierarchySelectorContext)
            ' A Nothing context is ignored, so the previous context and its list of hierarchies
            ' stay in place.
            If value Is Nothing Then
                Return
            End If

            ' An equal context does not reload the list, so the current selection survives a
            ' repeated assignment.
            If value IsNot Nothing AndAlso value.IsEqual(pContext) Then
                Return
            End If

            Call InitFromNewContext(value)
        End Set
    End Property

    ''' <summary>
    ''' The current hierarchy
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurrentHierarchy() As SelUIHierarchy
        Get
            Return pCurrentHierarchy
        End Get
        Set(ByVal value As SelUIHierarchy)
            ' Assigning the instance already current does nothing; assigning Nothing while nothing
            ' is current still goes through ChangeHierarchy.
            If pCurrentHierarchy IsNot Nothing AndAlso pCurrentHierarchy Is value Then
                Return
            End If

            ChangeHierarchy(value)
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Initialises the control according to the given context
    ''' of this selector
    ''' </summary>
    ''' <param name="iContext"></param>
    ''' <remarks></remarks>
    Private Sub InitFromNewContext(ByVal iContext As SelUIHierarchySelectorContext)
        Dim oIter As SelUIHierarchy

        pContext = iContext

        ' Clear combo box
        cmbHierarchies.Text = String.Empty
        cmbHierarchies.Items.Clear()

        ' Add hierarchy names
        For Each oIter In pContext.Hierarchies
            ' The list holds the hierarchy objects themselves, so SelectedItem can be cast back to
            ' SelUIHierarchy.
            cmbHierarchies.Items.Add(oIter)
        Next
    End Sub

    ''' <summary>
    ''' When changing from one hierarchy to the other
    ''' we cloud get into trouble during rendering of
    ''' values. So we have to check whether we aren't
    ''' already into such an operation.
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OnSelectedHierarchyChanged()
        ' When the selection was set through CurrentHierarchy, the field already matches, so only
        ' a pick in the combo box raises SelectedHierarchyChanged.
        If pCurrentHierarchy Is cmbHierarchies.SelectedItem Then
            Return
        End If

        ' This is Nothing when the combo box has no selection, and the event is still raised.
        pCurrentHierarchy = CType(cmbHierarchies.SelectedItem, SelUIHierarchy)

        RaiseEvent SelectedHierarchyChanged()
    End Sub

    ''' <summary>
    ''' Change to hierarchy into hierarchy iHier
    ''' </summary>
    ''' <param name="iHier">
    ''' can be nothing
    ''' </param>
    ''' <remarks></remarks>
    Private Sub ChangeHierarchy(ByVal iHier As SelUIHierarchy)

        ' This must come before setting SelectedItem, so the handler that fires sees a match and
        ' raises no event.
        pCurrentHierarchy = iHier

        cmbHierarchies.SelectedItem = iHier
    End Sub


    Private pContext As SelUIHierarchySelectorContext
    Private pCurrentHierarchy As SelUIHierarchy


#Region " Windows Form Designer generated code "

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#End Region

    Private Sub SelUICtrlHierarchySelector_Resize(ByVal iSender As Object, ByVal iEvents As System.EventArgs) Handles MyBase.Resize
        ' The height is kept at one combo-box row; only the width follows resizing, and the
        ' anchored combo box stretches with it.
        Me.Height = 21
    End Sub

#Region "Codestyle like other controls of the dialog"
    Private Sub cmbHierarchies_SelectedIndexChanged(ByVal iSender As System.Object, ByVal iEvents As System.EventArgs) Handles cmbHierarchies.SelectedIndexChanged
        OnSelectedHierarchyChanged()
    End Sub
#End Region
End Class
