''' <summary>
''' Form base that gets a replay ID from ReplayController, then registers itself.
''' </summary>
Public Class ReplayFormBase : Inherits System.Windows.Forms.Form
    Public ReplayID As Integer

    Sub New()
        MyBase.New()
        ReplayID = ReplayController.MakeReplayID(Me)
        ReplayController.Register(Me)
    End Sub
End Class
