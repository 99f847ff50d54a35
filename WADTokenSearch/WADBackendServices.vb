' The parts of the designer's back-end services and shared dialog helpers that the token
' search calls.
Namespace Global.dramevel.bi.et.wad.WADBackend

    Public Class WADBackendServices

        Public Enum EnumHelpServiceType
            DocumentedObjects
            DocumentedParameters
        End Enum

        ''' <summary>
        ''' Opens the designer's documentation from the server in the browser.
        ''' </summary>
        Public Shared Sub LaunchBIDocu(ByVal iObjectName As String, ByVal iServiceType As EnumHelpServiceType)
            Dim lUrl As String = dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.WADGeneral)
            dramevel.bi.et.Communication.BExURLServices.LaunchWebBrowser(lUrl)
        End Sub

    End Class

End Namespace

Namespace Global.dramevel.bi.tools.cafe.controls.bexshared

    Public Class WADDialogStarter

        ''' <summary>
        ''' Shows iDialog modal over iParent and returns how it was closed.
        ''' </summary>
        Public Shared Function ShowDialog(ByVal iDialog As System.Windows.Forms.Form, ByVal iParent As System.Windows.Forms.Form, ByVal iHelpTopic As Object, ByVal iContext As Object) As System.Windows.Forms.DialogResult
            Return iDialog.ShowDialog(iParent)
        End Function

    End Class

End Namespace
