''' <summary>
''' View command for the property panel, always visible and enabled, and it executes exactly as the
''' base does. Setting ViewControl also captures the property pages control from the new control's
''' children and clears the in-form flag.
''' </summary>
Friend Class QDbCommandViewProperties
    Inherits QDbCommandViewBase

    Protected Overrides Sub Init()
        Init("ViewProperties", QDgConstants.IconId.Properties, "026", "Properties", QDeAreaType.PropertySelector)
    End Sub
    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub
    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
    Protected Overrides Function ExecuteCommand() As Boolean
        Return MyBase.ExecuteCommand()

    End Function

    Public Overrides Sub UpdateVisibleState(Optional ByVal iForce As Boolean = False)
        SetVisibility(True, True, iForce)
    End Sub
    Public Overrides Property ViewControl() As System.Windows.Forms.Control
        Get
            Return MyBase.ViewControl
        End Get
        Set(ByVal Value As System.Windows.Forms.Control)
            MyBase.ViewControl = Value
            ' Value must not be Nothing here, because its child controls are read directly.
            For Each lControl As System.Windows.Forms.Control In Value.Controls
                ' Only the first child is examined. If it is not property pages, mPropertyControl
                ' keeps its previous value.
                If Not TypeOf (lControl) Is QDuPropPages Then Exit For
                mPropertyControl = DirectCast(lControl, QDuPropPages)
                Exit For
            Next lControl
            mIsInForm = False
        End Set
    End Property

    Private mPropertyControl As QDuPropPages
    Private mIsInForm As Boolean
End Class
