Imports System.Threading

''' <summary>Jobs in the cells of a query's grid: F4 value help below an input-ready grid.</summary>
Public Class CellTests

    ''' <summary>When the selector dialog opens, picks the value row with the text once the list shows it, adds it and presses OK.</summary>
    Private Shared Sub PickWhenAsked(ByVal iText As String)
        Dim lThread As New Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Dim lStep As Integer = 0
                Do While Now < lUntil AndAlso lStep < 3
                    Thread.Sleep(200)
                    For Each lForm As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                        If lForm.Name <> "SelUIDialogForm" OrElse Not lForm.Visible Then Continue For
                        lForm.Invoke(Sub()
                                         If lStep = 0 Then
                                             Dim lList As ListView = TryCast(Host.Find(lForm, "mTableView"), ListView)
                                             If lList Is Nothing Then Return
                                             For Each lItem As ListViewItem In lList.Items
                                                 If lItem.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Any(Function(s) s.Text = iText) Then
                                                     lList.SelectedItems.Clear()
                                                     lItem.Selected = True
                                                     lStep = 1
                                                 End If
                                             Next
                                         Else
                                             Dim lButton As Button = CType(Host.Find(lForm, If(lStep = 1, "btnAddToSel", "btnOK")), Button)
                                             If lButton.Enabled Then
                                                 lButton.PerformClick()
                                                 lStep += 1
                                             End If
                                         End If
                                     End Sub)
                    Next
                Loop
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
    End Sub

    Private Shared Sub OpenQuery(ByVal iQuery As String)
        Host.LogOnWhenAsked()
        Host.OnHost(Function()
                        Host.Connect.RunQuery(iQuery)
                        Return True
                    End Function)
        Host.WaitForBackend()
    End Sub

    <Fact>
    Public Sub F4BelowAnInputReadyGridWritesThePickedValueIntoTheCell()
        OpenQuery("ZSALES_Q003")
        Host.OnHost(Function() Host.App.ActiveSheet.Range("A7").Select())
        PickWhenAsked("France")
        Host.RunMacro("F4ValueHelp")
        Assert.Equal("FR", Host.OnHost(Function() Host.App.ActiveSheet.Range("A7").Value))
    End Sub

End Class
