''' <summary>Saving a view of the query to the server through the open/save dialog and opening it again.</summary>
Public Class ViewTests

    ''' <summary>On its own thread: waits for the form, then runs each step on the form's thread until it returns True.</summary>
    Friend Shared Function DriveDialog(ByVal iName As String, ByVal ParamArray iSteps() As Func(Of Form, Boolean)) As Func(Of Boolean)
        ' Written by the driver thread as it ends and read by the returned function only after
        ' Join, so the caller sees the final value.
        Dim lDone As Boolean
        Dim lThread As New Threading.Thread(
            Sub()
                Dim lUntil As Date = Now.AddSeconds(30)
                Dim lForm As Form = Nothing
                Dim i As Integer
                ' Polls every 200 ms for at most 30 seconds. i is the next step's index and
                ' advances only when that step returns True, so a step returning False is tried
                ' again next round.
                Do While Now < lUntil AndAlso i < iSteps.Length
                    Threading.Thread.Sleep(200)
                    ' The form is looked up again whenever none is held or the held one is hidden,
                    ' so a dialog that closes and reopens under the same name is found afresh.
                    If lForm Is Nothing OrElse Not lForm.Visible Then
                        lForm = Nothing
                        ' OpenForms is copied before walking it because it can change meanwhile;
                        ' InvokeRequired keeps only forms owned by another thread, the one the
                        ' steps are marshalled to.
                        For Each f As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                            If f.Name = iName AndAlso f.Visible AndAlso f.InvokeRequired Then lForm = f
                        Next
                        If lForm Is Nothing Then Continue Do
                    End If
                    Try
                        ' Each step runs on the form's own thread through Invoke; an exception is
                        ' printed and leaves i unchanged, so the same step is retried.
                        If CBool(lForm.Invoke(Function() iSteps(i)(lForm))) Then i += 1
                    Catch ex As Exception
                        Console.WriteLine(ex.Message)
                    End Try
                Loop
                lDone = i >= iSteps.Length
            End Sub)
        lThread.IsBackground = True
        lThread.Start()
        ' Calling this blocks until all steps succeeded or the 30 seconds ran out, so callers
        ' create the driver before the macro that opens the dialog and call this afterwards.
        Return Function()
                   lThread.Join()
                   Return lDone
               End Function
    End Function

    Friend Shared Function View(ByVal iViewID As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim lSelector As Object = Host.Find(f, "mViewSelector")
                   ' False while the view selector is not built yet, or below while no item
                   ' carries the tag, so the driver keeps retrying.
                   If lSelector Is Nothing Then Return False
                   For i As Integer = 0 To lSelector.GroupViewItems.Count - 1
                       If CStr(lSelector.GroupViewItems(i).Tag) = iViewID Then
                           lSelector.SelectedItem = i
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    Friend Shared Function SelectEntry(ByVal iText As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim lList As ListView = TryCast(Host.Find(f, "mListView"), ListView)
                   If lList Is Nothing Then Return False
                   For Each lItem As ListViewItem In lList.Items
                       If lItem.Text = iText Then
                           lList.SelectedItems.Clear()
                           lItem.Selected = True
                           lItem.Focused = True
                           Return True
                       End If
                   Next
                   Return False
               End Function
    End Function

    Friend Shared Function TypeText(ByVal iName As String, ByVal iText As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim lBox As Control = Host.Find(f, iName)
                   If lBox Is Nothing Then Return False
                   lBox.Text = iText
                   Return True
               End Function
    End Function

    Friend Shared Function Click(ByVal iName As String) As Func(Of Form, Boolean)
        Return Function(f)
                   Dim lButton As Button = TryCast(Host.Find(f, iName), Button)
                   ' A missing or disabled button counts as not ready, so the step waits until the
                   ' dialog enables it.
                   If lButton Is Nothing OrElse Not lButton.Enabled Then Return False
                   ' Posted with BeginInvoke so the Invoke in DriveDialog returns at once instead
                   ' of waiting for the OK handler, which may close the dialog.
                   lButton.BeginInvoke(New MethodInvoker(AddressOf lButton.PerformClick))
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub ViewSavedToTheServerOpensAgain()
        Host.OpenQuery("ZSALES_Q001")
        Assert.True(Host.OnHost(Function() QueryTests.SheetHolds(745.75)))
        Dim lSaved As Func(Of Boolean) = DriveDialog("OSDialogForm", View("FA"), TypeText("edtTechName", "ZADDIN_V1"), TypeText("edtDescription", "Addin View"), Click("btnOK"))
        Host.RunMacro("MenuSaveView")
        Assert.True(lSaved())
        Host.WaitForBackend()
        Dim lOpened As Func(Of Boolean) = DriveDialog("OSDialogForm", View("FA"), SelectEntry("Addin View"), Click("btnOK"))
        Host.RunMacro("MenuOpenQuery")
        Assert.True(lOpened())
        ' The reopened view shows its description as the window caption and the query's total,
        ' 745.75.
        Assert.True(Host.WaitUntil(Function() CStr(Host.App.ActiveWorkbook.Windows(1).Caption) = "Addin View" AndAlso QueryTests.SheetHolds(745.75)))
    End Sub

End Class
