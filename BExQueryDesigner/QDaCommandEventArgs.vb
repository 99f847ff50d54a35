' Event data for running a command: the command itself, the context it applies to, and an
' undo/redo index. AreaType and Views read through to the context, giving Nil or Nothing when
' there is none, and their setters create an empty context on first write.
Option Strict On
Option Explicit On
#If _TRACE_OS_ Then
#End If


Friend Class QDaCommandEventArgs
    Inherits QDaEventArgs
    Implements ICloneable

    ''' <summary>
    ''' Assigned only in the constructors; the parameterless and index constructors leave it
    ''' Nothing.
    ''' </summary>
    Public ReadOnly Command As QDbCommandBase
    Public CommandContext As QDbCommandContext
    Public UndoRedoIndex As Integer

    Public Sub New()
        MyBase.New()
    End Sub 'New

    Public Sub New(ByVal iCommand As QDbCommandBase, ByVal iCommandContext As QDbCommandContext)
        MyBase.New()
        Command = iCommand
        CommandContext = iCommandContext
    End Sub

    Public Sub New(ByVal iCommand As QDbCommandBase, ByVal iAreaType As QDeAreaType, ByVal iViews As QDcView)
        MyBase.New()
        Command = iCommand
        CommandContext = New QDbCommandContext(iAreaType, iViews)
    End Sub

    Public Sub New(ByVal iUndoRedoIndex As Integer)
        MyBase.New()
        Me.UndoRedoIndex = iUndoRedoIndex
    End Sub 'New


    Public Property AreaType() As QDeAreaType
        Get
            ' No context yet means no area, so Nil is reported rather than failing.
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
            Return CommandContext?.Views
        End Get
        Set(ByVal Value As QDcView)
            If CommandContext Is Nothing Then
                CommandContext = New QDbCommandContext
            End If
            CommandContext.Views = Value
        End Set
    End Property

    ''' <summary>
    ''' Return independant clone
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Clone() As Object Implements ICloneable.Clone
        ' MemberwiseClone copies references, so clone and original share one CommandContext;
        ' setting AreaType or Views on either then changes it for both, unless the context was
        ' Nothing when cloned.
        Return MemberwiseClone()
    End Function


End Class 'QDaCommandEventArgs
