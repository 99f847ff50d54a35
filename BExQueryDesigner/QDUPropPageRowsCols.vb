''' <summary>
''' A property page that edits the hierarchy display and expand level of one or more
''' rows-and-columns areas. ToDialog gathers each selected view's two values into multi-value
''' holders and loads them into the checkbox and the expand-level control between BeginInit and
''' EndInit. The page becomes read-only if any area lacks change permission. The checkbox handler
''' keeps the expand level read-only unless the checkbox is checked, and the checkbox is locked when
''' the expand level has no items.
''' </summary>
Friend Class QDuPropPageRowsCols
    Inherits QDuPropPageBase

#Region "Implementation"

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    '''   Initializes the texts.
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()
        oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        oDisplayAsHierarchy.Text = QDgGlobal.TextPool("255", "Active")
        oHierarchyExpandLevel.TextLabel = QDgGlobal.TextPool("424", "Expand to")
        oDefaultHierarchy.Text = QDgGlobal.TextPool("423", "Display as a Hierarchy")
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>Sets the technical name presentation of the expand level.</summary>
    ''' -----------------------------------------------------------------------------
    Protected Overrides Sub InitUI()
        ' Set before the base call, so it already holds when MyBase.InitUI runs.
        oHierarchyExpandLevel.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text

        MyBase.InitUI()
    End Sub

    ''' <summary>Fills the dialog from the rows and columns areas of the views
    ''' and makes it readonly if a change is not granted.</summary>
    ''' <remarks></remarks>
    Protected Overrides Sub ToDialog()
        Dim oDisplayAsHierarchyPropMulti As New QDpPropertyMulti
        Dim oHierarchyExpandLevelPropMulti As New QDpPropertyMulti

        Dim oAreaRowsCols As QDbAreaRowsCols
        Dim mReadOnly As Boolean
        If CommandContext IsNot Nothing Then
            For Each oView As IQDView In CommandContext.Views
                oAreaRowsCols = CType(oView.ModelObject, QDbAreaRowsCols)
                ' OrElse accumulates across views, so one area without change permission makes the
                ' whole page read-only.
                mReadOnly = mReadOnly OrElse Not oAreaRowsCols.IsChangeGranted

                ' Each view adds one entry, so the controls are filled from all selected areas
                ' together.
                oDisplayAsHierarchyPropMulti.Add(oAreaRowsCols.DisplayAsHierarchy)
                oHierarchyExpandLevelPropMulti.Add(oAreaRowsCols.UniversalPresentationHierarchyExpandLevel)
            Next

            BeginInit()

            oHierarchyExpandLevel.DataProvider = QDmMetaBase.MetaCharacteristicRowsCols
            oDisplayAsHierarchy.FromPropertyMulti(oDisplayAsHierarchyPropMulti)
            ' Called directly so the expand level's read-only state matches the checkbox just
            ' loaded.
            DisplayAsHierarchyValueChangedHandler(oDisplayAsHierarchy, QDaEventArgs.Empty)

            oHierarchyExpandLevel.FromPropertyMulti(oHierarchyExpandLevelPropMulti)
            ' With no expand levels from the data provider, the checkbox is locked as well.
            oDisplayAsHierarchy.ReadOnly = oHierarchyExpandLevel.Items.Count <= 0

            EndInit()
        End If

        ' Also runs with no command context, in which case mReadOnly stays False.
        Me.ReadOnly = mReadOnly
        MyBase.ToDialog()
    End Sub

    ''' <summary>Checks if modelobject is of type QDo area rows and columns</summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) Then
            ' When the base check fails, the function returns the Boolean default, False.
            Return TypeOf iModelObject Is QDbAreaRowsCols
        End If
    End Function

#End Region

#Region "Properties"

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

#End Region

#Region "Event Handlers"
    Private Sub DisplayAsHierarchyValueChangedHandler(ByVal iSender As Object, ByVal e As QDaEventArgs) Handles oDisplayAsHierarchy.Changed
        oHierarchyExpandLevel.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
        ' Both Unchecked and Indeterminate make the expand level read-only.
        oHierarchyExpandLevel.ReadOnly = Not oDisplayAsHierarchy.Value = System.Windows.Forms.CheckState.Checked
    End Sub
#End Region

End Class
