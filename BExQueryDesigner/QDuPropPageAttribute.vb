' Property page that edits one or more attribute model objects at once. ToDialog gathers the text,
' value presentation, presentation text and switch of each selected attribute into multi-value
' collections, then loads them into the page's controls between BeginInit and EndInit. The Changed
' handler of the value presentation control keeps the text-kind control's read-only state and
' empty value in step with the chosen presentation. The technical name is shown only for a single
' selection, a capability check adds or removes the Content tab, and the page turns read-only when
' any selected attribute lacks change permission.
Partial Friend Class QDuPropPageAttribute
    Inherits QDuPropPageBase
#Region " UI Designer "

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call
    End Sub

#End Region
    ''' <summary>
    ''' True until the first ToDialog with a command context finishes, so the extra handler call
    ''' near the end of ToDialog runs on that first fill only.
    ''' </summary>
    Private mIsInitial As Boolean = True

    ''' <summary>
    ''' Both presentation controls get their technical-name mode before the base InitUI runs.
    ''' </summary>
    Protected Overrides Sub InitUI()
        Me.oValuePresentation.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        Me.oValuePresentationText.TechnicalNamePresentation = QDeTechnicalNamePresentation.Text
        MyBase.InitUI()
    End Sub

    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()
        Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General")

        Me.oTextBoxTechnicalName.Text = QDgGlobal.TextPool("269", "Technical name")

        Me.oTextBoxDescription.Text = QDgGlobal.TextPool("270", "Description")
        Me.oTextBoxDescription.TextDefault = QDgGlobal.TextPool("271", "Use precalculated default text")


        Me.oPageDisplay.Text = QDgGlobal.TextPool("275", "Display")

        Me.oDefaultTextPresentation.Text = QDgGlobal.TextPool("337", "Text presentation")
        Me.oDefaultTextPresentation.TextDefault = QDgGlobal.TextPool("338", "Use characteristic setting")

        Me.oValuePresentation.Text = QDgGlobal.TextPool("339", "Display as...")
        Me.oValuePresentation.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")
        Me.oValuePresentationText.Text = QDgGlobal.TextPool("340", "Text kind")
        Me.oValuePresentationText.TextDefault = QDgGlobal.TextPool("287", "Use keyfigure setting")

        Me.oPageContent.Text = QDgGlobal.TextPool("ZTJ", "Content")
        Me.oSwitch.Text = QDgGlobal.TextPool("ZTK", "Switch")
        Me.oLabelSwitch.Text = QDgGlobal.TextPool("ZTI", "Entering a switch here makes the switch element dependent on this switch. It will only be available in the executed report if the switch is activated in the switch framework. Enter the name of the switch here.")
    End Sub

    Protected Overrides Sub ToDialog()

        ' Local Declarations
        Dim oAttribute As QDbAttribute
        Dim oValueText As New QDpPropertyMulti
        Dim lReadOnly As Boolean
        Dim oSwitchList As QDpPropertyMulti
        Dim oValuePresentationList As New QDpPropertyMulti
        Dim oValuePresentationTextList As New QDpPropertyMulti
        oSwitchList = New QDpPropertyMulti
        Dim oView As IQDView

        ' Without a command context nothing is loaded; lReadOnly then stays False, so the page is
        ' set writable below.
        If Not CommandContext Is Nothing Then

            ' Fill MultiValues
            For Each oView In CommandContext.Views
                ' CType throws InvalidCastException if a view holds a model object that is not a
                ' QDbAttribute.
                oAttribute = CType(oView.ModelObject, QDbAttribute)

                ' lReadOnly starts False and OrElse keeps it True once set, so with three
                ' attributes of which one lacks permission, the whole page becomes read-only.
                lReadOnly = lReadOnly OrElse Not oAttribute.IsChangeGranted

                oValueText.Add(oAttribute.Text)
                oValuePresentationList.Add(oAttribute.ValuePresentation)
                oValuePresentationTextList.Add(oAttribute.ValuePresentationText)
                oSwitchList.Add(oAttribute.Switch)
            Next

            ' Fill Dialog
            Me.BeginInit()

            ' With one view its name is shown in a read-only box; with two or more the box is
            ' hidden, since no single name applies.
            If Me.CommandContext.ViewsCount = 1 Then
                oView = Me.CommandContext.FirstView
                oAttribute = CType(oView.ModelObject, QDbAttribute)
                Me.oTextBoxTechnicalName.Value = oAttribute.Name.Value
                Me.oTextBoxTechnicalName.ReadOnly = True
                Me.WithTechnicalName = True
            Else
                Me.WithTechnicalName = False
            End If

            Me.oTextBoxDescription.FromPropertyMulti(oValueText)

            Me.oValuePresentation.DataProvider = QDmMetaBase.MetaValuePresentation
            Me.oValuePresentation.FromPropertyMulti(oValuePresentationList)
            ' Runs after the value presentation is loaded, so the text-kind control gets its
            ' read-only state and empty value before its own values are filled.
            Call Me.ValuePresentationValueChangedHandler(Me.oValuePresentation, QDaEventArgs.Empty)

            Me.oValuePresentationText.DataProvider = QDmMetaBase.MetaValuePresentationText
            Me.oValuePresentationText.FromPropertyMulti(oValuePresentationTextList)


            Me.oSwitch.FromPropertyMulti(oSwitchList)
            ' The Contains checks let ToDialog run repeatedly without adding the Content page
            ' twice or removing it when it is absent.
            If QDgCapabilities.IsSwitchVisible() Then
                If Not Me.oTabControl.TabPages.Contains(Me.oPageContent) Then
                    Me.oTabControl.TabPages.Add(Me.oPageContent)
                End If
            Else
                If Me.oTabControl.TabPages.Contains(Me.oPageContent) Then
                    Me.oTabControl.TabPages.Remove(Me.oPageContent)
                End If
            End If

            ' After the text-kind values are loaded, the handler runs once more, on the first fill
            ' only, to reapply the state that depends on the presentation.
            If mIsInitial Then
                Call Me.ValuePresentationValueChangedHandler(Me.oValuePresentation, QDaEventArgs.Empty)
            End If
            mIsInitial = False
            Me.EndInit()
        End If

        Me.ReadOnly = lReadOnly

        MyBase.ToDialog()
    End Sub

    ''' <summary>
    ''' Visibility of the technical-name box doubles as the stored flag, so reading it returns
    ''' whatever ToDialog last set.
    ''' </summary>
    Public Property WithTechnicalName() As Boolean
        Get
            Return Me.oTextBoxTechnicalName.Visible
        End Get
        Set(ByVal Value As Boolean)
            Me.oTextBoxTechnicalName.Visible = Value
        End Set
    End Property


    ''' <summary>
    ''' When the base check fails, no Return runs and the function yields Boolean's default, False.
    ''' </summary>
    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        If MyBase.CanDisplay(iModelObject) Then
            Return TypeOf (iModelObject) Is QDbAttribute
        End If
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return Me.oTabControl
        End Get
    End Property

    Private Sub ValuePresentationValueChangedHandler( _
                                                     ByVal iSender As Object, _
                                                     ByVal e As QDaEventArgs) _
                                                     Handles oValuePresentation.Changed

        ' For values "4" and "1" the text-kind control is locked with an empty value; any other
        ' value, including one from a mixed selection, unlocks it with NoDefaultDeterminable.
        If Me.oValuePresentation.Value = "4" Then
            Me.oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            Me.oValuePresentationText.ReadOnly = True
        ElseIf Me.oValuePresentation.Value = "1" Then
            Me.oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.Empty
            Me.oValuePresentationText.ReadOnly = True
        Else
            Me.oValuePresentationText.EmptyValue = QDuPropItemBase.QDeEmptyValue.NoDefaultDeterminable
            Me.oValuePresentationText.ReadOnly = False
        End If

    End Sub


    Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
        MyBase.OnVisibleChanged(e)
        ' This normally happens in page ToDialog(), but the pages are removed  
        ' from the tabcontrol when not visible and have wrong size after reinsertion
        If (Me.Visible) Then
            Me.Invalidate()
        End If
    End Sub

End Class
