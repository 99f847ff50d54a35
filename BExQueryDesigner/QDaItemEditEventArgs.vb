' Reusable event data for item editing, reset through Init rather than rebuilt. Each Init overload
' calls the shorter one first, then applies its own argument.
Option Strict On
Option Explicit On
Friend Class QDaItemEditEventArgs
    Inherits QDaEventArgs

    Public Cancel As Boolean
    Public ContinueEditing As Boolean
    Public View As IQDView

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub Init()
        Cancel = False
        ' After a plain reset, editing continues unless a handler clears this flag.
        ContinueEditing = True
        View = Nothing
    End Sub

    Public Sub Init(ByVal iView As IQDView)
        Me.Init()
        View = iView
    End Sub

    Public Sub Init(ByVal iCancel As Boolean, ByVal iView As IQDView)
        Me.Init(iView)
        Cancel = iCancel
    End Sub

    Public Sub Init(ByVal iCancel As Boolean, ByVal iContinueEditing As Boolean, ByVal iView As IQDView)
        Me.Init(iCancel, iView)
        ContinueEditing = iContinueEditing
    End Sub

End Class
