
''' <summary>
''' Property page for the sorted-display setting of filter-space model objects. ToDialog gathers
''' SortedDisplay from every selected view into one QDpPropertyMulti, feeds it to the Active check
''' box, and makes the page read-only when any object denies changes. CanDisplay accepts only
''' QDbAreaFilterSpace objects, and only while the sort-info capability is on.
''' </summary>
Friend Class QDuPropPageFilterSpace

    Public Sub New()
    MyBase.New()

    'This call is required by the Windows Form Designer.
    InitializeComponent()
    End Sub 'New

    Protected Overrides Sub InitTexts()
    oGroupSort.Text = QDgGlobal.TextPool("ZTW", "Sorted display")
    oActive.Text = QDgGlobal.TextPool("255", "Active")

    oSortInfo.Text = QDgGlobal.TextPool("ZTU", "Activate this check box to get sorted display of filter characteristics in overview lists")
    oSortInfo2.Text = QDgGlobal.TextPool("ZTT", "Please note that the local filter now contains all characteristics (inherited from reusable filter) to allow sorting")

    MyBase.InitTexts()
    End Sub

    Protected Overrides Sub InitUI()
    MyBase.InitUI()

    End Sub

    Protected Overrides Sub ToDialog()
    Dim oViewable As IQDView
    Dim oVarSource As QDbAreaFilterSpace
    Dim bProtected As Boolean

    Dim oPropertyMulti As QDpPropertyMulti
    oPropertyMulti = New QDpPropertyMulti

    If Not CommandContext Is Nothing Then
      For Each oViewable In CommandContext.Views
        oVarSource = CType(oViewable.ModelObject, QDbAreaFilterSpace)
        ' OrElse carries earlier results forward, so a single object without change rights
        ' protects the page for the whole selection.
        bProtected = bProtected OrElse Not oVarSource.IsChangeGranted
        oPropertyMulti.Add(oVarSource.SortedDisplay)
      Next
      BeginInit()
      ' The group and second note are shown only for a single selection. With several views, their
      ' visibility is not touched here.
      If CommandContext.ViewsCount = 1 Then
        oGroupSort.Visible = True
        oSortInfo2.Visible = oPropertyMulti.ValueResolved
      End If

      oActive.FromPropertyMulti(oPropertyMulti)

      EndInit()

    End If

    [ReadOnly] = bProtected
    MyBase.ToDialog()
    End Sub

    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
    ' If the base check fails, no Return runs and the function yields the Boolean default False.
    If MyBase.CanDisplay(iModelObject) Then
      Return TypeOf iModelObject Is QDbAreaFilterSpace AndAlso QDgCapabilities.IsFilterWithSortInfo
    End If
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
    Get
      Return oTabControl
    End Get
    End Property

End Class
