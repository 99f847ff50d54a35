''' <summary>
''' User control that wraps one inner GroupBox1 and passes its caption through the overridden Text
''' property, which the designer can browse and serialize. On each Resize, the inner box is made six
''' pixels wider and six pixels taller than the control itself.
''' </summary>
Public Class BExBCGroupBox

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible), _
    System.ComponentModel.Browsable(True)> _
    Public Overrides Property Text() As String
        Get
            Return GroupBox1.Text
        End Get
        Set(ByVal value As String)
            GroupBox1.Text = value
        End Set
    End Property

    Private Sub GroupBox1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GroupBox1.Enter

    End Sub

    Private Sub BExBCGroupBox_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.GroupBox1.Size = New Drawing.Size(Me.Width + 6, Me.Height + 6)
    End Sub
End Class
