' Binds a Syncfusion ButtonAdv to a command, so that clicking it runs the command through the
' command manager found for this control. It keeps two references. mCommand is the assigned
' instance and drives text and icon. mStaticCommand is the same-named entry in the application
' command collection and drives visibility and enabled state. UpdatePresentationStyle runs once a
' command is present and again whenever either command raises CommandChanged. Of IQDBarItem, only
' Command does real work.
#Region "Imports"

Imports System.Windows.Forms
Imports System.Drawing
Imports System.ComponentModel
Imports dramevel.bi.et.common.appl

#End Region

''' <summary>
''' Wrapper class that handles a QD Command inside a ButtonAdv of Syncfusion.
''' </summary>
Friend Class QDiButtonCommand
    Inherits Syncfusion.Windows.Forms.ButtonAdv
    Implements IQDBarItem

#Region "Command"

    ''' <summary>
    ''' Instance given through Command; declared WithEvents so that its CommandChanged refreshes the
    ''' button.
    ''' </summary>
    Private WithEvents mCommand As QDbCommandBase
    ''' <summary>
    ''' Get or set the command.
    ''' Source: Columns, Rows, Slicer
    ''' </summary>
    Private WithEvents mStaticCommand As QDbCommandBase

#End Region

#Region "Toolbar Properties"

    ''' <summary>
    ''' Chooses whether UpdatePresentationStyle shows the command text, its icon, or both.
    ''' </summary>
    Public Enum Presentation
        Text
        Icon
        TextAndIcon
    End Enum

    Private mPresentationStyle As Presentation
    ''' <summary>
    ''' When True, CommandChanged copies the static command's Visible onto the button; Enabled is
    ''' copied regardless.
    ''' </summary>
    Private mInheritVisible As Boolean = True
    ''' <summary>
    ''' InheritText and InheritIcon are read only inside UpdatePresentationStyle. A change to them
    ''' shows at the next style update or CommandChanged, not immediately.
    ''' </summary>
    Private mInheritText As Boolean = True
    Private mInheritIcon As Boolean = True

#End Region

#Region "Init and dispose"

    Public Sub New()
        MyBase.New()
        ' Uses the shared image list, so IconId values from commands index into it.
        Me.ImageList = QDgGlobal.ImageList
        Me.BorderStyleAdv = Syncfusion.Windows.Forms.ButtonAdvBorderStyle.None
    End Sub

#End Region

#Region "Presentation Style"

    Public Property PresentationStyle() As Presentation
        Get
            Return mPresentationStyle
        End Get
        Set(ByVal Value As Presentation)
            mPresentationStyle = Value
            ' Before a command is assigned, the style is only stored; the Command setter applies
            ' it later.
            If mCommand Is Nothing Then Exit Property
            UpdatePresentationStyle()
        End Set
    End Property

    <DefaultValue(True)> Public Overridable Property InheritVisible() As Boolean
        Get
            Return mInheritVisible
        End Get
        Set(ByVal Value As Boolean)
            mInheritVisible = Value
        End Set
    End Property

    <DefaultValue(True)> Public Property InheritText() As Boolean
        Get
            Return mInheritText
        End Get
        Set(ByVal Value As Boolean)
            mInheritText = Value
        End Set
    End Property

    <DefaultValue(True)> Public Property InheritIcon() As Boolean
        Get
            Return mInheritIcon
        End Get
        Set(ByVal Value As Boolean)
            mInheritIcon = Value
        End Set
    End Property

#End Region

