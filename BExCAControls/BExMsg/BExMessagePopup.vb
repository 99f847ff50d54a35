' Shows a modal dialog that lists messages with a severity image per row, an optional summary line
' and an optional "open automatically" checkbox. Run first calls the parameterised Init, which
' sets the title, summary, list contents and checkbox, then blocks in ShowDialog, and afterwards
' copies the checkbox state back to the caller. The module reuses one instance, so every Init must
' reset all of this state. Clicking OK stores the checkbox state in the user settings.
' Double-clicking a row writes that message's long text to an HTML file in the TEMP folder and
' opens it through the shell.
Option Strict On
Option Explicit On 
Imports System
Imports System.Windows.Forms
Imports System.IO
Imports System.Diagnostics

Imports dramevel.bi.et.common.BExTextsServices
Imports dramevel.bi.et.Communication

Namespace BExMsg

    <CLSCompliant(False)> _
    Partial Friend Class BExMessagePopup

        ''' <summary>
        ''' InitializeComponent must run first, because Init sets captions on controls it creates.
        ''' </summary>
        Public Sub New()
            MyBase.New()

            'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
            InitializeComponent()
            Init()
            'Fügen Sie irgendeinen Initialisierungscode nach dem Aufruf von InitializeComponent hinzu
        End Sub

#Region " Attributes "
        Private Const gcTextReportName As String = "RSOBJS_DIALOGTEXTS"

        ''' <summary>
        ''' Holds the collection from the latest Run. The list items also keep each message in their
        ''' Tag for the double-click handler.
        ''' </summary>
        Private pMessages As IBExMessages
#End Region

#Region "Methods"
        ''' <summary>
        ''' Init reconfigures every part of the form on each call, which matters because one
        ''' instance is reused. ShowDialog blocks until the dialog closes, and only then is the
        ''' checkbox state written into the ByRef flag.
        ''' </summary>
        Public Sub Run(ByVal piMessages As IBExMessages, ByVal piSummaryMessage As String, ByVal piTitle As String, ByVal piParentForm As Form, ByVal piShowFlag As Boolean, ByVal piFlagText As String, ByRef piFlagValue As Boolean)
            Init(piMessages, piSummaryMessage, piTitle, piParentForm, piShowFlag, piFlagText, piFlagValue)
            Me.ShowDialog()

            If piShowFlag Then
                piFlagValue = chkShowAutomatically.Checked
            End If
        End Sub


