' A dialog that saves a view through the stored data provider, then scans the application's
' message list and treats any message with MsgTy 3 as failure. The OK button passes the view name,
' text and record-trace checkbox, closing on success or showing the messages otherwise. DoSaving
' does the same check without any UI and with tracing off.
Imports System.ComponentModel
Imports System.Drawing.Bitmap
Imports System

Imports dramevel.bi.et.analyzer.api

<System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Globalization", "CA1303")> _
Partial Friend NotInheritable Class BEXSaveView
    Inherits System.Windows.Forms.Form

    Dim pDataProvider As BExDataProvider

    Friend Function DoSaving(ByVal iViewName As String, ByVal iText As String) As Boolean
        ' The record-trace argument is fixed to False here, unlike the button handler.
        pDataProvider.SaveView(iViewName, iText, False)
        DoSaving = True
        Dim lMessage As BExMessage
        For Each lMessage In pDataProvider.Application.Messages
            If lMessage.MsgTy = 3 Then
                DoSaving = False
            End If
        Next
    End Function

    Public Sub New(ByVal iDataProvider As BExDataProvider)

        MyBase.New()

        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Init stores the provider that both save paths rely on, so it runs inside the
        ' constructor.
        Init(iDataProvider)
    End Sub

    Private Sub btnOkay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOkay.Click
        Dim lOk As Boolean
        lOk = True
        pDataProvider.SaveView(tbxViewName.Text, tbxText.Text, cbxRecordTrace.Checked)
        Dim lMessage As BExMessage
        For Each lMessage In pDataProvider.Application.Messages
            If lMessage.MsgTy = 3 Then
                lOk = False
            End If
        Next
        If lOk = True Then
            Me.Close()
        Else
            ' On failure the form stays open; the cast requires Application to be a
            ' BExExcelApplication.
            CType(pDataProvider.Application, BExExcelApplication).ShowMessages()
        End If
    End Sub

    Private Sub Init(ByVal iDataProvider As BExDataProvider)
        pDataProvider = iDataProvider
    End Sub

End Class