#Region "Command"

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), System.ComponentModel.Browsable(False)> Public Property Command() As QDbCommandBase Implements IQDBarItem.Command
        Get
            Return mCommand
        End Get
        Set(ByVal Value As QDbCommandBase)

            ' Outside design mode, assigning a different command trips the trace assertion;
            ' assigning the same instance again passes.
            If Not Me.DesignMode Then
                Log.Trace.Assert(mCommand Is Nothing OrElse mCommand Is Value, _
                        QDgGlobal.DisplayClassAndMethod & "- Changing of commands is not suppported")
            End If

            mCommand = Value
            If Not mCommand Is Nothing Then
                ' The lookup uses the command's Name, so mStaticCommand is the application-wide
                ' command of that name and may be a different object from mCommand.
                mStaticCommand = QDbApplicationData.Commands.Item(mCommand.Name)
                ' Only commands not marked context dependent get their visible state refreshed
                ' here.
                If Not mStaticCommand.IsContextDependent Then
                    mStaticCommand.UpdateVisibleState(True)
                End If

                UpdatePresentationStyle()

                ' Enabled comes from the static command, not from the assigned instance.
                Me.Enabled = mStaticCommand.Enabled
            End If
        End Set
    End Property

#End Region

#Region "IQDBarItem not implemented"

    ' As IQDBarItem should be implemented
    Private ReadOnly Property IQDBarItemEvaluateClick() As Boolean Implements IQDBarItem.EvaluateClick
        Get
            ' A button never reports a pending click, double-click or highlight. These private
            ' members exist only to satisfy IQDBarItem.
            Return False
        End Get
    End Property

    Private Property IQDBarItemIsDoubleclick() As Boolean Implements IQDBarItem.IsDoubleclick
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Private Property IQDBarItemIsHighlighted() As Boolean Implements IQDBarItem.IsHighlighted
        Get
            Return False
        End Get
        Set(ByVal Value As Boolean)
        End Set
    End Property

    Private Function IQDBarItemShouldBeHighlighted() As Boolean Implements IQDBarItem.ShouldBeHighlighted
        Return False
    End Function

    Private Property IQDBarItemTag() As Object Implements IQDBarItem.Tag
        Get
            ' Tag through the interface is always Nothing and ignores writes; the control's own
            ' Tag property is separate.
            Return Nothing
        End Get
        Set(ByVal Value As Object)
        End Set
    End Property

#End Region

#Region "Execute, onclick"


    Public Function Execute() As Boolean
        ' The manager is resolved on each call for this control and then runs mCommand.
        Dim sCommandManager As QDbCommandManager = QDgGlobal.CommandManager(Me)
        sCommandManager.DoExecuteCommand(mCommand)
    End Function

    Protected Overrides Sub OnClick(ByVal e As System.EventArgs)
        ' Base Click handlers run before the command executes.
        MyBase.OnClick(e)
        Execute()
    End Sub

#End Region

    ''' <summary>
    ''' Reads mCommand without a check, so callers only invoke it once a command is assigned.
    ''' </summary>
    Private Sub UpdatePresentationStyle()
        Select Case mPresentationStyle

            Case Presentation.Icon
                ' Icon style always clears the text. If InheritIcon is False, the image index
                ' stays as it was.
                Me.Text = ""

                If InheritIcon Then
                    Me.ImageIndex = mCommand.IconId
                End If

            Case Presentation.Text
                If InheritText Then
                    Me.Text = mCommand(QDeDescriptionType.ButtonText)
                End If
                ' Text style always removes the image, even when InheritText is False and the
                ' existing text is kept.
                Me.ImageIndex = -1

            Case Presentation.TextAndIcon
                If InheritText Then
                    Me.Text = mCommand(QDeDescriptionType.ButtonText)
                End If
                If InheritIcon Then
                    Me.ImageIndex = mCommand.IconId
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Handles both commands, so a change raised by each runs it twice. Text and icon follow
    ''' mCommand; visibility and enabled state follow mStaticCommand.
    ''' </summary>
    Private Sub CommandChangedHandler(ByVal iSender As QDbCommandBase, ByVal iE As QDaEventArgs) _
            Handles mStaticCommand.CommandChanged, mCommand.CommandChanged

        If Not mCommand Is Nothing Then
            UpdatePresentationStyle()
        End If

        If Not mStaticCommand Is Nothing Then
            If mInheritVisible Then
                Me.Visible = mStaticCommand.Visible
            End If
            Me.Enabled = mStaticCommand.Enabled
        End If

    End Sub

End Class
