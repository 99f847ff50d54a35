' A settings panel that lists every chart in the workbook with a checkbox and turns the checked
' ones into numbered chart parameters. SetSettings fills the list from BExChart.Charts and checks
' the charts the grid item already holds. ApplySettings reads the ChartDescription that
' SetSettings stored in each row's Tag, so it only works on a list that SetSettings has filled.
Option Strict On

Public Class BExAssociatedChartsDisplay

    Friend Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        Init()
    End Sub

    Private Sub Init()
        colCharts.Text = BExAddInTexts.AssociatedCharts
        listAssCharts.AccessibleRole = Windows.Forms.AccessibleRole.List
        listAssCharts.AccessibleName = BExAddInTexts.AssociatedCharts
    End Sub


    Friend Sub SetSettings(ByVal iItem As BExExcelItem, ByVal iParameter As api.BExParameter)

        listAssCharts.Items.Clear()

        ' iterate over all charts currently associated
        Dim lItem As Windows.Forms.ListViewItem
        Dim lDesc As BExChart.ChartDescription
        For Each lDesc In BExChart.Charts(iItem)
            lItem = listAssCharts.Items.Add(lDesc.SheetName & "/" & lDesc.ChartName)
            lItem.Tag = lDesc
            ' The shown label uses a space as separator and replaces the slash-joined text given
            ' to Add.
            lItem.Text = lDesc.SheetName & " " & lDesc.ChartName
            ' The cast assumes the item is a BExItemGrid, so any other BExExcelItem throws
            ' InvalidCastException here.
            lItem.Checked = CType(iItem, BExItemGrid).Charts.Contains(lDesc)
        Next

    End Sub

    Friend Sub ApplySettings(ByVal iParameter As api.BExParameter)

        ' Numbers count only checked rows, so if rows one and three are checked they get 1 and 2.
        Dim lNr As Integer = 1
        Dim lItem As Windows.Forms.ListViewItem
        For Each lItem In listAssCharts.Items
            If lItem.Checked Then
                iParameter.Add("CHART", lNr, CType(lItem.Tag, BExChart.ChartDescription).ChartName)
                iParameter.Add("CHART_SHEET", lNr, CType(lItem.Tag, BExChart.ChartDescription).SheetName)
                lNr += 1
            End If
        Next

    End Sub

End Class
