' Lets the user choose how a display text is stored: as plain direct text, or as an XML bi:text
' element that points either to a report text (program and key) or to a key in a global text pool.
' Run creates the dialog and calls SetOrgText, which parses the incoming string and checks the
' matching radio button. On OK, GoNext calls CommitNode to write the user's choice into
' mbiTextNode or mDirectText, and Run then reads one of those two fields back. The radio button
' handlers enable only the controls for the chosen type. Retrieve and pool-key selection fill
' txtOrig from the backend or from the shared pool table.
Imports System.Xml
Imports System.Resources
Imports dramevel.bi.et.common.BExControls
Imports dramevel.bi.et.common.BExXMLServices
Imports dramevel.bi.et.Communication
Imports dramevel.bi.et.common.BExData
Imports dramevel.bi.et.common.BExSB
Namespace BExTextsServices
Public Class WADdlgBIText

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Runs after InitializeComponent so the report name box exists; it restores a stored
        ' report name under the REPORTNAME entry in load-and-save mode.
        txtReportName.RegGetValue(BExTrace.APPPrefix, "REPORTNAME", BExControlsConst.EnumRegMode.eLoadAndSave)
    End Sub

    ''' <summary>
    ''' Replaces the designer captions with texts looked up by number, each call giving a text
    ''' number and an English text.
    ''' </summary>
    Private Sub WADfrmCommandWizard_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btnOK.Text = BExdlgTextpoolMaintenance.WADR3Text.cOK
        btnHelp.Text = BExdlgTextpoolMaintenance.WADR3Text.cHELP
        btnCancel.Text = BExdlgTextpoolMaintenance.WADR3Text.cCANCEL
        btnRetrieve.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("210", "Retrieve Text")
        ToolTip1.SetToolTip(btnChange, BExdlgTextpoolMaintenance.WADR3Text.WADText("111", "Change text"))
        ToolTip1.SetToolTip(btnNew, BExdlgTextpoolMaintenance.WADR3Text.WADText("212", "Create new text entry"))
        ToolTip1.SetToolTip(btnSave, BExdlgTextpoolMaintenance.WADR3Text.WADText("213", "Save new text entry to template storage"))
        rbnDirectText.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("214", "Local(non-translated) text")
        rbnReportText.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("215", "Localized Report text (deprectated)")
        rbnTemplateText.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("217", "Localized text stored within the object")
        rbnBExTextpool.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("218", "Localized texts stored globally in a table")
        lblKey.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("233", "Key")
        lblReport.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("219", "Report")
        lblText.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("227", "Text")
        grpTextType.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("229", "Text type")
        btnMaintainBExTextpool.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("228", "Maintain ...")
        ToolTip1.SetToolTip(btnMaintainBExTextpool, BExdlgTextpoolMaintenance.WADR3Text.WADText("226", "Maintain global texts in current language"))
    End Sub

    ''' <summary>
    ''' NONE stands for direct text. SAPBWTEXT is a report text addressed by program and key, and
    ''' BEXTEXT is a global pool key.
    ''' </summary>
    Private Enum BITextType
        NONE = 1
        SAPBWTEXT = 2
        TEMPLATETEXT = 3
        BEXTEXT = 4
    End Enum

    Private Sub GoNext()
        ' CommitNode must run before the result is set, because Run reads mbiTextNode and
        ' mDirectText only after ShowDialog returns.
        CommitNode()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        MyBase.Hide()
    End Sub

#Region " access / model "
    ''' <summary>
    ''' The buttons are tested in a fixed order. If none of the first three is checked, the result
    ''' is BEXTEXT, even when no button is checked at all.
    ''' </summary>
    Private ReadOnly Property mType() As BITextType
        Get
            If rbnDirectText.Checked = True Then
                Return BITextType.NONE
            ElseIf rbnTemplateText.Checked = True Then
                Return BITextType.TEMPLATETEXT
            ElseIf rbnReportText.Checked = True Then
                Return BITextType.SAPBWTEXT
            Else
                Return BITextType.BEXTEXT
            End If
        End Get
    End Property

    ''' <summary>
    ''' Gates whether CommitNode overwrites the node's inner text with txtOrig. SetOrgText resets it
    ''' to False and nothing here sets it back to True.
    ''' </summary>
    Dim mOrigTextIsValid As Boolean = False
    ''' <summary>
    ''' Holds the parsed or newly built bi:text element; Nothing means the text is plain direct
    ''' text.
    ''' </summary>
    Private mbiTextNode As XmlElement
    Private mDirectText As String

