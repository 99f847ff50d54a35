''' <summary>
''' Creates a data provider of the workbook under a new name for a query, query view or InfoProvider chosen
''' in the open dialog, the same way BExChangeDataProvider assigns one.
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
