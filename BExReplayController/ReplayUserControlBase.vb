''' <summary>
''' ReplayUserControlBase inherits from UserControl. In addition, 
''' this class creates a unique Replay ID for the implementor. This ID is used to 
''' difentiate between implementing controls. This class also registers the instance 
''' with ReplayController
''' </summary>
Public Class ReplayUserControlBase : Inherits System.Windows.Forms.UserControl

    Public ReplayID As Integer
    Sub New()
        MyBase.New()
        ' ReplayID is set before Register is called, so the controller receives the instance with
        ' its ID already assigned.
        ReplayID = ReplayController.MakeReplayID(Me)
        ReplayController.Register(Me)
    End Sub

End Class