#End Region

    ''' <summary>
    ''' Only the valid flag is reset here; mbiTextNode and mDirectText keep any earlier values, so
    ''' Run calls this once on a fresh instance. An empty input sets neither field, so the dialog
    ''' opens in direct-text mode with an empty box.
    ''' </summary>
    Public Sub SetOrgText(ByVal iOldText As String)
        InitcmbBExTextsKey()
        'Reset valid-flag
        mOrigTextIsValid = False
        If iOldText <> String.Empty Then
            ' Try to parse the text as XML of type text and namespace bi: of a given code version 
            Dim xmlDoc As New BExXMLDoc
            ' Input such as "Hello" makes LoadXml throw and is kept as direct text. Well-formed
            ' XML like "<x/>" parses but fails the element test and is also kept as direct text.
            Try
                xmlDoc.LoadXml(iOldText)
                ' LocalName and NamespaceURI are compared, so any prefix bound to the expected
                ' namespace is accepted.
                If Not xmlDoc.DocumentElement Is Nothing _
                 AndAlso xmlDoc.DocumentElement.LocalName = "text" _
                 AndAlso (xmlDoc.DocumentElement.NamespaceURI = "http://xml.sap.com/2005/01/bi/wad/bisp") Then
                    mbiTextNode = xmlDoc.DocumentElement
                Else
                    mDirectText = iOldText
                End If
            Catch ex As Exception
                'If an exception is thrown, then expect direct text
                'We do not need any error recovery here.
                mDirectText = iOldText
            End Try
        End If

        If CommunicationFactory.Connected Then
            ' The &1 placeholder receives the connection's language, or "??" when there is no
            ' connection.
            Me.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("650", "Edit localized text  (Language &1)", CommunicationFactory.SAPConnection.BWLanguage)
        Else
            Me.Text = BExdlgTextpoolMaintenance.WADR3Text.WADText("650", "Edit localized text  (Language &1)", "??")
        End If
        ' A bi:text element with neither a program nor a bextextkey attribute reaches neither
        ' branch, so no radio button is set here.
        If mbiTextNode Is Nothing Then
            'Kein bi:text, also direkter Text
            rbnDirectText.Checked = True
            txtOrig.Text = mDirectText
            txtDirect.Text = mDirectText
        Else
            'Typ des Text-Elements bestimmen
            'Report-Text oder BEXtext
            If mbiTextNode.HasAttribute("program") Then
                txtOrig.Text = mbiTextNode.InnerText
                rbnReportText.Checked = True
                txtReportName.Text = mbiTextNode.GetAttribute("program")
                txtReportKey.Text = mbiTextNode.GetAttribute("key")
            ElseIf mbiTextNode.HasAttribute("bextextkey") Then
                txtOrig.Text = mbiTextNode.InnerText
                rbnBExTextpool.Checked = True
                ' Both Text and SelectedKey are set, so the key shows even if the bound table
                ' lacks it.
                cmbBExTextpoolKey.Text = mbiTextNode.GetAttribute("bextextkey")
                cmbBExTextpoolKey.SelectedKey = mbiTextNode.GetAttribute("bextextkey")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the key combo to the shared pool table, using KEY as the value and KEY_N_TEXT for
    ''' display; it is called again after maintenance so that new keys appear.
    ''' </summary>
    Private Sub InitcmbBExTextsKey()
        cmbBExTextpoolKey.ValueMember = "KEY"
        cmbBExTextpoolKey.DisplayMember = "KEY_N_TEXT"
        cmbBExTextpoolKey.DataSource = BExdlgTextpoolMaintenance.DTABEXTexts
        cmbBExTextpoolKey.ValueMember = "KEY"
        cmbBExTextpoolKey.DisplayMember = "KEY_N_TEXT"
    End Sub

#Region "edit node / document"
    ''' <summary>
    ''' For report and pool types, all attributes are removed before the new ones are set. A node
    ''' switching from program/key to pool therefore ends with bextextkey only. Choosing direct text
    ''' drops the node, so Run returns the plain string.
    ''' </summary>
    Private Sub CommitNode()
        Select Case mType
            Case BITextType.NONE
                mDirectText = txtDirect.Text
                mbiTextNode = Nothing
            Case BITextType.SAPBWTEXT
                Call CreateBiTextNodeIfNecessary()
                ClearBITextAttributes()
                mbiTextNode.SetAttribute("program", txtReportName.Text)
                mbiTextNode.SetAttribute("key", txtReportKey.Text)
                If mOrigTextIsValid Then
                    mbiTextNode.InnerText = txtOrig.Text
                End If
            Case BITextType.BEXTEXT
                Call CreateBiTextNodeIfNecessary()
                ClearBITextAttributes()
                mbiTextNode.SetAttribute("bextextkey", cmbBExTextpoolKey.SelectedKey)
                If mOrigTextIsValid Then
                    mbiTextNode.InnerText = txtOrig.Text
                End If
            Case Else
                Trace.Assert(False, "UNKNOWN TEXT TYPE!")
        End Select
    End Sub

    Private Sub ClearBITextAttributes()
        mbiTextNode.RemoveAllAttributes()
    End Sub

    Private Sub CreateBiTextNodeIfNecessary()
        'Wenn kein vorhanden, dann neu aufbauen.
        If mbiTextNode Is Nothing Then
            Dim xmlDoc As New BExXMLDoc
            xmlDoc.LoadXml("<bi:text xmlns:bi=""http://xml.sap.com/2005/01/bi/wad/bisp"" />")
            mbiTextNode = xmlDoc.DocumentElement
        End If
    End Sub

