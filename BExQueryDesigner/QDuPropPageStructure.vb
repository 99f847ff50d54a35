''' <summary>
''' Property page that loads one or more selected structure model objects into a tabbed dialog,
''' reading them from the views of the command context. InitUI and InitTexts prepare the controls
''' and their captions. ToDialog collects each structure's text, zero-suppression setting and UID
''' into multi-value holders, then fills the controls between BeginInit and EndInit. The technical
''' name is editable only when exactly one non-reusable structure is selected. CanDisplay limits the
''' page to structure objects.
''' </summary>
Friend Class QDuPropPageStructure
    Inherits QDuPropPageBase

    Public Sub New()
        InitializeComponent()
    End Sub

#Region " Initialize Fields and Properties "

    Protected Overrides Sub InitUI()
        MyBase.InitUI()
        Me.oTextBoxTechnicalName.CheckTechnicalName = True
    End Sub

    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()


        ' Each caption is looked up in the text pool by key, with the English text passed
        ' alongside.
        Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General")
        Me.oPageSpecial.Text = QDgGlobal.TextPool("329", "Special")
        Me.oTextBoxDescription.Text = QDgGlobal.TextPool("270", "Description")
        Me.oTextBoxDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")
        Me.oTextBoxTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")
        Me.oPageDisplay.Text = QDgGlobal.TextPool("275", "Display")
        Me.oZeroSuppression.Text = QDgGlobal.TextPool("ZUE", "Structure As Group: Apply Suppression Only If All Elements Are 0")
        Me.oDefaultZeroSuppression.Text = QDgGlobal.TextPool("288", "Zero suppression")

        Me.oUID.Text = QDgGlobal.TextPool("439", "UID")
        Me.oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")

    End Sub

    Protected Overrides Sub ToDialog()
        Dim oName As New QDpPropertyMulti
        Dim oTechnicalName As New QDpPropertyMulti
        Dim oZeroSuppress As New QDpPropertyMulti
        Dim bIsReadOnly As Boolean
        Dim oUID As New QDpPropertyMulti


        If Not (Me.CommandContext Is Nothing) Then
            For Each oView As IQDView In CommandContext.Views
                Dim oModelObject As QDbStructure = CType(oView.ModelObject, QDbStructure)
                ' The Or accumulates over all views, so one structure without change permission
                ' makes the whole page read-only; with three selected and one locked, bIsReadOnly
                ' ends True.
                bIsReadOnly = bIsReadOnly Or Not oModelObject.IsChangeGranted
                oName.Add(oModelObject.Text)
                oZeroSuppress.Add(oModelObject.ZeroSuppression)
                oUID.Add(oModelObject._UID)
            Next
            Me.BeginInit()

            If Me.CommandContext.ViewsCount = 1 Then
                Dim oView As IQDView = Me.CommandContext.FirstView
                Dim oModelObject As QDbStructure = CType(oView.ModelObject, QDbStructure)

                ' Reusable structures show Name locked and must keep a non-empty technical name,
                ' while others show MapName, which may be edited and left empty.
                If oModelObject.Reusable Then
                    oTechnicalName.Add(oModelObject.Name)
                    Me.oTextBoxTechnicalName.ReadOnly = True
                    Me.oTextBoxTechnicalName.mEmptyTechnicalNameAllowed = False
                Else
                    oTechnicalName.Add(oModelObject.MapName)
                    Me.oTextBoxTechnicalName.ReadOnly = False
                    Me.oTextBoxTechnicalName.mEmptyTechnicalNameAllowed = True
                End If
                ' hack in label
                Me.oLastChanged.Text = oModelObject.Description(QDeDescriptionType.LastChanged)
                ' The last-changed group is shown only for reusable structures.
                Me.oGroupLastChanged.Visible = oModelObject.Reusable


            Else
                ' With several views nothing is added to oTechnicalName, so the box is filled from
                ' an empty holder and locked.
                Me.oTextBoxTechnicalName.ReadOnly = True
            End If

            Me.oTextBoxDescription.FromPropertyMulti(oName)
            Me.oTextBoxTechnicalName.FromPropertyMulti(oTechnicalName)
            Me.oZeroSuppression.FromPropertyMulti(oZeroSuppress)
            Me.oUID.FromPropertyMulti(oUID)

            Me.EndInit()
        End If

        ' This runs even without a command context, in which case bIsReadOnly is still False.
        Me.ReadOnly = bIsReadOnly
        MyBase.ToDialog()

    End Sub
#End Region

    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) Then
            ' If the base check fails, the function keeps its default result of False.
            CanDisplay = TypeOf (iModelObject) Is QDbStructure
        End If
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

End Class
