' Drives the global and workbook settings dialogs from their toolbar buttons and checks what they
' leave in the user settings, the workbook's properties and a theme. WhenOpens starts a watcher
' thread before each button is clicked; the Func it returns is called afterwards to join the
' thread and report whether the form was found and acted on. Private theme methods of
' BExExcelApplication are reached by reflection. StyleWithoutName is passed in as a style whose
' Name throws.
Imports dramevel.bi.et.analyzer.addin

''' <summary>The global settings and the workbook settings dialogs, opened from their toolbar buttons.</summary>
Public Class SettingsTests

    ''' <summary>On its own thread: when a form of the type opens, runs iAction on the form's thread.</summary>
    Private Shared Function WhenOpens(ByVal iType As String, ByVal iAction As Action(Of Form)) As Func(Of Boolean)
        ' Written by the watcher and read by the returned Func only after Join, so the read sees
        ' the final value.
        Dim lDone As Boolean
        Dim lThread As New Threading.Thread(
            Sub()
                ' If no matching visible form appears within 30 seconds, the loop ends and the
                ' Func returns False.
                Dim lUntil As Date = Now.AddSeconds(30)
                Do While Now < lUntil AndAlso Not lDone
                    Threading.Thread.Sleep(200)
                    ' OpenForms is copied into an ArrayList before it is walked, because forms may
                    ' open or close while the loop runs.
                    For Each f As Form In New ArrayList(System.Windows.Forms.Application.OpenForms)
                        If f.GetType().Name = iType AndAlso f.Visible Then
                            ' Invoke runs the action on the form's own thread and blocks the
                            ' watcher until it returns. Only the first matching form is handled,
                            ' and only once.
                            f.Invoke(Sub() iAction(f))
                            lDone = True
                            Exit For
                        End If
                    Next
                Loop
            End Sub)
        ' As a background thread, a watcher still polling does not keep the test process alive.
        lThread.IsBackground = True
        lThread.Start()
        Return Function()
                   lThread.Join()
                   Return lDone
               End Function
    End Function

    Private Shared Function ActiveProperties() As dramevel.bi.et.analyzer.api.BExApplicationProperties
        ' The add-in's application object is looked up by the active workbook's name.
        Return BExExcelApplication.BExApplication(CStr(Host.App.ActiveWorkbook.Name)).Properties
    End Function

    <Fact>
    Public Sub GlobalSettingsTakeTheHistorySizeAndGuiLogon()
        ' The original values are kept so the Finally block can restore the user settings the
        ' dialog changes.
        Dim lHistory As Integer = BExUserSettings.MaximumHistoryEntries
        Dim lGui As Boolean = BExUserSettings.LogOnWithGUIAttached
        Dim lDone As Func(Of Boolean) = WhenOpens("BEXHWindGlobalSettings",
            Sub(f)
                CType(Host.Find(f, "nudObjectsInHistory"), NumericUpDown).Value = 3
                ' Inverting the current value makes the change observable whatever it was before.
                CType(Host.Find(f, "cbxLogOnWithGuiAttached"), CheckBox).Checked = Not lGui
                CType(Host.Find(f, "btnOkay"), Button).PerformClick()
            End Sub)
        Host.ClickButton("BEx Analysis Toolbox", "BExStatus")
        Assert.True(lDone())
        Assert.True(Host.Usable())
        Try
            Assert.Equal(3, BExUserSettings.MaximumHistoryEntries)
            Assert.Equal(Not lGui, BExUserSettings.LogOnWithGUIAttached)
        Finally
            ' Restored even when an assertion fails, so later tests see the original settings.
            BExUserSettings.MaximumHistoryEntries = lHistory
            BExUserSettings.LogOnWithGUIAttached = lGui
        End Try
    End Sub

    <Fact>
    Public Sub WorkbookSettingsAreKeptWithTheWorkbook()
        Host.OpenQuery("ZSALES_Q001")
        Dim lDone As Func(Of Boolean) = WhenOpens("BExWBProperties",
            Sub(f)
                CType(Host.Find(f, "chxProcessVariableOnRefresh"), CheckBox).Checked = True
                CType(Host.Find(f, "cmdOk"), Button).PerformClick()
            End Sub)
        Host.ClickButton("BEx Design Toolbox", "BExWorkbookProperties")
        Assert.True(lDone())
        Host.ClickButton("BEx Design Toolbox", "BExDesignMode")
        Assert.True(Host.OnHost(Function() ActiveProperties().ProcessVariableOnRefresh))
        ' Saving, closing and reopening shows that the flag is stored in the workbook, not only in
        ' memory.
        WorkbookTests.SaveNewAndClose("Book With Settings")
        WorkbookTests.OpenFromFavourites("Book With Settings")
        Assert.True(Host.OnHost(Function() ActiveProperties().ProcessVariableOnRefresh))
    End Sub

    <Fact>
    Public Sub WorkbookSettingsOkKeepsTheTransferModeChosenBefore()
        Host.OpenQuery("ZSALES_Q001")
        ' the second entry chosen and OK, then the dialog opened again and OK
        For Each lIndex As Integer In {1, -1}
            Dim lDone As Func(Of Boolean) = WhenOpens("BExWBProperties",
                Sub(f)
                    If lIndex >= 0 Then CType(Host.Find(f, "cmbTransferMode"), ComboBox).SelectedIndex = lIndex
                    CType(Host.Find(f, "cmdOk"), Button).PerformClick()
                End Sub)
            Host.ClickButton("BEx Design Toolbox", "BExWorkbookProperties")
            Assert.True(lDone())
        Next
        Assert.Equal(dramevel.bi.et.analyzer.api.BExApplication.BExTransferMode.AskWehtherToTransferBeforeNavigation, Host.OnHost(Function() ActiveProperties().TransferMode))
    End Sub

    <Fact>
    Public Sub ThemeFromTheWorkbookTakesTheResultDataStyle()
        Host.OpenQuery("ZSALES_Q001")
        Dim lTheme As dramevel.bi.et.common.BExTheme = dramevel.bi.et.common.BExThemes.Add("Result Rows")
        Host.OnHost(Function()
                        Dim lStyles As Object = Host.App.ActiveWorkbook.Styles
                        Dim lStyle As Object
                        ' The style is fetched by name, and added when the indexer throws a
                        ' COMException because the workbook lacks it.
                        Try
                            lStyle = lStyles("SAPBEXresData")
                        Catch ex As Runtime.InteropServices.COMException
                            lStyle = lStyles.Add("SAPBEXresData")
                        End Try
                        lStyle.Interior.Color = RGB(10, 20, 30)
                        lStyle.HorizontalAlignment = -4108 ' xlCenter
                        ' What the workbook settings' Apply does with the theme chosen there.
                        GetType(BExExcelApplication).GetMethod("UpdateThemeFromCurrentStyles", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(BExExcelApplication.BExApplication(CStr(Host.App.ActiveWorkbook.Name)), {lTheme})
                        Return True
                    End Function)
        Dim lBack As dramevel.bi.et.common.BExSemanticStyle.BExColor = lTheme.Styles(dramevel.bi.et.common.BExTheme.BExStyle.ResData).BackColor
        ' The theme's ResData back colour must read back as the components given to RGB.
        Assert.Equal({10, 20, 30}, {CInt(lBack.Red), CInt(lBack.Green), CInt(lBack.Blue)})
        Assert.Equal(dramevel.bi.et.common.BExSemanticStyle.BExHorizontalAlignment.Center, lTheme.Styles(dramevel.bi.et.common.BExTheme.BExStyle.ResData).HorizontalAlignment)
    End Sub

    ''' <summary>A workbook style whose name cannot be read; its borders can.</summary>
    Private Class StyleWithoutName
        ''' <summary>
        ''' Borders returns Me, so a late-bound style.Borders(i).Color resolves to this Color field.
        ''' </summary>
        Public Color As Integer
        Public ReadOnly Property Name() As String
            Get
                ' Throws the way an unreadable COM property does.
                Throw New Runtime.InteropServices.COMException()
            End Get
        End Property
        Public Function Borders(ByVal iIndex As Integer) As Object
            Return Me
        End Function
    End Class

    <Fact>
    Public Sub ThemeFromAStyleWhoseNameCannotBeReadIsLeftAlone()
        ' The test passes when Invoke returns without an exception, that is, when
        ' UpdateThemeFromStyle leaves the theme alone instead of failing on the unreadable name.
        GetType(BExExcelApplication).GetMethod("UpdateThemeFromStyle", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).Invoke(Nothing, {New dramevel.bi.et.common.BExTheme("Unnamed"), New StyleWithoutName()})
    End Sub

End Class
