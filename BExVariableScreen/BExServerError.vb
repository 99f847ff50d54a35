' Shows a dialog that lists a collection of messages, one list view row per message, with an icon
' picked from its message type and its class, number and text in the other columns. The
' constructor sets the captions from the text pool and then fills the list through Init and
' AddMessageToList, and each row keeps its message in the Tag. Double-clicking a row asks the text
' pool for a long text, writes it to an HTML file in the TEMP folder and opens that file with the
' shell. The OK button closes the form.
Option Strict On
Option Explicit On 

Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms

Imports dramevel.bi.et.common
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.analyzer.api

Public Class BExServerError

#Region "Member-Daten"

    '************************************************************************************************************************
    '*********************************  M  E  M  B  E  R  -  D  A  T  E  N  *************************************************
    '************************************************************************************************************************
    '	Definierte Member-Daten
    Private pMessages As BExMessages

    ''' <summary>
    ''' Pairs an arbitrary key with display text; because ToString returns the text, a list control
    ''' holding an entry shows the text while the key stays reachable through Key.
    ''' </summary>
    Private Class ListBoxEntry
        Private pKey As Object
        Private pText As String
        Public Sub New(ByVal iKey As Object, ByVal iText As String)
            pKey = iKey
            pText = iText
        End Sub
        Public ReadOnly Property Key() As Object
            Get
                Key = pKey
            End Get
        End Property
        Public Overrides Function ToString() As String
            ToString = pText
        End Function
    End Class

#End Region

#Region "Konstruktion / Initialisierung"

    '************************************************************************************************************************
    '*********************************  K  O  N  S  T  R  U  K  T  I  O  N  ************************************************
    '************************************************************************************************************************
    '	K O N S T R U K T O R
    Public Sub New(ByVal iMessages As BExMessages)
        MyBase.New()
        InitializeComponent()
        ' Init must run after InitializeComponent, because it writes captions into the controls
        ' created there.
        Me.Init(iMessages)
    End Sub

#End Region

#Region "Schliessen der Form"

    '************************************************************************************************************************
    '*********************************  S  C  H  L  I  E  S  S  E  N  D  E  R  -  F  O  R  M  ******************************
    '************************************************************************************************************************
    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        Me.Close()
    End Sub

#End Region

#Region "Funktionen"

    '************************************************************************************************************************
    '*********************************  F  U  N  K  T  I  O  N  E  N  *******************************************************
    '************************************************************************************************************************
    'Methode haengt die Nachrichten an die Ergebnisliste an
    Private Sub AddMessageToList()
        Dim lImageKey As Integer
        Dim lListViewItem As ListViewItem
        Dim lMessage As BExMessage

        For Each lMessage In pMessages
            ' Two types share image 1 and two share image 2, so the icon alone does not tell them
            ' apart; a type matching no case keeps lImageKey from the previous message, or 0 for
            ' the first one.
            Select Case CInt(lMessage.MsgTy)
                Case CInt(BExMessage.MessageType.NODATAOPTION)
                    lImageKey = 2
                Case CInt(BExMessage.MessageType.WARNINGNATOPTION)
                    lImageKey = 0
                Case CInt(BExMessage.MessageType.WARNING)
                    lImageKey = 1
                Case CInt(BExMessage.MessageType.INFORMATION)
                    lImageKey = 1
                Case CInt(BExMessage.MessageType.ERROR)
                    lImageKey = 3
                Case CInt(BExMessage.MessageType.SERVERERROR)
                    lImageKey = 2
            End Select
            ' The first column is empty so that only the icon shows as the type; the Tag holds the
            ' message so the double-click handler can read it back.
            lListViewItem = New ListViewItem(New String() {"", lMessage.Arbgb, lMessage.TextNR, lMessage.Text}, lImageKey)
            lListViewItem.Tag = lMessage
            Me.lstErrors.Items.AddRange(New ListViewItem() {lListViewItem})
        Next lMessage

    End Sub
    'Methode bereitet die Nachrichten auf und holt die langen Texte dazu
    Private Shared Function GetLongText(ByVal iMessage As BExMessage) As String
        Dim lFilename As String
        Dim lText As String
        Dim lWriter As StreamWriter

        ' With no message class there is nothing to look up, and the empty string tells the caller
        ' to open nothing.
        If iMessage.Arbgb = "" Then Return ""

        lText = BExTextPool.BWMessageLongText(iMessage.Arbgb, iMessage.TextNR, iMessage.Text, New String() {iMessage.MSGV1, iMessage.MSGV2, iMessage.MSGV3, iMessage.MSGV4})
        ' If the text pool hands back the short text unchanged, there is no long text, so again no
        ' file is written and "" is returned.
        If lText = iMessage.Text Then
            Return ""
        End If

        ' The GUID part gives each call its own file name, so opening several long texts does not
        ' overwrite an earlier file.
        lFilename = Environment.GetEnvironmentVariable("TEMP") & "\BExError_" & BExGUID.GetGuid25 & ".html"
        lWriter = New StreamWriter(lFilename)
        lWriter.Write(lText)
        lWriter.Close()
        Return lFilename

    End Function
    'Methode zum schreiben der Textpool Texte
    Private Sub Init(ByVal iMessages As BExMessages)
        Me.pMessages = iMessages
        Me.lblCheckError.Text = BExVariableTexts.CheckErrors
        Me.cmdOk.Text = BExVariableTexts.Ok
        Me.clhType.Text = BExVariableTexts.Type
        Me.clhMsgClass.Text = BExVariableTexts.MessageClass
        Me.clhNumber.Text = BExVariableTexts.MessageNumber
        Me.clhDescription.Text = BExVariableTexts.Description
        Me.Text = BExVariableTexts.VariableValueErrors

        ' An empty collection leaves the list blank.
        If Me.pMessages.Count > 0 Then
            Me.AddMessageToList()
        End If
    End Sub

    Private Sub lstErrors_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstErrors.DoubleClick
        Dim lFilename As String
        Dim lMessage As BExMessage
        ' With nothing selected the double-click does nothing; with several rows selected, only
        ' the first one is used.
        If Me.lstErrors.SelectedItems.Count = 0 Then Exit Sub
        lMessage = CType(Me.lstErrors.SelectedItems.Item(0).Tag, BExMessage)
        lFilename = GetLongText(lMessage)

        If lFilename <> "" Then
            ' Process.Start on an .html path opens it with the program the system associates with
            ' that extension.
            Process.Start(lFilename)
        End If

    End Sub

    ''' <summary>
    ''' Each character becomes one byte from its Asc code, growing the array by one per character,
    ''' so "AB" gives {65, 66}; an empty string returns Nothing because the array is never
    ''' dimensioned.
    ''' </summary>
    Private Function StringToBytes(ByVal iString As String) As Byte()
        Dim I As Integer
        Dim lBytes() As Byte

        For I = 0 To (Len(iString) - 1)
            ReDim Preserve lBytes(I)
            lBytes(I) = CByte(Asc(Mid(iString, I + 1, 1)))
        Next

        StringToBytes = lBytes

    End Function

#End Region

End Class
