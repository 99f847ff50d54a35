' Shows a dialog for a lost server connection, built from the BExConnectionLostException given to
' the constructor. Init labels the controls, then either fills the list with the exception's
' messages or, when there are none, shows the exception's own message in the text box.
' Double-clicking a row takes the message from the item's Tag and asks GetLongText for a temporary
' HTML file holding its long text. When that returns an empty path, ShowShortText writes the short
' text instead. Either file is opened with Process.Start, which hands it to the shell's default
' program for HTML.
Imports System.IO
Imports System.Net.Sockets
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Runtime.InteropServices
Imports System.EnterpriseServices

Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.analyzer.api.BExApplication
Imports dramevel.bi.et.common
Imports dramevel.bi.et.messagehandler


<CLSCompliant(False)> Partial Public Class BExServerError
 Inherits System.Windows.Forms.Form

  Private pException As BExConnectionLostException

  Public Sub New(ByVal iException As BExConnectionLostException)
   MyBase.New()
        InitializeComponent()
        ' Init must follow InitializeComponent because it writes to the controls that call
        ' creates.
        Init(iException)
  End Sub

  Private Class ListBoxEntry

    Private pKey As Object
    Private pText As String

    Public ReadOnly Property Key() As Object
      Get
        Key = Me.pKey
      End Get
    End Property

    Public Sub New(ByVal iKey As Object, ByVal iText As String)
      Me.pKey = iKey
      Me.pText = iText
    End Sub

    Public Overrides Function ToString() As String
      ToString = Me.pText
    End Function

  End Class

  Private Sub AddMessageToList()
    Dim lImageIndex As Integer
    Dim lListViewItem As ListViewItem
    Dim lMessage As BExMessage
    Dim lLvItems() As ListViewItem
    Dim lTexts() As String
    For Each lMessage In Me.pException.MessageCollection
      ' Indices refer to the image list order. A type not listed here keeps the previous message's
      ' index, which is 0 for the first.
      Select Case lMessage.MsgTy
        Case BExMessage.MessageType.ERROR
          lImageIndex = 2
        Case BExMessage.MessageType.SUCCESS
          lImageIndex = 0
        Case BExMessage.MessageType.ABEND
          lImageIndex = 1
        Case BExMessage.MessageType.EXIT
          lImageIndex = 1
        Case BExMessage.MessageType.INFO
          lImageIndex = 3
        Case BExMessage.MessageType.WARNING
          lImageIndex = 2
      End Select
      ReDim lTexts(3)
      ' Column 0 stays empty because the icon already shows the type.
      lTexts(0) = ""
      lTexts(1) = lMessage.Arbgb
      lTexts(2) = lMessage.TextNR
      lTexts(3) = lMessage.Text
      lListViewItem = New ListViewItem(lTexts, lImageIndex)
      ' The message is kept on the item so the double-click handler can get it back.
      lListViewItem.Tag = lMessage
      ReDim lLvItems(0)
      lLvItems(0) = lListViewItem
      Me.ListView1.Items.AddRange(lLvItems)
    Next
  End Sub

  Private Shared Function GetLongText(ByVal iMessage As BExMessage) As String
    Dim lAnswer As String
    ' Only the message class is checked here. Without it there is nothing to look up, and the
    ' empty result sends the caller to the short text.
    If iMessage.Arbgb = "" Then
      GetLongText = ""
      Exit Function
    End If
    Dim lMsgId As String = iMessage.Arbgb
    Dim lMsgNr As String = iMessage.TextNR
    Dim lMsgV4(3) As String
    lMsgV4(0) = iMessage.MSGV1
    lMsgV4(1) = iMessage.MSGV2
    lMsgV4(2) = iMessage.MSGV3
    lMsgV4(3) = iMessage.MSGV4
    Dim lText As String = BExTextPool.BWMessageLongText(lMsgId, lMsgNr, iMessage.Text, lMsgV4)
    ' When the long text equals the short text, no page is written, and the empty result sends the
    ' caller to ShowShortText.
    If lText = iMessage.Text Then
      GetLongText = ""
      Exit Function
    End If
    ' A new GUID per call gives each opened page its own file, so repeated double-clicks do not
    ' overwrite a page that is still open.
    lAnswer = BExConnect.Temp & "\BExError_" & BExGUID.GetGuid25 & ".html"
    Dim lStreamWriter As StreamWriter = New StreamWriter(lAnswer)
    lStreamWriter.Write(lText)
    lStreamWriter.Close()
    GetLongText = lAnswer
  End Function

  Private Sub Init(ByVal iException As BExConnectionLostException)
   Me.pException = iException
   Me.lblConnectionClosed.Text = BExAddInTexts.ConnectionClosed
   Me.lblDetailedDescription.Text = BExAddInTexts.DetailedDescription
   Me.lblServerError.Text = BExAddInTexts.ServerError
   Me.cmdOk.Text = BExAddInTexts.Ok

   Me.clhType.Text = BExAddInTexts.Type
   Me.clhMsgClass.Text = BExAddInTexts.MessageClass
   Me.clhNumber.Text = BExAddInTexts.MessageNumber
   Me.clhDescription.Text = BExAddInTexts.Description

   ' The exception text is always set, but it is visible only when there are no messages to list.
   Me.tbxErrorText.Text = iException.Message
   If Me.pException.MessageCollection.Count > 0 Then
    Me.AddMessageToList()
    Me.tbxErrorText.Visible = False
   Else
    Me.ListView1.Visible = False
    Me.tbxErrorText.Visible = True
   End If
  End Sub

  Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
    If Me.ListView1.SelectedItems.Count > 0 Then
      Dim lShortText As String
      Dim lMessage As BExMessage = CType(Me.ListView1.SelectedItems(0).Tag, BExMessage)
      lShortText = GetLongText(lMessage)
      If lShortText <> "" Then
        System.Diagnostics.Process.Start(lShortText)
      Else
        Me.ShowShortText(lMessage)
      End If
    End If
  End Sub

  Private Sub ShowShortText(ByVal iMessage As BExMessage)
    Dim lFile As String = BExConnect.Temp & "\BExError_" & BExGUID.GetGuid25 & ".html"
    Dim lStreamWriter As StreamWriter = New StreamWriter(lFile)
    ' The short text is HTML-encoded so characters such as < and & show literally in the page. The
    ' long text in GetLongText is written unchanged.
    lStreamWriter.Write(System.Net.WebUtility.HtmlEncode(iMessage.Text))
    lStreamWriter.Close()
    Diagnostics.Process.Start(lFile)
  End Sub
  Private Function StringToBytes(ByVal iString As String) As Byte()
      Dim lByte() As Byte = Nothing
      Dim k As Integer
      For k = 0 To Len(iString) - 1
          ReDim Preserve lByte(k)
          lByte(k) = CByte(Asc(Mid(iString, k + 1, 1)))
      Next k
      StringToBytes = lByte
  End Function

End Class
