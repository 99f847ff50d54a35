' Passes a chosen characteristic and a tri-state check value to every condition shown in the
' current command context, then marks each condition as changed. The caller sets Characteristic
' and Checked before execution, and the same two values reach QDbCondition.AssignCharacteristic
' for every view.
Option Explicit On
Option Strict On

Imports dramevel.bi.et.common.appl

''' <summary>
''' Handles a command to assign a characteristic to a dimension
''' </summary>
Friend Class QDbCommandAssignCharacteristic
    Inherits QDbCommandBase

#Region "Member variables"
    Private mCharacteristic As QDbCharacteristic = Nothing
    ''' <summary>
    ''' Starts as Indeterminate, so a command executed without setting Checked passes Indeterminate
    ''' to each condition.
    ''' </summary>
    Private mChecked As CheckState = CheckState.Indeterminate
#End Region

#Region "Properties"
    Public Property Characteristic() As QDbCharacteristic
        Get
            Return mCharacteristic
        End Get
        Set(ByVal Value As QDbCharacteristic)
            mCharacteristic = Value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the Boolean Checked of QDbCommandBase. Code that holds the command as QDbCommandBase
    ''' reads and writes the base Boolean instead of this CheckState, and setting this property
    ''' raises no CheckChanged.
    ''' </summary>
    Public Shadows Property Checked() As CheckState
        Get
            Return mChecked
        End Get
        Set(ByVal Value As CheckState)
            mChecked = Value
        End Set
    End Property

#End Region

#Region "Initialization and Disposal"
    Protected Overrides Sub Init()
        Init("AssignCharacteristic", QDgConstants.IconId.Nil, "466", "Assign Characteristic")

    End Sub

    Protected Overrides Sub Init(ByVal iName As String, ByVal iIconId As Integer, ByVal iTextKey As String, ByVal iDefaultText As String)
        MyBase.Init(iName, iIconId, iTextKey, iDefaultText)
        Me.pContextChangedForce = True
    End Sub

    Public Sub New(ByVal iApplicationData As QDbApplicationData)
        MyBase.New(iApplicationData)
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase)
        MyBase.New(iCommand)
    End Sub
#End Region

#Region "Execution"
    Protected Overrides Function ExecuteCommand() As Boolean
        Dim result As Boolean = True
        Dim cond As QDbCondition = Nothing
        If Not Me.CurrentCommandContext.Views Is Nothing Then
            For Each view As QDbViewNode In Me.CurrentCommandContext.Views
                ' Throws InvalidCastException if a view's model object is not a QDbCondition.
                cond = CType(view.ModelObject, QDbCondition)
                cond.AssignCharacteristic(Me.mCharacteristic, Me.mChecked)
                cond.Changed(False) = True
            Next
            Return result
        Else
            Log.Debug.Fail(QDgGlobal.DisplayClassAndMethod() & " no views in commandcontext", "")
            Return False
        End If
    End Function
#End Region
End Class
'QDbCommandAssignCharacteristic
