' Event data used to build a context menu for a command context. AreaType and Views read through
' to the context, reporting Nil or Nothing when it is absent. Their setters create an empty
' context on first write, so either can be set in any order.
Option Strict On
Option Explicit On
Friend Class QDaContextEventArgs
    Inherits QDaEventArgs

    ''' <summary>
    ''' Set by the constructors or created lazily by the AreaType and Views setters.
    ''' </summary>
    Public CommandContext As QDbCommandContext
    ' updated ContextMenu
    Public ContextMenu As QDePopupMenu

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal iCommandContext As QDbCommandContext)
        MyBase.New()
        CommandContext = iCommandContext
    End Sub

    Public Sub New(ByVal iAreaType As QDeAreaType, ByVal iViews As QDcView)
        MyBase.New()
        CommandContext = New QDbCommandContext(iAreaType, iViews)
    End Sub

    Public Property AreaType() As QDeAreaType
        Get
            If CommandContext Is Nothing Then
                Return QDeAreaType.Nil
            End If
            Return CommandContext.AreaType
        End Get
        Set(ByVal Value As QDeAreaType)
            If CommandContext Is Nothing Then
                CommandContext = New QDbCommandContext
            End If
            CommandContext.AreaType = Value
        End Set
    End Property

    Public Property Views() As QDcView
        Get
            ' Returns Nothing instead of failing when no context exists.
            Return CommandContext?.Views
        End Get
        Set(ByVal Value As QDcView)
            If CommandContext Is Nothing Then
                CommandContext = New QDbCommandContext
            End If
            CommandContext.Views = Value
        End Set
    End Property

End Class 'QDaContextEventArgs
