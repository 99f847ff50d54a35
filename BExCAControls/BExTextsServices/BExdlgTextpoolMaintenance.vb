' Shows a modal dialog that loads the server's texts of type "BEX" into a grid, where the user
' picks a key and may add, edit or delete texts, subject to the change and delete permissions the
' server returns. MaintainBExTextpool drives the flow: RetrieveBExTexts fetches texts and
' permissions, SetTexts fills the form's dataset, ShowDialog runs the form, and OK hands back the
' selected key. Save validates and normalizes the changed rows, turns each added, modified or
' deleted row into a server text record, and sends them in one call. A shared, lazily loaded copy
' of the texts (DTABEXTexts) is rebuilt from the same data when the dialog is filled and reloaded
' from the server after it closes. The nested WADR3Text class resolves the dialog's captions by
' numeric key, falling back to English defaults.
Imports dramevel.bi.et.Communication

Namespace BExTextsServices

#Region " BExdlgTextpoolMaintenance "

    Public Class BExdlgTextpoolMaintenance

        ''' <summary>
        ''' Backing field for SelectedKey; SetSelectedRowKey fills it on OK, Cancel clears it, and
        ''' MaintainBExTextpool reads it after the dialog closes.
        ''' </summary>
        Dim mKey As String = "" 'will be initialised with empty string

        Public Sub New()
            MyBase.New()

            'This call is required by the Windows Form Designer.
            InitializeComponent()

        End Sub

        ''' <summary>
        ''' cTXTTYPEBEX is both the server filter for text type and the report name and type written
        ''' on every saved record; deleted rows are sent with cTEXTDELETEMARKER as their text, and
        ''' KeysUnique truncates keys to cMAXKEYLENGTH while btnSave_Click separately cuts changed
        ''' keys to 8.
        ''' </summary>
        Const cTXTTYPEBEX As String = "BEX"
        Const cTEXTDELETEMARKER As String = "%DELETE%"
        Const cMAXKEYLENGTH As Integer = 10

        Public Property SelectedKey() As String
            Get
                Return mKey
            End Get
            Set(ByVal value As String)
                mKey = value
            End Set
        End Property

        ''' <summary>
        ''' Takes the grid's current row index as a position in the dtvTexts view and reads KEY from
        ''' the underlying typed row; a negative index, meaning no current row, leaves the key
        ''' empty.
        ''' </summary>
        Private Sub SetSelectedRowKey()
            Dim lInd As Integer = Me.dtgTextpool.CurrentRowIndex
            If lInd >= 0 Then
                Dim lRow As DataRowView = Me.dtvTexts(lInd)

                Me.mKey = DirectCast(lRow.Row, dtsBExTextPoolTexts.DTABEXTEXTPOOLRow).KEY
            Else
                Me.mKey = String.Empty
            End If
        End Sub


        ''' <summary>
        ''' Captions come from WADText with English fallbacks; the resize handler is called directly
        ''' because it ignores its arguments, so the column widths are set once before any resize
        ''' happens.
        ''' </summary>
        Private Sub BExTextMaintenance_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
            Me.btnSave.Text = WADR3Text.WADText("235", "Save changes")
            Me.btnOK.Text = WADR3Text.cOK
            Me.btnCancel.Text = WADR3Text.cCANCEL

            Me.dcoKey.HeaderText = WADR3Text.WADText("233", "Key")
            Me.dcoText.HeaderText = WADR3Text.WADText("234", "Text")


            Me.Text = WADR3Text.WADText("230", "BEx Texts maintenance")
            txtTopName.Text = WADR3Text.WADText("240", "Select the Text Key")
            dtgTextpool_Resize(Nothing, Nothing)
        End Sub


        ''' <summary>
        ''' Walks every row that is not deleted, since a deleted row's current values cannot be
        ''' read. Over-long keys are truncated in place and announced. A Hashtable then collects
        ''' keys, and the first repeat triggers a message and returns False. String keys compare
        ''' case-sensitively here, so "abc" and "ABC" both pass. Example: "ABCDEFGHIJ1" and
        ''' "ABCDEFGHIJ2" both become "ABCDEFGHIJ", and the second one is reported as not unique.
        ''' </summary>
        Private Function KeysUnique() As Boolean
            Dim lSet As New Hashtable
            Dim lDTA As dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable = dtsTexts.DTABEXTEXTPOOL

            For Each lRow As dtsBExTextPoolTexts.DTABEXTEXTPOOLRow In lDTA.Rows
                If lRow.RowState <> DataRowState.Deleted Then
                    'truncate keys which are longer than supported
                    Dim lCurrentKey As String = lRow.KEY
                    If lCurrentKey.Length > cMAXKEYLENGTH Then
                        Dim lOldKey As String = lRow.KEY
                        lRow.KEY = lRow.KEY.Substring(0, cMAXKEYLENGTH)
                        MsgBox(WADR3Text.WADText("231", "Key &1 truncated to &2 (&3 chars).", lOldKey, lRow.KEY, cMAXKEYLENGTH.ToString), MsgBoxStyle.OkOnly)
                    End If

                    If lSet.ContainsKey(lRow.KEY) Then
                        MsgBox(WADR3Text.WADText("232", "Key &1 is not unique.", lRow.KEY), MsgBoxStyle.OkOnly)
                        Return False
                    Else
                        lSet.Add(lRow.KEY, "1")
                    End If
                End If
            Next
            Return True
        End Function

        ''' <summary>
        ''' Validates, normalizes the added and modified rows, collects every pending change into
        ''' one server table, validates again, and sends it. A failed check disables Save and sends
        ''' nothing; entering the grid enables Save again.
        ''' </summary>
        Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

            'Check the dtsTexts for unique Keys...
            If Not KeysUnique() Then
                Me.btnSave.Enabled = False
                Exit Sub
            End If

            'Save changes

            'Create the flat text (texts in combination with keys)
            Dim lTexts_changed As New RSWAD.RSZW_X_TEXTTable

            'Upper-case letters in key are translated to uppercase
            For Each lRow As dtsBExTextPoolTexts.DTABEXTEXTPOOLRow In Me.dtsTexts.DTABEXTEXTPOOL.Rows
                ' Only added and modified rows are normalized; deleted rows fall through to the
                ' branch below, where just their original key is used.
                If lRow.RowState <> DataRowState.Deleted AndAlso lRow.RowState <> DataRowState.Unchanged Then
                    'characters not allowed in the key are cleansed
                    If lRow.KEY <> BExControls.BExBCRestriction.CleanseStr(lRow.KEY.ToUpper, BExControls.IBExBCRestriction.BExBCRestrictionMode.BIS_BW, Nothing) Then
                        lRow.KEY = BExControls.BExBCRestriction.CleanseStr(lRow.KEY.ToUpper, BExControls.IBExBCRestriction.BExBCRestrictionMode.BIS_BW, Nothing)
                    End If

                    'Keys are restricted to 8 Characters !!!
                    If lRow.KEY.Length > 8 Then
                        lRow.KEY = lRow.KEY.Substring(0, 8)
                    End If

                    ' An empty language is filled with the connection's BWLanguage.
                    If lRow.LANGU = String.Empty Then
                        'set language key if empty
                        lRow.LANGU = CommunicationFactory.SAPConnection.BWLanguage
                    End If

                    ' A null text becomes "?" so the combined key-and-text column and the record
                    ' sent to the server both have a value.
                    If lRow.IsTEXTNull Then
                        lRow.TEXT = "?"
                    End If

                    ' The combined column is rebuilt as key, colon, text for new rows or when it
                    ' is missing or empty; key "A1" with text "Hello" gives "A1:Hello". Modified
                    ' rows that already have a combined value keep it.
                    If lRow.RowState = DataRowState.Added OrElse lRow.IsKEY_N_TEXTNull OrElse lRow.KEY_N_TEXT = String.Empty Then
                        lRow.KEY_N_TEXT = lRow.KEY & ":" & lRow.TEXT
                    End If
                End If

                ' Deleted rows become delete-marker records, added and modified rows become normal
                ' records, and unchanged rows are not sent.
                If lRow.RowState = DataRowState.Deleted Then
                    'set textkey and langu; text = deleted-marker
                    CTTextAddRowDELETED(lTexts_changed, lRow)
                ElseIf lRow.RowState = DataRowState.Added Then

                    CTTextAddRow(lTexts_changed, lRow)
                ElseIf lRow.RowState = DataRowState.Modified Then

                    CTTextAddRow(lTexts_changed, lRow)
                End If
            Next

            ' Uppercasing, cleansing and the 8-character cut can make distinct keys equal, such as
            ' "abc" and "ABC" both becoming "ABC", so uniqueness is checked again before anything
            ' is sent; on failure the rows keep their normalized keys.
            If Not KeysUnique() Then
                Me.btnSave.Enabled = False
                Exit Sub
            End If

            'Keep all other fields blank.
            Dim lLOG_SYS As String = "" 'this string variable must be initialised with empty string for correct operation
            ' Main key, language and type are passed empty, so only the changed-texts table
            ' carries data.
            Dim lMain_key As String = ""
            Dim lMain_language As String = ""
            Dim lMain_type As String = ""
            Dim lReturn_Code As Integer
            Dim lReturn_MessageTable As New RSWAD.BICS_PROV_T_MESSAGE

            ' The server receives only the rows collected above; the return code and message table
            ' it fills are then handed to processFatalMessages together with the empty log-system
            ' string.
            CommunicationFactory.RSWAD.RSBEX_TEXTS_SET(lMain_key, lMain_language, lMain_type, lReturn_Code, lTexts_changed, Nothing, lReturn_MessageTable)

            BExCATerminalIllness.processFatalMessages(lReturn_MessageTable _
                        , lReturn_Code _
                        , lLOG_SYS _
                        , "RSBEX_TEXTS_GET")

        End Sub

        ''' <summary>
        ''' Maps one dataset row to a server text record: entry from TEXT, the current KEY, report
        ''' name and type set to "BEX", and the language taken from the connection rather than from
        ''' the row's LANGU.
        ''' </summary>
        Private Sub CTTextAddRow(ByVal cTtext As RSWAD.RSZW_X_TEXTTable, ByVal lr As dtsBExTextPoolTexts.DTABEXTEXTPOOLRow)
            'Fill changed text records into CT
            Dim pr As RSWAD.RSZW_X_TEXT = CType(cTtext.CreateNewRow, RSWAD.RSZW_X_TEXT)
            pr.ENTRY = lr.TEXT        'CText,   CHAR 70

            pr.REPORTNAME = cTXTTYPEBEX  'CReport, REPORT  CHAR 40

            '  CHAR 2
            pr.LANG2 = CommunicationFactory.SAPConnection.BWLanguage

            'CTextKey, TXTKEY  CHAR 10, TypeId
            pr.TXTKEY = lr.KEY
            pr.TXTTYPE = cTXTTYPEBEX

            cTtext.Add(pr)
        End Sub
        ''' <summary>
        ''' A deleted row's current values cannot be read, so the key comes from the Original
        ''' version and the entry is the delete marker; deleting key "GREET" sends TXTKEY "GREET"
        ''' with ENTRY "%DELETE%".
        ''' </summary>
        Private Sub CTTextAddRowDELETED(ByVal cTtext As RSWAD.RSZW_X_TEXTTable, ByVal lr As dtsBExTextPoolTexts.DTABEXTEXTPOOLRow)
            'this text is really marked as deleted -> use entry like "%DELETE%" instead of text from deletedrow
            Dim pr As RSWAD.RSZW_X_TEXT = CType(cTtext.CreateNewRow, RSWAD.RSZW_X_TEXT)
            pr.ENTRY = cTEXTDELETEMARKER        'CText,   CHAR 70

            pr.REPORTNAME = cTXTTYPEBEX  'CReport, REPORT  CHAR 40

            '  CHAR 2
            pr.LANG2 = CommunicationFactory.SAPConnection.BWLanguage

            'CTextKey, TXTKEY  CHAR 10, TypeId
            pr.TXTKEY = CStr(lr("KEY", DataRowVersion.Original))
            pr.TXTTYPE = cTXTTYPEBEX

            cTtext.Add(pr)
        End Sub


        ''' <summary>
        ''' Replaces the form's dataset contents with the server rows, building each combined column
        ''' as key, colon, entry, inside BeginInit and EndInit. It then applies the permissions to
        ''' the grid and description text, and finally rebuilds the shared table from the same rows.
        ''' </summary>
        Private Sub SetTexts(ByVal it_text As RSWAD.RSZW_X_TEXTTable, ByVal iNotAllowChange As Boolean, ByVal iNotAllowDelete As Boolean)
            Me.dtsTexts.Clear()
            Me.dtsTexts.BeginInit()
            'Build the tables of the dataset...
            For Each t As RSWAD.RSZW_X_TEXT In it_text
                'Build the dataset row
                Me.dtsTexts.DTABEXTEXTPOOL.AddDTABEXTEXTPOOLRow(t.LANG2, t.TXTKEY, t.ENTRY, t.TXTKEY & ":" & t.ENTRY)
            Next
            Me.dtsTexts.EndInit()

            ' The grid becomes read-only when either permission is denied, so a user without
            ' delete rights cannot edit either.
            Me.dtgTextpool.ReadOnly = iNotAllowChange Or iNotAllowDelete

            ' Both "N/A" values are always replaced by one branch below.
            Dim lNotAllowedChangeTXT As String = "N/A"
            Dim lNotAllowedDeleteTXT As String = "N/A"

            If iNotAllowChange Then
                lNotAllowedChangeTXT = WADR3Text.WADText("242", "Not Allowed")
            Else
                lNotAllowedChangeTXT = WADR3Text.WADText("241", "Allowed")
            End If

            If iNotAllowDelete Then
                lNotAllowedDeleteTXT = WADR3Text.WADText("242", "Not Allowed")
            Else
                lNotAllowedDeleteTXT = WADR3Text.WADText("241", "Allowed")
            End If

            Me.txtTopdescription.Text = WADR3Text.WADText("236", "You can select here the text key that should be used.") & " " _
            & WADR3Text.WADText("237", "You can also add new, edit or delete existing texts if you have required autorisations for it.") & " " _
            & WADR3Text.WADText("238", "Your authorisation for change: '&1'.", lNotAllowedChangeTXT) _
            & " " & WADR3Text.WADText("239", "Your authorisation for delete: '&1'.", lNotAllowedDeleteTXT)

            SetSharedTexts(it_text)
        End Sub

        ''' <summary>
        ''' Clears the shared table and refills it from the given rows; Nothing leaves it empty.
        ''' Touching DTABEXTexts for the first time loads it from the server before this clear runs.
        ''' </summary>
        Private Shared Sub SetSharedTexts(ByVal it_text As RSWAD.RSZW_X_TEXTTable)
            DTABEXTexts.Clear()

            If it_text Is Nothing Then Return

            DTABEXTexts.BeginInit()
            'Build the tables of the dataset...
            For Each t As RSWAD.RSZW_X_TEXT In it_text
                'Build the dataset row
                DTABEXTexts.AddDTABEXTEXTPOOLRow(t.LANG2, t.TXTKEY, t.ENTRY, t.TXTKEY & ":" & t.ENTRY)
            Next
            DTABEXTexts.EndInit()
        End Sub

        ''' <summary>
        ''' Fetches fresh texts from the server and discards the permission flags, since the shared
        ''' table needs only the rows.
        ''' </summary>
        Private Shared Sub SetSharedTexts()
            Dim lNoChange, lNoDelete As Boolean
            Dim lTexts As RSWAD.RSZW_X_TEXTTable = RetrieveBExTexts(lNoChange, lNoDelete)
            SetSharedTexts(lTexts)
        End Sub

        ''' <summary>
        ''' Dataset behind DTABEXTexts, created on first access and kept for the process lifetime.
        ''' </summary>
        Private Shared sDTSTexts As dtsBExTextPoolTexts

        ''' <summary>
        ''' The field is assigned before SetSharedTexts() runs, so the nested DTABEXTexts accesses
        ''' inside that load find it non-null and do not recurse. The first access needs a live
        ''' connection because it triggers a server fetch.
        ''' </summary>
        Public Shared ReadOnly Property DTABEXTexts() As dtsBExTextPoolTexts.DTABEXTEXTPOOLDataTable
            Get
                If sDTSTexts Is Nothing Then
                    sDTSTexts = New dtsBExTextPoolTexts
                    SetSharedTexts()
                End If

                Return sDTSTexts.DTABEXTEXTPOOL
            End Get
        End Property

        ''' <summary>
        ''' The server call is filtered to a single text type, cTXTTYPEBEX. The two authority outputs
        ''' are the permission flags.
        ''' </summary>
        Private Shared Function RetrieveBExTexts(ByRef e_no_change As Boolean _
                                    , ByRef e_no_delete As Boolean _
                                    ) As RSWAD.RSZW_X_TEXTTable
            ' Output table that the server call fills with the matching texts.
            Dim it_text_filteritems As New RSWAD.RSZW_X_TEXTTable
            ' Trace.Assert only reports through the trace listeners when not connected, so the
            ' server call below still runs.
            System.Diagnostics.Trace.Assert(CommunicationFactory.Connected)
            ' One filter row carrying the "BEX" type tells the server which texts to return.
            Dim i_t_ilm_text As New RSWAD.RSZW_X_TEXTRESOURCETable
            Dim lAddIlmText As RSWAD.RSZW_X_TEXTRESOURCE = CType(i_t_ilm_text.CreateNewRow, RSWAD.RSZW_X_TEXTRESOURCE)
            lAddIlmText.TXTTYPE = cTXTTYPEBEX
            i_t_ilm_text.Add(lAddIlmText)

            'Get all objects from CT for the BEx text type
            Dim lAuthNoChange As String = ""
            Dim lAuthNoDelete As String = ""
            'this string variable must be initialised with empty string for correct operation
            Dim lMaxMessageType As String = ""
            Dim lReturn_Code As Integer

            Dim lMessages As New RSWAD.BICS_PROV_T_MESSAGE


            ' The call fills both authority strings, the highest message type, the return code,
            ' the text table and the messages; the fourth argument is passed as Nothing.
            CommunicationFactory.RSWAD.RSBEX_TEXTS_GET( _
                    lAuthNoChange _
                    , lAuthNoDelete _
                    , lMaxMessageType _
                    , Nothing _
                    , lReturn_Code _
                    , it_text_filteritems _
                    , i_t_ilm_text _
                    , lMessages _
                    )

            ' The highest message type from the call goes to processFatalMessages with the
            ' messages and return code, before the flags are read.
            BExCATerminalIllness.processFatalMessages(lMessages _
                        , lReturn_Code _
                        , lMaxMessageType _
                        , "RSBEX_TEXTS_GET")

            ' A non-empty returned flag means the permission is denied, e.g. lAuthNoChange = "X" sets
            ' e_no_change = True.
            e_no_change = lAuthNoChange <> String.Empty
            e_no_delete = lAuthNoDelete <> String.Empty

            Return it_text_filteritems
        End Function

        ''' <summary>
        ''' Public entry point. It fetches texts and permissions, fills a new dialog, and shows it
        ''' modally over the given parent. It returns the selected key on OK and an empty string
        ''' otherwise. The shared table is reloaded from the server after every close, so texts
        ''' saved in the dialog show up there.
        ''' </summary>
        Public Shared Function MaintainBExTextpool(ByVal iParentForm As System.Windows.Forms.Form) As String
            Dim lNoChange, lNoDelete As Boolean
            Dim lTexts As RSWAD.RSZW_X_TEXTTable = RetrieveBExTexts(lNoChange, lNoDelete)
            Dim lMaintForm As New BExdlgTextpoolMaintenance
            lMaintForm.SetTexts(lTexts, lNoChange, lNoDelete)

            Dim lResult As String = String.Empty
            ' Cancel or closing the window gives a non-OK result, so the empty default is
            ' returned.
            If lMaintForm.ShowDialog(iParentForm) = Windows.Forms.DialogResult.OK Then
                lResult = lMaintForm.SelectedKey
            End If

            SetSharedTexts()

            Return lResult
        End Function

        ''' <summary>
        ''' The key is captured before DialogResult is set, because setting it on a modal form
        ''' closes the dialog.
        ''' </summary>
        Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
            Me.SetSelectedRowKey()
            Me.DialogResult = DialogResult.OK
        End Sub

        Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
            ' Clearing the key keeps a stale selection out of SelectedKey after Cancel.
            mKey = String.Empty
            Me.DialogResult = DialogResult.Cancel
        End Sub


        ''' <summary>
        ''' Entering the grid enables Save again after a failed uniqueness check disabled it.
        ''' </summary>
        Private Sub dtgTextpool_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgTextpool.Enter
            Me.btnSave.Enabled = True
        End Sub

        ''' <summary>
        ''' The key column is fixed at 200 pixels and the text column takes the rest minus a
        ''' 60-pixel margin; an 800-pixel grid gives a 540-pixel text column.
        ''' </summary>
        Private Sub dtgTextpool_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtgTextpool.Resize
            Me.dcoKey.Width = 200 'changed from 75
            Me.dcoText.Width = Me.dtgTextpool.Width - Me.dcoKey.Width - 60
        End Sub

        ''' <summary>
        ''' Resolves the dialog's UI strings from the report named in cWADTextReport. Each lookup
        ''' goes through BExTextPool.BWTextReport with a three-digit key, an English default and
        ''' substitution values.
        ''' </summary>
        Friend Class WADR3Text

            'WADispatcher SAP Reporting Texts...
            Friend Shared cWADTextReport As String = "RSWADWADTEXTS"

            ''' <summary>
            ''' Holds lookup keys only; the shared properties of the same names below turn them into
            ''' resolved texts.
            ''' </summary>
            Private Class txt
                'general dialog handling
                Friend Shared cOK As String = "001"
                Friend Shared cCANCEL As String = "002"
                Friend Shared cNEXT As String = "003"
                Friend Shared cBACK As String = "004"
                Friend Shared cHelp As String = "005"
                Friend Shared cAPPLY As String = "006"
                Friend Shared cAPPLYTooltip As String = "007"
                Friend Shared cEXIT As String = "008"
                Friend Shared cEXITTooltip As String = "009"
                Friend Shared cCLOSE As String = "010"
                Friend Shared cCloseTooltip As String = "011"
                Friend Shared cIMPOSSIBLENOTCON As String = "012"

                Friend Shared cCUT As String = "013"
                Friend Shared cCOPY As String = "014"
                Friend Shared cPASTE As String = "015"
                Friend Shared cDELETE As String = "016"
                Friend Shared cSAVE As String = "017"
                Friend Shared cSAVEAsDDD As String = "018"

                Friend Shared cDEFAULT As String = "090"
            End Class

            ''' <summary>
            ''' Each property calls WADText on every access, so nothing is cached here.
            ''' </summary>
            Friend Shared ReadOnly Property cOK() As String
                Get
                    Return WADText(txt.cOK, "OK")
                End Get
            End Property
            Friend Shared ReadOnly Property cCANCEL() As String
                Get
                    Return WADText(txt.cCANCEL, "Cancel")
                End Get
            End Property
            Friend Shared ReadOnly Property cNEXT() As String
                Get
                    Return WADText(txt.cNEXT, "Next")
                End Get
            End Property
            Friend Shared ReadOnly Property cBACK() As String
                Get
                    Return WADText(txt.cBACK, "Back")
                End Get
            End Property
            Friend Shared ReadOnly Property cHELP() As String
                Get
                    Return WADText(txt.cHelp, "Help")
                End Get
            End Property
            Friend Shared ReadOnly Property cAPPLY() As String
                Get
                    Return WADText(txt.cAPPLY, "Apply")
                End Get
            End Property
            Friend Shared ReadOnly Property cCLOSE() As String
                Get
                    Return WADText(txt.cCLOSE, "Close")
                End Get
            End Property
            Friend Shared ReadOnly Property cCLOSETooltip() As String
                Get
                    Return WADText(txt.cCloseTooltip, "Close dialog")
                End Get
            End Property
            Friend Shared ReadOnly Property cAPPLYTooltip() As String
                Get
                    Return WADText(txt.cAPPLYTooltip, "Apply Changes without closing dialog")
                End Get
            End Property
            Friend Shared ReadOnly Property cExit() As String
                Get
                    Return WADText(txt.cEXIT, "Exit")
                End Get
            End Property
            Friend Shared ReadOnly Property cEXITTooltip() As String
                Get
                    Return WADText(txt.cEXITTooltip, "Exit dialog")
                End Get
            End Property
            Friend Shared ReadOnly Property cIMPOSSIBLENOTCON() As String
                Get
                    Return WADText(txt.cIMPOSSIBLENOTCON, "Impossible, not connected")
                End Get
            End Property
            Friend Shared ReadOnly Property cSAVE() As String
                Get
                    Return WADText(txt.cSAVE, "Save")
                End Get
            End Property
            Friend Shared ReadOnly Property cSAVEAsDDD() As String
                Get
                    Return WADText(txt.cSAVEAsDDD, "Save as ...")
                End Get
            End Property

            ''' <summary>
            ''' The overloads differ only in how many substitution values they pack into the array:
            ''' zero, one, two, three or five. Callers' defaults use &amp;1, &amp;2 and &amp;3 for
            ''' them in order, as in "Key &amp;1 truncated to &amp;2 (&amp;3 chars)." with the old
            ''' key, the new key and "10".
            ''' </summary>
            Friend Shared Function WADText(ByVal iKey As String _
                                            , ByVal iDefault As String _
                                            , ByVal iSubs1 As String _
                                            , ByVal iSubs2 As String _
                                            , ByVal iSubs3 As String _
                                            , ByVal iSubs4 As String _
                                            , ByVal iSubs5 As String) As String

                Return BExTextPool.BWTextReport(cWADTextReport, _
                               iKey, _
                               iDefault, _
                               New String() {iSubs1, iSubs2, iSubs3, iSubs4, iSubs5})
            End Function

            Friend Shared Function WADText(ByVal iKey As String _
                                            , ByVal iDefault As String _
                                            , ByVal iSubs1 As String _
                                            , ByVal iSubs2 As String _
                                            , ByVal iSubs3 As String) As String

                Return BExTextPool.BWTextReport(cWADTextReport, _
                               iKey, _
                               iDefault, _
                               New String() {iSubs1, iSubs2, iSubs3})
            End Function

            Friend Shared Function WADText(ByVal iKey As String _
                                            , ByVal iDefault As String _
                                            , ByVal iSubs1 As String _
                                            , ByVal iSubs2 As String) As String

                Return BExTextPool.BWTextReport(cWADTextReport, _
                               iKey, _
                               iDefault, _
                               New String() {iSubs1, iSubs2})
            End Function

            ''' <summary>
            ''' Passes an empty substitution array for plain texts such as the button captions.
            ''' </summary>
            Friend Shared Function WADText(ByVal iKey As String _
                                            , ByVal iDefault As String) As String

                Return BExTextPool.BWTextReport(cWADTextReport, _
                               iKey, _
                               iDefault, _
                               New String() {})
            End Function

            Friend Shared Function WADText(ByVal iKey As String _
                                            , ByVal iDefault As String _
                                            , ByVal iSubs1 As String) As String

                Return BExTextPool.BWTextReport(cWADTextReport, _
                               iKey, _
                               iDefault, _
                               New String() {iSubs1})
            End Function

        End Class
    End Class

#End Region

End Namespace
