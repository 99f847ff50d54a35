' Shows the item's application data providers as a checked list and maps it to and from
' TARGET_DATA_PROVIDER parameters. SetSettings rebuilds the list and checks each provider already
' named in the parameter, and ApplySettings then adds one parameter entry for each checked
' provider.
Imports dramevel.bi.et.analyzer.api

Public Class BExTargetDataProviderDisplay
    Inherits System.Windows.Forms.UserControl

#Region "Constuctor"
    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub
#End Region

    Friend Sub ApplySettings(ByVal iParameter As BExParameter)
        ' Numbers only the checked entries from 1 upward, so with the first and third of three
        ' providers checked they are added as 1 and 2.
        Dim lChecked As Integer = 1
        Dim lLVI As ListViewItem

        ' Liste der ausgewählten Werte ermitteln
        For Each lLVI In listDataProviders.Items
            If lLVI.Checked = True Then
                ' Zielkombos
                iParameter.Add("TARGET_DATA_PROVIDER", lChecked, lLVI.Text)
                lChecked = lChecked + 1
            End If
        Next
    End Sub

    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As BExParameter)
        If listDataProviders Is Nothing Then Return
        Dim lDP As BExDataProvider
        Dim lvlItem As ListViewItem


        ' Clearing first keeps repeated calls from adding duplicate rows.
        listDataProviders.Items.Clear()
        For Each lDP In iItem.Application.DataProviders
            lvlItem = listDataProviders.Items.Add(lDP.Name)
            lvlItem.Text = lDP.Name
            If iParameter.Exist("TARGET_DATA_PROVIDER", lDP.Name) = True Then
                lvlItem.Checked = True
            Else
                lvlItem.Checked = False
            End If
        Next
    End Sub
End Class
