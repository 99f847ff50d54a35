''' <summary>
''' Creates a data provider of the workbook under a new name for a query, query view or InfoProvider chosen
''' in the open dialog, the same way BExChangeDataProvider assigns one. Without a free name given (the item
''' dialogs hand in their combo's selection, empty or taken) it takes the lowest free DATA_PROVIDER_n, as
''' the workbook settings do.
''' </summary>
Friend NotInheritable Class BExCreateDataprovider

    Private Sub New()
    End Sub

    ''' <summary>The new data provider, or Nothing when the dialog is cancelled; iQueryDescription gets the chosen object.</summary>
    Friend Shared Function CreateNewDataProvider(ByVal iWindow As IWin32Window, ByVal iApplication As api.BExApplication, _
                            ByVal iDPName As String, ByRef iQueryDescription As BExOpenSaveServices.OSObjectInformation) As api.BExDataProvider
        Dim lOpenResult As BExOpenSaveServices.OSOpenResult = api.BExHelpWindows.OpenQuery(True)
        If lOpenResult Is Nothing Then Return Nothing
        Dim lObject As BExOpenSaveServices.OSObjectInformation = lOpenResult.SelectedObjectInfo
        Dim lParameter As New api.BExParameter
        Dim i As Integer
        Do While iDPName = "" OrElse Not iApplication.DataProviders(iDPName) Is Nothing
            i += 1
            iDPName = "DATA_PROVIDER_" & i
        Loop
        If lObject.ObjType = dramevel.bi.et.common.BExObjects.BExObjectType.QueryView Then
            lParameter.Add("DATA_PROVIDER_ID", 0, lObject.ObjTechName)
        Else
            lParameter.Add("QUERY", 0, lObject.ObjTechName)
            lParameter.Add("INFOCUBE", 0, lObject.AttributeKey)
        End If
        lParameter.Add("DATA_PROVIDER", 0, iDPName)
        lParameter.Add("CMD", 0, "SET_DATA_PROVIDER")
        lParameter.Add("WORKBOOK_NAME", iApplication.Name)
        iApplication.Process(lParameter)
        iQueryDescription = lObject
        Return iApplication.DataProviders(iDPName)
    End Function
End Class
