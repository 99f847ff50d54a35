''' <summary>
''' Returns documentation URLs for the selector form, settings form, search view and general
''' selector, each method asking BExURLServices for its own topic. A URL is requested only while
''' CommunicationFactory reports a connection; otherwise an empty string comes back. The private
''' constructor leaves only the shared functions usable.
''' </summary>
Public NotInheritable Class SELHelp

    Private Sub New()
    End Sub

    Public Shared Function GetHelpForSelectorForm() As String
        ' Without a connection GetDocuUrl is never called, so callers get an empty string rather
        ' than a failed lookup.
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            Return dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.SELECTOR_FORM, "", Nothing)
        End If
        ' An empty result here means no connection existed when the call was made.
        Return ""
    End Function

    Public Shared Function GetHelpForSettingsForm() As String
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            ' Same pattern as above, differing only in the topic passed.
            Return dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.SELECTOR_SETTINGS, "", Nothing)
        End If
        Return ""
    End Function

    Public Shared Function GetHelpForSearchView() As String
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            Return dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.SELECTOR_SEARCHVIEW, "", Nothing)
        End If
        Return ""
    End Function

    Public Shared Function GetHelpForGeneralSelector() As String
        If dramevel.bi.et.Communication.CommunicationFactory.Connected Then
            Return dramevel.bi.et.Communication.BExURLServices.GetDocuUrl(dramevel.bi.et.Communication.BExURLServices.BExTopic.SELECTOR, "", Nothing)
        End If
        Return ""
    End Function

End Class
