' A panel that stacks assistant labels top to bottom and turns a click on any label's link into
' its own ExecuteCommand event. A label can arrive either as a child control (OnControlAdded
' registers it in Lables) or through the Lables collection (AfterInsert adds it as a child
' control), and both paths end with the label in both places. DoResizeHeight sets positions from
' the order in Lables, and it runs on layout, on resize, on insert and whenever a label reports a
' height change. The ImageList setter and InitCommands push shared settings down to every
' registered label.
Option Strict On
Option Explicit On

Imports dramevel.bi.et.common.appl
Friend Class QDAssistant
    Inherits System.Windows.Forms.Panel

#Region "Private Properties"
    ''' <summary>
    ''' Stacking order comes from this collection, not from the Controls order.
    ''' </summary>
    Private WithEvents mLables As New QDcAssistantLabel("QDuAssistantPanel")
    Private mImageList As System.Windows.Forms.ImageList
#End Region

#Region "Public Events"
    ''' <summary>
    ''' Raised with whatever command the clicked label is bound to, which can be Nothing if none was
    ''' ever assigned.
    ''' </summary>
    Event ExecuteCommand(ByVal iSender As Object, ByVal iCommand As QDbCommandBase)

    Protected Overridable Sub OnExecuteCommand(ByVal iCommand As QDbCommandBase)
        RaiseEvent ExecuteCommand(Me, iCommand)
    End Sub
#End Region

#Region "Public Methods"
    Public ReadOnly Property Lables() As QDcAssistantLabel
        Get
            Return mLables
        End Get
    End Property
    Property ImageList() As System.Windows.Forms.ImageList
        Get
            Return mImageList
        End Get
        Set(ByVal Value As System.Windows.Forms.ImageList)
            ' Labels registered later still get the current list, because OnControlAdded copies
            ' it.
            Dim cmdLabel As QDuAssistantLabel
            mImageList = Value
            If Not Lables Is Nothing Then
                For Each cmdLabel In Lables
                    cmdLabel.ImageList = Value
                Next
            End If
        End Set
    End Property
#End Region

#Region "Protected Overrides methods"
    Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim ctlCurrent As QDuAssistantLabel
        MyBase.OnControlAdded(e)
        ' Controls of any other type are left alone, so the panel can host them without them being
        ' stacked.
        If TypeOf e.Control Is QDuAssistantLabel Then
            ctlCurrent = CType(e.Control, QDuAssistantLabel)
            Lables.Add(ctlCurrent, False)
            AddHandler ctlCurrent.HeightChanged, AddressOf HeightChangedHandler
            AddHandler ctlCurrent.LinkClicked, AddressOf LinkClickedHandler
            ctlCurrent.ImageList = ImageList
        End If
    End Sub


    ''' <summary>
    ''' The new height itself is ignored; every label's Top depends on the ones above it, so the
    ''' whole stack is laid out again.
    ''' </summary>
    Private Sub HeightChangedHandler(ByVal iSource As Object, ByVal iNewHeight As Integer)
        DoResizeHeight()
    End Sub

    Private Sub LinkClickedHandler(ByVal iSource As Object, ByVal iCommand As QDbCommandBase)
        OnExecuteCommand(iCommand)
    End Sub

    ''' <summary>
    ''' Detaching the handlers stops a removed label from still causing a layout or raising commands
    ''' through this panel.
    ''' </summary>
    Protected Overrides Sub OnControlRemoved(ByVal e As System.Windows.Forms.ControlEventArgs)
        Dim ctlCurrent As QDuAssistantLabel
        MyBase.OnControlRemoved(e)
        If TypeOf e.Control Is QDuAssistantLabel Then
            ctlCurrent = CType(e.Control, QDuAssistantLabel)
            Lables.Remove(ctlCurrent)
            RemoveHandler ctlCurrent.HeightChanged, AddressOf HeightChangedHandler
            RemoveHandler ctlCurrent.LinkClicked, AddressOf LinkClickedHandler
        End If
    End Sub

    Private Sub mLables_AfterInsert(ByVal iSource As Object, ByVal iAssistantLabel As QDuAssistantLabel) Handles mLables.AfterInsert
        ' The Contains check makes this a no-op for a label that is already a child control, such
        ' as one registered by OnControlAdded.
        If Not iAssistantLabel Is Nothing AndAlso Not Me.Controls.Contains(iAssistantLabel) Then
            Me.Controls.Add(iAssistantLabel)
            iAssistantLabel.SendToBack()
            iAssistantLabel.Left = Me.DockPadding.Left
            DoResizeHeight()
        End If
    End Sub

    ''' <summary>
    ''' Worked example: for labels 20, 30 (not showable) and 25 high, the Tops are 0, 20, 20. A
    ''' hidden label takes the same Top as the next one and adds no space. With Width 200 and dock
    ''' padding 5 on each side, each label is 190 wide.
    ''' </summary>
    Private Sub DoResizeHeight()
        Dim clbCurrentLabel As QDuAssistantLabel
        Dim intNextY As Integer = 0

        For Each clbCurrentLabel In Lables
            clbCurrentLabel.Top = intNextY
            If clbCurrentLabel.Showable Then
                intNextY += clbCurrentLabel.Height
            End If
            clbCurrentLabel.Left = Me.DockPadding.Left
            clbCurrentLabel.Width = Me.Width - Me.DockPadding.Left - Me.DockPadding.Right
        Next
    End Sub

    Protected Overrides Sub InitLayout()
        MyBase.InitLayout()
        DoResizeHeight()
    End Sub


    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        DoResizeHeight()
    End Sub
#End Region

#Region "Public Functions"
    ''' <summary>
    ''' A label with no Tag is skipped, because CStr(Nothing) compares equal to "". Any other Tag is
    ''' used as a key into iCommands.
    ''' </summary>
    Sub InitCommands(ByVal iCommands As QDcCommand)
        Dim clbCurrentLabel As QDuAssistantLabel
        Dim strKey As String

        For Each clbCurrentLabel In Lables
            strKey = CStr(clbCurrentLabel.Tag)
            If strKey <> "" Then
                clbCurrentLabel.Command = iCommands(strKey)
            End If
        Next
    End Sub
#End Region

End Class
