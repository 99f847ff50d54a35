' Shows a support report and puts the same text on the clipboard. The report is the backend
' connection's long trace info, or a not-connected note when there is no connection, followed by
' the complete system information. The report is built on load and built again when OK is pressed,
' so the clipboard gets current values. Both buttons hide the form rather than close it.
Imports dramevel.bi.et.Communication

Public Class BExFrmSysInfo

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub BExFrmSysInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpString As String
        Dim tmpDataObject As DataObject

        ' A fixed-width font makes each character take the same width, so text laid out in columns
        ' lines up.
        TextBox1.Font = New Font(Drawing.FontFamily.GenericMonospace, 8)

        Me.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "I29", "System Information for support, Information is also copied to clipboard.")
        btnOK.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "001", "OK")
        btnCancel.Text = BExTextPool.BWTextReport("RSWADWADTEXTS", "002", "Cancel")

        tmpString = ""
        If CommunicationFactory.SAPConnection Is Nothing Then
            tmpString &= "(Not Connected to Backend)" & vbCrLf
        Else
            tmpString &= CommunicationFactory.SAPConnection.TraceInfoStringLong & vbCrLf
        End If
        tmpString &= BExTrace.SystemInformationComplete
        Me.TextBox1.Text = tmpString

        tmpDataObject = New DataObject
        ' Passing True lets the text be converted to other compatible formats when it is pasted.
        tmpDataObject.SetData(DataFormats.Text, True, tmpString)
        ' Without the copy flag, the text is placed on the clipboard only while this application
        ' runs.
        Clipboard.SetDataObject(tmpDataObject)

    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Need to re-assemble this info (could have changed) - otherwise we copy the old info to clipboard
        Dim tmpString As String
        Dim tmpDataObject As DataObject

        tmpString = ""
        If CommunicationFactory.SAPConnection Is Nothing Then
            tmpString &= "(Not Connected to Backend)" & vbCrLf
        Else
            tmpString &= CommunicationFactory.SAPConnection.TraceInfoStringLong & vbCrLf
        End If
        tmpString &= BExTrace.SystemInformationComplete
        Me.TextBox1.Text = tmpString

        tmpDataObject = New DataObject
        tmpDataObject.SetData(DataFormats.Text, True, tmpString)
        Clipboard.SetDataObject(tmpDataObject)

        MsgBox(BExTextPool.BWTextReport("RSWADWADTEXTS", "137", "Connection information has been copied to clipboard"), MsgBoxStyle.Information)
        Me.Hide()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Hide()
    End Sub
End Class