#End Region

#Region " visualisation "

    Private Sub rbnDirectText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnDirectText.CheckedChanged
        ' CheckedChanged also fires for the button being unchecked, so each handler acts only when
        ' its own button becomes checked.
        If rbnDirectText.Checked = True Then
            txtOrig.Visible = False
            txtDirect.Visible = True
            txtReportKey.Enabled = False
            txtReportName.Enabled = False
            btnChange.Enabled = False
            btnNew.Enabled = False
            btnRetrieve.Enabled = False
            btnSave.Enabled = False
            cmbBExTextpoolKey.Enabled = False
            btnMaintainBExTextpool.Enabled = False
        End If
    End Sub

    Private Sub rbnReportText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnReportText.CheckedChanged
        If rbnReportText.Checked = True Then
            txtOrig.Visible = True
            txtDirect.Visible = False
            txtReportKey.Enabled = True
            txtReportName.Enabled = True
            btnRetrieve.Enabled = True
            btnChange.Enabled = False
            btnNew.Enabled = False
            btnSave.Enabled = False
            cmbBExTextpoolKey.Enabled = False
            btnMaintainBExTextpool.Enabled = False
        End If
    End Sub

    Private Sub rbnTemplateText_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnTemplateText.CheckedChanged
        If rbnTemplateText.Checked = True Then
            txtOrig.Visible = True
            txtDirect.Visible = False
            txtReportKey.Enabled = False
            txtReportName.Enabled = False
            btnRetrieve.Enabled = False
            btnChange.Enabled = True
            btnNew.Enabled = True
            btnSave.Enabled = True
            cmbBExTextpoolKey.Enabled = False
            btnMaintainBExTextpool.Enabled = False
        End If
    End Sub

    Private Sub rbnBExTextpool_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnBExTextpool.CheckedChanged
        If rbnBExTextpool.Checked = True Then
            txtOrig.Visible = True
            txtDirect.Visible = False
            txtReportKey.Enabled = False
            txtReportName.Enabled = False
            btnRetrieve.Enabled = False
            btnChange.Enabled = False
            btnNew.Enabled = False
            btnSave.Enabled = False
            cmbBExTextpoolKey.Enabled = True
            btnMaintainBExTextpool.Enabled = True
        End If
    End Sub

#End Region

#Region " Event Handlers : Buttons "

    Private Sub btnHelp_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        MsgBox("No help for the wicked")
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.GoNext()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Leaves both fields untouched; Run returns False and does not change cCurrentText.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Hide()
    End Sub
#End Region

