Namespace CACommonGuiServices

    ''' <summary>
    ''' Where-used list of an object that cannot be deleted: shows the server's use list in
    ''' frmUseList.
    ''' </summary>
    Public Class UseListDialog

        Private mForm As New frmUseList

        Public Sub SetObjectInfo(ByVal iType As String, ByVal iText As String, ByVal iNameID As String)
            mForm.SetObjectInfo(iType, iText, iNameID)
        End Sub

        Public WriteOnly Property UseList() As SAP.Connector.SAPTable
            Set(ByVal Value As SAP.Connector.SAPTable)
                mForm.UseList = Value.ToADODataTable()
            End Set
        End Property

        Public Sub Run()
            mForm.Init()
            mForm.ShowDialog()
        End Sub

    End Class

End Namespace
