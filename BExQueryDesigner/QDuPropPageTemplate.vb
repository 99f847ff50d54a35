' Shows a property page for the model elements behind the views selected in CommandContext.
' ToDialog collects every element's text into a multi-value property and flags the page read-only
' if any element lacks change permission. It fills the technical name and last-changed details
' only when exactly one view is selected. Control updates are wrapped in BeginInit/EndInit before
' the base ToDialog runs.
Partial Friend Class QDuPropPageTemplate
    Inherits QDuPropPageBase

    Public Sub New()

        ' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()

        ' Initialisierungen erfolgen nach dem InitializeComponent()-Aufruf.

    End Sub

#Region " Texte "

    ''' <summary>
    ''' Looks up the group caption in the text pool under key "440", with English fallback text,
    ''' before the base texts are set.
    ''' </summary>
    Protected Overrides Sub InitTexts()
        oGroupLastChanged.Text = QDgGlobal.TextPool("440", "Last Changed On/By")
        MyBase.InitTexts()
    End Sub

#End Region

#Region " User interface "

    Protected Overrides Sub InitUI()
        MyBase.InitUI()
    End Sub

#End Region

#Region " Get/Set "

    Protected Overrides Sub ToDialog()

        Dim oMultiDescription As QDpPropertyMulti = New QDpPropertyMulti()
        Dim oMultiTecname As QDpPropertyMulti = Nothing

        Dim oElement As QDbElement = Nothing
        Dim oView As IQDView

        ' Becomes True once any selected element is not change-granted, which makes the whole page
        ' read-only.
        Dim bChangeNotGranted As Boolean

        If Not CommandContext Is Nothing Then
            For Each oView In CommandContext.Views
                oElement = oView.ModelObject

                If Not bChangeNotGranted AndAlso Not oElement.IsChangeGranted Then
                    bChangeNotGranted = True
                End If

                oMultiDescription.Add(oElement.Text)
            Next

            BeginInit()

            ' With several views, oMultiTecname stays Nothing, and that Nothing is what gets
            ' passed to the technical-name box.
            If CommandContext.ViewsCount = 1 Then

                oView = CommandContext.FirstView
                oElement = oView.ModelObject

                oMultiTecname = New QDpPropertyMulti()
                oMultiTecname.Add(oElement.Name)
                oTextBoxTechnicalName.ReadOnly = True

                oLastChanged.Text = oElement.Description(QDeDescriptionType.LastChanged)
                oGroupLastChanged.Visible = oElement.Reusable
            Else
                oTextBoxTechnicalName.ReadOnly = True
            End If

            ' general
            oTextBoxDescription.FromPropertyMulti(oMultiDescription)
            oTextBoxTechnicalName.FromPropertyMulti(oMultiTecname)

            EndInit()
        End If

        ' This line also runs when CommandContext is Nothing, so the flag is still False and the
        ' page stays editable.
        [ReadOnly] = bChangeNotGranted
        MyBase.ToDialog()
    End Sub

    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) = False Then
            Return False
        End If

        ' Returns False even when the base check passes, so this page never reports that it can
        ' display an object.
        Return False
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return oTabControl
        End Get
    End Property

#End Region

End Class
