' Shows HTML text in a modal dialog with zero, one or two buttons and returns the index of the
' button pressed. Message prepares the HTML control through InitDHTMLControl, loads the markup,
' sets up the buttons, clears gClicked and shows the form modally. cmdButton_Click stores the
' pressed index and hides the form, which ends the modal show. Closing the form removes and
' releases the control so a later call builds it again.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class frmHtmlMessage
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        ' The constructor registers itself as the shared instance only while DefInstance is
        ' building it, so forms created directly with New never replace the shared one.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        IconCollection = New Collection
    End Sub
    Private Shared m_vb6FormDefInstance As frmHtmlMessage
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As frmHtmlMessage
        Get
            ' A disposed instance, such as one left after the form was closed, is replaced with a
            ' fresh form on the next access.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New frmHtmlMessage()
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As frmHtmlMessage)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Public IconCollection As Collection
    '--------------------------------------------------------------------------------------------
    '-- PRIVATE Member Functions & Variables                                                    --
    '--------------------------------------------------------------------------------------------
    Dim gClicked As Byte
    Dim gDHTMLControl As Control
    Dim gDHTMLEdit As Object
    Dim gctlDHTMLEdit As Integer
    Dim gctlDHTMLControl As Control
    Public gImageKeyCollection As Hashtable = New Hashtable

    ''' <summary>
    ''' Returns the 1-based index of the pressed button, or 0 when the window is closed without a
    ''' press; it also returns 0 when the HTML control cannot be set up, because the result is then
    ''' never assigned.
    ''' </summary>
    Public Function Message(ByVal iParentWindow As Object, ByRef iMessage As String, Optional ByRef iTitle As String = "", Optional ByRef iOkText As String = "", Optional ByRef iCancelText As String = "") As Byte
        Dim IsOK As Boolean
        Dim IsCancel As Boolean

        If InitDHTMLControl() Then
            IsOK = Len(iOkText) <> 0
            IsCancel = Len(iCancelText) <> 0

            Me.Text = iTitle
            gDHTMLEdit.DocumentHTML = iMessage
            gDHTMLControl.Visible = True
            ' With both captions, button 1 is Cancel (Esc) and button 2 is OK (Enter). With one
            ' caption, button 1 takes it and answers both Enter and Esc, so iOkText "Yes" with an
            ' empty iCancelText shows a single "Yes" button. With neither caption, no button shows
            ' and only closing the window ends the dialog.
            If IsOK And IsCancel Then
                With cmdButton.Item(1)
                    .Visible = True
                    .Text = iCancelText
                    VB6.SetCancel(cmdButton.Item(1), True)
                End With
                With cmdButton.Item(2)
                    .Visible = True
                    .Text = iOkText
                    VB6.SetDefault(cmdButton.Item(2), True)
                End With
            ElseIf IsOK Or IsCancel Then
                With cmdButton.Item(1)
                    .Visible = True
                    .Text = VB.IIf(IsOK, iOkText, iCancelText)
                    VB6.SetDefault(cmdButton.Item(1), True)
                    VB6.SetCancel(cmdButton.Item(1), True)
                End With
                cmdButton.Item(2).Visible = False
            Else
                cmdButton.Item(1).Visible = False
                cmdButton.Item(2).Visible = False
            End If
            gClicked = 0
            ' Style 1 shows the form modally, owned by iParentWindow, so this call returns only
            ' once the form is hidden or closed.
            VB6.ShowForm(Me, 1, iParentWindow)
            ' gClicked is cleared before showing, so it holds the button index pressed during this
            ' call; it is 0 when the window is closed without a press.
            Message = gClicked
        End If
    End Function

    Private Sub cmdButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdButton.Click
        Dim index As Short = Me.cmdButton.GetIndex(eventSender)
        ' Hiding ends the modal show in Message. The modal loop returns only after this handler
        ' finishes, so the index is already stored when Message reads it.
        Me.Hide()
        gClicked = index
    End Sub

    Private Function InitDHTMLControl() As Boolean
        ' Creation is tried only while no control exists. Errors are suppressed, so a failure
        ' leaves gDHTMLEdit Nothing and the result False.
        If gDHTMLControl Is Nothing Then
            On Error Resume Next
            gctlDHTMLControl = New Control("DHTMLEdit.DHTMLEdit")
            Controls.Add(gctlDHTMLControl)
            gDHTMLControl = gctlDHTMLControl
            If Not gDHTMLControl Is Nothing Then
                gDHTMLEdit = CObj(gDHTMLControl).object
                With gDHTMLEdit
                    .BrowseMode = True
                End With
                gDHTMLControl.CausesValidation = False
            End If
            On Error GoTo 0
        End If
        InitDHTMLControl = Not gDHTMLEdit Is Nothing
    End Function


    ''' <summary>
    ''' Clearing both references makes InitDHTMLControl create a new control the next time Message
    ''' runs.
    ''' </summary>
    Private Sub frmHtmlMessage_Closed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Closed
        Controls.Remove(gDHTMLControl)
        gDHTMLControl = Nothing
        gDHTMLEdit = Nothing
    End Sub

    Private Sub frmHtmlMessage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
End Class