#Region " public interface "
    ''' <summary>
    ''' cCurrentText is replaced only on OK: with the node's OuterXml when a node exists, otherwise
    ''' with the direct text. For example, a pool key selection returns a bi:text element carrying
    ''' only bextextkey.
    ''' </summary>
    Public Shared Function Run(ByVal iDoc As Xml.XmlDocument, ByRef cCurrentText As String, ByVal iParentForm As System.Windows.Forms.Form) As Boolean
        Dim dlgBIText As New WADdlgBIText
        dlgBIText.SetOrgText(cCurrentText)
        If dlgBIText.ShowDialog(iParentForm) = System.Windows.Forms.DialogResult.OK Then
            If Not dlgBIText.mbiTextNode Is Nothing Then
                cCurrentText = dlgBIText.mbiTextNode.OuterXml
            Else
                cCurrentText = dlgBIText.mDirectText
            End If
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region " nur provisorisch für Entwicklung "
    ''' <summary>
    ''' Default passed to BWTextReport. When it comes back unchanged, no text was found for that
    ''' report and key.
    ''' </summary>
    Const cNEVER As String = "--/\--"


#End Region

    Private Sub btnRetrieve_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRetrieve.Click
        ' Needs a backend connection and a report name; either missing shows a status-bar message
        ' and stops.
        If Not CommunicationFactory.Connected Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.eInformation, BExdlgTextpoolMaintenance.WADR3Text.cIMPOSSIBLENOTCON))
            Exit Sub
        End If
        If txtReportName.Text = String.Empty Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.eErronous, BExdlgTextpoolMaintenance.WADR3Text.WADText("270", "Please specify an ABAP-Reportname")))
            Exit Sub
        End If
        ' A -1 status shows a message box, but the lookup still runs.
        If -1 = BExTexts.DetermineReportStatus(txtReportName.Text) Then
            MsgBox(BExdlgTextpoolMaintenance.WADR3Text.WADText("xxx", "The message could not be retrieved at the backend"))
        End If
        Dim mReportText As String = BExTextPool.BWTextReport(txtReportName.Text, txtReportKey.Text, cNEVER)
        If mReportText = cNEVER Then
            BExSBMgr.SetSBMessage(New BExSBMsg(BExSBMsg.EnumBEXSBState.eInformation, BExdlgTextpoolMaintenance.WADR3Text.WADText(BExdlgTextpoolMaintenance.WADR3Text.cIMPOSSIBLENOTCON, "Text or key not present (in Language) ")))
        Else
            txtOrig.Text = mReportText
        End If
    End Sub

    Private Sub cmbBExTextpoolKey_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbBExTextpoolKey.SelectedIndexChanged
        ' Looks up the pool row by building a filter from the selected key. When no row matches,
        ' txtOrig keeps its current text.
        Dim mSelectedKey As String = cmbBExTextpoolKey.SelectedKey
        Dim mRow As dtsBExTextPoolTexts.DTABEXTEXTPOOLRow = CType(BExCommonData.SelectSingleRow(BExdlgTextpoolMaintenance.DTABEXTexts, "KEY='" & cmbBExTextpoolKey.SelectedKey & "'"), dtsBExTextPoolTexts.DTABEXTEXTPOOLRow)
        If mRow Is Nothing Then
            Exit Sub
        End If
        txtOrig.Text = mRow.TEXT
        ' Pool texts are maintained globally, so the text box is locked after showing one.
        Call SetOrigInput(False)
    End Sub

    ''' <summary>
    ''' Toggles editability and the save button together, using a white background when editable and
    ''' the system control colour when locked.
    ''' </summary>
    Private Sub SetOrigInput(ByVal iState As Boolean)
        If iState = True Then
            txtOrig.Enabled = True
            btnSave.Enabled = True
            txtOrig.BackColor = System.Drawing.Color.White
        Else
            txtOrig.Enabled = False
            btnSave.Enabled = False
            txtOrig.BackColor = System.Drawing.SystemColors.Control
        End If
    End Sub

    Private Sub btnMaintainBExTextpool_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMaintainBExTextpool.Click
        ' An empty key means maintenance produced no key to select, so the combo stays as it was.
        Dim mNewKey As String = BExdlgTextpoolMaintenance.MaintainBExTextpool(Me)
        If mNewKey = String.Empty Then Exit Sub
        InitcmbBExTextsKey()
        cmbBExTextpoolKey.SelectedKey = mNewKey
        ' Calls the selection handler directly so txtOrig shows the text for the new key.
        cmbBExTextpoolKey_SelectedIndexChanged(Nothing, Nothing)
    End Sub
End Class
End Namespace
