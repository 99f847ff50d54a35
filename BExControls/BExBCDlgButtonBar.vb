''' <summary>
''' Dialog Button Bar
''' button used on every BEx dialog with constant placement
''' </summary>
''' <remarks></remarks>
Public Class BExBCDlgButtonBar

    ''' <summary>
    ''' Height every instance is held to; Resize and Init both reset to it.
    ''' </summary>
    Const gcHeight As Integer = 32

#Region "custom events"
    Public Event ClickedOK()
    Public Event ClickedCancel()
    Public Event ClickedApply()
#End Region

    ''' <summary>
    ''' Any resize snaps the height back to 32, so only the width follows the parent.
    ''' </summary>
    Private Sub BExBCDlgButtonBar_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        Me.Height = gcHeight
    End Sub

#Region "Implementation"

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        RaiseEvent ClickedOK()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        RaiseEvent ClickedCancel()
    End Sub
#End Region

#Region "init"
    'everything inited when added to parent
    Private Sub BExBCDlgButtonBar_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'default IButtonControl
        Me.btnOK.NotifyDefault(True)
        ' Enter on the parent form then clicks OK. ParentForm must already be set when Load runs.
        Me.ParentForm.AcceptButton = Me.btnOK
    End Sub

    ''' <summary>
    ''' initialization lets the control be docked at the bottom
    ''' fixed height is set
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Init()
        Me.Dock = DockStyle.Bottom
        Me.Height = gcHeight
    End Sub

    ''' <summary>
    ''' always dock at the bottom
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    <System.ComponentModel.EditorBrowsable(System.ComponentModel.EditorBrowsableState.Never), System.ComponentModel.DefaultValue(DockStyle.Bottom)> _
    Overrides Property Dock() As DockStyle
        Get
            Return MyBase.Dock
        End Get
        Set(ByVal Value As DockStyle)
            ' The assigned value is ignored; the bar always docks at the bottom.
            MyBase.Dock = DockStyle.Bottom
        End Set
    End Property

#End Region

#Region "accessibility"
    Public ReadOnly Property OKButton() As Button
        Get
            OKButton = btnOK
        End Get
    End Property
#End Region

#Region "(De)Constructor"
    ''' <summary>
    ''' Constructor, do fundamental init
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent so dock and height replace the designer size.
        Init()
    End Sub

#End Region

End Class
