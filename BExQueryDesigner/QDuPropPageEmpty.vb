''' <summary>
''' Property page shown when the current selection has no displayable properties; CanDisplay returns
''' False for every object. ToDialog picks the two label texts: if the first view's model object is
''' a QDbElement whose allowed access ranks below Read, it explains the missing authority, otherwise
''' it asks for a selection of one type. InitUI hides the debug tab for non-debug users before base
''' initialization runs.
''' </summary>
Friend Class QDuPropPageEmpty
    Inherits QDuPropPageBase

#Region "NEW/DISPOSE"

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#End Region

#Region "PRIVATE METHODS"

Protected Overrides Sub InitUI()

    ' DEBUG
    ' show debug tab only for debug users
    If Not QDgDebug.IsDebugUser() AndAlso Me.oTabControl.Controls.Contains(Me.oPageDebug) Then Me.oTabControl.Controls.Remove(Me.oPageDebug)

    MyBase.InitUI()

End Sub

    Protected Overrides Sub InitTexts()
        MyBase.InitTexts()

        Me.oPageGeneral.Text = QDgGlobal.TextPool("300", "General", New String() {})
    End Sub

    Protected Overrides Sub ToDialog()
    Dim oElement As QDbElement
    Dim bNoRead_Access As Boolean
    ' bNoRead_Access stays False with no command context, no first view or a non-QDbElement model
    ' object, so those cases show the generic texts.
    If (Me.CommandContext IsNot Nothing) Then
        Dim oView As IQDView = Me.CommandContext.FirstView
        If oView IsNot Nothing AndAlso TypeOf oView.ModelObject Is QDbElement Then
            oElement = DirectCast(oView.ModelObject, QDbElement)
            ' This relies on QDeAccess ordering, so any level ranked below Read counts as lacking
            ' read access.
            bNoRead_Access = (oElement.AccessAllowed() < QDeAccess.Read)
        End If
    End If

    If bNoRead_Access Then
        Me.oLabelEmpty.Text = QDgGlobal.TextPool("ZWC", "System authority settings prevent even the display of this element.", New String() {})
        Me.oLabelDescription.Text = QDgGlobal.TextPool("ZWB", "Contact your system administrator to get appropriate authority to see properties of this object.", New String() {})
    Else
        Me.oLabelEmpty.Text = QDgGlobal.TextPool("335", "No properties available for the current selection.", New String() {})
        Me.oLabelDescription.Text = QDgGlobal.TextPool("336", "To see properties, please select one or more objects of the same type.", New String() {})
    End If

End Sub

#End Region

#Region "PUBLIC INTERFACE"

    Public Overrides Function CanDisplay(ByVal iModelObject As IQDDisplayable) As Boolean
        Return False
    End Function

    Public Overrides ReadOnly Property TabControl() As System.Windows.Forms.TabControl
        Get
            Return Me.oTabControl
        End Get
    End Property
#End Region

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        MyBase.OnVisibleChanged(e)

        ' The page is repainted only when it becomes visible, not when it is hidden.
        If Me.Visible Then
            Me.Invalidate()
        End If

    End Sub
End Class
