''' <summary>
''' Summary of SelUIToolControlInfo.
''' </summary>
Friend Class SelUIToolControlInfo
    ' Member.
    Private mTool As SelUITool
    Private mToolControl As Control

    ' Constructor.
    Public Sub New(ByVal pTool As SelUITool, _
        ByVal pToolControl As Control)
        ' Pairs a tool with the control that shows it; both references are stored as given and
        ' never replaced. SelUIToolControlInfos finds entries by the tool reference.
        MyBase.New()
        mTool = pTool
        mToolControl = pToolControl
    End Sub

    ' Properties.
    Public ReadOnly Property Tool() As SelUITool
        Get
            Return mTool
        End Get
    End Property

    Public ReadOnly Property ToolControl() As Control
        Get
            Return mToolControl
        End Get
    End Property
End Class