#End Region

        ''' <summary>
        ''' Visible mirrors piShowFlag from the last Init, so the user setting is written only when
        ''' the checkbox was offered. This is separate from the flag value that Run returns.
        ''' </summary>
        Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
            If chkShowAutomatically.Visible Then
                CommunicationFactory.BExUserSettings.DisplayMessagesAutomatically = chkShowAutomatically.Checked
            End If
        End Sub

        ''' <summary>
        ''' Opens the long text of the first selected message as an HTML file. The shell picks the
        ''' program registered for .html.
        ''' </summary>
        Private Sub ListView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.DoubleClick
            Dim lMessage As IBExMessage
            Dim lHelpFile As String

            Try
                If ListView1.SelectedItems.Count > 0 Then
                    lMessage = CType(ListView1.SelectedItems(0).Tag, IBExMessage)
                    lHelpFile = CreateHelpFile(lMessage)
                    Process.Start(lHelpFile)
                End If

            Catch lExc As System.Exception
                ' The error is traced and flushed, then rethrown to the caller of the event.
                Trace.WriteLine("BExMessagePopup.ListView1_DoubleClick: " + lExc.Message)
                Trace.Flush()
                Throw lExc
            End Try
        End Sub


        'get the texts from the BExTexts
        Private Sub Init()
            ' Runs once from the constructor, because these captions do not depend on the messages
            ' shown.
            cmdOk.Text = BExTexts.Ok
            clhType.Text = BExTexts.Type
            clhMsgClass.Text = BExTexts.MessageClass
            clhNumber.Text = BExTexts.MessageNumber
            clhDescription.Text = BExTexts.Description
        End Sub
        ''' <summary>
        ''' Title precedence is an explicit piTitle first, then the parent form's caption, then
        ''' report text 900. For example, an empty title with a parent captioned Query gives Query.
        ''' piFlagValue is ByVal here; only Run writes the flag back.
        ''' </summary>
        Private Sub Init _
            (ByVal piMessages As IBExMessages _
            , ByVal piSummaryMessage As String _
            , ByVal piTitle As String _
            , ByVal piParentForm As Form _
            , ByVal piShowFlag As Boolean _
            , ByVal piFlagText As String _
            , ByVal piFlagValue As Boolean _
            )
            If piTitle = "" Then
                If piParentForm Is Nothing Then
                    Me.Text = BExTextPool.BWTextReport(gcTextReportName, "900", "Messages")
                Else
                    Me.Text = piParentForm.Text
                End If
            Else
                Me.Text = piTitle
            End If

            lblSummaryMessage.Text = piSummaryMessage
            ' The label is hidden when the summary is empty.
            lblSummaryMessage.Visible = (piSummaryMessage <> "")


            SetMessages(piMessages)

            chkShowAutomatically.Visible = piShowFlag
            If piShowFlag Then
                chkShowAutomatically.Checked = piFlagValue
                chkShowAutomatically.Text = piFlagText
                ' An empty flag text falls back to report text 901.
                If chkShowAutomatically.Text = "" Then
                    chkShowAutomatically.Text = BExTextPool.BWTextReport(gcTextReportName, "901", "Open automatically on new messages")
                End If
            End If


        End Sub

        Private Sub SetMessages(ByVal piMessages As IBExMessages)
            Dim lItem As ListViewItem
            Dim lMessage As IBExMessage
            Dim lImage As Integer

            ' The list is cleared before the empty check, so no rows from an earlier run remain
            ' when the new collection is Nothing or empty.
            pMessages = piMessages
            ListView1.Items.Clear()
            If pMessages Is Nothing OrElse pMessages.Count = 0 Then
                ListView1.Visible = False
                Return
            End If
            ListView1.Visible = True


            For Each lMessage In pMessages

                ' The Select Case below overrides this result for every type it lists. The value
                ' set here is kept only for SystemMessage (3), which has no case there.
                If lMessage.Type.IsEqual(BExMessageType.Success) Then
                    lImage = 1
                ElseIf lMessage.Type.IsEqual(BExMessageType.Information) Then
                    lImage = 1
                ElseIf lMessage.Type.IsEqual(BExMessageType.SystemMessage) Then
                    lImage = 3
                ElseIf lMessage.Type.IsEqual(BExMessageType.Warning) Then
                    lImage = 1
                ElseIf lMessage.Type.IsEqual(BExMessageType.Error) Then
                    lImage = 0
                ElseIf lMessage.Type.IsEqual(BExMessageType.XMessage) Then
                    lImage = 2
                ElseIf lMessage.Type.IsEqual(BExMessageType.Abort) Then
                    lImage = 2
                Else
                    lImage = 1
                End If

                Select Case lMessage.Type.AsEnum
                    Case BExMessageType.[Enum].Success
                        lImage = 1
                    Case BExMessageType.[Enum].Information
                        lImage = 1
                    Case BExMessageType.[Enum].Warning
                        ' Warning ends up with image 3 here, replacing the 1 set in the chain
                        ' above.
                        lImage = 3
                    Case BExMessageType.[Enum].[Error]
                        lImage = 0
                    Case BExMessageType.[Enum].XMessage
                        lImage = 2
                    Case BExMessageType.[Enum].Abort
                        lImage = 2
                End Select

                ' Four columns: the first carries no text and shows only the image, followed by
                ' domain, number and message text.
                Dim lColumns(3) As String
                lColumns(0) = ""
                lColumns(1) = lMessage.DomainID
                lColumns(2) = lMessage.Number
                lColumns(3) = lMessage.Text
                lItem = New ListViewItem(lColumns, lImage)
                ' The message is kept in Tag so the double-click handler can build its help file.
                lItem.Tag = lMessage
                ListView1.Items.Add(lItem)
            Next

        End Sub

        ''' <summary>
        ''' Writes the long text unchanged into an HTML file in TEMP and returns its path. For
        ''' example, TEMP C:\Temp, domain RS and number 001 give C:\Temp\BExError_RS_001.html. The
        ''' same message always maps to the same name, and StreamWriter overwrites that file.
        ''' </summary>
        Private Shared Function CreateHelpFile(ByVal iMessage As IBExMessage) As String
            Dim lText As String
            Dim lFilename As String
            Dim lTempDir As String
            Dim lWriter As StreamWriter

            lText = iMessage.LongText
            If lText = "" Then lText = BExTextPool.BWTextReport(gcTextReportName, "903", "No detailed description available")

            lTempDir = Environment.GetEnvironmentVariable("TEMP")
            ' A trailing backslash is added only when it is missing. If TEMP is unset or empty,
            ' the name stays relative and the file is written to the current directory.
            If lTempDir <> "" AndAlso Not lTempDir.EndsWith("\") Then lTempDir = lTempDir + "\"
            lFilename = lTempDir + "BExError_" + iMessage.DomainID + "_" + iMessage.Number + ".html"

            lWriter = New StreamWriter(lFilename)

            lWriter.Write(lText)
            lWriter.Close()

            Return lFilename
        End Function


    End Class

End Namespace
