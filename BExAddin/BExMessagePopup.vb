' Shows a collection of messages in a list view, with an icon for each message type, and lets the
' user open a message's text by double-clicking its row. The constructor creates the designer
' controls, then Init stores the collection, sets the control captions and fills the list. Each
' row keeps its message in Tag, so the double-click handler can get it back. Double-clicking
' writes the long or the short text to a new HTML file in the temp folder and opens that file with
' the shell.
Imports System.IO
Imports dramevel.bi.et.analyzer.api
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common

<CLSCompliant(False)> Partial Public Class BExMessagePopup

    Private pMessages As dramevel.bi.et.analyzer.api.BExMessages

    ''' <summary>
    ''' Init must run after InitializeComponent, because it writes captions and rows to controls the
    ''' designer creates.
    ''' </summary>
    Public Sub New(ByVal iMessages As dramevel.bi.et.analyzer.api.BExMessages)
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init(iMessages)
    End Sub

    ''' <summary>
    ''' Adds one row per message: an empty first column so only the image shows the type, then
    ''' Arbgb, TextNR and Text. The image index is declared outside the loop, so a type not listed
    ''' below keeps the previous message's index, or 0 for the first message.
    ''' </summary>
    Private Sub AddMessageToList()
        Dim lImageIntex As Integer
        Dim liItem As ListViewItem
        For Each lBExMessage As BExMessage In pMessages
            ' bE and bP share image 1, and bW and bA share image 2.
            Select Case lBExMessage.MsgTy
                Case BExMessage.MessageType.bW
                    lImageIntex = 2
                Case BExMessage.MessageType.bI
                    lImageIntex = 0
                Case BExMessage.MessageType.bE
                    lImageIntex = 1
                Case BExMessage.MessageType.bP
                    lImageIntex = 1
                Case BExMessage.MessageType.bS
                    lImageIntex = 3
                Case BExMessage.MessageType.bA
                    lImageIntex = 2
            End Select

            Dim lText(3) As String
            lText(0) = ""
            lText(1) = lBExMessage.Arbgb
            lText(2) = lBExMessage.TextNR
            lText(3) = lBExMessage.Text

            liItem = New ListViewItem(lText, lImageIntex)
            liItem.Tag = lBExMessage
            Me.ListView1.Items.AddRange(New ListViewItem() {liItem})

        Next
    End Sub

    ''' <summary>
    ''' Saves the checkbox state so later popups start with it, and flags the collection as
    ''' displayed.
    ''' </summary>
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        BExUserSettings.DisplayMessagesAutomatically = Me.cbxShowAutomatically.Checked
        Me.pMessages.Displayed = True
    End Sub

    ''' <summary>
    ''' Returns "" when Arbgb or TextNR is empty, or when the fetched long text equals the short
    ''' text, so the caller falls back to ShowShortText.
    ''' </summary>
    Private Shared Function GetLongText(ByVal iMessage As BExMessage) As String
        If iMessage.Arbgb = "" Or iMessage.TextNR = "" Then
            Return ""
        End If

        Dim lLongText As String
        Dim lFileName As String
        Dim lStreamWriter As StreamWriter

        lLongText = Communication.BExTextPool.BWMessageLongText(iMessage.Arbgb, iMessage.TextNR, iMessage.Text, New String() {iMessage.MSGV1, iMessage.MSGV2, iMessage.MSGV3, iMessage.MSGV4})
        If lLongText = iMessage.Text Then
            Return ""
        End If

        ' The GUID gives every call a new file name in the temp folder.
        lFileName = BExConnect.Temp & "\BExError_" & BExGUID.GetGuid25 & ".html"
        lStreamWriter = New StreamWriter(lFileName)
        lStreamWriter.Write(lLongText)
        lStreamWriter.Close()


        Return lFileName
    End Function


    Private Sub Init(ByVal iMessages As dramevel.bi.et.analyzer.api.BExMessages)
        Me.cbxShowAutomatically.Checked = BExUserSettings.DisplayMessagesAutomatically
        Me.pMessages = iMessages
        Me.cmdOk.Text = BExAddInTexts.Ok
        Me.clhType.Text = BExAddInTexts.Type
        Me.clhMsgClass.Text = BExAddInTexts.MessageClass
        Me.clhNumber.Text = BExAddInTexts.MessageNumber
        Me.clhDescription.Text = BExAddInTexts.Description

        ' With no messages, the list is hidden rather than shown empty.
        If pMessages.Count > 0 Then
            AddMessageToList()
        Else
            ListView1.Visible = False
        End If

        ' The help namespace is only set while a connection exists.
        If CommunicationFactory.Connected Then
            hlpError.HelpNamespace = BExURLServices.GetDocuUrl(BExURLServices.BExTopic.ERR, "", Nothing)
            hlpError.SetHelpNavigator(Me, HelpNavigator.TableOfContents)
        End If

    End Sub

    ''' <summary>
    ''' Only the first selected row is opened, and the wait cursor spans the file write and the
    ''' process start.
    ''' </summary>
    Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
        Me.Cursor = Cursors.WaitCursor
        If ListView1.SelectedItems.Count > 0 Then

            Dim lBExMessage As BExMessage = DirectCast(ListView1.SelectedItems(0).Tag, BExMessage)

            Dim lLongTextFile As String
            lLongTextFile = GetLongText(lBExMessage)
            If lLongTextFile <> "" Then
                Process.Start(lLongTextFile)
            Else
                ShowShortText(lBExMessage)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ShowShortText(ByVal iMessage As BExMessage)
        Dim lStreamWriter As StreamWriter
        Dim lFileName As String
        lFileName = BExConnect.Temp & "\BExError_" & BExGUID.GetGuid25 & ".html"
        lStreamWriter = New StreamWriter(lFileName)
        lStreamWriter.Write(iMessage.Text)
        lStreamWriter.Close()
        Process.Start(lFileName)
    End Sub


    ''' <summary>
    ''' Maps each character to one byte by its Asc code. An empty string never allocates the array,
    ''' so Nothing is returned. An Asc code outside 0 to 255 makes CByte throw an OverflowException.
    ''' </summary>
    Private Function StringToBytes(ByVal iString As String) As Byte()
        Dim lByteArray() As Byte
        Dim i As Integer

        For i = 0 To Len(iString) - 1
            ReDim Preserve lByteArray(i)
            lByteArray(i) = CByte(Asc(Mid(iString, i + 1, 1)))
        Next i
        Return lByteArray
    End Function

    ''' <summary>
    ''' ToString returns the text, so a list control displays it while Key carries the object.
    ''' </summary>
    Private Class ListBoxEntry
        Private pKey As Object
        Private pText As String

        Public ReadOnly Property Key() As Object
            Get
                Return pKey
            End Get
        End Property

        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub

        Public Overrides Function ToString() As String
            Return pText
        End Function
    End Class
End Class
