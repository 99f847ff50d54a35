''' <summary>
''' Summary of SelUITool.
''' </summary>
Friend Class SelUITool
    ' Members.
    Private mToolType As SelUIToolType
    Private mCaption As String

    ' Constructor.
    Public Sub New(ByVal pToolType As SelUIToolType, _
           ByVal pCaption As String)
        ' Type and caption are fixed here. ToString returns the caption, so a tool object can be
        ' shown directly in a list control.
        MyBase.New()
        mToolType = pToolType
        mCaption = pCaption
    End Sub

    ' Properties.
    Public ReadOnly Property ToolType() As SelUIToolType
        Get
            Return mToolType
        End Get
    End Property

    Public ReadOnly Property Caption() As String
        Get
            Return mCaption
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return mCaption
    End Function
End Class
